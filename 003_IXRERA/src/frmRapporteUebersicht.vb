' Declares a designer-marked partial Windows Forms form: its controls, including a tab control
' with two tab pages, a context menu and many labels, followed by private state fields. Every
' control field is Friend WithEvents, so its events can be bound with Handles clauses and any code
' in the same assembly can reach it. The state fields are left at their defaults until assigned:
' False, 0, Nothing, the null character or Date.MinValue.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, assigning a new control to any of these fields detaches Handles-bound
    ''' handlers from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' The lblText labels come in seven groups, 0 through 6, each with a base label and variants
    ''' ending in 1 and 2, giving 21 labels in all.
    ''' </summary>
    Friend WithEvents lblText11 As System.Windows.Forms.Label
    Friend WithEvents lblText1 As System.Windows.Forms.Label
    Friend WithEvents lblText12 As System.Windows.Forms.Label
    Friend WithEvents lblText2 As System.Windows.Forms.Label
    Friend WithEvents lblText21 As System.Windows.Forms.Label
    Friend WithEvents lblText31 As System.Windows.Forms.Label
    Friend WithEvents lblText22 As System.Windows.Forms.Label
    Friend WithEvents lblText32 As System.Windows.Forms.Label
    Friend WithEvents lblText3 As System.Windows.Forms.Label
    Friend WithEvents lblText4 As System.Windows.Forms.Label
    Friend WithEvents lblText5 As System.Windows.Forms.Label
    Friend WithEvents lblText6 As System.Windows.Forms.Label
    Friend WithEvents lblText41 As System.Windows.Forms.Label
    Friend WithEvents lblText51 As System.Windows.Forms.Label
    Friend WithEvents lblText61 As System.Windows.Forms.Label
    Friend WithEvents lblText42 As System.Windows.Forms.Label
    Friend WithEvents lblText52 As System.Windows.Forms.Label
    Friend WithEvents lblText62 As System.Windows.Forms.Label
    Friend WithEvents lblText0 As System.Windows.Forms.Label
    Friend WithEvents lblText02 As System.Windows.Forms.Label
    Friend WithEvents lblText01 As System.Windows.Forms.Label
    Friend WithEvents PanelBearbeiten As System.Windows.Forms.Panel
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents btnTextKons As System.Windows.Forms.Button
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents btnBisZeit As System.Windows.Forms.Button
    Friend WithEvents btnvonZeit As System.Windows.Forms.Button
    Friend WithEvents lblAnsVon As System.Windows.Forms.Label
    Friend WithEvents lblBemerkungen As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblFaktor As System.Windows.Forms.Label
    Friend WithEvents lblFW As System.Windows.Forms.Label
    Friend WithEvents lblEinheit As System.Windows.Forms.Label
    Friend WithEvents lblKommentar As System.Windows.Forms.Label
    Friend WithEvents lblZeit As System.Windows.Forms.Label
    Friend WithEvents lblAnzahl As System.Windows.Forms.Label
    Friend WithEvents lblRapZusatz As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblProjektNr As System.Windows.Forms.Label
    Friend WithEvents lblProjekt As System.Windows.Forms.Label
    Friend WithEvents lblStd As System.Windows.Forms.Label
    ''' <summary>
    ''' This uses the older ContextMenu class, not ContextMenuStrip, and the MenuItem fields below
    ''' are of the matching older type, not ToolStripMenuItem.
    ''' </summary>
    Friend WithEvents cmnuRapBe As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuZeitAusEin As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZeitStdMin As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFWAusEin As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProInfoAusEin As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTabProNr As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTabAnsNr As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTabAnsBet As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTabLstBez As System.Windows.Forms.MenuItem
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents PanelUebersicht As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbBudget As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' These two flags are Public, unlike every other state field, so any code holding the form can
    ''' set them; both start as False.
    ''' </summary>
    Public bolStart As Boolean
    Public bolMitarbeiter As Boolean
    Private SqlString As String
    Private intMitarbeiterId As Int32
    Private intRapNr As Int32
    Private bolFertig As Boolean
    Private intZeilenNr As Int32
    ''' <summary>
    ''' Declared As Char despite the str prefix, so each holds exactly one character and defaults to
    ''' the null character, ChrW(0).
    ''' </summary>
    Private strRapportArt1 As Char
    Private strRapportArt2 As Char
    ''' <summary>
    ''' Both start unset: the expression is 0 and the direction is Nothing.
    ''' </summary>
    Private intSortExpression As Int32
    Private strSortDirection As String
    ''' <summary>
    ''' A plain Date, not a control, despite the dtp prefix; until assigned it is Date.MinValue, 1
    ''' January of year 1.
    ''' </summary>
    Private dtpTag As Date

    Private strMode As String
    Private strKommentarLast As String
    Private dblAnzahlLast As Double
    Private strLeistungLast As String
    Private bolFakturiert As Boolean
    Private intStdAnsLstNr As Int32

    Private dblstdAnsPro As Double
    ''' <summary>
    ''' Int16 rather than Int32, so it holds only -32768 to 32767; assigning a larger Integer, such
    ''' as 40000, raises an OverflowException.
    ''' </summary>
    Private intStdAnsProNr As Int16

    Private dblStdAnsatzAlt As Double
    Private bolFormatRapport As Boolean

    Private strProjektwahl As String

    ''' <summary>
    ''' Also Int16, like the field above, with the same -32768 to 32767 limit on what can be stored.
    ''' </summary>
    Private intLastKey As Int16
    Private intLastKeyShift As Int16

    Private intRapporteIdEdit As Int32

    ''' <summary>
    ''' Double values such as 0.1 are stored approximately, so testing these against computed sums
    ''' with exact equality can fail.
    ''' </summary>
    Private dblLimiteInfo As Double
    Private dblBudgetInfo As Double

    Private dblProAnzahlLast As Double
    Private dblRabattLast As Double

End Class
