' Stand-in for the compile-time part of Microsoft.Office.Interop.Outlook (Office PIA, not to be had
' here): only the enums and the Items interface IXRERA names. The objects behind them come from the
' Outlook stand-in (Outlook.vb). No Application or Exception here: the program imports this namespace.
Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
        olAppointmentItem = 1
        olContactItem = 2
        olTaskItem = 3
        olDistributionListItem = 7
    End Enum

    Public Enum OlDefaultFolders
        olFolderContacts = 10
    End Enum

    Public Interface Items
        ReadOnly Property Count As Integer
        ''' <summary>Item by 1-based position.</summary>
        Function Item(Index As Object) As Object
    End Interface

End Namespace
