Partial Public Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

#Region "Deklarationen"
    ''' <summary>
    ''' An upper bound of 20 gives 21 column widths, indices 0 to 20.
    ''' </summary>
    Private intSpaltenRap(20) As Integer                    'Spaltenbreite Datagrid Rapporte
    Private bolChange As Boolean = False                     'An Dataset kann geschrieben werden
    ''' <summary>
    ''' An upper bound of 8 gives 9 entries, indices 0 to 8. The same applies to dblstdAnsLst.
    ''' </summary>
    Private dblstdAnsMit(8) As Double                       'stdAns
    Private dblstdAnsLst(8) As Double                       'stdAns
    ''' <summary>
    ''' Every overview form creates its own edit form instance as soon as it is constructed.
    ''' </summary>
    Private MDIChildRapporteBearbeiten As New frmRapporteBearbeiten           'MDIChild
    Private intLastField As Short = 0                       'Letzte Feldbez. Cursor
    ''' <summary>
    ''' The connection is created without a connection string, so one must be assigned before Open.
    ''' </summary>
    Private SqlConnection1 As New SqlClient.SqlConnection
    Private strAktion As String = ""                        'Aktuelle Aktion
    Private strSel As String = ""
    Private strKurzzRapErf As String = ""
    Private bolVisum1abgegeben As Boolean = False           'Visum 1 vom Benutzer abgegeben
    Private bolVisum2visiert As Boolean = False
    ''' <summary>
    ''' This grid is created here and is not declared WithEvents, so Handles clauses cannot bind to
    ''' it. Its events need AddHandler.
    ''' </summary>
    Private DataGridRapport As New Infragistics.Win.UltraWinGrid.UltraGrid
#End Region

    ''' <summary>
    ''' Field initializers such as the grid, the SqlConnection and frmRapporteBearbeiten run before
    ''' this body. The WithEvents controls stay Nothing until InitializeComponent has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Only managed resources held by components are released, and only on an explicit Dispose.
    ''' MyBase.Dispose still runs on every path so the base form frees its window handle.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
