' Exports a range of addresses from SQL Server tables into Outlook, either as contact items in the
' default contacts folder or a chosen subfolder, or as members of a new distribution list. The
' single method first collects the matching AdressenIDs by search-key range. It then narrows them
' by address groups and project groups through AdressGruppenZuString, ProjektGruppenZuString and
' GruppenText, builds one SELECT and walks its rows. In contact mode each row updates the contact
' whose FileAs equals the search key, or creates a new one; in list mode the row's first e-mail
' address is queued as a recipient. One log line per row goes to a text file in the temp folder,
' which is opened when the run ends, and SQLString, strVertName, inttest and the connection string
' are declared outside this method.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports Microsoft.Office.Interop

Partial Public Class frmOutlookSync
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole export in one pass and takes its input from the form's controls. cmbVonAdr
    ''' and cmbBisAdr bound the search-key range, lbAdressgruppen and lbProjektgruppen switch group
    ''' filtering on, and cmbSubfolder picks the target folder. rbKontakte and rbVerteilerliste
    ''' choose contact or distribution-list mode, while cbMitGesp, cbmitFax and cbmitGeburi control
    ''' blocked addresses, fax numbers and birthdays. Results reach the user through the log file
    ''' and message boxes, not through a return value.
    ''' </summary>
    Sub KontakteInOutlookEinfuegen()
        ' Counts the rows read from the final query; the number appears in the summary log line
        ' and in the error message.
        Dim intKAnzahlSum As Integer
        Dim intKEmailSum As Integer
        ' These per-slot counters record whether a phone field on the current contact has already
        ' been filled, so that a second number of the same type falls through to a fallback field;
        ' they are set back to zero after every contact.
        Dim intKBusinessPhoneSum As Integer
        Dim intKMobilePhoneSum As Integer
        Dim intKHomePhoneSum As Integer
        Dim intKOtherPhoneSum As Integer
        Dim intKFaxSum As Integer
        Dim intKAssistPhoneSum As Integer
        Dim strLogText As String
        Dim olsAPP As New Object
        Dim olsNamespace As Object
        Dim olsItems As Object
        Dim Contact1 As Object
        Dim olsSubFolder As Object
        Dim olsDListItem As Object
        Dim olsRecipients As Object = Nothing
        Dim olsNameSpace2 As Object
        Dim olsSubFolder2 As Object
        Dim olsTargFolder As Object
        Dim olsMailItem As Object
        Dim olsFolder As Object
        Dim TargFolder As Object
        Dim SubFolders As Object
        Dim intSubFolderCount As Integer
        ' Index into the Folders collection of the default contacts folder. It stays 1 unless a
        ' subfolder whose name matches cmbSubfolder is found, and it selects the subfolder
        ' whenever one is the target.
        Dim intSubFolder As Integer = 1
        Dim strFileName As String
        Dim fsAdress As FileStream
        Dim swAdress As StreamWriter
        Dim strFileAs As String
        Dim strAnrede As String
        Dim strName As String
        Dim strVorName As String
        Dim strTel1B As String
        Dim strTel1 As String
        Dim strTel2B As String
        Dim strTel2 As String
        Dim strTel3B As String
        Dim strTel3 As String
        Dim strTel4B As String
        Dim strTel4 As String
        Dim strGeburtsT As String
        Dim strStrasse As String
        Dim strPostfach As String
        Dim strPLZ As String
        Dim strLand As String
        Dim strOrt As String
        Dim strSprache As String
        Dim strBemerkung1 As String
        Dim strBemerkung2 As String
        Dim strBemerkung3 As String
        Dim strBemerkung4 As String
        Dim strBemerkungEB As String
        Dim strEMail1 As String
        Dim strEMail2 As String
        Dim strEMail3 As String
        Dim strHomePage As String
        Dim intBusinessPhone As Integer
        Dim intMobilePhone As Integer
        Dim intHomePhone As Integer
        Dim intOtherPhone As Integer
        Dim intFax_Phone As Integer
        Dim intAssist_Phone As Integer
        Dim myAdressconnection As SqlConnection
        Dim strAdressID As String
        Dim SADRCommand As SqlCommand
        Dim SADReader As SqlDataReader
        Dim strAdressenIds As String
        Dim strProjekte As String

        ' Parallel arrays filled by the group query: index i holds an AdressenId and the group
        ' text of that same address, and both arrays are handed together to GruppenText.
        Dim strAdressenGruppen() As Integer
        Dim strAdressenGruppenName() As String
        Dim intArraydatenAdressGrp As Integer
        Dim AZAdressengruppen As String
        Dim adressdaten() As Object

        ' Same layout as the address-group arrays, but filled from mProjekte rows.
        Dim strProjekteGruppen() As Integer
        Dim strProjekteGruppenName() As String
        Dim intArraydatenPrjGrp As Integer
        Dim ZAProjekt As String
        Dim projektdaten() As Object

        Dim adressdaten_gefunden As String

        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.AppStarting

        ' Outlook is reached by late binding through CreateObject, so members called on these
        ' Object variables are resolved at run time and a misspelt member only fails when its line
        ' executes.
        olsAPP = CreateObject("Outlook.Application")
        olsNamespace = olsAPP.GetNamespace("MAPI")
        ' The distribution-list item and the mail item are created in both modes. The mail item is
        ' never sent; its Recipients collection only gathers addresses for AddMembers at the end.
        olsDListItem = olsAPP.CreateItem(Outlook.OlItemType.olDistributionListItem)
        olsMailItem = olsAPP.CreateItem(Outlook.OlItemType.olMailItem)

        Try
            ' Reading Recipients here is guarded: an error is reported in a message box, but the
            ' method carries on.
            olsRecipients = olsMailItem.Recipients
        Catch ex As Exception
            MsgBox("Fehler beim Lesen der Verteiliste!", MsgBoxStyle.Critical, "SIEMI")
        End Try

        ' In list mode the user types the list name; inttest is raised here and set back to 0 when
        ' the method finishes.
        If rbVerteilerliste.Checked = True Then
            strVertName = InputBox("Bitte geben Sie den Namen der Verteilerliste ein!")
            intSubFolder = 1

            inttest = inttest + 1
            olsDListItem.DLName = strVertName
            ' The list name now sits in DLName and stays there until the list is saved after the
            ' row loop.
            olsRecipients = olsMailItem.Recipients
        Else
            ' Otherwise the subfolder is looked up by name, with both sides upper-cased and
            ' trimmed, so the combo text " kunden " matches a folder named "Kunden". If that
            ' folder is the third one, intSubFolder becomes 3 and strVertName takes the folder's
            ' trimmed name.
            olsFolder = olsNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
            intSubFolderCount = olsFolder.Folders.Count

            For intcount As Integer = 1 To intSubFolderCount
                ' Folders.Item is 1-based, which is why the loop runs from 1 to Count.
                If olsFolder.Folders.Item(intcount).Name.ToUpper.Trim = cmbSubfolder.Text.ToUpper.Trim Then
                    intSubFolder = intcount
                    strVertName = olsFolder.Folders.Item(intcount).Name.Trim
                    Exit For
                End If
                olsFolder.Folders.GetNext()
            Next

            olsFolder = Nothing
        End If

        ' The log uses a fixed file name in the user's temp folder; an older copy is deleted
        ' first, and any error while deleting is ignored.
        strFileName = System.IO.Path.GetTempPath()
        strFileName = strFileName & "Outlook_Adressen_Export.txt"

        Try
            If File.Exists(strFileName) Then
                File.Delete(strFileName)
            End If
        Catch
        End Try

        fsAdress = New System.IO.FileStream(strFileName, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write)
        ' Encoding.Default writes the log in the system's default ANSI code page.
        swAdress = New StreamWriter(fsAdress, System.Text.Encoding.Default)

        ' One connection object serves every query in turn. Each reader is closed together with
        ' the connection before the next query opens it again.
        myAdressconnection = New SqlClient.SqlConnection

        strAdressID = ""
        ' First query: only the IDs of addresses whose Suchschluessel lies between the two
        ' combo-box values, both bounds inclusive; the bounds are passed as parameters.
        SQLString = "SELECT mAdressen.AdressenID FROM mAdressen "
        SQLString = SQLString & "Where (mAdressen.Suchschluessel >= @VonAdr "
        SQLString = SQLString & "and mAdressen.Suchschluessel <= @BisAdr)"

        myAdressconnection.ConnectionString = myConnectionString
        myAdressconnection.Open()

        SADRCommand = New SqlClient.SqlCommand

        Try
            SADRCommand.CommandText = SQLString
            SADRCommand.Connection = myAdressconnection
            SADRCommand.CommandType = CommandType.Text
            SADRCommand.Parameters.AddWithValue("@VonAdr", cmbVonAdr.Text.Trim)
            SADRCommand.Parameters.AddWithValue("@BisAdr", cmbBisAdr.Text.Trim)
            SADReader = SADRCommand.ExecuteReader
            strAdressenIds = ""

            ' NULL IDs are skipped and each ID is followed by a comma, so IDs 12, 15 and 40 give
            ' "12,15,40," before the trailing comma is cut.
            Do While SADReader.Read
                If SADReader.IsDBNull(0) = False Then
                    strAdressenIds = strAdressenIds & SADReader.GetInt32(0) & ","
                End If
            Loop

            ' Strips the last comma, leaving "12,15,40" for the IN lists below. When the range
            ' matches no address the string is empty, Strings.Left receives -1 and throws, and the
            ' Catch ends the method with a message.
            strAdressenIds = Strings.Left(strAdressenIds, strAdressenIds.Length - 1)

            SADRCommand.Dispose()
            SADReader.Close()
            myAdressconnection.Close()

        Catch

            MsgBox("Fehler beim Einlesen der Adressen", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub

        End Try

        ' Address-group filtering runs only when at least one group is listed. It re-reads the
        ' group text of every address found above, reusing the same connection and command
        ' objects.
        If lbAdressgruppen.Items.Count > 0 Then
            myAdressconnection.Open()
            SQLString = "Select distinct mAdressen.AdressenId,mAdressen.AdressenGruppen From mAdressen where mAdressen.AdressenId in ( " & strAdressenIds & ")"
            SADRCommand.CommandText = SQLString
            SADRCommand.Connection = myAdressconnection
            SADRCommand.CommandType = CommandType.Text
            SADReader = SADRCommand.ExecuteReader

            ' The arrays are kept one slot ahead of the data. Starting at length 1, each row fills
            ' the current slot and then grows both arrays by one, so two rows leave length 3 with
            ' an empty last slot.
            ReDim Preserve strAdressenGruppen(0)
            ReDim Preserve strAdressenGruppenName(0)

            Do While SADReader.Read

                ' GetInt32 and GetString need a non-NULL ID and group text in every row.
                strAdressenGruppen(intArraydatenAdressGrp) = SADReader.GetInt32(0)
                strAdressenGruppenName(intArraydatenAdressGrp) = SADReader.GetString(1)

                intArraydatenAdressGrp = intArraydatenAdressGrp + 1
                ReDim Preserve strAdressenGruppen(intArraydatenAdressGrp)
                ReDim Preserve strAdressenGruppenName(intArraydatenAdressGrp)
            Loop

            SADRCommand.Dispose()
            SADReader.Close()
            myAdressconnection.Close()

            ' AZAdressengruppen holds the string produced by AdressGruppenZuString. GruppenText
            ' combines it with the two arrays, and its result replaces the plain ID list as the
            ' address filter of the final query.
            AZAdressengruppen = AdressGruppenZuString()
            adressdaten_gefunden = ""

            ' And evaluates every operand. After the ReDim statements the arrays are not Nothing,
            ' so the test turns on the string. VB compares a string with Nothing as with the empty
            ' string, so an empty selection string also skips GruppenText.
            If Not strAdressenGruppen Is Nothing And Not strAdressenGruppenName Is Nothing And AZAdressengruppen <> Nothing Then
                adressdaten_gefunden = GruppenText(strAdressenGruppen, strAdressenGruppenName, AZAdressengruppen)
            End If

            ' An empty result stops the export before anything is written to Outlook.
            If adressdaten_gefunden.Trim.Length <= 0 Then
                MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "SIEMI Hinweis!")
                Exit Sub
            End If
        Else
            ' Without group filtering, every address in the search-key range is exported.
            adressdaten_gefunden = strAdressenIds
        End If


        ' Stays empty unless project groups are listed and GruppenText returns text; in that case
        ' it adds a second IN filter to the final query.
        Dim Projekt_gefunden As String = ""

        If lbProjektgruppen.Items.Count > 0 Then
            myAdressconnection.Open()
            ' All rows of mProjekte are read without a filter; Convert.ToString turns a NULL group
            ' into an empty string instead of failing.
            SQLString = "Select AdressenId, ProjekteGruppen From mProjekte"
            SADRCommand.CommandText = SQLString
            SADRCommand.Connection = myAdressconnection
            SADRCommand.CommandType = CommandType.Text
            SADReader = SADRCommand.ExecuteReader

            ReDim Preserve strProjekteGruppen(0)
            ReDim Preserve strProjekteGruppenName(0)

            Do While SADReader.Read

                ' The value is stored in an Integer array, so AdressenId must convert to Integer.
                strProjekteGruppen(intArraydatenPrjGrp) = SADReader.Item("AdressenId")
                strProjekteGruppenName(intArraydatenPrjGrp) = Convert.ToString(SADReader.Item("ProjekteGruppen"))

                intArraydatenPrjGrp = intArraydatenPrjGrp + 1
                ReDim Preserve strProjekteGruppen(intArraydatenPrjGrp)
                ReDim Preserve strProjekteGruppenName(intArraydatenPrjGrp)
            Loop

            SADRCommand.Dispose()
            SADReader.Close()
            myAdressconnection.Close()

            ' ZAProjekt comes from ProjektGruppenZuString and plays the same role for projects
            ' that AZAdressengruppen plays for addresses.
            ZAProjekt = ProjektGruppenZuString()

            ' Same evaluation rules as the address-group test above.
            If Not strProjekteGruppen Is Nothing And Not strProjekteGruppenName Is Nothing And ZAProjekt <> Nothing Then
                Projekt_gefunden = GruppenText(strProjekteGruppen, strProjekteGruppenName, ZAProjekt)
            End If

        End If

        ' The loop reads columns by position, so this select list fixes the ordinals. They are 0
        ' search key, 1 salutation, 2 name, 3 first name, 4 to 11 the four code/number pairs, 12
        ' birthday, 13 street, 15 postcode, 17 city, 19 to 22 the four remarks, 23 to 25 e-mail
        ' and 26 home page. Inserting or reordering a column here shifts every later index.
        SQLString = "SELECT mAdressen.Suchschluessel, mAdressen.Anrede, mAdressen.Name, mAdressen.VorName, "
        SQLString = SQLString & "mAdressen.Tel1B, mAdressen.Tel1, "
        SQLString = SQLString & "mAdressen.Tel2B, mAdressen.Tel2, mAdressen.Tel3B, mAdressen.Tel3, "
        SQLString = SQLString & "mAdressen.Tel4B, mAdressen.Tel4, mAdressen.Geburtstag, mAdressen.Strasse, "
        SQLString = SQLString & "mAdressen.PostFach, mAdressen.PLZ, mAdressen.Land, mAdressen.Ort, "
        SQLString = SQLString & "mSprache.SpracheName, "
        SQLString = SQLString & "mAdressen.Bemerkung1, mAdressen.Bemerkung2, mAdressen.Bemerkung3, "
        SQLString = SQLString & "mAdressen.Bemerkung4, mAdressen.EMail1, mAdressen.EMail2, mAdressen.EMail3, mAdressen.Homepage "
        ' The inner join drops addresses whose SpracheId has no matching mSprache row.
        SQLString = SQLString & "FROM mAdressen INNER JOIN mSprache ON mAdressen.SpracheId = mSprache.SpracheId "

        ' adressdaten_gefunden and Projekt_gefunden are pasted in as comma-separated lists, so
        ' they must hold only numeric IDs and commas for the statement to parse.
        SQLString = SQLString & "Where mAdressen.AdressenId in ( " & adressdaten_gefunden & ")"
        ' A non-empty project list narrows the result to addresses that appear in both lists.
        If Projekt_gefunden <> Nothing Then
            SQLString = SQLString & "and mAdressen.AdressenId in ( " & Projekt_gefunden & ")"
        End If

        ' Addresses with Gesperrt = '1' are left out unless cbMitGesp is checked.
        If cbMitGesp.Checked = False Then
            SQLString = SQLString & " AND mAdressen.Gesperrt <> '1' "
        End If

        ' Rows arrive ordered by search key, and the log follows that order.
        SQLString = SQLString & "order by mAdressen.Suchschluessel"

        ' Outlook is filled only for an MSSQL database. For any other myDatabase value the row
        ' loop is skipped and the log records 0 addresses.
        If myDatabase = "MSSQL" Then


            Dim MSOLApp As Object

            ' A second Outlook application object serves the row loop; its MAPI namespace is
            ' logged off when the loop ends or fails.
            MSOLApp = CreateObject("Outlook.Application")
            olsNameSpace2 = MSOLApp.GetNamespace("MAPI")

            Dim mycontact As Object

            Dim strSuchSchluessel As String
            Dim strAnrede2 As String
            Dim strStrasse2 As String
            Dim strPLZ2 As String
            Dim strOrt2 As String
            Dim strBemerkung As String

            Dim strEmail1addr As String
            Dim strFullName As String
            Dim strPlace As String
            Dim strEmail2addr As String

            ' "Kein Unterordner" or an empty combo targets the default contacts folder; any other
            ' text targets the subfolder at intSubFolder.
            If cmbSubfolder.Text.Trim = "Kein Unterordner" Or cmbSubfolder.Text.Trim = "" Then
                olsSubFolder2 = olsNameSpace2.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
            Else
                ' The subfolder is picked by the index found earlier, not by matching its name a
                ' second time.
                olsSubFolder2 = olsNameSpace2.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts).Folders.Item(intSubFolder)
            End If

            Dim MSOLAdap As SqlClient.SqlDataAdapter

            MSOLAdap = New SqlClient.SqlDataAdapter
            myAdressconnection.ConnectionString = Module1.myConnectionString
            myAdressconnection.Open()

            Dim MSOLCommand As New Data.SqlClient.SqlCommand
            MSOLCommand.Connection = myAdressconnection
            MSOLCommand.CommandText = SQLString

            Dim MSOLReader As SqlDataReader

            ' ExecuteReader runs before the Try, so an error in the final query is not handled by
            ' its Catch.
            MSOLReader = MSOLCommand.ExecuteReader
            Try

                ' Every column is read the same way: NULL becomes "", and any other value is
                ' passed through fncText before use.
                While MSOLReader.Read
                    If MSOLReader.IsDBNull(0) = True Then
                        strSuchSchluessel = ""
                    Else
                        strSuchSchluessel = fncText(MSOLReader.GetString(0))
                    End If
                    If MSOLReader.IsDBNull(1) = True Then
                        strAnrede2 = ""
                    Else
                        strAnrede2 = fncText(MSOLReader.GetString(1))
                    End If
                    If MSOLReader.IsDBNull(2) = True Then
                        strName = ""
                    Else
                        strName = fncText(MSOLReader.GetString(2))
                    End If
                    If MSOLReader.IsDBNull(3) = True Then
                        strVorName = ""
                    Else
                        strVorName = fncText(MSOLReader.GetString(3))
                    End If
                    If MSOLReader.IsDBNull(4) = True Then
                        strTel1B = ""
                    Else
                        strTel1B = fncText(MSOLReader.GetString(4))
                    End If
                    If MSOLReader.IsDBNull(5) = True Then
                        strTel1 = ""
                    Else
                        strTel1 = fncText(MSOLReader.GetString(5))
                    End If
                    If MSOLReader.IsDBNull(6) = True Then
                        strTel2B = ""
                    Else
                        strTel2B = fncText(MSOLReader.GetString(6))
                    End If
                    If MSOLReader.IsDBNull(7) = True Then
                        strTel2 = ""
                    Else
                        strTel2 = fncText(MSOLReader.GetString(7))
                    End If
                    If MSOLReader.IsDBNull(8) = True Then
                        strTel3B = ""
                    Else
                        strTel3B = fncText(MSOLReader.GetString(8))
                    End If
                    If MSOLReader.IsDBNull(9) = True Then
                        strTel3 = ""
                    Else
                        strTel3 = fncText(MSOLReader.GetString(9))
                    End If
                    If MSOLReader.IsDBNull(10) = True Then
                        strTel4B = ""
                    Else
                        strTel4B = fncText(MSOLReader.GetString(10))
                    End If
                    If MSOLReader.IsDBNull(11) = True Then
                        strTel4 = ""
                    Else
                        strTel4 = fncText(MSOLReader.GetString(11))
                    End If
                    If MSOLReader.IsDBNull(12) = True Then
                        strGeburtsT = ""
                    Else
                        ' The birthday arrives as a DateTime and is turned into text by fncText.
                        ' The later comparison with "01.01.1900" and "01.01.1901" only matches if
                        ' fncText renders the date in that form.
                        strGeburtsT = fncText(MSOLReader.GetDateTime(12))
                    End If
                    If MSOLReader.IsDBNull(13) = True Then
                        strStrasse2 = ""
                    Else
                        strStrasse2 = fncText(MSOLReader.GetString(13))
                    End If
                    If MSOLReader.IsDBNull(15) = True Then
                        strPLZ2 = ""
                    Else
                        strPLZ2 = fncText(MSOLReader.GetString(15))
                    End If
                    If MSOLReader.IsDBNull(17) = True Then
                        strOrt2 = ""
                    Else
                        strOrt2 = fncText(MSOLReader.GetString(17))
                    End If

                    ' Remarks 1 to 4 are merged into one contact body, joined by line breaks, with
                    ' NULLs skipped. With Bemerkung1 NULL, Bemerkung2 "A" and Bemerkung3 "B", the
                    ' body becomes "A", a line break, then "B"; fncText is applied again to the
                    ' joined text at each step.
                    If MSOLReader.IsDBNull(19) = True Then
                        strBemerkung = ""
                    Else
                        strBemerkung = fncText(MSOLReader.GetString(19))
                    End If

                    If Not MSOLReader.IsDBNull(20) Then
                        If strBemerkung = "" Then
                            strBemerkung = fncText(MSOLReader.GetString(20))
                        Else
                            strBemerkung = fncText(strBemerkung & vbCrLf & MSOLReader.GetString(20))
                        End If
                    End If
                    If Not MSOLReader.IsDBNull(21) Then
                        If strBemerkung = "" Then
                            strBemerkung = fncText(MSOLReader.GetString(21))
                        Else
                            strBemerkung = fncText(strBemerkung & vbCrLf & MSOLReader.GetString(21))
                        End If
                    End If
                    If Not MSOLReader.IsDBNull(22) Then
                        If strBemerkung = "" Then
                            strBemerkung = fncText(MSOLReader.GetString(22))
                        Else
                            strBemerkung = fncText(strBemerkung & vbCrLf & MSOLReader.GetString(22))
                        End If
                    End If
                    If MSOLReader.IsDBNull(23) = True Then
                        strEMail1 = ""
                    Else
                        strEMail1 = fncText(MSOLReader.GetString(23))
                    End If
                    If MSOLReader.IsDBNull(24) = True Then
                        strEMail2 = ""
                    Else
                        strEMail2 = fncText(MSOLReader.GetString(24))
                    End If
                    If MSOLReader.IsDBNull(25) = True Then
                        strEMail3 = ""
                    Else
                        strEMail3 = fncText(MSOLReader.GetString(25))
                    End If
                    If MSOLReader.IsDBNull(26) = True Then
                        strHomePage = ""
                    Else
                        strHomePage = fncText(MSOLReader.GetString(26))
                    End If

                    ' Counted for every row read in both modes, including rows later logged as not
                    ' added to the list.
                    intKAnzahlSum = intKAnzahlSum + 1

                    ' A full garbage collection is forced once per row.
                    System.GC.Collect()

                    ' Contact mode; the Else branch further down handles distribution-list mode.
                    If rbKontakte.Checked = True Then
                        ' Two new items are created for each row. CreateItem places them in the
                        ' default contacts folder, and Items.Add places them in the chosen
                        ' subfolder; Contact1 is filled only when no existing contact matches.
                        If cmbSubfolder.Text.Trim = "Kein Unterordner" Or cmbSubfolder.Text.Trim = "" Then
                            mycontact = MSOLApp.CreateItem(Outlook.OlItemType.olContactItem)
                            Contact1 = MSOLApp.CreateItem(Outlook.OlItemType.olContactItem)
                        Else
                            mycontact = olsNameSpace2.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts).Folders.Item(intSubFolder).Items.Add
                            Contact1 = olsNameSpace2.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts).Folders.Item(intSubFolder).Items.Add
                        End If

                        ' The contact created just above is discarded here. An existing contact
                        ' whose FileAs equals the search key is updated instead of duplicated.
                        ' Find returns only the first such contact. An apostrophe in the key is
                        ' doubled, as the filter's quoted value requires.
                        mycontact = olsSubFolder2.Items.Find("[FileAs] = '" & strSuchSchluessel.Replace("'", "''") & "'")
                        ' Find returns Nothing when no item matches, and TypeName reports Nothing
                        ' as the string "Nothing". So this branch updates an existing contact, and
                        ' the Else branch fills the new Contact1.
                        If TypeName(mycontact) <> "Nothing" Then
                            mycontact.FileAs = strSuchSchluessel
                            mycontact.CompanyName = strName

                            ' Each number goes by its code: G to BusinessTelephoneNumber, P to
                            ' HomeTelephoneNumber, F to BusinessFaxNumber, N or M to
                            ' MobileTelephoneNumber and D to AssistantTelephoneNumber. Codes are
                            ' compared exactly and case-sensitively. Each of these fields is used
                            ' once per contact, and a repeated or unknown code goes to the
                            ' position's fallback field. For example, Tel1B "G" and Tel2B "G" put
                            ' the first number in BusinessTelephoneNumber and the second in
                            ' Business2TelephoneNumber.
                            If strTel1.Trim.Length > 0 Then
                                If strTel1B = "G" And intKBusinessPhoneSum = 0 Then
                                    mycontact.BusinessTelephoneNumber = strTel1
                                    intKBusinessPhoneSum = intKBusinessPhoneSum + 1
                                ElseIf strTel1B = "P" And intKHomePhoneSum = 0 Then
                                    mycontact.HomeTelephoneNumber = strTel1
                                    intKHomePhoneSum = intKHomePhoneSum + 1
                                ElseIf strTel1B = "F" And intKFaxSum = 0 Then
                                    ' With cbmitFax unchecked an F number is dropped rather than
                                    ' passed to another field, because this branch has already
                                    ' been chosen.
                                    If cbmitFax.Checked = True Then
                                        mycontact.BusinessFaxNumber = strTel1
                                        intKFaxSum = intKFaxSum + 1
                                    End If
                                ElseIf (strTel1B = "N" Or strTel1B = "M") And intKMobilePhoneSum = 0 Then
                                    mycontact.MobileTelephoneNumber = strTel1
                                    intKMobilePhoneSum = intKMobilePhoneSum + 1
                                ElseIf strTel1B = "D" And intKAssistPhoneSum = 0 Then
                                    mycontact.AssistantTelephoneNumber = strTel1
                                    intKAssistPhoneSum = intKAssistPhoneSum + 1
                                Else
                                    ' In the update path the Tel1 fallback also takes the business
                                    ' slot, so a later G number in Tel2 to Tel4 goes to a fallback
                                    ' field instead of BusinessTelephoneNumber.
                                    mycontact.CompanyMainTelephoneNumber = strTel1
                                    intKBusinessPhoneSum = intKBusinessPhoneSum + 1
                                End If
                            End If

                            ' Same mapping as for Tel1; the fallback here is
                            ' Business2TelephoneNumber.
                            If strTel2.Trim.Length > 0 Then
                                If strTel2B = "G" And intKBusinessPhoneSum = 0 Then
                                    mycontact.BusinessTelephoneNumber = strTel2
                                    intKBusinessPhoneSum = intKBusinessPhoneSum + 1
                                ElseIf strTel2B = "P" And intKHomePhoneSum = 0 Then
                                    mycontact.HomeTelephoneNumber = strTel2
                                    intKHomePhoneSum = intKHomePhoneSum + 1
                                ElseIf strTel2B = "F" And intKFaxSum = 0 Then
                                    If cbmitFax.Checked = True Then
                                        mycontact.BusinessFaxNumber = strTel2
                                        intKFaxSum = intKFaxSum + 1
                                    End If
                                ElseIf (strTel2B = "N" Or strTel2B = "M") And intKMobilePhoneSum = 0 Then
                                    mycontact.MobileTelephoneNumber = strTel2
                                    intKMobilePhoneSum = intKMobilePhoneSum + 1
                                ElseIf strTel2B = "D" And intKAssistPhoneSum = 0 Then
                                    mycontact.AssistantTelephoneNumber = strTel2
                                    intKAssistPhoneSum = intKAssistPhoneSum + 1
                                Else
                                    mycontact.Business2TelephoneNumber = strTel2
                                End If
                            End If

                            ' Same mapping again; Tel3 also falls back to
                            ' Business2TelephoneNumber.
                            If strTel3.Trim.Length > 0 Then
                                If strTel3B = "G" And intKBusinessPhoneSum = 0 Then
                                    mycontact.BusinessTelephoneNumber = strTel3
                                    intKBusinessPhoneSum = intKBusinessPhoneSum + 1
                                ElseIf strTel3B = "P" And intKHomePhoneSum = 0 Then
                                    mycontact.HomeTelephoneNumber = strTel3
                                    intKHomePhoneSum = intKHomePhoneSum + 1
                                ElseIf strTel3B = "F" And intKFaxSum = 0 Then
                                    If cbmitFax.Checked = True Then
                                        mycontact.BusinessFaxNumber = strTel3
                                        intKFaxSum = intKFaxSum + 1
                                    End If
                                ElseIf (strTel3B = "N" Or strTel3B = "M") And intKMobilePhoneSum = 0 Then
                                    mycontact.MobileTelephoneNumber = strTel3
                                    intKMobilePhoneSum = intKMobilePhoneSum + 1
                                ElseIf strTel3B = "D" And intKAssistPhoneSum = 0 Then
                                    mycontact.AssistantTelephoneNumber = strTel3
                                    intKAssistPhoneSum = intKAssistPhoneSum + 1
                                Else
                                    mycontact.Business2TelephoneNumber = strTel3
                                End If
                            End If

                            ' Tel4 falls back to OtherTelephoneNumber.
                            If strTel4.Trim.Length > 0 Then
                                If strTel4B = "G" And intKBusinessPhoneSum = 0 Then
                                    mycontact.BusinessTelephoneNumber = strTel4
                                    intKBusinessPhoneSum = intKBusinessPhoneSum + 1
                                ElseIf strTel4B = "P" And intKHomePhoneSum = 0 Then
                                    mycontact.HomeTelephoneNumber = strTel4
                                    intKHomePhoneSum = intKHomePhoneSum + 1
                                ElseIf strTel4B = "F" And intKFaxSum = 0 Then
                                    If cbmitFax.Checked = True Then
                                        mycontact.BusinessFaxNumber = strTel4
                                        intKFaxSum = intKFaxSum + 1
                                    End If
                                ElseIf (strTel4B = "N" Or strTel4B = "M") And intKMobilePhoneSum = 0 Then
                                    mycontact.MobileTelephoneNumber = strTel4
                                    intKMobilePhoneSum = intKMobilePhoneSum + 1
                                ElseIf strTel4B = "D" And intKAssistPhoneSum = 0 Then
                                    mycontact.AssistantTelephoneNumber = strTel4
                                    intKAssistPhoneSum = intKAssistPhoneSum + 1
                                Else
                                    mycontact.OtherTelephoneNumber = strTel4
                                End If
                            End If

                            ' E-mail addresses and the home page are written only when non-blank,
                            ' so on an update a blank database value keeps what Outlook already
                            ' holds. The home page goes to both BusinessHomePage and WebPage.
                            If strEMail1.Trim.Length > 0 Then mycontact.Email1Address = strEMail1
                            If strEMail2.Trim.Length > 0 Then mycontact.Email2Address = strEMail2
                            If strEMail3.Trim.Length > 0 Then mycontact.Email3Address = strEMail3
                            If strHomePage.Trim.Length > 0 Then
                                mycontact.BusinessHomePage = strHomePage
                                mycontact.WebPage = strHomePage
                            End If

                            ' These fields are assigned unconditionally, so on an update an empty
                            ' database value clears the value stored in Outlook.
                            mycontact.Title = strAnrede2
                            mycontact.LastName = strName
                            mycontact.FirstName = strVorName
                            mycontact.MailingAddressStreet = strStrasse2
                            mycontact.MailingAddressPostalCode = strPLZ2
                            mycontact.MailingAddressCity = strOrt2
                            mycontact.Body = strBemerkung

                            ' The birthday is written only when cbmitGeburi is checked and the
                            ' text is neither empty nor one of the two fixed dates compared here.
                            ' The text is handed to the Birthday property, and Outlook converts it
                            ' to a date.
                            If strGeburtsT <> "" And strGeburtsT <> "01.01.1900" And strGeburtsT <> "01.01.1901" Then
                                If cbmitGeburi.Checked = True Then mycontact.Birthday = strGeburtsT
                            End If

                            mycontact.Save()
                            ' The key is padded with dots and cut to 50 characters so the messages
                            ' line up. A 7-character key gets 43 dots, and a key longer than 50
                            ' characters is truncated. Plain dots mark updated contacts, and the
                            ' ".+" pattern marks new ones.
                            strLogText = Strings.Left(strSuchSchluessel & "..................................................", 50) & " wurde in Outlook bearbeitet"
                        Else
                            ' Same field mapping as the update path, applied to the new item; here
                            ' the Tel1 fallback does not take the business slot.
                            Contact1.FileAs = strSuchSchluessel
                            Contact1.CompanyName = strName

                            If strTel1.Trim.Length > 0 Then
                                If strTel1B = "G" And intKBusinessPhoneSum = 0 Then
                                    Contact1.BusinessTelephoneNumber = strTel1
                                    intKBusinessPhoneSum = intKBusinessPhoneSum + 1
                                ElseIf strTel1B = "P" And intKHomePhoneSum = 0 Then
                                    Contact1.HomeTelephoneNumber = strTel1
                                    intKHomePhoneSum = intKHomePhoneSum + 1
                                ElseIf strTel1B = "F" And intKFaxSum = 0 Then
                                    If cbmitFax.Checked = True Then
                                        Contact1.BusinessFaxNumber = strTel1
                                        intKFaxSum = intKFaxSum + 1
                                    End If
                                ElseIf (strTel1B = "N" Or strTel1B = "M") And intKMobilePhoneSum = 0 Then
                                    Contact1.MobileTelephoneNumber = strTel1
                                    intKMobilePhoneSum = intKMobilePhoneSum + 1
                                ElseIf strTel1B = "D" And intKAssistPhoneSum = 0 Then
                                    Contact1.AssistantTelephoneNumber = strTel1
                                    intKAssistPhoneSum = intKAssistPhoneSum + 1
                                Else
                                    Contact1.CompanyMainTelephoneNumber = strTel1
                                End If
                            End If

                            If strTel2.Trim.Length > 0 Then
                                If strTel2B = "G" And intKBusinessPhoneSum = 0 Then
                                    Contact1.BusinessTelephoneNumber = strTel2
                                    intKBusinessPhoneSum = intKBusinessPhoneSum + 1
                                ElseIf strTel2B = "P" And intKHomePhoneSum = 0 Then
                                    Contact1.HomeTelephoneNumber = strTel2
                                    intKHomePhoneSum = intKHomePhoneSum + 1
                                ElseIf strTel2B = "F" And intKFaxSum = 0 Then
                                    If cbmitFax.Checked = True Then
                                        Contact1.BusinessFaxNumber = strTel2
                                        intKFaxSum = intKFaxSum + 1
                                    End If
                                ElseIf (strTel2B = "N" Or strTel2B = "M") And intKMobilePhoneSum = 0 Then
                                    Contact1.MobileTelephoneNumber = strTel2
                                    intKMobilePhoneSum = intKMobilePhoneSum + 1
                                ElseIf strTel2B = "D" And intKAssistPhoneSum = 0 Then
                                    Contact1.AssistantTelephoneNumber = strTel2
                                    intKAssistPhoneSum = intKAssistPhoneSum + 1
                                Else
                                    Contact1.Business2TelephoneNumber = strTel2
                                End If
                            End If

                            If strTel3.Trim.Length > 0 Then
                                If strTel3B = "G" And intKBusinessPhoneSum = 0 Then
                                    Contact1.BusinessTelephoneNumber = strTel3
                                    intKBusinessPhoneSum = intKBusinessPhoneSum + 1
                                ElseIf strTel3B = "P" And intKHomePhoneSum = 0 Then
                                    Contact1.HomeTelephoneNumber = strTel3
                                    intKHomePhoneSum = intKHomePhoneSum + 1
                                ElseIf strTel3B = "F" And intKFaxSum = 0 Then
                                    If cbmitFax.Checked = True Then
                                        Contact1.BusinessFaxNumber = strTel3
                                        intKFaxSum = intKFaxSum + 1
                                    End If
                                ElseIf (strTel3B = "N" Or strTel3B = "M") And intKMobilePhoneSum = 0 Then
                                    Contact1.MobileTelephoneNumber = strTel3
                                    intKMobilePhoneSum = intKMobilePhoneSum + 1
                                ElseIf strTel3B = "D" And intKAssistPhoneSum = 0 Then
                                    Contact1.AssistantTelephoneNumber = strTel3
                                    intKAssistPhoneSum = intKAssistPhoneSum + 1
                                Else
                                    Contact1.Business2TelephoneNumber = strTel3
                                End If
                            End If

                            If strTel4.Trim.Length > 0 Then
                                If strTel4B = "G" And intKBusinessPhoneSum = 0 Then
                                    Contact1.BusinessTelephoneNumber = strTel4
                                    intKBusinessPhoneSum = intKBusinessPhoneSum + 1
                                ElseIf strTel4B = "P" And intKHomePhoneSum = 0 Then
                                    Contact1.HomeTelephoneNumber = strTel4
                                    intKHomePhoneSum = intKHomePhoneSum + 1
                                ElseIf strTel4B = "F" And intKFaxSum = 0 Then
                                    If cbmitFax.Checked = True Then
                                        Contact1.BusinessFaxNumber = strTel4
                                        intKFaxSum = intKFaxSum + 1
                                    End If
                                ElseIf (strTel4B = "N" Or strTel4B = "M") And intKMobilePhoneSum = 0 Then
                                    Contact1.MobileTelephoneNumber = strTel4
                                    intKMobilePhoneSum = intKMobilePhoneSum + 1
                                ElseIf strTel4B = "D" And intKAssistPhoneSum = 0 Then
                                    Contact1.AssistantTelephoneNumber = strTel4
                                    intKAssistPhoneSum = intKAssistPhoneSum + 1
                                Else
                                    Contact1.OtherTelephoneNumber = strTel4
                                End If
                            End If

                            If strEMail1.Trim.Length > 0 Then Contact1.Email1Address = strEMail1
                            If strEMail2.Trim.Length > 0 Then Contact1.Email2Address = strEMail2
                            If strEMail3.Trim.Length > 0 Then Contact1.Email3Address = strEMail3
                            If strHomePage.Trim.Length > 0 Then
                                Contact1.BusinessHomePage = strHomePage
                                Contact1.WebPage = strHomePage
                            End If

                            Contact1.Title = strAnrede2
                            Contact1.LastName = strName
                            Contact1.FirstName = strVorName
                            Contact1.MailingAddressStreet = strStrasse2
                            Contact1.MailingAddressPostalCode = strPLZ2
                            Contact1.MailingAddressCity = strOrt2
                            Contact1.Body = strBemerkung

                            If strGeburtsT <> "" And strGeburtsT <> "01.01.1900" And strGeburtsT <> "01.01.1901" Then
                                If cbmitGeburi.Checked = True Then Contact1.Birthday = strGeburtsT
                            End If

                            ' Save stores the new item in the folder it was created in.
                            Contact1.Save()
                            strLogText = Strings.Left(strSuchSchluessel & ".+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+", 50) & " wurde neu in Outlook erstellt"
                        End If

                        ' The counters must be reset here; otherwise a G number on the next
                        ' contact would find the business slot taken and land in a fallback field.
                        mycontact = Nothing
                        Contact1 = Nothing
                        intKBusinessPhoneSum = 0
                        intKHomePhoneSum = 0
                        intKFaxSum = 0
                        intKMobilePhoneSum = 0
                        intKAssistPhoneSum = 0

                        swAdress.WriteLine(strLogText)
                        strLogText = ""
                    Else
                        ' Only the first e-mail address goes into the list; rows without one are
                        ' logged as not added.
                        If strEMail1 <> "" Then
                            olsRecipients.Add(strEMail1)
                            strLogText = Strings.Left(strSuchSchluessel & ".+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+", 50) & " wurde in die Verteilerliste eingefügt"
                        Else
                            strLogText = Strings.Left(strSuchSchluessel & "..................................................", 50) & " konnte nicht in die Verteilerliste eingefügt werden"
                        End If

                        swAdress.WriteLine(strLogText)
                        strLogText = ""

                    End If

                End While

                ' The gathered recipients are added to the list in one call after the loop, and
                ' then the list is saved under the name entered at the start.
                If rbVerteilerliste.Checked = True Then
                    olsDListItem.AddMembers(olsRecipients)
                    olsDListItem.Save()
                End If

                ' References to both Outlook application objects are dropped, and the second
                ' object's MAPI session is logged off.
                olsAPP = Nothing
                olsNamespace = Nothing
                olsDListItem = Nothing
                olsMailItem = Nothing
                olsRecipients = Nothing

                olsNameSpace2.Logoff()

                olsSubFolder2 = Nothing
                olsNameSpace2 = Nothing
                MSOLApp = Nothing
                MSOLReader.Close()
                myAdressconnection.Close()

            Catch ex As Exception
                ' A failure on any row ends the loop, and the last search key read is logged.
                ' Outlook and the database connection are released, and the message shows how many
                ' rows had been counted, which can include the failing row. In list mode the
                ' recipients gathered so far are not saved.
                strLogText = Strings.Left(strSuchSchluessel & "..................................................", 50) & " konnte nicht in Outlook eingefügt werden"
                swAdress.WriteLine(strLogText)
                strLogText = ""

                olsNameSpace2.Logoff()

                olsSubFolder2 = Nothing
                olsNameSpace2 = Nothing
                MSOLApp = Nothing
                MSOLReader.Close()
                myAdressconnection.Close()

                MsgBox("Fehler beim Einlesen der Adressen! Letzter Suchschlüssel = " & strSuchSchluessel & " Anzahl übertragener Kontakte = " & intKAnzahlSum)

            End Try

        End If

        ' The summary line completes the log, which is then closed and opened with the program
        ' associated with .txt files.
        strLogText = intKAnzahlSum & " Adressen bearbeitet"
        swAdress.WriteLine(strLogText)
        strLogText = ""
        swAdress.Close()
        fsAdress.Close()
        swAdress = Nothing
        fsAdress = Nothing
        Process.Start(strFileName)


        ' Clears the counter raised in list mode at the start.
        inttest = 0

        ' Restores the default cursor after the export has finished.
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub

End Class
