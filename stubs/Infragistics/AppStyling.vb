' Stand-in for Infragistics.Win.AppStyling.Runtime (Infragistics NetAdvantage for Windows Forms):
' the application style component is a plain stand-in that applies no style.
Imports System.ComponentModel

Namespace Infragistics.Win.AppStyling.Runtime

    ''' <summary>Application style component (applies no style).</summary>
    Public Class AppStylistRuntime
        Inherits Component
        Implements ISupportInitialize
        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
