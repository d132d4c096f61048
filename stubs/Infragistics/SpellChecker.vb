' Stand-in for Infragistics.Win.UltraWinSpellChecker (Infragistics NetAdvantage for Windows Forms).
' A plain stand-in: it keeps its settings (dictionaries, mode, language) but checks nothing, so it
' finds no spelling errors and ShowSpellCheckDialog returns at once. It shows no dialog, so the
' per-control settings and the dialog captions set through Resources.Customizer are not kept.
Imports System.ComponentModel

Namespace Infragistics.Win.UltraWinSpellChecker

    Public Enum SpellCheckingMode
        AsYouType = 0
        Manual
        MultiDialog
        AllAtOnce
    End Enum

    Public Enum LanguageType
        Text = 0
        German
        MultipleLanguages
    End Enum

    ''' <summary>Language settings of a spell checker.</summary>
    Public Class SpellOptions
        Public Property LanguageParser As LanguageType
    End Class

    ''' <summary>Per-control settings: whether the control is checked.</summary>
    Public Class SpellCheckerSettings
        Public Sub New(spellCheckingEnabled As Boolean)
        End Sub
    End Class

    ''' <summary>The captions of the spell check dialog.</summary>
    Public NotInheritable Class Resources
        Private Shared ReadOnly mCustomizer As New Infragistics.Shared.ResourceCustomizer()
        Public Shared ReadOnly Property Customizer As Infragistics.Shared.ResourceCustomizer
            Get
                Return mCustomizer
            End Get
        End Property
    End Class

    ''' <summary>Spell checker component (checks nothing; see the top of this file).</summary>
    Public Class UltraSpellChecker
        Inherits Component
        Implements ISupportInitialize

        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Property ContainingControl As ContainerControl
        Public Property Dictionary As String = ""
        Public Property UserDictionary As String = ""
        Public Property Mode As SpellCheckingMode
        Public ReadOnly Property SpellOptions As New SpellOptions()

        Public Sub SetSpellCheckerSettings(control As Control, settings As SpellCheckerSettings)
        End Sub
        ''' <summary>Finds no errors, so no dialog is shown.</summary>
        Public Sub ShowSpellCheckDialog(control As Control)
        End Sub
    End Class

End Namespace
