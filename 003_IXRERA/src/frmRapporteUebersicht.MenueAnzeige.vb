' Part of the report overview form that reacts to its view menu, lays out the editing area and
' fills the rate and project-information fields. Each display toggle flips its menu item's Checked
' state and then calls AnzeigePosAnpassen. That method reads all those Checked states, mirrors
' them into the g-prefixed flags, shows or hides the matching controls and stacks the visible rows
' below cmbAnsatzNr. The tab-order toggles instead move a field between a low and a high TabIndex,
' and the rate handlers reapply the high value while their flag is off. Rate number and amount are
' kept in step by cmbAnsatzNr_SelectedIndexChanged, BerechnenL and the focus handlers of
' uneAnsatzBetrag, with lblAnsVon showing which table the amount came from. ProInfoEinlesen and
' ProInfoKurzEinlesen read the project's row from mProjekte over SQL Server into lblProInfo and
' lblBemerkungen.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

#Region "Functions/Methods"

    ''' <summary>
    ''' Picks the amount for the rate number in cmbAnsatzNr, falling back step by step: first
    ''' dblstdAnsLst at that number, then dblstdAnsMit at intStdAnsLstNr, then dblstdAnsMit at the
    ''' number read for the project. Number 9 is left alone, so an amount entered by hand stays.
    ''' lblAnsVon records the source as L, LM or PM.
    ''' </summary>
    Private Sub BerechnenL()
        Dim iAnsNr As Short

        If cmbAnsatzNr.Text.Trim() <> "9" Then
            ' Rate numbers are 1-based and the arrays 0-based, so text "3" reads index 2. The text
            ' must convert to a number, or CInt throws.
            iAnsNr = CInt(cmbAnsatzNr.Text.Trim()) - 1
            If dblstdAnsLst(iAnsNr) > 0 Then
                uneAnsatzBetrag.Value = dblstdAnsLst(iAnsNr)
                lblAnsVon.Text = "L"
            ElseIf intStdAnsLstNr > 0 Then
                ' Replaces the chosen number with intStdAnsLstNr, and the amount is then read by
                ' that number, not by the one the user picked.
                cmbAnsatzNr.Text = intStdAnsLstNr
                uneAnsatzBetrag.Value = dblstdAnsMit(intStdAnsLstNr - 1)
                lblAnsVon.Text = "LM"
            Else
                ProjekteStdAns_Nr_Lesen(cmbProjekteCode.Text)
                ' Whatever intStdAnsProNr holds after the call is used; any value outside 1 to 9
                ' is forced to 1, so the SelectedIndex and array index below stay in range.
                If intStdAnsProNr < 1 Or intStdAnsProNr > 9 Then
                    intStdAnsProNr = 1
                End If
                ' SelectedIndex is zero-based, so number 4 selects the fourth entry.
                cmbAnsatzNr.SelectedIndex = intStdAnsProNr - 1
                uneAnsatzBetrag.Value = dblstdAnsMit(intStdAnsProNr - 1)
                lblAnsVon.Text = "PM"
            End If
        End If
    End Sub

#End Region

#Region "Events"


    ''' <summary>
    ''' Same pattern for each display toggle: flip Checked, then let AnzeigePosAnpassen rebuild the
    ''' layout from all menu states at once.
    ''' </summary>
    Private Sub mnuFWAusEin_Click(sender As Object, e As EventArgs) Handles mnuFWAusEin.Click
        If mnuFWAusEin.Checked = True Then
            mnuFWAusEin.Checked = False
        Else
            mnuFWAusEin.Checked = True
        End If
        Call AnzeigePosAnpassen()
    End Sub

    Private Sub mnuProInfoAusEin_Click(sender As Object, e As EventArgs) Handles mnuProInfoAusEin.Click
        If mnuProInfoAusEin.Checked = True Then
            mnuProInfoAusEin.Checked = False
        Else
            mnuProInfoAusEin.Checked = True
        End If
        Call AnzeigePosAnpassen()
    End Sub

    Private Sub mnuProVorschau_Click(sender As Object, e As EventArgs) Handles mnuProVorschau.Click
        If mnuProVorschau.Checked = True Then
            mnuProVorschau.Checked = False
            ' The flag is set here and written again from the menu state in AnzeigePosAnpassen.
            gProVorschauAusEin = False
        Else
            mnuProVorschau.Checked = True
            gProVorschauAusEin = True
        End If
        Call AnzeigePosAnpassen()
    End Sub

    Private Sub mnuZeitAusEin_Click(sender As Object, e As EventArgs) Handles mnuZeitAusEin.Click
        If mnuZeitAusEin.Checked = True Then
            mnuZeitAusEin.Checked = False
        Else
            mnuZeitAusEin.Checked = True
        End If
        Call AnzeigePosAnpassen()
    End Sub

    Private Sub mnuTageszeitEinAus_Click(sender As Object, e As EventArgs) Handles mnuTageszeitEinAus.Click
        If mnuTageszeitEinAus.Checked = True Then
            mnuTageszeitEinAus.Checked = False
        Else
            mnuTageszeitEinAus.Checked = True
        End If
        Call AnzeigePosAnpassen()
    End Sub

    ''' <summary>
    ''' Toggles the hours/minutes fields. intLstBez is the first six characters of cmbLeistungscode,
    ''' converted implicitly under Option Strict Off; a text that does not start with digits makes
    ''' that conversion throw.
    ''' </summary>
    Private Sub mnuZeitStdMin_Click(sender As Object, e As EventArgs) Handles mnuZeitStdMin.Click
        Dim intLstBez As Integer

        If cmbLeistungscode.Text.Trim().Length = 0 Then
            intLstBez = 0
        Else
            intLstBez = Strings.Left(cmbLeistungscode.Text, 6)
        End If
        If mnuZeitStdMin.Checked = True Then
            mnuZeitStdMin.Checked = False
            ' Switching off clears the fields only for codes below 400000 or from 900000 up; codes
            ' from 400000 to 899999 keep their values.
            If intLstBez < 400000 Or intLstBez >= 900000 Then
                uneStunden.Value = 0
                uneMinuten.Value = 0
            End If
        Else
            mnuZeitStdMin.Checked = True
            ' Switching on splits uneAnzahl into whole hours and minutes for codes outside 400000
            ' to 899999; codes inside that range get zeros.
            If intLstBez < 400000 Or intLstBez >= 900000 Then
                Dim h As Double

                h = uneAnzahl.Value
                ' Negative amounts are split on their absolute value and both parts negated: -1.5
                ' gives -1 hour and -30 minutes, while 2.75 gives 2 hours and 45 minutes.
                If h < 0 Then
                    uneStunden.Value = -Math.Floor(Math.Abs(h))
                    uneMinuten.Value = -Math.Round((Math.Abs(h) - Math.Abs(uneStunden.Value)) * 60, 0)
                Else
                    uneStunden.Value = Math.Floor(h)
                    uneMinuten.Value = Math.Round((h - uneStunden.Value) * 60, 0)
                End If
            Else
                uneStunden.Value = 0
                uneMinuten.Value = 0
            End If

        End If
        Call AnzeigePosAnpassen()
    End Sub

    ''' <summary>
    ''' Checked puts the field early in the tab order (5); unchecked moves it behind the others
    ''' (105). gTabProNr keeps the choice, and the other tab toggles use 8/108, 9/109 and 7/107 the
    ''' same way.
    ''' </summary>
    Private Sub mnuTabProNr_Click(sender As Object, e As EventArgs) Handles mnuTabProNr.Click
        If mnuTabProNr.Checked = True Then
            mnuTabProNr.Checked = False
            cmbProjekteNummer.TabIndex = 105
            gTabProNr = False
        Else
            mnuTabProNr.Checked = True
            cmbProjekteNummer.TabIndex = 5
            gTabProNr = True
        End If
    End Sub

    ''' <summary>
    ''' The high value 108 is reapplied by cmbAnsatzNr_SelectedIndexChanged whenever gTabAnsNr is
    ''' False.
    ''' </summary>
    Private Sub mnuTabAnsNr_Click(sender As Object, e As EventArgs) Handles mnuTabAnsNr.Click
        If mnuTabAnsNr.Checked = True Then
            mnuTabAnsNr.Checked = False
            cmbAnsatzNr.TabIndex = 108
            gTabAnsNr = False
        Else
            mnuTabAnsNr.Checked = True
            cmbAnsatzNr.TabIndex = 8
            gTabAnsNr = True
        End If
    End Sub

    ''' <summary>
    ''' The high value 109 is reapplied each time uneAnsatzBetrag is left while gTabAnsBet is False.
    ''' </summary>
    Private Sub mnuTabAnsBet_Click(sender As Object, e As EventArgs) Handles mnuTabAnsBet.Click
        If mnuTabAnsBet.Checked = True Then
            mnuTabAnsBet.Checked = False
            uneAnsatzBetrag.TabIndex = 109
            gTabAnsBet = False
        Else
            mnuTabAnsBet.Checked = True
            uneAnsatzBetrag.TabIndex = 9
            gTabAnsBet = True
        End If
    End Sub

    Private Sub mnuTabLstBez_Click(sender As Object, e As EventArgs) Handles mnuTabLstBez.Click
        If mnuTabLstBez.Checked = True Then
            mnuTabLstBez.Checked = False
            cmbLeistungsbezeichnung.TabIndex = 107
            gTabLstBez = False
        Else
            mnuTabLstBez.Checked = True
            cmbLeistungsbezeichnung.TabIndex = 7
            gTabLstBez = True
        End If
    End Sub

    ''' <summary>
    ''' Only flips the menu and gJJJJKW; no layout change follows.
    ''' </summary>
    Private Sub mnuJJJJKW_Click(sender As Object, e As EventArgs) Handles mnuJJJJKW.Click
        If mnuJJJJKW.Checked = True Then
            mnuJJJJKW.Checked = False
            gJJJJKW = False
        Else
            mnuJJJJKW.Checked = True
            gJJJJKW = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the whole layout from form height, DPI factor and menu states; every display toggle
    ''' ends here, so all placement rules live in one method. Form height is split into sixteenths:
    ''' seven for PanelUebersicht, eight for PanelBearbeiten starting at 8/16. With height 800 at
    ''' factor 96 the overview panel is 350 high, and the edit panel starts at 400 and is 400 high.
    ''' </summary>
    Public Sub AnzeigePosAnpassen()
        ' Grid Definieren und Koordinaten
        Dim iGridTop As Integer, iDiffzeilen As Integer, iZeile As Integer
        ' Pixel constants are scaled by gDPI_Faktor/96, so at 96 they stay as written; height 800
        ' gives iGridTop = 350 + 5 = 355.
        iGridTop = Math.Round(Me.Height / 16 * 7) + Math.Round(5 / 96 * gDPI_Faktor)
        PanelUebersicht.Height = Math.Round(Me.Height / 16 * 7)
        PanelBearbeiten.Height = Math.Round(Me.Height / 16 * 8)
        PanelBearbeiten.Top = Math.Round(Me.Height / 16 * 8)
        DataGridRapport.Top = btnDelete.Top + btnDelete.Height + Math.Round(10 / 96 * gDPI_Faktor)
        DataGridRapport.Left = lblKurzz.Location.X
        ' Multiplication binds first: the width is the tab width less twice lblKurzz's X, scaled
        ' by the DPI factor.
        DataGridRapport.Width = Math.Round(TabPage1.Width - lblKurzz.Location.X * 2 / 96 * gDPI_Faktor)
        DataGridRapport.Height = PanelUebersicht.Height - lblKurzz.Top - lblKurzz.Height - Math.Round(20 / 96 * gDPI_Faktor)

        Dim iHoeheDiffBtnPanel As Integer, iHoeheDiffBtnLabelVisa As Integer
        ' Half the height difference centres the shorter controls on the button row: a 30-pixel
        ' button and a 20-pixel label give an offset of 5.
        iHoeheDiffBtnPanel = Math.Round((btnNeuSave.Height - PanelTageszeiten.Height) / 2)
        iHoeheDiffBtnLabelVisa = Math.Round((btnNeuSave.Height - lblFakturiert.Height) / 2)
        btnNeuSave.Top = iGridTop
        btnQuit.Top = iGridTop
        btnEinstellungen.Top = iGridTop
        PanelTageszeiten.Top = iGridTop + iHoeheDiffBtnPanel
        lblFakturiert.Top = iGridTop + iHoeheDiffBtnLabelVisa
        lblRapportArt.Top = iGridTop + iHoeheDiffBtnLabelVisa
        lblVisum1abgegeben.Top = iGridTop + iHoeheDiffBtnLabelVisa

        ' Row pitch is the designer distance between two labels. iZeile counts rows below
        ' cmbAnsatzNr and grows by one for each visible optional row, so hidden rows leave no gap.
        iDiffzeilen = lblProjekt.Top - lblDatum.Top
        iZeile = 1

        ' The extra report field takes a row only when gRapportJahr is positive; its own Top is
        ' not set here, only the rows below it move.
        If gRapportJahr > 0 Then
            lblRapZusatz.Text = gRapportZusatz
            txtRapZusatz.Visible = True
            lblRapZusatz.Visible = True
            iZeile = iZeile + 1
        Else
            txtRapZusatz.Visible = False
            lblRapZusatz.Visible = False
        End If
        ' These two options change visibility only; the quantity controls share the Anzahl row and
        ' add none.
        If gRapProAnzahl = True Then
            lblProAnz.Visible = True
            uneProAnzahl.Visible = True
            mnuProAnzahl.Visible = True
        Else
            lblProAnz.Visible = False
            uneProAnzahl.Visible = False
            mnuProAnzahl.Visible = False
        End If
        If gRapRabatt = True Then
            lblRabatt.Visible = True
            uneRabatt.Visible = True
            mnuRabatt.Visible = True
        Else
            lblRabatt.Visible = False
            uneRabatt.Visible = False
            mnuRabatt.Visible = False
        End If
        ' Example: pitch 25, cmbAnsatzNr.Top 100, extra field shown, FW on, time off puts Anzahl
        ' at 150, FW at 175 and Kommentar at 200.
        uneAnzahl.Top = cmbAnsatzNr.Top + iZeile * iDiffzeilen
        cbAnzahlFesthalten.Top = uneAnzahl.Top
        lblAnzahl.Top = uneAnzahl.Top
        lblProAnz.Top = uneAnzahl.Top
        uneProAnzahl.Top = uneAnzahl.Top
        lblEinheit.Top = cmbAnsatzNr.Top + iZeile * iDiffzeilen
        uneStunden.Top = cmbAnsatzNr.Top + iZeile * iDiffzeilen
        uneMinuten.Top = cmbAnsatzNr.Top + iZeile * iDiffzeilen
        lblMin.Top = cmbAnsatzNr.Top + iZeile * iDiffzeilen
        lblStd.Top = cmbAnsatzNr.Top + iZeile * iDiffzeilen
        iZeile = iZeile + 1
        If mnuFWAusEin.Checked = True Then
            lblFW.Top = cmbAnsatzNr.Top + iZeile * iDiffzeilen
            uneAnzahlFW.Top = cmbAnsatzNr.Top + iZeile * iDiffzeilen
            cmbWaehrung.Top = cmbAnsatzNr.Top + iZeile * iDiffzeilen
            lblFW.Visible = True
            uneAnzahlFW.Visible = True
            cmbWaehrung.Visible = True
            gFWAusEin = True
            iZeile = iZeile + 1
        Else
            lblFW.Visible = False
            uneAnzahlFW.Visible = False
            cmbWaehrung.Visible = False
            gFWAusEin = False
        End If

        If mnuZeitAusEin.Checked = True Then
            lblZeit.Visible = True
            txtZeitVon.Visible = True
            btnvonZeit.Visible = True
            txtZeitBis.Visible = True
            btnBisZeit.Visible = True
            mnuZeitAusGrid.Visible = True
            mnuZeitEinGrid.Visible = True
            gZeitAusEin = True
            lblZeit.Top = cmbAnsatzNr.Top + iZeile * iDiffzeilen
            txtZeitVon.Top = cmbAnsatzNr.Top + iZeile * iDiffzeilen
            ' The buttons sit 3 pixels higher than the text boxes of the same row.
            btnvonZeit.Top = cmbAnsatzNr.Top - 3 + iZeile * iDiffzeilen
            txtZeitBis.Top = cmbAnsatzNr.Top + iZeile * iDiffzeilen
            btnBisZeit.Top = cmbAnsatzNr.Top - 3 + iZeile * iDiffzeilen
            iZeile = iZeile + 1
        Else
            lblZeit.Visible = False
            txtZeitVon.Visible = False
            btnvonZeit.Visible = False
            txtZeitBis.Visible = False
            btnBisZeit.Visible = False
            mnuZeitAusGrid.Visible = False
            mnuZeitEinGrid.Visible = False
            gZeitAusEin = False
        End If

        ' Tageszeiten and Std/Min change only visibility and flags; they add no row.
        If mnuTageszeitEinAus.Checked = True Then
            gTageszeitenEinAus = True
            PanelTageszeiten.Visible = True
        Else
            gTageszeitenEinAus = False
            PanelTageszeiten.Visible = False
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

        ' Projektinfo Panel und Kommentarfeld anpassen
        If mnuProInfoAusEin.Checked = True Then
            gProInfoAusEin = True
            PanelInfo.Visible = True
        Else
            gProInfoAusEin = False
            PanelInfo.Visible = False
        End If

        ' Re-reads the menu state, so the flag matches it whenever the layout is rebuilt,
        ' including calls from outside the menu handlers.
        If mnuProVorschau.Checked = True Then
            gProVorschauAusEin = True
        Else
            gProVorschauAusEin = False
        End If

        ' Above factor 100 the info panel takes 72% of the edit panel, otherwise 75%, less a term
        ' that shrinks as the form grows: height 800 at factor 96 gives 12/800*670 ≈ 10, so a
        ' 400-pixel edit panel yields 300 - 10 = 290.
        If gDPI_Faktor > 100 Then
            PanelInfo.Height = Math.Round(PanelBearbeiten.Height / 100 * 72) - Math.Round(12 / Me.Height * 670 / 96 * gDPI_Faktor)
        Else
            PanelInfo.Height = Math.Round(PanelBearbeiten.Height / 100 * 75) - Math.Round(12 / Me.Height * 670 / 96 * gDPI_Faktor)
        End If

        ' The comment box takes the next free row and stretches to the bottom of PanelInfo, so its
        ' height shrinks with every optional row shown above it.
        lblKommentar.Top = cmbAnsatzNr.Top + iZeile * iDiffzeilen
        txtKommentar.Top = cmbAnsatzNr.Top + iZeile * iDiffzeilen
        cbTextFest.Top = txtKommentar.Top
        btnTextKons.Top = txtKommentar.Top + btnTextKons.Size.Height
        btnValidieren.Top = btnTextKons.Top + btnTextKons.Size.Height + 5
        txtKommentar.Height = PanelInfo.Height - (txtKommentar.Top - PanelInfo.Top)
        lblProInfo.Height = PanelInfo.Height - Math.Round(12 / 96 * gDPI_Faktor)
        ' The status labels line up with pbBudget, offset by PanelInfo's left edge.
        lblRapportArt.Left = PanelInfo.Left + pbBudget.Left
        lblFakturiert.Left = PanelInfo.Left + pbBudget.Left
        lblVisum1abgegeben.Left = PanelInfo.Left + pbBudget.Left
        ' With preview on, the recent entries are shown; with it off, every open child form named
        ' frmRapporteUebersichtProjekt is closed. This branch needs ParentForm to be set.
        If mnuProVorschau.Checked = True Then
            Call LetzteProjektLeistungenAnzeigen(0)
        Else
            If Me.ParentForm.MdiChildren.Length > 0 Then
                ' MdiChildren is re-read on each pass, so counting down keeps i inside the array
                ' as closed forms drop out of it.
                For i As Integer = Me.ParentForm.MdiChildren.Length - 1 To 0 Step -1
                    If Me.ParentForm.MdiChildren(i).Name = "frmRapporteUebersichtProjekt" Then
                        Me.ParentForm.MdiChildren(i).Close()
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing while bolChange is False. Number 9 takes the amount dblstdAnsPro; 1 to 8 take
    ''' dblstdAnsLst when it is positive, else dblstdAnsMit. Out-of-range numbers are treated as 1.
    ''' Unlike BerechnenL there is no fallback to intStdAnsLstNr.
    ''' </summary>
    Private Sub cmbAnsatzNr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAnsatzNr.SelectionChanged
        If bolChange = False Then Exit Sub

        Dim iAnsNr As Short
        iAnsNr = CInt(cmbAnsatzNr.Text)
        If iAnsNr < 1 Or iAnsNr > 9 Then iAnsNr = 1
        If iAnsNr = 9 Then
            uneAnsatzBetrag.Value = dblstdAnsPro
            lblAnsVon.Text = "P"
        Else
            If dblstdAnsLst(iAnsNr - 1) > 0 Then
                uneAnsatzBetrag.Value = dblstdAnsLst(iAnsNr - 1)
                lblAnsVon.Text = "L"
            Else
                uneAnsatzBetrag.Value = dblstdAnsMit(iAnsNr - 1)
                lblAnsVon.Text = "M"
            End If
        End If
        ' The change is reported through SeiteGeaendert only after the amount and its source label
        ' are updated.
        Call SeiteGeaendert()
        If gTabAnsNr = False Then
            cmbAnsatzNr.TabIndex = 108
        End If
    End Sub

    ''' <summary>
    ''' Remembers the amount on entering, so the Leave handler can tell whether the user changed it.
    ''' </summary>
    Private Sub uneAnsatzBetrag_GotFocus(sender As Object, e As EventArgs) Handles uneAnsatzBetrag.Enter
        dblStdAnsatzAlt = uneAnsatzBetrag.Value
    End Sub

    Private Sub uneAnsatzBetrag_LostFocus(sender As Object, e As EventArgs) Handles uneAnsatzBetrag.Leave
        ' A changed amount matches no table, so the rate number switches to 9.
        If dblStdAnsatzAlt <> uneAnsatzBetrag.Value Then
            dblStdAnsatzAlt = uneAnsatzBetrag.Value
            ' Setting the text can raise SelectionChanged, whose handler writes dblstdAnsPro into
            ' the amount; writing the saved value back afterwards keeps the typed amount.
            cmbAnsatzNr.Text = "9"
            uneAnsatzBetrag.Value = dblStdAnsatzAlt
        End If

        If gTabAnsBet = False Then
            uneAnsatzBetrag.TabIndex = 109
        End If
        ' Late-bound under Option Strict Off; stores the TabIndex of the field just left.
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Reads only Bemerkungen3 and Bemerkungen4 into lblBemerkungen, joined by " / ": "A" and "B"
    ''' give "A / B", while a blank first column with "B" gives " / B". An empty code or a database
    ''' other than MSSQL leaves the label empty and hidden. Query errors go to a message box; the
    ''' connection is opened before the Try, so a failed open reaches the caller.
    ''' </summary>
    Private Sub ProInfoKurzEinlesen(ByVal strProjekteCode As String)
        Dim sProSuch As String
        lblProInfo.Text = ""
        lblBemerkungen.Text = ""
        If myDatabase = "MSSQL" Then
            Dim cn As New SqlClient.SqlConnection
            Dim cd As New SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader
            cn.ConnectionString = myConnectionString
            cn.Open()
            Try
                If strProjekteCode.Trim().Length > 0 Then
                    sProSuch = "SELECT Bemerkungen3, Bemerkungen4"
                    sProSuch = sProSuch & " from mProjekte where FirmaId = @FirmaId"
                    sProSuch = sProSuch & " AND ProjekteCode = @ProjekteCode"
                    cd.Connection = cn
                    cd.CommandText = sProSuch
                    cd.Parameters.AddWithValue("@FirmaId", gFirma)
                    cd.Parameters.AddWithValue("@ProjekteCode", strProjekteCode)
                    dr = cd.ExecuteReader
                    While dr.Read
                        If dr.IsDBNull(0) = False Then
                            If dr.GetString(0).Trim().Length > 0 Then
                                lblBemerkungen.Text = dr.GetString(0)
                            End If
                        End If
                        If dr.IsDBNull(1) = False Then
                            If dr.GetString(1).Trim().Length > 0 Then
                                lblBemerkungen.Text = lblBemerkungen.Text & " / " & dr.GetString(1)
                            End If
                        End If
                    End While
                    dr.Close()
                End If
                cd.Dispose()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
            End Try
            cn.Close()
            cn.Dispose()
        ElseIf myDatabase = "Pervasive" Then

        End If
        ' Visibility follows the trimmed text, so a label holding only spaces stays hidden.
        If lblBemerkungen.Text.Trim().Length > 0 Then
            lblBemerkungen.Visible = True
        Else
            lblBemerkungen.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Fuller counterpart of ProInfoKurzEinlesen: builds lblProInfo from address, remarks 1 and 2,
    ''' responsible person, department, budget and limit figures, currency and tax note, and fills
    ''' lblBemerkungen from remarks 3 and 4 the same way. dblBudgetInfo and dblLimiteInfo are reset
    ''' first and stay 0 when the project is not found or the columns are null.
    ''' </summary>
    Private Sub ProInfoEinlesen(ByVal strProjekteCode As String)
        Dim sProSuch As String, iAdrNr As Integer, iAbteilung As Integer, iMitarbeiter As Integer

        dblLimiteInfo = 0
        dblBudgetInfo = 0
        lblProInfo.Text = ""
        lblBemerkungen.Text = ""
        If myDatabase = "MSSQL" Then
            Dim cn As New SqlClient.SqlConnection
            Dim cd As New SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader, intWaehrung As Integer
            Dim iLstId As Integer
            cn.ConnectionString = myConnectionString
            cn.Open()
            Try
                If strProjekteCode.Trim().Length > 0 Then
                    ' The reader below works by position, so the column order matters: for example
                    ' 12 is Budget, 14 Limite, 16 WaehrungId, 17 MWSTBerechnen and 18 ProjekteId.
                    sProSuch = "SELECT AdressenId, PersonenKonto, FibuKonto, Bemerkungen1, Bemerkungen2, Bemerkungen3, Bemerkungen4,"
                    sProSuch = sProSuch & "ProjekteGruppen, Zustaendig, AbteilungId, AnsatzNummer, AnsatzBetrag, Budget, BudgetStd, Limite, LimiteStd, WaehrungId, MWSTBerechnen, ProjekteId"
                    sProSuch = sProSuch & " from mProjekte where FirmaId = @FirmaId"
                    sProSuch = sProSuch & " AND ProjekteCode = @ProjekteCode"
                    cd.Connection = cn
                    cd.CommandText = sProSuch
                    cd.Parameters.AddWithValue("@FirmaId", gFirma)
                    cd.Parameters.AddWithValue("@ProjekteCode", strProjekteCode)
                    dr = cd.ExecuteReader
                    While dr.Read
                        If dr.IsDBNull(0) Then
                            iAdrNr = 0
                        Else
                            iAdrNr = dr.GetInt32(0)
                        End If
                        ' Each row restarts the text with the address, so if several rows match,
                        ' only the last one is shown; a null AdressenId is passed on as 0.
                        lblProInfo.Text = AdressenLesen(iAdrNr, True, False, False)
                        lblProInfo.Text = lblProInfo.Text & vbCrLf
                        ' The heading appears when any of the four remark columns is non-null,
                        ' even if the non-null ones hold only blanks.
                        If dr.IsDBNull(3) = False Or dr.IsDBNull(4) = False Or dr.IsDBNull(5) = False Or dr.IsDBNull(6) = False Then
                            lblProInfo.Text = lblProInfo.Text & vbCrLf & "Bemerkungen: " & vbCrLf
                            If dr.IsDBNull(3) = False Then
                                If dr.GetString(3).Trim().Length > 0 Then
                                    lblProInfo.Text = lblProInfo.Text & dr.GetString(3) & vbCrLf
                                End If
                            End If
                            If dr.IsDBNull(4) = False Then
                                If dr.GetString(4).Trim().Length > 0 Then
                                    lblProInfo.Text = lblProInfo.Text & dr.GetString(4) & vbCrLf
                                End If
                            End If
                            If dr.IsDBNull(5) = False Then
                                If dr.GetString(5).Trim().Length > 0 Then
                                    lblBemerkungen.Text = dr.GetString(5)
                                End If
                            End If
                            If dr.IsDBNull(6) = False Then
                                If dr.GetString(6).Trim().Length > 0 Then
                                    lblBemerkungen.Text = lblBemerkungen.Text & " / " & dr.GetString(6)
                                End If
                            End If
                            lblProInfo.Text = lblProInfo.Text & vbCrLf
                        End If
                        If dr.IsDBNull(7) = False Then
                            Dim sProjekteGruppen As String
                            sProjekteGruppen = dr.GetString(7)
                            lblProInfo.Text = lblProInfo.Text & vbCrLf
                        End If
                        If dr.IsDBNull(8) = False Then
                            iMitarbeiter = dr.GetInt32(8)
                            If iMitarbeiter > 0 Then
                                lblProInfo.Text = lblProInfo.Text & "Zuständig: " & vbTab & MitarbeiterLesen(iMitarbeiter) & vbCrLf
                            End If
                        End If
                        If dr.IsDBNull(9) = False Then
                            iAbteilung = dr.GetInt32(9)
                            If iAbteilung > 0 Then
                                lblProInfo.Text = lblProInfo.Text & "Abteilung: " & vbTab & AbteilungLesen(iAbteilung) & vbCrLf
                            End If
                        End If
                        lblProInfo.Text = lblProInfo.Text & vbCrLf
                        ' The figures are stored whatever gStatus is; only their display below
                        ' depends on it.
                        If dr.IsDBNull(12) = False Then
                            If IsNumeric(dr.GetDouble(12)) = True Then
                                dblBudgetInfo = dr.GetDouble(12)
                            Else
                                dblBudgetInfo = 0
                            End If
                        Else
                            dblBudgetInfo = 0

                        End If
                        If dr.IsDBNull(14) = False Then
                            If IsNumeric(dr.GetDouble(14)) = True Then
                                dblLimiteInfo = dr.GetDouble(14)
                            Else
                                dblLimiteInfo = 0
                            End If
                        Else
                            dblLimiteInfo = 0
                        End If
                        ' Budget, limit and the open entries of the project appear only while
                        ' gStatus is below 6.
                        If gStatus < 6 Then
                            If dr.IsDBNull(12) = False Then
                                lblProInfo.Text = lblProInfo.Text & "Budget Betrag: " & vbTab & fncSetFormatControl(dblBudgetInfo) & vbCrLf
                            End If
                            If dr.IsDBNull(13) = False Then
                                lblProInfo.Text = lblProInfo.Text & "Budget Std.: " & vbTab & fncSetFormatControl(dr.GetDouble(13)) & vbCrLf
                            End If
                            If dr.IsDBNull(14) = False Then
                                lblProInfo.Text = lblProInfo.Text & "Limite Betrag: " & vbTab & fncSetFormatControl(dblLimiteInfo) & vbCrLf
                            End If
                            If dr.IsDBNull(15) = False Then
                                lblProInfo.Text = lblProInfo.Text & "Limite Std.: " & vbTab & fncSetFormatControl(dr.GetDouble(15)) & vbCrLf
                            End If
                            If dr.IsDBNull(18) = False Then
                                ' ProjekteId from column 18 is passed to OffeneLeistungenLesen
                                ' only when it is positive.
                                iLstId = dr.GetInt32(18)
                                If iLstId > 0 Then
                                    OffeneLeistungenLesen(iLstId)
                                End If
                            End If
                        End If

                        If dr.IsDBNull(16) = False Then
                            intWaehrung = dr.GetInt32(16)
                            If intWaehrung > 0 Then
                                ' No line break follows the currency, so the tax note lands on the
                                ' same line.
                                lblProInfo.Text = lblProInfo.Text & "Währung: " & vbTab & WaehrungLesen(intWaehrung)
                            End If
                        End If
                        If dr.IsDBNull(17) = False Then
                            ' Only the exact string "1" in MWSTBerechnen adds the note.
                            If dr.GetString(17) = "1" Then
                                lblProInfo.Text = lblProInfo.Text & " Projekt OHNE MWST!" & vbCrLf
                            End If
                        End If
                    End While
                    dr.Close()
                End If
                cd.Dispose()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
            End Try
            cn.Close()
            cn.Dispose()
        ElseIf myDatabase = "Pervasive" Then

        End If
        If lblBemerkungen.Text.Trim().Length > 0 Then
            lblBemerkungen.Visible = True
        Else
            lblBemerkungen.Visible = False
        End If
    End Sub

End Class
