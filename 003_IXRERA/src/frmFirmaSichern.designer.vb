<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFirmaSichern
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFirmaSichern))
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbshrinkfile = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnBackup = New Infragistics.Win.Misc.UltraButton()
        Me.txtOrdner = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnDokPfad = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDatum = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtGroesse = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtInfo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtDatenbank = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbCheckSicherung = New System.Windows.Forms.CheckBox()
        CType(Me.cbshrinkfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrdner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGroesse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatenbank, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 20)
        Me.Label4.TabIndex = 273
        Me.Label4.Text = "Verzeichnis Sicherung"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbshrinkfile
        '
        Me.cbshrinkfile.Location = New System.Drawing.Point(717, 167)
        Me.cbshrinkfile.Name = "cbshrinkfile"
        Me.cbshrinkfile.Size = New System.Drawing.Size(176, 20)
        Me.cbshrinkfile.TabIndex = 8
        Me.cbshrinkfile.Text = "Log-Datei komprimieren "
        Me.cbshrinkfile.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cbshrinkfile.Visible = False
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(220, 12)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 1
        Me.btnQuit.Text = "&Schliessen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnBackup
        '
        Me.btnBackup.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.btnBackup.Location = New System.Drawing.Point(138, 12)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(75, 23)
        Me.btnBackup.TabIndex = 0
        Me.btnBackup.Text = "&OK"
        Me.btnBackup.UseAppStyling = False
        Me.btnBackup.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtOrdner
        '
        Me.txtOrdner.Location = New System.Drawing.Point(138, 52)
        Me.txtOrdner.MaxLength = 200
        Me.txtOrdner.Name = "txtOrdner"
        Me.txtOrdner.Size = New System.Drawing.Size(755, 21)
        Me.txtOrdner.TabIndex = 2
        '
        'btnDokPfad
        '
        Me.btnDokPfad.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDokPfad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDokPfad.ForeColor = System.Drawing.SystemColors.Control
        Me.btnDokPfad.Image = CType(resources.GetObject("btnDokPfad.Image"), System.Drawing.Image)
        Me.btnDokPfad.Location = New System.Drawing.Point(899, 50)
        Me.btnDokPfad.Name = "btnDokPfad"
        Me.btnDokPfad.Size = New System.Drawing.Size(25, 25)
        Me.btnDokPfad.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnDokPfad, "Verzeichnis wählen")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(135, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(758, 20)
        Me.Label1.TabIndex = 281
        Me.Label1.Text = "Bei Client/Server Installationen muss ein physisches Serververzeichnis angegeben " &
    "werden!"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 141)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 20)
        Me.Label2.TabIndex = 282
        Me.Label2.Text = "Letzte Sicherung vom"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatum
        '
        Me.txtDatum.Enabled = False
        Me.txtDatum.Location = New System.Drawing.Point(138, 140)
        Me.txtDatum.MaxLength = 200
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Size = New System.Drawing.Size(157, 21)
        Me.txtDatum.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 167)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 20)
        Me.Label3.TabIndex = 284
        Me.Label3.Text = "Grösse Sicherung"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtGroesse
        '
        Me.txtGroesse.Enabled = False
        Me.txtGroesse.Location = New System.Drawing.Point(138, 167)
        Me.txtGroesse.MaxLength = 200
        Me.txtGroesse.Name = "txtGroesse"
        Me.txtGroesse.Size = New System.Drawing.Size(157, 21)
        Me.txtGroesse.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 194)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 20)
        Me.Label5.TabIndex = 286
        Me.Label5.Text = "Dateien im Verzeichnis"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtInfo
        '
        Me.txtInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInfo.Enabled = False
        Me.txtInfo.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfo.Location = New System.Drawing.Point(138, 194)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfo.Size = New System.Drawing.Size(893, 344)
        Me.txtInfo.TabIndex = 9
        '
        'txtDatenbank
        '
        Me.txtDatenbank.Enabled = False
        Me.txtDatenbank.Location = New System.Drawing.Point(138, 113)
        Me.txtDatenbank.MaxLength = 200
        Me.txtDatenbank.Name = "txtDatenbank"
        Me.txtDatenbank.Size = New System.Drawing.Size(755, 21)
        Me.txtDatenbank.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 113)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(124, 20)
        Me.Label6.TabIndex = 289
        Me.Label6.Text = "Datenbank"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbCheckSicherung
        '
        Me.cbCheckSicherung.AutoSize = True
        Me.cbCheckSicherung.Location = New System.Drawing.Point(321, 143)
        Me.cbCheckSicherung.Name = "cbCheckSicherung"
        Me.cbCheckSicherung.Size = New System.Drawing.Size(136, 17)
        Me.cbCheckSicherung.TabIndex = 6
        Me.cbCheckSicherung.Text = "Sicherung überwachen"
        Me.cbCheckSicherung.UseVisualStyleBackColor = True
        '
        'frmFirmaSichern
        '
        Me.AcceptButton = Me.btnBackup
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(1043, 550)
        Me.Controls.Add(Me.cbCheckSicherung)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtDatenbank)
        Me.Controls.Add(Me.txtInfo)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtGroesse)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDatum)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtOrdner)
        Me.Controls.Add(Me.btnDokPfad)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnBackup)
        Me.Controls.Add(Me.cbshrinkfile)
        Me.Controls.Add(Me.Label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(640, 200)
        Me.Name = "frmFirmaSichern"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Firma sichern"
        Me.TopMost = True
        CType(Me.cbshrinkfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGroesse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatenbank, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbshrinkfile As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnBackup As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtOrdner As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnDokPfad As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDatum As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtGroesse As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtInfo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtDatenbank As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbCheckSicherung As System.Windows.Forms.CheckBox
End Class
