<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdressenZusatzdefinition
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents btnSpeichern As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSchliessen As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtZusDef1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef3 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef4 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef5 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef6 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef7 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef8 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef9 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef10 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef11 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef12 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef13 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef14 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef15 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef16 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef17 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef18 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef19 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusDef20 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label38 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdressenZusatzdefinition))
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.btnSpeichern = New Infragistics.Win.Misc.UltraButton()
        Me.btnSchliessen = New Infragistics.Win.Misc.UltraButton()
        Me.txtZusDef1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef4 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef5 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef6 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef7 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef8 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef9 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef10 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef11 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef12 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef13 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef14 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef15 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef16 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef17 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef18 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef19 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtZusDef20 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        CType(Me.txtZusDef1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusDef20, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(8, 535)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(72, 20)
        Me.Label54.TabIndex = 69
        Me.Label54.Text = "Zeile20"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(8, 510)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(72, 20)
        Me.Label55.TabIndex = 67
        Me.Label55.Text = "Zeile19"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(8, 485)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(72, 20)
        Me.Label56.TabIndex = 66
        Me.Label56.Text = "Zeile18"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(8, 460)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(72, 20)
        Me.Label57.TabIndex = 64
        Me.Label57.Text = "Zeile17"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(8, 435)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(72, 20)
        Me.Label50.TabIndex = 62
        Me.Label50.Text = "Zeile16"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(8, 410)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(72, 20)
        Me.Label51.TabIndex = 61
        Me.Label51.Text = "Zeile15"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(8, 385)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(72, 20)
        Me.Label52.TabIndex = 60
        Me.Label52.Text = "Zeile14"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(8, 361)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(72, 20)
        Me.Label53.TabIndex = 58
        Me.Label53.Text = "Zeile13"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(8, 335)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(72, 20)
        Me.Label46.TabIndex = 56
        Me.Label46.Text = "Zeile12"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(8, 310)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(72, 20)
        Me.Label47.TabIndex = 55
        Me.Label47.Text = "Zeile11"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(8, 285)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(72, 20)
        Me.Label48.TabIndex = 54
        Me.Label48.Text = "Zeile10"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(8, 261)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(72, 20)
        Me.Label49.TabIndex = 52
        Me.Label49.Text = "Zeile9"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(8, 235)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(72, 20)
        Me.Label42.TabIndex = 50
        Me.Label42.Text = "Zeile8"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(8, 210)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(72, 20)
        Me.Label43.TabIndex = 49
        Me.Label43.Text = "Zeile7"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(8, 185)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(72, 20)
        Me.Label44.TabIndex = 48
        Me.Label44.Text = "Zeile6"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(8, 160)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(72, 20)
        Me.Label45.TabIndex = 46
        Me.Label45.Text = "Zeile5"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(8, 135)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(72, 20)
        Me.Label41.TabIndex = 45
        Me.Label41.Text = "Zeile4"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(8, 112)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(72, 20)
        Me.Label40.TabIndex = 43
        Me.Label40.Text = "Zeile3"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(8, 87)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(72, 20)
        Me.Label39.TabIndex = 42
        Me.Label39.Text = "Zeile2"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(8, 64)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(72, 20)
        Me.Label38.TabIndex = 40
        Me.Label38.Text = "Zeile1"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSpeichern
        '
        Me.btnSpeichern.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007IconToolbarButton
        Me.btnSpeichern.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSpeichern.Location = New System.Drawing.Point(96, 11)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 80
        Me.btnSpeichern.Text = "&OK"
        Me.btnSpeichern.UseAppStyling = False
        Me.btnSpeichern.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSchliessen
        '
        Me.btnSchliessen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007IconToolbarButton
        Me.btnSchliessen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSchliessen.Location = New System.Drawing.Point(177, 11)
        Me.btnSchliessen.Name = "btnSchliessen"
        Me.btnSchliessen.Size = New System.Drawing.Size(75, 23)
        Me.btnSchliessen.TabIndex = 81
        Me.btnSchliessen.Text = "&Abbrechen"
        Me.btnSchliessen.UseAppStyling = False
        Me.btnSchliessen.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtZusDef1
        '
        Me.txtZusDef1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef1.Location = New System.Drawing.Point(96, 65)
        Me.txtZusDef1.MaxLength = 30
        Me.txtZusDef1.Name = "txtZusDef1"
        Me.txtZusDef1.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef1.TabIndex = 82
        '
        'txtZusDef2
        '
        Me.txtZusDef2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef2.Location = New System.Drawing.Point(96, 88)
        Me.txtZusDef2.MaxLength = 30
        Me.txtZusDef2.Name = "txtZusDef2"
        Me.txtZusDef2.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef2.TabIndex = 83
        '
        'txtZusDef3
        '
        Me.txtZusDef3.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef3.Location = New System.Drawing.Point(96, 113)
        Me.txtZusDef3.MaxLength = 30
        Me.txtZusDef3.Name = "txtZusDef3"
        Me.txtZusDef3.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef3.TabIndex = 84
        '
        'txtZusDef4
        '
        Me.txtZusDef4.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef4.Location = New System.Drawing.Point(96, 136)
        Me.txtZusDef4.MaxLength = 30
        Me.txtZusDef4.Name = "txtZusDef4"
        Me.txtZusDef4.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef4.TabIndex = 85
        '
        'txtZusDef5
        '
        Me.txtZusDef5.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef5.Location = New System.Drawing.Point(96, 161)
        Me.txtZusDef5.MaxLength = 30
        Me.txtZusDef5.Name = "txtZusDef5"
        Me.txtZusDef5.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef5.TabIndex = 86
        '
        'txtZusDef6
        '
        Me.txtZusDef6.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef6.Location = New System.Drawing.Point(96, 186)
        Me.txtZusDef6.MaxLength = 30
        Me.txtZusDef6.Name = "txtZusDef6"
        Me.txtZusDef6.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef6.TabIndex = 87
        '
        'txtZusDef7
        '
        Me.txtZusDef7.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef7.Location = New System.Drawing.Point(96, 211)
        Me.txtZusDef7.MaxLength = 30
        Me.txtZusDef7.Name = "txtZusDef7"
        Me.txtZusDef7.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef7.TabIndex = 88
        '
        'txtZusDef8
        '
        Me.txtZusDef8.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef8.Location = New System.Drawing.Point(96, 236)
        Me.txtZusDef8.MaxLength = 30
        Me.txtZusDef8.Name = "txtZusDef8"
        Me.txtZusDef8.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef8.TabIndex = 89
        '
        'txtZusDef9
        '
        Me.txtZusDef9.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef9.Location = New System.Drawing.Point(96, 261)
        Me.txtZusDef9.MaxLength = 30
        Me.txtZusDef9.Name = "txtZusDef9"
        Me.txtZusDef9.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef9.TabIndex = 90
        '
        'txtZusDef10
        '
        Me.txtZusDef10.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef10.Location = New System.Drawing.Point(96, 286)
        Me.txtZusDef10.MaxLength = 30
        Me.txtZusDef10.Name = "txtZusDef10"
        Me.txtZusDef10.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef10.TabIndex = 91
        '
        'txtZusDef11
        '
        Me.txtZusDef11.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef11.Location = New System.Drawing.Point(96, 311)
        Me.txtZusDef11.MaxLength = 30
        Me.txtZusDef11.Name = "txtZusDef11"
        Me.txtZusDef11.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef11.TabIndex = 92
        '
        'txtZusDef12
        '
        Me.txtZusDef12.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef12.Location = New System.Drawing.Point(96, 336)
        Me.txtZusDef12.MaxLength = 30
        Me.txtZusDef12.Name = "txtZusDef12"
        Me.txtZusDef12.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef12.TabIndex = 93
        '
        'txtZusDef13
        '
        Me.txtZusDef13.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef13.Location = New System.Drawing.Point(96, 361)
        Me.txtZusDef13.MaxLength = 30
        Me.txtZusDef13.Name = "txtZusDef13"
        Me.txtZusDef13.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef13.TabIndex = 94
        '
        'txtZusDef14
        '
        Me.txtZusDef14.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef14.Location = New System.Drawing.Point(96, 386)
        Me.txtZusDef14.MaxLength = 30
        Me.txtZusDef14.Name = "txtZusDef14"
        Me.txtZusDef14.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef14.TabIndex = 95
        '
        'txtZusDef15
        '
        Me.txtZusDef15.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef15.Location = New System.Drawing.Point(96, 411)
        Me.txtZusDef15.MaxLength = 30
        Me.txtZusDef15.Name = "txtZusDef15"
        Me.txtZusDef15.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef15.TabIndex = 96
        '
        'txtZusDef16
        '
        Me.txtZusDef16.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef16.Location = New System.Drawing.Point(96, 436)
        Me.txtZusDef16.MaxLength = 30
        Me.txtZusDef16.Name = "txtZusDef16"
        Me.txtZusDef16.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef16.TabIndex = 97
        '
        'txtZusDef17
        '
        Me.txtZusDef17.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef17.Location = New System.Drawing.Point(96, 461)
        Me.txtZusDef17.MaxLength = 30
        Me.txtZusDef17.Name = "txtZusDef17"
        Me.txtZusDef17.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef17.TabIndex = 98
        '
        'txtZusDef18
        '
        Me.txtZusDef18.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef18.Location = New System.Drawing.Point(96, 486)
        Me.txtZusDef18.MaxLength = 30
        Me.txtZusDef18.Name = "txtZusDef18"
        Me.txtZusDef18.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef18.TabIndex = 99
        '
        'txtZusDef19
        '
        Me.txtZusDef19.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef19.Location = New System.Drawing.Point(96, 511)
        Me.txtZusDef19.MaxLength = 30
        Me.txtZusDef19.Name = "txtZusDef19"
        Me.txtZusDef19.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef19.TabIndex = 100
        '
        'txtZusDef20
        '
        Me.txtZusDef20.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtZusDef20.Location = New System.Drawing.Point(96, 536)
        Me.txtZusDef20.MaxLength = 30
        Me.txtZusDef20.Name = "txtZusDef20"
        Me.txtZusDef20.Size = New System.Drawing.Size(296, 19)
        Me.txtZusDef20.TabIndex = 101
        '
        'frmAdressenZusatzdefinition
        '
        Me.AcceptButton = Me.btnSpeichern
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnSchliessen
        Me.ClientSize = New System.Drawing.Size(461, 581)
        Me.Controls.Add(Me.txtZusDef20)
        Me.Controls.Add(Me.txtZusDef19)
        Me.Controls.Add(Me.txtZusDef18)
        Me.Controls.Add(Me.txtZusDef17)
        Me.Controls.Add(Me.txtZusDef16)
        Me.Controls.Add(Me.txtZusDef15)
        Me.Controls.Add(Me.txtZusDef14)
        Me.Controls.Add(Me.txtZusDef13)
        Me.Controls.Add(Me.txtZusDef12)
        Me.Controls.Add(Me.txtZusDef11)
        Me.Controls.Add(Me.txtZusDef10)
        Me.Controls.Add(Me.txtZusDef9)
        Me.Controls.Add(Me.txtZusDef8)
        Me.Controls.Add(Me.txtZusDef7)
        Me.Controls.Add(Me.txtZusDef6)
        Me.Controls.Add(Me.txtZusDef5)
        Me.Controls.Add(Me.txtZusDef4)
        Me.Controls.Add(Me.txtZusDef3)
        Me.Controls.Add(Me.txtZusDef2)
        Me.Controls.Add(Me.txtZusDef1)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.btnSchliessen)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.Label56)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Label38)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdressenZusatzdefinition"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Adressen Definition Zusatzfelder"
        CType(Me.txtZusDef1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusDef20, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
