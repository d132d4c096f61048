' Form class that keeps the editing state for one record in plain fields and exposes its labels,
' buttons and context-menu items as WithEvents fields. The constructor calls InitializeComponent,
' and Dispose releases the components container before the base form's own cleanup. intRapporteId
' is the only Public field.
Partial Public Class frmRapporteBearbeiten
    Inherits System.Windows.Forms.Form
    Public intRapporteId As Integer
    Dim bolFakturiert As Boolean
    ''' <summary>
    ''' An upper bound of 8 gives this array and the next one nine Double slots each, at indices 0
    ''' through 8, all starting at zero.
    ''' </summary>
    Dim dblstdAnsMit(8) As Double
    Dim dblstdAnsLst(8) As Double
    Dim intStdAnsLstNr As Integer
    Dim dblstdAnsPro As Double
    ''' <summary>
    ''' Declared Short, unlike the Integer intStdAnsLstNr, so any value assigned here must fit the
    ''' Short range.
    ''' </summary>
    Dim intStdAnsProNr As Short
    Dim intMitarbeiterId As Integer
    Dim dblStdAnsatzAlt As Double
    Dim strKommentarLast As String
    Dim strAnzahlLast As String
    Dim strLeistungLast As String
    Dim strProjektLast As String
    Dim dblStdAnsatzLast As Double
    ''' <summary>
    ''' Declared Integer. Text assigned to it is converted under VB rules and
    ''' fails on non-numeric input.
    ''' </summary>
    Dim intStdAnsatzNrLast As Integer
    Dim bolChange As Boolean
    ''' <summary>
    ''' Set to 0 explicitly; the other Integer and Boolean fields rely on their defaults of 0 and
    ''' False.
    ''' </summary>
    Dim intLastField As Integer = 0
    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses, and assigning another Button to
    ''' this field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents btnEinstellungen As System.Windows.Forms.Button
    Dim bolStop As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' components stays Nothing when no container was created, so this check avoids a
        ' NullReferenceException; the call is skipped when disposing is False.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths, so the base form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents lblStdAnsatz As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblEinheit As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblAnsVon As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' These use the older ContextMenu and MenuItem types, not ContextMenuStrip.
    ''' </summary>
    Friend WithEvents cmnuRapBe As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuFWAusEin As System.Windows.Forms.MenuItem
    Friend WithEvents lblZeit As System.Windows.Forms.Label
    Friend WithEvents lblFW As System.Windows.Forms.Label
    Friend WithEvents lblProjekt As System.Windows.Forms.Label
    Friend WithEvents lblAnzahl As System.Windows.Forms.Label
    Friend WithEvents lblKommentar As System.Windows.Forms.Label
    Friend WithEvents lblFaktor As System.Windows.Forms.Label
    Friend WithEvents mnuProInfoAusEin As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTabProNr As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTabAnsNr As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZeitAusEin As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTabAnsBet As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTabLstBez As System.Windows.Forms.MenuItem
    Friend WithEvents btnvonZeit As System.Windows.Forms.Button
    Friend WithEvents btnBisZeit As System.Windows.Forms.Button
    Friend WithEvents mnuZeitStdMin As System.Windows.Forms.MenuItem
End Class
