''' <summary>
''' Edits which entries of mLeistungen belong to one group. Load reads the group's current entries
''' into lbSelected and the remaining unlocked entries of the current FirmaID into lbAll. The
''' buttons and double-clicks then move entries between the two list boxes. Each entry is stored as
''' text of the form code, tab, description. OK and Quit only set DialogResult and close the form,
''' so the caller must assign intLstGruppenId before showing the form and must read the result
''' afterwards.
''' </summary>
Public Class frmLeistungenGruppenLeistungenLesen

    ''' <summary>
    ''' Read by Load for both the caption and the queries. A value of zero or less takes the branch
    ''' where no entry is preselected.
    ''' </summary>
    Public intLstGruppenId As Integer
    Public strLstLeistungen As String
    Private SqlString As String

    Private Sub frmLeistungenGruppenLeistungenLesen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Leistungen für " & LstGruppenLesen(intLstGruppenId) & " bearbeiten"
        LeistungenLesen(intLstGruppenId)
    End Sub
    ''' <summary>
    ''' Lists are filled only when myDatabase equals "MSSQL". A positive id runs two queries in
    ''' order, because the second query depends on the ids gathered by the first.
    ''' </summary>
    Private Sub LeistungenLesen(ByVal intGruppenId As Integer)
        ' Collects the ids of the group's entries as a comma list, e.g. ids 4, 7 and 9 give
        ' "4,7,9," and then "4,7,9" once the trailing comma is cut. This list excludes those
        ' entries from the lbAll query.
        Dim strLeistungId As String = ""
        If myDatabase = "MSSQL" Then

            Dim cn As New SqlClient.SqlConnection
            Dim myCommand As New SqlClient.SqlCommand
            Dim myReader As SqlClient.SqlDataReader
            Dim strItem As String

            If intGruppenId > 0 Then
                '-- Selektierte Einträge
                SqlString = "Select mLeistungen.LeistungenId, mLeistungen.LeistungenCode, mLeistungen.Bezeichnung From mLeistungen "
                SqlString += " Inner Join mLeistungenGruppenLeistungen on mLeistungen.LeistungenId = mLeistungenGruppenLeistungen.LeistungenId WHERE"
                ' Filters by the field intLstGruppenId, not the parameter intGruppenId; Load passes
                ' the same value to both.
                SqlString += " mLeistungenGruppenLeistungen.LeistungenGruppenId= " & intLstGruppenId & " Order By mLeistungen.LeistungenCode"
                ' The same connection object is reused for the second query, so the Close after
                ' this block must run before the second Open. Its ConnectionString cannot be set
                ' while it is open.
                cn.ConnectionString = myConnectionString
                cn.Open()
                Try
                    myCommand.Connection = cn
                    myCommand.CommandText = SqlString
                    myReader = myCommand.ExecuteReader()
                    ' The list is cleared only after ExecuteReader succeeds, so on a query error
                    ' the old contents stay and a message box is shown.
                    lbSelected.Items.Clear()

                    strLeistungId = ""
                    If myReader.HasRows Then
                        Do While myReader.Read
                            ' Column 1 (code) and column 2 (description) form the display text.
                            ' The id in column 0 goes only into strLeistungId and is not kept in
                            ' the list.
                            strItem = myReader.GetInt32(1)
                            strItem &= vbTab
                            strItem &= myReader.GetString(2)
                            lbSelected.Items.Add(strItem)
                            strLeistungId &= myReader.GetInt32(0) & ","
                        Loop
                        ' Only runs when rows exist, so with no rows strLeistungId stays empty.
                        ' The check below then skips the NOT IN clause, which would otherwise
                        ' become "not in ()" and fail.
                        strLeistungId = Microsoft.VisualBasic.Left(strLeistungId, strLeistungId.Length - 1)
                    End If
                    myReader.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try
                cn.Close()
                '-- Nicht selektierte Einträge
                SqlString = "Select LeistungenId, LeistungenCode, Bezeichnung From mLeistungen Where "
                ' Only entries with Gesperrt = '0' of firm gFirma are offered. The selected query
                ' above has no such filter, so a locked entry already in the group still shows on
                ' the selected side.
                SqlString &= "Gesperrt = '0' AND "
                If strLeistungId.Trim.Length > 0 Then
                    SqlString &= "LeistungenId not in (" & strLeistungId & ") AND "
                End If
                SqlString &= "FirmaID = " & gFirma & " Order By LeistungenCode"

                cn.ConnectionString = myConnectionString
                cn.Open()
                Try
                    myCommand.Connection = cn
                    myCommand.CommandText = SqlString
                    myReader = myCommand.ExecuteReader()
                    lbAll.Items.Clear()
                    Do While myReader.Read
                        strItem = myReader.GetInt32(1)
                        strItem &= vbTab
                        strItem &= myReader.GetString(2)
                        lbAll.Items.Add(strItem)
                    Loop
                    myReader.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try
                cn.Close()
            Else
                ' Without a group id nothing counts as selected, and every unlocked entry of the
                ' firm goes to lbAll.
                lbSelected.Items.Clear()

                '-- Nicht selektierte Einträge
                SqlString = "Select LeistungenId, LeistungenCode, Bezeichnung From mLeistungen Where "
                SqlString &= "Gesperrt = '0' AND "
                SqlString &= "FirmaID = " & gFirma & " Order By LeistungenCode"

                cn.ConnectionString = myConnectionString
                cn.Open()
                Try
                    myCommand.Connection = cn
                    myCommand.CommandText = SqlString
                    myReader = myCommand.ExecuteReader()
                    lbAll.Items.Clear()
                    Do While myReader.Read
                        strItem = myReader.GetInt32(1)
                        strItem &= vbTab
                        strItem &= myReader.GetString(2)
                        lbAll.Items.Add(strItem)
                    Loop
                    myReader.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try
                cn.Close()
            End If
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub
    ''' <summary>
    ''' The selection is copied into an array first, because removing items from lbAll changes
    ''' SelectedItems while it is being enumerated.
    ''' </summary>
    Private Sub btnSelOne_Click(sender As Object, e As EventArgs) Handles btnSelOne.Click
        If lbAll.SelectedItems.Count > 0 Then
            Dim arrSelectedObjects(0 To lbAll.SelectedItems.Count - 1) As Object
            Dim selectedObject As Object
            lbAll.SelectedItems.CopyTo(arrSelectedObjects, 0)
            For Each selectedObject In arrSelectedObjects
                If Not selectedObject = Nothing Then
                    lbSelected.Items.Add(selectedObject)
                    lbAll.Items.Remove(selectedObject)
                    ' Sorting is by display text, so codes compare as strings, e.g. "10" comes
                    ' before "9", unlike the numeric Order By used at load.
                    lbSelected.Sorted = True
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Mirror of btnSelOne_Click, moving entries from lbSelected back to lbAll and sorting lbAll.
    ''' </summary>
    Private Sub btnDelOne_Click(sender As Object, e As EventArgs) Handles btnDelOne.Click
        If lbSelected.SelectedItems.Count > 0 Then
            Dim arrSelectedObjects(0 To lbSelected.SelectedItems.Count - 1) As Object
            Dim selectedObject As Object
            lbSelected.SelectedItems.CopyTo(arrSelectedObjects, 0)
            For Each selectedObject In arrSelectedObjects
                If Not selectedObject = Nothing Then
                    lbAll.Items.Add(selectedObject)
                    lbSelected.Items.Remove(selectedObject)
                    lbAll.Sorted = True
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Moves every entry at once. The added entries end up sorted only if lbAll.Sorted was already
    ''' set by an earlier single move.
    ''' </summary>
    Private Sub btnDelAll_Click(sender As Object, e As EventArgs) Handles btnDelAll.Click
        Cursor.Current = Cursors.AppStarting
        For i = 0 To lbSelected.Items.Count - 1
            lbAll.Items.Add(lbSelected.Items.Item(i))
        Next
        lbSelected.Items.Clear()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reports Abort rather than Cancel, so the caller can tell quitting apart from OK.
    ''' </summary>
    Private Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnQuit.Click
        DialogResult = DialogResult.Abort
        Close()
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub
    ''' <summary>
    ''' Set by MouseDown and cleared by MouseUp in either list box, so it is true only while a
    ''' button is held over one of them.
    ''' </summary>
    Private MouseIsDown As Boolean = False

    Private Sub lbAll_MouseDown(sender As Object, e As MouseEventArgs) Handles lbAll.MouseDown
        MouseIsDown = True
    End Sub
    Private Sub lbSelected_MouseDown(sender As Object, e As MouseEventArgs) Handles lbSelected.MouseDown
        MouseIsDown = True
    End Sub
    Private Sub lb_DragEnter(sender As Object, e As DragEventArgs) Handles lbSelected.DragEnter, lbAll.DragEnter
    End Sub
    Private Sub lbSelected_DragDrop(sender As Object, e As DragEventArgs) Handles lbSelected.DragDrop
    End Sub
    Private Sub lbAll_DragDrop(sender As Object, e As DragEventArgs) Handles lbAll.DragDrop
    End Sub
    Private Sub lbAll_MouseMove(sender As Object, e As MouseEventArgs) Handles lbAll.MouseMove
    End Sub
    Private Sub lbSelected_MouseMove(sender As Object, e As MouseEventArgs) Handles lbSelected.MouseMove
    End Sub
    Private Sub lbAll_MouseUp(sender As Object, e As MouseEventArgs) Handles lbAll.MouseUp
        MouseIsDown = False
    End Sub
    Private Sub lbSelected_MouseUp(sender As Object, e As MouseEventArgs) Handles lbSelected.MouseUp
        MouseIsDown = False
    End Sub

    ''' <summary>
    ''' Mirror of btnDelAll_Click in the other direction, with the same sorting behaviour for
    ''' lbSelected.
    ''' </summary>
    Private Sub btnSelAll_Click(sender As Object, e As EventArgs) Handles btnSelAll.Click
        Cursor.Current = Cursors.AppStarting
        For i = 0 To lbAll.Items.Count - 1
            lbSelected.Items.Add(lbAll.Items.Item(i))
        Next
        lbAll.Items.Clear()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reuses the button handler, so a double-click moves the whole current selection, not just the
    ''' clicked item.
    ''' </summary>
    Private Sub lbAll_DoubleClick(sender As Object, e As EventArgs) Handles lbAll.DoubleClick
        btnSelOne_Click(sender, e)
    End Sub

    Private Sub lbSelected_DoubleClick(sender As Object, e As EventArgs) Handles lbSelected.DoubleClick
        btnDelOne_Click(sender, e)
    End Sub


End Class
