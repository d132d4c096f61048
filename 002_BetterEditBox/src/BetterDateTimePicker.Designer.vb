<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BetterDateTimePicker
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtDate As BetterEditBox
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtDate = New BetterEditBox
        Me.dtpDate = New System.Windows.Forms.DateTimePicker
        Me.SuspendLayout()
        '
        'txtDate
        '
        Me.txtDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDate.Location = New System.Drawing.Point(1, 2)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.TabIndex = 0
        '
        'dtpDate
        '
        Me.dtpDate.Location = New System.Drawing.Point(96, 2)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(20, 20)
        Me.dtpDate.TabIndex = 1
        Me.dtpDate.TabStop = False
        Me.dtpDate.Value = New Date(2006, 3, 4, 0, 0, 0, 0)
        '
        'BetterDateTimePicker
        '
        Me.Controls.Add(Me.dtpDate)
        Me.Controls.Add(Me.txtDate)
        Me.Name = "BetterDateTimePicker"
        Me.Size = New System.Drawing.Size(120, 24)
        Me.ResumeLayout(False)

    End Sub

End Class
