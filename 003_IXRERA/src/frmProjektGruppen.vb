' Lets the user split the current company's project groups between an "all" list and a "selected"
' list, starting from and returning the 40-character position string in strPProGru. On load,
' ProjektGruppenReturn turns that string into a quoted code list, which decides which database
' rows go into each list. Buttons and double-clicks then move entries, held as
' "Code<Tab>Beschreibung" text, between the lists. On OK, TestMehrfachWahl rejects two codes that
' share one position, and ProGruppenZuString writes the selection back into strPProGru before the
' form closes. Only the "MSSQL" database setting fills the lists.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Public Class frmProjektGruppen
    ''' <summary>
    ''' Query text shared by every query in ProjektGruppenLesen and overwritten before each one.
    ''' </summary>
    Dim SqlString As String
    ''' <summary>
    ''' Set by the caller before the form is shown and read back after an OK close; each of its 40
    ''' characters is either "." or the letter of the group chosen for that position.
    ''' </summary>
    Public strPProGru As String
    ''' <summary>
    ''' Set on MouseDown and cleared on MouseUp in either list.
    ''' </summary>
    Dim MouseIsDown As Boolean = False

    Private Sub frmProjektGruppen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = gProjektBezeichnungEW & "gruppen wählen"
        ProjektGruppenLesen(strPProGru)
    End Sub

    Private Sub ProjektGruppenLesen(ByVal strProGru As String)
        If myDatabase = "MSSQL" Then
            Dim MyConnection As New System.Data.SqlClient.SqlConnection()
            Dim sqlCommand As New System.Data.SqlClient.SqlCommand()
            Dim SQLReader As System.Data.SqlClient.SqlDataReader
            Dim strGruppenCodes As String = ""
            Dim strListe As String
            Dim ex As Exception

            ' The parameter is added once and serves every query below, because the same command
            ' object is reused with new CommandText.
            sqlCommand.Parameters.AddWithValue("@FirmaID", gFirma)

            ' An empty string becomes all dots, so ProjektGruppenReturn returns "" and the Else
            ' branch loads every group as unselected; btnDelAll_Click depends on this.
            If strProGru = "" Then strProGru = "........................................"
            If strProGru <> "" Then
                strGruppenCodes = ProjektGruppenReturn(strProGru.Trim)
            End If

            ' The preselected codes fill lbSelected, and the second query uses Not In over the
            ' same list to fill lbAll, so a group lands in one list, not both.
            If strGruppenCodes <> "" Then ' Waehle zuerst die vorausgewaehlten Projektgruppen aus
                SqlString = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
                SqlString &= "FirmaID = @FirmaID and Code In (" & strGruppenCodes & ") Order By Code"
                MyConnection.ConnectionString = myConnectionString
                MyConnection.Open()

                Try
                    sqlCommand.Connection = MyConnection
                    sqlCommand.CommandText = SqlString

                    SQLReader = sqlCommand.ExecuteReader

                    lbSelected.Items.Clear()
                    While SQLReader.Read
                        ' Each entry starts with Code; ProGruppenZuString and TestMehrfachWahl
                        ' read the position from its first two characters and the letter from the
                        ' third.
                        strListe = SQLReader.GetString(1)
                        strListe &= vbTab
                        strListe &= SQLReader.GetString(2)
                        lbSelected.Items.Add(strListe)
                    End While
                    SQLReader.Close()
                Catch ex
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try
                MyConnection.Close()

                SqlString = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
                SqlString &= "FirmaID = @FirmaID and Code Not In (" & strGruppenCodes & ") Order By Code"
                MyConnection.ConnectionString = myConnectionString
                MyConnection.Open()

                Try
                    sqlCommand.Connection = MyConnection
                    sqlCommand.CommandText = SqlString

                    SQLReader = sqlCommand.ExecuteReader

                    lbAll.Items.Clear()
                    While SQLReader.Read
                        strListe = SQLReader.GetString(1)
                        strListe &= vbTab
                        strListe &= SQLReader.GetString(2)
                        lbAll.Items.Add(strListe)
                    End While
                    SQLReader.Close()
                Catch ex
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try
                MyConnection.Close()

            Else

                ' With nothing preselected, lbSelected is emptied and every group of the company
                ' goes into lbAll.
                lbSelected.Items.Clear()
                SqlString = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
                SqlString &= "FirmaID = @FirmaID Order By Code"
                MyConnection.ConnectionString = myConnectionString
                MyConnection.Open()

                Try
                    sqlCommand.Connection = MyConnection
                    sqlCommand.CommandText = SqlString

                    SQLReader = sqlCommand.ExecuteReader

                    lbAll.Items.Clear()
                    While SQLReader.Read
                        strListe = SQLReader.GetString(1)
                        strListe &= vbTab
                        strListe &= SQLReader.GetString(2)
                        lbAll.Items.Add(strListe)
                    End While
                    SQLReader.Close()
                Catch ex
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try
                MyConnection.Close()
            End If

        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub
    ''' <summary>
    ''' Turns the position string into an SQL list of quoted codes: each non-dot character at
    ''' zero-based index ix becomes the two-digit position ix+1 followed by that character. For
    ''' example, "...A..B" gives "'04A', '07B'".
    ''' </summary>
    Private Function ProjektGruppenReturn(ByVal ProjektGruppen As String) As String
        'Erwartet z.B.: "...A........B..D...................." => "'04A', '12B', '16D'"
        Dim ix As Integer
        Dim strString As String = ProjektGruppen
        Dim strAusgabe As String = ""
        Dim strTemp As String
        Dim strTemp2 As String = ""

        For ix = 0 To strString.Length - 1
            ' Taking the right part and then its first character yields the character at index ix.
            strTemp = Microsoft.VisualBasic.Right$(strString, strString.Length - ix)
            strTemp = Microsoft.VisualBasic.Left$(strTemp, 1)
            If strTemp <> "." Then
                ' Adding 100 before keeping the two right digits pads positions 1 to 9 with a zero
                ' (ix 3 gives 104, so "04"). Doubling any apostrophe keeps the character from
                ' closing the SQL literal.
                strTemp2 = Microsoft.VisualBasic.Right$(ix + 1 + 100, 2) & strTemp.Replace("'", "''")
                strAusgabe &= "'" & strTemp2 & "', "
            End If
        Next
        If strAusgabe.Trim <> "" Then
            ' Trim drops the trailing space, and keeping one character fewer drops the final
            ' comma.
            Return Microsoft.VisualBasic.Left$(strAusgabe.Trim, Len(strAusgabe.Trim) - 1)
        Else
            Return ""
        End If
    End Function

    Private Sub btnSelOne_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelOne.Click
        Dim objSelected() As Object
        Dim Treffer As Object
        If lbAll.SelectedIndices.Count > 0 And lbAll.SelectedItems.Count > 0 Then
            ' The selection is copied into an array first because removing items from lbAll
            ' changes its SelectedItems collection while the loop runs.
            ReDim objSelected(lbAll.SelectedIndices.Count - 1)
            lbAll.SelectedItems.CopyTo(objSelected, 0)
            For Each Treffer In objSelected
                If Not Treffer = Nothing Then
                    lbSelected.Items.Add(Treffer)
                    lbAll.Items.Remove(Treffer)
                    ' Sorting puts the newly added entries into code order.
                    lbSelected.Sorted = True
                End If
            Next Treffer
        End If
    End Sub

    ''' <summary>
    ''' Mirror of btnSelOne_Click: moves the selected entries from lbSelected back to lbAll.
    ''' </summary>
    Private Sub btnDelOne_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelOne.Click
        Dim objSelected() As Object
        Dim Treffer As Object
        If lbSelected.SelectedIndices.Count > 0 And lbSelected.SelectedItems.Count > 0 Then
            ReDim objSelected(lbSelected.SelectedIndices.Count - 1)
            lbSelected.SelectedItems.CopyTo(objSelected, 0)
            For Each Treffer In objSelected
                If Not Treffer = Nothing Then
                    lbAll.Items.Add(Treffer)
                    lbSelected.Items.Remove(Treffer)
                    lbAll.Sorted = True
                End If
            Next Treffer
        End If
    End Sub

    ''' <summary>
    ''' Drops the current choice by reloading from the database with an empty position string, which
    ''' puts every group back into lbAll.
    ''' </summary>
    Private Sub btnDelAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelAll.Click
        ProjektGruppenLesen("")
    End Sub

    Private Sub btnQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' Abort tells the caller to ignore the dialog, and strPProGru keeps the value it came in
        ' with.
        DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub
    
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Only when no position is taken twice is the string rebuilt and the form closed.
        ' Otherwise DialogResult None keeps the form open so the user can correct the selection.
        If Not TestMehrfachWahl() Then ' Auf Mehrfachauswahl pruefen und Ueberpruefungslauf bei Fehler aussetzen
            strPProGru = ProGruppenZuString()
            DialogResult = System.Windows.Forms.DialogResult.OK ' Abschlusschlüsselkennzeichnung Angeklickt: OK
            Me.Close()
        Else
            DialogResult = System.Windows.Forms.DialogResult.None
        End If
    End Sub
    ''' <summary>
    ''' Inverse of ProjektGruppenReturn: starts from 40 dots and writes each entry's letter at its
    ''' position. For example, entry "04A&lt;Tab&gt;..." gives intWert 4 and strWert "A", so the
    ''' first 3 characters, then "A", then the last 36 put A at the fourth character.
    ''' </summary>
    Private Function ProGruppenZuString() As String
        ' Wandelt die selektierten strings "04A  ...." in einen "........................." Projektartenstring
        Dim x As Integer
        Dim strString As String = "........................................"
        Dim intWert As Integer = 0
        Dim strWert As String = ""

        For x = 0 To lbSelected.Items.Count - 1
            If Not lbSelected.Items(x) = "" Then
                ' The two-digit text is converted implicitly to Integer, and the splice below
                ' expects a position from 1 to 40.
                intWert = Microsoft.VisualBasic.Left$(lbSelected.Items(x), 2) ' Code
                strWert = Microsoft.VisualBasic.Mid$(lbSelected.Items(x), 3, 1) ' Kurzbezeichnung
                strString = Microsoft.VisualBasic.Left$(strString, intWert - 1) & strWert & Microsoft.VisualBasic.Right$(strString, 40 - intWert)
            End If
        Next
        Return strString
    End Function

    Private Sub lbAll_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAll.MouseDown
        MouseIsDown = True
    End Sub

    Private Sub lbSelected_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSelected.MouseDown
        MouseIsDown = True
    End Sub

    Private Sub lb_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbAll.DragEnter, lbSelected.DragEnter
        ' Bei Mouse drag 
    End Sub

    Private Sub lbSelected_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbSelected.DragDrop
        ' bei Mouse drop
    End Sub

    Private Sub lbAll_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbAll.DragDrop
        ' Bei Mouse drop
    End Sub

    Private Sub lbAll_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAll.MouseMove
        ' beiMouse move
    End Sub

    Private Sub lbSelected_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSelected.MouseMove
        ' bei Mouse move
    End Sub

    Private Sub lbAll_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAll.MouseUp
        MouseIsDown = False
    End Sub

    Private Sub lbSelected_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSelected.MouseUp
        MouseIsDown = False
    End Sub

    ''' <summary>
    ''' Returns True when two selected entries share their first two characters, that is, the same
    ''' position, such as "04A" and "04B". The position string can hold only one letter per
    ''' position. Each clashing pair shows its own message.
    ''' </summary>
    Private Function TestMehrfachWahl() As Boolean
        Dim x, n, Cnt As Integer
        Dim strText As String
        Dim Fehler As Boolean = False
        Cnt = lbSelected.Items.Count
        For x = 0 To Cnt - 1
            strText = Microsoft.VisualBasic.Left$(lbSelected.Items(x), 2)
            For n = 0 To Cnt - 1
                ' Comparing only where n > x checks each pair once.
                If n > x Then
                    If Microsoft.VisualBasic.Left$(lbSelected.Items(n), 2) = strText Then
                        MsgBox("Die Stelle '" & strText & "' wurde mehrfach ausgewählt!", MsgBoxStyle.Exclamation, "SIEMI")
                        DialogResult = System.Windows.Forms.DialogResult.None
                        Fehler = True
                    End If
                End If
            Next
        Next
        Return Fehler
    End Function
    ''' <summary>
    ''' A double-click moves the clicked selection through the same code as the button.
    ''' </summary>
    Private Sub lbAll_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAll.DoubleClick
        btnSelOne_Click(sender, e)
    End Sub

    Private Sub lbSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSelected.DoubleClick
        btnDelOne_Click(sender, e)
    End Sub

    Private Sub frmProjektGruppen_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    ''' <summary>
    ''' Moves every entry of lbAll at once. lbSelected keeps its current Sorted setting, so the
    ''' entries are inserted in order only if it was sorted earlier.
    ''' </summary>
    Private Sub btnSelAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelAll.Click
        Dim i As Integer
        Cursor.Current = Cursors.AppStarting
        For i = 0 To lbAll.Items.Count - 1
            lbSelected.Items.Add(lbAll.Items(i))
        Next i
        lbAll.Items.Clear()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the help topic named after the form's Name plus ".htm" in the help file HilfeDatei.
    ''' </summary>
    Private Sub frmProjektGruppen_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Dim strHelpName As String = Me.Name & ".htm"
        Help.ShowHelp(mdiSIEMI, HilfeDatei, HelpNavigator.Topic, strHelpName)
    End Sub

End Class
