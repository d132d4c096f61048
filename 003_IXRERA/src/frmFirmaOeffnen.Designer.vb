<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFirmaOeffnen
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblDB As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlStammdaten As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDBName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtServer As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtPasswort As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSicherungsdatei As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnRestore As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSicherungsDatei As System.Windows.Forms.Button
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFirmaOeffnen))
        Me.lblDB = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlStammdaten = New System.Windows.Forms.Panel()
        Me.btnSicherungsDatei = New System.Windows.Forms.Button()
        Me.txtPasswort = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSicherungsdatei = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnRestore = New Infragistics.Win.Misc.UltraButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDBName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtServer = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.pnlStammdaten.SuspendLayout()
        CType(Me.txtPasswort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSicherungsdatei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDBName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDB
        '
        Me.lblDB.Location = New System.Drawing.Point(8, 48)
        Me.lblDB.Name = "lblDB"
        Me.lblDB.Size = New System.Drawing.Size(100, 20)
        Me.lblDB.TabIndex = 14
        Me.lblDB.Text = "Datenbank"
        Me.lblDB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Server"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlStammdaten
        '
        Me.pnlStammdaten.Controls.Add(Me.btnSicherungsDatei)
        Me.pnlStammdaten.Controls.Add(Me.txtPasswort)
        Me.pnlStammdaten.Controls.Add(Me.txtSicherungsdatei)
        Me.pnlStammdaten.Controls.Add(Me.btnRestore)
        Me.pnlStammdaten.Controls.Add(Me.Label5)
        Me.pnlStammdaten.Controls.Add(Me.Label4)
        Me.pnlStammdaten.Controls.Add(Me.Label3)
        Me.pnlStammdaten.Location = New System.Drawing.Point(0, 144)
        Me.pnlStammdaten.Name = "pnlStammdaten"
        Me.pnlStammdaten.Size = New System.Drawing.Size(712, 128)
        Me.pnlStammdaten.TabIndex = 22
        '
        'btnSicherungsDatei
        '
        Me.btnSicherungsDatei.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSicherungsDatei.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSicherungsDatei.ForeColor = System.Drawing.SystemColors.Control
        Me.btnSicherungsDatei.Image = CType(resources.GetObject("btnSicherungsDatei.Image"), System.Drawing.Image)
        Me.btnSicherungsDatei.Location = New System.Drawing.Point(671, 45)
        Me.btnSicherungsDatei.Name = "btnSicherungsDatei"
        Me.btnSicherungsDatei.Size = New System.Drawing.Size(25, 25)
        Me.btnSicherungsDatei.TabIndex = 4
        '
        'txtPasswort
        '
        Me.txtPasswort.Location = New System.Drawing.Point(128, 71)
        Me.txtPasswort.MaxLength = 50
        Me.txtPasswort.Name = "txtPasswort"
        Me.txtPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswort.Size = New System.Drawing.Size(292, 21)
        Me.txtPasswort.TabIndex = 5
        '
        'txtSicherungsdatei
        '
        Me.txtSicherungsdatei.Location = New System.Drawing.Point(128, 48)
        Me.txtSicherungsdatei.MaxLength = 200
        Me.txtSicherungsdatei.Name = "txtSicherungsdatei"
        Me.txtSicherungsdatei.Size = New System.Drawing.Size(538, 21)
        Me.txtSicherungsdatei.TabIndex = 3
        '
        'btnRestore
        '
        Me.btnRestore.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010Button
        Me.btnRestore.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnRestore.Location = New System.Drawing.Point(426, 71)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(75, 23)
        Me.btnRestore.TabIndex = 6
        Me.btnRestore.Text = "&Einlesen"
        Me.btnRestore.UseAppStyling = False
        Me.btnRestore.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 20)
        Me.Label5.TabIndex = 271
        Me.Label5.Text = "Sicherungsdatei"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(232, 20)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Stammdaten einlesen"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 20)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Passwort"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDBName
        '
        Me.txtDBName.Location = New System.Drawing.Point(128, 47)
        Me.txtDBName.MaxLength = 50
        Me.txtDBName.Name = "txtDBName"
        Me.txtDBName.Size = New System.Drawing.Size(292, 21)
        Me.txtDBName.TabIndex = 0
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(128, 71)
        Me.txtServer.MaxLength = 50
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(292, 21)
        Me.txtServer.TabIndex = 1
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010Button
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(209, 12)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 8
        Me.btnQuit.Text = "&Beenden"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010Button
        Me.btnOK.Location = New System.Drawing.Point(128, 12)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'frmFirmaOeffnen
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(739, 289)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtServer)
        Me.Controls.Add(Me.txtDBName)
        Me.Controls.Add(Me.pnlStammdaten)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblDB)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 180)
        Me.Name = "frmFirmaOeffnen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Firma öffnen"
        Me.pnlStammdaten.ResumeLayout(False)
        Me.pnlStammdaten.PerformLayout()
        CType(Me.txtPasswort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSicherungsdatei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDBName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
