<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdressenWahlSQL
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem19 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem20 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem21 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdressenWahlSQL))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ListBoxAuswahl = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu = New Infragistics.Win.Misc.UltraButton()
        Me.btnAendern = New Infragistics.Win.Misc.UltraButton()
        Me.btnDel = New Infragistics.Win.Misc.UltraButton()
        Me.btnSaveFunk = New Infragistics.Win.Misc.UltraButton()
        Me.btnWahl = New Infragistics.Win.Misc.UltraButton()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.btnQuit2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnM1p = New Infragistics.Win.Misc.UltraButton()
        Me.btnM1m = New Infragistics.Win.Misc.UltraButton()
        Me.txtBezFunk = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtArgument = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cbUNDODER = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cbStart = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cbFunktion = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cbFeld = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cbWahl = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cbEnde = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        CType(Me.txtBezFunk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArgument, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbUNDODER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbFunktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbFeld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbWahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 23)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Kriterien"
        '
        'ListBoxAuswahl
        '
        Me.ListBoxAuswahl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListBoxAuswahl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListBoxAuswahl.Location = New System.Drawing.Point(80, 64)
        Me.ListBoxAuswahl.Name = "ListBoxAuswahl"
        Me.ListBoxAuswahl.Size = New System.Drawing.Size(688, 249)
        Me.ListBoxAuswahl.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(8, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 20)
        Me.Label2.TabIndex = 229
        Me.Label2.Text = "Bezeichnung"
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnOK.Location = New System.Drawing.Point(80, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(161, 8)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 8
        Me.btnQuit.Text = "&Schliessen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu
        '
        Me.btnNeu.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnNeu.Location = New System.Drawing.Point(272, 8)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu.TabIndex = 2
        Me.btnNeu.Text = "&Neu"
        Me.btnNeu.UseAppStyling = False
        Me.btnNeu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnAendern
        '
        Me.btnAendern.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnAendern.Location = New System.Drawing.Point(353, 8)
        Me.btnAendern.Name = "btnAendern"
        Me.btnAendern.Size = New System.Drawing.Size(75, 23)
        Me.btnAendern.TabIndex = 3
        Me.btnAendern.Text = "A&endern"
        Me.btnAendern.UseAppStyling = False
        Me.btnAendern.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDel
        '
        Me.btnDel.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnDel.Location = New System.Drawing.Point(434, 8)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(75, 23)
        Me.btnDel.TabIndex = 4
        Me.btnDel.Text = "&Löschen"
        Me.btnDel.UseAppStyling = False
        Me.btnDel.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSaveFunk
        '
        Me.btnSaveFunk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveFunk.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnSaveFunk.Location = New System.Drawing.Point(776, 12)
        Me.btnSaveFunk.Name = "btnSaveFunk"
        Me.btnSaveFunk.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveFunk.TabIndex = 5
        Me.btnSaveFunk.Text = "&Speichern"
        Me.btnSaveFunk.UseAppStyling = False
        Me.btnSaveFunk.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnWahl
        '
        Me.btnWahl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWahl.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnWahl.Location = New System.Drawing.Point(776, 64)
        Me.btnWahl.Name = "btnWahl"
        Me.btnWahl.Size = New System.Drawing.Size(75, 23)
        Me.btnWahl.TabIndex = 6
        Me.btnWahl.Text = "&Wählen"
        Me.btnWahl.UseAppStyling = False
        Me.btnWahl.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnSave.Location = New System.Drawing.Point(80, 327)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 12
        Me.btnSave.Text = "&Speichern"
        Me.btnSave.UseAppStyling = False
        Me.btnSave.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnQuit2
        '
        Me.btnQuit2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnQuit2.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnQuit2.Location = New System.Drawing.Point(161, 327)
        Me.btnQuit2.Name = "btnQuit2"
        Me.btnQuit2.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit2.TabIndex = 13
        Me.btnQuit2.Text = "&Abbrechen"
        Me.btnQuit2.UseAppStyling = False
        Me.btnQuit2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnM1p
        '
        Me.btnM1p.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnM1p.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnM1p.Location = New System.Drawing.Point(778, 292)
        Me.btnM1p.Name = "btnM1p"
        Me.btnM1p.Size = New System.Drawing.Size(40, 23)
        Me.btnM1p.TabIndex = 14
        Me.btnM1p.Text = "M1&+"
        Me.btnM1p.UseAppStyling = False
        Me.btnM1p.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.btnM1p.Visible = False
        '
        'btnM1m
        '
        Me.btnM1m.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnM1m.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnM1m.Location = New System.Drawing.Point(824, 292)
        Me.btnM1m.Name = "btnM1m"
        Me.btnM1m.Size = New System.Drawing.Size(40, 23)
        Me.btnM1m.TabIndex = 15
        Me.btnM1m.Text = "M1&-"
        Me.btnM1m.UseAppStyling = False
        Me.btnM1m.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.btnM1m.Visible = False
        '
        'txtBezFunk
        '
        Me.txtBezFunk.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBezFunk.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtBezFunk.Location = New System.Drawing.Point(80, 39)
        Me.txtBezFunk.MaxLength = 50
        Me.txtBezFunk.Name = "txtBezFunk"
        Me.txtBezFunk.Size = New System.Drawing.Size(688, 19)
        Me.txtBezFunk.TabIndex = 0
        '
        'txtArgument
        '
        Me.txtArgument.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.txtArgument.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtArgument.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtArgument.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtArgument.Location = New System.Drawing.Point(509, 360)
        Me.txtArgument.MaxLength = 50
        Me.txtArgument.Name = "txtArgument"
        Me.txtArgument.Nullable = False
        Me.txtArgument.Size = New System.Drawing.Size(304, 19)
        Me.txtArgument.TabIndex = 10
        '
        'cbUNDODER
        '
        Me.cbUNDODER.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.cbUNDODER.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbUNDODER.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cbUNDODER.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        ValueListItem1.DataValue = "UND"
        ValueListItem2.DataValue = "ODER"
        Me.cbUNDODER.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.cbUNDODER.LimitToList = True
        Me.cbUNDODER.Location = New System.Drawing.Point(80, 360)
        Me.cbUNDODER.MaxLength = 30
        Me.cbUNDODER.Name = "cbUNDODER"
        Me.cbUNDODER.Nullable = False
        Me.cbUNDODER.Size = New System.Drawing.Size(71, 19)
        Me.cbUNDODER.TabIndex = 5
        Me.cbUNDODER.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbStart
        '
        Me.cbStart.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.cbStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbStart.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cbStart.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        ValueListItem3.DataValue = ""
        ValueListItem4.DataValue = "("
        Me.cbStart.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.cbStart.LimitToList = True
        Me.cbStart.Location = New System.Drawing.Point(152, 360)
        Me.cbStart.MaxLength = 30
        Me.cbStart.Name = "cbStart"
        Me.cbStart.Nullable = False
        Me.cbStart.Size = New System.Drawing.Size(37, 19)
        Me.cbStart.TabIndex = 6
        Me.cbStart.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbFunktion
        '
        Me.cbFunktion.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.cbFunktion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbFunktion.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cbFunktion.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        ValueListItem5.DataValue = ""
        ValueListItem6.DataValue = "Jahr"
        ValueListItem7.DataValue = "Monat"
        ValueListItem8.DataValue = "Tag"
        Me.cbFunktion.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8})
        Me.cbFunktion.LimitToList = True
        Me.cbFunktion.Location = New System.Drawing.Point(190, 360)
        Me.cbFunktion.MaxLength = 30
        Me.cbFunktion.Name = "cbFunktion"
        Me.cbFunktion.Nullable = False
        Me.cbFunktion.Size = New System.Drawing.Size(71, 19)
        Me.cbFunktion.TabIndex = 7
        Me.cbFunktion.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbFeld
        '
        Me.cbFeld.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.cbFeld.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbFeld.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cbFeld.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        ValueListItem9.DataValue = ""
        ValueListItem10.DataValue = "Jahr"
        ValueListItem11.DataValue = "Monat"
        ValueListItem12.DataValue = "Tag"
        Me.cbFeld.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem9, ValueListItem10, ValueListItem11, ValueListItem12})
        Me.cbFeld.LimitToList = True
        Me.cbFeld.Location = New System.Drawing.Point(262, 360)
        Me.cbFeld.MaxLength = 30
        Me.cbFeld.Name = "cbFeld"
        Me.cbFeld.Nullable = False
        Me.cbFeld.Size = New System.Drawing.Size(198, 19)
        Me.cbFeld.TabIndex = 8
        Me.cbFeld.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbWahl
        '
        Me.cbWahl.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.cbWahl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbWahl.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cbWahl.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        ValueListItem13.DataValue = "="
        ValueListItem14.DataValue = "<"
        ValueListItem15.DataValue = ">"
        ValueListItem16.DataValue = "<>"
        ValueListItem17.DataValue = ">="
        ValueListItem18.DataValue = "<="
        ValueListItem19.DataValue = "wie"
        Me.cbWahl.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem13, ValueListItem14, ValueListItem15, ValueListItem16, ValueListItem17, ValueListItem18, ValueListItem19})
        Me.cbWahl.LimitToList = True
        Me.cbWahl.Location = New System.Drawing.Point(462, 360)
        Me.cbWahl.MaxLength = 30
        Me.cbWahl.Name = "cbWahl"
        Me.cbWahl.Nullable = False
        Me.cbWahl.Size = New System.Drawing.Size(46, 19)
        Me.cbWahl.TabIndex = 9
        Me.cbWahl.Text = "="
        Me.cbWahl.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbEnde
        '
        Me.cbEnde.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.cbEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbEnde.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cbEnde.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        ValueListItem20.DataValue = ""
        ValueListItem21.DataValue = ")"
        Me.cbEnde.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem20, ValueListItem21})
        Me.cbEnde.LimitToList = True
        Me.cbEnde.Location = New System.Drawing.Point(814, 360)
        Me.cbEnde.MaxLength = 30
        Me.cbEnde.Name = "cbEnde"
        Me.cbEnde.Nullable = False
        Me.cbEnde.Size = New System.Drawing.Size(37, 19)
        Me.cbEnde.TabIndex = 11
        Me.cbEnde.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmAdressenWahlSQL
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(884, 412)
        Me.Controls.Add(Me.cbEnde)
        Me.Controls.Add(Me.cbWahl)
        Me.Controls.Add(Me.cbFeld)
        Me.Controls.Add(Me.cbFunktion)
        Me.Controls.Add(Me.cbStart)
        Me.Controls.Add(Me.cbUNDODER)
        Me.Controls.Add(Me.txtArgument)
        Me.Controls.Add(Me.txtBezFunk)
        Me.Controls.Add(Me.btnM1m)
        Me.Controls.Add(Me.btnM1p)
        Me.Controls.Add(Me.btnQuit2)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnWahl)
        Me.Controls.Add(Me.btnSaveFunk)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnAendern)
        Me.Controls.Add(Me.btnNeu)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ListBoxAuswahl)
        Me.Controls.Add(Me.Label1)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(900, 450)
        Me.Name = "frmAdressenWahlSQL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Adressen Auswahl"
        Me.TopMost = True
        CType(Me.txtBezFunk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArgument, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbUNDODER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbFunktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbFeld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbWahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEnde, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListBoxAuswahl As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAendern As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSaveFunk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnWahl As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnQuit2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnM1p As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnM1m As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtBezFunk As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtArgument As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbUNDODER As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cbStart As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cbFunktion As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cbFeld As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cbWahl As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cbEnde As Infragistics.Win.UltraWinEditors.UltraComboEditor

End Class
