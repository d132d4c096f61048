' Declares the state and controls of a Windows Forms form: private string fields, an integer
' counter starting at 0, check boxes, radio buttons, buttons, labels, a group box, two typed
' datasets and two SQL data adapters, each with its own select, insert, update and delete
' commands. The constructor calls InitializeComponent, and Dispose releases the components
' container before the base form cleans up.
Partial Public Class frmAusFakUe
    Inherits System.Windows.Forms.Form

#Region "private Variablen"
    Private sqlString As String
    Private strProGru As String
    Private strAdrGru As String
    ''' <summary>
    ''' intLastField is the only private field with an initial value, 0; the string fields stay
    ''' Nothing until assigned.
    ''' </summary>
    Private intLastField As Int32 = 0
    Private strRENr As String
    Private strRENrB As String
    Private strRENrC As String
    Private strRENrD As String
    Private strRENrMWST1 As String
    Private strRENrMWST1B As String
    Private strRENrMWST1C As String
    Private strRENrMWST1D As String
    Private strRENrMWST2 As String
    Private strRENrMWST2B As String
    Private strRENrMWST2C As String
    Private strRENrMWST2D As String
    Private strSortPro As String
#End Region

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Only InitializeComponent runs here, so the WithEvents fields below stay Nothing until
    ''' something assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose (disposing True), and is skipped
        ' if it was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on every path, so the form's own cleanup always happens.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these fields, and assigning a new instance moves
    ''' those handlers to it.
    ''' </summary>
    Friend WithEvents cbMWSTLst As System.Windows.Forms.CheckBox
    Friend WithEvents btnAdrGru As System.Windows.Forms.Button
    Friend WithEvents btnProGru As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbVereinnahmt As System.Windows.Forms.RadioButton
    Friend WithEvents rbAlle As System.Windows.Forms.RadioButton
    Friend WithEvents rbBezahlt As System.Windows.Forms.RadioButton
    Friend WithEvents rbOffen As System.Windows.Forms.RadioButton
    Friend WithEvents rbVereinbart As System.Windows.Forms.RadioButton
    Friend WithEvents cbohneSpZa As System.Windows.Forms.CheckBox
    Friend WithEvents cbKomm As System.Windows.Forms.CheckBox
    Friend WithEvents cbNurProNr As System.Windows.Forms.CheckBox
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    ''' <summary>
    ''' The two datasets belong to separate typed classes, dsVonProjekt and dsBisProjekt.
    ''' </summary>
    Friend WithEvents DsVonProjekt1 As dsVonProjekt
    Friend WithEvents DsBisProjekt1 As dsBisProjekt
    Friend WithEvents SqlDataAdapter2 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand2 As System.Data.SqlClient.SqlCommand

End Class
