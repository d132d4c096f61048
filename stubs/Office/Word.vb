' Stand-in for the Word host program (COM "Word.Application", not to be had here). Only the late-bound
' members IXRERA calls: Documents.Open, a document's Range.Text and BuiltInDocumentProperties("Title"),
' Close, and the application's Quit. It reads .docx with DocumentFormat.OpenXml, Word 97-2003 .doc
' from its compound file (piece table and summary information), and anything else as plain text. It
' never shows a window.
Imports System.IO
Imports System.Text
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace OfficeStandIns.Word

    ''' <summary>
    ''' Visible is only stored here. In Word, setting Visible to True shows the application window;
    ''' this stub never shows one.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("Word.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public ReadOnly Property Documents As New Documents

        ' Ends the instance; it holds no window and no open file.
        Public Sub Quit()
        End Sub
    End Class

    Public Class Documents
        ''' <summary>
        ''' ConfirmConversions and all other Word open options are ignored, and the returned
        ''' document is not kept in this collection. A missing file raises FileNotFoundException
        ''' here rather than Word's COM error.
        ''' </summary>
        Public Function Open(FileName As Object, Optional ConfirmConversions As Object = Nothing) As Document
            Return New Document(CStr(FileName))
        End Function
    End Class

    Public Class Document
        Private ReadOnly mText As String = ""
        Private ReadOnly mTitle As String = ""

        Friend Sub New(path As String)
            If Not File.Exists(path) Then Throw New FileNotFoundException("Das Dokument wurde nicht gefunden.", path)
            Dim head(7) As Byte
            Using fs = File.OpenRead(path)
                fs.Read(head, 0, head.Length)
            End Using
            ' A file that cannot be read keeps an empty text, so a search over many files goes on.
            Try
                If head(0) = &H50 AndAlso head(1) = &H4B Then
                    Using doc = DocumentFormat.OpenXml.Packaging.WordprocessingDocument.Open(path, False)
                        mTitle = If(doc.PackageProperties.Title, "")
                        Dim sb As New StringBuilder
                        For Each p In doc.MainDocumentPart.Document.Body.Descendants(Of W.Paragraph)
                            For Each el In p.Descendants
                                If TypeOf el Is W.Text Then sb.Append(DirectCast(el, W.Text).Text)
                                If TypeOf el Is W.TabChar Then sb.Append(vbTab)
                            Next
                            sb.Append(vbCr)
                        Next
                        mText = sb.ToString
                    End Using
                ElseIf BitConverter.ToUInt64(head, 0) = &HE11AB1A1E011CFD0UL Then
                    Dim cf As New CompoundFile(File.ReadAllBytes(path))
                    mText = Word97Text(cf)
                    mTitle = SummaryTitle(cf.Stream(ChrW(5) & "SummaryInformation"))
                Else
                    mText = File.ReadAllText(path, Encoding.Default)
                End If
            Catch ex As Exception When TypeOf ex IsNot OutOfMemoryException
            End Try
        End Sub

        ''' <summary>
        ''' Unlike Word's Range, this takes no Start or End argument. The Range's Text is read-only
        ''' here, while Word lets it be set.
        ''' </summary>
        Public Function Range() As Range
            Return New Range(mText)
        End Function

        Public ReadOnly Property BuiltInDocumentProperties As DocumentProperties
            Get
                Return New DocumentProperties(mTitle)
            End Get
        End Property

        ''' <summary>
        ''' Does nothing and takes no SaveChanges argument. Word's Close closes the document and
        ''' removes it from Documents.
        ''' </summary>
        Public Sub Close()
        End Sub

        ' Main text of a Word 97-2003 document: the first ccpText characters of the piece table.
        Private Shared Function Word97Text(cf As CompoundFile) As String
            Dim wd = cf.Stream("WordDocument")
            If wd Is Nothing OrElse BitConverter.ToUInt16(wd, 0) <> &HA5EC Then Return ""
            Dim table = cf.Stream(If((BitConverter.ToUInt16(wd, &HA) And &H200) <> 0, "1Table", "0Table"))
            Dim ccpText = BitConverter.ToInt32(wd, &H4C)
            Dim pos = BitConverter.ToInt32(wd, &H1A2)
            Do While table(pos) = 1
                pos += 3 + BitConverter.ToInt16(table, pos + 1)
            Loop
            If table(pos) <> 2 Then Return ""
            Dim n = (BitConverter.ToInt32(table, pos + 1) - 4) \ 12, plc = pos + 5
            Dim sb As New StringBuilder
            For i = 0 To n - 1
                Dim cpStart = BitConverter.ToInt32(table, plc + i * 4), cpEnd = Math.Min(BitConverter.ToInt32(table, plc + i * 4 + 4), ccpText)
                If cpEnd <= cpStart Then Continue For
                Dim fc = BitConverter.ToUInt32(table, plc + (n + 1) * 4 + i * 8 + 2)
                If (fc And &H40000000UI) <> 0 Then
                    sb.Append(Encoding.GetEncoding(1252).GetString(wd, CInt((fc And &H3FFFFFFFUI) \ 2), cpEnd - cpStart))
                Else
                    sb.Append(Encoding.Unicode.GetString(wd, CInt(fc), (cpEnd - cpStart) * 2))
                End If
            Next
            Return sb.ToString
        End Function

        ' Title (PID 2) from the SummaryInformation property set.
        Private Shared Function SummaryTitle(s As Byte()) As String
            If s Is Nothing Then Return ""
            Dim sec = BitConverter.ToInt32(s, &H2C), count = BitConverter.ToInt32(s, sec + 4)
            Dim codePage = 1252, titleAt = -1
            For i = 0 To count - 1
                Dim pid = BitConverter.ToInt32(s, sec + 8 + i * 8), at = sec + BitConverter.ToInt32(s, sec + 12 + i * 8)
                If pid = 1 Then codePage = BitConverter.ToUInt16(s, at + 4)
                If pid = 2 Then titleAt = at
            Next
            If titleAt < 0 OrElse BitConverter.ToInt32(s, titleAt) <> &H1E Then Return ""
            Dim enc = If(codePage = 1200, Encoding.Unicode, Encoding.GetEncoding(codePage))
            Return enc.GetString(s, titleAt + 8, BitConverter.ToInt32(s, titleAt + 4)).TrimEnd(ChrW(0))
        End Function
    End Class

    Public Class Range
        Friend Sub New(text As String)
            Me.Text = text
        End Sub
        Public ReadOnly Property Text As String
    End Class

    Public Class DocumentProperties
        Private ReadOnly mTitle As String
        Friend Sub New(title As String)
            mTitle = title
        End Sub
        Default Public ReadOnly Property Item(Index As Object) As DocumentProperty
            Get
                ' Only the name Title, in any letter case, is accepted. A numeric index, such as
                ' one of Word's built-in property constants, throws ArgumentException here.
                If Not String.Equals(CStr(Index), "Title", StringComparison.OrdinalIgnoreCase) Then Throw New ArgumentException("Unknown document property: " & CStr(Index))
                Return New DocumentProperty(mTitle)
            End Get
        End Property
    End Class

    Public Class DocumentProperty
        Friend Sub New(value As Object)
            Me.Value = value
        End Sub
        Public Property Value As Object
    End Class

    ' Reader for the compound file (OLE structured storage) that holds a Word 97-2003 document: streams by name.
    Friend Class CompoundFile
        Private ReadOnly mData As Byte(), mSecSize As Integer, mFat As New List(Of Integer), mMiniFat As New List(Of Integer)
        Private ReadOnly mEntries As New Dictionary(Of String, Integer()), mMiniStream As Byte()

        Public Sub New(data As Byte())
            mData = data
            mSecSize = 1 << BitConverter.ToUInt16(data, &H1E)
            Dim fatSectors As New List(Of Integer)
            For i = 0 To 108
                fatSectors.Add(BitConverter.ToInt32(data, &H4C + i * 4))
            Next
            Dim difat = BitConverter.ToInt32(data, &H44)
            Do While difat >= 0 AndAlso Offset(difat) < data.Length
                For i = 0 To mSecSize \ 4 - 2
                    fatSectors.Add(BitConverter.ToInt32(data, Offset(difat) + i * 4))
                Next
                difat = BitConverter.ToInt32(data, Offset(difat) + mSecSize - 4)
            Loop
            For Each s In fatSectors.Take(BitConverter.ToInt32(data, &H2C))
                For i = 0 To mSecSize \ 4 - 1
                    mFat.Add(BitConverter.ToInt32(data, Offset(s) + i * 4))
                Next
            Next
            Dim mf = Chain(BitConverter.ToInt32(data, &H3C), Integer.MaxValue)
            For i = 0 To mf.Length \ 4 - 1
                mMiniFat.Add(BitConverter.ToInt32(mf, i * 4))
            Next
            Dim dir = Chain(BitConverter.ToInt32(data, &H30), Integer.MaxValue)
            For e = 0 To dir.Length \ 128 - 1
                Dim nameLen = BitConverter.ToUInt16(dir, e * 128 + &H40)
                If nameLen < 2 Then Continue For
                Dim name = Encoding.Unicode.GetString(dir, e * 128, nameLen - 2)
                Dim info = {CInt(dir(e * 128 + &H42)), BitConverter.ToInt32(dir, e * 128 + &H74), BitConverter.ToInt32(dir, e * 128 + &H78)}
                If info(0) = 5 Then
                    mMiniStream = Chain(info(1), info(2))
                ElseIf info(0) = 2 AndAlso Not mEntries.ContainsKey(name) Then
                    mEntries(name) = info
                End If
            Next
        End Sub

        Private Function Offset(sector As Integer) As Integer
            Return (sector + 1) * mSecSize
        End Function

        Private Function Chain(start As Integer, size As Integer) As Byte()
            Dim ms As New MemoryStream
            Dim s = start
            Do While s >= 0 AndAlso s < mFat.Count AndAlso ms.Length < size
                ms.Write(mData, Offset(s), Math.Min(mSecSize, mData.Length - Offset(s)))
                s = mFat(s)
            Loop
            Dim b = ms.ToArray
            If b.Length > size Then Array.Resize(b, size)
            Return b
        End Function

        ''' <summary>The bytes of a stream, or Nothing when there is none of that name.</summary>
        Public Function Stream(name As String) As Byte()
            Dim info As Integer() = Nothing
            If Not mEntries.TryGetValue(name, info) Then Return Nothing
            If info(2) >= 4096 Then Return Chain(info(1), info(2))
            Dim ms As New MemoryStream
            Dim s = info(1)
            Do While s >= 0 AndAlso s < mMiniFat.Count AndAlso ms.Length < info(2)
                ms.Write(mMiniStream, s * 64, 64)
                s = mMiniFat(s)
            Loop
            Dim b = ms.ToArray
            Array.Resize(b, info(2))
            Return b
        End Function
    End Class

End Namespace
