Partial Class mdiSIEMI
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents mnu1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuDatei As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFirmaBearbeiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFirmaOeffnen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFirmaSichern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuBeenden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStammdaten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRapporte As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFakturen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAuswertungen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExtras As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tblQuit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tblOeffnen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tblAdressen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tblMitarbeiter As System.Windows.Forms.ToolStripButton
    Friend WithEvents tblProjekte As System.Windows.Forms.ToolStripButton
    Friend WithEvents tblLeistungen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tblRapport As System.Windows.Forms.ToolStripButton
    Friend WithEvents tblFakturieren As System.Windows.Forms.ToolStripButton
    Friend WithEvents tblFakturen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tblZahlungen As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuAdressen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMitarbeiter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProjekte As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLeistungen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbteilungen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBanken As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOrte As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBenutzer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRapporteBearbeiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRapporteKopieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRapporteStdAnp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRapporteLstAnp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRapporteLstCodeAnp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFakFak As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFakAko As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFakBea As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFakZah1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFakExp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFakZur As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFakDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFakZah As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFakZahESR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFakExpFibu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFakExpDebi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFakExpFibuZah As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHilfeStarten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExtAdrExp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExtAdrImp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExtOutSync As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExtAdmin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusDat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusSta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusRap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusFak As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAusArb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusSollIst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStuMit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStuPro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusUms As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAusLogin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusArbMit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusArbPro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusArbGesamt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusFakUeO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusFakDetO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusFakUeF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusFakDetF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusFakMahn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusDatFirma As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaAdressen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaMitarbeiter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaProjekte As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaLeistungen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaBenutzer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaBen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaZugriff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaAdr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaAdrGru As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaDok As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaMit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaSoll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaPro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaProGru As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaLei As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaMWST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaWaehrung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusRapMit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusRapPro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusRapLei As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusRapArbU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusRapArbD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusRapSpesen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuOnlineHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tblPendenzen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPendenzarten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRapportePendenzenliste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAusPendenzenListe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAusStaPendenzArten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLaender As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAusStaLstGruppen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRapporteProAnp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tblUpdate As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuInfo As System.Windows.Forms.ToolStripMenuItem
End Class
