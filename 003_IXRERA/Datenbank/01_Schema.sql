-- IXRERA database schema (version 2018 tables), T-SQL as SQL Server holds it; made from the program's own DDL and usage.
CREATE TABLE dBank (
  [BankId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Bank] varchar(50) NULL,
  [BankCode] int NULL,
  [BankFlag] varchar(1) NULL,
  [BankNummer] varchar(20) NULL,
  [BankOrt] varchar(40) NULL,
  [BankPLZ] varchar(10) NULL,
  [Datei] varchar(50) NULL,
  [ESR] varchar(20) NULL,
  [ESR1] varchar(20) NULL,
  [FirmaId] int NULL,
  [IBAN] varchar(42) NULL,
  [Konto] varchar(20) NULL,
  [KundenName] varchar(50) NULL,
  [KundenOrt] varchar(40) NULL,
  [KundenPLZ] varchar(10) NULL,
  [KundenStrasse] varchar(30) NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL
)
GO

CREATE TABLE dLand (
  [landID] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [code] varchar(3) NOT NULL,
  [name] varchar(50) NOT NULL,
  [spracheId] int NOT NULL,
  [UpdatedBy] int NOT NULL,
  [UpdatedDate] smalldatetime NOT NULL
)
GO

CREATE TABLE dMWST (
  [Bezeichnung] varchar(50) NULL,
  [BisDatumSatz] datetime NULL,
  [BisDatumSatz2] datetime NULL,
  [ExportCode] varchar(50) NULL,
  [ExportCode2] varchar(50) NULL,
  [FirmaId] int NULL,
  [InklExkl] varchar(50) NULL,
  [MWSTCode] int NULL,
  [MWSTId] int NULL,
  [Satz] float NULL,
  [Satz2] float NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL,
  [VonDatumSatz] datetime NULL,
  [VonDatumSatz2] datetime NULL
)
GO

CREATE TABLE dPost (
  [Id] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Kanton] varchar(2) NULL,
  [Land] varchar(3) NULL,
  [LandesVorwahl] varchar(8) NULL,
  [Ort] varchar(40) NULL,
  [PLZ] varchar(10) NULL,
  [TelVorwahl] varchar(8) NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL
)
GO

CREATE TABLE m_SteuerDaten (
  [AdressenId] int NULL,
  [Art] int NULL,
  [GemeindenId] int NULL,
  [Passwort] varchar(50) NULL,
  [SteuernId] int NULL,
  [VertreterId] int NULL
)
GO

CREATE TABLE m_SteuerDauer (
  [AdressenId] int NULL,
  [Dauer1_bis] datetime NULL,
  [Dauer1_von] datetime NULL,
  [Dauer2_bis] datetime NULL,
  [Dauer2_von] datetime NULL
)
GO

CREATE TABLE m_SteuerFormulare (
  [AdressenId] int NULL,
  [Jahr] int NULL
)
GO

CREATE TABLE m_SteuerFristen (
  [FristenId] int NULL,
  [GemeindenId] int NULL
)
GO

CREATE TABLE m_SteuerGemeinden (
  [Adresse1] varchar(50) NULL,
  [Adresse2] varchar(50) NULL,
  [Adresse3] varchar(50) NULL,
  [Adresse4] varchar(50) NULL,
  [GemeindenId] int NULL,
  [GemeindeNummer] varchar(50) NULL,
  [Kanton] varchar(50) NULL,
  [Ort] varchar(50) NULL,
  [PLZ] varchar(50) NULL,
  [Strasse] varchar(50) NULL,
  [Suchschluessel] varchar(50) NULL
)
GO

CREATE TABLE mAbteilung (
  [AbteilungId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [FirmaId] int NULL,
  [AbteilungName] varchar(14) NULL,
  [Kommentar] varchar(50) NULL,
  [Status] int NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL
)
GO

CREATE TABLE mAdressen (
  [AdressenId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [AdressenGruppen] varchar(40) NULL,
  [Suchschluessel] varchar(50) NULL,
  [Anrede] varchar(30) NULL,
  [Name] varchar(30) NULL,
  [VorName] varchar(30) NULL,
  [Zusatz1] varchar(30) NULL,
  [Zusatz2] varchar(30) NULL,
  [AdresseSTE] int NULL,
  [AHV] varchar(14) NULL,
  [AHVF] varchar(14) NULL,
  [AHVFN] varchar(17) NULL,
  [AHVN] varchar(17) NULL,
  [Bemerkung1] varchar(50) NULL,
  [Bemerkung2] varchar(50) NULL,
  [Bemerkung3] varchar(50) NULL,
  [Bemerkung4] varchar(50) NULL,
  [Strasse] varchar(30) NULL,
  [Briefanrede1] varchar(50) NULL,
  [PostFach] varchar(20) NULL,
  [Briefanrede2] varchar(50) NULL,
  [PLZ] varchar(10) NULL,
  [Ort] varchar(40) NULL,
  [EMail1] varchar(100) NULL,
  [EMail2] varchar(100) NULL,
  [EMail3] varchar(100) NULL,
  [EMail4] varchar(100) NULL,
  [FAdressenId] varchar(13) NULL,
  [FirmaId] int NULL,
  [FrauGeburtstag] date NULL,
  [FrauName] varchar(30) NULL,
  [FrauVerwenden] varchar(1) NULL,
  [FrauVorname] varchar(30) NULL,
  [Geburtstag] date NULL,
  [Gesperrt] varchar(1) NULL,
  [Homepage] varchar(100) NULL,
  [Kurzadresse] varchar(30) NULL,
  [Land] varchar(5) NULL,
  [SpracheId] int NULL,
  [Status] varchar(1) NULL,
  [Tel1] varchar(20) NULL,
  [Tel1B] varchar(1) NULL,
  [Tel2] varchar(20) NULL,
  [Tel2B] varchar(1) NULL,
  [Tel3] varchar(20) NULL,
  [Tel3B] varchar(1) NULL,
  [Tel4] varchar(20) NULL,
  [Tel4B] varchar(1) NULL,
  [UID] varchar(30) NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL
)
GO

CREATE TABLE mAdressenAnsprechpersonen (
  [AnsprechpersonenId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [AdressenId] int NOT NULL,
  [Briefanrede] varchar(50) NULL,
  [Code] varchar(1) NULL,
  [EMail] varchar(100) NULL,
  [FirmaId] int NOT NULL,
  [Name] varchar(50) NOT NULL,
  [Tel_direkt] varchar(20) NULL,
  [Tel_Natel] varchar(20) NULL,
  [UpdatedBy] int NOT NULL,
  [UpdatedDate] smalldatetime NOT NULL
)
GO

CREATE TABLE mAdressenBemerkung (
  [AdressenId] int NULL,
  [Bemerkung] varchar(50) NULL,
  [FirmaID] int NULL
)
GO

CREATE TABLE mAdressenDetail (
  [AdressenId] int NULL,
  [AdressenZusatzId] int NULL,
  [DetailText] varchar(50) NULL,
  [DetailText2] varchar(50) NULL
)
GO

CREATE TABLE mAdressenDokumente (
  [AdressenId] int NULL
)
GO

CREATE TABLE mAdressenGruppen (
  [AdressenGruppenId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Beschreibung] varchar(50) NULL,
  [Code] varchar(3) NULL,
  [FirmaID] int NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL
)
GO

CREATE TABLE mAdressenUnterAdressen (
  [HauptID] int NULL,
  [UnterAdressenCode] varchar(50) NULL,
  [UnterAdressenId] int NULL,
  [UnterID] int NULL
)
GO

CREATE TABLE mAdressenZusatz (
  [AdressenZusatzId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Bezeichnung] varchar(30) NULL,
  [FirmaId] int NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL
)
GO

CREATE TABLE mAnhang (
  [AnhangId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [AnhangDatenId] int NULL,
  [Beschreibung] varchar(200) NULL,
  [DateiName] varchar(200) NULL,
  [FakturenNummer] int NULL,
  [MByte] int NULL,
  [PendenzenListeId] int NULL,
  [RapporteId] int NULL,
  [ReferenzNummer] varchar(20) NULL,
  [Updatedby] int NOT NULL,
  [UpdatedDate] smalldatetime NOT NULL
)
GO

CREATE TABLE mAnhangDaten (
  [AnhangDatenId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Art] varchar(20) NOT NULL,
  [Datei] varbinary(MAX) NULL,
  [RowGuid] uniqueidentifier NOT NULL
)
GO

CREATE TABLE mBank (
  [BankCode] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Bank] varchar(50) NULL,
  [BankNummer] varchar(20) NULL,
  [Datei] varchar(50) NULL,
  [ESR] varchar(20) NULL,
  [IBAN] varchar(42) NULL,
  [Konto] varchar(20) NULL
)
GO

CREATE TABLE mBenutzer (
  [BenutzerId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [BenutzerName] varchar(50) NULL,
  [FirmaId] int NULL,
  [MitarbeiterId] int NULL,
  [Passwort] varchar(100) NULL,
  [StatusFlag] int NULL,
  [StatusId] int NULL,
  [StatusIdTaxJ] int NULL
)
GO

CREATE TABLE mEinstellungen (
  [EinstellungenId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Ansicht] varchar(50) NOT NULL,
  [BenutzerId] int NOT NULL,
  [Bezeichnung] varchar(50) NOT NULL,
  [Controller] varchar(50) NOT NULL,
  [UpdatedBy] int NOT NULL,
  [UpdatedDate] smalldatetime NOT NULL,
  [Wert] bit NOT NULL,
  [Wertzusatz] varchar(50) NULL
)
GO

CREATE TABLE mFirma2012 (
  [Firma2012Id] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [BeginnGeschaeftsJahr] smalldatetime NOT NULL,
  [BudgetProjektdauer] bit NULL,
  [FibuOderDebi] varchar(1) NULL,
  [FirmaId] int NOT NULL,
  [FirmaName] varchar(50) NOT NULL,
  [Fristenkontrolle] bit NULL,
  [GRJU] int NULL,
  [GRNA] int NULL,
  [Land] varchar(5) NULL,
  [MandantBuchhaltung] varchar(200) NULL,
  [MaxUsers] nvarchar(50) NULL,
  [Option1] bit NULL,
  [Option2] bit NULL,
  [Option3] bit NULL,
  [Option4] bit NULL,
  [Option5] bit NULL,
  [Option6] bit NULL,
  [Option7] bit NULL,
  [Option8] bit NULL,
  [Ort] varchar(40) NULL,
  [PfadDokumente] varchar(200) NULL,
  [PlaetzeJU] int NULL,
  [PlaetzeNA] int NULL,
  [PLZ] varchar(10) NULL,
  [ProjektBezeichnungEW] varchar(10) NULL,
  [ProjektBezeichnungEZ] varchar(10) NULL,
  [ProjektBezeichnungMZ] varchar(10) NULL,
  [ProjekteSperrenMitOffenenLeistungen] bit NULL,
  [ProjektNrAktiv] bit NULL,
  [RapNrVorschlag] varchar(1) NULL,
  [RapportJahr] varchar(1) NULL,
  [RapportZusatz] varchar(14) NULL,
  [RapProAnzahl] bit NULL,
  [RapRabatt] bit NULL,
  [Schluessel] varchar(100) NOT NULL,
  [SIEMI] bit NULL,
  [SiemiSperrenBis] smalldatetime NOT NULL,
  [Spezialformulare] bit NULL,
  [Status] varchar(1) NULL,
  [Strasse] varchar(30) NULL,
  [UpdatedBy] int NOT NULL,
  [UpdatedDate] smalldatetime NOT NULL,
  [Version] int NOT NULL,
  [Visum1] bit NULL,
  [Visum2] bit NULL,
  [Waehrung] varchar(10) NOT NULL
)
GO

CREATE TABLE mFunktionen (
  [FunktionenId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Bezeichnung] varchar(100) NULL,
  [Fenster] varchar(50) NULL,
  [FirmaId] int NULL,
  [Text] varchar(3000) NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL
)
GO

CREATE TABLE mLeistungen (
  [LeistungenId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Bezeichnung] varchar(50) NULL,
  [Deutsch] varchar(100) NULL,
  [Einheit] varchar(4) NULL,
  [Englisch] varchar(100) NULL,
  [Faktor] float NULL,
  [FibuKonto] int NULL,
  [FirmaId] int NULL,
  [Franzoesisch] varchar(100) NULL,
  [FuerSpesenpauschale] bit NULL,
  [Gesperrt] varchar(1) NULL,
  [Gruppe] varchar(1) NULL,
  [Intern] float NULL,
  [Italienisch] varchar(100) NULL,
  [Kostenart] int NULL,
  [Kostenstelle] int NULL,
  [LeistungenCode] int NULL,
  [MWSTId] int NULL,
  [Status] varchar(1) NULL,
  [StundenAnsatz1] float NULL,
  [StundenAnsatz2] float NULL,
  [StundenAnsatz3] float NULL,
  [StundenAnsatz4] float NULL,
  [StundenAnsatz5] float NULL,
  [StundenAnsatz6] float NULL,
  [StundenAnsatz7] float NULL,
  [StundenAnsatz8] float NULL,
  [StundenAnsatzNr] int NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL
)
GO

CREATE TABLE mLeistungenGruppen (
  [LeistungenGruppenId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Bezeichnung] varchar(50) NOT NULL,
  [UpdatedBy] int NOT NULL,
  [UpdatedDate] smalldatetime NOT NULL
)
GO

CREATE TABLE mLeistungenGruppenLeistungen (
  [LeistungenGruppenLeistungenID] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [LeistungenGruppenId] int NOT NULL,
  [LeistungenId] int NOT NULL,
  [UpdatedBy] int NOT NULL,
  [UpdatedDate] smalldatetime NOT NULL
)
GO

CREATE TABLE mLogin (
  [BenutzerName] varchar(50) NULL,
  [FirmaId] int NULL,
  [LoginId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [MitarbeiterId] int NULL,
  [Produkt] varchar(50) NULL,
  [StartZeit] datetime NULL
)
GO

CREATE TABLE mMenu2 (
  [MenuId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Action] varchar(30) NULL,
  [Anzeige] varchar(50) NULL,
  [Beschreibung] varchar(50) NULL,
  [Controller] varchar(30) NULL,
  [MenuLevel] varchar(10) NULL,
  [MenuName] varchar(50) NULL,
  [WebMenu] bit NULL,
  [Ziel] varchar(50) NULL
)
GO

CREATE TABLE mMitarbeiter (
  [MitarbeiterId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [AbteilungId] int NULL,
  [AdressenId] int NULL,
  [Austritt] datetime NULL,
  [Bemerkungen1] varchar(100) NULL,
  [Bemerkungen2] varchar(100) NULL,
  [Bemerkungen3] varchar(100) NULL,
  [Bemerkungen4] varchar(100) NULL,
  [DatumVisum1] smalldatetime NULL,
  [Eintritt] datetime NULL,
  [FirmaId] int NULL,
  [Funktion] varchar(100) NULL,
  [Kurzzeichen] varchar(50) NULL,
  [Status] varchar(1) NULL,
  [StundenAnsatz1] float NULL,
  [StundenAnsatz2] float NULL,
  [StundenAnsatz3] float NULL,
  [StundenAnsatz4] float NULL,
  [StundenAnsatz5] float NULL,
  [StundenAnsatz6] float NULL,
  [StundenAnsatz7] float NULL,
  [StundenAnsatz8] float NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL
)
GO

CREATE TABLE mMitarbeiterSollIst (
  [MitarbeiterSollIstId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Anstellung] float NULL,
  [Anstellung1] float NULL,
  [Anstellung10] float NULL,
  [Anstellung11] float NULL,
  [Anstellung12] float NULL,
  [Anstellung2] float NULL,
  [Anstellung3] float NULL,
  [Anstellung4] float NULL,
  [Anstellung5] float NULL,
  [Anstellung6] float NULL,
  [Anstellung7] float NULL,
  [Anstellung8] float NULL,
  [Anstellung9] float NULL,
  [Ferien] float NULL,
  [FerienVJ] float NULL,
  [FirmaId] int NULL,
  [Frei1] float NULL,
  [Frei2] float NULL,
  [GJahr] varchar(10) NULL,
  [MitarbeiterId] int NULL,
  [SollZeitId] int NULL,
  [Status] int NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL,
  [Vorjahr] float NULL
)
GO

CREATE TABLE mPendenzArten (
  [PendenzArtenId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Abteilung] int NULL,
  [AnzeigeTageVorher] int NULL,
  [Art] varchar(30) NOT NULL,
  [AusblendenNachTage] bit NULL,
  [DatumEingang] bit NULL,
  [DatumErfassung] bit NULL,
  [DatumErledigt] bit NULL,
  [Dauer] bit NULL,
  [FallNr] bit NULL,
  [FristIntern] bit NULL,
  [Jahr] bit NULL,
  [Monat1] bit NULL,
  [Monat2] bit NULL,
  [Prioritaet] bit NULL,
  [PrioritaetDef] varchar(3) NULL,
  [ProzentErledigt] bit NULL,
  [Status] varchar(1) NULL,
  [TageAusblenden] int NULL,
  [TageVorherAnzeigen] bit NULL,
  [UpdatedBy] int NOT NULL,
  [UpdatedDate] smalldatetime NOT NULL,
  [Verantwortlicher] int NULL,
  [Wiederholung] bit NULL,
  [WiederholungAddJahre] int NULL,
  [WiederholungDef] int NULL
)
GO

CREATE TABLE mPendenzenListe (
  [PendenzenListeId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [AbteilungId] int NULL,
  [AnzeigeTageVorher] int NULL,
  [AusblendenNachTage] int NULL,
  [Bemerkung] varchar(1000) NULL,
  [DatumEingang] smalldatetime NULL,
  [DatumErfassung] smalldatetime NULL,
  [DatumErledigt] smalldatetime NULL,
  [DatumFrist] smalldatetime NULL,
  [DatumNeu] smalldatetime NULL,
  [Dauer] float NULL,
  [FallNr] int NULL,
  [FristIntern] smalldatetime NULL,
  [gelesen] bit NULL,
  [Jahr] int NULL,
  [Kommentar] varchar(1000) NULL,
  [MitarbeiterId] int NOT NULL,
  [Monat1] varchar(10) NULL,
  [Monat2] varchar(10) NULL,
  [Neu] varchar(1) NULL,
  [PendenzArtenId] int NOT NULL,
  [Prioritaet] varchar(3) NULL,
  [ProjekteId] int NULL,
  [ProzentErledigt] int NULL,
  [Status] varchar(1) NULL,
  [UpdatedBy] int NOT NULL,
  [UpdatedDate] smalldatetime NOT NULL,
  [VerantwortlicherId] int NULL,
  [WiederholungAnzMte] int NULL
)
GO

CREATE TABLE mProjekte (
  [ProjekteId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [AbteilungId] int NULL,
  [AdressenId] int NULL,
  [AnsatzBetrag] float NULL,
  [AnsatzNummer] int NULL,
  [Auftragseingang] smalldatetime NULL,
  [Auftragsende] smalldatetime NULL,
  [Bemerkungen1] varchar(100) NULL,
  [Bemerkungen2] varchar(100) NULL,
  [Bemerkungen3] varchar(100) NULL,
  [Bemerkungen4] varchar(100) NULL,
  [Bemerkungen5] varchar(100) NULL,
  [Bemerkungen6] varchar(100) NULL,
  [Budget] float NULL,
  [BudgetStd] float NULL,
  [FibuKonto] int NULL,
  [FirmaId] int NULL,
  [GemeindeId] int NULL,
  [Gesperrt] varchar(1) NULL,
  [LeistungenGruppeId] int NULL,
  [LeistungenGruppenId] int NULL,
  [Limite] float NULL,
  [LimiteStd] float NULL,
  [MWSTBerechnen] varchar(1) NULL,
  [Ortsname] varchar(20) NULL,
  [Parzelle] varchar(20) NULL,
  [PersonenKonto] int NULL,
  [ProjekteCode] varchar(50) NULL,
  [ProjekteGruppen] varchar(40) NULL,
  [ProjekteNummer] varchar(14) NULL,
  [RabattLeistungen] float NULL,
  [RabattRechnungen] float NULL,
  [RapportJahr] varchar(4) NULL,
  [RechId] int NULL,
  [Status] varchar(1) NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL,
  [VisumId] int NULL,
  [WaehrungId] int NULL,
  [Zustaendig] int NULL
)
GO

CREATE TABLE mProjekteGruppen (
  [ProjekteGruppenId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Beschreibung] varchar(50) NULL,
  [Code] varchar(3) NULL,
  [FirmaID] int NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL
)
GO

CREATE TABLE mProjekteLeistungen (
  [ProjekteLeistungenId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [FirmaId] int NULL,
  [LeistungenId] int NULL,
  [ProjekteId] int NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL
)
GO

CREATE TABLE mProjekteMitarbeiter (
  [ProjekteMitarbeiterId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [FirmaId] int NOT NULL,
  [MitarbeiterId] int NOT NULL,
  [ProjekteId] int NOT NULL,
  [UpdatedBy] int NOT NULL,
  [UpdatedDate] smalldatetime NOT NULL
)
GO

CREATE TABLE mRapporte (
  [RapporteId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [AnsatzBetrag] float NULL,
  [AnsatzNummer] int NULL,
  [Anzahl] float NULL,
  [AnzahlFW] float NULL,
  [Completed] bit NULL,
  [FakturenArt] varchar(1) NULL,
  [FakturenDatum] datetime NULL,
  [FakturenNummer] int NULL,
  [FixSpesen] varchar(1) NULL,
  [Jahr] varchar(4) NULL,
  [Kommentar] varchar(3000) NULL,
  [LeistungenFaktor] float NULL,
  [LeistungenFlag] varchar(1) NULL,
  [LeistungenId] int NULL,
  [MitarbeiterId] int NULL,
  [MWSTId] int NULL,
  [ProAnzahl] float NULL,
  [ProjekteId] int NULL,
  [Rabatt] float NULL,
  [RapporteDatum] datetime NULL,
  [RapporteNummer] varchar(8) NULL,
  [SessionId] varchar(100) NULL,
  [SternFak] bit NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL,
  [Visum1] bit NULL,
  [Visum2] bit NULL,
  [WaehrungFaktor] float NULL,
  [WaehrungId] int NULL,
  [ZeitIn] varchar(8) NULL,
  [ZeitOut] varchar(8) NULL
)
GO

CREATE TABLE mRapporteZeit (
  [RapporteZeitId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [bis1] varchar(8) NULL,
  [bis2] varchar(8) NULL,
  [bis3] varchar(8) NULL,
  [bis4] varchar(8) NULL,
  [Datum] datetime NULL,
  [MitarbeiterId] int NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL,
  [von1] varchar(8) NULL,
  [von2] varchar(8) NULL,
  [von3] varchar(8) NULL,
  [von4] varchar(8) NULL
)
GO

CREATE TABLE mRechnung (
  [FakturenId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [AdressenId] int NULL,
  [BankId] int NULL,
  [BuchungFibu] varchar(50) NULL DEFAULT '0',
  [DatumBis] datetime NULL,
  [DatumVon] datetime NULL,
  [DebitorenKonto] int NULL,
  [FakturenArt] varchar(1) NULL,
  [FakturenBetrag] float NULL,
  [FakturenBetragFW] float NULL,
  [FakturenDatum] datetime NULL,
  [FakturenNummer] int NULL,
  [FakturenText] varchar(50) NULL,
  [Kommentar] varchar(255) NULL,
  [MWSTB1] float NULL,
  [MWSTB2] float NULL,
  [MWSTB3] float NULL,
  [MWSTB4] float NULL,
  [ProjekteId] int NULL,
  [Transfer] bit NULL DEFAULT 0,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL,
  [WaehrungId] int NULL,
  [ZahlungFibu] varchar(50) NULL DEFAULT '0'
)
GO

CREATE TABLE mReports (
  [ReportsId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Aktiv] bit NOT NULL,
  [Auswertung] varchar(50) NOT NULL,
  [AuswertungId] int NOT NULL,
  [Beschreibung] varchar(200) NULL,
  [Controller] varchar(50) NOT NULL,
  [ReportLink] varchar(200) NOT NULL,
  [UpdatedBy] int NOT NULL,
  [UpdatedDate] smalldatetime NOT NULL
)
GO

CREATE TABLE mSollZeit (
  [SollZeitId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [SollZeitCode] varchar(6) NULL,
  [FirmaId] int NULL,
  [Month1] float NULL,
  [Month10] float NULL,
  [Month11] float NULL,
  [Month12] float NULL,
  [Month2] float NULL,
  [Month3] float NULL,
  [Month4] float NULL,
  [Month5] float NULL,
  [Month6] float NULL,
  [Month7] float NULL,
  [Month8] float NULL,
  [Month9] float NULL,
  [Status] int NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL
)
GO

CREATE TABLE mSprache (
  [SpracheId] int NULL,
  [SpracheName] varchar(50) NULL,
  [Status] varchar(50) NULL
)
GO

CREATE TABLE mStatus (
  [StatusFlag] int NULL,
  [StatusId] int NULL,
  [StatusName] varchar(50) NULL
)
GO

CREATE TABLE mStatusFunktion2 (
  [FirmaId] int NULL,
  [MenuId] int NULL,
  [StatusFlag] varchar(1) NULL,
  [StatusId] int NULL
)
GO

CREATE TABLE mStatusFunktionTaxJ (
  [FirmaId] int NULL,
  [MenuId] int NULL,
  [StatusFlag] varchar(1) NULL,
  [StatusId] int NULL
)
GO

CREATE TABLE mStatusFunktionTaxN (
  [FirmaId] int NULL,
  [MenuId] int NULL,
  [StatusFlag] varchar(1) NULL,
  [StatusId] int NULL
)
GO

CREATE TABLE mTextkonserven (
  [TextKonservenId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Anzahl] float NULL,
  [Code] varchar(10) NULL,
  [FirmaId] int NULL,
  [Text] varchar(3000) NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL
)
GO

CREATE TABLE mWaehrung (
  [WaehrungId] int IDENTITY(1,1) PRIMARY KEY NOT NULL,
  [Code] varchar(10) NULL,
  [Faktor] decimal(18,6) NULL,
  [FirmaId] int NULL,
  [UpdatedBy] int NULL,
  [UpdatedDate] datetime NULL,
  [WaehrungFlag] int NULL
)
GO

CREATE TABLE mMonths (
  [MonthNo] int NULL
)
GO
