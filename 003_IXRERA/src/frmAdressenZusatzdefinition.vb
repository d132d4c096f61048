' Edits up to twenty definitions kept in mAdressenZusatz for the company gFirma, one per text box
' txtZusDef1 to txtZusDef20. Loading fills the boxes in name order and keeps both the row ids
' (arrZusatzDefID) and the loaded texts (strText1 to strText20), with bolChange off so the filling
' does not count as an edit. Any later text change enables saving. Saving first asks, for each box
' that was emptied, whether to delete that definition together with its mAdressenDetail values; it
' then updates slots whose id still exists, inserts filled new slots, and clears and reloads the
' boxes. Cancel discards edits by reloading, and Close ends the form with DialogResult.Abort.
Imports System.Data.SqlClient

''' <summary>
''' Each database action opens and closes its own SqlConnection built from myConnectionString, and
''' each query is limited to the company gFirma.
''' </summary>
Public Class frmAdressenZusatzdefinition
    Dim arrZusatzID As New ArrayList
    ''' <summary>
    ''' Ids of the loaded mAdressenZusatz rows in the order DatenLesen read them, so entry i belongs
    ''' to box txtZusDef(i+1). DatenSpeichern uses it to choose between update and insert for each
    ''' slot. It can hold more than twenty ids.
    ''' </summary>
    Dim arrZusatzDefID As New ArrayList
    ''' <summary>
    ''' Gate for SeiteGeaendert: while False, text changes made by code do not enable saving. It is
    ''' False only inside DatenLesen and FelderNeu.
    ''' </summary>
    Dim bolChange As Boolean
    ''' <summary>
    ''' strText1 to strText20 hold each box's text as last loaded, and are empty for slots without a
    ''' row. FeldGeaendertCheck compares against them to spot an emptied definition, and uses them
    ''' to restore the box when the user answers No.
    ''' </summary>
    Dim strText1 As String
    Dim strText2 As String
    Dim strText3 As String
    Dim strText4 As String
    Dim strText5 As String
    Dim strText6 As String
    Dim strText7 As String
    Dim strText8 As String
    Dim strText9 As String
    Dim strText10 As String
    Dim strText11 As String
    Dim strText12 As String
    Dim strText13 As String
    Dim strText14 As String
    Dim strText15 As String
    Dim strText16 As String
    Dim strText17 As String
    Dim strText18 As String
    Dim strText19 As String
    Dim strText20 As String

    ''' <summary>
    ''' Fills the boxes, then puts the buttons into the unchanged state. DatenLesen already ends
    ''' with bolChange True, so the assignment below repeats it.
    ''' </summary>
    Private Sub AdressenZusatzdefinition_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DatenLesen()
        SeiteSperren()
        bolChange = True
    End Sub
    ''' <summary>
    ''' The second button doubles as cancel: SeiteGeaendert relabels it &amp;Abbrechen after an
    ''' edit, and SeiteSperren relabels it &amp;Schliessen. The label text is the only state tested
    ''' here, so these literals must match those two methods exactly.
    ''' </summary>
    Private Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnSchliessen.Click
        If btnSchliessen.Text = "&Abbrechen" Then
            ' Cancel discards the edits by reloading the stored values and locking the buttons
            ' again; the form stays open.
            DatenLesen()
            SeiteSperren()
        Else
            ' A plain close reports Abort to the caller.
            Me.DialogResult = DialogResult.Abort
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Order matters here. FeldGeaendertCheck must run first, so that emptied definitions are
    ''' deleted, or their text restored, before DatenSpeichern decides per slot between update and
    ''' insert. FelderNeu then blanks all twenty boxes, and DatenLesen refills them and rebuilds
    ''' arrZusatzDefID and strText1 to strText20 from the database.
    ''' </summary>
    Private Sub btnSpeichern_Click(sender As Object, e As EventArgs) Handles btnSpeichern.Click
        FeldGeaendertCheck()
        ' DatenSpeichern sees each box as FeldGeaendertCheck left it: restored to its old text, or
        ' still empty after a deletion.
        DatenSpeichern()
        FelderNeu()
        ' The reload picks up the ids created by the inserts. A second save in the same session
        ' then updates those rows instead of inserting them again.
        DatenLesen()
        ' Needed because the reload runs with bolChange off, which leaves the buttons in the
        ' edited state.
        SeiteSperren()
        ' On a form shown with ShowDialog, setting DialogResult closes it and hands OK to the
        ' caller; the reload above has already run by then.
        Me.DialogResult = DialogResult.OK
    End Sub
    ''' <summary>
    ''' Walks slots 0 to 19, where slot i is box txtZusDef(i+1). A slot whose arrZusatzDefID entry
    ''' still exists in mAdressenZusatz for gFirma is updated with the box text; any other slot is
    ''' inserted as a new row if its trimmed text is not empty. Example: with three loaded rows,
    ''' slots 0 to 2 are checked and updated, and slots 3 to 19 insert only the boxes the user
    ''' filled. Writes happen only when myDatabase is MSSQL, and an error on one slot is shown
    ''' before the loop goes on.
    ''' </summary>
    Private Sub DatenSpeichern()
        Dim strSQL As String = ""
        Dim strCheck As String
        ' DateTime.Now is held as a String, so its text follows the current culture's date format.
        ' The same value is used for every slot of this save.
        Dim dtUpdateTime As String = System.DateTime.Now
        Dim FirmaId, Bezeichnung, UpdatedBy, UpdatedDate As String
        Dim i As Integer = 0
        Dim strCaseType As String
        Dim bolWrite As Boolean
        ' One command serves every slot of the loop, and its Parameters collection is never
        ' cleared, so parameters pile up across iterations. That is why each parameter name
        ' carries the slot number, such as @Bezeichnung0 and @Bezeichnung1.
        Dim cmd As New SqlCommand
        ' cmd0 only runs the existence check; its text is replaced for each slot and it takes no
        ' parameters.
        Dim cmd0 As New SqlCommand
        ' local is opened and closed again for each check and each write.
        Dim local As New SqlConnection
        Dim da As New SqlDataAdapter
        Dim dr As SqlDataReader

        For i = 0 To 19
            ' The default is insert; it becomes Edit only when the check below reads back the row.
            strCaseType = "Neu"
            ' Slots past the number of loaded ids have no row to check and stay Neu. Ids past the
            ' twentieth are never reached by this loop.
            If i <= arrZusatzDefID.Count - 1 Then
                ' The row is read again by id because FeldGeaendertCheck may just have deleted it.
                ' A deleted id returns no row, so the slot falls to Neu and, since its box is
                ' empty, it is skipped.
                strCheck = "Select AdressenZusatzId from mAdressenZusatz where AdressenZusatzId =  '" & arrZusatzDefID(i) & "' and FirmaId = " & gFirma
                local.ConnectionString = myConnectionString
                local.Open()
                cmd0.Connection = local
                cmd0.CommandText = strCheck
                ' If no row comes back, the While body never runs and the slot stays Neu.
                dr = cmd0.ExecuteReader
                ' A read error is swallowed and leaves strCaseType as set so far.
                Try
                    While dr.Read = True
                        If dr.IsDBNull(0) = True Then
                            strCaseType = "Neu"
                        Else
                            strCaseType = "Edit"
                            Dim strID As Integer
                            strID = dr.GetInt32(0)
                        End If
                    End While
                Catch
                End Try
                dr.Close()
                local.Close()
            End If

            If strCaseType = "Edit" Then
                ' Only the MSSQL branch writes; for any other myDatabase value the slot is left
                ' untouched.
                If myDatabase = "MSSQL" Then
                    ' Only Bezeichnung is bound as a parameter; the other SET values and the WHERE
                    ' clause are concatenated into the SQL text.
                    Bezeichnung = "@Bezeichnung" & i
                    strSQL = "UPDATE mAdressenZusatz Set Bezeichnung = " & Bezeichnung & ","
                    ' Maps slot i to box txtZusDef(i+1), declared as VarChar of length 30. The
                    ' update takes the box text untrimmed, while the insert branch trims it.
                    Select Case i
                        Case 0
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef1.Text)
                        Case 1
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef2.Text)
                        Case 2
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef3.Text)
                        Case 3
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef4.Text)
                        Case 4
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef5.Text)
                        Case 5
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef6.Text)
                        Case 6
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef7.Text)
                        Case 7
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef8.Text)
                        Case 8
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef9.Text)
                        Case 9
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef10.Text)
                        Case 10
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef11.Text)
                        Case 11
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef12.Text)
                        Case 12
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef13.Text)
                        Case 13
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef14.Text)
                        Case 14
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef15.Text)
                        Case 15
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef16.Text)
                        Case 16
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef17.Text)
                        Case 17
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef18.Text)
                        Case 18
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef19.Text)
                        Case 19
                            cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef20.Text)
                    End Select
                    ' FirmaId is set to the same gFirma that the WHERE clause requires, so the row
                    ' stays with its company.
                    strSQL = strSQL & " FirmaId = " & gFirma & ","
                    strSQL = strSQL & " UpdatedBy = " & gUserId & ","
                    ' UpdatedDate goes in as a quoted literal of the culture-formatted string, so
                    ' the server has to parse that format.
                    strSQL = strSQL & " UpdatedDate = '" & dtUpdateTime & "'"
                    ' The WHERE pairs the slot's id with gFirma, so only the row found by the
                    ' check can change.
                    strSQL = strSQL & " Where AdressenZusatzId = " & arrZusatzDefID(i)
                    strSQL = strSQL & " AND FirmaId = " & gFirma
                    ' A failure is shown in a message box, and the loop carries on with the next
                    ' slot; the Close below runs either way.
                    Try
                        local.Open()
                        cmd.Connection = local
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
                    End Try
                    local.Close()
                End If
            ElseIf strCaseType = "Neu" Then
                ' For a new slot, all four values are bound as parameters with slot-suffixed
                ' names.
                If myDatabase = "MSSQL" Then
                    FirmaId = "@FirmaId" & i
                    Bezeichnung = "@Bezeichnung" & i
                    UpdatedBy = "@UpdatedBy" & i
                    UpdatedDate = "@UpdatedDate" & i
                    ' AdressenZusatzId is not supplied here; DatenLesen reads the id of the new
                    ' row after the save.
                    strSQL = "INSERT INTO mAdressenZusatz (FirmaId, Bezeichnung, UpdatedBy, UpdatedDate) "
                    strSQL = strSQL & " Values (" & FirmaId & ", " & Bezeichnung & ", " & UpdatedBy & ", " & UpdatedDate & ") "

                    ' The parameters are added whether or not the slot is written; bolWrite
                    ' decides that below.
                    cmd.Parameters.Add(FirmaId, SqlDbType.Int, 4, "FirmaId").Value = gFirma
                    Select Case i
                        Case 0
                            ' A slot that is empty after Trim sets bolWrite False and adds no
                            ' Bezeichnung parameter, so nothing is inserted for it. Every case
                            ' sets bolWrite, so no value carries over from the previous slot.
                            If txtZusDef1.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef1.Text.Trim)
                            End If
                        Case 1
                            If txtZusDef2.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef2.Text.Trim)
                            End If
                        Case 2
                            If txtZusDef3.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef3.Text.Trim)
                            End If
                        Case 3
                            If txtZusDef4.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef4.Text.Trim)
                            End If
                        Case 4
                            If txtZusDef5.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef5.Text.Trim)
                            End If
                        Case 5
                            If txtZusDef6.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef6.Text.Trim)
                            End If
                        Case 6
                            If txtZusDef7.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef7.Text.Trim)
                            End If
                        Case 7
                            If txtZusDef8.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef8.Text.Trim)
                            End If
                        Case 8
                            If txtZusDef9.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef9.Text.Trim)
                            End If
                        Case 9
                            If txtZusDef10.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef10.Text.Trim)
                            End If
                        Case 10
                            If txtZusDef11.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef11.Text.Trim)
                            End If
                        Case 11
                            If txtZusDef12.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef12.Text.Trim)
                            End If
                        Case 12
                            If txtZusDef13.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef13.Text.Trim)
                            End If
                        Case 13
                            If txtZusDef14.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef14.Text.Trim)
                            End If
                        Case 14
                            If txtZusDef15.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef15.Text.Trim)
                            End If
                        Case 15
                            If txtZusDef16.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef16.Text.Trim)
                            End If
                        Case 16
                            If txtZusDef17.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef17.Text.Trim)
                            End If
                        Case 17
                            If txtZusDef18.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef18.Text.Trim)
                            End If
                        Case 18
                            If txtZusDef19.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef19.Text.Trim)
                            End If
                        Case 19
                            If txtZusDef20.Text.Trim = "" Then
                                bolWrite = False
                            Else
                                bolWrite = True
                                cmd.Parameters.Add(Bezeichnung, SqlDbType.VarChar, 30, "Bezeichnung").Value = fncText(txtZusDef20.Text.Trim)
                            End If
                    End Select
                    cmd.Parameters.Add(UpdatedBy, SqlDbType.Int, 4, "UpdatedBy").Value = gUserId
                    ' Bound as SmallDateTime from the string form of the save time; SmallDateTime
                    ' stores only whole minutes.
                    cmd.Parameters.Add(UpdatedDate, SqlDbType.SmallDateTime, 4, "UpdatedDate").Value = dtUpdateTime
                    ' Suppose two slots held the same name and one was emptied with Yes.
                    ' ZusaetzeLoeschen removed both rows by name, so the still-filled slot arrives
                    ' here as Neu and is written as a new row.
                    If bolWrite = True Then
                        Try
                            ' The connection string is set here as well because, for slots past
                            ' the loaded ids, the check step that otherwise sets it never ran.
                            ' With no loaded rows at all, this is the only place it is set.
                            local.ConnectionString = myConnectionString
                            local.Open()
                            cmd.Connection = local
                            cmd.CommandText = strSQL
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
                        End Try
                        local.Close()
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Blanks all twenty boxes with bolChange off, so the clearing does not enable saving. After a
    ''' save, this leaves the slots beyond the reloaded rows empty, since DatenLesen writes only to
    ''' boxes that receive a row.
    ''' </summary>
    Private Sub FelderNeu()
        bolChange = False
        txtZusDef1.Text = ""
        txtZusDef2.Text = ""
        txtZusDef3.Text = ""
        txtZusDef4.Text = ""
        txtZusDef5.Text = ""
        txtZusDef6.Text = ""
        txtZusDef7.Text = ""
        txtZusDef8.Text = ""
        txtZusDef9.Text = ""
        txtZusDef10.Text = ""
        txtZusDef11.Text = ""
        txtZusDef12.Text = ""
        txtZusDef13.Text = ""
        txtZusDef14.Text = ""
        txtZusDef15.Text = ""
        txtZusDef16.Text = ""
        txtZusDef17.Text = ""
        txtZusDef18.Text = ""
        txtZusDef19.Text = ""
        txtZusDef20.Text = ""
        bolChange = True
    End Sub
    ''' <summary>
    ''' Fills the boxes from all mAdressenZusatz rows of gFirma in name order and records their ids. Rows
    ''' after the twentieth fill no box, but their ids are still added to arrZusatzDefID.
    ''' </summary>
    Private Sub DatenLesen()
        ' Off so that the TextChanged events fired by filling the boxes do not mark the page as
        ' changed.
        bolChange = False
        Dim strSQL As String
        Dim i As Integer = 1
        ' Rebuilt from scratch on each read so that index i matches box i+1 of this load. The
        ' texts are reset so that slots without a row count as never loaded.
        arrZusatzDefID.Clear()
        strText1 = "" : strText2 = "" : strText3 = "" : strText4 = "" : strText5 = "" : strText6 = "" : strText7 = "" : strText8 = "" : strText9 = "" : strText10 = ""
        strText11 = "" : strText12 = "" : strText13 = "" : strText14 = "" : strText15 = "" : strText16 = "" : strText17 = "" : strText18 = "" : strText19 = "" : strText20 = ""

        strSQL = "Select mAdressenZusatz.AdressenZusatzId, mAdressenZusatz.Bezeichnung"
        strSQL = strSQL & " From mAdressenZusatz"
        strSQL = strSQL & " Where mAdressenZusatz.FirmaId = " & gFirma
        ' Sorted by Bezeichnung, so a given box can hold a different definition after each reload;
        ' this is why ids and texts are captured afresh here.
        strSQL = strSQL & " order by mAdressenZusatz.Bezeichnung"
        ' Only MSSQL is read; otherwise the boxes keep their content and arrZusatzDefID stays
        ' empty.
        If myDatabase = "MSSQL" Then
            Dim local As New SqlConnection
            Dim cmd As New SqlCommand
            Dim dr As SqlDataReader
            local.ConnectionString = myConnectionString
            local.Open()
            cmd.Connection = local
            cmd.CommandText = strSQL
            dr = cmd.ExecuteReader
            Try
                While dr.Read = True
                    ' i counts rows from 1, and row i goes to txtZusDef(i) and strText(i). A NULL
                    ' Bezeichnung shows as an empty box with an empty strText, so
                    ' FeldGeaendertCheck never offers to delete that row.
                    Select Case i
                        Case 1
                            If dr.IsDBNull(1) = True Then
                                txtZusDef1.Text = ""
                                strText1 = ""
                            Else
                                txtZusDef1.Text = dr.GetString(1)
                                strText1 = txtZusDef1.Text
                            End If
                        Case 2
                            If dr.IsDBNull(1) = True Then
                                txtZusDef2.Text = ""
                                strText2 = ""
                            Else
                                txtZusDef2.Text = dr.GetString(1)
                                strText2 = txtZusDef2.Text
                            End If
                        Case 3
                            If dr.IsDBNull(1) = True Then
                                txtZusDef3.Text = ""
                                strText3 = ""
                            Else
                                txtZusDef3.Text = dr.GetString(1)
                                strText3 = txtZusDef3.Text
                            End If
                        Case 4
                            If dr.IsDBNull(1) = True Then
                                txtZusDef4.Text = ""
                                strText4 = ""
                            Else
                                txtZusDef4.Text = dr.GetString(1)
                                strText4 = txtZusDef4.Text
                            End If
                        Case 5
                            If dr.IsDBNull(1) = True Then
                                txtZusDef5.Text = ""
                                strText5 = ""
                            Else
                                txtZusDef5.Text = dr.GetString(1)
                                strText5 = txtZusDef5.Text
                            End If
                        Case 6
                            If dr.IsDBNull(1) = True Then
                                txtZusDef6.Text = ""
                                strText6 = ""
                            Else
                                txtZusDef6.Text = dr.GetString(1)
                                strText6 = txtZusDef6.Text
                            End If
                        Case 7
                            If dr.IsDBNull(1) = True Then
                                txtZusDef7.Text = ""
                                strText7 = ""
                            Else
                                txtZusDef7.Text = dr.GetString(1)
                                strText7 = txtZusDef7.Text
                            End If
                        Case 8
                            If dr.IsDBNull(1) = True Then
                                txtZusDef8.Text = ""
                                strText8 = ""
                            Else
                                txtZusDef8.Text = dr.GetString(1)
                                strText8 = txtZusDef8.Text
                            End If
                        Case 9
                            If dr.IsDBNull(1) = True Then
                                txtZusDef9.Text = ""
                                strText9 = ""
                            Else
                                txtZusDef9.Text = dr.GetString(1)
                                strText9 = txtZusDef9.Text
                            End If
                        Case 10
                            If dr.IsDBNull(1) = True Then
                                txtZusDef10.Text = ""
                                strText10 = ""
                            Else
                                txtZusDef10.Text = dr.GetString(1)
                                strText10 = txtZusDef10.Text
                            End If
                        Case 11
                            If dr.IsDBNull(1) = True Then
                                txtZusDef11.Text = ""
                                strText11 = ""
                            Else
                                txtZusDef11.Text = dr.GetString(1)
                                strText11 = txtZusDef11.Text
                            End If
                        Case 12
                            If dr.IsDBNull(1) = True Then
                                txtZusDef12.Text = ""
                                strText12 = ""
                            Else
                                txtZusDef12.Text = dr.GetString(1)
                                strText12 = txtZusDef12.Text
                            End If
                        Case 13
                            If dr.IsDBNull(1) = True Then
                                txtZusDef13.Text = ""
                                strText13 = ""
                            Else
                                txtZusDef13.Text = dr.GetString(1)
                                strText13 = txtZusDef13.Text
                            End If
                        Case 14
                            If dr.IsDBNull(1) = True Then
                                txtZusDef14.Text = ""
                                strText14 = ""
                            Else
                                txtZusDef14.Text = dr.GetString(1)
                                strText14 = txtZusDef14.Text
                            End If
                        Case 15
                            If dr.IsDBNull(1) = True Then
                                txtZusDef15.Text = ""
                                strText15 = ""
                            Else
                                txtZusDef15.Text = dr.GetString(1)
                                strText15 = txtZusDef15.Text
                            End If
                        Case 16
                            If dr.IsDBNull(1) = True Then
                                txtZusDef16.Text = ""
                                strText16 = ""
                            Else
                                txtZusDef16.Text = dr.GetString(1)
                                strText16 = txtZusDef16.Text
                            End If
                        Case 17
                            If dr.IsDBNull(1) = True Then
                                txtZusDef17.Text = ""
                                strText17 = ""
                            Else
                                txtZusDef17.Text = dr.GetString(1)
                                strText17 = txtZusDef17.Text
                            End If
                        Case 18
                            If dr.IsDBNull(1) = True Then
                                txtZusDef18.Text = ""
                                strText18 = ""
                            Else
                                txtZusDef18.Text = dr.GetString(1)
                                strText18 = txtZusDef18.Text
                            End If
                        Case 19
                            If dr.IsDBNull(1) = True Then
                                txtZusDef19.Text = ""
                                strText19 = ""
                            Else
                                txtZusDef19.Text = dr.GetString(1)
                                strText19 = txtZusDef19.Text
                            End If
                        Case 20
                            If dr.IsDBNull(1) = True Then
                                txtZusDef20.Text = ""
                                strText20 = ""
                            Else
                                txtZusDef20.Text = dr.GetString(1)
                                strText20 = txtZusDef20.Text
                            End If
                    End Select
                    ' Added after the box is filled, in the same order, so that index i lines up
                    ' with row i+1 and box txtZusDef(i+1).
                    arrZusatzDefID.Add(dr.GetInt32(0))
                    i = i + 1
                End While
                ' Any error inside the loop is swallowed, and the boxes filled so far stay as they
                ' are.
                dr.Close()
                local.Close()
            Catch
            End Try
        End If
        ' Typing in a box enables saving again from here on.
        bolChange = True
    End Sub
    ''' <summary>
    ''' Locked state: saving is disabled, and the second button reads &amp;Schliessen, which
    ''' btnQuit_Click treats as a plain close.
    ''' </summary>
    Private Sub SeiteSperren()
        btnSpeichern.Enabled = False
        btnSchliessen.Text = "&Schliessen"
    End Sub
    ''' <summary>
    ''' Runs on every text change of the boxes and does nothing while bolChange is False. Otherwise
    ''' it switches to the edited state: Save is enabled, and the second button becomes
    ''' &amp;Abbrechen, the label btnQuit_Click tests for.
    ''' </summary>
    Private Sub SeiteGeaendert()
        If bolChange = True Then
            btnSpeichern.Text = "&Speichern"
            btnSpeichern.Enabled = True
            btnSchliessen.Text = "&Abbrechen"
        End If
    End Sub
    Private Sub txtZusDef1_TextChanged(sender As Object, e As EventArgs)
        SeiteGeaendert()
    End Sub
    ''' <summary>
    ''' Checks each of the twenty slots. A box whose trimmed text is empty while its loaded text was
    ''' not counts as a request to delete. Yes deletes the definition by name through
    ''' ZusaetzeLoeschen. No puts the loaded text back, so DatenSpeichern updates the row with its
    ''' old name instead of writing a blank one. Slots that were empty at load never prompt.
    ''' </summary>
    Private Sub FeldGeaendertCheck()
        Dim strError As String
        If txtZusDef1.Text.Trim = "" And strText1 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText1 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            ' Yes deletes at once, before anything else is saved; cancelling later does not bring
            ' the definition back.
            If strError = vbYes Then
                ZusaetzeLoeschen(strText1)
            Else
                ' Restoring the text fires TextChanged, which with bolChange True simply keeps the
                ' edited state.
                txtZusDef1.Text = strText1
            End If
        End If
        If txtZusDef2.Text.Trim = "" And strText2 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText2 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText2)
            Else
                txtZusDef2.Text = strText2
            End If
        End If
        If txtZusDef3.Text.Trim = "" And strText3 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText3 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText3)
            Else
                txtZusDef3.Text = strText3
            End If
        End If
        If txtZusDef4.Text.Trim = "" And strText4 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText4 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText4)
            Else
                txtZusDef4.Text = strText4
            End If
        End If
        If txtZusDef5.Text.Trim = "" And strText5 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText5 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText5)
            Else
                txtZusDef5.Text = strText5
            End If
        End If
        If txtZusDef6.Text.Trim = "" And strText6 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText6 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText6)
            Else
                txtZusDef6.Text = strText6
            End If
        End If
        If txtZusDef7.Text.Trim = "" And strText7 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText7 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText7)
            Else
                txtZusDef7.Text = strText7
            End If
        End If
        If txtZusDef8.Text.Trim = "" And strText8 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText8 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText8)
            Else
                txtZusDef8.Text = strText8
            End If
        End If
        If txtZusDef9.Text.Trim = "" And strText9 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText9 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText9)
            Else
                txtZusDef9.Text = strText9
            End If
        End If
        If txtZusDef10.Text.Trim = "" And strText10 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText10 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText10)
            Else
                txtZusDef10.Text = strText10
            End If
        End If
        If txtZusDef11.Text.Trim = "" And strText11 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText11 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText11)
            Else
                txtZusDef11.Text = strText11
            End If
        End If
        If txtZusDef12.Text.Trim = "" And strText12 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText12 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText12)
            Else
                txtZusDef12.Text = strText12
            End If
        End If
        If txtZusDef13.Text.Trim = "" And strText13 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText13 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText13)
            Else
                txtZusDef13.Text = strText13
            End If
        End If
        If txtZusDef14.Text.Trim = "" And strText14 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText14 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText14)
            Else
                txtZusDef14.Text = strText14
            End If
        End If
        If txtZusDef15.Text.Trim = "" And strText15 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText15 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText15)
            Else
                txtZusDef15.Text = strText15
            End If
        End If
        If txtZusDef16.Text.Trim = "" And strText16 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText16 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText16)
            Else
                txtZusDef16.Text = strText16
            End If
        End If
        If txtZusDef17.Text.Trim = "" And strText17 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText17 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText17)
            Else
                txtZusDef17.Text = strText17
            End If
        End If
        If txtZusDef18.Text.Trim = "" And strText18 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText18 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText18)
            Else
                txtZusDef18.Text = strText18
            End If
        End If
        If txtZusDef19.Text.Trim = "" And strText19 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText19 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText19)
            Else
                txtZusDef19.Text = strText19
            End If
        End If
        If txtZusDef20.Text.Trim = "" And strText20 <> "" Then
            strError = MsgBox("Soll die Zusatzdefiniton " & strText20 & vbCr & "und alle damit verknüpften Zusätze in den Adressen gelöscht werden?", vbYesNo, "NORRATIA")
            If strError = vbYes Then
                ZusaetzeLoeschen(strText20)
                Exit Sub
            Else
                txtZusDef20.Text = strText20
            End If
        End If
    End Sub
    ''' <summary>
    ''' Deletes a definition by name within gFirma in two steps, each on its own connection. First
    ''' it removes the mAdressenDetail rows that refer to any definition of that name, then the
    ''' definitions themselves. The detail delete must come first, because its subquery finds the
    ''' ids through the mAdressenZusatz rows that the second step removes. A failure in either step
    ''' is shown in a message box, and the second step runs even if the first failed.
    ''' </summary>
    Private Sub ZusaetzeLoeschen(ByVal strText As String)
        Dim strSQL As String

        strSQL = "Delete From mAdressenDetail"
        strSQL = strSQL & " Where mAdressenDetail.AdressenZusatzId In ("
        ' Matches on Bezeichnung within gFirma. Every definition with this name loses its address
        ' values here, matching the definitions removed by the second delete below.
        strSQL = strSQL & " Select AdressenZusatzId From mAdressenZusatz where Bezeichnung = @Bezeichnung and FirmaId = " & gFirma & ")"

        ' Nothing is deleted unless myDatabase is MSSQL.
        If myDatabase = "MSSQL" Then
            Dim cmd As New SqlCommand
            Dim local As New SqlConnection
            Dim da As New SqlDataAdapter

            local.ConnectionString = myConnectionString
            local.Open()
            Try
                cmd.Connection = local
                cmd.CommandText = strSQL
                ' The name is bound as a parameter, and AddWithValue takes its type from the .NET
                ' string.
                cmd.Parameters.AddWithValue("@Bezeichnung", strText)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
            End Try
            local.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If

        ' Removes every mAdressenZusatz row of gFirma with exactly this name.
        strSQL = "Delete From mAdressenZusatz where Bezeichnung = @Bezeichnung and FirmaId = " & gFirma

        ' A fresh command starts with an empty Parameters collection, so @Bezeichnung can be added
        ' again without a duplicate name.
        If myDatabase = "MSSQL" Then
            Dim cmd2 As New SqlCommand
            Dim local2 As New SqlConnection
            Dim da2 As New SqlDataAdapter

            local2.ConnectionString = myConnectionString
            local2.Open()
            Try
                cmd2.Connection = local2
                cmd2.CommandText = strSQL
                cmd2.Parameters.AddWithValue("@Bezeichnung", strText)
                cmd2.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
            End Try
            local2.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub
    ''' <summary>
    ''' One handler serves all twenty boxes: each TextChanged, whether typed or set by code, goes
    ''' through SeiteGeaendert, where bolChange filters it.
    ''' </summary>
    Private Sub on_change(sender As Object, e As EventArgs) Handles txtZusDef1.TextChanged, txtZusDef2.TextChanged, txtZusDef3.TextChanged, txtZusDef4.TextChanged, txtZusDef5.TextChanged, txtZusDef6.TextChanged, txtZusDef7.TextChanged, txtZusDef8.TextChanged, txtZusDef9.TextChanged, txtZusDef10.TextChanged, txtZusDef11.TextChanged, txtZusDef12.TextChanged, txtZusDef13.TextChanged, txtZusDef14.TextChanged, txtZusDef15.TextChanged, txtZusDef16.TextChanged, txtZusDef17.TextChanged, txtZusDef18.TextChanged, txtZusDef19.TextChanged, txtZusDef20.TextChanged
        SeiteGeaendert()
    End Sub
End Class
