' Declares a Windows Forms form with list boxes, buttons, radio buttons, check boxes and labels,
' plus a numeric editor and a sort string held in private fields. The constructor builds the base
' form and then calls InitializeComponent. Dispose releases the component container before the
' base form.
Partial Public Class frmAusUms
    Inherits System.Windows.Forms.Form

    Private intLastField As Integer = 0
    ''' <summary>
    ''' WithEvents lets methods attach to this editor's events through Handles clauses, while
    ''' Private keeps it out of reach of other classes.
    ''' </summary>
    Private WithEvents txtProBudget As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblProzBudget As System.Windows.Forms.Label
    Private strSortPro As String

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem Aufruf der Methode InitializeComponent() hinzu.
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, so managed objects are left
        ' untouched and only the base class cleans up.
        If disposing Then
            ' The container can stay Nothing if no designer component was created, hence the
            ' check.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs in both cases so the Form releases its own handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnAdrGru As System.Windows.Forms.Button
    Friend WithEvents lbAdressgruppen As System.Windows.Forms.ListBox
    Friend WithEvents lbProjektgruppen As System.Windows.Forms.ListBox
    Friend WithEvents btnProGru As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAufgaben As System.Windows.Forms.RadioButton
    Friend WithEvents rbFakturierte As System.Windows.Forms.RadioButton
    Friend WithEvents rbOffene As System.Windows.Forms.RadioButton
    Friend WithEvents rbAlle As System.Windows.Forms.RadioButton
    Friend WithEvents rbBudget As System.Windows.Forms.RadioButton
    Friend WithEvents cbFakDat As System.Windows.Forms.CheckBox
    Friend WithEvents lblAbteilung As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblKurzz As System.Windows.Forms.Label
    Friend WithEvents lblRapZusatz As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbmitBudget As System.Windows.Forms.CheckBox
    Friend WithEvents cbProMit As System.Windows.Forms.CheckBox
    Friend WithEvents cbProAdr As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

End Class
