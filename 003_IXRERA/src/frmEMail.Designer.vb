<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEMail
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEMail))
        Me.txtAnhang2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtMessage = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtAnhang1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.txtBetreff = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtBCC = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtCC = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.uceEinstellungen = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.uceAusblenden = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtUseDefaultCredentials = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTimeout = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPort = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtHost = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtEnableSsl = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtCredentials = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtClientCertificates = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblVoreinstellungen = New System.Windows.Forms.Label()
        Me.btnAnhang1 = New System.Windows.Forms.Button()
        Me.btnAnhang2 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtFrom = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.txtAnhang2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnhang1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBetreff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceEinstellungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel.ClientArea.SuspendLayout()
        Me.UltraPanel.SuspendLayout()
        CType(Me.uceAusblenden, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUseDefaultCredentials, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEnableSsl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCredentials, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtClientCertificates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtAnhang2
        '
        Me.txtAnhang2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtAnhang2.Location = New System.Drawing.Point(110, 191)
        Me.txtAnhang2.MaxLength = 500
        Me.txtAnhang2.Name = "txtAnhang2"
        Me.txtAnhang2.Size = New System.Drawing.Size(771, 19)
        Me.txtAnhang2.TabIndex = 7
        Me.txtAnhang2.Text = "\\fileserver.example\SDEV\SIEMI\SIEMI 2016\Dokumente\Muster AG\Fakturen\PDF20170003ES.pdf"
        '
        'txtMessage
        '
        Me.txtMessage.AcceptsReturn = True
        Me.txtMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessage.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtMessage.Location = New System.Drawing.Point(110, 234)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(828, 339)
        Me.txtMessage.TabIndex = 9
        Me.txtMessage.Text = "Besten Dank für Ihren Auftrag."
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 232)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 138
        Me.Label1.Text = "Mitteilung"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAnhang1
        '
        Me.txtAnhang1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtAnhang1.Location = New System.Drawing.Point(110, 166)
        Me.txtAnhang1.MaxLength = 500
        Me.txtAnhang1.Name = "txtAnhang1"
        Me.txtAnhang1.Size = New System.Drawing.Size(771, 19)
        Me.txtAnhang1.TabIndex = 5
        Me.txtAnhang1.Text = "\\fileserver.example\SDEV\SIEMI\SIEMI 2016\Dokumente\Muster AG\Fakturen\PDF20170003.pdf"
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2013SquareButton
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(193, 12)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 11
        Me.btnQuit.Text = "&Abbrechen"
        Me.ToolTip1.SetToolTip(Me.btnQuit, "Fenster schliessen")
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2013SquareButton
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(110, 12)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "&Senden"
        Me.ToolTip1.SetToolTip(Me.btnOK, "E-Mail verschicken")
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtBetreff
        '
        Me.txtBetreff.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBetreff.Location = New System.Drawing.Point(110, 141)
        Me.txtBetreff.MaxLength = 50
        Me.txtBetreff.Name = "txtBetreff"
        Me.txtBetreff.Size = New System.Drawing.Size(576, 19)
        Me.txtBetreff.TabIndex = 4
        Me.txtBetreff.Text = "Rechnung-Nr. 20170111"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(6, 165)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(96, 20)
        Me.Label26.TabIndex = 134
        Me.Label26.Text = "Anhang"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(6, 140)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(96, 20)
        Me.Label27.TabIndex = 133
        Me.Label27.Text = "Betreff"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBCC
        '
        Me.txtBCC.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBCC.Location = New System.Drawing.Point(110, 116)
        Me.txtBCC.MaxLength = 100
        Me.txtBCC.Name = "txtBCC"
        Me.txtBCC.Size = New System.Drawing.Size(320, 19)
        Me.txtBCC.TabIndex = 3
        Me.txtBCC.Text = "benutzer@firma.example"
        '
        'txtCC
        '
        Me.txtCC.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtCC.Location = New System.Drawing.Point(110, 92)
        Me.txtCC.MaxLength = 100
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(320, 19)
        Me.txtCC.TabIndex = 2
        Me.txtCC.Text = "technik@firma.example"
        '
        'txtTo
        '
        Me.txtTo.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtTo.Location = New System.Drawing.Point(110, 67)
        Me.txtTo.MaxLength = 100
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(320, 19)
        Me.txtTo.TabIndex = 1
        Me.txtTo.Text = "info@firma.example"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(6, 115)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(96, 20)
        Me.Label18.TabIndex = 131
        Me.Label18.Text = "Bcc"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(6, 91)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(96, 20)
        Me.Label19.TabIndex = 130
        Me.Label19.Text = "Cc"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(6, 66)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(93, 20)
        Me.Label20.TabIndex = 129
        Me.Label20.Text = "An"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uceEinstellungen
        '
        Me.uceEinstellungen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uceEinstellungen.Location = New System.Drawing.Point(818, 15)
        Me.uceEinstellungen.Name = "uceEinstellungen"
        Me.uceEinstellungen.Size = New System.Drawing.Size(120, 20)
        Me.uceEinstellungen.TabIndex = 9
        Me.uceEinstellungen.Text = "Einstellungen"
        Me.ToolTip1.SetToolTip(Me.uceEinstellungen, "Grundeinstellungen für E-Mail ")
        '
        'UltraPanel
        '
        Me.UltraPanel.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UltraPanel.ClientArea.Controls.Add(Me.uceAusblenden)
        Me.UltraPanel.ClientArea.Controls.Add(Me.Label10)
        Me.UltraPanel.ClientArea.Controls.Add(Me.txtUseDefaultCredentials)
        Me.UltraPanel.ClientArea.Controls.Add(Me.txtTimeout)
        Me.UltraPanel.ClientArea.Controls.Add(Me.txtPort)
        Me.UltraPanel.ClientArea.Controls.Add(Me.txtHost)
        Me.UltraPanel.ClientArea.Controls.Add(Me.txtEnableSsl)
        Me.UltraPanel.ClientArea.Controls.Add(Me.txtCredentials)
        Me.UltraPanel.ClientArea.Controls.Add(Me.txtClientCertificates)
        Me.UltraPanel.ClientArea.Controls.Add(Me.Label9)
        Me.UltraPanel.ClientArea.Controls.Add(Me.Label8)
        Me.UltraPanel.ClientArea.Controls.Add(Me.Label7)
        Me.UltraPanel.ClientArea.Controls.Add(Me.Label6)
        Me.UltraPanel.ClientArea.Controls.Add(Me.Label5)
        Me.UltraPanel.ClientArea.Controls.Add(Me.Label4)
        Me.UltraPanel.ClientArea.Controls.Add(Me.Label3)
        Me.UltraPanel.ClientArea.Controls.Add(Me.lblVoreinstellungen)
        Me.UltraPanel.Location = New System.Drawing.Point(50, 284)
        Me.UltraPanel.Name = "UltraPanel"
        Me.UltraPanel.Size = New System.Drawing.Size(864, 203)
        Me.UltraPanel.TabIndex = 100
        '
        'uceAusblenden
        '
        Me.uceAusblenden.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uceAusblenden.Location = New System.Drawing.Point(736, 5)
        Me.uceAusblenden.Name = "uceAusblenden"
        Me.uceAusblenden.Size = New System.Drawing.Size(120, 20)
        Me.uceAusblenden.TabIndex = 108
        Me.uceAusblenden.Text = "Ausblenden"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(522, 28)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(334, 79)
        Me.Label10.TabIndex = 170
        Me.Label10.Text = "Problem Port 25 für E-Mails wenn Antivirus-Software eingeschaltet ist. Senden von " & _
    "E-Mails durch <Massenmail-Würmer verhindern> muss herausgenommen werden. Ansonst" & _
    "en den Zugriffschutz stoppen!"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUseDefaultCredentials
        '
        Me.txtUseDefaultCredentials.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtUseDefaultCredentials.Location = New System.Drawing.Point(178, 148)
        Me.txtUseDefaultCredentials.MaxLength = 100
        Me.txtUseDefaultCredentials.Name = "txtUseDefaultCredentials"
        Me.txtUseDefaultCredentials.Size = New System.Drawing.Size(320, 19)
        Me.txtUseDefaultCredentials.TabIndex = 107
        Me.txtUseDefaultCredentials.Text = "false"
        '
        'txtTimeout
        '
        Me.txtTimeout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtTimeout.Location = New System.Drawing.Point(178, 128)
        Me.txtTimeout.MaxLength = 100
        Me.txtTimeout.Name = "txtTimeout"
        Me.txtTimeout.Size = New System.Drawing.Size(320, 19)
        Me.txtTimeout.TabIndex = 106
        '
        'txtPort
        '
        Me.txtPort.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtPort.Location = New System.Drawing.Point(178, 108)
        Me.txtPort.MaxLength = 100
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(320, 19)
        Me.txtPort.TabIndex = 105
        Me.txtPort.Text = "25"
        '
        'txtHost
        '
        Me.txtHost.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtHost.Location = New System.Drawing.Point(178, 88)
        Me.txtHost.MaxLength = 100
        Me.txtHost.Name = "txtHost"
        Me.txtHost.Size = New System.Drawing.Size(320, 19)
        Me.txtHost.TabIndex = 104
        Me.txtHost.Text = "192.168.104.101"
        '
        'txtEnableSsl
        '
        Me.txtEnableSsl.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtEnableSsl.Location = New System.Drawing.Point(178, 68)
        Me.txtEnableSsl.MaxLength = 100
        Me.txtEnableSsl.Name = "txtEnableSsl"
        Me.txtEnableSsl.Size = New System.Drawing.Size(320, 19)
        Me.txtEnableSsl.TabIndex = 103
        Me.txtEnableSsl.Text = "false"
        '
        'txtCredentials
        '
        Me.txtCredentials.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtCredentials.Location = New System.Drawing.Point(178, 48)
        Me.txtCredentials.MaxLength = 100
        Me.txtCredentials.Name = "txtCredentials"
        Me.txtCredentials.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtCredentials.Size = New System.Drawing.Size(320, 19)
        Me.txtCredentials.TabIndex = 102
        '
        'txtClientCertificates
        '
        Me.txtClientCertificates.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtClientCertificates.Location = New System.Drawing.Point(178, 28)
        Me.txtClientCertificates.MaxLength = 100
        Me.txtClientCertificates.Name = "txtClientCertificates"
        Me.txtClientCertificates.Size = New System.Drawing.Size(320, 19)
        Me.txtClientCertificates.TabIndex = 101
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(35, 147)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(133, 20)
        Me.Label9.TabIndex = 162
        Me.Label9.Text = "UseDefaultCredentials"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(35, 127)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 20)
        Me.Label8.TabIndex = 161
        Me.Label8.Text = "Timeout"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(35, 107)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 20)
        Me.Label7.TabIndex = 160
        Me.Label7.Text = "Port (SMTP)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(35, 87)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(133, 20)
        Me.Label6.TabIndex = 159
        Me.Label6.Text = "Host (Name oder IP)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(35, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 20)
        Me.Label5.TabIndex = 158
        Me.Label5.Text = "EnableSsl SSL"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(35, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 20)
        Me.Label4.TabIndex = 157
        Me.Label4.Text = "Credentials"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(35, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 20)
        Me.Label3.TabIndex = 156
        Me.Label3.Text = "ClientCertificates"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVoreinstellungen
        '
        Me.lblVoreinstellungen.Location = New System.Drawing.Point(16, 2)
        Me.lblVoreinstellungen.Name = "lblVoreinstellungen"
        Me.lblVoreinstellungen.Size = New System.Drawing.Size(96, 20)
        Me.lblVoreinstellungen.TabIndex = 141
        Me.lblVoreinstellungen.Text = "Voreinstellungen"
        Me.lblVoreinstellungen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAnhang1
        '
        Me.btnAnhang1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnhang1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnhang1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAnhang1.Image = CType(resources.GetObject("btnAnhang1.Image"), System.Drawing.Image)
        Me.btnAnhang1.Location = New System.Drawing.Point(887, 163)
        Me.btnAnhang1.Name = "btnAnhang1"
        Me.btnAnhang1.Size = New System.Drawing.Size(25, 25)
        Me.btnAnhang1.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnAnhang1, "Anhang 1 wählen")
        '
        'btnAnhang2
        '
        Me.btnAnhang2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnhang2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnhang2.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAnhang2.Image = CType(resources.GetObject("btnAnhang2.Image"), System.Drawing.Image)
        Me.btnAnhang2.Location = New System.Drawing.Point(887, 188)
        Me.btnAnhang2.Name = "btnAnhang2"
        Me.btnAnhang2.Size = New System.Drawing.Size(25, 25)
        Me.btnAnhang2.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.btnAnhang2, "Anhang 2 wählen")
        '
        'txtFrom
        '
        Me.txtFrom.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtFrom.Location = New System.Drawing.Point(110, 43)
        Me.txtFrom.MaxLength = 100
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(320, 19)
        Me.txtFrom.TabIndex = 0
        Me.txtFrom.Text = "info@firma.example"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 20)
        Me.Label2.TabIndex = 140
        Me.Label2.Text = "Von"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmEMail
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(951, 585)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFrom)
        Me.Controls.Add(Me.btnAnhang2)
        Me.Controls.Add(Me.btnAnhang1)
        Me.Controls.Add(Me.UltraPanel)
        Me.Controls.Add(Me.uceEinstellungen)
        Me.Controls.Add(Me.txtAnhang2)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtAnhang1)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtBetreff)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.txtBCC)
        Me.Controls.Add(Me.txtCC)
        Me.Controls.Add(Me.txtTo)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEMail"
        Me.Text = "E-Mail"
        CType(Me.txtAnhang2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMessage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnhang1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBetreff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceEinstellungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel.ClientArea.ResumeLayout(False)
        Me.UltraPanel.ClientArea.PerformLayout()
        Me.UltraPanel.ResumeLayout(False)
        CType(Me.uceAusblenden, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUseDefaultCredentials, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEnableSsl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCredentials, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtClientCertificates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtAnhang2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtMessage As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAnhang1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtBetreff As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtBCC As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtCC As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents uceEinstellungen As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraPanel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtUseDefaultCredentials As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTimeout As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPort As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtHost As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtEnableSsl As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtCredentials As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtClientCertificates As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblVoreinstellungen As System.Windows.Forms.Label
    Friend WithEvents uceAusblenden As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnAnhang1 As System.Windows.Forms.Button
    Friend WithEvents btnAnhang2 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtFrom As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
