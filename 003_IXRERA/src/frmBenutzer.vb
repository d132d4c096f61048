' Declares the controls and state fields of a Windows form built around a tab control with three
' pages, several buttons, status strip labels and a status grid. The constructor creates the
' controls through InitializeComponent, and Dispose releases the designer's component container
' before the base form cleans up.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.Windows.Forms
Partial Public Class frmBenutzer
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents btnAlle As Button
    Friend WithEvents btnLast1 As Button
    Friend WithEvents btnFirst1 As Button
    Friend WithEvents btnPrev1 As Button
    Friend WithEvents btnNext1 As Button
    Friend WithEvents lblBenutzer As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As ToolStripStatusLabel
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSave2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DataGridStatus As DataGridView

    Private sqlString As String
    Private intCol As Integer = 0
    ''' <summary>
    ''' An upper bound of 4 gives five integers, indices 0 to 4.
    ''' </summary>
    Private intSpalten(4) As Integer
    ''' <summary>
    ''' An upper bound of 14 gives fifteen elements, indices 0 to 14.
    ''' </summary>
    Private intSpaltenStatus(14) As Integer
    Private intStatusId As Integer
    Private intBenutzerId As Integer
    Private intMitarbeiterId As Integer
    Private strMode As String
    Private strBenutzerAlt As String
    Private strBenutzerMut As String
    Private bolFormatBenutzer As Boolean
    Private bolFormatStatus As Boolean
    Private intZeilenNr As Integer
    Private strTabWoher As String
    Private bolChange As Boolean
    Private intSortExpression As Int16
    Private strSortDirection As String
    Private SqlConnection1 As New System.Data.SqlClient.SqlConnection
    Private tblStatus As DataTable
    ''' <summary>
    ''' Unlike DataGridStatus, this grid is not declared WithEvents, so its events can only be wired
    ''' with AddHandler. Its initializer runs when the instance is constructed, before
    ''' InitializeComponent.
    ''' </summary>
    Private DataGridBenutzer As New DataGridView

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, since it creates and lays out
    ''' those controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer added no components, and the check avoids
        ' calling Dispose on Nothing. When disposing is False, only the base class cleanup runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called on every path so the base form releases its window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub
End Class
