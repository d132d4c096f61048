' Enables menu items, and for some keys the matching toolbar buttons, of the main form, one entry
' per call, selected by a string key. Many entries depend on shared global settings: gVersionDB
' must equal 2018, gSIEMIStation must be false, gPendenzenverwaltung must be set, or gDebiOderFibu
' must pick an export mode. Some entries explicitly disable their controls when the condition
' fails, while others leave the current state untouched. The result therefore depends on both the
' current globals and whatever state earlier calls left behind.
#Region " Imports"
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports GemBox.Document
Imports GemBox.Document.Tables
Imports System.Xml.Serialization
Imports Infragistics.Win.FormattedLinkLabel
Imports System.Data.OleDb
Imports System.Security
Imports System.Drawing.Printing
Imports System.Management
#End Region
Partial Class mdiSIEMI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call handles exactly one key, so enabling a whole menu tree takes one call per item.
    ''' Calling the same key twice is harmless because each branch only assigns fixed values.
    ''' </summary>
    Private Sub MenuFreigeben(ByVal strMenu As String)

        ' A key that matches no Case falls through the Select without changing any control.
        Select Case strMenu

            Case "mnuDatei"
                Me.mnuDatei.Enabled = True
            Case "mnuFirmaBearbeiten"
                Me.mnuFirmaBearbeiten.Enabled = True
            Case "mnuFirmaOeffnen"
                Me.mnuFirmaOeffnen.Enabled = True
                ' The open command has a toolbar twin, so both are enabled together to keep the
                ' menu and toolbar in agreement.
                Me.tblOeffnen.Enabled = True

            Case "mnuFirmaSichern"
                Me.mnuFirmaSichern.Enabled = True

            Case "mnuBeenden"
                Me.mnuBeenden.Enabled = True
                Me.tblQuit.Enabled = True
            Case "mnuStammdaten"
                ' The Else branch actively disables the item, so calling with gVersionDB = 2017
                ' turns mnuStammdaten off even if an earlier call had enabled it.
                If gVersionDB = 2018 Then
                    Me.mnuStammdaten.Enabled = True
                Else
                    Me.mnuStammdaten.Enabled = False

                End If
            Case "mnuAdressen"
                If gVersionDB = 2018 Then
                    Me.mnuAdressen.Enabled = True
                    Me.tblAdressen.Enabled = True
                    ' The global gmnuAdressen records the same decision as the menu and toolbar
                    ' state, set true or false in step with them.
                    gmnuAdressen = True
                Else
                    Me.mnuAdressen.Enabled = False
                    Me.tblAdressen.Enabled = False
                    gmnuAdressen = False


                End If
            Case "mnuMitarbeiter"
                ' Both conditions must hold: a station (gSIEMIStation true) disables employees
                ' regardless of the database version.
                If Not gSIEMIStation And gVersionDB = "2018" Then
                    Me.mnuMitarbeiter.Enabled = True
                    Me.tblMitarbeiter.Enabled = True
                Else
                    Me.mnuMitarbeiter.Enabled = False
                    Me.tblMitarbeiter.Enabled = False

                End If
            Case "mnuProjekte"
                If gVersionDB = "2018" Then
                    Me.mnuProjekte.Enabled = True
                    Me.tblProjekte.Enabled = True
                Else
                    Me.mnuProjekte.Enabled = False
                    Me.tblProjekte.Enabled = False

                End If
            Case "mnuLeistungen"
                If gVersionDB = "2018" Then
                    Me.mnuLeistungen.Enabled = True
                    Me.tblLeistungen.Enabled = True
                Else
                    Me.mnuLeistungen.Enabled = False
                    Me.tblLeistungen.Enabled = False

                End If
            Case "mnuAbteilungen"
                ' There is no Else here, so on a station the item keeps whatever Enabled state it
                ' already had rather than being forced off.
                If Not gSIEMIStation Then
                    Me.mnuAbteilungen.Enabled = True
                End If
            Case "mnuOrte"
                Me.mnuOrte.Enabled = True
            Case "mnuLaender"
                Me.mnuLaender.Enabled = True

            Case "mnuBanken"
                If Not gSIEMIStation Then
                    Me.mnuBanken.Enabled = True
                End If


            Case "mnuBenutzer"
                Me.mnuBenutzer.Enabled = True
            Case "mnuPendenzarten"
                ' With gPendenzenverwaltung off, the item is neither enabled nor disabled, only
                ' left as it was.
                If gPendenzenverwaltung Then
                    Me.mnuPendenzarten.Enabled = True
                End If

            Case "mnuRapporte"
                ' The report group and each of its sub-entries below are gated separately on
                ' gVersionDB, so each key must be passed for its own item to change.
                If gVersionDB = 2018 Then
                    Me.mnuRapporte.Enabled = True
                Else
                    Me.mnuRapporte.Enabled = False

                End If


            Case "mnuRapporteBearbeiten"
                If gVersionDB = 2018 Then

                    Me.mnuRapporteBearbeiten.Enabled = True
                    ' The report edit command has a toolbar button that follows the same version
                    ' rule.
                    Me.tblRapport.Enabled = True
                Else
                    Me.mnuRapporteBearbeiten.Enabled = False
                    Me.tblRapport.Enabled = False

                End If
            Case "mnuRapporteKopieren"
                If gVersionDB = 2018 Then

                    Me.mnuRapporteKopieren.Enabled = True

                Else
                    Me.mnuRapporteKopieren.Enabled = False
                End If

            Case "mnuRapporteStdAnp"
                If gVersionDB = 2018 Then

                    Me.mnuRapporteStdAnp.Enabled = True

                Else
                    Me.mnuRapporteStdAnp.Enabled = False
                End If
            Case "mnuRapporteLstAnp"
                If gVersionDB = 2018 Then

                    Me.mnuRapporteLstAnp.Enabled = True

                Else
                    Me.mnuRapporteLstAnp.Enabled = False
                End If
            Case "mnuRapporteLstCodeAnp"
                If gVersionDB = 2018 Then

                    Me.mnuRapporteLstCodeAnp.Enabled = True

                Else
                    Me.mnuRapporteLstCodeAnp.Enabled = False
                End If
            Case "mnuRapporteProAnp"
                If gVersionDB = 2018 Then

                    Me.mnuRapporteProAnp.Enabled = True

                Else
                    Me.mnuRapporteProAnp.Enabled = False
                End If

            ' The pending-items list needs both the pending-items feature and version 2018; either
            ' one missing disables the menu and toolbar entry.
            Case "mnuRapportePendenzenliste"
                If gPendenzenverwaltung And gVersionDB = "2018" Then
                    Me.mnuRapportePendenzenliste.Enabled = True
                    Me.tblPendenzen.Enabled = True
                    ' Besides Enabled, the button's Tag receives 1 here and 0 in the Else branch,
                    ' keeping a numeric copy of the decision on the control.
                    Me.tblPendenzen.Tag = 1
                Else
                    Me.mnuRapportePendenzenliste.Enabled = False
                    Me.tblPendenzen.Enabled = False
                    Me.tblPendenzen.Tag = 0

                End If

            Case "mnuFakturen"
                ' Unlike most version checks, this one has no Else, so failing either condition
                ' leaves mnuFakturen unchanged.
                If Not gSIEMIStation And gVersionDB = 2018 Then
                    Me.mnuFakturen.Enabled = True
                End If
            Case "mnuFakFak"
                If gVersionDB = 2018 Then
                    Me.mnuFakFak.Enabled = True
                    ' The toolbar button is only touched off a station; on a station its state
                    ' stays as set elsewhere, in both the enable and disable branches.
                    If Not gSIEMIStation Then
                        Me.tblFakturieren.Enabled = True
                    End If
                Else
                    Me.mnuFakFak.Enabled = False
                    If Not gSIEMIStation Then
                        Me.tblFakturieren.Enabled = False
                    End If

                End If
            Case "mnuFakAko"
                Me.mnuFakAko.Enabled = True
            Case "mnuFakBea"
                Me.mnuFakBea.Enabled = True
                ' The menu item is always enabled for this key; only its toolbar button depends on
                ' the station flag and version.
                If Not gSIEMIStation And gVersionDB = "2018" Then
                    Me.tblFakturen.Enabled = True
                Else
                    Me.tblFakturen.Enabled = False

                End If

            Case "mnuFakZah"
                Me.mnuFakZah.Enabled = True

            Case "mnuFakZahBea"
                Me.mnuFakZah.Enabled = True
                ' Same pattern as the invoice edit entry: the toolbar button for payments is
                ' enabled only off a station with version 2018, otherwise explicitly disabled.
                If Not gSIEMIStation And gVersionDB = "2018" Then
                    Me.tblZahlungen.Enabled = True
                Else
                    Me.tblZahlungen.Enabled = False
                End If

            Case "mnuFakZahESR"
                Me.mnuFakZahESR.Enabled = True

            Case "mnuFakExp"
                Me.mnuFakExp.Enabled = True

            Case "mnuFakExpFibu"
                ' gDebiOderFibu selects the export mode: with value 1 the two Fibu export keys
                ' enable their items and the Debi key does nothing; with value 0 the reverse. Any
                ' other value leaves all three unchanged.
                If gDebiOderFibu = 1 Then
                    Me.mnuFakExpFibu.Enabled = True
                End If

            Case "mnuFakExpDebi"
                ' Only the value 0 enables the Debi export; this is the counterpart of the value-1
                ' check used by the Fibu entries.
                If gDebiOderFibu = 0 Then
                    Me.mnuFakExpDebi.Enabled = True
                End If


            Case "mnuFakExpFibuZah"
                ' Payments export follows the same mode as the Fibu invoice export, so both appear
                ' or stay unchanged together.
                If gDebiOderFibu = 1 Then
                    Me.mnuFakExpFibuZah.Enabled = True
                End If


            Case "mnuFakZur"
                Me.mnuFakZur.Enabled = True


            Case "mnuFakDel"
                Me.mnuFakDel.Enabled = True
            Case "mnuAuswertungen"
                ' Evaluations as a whole are tied to version 2018, while the sub-entries that
                ' follow are enabled unconditionally when their keys are passed.
                If gVersionDB = 2018 Then
                    Me.mnuAuswertungen.Enabled = True
                Else
                    Me.mnuAuswertungen.Enabled = False
                End If
            Case "mnuAusDat"
                Me.mnuAusDat.Enabled = True

            Case "mnuAusDatFirma"
                Me.mnuAusDatFirma.Enabled = True


            Case "mnuAusSta"
                Me.mnuAusSta.Enabled = True

            Case "mnuAusStaAdr"
                Me.mnuAusStaAdr.Enabled = True

            Case "mnuAusStaAdrGru"
                Me.mnuAusStaAdrGru.Enabled = True

            Case "mnuAusStaBenutzer"
                ' The key is the long form "mnuAusStaBenutzer" although the control is
                ' mnuAusStaBen, so callers must pass the long key; the short control name matches
                ' no case.
                Me.mnuAusStaBen.Enabled = True
            Case "mnuAusStaDok"
                Me.mnuAusStaDok.Enabled = True

            Case "mnuAusStaLeistung"
                ' Likewise, the key "mnuAusStaLeistung" maps to the control mnuAusStaLei.
                Me.mnuAusStaLei.Enabled = True

            Case "mnuAusStaMit"
                Me.mnuAusStaMit.Enabled = True

            Case "mnuAusStaMWST"
                Me.mnuAusStaMWST.Enabled = True

            Case "mnuAusStaPro"
                Me.mnuAusStaPro.Enabled = True

            Case "mnuAusStaProGru"
                Me.mnuAusStaProGru.Enabled = True

            Case "mnuAusStaSoll"
                Me.mnuAusStaSoll.Enabled = True

            Case "mnuAusStaText"
                Me.mnuAusStaText.Enabled = True

            Case "mnuAusStaWaehrung"
                Me.mnuAusStaWaehrung.Enabled = True

            Case "mnuAusStaZugriff"
                Me.mnuAusStaZugriff.Enabled = True

            Case "mnuAusStaPendenzArten"
                ' Pending-item types under evaluations depend on the pending-items feature flag,
                ' with no disabling branch.
                If gPendenzenverwaltung Then
                    Me.mnuAusStaPendenzArten.Enabled = True
                End If
            Case "mnuAusRap"
                Me.mnuAusRap.Enabled = True

            Case "mnuAusRapMit"
                Me.mnuAusRapMit.Enabled = True

            Case "mnuAusRapPro"
                Me.mnuAusRapPro.Enabled = True

            Case "mnuAusRapLei"
                Me.mnuAusRapLei.Enabled = True

            Case "mnuAusRapArbU"
                Me.mnuAusRapArbU.Enabled = True

            Case "mnuAusRapArbD"
                Me.mnuAusRapArbD.Enabled = True

            Case "mnuAusRapSpesen"
                Me.mnuAusRapSpesen.Enabled = True

            Case "mnuAusPendenzenListe"
                ' The pending-items evaluation uses the same feature gate, without the version
                ' check applied to the report-side list.
                If gPendenzenverwaltung Then
                    Me.mnuAusPendenzenListe.Enabled = True
                End If
            Case "mnuAusFak"
                ' Invoice evaluations are hidden from stations only by never enabling them; the
                ' sub-entries below have no condition of their own.
                If Not gSIEMIStation Then
                    Me.mnuAusFak.Enabled = True
                End If
            Case "mnuAusFakUeO"
                Me.mnuAusFakUeO.Enabled = True

            Case "mnuAusFakDetO"
                Me.mnuAusFakDetO.Enabled = True

            Case "mnuAusFakUeF"
                Me.mnuAusFakUeF.Enabled = True

            Case "mnuAusFakDetF"
                Me.mnuAusFakDetF.Enabled = True

            Case "mnuAusFakMahn"
                Me.mnuAusFakMahn.Enabled = True

            Case "mnuAusArb"
                Me.mnuAusArb.Enabled = True

            Case "mnuAusArbMit"
                Me.mnuAusArbMit.Enabled = True

            Case "mnuAusArbPro"
                Me.mnuAusArbPro.Enabled = True

            Case "mnuAusArbGesamt"
                Me.mnuAusArbGesamt.Enabled = True

            Case "mnuAusStu"
                Me.mnuAusStu.Enabled = True

            Case "mnuAusStuMit"
                Me.mnuAusStuMit.Enabled = True

            Case "mnuAusStuPro"
                Me.mnuAusStuPro.Enabled = True

            Case "mnuAusUms"
                Me.mnuAusUms.Enabled = True

            Case "mnuAusSollIst"
                Me.mnuAusSollIst.Enabled = True

            Case "mnuAusLogin"
                Me.mnuAusLogin.Enabled = True

            Case "mnuExtras"
                Me.mnuExtras.Enabled = True

            Case "mnuExtAdrExp"
                Me.mnuExtAdrExp.Enabled = True

            Case "mnuExtAdrImp"
                ' Address import is withheld on stations, while the export just above is enabled
                ' for any caller.
                If Not gSIEMIStation Then
                    Me.mnuExtAdrImp.Enabled = True
                End If
            Case "mnuExtOutSync"
                Me.mnuExtOutSync.Enabled = True

            Case "mnuExtAdmin"
                Me.mnuExtAdmin.Enabled = True


            Case "mnuHilfe"
                Me.mnuHilfe.Enabled = True
            Case "mnuHilfeStarten"
                ' Help entries carry no conditions, so passing any of these keys always enables
                ' the item.
                Me.mnuHilfeStarten.Enabled = True

            Case "mnuOnlineHilfe"
                Me.mnuOnlineHilfe.Enabled = True

            Case "mnuInfo"
                Me.mnuInfo.Enabled = True

        End Select


    End Sub


End Class
