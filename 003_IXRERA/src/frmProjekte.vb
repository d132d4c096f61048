' Partial Windows Forms class for a projects form: it declares the designer controls (a tab
' control with two pages, four navigation buttons, a button and labels), private fields for sort,
' row and project state, and two grids created in code. The constructor builds the designer layout
' through InitializeComponent, and Dispose releases the components container before handing off to
' the base form.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmProjekte
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents btnAlle As System.Windows.Forms.Button
    Friend WithEvents lblProjekt As System.Windows.Forms.Label
    Friend WithEvents btnLast1 As System.Windows.Forms.Button
    Friend WithEvents btnFirst1 As System.Windows.Forms.Button
    Friend WithEvents btnPrev1 As System.Windows.Forms.Button
    Friend WithEvents btnNext1 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label

    Dim SqlString As String

    ''' <summary>
    ''' The VB bound is the upper index, so this array holds six integers, indices 0 to 5.
    ''' </summary>
    Dim intSpalten(5) As Integer
    Private intZeilenNr As Integer
    Dim strModeP As String
    Dim strProGru As String
    Dim strProjekteCode As String
    Dim strProjekteCodeAlt As String
    Dim strProjekteCodeMut As String
    Dim strAbteilungName As String
    Dim strKurzzeichen As String
    Dim strWaehrung As String
    Dim strLstGruppen As String
    Dim intProjekteId As Integer
    Dim intAdressenId As Integer
    Dim intAbteilungId As Integer
    Dim intMitarbeiterId As Integer
    Dim intWaehrungId As Integer
    Dim intLstGruppenId As Integer
    Dim intAnsatzNr As Integer
    Dim bolFormatProjektGruppen As Boolean
    Dim bolFormatProjekte As Boolean
    Dim strTabWoher As String
    Dim bolChange As Boolean

    Dim intSortExpression2 As Short
    Dim strSortDirection As String
    Dim strSortDirection2 As String
    Dim gIntAnzahl As Int32 = 0
    Dim gIntRow As Int32 = 0
    Dim intCol As Short
    Dim intLastField As Integer = 0
    ''' <summary>
    ''' Without an initializer, each of these three DateTime fields holds DateTime.MinValue until
    ''' assigned.
    ''' </summary>
    Dim dtpDatumEroeffnung As DateTime
    Dim dtpLeer As DateTime
    Dim dtpDatumEnde As DateTime
    Dim bolProjekteSperrenMitOffenenLeistungen As Boolean = False

    ''' <summary>
    ''' Field initializers run before the constructor body, so both grids already exist when
    ''' InitializeComponent runs.
    ''' </summary>
    Private DataGridProjekte As New UltraGrid
    Private DataGridProjektGruppen As New DataGridView

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Skipping a Nothing container avoids a NullReferenceException when the designer created
        ' no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose is always called, with the same disposing flag.
        MyBase.Dispose(disposing)
    End Sub
End Class
