' Stand-in for Infragistics.Win.UltraWinMaskedEdit (Infragistics NetAdvantage for Windows Forms):
' UltraMaskedEdit on MaskedTextBox. InputMask characters: n, h, m, s, d, y = digit, # = digit or sign,
' a = letter or digit, A = letter or digit (required), & = any character, {LOC} = the culture's
' separators; every other character is a literal. Text is the literals and the characters typed,
' with empty places left out (":" for an empty "hh:mm").
Imports System.ComponentModel
Imports System.Text

Namespace Infragistics.Win.UltraWinMaskedEdit

    Public Enum MaskedEditTabNavigation
        [Default] = 0
        NextControl
        NextSection
        NextAllowCycle
    End Enum

    Public Enum EditAsType
        UseSpecifiedMask = 0
        [String]
        Time
        TimeOfDay
    End Enum

    Public Enum MaskMode
        Raw = 0
        IncludeLiteralsWithPadding
    End Enum

    ''' <summary>Masked text box.</summary>
    Partial Public Class UltraMaskedEdit
        Inherits MaskedTextBox
        Implements ISupportInitialize

        Private WithEvents mAppearance As Appearance
        Private mInputMask As String = ""
        Private mLastText As String
        Public Event ValueChanged As EventHandler

        Public Sub New()
            PromptChar = "_"c
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Property EditAs As EditAsType
        Public Property NonAutoSizeHeight As Integer
        Public Property TabNavigation As MaskedEditTabNavigation

        Public Property Appearance As Appearance
            Get
                If mAppearance Is Nothing Then mAppearance = New Appearance()
                Return mAppearance
            End Get
            Set(value As Appearance)
                mAppearance = value
                If value IsNot Nothing Then value.ApplyTo(Me)
            End Set
        End Property
        Private Sub mAppearance_Changed(sender As Object, e As EventArgs) Handles mAppearance.Changed
            mAppearance.ApplyTo(Me)
        End Sub

        Public Property InputMask As String
            Get
                Return mInputMask
            End Get
            Set(value As String)
                Dim t = Text
                mInputMask = If(value, "")
                Mask = ToWinMask(mInputMask)
                Text = t
            End Set
        End Property

        ''' <summary>The MaskedTextBox mask for an InputMask (literals escaped; with {LOC} the
        ''' separators : . , / become the culture's).</summary>
        Friend Shared Function ToWinMask(inputMask As String) As String
            Dim loc = inputMask.Contains("{LOC}")
            Dim m = inputMask.Replace("{LOC}", "")
            Dim sb As New StringBuilder()
            For Each c In m
                Select Case c
                    Case "n"c, "h"c, "m"c, "s"c, "d"c, "y"c : sb.Append("0"c)
                    Case "#"c : sb.Append("#"c)
                    Case "a"c : sb.Append("a"c)
                    Case "A"c : sb.Append("A"c)
                    Case "&"c : sb.Append("&"c)
                    Case ":"c, "."c, ","c, "/"c
                        If loc Then
                            sb.Append(c)
                        Else
                            sb.Append("\"c).Append(c)
                        End If
                    Case Else
                        If "0956789L?&CAa<>|\".Contains(c) Then sb.Append("\"c)
                        sb.Append(c)
                End Select
            Next
            Return sb.ToString()
        End Function

        ''' <summary>Literals and typed characters, empty places left out. Setting it fills the places
        ''' in order, skipping literals given in the text.</summary>
        Public Overrides Property Text As String
            Get
                Dim p = MaskedTextProvider
                If p Is Nothing OrElse Mask = "" Then Return MyBase.Text
                Dim sb As New StringBuilder()
                For i = 0 To p.Length - 1
                    If Not p.IsEditPosition(i) Then
                        sb.Append(p(i))
                    ElseIf p.IsAvailablePosition(i) = False Then
                        sb.Append(p(i))
                    End If
                Next
                Return sb.ToString()
            End Get
            Set(value As String)
                MyBase.Text = If(value, "")
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Dim t = Text
            If t = mLastText Then Exit Sub
            mLastText = t
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            If mAppearance IsNot Nothing Then mAppearance.ApplyTo(Me)
        End Sub
    End Class

End Namespace
