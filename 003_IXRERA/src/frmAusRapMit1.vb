' Declares the fields of a Windows Forms dialog: paired Von/Bis combo editors (Mit, Pro, ProNr,
' Lst), date editors and a number editor, a group of radio buttons and check boxes, printer and
' Abteilung combos, and two SQL data adapters with their commands and one connection. The
' constructor must run InitializeComponent before any member touches these fields. Dispose
' releases the component container and then lets the base form release the rest. The private
' fields at the top keep values across calls on the same form instance.
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid
Imports ClassReports

Partial Public Class frmAusRapMit1
    Inherits System.Windows.Forms.Form

    Private SqlString As String
    ''' <summary>
    ''' Starts False explicitly. A Boolean would default to False anyway, so the initializer only
    ''' makes the starting state visible.
    ''' </summary>
    Private bolPopulateProjekte As Boolean = False
    ''' <summary>
    ''' An Integer is a value type, so this reads 0 until assigned. Code that tests for "no
    ''' Abteilung chosen" cannot tell that apart from an id of 0.
    ''' </summary>
    Private intAbteilungId As Integer
    Private intLastField As Integer = 0
    ''' <summary>
    ''' DateTime is a value type and is never Nothing. Until assigned it holds DateTime.MinValue, so
    ''' any comparison made before it is set sees that minimum date.
    ''' </summary>
    Private dtVisum1Ende As DateTime
    ''' <summary>
    ''' In VB.NET a shared As clause applies to every name in the list, so both strSortPro and
    ''' strProGru are Strings. Both stay Nothing until assigned.
    ''' </summary>
    Private strSortPro, strProGru As String

    ''' <summary>
    ''' WithEvents fields stay Nothing until assigned, so InitializeComponent has to come first
    ''' here. Any setup added to the constructor belongs after it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose call passes True. A finalizer pass skips this block, because
        ' other managed objects may already be gone.
        If disposing Then
            ' The container can be Nothing if no components were ever added to it. Without this
            ' check the call would throw.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call comes last, so the form's own handle and child controls are released only
        ' after the container is cleaned up.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new instance moves every Handles-clause
    ''' handler to that instance. Replacing a control at run time therefore detaches the handlers
    ''' from the old one.
    ''' </summary>
    Friend WithEvents lblKurzz As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAlle As System.Windows.Forms.RadioButton
    Friend WithEvents rbOffene As System.Windows.Forms.RadioButton
    Friend WithEvents rbFakturierte As System.Windows.Forms.RadioButton
    Friend WithEvents rbOhneBetr As System.Windows.Forms.RadioButton
    Friend WithEvents rbohneBetrProTag As System.Windows.Forms.RadioButton
    Friend WithEvents rbMitBetr As System.Windows.Forms.RadioButton
    Friend WithEvents rbMitBetrProTag As System.Windows.Forms.RadioButton
    Friend WithEvents rbMitZeit As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The adapters are WithEvents too, so the form can handle their fill and update events through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents SqlDataAdapter2 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlSelectCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents rbBudget As System.Windows.Forms.RadioButton
    Friend WithEvents rbAufgaben As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' These are two separate dataset instances of different types, so data filled into one does
    ''' not show up in the other.
    ''' </summary>
    Friend WithEvents DsVonProjekt1 As IXRERA.dsVonProjekt
    Friend WithEvents DsBisProjekt1 As IXRERA.dsBisProjekt
    Friend WithEvents lblVonPro As System.Windows.Forms.Label
    Friend WithEvents lblBisPro As System.Windows.Forms.Label
    Friend WithEvents lblVonProNr As System.Windows.Forms.Label
    Friend WithEvents lblBisProNr As System.Windows.Forms.Label
    Friend WithEvents rbTagesübersicht As System.Windows.Forms.RadioButton
    Friend WithEvents lblBis As System.Windows.Forms.Label
    Friend WithEvents rbRapNr As System.Windows.Forms.RadioButton
    Friend WithEvents Zeitbereich As System.Windows.Forms.GroupBox
    Friend WithEvents rbZeitbereich As System.Windows.Forms.RadioButton
    Friend WithEvents cbDirekt As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbRapDat As System.Windows.Forms.RadioButton
    Friend WithEvents rbErfassung As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uneRapNr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbVonMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisLst As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonLst As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ComboInstalledPrinters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbAbteilung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents rbIstzeitenvergleich As System.Windows.Forms.RadioButton
    Friend WithEvents cbVisum1 As System.Windows.Forms.CheckBox
    Friend WithEvents cbNurNichtAbgegeben As System.Windows.Forms.CheckBox
    Friend WithEvents cbDetailQuer As System.Windows.Forms.CheckBox
    Friend WithEvents lbProjektgruppen As System.Windows.Forms.ListBox
    Friend WithEvents btnProGru As System.Windows.Forms.Button
    Friend WithEvents lblProGru As Windows.Forms.Label

End Class
