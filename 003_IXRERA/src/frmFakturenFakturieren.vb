' Holds the state and designer-managed members of a Windows Forms window that combines standard
' controls, Infragistics buttons, one SQL connection, two data adapters and two typed datasets.
' The constructor builds the controls through InitializeComponent, and Dispose releases the
' component container before the base form cleans up.
Imports System.Data.SqlClient

Partial Public Class frmFakturenFakturieren
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-level state shared by the form's methods; each integer starts at 0 until some code
    ''' assigns it.
    ''' </summary>
    Dim SqlString As String
    Dim intProjekteId As Integer
    Dim intBisProjekteId As Integer
    Dim intLetzteFakturaNr As Integer
    Dim intFakNrVon As Integer
    Dim intFakNrBis As Integer
    ''' <summary>
    ''' The explicit 0 matches the Integer default, so a new form behaves the same with or without
    ''' it.
    ''' </summary>
    Dim intLastField As Integer = 0

#Region "Windows Form Designer generated code "
	''' <summary>
	''' MyBase.New must run before InitializeComponent so the base Form exists when the controls are
	''' created and added to it.
	''' </summary>
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		' Owned components are released only on an explicit Dispose (disposing True), not during
		' finalization, when managed objects may already be gone.
		If disposing Then
			' The container stays Nothing if no designer component needed it, so it is checked
			' before use.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' Called on both paths, so the base form always releases its own resources last.
		MyBase.Dispose(disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lbProjektgruppen As System.Windows.Forms.ListBox
    Friend WithEvents btnProGru As System.Windows.Forms.Button
    Friend WithEvents cbAlleZuEinerFaktura As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Each adapter carries its own select, insert, update and delete command.
    ''' </summary>
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents SqlDataAdapter2 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents DsVonProjekt1 As IXRERA.dsVonProjekt
    Friend WithEvents DsBisProjekt1 As IXRERA.dsBisProjekt
    Friend WithEvents btnFakBea As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblKurzz As System.Windows.Forms.Label
    Friend WithEvents btnDetail As System.Windows.Forms.Button
    Friend WithEvents lblBisProNr As System.Windows.Forms.Label
    Friend WithEvents lblBisProjekt As System.Windows.Forms.Label
    Friend WithEvents lblProGru As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblRapZusatz As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblBemerkungen As System.Windows.Forms.Label
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
#End Region

End Class
