' Holds the state of a Windows Forms form whose imports bring in SQL Server data access, Crystal
' Reports, the Open XML Wordprocessing model and cipher and padding types. The constructor builds
' the designer controls, and Dispose releases the designer's component container before handing
' off to the base form. Beyond the controls, the class keeps many form-level fields: flags,
' amounts, totals, text fragments, margin strings, line counts and array buffers. Because these
' are fields, a value set by one method stays set for the next call. References to an Open XML
' document and its body, paragraph and run are kept as fields as well, so one document can be
' reached from more than one method.
Imports Infragistics
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Symmetric.Cipher.Mode
Imports Symmetric.Padding
Imports DocumentFormat.OpenXml.Wordprocessing
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging

Partial Public Class frmFakturenBearbeiten
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent has to run first, because the WithEvents control fields below stay
    ''' Nothing until they are assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only when disposing is True, meaning an explicit Dispose call;
        ' during finalization (False) managed objects may already be finalized, so they are left
        ' alone. The Nothing check covers a form that has no designer components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs in both cases, so the Form releases its own resources even when
        ' disposing is False.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events with Handles clauses, and assigning a
    ''' new control to one of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbMitKommentar As System.Windows.Forms.CheckBox
    Friend WithEvents cbHonorarSpesen As System.Windows.Forms.CheckBox
    Friend WithEvents cbMitLstProTag As System.Windows.Forms.CheckBox
    Friend WithEvents cbReplace As System.Windows.Forms.CheckBox
    Friend WithEvents lblProjekt As System.Windows.Forms.Label
    Friend WithEvents lblProjekt2 As System.Windows.Forms.Label
    Friend WithEvents cbOhneLst As System.Windows.Forms.CheckBox
    Friend WithEvents cbMitNichtVerrLst As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Fields declared with Dim at class level are Private, just like the explicit Private fields
    ''' below.
    ''' </summary>
    Dim bolRechnungIntern As Boolean = False
    Dim bolAkontoSchluss As Boolean = False
    Dim bolAkontoDrucken As Boolean = False
    Dim bolAkontoZahlungen As Boolean = False
    ''' <summary>
    ''' This is the only flag in its group that starts as True, so its option is on until a method
    ''' clears it.
    ''' </summary>
    Dim bolAkontoNurTotal As Boolean = True
    Dim bolAkontoKeinTotal As Boolean = False
    Dim bolAkontoRechnung As Boolean = False
    Dim bolZeilenAbstand As Boolean = False
    Dim bolPopulateProjekte As Boolean = False

    Private bolRabattSkontoDetail As Boolean = True
    Private bolReAdrSelChange As Boolean = True
    Private bolLand As Boolean = True

    Private strDatei As String
    ''' <summary>
    ''' The value starts with the dot and is in upper case.
    ''' </summary>
    Private strDateiDOCX As String = ".DOCX"
    Private strSQL As String
    Private intFakturenNummer As Integer
    Private intAdressenId As Integer 'Kunden
    Private intAdressenIdProjekt As Integer 'Rechnungs-Empfänger
    ''' <summary>
    ''' The DataView is created empty along with the form, so it is never Nothing, but it has no
    ''' Table until one is assigned.
    ''' </summary>
    Private dView As New DataView

    Dim intVonFakNr As Integer
    Dim intBisFakNr As Integer
    Dim strFrage As String
    Dim Antwort As MessageBoxButtons
    Dim strSuchschluessel As String
    ''' <summary>
    ''' In a VB.NET declaration list like this one, the closing As Double applies to every name, so
    ''' all these amounts are Double and start at 0.
    ''' </summary>
    Dim dblBetrag, dblBetragX, dblBetragEZ, dblBetragFix, dblBetragFixL As Double
    Dim dblBetragDB, dblBetragDBFW As Double

    Dim dblTotalStunden As Double = 0
    Dim dblTotalStundenBetrag As Double = 0
    Dim SpeZeilen As Integer = 0
    Dim AkontoZeilen As Integer = 0
    Dim RabSkoZeilen As Integer = 0

    Dim INIFilePath As String
    Dim IniLLPdf, IniWordDot, IniWordPdf As String
    Dim intFakNr As Integer
    Dim strFakNr As String
    Dim strFirma As String
    Dim strServerPath As String
    Dim strSavePath As String
    Dim strSavePathPdf As String
    Dim strSavePathESPdf As String
    Dim strPreFix As String
    Dim strPreFixVorlage As String
    Dim strHonorar As String
    Dim strVorHandene As String
    Dim strMitLeistungen As String
    Dim strSprache As String
    Dim intSpracheId As Integer
    Dim dblTabConversion As Double = 3.528

    Dim bolAusland As Boolean = False
    Dim FakZwischentotale As Boolean = False

    Dim TaxPer2_4, TaxPer3_5, TaxPer2_4X, TaxPer3_5X As Double
    Dim intAnzZeilen As Integer

    Dim tverrL10, tverrL11, tverrL12, tverrL13, tverrL20, tverrL21, tverrL22, tverrL23 As Double
    Dim tverrL30, tverrL31, tverrL32, tverrL33, tverrL40, tverrL41, tverrL42, tverrL43 As Double
    Dim tverrL50, tverrL51, tverrL52, tverrL53, tverrL60, tverrL61, tverrL62, tverrL63 As Double
    Dim tverrL70, tverrL71, tverrL72, tverrL73, tverrL80, tverrL81, tverrL82, tverrL83 As Double
    Dim tverrL90, tverrL91, tverrL92, tverrL93 As Double
    Dim tverrL100, tverrL101, tverrL102, tverrL103, tverrL110, tverrL111, tverrL112, tverrL113 As Double
    Dim tverrL120, tverrL121, tverrL122, tverrL123 As Double
    Dim tverrL0, tverrL0H, tverrL1, tverrL1H, tverrL2, tverrL2H, tverrL3, tverrL1Z, tverrL1X, tverrL1XH, tverrL2X, tverrL2XH As Double
    Dim tbar0, tbar1, tbar2, tbar3 As Double
    Dim takonto0, takonto1, takonto2, takonto3 As Double
    Dim tRabSak0, tRabSak1, tRabSak2, tRabSak3 As Double
    Dim tzTotal1, tzTotal2, tzTotal3 As Double
    Dim tMWST1, tMWST1X, tMWST2, tMWST2X As Double
    Dim tMWST1On, tMWST1XOn, tMWST2On, tMWST2XOn, tTotalinkl, tTotaloMWST As Double
    Dim lrandAdresse, lrandDatum, lrandEinleitung, lrandFr, lrandBetrag, lrandFrSp, lrandBetragSp As String
    Dim lrandFuss, lrandChr1, lrandChr2, lrandChr3, lrandChr4, lrandChr5, lrandChr6, lrandChr7 As String
    Dim lrandMWST, lrandMWST_Total As String
    Dim lRandMahnung1, lRandMahnung2, lRandMahnung3, lRandMahnung4 As String
    ''' <summary>
    ''' These two start as empty strings, unlike the String fields without an initializer, which are
    ''' Nothing until assigned.
    ''' </summary>
    Dim tLinieEinfach As String = ""
    Dim tLinieDoppelt As String = ""

    Dim zAdresse, zDatum, zEinleitung, zRechnung, zZeitText, zBriefanrede As Integer
    Dim AnzZvGT, AnzZvZT, AnzZvMWST, AnzZvEBetr, AnzZvRabatt As Integer
    Dim AnzZvGTBasis, AnzZvZTBasis, AnzZvMWSTBasis, AnzZvEBetrBasis, AnzZvRabattBasis, AnzZvMahnTage As Integer
    Dim zAdresseBasis, zDatumBasis, zEinleitungBasis, zRechnungBasis, zZeitTextBasis, zBriefanredeBasis As Integer
    Dim oSchrift, hSchrift, hSchriftA, hSchriftAFett, hSchriftT, hSchriftF, oSchriftF, LeistSchriftF As String
    Dim tMahnung, tMahnungRechnungsnummer, tMahnTage, tMahnung1, tMahnung2, tMahnung3, tMahnung4, tMahnung5, tMahnungBetrag As String

    Dim tDatumBasis, tDatum As String
    Dim tZusatz2Del, tZusatz2FDel As Integer
    Dim tBetreff, tProjekt, tProjektNr As String
    ''' <summary>
    ''' An Int16 holds -32768 to 32767, and assigning a larger number raises an OverflowException
    ''' under VB's default checked conversions.
    ''' </summary>
    Dim tProjektBemerkungen As Int16
    Dim tProjektBemText As String
    Dim tUnserZeichen, tFakNr, tZeitBereich, tMWST, tMWSTNr, tMWSTunico As String
    Dim tRechnung, tRechnungKommentar As String
    Dim tZeitText1, tZeitText2 As String
    Dim tZeitTextBis As String = "-"
    Dim tPCKonto1, tPCKonto2, tPCKonto3, tPCKonto4, tPCKonto5 As String
    Dim tBriefanrede1, tBriefanrede2 As String
    Dim tBriefan1, tBriefan2 As Int16
    ''' <summary>
    ''' VB array bounds give the upper index, so tKopf has 51 slots, numbered 0 to 50.
    ''' </summary>
    Dim tKopf(50) As String
    Dim tFakZwischentotale As String = "0"
    Dim tOhneNurEinZwischentotal As String = "0"
    Dim bolOhneNurEinZwischentotal As Boolean = False

    Dim tEinMWSTSatz As String = "0"
    Dim tInklMWST, tInklStd, tInklaFr, tInklPosRabatt, tInklFr, v1000, v1100, v1200, v1300, v1400, v1500, v1600, v1700, v1800, v1900, v2900, v3900 As String
    Dim tGruppenTotal As String = "Total"
    Dim tEinBemerkung As String = ""
    Dim tEinKommentar As String = ""
    Dim tAnzahlZeichenBemerkung As Integer
    Dim tKommentarK As String
    Dim tKommentarTab As Integer = 0
    Dim TtverrL0, TtverrL1, TtverrL2, TtverrL3, TtverrL1Z As String
    Dim Ttbar0, Ttbar1, Ttbar2, Ttbar3 As String
    Dim Ttakonto0, Ttakonto1, Ttakonto2, Ttakonto3 As String
    Dim TtRabSak0, TtRabSak1, TtRabSak2, TtRabSak3 As String
    Dim TtzTotal, TtzTotal2, TtMwst1, TtMwst2, TtMwst1X, TtMwst2X As String
    Dim TtMWST1Basis, TtMWST2Basis, TtMWST1XBasis, TtMWST2XBasis As String
    Dim TtTotalinkl, TtTotalomwst, TtTotalinkl2, TtTotalomwst2 As String
    ''' <summary>
    ''' tFuss1 and tFuss11 each have 10 slots (0 to 9) and tFuss21 has 30 (0 to 29); indexing past
    ''' these bounds throws an IndexOutOfRangeException.
    ''' </summary>
    Dim tFuss1(9) As String
    Dim tFuss11(9) As String
    Dim tFuss21(29) As String
    Dim txtBESR As String
    Dim txtESR As String
    Dim txtVorlage As String

    Dim tmitDetail As Int16
    Dim strDruckerEZ As String
    Dim iCase As Integer
    Dim strZeileString As String
    Dim ZwischenTZaehlerBar, ZwischenTZaehlerAkonto As Integer
    Dim intLastField As Integer = 0
    ''' <summary>
    ''' arrTab, arrTabArt and arrString share the bound 8, which gives each of them 9 slots, so a
    ''' single index can address matching entries in all three.
    ''' </summary>
    Dim arrTab(8) As Integer
    Dim arrTabArt(8) As Integer
    Dim arrString(8) As String

    Dim bolKursiv As Boolean = False

    Private strVarPfad As String
    ''' <summary>
    ''' In the Open XML model a Body holds Paragraphs and a Paragraph holds Runs, so the three
    ''' fields below each name one level of the document held here.
    ''' </summary>
    Dim _WordDokument As WordprocessingDocument
    Dim _WordBody As Body
    Dim _WordPara As Paragraph
    Dim _WordRun As Run
    Dim bolZeilenUmbruch As Boolean = False
    Dim sFirmaName As String = ""
    Dim intZNr As Integer = 0

    Const kFakTab As Double = 5.67

#Region "Word Variablen"
    ''' <summary>
    ''' The count starts at 0 and, because it is a field, keeps its value between calls until a
    ''' method resets it.
    ''' </summary>
    Dim iAnzTab As Integer = 0
#End Region

End Class
