' Lets the user assign services from the mLeistungen table to one project by moving entries
' between two list boxes: lbSelected holds the services linked to the project through
' mProjekteLeistungen, and lbAll holds the remaining unblocked services of the current company. On
' load, LeistungenLesen fills both lists from SQL Server. The ids it reads for the linked services
' are used to exclude those services from the second query. The buttons and double-clicks then
' move entries between the lists in memory. OK and Quit only set DialogResult and close, so the
' form itself writes nothing back to the database.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Data.OleDb

Friend Class frmProjektLeistungen
	''' <summary>
	''' The Load handler passes this project id straight to LeistungenLesen; zero or a negative
	''' value means no project, so only the list of available services is filled.
	''' </summary>
	Public intProjektId As Integer
	Public strProLeistungen As String
	Private SqlString As String
	''' <summary>
	''' Set by the MouseDown handler and reset by the MouseUp handler of either list, so it is True
	''' only while a button is held over one of them.
	''' </summary>
	Private MouseIsDown As Boolean = False
	
	Private Sub frmProjektLeistungen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Leistungen für " & gProjektBezeichnungMZ
        LeistungenLesen(intProjektId)
	End Sub
	
	''' <summary>
	''' Only the "MSSQL" value of myDatabase runs any query; for "Pervasive" or any other value both
	''' lists keep whatever they held before.
	''' </summary>
	Private Sub LeistungenLesen(ByVal intProID As Integer)
		Select Case myDatabase
			Case "MSSQL"
				Dim sqlConnection1 As New SqlConnection
				Dim sqlCommand1 As New SqlCommand
				Dim sqlReader1 As SqlDataReader
				
				Dim Item As String
				Dim Stelle As Integer
				Dim lSelektiert As String = ""
				
				' With a real project the method makes two passes: first the assigned services,
				' then every other unblocked service of the company, excluding the ids found in
				' the first pass.
				If intProID > 0 Then
					'Selektierten
					SqlString = "Select mLeistungen.LeistungenId, mLeistungen.LeistungenCode, mLeistungen.Bezeichnung From mLeistungen "
					SqlString &= " Inner Join mProjekteLeistungen on mLeistungen.LeistungenId = mProjekteLeistungen.LeistungenId WHERE"
					SqlString &= " mLeistungen.FirmaID = " & CStr(gFirma) & " AND mProjekteLeistungen.ProjekteId= " & intProID & " Order By LeistungenCode"
					
					sqlConnection1.ConnectionString = myConnectionString
					sqlConnection1.Open()
					
					Try
						sqlCommand1.Connection = sqlConnection1
						sqlCommand1.CommandText = SqlString
						sqlReader1 = sqlCommand1.ExecuteReader
						
						lbSelected.Items.Clear()
						
						lSelektiert = ""
                        If sqlReader1.HasRows Then
                            Do While sqlReader1.Read
                                ' Each entry is the code, a tab and the description, for example
                                ' code 12 with "Planung" gives "12" & vbTab & "Planung"; the code
                                ' column is read with GetInt32, so it must hold an integer.
                                Item = CStr(sqlReader1.GetInt32(1))
                                Item &= vbTab
                                Item &= sqlReader1.GetString(2)
                                lbSelected.Items.Add(Item)

                                ' Collects the LeistungenId values for the exclusion clause, for
                                ' example ids 4 and 9 build "4,9," here.
                                lSelektiert &= sqlReader1.GetInt32(0) & ","

                            Loop

                            ' Removes the trailing comma, turning "4,9," into "4,9"; this only
                            ' runs inside HasRows, so the string is never empty at this point.
                            lSelektiert = Strings.Left(lSelektiert, lSelektiert.Length - 1)
                        End If

                        sqlReader1.Close()
                    Catch ex As System.Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                        ' If reading fails partway, the ids collected so far are still trimmed, so
                        ' the second query remains valid SQL and still excludes those rows.
                        If lSelektiert.EndsWith(",") Then
                            lSelektiert = Strings.Left(lSelektiert, lSelektiert.Length - 1)
                        End If
                    End Try

                    ' The same connection and command objects are closed here and reopened for the
                    ' second query.
                    sqlConnection1.Close()
                    'Jetzt zweiter Lesevorgang für nicht selektierte Leistungen
                    SqlString = "Select LeistungenId, LeistungenCode, Bezeichnung From mLeistungen Where "
                    ' Blocked services never reach lbAll, but the first query has no such filter,
                    ' so an assigned service that is blocked still appears in lbSelected.
                    SqlString &= "Gesperrt = '0' AND "
                    ' The NOT IN clause is added only when ids were found, because "not in ()"
                    ' would be rejected by the server.
                    If lSelektiert.Trim.Length > 0 Then
                        SqlString &= "LeistungenId not in (" & lSelektiert & ") AND "
                    End If
                    SqlString &= "FirmaID = " & CStr(gFirma) & " Order By LeistungenCode"

                    sqlConnection1.ConnectionString = myConnectionString
                    sqlConnection1.Open()

                    Try
                        sqlCommand1.Connection = sqlConnection1
                        sqlCommand1.CommandText = SqlString
                        sqlReader1 = sqlCommand1.ExecuteReader

                        lbAll.Items.Clear()

                        Do While sqlReader1.Read
                            Item = CStr(sqlReader1.GetInt32(1))
                            Item &= vbTab
                            Item &= sqlReader1.GetString(2)
                            lbAll.Items.Add(Item)

                        Loop

                        sqlReader1.Close()
                    Catch ex As System.Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                    End Try

                    sqlConnection1.Close()

                    ' Returns here so the no-project path below does not run and overwrite both
                    ' lists.
                    Exit Sub
                End If

                ' Without a project nothing can be assigned, so lbSelected is emptied and every
                ' unblocked service of the company goes to lbAll.
                lbSelected.Items.Clear()

                'Nichtselektierten
                SqlString = "Select LeistungenId, LeistungenCode, Bezeichnung From mLeistungen Where "
                SqlString &= "Gesperrt = '0' AND "
                SqlString &= "FirmaID = " & CStr(gFirma) & " Order By LeistungenCode"

                sqlConnection1.ConnectionString = myConnectionString
                sqlConnection1.Open()

                Try
                    sqlCommand1.Connection = sqlConnection1
                    sqlCommand1.CommandText = SqlString
                    sqlReader1 = sqlCommand1.ExecuteReader

                    lbAll.Items.Clear()

                    Do While sqlReader1.Read
                        Item = CStr(sqlReader1.GetInt32(1))
                        Item &= vbTab
                        Item &= sqlReader1.GetString(2)
                        lbAll.Items.Add(Item)

                    Loop

                    sqlReader1.Close()
                Catch ex As System.Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try

                sqlConnection1.Close()

            Case "Pervasive"
        End Select

    End Sub
	
    Private Sub btnSelOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelOne.Click
        If lbAll.SelectedItems.Count > 0 Then
            ' The selection is copied to an array first, because removing items from lbAll changes
            ' the SelectedItems collection that would otherwise be enumerated.
            Dim objArr(lbAll.SelectedItems.Count - 1) As Object
            lbAll.SelectedItems.CopyTo(objArr, 0)
            Dim Obj As Object
            For Each Obj In objArr
                If Not (Obj = Nothing) Then
                    lbSelected.Items.Add(Obj)
                    lbAll.Items.Remove(Obj)
                    ' Sorting compares the display text, so an entry starting "10" & vbTab sorts
                    ' ahead of one starting "2" & vbTab.
                    lbSelected.Sorted = True
                End If
            Next Obj
        End If

    End Sub

    Private Sub btnDelOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelOne.Click

        If lbSelected.SelectedItems.Count > 0 Then
            Dim objArr(lbSelected.SelectedItems.Count - 1) As Object
            lbSelected.SelectedItems.CopyTo(objArr, 0)
            Dim Obj As Object
            For Each Obj In objArr
                If Not (Obj = Nothing) Then
                    lbAll.Items.Add(Obj)
                    lbSelected.Items.Remove(Obj)
                    lbAll.Sorted = True
                End If
            Next Obj
        End If

    End Sub

    Private Sub btnDelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelAll.Click
        Dim i As Integer
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        ' Each entry is appended to lbAll and then lbSelected is cleared in one step; the
        ' AppStarting cursor shows only while the loop runs.
        For i = 0 To lbSelected.Items.Count - 1
            lbAll.Items.Add(lbSelected.Items(i))
        Next
        lbSelected.Items.Clear()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' Quit returns Abort, not Cancel, so the caller sees a distinct result from OK.
        DialogResult = Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lbAll_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAll.MouseDown
        MouseIsDown = True
    End Sub

    Private Sub lbSelected_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSelected.MouseDown
        MouseIsDown = True
    End Sub

    Private Sub lb_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbSelected.DragEnter, lbAll.DragEnter

    End Sub

    Private Sub lbSelected_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbSelected.DragDrop

    End Sub

    Private Sub lbAll_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbAll.DragDrop

    End Sub

    Private Sub lbAll_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAll.MouseMove

    End Sub

    Private Sub lbSelected_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSelected.MouseMove


    End Sub

    Private Sub lbAll_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAll.MouseUp
        MouseIsDown = False
    End Sub

    Private Sub lbSelected_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSelected.MouseUp
        MouseIsDown = False
    End Sub

    Private Sub btnSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelAll.Click
        Dim i As Integer
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        For i = 0 To lbAll.Items.Count - 1
            ' Mirror of btnDelAll: every entry moves to lbSelected, and lbAll is cleared
            ' afterwards.
            lbSelected.Items.Add(lbAll.Items(i))
        Next
        lbAll.Items.Clear()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub lbAll_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAll.DoubleClick
        ' Reuses the button handler, so a double-click moves every item currently selected, not
        ' only the one that was clicked.
        btnSelOne_Click(sender, e)
    End Sub

    Private Sub lbSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSelected.DoubleClick
        btnDelOne_Click(sender, e)
    End Sub

    Private Sub frmProjektLeistungen_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Dim strHelpTopic As String

        ' The help topic is named after the form, for example "frmProjektLeistungen.htm" inside
        ' HilfeDatei, and mdiSIEMI is passed as the parent of the help window.
        strHelpTopic = Me.Name & ".htm"
        Call Help.ShowHelp(My.Forms.mdiSIEMI, HilfeDatei, HelpNavigator.Topic, strHelpTopic)
    End Sub
End Class
