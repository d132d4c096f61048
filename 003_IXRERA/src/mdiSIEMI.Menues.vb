' Handles the main window's menu and toolbar clicks and sizes the status bar labels when the
' window is resized. Most click handlers first search MdiChildren by Name and bring an open window
' to the front, so repeated clicks on one item do not stack duplicates; a few handlers skip this
' search. The login handler and mnuFirmaSichern_Click refuse to run while any child window is
' open. The usual sequence is: wait cursor, create the form, set MdiParent, Show, then call setup
' methods or set focus on the now visible form, and restore the default cursor. Globals such as
' gWoher, gBenutzerName, gFirmaName, gRapporteId and gFakturenNummer are set or cleared before the
' related form is created.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports GemBox.Document
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class mdiSIEMI
    Inherits System.Windows.Forms.Form

#Region "Diverse Menu"
    ''' <summary>
    ''' Splits the window width evenly across the five status labels, with small fixed reductions on
    ''' three of them. Example: Width 1000 gives 200, 195, 180, 195 and 200, so 970 pixels in total.
    ''' CType rounds to the nearest integer, so Width 1003 gives 200.6 and then 201. Width / 5 with
    ''' an integer width never ends in .5, so tie rounding never applies.
    ''' </summary>
    Private Sub mdiSIEMI_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Dim frm As Form

        ' While child windows are open, active or not, the handler returns here. As a result the
        ' status labels are sized only when no child window is open.
        If MdiChildren.Length > 0 Then
            ' Both paths through this block leave the handler without changing anything. Only an
            ' exception falls through to the sizing code below.
            Try
                frm = ActiveMdiChild
                If frm Is Nothing Then Exit Sub
                Dim name As String = frm.Name
                Exit Sub
            Catch ex As Exception
                ' After the help window opens, execution continues past End Try, so the labels are
                ' still resized in this failure case.
                Help.ShowHelp(Me, HilfeDatei)
            End Try
        End If

        ToolStripStatusLabel1.Width = CType(Me.Width / 5, Integer)
        ToolStripStatusLabel2.Width = CType(Me.Width / 5, Integer) - 5
        ToolStripStatusLabel3.Width = CType(Me.Width / 5, Integer) - 20
        ToolStripStatusLabel4.Width = CType(Me.Width / 5, Integer) - 5
        ToolStripStatusLabel5.Width = CType(Me.Width / 5, Integer)

        ' Called after the widths are set, so anything it draws uses the new label sizes. The
        ' login flow also calls it after reading company data.
        AnzeigeAktuallisieren()
        Refresh()

    End Sub
#End Region

#Region "Files Menu"
    ''' <summary>
    ''' Opens at most one instance of frmFirmaBearbeiten through this menu. The same find-or-create
    ''' pattern repeats in most handlers below.
    ''' </summary>
    Private Sub mnuFirmaBearbeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFirmaBearbeiten.Click
        Dim i As Integer
        Dim frmFirmaBearbeiten As frmFirmaBearbeiten

        ' The search compares Form.Name against a string literal. If a form's Name property is
        ' renamed without updating this literal, the search never matches and each click opens
        ' another instance. An empty MdiChildren array would make the loop run zero times anyway,
        ' so this check only skips the loop setup.
        If MdiChildren.Length > 0 Then
            For i = 0 To MDIChildren.Length - 1
                If MDIChildren(i).Name = "frmFirmaBearbeiten" Then
                    ' Returns right after focusing the existing window, so the cursor set below is
                    ' never changed on this path.
                    MDIChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmFirmaBearbeiten = New frmFirmaBearbeiten
        ' MdiParent must be set before Show so that the form opens inside this container rather
        ' than as a separate top-level window.
        frmFirmaBearbeiten.MdiParent = Me : frmFirmaBearbeiten.Show()
        ' Focus only succeeds on a visible control, so this call has to come after Show.
        frmFirmaBearbeiten.txtStrasse.Focus()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Shared by the menu item and the toolbar button. It logs the current user out, clears the
    ''' user and company globals, and runs the login dialog again.
    ''' </summary>
    Private Sub mnuFirmaOeffnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFirmaOeffnen.Click, tblOeffnen.Click
        Dim frmLoginEin As frmLogin

        ' Every child window must be closed first, because the globals that those windows depend
        ' on are cleared a few lines below.
        If MdiChildren.Length > 0 Then
            MsgBox("Bitte zuerst alle Fenster schliessen!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "SIEMI")
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        ' Set before the login form is created. It is cleared only in the OK branch; on cancel it
        ' keeps this value while the main window closes.
        gWoher = "Hauptmenu"
        frmLoginEin = New frmLogin

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' Must run before the next line, because it receives the current gBenutzerName. Clearing
        ' the name first would pass an empty name. The same key "IXRERA" is used again when
        ' logging in at the end.
        BenutzerLoginListeAus("IXRERA", gBenutzerName)
        gBenutzerName = "" : gFirmaName = ""

        ' Shown modally with this window as owner, so the main window is blocked until the dialog
        ' returns.
        If (frmLoginEin.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            ' The main form's own DialogResult is set back to None in both branches.
            DialogResult = Windows.Forms.DialogResult.None
            gWoher = ""
            ' Order on success: read company data, refresh the display, apply access rights, then
            ' enter the user in the login list under "IXRERA".
            LesenFirmadaten()
            AnzeigeAktuallisieren()
            Zugriffsrechte()
            BenutzerLoginListeEin("IXRERA")
        Else
            DialogResult = Windows.Forms.DialogResult.None
            ' Cancelling the login dialog closes the whole main window. Because the globals were
            ' already cleared, the application never keeps running without a logged-in user.
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Like the login handler, this refuses while any child window is open, rather than focusing an
    ''' existing instance.
    ''' </summary>
    Private Sub mnuFirmaSichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFirmaSichern.Click
        Dim frmFirmaSichern As frmFirmaSichern

        If MdiChildren.Length > 0 Then
            MsgBox("Bitte zuerst alle Fenster schliessen", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Beispiel AG")
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmFirmaSichern = New frmFirmaSichern
        frmFirmaSichern.MdiParent = Me : frmFirmaSichern.Show()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Handles both the menu item and the toolbar quit button. Closing goes through the main form's
    ''' normal close path.
    ''' </summary>
    Private Sub mnuBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBeenden.Click, tblQuit.Click
        Me.Close()
    End Sub
#End Region

#Region "Stammdaten Menu"

    Private Sub mnuAdressen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tblAdressen.Click, mnuAdressen.Click
        Dim i As Integer
        Dim frmAdressen As frmAdressen

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAdressen" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        ' Among the Stammdaten handlers, only this one clears gWoher before creating its form.
        gWoher = ""
        frmAdressen = New frmAdressen
        frmAdressen.MdiParent = Me : frmAdressen.Show()
        ' Runs after Show. Show raises the form's Load event on first display, so the grid setup
        ' happens after whatever Load prepares.
        frmAdressen.GitterFormatieren()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mnuMitarbeiter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tblMitarbeiter.Click, mnuMitarbeiter.Click
        Dim i As Integer
        Dim frmMitarbeiter As frmMitarbeiter

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmMitarbeiter" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmMitarbeiter = New frmMitarbeiter
        frmMitarbeiter.MdiParent = Me : frmMitarbeiter.Show()
        frmMitarbeiter.GitterFormatieren()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mnuProjekte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tblProjekte.Click, mnuProjekte.Click
        Dim i As Integer
        Dim frmProjekte As frmProjekte

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmProjekte" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmProjekte = New frmProjekte
        frmProjekte.MdiParent = Me : frmProjekte.Show()
        frmProjekte.GitterFormatieren()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mnuLeistungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tblLeistungen.Click, mnuLeistungen.Click
        Dim i As Integer
        Dim frmLeistungen As frmLeistungen

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmLeistungen" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmLeistungen = New frmLeistungen
        frmLeistungen.MdiParent = Me : frmLeistungen.Show()
        frmLeistungen.GitterFormatieren()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mnuAbteilungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbteilungen.Click
        Dim i As Integer
        Dim frmAbteilungen As frmAbteilungen

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAbteilungen" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmAbteilungen = New frmAbteilungen
        frmAbteilungen.MdiParent = Me : frmAbteilungen.Show()
        frmAbteilungen.GitterFormatieren()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mnuBanken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBanken.Click
        Dim i As Integer
        Dim frmBanken As frmBanken

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmBanken" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmBanken = New frmBanken
        frmBanken.MdiParent = Me : frmBanken.Show()
        frmBanken.GitterFormatieren()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mnuOrte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrte.Click
        Dim i As Integer
        Dim frmOrte As frmOrte

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmOrte" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmOrte = New frmOrte
        frmOrte.MdiParent = Me : frmOrte.Show()
        frmOrte.GitterFormatieren()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mnuLaender_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLaender.Click
        Dim i As Integer
        Dim frmLaender As frmLaender

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmLaender" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmLaender = New frmLaender
        frmLaender.MdiParent = Me : frmLaender.Show()
        frmLaender.GitterFormatieren()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Unlike the other Stammdaten handlers, no GitterFormatieren call follows Show here.
    ''' </summary>
    Private Sub mnuBenutzer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBenutzer.Click
        Dim i As Integer
        Dim frmBenutzer As frmBenutzer

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmBenutzer" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmBenutzer = New frmBenutzer
        frmBenutzer.MdiParent = Me : frmBenutzer.Show()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
#End Region

#Region "Rapporte Menu"

    Private Sub mnuPendenzarten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPendenzarten.Click
        Dim i As Integer
        Dim frmPendenzArten As frmPendenzArten

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmPendenzArten" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmPendenzArten = New frmPendenzArten
        frmPendenzArten.MdiParent = Me : frmPendenzArten.Show()
        frmPendenzArten.GitterFormatieren()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Shared by the toolbar and the menu. The duplicate check lives here, not in
    ''' RapportErfassungAnzeigen, so direct calls to that method skip it. This handler leaves cursor
    ''' restoring to the code it calls.
    ''' </summary>
    Private Sub mnuRapporteBearbeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tblRapport.Click, mnuRapporteBearbeiten.Click
        Dim i As Integer

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmRapporteUebersicht" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        RapportErfassungAnzeigen()
    End Sub

    ''' <summary>
    ''' Public, so it can be called from outside this menu. It first gates on
    ''' AnzMitarbeiterUeberpruefen(False) and returns silently if that check yields False.
    ''' </summary>
    Public Sub RapportErfassungAnzeigen()
        If AnzMitarbeiterUeberpruefen(False) = False Then Exit Sub

        Dim frmRapporteNeu As frmRapporteUebersicht
        frmRapporteNeu = New frmRapporteUebersicht
        ' SuspendLayout and ResumeLayout wrap the property changes, so layout runs once instead of
        ' after each assignment.
        frmRapporteNeu.SuspendLayout()
        frmRapporteNeu.MdiParent = Me
        ' bolStart stays True from before Show until it is reset to False at the end. This
        ' brackets the setup phase for the form's own code.
        frmRapporteNeu.bolStart = True
        frmRapporteNeu.cmbProjekteNummer.Text = ""
        frmRapporteNeu.cmbProjekteCode.Text = ""
        frmRapporteNeu.ResumeLayout()

        frmRapporteNeu.Show()

        ' Read after Show. Whatever the form's Load sets in bolMitarbeiter is already visible
        ' here. When it is False, the form is closed again before gRapporteId is touched.
        If frmRapporteNeu.bolMitarbeiter = False Then
            MsgBox("Bitte zuerst einen Mitarbeiter erfassen!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "SIEMI")
            frmRapporteNeu.Close()
            Exit Sub
        End If

        ' Reset only after the employee check has passed, so the rejected path leaves the previous
        ' value in place.
        gRapporteId = 0

        With frmRapporteNeu
            ' Finishes setup: the save button is disabled, bolStart is cleared, positions are
            ' adjusted, and focus goes to the date picker.
            .btnNeuSave.Enabled = False

            .bolStart = False
            .AnzeigePosAnpassen()
            .Activate()
            .dtpRapDat.Focus()
        End With

    End Sub

    Private Sub mnuRapporteKopieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRapporteKopieren.Click
        Dim i As Integer
        Dim frmRapporteKopieren As frmRapporteKopieren

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmRapporteKopieren" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmRapporteKopieren = New frmRapporteKopieren
        frmRapporteKopieren.MdiParent = Me
        frmRapporteKopieren.Show()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

#End Region
    ''' <summary>
    ''' The initial focus depends on gProjektNrAktiv. When it is True, the project-number combo gets
    ''' focus; otherwise cmbVonPro does. The next two handlers use the same rule.
    ''' </summary>
    Private Sub mnuRapporteStdAnp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRapporteStdAnp.Click
        Dim i As Integer
        Dim frmRapStdAnp_Sender As frmRapStdAnp
        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmRapStdAnp" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        frmRapStdAnp_Sender = New frmRapStdAnp
        frmRapStdAnp_Sender.MdiParent = Me
        frmRapStdAnp_Sender.Show()
        If gProjektNrAktiv = True Then
            frmRapStdAnp_Sender.cmbVonProNr.Focus()
        Else
            frmRapStdAnp_Sender.cmbVonPro.Focus()
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub mnuRapporteLstAnp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRapporteLstAnp.Click
        Dim i As Integer
        Dim frmRapLstAnp_Sender As frmRapLstAnp
        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmRapLstAnp" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        frmRapLstAnp_Sender = New frmRapLstAnp
        frmRapLstAnp_Sender.MdiParent = Me
        frmRapLstAnp_Sender.Show()
        If gProjektNrAktiv = True Then
            frmRapLstAnp_Sender.cmbVonProNr.Focus()
        Else
            frmRapLstAnp_Sender.cmbVonPro.Focus()
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub mnuRapporteLstCodeAnp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRapporteLstCodeAnp.Click
        Dim i As Integer
        Dim frmRapLstCodeAnp_Sender As frmRapLstCodeAnp
        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmRapLstCodeAnp" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        frmRapLstCodeAnp_Sender = New frmRapLstCodeAnp
        frmRapLstCodeAnp_Sender.MdiParent = Me
        frmRapLstCodeAnp_Sender.Show()
        If gProjektNrAktiv = True Then
            frmRapLstCodeAnp_Sender.cmbVonProNr.Focus()
        Else
            frmRapLstCodeAnp_Sender.cmbVonPro.Focus()
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Unlike the three handlers above, this one always focuses cmbVonMit, whatever the value of
    ''' gProjektNrAktiv.
    ''' </summary>
    Private Sub mnuRapporteProAnp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRapporteProAnp.Click
        Dim i As Integer
        Dim frmRapProAnp_Sender As frmRapProAnp
        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmRapProAnp" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        frmRapProAnp_Sender = New frmRapProAnp
        frmRapProAnp_Sender.MdiParent = Me
        frmRapProAnp_Sender.Show()
        frmRapProAnp_Sender.cmbVonMit.Focus()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' The wait cursor is set before the employee check. If that check fails, the handler returns
    ''' without restoring the cursor itself.
    ''' </summary>
    Private Sub mnuRapportePendenzenliste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tblPendenzen.Click, mnuRapportePendenzenliste.Click
        Dim i As Integer
        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmRapportePendenzenListe" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        If AnzMitarbeiterUeberpruefen(False) = False Then Exit Sub
        PendenzenListeAnzeigen()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Public. The permission check is inside this method, so every caller gets it. There is no
    ''' search for an open instance here, so direct calls can create further windows.
    ''' </summary>
    Public Sub PendenzenListeAnzeigen()
        ' Tag is an Object and Option Strict is Off, so this is a late-bound comparison. A numeric
        ' 1 or the string "1" passes; Nothing is treated as 0 and fails, which leads to the
        ' message in the Else branch.
        If tblPendenzen.Tag = 1 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
            Dim frmPendenzenNeu As frmRapportePendenzenListe


            frmPendenzenNeu = New frmRapportePendenzenListe
            frmPendenzenNeu.SuspendLayout()
            frmPendenzenNeu.MdiParent = Me
            ' bolChange is False during setup and is set to True only after the display is cleared
            ' and the grid selection reset. This brackets the setup phase for the form's own code.
            frmPendenzenNeu.bolChange = False
            frmPendenzenNeu.ResumeLayout()
            frmPendenzenNeu.Show()

            ' Same post-Show check as in RapportErfassungAnzeigen: the value is read after Load
            ' has run, and the form is closed when no employee exists.
            If frmPendenzenNeu.bolMitarbeiter = False Then
                MsgBox("Bitte zuerst einen Mitarbeiter erfassen!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "SIEMI")
                frmPendenzenNeu.Close()
                Exit Sub
            End If

            With frmPendenzenNeu
                ' The New/Save, Quit and Erledigt buttons all start disabled.
                .btnNeuSave.Enabled = False
                .btnQuit.Enabled = False
                .cmbSachbearbeiter.Focus()
                .DatenAnzeigeLoeschen()

                .AnzeigePosAnpassen()

                ' Clears any grid row selection left by loading, so the Erledigt button is not
                ' left pointing at a row.
                .DataGridPendenzenMit.Selected.Rows.Clear()
                .btnErledigt.Enabled = False
                .bolChange = True

            End With


        Else
            MsgBox("Sie haben keine Berechtigung für dieses Menu", MsgBoxStyle.Critical, "Beispiel AG")
        End If
    End Sub


#Region "Fakturen Menu"

    ''' <summary>
    ''' The form is created and parented before OffeneLeistungenVorhanden("0") is asked. On False it
    ''' is closed again without ever being shown.
    ''' </summary>
    Private Sub mnuFakFak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tblFakturieren.Click, mnuFakFak.Click
        Dim i As Integer
        Dim frmFakturenFakturieren As frmFakturenFakturieren

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmFakturenFakturieren" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmFakturenFakturieren = New frmFakturenFakturieren
        frmFakturenFakturieren.MdiParent = Me

        If OffeneLeistungenVorhanden("0") Then
            frmFakturenFakturieren.Show()
            frmFakturenFakturieren.cmbVonPro.Focus()
            ' Two Focus calls run in a row, and the last one keeps focus, so uneFakNr ends up
            ' focused.
            frmFakturenFakturieren.uneFakNr.Focus()
        Else
            MsgBox("Keine offenen Leistungen vorhanden!", MsgBoxStyle.Information, "SIEMI")
            frmFakturenFakturieren.Close()
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mnuFakAko_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFakAko.Click
        Dim i As Integer
        Dim frmFakturenAkonto As frmFakturenAkonto

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmFakturenAkonto" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmFakturenAkonto = New frmFakturenAkonto
        frmFakturenAkonto.MdiParent = Me : frmFakturenAkonto.Show()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mnuFakBea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tblFakturen.Click, mnuFakBea.Click
        Dim i As Integer
        Dim frmFakturenBearbeiten As frmFakturenBearbeiten

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmFakturenBearbeiten" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        ' gFakturenNummer is set to 0 before the form is created. This handler and
        ' RapportErfassungAnzeigen each reset one global counter.
        gFakturenNummer = 0
        frmFakturenBearbeiten = New frmFakturenBearbeiten
        frmFakturenBearbeiten.MdiParent = Me : frmFakturenBearbeiten.Show()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mnuFakZahBea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tblZahlungen.Click, mnuFakZah.Click
        Dim i As Integer
        Dim frmFakturenZahlungenUe As frmFakturenZahlungenUe

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmFakturenZahlungenUe" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmFakturenZahlungenUe = New frmFakturenZahlungenUe
        frmFakturenZahlungenUe.MdiParent = Me : frmFakturenZahlungenUe.Show()
        ' The grid formatting and the focus on cmbFakNr both run after Show, when the form's Load
        ' has completed.
        frmFakturenZahlungenUe.FormatDataGridZa()
        frmFakturenZahlungenUe.cmbFakNr.Focus()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mnuFakZahESR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFakZahESR.Click
        Dim i As Integer
        Dim frmFakturenZahlungenESR As frmFakturenZahlungenESR

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmFakturenZahlungenESR" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmFakturenZahlungenESR = New frmFakturenZahlungenESR
        frmFakturenZahlungenESR.MdiParent = Me : frmFakturenZahlungenESR.Show()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mnuFakExpFibu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFakExpFibu.Click
        Dim i As Integer
        Dim frmFakturenExportFibu As frmFakturenExportFibu

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmFakturenExportFibu" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmFakturenExportFibu = New frmFakturenExportFibu
        frmFakturenExportFibu.MdiParent = Me : frmFakturenExportFibu.Show()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mnuFakExpDebi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFakExpDebi.Click
        Dim i As Integer
        Dim frmFakturenExportDebi As frmFakturenExportDebi

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmFakturenExportDebi" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmFakturenExportDebi = New frmFakturenExportDebi
        frmFakturenExportDebi.MdiParent = Me : frmFakturenExportDebi.Show()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mnuFakExpFibuZah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFakExpFibuZah.Click
        Dim i As Integer
        Dim frmFakturenExportFibuZahlungen As frmFakturenExportFibuZahlungen

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmFakturenExportFibuZahlungen" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmFakturenExportFibuZahlungen = New frmFakturenExportFibuZahlungen
        frmFakturenExportFibuZahlungen.MdiParent = Me : frmFakturenExportFibuZahlungen.Show()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Same find-or-create pattern with no extra setup, as in the other Fakturen handlers that only
    ''' call Show.
    ''' </summary>
    Private Sub mnuFakZur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFakZur.Click
        Dim i As Integer
        Dim frmFakturenZurueckstellen As frmFakturenZurueckstellen

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmFakturenZurueckstellen" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmFakturenZurueckstellen = New frmFakturenZurueckstellen
        frmFakturenZurueckstellen.MdiParent = Me : frmFakturenZurueckstellen.Show()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mnuFakDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFakDel.Click
        Dim i As Integer
        Dim frmFakturenLoeschen As frmFakturenLoeschen

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmFakturenLoeschen" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmFakturenLoeschen = New frmFakturenLoeschen
        frmFakturenLoeschen.MdiParent = Me : frmFakturenLoeschen.Show()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

#End Region

#Region "Auswerten Menu"

    Private Sub mnuAusStaAdr_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStaAdr.Click
        Dim i As Integer
        Dim frmAusStaAdr As frmAusStaAdr

        If MdiChildren.Length > 0 Then
            For i = 0 To MdiChildren.Length - 1
                If MdiChildren(i).Name = "frmAusStaAdr" Then
                    MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmAusStaAdr = New frmAusStaAdr
        frmAusStaAdr.MdiParent = Me : frmAusStaAdr.Show()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mnuAusStaAdrGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStaAdrGru.Click
        ' The window opens only when LesenAnzDatensaetze("Code", "mAdressenGruppen") returns more
        ' than zero; otherwise an information message appears instead.
        If LesenAnzDatensaetze("Code", "mAdressenGruppen") > 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
            Dim frmAusStaAdrGruRpt As frmAusStaAdrGruRpt
            frmAusStaAdrGruRpt = New frmAusStaAdrGruRpt
            ' No MdiParent is set, so this form opens as a separate top-level window. Without a
            ' search of MdiChildren, every click creates a new one.
            frmAusStaAdrGruRpt.Show()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Else
            MsgBox("Keine Adressgruppen vorhanden!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' No search for an existing window happens here, so every click creates and shows a new child
    ''' window.
    ''' </summary>
    Private Sub mnuAusStaBen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAusStaBen.Click
        Dim frmAusStaBenRpt As frmAusStaBenRpt

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        frmAusStaBenRpt = New frmAusStaBenRpt
        frmAusStaBenRpt.MdiParent = Me : frmAusStaBenRpt.Show()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

End Class
