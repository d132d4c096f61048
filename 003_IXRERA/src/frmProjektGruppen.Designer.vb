<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjektGruppen
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbAll As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbSelected As System.Windows.Forms.ListBox
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSelOne As System.Windows.Forms.Button
    Friend WithEvents btnDelOne As System.Windows.Forms.Button
    Friend WithEvents btnDelAll As System.Windows.Forms.Button
    Friend WithEvents btnSelAll As System.Windows.Forms.Button
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjektGruppen))
        Me.lbSelected = New System.Windows.Forms.ListBox()
        Me.lbAll = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnSelOne = New System.Windows.Forms.Button()
        Me.btnDelOne = New System.Windows.Forms.Button()
        Me.btnDelAll = New System.Windows.Forms.Button()
        Me.btnSelAll = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbSelected
        '
        Me.lbSelected.AllowDrop = True
        Me.lbSelected.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSelected.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSelected.Location = New System.Drawing.Point(380, 64)
        Me.lbSelected.Name = "lbSelected"
        Me.lbSelected.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbSelected.Size = New System.Drawing.Size(300, 288)
        Me.lbSelected.Sorted = True
        Me.lbSelected.TabIndex = 5
        '
        'lbAll
        '
        Me.lbAll.AllowDrop = True
        Me.lbAll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbAll.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAll.Location = New System.Drawing.Point(8, 64)
        Me.lbAll.Name = "lbAll"
        Me.lbAll.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbAll.Size = New System.Drawing.Size(296, 288)
        Me.lbAll.Sorted = True
        Me.lbAll.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(384, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(300, 20)
        Me.Label2.TabIndex = 147
        Me.Label2.Text = "Zielliste"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(296, 20)
        Me.Label1.TabIndex = 146
        Me.Label1.Text = "Quellliste"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(8, 12)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(89, 12)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 7
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSelOne
        '
        Me.btnSelOne.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelOne.ForeColor = System.Drawing.SystemColors.Control
        Me.btnSelOne.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_ende
        Me.btnSelOne.Location = New System.Drawing.Point(332, 140)
        Me.btnSelOne.Name = "btnSelOne"
        Me.btnSelOne.Size = New System.Drawing.Size(25, 25)
        Me.btnSelOne.TabIndex = 1
        '
        'btnDelOne
        '
        Me.btnDelOne.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelOne.ForeColor = System.Drawing.SystemColors.Control
        Me.btnDelOne.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_anfang
        Me.btnDelOne.Location = New System.Drawing.Point(332, 200)
        Me.btnDelOne.Name = "btnDelOne"
        Me.btnDelOne.Size = New System.Drawing.Size(25, 25)
        Me.btnDelOne.TabIndex = 3
        '
        'btnDelAll
        '
        Me.btnDelAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelAll.ForeColor = System.Drawing.SystemColors.Control
        Me.btnDelAll.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_zurueck
        Me.btnDelAll.Location = New System.Drawing.Point(332, 230)
        Me.btnDelAll.Name = "btnDelAll"
        Me.btnDelAll.Size = New System.Drawing.Size(25, 25)
        Me.btnDelAll.TabIndex = 4
        '
        'btnSelAll
        '
        Me.btnSelAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelAll.ForeColor = System.Drawing.SystemColors.Control
        Me.btnSelAll.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_vor
        Me.btnSelAll.Location = New System.Drawing.Point(332, 170)
        Me.btnSelAll.Name = "btnSelAll"
        Me.btnSelAll.Size = New System.Drawing.Size(25, 25)
        Me.btnSelAll.TabIndex = 2
        '
        'frmProjektGruppen
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(692, 369)
        Me.Controls.Add(Me.btnSelAll)
        Me.Controls.Add(Me.btnSelOne)
        Me.Controls.Add(Me.btnDelOne)
        Me.Controls.Add(Me.btnDelAll)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbSelected)
        Me.Controls.Add(Me.lbAll)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(700, 400)
        Me.Name = "frmProjektGruppen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Projektgruppen wählen"
        Me.ResumeLayout(False)

    End Sub

End Class
