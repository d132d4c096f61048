' Windows Forms dialog whose designer-generated controls are spread over four tab pages, with
' private fields for string, number and colour state. The constructor builds the controls through
' InitializeComponent, and Dispose releases the component container before the base form is
' disposed.
Partial Public Class frmAdmin
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, any handler that uses a Handles clause is attached again each time a new
    ''' control is assigned to the field.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpEinstellungen As System.Windows.Forms.TabPage
    Friend WithEvents tpUpdate As System.Windows.Forms.TabPage
    Friend WithEvents tpRapExport As System.Windows.Forms.TabPage
    Friend WithEvents tpRapImport As System.Windows.Forms.TabPage
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDPI As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtKW As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnUpdate As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose4 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtFileName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtInfo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnAdrGru As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnImportDatei As System.Windows.Forms.Button

    ''' <summary>
    ''' One As clause gives both names the type String.
    ''' </summary>
    Private strAltDoku, strAltRech As String
    Private strNeuDoku, strNeuRech As String
    Private strAdressenCode As String
    ''' <summary>
    ''' In VB.NET one As clause types both names, so intRechNr and intAdressenId are both Long.
    ''' </summary>
    Private intRechNr, intAdressenId As Long
    Private strSQL As String

    ''' <summary>
    ''' vbCrLf is a carriage return followed by a line feed.
    ''' </summary>
    Dim strCtrlReturn As String = vbCrLf
    Dim saveBackColor As System.Drawing.Color
    Dim bolEntwicklung As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first, or the control fields stay Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call, and only when it exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on every path.
        MyBase.Dispose(disposing)
    End Sub

End Class
