''' <summary>
''' Exposes a DataGrid's vertical scrollbar value as CurrentRow; setting it calls GridVScrolled with
''' a LargeIncrement event, only when a DataSource is bound.
''' </summary>
Public Class myDataGridScroll
    Inherits DataGrid

    Public Property CurrentRow() As Integer

        Get

            Return MyBase.VertScrollBar.Value

        End Get

        Set(ByVal Value As Integer)

            If Not MyBase.DataSource Is Nothing Then

                MyBase.GridVScrolled(Me, New System.Windows.Forms.ScrollEventArgs(ScrollEventType.LargeIncrement, Value))

            End If

        End Set
    End Property
End Class
