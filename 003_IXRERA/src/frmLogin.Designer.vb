#Region "Imports and References"
Imports Infragistics.Win
Imports Infragistics.Win.Misc
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbFirma As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtBenutzerName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPasswort As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cbAutoUpdateAus As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbPW As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnFirmaBearbeiten As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbFirma = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtBenutzerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPasswort = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnFirmaBearbeiten = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbAutoUpdateAus = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbPW = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.cbFirma, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBenutzerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPasswort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.cbAutoUpdateAus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(24, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Passwort"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 20)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Firma"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbFirma
        '
        Me.cbFirma.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.cbFirma.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cbFirma.HasMRUList = True
        Me.cbFirma.Location = New System.Drawing.Point(110, 103)
        Me.cbFirma.MaxLength = 100
        Me.cbFirma.Name = "cbFirma"
        Me.cbFirma.Size = New System.Drawing.Size(292, 19)
        Me.cbFirma.TabIndex = 2
        Me.cbFirma.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtBenutzerName
        '
        Me.txtBenutzerName.Location = New System.Drawing.Point(110, 39)
        Me.txtBenutzerName.MaxLength = 50
        Me.txtBenutzerName.Name = "txtBenutzerName"
        Me.txtBenutzerName.Size = New System.Drawing.Size(292, 21)
        Me.txtBenutzerName.TabIndex = 0
        '
        'txtPasswort
        '
        Me.txtPasswort.Location = New System.Drawing.Point(110, 71)
        Me.txtPasswort.MaxLength = 100
        Me.txtPasswort.Name = "txtPasswort"
        Me.txtPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswort.Size = New System.Drawing.Size(292, 21)
        Me.txtPasswort.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 218)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(520, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 278
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(125, 21)
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(125, 21)
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(125, 21)
        Me.ToolStripStatusLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(253, 150)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 5
        Me.btnQuit.Text = "&Beenden"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnOK.Location = New System.Drawing.Point(172, 150)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnFirmaBearbeiten
        '
        Me.btnFirmaBearbeiten.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFirmaBearbeiten.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFirmaBearbeiten.ForeColor = System.Drawing.SystemColors.Control
        Me.btnFirmaBearbeiten.Image = CType(resources.GetObject("btnFirmaBearbeiten.Image"), System.Drawing.Image)
        Me.btnFirmaBearbeiten.Location = New System.Drawing.Point(408, 100)
        Me.btnFirmaBearbeiten.Name = "btnFirmaBearbeiten"
        Me.btnFirmaBearbeiten.Size = New System.Drawing.Size(25, 25)
        Me.btnFirmaBearbeiten.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnFirmaBearbeiten, "Firma öffnen (Datenbankverbindung)")
        '
        'cbAutoUpdateAus
        '
        Me.cbAutoUpdateAus.Location = New System.Drawing.Point(27, 195)
        Me.cbAutoUpdateAus.Name = "cbAutoUpdateAus"
        Me.cbAutoUpdateAus.Size = New System.Drawing.Size(288, 20)
        Me.cbAutoUpdateAus.TabIndex = 7
        Me.cbAutoUpdateAus.Text = "Automatische Updateprüfung ausschalten"
        '
        'cbPW
        '
        Me.cbPW.Location = New System.Drawing.Point(27, 176)
        Me.cbPW.Name = "cbPW"
        Me.cbPW.Size = New System.Drawing.Size(288, 20)
        Me.cbPW.TabIndex = 6
        Me.cbPW.Text = "Passwort speichern"
        '
        'frmLogin
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(520, 240)
        Me.Controls.Add(Me.cbPW)
        Me.Controls.Add(Me.cbAutoUpdateAus)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.txtPasswort)
        Me.Controls.Add(Me.txtBenutzerName)
        Me.Controls.Add(Me.cbFirma)
        Me.Controls.Add(Me.btnFirmaBearbeiten)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(510, 260)
        Me.Name = "frmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Überprüfung der Zugriffsberechtigung"
        CType(Me.cbFirma, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBenutzerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPasswort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.cbAutoUpdateAus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
