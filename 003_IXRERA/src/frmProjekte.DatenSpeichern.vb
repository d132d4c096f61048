' Saves the project currently edited on the form to the mProjekte table, either as an UPDATE of an
' existing row or as an INSERT of a new one, depending on the form's mode. Both paths follow the
' same order: clean and validate the input, resolve combo-box texts to ids, build the SQL text and
' its parameters so that they match, run the statement, and then save the dependent service and
' employee data. The edit path can also block or unblock the project's linked address row after
' asking the user. Form-level fields such as strModeP, intProjekteId and the resolved ids are
' shared with the helper methods called here.
Imports System
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinMaskedEdit
Imports GemBox.Document
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmProjekte
    Inherits System.Windows.Forms.Form

#Region "Methoden"

    ''' <summary>
    ''' Returns True when the chosen path finished without a caught SQL error. It returns False when
    ''' validation fails or a statement throws. An Exit Function after a failed duplicate check also
    ''' returns False, because the function's implicit result is never assigned before that point.
    ''' The dependent saves further down do not change this result.
    ''' </summary>
    Public Function DatenSpeichern() As Boolean
        ' The wait cursor is reset at the end of the method and also on the early exits of the
        ' edit path.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        Dim strCommand As String
        Dim strRueckgabeAdrCode As String
        ' The time is taken once, so every row written in this save (project and address) carries
        ' the same UpdatedDate. It is held as a culture-formatted string and converted again when
        ' it is bound to the DateTime parameters.
        Dim strDate As String = Date.Now
        Dim strResult As String
        ' When cleaning changes the code, the text box gets the cleaned value before validation
        ' and before the code is written to the database. The user is told that characters were
        ' removed.
        strResult = fncText2(txtProCode.Text)
        If txtProCode.Text <> strResult Then
            txtProCode.Text = strResult
            MsgBox("Die Sonderzeichen (''/\;:<>*) wurden aus dem " & gProjektBezeichnungEW & "-Code entfernt!", MsgBoxStyle.Information, "NORRATIA")
        End If
        ' Starts as True and is switched to False only by a failed validation or by a caught
        ' exception from one of the SQL statements.
        Dim returnValue As Boolean = True

        ' All saving is gated by this check. When it fails, nothing is written and only
        ' returnValue is set to False at the end.
        If DatenUeberpruefung() Then
            ' The code is captured here, after cleaning, and is later used for the window caption
            ' whether or not the write succeeds.
            strProjekteCode = txtProCode.Text
            Try
                ' An empty masked date shows as ".." (only the separators) or as blank. Both
                ' cases, and any exception while reading Value, map to the dtpLeer marker, which
                ' later decides whether the column is written as NULL.
                If umeDatEroeffnung.Text.Trim = ".." Or umeDatEroeffnung.Text.Trim = "" Then
                    dtpDatumEroeffnung = dtpLeer
                Else
                    dtpDatumEroeffnung = umeDatEroeffnung.Value
                End If
            Catch ex As Exception
                dtpDatumEroeffnung = dtpLeer
            End Try

            ' Same mapping as for the opening date. A cleared or unreadable end date becomes
            ' dtpLeer, so Auftragsende is stored as NULL.
            Try
                If umeDatEnde.Text.Trim = ".." Or umeDatEnde.Text.Trim = "" Then
                    dtpDatumEnde = dtpLeer
                Else
                    dtpDatumEnde = umeDatEnde.Value
                End If
            Catch ex As Exception
                dtpDatumEnde = dtpLeer
            End Try

            'Testen ob es geändert ist

            If strModeP = "Edit" And intProjekteId > 0 Then
                ' The edit path runs only for mode "Edit" with a positive project id. Any other
                ' mode value matches neither branch, skips all writes and still returns True.
                Dim myWriteConnection As New SqlConnection()
                Dim myWriteCommand As New SqlCommand()

                Dim myWriteCommand2 As New SqlCommand()

                myWriteConnection.ConnectionString = myConnectionString
                myWriteConnection.Open()

                ' The current project id is passed so that the check can ignore the row being
                ' edited. A False result aborts the save before any write, with the connection
                ' closed and the cursor reset.
                If TestObProjektVorhanden(txtProCode.Text.ToUpper.Trim, intProjekteId, True) = False Then
                    myWriteConnection.Close()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    Exit Function
                End If

                ' The same early exit applies to the project number, again excluding the current
                ' row by its id.
                If TestObProjektNummerVorhanden(txtProNr.Text.ToUpper.Trim, intProjekteId) = False Then
                    myWriteConnection.Close()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    Exit Function
                End If

                'Abteilung bekommen

                intAbteilungId = AbteilungIdLesen(cmbAbteilung.Text.Trim)

                'Mitarbeiter Id lesen

                intMitarbeiterId = MitarbeiterIdLesen(cmbMitarbeiter.Text.Trim)

                'Währung Id lesen

                intWaehrungId = WaehrungIdLesen(cmbWaehrung.Text.Trim)
                ' Example: an unknown or empty currency text resolves to 0, so the lead currency
                ' from gLeitWaehrung is looked up instead. If that also yields 0, the statement
                ' below writes WaehrungId = NULL and no @WaehrungId parameter is added.
                If intWaehrungId = 0 Then
                    intWaehrungId = WaehrungIdLesen(gLeitWaehrung)
                End If


                ' An empty service-group selection is stored as id 0 rather than NULL, because
                ' @LeistungenGruppenId is always bound.
                If cmbLeistungenGruppen.Text.Trim <> "" Then
                    intLstGruppenId = LstGruppenIdLesen(cmbLeistungenGruppen.Text.Trim)
                Else
                    intLstGruppenId = 0
                End If
                ' The project groups are reduced to one string, which is bound as VarChar(40)
                ' further down.
                strProGru = ProjektGruppenZuString()

                ' Any rate entry that does not convert to a value above zero falls back to rate
                ' number 1. For example, "3" gives 3, while "0" gives 1.
                If fncInteger(cmbAnsatz.Text) > 0 Then
                    intAnsatzNr = fncInteger(cmbAnsatz.Text)
                Else
                    intAnsatzNr = 1
                End If


                ' The SET list is built piece by piece. Each optional column is either bound to a
                ' parameter or written as a literal NULL. The conditions here must stay identical
                ' to the ones that add parameters below, or the statement will reference a
                ' variable that was never declared.
                strCommand = "UPDATE mProjekte Set FirmaId=@FirmaId,"
                strCommand &= " ProjekteCode= @ProjekteCode,"
                strCommand &= " AdressenId=@AdressenId,"
                strCommand &= " ProjekteNummer= @ProjekteNummer,"
                strCommand &= " PersonenKonto =@PersonenKonto,"
                strCommand &= " FibuKonto =@FibuKonto,"
                strCommand &= " Bemerkungen1 = @Bemerkungen1,"
                strCommand &= " Bemerkungen2 = @Bemerkungen2,"
                strCommand &= " Bemerkungen3 = @Bemerkungen3,"
                strCommand &= " Bemerkungen4 = @Bemerkungen4,"
                strCommand &= " Bemerkungen5 = @Bemerkungen5,"
                strCommand &= " Bemerkungen6 = @Bemerkungen6,"

                strCommand &= " RapportJahr = @RapportJahr,"

                strCommand &= " LeistungenGruppenId=@LeistungenGruppenId,"
                strCommand &= " ProjekteGruppen = @ProjekteGruppen,"

                ' Example: with no employee resolved (id 0), the text gets "Zustaendig = NULL,"
                ' and the parameter block skips @Zustaendig. With id 12, both the placeholder and
                ' the parameter are present.
                If intMitarbeiterId > 0 Then
                    strCommand &= " Zustaendig=@Zustaendig,"
                Else
                    strCommand &= " Zustaendig = NULL,"
                End If
                If intAbteilungId > 0 Then
                    strCommand &= " AbteilungId=@AbteilungId,"
                Else
                    strCommand &= " AbteilungId = NULL,"
                End If
                strCommand &= " AnsatzNummer =@AnsatzNummer,"
                strCommand &= " AnsatzBetrag = @AnsatzBetrag,"
                strCommand &= " Budget = @Budget,"
                strCommand &= " BudgetStd = @BudgetStd,"
                strCommand &= " Limite = @Limite,"
                strCommand &= " LimiteStd = @LimiteStd,"
                If intWaehrungId > 0 Then
                    strCommand &= " WaehrungId =@WaehrungId,"
                Else
                    strCommand &= " WaehrungId = NULL,"
                End If
                ' The two flag columns are written as the literal characters '1' or '0' inside the
                ' SQL text, so no parameters exist for them in this UPDATE. The INSERT path binds
                ' them as parameters instead.
                If cbKeineMWST.Checked = True Then
                    strCommand &= " MWSTberechnen = '1',"
                Else
                    strCommand &= " MWSTberechnen = '0',"
                End If
                If cbProjektGesperrt.Checked = True Then
                    strCommand &= " Gesperrt = '1',"
                Else
                    strCommand &= " Gesperrt = '0',"
                End If
                strCommand &= " RabattRechnungen = @RabattRechnungen,"
                strCommand &= " RabattLeistungen = @RabattLeistungen,"
                ' The dtpLeer marker set from the masked date fields decides between a bound date
                ' and a NULL column.
                If dtpDatumEroeffnung <> dtpLeer Then
                    strCommand &= " Auftragseingang = @Auftragseingang,"
                Else
                    strCommand &= " Auftragseingang = NULL,"
                End If
                If dtpDatumEnde <> dtpLeer Then
                    strCommand &= " Auftragsende = @Auftragsende,"
                Else
                    strCommand &= " Auftragsende = NULL,"
                End If
                strCommand &= " UpdatedBy = @UpdatedBy,"
                strCommand &= " UpdatedDate = @UpdatedDate,"

                ' Every update of the project resets Status to '0'. This is the last SET item, so
                ' it carries no trailing comma.
                strCommand &= " Status = '0'"
                strCommand &= " Where ProjekteId = @ProjekteId"

                Try
                    myWriteCommand.Connection = myWriteConnection
                    myWriteCommand.CommandText = strCommand

                    ' Parameter sizes cap the string values (50 for the code, 14 for the number,
                    ' 100 for each remark, 4 for RapportJahr). Text fields are passed through the
                    ' text helper before binding.
                    myWriteCommand.Parameters.Add("@FirmaId", SqlDbType.Int, 0, "FirmaId").Value = gFirma
                    myWriteCommand.Parameters.Add("@ProjekteCode", SqlDbType.VarChar, 50, "ProjekteCode").Value = fncText(txtProCode.Text.ToUpper.Trim)
                    myWriteCommand.Parameters.Add("@AdressenId", SqlDbType.Int, 0, "AdressenId").Value = intAdressenId
                    myWriteCommand.Parameters.Add("@ProjekteNummer", SqlDbType.VarChar, 14, "ProjekteNummer").Value = fncText(txtProNr.Text.Trim)
                    myWriteCommand.Parameters.Add("@PersonenKonto", SqlDbType.Int, 0, "PersonenKonto").Value = fncInteger(txtPersKonto.Text)
                    myWriteCommand.Parameters.Add("@FibuKonto", SqlDbType.Int, 0, "FibuKonto").Value = fncInteger(txtFibu.Text)
                    myWriteCommand.Parameters.Add("@Bemerkungen1", SqlDbType.VarChar, 100, "Bemerkungen1").Value = fncText(txtBemerkung1.Text.Trim)
                    myWriteCommand.Parameters.Add("@Bemerkungen2", SqlDbType.VarChar, 100, "Bemerkungen2").Value = fncText(txtBemerkung2.Text.Trim)
                    myWriteCommand.Parameters.Add("@Bemerkungen3", SqlDbType.VarChar, 100, "Bemerkungen3").Value = fncText(txtBemerkung3.Text.Trim)
                    myWriteCommand.Parameters.Add("@Bemerkungen4", SqlDbType.VarChar, 100, "Bemerkungen4").Value = fncText(txtBemerkung4.Text.Trim)
                    myWriteCommand.Parameters.Add("@Bemerkungen5", SqlDbType.VarChar, 100, "Bemerkungen5").Value = fncText(txtBemerkung5.Text.Trim)
                    myWriteCommand.Parameters.Add("@Bemerkungen6", SqlDbType.VarChar, 100, "Bemerkungen6").Value = fncText(txtBemerkung6.Text.Trim)
                    myWriteCommand.Parameters.Add("@RapportJahr", SqlDbType.VarChar, 4, "RapportJahr").Value = fncText(txtRapZusatz.Text.Trim)
                    myWriteCommand.Parameters.Add("@LeistungenGruppenId", SqlDbType.Int, 0, "LeistungenGruppenId").Value = intLstGruppenId
                    myWriteCommand.Parameters.Add("@ProjekteGruppen", SqlDbType.VarChar, 40, "ProjekteGruppen").Value = fncText(strProGru)
                    ' Added only under the same condition that put @Zustaendig into the SQL text.
                    ' The same holds for the department, currency and date parameters below.
                    If intMitarbeiterId > 0 Then
                        myWriteCommand.Parameters.Add("@Zustaendig", SqlDbType.Int, 0, "Zustaendig").Value = intMitarbeiterId
                    End If
                    If intAbteilungId > 0 Then
                        myWriteCommand.Parameters.Add("@AbteilungId", SqlDbType.Int, 0, "AbteilungId").Value = intAbteilungId
                    End If
                    myWriteCommand.Parameters.Add("@AnsatzNummer", SqlDbType.Int, 0, "AnsatzNummer").Value = intAnsatzNr
                    ' Amounts are stripped of display formatting and then converted with CDbl. A
                    ' value that still fails to convert throws inside this Try, which shows the
                    ' message and sets returnValue to False.
                    myWriteCommand.Parameters.Add("@AnsatzBetrag", SqlDbType.Float, 0, "AnsatzBetrag").Value = CDbl(fncRemoveFormatControl(txtAnsatzBetrag.Text.Trim))
                    myWriteCommand.Parameters.Add("@Budget", SqlDbType.Float, 0, "Budget").Value = CDbl(fncRemoveFormatControl(txtBudget.Text.Trim))
                    myWriteCommand.Parameters.Add("@BudgetStd", SqlDbType.Float, 0, "BudgetStd").Value = CDbl(fncRemoveFormatControl(txtBudgetStd.Text.Trim))
                    myWriteCommand.Parameters.Add("@Limite", SqlDbType.Float, 0, "Limite").Value = CDbl(fncRemoveFormatControl(txtLimite.Text.Trim))
                    myWriteCommand.Parameters.Add("@LimiteStd", SqlDbType.Float, 0, "LimiteStd").Value = CDbl(fncRemoveFormatControl(txtLimiteStd.Text.Trim))
                    If intWaehrungId > 0 Then
                        myWriteCommand.Parameters.Add("@WaehrungId", SqlDbType.Int, 0, "WaehrungId").Value = intWaehrungId
                    End If
                    myWriteCommand.Parameters.Add("@RabattRechnungen", SqlDbType.Float, 0, "RabattRechnungen").Value = CDbl(fncRemoveFormatControl(txtRabattRechnungen.Text.Trim))
                    myWriteCommand.Parameters.Add("@RabattLeistungen", SqlDbType.Float, 0, "RabattLeistungen").Value = CDbl(fncRemoveFormatControl(txtRabattLeistungen.Text.Trim))
                    If dtpDatumEroeffnung <> dtpLeer Then
                        myWriteCommand.Parameters.Add("@Auftragseingang", SqlDbType.Date, 0, "Auftragseingang").Value = dtpDatumEroeffnung
                    End If
                    If dtpDatumEnde <> dtpLeer Then
                        myWriteCommand.Parameters.Add("@Auftragsende", SqlDbType.Date, 0, "Auftragsende").Value = dtpDatumEnde
                    End If
                    myWriteCommand.Parameters.Add("@UpdatedBy", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                    ' This binds the timestamp string captured at the start of the method.
                    myWriteCommand.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strDate
                    myWriteCommand.Parameters.Add("@ProjekteId", SqlDbType.Int, 0, "ProjekteId").Value = intProjekteId
                    ' The UPDATE is matched by ProjekteId only, so at most the edited project row
                    ' changes.
                    myWriteCommand.ExecuteNonQuery()
                Catch ex As Exception
                    ' Errors are shown to the user and reported through the return value. The flow
                    ' continues, so the address prompt and the dependent saves still run.
                    MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
                    returnValue = False
                End Try
                ' The parameters are cleared so that myWriteCommand can be reused for the address
                ' update below. That update adds only its own timestamp parameter.
                myWriteCommand.Parameters.Clear()

                ' The connection is closed between the steps and reopened below. Its connection
                ' string is set again before each reopening.
                myWriteConnection.Close()

                'Projekt gesperrt

                If cbProjektGesperrt.Checked = True Then
                    ' When the project is marked as blocked, the user is offered to block the
                    ' linked address too, but only if that address is currently unblocked
                    ' (gesperrt = '0').
                    myWriteConnection.ConnectionString = myConnectionString
                    myWriteConnection.Open()
                    ' The address id and user id are placed directly into the SQL text. Only the
                    ' timestamp travels as a parameter.
                    strCommand = "SELECT AdressenId from mAdressen where AdressenId  = " & intAdressenId & " and gesperrt = '0'"
                    myWriteCommand2.Connection = myWriteConnection
                    myWriteCommand2.CommandText = strCommand
                    ' The prompt appears only when the query returns a value above zero, meaning a
                    ' matching unblocked address row was found.
                    If myWriteCommand2.ExecuteScalar > 0 Then
                        strRueckgabeAdrCode = AdressenCodeLesen(intAdressenId)
                        ' Answering No leaves the address unchanged. Only Yes runs the UPDATE on
                        ' mAdressen.
                        If MsgBox("Soll die Adresse '" + strRueckgabeAdrCode + "' auch gesperrt werden?", MsgBoxStyle.YesNo, "NORRATIA") = MsgBoxResult.Yes Then
                            strCommand = "UPDATE mAdressen Set Gesperrt = '1',"
                            strCommand &= " UpdatedBy = " & gUserId & ","
                            strCommand &= " UpdatedDate = @UpdatedDate "
                            strCommand &= " Where AdressenId = " & intAdressenId

                            Try
                                ' The first command object is reused here. Its parameters were
                                ' cleared after the project update, so @UpdatedDate is its only
                                ' parameter.
                                myWriteCommand.Connection = myWriteConnection
                                myWriteCommand.CommandText = strCommand
                                ' The same save timestamp as on the project row is used here.
                                myWriteCommand.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strDate
                                myWriteCommand.ExecuteNonQuery()
                            Catch ex As Exception
                                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
                                returnValue = False
                            End Try
                        End If
                    End If
                    myWriteConnection.Close()
                Else

                    'Projekt entsperren, die verantwortliche Adresse

                    strCommand = "SELECT AdressenId from mAdressen where AdressenId  = " & intAdressenId & " and gesperrt = '1'"
                    ' This is the mirror case. When the project is not blocked and its address is
                    ' blocked (gesperrt = '1'), the user is offered to unblock the address.
                    myWriteConnection.ConnectionString = myConnectionString
                    myWriteConnection.Open()
                    myWriteCommand2.Connection = myWriteConnection
                    myWriteCommand2.CommandText = strCommand
                    ' As in the blocking case, the prompt appears only when a matching blocked
                    ' address row is found.
                    If myWriteCommand2.ExecuteScalar > 0 Then
                        strRueckgabeAdrCode = AdressenCodeLesen(intAdressenId)
                        If MsgBox("Soll die Adresse '" + strRueckgabeAdrCode + "' auch entsperrt werden?", MsgBoxStyle.YesNo, "NORRATIA") = MsgBoxResult.Yes Then
                            ' Sets the address back to '0' and records the user and the shared
                            ' timestamp, in the same form as the blocking update.
                            strCommand = "UPDATE mAdressen Set Gesperrt = '0',"
                            strCommand &= " UpdatedBy = " & gUserId & ","
                            strCommand &= " UpdatedDate = @UpdatedDate "
                            strCommand &= " Where AdressenId = " & intAdressenId

                            Try
                                myWriteCommand.Connection = myWriteConnection
                                myWriteCommand.CommandText = strCommand
                                myWriteCommand.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strDate
                                myWriteCommand.ExecuteNonQuery()
                            Catch ex As Exception
                                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
                                returnValue = False
                            End Try
                        End If
                    End If
                    myWriteConnection.Close()
                End If
                ' The service data is saved first and the employee data second. The first page is
                ' locked and the mode cleared only when both return True. These saves run
                ' regardless of the UPDATE's outcome, and their results do not affect returnValue.
                If DatenLeistungenSpeichern() = True Then
                    If DatenMitarbeiterSpeichern() = True Then
                        Seite1Sperren()
                        strModeP = ""
                    End If
                End If
            ElseIf strModeP = "Neu" Then
                ' The new-record path uses the same steps as the edit path. Its early exits after
                ' a failed duplicate check close the connection, return False, and do not reset
                ' the cursor.
                Dim myWriteConnection As New SqlConnection()
                Dim myWriteCommand As New SqlCommand()
                Dim myWriteCommand2 As New SqlCommand()
                Dim strProCode As String

                myWriteConnection.ConnectionString = myConnectionString
                myWriteConnection.Open()

                ' Id 0 is passed because no row exists yet, so the check compares against all
                ' existing projects.
                If TestObProjektVorhanden(txtProCode.Text.ToUpper.Trim, 0, True) = False Then
                    myWriteConnection.Close()
                    Exit Function
                End If
                ' A failed number check stops the insert before anything is written.
                If TestObProjektNummerVorhanden(txtProNr.Text.ToUpper.Trim, 0) = False Then
                    myWriteConnection.Close()
                    Exit Function
                End If

                'Abteilung bekommen

                intAbteilungId = AbteilungIdLesen(cmbAbteilung.Text.Trim)

                'Mitarbeiter Id lesen

                intMitarbeiterId = MitarbeiterIdLesen(cmbMitarbeiter.Text.Trim)

                'Währung Id lesen

                intWaehrungId = WaehrungIdLesen(cmbWaehrung.Text.Trim)
                If intWaehrungId = 0 Then
                    intWaehrungId = WaehrungIdLesen(gLeitWaehrung)
                End If

                'Leistungsgruppe Id 

                If cmbLeistungenGruppen.Text.Trim <> "" Then
                    intLstGruppenId = LstGruppenIdLesen(cmbLeistungenGruppen.Text.Trim)
                Else
                    intLstGruppenId = 0
                End If

                'Gruppeneinträge

                strProGru = ProjektGruppenZuString()

                If fncInteger(cmbAnsatz.Text) > 0 Then
                    intAnsatzNr = fncInteger(cmbAnsatz.Text)
                Else
                    intAnsatzNr = 1
                End If

                'eingeben
                strCommand = "Insert Into mProjekte (FirmaId,ProjekteCode,AdressenId,ProjekteNummer,PersonenKonto,FibuKonto,Bemerkungen1,Bemerkungen2,Bemerkungen3,Bemerkungen4,Bemerkungen5,Bemerkungen6,RapportJahr,ProjekteGruppen,"
                ' The column list and the VALUES list are built under the same conditions and in
                ' the same order. Example: employee 5 and department 0 add "Zustaendig," and
                ' "@Zustaendig," but neither AbteilungId entry, so the positions still line up.
                If intMitarbeiterId > 0 Then
                    strCommand &= "Zustaendig,"
                End If
                If intAbteilungId > 0 Then
                    strCommand &= "AbteilungId,"
                End If
                ' These six amount columns are always present, in the same order as their
                ' placeholders in the VALUES list.
                strCommand &= "AnsatzNummer,AnsatzBetrag,Budget,BudgetStd,Limite,LimiteStd,"
                If intWaehrungId > 0 Then
                    strCommand &= "WaehrungId,"
                End If
                ' Unlike the UPDATE, the flags and the status are bound as parameters here. The
                ' service-group id is written even when it is 0.
                strCommand &= "MWSTBerechnen,Gesperrt,RabattRechnungen,RabattLeistungen,LeistungenGruppenId,"
                If dtpDatumEroeffnung <> dtpLeer Then
                    strCommand &= " Auftragseingang,"
                End If
                If dtpDatumEnde <> dtpLeer Then
                    strCommand &= " Auftragsende,"
                End If
                strCommand &= "UpdatedBy,UpdatedDate,Status)"
                ' The VALUES list must name the same placeholders in the same order as the column
                ' list above, including the optional entries that follow.
                strCommand &= " Values (@FirmaId,@ProjekteCode,@AdressenId,@ProjekteNummer,@PersonenKonto,@FibuKonto,@Bemerkungen1,@Bemerkungen2,@Bemerkungen3,@Bemerkungen4,@Bemerkungen5,@Bemerkungen6,@RapportJahr,@ProjekteGruppen,"
                If intMitarbeiterId > 0 Then
                    strCommand &= "@Zustaendig,"
                End If
                If intAbteilungId > 0 Then
                    strCommand &= "@AbteilungId,"
                End If
                strCommand &= "@AnsatzNummer,@AnsatzBetrag,@Budget,@BudgetStd,@Limite,@LimiteStd,"
                If intWaehrungId > 0 Then
                    strCommand &= "@WaehrungId,"
                End If
                ' This list mirrors the column names of the fixed block above.
                strCommand &= "@MWSTBerechnen,@Gesperrt,@RabattRechnungen,@RabattLeistungen,@LeistungenGruppenId,"
                If dtpDatumEroeffnung <> dtpLeer Then
                    strCommand &= " @Auftragseingang,"
                End If
                If dtpDatumEnde <> dtpLeer Then
                    strCommand &= " @Auftragsende,"
                End If
                ' A new project always starts with Status '0'.
                strCommand &= "@UpdatedBy,@UpdatedDate,@Status)"

                Try
                    myWriteCommand.Connection = myWriteConnection
                    myWriteCommand.CommandText = strCommand

                    myWriteCommand.Parameters.Add("@FirmaId", SqlDbType.Int, 0, "FirmaId").Value = gFirma
                    myWriteCommand.Parameters.Add("@ProjekteCode", SqlDbType.VarChar, 50, "ProjekteCode").Value = fncText(txtProCode.Text.Trim.ToUpper)
                    myWriteCommand.Parameters.Add("@AdressenId", SqlDbType.Int, 0, "AdressenId").Value = intAdressenId
                    myWriteCommand.Parameters.Add("@ProjekteNummer", SqlDbType.VarChar, 14, "ProjekteNummer").Value = fncText(txtProNr.Text.Trim)
                    myWriteCommand.Parameters.Add("@PersonenKonto", SqlDbType.Int, 0, "PersonenKonto").Value = fncInteger(txtPersKonto.Text)
                    myWriteCommand.Parameters.Add("@FibuKonto", SqlDbType.Int, 0, "FibuKonto").Value = fncInteger(txtFibu.Text)
                    myWriteCommand.Parameters.Add("@Bemerkungen1", SqlDbType.VarChar, 100, "Bemerkungen1").Value = fncText(txtBemerkung1.Text.Trim)
                    myWriteCommand.Parameters.Add("@Bemerkungen2", SqlDbType.VarChar, 100, "Bemerkungen2").Value = fncText(txtBemerkung2.Text.Trim)
                    myWriteCommand.Parameters.Add("@Bemerkungen3", SqlDbType.VarChar, 100, "Bemerkungen3").Value = fncText(txtBemerkung3.Text.Trim)
                    myWriteCommand.Parameters.Add("@Bemerkungen4", SqlDbType.VarChar, 100, "Bemerkungen4").Value = fncText(txtBemerkung4.Text.Trim)
                    myWriteCommand.Parameters.Add("@Bemerkungen5", SqlDbType.VarChar, 100, "Bemerkungen5").Value = fncText(txtBemerkung5.Text.Trim)
                    myWriteCommand.Parameters.Add("@Bemerkungen6", SqlDbType.VarChar, 100, "Bemerkungen6").Value = fncText(txtBemerkung6.Text.Trim)
                    myWriteCommand.Parameters.Add("@RapportJahr", SqlDbType.VarChar, 4, "RapportJahr").Value = fncText(txtRapZusatz.Text.Trim)

                    myWriteCommand.Parameters.Add("@ProjekteGruppen", SqlDbType.VarChar, 40, "ProjekteGruppen").Value = fncText(strProGru)
                    If intMitarbeiterId > 0 Then
                        myWriteCommand.Parameters.Add("@Zustaendig", SqlDbType.Int, 0, "Zustaendig").Value = intMitarbeiterId
                    End If
                    If intAbteilungId > 0 Then
                        myWriteCommand.Parameters.Add("@AbteilungId", SqlDbType.Int, 0, "AbteilungId").Value = intAbteilungId
                    End If
                    myWriteCommand.Parameters.Add("@AnsatzNummer", SqlDbType.Int, 0, "AnsatzNummer").Value = intAnsatzNr

                    ' These amounts are converted without Trim, unlike in the update path. A
                    ' conversion error is caught by the surrounding Try, which sets returnValue to
                    ' False.
                    myWriteCommand.Parameters.Add("@AnsatzBetrag", SqlDbType.Float, 0, "AnsatzBetrag").Value = CDbl(fncRemoveFormatControl(txtAnsatzBetrag.Text))
                    myWriteCommand.Parameters.Add("@Budget", SqlDbType.Float, 0, "Budget").Value = CDbl(fncRemoveFormatControl(txtBudget.Text))
                    myWriteCommand.Parameters.Add("@BudgetStd", SqlDbType.Float, 0, "BudgetStd").Value = CDbl(fncRemoveFormatControl(txtBudgetStd.Text))
                    myWriteCommand.Parameters.Add("@Limite", SqlDbType.Float, 0, "Limite").Value = CDbl(fncRemoveFormatControl(txtLimite.Text))
                    myWriteCommand.Parameters.Add("@LimiteStd", SqlDbType.Float, 0, "LimiteStd").Value = CDbl(fncRemoveFormatControl(txtLimiteStd.Text))
                    If intWaehrungId > 0 Then
                        myWriteCommand.Parameters.Add("@WaehrungId", SqlDbType.Int, 0, "WaehrungId").Value = intWaehrungId
                    End If
                    ' A checked box writes "1", otherwise "0". This is the same mapping the UPDATE
                    ' uses as literals.
                    If cbKeineMWST.Checked = True Then
                        myWriteCommand.Parameters.Add("@MWSTberechnen", SqlDbType.VarChar, 1, "MWSTberechnen").Value = "1"
                    Else
                        myWriteCommand.Parameters.Add("@MWSTberechnen", SqlDbType.VarChar, 1, "MWSTberechnen").Value = "0"
                    End If
                    If cbProjektGesperrt.Checked = True Then
                        myWriteCommand.Parameters.Add("@Gesperrt", SqlDbType.VarChar, 1, "Gesperrt").Value = "1"
                    Else
                        myWriteCommand.Parameters.Add("@Gesperrt", SqlDbType.VarChar, 1, "Gesperrt").Value = "0"
                    End If
                    myWriteCommand.Parameters.Add("@RabattRechnungen", SqlDbType.Float, 0, "RabattRechnungen").Value = CDbl(fncRemoveFormatControl(txtRabattRechnungen.Text))
                    myWriteCommand.Parameters.Add("@RabattLeistungen", SqlDbType.Float, 0, "RabattLeistungen").Value = CDbl(fncRemoveFormatControl(txtRabattLeistungen.Text))


                    myWriteCommand.Parameters.Add("@LeistungenGruppenId", SqlDbType.Int, 0, "LeistungenGruppenId").Value = intLstGruppenId

                    If dtpDatumEroeffnung <> dtpLeer Then
                        myWriteCommand.Parameters.Add("@Auftragseingang", SqlDbType.Date, 0, "Auftragseingang").Value = dtpDatumEroeffnung
                    End If
                    If dtpDatumEnde <> dtpLeer Then
                        myWriteCommand.Parameters.Add("@Auftragsende", SqlDbType.Date, 0, "Auftragsende").Value = dtpDatumEnde
                    End If
                    myWriteCommand.Parameters.Add("@Updatedby", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                    myWriteCommand.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strDate
                    ' Status is bound as a one-character string, matching the literal '0' used in
                    ' the UPDATE.
                    myWriteCommand.Parameters.Add("@Status", SqlDbType.VarChar, 1, "Status").Value = "0"
                    myWriteCommand.ExecuteNonQuery()
                    ' DialogResult is set to OK only after the INSERT succeeds. When the form was
                    ' opened with ShowDialog, this also closes it.
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
                    returnValue = False
                End Try

                ' The connection is closed whether or not the insert succeeded.
                myWriteConnection.Close()

                ' The new row's id is read back by the cleaned, upper-cased code, because the
                ' INSERT returns no id. The dependent saves below need intProjekteId to be set.
                strProCode = fncText(txtProCode.Text.Trim.ToUpper)
                intProjekteId = ProjekteIdLesen(strProCode)
                ' As in the edit path, the service data is saved and then the employee data. The
                ' page is locked and the mode cleared only when both succeed.
                If DatenLeistungenSpeichern() = True Then
                    If DatenMitarbeiterSpeichern() = True Then

                        'Seite 1 sperren

                        Seite1Sperren()
                        strModeP = ""
                    End If
                End If
            End If

            ' The caption uses the code captured after cleaning. It is updated for both paths, and
            ' also when a mode matched neither path.
            Text = gProjektBezeichnungMZ + " bearbeiten - " & strProjekteCode
        Else
            ' Validation failed, so nothing was written, and the caller receives False.
            returnValue = False
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' The value is True unless validation failed or a caught SQL or conversion error occurred
        ' in one of the statements above.
        Return returnValue
    End Function
#End Region

End Class
