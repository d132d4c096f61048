' Saves the pending-item record being edited on the form to the mPendenzenListe table and moves
' the form between browsing and editing. DatenSpeichern first runs DatenUeberpruefung. Depending
' on strMode, it then either updates the row identified by intPendenzenListeId or inserts a new
' one, over a SqlConnection opened from myConnectionString. Seite1Geaendert and Seite2Geaendert
' set strMode to "Neu" or "Edit" on the first change while bolChange is True. DatenAnzeigeLoeschen
' turns bolChange off while it empties the controls, so the clearing does not itself start an
' edit. After a successful update the form is cleared, the Sperren routine of the selected tab
' page runs and strMode returns to empty, which lets the next change start a new edit cycle.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports GemBox.Document
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml

Partial Public Class frmRapportePendenzenListe
    Inherits System.Windows.Forms.Form

#Region "Data Hanling"
    ''' <summary>
    ''' Returns False on a failed check, a deleted row, a database error or a myDatabase other than
    ''' "MSSQL". When strMode is neither "Edit" with a positive id nor "Neu", neither branch runs,
    ''' nothing is written and the result stays True.
    ''' </summary>
    Public Function DatenSpeichern() As Boolean
        Dim strSQL As String
        Dim intPendenzArtenId As Integer
        Dim intUserId As Integer
        Dim intProjekteId As Integer
        Dim DatenOK As Boolean
        Dim DatenGespeichert As Boolean
        Dim strLetztesUpdate As String
        Dim intVerantwortlicherId As Integer
        Dim intAbteilungId As Integer

        DatenGespeichert = True
        ' DateTime.Now is held as a string, and the same value feeds UpdatedDate and, on insert,
        ' DatumNeu. A new row therefore gets identical creation and update stamps.
        strLetztesUpdate = System.DateTime.Now

        ' DatenUeberpruefung shows its own message and moves focus to the field concerned, so a
        ' False result here only needs to skip the save.
        DatenOK = DatenUeberpruefung()
        If DatenOK = True Then
            Cursor.Current = Cursors.AppStarting
            '20.12.2011
            intPendenzArtenId = PendenzArtenIdLesen(cmbArt.Text.Trim) '20.12.2011
            ' The ids are read from the trimmed display texts before any connection opens, and the
            ' update and the insert use them unchanged. For the responsible person and the
            ' department, an id of 0 or less is treated further down as "not chosen".
            intUserId = MitarbeiterIdLesen(cmbSachbearbeiter.Text.Trim) '20.12.2011

            intProjekteId = ProjekteIdLesen(cmbProjekteCode.Text.Trim) '11.01.2013
            intVerantwortlicherId = MitarbeiterIdLesen(cmbVerantwortlicher.Text.Trim) '20.12.2011
            intAbteilungId = AbteilungIdLesen(cmbAbteilung.Text.Trim) '20.12.2011

            ' "Edit" needs a positive intPendenzenListeId. An "Edit" with id 0 fails this test and
            ' also the "Neu" test below.
            If strMode = "Edit" And intPendenzenListeId > 0 Then
                ' Überprüfen , ob Satz nicht durch Replication gelöscht wurde
                strSQL = "SELECT PendenzenListeId from mPendenzenListe where PendenzenListeId = " & intPendenzenListeId
                If myDatabase = "MSSQL" Then
                    Dim mConnection1 As SqlConnection = New SqlConnection
                    Dim sqlCommand2 As SqlCommand = New SqlCommand
                    Dim sqlCommand3 = New SqlCommand
                    mConnection1.ConnectionString = myConnectionString
                    mConnection1.Open()

                    sqlCommand3.Connection = mConnection1
                    sqlCommand3.CommandText = strSQL
                    Dim objVorhanden As Object
                    Try
                        ' ExecuteScalar returns the id when the row exists and Nothing when no row
                        ' matches. On a database exception the command and connection are released
                        ' and the exception is rethrown, so the caller gets the exception rather
                        ' than a False result.
                        objVorhanden = sqlCommand3.ExecuteScalar
                    Catch
                        sqlCommand3.Dispose()
                        mConnection1.Close()
                        mConnection1.Dispose()
                        Throw
                    End Try
                    ' This is a late-bound comparison in which Nothing counts as 0. A missing row
                    ' gives 0 > 0 = False and takes the Else branch. An existing id is always
                    ' positive here, because of the intPendenzenListeId > 0 guard, so it passes.
                    If objVorhanden > 0 Then

                    Else
                        Me.Refresh()
                        MsgBox("Pendenz wurde gelöscht!", MsgBoxStyle.Exclamation, "SIEMI")

                        sqlCommand3.Dispose()
                        mConnection1.Close()
                        DatenGespeichert = False
                        ' On this path strMode is not reset, so the form stays in edit mode and
                        ' keeps the values that were entered.
                        DatenSpeichern = False
                        Exit Function
                    End If

                    sqlCommand3.Dispose()
                    ' The id is appended as a literal, and every other value binds through the
                    ' parameters added in the Try block. A new column therefore needs both a SET
                    ' entry here and a matching Parameters.Add below.
                    strSQL = "UPDATE mPendenzenListe Set PendenzArtenId = @PendenzArtenId,"
                    strSQL = strSQL & " MitarbeiterId = @MitarbeiterId, "
                    strSQL = strSQL & " ProjekteId = @ProjekteId, "
                    strSQL = strSQL & " Prioritaet = @Prioritaet, "
                    strSQL = strSQL & " Bemerkung = @Bemerkung, "
                    strSQL = strSQL & " Kommentar = @Kommentar, "
                    strSQL = strSQL & " Jahr = @Jahr, "
                    strSQL = strSQL & " ProzentErledigt = @ProzentErledigt, "
                    strSQL = strSQL & " FallNr = @FallNr, "
                    strSQL = strSQL & " VerantwortlicherId = @VerantwortlicherId, "
                    strSQL = strSQL & " AbteilungId = @AbteilungId, "
                    strSQL = strSQL & " DatumEingang = @DatumEingang, "
                    strSQL = strSQL & " DatumErfassung = @DatumErfassung, "
                    strSQL = strSQL & " DatumFrist = @DatumFrist, "
                    strSQL = strSQL & " DatumErledigt = @DatumErledigt, "
                    strSQL = strSQL & " Monat1 = @Monat1, "
                    strSQL = strSQL & " Monat2 = @Monat2, "
                    strSQL = strSQL & " AnzeigeTageVorher = @AnzeigeTageVorher, "
                    strSQL = strSQL & " WiederholungAnzMte = @WiederholungAnzMte, "
                    strSQL = strSQL & " AusblendenNachTage = @AusblendenNachTage, "
                    strSQL = strSQL & " gelesen = @gelesen, "
                    strSQL = strSQL & " FristIntern = @FristIntern, "
                    strSQL = strSQL & " Dauer = @Dauer, "
                    strSQL = strSQL & " UpdatedBy = @UpdatedBy, "
                    strSQL = strSQL & " UpdatedDate = @UpdatedDate, "
                    strSQL = strSQL & " Status = @Status "
                    strSQL = strSQL & " Where PendenzenListeId= " & intPendenzenListeId
                    Try
                        sqlCommand2.Connection = mConnection1
                        sqlCommand2.CommandText = strSQL
                        sqlCommand2.Parameters.Add("@PendenzArtenId", SqlDbType.Int, 0, "PendenzArtenId").Value = intPendenzArtenId
                        sqlCommand2.Parameters.Add("@MitarbeiterId", SqlDbType.Int, 0, "MitarbeiterId").Value = intUserId
                        sqlCommand2.Parameters.Add("@ProjekteId", SqlDbType.Int, 0, "ProjekteId").Value = intProjekteId
                        ' The declared sizes of 3, 3000 and 10 characters limit how much text each
                        ' VarChar parameter sends. Prioritaet is sent untrimmed.
                        sqlCommand2.Parameters.Add("@Prioritaet", SqlDbType.VarChar, 3, "Prioritaet").Value = cmbPrioritaet.Text
                        sqlCommand2.Parameters.Add("@Bemerkung", SqlDbType.VarChar, 3000, "Bemerkung").Value = txtBemerkungen.Text.Trim
                        sqlCommand2.Parameters.Add("@Kommentar", SqlDbType.VarChar, 3000, "Kommentar").Value = txtKommentar.Text.Trim
                        sqlCommand2.Parameters.Add("@Jahr", SqlDbType.Int, 0, "Jahr").Value = uneJahr.Value
                        sqlCommand2.Parameters.Add("@ProzentErledigt", SqlDbType.Int, 0, "ProzentErledigt").Value = uneProzentErledigt.Value
                        sqlCommand2.Parameters.Add("@FallNr", SqlDbType.Int, 0, "FallNr").Value = uneFallNr.Value
                        ' An id of 0 or less means nothing was selected and is written as DBNull.
                        ' This clears a responsible person or department that was stored before.
                        If intVerantwortlicherId > 0 Then
                            sqlCommand2.Parameters.Add("@VerantwortlicherId", SqlDbType.Int, 0, "VerantwortlicherId").Value = intVerantwortlicherId
                        Else
                            sqlCommand2.Parameters.Add("@VerantwortlicherId", SqlDbType.Int, 0, "VerantwortlicherId").Value = DBNull.Value
                        End If
                        If intAbteilungId > 0 Then
                            sqlCommand2.Parameters.Add("@AbteilungId", SqlDbType.Int, 0, "AbteilungId").Value = intAbteilungId
                        Else
                            sqlCommand2.Parameters.Add("@AbteilungId", SqlDbType.Int, 0, "AbteilungId").Value = DBNull.Value
                        End If
                        ' A picker whose Value is Nothing, as DatenAnzeigeLoeschen leaves it,
                        ' writes NULL. Otherwise the date's string form is assigned to the
                        ' DateTime parameter.
                        If dtpDatEingang.Value <> Nothing Then
                            sqlCommand2.Parameters.Add("@DatumEingang", SqlDbType.DateTime, 0, "DatumEingang").Value = CStr(dtpDatEingang.Value)
                        Else
                            sqlCommand2.Parameters.Add("@DatumEingang", SqlDbType.DateTime, 0, "DatumEingang").Value = DBNull.Value
                        End If
                        If dtpDatErfasst.Value <> Nothing Then
                            sqlCommand2.Parameters.Add("@DatumErfassung", SqlDbType.DateTime, 0, "DatumErfassung").Value = CStr(dtpDatErfasst.Value)
                        Else
                            sqlCommand2.Parameters.Add("@DatumErfassung", SqlDbType.DateTime, 0, "DatumErfassung").Value = DBNull.Value
                        End If
                        If dtpDatFrist.Value <> Nothing Then
                            sqlCommand2.Parameters.Add("@DatumFrist", SqlDbType.DateTime, 0, "DatumFrist").Value = CStr(dtpDatFrist.Value)
                        Else
                            sqlCommand2.Parameters.Add("@DatumFrist", SqlDbType.DateTime, 0, "DatumFrist").Value = DBNull.Value
                        End If
                        If dtpDatErledigt.Value <> Nothing Then
                            sqlCommand2.Parameters.Add("@DatumErledigt", SqlDbType.DateTime, 0, "DatumErledigt").Value = CStr(dtpDatErledigt.Value)
                        Else
                            sqlCommand2.Parameters.Add("@DatumErledigt", SqlDbType.DateTime, 0, "DatumErledigt").Value = DBNull.Value
                        End If
                        sqlCommand2.Parameters.Add("@Monat1", SqlDbType.VarChar, 10, "Monat1").Value = cmbErfasstBis.Text.Trim
                        sqlCommand2.Parameters.Add("@Monat2", SqlDbType.VarChar, 10, "Monat2").Value = cmbEingangBis.Text.Trim
                        sqlCommand2.Parameters.Add("@AnzeigeTageVorher", SqlDbType.Int, 0, "AnzeigeTageVorher").Value = uneAnzeigeTageVorher.Value
                        sqlCommand2.Parameters.Add("@WiederholungAnzMte", SqlDbType.Int, 0, "WiederholungAnzMte").Value = uneWiederholung.Value
                        sqlCommand2.Parameters.Add("@AusblendenNachTage", SqlDbType.Int, 0, "AusblendenNachTage").Value = uneAusbAnzTage.Value
                        ' The checkbox state is stored as a bit.
                        sqlCommand2.Parameters.Add("@gelesen", SqlDbType.Bit, 1, "gelesen").Value = cbgelesen.Checked
                        If dtpDatFristIntern.Value <> Nothing Then
                            sqlCommand2.Parameters.Add("@FristIntern", SqlDbType.DateTime, 0, "FristIntern").Value = CStr(dtpDatFristIntern.Value)
                        Else
                            sqlCommand2.Parameters.Add("@FristIntern", SqlDbType.DateTime, 0, "FristIntern").Value = DBNull.Value
                        End If
                        sqlCommand2.Parameters.Add("@Dauer", SqlDbType.Float, 0, "Dauer").Value = uneDauer.Value
                        sqlCommand2.Parameters.Add("@DatumNeu", SqlDbType.DateTime, 0, "DatumNeu").Value = strLetztesUpdate
                        ' gUserId is recorded as the editor, and Status is set back to 0 on every
                        ' update.
                        sqlCommand2.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                        sqlCommand2.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strLetztesUpdate
                        sqlCommand2.Parameters.Add("@Status", SqlDbType.Int, 8, "Status").Value = "0"
                        sqlCommand2.ExecuteNonQuery()
                        sqlCommand2.Dispose()
                    Catch ex As Exception
                        ' The error is shown to the user, and strMode stays "Edit" with the
                        ' entered values kept, so the save can be tried again.
                        MsgBox("Fehler beim Speichern der Pendenzenliste: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                        DatenGespeichert = False
                        sqlCommand2.Dispose()
                        mConnection1.Close()
                        mConnection1.Dispose()
                        Cursor.Current = Cursors.Default
                        ' Exit Function without assigning DatenSpeichern returns the Boolean
                        ' default, False.
                        Exit Function
                    End Try
                    mConnection1.Close()
                    mConnection1.Dispose()
                    ' This is reached only after a successful update. The controls are emptied and
                    ' the Sperren routine for the selected page runs: index 0 goes to page 1,
                    ' index 1 to page 2 and any other index to page 3. Clearing strMode lets
                    ' Seite1Geaendert or Seite2Geaendert start the next edit.
                    Call DatenAnzeigeLoeschen()
                    If TabControl1.SelectedIndex = 0 Then
                        Call Seite1Sperren()
                    ElseIf TabControl1.SelectedIndex = 1 Then
                        Call Seite2Sperren()
                    Else
                        Call Seite3Sperren()
                    End If
                    strMode = ""
                Else
                    ' This runs for "Edit" when myDatabase is not "MSSQL", and the message shows
                    ' the mode string.
                    DatenGespeichert = False
                    MsgBox("Fehler beim Speichern in mPendenzenListe: " & strMode, MsgBoxStyle.Critical, "SIEMI")
                End If
            ElseIf strMode = "Neu" Then
                If myDatabase = "MSSQL" Then
                    Dim mConnection1 As SqlConnection = New SqlConnection
                    Dim sqlCommand2 As SqlCommand = New SqlCommand
                    Dim sqlCommand3 = New SqlCommand
                    mConnection1.ConnectionString = myConnectionString
                    mConnection1.Open()


                    ' The column list and the VALUES list are built under the same conditions and
                    ' in the same order, so each optional column pairs with its placeholder. An
                    ' omitted column gets whatever default the table defines. Example: with a
                    ' responsible-person id of 0, a department id of 4 and only the deadline set,
                    ' the lists read "...FallNr, AbteilungId, DatumFrist, Monat1..." and
                    ' "...@FallNr, @AbteilungId, @DatumFrist, @Monat1...".
                    strSQL = "Insert Into mPendenzenListe (PendenzArtenId, MitarbeiterId, ProjekteId, Prioritaet, Bemerkung, Kommentar, Jahr, ProzentErledigt, FallNr, "
                    If intVerantwortlicherId > 0 Then
                        strSQL = strSQL & "VerantwortlicherId, "
                    End If
                    If intAbteilungId > 0 Then
                        strSQL = strSQL & "AbteilungId, "
                    End If
                    If dtpDatEingang.Value <> Nothing Then
                        strSQL = strSQL & "DatumEingang, "
                    End If
                    If dtpDatErfasst.Value <> Nothing Then
                        strSQL = strSQL & "DatumErfassung, "
                    End If
                    If dtpDatFrist.Value <> Nothing Then
                        strSQL = strSQL & "DatumFrist, "
                    End If
                    If dtpDatErledigt.Value <> Nothing Then
                        strSQL = strSQL & "DatumErledigt, "
                    End If
                    If dtpDatFristIntern.Value <> Nothing Then
                        strSQL = strSQL & "FristIntern, "
                    End If
                    ' DatumNeu and Neu appear only in the insert, so they are set when the row is
                    ' created and the update never changes them.
                    strSQL = strSQL & "Monat1, Monat2, AnzeigeTageVorher, WiederholungAnzMte, AusblendenNachTage, DatumNeu, Neu, gelesen, Dauer, UpdatedBy, UpdatedDate, Status)"
                    strSQL = strSQL & " Values (@PendenzArtenId, @MitarbeiterId, @ProjekteId, @Prioritaet, @Bemerkung, @Kommentar, @Jahr, @ProzentErledigt, @FallNr,  "
                    If intVerantwortlicherId > 0 Then
                        strSQL = strSQL & "@VerantwortlicherId, "
                    End If
                    If intAbteilungId > 0 Then
                        strSQL = strSQL & "@AbteilungId, "
                    End If
                    If dtpDatEingang.Value <> Nothing Then
                        strSQL = strSQL & "@DatumEingang, "
                    End If
                    If dtpDatErfasst.Value <> Nothing Then
                        strSQL = strSQL & "@DatumErfassung, "
                    End If
                    If dtpDatFrist.Value <> Nothing Then
                        strSQL = strSQL & "@DatumFrist, "
                    End If
                    If dtpDatErledigt.Value <> Nothing Then
                        strSQL = strSQL & "@DatumErledigt, "
                    End If
                    If dtpDatFristIntern.Value <> Nothing Then
                        strSQL = strSQL & "@FristIntern, "
                    End If
                    strSQL = strSQL & "@Monat1, @Monat2, @AnzeigeTageVorher, @WiederholungAnzMte, @AusblendenNachTage, @DatumNeu, @Neu, @gelesen, @Dauer, @UpdatedBy, @UpdatedDate, @Status) "
                    Try
                        sqlCommand2.Connection = mConnection1
                        sqlCommand2.CommandText = strSQL
                        sqlCommand2.Parameters.Add("@PendenzArtenId", SqlDbType.Int, 0, "PendenzArtenId").Value = intPendenzArtenId
                        sqlCommand2.Parameters.Add("@MitarbeiterId", SqlDbType.Int, 0, "MitarbeiterId").Value = intUserId
                        sqlCommand2.Parameters.Add("@ProjekteId", SqlDbType.Int, 0, "ProjekteId").Value = intProjekteId
                        sqlCommand2.Parameters.Add("@Prioritaet", SqlDbType.VarChar, 3, "Prioritaet").Value = cmbPrioritaet.Text
                        sqlCommand2.Parameters.Add("@Bemerkung", SqlDbType.VarChar, 3000, "Bemerkung").Value = txtBemerkungen.Text.Trim
                        sqlCommand2.Parameters.Add("@Kommentar", SqlDbType.VarChar, 3000, "Kommentar").Value = txtKommentar.Text.Trim
                        sqlCommand2.Parameters.Add("@Jahr", SqlDbType.Int, 0, "Jahr").Value = uneJahr.Value
                        sqlCommand2.Parameters.Add("@ProzentErledigt", SqlDbType.Int, 0, "ProzentErledigt").Value = uneProzentErledigt.Value
                        sqlCommand2.Parameters.Add("@FallNr", SqlDbType.Int, 0, "FallNr").Value = uneFallNr.Value
                        ' Unlike the update, which sends DBNull, the insert adds no parameter for
                        ' an omitted column. These guards must stay identical to the ones used
                        ' when building strSQL, or the statement refers to a variable that was
                        ' never declared.
                        If intVerantwortlicherId > 0 Then
                            sqlCommand2.Parameters.Add("@VerantwortlicherId", SqlDbType.Int, 0, "VerantwortlicherId").Value = intVerantwortlicherId
                        End If
                        If intAbteilungId > 0 Then
                            sqlCommand2.Parameters.Add("@AbteilungId", SqlDbType.Int, 0, "AbteilungId").Value = intAbteilungId
                        End If
                        If dtpDatEingang.Value <> Nothing Then
                            sqlCommand2.Parameters.Add("@DatumEingang", SqlDbType.DateTime, 0, "DatumEingang").Value = CStr(dtpDatEingang.Value)
                        End If
                        If dtpDatErfasst.Value <> Nothing Then
                            sqlCommand2.Parameters.Add("@DatumErfassung", SqlDbType.DateTime, 0, "DatumErfassung").Value = CStr(dtpDatErfasst.Value)
                        End If
                        If dtpDatFrist.Value <> Nothing Then
                            sqlCommand2.Parameters.Add("@DatumFrist", SqlDbType.DateTime, 0, "DatumFrist").Value = CStr(dtpDatFrist.Value)
                        End If
                        If dtpDatErledigt.Value <> Nothing Then
                            sqlCommand2.Parameters.Add("@DatumErledigt", SqlDbType.DateTime, 0, "DatumErledigt").Value = CStr(dtpDatErledigt.Value)
                        End If
                        If dtpDatFristIntern.Value <> Nothing Then
                            sqlCommand2.Parameters.Add("@FristIntern", SqlDbType.DateTime, 0, "FristIntern").Value = CStr(dtpDatFristIntern.Value)
                        End If
                        sqlCommand2.Parameters.Add("@Monat1", SqlDbType.VarChar, 10, "Monat1").Value = cmbErfasstBis.Text.Trim
                        sqlCommand2.Parameters.Add("@Monat2", SqlDbType.VarChar, 10, "Monat2").Value = cmbEingangBis.Text.Trim
                        sqlCommand2.Parameters.Add("@AnzeigeTageVorher", SqlDbType.Int, 0, "AnzeigeTageVorher").Value = uneAnzeigeTageVorher.Value
                        sqlCommand2.Parameters.Add("@WiederholungAnzMte", SqlDbType.Int, 0, "WiederholungAnzMte").Value = uneWiederholung.Value
                        sqlCommand2.Parameters.Add("@AusblendenNachTage", SqlDbType.Int, 0, "AusblendenNachTage").Value = uneAusbAnzTage.Value
                        ' Neu is fixed to "n" for each inserted row.
                        sqlCommand2.Parameters.Add("@Neu", SqlDbType.VarChar, 1, "Neu").Value = "n"
                        sqlCommand2.Parameters.Add("@gelesen", SqlDbType.Bit, 1, "gelesen").Value = cbgelesen.Checked
                        sqlCommand2.Parameters.Add("@Dauer", SqlDbType.Float, 0, "Dauer").Value = uneDauer.Value
                        sqlCommand2.Parameters.Add("@DatumNeu", SqlDbType.DateTime, 0, "DatumNeu").Value = strLetztesUpdate
                        sqlCommand2.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                        sqlCommand2.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strLetztesUpdate
                        sqlCommand2.Parameters.Add("@Status", SqlDbType.Int, 8, "Status").Value = "0"
                        sqlCommand2.ExecuteNonQuery()
                        ' DialogResult is set to OK only when the insert succeeded. If the form
                        ' was opened with ShowDialog, setting it closes the dialog once the
                        ' calling handler returns.
                        DialogResult = Windows.Forms.DialogResult.OK
                    Catch ex As Exception
                        MsgBox("Fehler beim Speichern in mPendenzenListe: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                        ' After the error message, the cleanup and the id lookup below still run.
                        DatenGespeichert = False
                    End Try
                    sqlCommand2.Dispose()
                    mConnection1.Close()
                    mConnection1.Dispose()
                    ' The insert does not return the new key, so the id is looked up afterwards
                    ' from the same user and project ids that were written.
                    intPendenzenListeId = PendenzenListeLetzteNr(intUserId, intProjekteId)
                Else
                    DatenGespeichert = False
                    MsgBox("Fehler beim Speichern in mPendenzenListe: " & strMode, MsgBoxStyle.Critical, "SIEMI")
                End If
            End If
            ' This runs after both branches and replaces the title that DatenAnzeigeLoeschen set
            ' after an update.
            Text = "Pendenzenliste bearbeiten"
        Else
            DatenGespeichert = False
        End If
        Cursor.Current = Cursors.Default
        DatenSpeichern = DatenGespeichert
    End Function
    ''' <summary>
    ''' The fields are checked in a fixed order, and checking stops at the first failure with a
    ''' single message and focus moved to that control. True means every check passed.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim DatenOK As Boolean

        DatenOK = True
        If cmbArt.Text.Trim.Length = 0 Then
            MsgBox("Bitte Pendenzart erfassen!", vbExclamation, "SIEMI")
            DatenOK = False
            cmbArt.Focus()
        ElseIf cmbKurzzeichen.Text.Trim.Length = 0 Then
            MsgBox("Bitte Mitarbeiter erfassen!", vbExclamation, "SIEMI")
            DatenOK = False
            cmbKurzzeichen.Focus()
        ElseIf cmbProjekteCode.SelectedIndex < 0 Then
            MsgBox(gProjektBezeichnungEZ & " nicht zugelassen!", vbExclamation, "SIEMI")
            DatenOK = False
            cmbProjekteCode.Focus()
        ElseIf IsDate(dtpDatFrist.Value) = False Then
            MsgBox("Bitte Frist erfassen!", vbExclamation, "SIEMI")
            DatenOK = False
            dtpDatFrist.Focus()

        ElseIf (uneJahr.Value < 2000 Or uneJahr.Value > 2050) AndAlso uneJahr.Visible = True Then
            ' The year is checked only while uneJahr is visible, so with it hidden the 0 left by
            ' DatenAnzeigeLoeschen passes. Example: 1999 or 2051 fails when the field is visible,
            ' while 2000 and 2050 pass because both bounds are inclusive.
            MsgBox("Bitte eine gültige Jahreszahl erfassen (2000-2050)!", vbExclamation, "SIEMI")
            DatenOK = False
            uneJahr.Focus()

        End If

        DatenUeberpruefung = DatenOK
    End Function


    ''' <summary>
    ''' Resets every input to empty, zero or no selection so the form can take another record.
    ''' DatenSpeichern calls it after an update.
    ''' </summary>
    Public Sub DatenAnzeigeLoeschen()
        Dim bolChangeStatus As Boolean

        ' bolChange is saved and set to False so that handlers testing it, such as Seite1Geaendert
        ' and Seite2Geaendert, ignore the changes made while clearing. The saved value is restored
        ' at the end.
        bolChangeStatus = bolChange
        bolChange = False
        ' Both the typed text and the selection are cleared on the two project boxes, so no text
        ' is left behind without a selected item.
        cmbProjekteCode.Text = "" '09.07.2013
        cmbProjekteCode.SelectedIndex = -1
        cmbProjekteNummer.Text = "" '09.07.2013
        cmbProjekteNummer.SelectedIndex = -1
        cmbArt.SelectedIndex = -1
        cmbPrioritaet.SelectedIndex = -1
        cmbVerantwortlicher.SelectedIndex = -1
        cmbVerantwortlicher.Text = ""
        cmbAbteilung.SelectedIndex = -1
        txtBemerkungen.Text = ""
        txtKommentar.Text = ""
        ' Nothing marks an empty date. DatenSpeichern tests for exactly this to write NULL or
        ' leave the column out, and DatenUeberpruefung rejects it for the deadline.
        dtpDatEingang.Value = Nothing
        dtpDatErfasst.Value = Nothing
        dtpDatFrist.Value = Nothing
        dtpDatErledigt.Value = Nothing
        ' The creation date is set to today instead of being cleared.
        dtpDatNeu.Value = Date.Today
        dtpDatMut.Value = Nothing
        dtpDatFristIntern.Value = Nothing
        ' A year of 0 passes validation only while uneJahr is hidden.
        uneJahr.Value = 0
        uneProzentErledigt.Value = 0
        uneFallNr.Value = 0
        uneWiederholung.Value = 0
        uneAusbAnzTage.Value = 0
        uneAnzeigeTageVorher.Value = 0
        uneDauer.Value = 0
        cmbErfasstBis.SelectedIndex = -1
        cmbEingangBis.SelectedIndex = -1
        cbgelesen.Checked = False
        Me.Text = "Pendenz bearbeiten"
        ' The project info list is emptied as well, so nothing from the previous record stays
        ' visible.
        lblProInfo.Items.Clear()
        bolChange = bolChangeStatus


    End Sub
#End Region
#Region "Tabcontrol"

    ''' <summary>
    ''' Enters edit mode on the first change, but only while strMode is empty and bolChange is True.
    ''' Later changes in the same cycle do nothing until strMode is cleared again.
    ''' </summary>
    Private Sub Seite1Geaendert()

        If strMode = "" And bolChange = True Then
            ' A disabled btnNeuSave is taken to mean no record is loaded, so the change becomes an
            ' insert. Otherwise the record shown is updated.
            If btnNeuSave.Enabled = False Then
                strMode = "Neu"
            Else
                strMode = "Edit"
            End If
            ' The button becomes the save button, and AcceptButton and CancelButton map Enter to
            ' save and Escape to quit.
            btnNeuSave.Text = "&Speichern"
            btnNeuSave.Enabled = True
            btnQuit.Enabled = True
            Me.CancelButton = btnQuit
            Me.AcceptButton = btnNeuSave
            ' Page 1's grid, filters and record actions are disabled, so no other record can be
            ' picked, deleted, copied or printed while changes are unsaved.
            cmbKurzzeichen.Enabled = False
            btnDelete1.Enabled = False
            btnQuit1.Enabled = False
            btnCopy1.Enabled = False
            btnPrint1.Enabled = False
            cbFensterPendenzenAus.Enabled = False
            DataGridPendenzenMit.Enabled = False
            cmbWelchePendenzen.Enabled = False
            btnErledigt.Enabled = False
            btnErledigtNein.Enabled = False
            ' The attachment buttons stay usable while editing.
            btnAnhang.Enabled = True
            btnAnhangNeu.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Makes the same mode switch as Seite1Geaendert, for the project page. Here the project search
    ''' boxes and the page-2 grid are locked instead of the employee selector and the page-1 grid.
    ''' </summary>
    Private Sub Seite2Geaendert()

        If strMode = "" And bolChange = True Then
            ' As on page 1, a disabled save button turns the change into "Neu", and otherwise it
            ' becomes "Edit".
            If btnNeuSave.Enabled = False Then
                strMode = "Neu"
            Else
                strMode = "Edit"
            End If
            btnNeuSave.Text = "&Speichern"
            btnNeuSave.Enabled = True
            btnQuit.Enabled = True
            Me.CancelButton = btnQuit
            Me.AcceptButton = btnNeuSave
            ' The project search fields are locked so the record list behind the edited record
            ' cannot change during the edit.
            cmbProjektCodeSuche.Enabled = False '18.02.2012
            cmbProjektNummerSuche.Enabled = False '18.02.2012
            btnDelete2.Enabled = False
            btnQuit2.Enabled = False
            btnCopy2.Enabled = False
            btnPrint2.Enabled = False
            cmbWelchePendenzen2.Enabled = False
            DataGridPendenzenPro.Enabled = False
            btnErledigt.Enabled = False
            btnAnhang.Enabled = True
            btnAnhangNeu.Enabled = True

        End If
    End Sub


#End Region
End Class
