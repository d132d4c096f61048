' Declares the state and controls of a Windows form whose class is split across partial files. It
' has radio buttons and check boxes for options, list boxes for project and address groups, and
' two SQL data adapters, each with its own four commands, alongside one connection and two typed
' datasets. The constructor builds the controls through InitializeComponent. Dispose releases them
' and then hands on to the base form.
Option Explicit On 
Option Strict On

Imports Infragistics.Win

Partial Public Class frmAusArbPro1
    Inherits System.Windows.Forms.Form

    Private sqlString As String
    Private strProGru As String
    Private strAdrGru As String
    ''' <summary>
    ''' Starts at zero until other code changes it.
    ''' </summary>
    Private intLastField As Integer = 0
    ''' <summary>
    ''' WithEvents lets handler methods bind to this check box's events through Handles clauses.
    ''' </summary>
    Friend WithEvents cbkomprimiert As System.Windows.Forms.CheckBox
    Private strSortPro As String

#Region " Vom Windows Form Designer generierter Code "

    ''' <summary>
    ''' The base form is constructed first, then InitializeComponent creates the controls declared
    ''' below, so setup that touches them must follow that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Holds designer-created components and stays Nothing if none were added, which Dispose checks
    ''' before using it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on explicit disposal (disposing True), not on a finalizer
        ' pass, while the base form receives the call in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblRapZusatz As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblAbteilung As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblKurzz As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAufgaben As System.Windows.Forms.RadioButton
    Friend WithEvents rbFakturierte As System.Windows.Forms.RadioButton
    Friend WithEvents rbOffene As System.Windows.Forms.RadioButton
    Friend WithEvents rbAlle As System.Windows.Forms.RadioButton
    Friend WithEvents rbBudget As System.Windows.Forms.RadioButton
    Friend WithEvents cbmitGruppen As System.Windows.Forms.CheckBox
    Friend WithEvents cbFakDat As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lbProjektgruppen As System.Windows.Forms.ListBox
    Friend WithEvents btnProGru As System.Windows.Forms.Button
    Friend WithEvents lbAdressgruppen As System.Windows.Forms.ListBox
    ''' <summary>
    ''' Each adapter owns separate select, insert, update and delete commands.
    ''' </summary>
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents DsVonProjekt1 As IXRERA.dsVonProjekt
    Friend WithEvents SqlDataAdapter2 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents DsBisProjekt1 As IXRERA.dsBisProjekt
    Friend WithEvents btnAdrGru As System.Windows.Forms.Button
    Friend WithEvents lblBisProNr As System.Windows.Forms.Label
    Friend WithEvents lblvonProNr As System.Windows.Forms.Label

#End Region

End Class
