''' <summary>
''' Declares background and foreground colours for an implementer's disabled state.
''' </summary>
Public Interface IDisabled
    Property BackColorDisabled() As Color
    Property ForeColorDisabled() As Color
End Interface
