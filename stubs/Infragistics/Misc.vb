' Stand-in for Infragistics.Win.Misc (Infragistics NetAdvantage for Windows Forms): UltraButton on
' Button, UltraPanel on Panel (its controls live in ClientArea), UltraLabel on Label. Written from the
' program's calls; the button style is shown with the nearest FlatStyle.
Imports System.ComponentModel
Imports Infragistics.Win

Namespace Infragistics.Win.Misc

    ''' <summary>Push button.</summary>
    Partial Public Class UltraButton
        Inherits Button
        Implements ISupportInitialize

        Private mButtonStyle As UIElementButtonStyle
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Property UseAppStyling As Boolean = True
        Public Property UseOsThemes As DefaultableBoolean
        ''' <summary>
        ''' Only FlatBorderless changes the look here; every other style draws as a standard button,
        ''' unlike Infragistics, which draws each style in its own way.
        ''' </summary>
        Public Property ButtonStyle As UIElementButtonStyle
            Get
                Return mButtonStyle
            End Get
            Set(value As UIElementButtonStyle)
                mButtonStyle = value
                If value = UIElementButtonStyle.FlatBorderless Then
                    FlatStyle = FlatStyle.Flat : FlatAppearance.BorderSize = 0
                Else
                    FlatStyle = FlatStyle.Standard
                End If
            End Set
        End Property
    End Class

    ''' <summary>Panel whose child controls are placed in ClientArea, a panel filling it.</summary>
    Partial Public Class UltraPanel
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly mClientArea As New Panel() With {.Dock = DockStyle.Fill}
        Private mBorder As UIElementBorderStyle
        Public Sub New()
            Controls.Add(mClientArea)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Property UseFlatMode As DefaultableBoolean
        Public ReadOnly Property ClientArea As Panel
            Get
                Return mClientArea
            End Get
        End Property
        Public Overrides Property AutoScroll As Boolean
            Get
                Return mClientArea.AutoScroll
            End Get
            Set(value As Boolean)
                mClientArea.AutoScroll = value
            End Set
        End Property
        Public Shadows Property BorderStyle As UIElementBorderStyle
            Get
                Return mBorder
            End Get
            Set(value As UIElementBorderStyle)
                mBorder = value
                ' Any style but None or Default draws one single line here, unlike Infragistics,
                ' which draws each border style in its own way.
                MyBase.BorderStyle = If(value = UIElementBorderStyle.None OrElse value = UIElementBorderStyle.Default, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property
    End Class

    ''' <summary>Label.</summary>
    Partial Public Class UltraLabel
        Inherits Label
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
