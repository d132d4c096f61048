''' <summary>
''' Masked text box of the date picker. In Mask "#" is a digit place and "s" the date separator.
''' Typing overwrites, since the picker rewrites the text whenever it already reads as a date.
''' </summary>
Public Class BetterEditBox
    Inherits MaskedTextBox

    Private strMask As String = ""

    Public Sub New()
        Me.InsertKeyMode = InsertKeyMode.Overwrite
    End Sub

    Public Shadows Property Mask() As String
        Get
            Return strMask
        End Get
        Set(ByVal Value As String)
            strMask = Value
            MyBase.Mask = Value.Replace("s", "/")
        End Set
    End Property

End Class
