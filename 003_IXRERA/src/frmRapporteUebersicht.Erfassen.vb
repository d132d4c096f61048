' Handles the entry part of the report overview form: saving or starting a report line, locking or
' unlocking the input fields, showing the day's hour total and keeping the service code, service
' name and foreign-currency amount fields in step. btnNeuSave_Click is the hub. It saves through
' DatenSpeichern, refreshes the grid, then calls AnzeigeBearbeitenAnpassen to set which controls
' may be edited and AnzeigeTagessaldo to recompute the total. These routines share form-level
' state: gRapporteId, strMode, bolChange, bolFakturiert, bolVisum1abgegeben, gStatus and
' gFakturenArt. The save path temporarily sets bolChange to False and restores it afterwards, so
' the field changes it makes itself are not treated as user edits.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The one button does two jobs, chosen by its caption: "&amp;Speichern" stores the current
    ''' line, and any other caption starts a new blank entry. Grid layout is suspended for the whole
    ''' handler, so every exit path, including both early Exit Sub returns, must call
    ''' DataGridRapport.ResumeLayout.
    ''' </summary>
    Private Sub btnNeuSave_Click(sender As System.Object, e As System.EventArgs) Handles btnNeuSave.Click

        Dim RapporteId As Integer
        Dim bolChangeS1 As Boolean
        Dim datRapDatumS As Date
        Dim strProjekteCodeS As String
        Dim strLeistungscodeS As String
        Dim strKommentarS As String
        Dim dblAnzahlS As Double

        ' bolChange is only switched off after the project check passes, so a failed check leaves
        ' it as it was.
        bolChangeS1 = bolChange
        DataGridRapport.SuspendLayout()

        '  =========================================================================
        If btnNeuSave.Text = "&Speichern" Then
            '  -------------
            If cmbProjekteCode.SelectedIndex < 0 Then
                MsgBox(gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
                cmbProjekteCode.SelectAll()
                DataGridRapport.ResumeLayout()
                Exit Sub
            End If
            bolChange = False

            ' Besondere Behandlung: nach Neu nach einer Änderung(=Speichern) soll ProjekteCode uns wichtige Felder wieder angezeigt werden(Rapportdatamu,  Leistung, Kommentar, Anzahl...
            datRapDatumS = dtpRapDat.Value
            If cmbProjekteCode.Text.Trim.Length = 0 Then
                strProjekteCodeS = strProjektwahl
                cmbProjekteCode.Text = strProjekteCodeS
            Else
                cmbProjekteCode.Text = cmbProjekteCode.Items(cmbProjekteCode.SelectedIndex).DisplayText
                strProjekteCodeS = cmbProjekteCode.Text
            End If
            strProjektwahl = ""
            strLeistungscodeS = cmbLeistungscode.Text
            strKommentarS = txtKommentar.Text
            dblAnzahlS = uneAnzahl.Value
            '  Besondere Behandlung Ende


            If DatenSpeichern() Then

                Call AnzeigeTagessaldo()
                ' gRapporteId is saved and restored around PopulateDataGrid and
                ' DatenAnzeigeLoeschen, so whatever those calls do to it is undone.
                RapporteId = gRapporteId
                Call PopulateDataGrid()
                Call DatenAnzeigeLoeschen()
                gRapporteId = RapporteId

                ' In "Neu" mode the form is refilled for a follow-up entry. In any other mode,
                ' such as "Ändern", it is cleared and the grid row is unmarked.
                If strMode = "Neu" Then

                    ' Besondere Behandlung: nach Neu nach einer Änderung(=Speichern) soll ProjekteCode uns wichtige Felder wieder angezeigt werden(Rapportdatamu,  Leistung, Kommentar, Anzahl...
                    dtpRapDat.Value = datRapDatumS
                    cmbProjekteCode.Text = strProjekteCodeS
                    setProjekteNummerItem()
                    uneRabatt.Value = dblRabattLast
                    ' funkRapJahr is read as text: an empty result gives year 0, otherwise the
                    ' text is converted with CInt.
                    If funkRapJahr(cmbProjekteCode.Text) = "" Then
                        gRapportJahrPro = 0
                    Else
                        gRapportJahrPro = CInt(funkRapJahr(cmbProjekteCode.Text))
                    End If
                    Call PopulateLeistungen()
                    Call ProjekteStdAns_Nr_Lesen(cmbProjekteCode.Text.Trim)
                    If mnuProInfoAusEin.Checked Then
                        If cmbProjekteCode.Text.Trim.Length > 0 Then
                            Call ProInfoEinlesen(cmbProjekteCode.Text.Trim)
                        End If
                    Else
                        If cmbProjekteCode.Text.Trim.Length > 0 Then
                            Call ProInfoKurzEinlesen(cmbProjekteCode.Text.Trim)
                        End If
                    End If
                    Call BerechnenP()
                    If cmbLeistungscode.Text.Trim.Length > 0 Then
                        Call BerechnenL()
                    End If
                    btnNeuSave.Enabled = True
                    btnQuit.Enabled = True
                    ' Felder Festhalten
                    If cbLstFesthalten.Checked Then
                        cmbLeistungscode.Text = strLeistungscodeS
                    End If
                    If cbAnzahlFesthalten.Checked Then
                        uneAnzahl.Value = dblAnzahlLast
                        uneProAnzahl.Value = dblProAnzahlLast

                    End If
                    If cbTextFest.Checked Then
                        txtKommentar.Text = strKommentarS
                    End If


                    ' The form returns to its idle state here: no current record, empty mode,
                    ' caption "&Neu", and both buttons disabled. Because strMode is empty,
                    ' AnzeigeBearbeitenAnpassen takes neither mode branch and only applies the
                    ' lock and attachment rules.
                    gRapporteId = 0
                    intRapporteIdEdit = 0
                    strMode = ""
                    btnNeuSave.Text = "&Neu"
                    btnNeuSave.Enabled = False
                    btnQuit.Enabled = False
                    PanelUebersicht.Enabled = True
                    Call AnzeigeBearbeitenAnpassen()
                    ' The grid is refreshed at this point, so the row just inserted is looked up
                    ' by report number and employee and then highlighted.
                    RapporteId = LetzteErfassteZeilenId(uneRapNr.Value, intMitarbeiterId)
                    Call ZeileMarkieren(RapporteId)
                    Call AnzeigeTagessaldo()
                    dtpRapDat.Focus()
                Else
                    strMode = ""
                    Call ZeileDeMarkieren()
                    gRapporteId = 0
                    Call DatenAnzeigeLoeschen()
                    Call AnzeigeBearbeitenAnpassen()
                    btnNeuSave.Enabled = False
                    Call AnzeigeTagessaldo()
                    dtpRapDat.Focus()
                End If
            End If


            '  -------------
            bolChange = bolChangeS1
        Else

            ' Starting a new entry with no valid project selects the first list item. Only an
            ' empty list stops the handler.
            If cmbProjekteCode.SelectedIndex < 0 Then
                If cmbProjekteCode.Items.Count > 0 Then
                    cmbProjekteCode.SelectedIndex = 0
                Else
                    MsgBox(gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
                    cmbProjekteCode.SelectAll()
                    DataGridRapport.ResumeLayout()
                    Exit Sub
                End If
            End If
            Call ZeileDeMarkieren()
            gRapporteId = 0
            Call DatenAnzeigeLoeschen()
            Call AnzeigeBearbeitenAnpassen()
            btnNeuSave.Enabled = False
            Call AnzeigeTagessaldo()
            dtpRapDat.Focus()
        End If

        ' The project preview runs after either branch, using whatever project text is left in the
        ' combo at this point.
        If mnuProVorschau.Checked Then
            LetzteProjektLeistungenAnzeigen(ProjekteIdLesen(cmbProjekteCode.Text.Trim))
            Activate()
        End If

        DataGridRapport.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Sets the entry controls from the current record state. When the record is invoiced, or
    ''' approved with gStatus of 7 or more, every input is disabled and only the "&amp;Neu" button
    ''' and the attachment buttons stay usable. Otherwise the inputs are enabled and the button
    ''' caption follows strMode.
    ''' </summary>
    Private Sub AnzeigeBearbeitenAnpassen()

        '*****************************************************************
        '* Ermitteln, ob Buchung bearbeitet/mutiert werden darf
        '*
        '*****************************************************************
        Dim bolChangeS1 As Boolean
        Dim intGetLeistungCode As Integer


        bolChangeS1 = bolChange
        bolChange = False

        ' The record type label is shown only for gFakturenArt "8" and "9"; every other value
        ' hides it.
        If gFakturenArt = "8" Then
            lblRapportArt.Text = "*  A u f g a b e n e i n t r a g  *"
            lblRapportArt.Visible = True
        ElseIf gFakturenArt = "9" Then
            lblRapportArt.Text = "*  B u d g e t e i n t r a g  *"
            lblRapportArt.Visible = True
        Else
            lblRapportArt.Text = ""
            lblRapportArt.Visible = False
        End If
        ' Rapport ist vom Anwender freigegeben und kann von Ihm nicht abgeändert und auch nicht gelöscht werden
        If bolFakturiert Or bolVisum1abgegeben And gStatus > 7 Then
            strMode = ""
        End If


        ' "Ändern" is honoured only when a record is loaded (gRapporteId > 0). "Neu" needs no
        ' record and also enables btnQuit and the project preview.
        If gRapporteId > 0 And strMode = "Ändern" Then
            '  =======================================
            '  Rapportbuchung noch nicht abgebucht und vom Anwender und kann von Ihm noch
            '  abgeändert/gelöscht werden
            '  =======================================
            '  -------------
            btnNeuSave.Text = "&Speichern"
            btnNeuSave.Enabled = True
            '  -------------
            '  -------------
            If mnuProInfoAusEin.Checked Then
                If cmbProjekteCode.Text.Trim.Length > 0 Then
                    Call ProInfoEinlesen(cmbProjekteCode.Text.Trim)
                End If
            Else
                If cmbProjekteCode.Text.Trim.Length > 0 Then
                    Call ProInfoKurzEinlesen(cmbProjekteCode.Text.Trim)
                End If
            End If

            '  -------------
            '  =======================================
        ElseIf strMode = "Neu" Then
            '  =======================================
            '  Rapportbuchung wird erfasst
            '  =======================================
            '  -------------
            btnNeuSave.Text = "&Speichern"
            btnNeuSave.Enabled = True
            btnQuit.Enabled = True
            '  -------------
            '  -------------
            If mnuProInfoAusEin.Checked Then
                If cmbProjekteCode.Text.Trim.Length > 0 Then
                    Call ProInfoEinlesen(cmbProjekteCode.Text.Trim)
                End If
            Else
                If cmbProjekteCode.Text.Trim.Length > 0 Then
                    Call ProInfoKurzEinlesen(cmbProjekteCode.Text.Trim)
                End If
            End If
            If mnuProVorschau.Checked Then
                LetzteProjektLeistungenAnzeigen(ProjekteIdLesen(cmbProjekteCode.Text.Trim))
            End If
            '  -------------
            '  =======================================
        End If
        ' This condition is grouped the same way as above: an invoiced record is always locked,
        ' and an approved one only from status 7 upwards. This branch sets the caption back to
        ' "&Neu" even if a mode branch just set "&Speichern".
        If bolFakturiert Or bolVisum1abgegeben And gStatus >= 7 Then


            If bolFakturiert Then
                lblFakturiert.Visible = True
            Else
                lblVisum1abgegeben.Visible = True


            End If
            btnNeuSave.Text = "&Neu"
            btnNeuSave.Enabled = True
            btnQuit.Enabled = False
            btnDelete.Enabled = False
            dtpRapDat.Enabled = False
            cmbProjekteCode.Enabled = False
            cmbProjekteNummer.Enabled = False
            cmbLeistungscode.Enabled = False
            cmbLeistungsbezeichnung.Enabled = False
            cmbAnsatzNr.Enabled = False
            uneAnsatzBetrag.Enabled = False
            txtRapZusatz.Enabled = False
            uneAnzahl.Enabled = False
            uneProAnzahl.Enabled = False
            uneRabatt.Enabled = False
            uneStunden.Enabled = False
            uneMinuten.Enabled = False
            txtZeitVon.Enabled = False
            btnvonZeit.Enabled = False
            txtZeitBis.Enabled = False
            btnBisZeit.Enabled = False
            uneAnzahlFW.Enabled = False
            cmbWaehrung.Enabled = False
            txtKommentar.Enabled = False
            btnTextKons.Enabled = False
            btnValidieren.Enabled = False
            btnAnhang.Enabled = True
            btnAnhangNeu.Enabled = True
            btnProSuchen.Enabled = False
        Else
            lblFakturiert.Visible = False
            ' An approved entry that stays editable (gStatus below 7) keeps its label.
            lblVisum1abgegeben.Visible = bolVisum1abgegeben
            btnDelete.Enabled = True
            dtpRapDat.Enabled = True
            cmbProjekteCode.Enabled = True
            cmbProjekteNummer.Enabled = True
            cmbLeistungscode.Enabled = True
            cmbLeistungsbezeichnung.Enabled = True
            cmbAnsatzNr.Enabled = True
            uneAnsatzBetrag.Enabled = True
            txtRapZusatz.Enabled = True
            uneAnzahl.Enabled = True
            uneProAnzahl.Enabled = True
            uneRabatt.Enabled = True
            uneStunden.Enabled = True
            uneMinuten.Enabled = True
            txtZeitVon.Enabled = True
            btnvonZeit.Enabled = True
            txtZeitBis.Enabled = True
            btnBisZeit.Enabled = True
            ' The foreign-currency fields start out disabled in the editable case. They are
            ' enabled only by the code-range check below.
            uneAnzahlFW.Enabled = False
            cmbWaehrung.Enabled = False
            txtKommentar.Enabled = True
            btnTextKons.Enabled = True
            btnValidieren.Enabled = True
            btnProSuchen.Enabled = True
        End If

        ' Wenn Rapporteid>0 alles freigeben
        If gRapporteId > 0 And bolFakturiert = False Then
            If uneAnzahlFW.Visible Then
                If cmbLeistungscode.Text.Trim.Length > 6 Then
                    intGetLeistungCode = Strings.Left(cmbLeistungscode.Text, 6)
                Else
                    intGetLeistungCode = 0
                End If
                If intGetLeistungCode >= 400000 And intGetLeistungCode < 700000 Then
                    uneAnzahlFW.Enabled = True
                    cmbWaehrung.Enabled = True
                Else
                    uneAnzahlFW.Enabled = False
                    cmbWaehrung.Enabled = False
                End If
            End If
            btnAnhang.Enabled = True
            btnAnhangNeu.Enabled = True
        ElseIf gRapporteId > 0 Then
            '   wenn fakturiert, nur btnanhang freigeben
            btnAnhang.Enabled = True
            btnAnhangNeu.Enabled = True
        Else
            btnAnhang.Enabled = False
            btnAnhangNeu.Enabled = False
        End If

        bolChange = bolChangeS1

    End Sub
    
    ''' <summary>
    ''' Shows the employee's total count for the chosen date in txtSaldo. Only rows of the matching
    ''' billing type and with service codes 100000–399999 or 900000–999999 are summed. The time
    ''' fields are then refreshed through ZeitVonBisLesen.
    ''' </summary>
    Private Sub AnzeigeTagessaldo()
        Dim StrSelect As String
        Dim dblsumStdTag As Double = 0
        Dim intStundenTag As Integer = 0
        Dim intMinutenTag As Integer = 0
        '  Aufs Anzeigefeld Tages-Saldo, übertragen.
        '  kann auch retabgerechnet werden im ChangeFeld Rapportdatum

        Dim datRapDatum As Date = dtpRapDat.Value

        ' nach Beginn der Mitarbeit erfassen?
        If datRapDatum < gdtpLeer Or datRapDatum > CDate("01.01.2099") Then
            txtSaldo.Text = fncSetFormatControl(0) & " Std."
            MsgBox("Rapportdatum nicht zugelassen!", MsgBoxStyle.Critical, "SIEMI")
            dtpRapDat.Focus()
            Exit Sub
        End If

        '  Anzahl lesen
        '  ------------

        StrSelect = "SELECT Sum(Anzahl)AS SumAnzahl from mRapporte "
        StrSelect = StrSelect & " inner join mLeistungen on mRapporte.LeistungenId=mLeistungen.LeistungenId"
        StrSelect = StrSelect & " where mRapporte.MitarbeiterId = @MitarbeiterId"
        StrSelect = StrSelect & " and mRapporte.RapporteDatum = @RapporteDatum"


        '   == Sub Anzahl, Nebenkosten aus Rapporte lesen
        '   ---------------------------------------------
        If gFakturenArt = "0" Or gFakturenArt = "1" Then
            'normal Kundenverrechnung muss die ProduktiveArbeitszeit angezeigt werden
            StrSelect = StrSelect & " and (mRapporte.FakturenArt = 0 or mRapporte.FakturenArt = 1)"
        Else 'Budget oder pauschal verhalten(subunternehmer verhalten), dieses bietet Informationen
            'z.B.. über Budgetberichterstattung)
            StrSelect = StrSelect & " and mRapporte.FakturenArt = " & gFakturenArt
        End If
        ' Only codes from these two ranges enter the total, so service codes from 400000 to 899999
        ' never count toward the day.
        StrSelect = StrSelect & " and ((mLeistungen.LeistungenCode between 100000 and 399999) or (mLeistungen.LeistungenCode between 900000 and 999999))"



        If myDatabase = "MSSQL" Then
            Dim cn As New SqlClient.SqlConnection
            Dim cm As New SqlClient.SqlCommand
            Dim rd As SqlClient.SqlDataReader

            cn.ConnectionString = myConnectionString
            cn.Open()
            Try
                cm.Connection = cn
                cm.CommandText = StrSelect
                cm.Parameters.AddWithValue("@MitarbeiterId", intMitarbeiterId)
                cm.Parameters.Add("@RapporteDatum", SqlDbType.DateTime).Value = datRapDatum
                rd = cm.ExecuteReader
                ' An aggregate without GROUP BY returns one row. When no row matches, Sum gives
                ' NULL, the IsDBNull check skips it, and the total stays 0.
                While rd.Read
                    If rd.IsDBNull(0) = False Then
                        dblsumStdTag = rd.GetDouble(0)
                        ' The total is rounded to two decimals: 7.456 becomes Math.Round(745.6) /
                        ' 100 = 7.46.
                        dblsumStdTag = Math.Round(dblsumStdTag * 100) / 100
                    End If
                End While
                rd.Close()
            Catch exp As Exception
                MsgBox("Fehler bei der Berechnung des Tagestotales: " & exp.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try


            cn.Close()
            cn.Dispose()
            ' With gZeitStdMin the decimal hours are also shown as hours and minutes: 7.75 gives
            ' Int = 7 and Math.Round(0.75 * 60) = 45, which is shown as "7h 45'".
            If gZeitStdMin Then
                intStundenTag = Int(dblsumStdTag)
                intMinutenTag = Math.Round((dblsumStdTag - intStundenTag) * 60, 0)
                txtSaldo.Text = fncSetFormatControl(dblsumStdTag) & " Std. (" & intStundenTag & "h " & intMinutenTag & "')"
            Else

                txtSaldo.Text = fncSetFormatControl(dblsumStdTag) & " Std."
            End If

        ElseIf myDatabase = "Pervasive" Then
        End If
        ZeitVonBisLesen()

    End Sub

    Private Sub PanelUebersicht_SizeChanged(sender As Object, e As EventArgs) Handles PanelUebersicht.SizeChanged


    End Sub

    ''' <summary>
    ''' Converts the foreign-currency amount into the main currency by dividing it by the rate read
    ''' for the chosen currency. The result goes into uneAnzahl, rounded to two decimals: 100 at
    ''' rate 1.25 gives 80.00.
    ''' </summary>
    Private Sub cmbWaehrung_Leave(sender As Object, e As EventArgs) Handles cmbWaehrung.Leave
        Dim dblKursFW As Double

        If cmbWaehrung.Text.Trim.Length > 0 Then
            ' An unmatched currency text falls back to the first list item before the rate is
            ' read, and the rate is then read from the combo text.
            If cmbWaehrung.SelectedIndex < 0 Then cmbWaehrung.SelectedIndex = 0
            ' Kurs lesen und AnzahlFW /Kurs = Anzahl
            dblKursFW = WaehrungFaktorLesen(cmbWaehrung.Text)
            ' A rate of 0 or less leaves uneAnzahl unchanged, which also avoids dividing by zero.
            If dblKursFW > 0 Then
                Try
                    ' If the amount text cannot be converted with CDbl, the exception is caught
                    ' and reported, and uneAnzahl keeps its old value.
                    Dim dblBetragFW As Double = CDbl(uneAnzahlFW.Text) / dblKursFW
                    dblBetragFW = Math.Round(dblBetragFW * 100, 0) / 100
                    uneAnzahl.Value = dblBetragFW
                Catch exp As Exception
                    MsgBox("Fehler beim Berechnen von Anzahl in Leitwährung: " & exp.Message, _
                           MsgBoxStyle.Critical, "SIEMI")
                End Try
            End If
        Else
            cmbWaehrung.SelectedIndex = 0
        End If
        ' The sender's TabIndex is read through late binding and stored as the last field left.
        intLastField = CShort(sender.tabindex)
    End Sub

    ' Leavebedingungen bei leistungscode in funkEOutlook verwendet, hier name anpassen
    Private Sub cmbLeistungsbezeichnung_Leave(sender As Object, e As EventArgs) Handles cmbLeistungsbezeichnung.Leave
        ' Resolves a typed service name to its code and then loads the rates, the unit and the
        ' calculated values. A name that fails LeistungenCodeOK keeps the focus in the field with
        ' its text selected.
        Dim intGetLeistungCode As Integer

        ' An empty code list with typed text is taken as no project chosen yet. The message asks
        ' for the project first and both service combos are cleared.
        If cmbLeistungsbezeichnung.Text.Trim.Length > 0 And cmbLeistungsbezeichnung.Items.Count > 0 Then
            If LeistungenCodeOK("", cmbLeistungsbezeichnung.Text) Then
                'Text in Leistungscode Eintragen für akks..sys
                '--------------------------------------------------
                cmbLeistungscode.Text = LeistungenCodeBezLesen(cmbLeistungsbezeichnung.Text.Trim)
                ' The first six characters of the code text are the service code passed to the
                ' lookups.
                LeistungenAnsaetzeLesen(Strings.Left(cmbLeistungscode.Text, 6))
                lblEinheit.Text = LeistungenEinheitLesen(Strings.Left(cmbLeistungscode.Text, 6))
                'Stellen und Funktionsspezifische Berechnungen vornehmen
                '-----------------------------------------------------
                Call BerechnenL()
                ' Applies the same 400000–699999 rule for the foreign-currency fields as
                ' AnzeigeBearbeitenAnpassen, but only while uneAnzahlFW is visible.
                If uneAnzahlFW.Visible Then
                    intGetLeistungCode = Strings.Left(cmbLeistungscode.Text, 6)
                    If intGetLeistungCode >= 400000 And intGetLeistungCode < 700000 Then
                        uneAnzahlFW.Enabled = True
                        cmbWaehrung.Enabled = True
                    Else
                        uneAnzahlFW.Enabled = False
                        cmbWaehrung.Enabled = False
                    End If
                End If
                ' gLstCode holds the first six characters once the code text is at least 6 long,
                ' otherwise "0". It selects the default comment and the default count below.
                If cmbLeistungscode.Text.Trim.Length > 5 Then
                    gLstCode = Mid(cmbLeistungscode.Text, 1, 6)
                Else
                    gLstCode = "0"
                End If
                'Kommentar festhalten?
                If txtKommentar.Text.Trim.Length = 0 Then
                    txtKommentar.Text = funkLstKommentar(gLstCode)
                End If
                'Anzahl festhalten?
                If uneAnzahl.Value = 0 Then
                    uneAnzahl.Value = funkAnzahl(gLstCode)
                End If
            Else
                MsgBox("Bitte eine gültige Leistung wählen!", MsgBoxStyle.Exclamation, "SIEMI")
                cmbLeistungsbezeichnung.SelectAll()
                cmbLeistungsbezeichnung.Focus()
            End If
        ElseIf cmbLeistungsbezeichnung.Text.Trim.Length > 0 Then
            MsgBox("Bitte zuerst " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            cmbLeistungsbezeichnung.Text = ""
            cmbLeistungscode.Text = ""
            cmbLeistungscode.SelectedIndex = -1
            cmbLeistungsbezeichnung.SelectedIndex = -1
        End If
        ' Taborder, da uneanzahl.enbled =false
        cmbLeistungsbezeichnung.TabIndex = 7

        'Letzter Feldname merken(zur Identifikation bei FH)
        '--------------------------------------------------
        intLastField = CShort(sender.tabindex)

    End Sub

    ''' <summary>
    ''' Mirrors the name handler in the other direction: a valid code fills the service name from
    ''' the code text, then sets the rates, the unit, the defaults and the calculations.
    ''' </summary>
    Private Sub cmbLeistungscode_Leave(sender As Object, e As EventArgs) Handles cmbLeistungscode.Leave
        Dim intGetLeistungCode As Integer

        If cmbLeistungscode.Text.Trim.Length > 0 And cmbLeistungscode.Items.Count > 0 Then
            ' The service name is everything from character 10 onward, so characters 7 to 9
            ' between the code and the name are dropped. A 20-character text gives Mid(text, 10,
            ' 11), which is characters 10 to 20.
            If LeistungenCodeOK(cmbLeistungscode.Text, "") Then
                'Text in Leistungsbezeichnung Eintragen für akks..sys
                '--------------------------------------------------
                cmbLeistungsbezeichnung.Text = Mid(cmbLeistungscode.Text, 10, Len(cmbLeistungscode.Text) - 9)
                'Vorschlagswerte aus Leistungen anzeigen
                '-----------------------------------------
                LeistungenAnsaetzeLesen(Strings.Left(cmbLeistungscode.Text, 6))
                ' The unit is read only when the text is longer than the six-digit code, so a bare
                ' code keeps the previous unit label.
                If cmbLeistungscode.Text.Trim.Length > 6 Then
                    lblEinheit.Text = LeistungenEinheitLesen(Strings.Left(cmbLeistungscode.Text, 6))
                End If

                If cmbLeistungscode.Text.Trim.Length > 5 Then
                    gLstCode = Mid(cmbLeistungscode.Text, 1, 6)
                Else
                    gLstCode = "0"
                End If
                'Kommentar festhalten?
                If txtKommentar.Text.Trim.Length = 0 Then
                    txtKommentar.Text = funkLstKommentar(gLstCode)
                End If
                'Anzahl festhalten?
                If uneAnzahl.Value = 0 Then
                    uneAnzahl.Value = funkAnzahl(gLstCode)
                End If

                '  Alle Berehnungsmöglichkeiten in BerechnenL vereinigt
                Call BerechnenL()

                ' Feld für Frankenbetrag anzeigen und zur Erfassung freigeben
                If uneAnzahlFW.Visible Then
                    If cmbLeistungscode.Text.Trim.Length > 6 Then
                        intGetLeistungCode = Strings.Left(cmbLeistungscode.Text, 6)
                    Else
                        intGetLeistungCode = 0
                    End If
                    If intGetLeistungCode >= 400000 And intGetLeistungCode < 700000 Then
                        uneAnzahlFW.Enabled = True
                        cmbWaehrung.Enabled = True
                    Else
                        uneAnzahlFW.Enabled = False
                        cmbWaehrung.Enabled = False
                    End If
                End If
                If gTabLstBez And intLastKey = Keys.Tab Then

                End If
            Else
                MsgBox("Bitte eine gültige Leistung wählen!", MsgBoxStyle.Exclamation, "SIEMI")
                cmbLeistungscode.SelectAll()
                cmbLeistungscode.Focus()
            End If
        ElseIf cmbLeistungscode.Text.Trim.Length > 0 Then
            MsgBox("Bitte zuerst " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            cmbLeistungsbezeichnung.Text = ""
            cmbLeistungscode.Text = ""
            cmbLeistungscode.SelectedIndex = -1
            cmbLeistungsbezeichnung.SelectedIndex = -1
        End If
        'Invalid bei Abbruch nach Wechsel zwischen Leistungsbez/Code
        If cmbLeistungscode.SelectedIndex < 0 Then
            cmbLeistungscode.SelectedIndex = -1
            cmbLeistungsbezeichnung.SelectedIndex = -1
        End If

        'Letzter Feldname merken(zur Identifikation bei FH)
        '-----------------------------------------------
        intLastField = CShort(sender.tabindex)
    End Sub

    'Leistungssätze ermitteln, Einheit lesen, Preis berechnen, gegebenenfalls Berechnungsfelder bereinigen
    '---------------------------------------
    Private Sub cmbLeistungscode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLeistungscode.SelectionChanged

        If cmbLeistungscode.Text.Trim.Length > 0 And cmbLeistungscode.Items.Count > 0 Then
            ' The name is split from the code text the same way as in cmbLeistungscode_Leave,
            ' dropping characters 7 to 9.
            cmbLeistungsbezeichnung.Text = Mid(cmbLeistungscode.Text, 10, Len(cmbLeistungscode.Text) - 9)
            LeistungenAnsaetzeLesen(Strings.Left(cmbLeistungscode.Text, 6))
            lblEinheit.Text = LeistungenEinheitLesen(Strings.Left(cmbLeistungscode.Text, 6))
            ' Erfasstenstand wieder anzeigen, falls Datensatz MarkiertForBearbeitung
            BerechnenL()
            '   Wert Block=2 falls status (ID97) =2 = blockiert weil in Abrechnung
            AnzeigeWennStdEinAus()
            '   Tabindex initialisieren
            '-------------------------------------------------------------------

            ' Tabindex setzen, sonst springt Cursor in Anzahl, wenn An... aufgrund text und Selektion nicht focus
            'hat
            cmbLeistungsbezeichnung.TabIndex = 107

        ElseIf cmbLeistungscode.Text.Trim.Length > 0 Then
            MsgBox("Bitte zuerst " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            cmbLeistungsbezeichnung.Text = ""
            cmbLeistungscode.Text = ""
            cmbLeistungscode.SelectedIndex = -1
            cmbLeistungsbezeichnung.SelectedIndex = -1
        End If
        ' SeiteGeaendert runs on every selection change, including an empty selection and the
        ' branch that shows the message and clears both combos.
        SeiteGeaendert()


    End Sub
End Class
