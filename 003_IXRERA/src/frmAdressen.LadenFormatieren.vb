' Restores the address form's window geometry, grid column widths, sort order, check-box options,
' preview zoom and explorer split from the current user's registry key on load, and writes them
' back to the same key on closing. Load uses a fixed set of defaults when funcRegistry returns
' False or any read fails. It then clamps zoom and tree width and sets paths, status labels,
' button texts and enablement before filling the lists through PopulateAdressen and
' PopulateSprache. GitterFormatieren lays out the grids, memo fields and explorer panes relative
' to their tab pages and runs on each resize. The FormatDataGrid methods set captions, widths and
' visibility once data is bound; the address grid takes its widths and sort from the values Load
' restored into intSpalten, intSortExpression and strSortDirection.
Imports Microsoft.Win32
Imports System.IO
Imports Infragistics.Win

Partial Public Class frmAdressen
    Inherits System.Windows.Forms.Form

    'if ascending order then you need add 1, to make the sort expression descending

    Private Sub frmAdressen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Geometry is collected into locals so that both the stored path and the default path end
        ' at L1, where it is applied once.
        Dim intLeft As Integer
        Dim intTop As Integer
        Dim intWidth As Integer
        Dim intHeight As Integer
        Dim intWindowState As Integer

        ' Stored values are read only when funcRegistry returns True; otherwise control falls
        ' straight into the defaults at L0.
        If funcRegistry("CurrentUser", "Adressen", "Left", "IXRERA") Then
            Dim keyCurrentUsr As RegistryKey
            keyCurrentUsr = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Adressen", True)
            ' From here any failed read, including GetValue on a key that OpenSubKey could not
            ' open, jumps to L0 and replaces every value with the defaults, even those already
            ' read.
            On Error GoTo L0

            ' A missing value comes back as Nothing, which converts to 0 for these Integer
            ' variables; a missing Width gives 0, not the default 800.
            intLeft = keyCurrentUsr.GetValue("Left")
            intTop = keyCurrentUsr.GetValue("Top")
            intWidth = keyCurrentUsr.GetValue("Width")
            intHeight = keyCurrentUsr.GetValue("Height")
            intWindowState = keyCurrentUsr.GetValue("WindowState")

            ' Widths for the ten address grid columns, which FormatDataGridAdressen later applies
            ' by index.
            intSpalten(0) = keyCurrentUsr.GetValue("Spalte0w")
            intSpalten(1) = keyCurrentUsr.GetValue("Spalte1w")
            intSpalten(2) = keyCurrentUsr.GetValue("Spalte2w")
            intSpalten(3) = keyCurrentUsr.GetValue("Spalte3w")
            intSpalten(4) = keyCurrentUsr.GetValue("Spalte4w")
            intSpalten(5) = keyCurrentUsr.GetValue("Spalte5w")
            intSpalten(6) = keyCurrentUsr.GetValue("Spalte6w")
            intSpalten(7) = keyCurrentUsr.GetValue("Spalte7w")
            intSpalten(8) = keyCurrentUsr.GetValue("Spalte8w")
            intSpalten(9) = keyCurrentUsr.GetValue("Spalte9w")

            ' Sort column and direction default to column 1 ascending when absent; Closing writes
            ' "1" for ascending and "2" otherwise.
            intSortExpression = keyCurrentUsr.GetValue("SortExpression", 1)
            strSortDirection = keyCurrentUsr.GetValue("SortDirection", "1")
            ' Closing writes 1 or 0 here; the box is checked only when the stored value compares
            ' equal to "1", so a missing value leaves it unchecked.
            If keyCurrentUsr.GetValue("mitGesperrteAdressen") = "1" Then
                cbMitGesp.Checked = True
            Else
                cbMitGesp.Checked = False
            End If
            If keyCurrentUsr.GetValue("mitVorschau") = "1" Then
                cbVorschau.Checked = True
            Else
                cbVorschau.Checked = False
            End If
            ' Missing values give 0 here; the checks after L1 turn 0 into 115 for the tree width
            ' and 6 for the zoom, while 0 for UnterAdressen leaves the box unchecked.
            intExpTree = keyCurrentUsr.GetValue("ExpTree")
            intZoomVorschau = keyCurrentUsr.GetValue("ZoomVorschau")
            intUAdressen = keyCurrentUsr.GetValue("UnterAdressen")

            keyCurrentUsr.Close()
            keyCurrentUsr = Nothing
            ' Skips the defaults so the values just read are kept.
            GoTo L1
        End If

' Defaults for a first run or after any read error; window state 2 is Normal.
L0:
        intLeft = 0
        intTop = 0
        intWidth = 800
        intHeight = 600
        intWindowState = 2

        ' Column 0 gets width 0; FormatDataGridAdressen hides it in any case.
        intSpalten(0) = 0
        intSpalten(1) = 200
        intSpalten(2) = 180
        intSpalten(3) = 180
        intSpalten(4) = 20
        intSpalten(5) = 100
        intSpalten(6) = 180
        intSpalten(7) = 50
        intSpalten(8) = 100
        intSpalten(9) = 200

        intSortExpression = 1
        strSortDirection = "1"
        intUAdressen = 0
        intExpTree = 115
        intZoomVorschau = 6

L1:
        On Error GoTo 0
        ' Zoom is kept within 1 to 10 and the tree at least 115 wide. This must happen before the
        ' form size is set below, because resizing calls GitterFormatieren, which uses intExpTree.
        If intZoomVorschau < 1 Or intZoomVorschau > 10 Then
            intZoomVorschau = 6
        End If
        If intExpTree < 115 Then
            intExpTree = 115
        End If

        ' The main document path and the bookkeeping client are loaded into globals here, and the
        ' path is shown in txtPfadDokumente.
        gstrHauptPfad = LesenPfadDokumente()
        gMandantBuchhaltung = LesenMandantBuchhaltung()
        txtPfadDokumente.Text = gstrHauptPfad
        strDateiZwischenablage = ""

        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel3.Text = ""

        ' Each status label gets a third of the form width less 10; at 800 wide that is
        ' Round(266.67) - 10 = 257. The widths are set again after the size is applied and on each
        ' resize.
        ToolStripStatusLabel1.Width = Math.Round(Me.Width / 3) - 10
        ToolStripStatusLabel2.Width = Math.Round(Me.Width / 3) - 10
        ToolStripStatusLabel3.Width = Math.Round(Me.Width / 3) - 10

        ToolTip2.SetToolTip(btnProjekte, gProjektBezeichnungEZ & " bearbeiten")
        ToolTip2.SetToolTip(btnProBearbeiten, gProjektBezeichnungEZ & " bearbeiten")
        ToolTip2.SetToolTip(btnProErstellen, gProjektBezeichnungEZ & " erstellen")

        ' The main path is joined with no separator added, so it is expected to end in one. When
        ' its Vorlagen folder does not exist, the folder under the application path is used.
        strVorlagenPfad = gstrHauptPfad & "Vorlagen" & "\"
        If Not Directory.Exists(strVorlagenPfad) Then
            strVorlagenPfad = gPfadAnwendung & "Vorlagen" & "\"
        End If

        ' When opened from "Formular", the stored Left and Top are ignored; width and height are
        ' applied in every case.
        If gWoher = "Formular" Then
            StartPosition = FormStartPosition.CenterScreen
        Else
            Me.Left = intLeft
            Me.Top = intTop
        End If
        Me.Width = intWidth
        Me.Height = intHeight

        ' These codes match the ones Closing writes; any unknown value falls back to Normal.
        Select Case intWindowState  '0 = Maximiert; 1 = Minimiert; 2 = Normal
            Case 0
                Me.WindowState = FormWindowState.Maximized
            Case 1
                Me.WindowState = FormWindowState.Minimized
            Case 2
                Me.WindowState = FormWindowState.Normal
            Case Else
                Me.WindowState = FormWindowState.Normal
        End Select

        ' When opened from Mitarbeiter or Projekte, the main button reads Einfügen instead of
        ' Schliessen.
        If gWoher = "Mitarbeiter" Or gWoher = "Projekte" Then
            btnClose1.Text = "&Einfügen"
        Else
            btnClose1.Text = "&Schliessen"
        End If

        If intUAdressen = 0 Then
            cboUAdressen.Checked = False
        Else
            cboUAdressen.Checked = True
        End If

        ToolStripStatusLabel1.Width = Math.Round(Me.Width / 3) - 10
        ToolStripStatusLabel2.Width = Math.Round(Me.Width / 3) - 10
        ToolStripStatusLabel3.Width = Math.Round(Me.Width / 3) - 10


        ' bolChange and the two format flags are reset before the grids are filled, so
        ' PopulateAdressen and PopulateSprache start from a cleared state.
        dtpLeer = "01.01.1800"
        bolChange = False

        bolFormatAdressen = False
        bolFormatAdressenGruppen = False

        PopulateAdressen()
        PopulateSprache()


        strModeA = ""
        strTabWoher = "Seite2"

        ' Set only after both populate calls, so it marks the end of the load sequence.
        bolGestartet = True

        ' The create button is hidden when gSIEMIStation is True. All three project buttons follow
        ' the enabled state of the Projekte menu on mdiSIEMI.
        If gSIEMIStation = True Then
            btnProErstellen.Visible = False
        End If

        btnProErstellen.Text = gProjektBezeichnungEZ & " erstellen"
        If mdiSIEMI.mnuProjekte.Enabled = True Then
            btnProjekte.Enabled = True
            btnProErstellen.Enabled = True
            btnProBearbeiten.Enabled = True
        Else
            btnProjekte.Enabled = False
            btnProErstellen.Enabled = False
            btnProBearbeiten.Enabled = False
        End If

        txtSucheSuchschluessel.Focus()
    End Sub

    ''' <summary>
    ''' Each size change re-runs the layout, including the changes Load makes when it applies the
    ''' stored geometry.
    ''' </summary>
    Private Sub frmAdressen_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        GitterFormatieren()
    End Sub

    Public Sub GitterFormatieren()
        Dim intW As Integer
        Dim intR As Integer

        ' On any tab other than index 4, the preview image is dropped and the page counter is
        ' reset to 0.
        If TabControl1.SelectedIndex <> 4 Then
            UltraPictureBoxPreview.Image = Nothing
            intSeitenNummer = 0
        End If

        ' The grid width is the tab width less twice the label's X, which gives equal margins on
        ' both sides. With a 1000 wide tab and the label at X 10, the grid is 980 wide and starts
        ' at X 10.
        DataGridAdressen.Width = TabPage1.Width - 2 * lblSuchSchl.Location.X
        DataGridAdressen.Height = TabPage1.Height - 3 * lblSuchSchl.Location.Y - 60
        DataGridAdressen.Location = New Point(lblSuchSchl.Location.X, cbMitGesp.Location.Y + 30)

        ' The sub-address selector narrows to 100 when the form is under 1050 wide.
        If Me.Width < 1050 Then
            cboUAdressen.Width = 100
        Else
            cboUAdressen.Width = 200
        End If

        DataGridAdressenGruppen.Width = TabPage5.Width - 2 * lblCode6.Location.X
        DataGridAdressenGruppen.Height = TabPage5.Height - 2 * lblCode6.Location.Y - 30
        DataGridAdressenGruppen.Location = New Point(lblCode6.Location.X, lblCode6.Location.Y + 30)

        ' The memo height is a third of the tab height less 70, so 600 gives 130. Below it, with
        ' 30 pixel gaps, come the search row, the remark grid and the search memo; the grid and
        ' the search memo take the memo's size.
        txtBemerkung.Height = TabPage4.Height / 3 - 70

        lblSuchBem.Location = New System.Drawing.Point(lblSuchschluessel3.Location.X, txtBemerkung.Location.Y + txtBemerkung.Height + 30)
        txtSuchBem.Location = New System.Drawing.Point(txtBemerkung.Location.X, txtBemerkung.Location.Y + txtBemerkung.Height + 30)
        btnDelSucheBem.Location = New System.Drawing.Point(txtBemerkung.Location.X + txtSuchBem.Width + 8, txtBemerkung.Location.Y + txtBemerkung.Height + 30)
        DataGridBemerkung.Width = txtBemerkung.Width
        DataGridBemerkung.Height = txtBemerkung.Height
        DataGridBemerkung.Location = New Point(txtBemerkung.Location.X, txtSuchBem.Location.Y + txtSuchBem.Height + 30)
        txtBemerkungSuche.Width = txtBemerkung.Width
        txtBemerkungSuche.Height = txtBemerkung.Height
        txtBemerkungSuche.Location = New Point(txtBemerkung.Location.X, DataGridBemerkung.Location.Y + DataGridBemerkung.Height + 30)

        ' Sits level with txtBemerkungSuche; both are placed 30 below the remark grid.
        lblSuchschluesselSuche.Location = New Point(lblSuchschluessel3.Location.X, DataGridBemerkung.Location.Y + DataGridBemerkung.Height + 30)

        DataGridUnterAdressen.Width = TabPage6.Width - 2 * lblCode5.Location.X
        DataGridUnterAdressen.Height = TabPage6.Height - lblCode5.Location.Y - 60
        DataGridUnterAdressen.Location = New Point(lblCode5.Location.X, lblCode5.Location.Y + 30)

        ' Width left in the panel for the file list after the preview and the stored tree width,
        ' less 20.
        intW = Panel1.Width - UltraPanelPreiview.Width - intExpTree - 20
        ' With a 700 wide panel, a 400 wide preview and a 300 tree, intW is -20, so the list gets
        ' 100 and the tree 700 - 400 - 100 - 20 = 180. intExpTree is left unchanged, so the stored
        ' width returns once the panel is wide enough.
        If intW < 100 Then
            'Benutzereinstellungen anpassen
            lv1.Width = 100
            ExpTree1.Width = Panel1.Width - UltraPanelPreiview.Width - 100 - 20
        Else
            ' With a 900 wide panel the remainder is 180, so the tree keeps its 300 and the list
            ' takes the 180.
            ExpTree1.Width = intExpTree
            intR = Panel1.Width - UltraPanelPreiview.Width - intExpTree - 20
            lv1.Width = intR

        End If

        ToolStripStatusLabel1.Width = Math.Round(Me.Width / 3) - 10
        ToolStripStatusLabel2.Width = Math.Round(Me.Width / 3) - 10
        ToolStripStatusLabel3.Width = Math.Round(Me.Width / 3) - 10

    End Sub

    ''' <summary>
    ''' Saves the settings that Load reads, taken from the live controls so that the user's changes
    ''' carry over to the next load.
    ''' </summary>
    Private Sub frmAdressen_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim keyCurrentUsr As RegistryKey
        Dim intI As Integer

        ' Reads the widths of the first ten columns of band 0 back into intSpalten.
        For intI = 0 To 9
            intSpalten(intI) = Me.DataGridAdressen.DisplayLayout.Bands(0).Columns(intI).Width
        Next

        ' The first sorted column becomes the stored sort: an ascending indicator gives "1" and
        ' any other gives "2". With no sorted columns, the default of column 1 ascending is
        ' stored.
        If Me.DataGridAdressen.DisplayLayout.Bands(0).HasSortedColumns Then
            Dim coll As Infragistics.Win.UltraWinGrid.SortedColumnsCollection = Me.DataGridAdressen.DisplayLayout.Bands(0).SortedColumns

            If coll.Count > 0 Then
                intSortExpression = coll(0).Index
                If Me.DataGridAdressen.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending Then
                    strSortDirection = "1"
                Else
                    strSortDirection = "2"
                End If
            End If
        Else
            intSortExpression = 1
            strSortDirection = "1"
        End If

        If cboUAdressen.Checked = False Then
            intUAdressen = 0
        Else
            intUAdressen = 1
        End If
        ' In the narrow layout this is the reduced tree width, which then becomes the stored
        ' value.
        intExpTree = ExpTree1.Width

        ' Opened writable, at the same path that Load reads from.
        keyCurrentUsr = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Adressen", True)

        ' When gWoher is "Formulare", neither position nor search key is handled. From
        ' AdressenWahl, the current search key is handed back through gAdressenWahl and the
        ' position is not saved.
        If gWoher <> "Formulare" Then
            If gWoher = "AdressenWahl" Then
                gAdressenWahl = Me.txtSuchschluessel.Text
            Else
                keyCurrentUsr.SetValue("Top", Me.Top)
                keyCurrentUsr.SetValue("Left", Me.Left)
            End If
        End If

        keyCurrentUsr.SetValue("Width", Me.Width)
        keyCurrentUsr.SetValue("Height", Me.Height)
        ' Uses the same 0, 1 and 2 codes that Load maps back to a window state.
        If Me.WindowState = FormWindowState.Maximized Then
            keyCurrentUsr.SetValue("WindowState", 0)
        ElseIf Me.WindowState = FormWindowState.Minimized Then
            keyCurrentUsr.SetValue("WindowState", 1)
        ElseIf Me.WindowState = FormWindowState.Normal Then
            keyCurrentUsr.SetValue("WindowState", 2)
        End If

        keyCurrentUsr.SetValue("Spalte1w", intSpalten(1))
        keyCurrentUsr.SetValue("Spalte2w", intSpalten(2))
        keyCurrentUsr.SetValue("Spalte3w", intSpalten(3))
        keyCurrentUsr.SetValue("Spalte4w", intSpalten(4))
        keyCurrentUsr.SetValue("Spalte5w", intSpalten(5))
        keyCurrentUsr.SetValue("Spalte6w", intSpalten(6))
        keyCurrentUsr.SetValue("Spalte7w", intSpalten(7))
        keyCurrentUsr.SetValue("Spalte8w", intSpalten(8))
        keyCurrentUsr.SetValue("Spalte9w", intSpalten(9))

        keyCurrentUsr.SetValue("SortExpression", intSortExpression)
        keyCurrentUsr.SetValue("SortDirection", strSortDirection)

        keyCurrentUsr.SetValue("UnterAdressen", intUAdressen)

        ' Check boxes are stored as 1 or 0, which Load compares against "1".
        If cbMitGesp.Checked = True Then
            keyCurrentUsr.SetValue("mitGesperrteAdressen", 1)
        Else
            keyCurrentUsr.SetValue("mitGesperrteAdressen", 0)
        End If

        If cbVorschau.Checked = True Then
            keyCurrentUsr.SetValue("mitVorschau", 1)
        Else
            keyCurrentUsr.SetValue("mitVorschau", 0)
        End If
        keyCurrentUsr.SetValue("ZoomVorschau", intZoomVorschau)
        keyCurrentUsr.SetValue("ExpTree", intExpTree)

        keyCurrentUsr.Close()
        keyCurrentUsr = Nothing
    End Sub

    ''' <summary>
    ''' The layout changes here run with bolChange False; its previous value is kept in bolc and
    ''' restored at the end.
    ''' </summary>
    Private Sub FormatDataGridAdressen()
        Dim bolc As Boolean
        bolc = bolChange
        bolChange = False

        With DataGridAdressen
            'Autonummer
            If DataGridAdressen.Rows.Count > 0 Then
                .DisplayLayout.Bands(0).Columns(0).Header.Caption = "AdressenId"
                .DisplayLayout.Bands(0).Columns(0).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(0).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(0).Width = intSpalten(0)
                .DisplayLayout.Bands(0).Columns(0).Hidden = True

                'Suchschlüssel
                .DisplayLayout.Bands(0).Columns(1).Header.Caption = "Suchschluessel"
                .DisplayLayout.Bands(0).Columns(1).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(1).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(1).Width = intSpalten(1)
                'Name
                .DisplayLayout.Bands(0).Columns(2).Header.Caption = "Name"
                .DisplayLayout.Bands(0).Columns(2).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(2).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(2).Width = intSpalten(2)
                'Vorname
                .DisplayLayout.Bands(0).Columns(3).Header.Caption = "Vorname"
                .DisplayLayout.Bands(0).Columns(3).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(3).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(3).Width = intSpalten(3)
                'Anrede
                .DisplayLayout.Bands(0).Columns(4).Header.Caption = "A"
                .DisplayLayout.Bands(0).Columns(4).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(4).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(4).Width = intSpalten(4)
                'Telefon 1
                .DisplayLayout.Bands(0).Columns(5).Header.Caption = "Tel"
                .DisplayLayout.Bands(0).Columns(5).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(5).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(5).Width = intSpalten(5)
                'Strasse
                .DisplayLayout.Bands(0).Columns(6).Header.Caption = "Strasse"
                .DisplayLayout.Bands(0).Columns(6).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(6).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(6).Width = intSpalten(6)
                'PLZ
                .DisplayLayout.Bands(0).Columns(7).Header.Caption = "PLZ"
                .DisplayLayout.Bands(0).Columns(7).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(7).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(7).Width = intSpalten(7)
                'Ort
                .DisplayLayout.Bands(0).Columns(8).Header.Caption = "Ort"
                .DisplayLayout.Bands(0).Columns(8).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(8).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(8).Width = intSpalten(8)
                'EMail
                .DisplayLayout.Bands(0).Columns(9).Header.Caption = "E-Mail"
                .DisplayLayout.Bands(0).Columns(9).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(9).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(9).Width = intSpalten(9)
            End If

        End With

        ' The restored sort is applied even when the grid has no rows. A negative index falls back
        ' to column 1, and any direction other than "1" means descending.
        If intSortExpression < 0 Then
            intSortExpression = 1
        End If
        If strSortDirection = "1" Then
            DataGridAdressen.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
        Else
            DataGridAdressen.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
        End If

        bolChange = bolc
    End Sub

    ''' <summary>
    ''' Columns are set only once bound; the id column in position 2 is shrunk to its minimum width
    ''' and hidden.
    ''' </summary>
    Private Sub FormatDataGridUnterAdressen()
        With DataGridUnterAdressen
            If DataGridUnterAdressen.ColumnCount > 0 Then
                'column0 - suchschlüssel
                .Columns(0).HeaderText = "Suchschlüssel"
                .Columns(0).Width = 300

                'column1 - Code
                .Columns(1).HeaderText = "Code"
                .Columns(1).Width = 100

                'column2 - UnterAdressenId
                .Columns(2).HeaderText = "UnterAdressenId"
                .Columns(2).Width = .Columns(2).MinimumWidth
                .Columns(2).Visible = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same pattern as the sub-address grid, with the id in column 0.
    ''' </summary>
    Private Sub FormatDataGridAdressenGruppen()
        With DataGridAdressenGruppen
            If DataGridAdressenGruppen.ColumnCount > 0 Then

                'column0 - AdressenGruppenZuordnungenId
                .Columns(0).Width = .Columns(0).MinimumWidth
                .Columns(0).Visible = False

                'column1 - Code
                .Columns(1).HeaderText = "Code"
                .Columns(1).Width = 100

                'column2 - Beschreibung
                .Columns(2).HeaderText = "Beschreibung"
                .Columns(2).Width = 300

            End If
        End With
    End Sub

    Private Sub FormatDataGridBemerkung()
        With DataGridBemerkung
            If DataGridBemerkung.ColumnCount > 0 Then

                .Columns(0).Visible = False

                'column1 - suchschlüssel
                .Columns(1).HeaderText = "Suchschlüssel"
                ' Widths follow the remark memo: at 500 wide the two columns get 175 and 300,
                ' together 95 percent of its width.
                .Columns(1).Width = txtBemerkung.Width * 0.35

                'column2 - Bemerkung
                .Columns(2).HeaderText = "Bemerkung"
                .Columns(2).Width = txtBemerkung.Width * 0.6
            End If
        End With
    End Sub

End Class
