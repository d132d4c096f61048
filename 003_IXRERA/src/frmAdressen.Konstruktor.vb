' Holds the form's private state, such as display and mode flags, layout sizes, grid controls and
' a database connection, all created with each instance. The constructor builds the designer
' layout, and Dispose releases the designer components before the base form.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Data.SqlClient
Imports GemBox.Document
Imports System.Object
Imports System.Windows.Forms.ListView
Imports System.Math
Imports System.Collections
Imports INIFileInteropVB
Imports INIFileInteropVB.InteropConsumer
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports epmergepdf

Partial Public Class frmAdressen
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.

    Private bolAnzeigeTitel As Boolean = False
    Private bolWordOpen As Boolean = False
    ''' <summary>
    ''' The upper bound is 9, so the array holds ten elements, indexed 0 through 9.
    ''' </summary>
    Private intSpalten(9) As Integer

    Private bolGestartet As Boolean = False
    Private strModeA5 As String = "Edit"
    Private arrZusatzID As New ArrayList
    Private arrZusatzDefID As New ArrayList
    Private bolSteDaten As Boolean = False
    Private gIntAnzahl As Integer = 0
    Private dtpLeer As Date = "01.01.1800"

    Private intCol As Integer = 0
    Private intLastField As Integer = 0
    Private intPictureW As Integer = 400
    Private intPictureH As Integer = 500
    Private intZoomVorschau As Integer = 10
    Private intSeitenNummer As Short = 0
    Private intExpTree As Integer = 115
    ''' <summary>
    ''' Field initializers run before the constructor body, so these grids already exist when
    ''' InitializeComponent executes.
    ''' </summary>
    Private DataGridAdressen As New UltraGrid
    Private DataGridUnterAdressen As New DataGridView
    Private DataGridAdressenGruppen As New DataGridView
    Private DataGridBemerkung As New DataGridView
    Private testTime As DateTime = New DateTime()

    Private SqlConnection1 As New SqlClient.SqlConnection
    ''' <summary>
    ''' This event is shared by every form instance and starts signaled, so a first wait on it
    ''' returns at once.
    ''' </summary>
    Private Shared Event1 As New System.Threading.ManualResetEvent(True)

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer container is released only on explicit disposal, not on the finalizer path.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
