' Stand-in for the Outlook host program (COM "Outlook.Application", not to be had here), reached
' late-bound by frmOutlookSync. Only the members the sync calls. Its store is a folder tree on disk:
' Contacts (with subfolders), Tasks and Calendar, one XML file per saved item, under the folder named by
' the environment variable IXRERA_OUTLOOK_STORE (default: <LocalApplicationData>\IXRERA\OutlookStore).
' Items exist in the store only once saved, so export and import can be seen and repeated.
Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Xml.Linq
Imports Ol = Microsoft.Office.Interop.Outlook

Namespace OfficeStandIns.Outlook

    ''' <summary>
    ''' A MAPIFolder wraps a directory: its Folders lists the subdirectories by name, and its Items
    ''' reads each XML file into an item through OutlookItem.Load, which picks the class from the
    ''' file's Type attribute. Save writes every readable and writable property declared on the
    ''' item's class to the item's file, and numbers a new file one past the highest number already
    ''' in its folder.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("Outlook.Application")>
    Public Class Application
        ''' <summary>
        ''' Type is ignored here; Outlook accepts only "MAPI".
        ''' </summary>
        Public Function GetNamespace(Type As String) As [NameSpace]
            Return New [NameSpace]
        End Function

        ''' <summary>A new, unsaved item; Save puts it into the default folder of its kind.</summary>
        Public Function CreateItem(ItemType As Ol.OlItemType) As Object
            ' Outlook also creates note, post and journal items; here those throw
            ' ArgumentException.
            Select Case ItemType
                Case Ol.OlItemType.olContactItem : Return New ContactItem With {.Folder = Store.FolderPath("Contacts")}
                Case Ol.OlItemType.olDistributionListItem : Return New DistListItem With {.Folder = Store.FolderPath("Contacts")}
                Case Ol.OlItemType.olTaskItem : Return New TaskItem With {.Folder = Store.FolderPath("Tasks")}
                Case Ol.OlItemType.olAppointmentItem : Return New AppointmentItem With {.Folder = Store.FolderPath("Calendar")}
                Case Ol.OlItemType.olMailItem : Return New MailItem
            End Select
            Throw New ArgumentException("Item type not supported: " & ItemType.ToString)
        End Function
    End Class

    Friend Module Store
        Public Function Root() As String
            Dim dir = Environment.GetEnvironmentVariable("IXRERA_OUTLOOK_STORE")
            If String.IsNullOrEmpty(dir) Then dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "IXRERA", "OutlookStore")
            Return dir
        End Function

        Public Function FolderPath(name As String) As String
            Dim p = Path.Combine(Root(), name)
            Directory.CreateDirectory(p)
            Return p
        End Function
    End Module

    Public Class [NameSpace]
        Public Function GetDefaultFolder(FolderType As Ol.OlDefaultFolders) As MAPIFolder
            ' Outlook also returns the Inbox, Calendar, Tasks and its other default folders; here
            ' every kind but contacts throws.
            If FolderType <> Ol.OlDefaultFolders.olFolderContacts Then Throw New ArgumentException("Folder type not supported: " & FolderType.ToString)
            Return New MAPIFolder(Store.FolderPath("Contacts"))
        End Function

        Public Sub Logoff()
        End Sub
    End Class

    Public Class MAPIFolder
        Friend ReadOnly Dir As String
        Friend Sub New(dir As String)
            Me.Dir = dir
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Path.GetFileName(Dir)
            End Get
        End Property

        Public ReadOnly Property Items As OutlookItems
            Get
                Return New OutlookItems(Dir)
            End Get
        End Property

        Public ReadOnly Property Folders As New Folders(Me)
    End Class

    Public Class Folders
        Private ReadOnly mParent As MAPIFolder
        Private mCursor As Integer
        Friend Sub New(parent As MAPIFolder)
            mParent = parent
        End Sub

        Private Function List() As List(Of String)
            Return Directory.GetDirectories(mParent.Dir).OrderBy(Function(d) Path.GetFileName(d), StringComparer.CurrentCultureIgnoreCase).ToList
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>Subfolder by 1-based position or by name.</summary>
        Public Function Item(Index As Object) As MAPIFolder
            Dim all = List()
            If TypeOf Index Is String Then
                Dim hit = all.FirstOrDefault(Function(d) String.Equals(Path.GetFileName(d), CStr(Index), StringComparison.CurrentCultureIgnoreCase))
                If hit Is Nothing Then Throw New ArgumentException("Folder not found: " & CStr(Index))
                Return New MAPIFolder(hit)
            End If
            Dim i = CInt(Index)
            If i < 1 OrElse i > all.Count Then Throw New IndexOutOfRangeException("Folder index out of range: " & i)
            Return New MAPIFolder(all(i - 1))
        End Function

        Public Function GetFirst() As MAPIFolder
            mCursor = 0
            Return GetNext()
        End Function

        Public Function GetNext() As MAPIFolder
            Dim all = List()
            mCursor += 1
            Return If(mCursor <= all.Count, New MAPIFolder(all(mCursor - 1)), Nothing)
        End Function

        Public Function Add(Name As String) As MAPIFolder
            Dim p = Path.Combine(mParent.Dir, Name.Trim)
            If Directory.Exists(p) Then Throw New IOException("A folder named " & Name & " already exists.")
            Directory.CreateDirectory(p)
            Return New MAPIFolder(p)
        End Function
    End Class

    Public Class OutlookItems
        Implements Ol.Items
        Private ReadOnly mDir As String
        Private ReadOnly mItems As New List(Of OutlookItem)

        Friend Sub New(dir As String)
            mDir = dir
            For Each f In Directory.GetFiles(dir, "*.xml").OrderBy(Function(x) x, StringComparer.Ordinal)
                mItems.Add(OutlookItem.Load(f))
            Next
        End Sub

        Public ReadOnly Property Count As Integer Implements Ol.Items.Count
            Get
                Return mItems.Count
            End Get
        End Property

        Public Function Item(Index As Object) As Object Implements Ol.Items.Item
            Return mItems(CInt(Index) - 1)
        End Function

        ''' <summary>A new, unsaved contact in this folder.</summary>
        Public Function Add(Optional Type As Object = Nothing) As Object
            Return New ContactItem With {.Folder = mDir}
        End Function

        ''' <summary>First item matching a filter of the form [Property] = 'value', or Nothing. As in Outlook, an
        ''' apostrophe inside the value is written twice; a single one makes the filter invalid.</summary>
        Public Function Find(Filter As String) As Object
            ' Outlook's Find also takes other comparison operators and And/Or combinations; here
            ' anything but one equality throws ArgumentException.
            Dim m = Regex.Match(Filter, "^\s*\[(\w+)\]\s*=\s*'((?:[^']|'')*)'\s*$")
            If Not m.Success Then Throw New ArgumentException("Filter not supported: " & Filter)
            For Each it In mItems
                Dim p = it.GetType.GetProperty(m.Groups(1).Value, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                If p IsNot Nothing AndAlso String.Equals(CStr(p.GetValue(it)), m.Groups(2).Value.Replace("''", "'"), StringComparison.CurrentCultureIgnoreCase) Then Return it
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>An item of the store; its settable properties are what Save writes.</summary>
    Public MustInherit Class OutlookItem
        Friend Folder As String
        Friend FileName As String

        Private Function Fields() As IEnumerable(Of PropertyInfo)
            Return [GetType].GetProperties(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).Where(Function(p) p.CanRead AndAlso p.CanWrite)
        End Function

        Public Sub Save()
            If FileName Is Nothing Then
                Dim last = Directory.GetFiles(Folder, "*.xml").Select(Function(f) CInt(Val(Path.GetFileNameWithoutExtension(f)))).DefaultIfEmpty(0).Max
                FileName = Path.Combine(Folder, (last + 1).ToString("000000") & ".xml")
            End If
            Dim x As New XElement("Item", New XAttribute("Type", [GetType].Name))
            For Each p In Fields()
                Dim v = p.GetValue(Me)
                x.Add(New XElement(p.Name, If(TypeOf v Is Date, CDate(v).ToString("o"), Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))))
            Next
            x.Save(FileName)
        End Sub

        Friend Shared Function Load(file As String) As OutlookItem
            Dim x = XElement.Load(file)
            Dim it = DirectCast(Activator.CreateInstance(Type.GetType(GetType(OutlookItem).Namespace & "." & x.Attribute("Type").Value)), OutlookItem)
            it.Folder = Path.GetDirectoryName(file)
            it.FileName = file
            For Each p In it.Fields()
                Dim e = x.Element(p.Name)
                If e Is Nothing Then Continue For
                If p.PropertyType Is GetType(Date) Then
                    p.SetValue(it, Date.Parse(e.Value, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.RoundtripKind))
                Else
                    p.SetValue(it, Convert.ChangeType(e.Value, p.PropertyType, Globalization.CultureInfo.InvariantCulture))
                End If
            Next
            Return it
        End Function
    End Class

    Public Class ContactItem
        Inherits OutlookItem
        Public Property FileAs As String = ""
        Public Property CompanyName As String = ""
        Public Property Title As String = ""
        Public Property FirstName As String = ""
        Public Property LastName As String = ""
        Public Property BusinessTelephoneNumber As String = ""
        Public Property Business2TelephoneNumber As String = ""
        Public Property HomeTelephoneNumber As String = ""
        Public Property MobileTelephoneNumber As String = ""
        Public Property BusinessFaxNumber As String = ""
        Public Property AssistantTelephoneNumber As String = ""
        Public Property CompanyMainTelephoneNumber As String = ""
        Public Property OtherTelephoneNumber As String = ""
        Public Property Email1Address As String = ""
        Public Property Email2Address As String = ""
        Public Property Email3Address As String = ""
        Public Property WebPage As String = ""
        Public Property BusinessHomePage As String = ""
        Public Property MailingAddressStreet As String = ""
        Public Property MailingAddressPostalCode As String = ""
        Public Property MailingAddressCity As String = ""
        Public Property Body As String = ""
        ''' <summary>Outlook's "no date" is 1 January 4501.</summary>
        Public Property Birthday As Date = #1/1/4501#
    End Class

    Public Class TaskItem
        Inherits OutlookItem
        Public Property Subject As String = ""
        Public Property StartDate As Date = #1/1/4501#
        Public Property ReminderSet As Boolean
        Public Property ReminderTime As Date = #1/1/4501#
        Public Property ReminderPlaySound As Boolean
        Public Property Body As String = ""
    End Class

    Public Class AppointmentItem
        Inherits OutlookItem
        Public Property Subject As String = ""
        Public Property Start As Date = Date.Now
        ''' <summary>Minutes.</summary>
        Public Property Duration As Integer = 30
        Public Property ReminderSet As Boolean
        Public Property ReminderMinutesBeforeStart As Integer = 15
        Public Property ReminderPlaySound As Boolean
        Public Property Body As String = ""
    End Class

    Public Class DistListItem
        Inherits OutlookItem
        Public Property DLName As String = ""
        ''' <summary>Member addresses, separated by "; " (kept only by the stand-in's store).</summary>
        Friend Property Members As String = ""

        Public Sub AddMembers(Recipients As Recipients)
            Dim all = Members.Split({"; "}, StringSplitOptions.RemoveEmptyEntries).Concat(Recipients.Addresses)
            Members = String.Join("; ", all)
        End Sub
    End Class

    ''' <summary>A mail that is never sent; the sync only borrows its Recipients.</summary>
    Public Class MailItem
        Public ReadOnly Property Recipients As New Recipients
    End Class

    Public Class Recipients
        Friend ReadOnly Addresses As New List(Of String)
        ''' <summary>
        ''' Outlook's Recipients.Add returns the new Recipient; here nothing is returned and only
        ''' the text is kept.
        ''' </summary>
        Public Sub Add(Name As String)
            Addresses.Add(Name)
        End Sub
    End Class

End Namespace
