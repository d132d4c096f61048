Imports Microsoft.Office.Interop

' The Outlook sync (frmOutlookSync) exports to and imports from the stand-in's store, late-bound as the
' program does it. Each test gets its own store folder through IXRERA_OUTLOOK_STORE.
Public Class OutlookStoreTests
    Implements IDisposable

    Private ReadOnly mStore As String = IO.Path.Combine(IO.Path.GetTempPath(), "h6store_" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Environment.SetEnvironmentVariable("IXRERA_OUTLOOK_STORE", mStore)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If IO.Directory.Exists(mStore) Then IO.Directory.Delete(mStore, True)
    End Sub

    Private Sub ExportContact(key As String, name As String, birthday As String)
        Dim MSOLApp As Object = CreateObject("Outlook.Application")
        Dim ns As Object = MSOLApp.GetNamespace("MAPI")
        Dim folder As Object = ns.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        Dim mycontact As Object = MSOLApp.CreateItem(Outlook.OlItemType.olContactItem)
        Dim Contact1 As Object = MSOLApp.CreateItem(Outlook.OlItemType.olContactItem)
        mycontact = folder.Items.Find("[FileAs] = '" & key & "'")
        If TypeName(mycontact) = "Nothing" Then mycontact = Contact1
        mycontact.FileAs = key
        mycontact.LastName = name
        mycontact.Birthday = birthday
        mycontact.Save()
        ns.Logoff()
    End Sub

    <Fact>
    Public Sub ContactExport_IsImportedAgainAndARepeatUpdatesInsteadOfDuplicating()
        ' The program runs in the Swiss culture; the birthday reaches Outlook as text in that form.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-CH")
        Try
            ExportContact("MEIER", "Meier", "15.03.1970")
            ExportContact("MEIER", "Meier-Huber", "15.03.1970")
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try

        Dim MAPI As Object = CreateObject("Outlook.Application").GetNamespace("MAPI")
        Dim Kontakte As Object = MAPI.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        Dim objItems As Outlook.Items = Kontakte.Items
        Assert.Equal(1, objItems.Count)
        Assert.Equal("MEIER", objItems.Item(1).FileAs)
        Assert.Equal("Meier-Huber", objItems.Item(1).LastName)
        Assert.Equal(New Date(1970, 3, 15), CDate(objItems.Item(1).Birthday))
        Assert.Equal("", objItems.Item(1).Email1Address)
    End Sub

    <Fact>
    Public Sub SubfolderContacts_StayInTheSubfolderAndTheListIsSavedWithItsMembers()
        Dim app As Object = CreateObject("Outlook.Application")
        Dim contacts As Object = app.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        contacts.Folders.Add("Kunden")
        Dim c As Object = contacts.Folders.Item(1).Items.Add
        c.FileAs = "MUSTER"
        c.Save()
        Dim dl As Object = app.CreateItem(Outlook.OlItemType.olDistributionListItem)
        Dim recipients As Object = app.CreateItem(Outlook.OlItemType.olMailItem).Recipients
        dl.DLName = "Newsletter"
        recipients.Add("a@example.ch")
        dl.AddMembers(recipients)
        dl.Save()

        contacts = CreateObject("Outlook.Application").GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        Assert.Equal(1, contacts.Folders.Count)
        Assert.Equal("Kunden", contacts.Folders.Item(1).Name)
        Assert.Equal("MUSTER", contacts.Folders.Item(1).Items.Item(1).FileAs)
        Assert.Equal(1, contacts.Items.Count)
        Assert.Equal("Newsletter", contacts.Items.Item(1).DLName)
    End Sub

End Class
