' Handles the main MDI window's menu clicks for evaluations, extras and help by opening the
' matching form, and refreshes the window's captions and calendar-week display. Most handlers
' first scan MdiChildren for a child whose Name equals the target form's string; if one exists
' they focus it and stop, so repeated clicks reuse one open window, otherwise they create a new
' instance, make this window its MdiParent and show it. Report-style handlers skip that scan and
' create a new form on every click, some maximizing it inside the parent and some showing it as a
' separate top-level window. While a form is created the cursor is switched to AppStarting and
' then reset to Default. AnzeigeAktuallisieren reads shared globals such as gFirmaName,
' gBenutzerName, gProjektBezeichnungMZ and gProjektBezeichnungEW and writes gKW, so it must run
' after those globals are set.
Partial Public Class mdiSIEMI
    Inherits System.Windows.Forms.Form

#Region "Auswertungen Stammdaten"
    ''' <summary>
    ''' The loop compares each MDI child's Name with the literal, focuses the first match and leaves
    ''' before anything is created; with no children the loop is skipped and a new form opens. The
    ''' literal has to stay equal to the form's Name, or every click opens another copy.
    ''' </summary>
    Private Sub mnuAusStaDok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStaDok.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusStaDok" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        ' The cursor shows AppStarting only for the time the new form takes to construct and
        ' appear, then goes back to Default.
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusStaDok
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' There is no reuse scan and no MdiParent here: each click builds a new form, calls its
    ''' Drucken while the form is not yet visible, and then shows it as an independent top-level
    ''' window outside the MDI client area.
    ''' </summary>
    Private Sub mnuAusStaFirmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusDatFirma.Click
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusStaFirmenRpt
        frm.Drucken()
        ' The cursor is reset before Show, so the wait indicator covers only construction and
        ' Drucken, not the display of the form.
        Cursor.Current = Cursors.Default
        frm.Show()
    End Sub

    ''' <summary>
    ''' This uses the same reuse-or-create sequence, keyed on the Name frmAusStaLeistung.
    ''' </summary>
    Private Sub mnuAusStaLei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStaLei.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusStaLeistung" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusStaLeistung
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The method name does not matter for wiring; the Handles clause alone binds it to
    ''' mnuAusStaLstGruppen.Click.
    ''' </summary>
    Private Sub LeistungsgruppenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStaLstGruppen.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusStaLeistungsGruppen" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusStaLeistungsGruppen
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The _1 suffix has no effect; the Handles clause binds this to mnuAusStaMit.Click, and reuse
    ''' is keyed on frmAusStaMit.
    ''' </summary>
    Private Sub mnuAusStaMit_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStaMit.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusStaMit" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusStaMit
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Without a reuse scan, each click adds another MDI child. WindowState is set to Normal before
    ''' Show and to Maximized only afterwards, so the child first appears at normal size and is then
    ''' maximized inside the parent's client area.
    ''' </summary>
    Private Sub mnuAusStaMWST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStaMWST.Click
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusStaMWSTRpt
        frm.MdiParent = Me
        frm.WindowState = FormWindowState.Normal
        frm.Show()
        frm.WindowState = FormWindowState.Maximized
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This is the reuse-or-create sequence keyed on frmAusStaPro; its menu caption is set at
    ''' runtime by AnzeigeAktuallisieren.
    ''' </summary>
    Private Sub mnuAusStaPro_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStaPro.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusStaPro" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusStaPro
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuAusStaProGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStaProGru.Click
        ' The form opens only when LesenAnzDatensaetze reports more than zero for column Code of
        ' mProjekteGruppen; with zero, nothing is created and the user is told instead.
        If ModuleTools.LesenAnzDatensaetze("Code", "mProjekteGruppen") > 0 Then
            Cursor.Current = Cursors.AppStarting
            Dim frm As New frmAusStaProGruRpt
            frm.MdiParent = Me
            frm.WindowState = FormWindowState.Normal
            frm.Show()
            frm.WindowState = FormWindowState.Maximized
            Cursor.Current = Cursors.Default
        Else
            ' The message is assembled from the global, e.g. with gProjektBezeichnungEW =
            ' "Projekt" it reads "Keine Projektgruppen vorhanden!", which matches the caption that
            ' AnzeigeAktuallisieren gives the menu item.
            MsgBox("Keine " & gProjektBezeichnungEW & "gruppen vorhanden!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub

    ''' <summary>
    ''' This follows the same create, show-normal and then maximize order as mnuAusStaMWST_Click,
    ''' with no reuse check.
    ''' </summary>
    Private Sub mnuAusStaSoll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStaSoll.Click
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusStaSollRpt
        frm.MdiParent = Me
        frm.WindowState = FormWindowState.Normal
        frm.Show()
        frm.WindowState = FormWindowState.Maximized
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This also creates a fresh maximized MDI child on every click.
    ''' </summary>
    Private Sub mnuAusStaText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStaText.Click
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusStaTextRpt
        frm.MdiParent = Me
        frm.WindowState = FormWindowState.Normal
        frm.Show()
        frm.WindowState = FormWindowState.Maximized
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' No MdiParent is set, so each click opens another top-level window that is independent of the
    ''' MDI client area.
    ''' </summary>
    Private Sub mnuAusStaWaehrung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStaWaehrung.Click
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusStaWaehrungRpt
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This is another maximized MDI child that is created anew on every click.
    ''' </summary>
    Private Sub mnuAusStaZugriff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStaZugriff.Click
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusStaZugriffRpt
        frm.MdiParent = Me
        frm.WindowState = FormWindowState.Normal
        frm.Show()
        frm.WindowState = FormWindowState.Maximized
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Like the currency report, this opens as a separate top-level window and is created on every
    ''' click.
    ''' </summary>
    Private Sub mnuAusStaPendenzArten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStaPendenzArten.Click
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusStaPendenzArtenRpt
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Auswertungen Rapporte"
    Private Sub mnuAusRapMit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusRapMit.Click
        ' frm is only declared here; it is assigned after the reuse scan, so an existing window is
        ' focused without building a new form.
        Dim frm As frmAusRapMit1
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusRapMit1" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        frm = New frmAusRapMit1
        frm.MdiParent = Me
        ' When gStatus is 7 or higher, the three radio buttons are unchecked before Show, so the
        ' window first appears with none of them selected; below 7 they keep whatever state the
        ' form itself gives them.
        If gStatus >= 7 Then
            frm.rbMitBetr.Checked = False
            frm.rbMitBetrProTag.Checked = False
            frm.rbTagesübersicht.Checked = False
        End If
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This is the reuse-or-create sequence keyed on frmAusRapPro1; the reuse path exits before any
    ''' focus is set.
    ''' </summary>
    Private Sub mnuAusRapPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusRapPro.Click
        Dim frm As frmAusRapPro1
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusRapPro1" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        frm = New frmAusRapPro1
        frm.MdiParent = Me
        ' Show has to come first, because focus can only move to a control once its form is
        ' visible.
        frm.Show()
        ' VB's And does not short-circuit, so the label colour is read even when gProjektNrAktiv
        ' is false. Focus goes to the number combo only when both hold; otherwise it goes to
        ' cmbVonPro.
        If gProjektNrAktiv And frm.lblVonProNr.ForeColor = Color.Blue Then
            frm.cmbVonProNr.Focus()
        Else
            frm.cmbVonPro.Focus()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAusRapLei.
    ''' </summary>
    Private Sub mnuAusRapLei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusRapLei.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusRapLei" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusRapLei
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAusRapArbU.
    ''' </summary>
    Private Sub mnuAusRapArbU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusRapArbU.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusRapArbU" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusRapArbU
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAusRapArbD.
    ''' </summary>
    Private Sub mnuAusRapArbD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusRapArbD.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusRapArbD" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusRapArbD
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAusRapSpesen.
    ''' </summary>
    Private Sub mnuAusRapSpesen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusRapSpesen.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusRapSpesen" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusRapSpesen
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The menu item and the form have different names; reuse is keyed on frmAusPendListe.
    ''' </summary>
    Private Sub mnuAusPendenzenListe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusPendenzenListe.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusPendListe" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusPendListe
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Auswertungen Fakturierung"
    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAusFakUeOffeneLeistungen.
    ''' </summary>
    Private Sub mnuAusFakUeO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusFakUeO.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusFakUeOffeneLeistungen" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusFakUeOffeneLeistungen
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAusFakDetOffeneLeistungen.
    ''' </summary>
    Private Sub mnuAusFakDetO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusFakDetO.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusFakDetOffeneLeistungen" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusFakDetOffeneLeistungen
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAusFakUe.
    ''' </summary>
    Private Sub mnuAusFakUeF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusFakUeF.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusFakUe" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusFakUe
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reuse is keyed on frmAusFakDetZuFak, which differs from the menu item's name.
    ''' </summary>
    Private Sub mnuAusFakDetF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusFakDetF.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusFakDetZuFak" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusFakDetZuFak
        frm.MdiParent = Me
        frm.Show()
        ' This runs after Show, so it applies on top of whatever state the form has once
        ' displayed. SelectedIndex -1 removes the selection and the empty Text clears any leftover
        ' edit text, so the combo starts blank; a reused window is left untouched because the scan
        ' exits earlier.
        frm.cmbProjekteCode.SelectedIndex = -1
        frm.cmbProjekteCode.Text = ""
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAusFakMahn.
    ''' </summary>
    Private Sub mnuAusFakMahn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusFakMahn.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusFakMahn" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusFakMahn
        frm.MdiParent = Me
        frm.Show()
        ' The date picker gets focus only after Show, since an invisible control cannot take
        ' focus.
        frm.dtpVonDat.Focus()
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Auswertungen Arbeitszeit & Stunden"
    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAusArbMit.
    ''' </summary>
    Private Sub mnuAusArbMit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusArbMit.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusArbMit" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusArbMit
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reuse is keyed on frmAusArbPro1 with the 1 suffix, not on the menu item's name.
    ''' </summary>
    Private Sub mnuAusArbPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusArbPro.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusArbPro1" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusArbPro1
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAusArbGesamt.
    ''' </summary>
    Private Sub mnuAusArbGesamt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusArbGesamt.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusArbGesamt" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusArbGesamt
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAusStuMit.
    ''' </summary>
    Private Sub mnuAusStuMit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStuMit.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusStuMit" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusStuMit
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAusStuPro.
    ''' </summary>
    Private Sub mnuAusStuPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStuPro.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusStuPro" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusStuPro
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAusUms.
    ''' </summary>
    Private Sub mnuAusUms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusUms.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusUms" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusUms
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAusSollIst.
    ''' </summary>
    Private Sub mnuAusSollIst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusSollIst.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusSollIst" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusSollIst
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' No reuse scan and no MdiParent: each click opens another top-level report window.
    ''' </summary>
    Private Sub mnuAusLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusLogin.Click
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusLoginRpt
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Extras"
    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAdressenImport.
    ''' </summary>
    Private Sub mnuExtAdrImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExtAdrImp.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAdressenImport" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAdressenImport
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAdressenExport.
    ''' </summary>
    Private Sub mnuExtAdrExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExtAdrExp.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAdressenExport" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAdressenExport
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmOutlookSync.
    ''' </summary>
    Private Sub mnuExtOutSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExtOutSync.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmOutlookSync" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmOutlookSync
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' This uses the reuse-or-create sequence keyed on frmAdmin.
    ''' </summary>
    Private Sub mnuExtAdmin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExtAdmin.Click
        If MdiChildren.Length > 0 Then
            For i As Integer = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAdmin" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next
        End If
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAdmin
        frm.MdiParent = Me
        frm.Show()
        ' The text box is focused after Show so that a new admin window opens with the cursor in
        ' that field; a reused window keeps its own focus.
        frm.txtDPI.Focus()
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Programmhilfe"
    ''' <summary>
    ''' The help topic is chosen by the active MDI child: the child's Name plus ".htm" is opened as
    ''' a topic in HilfeDatei. With no children open, the help file is opened at its default page
    ''' instead.
    ''' </summary>
    Private Sub mnuHilfeStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHilfeStarten.Click
        If MdiChildren.Length > 0 Then
            Try
                ' ActiveMdiChild can be Nothing even when children exist, for example while none
                ' is active; the resulting exception is caught below and falls back to the general
                ' help file.
                Dim strName As String = Me.ActiveMdiChild.Name
                Select Case strName
                    ' For these two names, neither branch opens help, so nothing appears at all
                    ' for those forms.
                    Case "frmLeistungen", "frmRapportePendenzenListe"
                    Case Else
                        ' For example, an active child named frmAdmin opens the topic
                        ' "frmAdmin.htm" inside HilfeDatei.
                        strName = strName & ".htm"
                        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, strName)
                End Select
            Catch excpt As Exception
                ' This covers any failure while reading the active child or opening the topic, and
                ' shows the help file without a specific topic.
                Help.ShowHelp(Me, HilfeDatei)
            End Try
        Else
            Help.ShowHelp(Me, HilfeDatei)
        End If
    End Sub
#End Region
#Region "Onlinehilfe"
    Private Sub mnuOnlineHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOnlineHilfe.Click
        Try
            ' Process.Start hands the address to the system's default handler, usually the
            ' browser; any exception from that is turned into the message box below.
            Process.Start("http://get.teamviewer.com/your-id")
        Catch
            ' The same message is shown whatever exception Process.Start raised.
            MsgBox("Bitte geben Sie eine korrekte Hompepage ein!", MsgBoxStyle.Information, "SIEMI")
        End Try
    End Sub
#End Region
#Region "MouseMove"
    ''' <summary>
    ''' This shows the hand cursor while the mouse rests over the toolbar.
    ''' </summary>
    Private Sub ToolBar1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.Hand
    End Sub
    ''' <summary>
    ''' This restores the default cursor once the mouse leaves the toolbar, undoing the hover and
    ''' move handlers.
    ''' </summary>
    Private Sub ToolBar1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' The hand cursor is set again on each move, so it stays in place while the pointer travels
    ''' across the toolbar.
    ''' </summary>
    Private Sub ToolBar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Cursor.Current = Cursors.Hand
    End Sub
#End Region
#Region "Sub AnzeigeAktualisieren"
    ''' <summary>
    ''' This refreshes everything visible that depends on session globals: window caption, user
    ''' name, project-label menu texts, access rights and current calendar week. Because it reads
    ''' those globals, callers must have set them first.
    ''' </summary>
    Public Sub AnzeigeAktuallisieren()
        'Form-Text aktualisieren & Variablen wiederherstellen
        If gSIEMIStation = True Then
            ' gSIEMIStation selects which caption is used; both variants end with gFirmaName.
            Me.Text = "SIEMI 2018 Erfassungsstation - " & gFirmaName
        Else
            Me.Text = "SIEMI 2018 - " & gFirmaName
        End If
        ' The status strip shows the current gBenutzerName, so a change of user is reflected only
        ' when this runs again.
        ToolStripStatusLabel2.Text = gBenutzerName

        'Texte von ProjektBezeichnungMZ & EW aktualisieren
        mnuProjekte.Text = gProjektBezeichnungMZ
        ' In WinForms menu text the ampersand marks the following letter as the item's access key.
        ' With gProjektBezeichnungEW = "Projekt" this yields "Projekt&daten verschieben", shown as
        ' "Projektdaten verschieben" with d as the key.
        mnuRapporteProAnp.Text = gProjektBezeichnungEW & "&daten verschieben"
        mnuAusStaProjekte.Text = gProjektBezeichnungMZ
        mnuAusStaPro.Text = gProjektBezeichnungMZ
        ' This builds the caption from the same global and suffix as the no-groups message in
        ' mnuAusStaProGru_Click, so menu text and message stay consistent.
        mnuAusStaProGru.Text = gProjektBezeichnungEW & "gruppen"
        mnuAusRapPro.Text = gProjektBezeichnungMZ
        mnuAusArbPro.Text = gProjektBezeichnungMZ
        mnuAusStuPro.Text = gProjektBezeichnungMZ
        ' The toolbar button's caption and tooltip follow the same global, so they change together
        ' with the menus.
        tblProjekte.Text = gProjektBezeichnungMZ
        tblProjekte.ToolTipText = gProjektBezeichnungMZ & " bearbeiten"

        'Zugriffsrechte definieren
        Zugriffsrechte()

        '------- Aktuelle KW im StatusStrip anzeigen
        Dim datHeuteMini As Date = DateSerial(Year(Date.Today), Month(Date.Today), Microsoft.VisualBasic.Day(Date.Today))
        ' datHeuteMini equals today's date with no time part. gKW starts as the week number
        ' DateToWeek returns for that date and is stored globally for other code.
        gKW = ModuleTools.DateToWeek(datHeuteMini)
        ' gKWKorr is a correction added to the computed week; for example a week of 5 with gKWKorr
        ' = -1 gives gKW = 4, and with gKWKorr = 0 the value is unchanged.
        gKW = gKW + gKWKorr
        ' The label shows the corrected gKW, followed by whatever DatumZuKW returns for today's
        ' date. That second part is computed from the date itself, so gKWKorr does not affect it.
        ToolStripStatusLabel5.Text = ("KW " & gKW & "  " & ModuleTools.DatumZuKW(datHeuteMini))
        '-------

    End Sub
#End Region
End Class
