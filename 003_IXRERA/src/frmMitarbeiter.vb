' Holds the form's designer-declared controls, the working state its handlers share, and three
' grids created in code. Sub New builds the designer controls through InitializeComponent, and
' Dispose releases them. Field initializers, including the three DataGridView instances, run
' before the body of Sub New, so the grids exist before any designer control does.
Partial Public Class frmMitarbeiter
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in this class bind to these controls' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btnAlle As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnAdresse As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents btnPrev1 As System.Windows.Forms.Button
    Friend WithEvents btnNext1 As System.Windows.Forms.Button
    Friend WithEvents btnLast1 As System.Windows.Forms.Button
    Friend WithEvents btnFirst1 As System.Windows.Forms.Button
    Friend WithEvents btnAlle2 As System.Windows.Forms.Button
    Friend WithEvents lblKurzz As System.Windows.Forms.Label
    Friend WithEvents lblSollZeiten As System.Windows.Forms.Label
    Friend WithEvents lblCode2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblAdresse As System.Windows.Forms.Label
    ''' <summary>
    ''' The checkbox and these two buttons come from the Infragistics WinForms library rather than
    ''' System.Windows.Forms.
    ''' </summary>
    Friend WithEvents cbMitGesp As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDel As Infragistics.Win.Misc.UltraButton

    ''' <summary>
    ''' VB array bounds are upper indices, so intSpalten holds 7 entries (0 to 6) and intSpaltenSI
    ''' holds 8 (0 to 7).
    ''' </summary>
    Dim intSpalten(6) As Int32
    Dim intSpaltenSI(7) As Int32
    Dim SqlString As String
    Dim intMitarbeiterId As Int32
    Dim intAdressenId As Int32
    Dim intFirmaId As Integer
    Dim intAbteilungId As Int32
    Dim strAbteilungName As String
    Dim intSollzeitId As Int32
    Dim strSollZeitCode As String
    Dim strModeM As String
    Dim strKurzzeichenAlt As String
    Dim strKurzzeichenMut As String
    Dim intZeilenNr As Integer
    Dim strTabWoher As String
    Dim intSortExpression As Int16
    Dim strSortDirection As String
    ''' <summary>
    ''' Date fields start at Date's default, midnight on 1 January of year 1, until assigned.
    ''' </summary>
    Dim dtpEinDat As Date
    Dim dtpAusDat As Date
    Dim dtpDatumVisum1 As Date
    Dim bolFormatMitarbeiter As Boolean
    Dim bolFormatSollIst As Boolean
    Dim bolFormatSollZeit As Boolean
    ''' <summary>
    ''' No initializer is given, so dtpLeer starts at that same default date.
    ''' </summary>
    Dim dtpLeer As Date
    Dim intLastField As Integer = 0
    Dim bolChange As Boolean
    Dim intCol As Int16 = 0

    Dim DataGridMitarbeiter As New System.Windows.Forms.DataGridView
    Dim DataGridSollIst As New System.Windows.Forms.DataGridView
    Dim DataGridSollZeit As New System.Windows.Forms.DataGridView

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer adds no component that needs it, hence the
        ' check. Managed parts are released only when disposing is True.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's handle and child controls are still
        ' released.
        MyBase.Dispose(disposing)
    End Sub
End Class
