' Designer-side half of a Windows Forms dialog. It declares the private state fields and the
' controls, which are two list boxes with buttons and radio buttons in two group boxes. It also
' declares two SQL data adapters, each with select, insert, update and delete commands, plus a
' connection and two typed datasets. The constructor builds the component tree, and Dispose
' releases the container-owned components before the form itself.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOutlookSync
    Inherits System.Windows.Forms.Form

#Region " Private Declarations  "

    Private SQLString As String
    Private strAdressGruppen As String
    Private strProGru As String
    Private strVertName As String
    Private inttest As Integer
    ''' <summary>
    ''' Starts at zero for every new form instance, unlike the other private fields, which keep
    ''' their default values until assigned.
    ''' </summary>
    Private intLastField As Integer = 0
    Private strExportVerzeichnis As String

#End Region

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles attach automatically whenever one of these
    ''' fields is assigned a control.
    ''' </summary>
    Friend WithEvents lblba As System.Windows.Forms.Label
    Friend WithEvents lblvA As System.Windows.Forms.Label
    Friend WithEvents lbAdressgruppen As System.Windows.Forms.ListBox
    Friend WithEvents btnAdresse As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbExport As System.Windows.Forms.RadioButton
    Friend WithEvents rbImport As System.Windows.Forms.RadioButton
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents DsVonAdressen1 As IXRERA.DsVonAdressen
    Friend WithEvents SqlDataAdapter2 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents DsBisAdressen1 As IXRERA.DsBisAdressen
    Friend WithEvents lblUO As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbKontakte As System.Windows.Forms.RadioButton
    Friend WithEvents rbVerteilerliste As System.Windows.Forms.RadioButton
    Friend WithEvents lbProjektgruppen As System.Windows.Forms.ListBox
    Friend WithEvents btnProGru As System.Windows.Forms.Button
    Friend WithEvents rbAufgaben As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Control fields are Nothing until InitializeComponent runs, so it must come first, before any
    ''' code touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Releases the container only on an explicit Dispose, since the finalizer path must not
        ' touch other managed objects. The Nothing check covers a form without container-owned
        ' components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths so the base Form still frees its handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
