' Stand-in for ExpTreeLib's shell item: a file, folder or disk of the file system (or the
' "Computer" item that lists the disks), read through System.IO. No shell namespace, no COM.
Imports System.Collections
Imports System.IO

Namespace ExpTreeLib

    ''' <summary>
    ''' Builds items only from path strings. GetCShItem takes the last path segment as the name and
    ''' treats an empty segment, or one ending in a colon, as a disk named by the whole path. The
    ''' Computer item lists the ready drives. Shell display names, icons and virtual folders are not
    ''' reproduced.
    ''' </summary>
    Public Class CShItem
        Implements IComparable

        Public Shared ReadOnly strMyComputer As String = "Computer"

        Private ReadOnly mPath As String
        Private ReadOnly mName As String
        Private ReadOnly bFolder As Boolean
        Private ReadOnly bDisk As Boolean
        Private ReadOnly bFileSystem As Boolean

        Private Sub New(ByVal path As String, ByVal name As String, ByVal folder As Boolean, ByVal disk As Boolean, ByVal fileSystem As Boolean)
            mPath = path : mName = name : bFolder = folder : bDisk = disk : bFileSystem = fileSystem
        End Sub

        Public Shared Function GetCShItem(ByVal path As String) As CShItem
            Dim name = path.TrimEnd("\"c, "/"c)
            name = name.Substring(Math.Max(name.LastIndexOf("\"c), name.LastIndexOf("/"c)) + 1)
            Dim isDisk = name = "" OrElse name.EndsWith(":")
            If isDisk Then name = path
            Return New CShItem(path, name, isDisk OrElse Directory.Exists(path), isDisk, True)
        End Function

        Public Shared Function GetDeskTop() As CShItem
            Return GetCShItem(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        End Function

        Friend Shared Function GetMyComputer() As CShItem
            Return New CShItem("", strMyComputer, True, False, False)
        End Function

        Public ReadOnly Property Path() As String
            Get
                Return mPath
            End Get
        End Property

        Public ReadOnly Property DisplayName() As String
            Get
                Return mName
            End Get
        End Property

        Public ReadOnly Property IsFolder() As Boolean
            Get
                Return bFolder
            End Get
        End Property

        Public ReadOnly Property IsDisk() As Boolean
            Get
                Return bDisk
            End Get
        End Property

        Public ReadOnly Property IsFileSystem() As Boolean
            Get
                Return bFileSystem
            End Get
        End Property

        Public ReadOnly Property TypeName() As String
            Get
                If bDisk Then Return "Lokaler Datenträger"
                If bFolder Then Return "Dateiordner"
                Dim ext = IO.Path.GetExtension(mName).TrimStart("."c).ToUpper()
                Return If(ext = "", "Datei", ext & "-Datei")
            End Get
        End Property

        ''' <summary>New DateTime() when unknown (disks and the Computer item).</summary>
        Public ReadOnly Property LastWriteTime() As DateTime
            Get
                If bDisk OrElse Not bFileSystem Then Return New DateTime()
                Return If(bFolder, Directory.GetLastWriteTime(mPath), File.GetLastWriteTime(mPath))
            End Get
        End Property

        Public ReadOnly Property Length() As Long
            Get
                If bFolder OrElse Not File.Exists(mPath) Then Return 0
                Return New FileInfo(mPath).Length
            End Get
        End Property

        ''' <summary>The sub folders (the disks for the Computer item); empty when the folder is gone.</summary>
        Public Function GetDirectories() As ArrayList
            Dim list As New ArrayList
            If Not bFileSystem Then
                For Each d In DriveInfo.GetDrives()
                    If d.IsReady Then list.Add(New CShItem(d.RootDirectory.FullName, "Lokaler Datenträger (" & d.Name.TrimEnd("\"c) & ")", True, True, True)) ' shown as the shell names a disk
                Next
            ElseIf bFolder AndAlso Directory.Exists(mPath) Then
                For Each d In New DirectoryInfo(mPath).GetDirectories()
                    list.Add(New CShItem(Child(d.Name), d.Name, True, False, True))
                Next
            End If
            Return list
        End Function

        Public Function GetFiles() As ArrayList
            Dim list As New ArrayList
            If bFileSystem AndAlso bFolder AndAlso Directory.Exists(mPath) Then
                For Each f In New DirectoryInfo(mPath).GetFiles()
                    list.Add(New CShItem(Child(f.Name), f.Name, False, False, True))
                Next
            End If
            Return list
        End Function

        ' Child paths keep the form of this path and use "\" as the program does.
        Private Function Child(ByVal name As String) As String
            Return If(mPath.EndsWith("\") OrElse mPath.EndsWith("/"), mPath, mPath & "\") & name
        End Function

        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Return String.Compare(mName, CType(obj, CShItem).mName, StringComparison.CurrentCultureIgnoreCase)
        End Function

    End Class

End Namespace
