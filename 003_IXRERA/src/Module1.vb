' Keeps application-wide state in public module fields that any form or helper can read and change
' without qualification. It covers database connection strings, the logged-in user and company,
' feature switches, report and rapport settings, the invoice context and tax options. Fields with
' an initializer get that value when the module is first used. The others start at their type
' defaults until code elsewhere assigns them.
Imports System
Imports ExpTreeLib
Imports System.Data.SqlClient
Imports System.IO.Packaging
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Office.Interop.Outlook
Imports CrystalDecisions.ReportSource
Imports Microsoft.Office.Core
Imports System.Security.Principal
Imports System.Security.AccessControl

Module Module1
    Public myServer As String
    Public myDB As String
    ''' <summary>
    ''' Each SQL helper in ModuleTools opens a connection with this string, and those helpers call
    ''' Open outside their Try blocks, so an unset or invalid value surfaces as an exception in the
    ''' caller.
    ''' </summary>
    Public myConnectionString As String
    Public myConnectionString2 As String
    Public myDormeZoDaten As String
    Public myConnectionStringODBC As String
    Public myConnectionStringOLE As String
    Public gSoftware As String = "IXRERA"
    Public myDatabase As String = "MSSQL"
    Public mySchnittstelle As String = ""
    Public gVersionDB As String = "2016"
    Public gZoomCrystalReports As Short = 2
    Public gIntRow As Integer = 0
    Public gSIEMIStation As Boolean
    Public gdtpLeer As Date
    ''' <summary>
    ''' Absolute folder ending in a backslash, so a file name can be appended directly.
    ''' </summary>
    Public gPfadXMLAuswertungen As String = "D:\Visual Studio 2015\IXRERA\CrystalReportsSQL\"
    Public gDruckerSIEMI As String
    Public gDefaultDrucker As String
    Public gDPI_Faktor As Double
    Public gPfadAnwendung As String
    Public gVersionAkutell As String
    Public gPendenzenverwaltung As Boolean 'Zuordnung Pendenzen zu einem User
    Public gUserId As Integer 'user ID
    Public gStatus As Integer 'user Status
    Public gStatusName As String 'user Status Name
    ''' <summary>
    ''' Concatenated as a number into the FirmaID filters of LesenNaechstePKNr,
    ''' LesenNaechsteAdressId and AdressenGruppenBezLesen, so it must hold the active company before
    ''' those run.
    ''' </summary>
    Public gFirma As Integer
    Public gFirmaName As String
    Public gAnzMit As String
    Public gBenutzerName As String
    Public gFristenkontrolle As Boolean
    Public gSIEMI As Boolean
    Public gKurzz As String
    Public gEigeneDaten As Boolean
    Public gLeitWaehrung As String
    Public gProjektBezeichnungEZ As String
    Public gProjektBezeichnungMZ As String
    Public gProjektBezeichnungEW As String
    Public gstrProjekteId As String
    Public gmnuAdressen As Boolean
    Public gRapporteId As Integer
    Public gRapporteNr As String
    Public gRapporteKurzz As String
    Public gRapportJahr As Short
    Public gRapportJahrPro As Short
    Public gRapportZusatz As String
    Public gRapNrVorschlag As Integer
    Public gZeitAusEin As Boolean 'True = Zeitaufzeichnung; False = keine Zeitaufzeichnung
    Public gZeitStdMin As Boolean 'True = Stunden Minuten bei eingabe Zeit; False = normale Zeiteingabe
    Public gFWAusEin As Boolean 'True = Fremdwährung; False = keine Fremdwährung
    Public gProInfoAusEin As Boolean 'Projektinformation anzeigen ja Nein
    Public gProVorschauAusEin As Boolean 'Projektvorschau anzeigen ja Nein
    Public gTabProNr As Boolean
    Public gTabAnsNr As Boolean
    Public gTabAnsBet As Boolean
    Public gTabLstBez As Boolean
    Public gJJJJKW As Boolean
    Public gTageszeitenEinAus As Boolean
    Public gLstCode As String
    Public gProjektNrAktiv As Boolean
    Public gxRapporteBearbeiten As Integer
    Public gyRapporteBearbeiten As Integer
    Public gSIEMISperrenBis As Date
    Public gBeginnGeschaeftsJahr As Date
    Public gFakturenArt As Char
    Public gWoher As String
    Public gFakturenNummer As Integer
    Public gstrHauptPfad As String
    Public gMandantBuchhaltung As String
    Public gKW As Short
    Public gKWKorr As Short
    Public gFibuDebi As Short
    Public gDebiOderFibu As Short
    Public gVisum1 As Boolean
    Public gVisum2 As Boolean
    Public gRapRabatt As Boolean
    Public gBudgetProjektdauer As Boolean
    Public gRapProAnzahl As Boolean
    Public gWoerterbuchAus As Short
    Public gSteuerperiode As Integer
    Public gDelete As Integer
    Public gArtNat As Integer
    Public gAnzGRNA As Integer
    Public gAnzGRJU As Integer
    Public gDauerSteuerpflicht As Short
    Public gDauerSteuerpflichtVon As String
    Public gDauerSteuerpflichtBis As String
    Public gSpezialformulare As Short
    Public gPlaetzeNA As Short
    Public gPlaetzeJU As Short
    Public gBnA As Boolean
    Public gVST As Boolean
    ''' <summary>
    ''' Built from Application.StartupPath when the module initialises, so it points at IXRERA.chm
    ''' in the folder of the executable that started the application.
    ''' </summary>
    Public HilfeDatei As String = Application.StartupPath & "\IXRERA.chm"
    Public gAdressenWahl As String = ""
    Public gTaxware As Boolean

End Module
