''' <summary>
''' Lets the user choose address groups for the current company by moving entries between two lists,
''' lbAll and lbSelected, and returns the choice in strPAdrgru as a 40-character string where each
''' position holds a group character or a dot. On load the form restores its saved bounds from the
''' current-user registry and calls Adressgruppen, which turns strPAdrgru into a SQL IN list through
''' AdressGruppenReturn and fills lbSelected with matching codes and lbAll with the rest. Buttons
''' and double-clicks move entries between the lists. On OK, TestMehrfachWahl must find no position
''' chosen twice before AdressGruppenZuString rebuilds the string, and closing writes the window
''' bounds back.
''' </summary>
Public Class frmAdressgruppen
    ''' <summary>
    ''' Holds the text of whichever query Adressgruppen is currently building; each query overwrites
    ''' it.
    ''' </summary>
    Dim SqlString As String
    ''' <summary>
    ''' Input and result in one field: Load reads it to preselect groups, so it must be set before
    ''' the form loads, and only the OK path overwrites it.
    ''' </summary>
    Public strPAdrgru As String
    Public strPSuchschluessel As String
    ''' <summary>
    ''' Set on mouse down and cleared on mouse up over either list.
    ''' </summary>
    Dim MouseIsDown As Boolean = False

    Private Sub frmAdressgruppen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intWindowsLeft As Integer
        Dim intWindowsTop As Integer
        Dim intWindowsWidth As Integer
        Dim intWindowsHeight As Integer
        Dim intWindowsState As Integer
        Dim c As Microsoft.Win32.RegistryKey = Nothing

        ' Saved bounds are read only when funcRegistry reports the window-state entry; otherwise
        ' control falls through to the defaults at L0.
        If funcRegistry("CurrentUser", "Adressgruppen", "WindowState", "IXRERA") Then
            c = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\Adressgruppen", True)

            ' Any failure while opening or reading the values jumps to L0, so a damaged key still
            ' yields a usable window.
            On Error GoTo L0
            intWindowsLeft = CType(c.GetValue("Left"), Integer)
            intWindowsTop = CType(c.GetValue("Top"), Integer)
            intWindowsWidth = CType(c.GetValue("Width"), Integer)
            intWindowsHeight = CType(c.GetValue("Height"), Integer)
            intWindowsState = CType(c.GetValue("WindowState"), Integer)

            GoTo L1
        End If
' Defaults: 700 by 400 at the top-left corner, state code 2, which maps to Normal below.
L0:
        intWindowsLeft = 0
        intWindowsTop = 0
        intWindowsWidth = 700
        intWindowsHeight = 400
        intWindowsState = 2

L1:
        ' The key is Nothing when the defaults were used, so it is closed only if it was opened.
        If c IsNot Nothing Then
            c.Close()
            c = Nothing
        End If
        Me.Left = intWindowsLeft
        Me.Top = intWindowsTop
        Me.Width = intWindowsWidth
        Me.Height = intWindowsHeight

        ' Codes match the ones FormClosing writes: 0 Maximized, 1 Minimized, 2 Normal; any other
        ' value falls back to Normal.
        Select Case intWindowsState
            Case 0
                Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
            Case 1
                Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
            Case 2
                Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            Case Else
                Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        End Select
        ' The lists are filled only after the bounds are applied, from the string the caller
        ' passed in.
        Adressgruppen(strPAdrgru)
    End Sub

    Private Sub frmAdressgruppen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Registry As Microsoft.Win32.RegistryKey
        ' Bounds are written before the state code, so a maximized window stores its maximized
        ' size together with code 0.
        Registry = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\Adressgruppen", True)
        Registry.SetValue("Top", Me.Top)
        Registry.SetValue("Left", Me.Left)
        Registry.SetValue("Width", Me.Width)
        Registry.SetValue("Height", Me.Height)
        If Me.WindowState = FormWindowState.Maximized Then
            Registry.SetValue("WindowState", 0)
        ElseIf Me.WindowState = FormWindowState.Minimized Then
            Registry.SetValue("WindowState", 1)
        ElseIf Me.WindowState = FormWindowState.Normal Then
            Registry.SetValue("WindowState", 2)
        End If
        Registry.Close()
        Registry = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds both lists from the database: codes named in the 40-character string go to
    ''' lbSelected and all other codes of company gFirma go to lbAll. With no selection, everything
    ''' goes to lbAll.
    ''' </summary>
    Private Sub Adressgruppen(ByVal strAdressGruppen As String)
        If myDatabase = "MSSQL" Then
            Dim myXSqlConnection As New Data.SqlClient.SqlConnection
            Dim myXSqlCommand As New Data.SqlClient.SqlCommand
            Dim myXSqlDataReader As Data.SqlClient.SqlDataReader
            Dim strSendungen As String = ""
            Dim MyString As String
            ' An empty string becomes 40 dots, which AdressGruppenReturn turns into "", so control
            ' goes to the branch that lists every group.
            If strAdressGruppen = "" Then strAdressGruppen = "........................................"
            If strAdressGruppen <> "" Then
                strSendungen = AdressGruppenReturn(strAdressGruppen.Trim)
            End If

            If strSendungen <> "" Then 'sonst Code in SQLString funktioniert nicht

                ' An empty IN () would be invalid SQL, which is why this path needs at least one
                ' code.
                SqlString = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                SqlString &= "FirmaID = " & gFirma & " and Code In (" & strSendungen & ") Order By Code"

                myXSqlConnection.ConnectionString = myConnectionString
                myXSqlConnection.Open()
                Try
                    myXSqlCommand.Connection = myXSqlConnection
                    myXSqlCommand.CommandText = SqlString
                    myXSqlDataReader = myXSqlCommand.ExecuteReader()
                    ' The list is cleared only after the reader opened, so a failing query leaves
                    ' the old entries and shows the error text instead.
                    lbSelected.Items.Clear()
                    Do While myXSqlDataReader.Read()
                        ' Each entry is the Code column, a tab, then Beschreibung.
                        ' AdressGruppenZuString and TestMehrfachWahl rely on the code's first two
                        ' characters being the position and its third the group character.
                        MyString = myXSqlDataReader.GetString(1)
                        MyString += vbTab
                        MyString += myXSqlDataReader.GetString(2)
                        lbSelected.Items.Add(MyString)
                    Loop
                    myXSqlDataReader.Close()
                Catch MyException As Exception
                    MsgBox(MyException.Message)
                End Try
                myXSqlConnection.Close()

                SqlString = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                ' Same filter with Not In, so the two lists together hold each code of the company
                ' exactly once.
                SqlString &= "FirmaID = " & gFirma & " and Code Not In (" & strSendungen & ") Order By Code"

                ' The closed connection object is reopened for the second query.
                myXSqlConnection.ConnectionString = myConnectionString
                myXSqlConnection.Open()
                Try
                    myXSqlCommand.Connection = myXSqlConnection
                    myXSqlCommand.CommandText = SqlString
                    myXSqlDataReader = myXSqlCommand.ExecuteReader()
                    lbAll.Items.Clear()
                    Do While myXSqlDataReader.Read()
                        MyString = myXSqlDataReader.GetString(1)
                        MyString += vbTab
                        MyString += myXSqlDataReader.GetString(2)
                        lbAll.Items.Add(MyString)
                    Loop
                    myXSqlDataReader.Close()
                Catch MyException As Exception
                    MsgBox(MyException.Message)
                End Try
                myXSqlConnection.Close()

            Else

                ' No group is preselected here, so lbSelected is emptied and lbAll gets every code
                ' of the company.
                lbSelected.Items.Clear()

                SqlString = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                SqlString &= "FirmaID = " & gFirma & " Order By Code"

                myXSqlConnection.ConnectionString = myConnectionString
                myXSqlConnection.Open()
                Try
                    myXSqlCommand.Connection = myXSqlConnection
                    myXSqlCommand.CommandText = SqlString
                    myXSqlDataReader = myXSqlCommand.ExecuteReader()
                    lbAll.Items.Clear()
                    Do While myXSqlDataReader.Read()
                        MyString = myXSqlDataReader.GetString(1)
                        MyString += vbTab
                        MyString += myXSqlDataReader.GetString(2)
                        lbAll.Items.Add(MyString)
                    Loop
                    myXSqlDataReader.Close()
                Catch MyException As Exception
                    MsgBox(MyException.Message)
                End Try
                myXSqlConnection.Close()

            End If
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Turns the 40-character string into a quoted, comma-separated code list: each non-dot
    ''' character becomes a two-digit 1-based position plus that character. For example "..A.B"
    ''' followed by dots gives "'03A', '05B'", and a string of only dots gives "".
    ''' </summary>
    Private Function AdressGruppenReturn(ByVal AdressGruppen As String) As String
        Dim intANZ As Integer
        Dim HilfsAdressGruppen As String = AdressGruppen
        Dim strRueckgabe As String = ""
        Dim HilfsString As String
        Dim Temp As String = ""

        For intANZ = 0 To HilfsAdressGruppen.Length - 1
            ' Picks the single character at 0-based index intANZ by cutting the tail off from
            ' there and keeping its first character.
            HilfsString = Strings.Right(HilfsAdressGruppen, HilfsAdressGruppen.Length - intANZ)
            HilfsString = Strings.Left(HilfsString, 1)
            If HilfsString = "." Then
            Else
                ' Adding 100 and keeping two digits zero-pads the position: index 2 gives 103,
                ' then "03"; index 39 gives "40". Doubled single quotes keep the character valid
                ' inside a SQL literal.
                Temp = Strings.Right(CStr(intANZ + 1 + 100), 2) & HilfsString.Replace("'", "''")
                strRueckgabe &= "'" & Temp & "', "
            End If
        Next intANZ

        If strRueckgabe.Trim <> "" Then
            ' Trim removes the final space and Left drops the trailing comma: "'03A', '05B', "
            ' becomes "'03A', '05B'".
            AdressGruppenReturn = Strings.Left(strRueckgabe.Trim, Len(strRueckgabe.Trim) - 1)
        Else
            AdressGruppenReturn = ""
        End If
    End Function

    Private Sub btnselone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelOne.Click
        Dim selItem As Object
        If lbAll.SelectedIndices.Count > 0 And lbAll.SelectedItems.Count > 0 Then

            ' The selection is copied into an array first, because removing items from lbAll
            ' changes its SelectedItems collection during the loop.
            Dim selIndices(lbAll.SelectedIndices.Count - 1) As Object
            lbAll.SelectedItems.CopyTo(selIndices, 0)
            For Each selItem In selIndices
                If Not selItem = Nothing Then
                    lbSelected.Items.Add(selItem)
                    lbAll.Items.Remove(selItem)
                    ' Turning on Sorted re-sorts the list, so moved entries land in code order.
                    lbSelected.Sorted = True
                End If
            Next
        End If
    End Sub

    Private Sub btndelone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelOne.Click
        Dim selItem As Object
        If lbSelected.SelectedIndices.Count > 0 And lbSelected.SelectedItems.Count > 0 Then
            ' Same copy-first pattern as btnselone_Click, in the opposite direction.
            Dim selIndices(lbSelected.SelectedIndices.Count - 1) As Object
            lbSelected.SelectedItems.CopyTo(selIndices, 0)
            For Each selItem In selIndices
                If Not selItem = Nothing Then
                    lbAll.Items.Add(selItem)
                    lbSelected.Items.Remove(selItem)
                    lbAll.Sorted = True
                End If
            Next
        End If
    End Sub

    Private Sub btnDelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelAll.Click
        ' Reloading with "" discards all choices made in the form and puts every code back into
        ' lbAll; strPAdrgru itself stays unchanged.
        Adressgruppen("")
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' Abort tells the caller to ignore the result; strPAdrgru keeps the value it had on entry.
        Me.DialogResult = DialogResult.Abort
        Me.Close()
    End Sub

    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The form stays open when a position was chosen twice; the user must remove the duplicate
        ' and press OK again.
        If TestMehrfachWahl() = False Then
            strPAdrgru = AdressGruppenZuString()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            Me.DialogResult = DialogResult.None
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the 40-character string from lbSelected by writing each entry's third character at
    ''' the position given by its first two characters. For example "03A" plus tab and description
    ''' sets character 3 to A and leaves the rest as dots.
    ''' </summary>
    Private Function AdressGruppenZuString() As String
        Dim HilfsAdressGruppen As String = "........................................"
        Dim intANZ As Integer
        Dim Stelle As Integer = 0
        Dim ZeichenWert As String = ""
        For intANZ = 0 To lbSelected.Items.Count - 1
            If Not lbSelected.Items(intANZ) = "" Then
                Stelle = CInt(Strings.Left(CStr(lbSelected.Items(intANZ)), 2))
                ZeichenWert = Mid(CStr(lbSelected.Items(intANZ)), 3, 1)
            End If
            ' Joins the first Stelle-1 characters, the new character and the last 40-Stelle
            ' characters, so the length stays 40; for Stelle 3 that is 2 + 1 + 37.
            HilfsAdressGruppen = Strings.Left(HilfsAdressGruppen, Stelle - 1) & ZeichenWert & Strings.Right(HilfsAdressGruppen, 40 - Stelle)
        Next
        AdressGruppenZuString = HilfsAdressGruppen
    End Function

    Private Sub lbAll_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAll.MouseDown
        MouseIsDown = True
    End Sub

    Private Sub lbSelected_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSelected.MouseDown
        MouseIsDown = True
    End Sub

    Private Sub lb_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbAll.DragEnter, lbSelected.DragEnter
        ' Shows a Move effect only for text that, split at "|||", has "ausAll" or "ausSel" as its
        ' second field; for example "03A|||ausAll" gives Move, and plain text gives None.
        If e.Data.GetDataPresent(DataFormats.Text) Then
            Dim S As String = e.Data.GetData(DataFormats.Text)
            Dim SingleLines() As String = Split(S, "|||")
            If (SingleLines.Length > 1) Then
                If SingleLines(1) = "ausAll" Or SingleLines(1) = "ausSel" Then
                    e.Effect = DragDropEffects.Move
                Else
                    e.Effect = DragDropEffects.None
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub lbSelected_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbSelected.DragDrop
    End Sub

    Private Sub lbAll_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbAll.DragDrop
    End Sub

    Private Sub lbAll_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAll.MouseMove
    End Sub

    Private Sub lbSelected_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSelected.MouseMove
    End Sub

    Private Sub lbAll_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAll.MouseUp
        MouseIsDown = False
    End Sub

    Private Sub lbSelected_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSelected.MouseUp
        MouseIsDown = False
    End Sub

    ''' <summary>
    ''' Reports true when two selected entries share the same first two characters, meaning one
    ''' position would get two groups, and shows a warning for each such pair.
    ''' </summary>
    Private Function TestMehrfachWahl() As Boolean
        Dim bolMehrfachWahl As Boolean = False
        Dim intZaehler As Integer
        Dim intZaehler2 As Integer
        Dim intListCount As Integer
        Dim Zeichen As String

        intListCount = lbSelected.Items.Count
        For intZaehler = 0 To intListCount - 1
            Zeichen = Strings.Left(CStr(lbSelected.Items(intZaehler)), 2)
            For intZaehler2 = 0 To intListCount - 1
                ' Only later entries are compared, so each pair is checked once; three entries at
                ' position 03 still produce three messages, one per pair.
                If intZaehler2 > intZaehler Then
                    If Strings.Left(CStr(lbSelected.Items(intZaehler2)), 2) = Zeichen Then
                        MsgBox("Die Stelle '" & Zeichen & "' wurde mehrfach ausgewählt!", MsgBoxStyle.Exclamation, "SIEMI")
                        Me.DialogResult = DialogResult.None
                        bolMehrfachWahl = True
                    End If
                End If
            Next intZaehler2
        Next intZaehler
        TestMehrfachWahl = bolMehrfachWahl
    End Function

    Private Sub lbAll_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAll.DoubleClick
        ' A double-click moves the current selection exactly as the move buttons do.
        btnselone_Click(sender, e)
    End Sub

    Private Sub lbSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSelected.DoubleClick
        btndelone_Click(sender, e)
    End Sub

    Private Sub frmAdressgruppen_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

    Private Sub btnSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelAll.Click
        Dim i As Integer

        ' Moves every entry at once. Positions chosen twice are not checked here; TestMehrfachWahl
        ' finds them when OK is pressed.
        System.Windows.Forms.Cursor.Current = Cursors.AppStarting

        For i = 0 To CInt(lbAll.Items.Count - 1)
            ' Items are appended in lbAll's order, and lbSelected keeps whatever Sorted setting it
            ' already has.
            lbSelected.Items.Add(lbAll.Items(i))
        Next

        lbAll.Items.Clear()

        System.Windows.Forms.Cursor.Current = Cursors.Default


    End Sub
End Class
