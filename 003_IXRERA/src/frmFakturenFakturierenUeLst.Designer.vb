<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFakturenFakturierenUeLst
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

    Friend WithEvents lblProjekt As System.Windows.Forms.Label
    Friend WithEvents lblZeitbereich As System.Windows.Forms.Label
    Friend WithEvents DataGridUeLst As System.Windows.Forms.DataGridView
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents btnNeu As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAendern As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblProjekt = New System.Windows.Forms.Label()
        Me.lblZeitbereich = New System.Windows.Forms.Label()
        Me.DataGridUeLst = New System.Windows.Forms.DataGridView()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.btnNeu = New Infragistics.Win.Misc.UltraButton()
        Me.btnAendern = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.DataGridUeLst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblProjekt
        '
        Me.lblProjekt.Location = New System.Drawing.Point(8, 8)
        Me.lblProjekt.Name = "lblProjekt"
        Me.lblProjekt.Size = New System.Drawing.Size(700, 20)
        Me.lblProjekt.Text = ""
        Me.lblProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZeitbereich
        '
        Me.lblZeitbereich.Location = New System.Drawing.Point(8, 30)
        Me.lblZeitbereich.Name = "lblZeitbereich"
        Me.lblZeitbereich.Size = New System.Drawing.Size(700, 20)
        Me.lblZeitbereich.Text = ""
        Me.lblZeitbereich.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataGridUeLst
        '
        Me.DataGridUeLst.Location = New System.Drawing.Point(8, 55)
        Me.DataGridUeLst.Name = "DataGridUeLst"
        Me.DataGridUeLst.Size = New System.Drawing.Size(784, 380)
        Me.DataGridUeLst.TabIndex = 0
        Me.DataGridUeLst.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(8, 442)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(400, 20)
        Me.lblTotal.Text = ""
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        'btnNeu
        '
        Me.btnNeu.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnNeu.Location = New System.Drawing.Point(8, 470)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(140, 23)
        Me.btnNeu.TabIndex = 1
        Me.btnNeu.Text = "Spezialleistung &neu"
        Me.btnNeu.UseAppStyling = False
        Me.btnNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        'btnAendern
        '
        Me.btnAendern.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnAendern.Location = New System.Drawing.Point(154, 470)
        Me.btnAendern.Name = "btnAendern"
        Me.btnAendern.Size = New System.Drawing.Size(100, 23)
        Me.btnAendern.TabIndex = 2
        Me.btnAendern.Text = "&Ändern"
        Me.btnAendern.UseAppStyling = False
        Me.btnAendern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnOK.Location = New System.Drawing.Point(586, 470)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&Fakturieren"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnQuit.Location = New System.Drawing.Point(692, 470)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(100, 23)
        Me.btnQuit.TabIndex = 4
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 500)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(800, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(125, 17)
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(250, 17)
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(125, 17)
        '
        'frmFakturenFakturierenUeLst
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(800, 522)
        Me.Controls.Add(Me.lblProjekt)
        Me.Controls.Add(Me.lblZeitbereich)
        Me.Controls.Add(Me.DataGridUeLst)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.btnNeu)
        Me.Controls.Add(Me.btnAendern)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.StatusStrip1)
        Me.HelpButton = True
        Me.CancelButton = Me.btnQuit
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MinimizeBox = False
        Me.Name = "frmFakturenFakturierenUeLst"
        Me.Text = "Fakturieren - offene Leistungen"
        CType(Me.DataGridUeLst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
