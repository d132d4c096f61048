' Validates the range combo boxes on the invoicing form when focus leaves them, fills project and
' number-range fields from search dialogs, and stores named number ranges in mFunktionen. Each
' Leave handler either resets the box text to the selected item's DisplayText or warns and picks a
' fallback item, then records the sender's TabIndex in intLastField. btnSaveFunk_Click writes
' uneFakNrKreisVon and uneFakNrKreisBis as "from-to" text keyed by this form's Name, and
' btnWahl_Click splits such text back into the two fields. The four set...Item helpers keep paired
' combo boxes on the same DataValue.
Imports System.Data.SqlClient

Partial Public Class frmFakturenFakturieren
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' With a selection, the box text is replaced by that item's full DisplayText, so partly typed
    ''' text becomes the complete entry. With typed text but no selection, the user is warned and
    ''' the index is assigned to itself, so the selection stays unchanged.
    ''' </summary>
    Private Sub cmbBisProNr_Leave(sender As Object, e As System.EventArgs) Handles cmbBisProNr.Leave

        If Me.cmbBisProNr.Text.Length > 0 Then

            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                Me.cmbBisProNr.SelectedIndex = Me.cmbBisProNr.SelectedIndex
            Else
                Me.cmbBisProNr.Text = Me.cmbBisProNr.Items(Me.cmbBisProNr.SelectedIndex).DisplayText()
                Me.cmbBisProNr.Refresh()
            End If

        Else
            ' Empty text with no selection falls back to the last item. For example, 12 items give
            ' index 11. If the list is empty, the warning appears and nothing is selected.
            If Me.cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                If cmbBisProNr.Items.Count > 0 Then
                    Me.cmbBisProNr.SelectedIndex = Me.cmbBisProNr.Items.Count - 1
                End If
            Else
                Me.cmbBisProNr.Text = Me.cmbBisProNr.Items(Me.cmbBisProNr.SelectedIndex).DisplayText()
                Me.cmbBisProNr.Refresh()
            End If
        End If

        ' Late-bound read of the sender's TabIndex into the form-level intLastField. Every Leave
        ' handler in this file ends this way.
        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' Empty text selects the first employee after a warning, but only when the list has items.
    ''' Typed text without a matching selection only warns and leaves the text as typed.
    ''' </summary>
    Private Sub cmbVonMit_Leave(sender As Object, e As System.EventArgs) Handles cmbVonMit.Leave

        If cmbVonMit.Text = "" Then
            If Me.cmbVonMit.Items.Count > 0 Then
                MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                Me.cmbVonMit.SelectedIndex = 0
            End If
        Else
            If Me.cmbVonMit.SelectedIndex < 0 Then
                MsgBox("Von Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
            Else
                Me.cmbVonMit.Text = Me.cmbVonMit.Items(Me.cmbVonMit.SelectedIndex).DisplayText()
                Me.cmbVonMit.Refresh()
            End If
        End If

        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' An empty box copies cmbVonMit's SelectedIndex, so the range starts out covering a single
    ''' employee. If cmbVonMit has no selection (-1), this box is left without one too.
    ''' </summary>
    Private Sub cmbBisMit_Leave(sender As Object, e As System.EventArgs) Handles cmbBisMit.Leave

        If cmbBisMit.Text = "" Then
            If Me.cmbBisMit.Items.Count > 0 Then
                MsgBox("Bitte bis Mitarbeiter wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                Me.cmbBisMit.SelectedIndex = Me.cmbVonMit.SelectedIndex
            End If
        Else
            If Me.cmbBisMit.SelectedIndex < 0 Then
                MsgBox("Bis Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
            Else
                Me.cmbBisMit.Text = Me.cmbBisMit.Items(Me.cmbBisMit.SelectedIndex).DisplayText()
                Me.cmbBisMit.Refresh()
            End If
        End If

        intLastField = sender.tabindex

    End Sub


    ''' <summary>
    ''' Same rules as the employee boxes. An empty box falls back to the first entry of the list.
    ''' </summary>
    Private Sub cmbVonLst_Leave(sender As Object, e As System.EventArgs) Handles cmbVonLst.Leave

        If cmbVonLst.Text = "" Then
            If Me.cmbVonLst.Items.Count > 0 Then
                MsgBox("Bitte von Leistungscode wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                Me.cmbVonLst.SelectedIndex = 0
            End If
        Else
            If Me.cmbVonLst.SelectedIndex < 0 Then
                MsgBox("Von Leistungscode nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
            Else
                Me.cmbVonLst.Text = Me.cmbVonLst.Items(Me.cmbVonLst.SelectedIndex).DisplayText()
                Me.cmbVonLst.Refresh()
            End If
        End If

        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' An empty box falls back to the last entry, so together with cmbVonLst an untouched range
    ''' spans the whole list.
    ''' </summary>
    Private Sub cmbBisLst_Leave(sender As Object, e As System.EventArgs) Handles cmbBisLst.Leave

        If cmbBisLst.Text = "" Then
            If Me.cmbBisLst.Items.Count > 0 Then
                MsgBox("Bitte bis Leistungscode wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                Me.cmbBisLst.SelectedIndex = Me.cmbBisLst.Items.Count - 1
            End If
        Else
            If Me.cmbBisLst.SelectedIndex < 0 Then
                MsgBox("Bis Leistungscode nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
            Else
                Me.cmbBisLst.Text = Me.cmbBisLst.Items(Me.cmbBisLst.SelectedIndex).DisplayText()
                Me.cmbBisLst.Refresh()
            End If
        End If

        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' The chosen code is applied only if FindString finds an item in cmbVonPro whose text starts
    ''' with it, case-insensitively. FindString returns -1 when there is none. On a match, both Von
    ''' and Bis get the same code, giving a one-project range. Otherwise the project is reported as
    ''' having nothing open.
    ''' </summary>
    Private Sub btnProSuchen_Click(sender As System.Object, e As System.EventArgs) Handles btnProSuchen.Click

        Dim strProjekteCode As String

        Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        strProjekteCode = ""

        Dim frmProjekteSuchen As New frmProjekteSuchen

        frmProjekteSuchen.txtProjekteCode.Focus()

        If frmProjekteSuchen.ShowDialog(Me) = DialogResult.OK Then
            strProjekteCode = frmProjekteSuchen.strProjekteCode
            If cmbVonPro.FindString(strProjekteCode) >= 0 Then
                cmbVonPro.Text = strProjekteCode
                cmbBisPro.Text = strProjekteCode
                cmbVonPro.Focus()
            Else
                MsgBox(strProjekteCode & " hat keine offenen Leistungen!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "SIEMI")
            End If
        End If

        ' A form shown with ShowDialog is not disposed on close, so it is released here after its
        ' result has been read.
        frmProjekteSuchen.Dispose()

    End Sub


    Private Sub btnSaveFunk_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveFunk.Click

        Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        Dim strSQLSearch As String
        Dim strSQLSave As String
        ' The implicit Date-to-String conversion uses the current culture's format. This text is
        ' later embedded in the UPDATE statements or converted back by the DateTime parameter.
        Dim strCurrentDate As String = DateTime.Now
        Dim intSearchFunktionenId As Integer
        Dim strBezeichnung As String = ""
        Dim strNummer As String

        ' Both bounds must be positive. For example, 1000 and 1999 give strNummer "1000-1999".
        If Me.uneFakNrKreisVon.Value > 0 And Me.uneFakNrKreisBis.Value > 0 Then
            strNummer = CStr(Me.uneFakNrKreisVon.Value) & "-" & CStr(Me.uneFakNrKreisBis.Value)
        Else
            MsgBox("Bitte zuerst einen Bereich definieren.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "SIEMI")
            Exit Sub
        End If

        ' The name already stored for this range and window, if any, becomes the InputBox default,
        ' so re-saving a known range only needs confirming.
        strBezeichnung = FunktionenBezLesen(strNummer, Me.Name)

        strBezeichnung = InputBox("Bitte eine Bezeichnung zum Speichern des Nummernkreises eingeben:", "Bezeichnung", strBezeichnung)

        strBezeichnung = fncText2(strBezeichnung)

        ' InputBox returns an empty string on Cancel, so cancelling or leaving the name blank both
        ' abort here.
        If strBezeichnung = "" Then
            MsgBox("Speichern abgebrochen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
            Exit Sub
        Else
            intSearchFunktionenId = FunktionenIdLesen(strBezeichnung, Me.Name)
        End If

        ' Ids above 99999 skip both saving paths and leave the cursor unchanged.
        If intSearchFunktionenId <= 99999 Then

            intSearchFunktionenId = FunktionenIdLesen(strBezeichnung, Me.Name)
            ' A positive id means a row with this name already exists for this window, so it is
            ' updated. Otherwise a new row is inserted below.
            If intSearchFunktionenId > 0 Then

                If myDatabase = "MSSQL" Then

                    ' Looks for another row of this window with the same name, excluding the row
                    ' being updated. ExecuteScalar returns the first column, FunktionenId, of the
                    ' first match. With no match it returns Nothing, which this late-bound
                    ' comparison treats as 0, so only an existing other row blocks the save.
                    strSQLSearch = "SELECT FunktionenId,Bezeichnung from mFunktionen where Bezeichnung = @Bezeichnung AND"
                    strSQLSearch = strSQLSearch & " Fenster = '" & Me.Name & "' "
                    strSQLSearch = strSQLSearch & " AND FunktionenId <> " & intSearchFunktionenId

                    If myDatabase = "MSSQL" Then

                        Dim cn As New SqlConnection
                        Dim cmd As New SqlCommand
                        Dim cmd2 As New SqlCommand

                        cn.ConnectionString = myConnectionString
                        cn.Open()

                        cmd2.Connection = cn
                        cmd2.CommandText = strSQLSearch
                        cmd2.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 100).Value = strBezeichnung.Trim

                        ' The connection is closed before rethrowing so a failed lookup does not
                        ' leave it open.
                        Try
                            If cmd2.ExecuteScalar > 0 Then
                                Me.Refresh()
                                MsgBox("Bezeichnung für Fenstereinstellungen bereits vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                                cn.Close()
                                Exit Sub
                            End If
                        Catch
                            cn.Close()
                            Throw
                        End Try

                        ' Overwrites name, firm, range text, user and timestamp of the row found
                        ' by its id. Only the name travels as a parameter.
                        strSQLSave = "UPDATE mFunktionen Set Bezeichnung = @Bezeichnung,"
                        strSQLSave = strSQLSave & " FirmaId = " & gFirma & ","
                        strSQLSave = strSQLSave & " Text = '" & strNummer & "',"
                        strSQLSave = strSQLSave & " UpdatedBy = " & gUserId & ","
                        strSQLSave = strSQLSave & " UpdatedDate = '" & strCurrentDate & "'"
                        strSQLSave = strSQLSave & " Where FunktionenId = " & intSearchFunktionenId

                        ' Update errors are shown and not rethrown. The connection is closed
                        ' afterwards in either case.
                        Try
                            cmd.Connection = cn
                            cmd.CommandText = strSQLSave
                            cmd.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 100).Value = strBezeichnung
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try

                        cn.Close()

                    End If

                End If

            Else

                ' The insert path checks for any row of this window with the same name. There is
                ' no id to exclude, so any match stops the insert.
                strSQLSearch = "SELECT FunktionenId,Bezeichnung from mFunktionen where Bezeichnung = @Bezeichnung AND"
                strSQLSearch = strSQLSearch & " Fenster = '" & Me.Name & "' "

                If myDatabase = "MSSQL" Then

                    Dim cn As New SqlConnection
                    Dim cmd As New SqlCommand
                    Dim cmd2 As New SqlCommand

                    cn.ConnectionString = myConnectionString
                    cn.Open()

                    cmd2.Connection = cn
                    cmd2.CommandText = strSQLSearch
                    cmd2.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 100).Value = strBezeichnung.Trim

                    Try
                        If cmd2.ExecuteScalar > 0 Then
                            Me.Refresh()
                            MsgBox("Bezeichnung für Fenstereinstellungen bereits vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                            cn.Close()
                            Exit Sub
                        End If
                    Catch
                        cn.Close()
                        Throw
                    End Try

                    ' All values travel as parameters. The timestamp string is handed to a
                    ' DateTime parameter and converted on execution.
                    strSQLSave = "Insert Into mFunktionen (FirmaId, Bezeichnung, Text, Fenster, UpdatedBy, UpdatedDate)"
                    strSQLSave = strSQLSave & " Values (@FirmaId, @Bezeichnung, @Text, @Fenster, @UpdatedBy, @UpdatedDate) "

                    Try
                        cmd.Connection = cn
                        cmd.CommandText = strSQLSave
                        cmd.Parameters.Add("@FirmaId", SqlDbType.Int, 8, "FirmaId").Value = gFirma
                        cmd.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 100, "Code").Value = strBezeichnung
                        cmd.Parameters.Add("@Text", SqlDbType.VarChar, 3000, "Text").Value = strNummer
                        cmd.Parameters.Add("@Fenster", SqlDbType.VarChar, 50, "Text").Value = Me.Name
                        cmd.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                        cmd.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strCurrentDate
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Fehler beim Speichern der Funktion: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                    End Try

                    cn.Close()

                End If

            End If

            ' The cursor is reset only inside the branch for ids up to 99999.
            Cursor.Current = System.Windows.Forms.Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' Opens the saved-range picker limited to this form's Name. The chosen entry's text is split
    ''' back into the two bound fields.
    ''' </summary>
    Private Sub btnWahl_Click(sender As System.Object, e As System.EventArgs) Handles btnWahl.Click

        Dim strSQLstrAdressenId() As String

        Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        Dim frmAdressenWahlSQLSuchen As New frmAdressenWahlSQLSuchen

        frmAdressenWahlSQLSuchen.Text = "Nummernkreise"
        frmAdressenWahlSQLSuchen.strFenster = Me.Name

        frmAdressenWahlSQLSuchen.txtBezeichnung.Focus()

        frmAdressenWahlSQLSuchen.Refresh()

        Cursor.Current = System.Windows.Forms.Cursors.Default

        If frmAdressenWahlSQLSuchen.ShowDialog(Me) = DialogResult.OK Then

            ' Both bounds are cleared first, so a malformed entry leaves them at 0 rather than
            ' keeping the old range.
            Me.uneFakNrKreisVon.Value = 0
            Me.uneFakNrKreisBis.Value = 0

            ' "1000-1999" splits into "1000" and "1999". Text without exactly one dash keeps both
            ' bounds at 0, and a non-numeric part keeps only that bound at 0.
            strSQLstrAdressenId = Split(frmAdressenWahlSQLSuchen.strSQLText, "-")

            If strSQLstrAdressenId.Length = 2 Then
                If IsNumeric(strSQLstrAdressenId(0)) Then
                    Me.uneFakNrKreisVon.Value = CInt(strSQLstrAdressenId(0))
                End If
                If IsNumeric(strSQLstrAdressenId(1)) Then
                    Me.uneFakNrKreisBis.Value = CInt(strSQLstrAdressenId(1))
                End If
            End If

        End If

        ' Runs whether or not the dialog was confirmed. The next number comes from
        ' LetzteFakturaLesenNeu and is raised to the lower bound: a last number of 950 with a
        ' lower bound of 1000 gives 1000. The result is also kept in intLetzteFakturaNr.
        Me.uneFakNr.Value = LetzteFakturaLesenNeu()
        If Me.uneFakNr.Value < Me.uneFakNrKreisVon.Value Then
            Me.uneFakNr.Value = Me.uneFakNrKreisVon.Value
        End If

        Me.intLetzteFakturaNr = Me.uneFakNr.Value

        frmAdressenWahlSQLSuchen.Dispose()

    End Sub

    ''' <summary>
    ''' Selecting the whole value on Enter lets typing replace it instead of inserting digits. The
    ''' call is late-bound on the sender.
    ''' </summary>
    Private Sub on_enter(sender As Object, e As System.EventArgs) Handles uneFakNrKreisVon.Enter, uneFakNrKreisBis.Enter
        sender.selectall()
    End Sub

    ''' <summary>
    ''' Returns True unless the update throws. When myDatabase is not "MSSQL", nothing is written
    ''' and True is still returned.
    ''' </summary>
    Private Function SchreibenRapportJahrInProjekt(ByVal strJahr As String, ByVal strProjekte As String) As Boolean

        SchreibenRapportJahrInProjekt = True

        Dim strSQL As String
        Dim strCurrentDate As String = DateTime.Now

        Cursor.Current = System.Windows.Forms.Cursors.AppStarting


        If myDatabase = "MSSQL" Then

            Dim cn1 As New SqlConnection
            Dim cmd As New SqlCommand

            cn1.ConnectionString = myConnectionString
            cn1.Open()

            strSQL = "UPDATE mProjekte Set Rapportjahr = @Rapportjahr,"
            strSQL = strSQL & " UpdatedBy = " & gUserId & ","
            strSQL = strSQL & " UpdatedDate = '" & strCurrentDate & "'"
            ' strProjekte is placed verbatim into the IN list, so it must already be a
            ' comma-separated id list such as "12,15,20". Only the year is a parameter, trimmed.
            strSQL = strSQL & " Where ProjekteId in (" & strProjekte & ")"

            Try
                cmd.Connection = cn1
                cmd.CommandText = strSQL
                cmd.Parameters.Add("@Rapportjahr", SqlDbType.VarChar, 50).Value = strJahr.Trim
                cmd.ExecuteNonQuery()
                cmd.Dispose()
            Catch ex As Exception
                MsgBox("Fehler beim Speichern des Rapportjahres: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI Fehlermeldung")
                SchreibenRapportJahrInProjekt = False
            End Try

            cn1.Close()
            cn1.Dispose()

        End If

    End Function

    ''' <summary>
    ''' Reads the DataValue of cmbVonProNr's selection and scans cmbVonPro from index 0 until an
    ''' item has the same value, then selects it. cmbVonProNr must have a selection and cmbVonPro
    ''' must hold that value, as the loop stops only on a match.
    ''' </summary>
    Private Sub setVonProjekteCodeItem()

        Dim myItemCode As Integer = cmbVonProNr.SelectedItem.DataValue
        Dim i As Integer = 0

        Do Until cmbVonPro.Items(i).DataValue = myItemCode
            i = i + 1
        Loop

        cmbVonPro.SelectedItem = cmbVonPro.Items(i)

    End Sub

    ''' <summary>
    ''' Reverse of setVonProjekteCodeItem: cmbVonPro's selected DataValue is located in cmbVonProNr,
    ''' with the same precondition.
    ''' </summary>
    Private Sub setVonProjekteNummerItem()

        Dim myItemNummer As Integer = cmbVonPro.SelectedItem.DataValue
        Dim i As Integer = 0

        Do Until cmbVonProNr.Items(i).DataValue = myItemNummer
            i = i + 1
        Loop

        cmbVonProNr.SelectedItem = cmbVonProNr.Items(i)

    End Sub

    ''' <summary>
    ''' Same scan for the upper bound: cmbBisProNr's selected DataValue is located in cmbBisPro.
    ''' </summary>
    Private Sub setbisProjekteCodeItem()

        Dim myItemCode As Integer = cmbBisProNr.SelectedItem.DataValue
        Dim i As Integer = 0

        Do Until cmbBisPro.Items(i).DataValue = myItemCode
            i = i + 1
        Loop

        cmbBisPro.SelectedItem = cmbBisPro.Items(i)

    End Sub

    ''' <summary>
    ''' Reverse direction for the upper bound: cmbBisPro's selected DataValue is located in
    ''' cmbBisProNr.
    ''' </summary>
    Private Sub setBisProjekteNummerItem()

        Dim myItemNummer As Integer = cmbBisPro.SelectedItem.DataValue
        Dim i As Integer = 0

        Do Until cmbBisProNr.Items(i).DataValue = myItemNummer
            i = i + 1
        Loop

        cmbBisProNr.SelectedItem = cmbBisProNr.Items(i)

    End Sub

End Class
