' Implements the employee form's delete, navigation and input-helper handlers. btnDelete1_Click
' gets an employee code from the grid or the edit page, resolves it to an id and runs a chain of
' dependency checks and deletes on one open SQL connection before removing the employee and
' loading the previous or next code. btnDel_Click wraps that delete for the grid page by setting
' the shared strTabWoher flag, then refills the grid and reselects a row. The remaining handlers
' keep page 1 marked as changed and lay out the grids, and the intLastField tab index decides
' whether a click reselects a field's text segment.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports INIFileInteropVB
Imports Symmetric
Imports HashEncryption
Imports Infragistics.Shared
Imports System.ComponentModel
Imports Infragistics.Win.Misc

Partial Public Class frmMitarbeiter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the selected employee after a yes/no confirmation. Projects, logins and the Admin
    ''' user block the delete. A linked user and recorded report times each need a further yes;
    ''' target-time rows go without asking. Every early exit closes and disposes the shared
    ''' connection first.
    ''' </summary>
    Private Sub btnDelete1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete1.Click
        Dim strSql As String, strSqlCheck As String, strUser As String
        Dim strCode As String = ""
        Dim tag As Boolean
        Dim readerCLD As SqlDataReader

        ' With strTabWoher = "Seite1" the code comes from grid column 2 of the current row, or
        ' from row 0 when no cell is current; any other value takes the trimmed Kurzzeichen text
        ' box.
        If strTabWoher = "Seite1" Then
            Dim intRow As Integer = DataGridMitarbeiter.CurrentCellAddress.Y
            If intRow >= 0 Then
                strCode = DataGridMitarbeiter(2, intRow).Value
            ElseIf DataGridMitarbeiter.Rows.Count > 0 Then
                strCode = DataGridMitarbeiter(2, 0).Value
            End If
        Else
            strCode = txtKurzzeichen.Text.Trim
        End If
        ' The id is stored in the form field intMitarbeiterId; only a positive id continues,
        ' anything else shows the not-found message.
        intMitarbeiterId = MitarbeiterIdLesen(strCode)

        If intMitarbeiterId > 0 Then
            If MsgBox("Soll der Mitarbeiter '" & strCode & "' definitiv gelöscht werden?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
                ' All work below is done only for MSSQL.
                If myDatabase = "MSSQL" Then

                    ' ExecuteScalar returns the first column of the first row, here a RapporteId;
                    ' the check fires only when that value is greater than zero, and returns
                    ' Nothing with no rows, which does not compare greater than zero.
                    strSqlCheck = "SELECT RapporteId, MitarbeiterId from mRapporte where MitarbeiterId  = " & intMitarbeiterId
                    Dim myConnection As New SqlClient.SqlConnection
                    Dim CMsql_Delete As New SqlClient.SqlCommand
                    Dim CMsql As New SqlClient.SqlCommand

                    myConnection.ConnectionString = myConnectionString
                    myConnection.Open()
                    CMsql.Connection = myConnection
                    CMsql.CommandText = strSqlCheck

                    If CMsql.ExecuteScalar > 0 Then
                        Refresh()
                        MsgBox("Mitarbeiter wird in den Rapporten noch verwendet und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation)
                        myConnection.Close()
                        myConnection.Dispose()
                        Exit Sub
                    End If
                    CMsql.Dispose()

                    'Prüfen ob Mitarbeiter verantwortlich von einem Projekt ist, wenn ja, kann nicht gelöscht werden
                    strSqlCheck = "SELECT ProjekteId,Zustaendig from mProjekte where Zustaendig  = " & intMitarbeiterId & " AND FirmaId = " & gFirma
                    CMsql.Connection = myConnection
                    CMsql.CommandText = strSqlCheck
                    If CMsql.ExecuteScalar > 0 Then
                        Refresh()
                        MsgBox("Mitarbeiter wird in Projekte noch verwendet und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation)
                        myConnection.Close()
                        myConnection.Dispose()
                        Exit Sub
                    End If
                    CMsql.Dispose()

                    'Prüfen ob Mitarbeiter im System ist, wenn ja, kann nicht gelöscht werden
                    strSqlCheck = "SELECT MitarbeiterId from mLogin where MitarbeiterId  = " & intMitarbeiterId & " AND FirmaId = " & gFirma
                    CMsql.Connection = myConnection
                    CMsql.CommandText = strSqlCheck
                    If CMsql.ExecuteScalar > 0 Then
                        Refresh()
                        MsgBox("Mitarbeiter ist noch im System (Login) und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation)
                        myConnection.Close()
                        myConnection.Dispose()
                        Exit Sub
                    End If
                    CMsql.Dispose()

                    'Prüfen ob Mitarbeiter auch als Benutzer verwendet wird, wenn ja, Lösch- und Sperrung
                    strUser = LesenBenutzerMitarbeiter(intMitarbeiterId)    'Check ob Mitarbeiter als benutzer verwendet wird! 
                    If strUser.Trim.Length > 0 Then
                        Refresh()
                        If strUser = "Admin" Then
                            MsgBox("Mitarbeiter wird als Benutzer 'Administrator' verwendet und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation)
                            myConnection.Close()
                            myConnection.Dispose()
                            Exit Sub
                        End If

                        If MsgBox("Mitarbeiter wird für Benutzer '" & strUser & "' noch verwendet! Soll auch der Benutzer '" & strUser & "' gelöscht werden?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                            myConnection.Close()
                            myConnection.Dispose()
                            Exit Sub
                        End If
                        Dim CMsql_Bemu As New System.Data.SqlClient.SqlCommand

                        ' The user name goes in as a parameter, so quotes in the name cannot break
                        ' the statement; the ids in the other statements are integers concatenated
                        ' into the text.
                        strSql = "DELETE FROM mBenutzer Where BenutzerName = @BenutzerName "
                        Try
                            CMsql_Bemu.Connection = myConnection
                            CMsql_Bemu.CommandText = strSql
                            CMsql_Bemu.Parameters.AddWithValue("@BenutzerName", strUser)
                            CMsql_Bemu.ExecuteNonQuery()
                            CMsql_Bemu.Dispose()
                        Catch ex As Exception
                            MsgBox("Fehler beim Löschen des Benutzers: " & ex.Message, MsgBoxStyle.Exclamation)
                            myConnection.Close()
                            myConnection.Dispose()
                            Exit Sub
                        End Try
                    End If

                    'Prüfen ob für den Mitarbeiter Solldaten bestehen, wenn ja, auch löschen
                    strSqlCheck = "SELECT MitarbeiterId from mMitarbeiterSollIst where MitarbeiterId  = " & intMitarbeiterId
                    CMsql.Connection = myConnection
                    CMsql.CommandText = strSqlCheck
                    If CMsql.ExecuteScalar > 0 Then
                        Dim CMsql_Delete3 As New System.Data.SqlClient.SqlCommand
                        strSql = "DELETE FROM mMitarbeiterSollIst Where MitarbeiterId = " & intMitarbeiterId & " AND FirmaId = " & gFirma
                        Try
                            CMsql_Delete3.Connection = myConnection
                            CMsql_Delete3.CommandText = strSql
                            CMsql_Delete3.ExecuteNonQuery()
                            CMsql_Delete3.Dispose()
                        Catch ex As Exception
                            MsgBox("Fehler beim Löschen der Sollzeiten des Mitarbeiters: " & ex.Message, MsgBoxStyle.Exclamation)
                            myConnection.Close()
                            myConnection.Dispose()
                            Exit Sub
                        End Try
                    End If
                    CMsql.Dispose()

                    'Prüfen ob Mitarbeiter Rapportzeiten gebracht hat, wenn ja, muss bestätigt werden!!!!
                    strSqlCheck = "SELECT RapporteZeitId, MitarbeiterId from mRapporteZeit where MitarbeiterId  = " & intMitarbeiterId
                    CMsql.Connection = myConnection
                    CMsql.CommandText = strSqlCheck
                    If CMsql.ExecuteScalar > 0 Then
                        Refresh()
                        MsgBox("Der Mitarbeiter hat noch Rapportzeiten erfasst!", MsgBoxStyle.Exclamation)
                        If MsgBox("Sollen die Rapportzeiten des Mitarbeiters '" & strCode & "' definitiv gelöscht werden?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                            myConnection.Close()
                            myConnection.Dispose()
                            Exit Sub
                        End If
                        Dim CMsql_Delete2 As New System.Data.SqlClient.SqlCommand

                        strSql = "DELETE FROM mRapporteZeit Where MitarbeiterId = " & intMitarbeiterId

                        Try
                            CMsql_Delete2.Connection = myConnection
                            CMsql_Delete2.CommandText = strSql
                            CMsql_Delete2.ExecuteNonQuery()
                            CMsql_Delete2.Dispose()
                        Catch ex As Exception
                            MsgBox("Fehler beim Löschen der Rapportzeiten des Mitarbeiters: " & ex.Message, MsgBoxStyle.Exclamation)
                            myConnection.Close()
                            myConnection.Dispose()
                            Exit Sub
                        End Try
                        CMsql.Dispose()

                    End If

                    'Lösch Box
                    strSql = "DELETE FROM mMitarbeiter Where MitarbeiterId = " & intMitarbeiterId & " AND FirmaId = " & gFirma
                    Try
                        CMsql_Delete.Connection = myConnection
                        CMsql_Delete.CommandText = strSql
                        CMsql_Delete.ExecuteNonQuery()
                        CMsql_Delete.Dispose()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                    End Try
                    ' FelderNeu runs even if the delete raised an error, before the neighbouring
                    ' employee is looked up.
                    FelderNeu()


                    Try
                        ' Finds the nearest code below the deleted one by sorting descending and
                        ' reading only the first row; with codes ABC, BCD, CDE, deleting BCD loads
                        ' ABC.
                        strSql = "SELECT Kurzzeichen From mMitarbeiter Where Kurzzeichen < @Kurzzeichen order by Kurzzeichen desc"
                        CMsql_Delete.Connection = myConnection
                        CMsql_Delete.CommandText = strSql
                        ' strCode still holds the deleted employee's code here; If(strCode, "")
                        ' only replaces Nothing.
                        CMsql_Delete.Parameters.AddWithValue("@Kurzzeichen", If(strCode, ""))
                        readerCLD = CMsql_Delete.ExecuteReader

                        ' Exit While after the first Read keeps just the closest smaller code.
                        If readerCLD.HasRows = True Then
                            tag = False
                            While readerCLD.Read
                                strCode = readerCLD.GetString(0)
                                tag = True
                                Exit While
                            End While
                            If tag = True Then
                                DatenLesen(strCode)
                            End If
                            CMsql_Delete.Dispose()
                        Else
                            ' With no smaller code the reader is closed so the connection can run
                            ' the next query; deleting ABC in the example above then loads BCD,
                            ' the first code greater than it.
                            readerCLD.Close()
                            Dim CMsql_Delete1 As New System.Data.SqlClient.SqlCommand
                            strSql = "SELECT Kurzzeichen From mMitarbeiter Where Kurzzeichen > @Kurzzeichen order by Kurzzeichen"
                            CMsql_Delete1.Connection = myConnection
                            CMsql_Delete1.CommandText = strSql
                            CMsql_Delete1.Parameters.AddWithValue("@Kurzzeichen", If(strCode, ""))
                            readerCLD = CMsql_Delete1.ExecuteReader

                            tag = False
                            ' The tag condition stops the loop after one row, keeping only the
                            ' smallest greater code; with no employees left nothing is loaded.
                            While tag = False And readerCLD.Read
                                strCode = readerCLD.GetString(0)
                                tag = True
                            End While

                            If tag = True Then
                                DatenLesen(strCode)
                            End If

                            CMsql_Delete1.Dispose()
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                    End Try

                    myConnection.Close()
                    myConnection.Dispose()

                    ' Seite1Sperren runs after the connection is closed, whether a neighbour was
                    ' loaded or not.
                    Seite1Sperren()

                ElseIf myDatabase = "Pervasive" Then
                End If

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End If
        Else
            MsgBox("Mitarbeiter nicht vorhanden!", MsgBoxStyle.Exclamation)
        End If

    End Sub
    ''' <summary>
    ''' Switches to the second tab before delegating, so the new-record handler starts on the page
    ''' it fills.
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        TabControl1.SelectedTab = TabPage2
        btnNeu1_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Remembers the grid row, forces the delete to read the code from the grid, then sets
    ''' strTabWoher to "Seite2" after it returns.
    ''' </summary>
    Private Sub btnDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDel.Click
        Dim iPos As Integer

        iPos = DataGridMitarbeiter.CurrentCellAddress.Y
        strTabWoher = "Seite1"
        btnDelete1_Click(sender, e)
        strTabWoher = "Seite2"
        ' The grid is refilled because the deleted row may be gone; the row index saved before the
        ' delete is used against the new row list.
        PopulateDataGrid()

        ' Selects the row above the deleted one; deleting row 3 selects row 2, while deleting row
        ' 0 leaves the selection to PopulateDataGrid.
        If (iPos - 1) >= 0 Then
            DataGridMitarbeiter.CurrentCell = DataGridMitarbeiter.Rows(iPos - 1).Cells(2)
            DataGridMitarbeiter.Rows(iPos - 1).Selected = True

        End If
    End Sub

    ''' <summary>
    ''' Returns False when another employee already uses the code, and True when it is free or the
    ''' database is not MSSQL. A positive intMitId excludes that employee's own row, so saving an
    ''' unchanged code on edit still passes.
    ''' </summary>
    Private Function TestObMitarbeiterVorhanden(strKurzz As String, intMitId As Integer) As Boolean
        Dim MyReturn As Boolean = True

        Dim strSql As String = "SELECT MitarbeiterId, Kurzzeichen from mMitarbeiter where Kurzzeichen = @Kurzz"
        If intMitId > 0 Then
            strSql = strSql & " AND MitarbeiterId <> " & intMitId
        End If
        If myDatabase = "MSSQL" Then
            Dim myConnection1 As New SqlClient.SqlConnection
            Dim CMsql As New SqlClient.SqlCommand
            myConnection1.ConnectionString = myConnectionString
            myConnection1.Open()
            CMsql.Connection = myConnection1
            CMsql.CommandText = strSql
            CMsql.Parameters.AddWithValue("@Kurzz", If(strKurzz, ""))
            ' The first column is a MitarbeiterId, so any matching row makes the value greater
            ' than zero and shows the duplicate message.
            If CMsql.ExecuteScalar > 0 Then
                Me.Refresh()
                MsgBox("Kurzzeichen bereits vorhanden!", MsgBoxStyle.Information)
                myConnection1.Close()
                MyReturn = False
            End If
            CMsql.Dispose()
            myConnection1.Close()
            myConnection1.Dispose()
        End If


        TestObMitarbeiterVorhanden = MyReturn
    End Function

    ''' <summary>
    ''' Only a change made while the box has focus marks page 1 as changed, so setting Checked from
    ''' code while loading does not.
    ''' </summary>
    Private Sub cbMitarbeiterGesperrt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMitarbeiterGesperrt.CheckedChanged
        If cbMitarbeiterGesperrt.Focused = True Then
            Seite1Geaendert()
        End If

        ' Label and Kurzzeichen background follow the checked state on every change, including
        ' changes set from code.
        If cbMitarbeiterGesperrt.Checked = True Then
            cbMitarbeiterGesperrt.Text = "Mitarbeiter gesperrt"
            txtKurzzeichen.BackColor = System.Drawing.Color.LightSalmon
        Else
            cbMitarbeiterGesperrt.Text = "Mitarbeiter sperren"
            txtKurzzeichen.BackColor = System.Drawing.Color.FromName("Window")
        End If

    End Sub
    ''' <summary>
    ''' Each resize re-lays out the grids and status bar from the current control positions.
    ''' </summary>
    Private Sub frmMitarbeiter_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        GitterFormatieren()

    End Sub

    ''' <summary>
    ''' The grid is refilled when the filter box changes, but only while bolChange is True.
    ''' </summary>
    Private Sub cbMitGesp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMitGesp.CheckedChanged
        If bolChange = True Then
            PopulateDataGrid()
        End If
    End Sub

    ''' <summary>
    ''' Opens the report form as a child of the same MDI parent and, after Show, fills its employee
    ''' combo with the current Kurzzeichen.
    ''' </summary>
    Private Sub btnDrucken_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDrucken.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        Dim myfrmAusRapMit1 As New frmAusRapMit1
        myfrmAusRapMit1.MdiParent = Me.MdiParent
        myfrmAusRapMit1.Show()
        myfrmAusRapMit1.cmbVonMit.Text = Me.txtKurzzeichen.Text

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Any edit of these fields marks page 1 as changed, but only while bolChange is True, so
    ''' values set while bolChange is False do not count as edits.
    ''' </summary>
    Private Sub on_valuechanged(sender As Object, e As EventArgs) Handles txtKurzzeichen.ValueChanged, txtFunktion.ValueChanged, cmbAbteilung.ValueChanged, txtBemerkung4.ValueChanged, txtBemerkung3.ValueChanged, txtBemerkung2.ValueChanged, txtBemerkung1.ValueChanged,
        umeEinDat.ValueChanged, umeAusDat.ValueChanged, umeDatumVisum1.ValueChanged, uneStundenAnsatz8.ValueChanged, uneStundenAnsatz7.ValueChanged, uneStundenAnsatz6.ValueChanged, uneStundenAnsatz5.ValueChanged, uneStundenAnsatz4.ValueChanged, uneStundenAnsatz3.ValueChanged, uneStundenAnsatz2.ValueChanged, uneStundenAnsatz1.ValueChanged
        If bolChange Then
            Seite1Geaendert()
        End If
    End Sub

    ''' <summary>
    ''' Sizes each grid from a label's position so its margins match on both sides; the employee
    ''' grid sits 30 pixels below lblKurzz.
    ''' </summary>
    Public Sub GitterFormatieren()

        DataGridMitarbeiter.Width = TabPage1.Width - 2 * lblKurzz.Location.X
        DataGridMitarbeiter.Height = TabPage1.Height - 2 * lblKurzz.Location.Y - 30
        DataGridMitarbeiter.Location = New Point(lblKurzz.Location.X, lblKurzz.Location.Y + 30)

        DataGridSollIst.Width = txtBemerkung1.Width + txtBemerkung1.Location.X
        DataGridSollIst.Height = TabPage2.Height - btnNeuSI.Location.Y - 40
        DataGridSollIst.Location = New Point(btnNeuSI.Location.X, lblSollZeiten.Location.Y)

        DataGridSollZeit.Width = TabPage3.Width - 2 * lblCode2.Location.X
        DataGridSollZeit.Height = TabPage3.Height - 2 * lblCode2.Location.Y - 30
        DataGridSollZeit.Location = New Point(lblCode2.Location.X, lblCode2.Location.Y + 30)

        ' The status bar is split one sixth, four sixths minus 18, one sixth; at a form width of
        ' 600 this gives 100, 382 and 100.
        ToolStripStatusLabel1.Width = System.Math.Round(Me.Width / 6)
        ToolStripStatusLabel2.Width = System.Math.Round(Me.Width / 6 * 4) - 18
        ToolStripStatusLabel3.Width = System.Math.Round(Me.Width / 6)


        Me.Refresh()
    End Sub

    Private Sub Betrag_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uneStundenAnsatz1.MouseClick, uneStundenAnsatz2.MouseClick, uneStundenAnsatz3.MouseClick, uneStundenAnsatz4.MouseClick, uneStundenAnsatz5.MouseClick, uneStundenAnsatz6.MouseClick, uneStundenAnsatz7.MouseClick, uneStundenAnsatz8.MouseClick
        TextMarkieren(sender)
    End Sub

    ''' <summary>
    ''' Selects the whole number only on the first click after focus moves from a field with another
    ''' tab index; later clicks in the same field leave the caret where the user clicks. The tab
    ''' index is read late-bound from the sender.
    ''' </summary>
    Private Sub TextMarkieren(ByVal sender As Object)
        If intLastField <> sender.tabindex Then
            If TypeOf sender Is UltraNumericEditor Then
                Dim editor As UltraNumericEditor = CType(sender, UltraNumericEditor)
                If Not editor Is Nothing Then
                    editor.Editor.SelectionStart = 0
                    editor.Editor.SelectionLength = editor.Editor.TextLength
                End If
            End If
            intLastField = sender.tabindex
        End If
    End Sub

    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As EventArgs) Handles txtKurzzeichen.AfterEnterEditMode, txtFunktion.AfterEnterEditMode, cmbAbteilung.AfterEnterEditMode, txtBemerkung4.AfterEnterEditMode, txtBemerkung3.AfterEnterEditMode, txtBemerkung2.AfterEnterEditMode, txtBemerkung1.AfterEnterEditMode,
        uneStundenAnsatz1.AfterEnterEditMode, uneStundenAnsatz2.AfterEnterEditMode, uneStundenAnsatz3.AfterEnterEditMode, uneStundenAnsatz4.AfterEnterEditMode, uneStundenAnsatz5.AfterEnterEditMode, uneStundenAnsatz6.AfterEnterEditMode, uneStundenAnsatz7.AfterEnterEditMode, uneStundenAnsatz8.AfterEnterEditMode, txtCode.AfterEnterEditMode, txtSucheKurzz.AfterEnterEditMode
        ' SelectAll is called late-bound, so every control listed in Handles must provide that
        ' method.
        sender.selectall()
    End Sub

    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKurzzeichen.Leave, cmbAbteilung.Leave, txtBemerkung4.Leave, txtBemerkung3.Leave, txtBemerkung2.Leave, txtBemerkung1.Leave, txtFunktion.Leave
        ' Recording the tab index on leave means the next click in this field is treated as a new
        ' entry only if another field was used in between.
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' The date field is treated as three segments, at positions 0–1, 3–4 and 6–9; entering selects
    ''' the first one.
    ''' </summary>
    Private Sub umeEinDat_Enter(sender As Object, e As EventArgs) Handles umeEinDat.Enter
        umeEinDat.SelectionStart = 0
        umeEinDat.SelectionLength = 2
    End Sub

    Private Sub umeEinDat_Leave(sender As Object, e As EventArgs) Handles umeEinDat.Leave
        ' A value that IsDate rejects is cleared to Nothing rather than kept as a partial entry.
        If Not IsDate(umeEinDat.Value) Then umeEinDat.Value = Nothing
        intLastField = sender.tabindex
    End Sub
    Private Sub umeEinDat_KeyUp(sender As Object, e As KeyEventArgs) Handles umeEinDat.KeyUp
        ' Left at position 0 wraps the selection to the segment from position 6 onward.
        If e.KeyCode = Keys.Left Then
            If umeEinDat.SelectionStart = 0 Then
                umeEinDat.SelectionStart = 6
                umeEinDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            ' Right moves segment by segment, and from position 10 wraps back to the first
            ' segment.
            If umeEinDat.SelectionStart = 10 Then
                umeEinDat.SelectionStart = 0
                umeEinDat.SelectionLength = 2
            ElseIf umeEinDat.SelectionStart = 3 Then
                umeEinDat.SelectionLength = 2
            ElseIf umeEinDat.SelectionStart = 6 Then
                umeEinDat.SelectionLength = 4
            End If
        Else
            If umeEinDat.SelectionStart = 0 Then
                umeEinDat.SelectionLength = 2
            ElseIf umeEinDat.SelectionStart = 2 Then
                If IsNumeric(Mid(umeEinDat.Text, 1, 1)) Then
                    umeEinDat.SelectionStart = 3
                    umeEinDat.SelectionLength = 2
                End If
            ElseIf umeEinDat.SelectionStart = 3 Then
                umeEinDat.SelectionLength = 2
            ElseIf umeEinDat.SelectionStart = 5 Then
                If IsNumeric(Mid(umeEinDat.Text, 4, 1)) Then
                    umeEinDat.SelectionStart = 6
                    umeEinDat.SelectionLength = 4
                End If
            ElseIf umeEinDat.SelectionStart = 6 Then
                umeEinDat.SelectionStart = 6
                umeEinDat.SelectionLength = 4
            End If
        End If
    End Sub
    ''' <summary>
    ''' Maps the clicked caret position to its segment on the first click after entering the field;
    ''' a click at 4 selects the second segment. Position 2 is caught by the first branch, so it
    ''' selects the first segment.
    ''' </summary>
    Private Sub umeEinDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles umeEinDat.MouseClick
        If intLastField <> umeEinDat.TabIndex Then
            If umeEinDat.SelectionStart = 0 Or umeEinDat.SelectionStart = 1 Or umeEinDat.SelectionStart = 2 Then
                umeEinDat.SelectionStart = 0
                umeEinDat.SelectionLength = 2
            ElseIf umeEinDat.SelectionStart = 2 Or umeEinDat.SelectionStart = 3 Or umeEinDat.SelectionStart = 4 Then
                umeEinDat.SelectionStart = 3
                umeEinDat.SelectionLength = 2
            ElseIf umeEinDat.SelectionStart >= 5 Then
                umeEinDat.SelectionStart = 6
                umeEinDat.SelectionLength = 4
            End If
            intLastField = umeEinDat.TabIndex
        End If
    End Sub


    ''' <summary>
    ''' Gets the same segment selection on enter and the same clearing on leave as the first date
    ''' field, but has no key or click segment handling of its own.
    ''' </summary>
    Private Sub umeAusDat_Enter(sender As Object, e As EventArgs) Handles umeAusDat.Enter
        umeAusDat.SelectionStart = 0
        umeAusDat.SelectionLength = 2
    End Sub

    Private Sub umeAusDat_Leave(sender As Object, e As EventArgs) Handles umeAusDat.Leave
        If Not IsDate(umeAusDat.Value) Then umeAusDat.Value = Nothing
        intLastField = sender.tabindex
    End Sub


End Class
