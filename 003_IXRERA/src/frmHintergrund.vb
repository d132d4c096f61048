''' <summary>
''' Form whose only code builds its designer-defined controls at construction.
''' </summary>
Public Class frmHintergrund

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
