' Holds the fields and designer-declared controls of a form with three Infragistics grids, a tab
' page and a status label. Field initializers build all three grids whenever an instance is
' constructed, before InitializeComponent runs in the constructor.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports System.ComponentModel
Imports Infragistics.Shared


Partial Public Class frmRapportePendenzenListe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public, so code outside the form can reach this grid; the two grids below are declared with
    ''' Dim and are therefore private to the class.
    ''' </summary>
    Public DataGridPendenzenMit As New Infragistics.Win.UltraWinGrid.UltraGrid
    Dim DataGridPendenzenPro As New Infragistics.Win.UltraWinGrid.UltraGrid
    Dim DataGridPendenzenAbt As New Infragistics.Win.UltraWinGrid.UltraGrid


    Dim intZeilenNr As Integer
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 26 integers with indexes 0 through 25.
    ''' </summary>
    Dim intSpalten(25) As Integer

    Public bolChange As Boolean
    Public bolMitarbeiter As Boolean
    Dim SqlString As String
    Dim strSortPro As String
    Dim strMode As String
    Dim strPendenzArtenNameAlt As String
    Dim strTabWoher As String
    Dim intSortExpression As Short
    Dim strSortDirection As String

    Dim bolFormatDataGridMit As Boolean
    Dim bolFormatDataGridPro As Boolean
    Dim bolFormatDataGridAbt As Boolean

    ''' <summary>
    ''' These list ids start at 0 until code assigns them.
    ''' </summary>
    Dim intPendenzenListeIdAlt As Integer = 0
    Dim intPendenzenListeIdNeu As Integer = 0
    Dim intPendenzenListeId As Integer = 0
    Dim intMitarbeiterId As Integer
    Dim strAbteilungMitarbeiter As String
    Dim intAbteilungId As Integer
    Dim strPrioritaet As String = ""

    Dim intWiederholungDef As Integer = 0
    Dim intWiederholungAddJahre As Integer = 0
    Dim intTageAusblenden As Integer = 0

    Dim intAnzeigeTageVorher As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, never during finalization,
        ' and only if the designer created the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form disposes its own resources on both paths.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel

End Class
