' Declares, for a Windows Forms form, the controls it exposes through WithEvents and the
' form-level fields that keep state between its event handlers. The controls include a tab
' control, many labels, and two matching sets of four buttons. The fields are plain values that
' start at their type defaults until other code assigns them.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

Partial Public Class frmAdressen
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls' events with Handles clauses, and
    ''' Friend makes each control reachable from any code in the same assembly.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnAlle As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnAdresse As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents btnLast1 As System.Windows.Forms.Button
    Friend WithEvents btnFirst1 As System.Windows.Forms.Button
    Friend WithEvents btnPrev1 As System.Windows.Forms.Button
    Friend WithEvents btnNext1 As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label37 As System.Windows.Forms.Label
    ''' <summary>
    ''' There are twenty lblZusatz labels, numbered 1 to 20. Declaration order has no effect, so
    ''' listing 20 down to 11 changes nothing.
    ''' </summary>
    Friend WithEvents lblZusatz1 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz2 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz3 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz4 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz5 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz6 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz7 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz8 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz9 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz10 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz20 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz19 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz18 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz17 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz16 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz15 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz14 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz13 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz12 As System.Windows.Forms.Label
    Friend WithEvents lblZusatz11 As System.Windows.Forms.Label
    Friend WithEvents lblSuchschluessel2 As System.Windows.Forms.Label
    Friend WithEvents btnLast2 As System.Windows.Forms.Button
    Friend WithEvents btnFirst2 As System.Windows.Forms.Button
    Friend WithEvents btnPrev2 As System.Windows.Forms.Button
    Friend WithEvents btnNext2 As System.Windows.Forms.Button

#Region "Declarations"
    ''' <summary>
    ''' At class level Dim gives Private access, so these integers are visible only inside this
    ''' class and start at 0.
    ''' </summary>
    Dim intUAdressen As Integer
    Dim intUnterAdressenId As Integer
    Dim intUnterId As Integer

    Dim SqlString As String
    ''' <summary>
    ''' strModeA is Public, so code outside the form can read or set it, for example before showing
    ''' the form. Until then it is Nothing.
    ''' </summary>
    Public strModeA As String
    Private strUnterAdressenCode As String
    Private strSuchschluessel As String
    Private strSuchschluesselAlt As String
    ''' <summary>
    ''' intAdressenId is Public like strModeA, and it is 0 until something assigns it.
    ''' </summary>
    Public intAdressenId As Integer

    Private intSpracheId As Integer
    Private strAdressGruppen As String
    ''' <summary>
    ''' These four flags start as False.
    ''' </summary>
    Private bolFormatAdressen As Boolean
    Private bolFormatUnterAdressen As Boolean
    Private bolFormatAdressenGruppen As Boolean
    Private bolFormatBemerkung As Boolean
    Private strTabWoher As String
    Private bolChange As Boolean
    ''' <summary>
    ''' A Short holds only values from -32768 to 32767, so any value stored here must fit that
    ''' range.
    ''' </summary>
    Private intSortExpression As Short
    Private strSortDirection As String
    Private strVorlagenPfad As String
    Private strProjektCode As String   'Suchschlüssel (ID)
    ''' <summary>
    ''' The array has no bounds yet and is Nothing until it is assigned or sized with ReDim, so
    ''' indexing it before then throws.
    ''' </summary>
    Private arrProjektCode() As String
    ''' <summary>
    ''' Both Date fields start at Date.MinValue rather than Nothing, so an unset date cannot be
    ''' recognised by a Nothing check.
    ''' </summary>
    Private dtpGeburi As Date
    Private dtpFGeburi As Date

#End Region
    'Adressen
    'Unteradressen
    'AdressenGruppen
    'Bemerkung

    Private LastSelectedCSI As ExpTreeLib.CShItem

    ''' <summary>
    ''' oFSO is typed Object, so calls on it are late bound and resolved at run time, which requires
    ''' Option Strict Off for the file that uses it.
    ''' </summary>
    Private oFSO As Object
    ''' <summary>
    ''' strDateiZwischenablage is Public and stays Nothing until a value is assigned.
    ''' </summary>
    Public strDateiZwischenablage As String

End Class
