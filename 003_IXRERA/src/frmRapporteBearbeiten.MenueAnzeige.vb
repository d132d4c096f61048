' Loads hourly rates for a service code and for a project from SQL Server, decides which rate the
' report entry shows, and lays out the report form from menu toggles. LeistungenAnsaetzeLesen and
' ProjekteStdAns_Nr_Lesen fill the shared fields dblstdAnsLst, intStdAnsLstNr, dblstdAnsPro and
' intStdAnsProNr, which must be read before BerechnenL, BerechnenP or a rate-number change picks
' an amount. The amount comes from the project ("P"), the service ("L", "LM") or dblstdAnsMit
' ("M"), and lblAnsVon records which one. The menu handlers flip check marks and tab order, then
' call AnzeigeAnpassen, which stacks the visible rows below cmbAnsatzNr and copies the check marks
' into global flags.
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.SqlClient

Partial Public Class frmRapporteBearbeiten
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the service row for strCode within company gFirma. The code is passed as a parameter,
    ''' and FirmaId is concatenated into the text. If several rows match, each pass overwrites the
    ''' fields, so the last row wins. The connection is opened outside the Try, so a failed Open
    ''' reaches the caller, while reader errors only show a message box and keep the rates read so
    ''' far.
    ''' </summary>
    Private Sub LeistungenAnsaetzeLesen(ByVal strCode As String)
        Dim strSQL As String
        Dim i As Short
        Dim dblFaktor As Double

        ' All eight rates, the rate number and the factor start at 0, so a blank code or a missing
        ' row leaves zeros. dblstdAnsLst needs at least eight entries.
        For i = 0 To 7
            dblstdAnsLst(i) = 0
        Next
        intStdAnsLstNr = 0

        uneFaktorBetrag.Value = 0

        ' A blank or all-space code skips the query and keeps the zeros set above.
        If strCode.Trim.Length > 0 Then
            If myDatabase = "MSSQL" Then

                Dim sqlConnect As New SqlClient.SqlConnection
                Dim sqlCommand As New SqlClient.SqlCommand
                strSQL = "SELECT LeistungenCode, " &
                    "StundenAnsatz1, StundenAnsatz2, StundenAnsatz3, StundenAnsatz4, StundenAnsatz5, StundenAnsatz6, StundenAnsatz7, StundenAnsatz8, StundenAnsatzNr, " &
                    "Faktor from mLeistungen where FirmaId = " & gFirma

                strSQL = strSQL & " AND LeistungenCode = @LeistungenCode"

                sqlConnect.ConnectionString = myConnectionString
                sqlConnect.Open()
                Try
                    sqlCommand.Connection = sqlConnect
                    sqlCommand.CommandText = strSQL
                    sqlCommand.Parameters.AddWithValue("@LeistungenCode", strCode)
                    Dim myReader As SqlClient.SqlDataReader = sqlCommand.ExecuteReader()

                    Do While myReader.Read()
                        ' Columns 1 to 8 fill rate slots 0 to 7, and column 0 (the code itself) is
                        ' not used. GetDouble does no conversion, so a column that is not a float
                        ' type throws and ends up in the Catch.
                        If myReader.IsDBNull(1) Then dblstdAnsLst(0) = 0 Else dblstdAnsLst(0) = myReader.GetDouble(1)
                        If myReader.IsDBNull(2) Then dblstdAnsLst(1) = 0 Else dblstdAnsLst(1) = myReader.GetDouble(2)
                        If myReader.IsDBNull(3) Then dblstdAnsLst(2) = 0 Else dblstdAnsLst(2) = myReader.GetDouble(3)
                        If myReader.IsDBNull(4) Then dblstdAnsLst(3) = 0 Else dblstdAnsLst(3) = myReader.GetDouble(4)
                        If myReader.IsDBNull(5) Then dblstdAnsLst(4) = 0 Else dblstdAnsLst(4) = myReader.GetDouble(5)
                        If myReader.IsDBNull(6) Then dblstdAnsLst(5) = 0 Else dblstdAnsLst(5) = myReader.GetDouble(6)
                        If myReader.IsDBNull(7) Then dblstdAnsLst(6) = 0 Else dblstdAnsLst(6) = myReader.GetDouble(7)
                        If myReader.IsDBNull(8) Then dblstdAnsLst(7) = 0 Else dblstdAnsLst(7) = myReader.GetDouble(8)

                        ' The service's default rate number, which BerechnenL falls back to when
                        ' the chosen slot holds no service rate.
                        If myReader.IsDBNull(9) Then intStdAnsLstNr = 0 Else intStdAnsLstNr = myReader.GetInt32(9)
                        If myReader.IsDBNull(10) Then dblFaktor = 0 Else dblFaktor = myReader.GetDouble(10)

                    Loop
                    myReader.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, vbCritical, "SIEMI")
                End Try

                sqlConnect.Close()

                ' This runs after the connection is closed, so a failed read still sets the factor
                ' field, to 0 if the factor column was never reached.
                uneFaktorBetrag.Value = dblFaktor

            Else
                If myDatabase = "Pervasive" Then
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the project's rate number and amount for strCode. The defaults are amount 0 and number
    ''' 1, so a blank code or a missing project leaves number 1.
    ''' </summary>
    Private Sub ProjekteStdAns_Nr_Lesen(ByVal strCode As String)
        Dim strSQL As String

        dblstdAnsPro = 0
        intStdAnsProNr = 1

        If strCode.Trim.Length > 0 Then
            If myDatabase = "MSSQL" Then
                Dim sqlConnect As New SqlClient.SqlConnection
                Dim sqlCommand As New SqlClient.SqlCommand

                sqlConnect.ConnectionString = myConnectionString
                sqlConnect.Open()
                Try
                    If strCode.Trim.Length > 0 Then
                        strSQL = "SELECT ProjekteId,AnsatzNummer,AnsatzBetrag from mProjekte where FirmaId = " & gFirma

                        strSQL = strSQL & " AND ProjekteCode = @ProjekteCode"
                        sqlCommand.Connection = sqlConnect
                        sqlCommand.CommandText = strSQL
                        sqlCommand.Parameters.AddWithValue("@ProjekteCode", strCode)
                        Dim myReader As SqlClient.SqlDataReader = sqlCommand.ExecuteReader()
                        Do While myReader.Read()
                            ' CShort narrows the Int32 column, so a stored value above 32767
                            ' throws and is reported by the Catch.
                            If Not myReader.IsDBNull(1) Then intStdAnsProNr = CShort(myReader.GetInt32(1))
                            ' GetValue returns an Object that is converted implicitly to Double
                            ' when assigned.
                            If Not myReader.IsDBNull(2) Then dblstdAnsPro = myReader.GetValue(2)
                        Loop
                        myReader.Close()
                    End If
                Catch ex As Exception
                    MsgBox(gProjektBezeichnungEZ & "-Daten lesen: " & ex.Message, vbCritical, "SIEMI")
                End Try

                sqlConnect.Close()

            Else
                If myDatabase = "Pervasive" Then
                End If
            End If
        End If

        ' Runs even for a blank code. For example, with no project and the combo showing "4", the
        ' combo is reset to "1". A manual rate ("9") is left untouched.
        If cmbAnsatzNr.Text <> "9" Then cmbAnsatzNr.Text = CStr(intStdAnsProNr)
    End Sub

    ''' <summary>
    ''' Out-of-range project numbers fall back to 1, so 0 or 12 act as 1. Number 9 shows the
    ''' project's own amount. Any other number copies the employee rate at that slot: for example, 3
    ''' reads dblstdAnsMit(2) and marks it "M".
    ''' </summary>
    Private Sub BerechnenP()
        If intStdAnsProNr < 1 Or intStdAnsProNr > 9 Then intStdAnsProNr = 1
        If cmbAnsatzNr.Text <> "9" Then
            If intStdAnsProNr = 9 Then
                uneAnsatzBetrag.Value = dblstdAnsPro
                lblAnsVon.Text = "P"
            Else
                cmbAnsatzNr.Text = CStr(intStdAnsProNr)
                uneAnsatzBetrag.Value = dblstdAnsMit(intStdAnsProNr - 1)
                lblAnsVon.Text = "M"
            End If
        End If
    End Sub
    ''' <summary>
    ''' The combo text must be a number from 1 to 8. An empty text makes CInt throw, and "0" would
    ''' index slot -1. The precedence is a positive service rate in the chosen slot ("L"), then the
    ''' service default number ("LM"), then the employee rate in the same slot ("M"). Example: combo
    ''' "2", dblstdAnsLst(1) = 0, intStdAnsLstNr = 4 switches the combo to "4" and shows
    ''' dblstdAnsMit(3).
    ''' </summary>
    Private Sub BerechnenL()
        Dim intLeistungsAnsatz As Short

        If cmbAnsatzNr.Text.Trim <> "9" Then
            intLeistungsAnsatz = CInt(cmbAnsatzNr.Text.Trim) - 1
            If dblstdAnsLst(intLeistungsAnsatz) > 0 Then
                uneAnsatzBetrag.Value = dblstdAnsLst(intLeistungsAnsatz)
                lblAnsVon.Text = "L"
            Else
                If intStdAnsLstNr > 0 Then
                    cmbAnsatzNr.Text = CStr(intStdAnsLstNr)
                    uneAnsatzBetrag.Value = dblstdAnsMit(intStdAnsLstNr - 1)
                    lblAnsVon.Text = "LM"
                Else
                    uneAnsatzBetrag.Value = dblstdAnsMit(intLeistungsAnsatz)
                    lblAnsVon.Text = "M"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the employee's total quantity for the chosen date, counting only service codes
    ''' 100000–399999 and 900000–999999. Dates not after gdtpLeer do nothing at all, including no
    ''' call to Seite1Geaendert.
    ''' </summary>
    Private Sub dtpRapDat_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strSQL As String
        Dim dblGesMinuten As Double = 0

        If dtpRapDat.Value > gdtpLeer Then
            strSQL = "SELECT Sum(Anzahl)AS SumAnzahl from mrapporte,mLeistungen"
            strSQL = strSQL & " where MitarbeiterId = " & intMitarbeiterId
            strSQL = strSQL & " and RapporteDatum = @RapporteDatum"
            ' Billing type "1" also counts rows of type 0. Any other value is concatenated and
            ' matched exactly.
            If gFakturenArt = "1" Then
                strSQL = strSQL & " and (FakturenArt = 0 or FakturenArt = 1)"
            Else
                strSQL = strSQL & " and FakturenArt = " & gFakturenArt
            End If
            strSQL = strSQL & " and mrapporte.LeistungenId=mLeistungen.LeistungenId"
            strSQL = strSQL & " and ((mLeistungen.LeistungenCode between 100000 and 399999) or (mLeistungen.LeistungenCode between 900000 and 999999))"

            If myDatabase = "MSSQL" Then
                Dim sqlConnect As New SqlClient.SqlConnection
                Dim sqlCommand As New SqlClient.SqlCommand

                sqlConnect.ConnectionString = myConnectionString
                sqlConnect.Open()
                Try
                    sqlCommand.Connection = sqlConnect
                    sqlCommand.CommandText = strSQL
                    sqlCommand.Parameters.AddWithValue("@RapporteDatum", dtpRapDat.Value)
                    Dim myReader As SqlClient.SqlDataReader = sqlCommand.ExecuteReader()
                    Do While myReader.Read()
                        ' SUM yields NULL when no rows match, so the total stays 0 and is shown as
                        ' "0 Std." after formatting.
                        If Not myReader.IsDBNull(0) Then dblGesMinuten = myReader.GetDouble(0)
                    Loop
                    myReader.Close()
                Catch ex As Exception
                    MsgBox("Fehler bei der Berechnung des Tagestotales: " & ex.Message, vbCritical, "SIEMI")
                End Try

                sqlConnect.Close()

                txtSaldo.Text = fncSetFormatControl(CStr(dblGesMinuten)) & " Std."

            Else
                If myDatabase = "Pervasive" Then

                End If
            End If

            ' Called once the total has been shown, so the page is flagged as changed after every
            ' accepted date change.
            Seite1Geaendert()

        End If
    End Sub
    ''' <summary>
    ''' Toggles the check mark and relayouts. AnzeigeAnpassen reads Checked and stores it in the
    ''' matching global flag, so the flag only changes through that call. The next two handlers
    ''' follow the same pattern.
    ''' </summary>
    Private Sub mnuFWAusEin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFWAusEin.Click
        If mnuFWAusEin.Checked = True Then
            mnuFWAusEin.Checked = False
        Else
            mnuFWAusEin.Checked = True
        End If

        AnzeigeAnpassen()
    End Sub

    Private Sub mnuProInfoAusEin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProInfoAusEin.Click
        If mnuProInfoAusEin.Checked = True Then
            mnuProInfoAusEin.Checked = False
        Else
            mnuProInfoAusEin.Checked = True
        End If

        AnzeigeAnpassen()
    End Sub

    Private Sub mnuZeitAusEin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZeitAusEin.Click
        If mnuZeitAusEin.Checked = True Then
            mnuZeitAusEin.Checked = False
        Else
            mnuZeitAusEin.Checked = True
        End If

        AnzeigeAnpassen()
    End Sub
    ''' <summary>
    ''' The first six characters of the service code are parsed as a number, and a non-numeric
    ''' prefix makes CInt throw. Only codes below 400000 or from 900000 upward have their hours and
    ''' minutes fields touched.
    ''' </summary>
    Private Sub mnuZeitStdMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZeitStdMin.Click
        Dim intL As Integer
        Dim dblStd As Double

        If cmbLeistungscode.Text.Trim.Length = 0 Then
            intL = 0
        Else
            intL = CInt(Microsoft.VisualBasic.Left(cmbLeistungscode.Text, 6))
        End If

        If mnuZeitStdMin.Checked = True Then
            mnuZeitStdMin.Checked = False
            If intL < 400000 Or intL >= 900000 Then
                uneStunden.Text = "0"
                uneMinuten.Text = "0"
            End If
        Else
            mnuZeitStdMin.Checked = True
            If intL < 400000 Or intL >= 900000 Then
                ' Splits decimal hours into whole hours and rounded minutes. For example, 2.75
                ' becomes 2 hours and 45 minutes. Switching off instead sets both fields to "0".
                dblStd = CDbl(uneAnzahl.Text.Trim)
                uneStunden.Text = CStr(Math.Floor(dblStd))
                uneMinuten.Text = CStr(Math.Round((dblStd - CInt(uneStunden.Text)) * 60, 0))
            End If
        End If

        AnzeigeAnpassen()
    End Sub
    ''' <summary>
    ''' Checked places the field early in the tab order (here 2). Unchecked moves it to 102, so
    ''' tabbing reaches it only after the main fields. The global flag keeps the choice, and the
    ''' next three handlers do the same with 3/103, 4/104 and 6/106.
    ''' </summary>
    Private Sub mnuTabProNr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTabProNr.Click
        If mnuTabProNr.Checked = True Then
            mnuTabProNr.Checked = False
            cmbProjekteNummer.TabIndex = 102
            gTabProNr = False
        Else
            mnuTabProNr.Checked = True
            cmbProjekteNummer.TabIndex = 2
            gTabProNr = True
        End If
    End Sub

    Private Sub mnuTabAnsNr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTabAnsNr.Click
        If mnuTabAnsNr.Checked = True Then
            mnuTabAnsNr.Checked = False
            cmbAnsatzNr.TabIndex = 103
            gTabAnsNr = False
        Else
            mnuTabAnsNr.Checked = True
            cmbAnsatzNr.TabIndex = 3
            gTabAnsNr = True
        End If
    End Sub

    Private Sub mnuTabAnsBet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTabAnsBet.Click
        If mnuTabAnsBet.Checked = True Then
            mnuTabAnsBet.Checked = False
            uneAnsatzBetrag.TabIndex = 104
            gTabAnsBet = False
        Else
            mnuTabAnsBet.Checked = True
            uneAnsatzBetrag.TabIndex = 4
            gTabAnsBet = True
        End If
    End Sub

    Private Sub mnuTabLstBez_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTabLstBez.Click
        If mnuTabLstBez.Checked = True Then
            mnuTabLstBez.Checked = False
            cmbLeistungsbezeichnung.TabIndex = 106
            gTabLstBez = False
        Else
            mnuTabLstBez.Checked = True
            cmbLeistungsbezeichnung.TabIndex = 6
            gTabLstBez = True
        End If
    End Sub
    ''' <summary>
    ''' Row pitch intDIFF is the vertical gap between lblDatum and lblProjekt. Each optional row is
    ''' placed at cmbAnsatzNr.Top + intZ * intDIFF, and intZ grows only for rows that are shown.
    ''' Example: with the report year, foreign currency and times all on, the quantity row lands at
    ''' 2, currency at 3, times at 4 and the comment at 5.
    ''' </summary>
    Private Sub AnzeigeAnpassen()
        Dim intDIFF As Integer
        Dim intZ As Integer

        intDIFF = lblProjekt.Top - lblDatum.Top
        intZ = 1

        If gRapportJahr > 0 Then
            lblRapJahr.Text = gRapportZusatz
            txtRapJahr.Visible = True
            lblRapJahr.Visible = True
            intZ = intZ + 1
        Else
            txtRapJahr.Visible = False
            lblRapJahr.Visible = False
        End If
        If gRapProAnzahl = True Then
            lblProAnz.Visible = True
            uneProAnzahl.Visible = True
        Else
            lblProAnz.Visible = False
            uneProAnzahl.Visible = False
        End If
        If gRapRabatt = True Then
            lblRabatt.Visible = True
            uneRabatt.Visible = True
        Else
            lblRabatt.Visible = False
            uneRabatt.Visible = False
        End If

        ' Quantity, hours and minutes share one row whatever the settings. Which of them are
        ' visible is decided by the mnuZeitStdMin block below.
        uneAnzahl.Top = cmbAnsatzNr.Top + intZ * intDIFF
        lblAnzahl.Top = cmbAnsatzNr.Top + intZ * intDIFF
        lblEinheit.Top = cmbAnsatzNr.Top + intZ * intDIFF
        uneStunden.Top = cmbAnsatzNr.Top + intZ * intDIFF
        uneMinuten.Top = cmbAnsatzNr.Top + intZ * intDIFF
        lblMin.Top = cmbAnsatzNr.Top + intZ * intDIFF
        lblStd.Top = cmbAnsatzNr.Top + intZ * intDIFF
        intZ = intZ + 1

        If mnuFWAusEin.Checked = True Then
            lblFW.Top = cmbAnsatzNr.Top + intZ * intDIFF
            uneAnzahlFW.Top = cmbAnsatzNr.Top + intZ * intDIFF
            cmbWaehrung.Top = cmbAnsatzNr.Top + intZ * intDIFF
            lblFW.Visible = True
            uneAnzahlFW.Visible = True
            cmbWaehrung.Visible = True
            gFWAusEin = True
            intZ = intZ + 1
        Else
            lblFW.Visible = False
            uneAnzahlFW.Visible = False
            cmbWaehrung.Visible = False
            gFWAusEin = False
        End If

        ' Zeiten aus- oder einblenden
        If mnuZeitAusEin.Checked = True Then
            lblZeit.Visible = True
            txtZeitVon.Visible = True
            btnvonZeit.Visible = True
            txtZeitBis.Visible = True
            btnBisZeit.Visible = True
            gZeitAusEin = True

            lblZeit.Top = cmbAnsatzNr.Top + intZ * intDIFF
            txtZeitVon.Top = cmbAnsatzNr.Top + intZ * intDIFF
            btnvonZeit.Top = cmbAnsatzNr.Top + intZ * intDIFF
            txtZeitBis.Top = cmbAnsatzNr.Top + intZ * intDIFF
            btnBisZeit.Top = cmbAnsatzNr.Top + intZ * intDIFF

            intZ = intZ + 1
        Else
            lblZeit.Visible = False
            txtZeitVon.Visible = False
            btnvonZeit.Visible = False
            txtZeitBis.Visible = False
            btnBisZeit.Visible = False
            gZeitAusEin = False
        End If
        If mnuZeitStdMin.Checked = True Then
            lblStd.Visible = True
            lblMin.Visible = True
            uneStunden.Visible = True
            uneMinuten.Visible = True
            gZeitStdMin = True
        Else
            lblStd.Visible = False
            lblMin.Visible = False
            uneStunden.Visible = False
            uneMinuten.Visible = False
            gZeitStdMin = False
        End If

        ' Showing project info widens the form to 1000. Otherwise the form is 700 wide.
        If mnuProInfoAusEin.Checked = True Then
            gProInfoAusEin = True
            lblProInfo.Visible = True
            Me.Width = 1000
        Else
            gProInfoAusEin = False
            lblProInfo.Visible = False
            Me.Width = 700
        End If

        lblKommentar.Top = cmbAnsatzNr.Top + intZ * intDIFF
        txtKommentar.Top = cmbAnsatzNr.Top + intZ * intDIFF
        btnTextKons.Top = txtKommentar.Top
        btnValidieren.Top = btnTextKons.Top + btnTextKons.Size.Height + 5
        ' The comment box stretches to the form bottom, less the status label and one and a half
        ' rows. Int truncates, so an intDIFF of 25 leaves 37 pixels.
        txtKommentar.Height = Me.Height - txtKommentar.Top - ToolStripStatusLabel2.Height - Int(1.5 * intDIFF)
    End Sub

    ''' <summary>
    ''' CInt fails on empty or non-numeric text. Numbers outside 1–9 are treated as 1. Unlike
    ''' BerechnenL, this has no fallback to the service default number: a missing service rate goes
    ''' straight to the employee rate at the same slot.
    ''' </summary>
    Private Sub cmbAnsatzNr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAnsatzNr.SelectionChanged
        Dim intLeistungsAnsatz As Short

        intLeistungsAnsatz = CInt(cmbAnsatzNr.Text)
        If intLeistungsAnsatz < 1 Or intLeistungsAnsatz > 9 Then intLeistungsAnsatz = 1

        If intLeistungsAnsatz = 9 Then
            uneAnsatzBetrag.Value = dblstdAnsPro
            lblAnsVon.Text = "P"
        Else
            If dblstdAnsLst(intLeistungsAnsatz - 1) > 0 Then
                uneAnsatzBetrag.Value = dblstdAnsLst(intLeistungsAnsatz - 1)
                lblAnsVon.Text = "L"
            Else
                uneAnsatzBetrag.Value = dblstdAnsMit(intLeistungsAnsatz - 1)
                lblAnsVon.Text = "M"
            End If
        End If

        Seite1Geaendert()
    End Sub

    Private Sub txtAnsatzBetrag_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Remembers the amount on entry, so that leaving the field can tell whether the user
        ' edited it.
        dblStdAnsatzAlt = uneAnsatzBetrag.Value
    End Sub

    ''' <summary>
    ''' An edited amount switches the rate number to "9". The typed value is written back
    ''' afterwards, in case the combo change reruns cmbAnsatzNr_SelectedIndexChanged, which for 9
    ''' would load dblstdAnsPro. The remembered value is updated first, so a later exit without an
    ''' edit changes nothing.
    ''' </summary>
    Private Sub txtAnsatzBetrag_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If dblStdAnsatzAlt <> uneAnsatzBetrag.Value Then
            dblStdAnsatzAlt = uneAnsatzBetrag.Value
            cmbAnsatzNr.Text = "9"
            uneAnsatzBetrag.Value = dblStdAnsatzAlt
        End If
    End Sub

    ''' <summary>
    ''' Clears both labels, then shows Bemerkungen3 and Bemerkungen4 joined by " / ", skipping empty
    ''' or blank parts. If only the second part exists, the text starts with " / ". lblProInfo is
    ''' cleared here but not filled.
    ''' </summary>
    Private Sub ProInfoKurzEinlesen(ByVal strProjekteCode As String)
        Dim strSQL As String

        lblProInfo.Text = ""
        lblBemerkungen.Text = ""

        If myDatabase = "MSSQL" Then
            Dim sqlConnect As New SqlClient.SqlConnection
            Dim sqlCommand As New SqlClient.SqlCommand

            sqlConnect.ConnectionString = myConnectionString
            sqlConnect.Open()
            Try
                If strProjekteCode.Trim.Length > 0 Then
                    strSQL = "SELECT Bemerkungen3, Bemerkungen4"
                    strSQL = strSQL & " from mProjekte where FirmaId = " & gFirma

                    strSQL = strSQL & " AND ProjekteCode = @ProjekteCode"
                    sqlCommand.Connection = sqlConnect
                    sqlCommand.CommandText = strSQL
                    sqlCommand.Parameters.AddWithValue("@ProjekteCode", strProjekteCode)
                    Dim myReader As SqlClient.SqlDataReader = sqlCommand.ExecuteReader()
                    Do While myReader.Read()
                        If Not myReader.IsDBNull(0) Then
                            ' The trimmed length decides whether the part is shown, but the
                            ' untrimmed text is what goes into the label.
                            If myReader.GetString(0).Trim.Length > 0 Then lblBemerkungen.Text = myReader.GetString(0)
                        End If
                        If Not myReader.IsDBNull(1) Then
                            If myReader.GetString(1).Trim.Length > 0 Then lblBemerkungen.Text = lblBemerkungen.Text & " / " & myReader.GetString(1)
                        End If
                    Loop
                    myReader.Close()
                End If
                sqlCommand.Dispose()
            Catch ex As Exception
                MsgBox(ex.Message, vbCritical, "SIEMI")
            End Try

            sqlConnect.Close()
        Else
            If myDatabase = "Pervasive" Then

            End If
        End If

    End Sub

End Class
