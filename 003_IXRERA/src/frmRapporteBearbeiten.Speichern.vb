' Saves one report entry from this dialog to the mRapporte table and keeps the dialog's dependent
' fields in step while the user edits it. btnSpeichern_Click first runs DatenUeberpruefung, then
' resolves the project, service, factor and currency ids through lookup helpers. It updates the
' row for gRapporteId when that is above zero and inserts a new row otherwise, and it writes to
' the database only when myDatabase is "MSSQL". On success it sets DialogResult OK; on a failed
' check or a database error it sets bolStop and DialogResult None, so the dialog stays open. The
' project, service and rate-number handlers refill dependent fields and recompute through
' BerechnenP and BerechnenL, and StdAnsMitLesen loads an employee's eight hourly rates into
' dblstdAnsMit.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing
Imports GemBox.Document
Imports System.Security.Cryptography

Partial Public Class frmRapporteBearbeiten
	Inherits System.Windows.Forms.Form
	
	
	
	Private Sub btnSpeichern_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSpeichern.Click
		
		
		Dim strSQL As String
		
		' Under Option Strict Off the current time is turned into text here. This text is later
		' assigned to the DateTime parameter UpdatedDate, so the stored update time passes through
		' its string form.
		Dim strDatum As String = System.DateTime.Now
		
		
		' The last comment, amount and service are remembered before validation runs, so they
		' change even when the save is rejected. An empty comment leaves the earlier
		' strKommentarLast untouched.
		If txtKommentar.Text.Trim.Length > 0 Then
			strKommentarLast = txtKommentar.Text.Trim
		End If
		strAnzahlLast = uneAnzahl.Text
		strLeistungLast = cmbLeistungscode.Text
		
		' DatenUeberpruefung shows its own message for the first problem it finds, so the False
		' branch below only flags the stop and keeps the dialog open.
		If DatenUeberpruefung = True Then
			
			'' Alles OK. Rapporte updaten / speichern:
			Dim intProjekteId As Integer = ProjekteIdLesen(cmbProjekteCode.Text.Trim)
			
			' The part before " - " of the service text is parsed as the numeric service code.
			' DatenUeberpruefung has already run CInt on the same part.
			Dim intLeistungenId As Integer = LeistungenIdLesen(CInt(Split(cmbLeistungscode.Text, " - ")(0)))
			Dim intWaehrungId As Integer
			' The factor and the VAT id come from the same numeric service code that
			' LeistungenIdLesen receives. For "123456 - Beratung" all three lookups get 123456.
			Dim dblLeistungenFaktor As Double = LeistungenFaktorLesen(CInt(Split(cmbLeistungscode.Text, " - ")(0)))
			Dim intMWSTId As Integer = LeistungenMWSTIdLesen(CInt(Split(cmbLeistungscode.Text, " - ")(0)))
			
			Dim dblAnzahl As Double = uneAnzahl.Value
			Dim dblProAnzahl As Double = uneProAnzahl.Value
			Dim dblRabatt As Double = uneRabatt.Value
			
			' With no currency chosen, the id of gLeitWaehrung is stored, so every saved report
			' carries a currency id.
			If cmbWaehrung.Text.Trim.Length = 0 Then
				intWaehrungId = WaehrungIdLesen(gLeitWaehrung)
			Else
				intWaehrungId = WaehrungIdLesen(cmbWaehrung.Text)
				Dim dblWaehrungFaktor As Double = WaehrungFaktorLesen(cmbWaehrung.Text)
			End If
			'' Datentabelle beschreiben. Update, wenn gRapporteId>0
			If gRapporteId > 0 Then '' bestehender Rapport updaten:
				
				' The update runs only for an MSSQL database; for any other value of myDatabase
				' nothing is written, yet the method still ends with DialogResult OK.
				If myDatabase = "MSSQL" Then
					Dim cn As SqlConnection = New SqlConnection
					Dim cm As SqlCommand = New SqlCommand
					Dim cmd As SqlCommand = New SqlCommand
					
					Dim sqlUpdaterapporte As SqlClient.SqlCommand
					cn.ConnectionString = myConnectionString
					cn.Open()
					
					strSQL = "UPDATE mRapporte Set " & "RapporteDatum = @RapporteDatum, "
					strSQL &= " ProjekteId = @ProjekteId,"
					strSQL &= " MitarbeiterId = @MitarbeiterId,"
					strSQL &= " AnsatzNummer = @AnsatzNummer,"
					strSQL &= " AnsatzBetrag = @AnsatzBetrag,"
					strSQL &= " LeistungenId = @LeistungenId,"
					strSQL &= " LeistungenFlag = @LeistungenFlag,"
					strSQL &= " LeistungenFaktor = @LeistungenFaktor,"
					strSQL &= " Jahr = @Jahr,"
					strSQL &= " Anzahl = @Anzahl,"
					strSQL &= " ProAnzahl = @ProAnzahl,"
					strSQL &= " Rabatt = @Rabatt,"
					strSQL &= " AnzahlFW = @AnzahlFW ,"
					strSQL &= " WaehrungId = @WaehrungId,"
					strSQL &= " Kommentar = @Kommentar,"
					strSQL &= " ZeitIn = @ZeitIn,"
					strSQL &= " ZeitOut = @ZeitOut,"
					strSQL &= " FixSpesen = @FixSpesen,"
					strSQL &= " FakturenArt = @FakturenArt,"
					strSQL &= " SessionId = @SessionId,"
					strSQL &= " Completed = @Completed,"
					strSQL &= " UpdatedBy = @UpdatedBy,"
					strSQL &= " UpdatedDate = @UpdatedDate "
					
					' The target row is chosen by appending gRapporteId to the statement as text,
					' while every column value goes through a parameter.
					strSQL &= " Where RapporteId = " & gRapporteId
					' A failed update shows a message and keeps the dialog open without
					' returning OK.
					Try
						cm.Connection = cn
						cm.CommandText = strSQL
						' Parameters definieren
						cm.Parameters.Add("@RapporteDatum", SqlDbType.DateTime, 0, "RapporteDatum").Value = Me.dtpRapDat.Value
						cm.Parameters.Add("@ProjekteId", SqlDbType.Int, 8, "ProjekteId").Value = intProjekteId
						cm.Parameters.Add("@MitarbeiterId", SqlDbType.Int, 8, "MitarbeiterId").Value = intMitarbeiterId
						' fncInteger converts the rate-number text; cmbAnsatzNr_Leave keeps that
						' text within 1 to 9 or resets it to "1".
						cm.Parameters.Add("@AnsatzNummer", SqlDbType.Int, 0, "AnsatzNummer").Value = fncInteger(cmbAnsatzNr.Text.Trim)
						cm.Parameters.Add("@AnsatzBetrag", SqlDbType.Float, 6, "AnsatzBetrag").Value = uneAnsatzBetrag.Value
						cm.Parameters.Add("@LeistungenId", SqlDbType.Int, 8, "LeistungenId").Value = intLeistungenId
						' LeistungenFlag "1", FixSpesen "0", an empty SessionId and Completed 1
						' are written as fixed values on every update, whatever the row held
						' before.
						cm.Parameters.Add("@LeistungenFlag", SqlDbType.VarChar, 1, "LeistungenFlag").Value = "1"
						cm.Parameters.Add("@LeistungenFaktor", SqlDbType.Float, 6, "LeistungenFaktor").Value = dblLeistungenFaktor
						cm.Parameters.Add("@Jahr", SqlDbType.VarChar, 6, "Jahr").Value = txtRapJahr.Text.Trim
						cm.Parameters.Add("@Anzahl", SqlDbType.Float, 6, "Anzahl").Value = dblAnzahl
						cm.Parameters.Add("@ProAnzahl", SqlDbType.Float, 6, "ProAnzahl").Value = dblProAnzahl
						cm.Parameters.Add("@Rabatt", SqlDbType.Float, 6, "Rabatt").Value = dblRabatt
						cm.Parameters.Add("@AnzahlFW", SqlDbType.Float, 6, "AnzahlFW").Value = uneAnzahlFW.Value
						cm.Parameters.Add("@WaehrungId", SqlDbType.Int, 8, "WaehrungId").Value = intWaehrungId
						cm.Parameters.Add("@Kommentar", SqlDbType.VarChar, 3000, "Kommentar").Value = txtKommentar.Text.Trim
						cm.Parameters.Add("@ZeitIn", SqlDbType.VarChar, 8, "ZeitIn").Value = txtZeitVon.Text.Trim
						cm.Parameters.Add("@ZeitOut", SqlDbType.VarChar, 8, "ZeitOut").Value = txtZeitBis.Text.Trim
						cm.Parameters.Add("@FixSpesen", SqlDbType.VarChar, 1, "FixSpesen").Value = "0"
						cm.Parameters.Add("@FakturenArt", SqlDbType.VarChar, 1, "FakturenArt").Value = gFakturenArt
						cm.Parameters.Add("@SessionId", SqlDbType.VarChar, 100, "SessionId").Value = ""
						cm.Parameters.Add("@Completed", SqlDbType.Bit, 1, "Completed").Value = 1
						cm.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
						cm.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strDatum
						cm.ExecuteNonQuery()
						cm.Dispose()
					Catch ex As Exception
						' The connection is closed and disposed here as well, because Exit Sub
						' skips the close that follows the Try block.
						MsgBox("Fehler beim Updaten der Leistung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
						cn.Close()
						cn.Dispose()
						bolStop = True
						Me.DialogResult = System.Windows.Forms.DialogResult.None
						Exit Sub
					End Try
					cn.Close()
					cn.Dispose()
				End If
			Else '' neue Rapport insert:
				
				If myDatabase = "MSSQL" Then
					
					Dim cn As SqlConnection = New SqlConnection
					Dim cm As SqlCommand = New SqlCommand
					cn.ConnectionString = myConnectionString
					cn.Open()
					' The insert also sets RapporteNummer from gRapporteNr, SternFak to 1 and both
					' Visum flags to 0. The update statement above leaves these columns unchanged,
					' so editing a report keeps its number, SternFak value and visa state.
					strSQL = "Insert Into mRapporte (RapporteNummer,MitarbeiterId,RapporteDatum,ProjekteId,AnsatzNummer,AnsatzBetrag,LeistungenId,LeistungenFlag,LeistungenFaktor,Jahr,Anzahl,ProAnzahl,Rabatt,AnzahlFW,WaehrungId,Kommentar,ZeitIn,ZeitOut,FixSpesen,FakturenArt,SternFak,SessionId,Visum1,Visum2,Completed,UpdatedBy,UpdatedDate)"
					strSQL &= " Values (@RapporteNummer,@MitarbeiterId,@RapporteDatum,@ProjekteId,@AnsatzNummer,@AnsatzBetrag,@LeistungenId,@LeistungenFlag,@LeistungenFaktor,@Jahr,@Anzahl,@ProAnzahl,@Rabatt,@AnzahlFW,@WaehrungId,@Kommentar,@ZeitIn,@ZeitOut,@FixSpesen,@FakturenArt,@SternFak,@SessionId,@Visum1,@Visum2,@Completed,@UpdatedBy,@UpdatedDate) "
					
					Try
						cm.Connection = cn
						cm.CommandText = strSQL
						' Parameters definieren
						cm.Parameters.Add("@RapporteNummer", SqlDbType.VarChar, 8, "RapporteNummer").Value = gRapporteNr
						cm.Parameters.Add("@MitarbeiterId", SqlDbType.Int, 8, "MitarbeiterId").Value = intMitarbeiterId
						cm.Parameters.Add("@RapporteDatum", SqlDbType.DateTime, 0, "RapporteDatum").Value = Me.dtpRapDat.Value
						cm.Parameters.Add("@ProjekteId", SqlDbType.Int, 8, "ProjekteId").Value = intProjekteId
						cm.Parameters.Add("@AnsatzNummer", SqlDbType.Int, 0, "AnsatzNummer").Value = fncInteger(cmbAnsatzNr.Text.Trim)
						' AnsatzBetrag and AnzahlFW are handed over as text here and are converted
						' to Float by the parameter when the command runs.
						cm.Parameters.Add("@AnsatzBetrag", SqlDbType.Float, 6, "AnsatzBetrag").Value = CStr(uneAnsatzBetrag.Value)
						cm.Parameters.Add("@LeistungenId", SqlDbType.Int, 8, "intLeistungenId").Value = intLeistungenId
						cm.Parameters.Add("@LeistungenFlag", SqlDbType.VarChar, 1, "LeistungenFlag").Value = "1"
						cm.Parameters.Add("@LeistungenFaktor", SqlDbType.Float, 6, "LeistungenFaktor").Value = dblLeistungenFaktor
						
						cm.Parameters.Add("@Jahr", SqlDbType.VarChar, 6, "Jahr").Value = txtRapJahr.Text.Trim
						
						
						
						cm.Parameters.Add("@Anzahl", SqlDbType.Float, 6, "Anzahl").Value = dblAnzahl
						cm.Parameters.Add("@ProAnzahl", SqlDbType.Float, 6, "ProAnzahl").Value = dblProAnzahl
						cm.Parameters.Add("@Rabatt", SqlDbType.Float, 6, "Rabatt").Value = dblRabatt
						
						cm.Parameters.Add("@AnzahlFW", SqlDbType.Float, 6, "AnzahlFW").Value = CStr(uneAnzahlFW.Value)
						cm.Parameters.Add("@WaehrungId", SqlDbType.Int, 8, "WaehrungId").Value = intWaehrungId
						cm.Parameters.Add("@Kommentar", SqlDbType.VarChar, 3000, "Kommentar").Value = txtKommentar.Text.Trim
						
						cm.Parameters.Add("@ZeitIn", SqlDbType.VarChar, 8, "ZeitIn").Value = txtZeitVon.Text.Trim
						cm.Parameters.Add("@ZeitOut", SqlDbType.VarChar, 8, "ZeitOut").Value = txtZeitBis.Text.Trim
						cm.Parameters.Add("@FixSpesen", SqlDbType.VarChar, 1, "FixSpesen").Value = "0"
						cm.Parameters.Add("@FakturenArt", SqlDbType.VarChar, 1, "FakturenArt").Value = gFakturenArt
						cm.Parameters.Add("@SternFak", SqlDbType.Bit, 1, "SternFak").Value = 1
						cm.Parameters.Add("@SessionId", SqlDbType.VarChar, 100, "SessionId").Value = ""
						cm.Parameters.Add("@Visum1", SqlDbType.Bit, 1, "Visum1").Value = 0
						cm.Parameters.Add("@Visum2", SqlDbType.Bit, 1, "Visum2").Value = 0
						cm.Parameters.Add("@Completed", SqlDbType.Bit, 1, "Completed").Value = 1
						cm.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
						cm.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strDatum
						
						cm.ExecuteNonQuery()
						cm.Dispose()
					Catch ex As Exception
						' On a failed insert the connection is closed, bolStop is set and
						' DialogResult stays None, so the user can correct the entry and press
						' save again.
						MsgBox("Fehler beim Speichern der neuen Leistung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
						cn.Close()
						bolStop = True
						Me.DialogResult = System.Windows.Forms.DialogResult.None
						Exit Sub
					End Try
					cn.Close()
				End If
				
			End If
			
			' After a successful write the button is disabled, so a further click cannot write the
			' entry again while the dialog closes with OK.
			btnSpeichern.Enabled = False
			Me.DialogResult = System.Windows.Forms.DialogResult.OK
			
			
		Else
			bolStop = True
			Me.DialogResult = System.Windows.Forms.DialogResult.None
			
		End If
		
		
	End Sub
	
	''' <summary>
	''' The checks run in a fixed order and stop at the first failure: service, project, rate
	''' number, then the lock date. The report suffix is checked only when gRapportJahr &gt; 0, and
	''' the service's admission for the project only after all earlier checks pass. The function
	''' returns True only when nothing failed.
	''' </summary>
	Private Function DatenUeberpruefung() As Boolean
		Dim bolRapOK As Boolean = True
		
		If cmbLeistungscode.Text.Trim.Length = 0 Then
			MsgBox("Bitte Leistung wählen!", MsgBoxStyle.Exclamation, "SIEMI")
			bolRapOK = False
		ElseIf cmbProjekteCode.Text.Trim.Length = 0 Then
			MsgBox("Bitte " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Exclamation, "SIEMI")
			cmbProjekteCode.Focus()
			bolRapOK = False
		ElseIf cmbAnsatzNr.Text.Trim.Length = 0 Then
			MsgBox("Bitte Ansatz-Nr wählen!", MsgBoxStyle.Exclamation, "SIEMI")
			bolRapOK = False
		ElseIf cmbProjekteCode.Text.Trim.Length = 0 Then
			MsgBox("Bitte " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Exclamation, "SIEMI")
			bolRapOK = False
		ElseIf dtpRapDat.Value < gSIEMISperrenBis AndAlso gStatus > 2 Then
			MsgBox("Datum ausserhalb des gültigen Bereiches!", MsgBoxStyle.Exclamation, "SIEMI")
			bolRapOK = False
		End If
		
		If bolRapOK = True Then
			If gRapportJahr > 0 Then
				If txtRapJahr.Text.Trim.Length = 0 Then
					MsgBox("Bitte Rapportzusatz eingeben!", MsgBoxStyle.Exclamation, "SIEMI")
					bolRapOK = False
					txtRapJahr.Focus()
				End If
			End If
		End If
		
		If bolRapOK = True Then
			' CInt throws if the part before " - " is not numeric, so the service text must start
			' with its code.
			Dim intLeistungenCode As Integer = CInt(Split(cmbLeistungscode.Text, " - ")(0))
			Dim intProjekteId As Integer = ProjekteIdLesen(cmbProjekteCode.Text)
			If Not LeistungZugelassen(intLeistungenCode, intProjekteId) Then
				MsgBox("Bitte eine gültige Leistung wählen!", MsgBoxStyle.Exclamation, "SIEMI")
				bolRapOK = False
				cmbLeistungscode.Focus()
			End If
		End If
		
		
		DatenUeberpruefung = bolRapOK
		
	End Function
	
	
	Private Sub frmRapporteBearbeiten_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
		' F1 opens the topic RapporteBearbeiten.Htm in the help file named by HilfeDatei.
		System.Windows.Forms.Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "RapporteBearbeiten.Htm")
	End Sub
	
	Private Sub cmbProjekteCode_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' A non-empty project code reloads the service list, syncs the project-number field and
		' reads the project's standard rate number. It then loads either the full or the short
		' project info, depending on the mnuProInfoAusEin check mark.
		If cmbProjekteCode.Text.Trim.Length > 0 Then
			PopulateLeistungen()
			setProjekteNummerItem()
			ProjekteStdAns_Nr_Lesen(cmbProjekteCode.Text.Trim)
			If mnuProInfoAusEin.Checked = True Then
				If cmbProjekteCode.Text.Trim.Length > 0 Then
					ProInfoEinlesen(cmbProjekteCode.Text.Trim)
				End If
			Else
				If cmbProjekteCode.Text.Trim.Length > 0 Then
					ProInfoKurzEinlesen(cmbProjekteCode.Text.Trim)
				End If
			End If
		End If
		
		' The project figures are recalculated in every case, but the service figures only when a
		' service is already chosen, since BerechnenL works from that service.
		BerechnenP()
		If cmbLeistungscode.Text.Trim.Length > 0 Then
			BerechnenL()
		End If
		Seite1Geaendert()
	End Sub
	
	Private Sub cmbProjekteNummer_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		If cmbProjekteNummer.Text.Trim.Length > 0 Then
			PopulateLeistungen()
			' The project number is mapped back to its code first, because the rate lookup and the
			' info loaders below work from the code, not the number.
			cmbProjekteCode.Text = ProjekteCodeLesen(cmbProjekteNummer.Text.Trim)
			ProjekteStdAns_Nr_Lesen(cmbProjekteCode.Text.Trim)
			If mnuProInfoAusEin.Checked = True Then
				If cmbProjekteCode.Text.Trim.Length > 0 Then
					ProInfoEinlesen(cmbProjekteCode.Text.Trim)
				End If
			Else
				If cmbProjekteCode.Text.Trim.Length > 0 Then
					ProInfoKurzEinlesen(cmbProjekteCode.Text.Trim)
				End If
			End If
		End If
		
		BerechnenP()
		If cmbLeistungscode.Text.Trim.Length > 0 Then
			BerechnenL()
		End If
		Seite1Geaendert()
	End Sub
	
	Private Sub cmbLeistungscode_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLeistungscode.SelectionChanged
		If cmbLeistungscode.Text.Trim.Length > 0 Then
			' The fixed positions assume a six-digit code followed by " - ". For "123456 -
			' Beratung", Left(…, 6) gives "123456" for the rate and unit lookups, and Mid from
			' position 10 gives "Beratung" as the description.
			cmbLeistungsbezeichnung.Text = Mid(cmbLeistungscode.Text, 10, Len(cmbLeistungscode.Text) - 9)
			LeistungenAnsaetzeLesen(Strings.Left(cmbLeistungscode.Text, 6))
			lblEinheit.Text = LeistungenEinheitLesen(CInt(Strings.Left(cmbLeistungscode.Text, 6)))
			
			BerechnenL()
			AnzeigeAnpassenLeistungen()
			Seite1Geaendert()
		End If
	End Sub
	
	Private Sub cmbLeistungscode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLeistungscode.Leave
		
		If cmbLeistungscode.Text.Trim.Length > 0 Then
			' Typed text is accepted only when LeistungenCodeOK confirms the code; the empty
			' second argument means no description is checked. Otherwise the text is selected and
			' focus returns to the field until a valid service is entered.
			If LeistungenCodeOK(cmbLeistungscode.Text, "") Then
				cmbLeistungsbezeichnung.Text = Mid(cmbLeistungscode.Text, 10, Len(cmbLeistungscode.Text) - 9)
				LeistungenAnsaetzeLesen(Strings.Left(cmbLeistungscode.Text, 6))
				lblEinheit.Text = LeistungenEinheitLesen(CInt(Strings.Left(cmbLeistungscode.Text, 6)))
				BerechnenL()
				AnzeigeAnpassenLeistungen()
			Else
				MsgBox("Bitte eine gültige Leistung wählen!", MsgBoxStyle.Exclamation, "SIEMI")
				cmbLeistungscode.SelectAll()
				cmbLeistungscode.Focus()
			End If
			
		End If
		
	End Sub
	
	Private Sub cmbLeistungsbezeichnung_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		If cmbLeistungsbezeichnung.Text.Trim.Length > 0 Then
			If LeistungenCodeOK("", cmbLeistungsbezeichnung.Text) Then
				' Here the description is validated instead, and the matching code text is written
				' back into cmbLeistungscode before the same six-character code lookups run on it.
				cmbLeistungscode.Text = LeistungenCodeBezLesen(cmbLeistungsbezeichnung.Text.Trim)
				LeistungenAnsaetzeLesen(Strings.Left(cmbLeistungscode.Text, 6))
				lblEinheit.Text = LeistungenEinheitLesen(CInt(Strings.Left(cmbLeistungscode.Text, 6)))
				BerechnenL()
				' Foreign-currency amount and currency are enabled only for service codes from
				' 400000 up to 699999, and only while the foreign-amount field is visible. For
				' example, 450000 enables both fields and 700000 disables them.
				If uneAnzahlFW.Visible Then
					' only set for fremdwaehung
					Dim intTemp As Integer = CInt(Strings.Left(cmbLeistungscode.Text, 6))
					If (intTemp >= 400000) And (intTemp < 700000) Then
						uneAnzahlFW.Enabled = True
						cmbWaehrung.Enabled = True
					Else
						uneAnzahlFW.Enabled = False
						cmbWaehrung.Enabled = False
					End If
				End If
				
			Else
				MsgBox("Bitte eine gültige Leistung wählen!", MsgBoxStyle.Exclamation, "SIEMI")
				cmbLeistungsbezeichnung.SelectAll()
				cmbLeistungsbezeichnung.Focus()
			End If
			
		End If
	End Sub
	
	Private Sub cmbAnsatzNr_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		Dim shtAnsNr As Short
		' Text that is not a number, or whose value does not fit in a Short, makes the conversion
		' throw; the catch then resets the field to "1".
		Try
			shtAnsNr = CShort(CInt(cmbAnsatzNr.Text))
		Catch ex As Exception
			cmbAnsatzNr.Text = "1"
			shtAnsNr = 1
		End Try
		' Numbers outside 1 to 9 are reported and reset to "1". For example, "12" converts to 12,
		' shows the message and becomes "1".
		If shtAnsNr < 1 Or shtAnsNr > 9 Then
			MsgBox("Ansatz-Nr. nicht zugelassen!", MsgBoxStyle.Exclamation, "SIEMI")
			cmbAnsatzNr.Text = "1"
			cmbAnsatzNr.Focus()
		End If
		
		' The selection handler is called on every exit from the field, so values that depend on
		' the rate number are refreshed even when the text was reset.
		cmbAnsatzNr_SelectedIndexChanged(eventSender, eventArgs)
		
		
	End Sub
	Private Sub StdAnsMitLesen(ByVal strKurzz As String)
		Dim strSQL As String
		Dim i As Short
		
		' All eight rates are cleared first, so an empty short code, a code with no matching
		' employee or a failed query leaves every rate at 0.
		For i = 0 To 7
			dblstdAnsMit(i) = 0
		Next
		
		If strKurzz.Length = 0 Then Exit Sub
		If myDatabase = "MSSQL" Then
			Dim cn As SqlConnection = New SqlConnection
			Dim cm As SqlCommand = New SqlCommand
			' The employee is matched by gFirma and by the short code passed as a parameter.
			' Column 0, MitarbeiterId, is selected but not read below.
			strSQL = "SELECT MitarbeiterId, StundenAnsatz1, StundenAnsatz2, StundenAnsatz3, StundenAnsatz4, StundenAnsatz5, StundenAnsatz6, StundenAnsatz7, StundenAnsatz8 from mMitarbeiter where FirmaId = " & gFirma
			strSQL &= " AND Kurzzeichen = @Kurzzeichen"
			cn.ConnectionString = myConnectionString
			cn.Open()
			Try
				cm.Connection = cn
				cm.CommandText = strSQL
				cm.Parameters.AddWithValue("@Kurzzeichen", strKurzz)
				Dim drStdAnsMit As SqlDataReader
				drStdAnsMit = cm.ExecuteReader
				' Columns 1 to 8 fill array slots 0 to 7, and a NULL rate becomes 0. If several
				' employees match, the values of the last row read remain.
				Do While drStdAnsMit.Read()
					' holding data
					If drStdAnsMit.IsDBNull(1) Then
						dblstdAnsMit(0) = 0
					Else
						dblstdAnsMit(0) = drStdAnsMit.GetDouble(1)
					End If
					If drStdAnsMit.IsDBNull(2) Then
						dblstdAnsMit(1) = 0
					Else
						dblstdAnsMit(1) = drStdAnsMit.GetDouble(2)
					End If
					If drStdAnsMit.IsDBNull(3) Then
						dblstdAnsMit(2) = 0
					Else
						dblstdAnsMit(2) = drStdAnsMit.GetDouble(3)
					End If
					If drStdAnsMit.IsDBNull(4) Then
						dblstdAnsMit(3) = 0
					Else
						dblstdAnsMit(3) = drStdAnsMit.GetDouble(4)
					End If
					If drStdAnsMit.IsDBNull(5) Then
						dblstdAnsMit(4) = 0
					Else
						dblstdAnsMit(4) = drStdAnsMit.GetDouble(5)
					End If
					If drStdAnsMit.IsDBNull(6) Then
						dblstdAnsMit(5) = 0
					Else
						dblstdAnsMit(5) = drStdAnsMit.GetDouble(6)
					End If
					If drStdAnsMit.IsDBNull(7) Then
						dblstdAnsMit(6) = 0
					Else
						dblstdAnsMit(6) = drStdAnsMit.GetDouble(7)
					End If
					
					If drStdAnsMit.IsDBNull(8) Then
						dblstdAnsMit(7) = 0
					Else
						dblstdAnsMit(7) = drStdAnsMit.GetDouble(8)
					End If
					
				Loop
				drStdAnsMit.Close()
			Catch ex As Exception
				' On an error the message is shown and the array keeps whatever was set before the
				' failure, zeros or partly loaded rates.
				MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
			End Try
			cn.Close()
		ElseIf myDatabase = "Pervasive" Then
			
		End If
	End Sub
	
End Class
