Imports System.IO
Imports System.Data.SqlClient
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Wordprocessing
Imports DocumentFormat.OpenXml.Packaging

Partial Public Class frmFakturenBearbeiten
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles every invoice number from intVonFakNr to intBisFakNr. For each one it reads the
    ''' layout template, then reuses an existing Word file (print, open or e-invoice copy) or builds
    ''' a new one from the billed entries, and finally creates payment slips if requested. Most
    ''' working values are class fields, so each pass has to reset them before use.
    ''' </summary>
    Private Sub btnOK_Click(sender1 As System.Object, e1 As System.EventArgs) Handles btnOK.Click
        'Rechnung erstellen
        Dim d1, d2 As Date
        ' i is shared by every array loop in this method: reading tKopf and the three tFuss arrays
        ' from the template, and later writing the header and footer rows in each pass. Each loop
        ' starts it at LBound again, so no value carries from one loop to the next.
        Dim i As Integer
        ' intVar is the invoice number of the current pass. It steps by 1 from intVonFakNr to
        ' intBisFakNr, so every number in the range is tried, including numbers that have no rows
        ' in the database.
        Dim intVar As Integer
        ' bolMwstTotal is local and never reassigned. Whenever a VAT base is non-zero, that base
        ' is therefore appended to its VAT label.
        Dim bolMwstTotal As Boolean = True
        ' dblRdf holds the computed total including VAT minus the booked amount. It is computed
        ' only when bolAkontoSchluss is False.
        Dim dblRdf As Double
        ' dblBetrag is used only in the reminder branch. There it takes FakturenBetrag and becomes
        ' the formatted amount column.
        Dim dblBetrag As Double
        ' strAnsprechPerson is filled per invoice with the contact person of the project address.
        ' When it is blank, the Betreff row is not written.
        Dim strAnsprechPerson As String = ""
        ' strFW1 is refilled per invoice with the Zusatz2 text of the chosen billing address.
        Dim strFW1 As String = ""
        ' The year of datLstDatum is built into all three SQL queries as the cutoff between Satz
        ' and Satz2. It is read once per click, so every invoice in a range uses the same cutoff.
        ' Example: if its year is Y, entries dated in Y - 1 get Satz and entries dated in Y or
        ' later get Satz2.
        Dim datLstDatum As Date = LesenDatumSatz2(3)

        ' The AppStarting cursor is shown while the template, the database and the Word files are
        ' processed.
        Cursor.Current = Cursors.AppStarting
        ' The license is set on every click, before any document of the range is processed.
        GemBox.Document.ComponentInfo.SetLicense("LICENSE-KEY-PLACEHOLDER")
        ' When the GemBox free limit is reached, processing continues in trial mode instead of
        ' raising an exception.
        AddHandler GemBox.Document.ComponentInfo.FreeLimitReached,
            Sub(sender, e) e.FreeLimitReachedAction = GemBox.Document.FreeLimitReachedAction.ContinueAsTrial

        ' This exact firm name in gFirmaName selects the internal layout. It has a compact header
        ' with fixed German labels, initials in the date line, separate handling of 600000 to
        ' 699999, extra rules, and no akonto or discount lines.
        If gFirmaName = "NORRATIA Branevo AG" Then
            ' bolRechnungIntern is a class field. It is set once per click here and drives every
            ' internal-layout decision in all passes of the range.
            bolRechnungIntern = True
        Else
            bolRechnungIntern = False
        End If

        ' These flags are class fields that keep their values between clicks, so they are reset
        ' before the template sets them again.
        bolAkontoSchluss = False
        bolAkontoNurTotal = True
        bolAkontoDrucken = False
        ' bolAkontoZahlungen is set to False again in each pass just before the akonto lines. The
        ' final-total branches test it together with bolAkontoSchluss.
        bolAkontoZahlungen = False
        ' bolAkontoRechnung is decided again for each invoice from the FakturenArt of its first
        ' row.
        bolAkontoRechnung = False
        ' By default the country line is printed; a tLand of 0 in the template turns it off.
        bolLand = True

        fncVariablenNull()

        ' Only an empty start field is rejected. The text is converted on assignment, so text that
        ' is not a number cannot be converted and raises an error.
        If uneVonFakNr.Text.Length > 0 Then
            intVonFakNr = uneVonFakNr.Text
        Else
            ' The click ends here, before the template is read, so no document and no payment slip
            ' is produced.
            MsgBox("Keine Faktura vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
            Exit Sub
        End If

        ' SelectedIndex 0 counts as no selection, so only the start invoice is produced.
        If uneBisFakNr.SelectedIndex > 0 Then
            ' If the end number is below the start number, the For loop over intVar runs zero
            ' times and nothing is produced.
            intBisFakNr = uneBisFakNr.Text
        Else
            ' With no end selected, start and end are equal. That also marks the run as a single
            ' invoice for the address lookup and for the BESRerstellen argument.
            intBisFakNr = intVonFakNr
        End If

        ' strSprache is compared only with "englisch", "französisch" and "italienisch" when the
        ' date is formatted. Any other name, "deutsch" included, gives the German format.
        strSprache = uneSprache.Text
        ' A blank language falls back to "deutsch", which also selects the German date format
        ' below.
        If (strSprache.Trim = "") Then strSprache = "deutsch"


        ' The empty entry that PopulateVorlagen always adds selects no template and stops the
        ' click here.
        If uneVorlage.Text.Trim.Length < 1 Then
            MsgBox("Bitte Vorlage wählen!", MsgBoxStyle.Exclamation, "NORRATIA")
            uneVorlage.Focus()
            Exit Sub
        End If

        ' Templates are searched under gstrHauptPfad\Vorlagen first, then under
        ' gPfadAnwendung\Vorlagen; the Word templates use the same order.
        INIFilePath = gstrHauptPfad & "Vorlagen\" & uneVorlage.Text.Trim

        If Not System.IO.File.Exists(INIFilePath) Then
            INIFilePath = gPfadAnwendung & "Vorlagen\" & uneVorlage.Text.Trim
        End If

        ' After both lookups, INIFilePath holds the path in the application folder, so the message
        ' names that path.
        If Not System.IO.File.Exists(INIFilePath) Then
            MsgBox("Vorlage '" & INIFilePath & "' nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung")
            Exit Sub
        End If

        ' The Raender values are tab positions, row targets and blank-line counts. lrandAdresse,
        ' lrandDatum, lrandEinleitung and lrandFuss are placed in arrTab for the address, date,
        ' header-value and footer rows passed to ZeileSchreibenXML.
        lrandAdresse = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandAdresse")
        lrandDatum = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandDatum")
        lrandEinleitung = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandEinleitung")
        lrandFr = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandFr")
        lrandBetrag = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandBetrag")
        lrandFrSp = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandFrSp")
        lrandBetragSp = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandBetragSp")
        lrandFuss = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandFuss")
        ' lrandChr1, lrandChr2, lrandChr5 and lrandChr7 are the column tabs of the internal header
        ' and of its column headings.
        lrandChr1 = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandChr1")
        lrandChr2 = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandChr2")
        lrandChr3 = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandChr3")
        lrandChr4 = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandChr4")
        lrandChr5 = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandChr5")
        lrandChr6 = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandChr6")
        lrandChr7 = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandChr7")
        lrandMWST = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandMWST")
        lrandMWST_Total = INIWrapper.GetINIValue(INIFilePath, "Raender", "lrandMWST_Total")
        ' lRandMahnung1 to lRandMahnung4 are the tab positions of the four reminder-table columns.
        ' They are used for both the heading row and the value row.
        lRandMahnung1 = INIWrapper.GetINIValue(INIFilePath, "Raender", "lRandMahnung1")
        lRandMahnung2 = INIWrapper.GetINIValue(INIFilePath, "Raender", "lRandMahnung2")
        lRandMahnung3 = INIWrapper.GetINIValue(INIFilePath, "Raender", "lRandMahnung3")
        lRandMahnung4 = INIWrapper.GetINIValue(INIFilePath, "Raender", "lRandMahnung4")
        ' The Basis values are the template's row targets. They are copied into zAdresse to
        ' zBriefanrede at the start of each pass. A value that compares as 0 makes the layout fall
        ' back to its built-in row defaults.
        zAdresseBasis = INIWrapper.GetINIValue(INIFilePath, "Raender", "zAdresse")
        zDatumBasis = INIWrapper.GetINIValue(INIFilePath, "Raender", "zDatum")
        zEinleitungBasis = INIWrapper.GetINIValue(INIFilePath, "Raender", "zEinleitung")
        zRechnungBasis = INIWrapper.GetINIValue(INIFilePath, "Raender", "zRechnung")
        zZeitTextBasis = INIWrapper.GetINIValue(INIFilePath, "Raender", "zZeitText")
        zBriefanredeBasis = INIWrapper.GetINIValue(INIFilePath, "Raender", "zBriefanrede")
        ' The AnzZv values are blank-line counts. AnzZvGT comes before each subtotal, AnzZvZT
        ' before overall subtotals, AnzZvMWST before the first VAT line and after some subtotals,
        ' AnzZvEBetr before the rounding and final-total lines, and AnzZvRabatt before discount
        ' lines.
        AnzZvGTBasis = INIWrapper.GetINIValue(INIFilePath, "Raender", "AnzZvGT")
        AnzZvZTBasis = INIWrapper.GetINIValue(INIFilePath, "Raender", "AnzZvZT")
        AnzZvMWSTBasis = INIWrapper.GetINIValue(INIFilePath, "Raender", "AnzZvMWST")
        AnzZvEBetrBasis = INIWrapper.GetINIValue(INIFilePath, "Raender", "AnzZvEBetr")
        AnzZvRabattBasis = INIWrapper.GetINIValue(INIFilePath, "Raender", "AnzZvRabatt")
        ' AnzZvMahnTage has no Basis copy. It is used directly for the blank lines after the
        ' reminder table.
        AnzZvMahnTage = INIWrapper.GetINIValue(INIFilePath, "Raender", "AnzZvMahnTage")

        ' tLinieEinfach is written as an ordinary text row and draws the single rule in the
        ' internal layout.
        tLinieEinfach = INIWrapper.GetINIValue(INIFilePath, "Raender", "tLinieEinfach")
        tLinieDoppelt = INIWrapper.GetINIValue(INIFilePath, "Raender", "tLinieDoppelt")

        ' PreFixDokument, when not blank, becomes strPreFix and so the start of every invoice file
        ' name.
        strPreFixVorlage = INIWrapper.GetINIValue(INIFilePath, "Texte", "PreFixDokument")
        IniLLPdf = INIWrapper.GetINIValue(INIFilePath, "Texte", "tLLVorlage")
        ' IniWordDot is the file name of the Word template. It is looked up in the documents
        ' folder first and the application folder second, like the layout template.
        IniWordDot = INIWrapper.GetINIValue(INIFilePath, "Texte", "tWordVorlage")
        ' IniWordPdf is the template copied to the PDF path in the e-invoice branch.
        IniWordPdf = INIWrapper.GetINIValue(INIFilePath, "Texte", "tWordVorlagePdf")
        ' hSchrift is the font size argument for normal rows; the internal header uses hSchrift -
        ' 2.
        hSchrift = INIWrapper.GetINIValue(INIFilePath, "Texte", "hSchrift")
        ' hSchriftA is the font size for every address line.
        hSchriftA = INIWrapper.GetINIValue(INIFilePath, "Texte", "hSchriftA")
        ' hSchriftAFett only decides whether address lines get the "%" prefix.
        hSchriftAFett = INIWrapper.GetINIValue(INIFilePath, "Texte", "hSchriftAFett")
        ' hSchriftT, when set, replaces hSchrift for the title row.
        hSchriftT = INIWrapper.GetINIValue(INIFilePath, "Texte", "hSchriftT")
        hSchriftF = INIWrapper.GetINIValue(INIFilePath, "Texte", "hSchriftF")
        oSchrift = INIWrapper.GetINIValue(INIFilePath, "Texte", "oSchrift")
        oSchriftF = INIWrapper.GetINIValue(INIFilePath, "Texte", "oSchriftF")
        LeistSchriftF = INIWrapper.GetINIValue(INIFilePath, "Texte", "LeistSchriftF")
        ' With tZusatz2Del at 0, the Zusatz2 line and the partner line can appear. Any other value
        ' leaves out both.
        tZusatz2Del = INIWrapper.GetINIValue(INIFilePath, "Texte", "tZusatz2Del")
        tZusatz2FDel = INIWrapper.GetINIValue(INIFilePath, "Texte", "tZusatz2FDel")

        ' A tMahnung of "1" turns the run into reminders. They get a different default file
        ' prefix, a date built from today, and a reminder table instead of the line listing and
        ' totals.
        tMahnung = INIWrapper.GetINIValue(INIFilePath, "Texte", "tMahnung")
        tMahnungRechnungsnummer = INIWrapper.GetINIValue(INIFilePath, "Texte", "tMahnungRechnungsnummer")
        ' tMahnTage is the number of days added to FakturenDatum for the due-date column of the
        ' reminder table.
        tMahnTage = INIWrapper.GetINIValue(INIFilePath, "Texte", "tMahnTage")
        ' tMahnung1 to tMahnung4 are the column headings of the reminder table; a blank heading is
        ' left out.
        tMahnung1 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tMahnung1")
        tMahnung2 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tMahnung2")
        tMahnung3 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tMahnung3")
        tMahnung4 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tMahnung4")
        ' tMahnung5 is written below the reminder table, followed by today's date.
        tMahnung5 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tMahnung5")
        tMahnungBetrag = INIWrapper.GetINIValue(INIFilePath, "Texte", "tMahnungBetrag")

        ' tDatumBasis keeps the template text unchanged, so tDatum can be restored at the start of
        ' each pass.
        tDatumBasis = INIWrapper.GetINIValue(INIFilePath, "Texte", "tDatum")
        ' tBriefan1 and tBriefan2 only switch the two salutation rows on. The printed text comes
        ' from the contact person or from the address row.
        tBriefan1 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tBriefanrede1")
        tBriefan2 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tBriefanrede2")
        ' tBetreff is the label of the Betreff row in the external header.
        tBetreff = INIWrapper.GetINIValue(INIFilePath, "Texte", "tBetreff")
        ' tProjekt and tProjektNr are labels. Their values are ProjekteCode (or the project
        ' remarks) and ProjekteNummer.
        tProjekt = INIWrapper.GetINIValue(INIFilePath, "Texte", "tProjekt")
        tProjektNr = INIWrapper.GetINIValue(INIFilePath, "Texte", "tProjektNr")
        ' A tProjektBemerkungen of 1 makes the project row show Bemerkungen1 and Bemerkungen2
        ' instead of the code.
        tProjektBemerkungen = INIWrapper.GetINIValue(INIFilePath, "Texte", "tProjektBemerkungen")
        ' tUnserZeichen extends the date row in the external layout.
        tUnserZeichen = INIWrapper.GetINIValue(INIFilePath, "Texte", "tUnserZeichen")
        ' tFakNr labels the invoice-number row. When it is blank, that row is left out and the
        ' number is appended to the title instead.
        tFakNr = INIWrapper.GetINIValue(INIFilePath, "Texte", "tFakNr")
        ' tZeitBereich labels the period row. The row's value is DatumVon, tZeitTextBis and
        ' DatumBis.
        tZeitBereich = INIWrapper.GetINIValue(INIFilePath, "Texte", "tZeitBereich")
        ' tMWST and tMWSTNr form the VAT-number row, written only when both are non-blank. The
        ' internal header places tMWST alone in its third column.
        tMWST = INIWrapper.GetINIValue(INIFilePath, "Texte", "tMWST")
        tMWSTNr = INIWrapper.GetINIValue(INIFilePath, "Texte", "tMWSTNr")

        ' tRechnung is the title. tRechnungKommentar labels a row with the invoice comment,
        ' written only when that comment is not blank.
        tRechnung = INIWrapper.GetINIValue(INIFilePath, "Texte", "tRechnung")
        tRechnungKommentar = INIWrapper.GetINIValue(INIFilePath, "Texte", "tRechnungKommentar")
        ' tZeitText1 starts the period sentence on row tab5, and tZeitText2 is appended after the
        ' end date.
        tZeitText1 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tZeitText1")
        tZeitText2 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tZeitText2")
        tZeitTextBis = INIWrapper.GetINIValue(INIFilePath, "Texte", "tZeitTextBis")
        ' tPCKonto1 and tPCKonto2 form the first account row. tPCKonto3 to tPCKonto5 add
        ' continuation rows with an empty label.
        tPCKonto1 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tPCKonto1")
        tPCKonto2 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tPCKonto2")
        tPCKonto3 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tPCKonto3")
        tPCKonto4 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tPCKonto4")
        tPCKonto5 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tPCKonto5")


        ' & binds more loosely than +, so i + 1 is computed first. Index i reads key "tKopf" & (i
        ' + 1); with a lower bound of 0 the keys are tKopf1, tKopf2, and so on.
        For i = LBound(tKopf) To UBound(tKopf)
            tKopf(i) = INIWrapper.GetINIValue(INIFilePath, "Texte", "tKopf" & i + 1)
        Next

        ' tFakZwischentotale is kept as text; only "1" sets FakZwischentotale further down.
        tFakZwischentotale = INIWrapper.GetINIValue(INIFilePath, "Texte", "tFakZwischentotale")
        ' Only the value 1 turns the extra line spacing on; any other value turns it off.
        If INIWrapper.GetINIValue(INIFilePath, "Texte", "tFakZeilenAbstand") = 1 Then
            bolZeilenAbstand = True
        Else
            bolZeilenAbstand = False
        End If
        ' A tOhneNurEinZwischentotal of "1" suppresses subtotals when the invoice has exactly one
        ' row.
        tOhneNurEinZwischentotal = INIWrapper.GetINIValue(INIFilePath, "Texte", "tOhneNurEinZwischentotal")

        tAnzahlZeichenBemerkung = INIWrapper.GetINIValue(INIFilePath, "Texte", "tAnzahlZeichenBemerkung")
        If (INIWrapper.GetINIValue(INIFilePath, "Texte", "tFakAkontoAmSchluss")) = 1 Then
            ' With bolAkontoSchluss True, the rounding adjustment of the VAT lines and the
            ' Rundungsdifferenz check of the final total are skipped. Akonto amounts are also left
            ' out of the totals of invoices that are not akonto invoices.
            bolAkontoSchluss = True
        Else
            bolAkontoSchluss = False
        End If
        If (INIWrapper.GetINIValue(INIFilePath, "Texte", "tFakAkontoKeinTotal")) = 1 Then
            ' With bolAkontoKeinTotal True, none of the four akonto lines is written.
            bolAkontoKeinTotal = True
        Else
            bolAkontoKeinTotal = False
        End If
        ' This flag works the other way round: only 0 turns it off.
        If (INIWrapper.GetINIValue(INIFilePath, "Texte", "tFakAkontoNurTotal")) = 0 Then
            bolAkontoNurTotal = False
        Else
            bolAkontoNurTotal = True
        End If

        If (INIWrapper.GetINIValue(INIFilePath, "Texte", "tLand")) = 0 Then
            ' With bolLand False, the country line is left out of the address.
            bolLand = False
        Else
            bolLand = True
        End If

        tEinMWSTSatz = INIWrapper.GetINIValue(INIFilePath, "Texte", "tEinMWSTSatz")
        tInklMWST = INIWrapper.GetINIValue(INIFilePath, "Texte", "tInklMWST")
        tInklStd = INIWrapper.GetINIValue(INIFilePath, "Texte", "tInklStd")
        tInklaFr = INIWrapper.GetINIValue(INIFilePath, "Texte", "tInklaFr")
        tInklPosRabatt = INIWrapper.GetINIValue(INIFilePath, "Texte", "tInklPosRabatt")
        tInklFr = INIWrapper.GetINIValue(INIFilePath, "Texte", "tInklFr")

        ' Standardbruttolohn
        v1000 = INIWrapper.GetINIValue(INIFilePath, "Texte", "v1000")
        ' Übrige Löhne inkl. Provisionen
        v1100 = INIWrapper.GetINIValue(INIFilePath, "Texte", "v1100")
        ' Überstundenentschädigung
        v1200 = INIWrapper.GetINIValue(INIFilePath, "Texte", "v1200")
        ' Überzeit-Gutschriften
        v1300 = INIWrapper.GetINIValue(INIFilePath, "Texte", "v1300")
        'Spesen
        v1400 = INIWrapper.GetINIValue(INIFilePath, "Texte", "v1400")
        ' Kundschaftstrinkgelder
        v1500 = INIWrapper.GetINIValue(INIFilePath, "Texte", "v1500")
        ' Total Lohnaufwand
        v1600 = INIWrapper.GetINIValue(INIFilePath, "Texte", "v1600")
        'Beiträge an Sozialversicherungen
        v1700 = INIWrapper.GetINIValue(INIFilePath, "Texte", "v1700")
        ' Übriger Personalaufwand
        v1800 = INIWrapper.GetINIValue(INIFilePath, "Texte", "v1800")
        ' Übriger Betriebsaufwand
        v1900 = INIWrapper.GetINIValue(INIFilePath, "Texte", "v1900")
        ' Abschreibungen
        v2900 = INIWrapper.GetINIValue(INIFilePath, "Texte", "v2900")
        'Ausserbetrieblicher Erfolg
        v3900 = INIWrapper.GetINIValue(INIFilePath, "Texte", "v3900")

        tGruppenTotal = INIWrapper.GetINIValue(INIFilePath, "Texte", "tGruppenTotal")
        ' tEinBemerkung is placed before a project remark when a tKopf entry names tBemerkung1 to
        ' tBemerkung4.
        tEinBemerkung = INIWrapper.GetINIValue(INIFilePath, "Texte", "tEinBemerkung")
        tEinKommentar = INIWrapper.GetINIValue(INIFilePath, "Texte", "tEinKommentar")
        tKommentarK = INIWrapper.GetINIValue(INIFilePath, "Texte", "tKommentarK")
        tKommentarTab = INIWrapper.GetINIValue(INIFilePath, "Texte", "tKommentarTab")
        ' TtverrL0 to TtverrL3 label the fee subtotals of VAT groups 0 to 3. TtverrL1Z labels the
        ' foreign or combined subtotal and, when cbHonorarSpesen is checked, every fee subtotal.
        TtverrL0 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tverrL0")
        TtverrL1 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tverrL1")
        TtverrL2 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tverrL2")
        TtverrL3 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tverrL3")
        TtverrL1Z = INIWrapper.GetINIValue(INIFilePath, "Texte", "tverrL1Z")
        ' Ttbar0 to Ttbar3 label the outlay subtotals, Ttakonto0 to Ttakonto3 the akonto lines and
        ' TtRabSak0 to TtRabSak3 the discount lines of the same four VAT groups.
        Ttbar0 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tbar0")
        Ttbar1 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tbar1")
        Ttbar2 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tbar2")
        Ttbar3 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tbar3")
        Ttakonto0 = INIWrapper.GetINIValue(INIFilePath, "Texte", "takonto0")
        Ttakonto1 = INIWrapper.GetINIValue(INIFilePath, "Texte", "takonto1")
        Ttakonto2 = INIWrapper.GetINIValue(INIFilePath, "Texte", "takonto2")
        Ttakonto3 = INIWrapper.GetINIValue(INIFilePath, "Texte", "takonto3")
        TtRabSak0 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tRabSak0")
        TtRabSak1 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tRabSak1")
        TtRabSak2 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tRabSak2")
        TtRabSak3 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tRabSak3")
        ' TtzTotal labels the overall subtotal of fees and outlays. TtzTotal2 labels the subtotals
        ' after akonto and after discounts.
        TtzTotal = INIWrapper.GetINIValue(INIFilePath, "Texte", "tzTotal")
        TtzTotal2 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tzTotal2")
        ' These four VAT label bases are copied into TtMwst1 to TtMwst2X for each invoice.
        TtMWST1Basis = INIWrapper.GetINIValue(INIFilePath, "Texte", "tMwst1")
        TtMWST2Basis = INIWrapper.GetINIValue(INIFilePath, "Texte", "tMwst2")
        TtMWST1XBasis = INIWrapper.GetINIValue(INIFilePath, "Texte", "tMwst1X")
        TtMWST2XBasis = INIWrapper.GetINIValue(INIFilePath, "Texte", "tMwst2X")
        ' TtTotalinkl and TtTotalinkl2 label the domestic final total, and TtTotalomwst and
        ' TtTotalomwst2 the foreign one. The variants ending in 2 are used for negative totals.
        TtTotalinkl = INIWrapper.GetINIValue(INIFilePath, "Texte", "tTotalinkl")
        TtTotalomwst = INIWrapper.GetINIValue(INIFilePath, "Texte", "tTotalomwst")
        TtTotalinkl2 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tTotalinkl2")
        TtTotalomwst2 = INIWrapper.GetINIValue(INIFilePath, "Texte", "tTotalomwst2")


        ' tFuss1, tFuss11 and tFuss21 read keys from offsets 1, 11 and 21. If tFuss1 held more
        ' than ten elements, it would read keys that tFuss11 also reads.
        For i = LBound(tFuss1) To UBound(tFuss1)
            tFuss1(i) = INIWrapper.GetINIValue(INIFilePath, "Texte", "tFuss" & i + 1)
        Next


        For i = LBound(tFuss11) To UBound(tFuss11)
            ' The tFuss11 rows are later written with the footer margin lrandFuss as their tab.
            tFuss11(i) = INIWrapper.GetINIValue(INIFilePath, "Texte", "tFuss" & i + 11)
        Next

        For i = LBound(tFuss21) To UBound(tFuss21)
            ' The tFuss21 rows are later written after the tabs are cleared again.
            tFuss21(i) = INIWrapper.GetINIValue(INIFilePath, "Texte", "tFuss" & i + 21)
        Next

        ' Checkboxen
        If Me.tFakZwischentotale = "1" Then
            FakZwischentotale = True
        Else
            FakZwischentotale = False
        End If

        ' A count of 0 falls back to 50 characters.
        If tAnzahlZeichenBemerkung = 0 Then
            tAnzahlZeichenBemerkung = 50
        ElseIf tAnzahlZeichenBemerkung = Nothing Then
            tAnzahlZeichenBemerkung = 50
        End If

        ' tInklPosRabatt becomes "0" when it is read as Nothing.
        If tInklPosRabatt Is Nothing Then tInklPosRabatt = "0"

        '------------------------------------------------------------------------------------
        ' OCR-Daten
        '------------------------------------------------------------------------------------
        txtBESR = INIWrapper.GetINIValue(INIFilePath, "OCRB", "BESR")
        ' A txtBESR of "1" asks for payment slips after each document. txtESR and txtVorlage are
        ' read here but not used in this method.
        txtESR = INIWrapper.GetINIValue(INIFilePath, "OCRB", "ESR")
        txtVorlage = INIWrapper.GetINIValue(INIFilePath, "OCRB", "Vorlage")

        If Me.tFakZwischentotale = "1" Then
            FakZwischentotale = True
        Else
            FakZwischentotale = False
        End If

        ' tMahnung = "1" turns the template into a reminder, with the default prefix "MA" instead
        ' of "RE"; a non-blank PreFixDokument overrides either one. The prefix starts the file
        ' name, so a reminder and its invoice get separate files as long as their prefixes differ.
        ' In VB, a string compared with Nothing is compared with "" and a number with 0, so every
        ' "<> Nothing" test in this method skips blank texts and zero amounts.
        If (tMahnung <> Nothing) AndAlso (tMahnung = "1") Then
            If strPreFixVorlage = Nothing Then
                strPreFix = "MA"
            Else
                If strPreFixVorlage.Trim.Length > 0 Then
                    ' The prefix is used as written, untrimmed; only the blank test trims it.
                    strPreFix = strPreFixVorlage
                Else
                    strPreFix = "MA"
                End If
            End If
        Else
            If strPreFixVorlage = Nothing Then
                strPreFix = "RE"
            Else
                If strPreFixVorlage.Trim.Length > 0 Then
                    strPreFix = strPreFixVorlage
                Else
                    strPreFix = "RE"
                End If
            End If
        End If

        ' Non-numeric values become "0", so later comparisons of tMahnungRechnungsnummer with 1
        ' convert without an exception.
        If Not IsNumeric(tMahnungRechnungsnummer) Then tMahnungRechnungsnummer = "0"

        ' One pass per invoice number. A number without data stops the loop at "Keine Daten
        ' vorhanden" rather than being skipped.
        For intVar = intVonFakNr To intBisFakNr

            ' These booked amounts are the reference for the rounding-difference handling after
            ' the VAT lines.
            dblBetragDB = LesenBetragFaktura(intVar, "")
            ' dblBetragDBFW is the booked amount in foreign currency. When it is not 0, the final
            ' total is checked against it instead of against dblBetragDB.
            dblBetragDBFW = LesenBetragFaktura(intVar, "FW")

            ' The hour totals start at 0 for each invoice.
            dblTotalStunden = 0
            dblTotalStundenBetrag = 0


            'Aufteilung Einzahlungsschein ***************************************************************

            BerechnenAufteilungEZ(dblBetragDB)

            ' TtMwst1 to TtMwst2X get the base amount appended further down, so they are restored
            ' from the template value for each invoice. Otherwise amounts would pile up on the
            ' label.
            TtMwst1 = TtMWST1Basis
            TtMwst2 = TtMWST2Basis
            TtMwst1X = TtMWST1XBasis
            TtMwst2X = TtMWST2XBasis


            ' tDatum is restored for each pass, so a change made during one invoice cannot carry
            ' over to the next number.
            tDatum = tDatumBasis

            ' All these accumulators are class fields passed to BillingCalculations. They start at
            ' 0 for every invoice so nothing carries over from the previous one.
            tverrL0 = 0
            tverrL1 = 0
            tverrL2 = 0
            tverrL3 = 0
            tverrL1X = 0
            tverrL2X = 0

            tbar0 = 0
            tbar1 = 0
            tbar2 = 0
            tbar3 = 0

            takonto0 = 0
            takonto1 = 0
            takonto2 = 0
            takonto3 = 0

            tverrL10 = 0
            tverrL11 = 0
            tverrL12 = 0
            tverrL13 = 0
            tverrL20 = 0
            tverrL21 = 0
            tverrL22 = 0
            tverrL23 = 0
            tverrL30 = 0
            tverrL31 = 0
            tverrL32 = 0
            tverrL33 = 0
            tverrL40 = 0
            tverrL41 = 0
            tverrL42 = 0
            tverrL43 = 0
            tverrL50 = 0
            tverrL51 = 0
            tverrL52 = 0
            tverrL53 = 0
            tverrL60 = 0
            tverrL61 = 0
            tverrL62 = 0
            tverrL63 = 0
            tverrL70 = 0
            tverrL71 = 0
            tverrL72 = 0
            tverrL73 = 0
            tverrL80 = 0
            tverrL81 = 0
            tverrL82 = 0
            tverrL83 = 0
            tverrL90 = 0
            tverrL91 = 0
            tverrL92 = 0
            tverrL93 = 0
            tverrL100 = 0
            tverrL101 = 0
            tverrL102 = 0
            tverrL103 = 0
            tverrL110 = 0
            tverrL111 = 0
            tverrL112 = 0
            tverrL113 = 0
            tverrL120 = 0
            tverrL121 = 0
            tverrL122 = 0
            tverrL123 = 0

            tverrL0 = 0
            ' The H variables collect the 600000 to 699999 part of each VAT group in the internal
            ' layout; that part is added to the group total after the main filter. tverrL1XH and
            ' tverrL2XH are scratch outputs for the X share of each BillingCalculations call.
            tverrL0H = 0
            tverrL1 = 0
            tverrL1H = 0
            tverrL1X = 0
            tverrL1XH = 0
            tverrL2 = 0
            tverrL2H = 0
            tverrL2X = 0
            tverrL2XH = 0
            tverrL3 = 0
            ' tverrL1Z holds the foreign fee subtotal or, when cbHonorarSpesen is checked, the
            ' combined subtotal of all groups.
            tverrL1Z = 0
            tbar0 = 0
            tbar1 = 0
            tbar2 = 0
            tbar3 = 0
            takonto0 = 0
            takonto1 = 0
            takonto2 = 0
            takonto3 = 0
            tRabSak0 = 0
            tRabSak1 = 0
            tRabSak2 = 0
            tRabSak3 = 0
            ' tzTotal1 is fees plus outlays, tzTotal2 adds akonto amounts and tzTotal3 adds
            ' discounts. Each one builds on the previous one.
            tzTotal1 = 0
            tzTotal2 = 0
            tzTotal3 = 0
            ' tMWST1 to tMWST2X are the VAT amounts of groups 2/4 and 3/5 and their X shares.
            ' tMWST1On to tMWST2XOn are the bases shown in their labels.
            tMWST1 = 0
            tMWST2 = 0
            tMWST1On = 0
            tMWST2On = 0
            tMWST1X = 0
            tMWST2X = 0
            tMWST1XOn = 0
            tMWST2XOn = 0
            ' tTotalinkl is the final total. It may be replaced by the booked amount when rounding
            ' differs.
            tTotalinkl = 0
            tTotaloMWST = 0


            ' Row positions and blank-line counts are working copies, restored from the template
            ' values on each pass.
            zAdresse = zAdresseBasis
            zDatum = zDatumBasis
            zEinleitung = zEinleitungBasis
            zRechnung = zRechnungBasis
            zZeitText = zZeitTextBasis
            zBriefanrede = zBriefanredeBasis
            AnzZvGT = AnzZvGTBasis
            AnzZvZT = AnzZvZTBasis
            AnzZvMWST = AnzZvMWSTBasis
            AnzZvEBetr = AnzZvEBetrBasis
            AnzZvRabatt = AnzZvRabattBasis

            ' intFakNr is the number used for the comment lookup and for the address lookups of
            ' this pass.
            intFakNr = intVar
            ' strFakNr goes unquoted into the SQL IN list and into the file names.
            strFakNr = intFakNr

            ' In a range, each invoice's billing address comes from the database ("R"). For a
            ' single invoice, the key after " >> " in lbAdressen takes precedence when present.
            If intVonFakNr <> intBisFakNr Then
                ' In a range, each invoice's billing address comes from AdressenLesenZuFakNr with
                ' "R", and lbAdressen is not consulted.
                strSuchschluessel = AdressenLesenZuFakNr(intFakNr, "R")
            Else
                strSuchschluessel = AdressenLesenZuFakNr(intFakNr, "")
                ' intAdressenIdProjekt is set only for a single invoice. In a range it keeps its
                ' last value, which is then used for the contact person.
                intAdressenIdProjekt = AdressenIdLesen(strSuchschluessel)
                Dim strAdressenSplit() As String
                ' Split returns more than one part only when the text contains " >> "; the second
                ' part becomes the search key.
                strAdressenSplit = Split(lbAdressen.Text, " >> ")
                If strAdressenSplit.Length > 1 Then
                    ' Example: a lbAdressen text of "Projekt A >> KUNDE2" gives the search key
                    ' "KUNDE2".
                    strSuchschluessel = strAdressenSplit(1)
                Else
                    ' Without " >> ", the billing address comes from the database, as in a range.
                    strSuchschluessel = AdressenLesenZuFakNr(intFakNr, "R")
                End If

            End If

            ' An intAdressenId above 0 fixes the address in the SQL queries; 0 makes them use the
            ' project's own AdressenId.
            intAdressenId = AdressenIdLesen(strSuchschluessel)
            strFW1 = AdressenZusatz2Lesen(intAdressenId, "R")
            ' The contact person is read for the project address (intAdressenIdProjekt), not for
            ' the billing address.
            strAnsprechPerson = AdressenBetreffLesen(intAdressenIdProjekt, "B")

            ' The output folder is named after the address search key, so documents follow the
            ' chosen billing address rather than the project.
            strSavePath = txtOrdner.Text & strSuchschluessel & "\"

            ' CreateDirectory is called only when the customer folder is missing.
            If System.IO.Directory.Exists(strSavePath) = False Then
                System.IO.Directory.CreateDirectory(strSavePath)
            End If

            ' The Fakturen subfolder holds the Word files, the PDF-path copies and any older .DOC
            ' files.
            strSavePath = txtOrdner.Text & strSuchschluessel & "\Fakturen"

            If System.IO.Directory.Exists(strSavePath) = False Then
                System.IO.Directory.CreateDirectory(strSavePath)
            End If

            ' cbEZ produces only the payment slip for each invoice, with no Word document. The
            ' second BESRerstellen argument is True only when a range is processed.
            If cbEZ.Checked Then
                If intVonFakNr = intBisFakNr Then
                    ' False as the second argument marks a single invoice.
                    BESRerstellen(intVar, False, False)
                Else
                    ' True as the second argument marks a range.
                    BESRerstellen(intVar, True, False)
                End If
            Else
                ' A missing Word template ends the whole run, not just this invoice.
                strSavePath = gstrHauptPfad & "Vorlagen\" & IniWordDot
                ' The Word template falls back to the application folder, like the layout
                ' template.
                If Not System.IO.File.Exists(strSavePath) Then
                    strSavePath = gPfadAnwendung & "Vorlagen\" & IniWordDot
                End If

                If Not System.IO.File.Exists(strSavePath) Then
                    MsgBox("Word-Vorlage " & strSavePath & " nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung")
                    Exit Sub
                End If


                ' The extension is upper-case. File.Exists on Windows does not depend on letter
                ' case, so existing files ending in .docx still match.
                strDateiDOCX = ".DOCX"

                ' Example: txtOrdner "D:\Daten\", key "KUNDE", prefix "RE" and number 1234 give
                ' D:\Daten\KUNDE\Fakturen\RE1234.DOCX. txtOrdner must end with a backslash because
                ' the parts are joined directly. A new prefix in the template means files with the
                ' old prefix are no longer found.
                strSavePath = txtOrdner.Text & strSuchschluessel & "\Fakturen\" & strPreFix & strFakNr & strDateiDOCX
                ' The PDF path uses the fixed prefix "PDF" instead of strPreFix, so an invoice and
                ' a reminder with the same number share it. Example: number 1234 gives
                ' ...\Fakturen\PDF1234.DOCX.
                strSavePathPdf = txtOrdner.Text & strSuchschluessel & "\Fakturen\PDF" & strFakNr & strDateiDOCX
                ' Cuts the five characters ".DOCX" from the PDF path and appends "Pdf.PDF", so
                ' ...\Fakturen\PDF1234.DOCX becomes ...\Fakturen\PDF1234Pdf.PDF.
                strSavePathESPdf = Mid(strSavePathPdf, 1, strSavePathPdf.Length - 5) & "Pdf.PDF"
                ' bolFehler True means the file may be printed, opened or copied; it turns False
                ' when a delete fails.
                Dim bolFehler As Boolean = True

                ' Deleting requires cbReplace and a Yes answer. If the file is locked, bolFehler
                ' turns False: nothing is printed or opened for this invoice, but payment slips
                ' are still produced.
                If cbReplace.Checked = True Then
                    If System.IO.File.Exists(strSavePath) Then

                        strFrage = "Wollen Sie die Faktura <" & strSavePath & "> nochmals neu erstellen?" & _
                                vbLf & "Alle bereits gemachten Anpassungen im Worddokument werden dabei überschrieben."

                        Antwort = MsgBox(strFrage,
                                                        MsgBoxStyle.YesNo)

                        ' Only Yes deletes. No keeps the existing file, which is then printed,
                        ' opened or copied below as it is.
                        If Antwort = vbYes Then
                            Try
                                System.IO.File.Delete(strSavePath)

                            Catch ex As Exception

                                MsgBox("Die Datei " & strSavePath & " ist geöffnet und kann nicht überschrieben werden!", MsgBoxStyle.Exclamation, "NORRATIA")
                                bolFehler = False
                            End Try

                            'PDF-Datei
                            If IO.File.Exists(Mid(strSavePath, 1, strSavePath.Length - 1)) Then
                                ' Mid(..., 1, Length - 1) drops the last character, turning
                                ' ...\RE1234.DOCX into ...\RE1234.DOC. That file is deleted too,
                                ' so the fallback below cannot pick it up instead of a rebuild.
                                Try
                                    System.IO.File.Delete(Mid(strSavePath, 1, strSavePath.Length - 1))
                                Catch ex As Exception

                                    MsgBox("Die Datei " & Mid(strSavePath, 1, strSavePath.Length - 1) & " ist geöffnet und kann nicht überschrieben werden!", MsgBoxStyle.Exclamation, "NORRATIA")
                                    bolFehler = False
                                End Try
                            End If
                        End If
                    End If

                End If
                ' If only the file with the last character removed exists (RE1234.DOC while
                ' RE1234.DOCX is missing), that file is used and no new document is built.
                If Not IO.File.Exists(strSavePath) AndAlso IO.File.Exists(Mid(strSavePath, 1, strSavePath.Length - 1)) Then
                    strSavePath = Mid(strSavePath, 1, strSavePath.Length - 1)
                End If
                ' An existing document is never rebuilt here. It is printed, opened or copied as
                ' it is, so changes made by hand in Word survive. Only a missing file leads to the
                ' database branch.
                If System.IO.File.Exists(strSavePath) Then
                    If bolFehler Then
                        ' The "print" verb needs an application registered for the file type; the
                        ' window style only asks it to stay hidden.
                        If cbDirektDoc.Checked Then
                            ' Document drucken

                            Dim psi As New ProcessStartInfo

                            ' Instruct the program to print the file:

                            psi.UseShellExecute = True
                            ' The "print" verb hands the file to the program registered for
                            ' printing this file type. No printer and no copy count are passed.
                            psi.Verb = "print"

                            psi.WindowStyle = ProcessWindowStyle.Hidden

                            ' Next, we'll give it the path to the file we wish to open and finally call the Start method to execute the command:

                            psi.FileName = strSavePath

                            Try
                                ' If no program handles the verb, Process.Start throws. The
                                ' message below is shown and the loop continues with the payment
                                ' slip and the next number.
                                Process.Start(psi)
                            Catch ex As Exception

                                MsgBox("Fehler beim Drucken des Dokumentes (1): " & strSavePath & " : " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                            End Try

                        ElseIf cbERechnung.Checked Then

                            If Not IsNothing(IniLLPdf) Then
                                If System.IO.File.Exists(IniLLPdf) Then

                                End If
                            End If

                            'Prüfe ob ESR erstellt werden muss
                            If txtBESR = "1" Then
                                ' In the e-invoice branch, a payment slip is produced here when
                                ' txtBESR is "1", without checking cbOhneEZ, before the PDF copy
                                ' is made.
                                If intVonFakNr = intBisFakNr Then
                                    BESRerstellen(intVar, False, False)
                                Else
                                    BESRerstellen(intVar, True, False)
                                End If
                            End If

                            strVarPfad = gstrHauptPfad & "Vorlagen\" & IniWordPdf
                            ' The PDF template uses the same lookup order: documents folder first,
                            ' application folder second.
                            If Not System.IO.File.Exists(strVarPfad) Then strVarPfad = gPfadAnwendung & "Vorlagen\" & IniWordPdf

                            If System.IO.File.Exists(strVarPfad) = False Then
                                MsgBox("Die Datei " & strVarPfad & " ist nicht vorhanden!", MsgBoxStyle.Exclamation, "NORRATIA")
                                ' A missing PDF template ends the whole run, like a missing Word
                                ' template.
                                Exit Sub
                            End If

                            ' The earlier PDF copy is removed before the template is copied to its
                            ' path.
                            If System.IO.File.Exists(strSavePathPdf) Then
                                Try
                                    ' The earlier copy has to be removed first because File.Copy
                                    ' below does not overwrite an existing file.
                                    System.IO.File.Delete(strSavePathPdf)
                                Catch ex As Exception
                                    MsgBox("Die Datei " & strSavePathPdf & " ist geöffnet und kann nicht überschrieben werden!", MsgBoxStyle.Exclamation, "NORRATIA")
                                    bolFehler = False
                                End Try
                            End If

                            ' Copies the PDF template to strSavePathPdf.
                            System.IO.File.Copy(strVarPfad, strSavePathPdf)

                            ' The existing invoice file is the first argument and the fresh
                            ' template copy the second, so the copy has to exist before this call.
                            Call CopyDocxToDocx(strSavePath, strSavePathPdf)
                            ' The PDF-path file is opened with the program registered for its
                            ' extension.
                            Process.Start(strSavePathPdf)

                        Else

                            Try
                                ' The document is opened with the program registered for its
                                ' extension. A failure shows a message and the loop continues.
                                Process.Start(strSavePath)
                            Catch ex As Exception
                                MsgBox("Fehler beim Öffnen des Dokumentes " & strSavePath & " : " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                            End Try

                        End If
                    End If

                    ' Payment slips are produced for existing documents too, even when the file
                    ' could not be replaced.
                    If txtBESR = "1" Then
                        ' cbOhneEZ suppresses payment slips for existing documents as well.
                        If Not cbOhneEZ.Checked Then
                            If intVonFakNr = intBisFakNr Then
                                BESRerstellen(intVar, False, False)
                            Else
                                BESRerstellen(intVar, True, False)
                            End If
                        End If
                    End If

                Else

                    ' Fakturadaten auslesen
                    ' Erstmal Verbindung zur Datenbank
                    Dim con As New SqlConnection          ' Verbindung nötig
                    con.ConnectionString = myConnectionString  ' Setzen der Verbindungseigenschaft selbst
                    ' The connection opened here serves the queries of this invoice only.
                    con.Open()                          ' Datenbank öffnen

                    ' Command-Objekt anlegen und Eigenschaften setzen
                    Dim Myc As New SqlCommand       ' Command-Objekt anlegen

                    ' Myca carries the summed query in per-day mode, while Myc carries the first
                    ' query in both modes.
                    Dim Myca As New SqlCommand
                    ' One adapter fills both DataSets; its SelectCommand is switched between the
                    ' queries.
                    Dim MyDa As New SqlDataAdapter          ' DataAdapter-Objekt wird gebraucht
                    Dim MyDs As New DataSet                 ' Und auch ein DataSet

                    Dim Cmd_Projekte As SqlDataAdapter

                    Cmd_Projekte = New SqlDataAdapter
                    ' DS_Projekte receives only the summed rows and is merged into MyDs
                    ' afterwards.
                    Dim DS_Projekte As New DataSet

                    ' Reminders always use this grouped query. SUM(Anzahl) merges entries that
                    ' share code, rate, factor, comment, date, ProAnzahl and Rabatt into one row.
                    ' The GROUP BY must list every non-aggregated column of the SELECT, including
                    ' Satz and Satz2 used by the CASE.
                    If Not cbMitLstProTag.Checked Or (tMahnung = "1") Then
                        ' Each entry's VAT rate depends on its year. Entries dated before the year
                        ' of datLstDatum get dMWST.Satz, later ones dMWST.Satz2, so a rate change
                        ' applies per entry, not per invoice. mAdressen is cross-joined and
                        ' narrowed only by the AdressenId condition: intAdressenId when above 0,
                        ' otherwise the project's own AdressenId. Without that condition, every
                        ' address would repeat for each entry.
                        strSQL = "SELECT mLeistungen.LeistungenCode, mLeistungen.LeistungenId, mLeistungen.Deutsch, " & _
                            " mLeistungen.Franzoesisch, mLeistungen.Italienisch, mLeistungen.Englisch, mLeistungen.Bezeichnung, " & _
                            " mRapporte.MWSTId, Sum(mRapporte.Anzahl) AS Anzahl, mRapporte.LeistungenFaktor, mRapporte.AnsatzBetrag, mRapporte.FakturenNummer, " & _
                            " mRapporte.Kommentar, mRapporte.RapporteDatum, " & _
                            " CASE WHEN YEAR(mRapporte.RapporteDatum) < " & Year(datLstDatum) & " THEN dMWST.Satz ELSE dMWST.Satz2 END AS Satz, " & _
                            " dMWST.InklExkl, mAdressen.Anrede, mAdressen.Name, mAdressen.VorName, " & _
                            " mAdressen.Zusatz1, mAdressen.Zusatz2, mAdressen.Strasse, mAdressen.PostFach, mAdressen.Ort, mAdressen.PLZ, mAdressen.Land, " & _
                            " mAdressen.FrauVerwenden, mAdressen.FrauName, mAdressen.FrauVorname, " & _
                            " mRapporte.WaehrungFaktor, mWaehrung.Code, mProjekte.ProjekteCode, mProjekte.Bemerkungen1, mProjekte.Bemerkungen2, " & _
                            " mProjekte.Bemerkungen3, mProjekte.Bemerkungen4, dMWST.MWSTCode, mRechnung.DatumVon, mRechnung.DatumBis, mRapporte.FakturenArt, " & _
                            " mLeistungen.Einheit, mRechnung.FakturenDatum, mRechnung.FakturenArt, mRechnung.ProjekteId, mProjekte.MWSTberechnen, " & _
                            " mRechnung.FakturenBetrag, mRechnung.MWSTB1, mRechnung.MWSTB2, mProjekte.ProjekteNummer, " & _
                            " mAdressen.Briefanrede1, mAdressen.Briefanrede2, mRapporte.ProAnzahl, mRapporte.Rabatt " & _
                            " FROM mAdressen, mWaehrung INNER JOIN (mProjekte INNER JOIN (mLeistungen INNER JOIN (dMWST INNER JOIN (mRapporte INNER JOIN mRechnung ON mRapporte.FakturenNummer = mRechnung.FakturenNummer) ON dMWST.MWSTId = mRapporte.MWSTId) ON mLeistungen.LeistungenId = mRapporte.LeistungenId) ON " & _
                            " mProjekte.ProjekteId = mRechnung.ProjekteId) ON mWaehrung.WaehrungId = mRechnung.WaehrungId " & _
                            " Where mRapporte.FakturenNummer in (" & _
                            strFakNr & ") and mRechnung.FakturenArt in ('1', '2') and mAdressen.AdressenId = " & IIf(intAdressenId > 0, intAdressenId, "mProjekte.AdressenId") & _
                            " Group By mLeistungen.LeistungenCode, mLeistungen.LeistungenId, mLeistungen.Deutsch " & _
                            " , mLeistungen.Franzoesisch, mLeistungen.Italienisch, mLeistungen.Englisch " & _
                            " , mLeistungen.Bezeichnung, mRapporte.MWSTId, mRapporte.LeistungenFaktor " & _
                            " , mRapporte.AnsatzBetrag, mRapporte.FakturenNummer, mRapporte.Kommentar, mRapporte.RapporteDatum " & _
                            " , dMWST.Satz, dMWST.Satz2 " & _
                            " , dMWST.InklExkl, mAdressen.Anrede, mAdressen.Name " & _
                            " , mAdressen.VorName, mAdressen.Zusatz1, mAdressen.Zusatz2, mAdressen.Strasse " & _
                            " , mAdressen.PostFach, mAdressen.Ort, mAdressen.PLZ, mAdressen.Land " & _
                            " , mAdressen.FrauVerwenden, mAdressen.FrauName, mAdressen.FrauVorname " & _
                            " , mRapporte.WaehrungFaktor, mWaehrung.Code, mProjekte.ProjekteCode, mProjekte.Bemerkungen1, mProjekte.Bemerkungen2, mProjekte.Bemerkungen3, mProjekte.Bemerkungen4, dMWST.MWSTCode " & _
                            " , mRechnung.DatumVon, mRechnung.DatumBis, mRapporte.FakturenArt, mLeistungen.Einheit " & _
                            " , mRechnung.FakturenDatum, mRechnung.FakturenArt, mRechnung.ProjekteId, mProjekte.MWSTberechnen, mRechnung.FakturenBetrag, mRechnung.MWSTB1, mRechnung.MWSTB2 " & _
                            " , mProjekte.ProjekteNummer, mAdressen.Briefanrede1, mAdressen.Briefanrede2, mRapporte.ProAnzahl, mRapporte.Rabatt "
                        ' In the grouped query, rows are ordered by service code and then by date.
                        strSQL = strSQL & " Order By mLeistungen.LeistungenCode, mRapporte.RapporteDatum"

                        Myc.Connection = con
                        Myc.CommandText = strSQL
                        MyDa.SelectCommand = Myc

                        ' The rows go into table "Fak_BB"; all later reads use MyDs.Tables(0)
                        ' through dView.
                        MyDa.Fill(MyDs, "Fak_BB")

                        ' Währungsfaktor
                        SetWaehrungFaktor(MyDs, strFakNr)

                    Else

                        ' Codes fall into two sets. strDaten rows are loaded one per report entry;
                        ' strDaten2 rows are summed by the grouped query. By default, 100000 to
                        ' 399999, 600000 to 699999, 700100 and 700200 are itemized, while 400000
                        ' to 599999, 800000 to 899999, 700000, 700300 and 700400 are summed.
                        ' cbHonorarSpesen moves 400000 to 599999 and 700000 into the itemized set.
                        ' cbMitNichtVerrLst adds codes from 900000 up.
                        Dim strDaten, strDaten2 As String

                        'Leistungen kumulieren
                        If Not cbHonorarSpesen.Checked Then
                            ' One filter pair follows for each of the four combinations of
                            ' cbHonorarSpesen and cbMitNichtVerrLst. In all four, 700300, 700400
                            ' and 800000 to 899999 are summed, and codes from 900000 up appear
                            ' only with cbMitNichtVerrLst.
                            If cbMitNichtVerrLst.Checked Then
                                strDaten = " ((mLeistungen.LeistungenCode>=100000 and  " & _
                                "mLeistungen.LeistungenCode<=399999) or (mLeistungen.LeistungenCode>=600000 and  " & _
                                "mLeistungen.LeistungenCode<=699999) or (mLeistungen.LeistungenCode=700100 or mLeistungen.LeistungenCode=700200) or (mLeistungen.LeistungenCode>=900000))"

                                strDaten2 = " ((mLeistungen.LeistungenCode>=400000 and  " & _
                                "mLeistungen.LeistungenCode<=599999) or (mLeistungen.LeistungenCode>=800000 and  " & _
                                "mLeistungen.LeistungenCode<=899999) or (mLeistungen.LeistungenCode=700000 or mLeistungen.LeistungenCode=700300 or  mLeistungen.LeistungenCode=700400))"
                            Else
                                strDaten = " ((mLeistungen.LeistungenCode>=100000 and  " & _
                                "mLeistungen.LeistungenCode<=399999) or (mLeistungen.LeistungenCode>=600000 and  " & _
                                "mLeistungen.LeistungenCode<=699999) or (mLeistungen.LeistungenCode=700100 or mLeistungen.LeistungenCode=700200))"

                                strDaten2 = " ((mLeistungen.LeistungenCode>=400000 and  " & _
                                "mLeistungen.LeistungenCode<=599999) or (mLeistungen.LeistungenCode>=800000 and  " & _
                                "mLeistungen.LeistungenCode<=899999) or (mLeistungen.LeistungenCode=700000 or mLeistungen.LeistungenCode=700300 or  mLeistungen.LeistungenCode=700400))"
                            End If
                        Else
                            If cbMitNichtVerrLst.Checked Then
                                strDaten = " ((mLeistungen.LeistungenCode>=100000 and  " & _
                                "mLeistungen.LeistungenCode<=699999) or (mLeistungen.LeistungenCode=700000 or mLeistungen.LeistungenCode=700100 or mLeistungen.LeistungenCode=700200) or (mLeistungen.LeistungenCode>=900000))"

                                strDaten2 = " ((mLeistungen.LeistungenCode>=800000 and  " & _
                                 "mLeistungen.LeistungenCode<=899999) or (mLeistungen.LeistungenCode=700300 or  mLeistungen.LeistungenCode=700400))"
                            Else
                                strDaten = " ((mLeistungen.LeistungenCode>=100000 and  " & _
                                 "mLeistungen.LeistungenCode<=699999) or (mLeistungen.LeistungenCode=700000 or mLeistungen.LeistungenCode=700100 or  " & _
                                 "mLeistungen.LeistungenCode=700200))"

                                strDaten2 = " ((mLeistungen.LeistungenCode>=800000 and  " & _
                                 "mLeistungen.LeistungenCode<=899999) or (mLeistungen.LeistungenCode=700300 or  mLeistungen.LeistungenCode=700400))"
                            End If
                        End If

                        ' The itemized query has neither SUM nor GROUP BY, so each report entry is
                        ' its own row, ordered by date and then code.
                        strSQL = "SELECT mLeistungen.LeistungenCode, mLeistungen.LeistungenId, mLeistungen.Deutsch, " & _
                            " mLeistungen.Franzoesisch, mLeistungen.Italienisch, mLeistungen.Englisch, mLeistungen.Bezeichnung, " & _
                            " mRapporte.MWSTId, mRapporte.Anzahl, mRapporte.LeistungenFaktor, mRapporte.AnsatzBetrag, mRapporte.FakturenNummer, " & _
                            " mRapporte.Kommentar, mRapporte.RapporteDatum, " & _
                            " CASE WHEN YEAR(mRapporte.RapporteDatum) < " & Year(datLstDatum) & " THEN dMWST.Satz ELSE dMWST.Satz2 END AS Satz, " & _
                            " dMWST.InklExkl, mAdressen.Anrede, mAdressen.Name, mAdressen.VorName, " & _
                            " mAdressen.Zusatz1, mAdressen.Zusatz2, mAdressen.Strasse, mAdressen.PostFach, mAdressen.Ort, mAdressen.PLZ, mAdressen.Land, " & _
                            " mAdressen.FrauVerwenden, mAdressen.FrauName, mAdressen.FrauVorname, " & _
                            " mRapporte.WaehrungFaktor, mWaehrung.Code, mProjekte.ProjekteCode, mProjekte.Bemerkungen1, mProjekte.Bemerkungen2, " & _
                            " mProjekte.Bemerkungen3, mProjekte.Bemerkungen4, dMWST.MWSTCode, mRechnung.DatumVon, mRechnung.DatumBis, mRapporte.FakturenArt, " & _
                            " mLeistungen.Einheit, mRechnung.FakturenDatum, mRechnung.FakturenArt, mRechnung.ProjekteId, mProjekte.MWSTberechnen, " & _
                            " mRechnung.FakturenBetrag, mRechnung.MWSTB1, mRechnung.MWSTB2, mProjekte.ProjekteNummer, " & _
                            " mAdressen.Briefanrede1, mAdressen.Briefanrede2, mRapporte.ProAnzahl, mRapporte.Rabatt " & _
                            " FROM mAdressen, mWaehrung INNER JOIN (mProjekte INNER JOIN (mLeistungen INNER JOIN (dMWST INNER JOIN (mRapporte INNER JOIN mRechnung ON mRapporte.FakturenNummer = mRechnung.FakturenNummer) ON dMWST.MWSTId = mRapporte.MWSTId) ON mLeistungen.LeistungenId = mRapporte.LeistungenId) ON " & _
                            " mProjekte.ProjekteId = mRechnung.ProjekteId) ON mWaehrung.WaehrungId = mRechnung.WaehrungId " & _
                            " Where mRapporte.FakturenNummer in (" & _
                            strFakNr & ") and mRechnung.FakturenArt in ('1', '2') and ( " & _
                            strDaten & ") and mAdressen.AdressenId = " & IIf(intAdressenId > 0, intAdressenId, "mProjekte.AdressenId") & _
                            " Order By mRapporte.RapporteDatum, mLeistungen.LeistungenCode"

                        Myc.Connection = con
                        Myc.CommandText = strSQL
                        Myc.CommandType = CommandType.Text
                        MyDa.SelectCommand = Myc
                        ' The itemized rows are filled first, so after the merge they come before
                        ' the summed rows in the table.
                        MyDa.Fill(MyDs, "Fak_BB")


                        'Pauschal LST
                        strSQL = "SELECT mLeistungen.LeistungenCode, mLeistungen.LeistungenId, mLeistungen.Deutsch, " & _
                            " mLeistungen.Franzoesisch, mLeistungen.Italienisch, mLeistungen.Englisch, mLeistungen.Bezeichnung, " & _
                            " mRapporte.MWSTId, Sum(mRapporte.Anzahl) AS Anzahl, mRapporte.LeistungenFaktor, mRapporte.AnsatzBetrag, mRapporte.FakturenNummer, " & _
                            " mRapporte.Kommentar, mRapporte.RapporteDatum, " & _
                            " CASE WHEN YEAR(mRapporte.RapporteDatum) < " & Year(datLstDatum) & " THEN dMWST.Satz ELSE dMWST.Satz2 END AS Satz, " & _
                            " dMWST.InklExkl, mAdressen.Anrede, mAdressen.Name, mAdressen.VorName, " & _
                            " mAdressen.Zusatz1, mAdressen.Zusatz2, mAdressen.Strasse, mAdressen.PostFach, mAdressen.Ort, mAdressen.PLZ, mAdressen.Land, " & _
                            " mAdressen.FrauVerwenden, mAdressen.FrauName, mAdressen.FrauVorname, " & _
                            " mRapporte.WaehrungFaktor, mWaehrung.Code, mProjekte.ProjekteCode, mProjekte.Bemerkungen1, mProjekte.Bemerkungen2, " & _
                            " mProjekte.Bemerkungen3, mProjekte.Bemerkungen4, dMWST.MWSTCode, mRechnung.DatumVon, mRechnung.DatumBis, mRapporte.FakturenArt, " & _
                            " mLeistungen.Einheit, mRechnung.FakturenDatum, mRechnung.FakturenArt, mRechnung.ProjekteId, mProjekte.MWSTberechnen, " & _
                            " mRechnung.FakturenBetrag, mRechnung.MWSTB1, mRechnung.MWSTB2, mProjekte.ProjekteNummer, " & _
                            " mAdressen.Briefanrede1, mAdressen.Briefanrede2, mRapporte.ProAnzahl, mRapporte.Rabatt " & _
                            " FROM mAdressen, mWaehrung INNER JOIN (mProjekte INNER JOIN (mLeistungen INNER JOIN (dMWST INNER JOIN (mRapporte INNER JOIN mRechnung ON mRapporte.FakturenNummer = mRechnung.FakturenNummer) ON dMWST.MWSTId = mRapporte.MWSTId) ON mLeistungen.LeistungenId = mRapporte.LeistungenId) ON " & _
                            " mProjekte.ProjekteId = mRechnung.ProjekteId) ON mWaehrung.WaehrungId = mRechnung.WaehrungId " & _
                            " Where mRapporte.FakturenNummer in (" & _
                            strFakNr & ") and mRechnung.FakturenArt in ('1', '2') and ( " & _
                            strDaten2 & " ) and mAdressen.AdressenId = " & IIf(intAdressenId > 0, intAdressenId, "mProjekte.AdressenId") & _
                            " Group By mLeistungen.LeistungenCode, mLeistungen.LeistungenId, mLeistungen.Deutsch " & _
                            " , mLeistungen.Franzoesisch, mLeistungen.Italienisch, mLeistungen.Englisch " & _
                            " , mLeistungen.Bezeichnung, mRapporte.MWSTId, mRapporte.LeistungenFaktor, mRapporte.ProAnzahl, mRapporte.Rabatt " & _
                            " , mRapporte.AnsatzBetrag, mRapporte.FakturenNummer, mRapporte.Kommentar, mRapporte.RapporteDatum " & _
                            " , dMWST.Satz, dMWST.Satz2 " & _
                            " , dMWST.InklExkl, mAdressen.Anrede, mAdressen.Name " & _
                            " , mAdressen.VorName, mAdressen.Zusatz1, mAdressen.Zusatz2, mAdressen.Strasse " & _
                            " , mAdressen.PostFach, mAdressen.Ort, mAdressen.PLZ, mAdressen.Land " & _
                            " , mAdressen.FrauVerwenden, mAdressen.FrauName, mAdressen.FrauVorname " & _
                            " , mRapporte.WaehrungFaktor, mWaehrung.Code, mProjekte.ProjekteCode, mProjekte.Bemerkungen1, mProjekte.Bemerkungen2, mProjekte.Bemerkungen3, mProjekte.Bemerkungen4, dMWST.MWSTCode " & _
                            " , mRechnung.DatumVon, mRechnung.DatumBis, mRapporte.FakturenArt, mLeistungen.Einheit, mAdressen.Briefanrede1, mAdressen.Briefanrede2, mProjekte.ProjekteNummer " & _
                            " , mRechnung.FakturenDatum, mRechnung.FakturenArt, mRechnung.ProjekteId, mProjekte.MWSTberechnen, mRechnung.FakturenBetrag, mRechnung.MWSTB1, mRechnung.MWSTB2 " & _
                            "Order By mRapporte.RapporteDatum, mLeistungen.LeistungenCode, mRapporte.ProAnzahl, mRapporte.Rabatt"

                        ' Summed query for the strDaten2 codes. Its GROUP BY also lists ProAnzahl
                        ' and Rabatt, so entries that differ there stay separate rows.
                        Myca.Connection = con
                        Myca.CommandText = strSQL
                        Myca.ExecuteNonQuery()
                        MyDa.SelectCommand = Myca
                        ' The summed rows go into a separate DataSet whose table has the same
                        ' name, which lets Merge combine the two.
                        MyDa.Fill(DS_Projekte, "Fak_BB")

                        ' Both DataSets name their table "Fak_BB", so Merge appends the summed
                        ' rows to the itemized ones in a single table. Without a primary key, no
                        ' rows are matched or replaced.
                        MyDs.Merge(DS_Projekte)
                        con.Close()

                        ' Währungsfaktor
                        SetWaehrungFaktor(MyDs, strFakNr)

                    End If

                    ' All header data (address, dates, currency, invoice kind) comes from
                    ' dView(0), the first row. Every row of one invoice is expected to carry the
                    ' same values there.
                    dView = MyDs.Tables(0).DefaultView

                    ' Wenn Datensätze in der Tabelle vorhanden sind....
                    Try
                        If dView.Count > 0 Then

                            ' 1.1 Zwischentotal
                            ' Wenn nur eine Leistung, kein Zwischentotal
                            If dView.Count = 1 Then
                                If tOhneNurEinZwischentotal = "1" Then
                                    bolOhneNurEinZwischentotal = True
                                Else
                                    bolOhneNurEinZwischentotal = False
                                End If
                            Else
                                bolOhneNurEinZwischentotal = False
                            End If

                            Dim strVorlagePfad As String
                            Dim strCode As String = ""
                            Dim StrLstAdressen As String
                            Dim strPlzOrt As String
                            Dim strDatumZeile As String
                            Dim strStDatum As String
                            Dim datZahlbarBis As Date
                            Dim d3 As Date
                            Dim str12 As String
                            Dim strFamilieName As String
                            ' Zwischentotal Zähler
                            Dim iZaehler As Integer = 0
                            Dim strFW As String = ""

                            ' Zwischentotal Zähler
                            ZwischenTZaehlerBar = 0
                            ZwischenTZaehlerAkonto = 0
                            ' Zwischentotal pauschal LST
                            intAnzZeilen = 0

                            ' The currency code of the first row is passed to every InsertTotal
                            ' call.
                            If IsDBNull(dView(0).Row("Code")) = False Then
                                ' A null currency code leaves strCode empty for every total of
                                ' this invoice.
                                strCode = dView(0).Row("Code")
                            End If

                            ' FakturenArt "2" marks an akonto invoice. The queries return only
                            ' kinds 1 and 2.
                            If IsDBNull(dView(0).Row("FakturenArt")) = False AndAlso dView(0).Row("FakturenArt") = "2" Then
                                bolAkontoRechnung = True
                            Else
                                bolAkontoRechnung = False
                            End If

                            ' Ausland
                            If IsDBNull(dView(0).Row("MWSTberechnen")) = False AndAlso dView(0).Row("MWSTberechnen") = "1" Then
                                ' With bolAusland True, the filters drop their VAT-code
                                ' conditions, fees go into tverrL1Z or group 3, and the final
                                ' total uses the TtTotalomwst labels.
                                bolAusland = True
                            Else
                                bolAusland = False
                            End If

                            ' tab1 to tab6 are the row targets for address, date, intro, title,
                            ' period text and salutation.
                            Dim tab1, tab2, tab3, tab4, tab5, tab6 As Integer
                            Dim strWert As String
                            Dim strBriefanrede1 As String

                            'Faktura schreiben
                            Try

                                ' Neues WordDokument erstellen
                                Dim stp As New TabStop
                                Dim sttT3 As New TabStop
                                Dim sttT3F As New TabStop
                                Dim sttT4U As New TabStop
                                Dim sttT7 As New TabStop
                                Dim tabLstAdressen As New Tabs
                                Dim tabLstLstHeader As New Tabs
                                Dim tabLskl As New Tabs
                                Dim tabLskl2 As New Tabs
                                Dim tabchr As New TabChar
                                Dim tabchr2 As New TabChar
                                Dim rfinh As New RunFonts
                                Dim rfsg As New FontSize
                                Dim rfKSg As New FontSizeComplexScript
                                Dim txt As New DocumentFormat.OpenXml.Wordprocessing.Text
                                Dim txt2 As New DocumentFormat.OpenXml.Wordprocessing.Text
                                Dim ptab As New PositionalTab
                                Dim boldproperty As New Bold
                                Dim runprop As New RunProperties

                                ' Same lookup order as for the layout template. File.Copy does not
                                ' overwrite, and this branch runs only when strSavePath does not
                                ' exist yet.
                                strVorlagePfad = gstrHauptPfad & "Vorlagen\" & IniWordDot
                                If Not System.IO.File.Exists(strVorlagePfad) Then strVorlagePfad = gPfadAnwendung & "Vorlagen\" & IniWordDot

                                ' Kopiere die Vorlage
                                System.IO.File.Copy(strVorlagePfad, strSavePath)

                                ' The document is opened for editing and held in _WordDokument and
                                ' _WordBody until the Close after the footer. Printing or opening
                                ' has to wait for that Close, so the edits are on disk and the
                                ' file is free.
                                _WordDokument = WordprocessingDocument.Open(strSavePath, True)
                                _WordBody = _WordDokument.MainDocumentPart.Document.Body

                            Catch ex As Exception
                                ' Any failure while copying or opening the template ends the whole
                                ' run with Exit For; later invoices in the range are not created.
                                MsgBox(String.Format("Fehler beim Öffnen des Dokumentes 2: {0} Fehler: {1} Exception: {2} ", gstrHauptPfad & "Vorlagen\" & IniWordDot, ex.Message, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, "")))
                                Exit For

                            End Try

                            ' The row targets are reset before this invoice's template values are
                            ' applied.
                            tab1 = 0
                            tab2 = 0
                            tab3 = 0
                            tab4 = 0
                            tab5 = 0
                            tab6 = 0

                            Dim oBFaktura As New ParagraphProperties

                            ' StrLstAdressen collects the name line and is reused for the
                            ' partner's name line.
                            StrLstAdressen = ""
                            strPlzOrt = ""
                            strDatumZeile = ""
                            strFW = ""
                            ' intZNr is the row reached so far; each blank-line call subtracts it
                            ' from the next target row.
                            intZNr = 0

                            ' Without template values, the date goes on row 10, the intro on 14,
                            ' the title on 20, the salutation two rows after the title, and the
                            ' period text on 22.
                            If (zAdresse <> Nothing) Then
                                ' A zAdresse of 0 keeps tab1 at 0, so no blank lines come before
                                ' the address.
                                tab1 = zAdresse
                            Else
                                tab1 = 0
                            End If

                            If zDatum <> Nothing Then
                                tab2 = zDatum
                            Else
                                tab2 = 10
                            End If

                            If zEinleitung <> Nothing Then
                                tab3 = zEinleitung
                            Else
                                tab3 = 14
                            End If

                            If zRechnung <> Nothing Then
                                tab4 = zRechnung
                            Else
                                tab4 = 20
                            End If

                            If zBriefanrede <> Nothing Then
                                tab6 = zBriefanrede
                            Else
                                ' Example: a title row of 20 puts the salutation on row 22.
                                tab6 = tab4 + 2
                            End If

                            If zZeitText <> Nothing Then
                                tab5 = zZeitText
                            Else
                                tab5 = 22
                            End If

                            ' ClearArrayXML is called before each new row layout that sets
                            ' arrString, arrTab and arrTabArt afresh.
                            ClearArrayXML()

                            ' ZeileSchreibenXMLleer receives tab1 - 1 (3 for tab1 = 4). A tab1 of
                            ' 0 or 1 skips the call.
                            If tab1 > 1 Then
                                ZeileSchreibenXMLleer(tab1 - 1)
                                intZNr = tab1
                            End If

                            'Adresse
                            ' Firma und Name
                            If hSchriftAFett <> Nothing Then
                                ' With hSchriftAFett = 1, every address line is passed on with a
                                ' leading "%". Any other value leaves the text unchanged.
                                If CDbl(hSchriftAFett) = 1 Then
                                    ' Example: with hSchriftAFett 1, a street line "Hauptgasse 1"
                                    ' is passed on as "%Hauptgasse 1".
                                    strFW = "%"
                                End If
                            End If

                            ' Every address line uses this single tab at lrandAdresse.
                            arrTab(0) = lrandAdresse
                            arrTabArt(0) = 0

                            If IsDBNull(dView(0).Row("Anrede")) = False Then
                                strWert = dView(0).Row("Anrede")
                                If strWert.Trim.Length > 0 Then
                                    ' Anrede gets a line of its own when it is not blank.
                                    arrString(0) = strFW & strWert
                                    ZeileSchreibenXML(1, arrString, hSchriftA, arrTab, arrTabArt)
                                End If
                            End If

                            If IsDBNull(dView(0).Row("Vorname")) = False Then
                                strWert = dView(0).Row("Vorname")
                                If strWert.Trim.Length > 0 Then
                                    ' Vorname and Name are joined with one space; a blank Vorname
                                    ' leaves only the Name.
                                    StrLstAdressen = strWert & " "
                                End If
                            End If

                            If IsDBNull(dView(0).Row("Name")) = False Then
                                StrLstAdressen = StrLstAdressen & dView(0).Row("Name")
                            End If

                            If StrLstAdressen <> Nothing Then
                                arrString(0) = strFW & StrLstAdressen
                                ZeileSchreibenXML(1, arrString, hSchriftA, arrTab, arrTabArt)
                            End If

                            If IsDBNull(dView(0).Row("Zusatz1")) = False Then
                                strWert = dView(0).Row("Zusatz1")
                                If strWert.Trim.Length > 0 Then
                                    arrString(0) = strFW & strWert
                                    ZeileSchreibenXML(1, arrString, hSchriftA, arrTab, arrTabArt)
                                End If
                            End If

                            If tZusatz2Del = 0 Then

                                ' When not blank, strFW1 (read for the billing address) replaces
                                ' the Zusatz2 value of the query row.
                                If strFW1.Trim.Length > 0 Then
                                    arrString(0) = strFW & strFW1
                                    ZeileSchreibenXML(1, arrString, hSchriftA, arrTab, arrTabArt)
                                Else
                                    If IsDBNull(dView(0).Row("Zusatz2")) = False Then

                                        strWert = dView(0).Row("Zusatz2")
                                        If strWert.Trim.Length > 0 Then
                                            arrString(0) = strFW & strWert
                                            ZeileSchreibenXML(1, arrString, hSchriftA, arrTab, arrTabArt)
                                        End If
                                    End If
                                End If

                                ' The FrauVorname/FrauName line needs tZusatz2Del and tZusatz2FDel
                                ' both at 0 and FrauVerwenden = 1.
                                If tZusatz2FDel = 0 Then
                                    If IsDBNull(dView(0).Row("FrauVerwenden")) = False Then
                                        ' A FrauVerwenden of 1 adds a second name line built from
                                        ' FrauVorname and FrauName, with the same rules as the
                                        ' first.
                                        If dView(0).Row("FrauVerwenden") = 1 Then
                                            StrLstAdressen = ""
                                            If IsDBNull(dView(0).Row("FrauVorname")) = False Then
                                                strWert = dView(0).Row("FrauVorname")
                                                If strWert.Trim.Length > 0 Then
                                                    StrLstAdressen = strWert & " "
                                                End If
                                            End If

                                            If IsDBNull(dView(0).Row("FrauName")) = False Then
                                                StrLstAdressen = StrLstAdressen & dView(0).Row("FrauName")
                                            End If

                                            If StrLstAdressen <> Nothing Then
                                                arrString(0) = strFW & StrLstAdressen
                                                ZeileSchreibenXML(1, arrString, hSchriftA, arrTab, arrTabArt)
                                            End If
                                        End If
                                    End If
                                End If
                            End If


                            ' Street and PO box each get their own line when both are present.
                            If IsDBNull(dView(0).Row("Strasse")) = False Then

                                strWert = dView(0).Row("Strasse")
                                If strWert.Trim.Length > 0 Then
                                    arrString(0) = strFW & strWert
                                    ZeileSchreibenXML(1, arrString, hSchriftA, arrTab, arrTabArt)
                                End If
                            End If


                            If IsDBNull(dView(0).Row("Postfach")) = False Then
                                strWert = dView(0).Row("Postfach")
                                If strWert.Trim.Length > 0 Then
                                    arrString(0) = strFW & strWert
                                    ZeileSchreibenXML(1, arrString, hSchriftA, arrTab, arrTabArt)
                                End If
                            End If

                            If IsDBNull(dView(0).Row("PLZ")) = False Then
                                ' PLZ and Ort are joined with one space; a missing Ort leaves a
                                ' trailing space.
                                strPlzOrt = strPlzOrt & dView(0).Row("PLZ") & " "
                            End If
                            If IsDBNull(dView(0).Row("Ort")) = False Then
                                ' Example: PLZ "3000" and Ort "Bern" give the line "3000 Bern".
                                strPlzOrt = strPlzOrt & dView(0).Row("Ort")
                            End If
                            If strPlzOrt <> Nothing Then
                                arrString(0) = strFW & strPlzOrt
                                ZeileSchreibenXML(1, arrString, hSchriftA, arrTab, arrTabArt)
                            End If

                            If bolLand = True Then
                                ' The stored country value is passed to LandLesen with a language
                                ' id, and the result is written even when it is empty.
                                If IsDBNull(dView(0).Row("Land")) = False Then
                                    strWert = dView(0).Row("Land")
                                    ' The country is translated with the language id of
                                    ' uneSprache.Text itself, so strSprache's "deutsch" fallback
                                    ' does not apply here.
                                    intSpracheId = SpracheIdLesen(uneSprache.Text)
                                    arrString(0) = LandLesen(strWert, intSpracheId)
                                    ZeileSchreibenXML(1, arrString, hSchriftA, arrTab, arrTabArt)
                                End If
                            End If

                            ' d1 and d2 are declared outside the invoice loop. A null DatumVon or
                            ' DatumBis keeps the previous invoice's value, or the Date default on
                            ' the first pass.
                            If IsDBNull(dView(0).Row("DatumVon")) = False Then
                                d1 = dView(0).Row("DatumVon")
                            End If
                            If IsDBNull(dView(0).Row("DatumBis")) = False Then
                                d2 = dView(0).Row("DatumBis")
                            End If
                            If IsDBNull(dView(0).Row("FakturenDatum")) = False Then
                                ' datZahlbarBis holds the invoice date. It is the base of the date
                                ' text and of the due date in the internal header.
                                datZahlbarBis = dView(0).Row("FakturenDatum")

                                ' A reminder shows today's day and month, an invoice its
                                ' FakturenDatum. English omits the dot after the day: "5 <month>
                                ' <year>" against "5. <Monat> <Jahr>".
                                If (tMahnung <> Nothing) AndAlso (tMahnung = "1") Then
                                    Select Case strSprache
                                        Case "englisch"
                                            strStDatum = Date.Today.Day & " " & fncMonat(Date.Today.Month, "englisch") & " " & CStr(Date.Today.Year)
                                        Case "französisch"

                                            strStDatum = Date.Today.Day & ". " & fncMonat(Date.Today.Month, "französisch") & " " & datZahlbarBis.Year

                                        Case "italienisch"

                                            strStDatum = Date.Today.Day & ". " & fncMonat(Date.Today.Month, "italienisch") & " " & datZahlbarBis.Year

                                        Case Else

                                            strStDatum = Date.Today.Day & ". " & fncMonat(Date.Today.Month, "deutsch") & " " & datZahlbarBis.Year
                                    End Select
                                Else
                                    Select Case strSprache
                                        Case "englisch"

                                            strStDatum = datZahlbarBis.Day & " " & fncMonat(datZahlbarBis.Month, "englisch") & " " & datZahlbarBis.Year

                                        Case "französisch"

                                            strStDatum = datZahlbarBis.Day & ". " & fncMonat(datZahlbarBis.Month, "französisch") & " " & datZahlbarBis.Year

                                        Case "italienisch"

                                            strStDatum = datZahlbarBis.Day & ". " & fncMonat(datZahlbarBis.Month, "italienisch") & " " & datZahlbarBis.Year

                                        Case Else

                                            strStDatum = datZahlbarBis.Day & ". " & fncMonat(datZahlbarBis.Month, "deutsch") & " " & datZahlbarBis.Year
                                    End Select
                                End If


                                ' When tDatum is set, the date line gets either the internal
                                ' suffix or the template prefix; when it is not, the line is the
                                ' bare date.
                                If tDatum <> Nothing Then
                                    If bolRechnungIntern Then        'Faktura aus der Organisation Demo schreiben
                                        ' In the internal layout, the date is followed by "abc/"
                                        ' and the lower-cased gKurzz; the value "abc" itself is
                                        ' written as "xy".
                                        If gKurzz.ToLower = "abc" Then
                                            strDatumZeile = strDatumZeile & strStDatum & "  abc/" & "xy"
                                        Else
                                            strDatumZeile = strDatumZeile & strStDatum & "  abc/" & gKurzz.ToLower
                                        End If
                                    Else
                                        ' A tDatum of "leer" suppresses the date line entirely;
                                        ' any other text is placed before the date.
                                        If Not tDatum = "leer" Then
                                            ' Example: a tDatum of "Bern," gives "Bern," followed
                                            ' by a space and the date text.
                                            strDatumZeile = strDatumZeile & tDatum & " " & strStDatum
                                        Else
                                            strDatumZeile = ""
                                        End If
                                    End If
                                Else
                                    strDatumZeile = strDatumZeile & strStDatum
                                End If
                            Else
                                ' Without a FakturenDatum the date line stays empty, and today's
                                ' date becomes the base for the due date.
                                datZahlbarBis = Date.Today
                            End If

                            If (Not bolRechnungIntern) And (tUnserZeichen <> Nothing) Then                        'Faktura aus der Organisation Demo schreiben
                                ' "Mitarbeiter" is a keyword that inserts gKurzz; any other value
                                ' is appended literally.
                                If tUnserZeichen = "Mitarbeiter" Then
                                    ' Example: a gKurzz of "ab" gives the date text followed by "
                                    ' / ab".
                                    strDatumZeile = strDatumZeile & " / " & gKurzz
                                Else
                                    strDatumZeile = strDatumZeile & " " & tUnserZeichen
                                End If

                                ' For this one firm name, the invoice number is appended to the
                                ' date line.
                                If gFirmaName = "drararen group" Then
                                    strDatumZeile = strDatumZeile & " / " & dView(0).Row("FakturenNummer")
                                End If

                            End If


                            ' Zeitbereichtext "bis" in Ausdruck schreiben
                            If tZeitTextBis = Nothing Then
                                ' tZeitTextBis is a field, so once it is set to "bis" it keeps
                                ' that value for later passes.
                                tZeitTextBis = "bis"
                            End If


                            ' There are two header layouts. The external one writes the date, a
                            ' label/value block and the title. The internal one writes the title,
                            ' a compact header (date, VAT text, period, due date) and column
                            ' headings.
                            If bolRechnungIntern = False Then
                                ' The argument is the gap between the target row and intZNr: tab1
                                ' = 4 and tab2 = 10 give 10 - 4 - 1 = 5. intZNr is only ever set
                                ' to the row targets here; the address lines do not advance it.
                                ZeileSchreibenXMLleer(tab2 - intZNr - 1)
                                intZNr = zDatum
                                ' Datum
                                ClearArrayXML()
                                ' The date row is written at the lrandDatum tab.
                                arrTab(0) = lrandDatum
                                arrString(0) = strDatumZeile
                                ZeileSchreibenXML(1, arrString, hSchrift, arrTab, arrTabArt)

                                ' Einleitung

                                ZeileSchreibenXMLleer(tab3 - intZNr)
                                ' The intro block starts on row tab3.
                                intZNr = tab3

                                ClearArrayXML()
                                ' In label/value rows, the label sits at tab 0 and the value at
                                ' lrandEinleitung.
                                arrTab(0) = 0
                                arrTab(1) = lrandEinleitung
                                ' tProjektBemText is cleared for each pass, so remarks of the
                                ' previous invoice cannot appear.
                                tProjektBemText = ""
                                ' With tProjektBemerkungen = 1, Bemerkungen1 and Bemerkungen2
                                ' replace the project code as the value of the tProjekt line.
                                If tProjektBemerkungen <> Nothing Then
                                    If tProjektBemerkungen = 1 Then
                                        If IsDBNull(dView(0).Row("Bemerkungen1")) = False Then
                                            tProjektBemText = dView(0).Row("Bemerkungen1")
                                        End If
                                        If IsDBNull(dView(0).Row("Bemerkungen2")) = False Then
                                            tProjektBemText = tProjektBemText & " " & dView(0).Row("Bemerkungen2")
                                        End If
                                    End If
                                End If


                                If tBetreff <> Nothing Then
                                    ' The Betreff line needs both a template text and a contact
                                    ' person for the project address.
                                    If tBetreff.Trim.Length > 0 And strAnsprechPerson.Trim.Length > 0 Then
                                        arrString(0) = tBetreff
                                        arrString(1) = strAnsprechPerson
                                        ' Each label/value row is one two-column call: the label
                                        ' at tab 0 and the value at lrandEinleitung.
                                        ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                    End If
                                End If

                                If tProjekt <> Nothing Then
                                    If tProjektBemText.Trim.Length > 0 Then
                                        arrString(0) = tProjekt
                                        arrString(1) = tProjektBemText
                                        ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                    Else
                                        If tProjekt.Trim.Length > 0 Then
                                            arrString(0) = tProjekt
                                            arrString(1) = dView(0).Row("ProjekteCode")
                                            ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                        End If
                                    End If
                                End If

                                If tProjektNr <> Nothing Then
                                    If tProjektNr.Trim.Length > 0 Then
                                        arrString(0) = tProjektNr
                                        ' The value is the project number of the first row.
                                        arrString(1) = dView(0).Row("ProjekteNummer")
                                        ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                    End If
                                End If

                                If (tMahnung <> Nothing) AndAlso (tMahnung = "1") Then
                                    ' A reminder shows the invoice number in this block only when
                                    ' tMahnungRechnungsnummer is 1.
                                    If tMahnungRechnungsnummer = 1 Then
                                        arrString(0) = tFakNr
                                        arrString(1) = dView(0).Row("FakturenNummer")
                                        ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                    End If
                                Else
                                    If tFakNr <> Nothing Then
                                        If tFakNr.Trim.Length > 0 Then
                                            arrString(0) = tFakNr
                                            arrString(1) = dView(0).Row("FakturenNummer")
                                            ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                        End If
                                    End If
                                End If


                                If tZeitBereich <> Nothing Then
                                    If tZeitBereich.Trim.Length > 0 Then
                                        arrString(0) = tZeitBereich
                                        ' Dates become text in the current culture's short date
                                        ' format.
                                        arrString(1) = d1 & " " & tZeitTextBis.Trim & " " & d2
                                        ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                    End If
                                End If


                                If (tMWST <> Nothing) And (tMWSTNr <> Nothing) Then
                                    If tMWST.Trim.Length > 0 And tMWSTNr.Trim.Length > 0 Then
                                        arrString(0) = tMWST
                                        arrString(1) = tMWSTNr
                                        ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                    End If
                                End If

                                If tRechnungKommentar <> Nothing Then
                                    If tRechnungKommentar.Trim.Length > 0 Then
                                        ' The comment is read for intFakNr, the invoice of this
                                        ' pass.
                                        strWert = LesenKommentarZuFakNr(intFakNr)

                                        If strWert.Trim.Length > 0 Then
                                            arrString(0) = tRechnungKommentar
                                            arrString(1) = strWert
                                            ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                        End If
                                    End If
                                End If

                                'Textblock mit Informationen über Kontonummern
                                If (tPCKonto1 <> Nothing) And (tPCKonto2 <> Nothing) Then
                                    ' Only tPCKonto1 is tested for blank; tPCKonto2 is written as
                                    ' it is.
                                    If tPCKonto1.Trim.Length > 0 Then
                                        arrString(0) = tPCKonto1

                                        arrString(1) = tPCKonto2
                                        ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                        If tPCKonto3 <> Nothing Then
                                            If tPCKonto3.Trim.Length > 0 Then
                                                ' Continuation rows leave the label column empty, so
                                                ' the account lines stay aligned under tPCKonto2.
                                                arrString(0) = ""
                                                arrString(1) = tPCKonto3
                                                ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                            End If
                                        End If
                                        If tPCKonto4 <> Nothing Then
                                            If tPCKonto4.Trim.Length > 0 Then
                                                arrString(0) = ""
                                                arrString(1) = tPCKonto4
                                                ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                            End If
                                        End If
                                        If tPCKonto5 <> Nothing Then
                                            If tPCKonto5.Trim.Length > 0 Then
                                                arrString(0) = ""
                                                arrString(1) = tPCKonto5
                                                ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                            End If
                                        End If
                                    End If
                                End If

                                ' Rechnung
                                ZeileSchreibenXMLleer(tab4 - intZNr)
                                ' The external title goes on row tab4, after the whole label/value
                                ' block.
                                intZNr = tab4

                                ClearArrayXML()
                                If tRechnung <> Nothing Then
                                    ' The title carries the invoice number only when tFakNr is
                                    ' blank, since otherwise the number already has its own line.
                                    ' A reminder also needs tMahnungRechnungsnummer "1".
                                    If tFakNr = Nothing Then
                                        If (tMahnung <> Nothing) AndAlso (tMahnung = "1") Then
                                            If tMahnungRechnungsnummer = "1" Then
                                                arrString(0) = tRechnung & " " & dView(0).Row("FakturenNummer")
                                            Else
                                                arrString(0) = tRechnung
                                            End If
                                        Else
                                            arrString(0) = tRechnung & " " & dView(0).Row("FakturenNummer")
                                        End If

                                    Else
                                        arrString(0) = tRechnung
                                    End If
                                    If hSchriftT <> Nothing Then
                                        ' hSchriftT, when set, gives the title its own font size.
                                        ZeileSchreibenXML(2, arrString, hSchriftT, arrTab, arrTabArt)
                                    Else
                                        ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                    End If
                                End If

                            Else

                                ' Rechnung
                                ZeileSchreibenXMLleer(tab4 - intZNr)
                                ' The internal layout writes the title before the intro, on row
                                ' tab4.
                                intZNr = tab4

                                ClearArrayXML()
                                If tRechnung <> Nothing Then
                                    If tFakNr = Nothing Then
                                        If (tMahnung <> Nothing) AndAlso (tMahnung = "1") Then
                                            If tMahnungRechnungsnummer = "1" Then
                                                arrString(0) = tRechnung & " " & dView(0).Row("FakturenNummer")
                                            Else
                                                arrString(0) = tRechnung
                                            End If
                                        Else
                                            arrString(0) = tRechnung & " " & dView(0).Row("FakturenNummer")
                                        End If
                                    Else
                                        arrString(0) = tRechnung
                                    End If
                                    If hSchriftT <> Nothing Then
                                        ZeileSchreibenXML(1, arrString, hSchriftT, arrTab, arrTabArt)
                                    Else
                                        ZeileSchreibenXML(1, arrString, hSchrift, arrTab, arrTabArt)
                                    End If
                                End If

                                ' Einleitung

                                ZeileSchreibenXMLleer(tab3 - intZNr)
                                ' The compact header follows on row tab3.
                                intZNr = tab3

                                ClearArrayXML()


                                ' The labels of the internal header are fixed German text
                                ' regardless of strSprache.
                                arrString(0) = "Datum"
                                ' In the internal header, the date line sits in column 1 at
                                ' lrandChr1 and tMWST in column 2 at lrandChr7.
                                arrTab(1) = lrandChr1
                                arrString(1) = strDatumZeile
                                arrTab(2) = lrandChr7
                                arrTabArt(2) = 2
                                arrString(2) = tMWST

                                ' hSchrift - 2 gives a font two sizes below the normal one, e.g.
                                ' 10 becomes 8.
                                ZeileSchreibenXML(3, arrString, hSchrift - 2, arrTab, arrTabArt)

                                arrString(0) = ""
                                arrString(1) = ""

                                If tZeitBereich <> Nothing Then
                                    If tZeitBereich.Trim.Length > 0 Then
                                        arrString(0) = tZeitBereich
                                        ' The period fills the first two columns of the second
                                        ' header row, next to the due date.
                                        arrString(1) = d1 & " " & tZeitTextBis.Trim & " " & d2
                                    End If
                                End If
                                ' The due date is always 14 days after the invoice date (or
                                ' today), whatever the template says.
                                d3 = datZahlbarBis.AddDays(14)
                                ' AddDays(14) correctly crosses month and year ends. CStr prints
                                ' the due date in the current culture's short format.
                                arrString(2) = "Zahlbar bis " & CStr(d3)
                                arrString(3) = ""


                                ZeileSchreibenXML(3, arrString, hSchrift - 2, arrTab, arrTabArt)

                                'Kopfdaten
                                'Leerzeile

                                ZeileSchreibenXMLleer(tab5 - intZNr)

                                ' The column headings use three tabs: the label, the description
                                ' at lrandChr2 and the amount at lrandChr5.
                                arrTab(2) = lrandChr2
                                arrTabArt(2) = 1
                                arrTab(3) = lrandChr5
                                arrTabArt(3) = 3

                                ' The headings are fixed German text, whatever strSprache is.
                                arrString(0) = "Dat./Anz."
                                arrString(1) = "Bezeichnung"
                                If tZeitBereich <> Nothing Then
                                    If tZeitBereich.Trim.Length > 0 Then
                                        arrString(2) = ""
                                    Else
                                        arrString(2) = ""
                                    End If
                                Else
                                    arrString(2) = ""
                                End If
                                arrString(3) = "Betrag"
                                ZeileSchreibenXML(4, arrString, hSchrift, arrTab, arrTabArt, 100)

                                ClearArrayXML()

                                ' A single rule follows the column headings.
                                arrString(0) = tLinieEinfach
                                ZeileSchreibenXML(1, arrString, hSchrift, arrTab, arrTabArt)

                            End If

                            ' The salutation texts are cleared for each pass, so a previous
                            ' invoice's salutation cannot appear.
                            strBriefanrede1 = ""
                            tBriefanrede1 = ""
                            tBriefanrede2 = ""

                            ' The contact person's salutation comes first; the address row's
                            ' Briefanrede1 is the fallback.
                            If tBriefan1 <> Nothing Then
                                ' The salutation block starts on row tab6.
                                ZeileSchreibenXMLleer(tab6 - intZNr)
                                intZNr = tab6
                                ' The salutation is looked up for the billing address id with
                                ' "Briefanrede" and "R".
                                strBriefanrede1 = LesenAnsprechPerson(intAdressenId, "Briefanrede", "R")
                                If strBriefanrede1.Trim.Length > 0 Then
                                    arrString(0) = strBriefanrede1
                                    ZeileSchreibenXML(1, arrString, hSchrift, arrTab, arrTabArt)
                                Else
                                    If IsDBNull(dView(0).Row("Briefanrede1")) = False Then
                                        tBriefanrede1 = dView(0).Row("Briefanrede1")
                                        If tBriefanrede1.Trim.Length > 0 Then
                                            arrString(0) = tBriefanrede1
                                            ZeileSchreibenXML(1, arrString, hSchrift, arrTab, arrTabArt)
                                        End If
                                    Else
                                        tBriefanrede1 = ""
                                    End If
                                End If
                            End If

                            If tBriefan2 <> Nothing Then
                                If IsDBNull(dView(0).Row("Briefanrede2")) = False Then
                                    ' Briefanrede2 comes only from the address row and has no
                                    ' contact-person source.
                                    tBriefanrede2 = dView(0).Row("Briefanrede2")
                                    If tBriefanrede2.Trim.Length > 0 Then
                                        arrString(0) = tBriefanrede2
                                        ZeileSchreibenXML(1, arrString, hSchrift, arrTab, arrTabArt)
                                    End If
                                Else
                                    tBriefanrede2 = ""
                                End If
                            End If


                            ClearArrayXML()

                            If tZeitText1 <> Nothing Then
                                ' The period sentence goes on row tab5.
                                ZeileSchreibenXMLleer(tab5 - intZNr)
                                intZNr = tab5
                                If tZeitText1.Trim.Length > 0 Then

                                    ' Example: tZeitText1 "Leistungen vom", d1, "bis" and d2 form
                                    ' one sentence; the dates are in the culture's short format.
                                    arrString(0) = tZeitText1 & " " & d1 & " " & tZeitTextBis & " " & d2
                                    If tZeitText2 <> Nothing Then
                                        If tZeitText2.Trim.Length > 0 Then
                                            ' A tZeitText2 that starts with a comma is attached
                                            ' without a space, giving "... bis d2, exkl." rather
                                            ' than "... bis d2 , exkl.".
                                            If Mid(tZeitText2, 1, 1) = "," Then
                                                arrString(0) = arrString(0) & tZeitText2
                                            Else
                                                arrString(0) = arrString(0) & " " & tZeitText2
                                            End If
                                        End If
                                    End If
                                    ZeileSchreibenXML(1, arrString, hSchrift, arrTab, arrTabArt)
                                End If
                            End If

                            ' Einleitungtext
                            If tEinBemerkung <> Nothing Then

                                If tEinBemerkung.Length > 0 Then
                                    tEinBemerkung = tEinBemerkung & " "
                                Else
                                    tEinBemerkung = ""
                                End If

                            End If

                            Dim str10 As String

                            ' Header rows come from tKopf1 upwards. A blank element is skipped
                            ' entirely and leaves no empty row.
                            For i = (LBound(tKopf)) To (UBound(tKopf))
                                str12 = ""
                                If (tKopf(i) <> Nothing) Then
                                    str10 = tKopf(i)
                                    ' The keywords tBemerkung1 to tBemerkung4 insert the project
                                    ' remark, prefixed by tEinBemerkung; any other value is
                                    ' printed as it is. A null remark still writes an empty row.
                                    Select Case str10

                                        Case "tBemerkung1"

                                            If Not (IsDBNull(dView(0).Row("Bemerkungen1"))) Then
                                                ' "tBemerkung1" inserts Bemerkungen1 of the first
                                                ' row, after the tEinBemerkung prefix.
                                                str12 = tEinBemerkung & dView(0).Row("Bemerkungen1")
                                            End If
                                        Case "tBemerkung2"

                                            If Not (IsDBNull(dView(0).Row("Bemerkungen2"))) Then
                                                str12 = tEinBemerkung & dView(0).Row("Bemerkungen2")
                                            End If
                                        Case "tBemerkung3"

                                            If Not (IsDBNull(dView(0).Row("Bemerkungen3"))) Then
                                                str12 = tEinBemerkung & dView(0).Row("Bemerkungen3")
                                            End If
                                        Case "tBemerkung4"

                                            If Not (IsDBNull(dView(0).Row("Bemerkungen4"))) Then
                                                str12 = tEinBemerkung & dView(0).Row("Bemerkungen4")
                                            End If

                                        Case Else

                                            str12 = tKopf(i)

                                    End Select

                                    arrString(0) = str12
                                    ' Each header row is a two-column call with only the first
                                    ' string set.
                                    ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                End If
                            Next

                            ' intAnzZeilen starts at 0 before the listing, and the subtotal tests
                            ' read it after each BillingCalculations call.
                            intAnzZeilen = 0

                            ' Reminders skip the whole line listing and go straight to the
                            ' reminder table.
                            If (tMahnung <> "1") Then
                                ' cbMitLstProTag lists entries per day, with one subtotal per VAT
                                ' group. Otherwise entries are grouped by the account ranges v1000
                                ' to v3900.
                                If cbMitLstProTag.Checked Then


                                    ' Domestic invoices split fees into VAT groups 0 to 2 here and
                                    ' group 3 further down.
                                    If bolAusland = False Then

                                        'Honorarleistungen 6xxxxx schweizer, verrechenbare
                                        If bolRechnungIntern Then

                                            ' VAT-code groups used throughout: codes 0, 1, 6, 7
                                            ' and 9 form group 0, codes 2 and 4 group 1, codes 3
                                            ' and 5 group 2, and code 8 group 3. Each
                                            ' BillingCalculations filter stays within one group so
                                            ' no entry is counted twice.
                                            strFamilieName = "(LeistungenCode>=600000 and LeistungenCode <=699999) and MWSTCode in (0, 1, 6, 7, 9)"
                                            ' In the internal layout, the 600000 to 699999 fees go
                                            ' into tverrL0H first. The main filter below leaves
                                            ' that range out, and tverrL0H is added afterwards.
                                            BillingCalculations(MyDs, strFamilieName, tverrL0H)

                                            If cbMitNichtVerrLst.Checked Then
                                                If cbHonorarSpesen.Checked Then
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=599999) or (LeistungenCode>=900000) or (LeistungenCode >= 700000 and LeistungenCode <= 700200)) and MWSTCode in (0, 1, 6, 7, 9)"
                                                Else
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=399999) or (LeistungenCode>=900000) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (0, 1, 6, 7, 9)"
                                                End If
                                            Else
                                                If cbHonorarSpesen.Checked Then
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=599999) or (LeistungenCode >= 700000 and LeistungenCode <= 700200)) and MWSTCode in (0, 1, 6, 7, 9)"
                                                Else
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=399999) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (0, 1, 6, 7, 9)"
                                                End If
                                            End If

                                            BillingCalculations(MyDs, strFamilieName, tverrL0)
                                            ' Example: 1200.00 from the main filter and 300.00 in
                                            ' tverrL0H give a tverrL0 of 1500.00.
                                            tverrL0 = tverrL0 + tverrL0H

                                        Else
                                            If cbMitNichtVerrLst.Checked Then
                                                If cbHonorarSpesen.Checked Then
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=699999) or (LeistungenCode>=900000) or (LeistungenCode >= 700000 and LeistungenCode <= 700200)) and MWSTCode in (0, 1, 6, 7, 9)"
                                                Else
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=399999) or (LeistungenCode>=600000 and LeistungenCode <=699999) or (LeistungenCode>=900000) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (0, 1, 6, 7, 9)"
                                                End If
                                            Else
                                                If cbHonorarSpesen.Checked Then
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=699999) or (LeistungenCode >= 700000 and LeistungenCode <= 700200)) and MWSTCode in (0, 1, 6, 7, 9)"
                                                Else
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=399999) or (LeistungenCode>=600000 and LeistungenCode <=699999) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (0, 1, 6, 7, 9)"
                                                End If
                                            End If

                                            ' Outside the internal layout, the main filter
                                            ' includes 600000 to 699999 directly.
                                            BillingCalculations(MyDs, strFamilieName, tverrL0)

                                        End If


                                        If (tverrL0 <> Nothing) Then
                                            ' A subtotal is written only when intAnzZeilen is
                                            ' above 0 after BillingCalculations; it is then reset
                                            ' for the next group. iZaehler counts the subtotals
                                            ' for the overall subtotal.
                                            If intAnzZeilen > 0 And Not bolOhneNurEinZwischentotal Then
                                                ZeileSchreibenXMLleer(AnzZvGT)

                                                ' With cbHonorarSpesen, every subtotal uses the
                                                ' TtverrL1Z label.
                                                If (cbHonorarSpesen.Checked) Then
                                                    InsertTotal(tverrL0, TtverrL1Z, strCode)
                                                Else
                                                    InsertTotal(tverrL0, TtverrL0, strCode)
                                                End If
                                                ' Blank lines follow the subtotal only when
                                                ' AnzZvMWST is positive.
                                                If AnzZvMWST > 0 Then ZeileSchreibenXMLleer(AnzZvMWST)
                                                intAnzZeilen = 0
                                                iZaehler += 1
                                            End If
                                        End If

                                        'Honorarleistungen 6xxxxx schweizer, verrechenbare
                                        If bolRechnungIntern Then

                                            strFamilieName = "(LeistungenCode>=600000 and LeistungenCode <=699999) and MWSTCode in (2, 4)"
                                            BillingCalculations(MyDs, strFamilieName, tverrL1H, tverrL1XH)
                                            ' tverrL1XH is a scratch output that each call
                                            ' overwrites. Its value is added to tverrL1X right
                                            ' after every call, so each call's X share counts
                                            ' once.
                                            tverrL1X = tverrL1X + tverrL1XH

                                            If cbMitNichtVerrLst.Checked Then
                                                If cbHonorarSpesen.Checked Then
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=599999) or (LeistungenCode >=900000) or (LeistungenCode >= 700000 and LeistungenCode <= 700200)) and MWSTCode in (2, 4)"
                                                Else
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=399999) or (LeistungenCode >=900000) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (2, 4)"
                                                End If
                                            Else
                                                If cbHonorarSpesen.Checked Then
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=599999) or (LeistungenCode >= 700000 and LeistungenCode <= 700200)) and MWSTCode in (2, 4)"
                                                Else
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=399999) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (2, 4)"
                                                End If
                                            End If

                                            BillingCalculations(MyDs, strFamilieName, tverrL1, tverrL1XH)
                                            ' Group 1 adds its 600000 to 699999 part only after
                                            ' the main filter has run.
                                            tverrL1 = tverrL1 + tverrL1H
                                            tverrL1X = tverrL1X + tverrL1XH
                                        Else
                                            If cbMitNichtVerrLst.Checked Then
                                                If cbHonorarSpesen.Checked Then
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=699999) or (LeistungenCode >=900000) or (LeistungenCode >= 700000 and LeistungenCode <= 700200)) and MWSTCode in (2, 4)"
                                                Else
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=399999) or (LeistungenCode>=600000 and LeistungenCode <=699999) or (LeistungenCode >=900000) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (2, 4)"
                                                End If
                                            Else
                                                If cbHonorarSpesen.Checked Then
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=699999) or (LeistungenCode >= 700000 and LeistungenCode <= 700200)) and MWSTCode in (2, 4)"
                                                Else
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=399999) or (LeistungenCode>=600000 and LeistungenCode <=699999) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (2, 4)"
                                                End If
                                            End If

                                            BillingCalculations(MyDs, strFamilieName, tverrL1, tverrL1XH)
                                            tverrL1X = tverrL1X + tverrL1XH
                                        End If


                                        If (tverrL1 <> Nothing) Then
                                            If intAnzZeilen > 0 And Not bolOhneNurEinZwischentotal Then
                                                ZeileSchreibenXMLleer(AnzZvGT)
                                                If (cbHonorarSpesen.Checked) Then
                                                    InsertTotal(tverrL1, TtverrL1Z, strCode)
                                                Else
                                                    InsertTotal(tverrL1, TtverrL1, strCode)
                                                End If
                                                If AnzZvMWST > 0 Then ZeileSchreibenXMLleer(AnzZvMWST)
                                                intAnzZeilen = 0
                                                iZaehler += 1
                                            End If
                                        End If

                                        'Honorarleistungen 6xxxxx schweizer, verrechenbare
                                        If bolRechnungIntern Then

                                            ' Group 2 repeats the same pattern with MWSTCode 3 and
                                            ' 5, and its X share goes into tverrL2X.
                                            strFamilieName = "(LeistungenCode>=600000 and LeistungenCode <=699999) and MWSTCode in (3, 5)"
                                            BillingCalculations(MyDs, strFamilieName, tverrL2H, tverrL2XH)
                                            tverrL2X = tverrL2X + tverrL2XH

                                            If cbMitNichtVerrLst.Checked Then
                                                If cbHonorarSpesen.Checked Then
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=599999) or (LeistungenCode >= 900000) or (LeistungenCode >= 700000 and LeistungenCode <= 700200)) and MWSTCode in (3, 5)"
                                                Else
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=399999) or (LeistungenCode >= 900000) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (3, 5)"
                                                End If
                                            Else
                                                If cbHonorarSpesen.Checked Then
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=599999) or (LeistungenCode >= 700000 and LeistungenCode <= 700200)) and MWSTCode in (3, 5)"
                                                Else
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=399999) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (3, 5)"
                                                End If
                                            End If

                                            BillingCalculations(MyDs, strFamilieName, tverrL2, tverrL2XH)
                                            tverrL2 = tverrL2 + tverrL2H
                                            tverrL2X = tverrL2X + tverrL2XH

                                        Else

                                            If cbMitNichtVerrLst.Checked Then

                                                If cbHonorarSpesen.Checked Then
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=699999) or (LeistungenCode >= 900000) or (LeistungenCode >= 700000 and LeistungenCode <= 700200)) and MWSTCode in (3, 5)"
                                                Else
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=399999) or (LeistungenCode>=600000 and LeistungenCode <=699999) or (LeistungenCode >= 900000) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (3, 5)"
                                                End If
                                            Else
                                                If cbHonorarSpesen.Checked Then
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=699999) or (LeistungenCode >= 700000 and LeistungenCode <= 700200)) and MWSTCode in (3, 5)"
                                                Else
                                                    strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=399999) or (LeistungenCode>=600000 and LeistungenCode <=699999) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (3, 5)"
                                                End If
                                            End If

                                            BillingCalculations(MyDs, strFamilieName, tverrL2, tverrL2XH)
                                            tverrL2X = tverrL2X + tverrL2XH
                                        End If


                                        If (tverrL2 <> Nothing) Then
                                            If intAnzZeilen > 0 And Not bolOhneNurEinZwischentotal Then
                                                ZeileSchreibenXMLleer(AnzZvGT)
                                                ' The internal layout places a single rule above the
                                                ' third group's subtotal.
                                                If bolRechnungIntern Then
                                                    ClearArrayXML()
                                                    arrString(0) = tLinieEinfach
                                                    ZeileSchreibenXML(1, arrString, hSchrift, arrTab, arrTabArt)
                                                End If
                                                If (cbHonorarSpesen.Checked) Then
                                                    InsertTotal(tverrL2, TtverrL1Z, strCode)
                                                Else
                                                    InsertTotal(tverrL2, TtverrL2, strCode)
                                                End If
                                                intAnzZeilen = 0
                                                iZaehler += 1
                                            End If
                                        End If
                                    End If
                                    '''Ausland
                                    If bolAusland = True Then

                                        If cbMitNichtVerrLst.Checked Then
                                            If cbHonorarSpesen.Checked Then
                                                ' Foreign filters have no VAT-code condition, so all
                                                ' matching entries fall into one total.
                                                strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=699999) or (LeistungenCode >=900000) or (LeistungenCode >= 700000 and LeistungenCode <= 700200))"
                                            Else
                                                strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=399999) or (LeistungenCode>=600000 and LeistungenCode <=699999) or (LeistungenCode >=900000) or (LeistungenCode = 700100 or LeistungenCode = 700200))"
                                            End If
                                        Else
                                            If cbHonorarSpesen.Checked Then
                                                strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=699999) or (LeistungenCode >= 700000 and LeistungenCode <= 700200))"
                                            Else
                                                strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=399999) or (LeistungenCode>=600000 and LeistungenCode <=699999) or (LeistungenCode = 700100 or LeistungenCode = 700200))"
                                            End If
                                        End If

                                    Else
                                        If cbMitNichtVerrLst.Checked Then
                                            If cbHonorarSpesen.Checked Then
                                                ' Domestic entries with code 8 form group 3 and have
                                                ' no X share.
                                                strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=699999) or (LeistungenCode >=900000) or (LeistungenCode >= 700000 and LeistungenCode <= 700200)) and MWSTCode in (8)"
                                            Else
                                                strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=399999) or (LeistungenCode>=600000 and LeistungenCode <=699999) or (LeistungenCode >=900000) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (8)"
                                            End If
                                        Else
                                            If cbHonorarSpesen.Checked Then
                                                strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=699999) or (LeistungenCode >= 700000 and LeistungenCode <= 700200)) and MWSTCode in (8)"
                                            Else
                                                strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=399999) or (LeistungenCode>=600000 and LeistungenCode <=699999) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (8)"
                                            End If
                                        End If
                                    End If


                                    'Honorarleistungen 6xxxxx ausland verrechenbare
                                    If bolAusland = True Then
                                        ' Foreign invoices decide on the subtotal with dView.Count
                                        ' > 1 instead of intAnzZeilen.
                                        BillingCalculations(MyDs, strFamilieName, tverrL1Z, 0, bolAusland)

                                        If tverrL1Z <> Nothing Then
                                            If dView.Count > 1 And Not bolOhneNurEinZwischentotal Then
                                                ZeileSchreibenXMLleer(AnzZvGT)
                                                If (cbHonorarSpesen.Checked) Then
                                                    InsertTotal(tverrL1Z, TtverrL1Z, strCode)
                                                Else
                                                    InsertTotal(tverrL1Z, TtverrL3, strCode)
                                                End If
                                                tverrL3 = tverrL1Z
                                                iZaehler += 1
                                            End If
                                        End If

                                    Else

                                        ' The domestic group 3 total goes into tverrL3.
                                        BillingCalculations(MyDs, strFamilieName, tverrL3, 0, bolAusland)

                                        If (tverrL3 <> Nothing) Then
                                            If intAnzZeilen > 0 And Not bolOhneNurEinZwischentotal Then
                                                ZeileSchreibenXMLleer(AnzZvGT)
                                                If (cbHonorarSpesen.Checked) Then
                                                    InsertTotal(tverrL3, TtverrL1Z, strCode)
                                                Else
                                                    InsertTotal(tverrL3, TtverrL3, strCode)
                                                End If
                                                ' Unlike the other groups, the counter is set to 1
                                                ' after this subtotal.
                                                intAnzZeilen = 1
                                                iZaehler += 1
                                            End If
                                        End If

                                    End If

                                    ' Sorting by LeistungenCode changes the row order seen through
                                    ' dView from here on.
                                    dView.Sort = ("LeistungenCode") ' Rächnung Reigefolge setzen

                                Else '************Auflistung nach Leistungen

                                    ' The domestic account listing runs the twelve account ranges
                                    ' once for each VAT group.
                                    If bolAusland = False Then

                                        ' Account groups: 100000 to 109999 go to v1000, then one
                                        ' group per 10000 up to 190000 to 199999 for v1900, then
                                        ' 200000 to 299999 for v2900 and 300000 to 399999 for
                                        ' v3900. InsertSubGroupTotal writes each group with its
                                        ' template label.
                                        strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=109999)) and MWSTCode in (0, 1, 6, 7, 9)"
                                        ' The sixth argument is the account-group label from the
                                        ' template.
                                        BillingCalculations(MyDs, strFamilieName, tverrL10, 0, bolAusland, v1000)
                                        ' InsertSubGroupTotal gets the label, the group sum and
                                        ' the currency code.
                                        InsertSubGroupTotal(v1000, tverrL10, strCode)

                                        strFamilieName = "((LeistungenCode>=110000 and LeistungenCode <=119999)) and MWSTCode in (0, 1, 6, 7, 9)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL20, 0, bolAusland, v1100)
                                        InsertSubGroupTotal(v1100, tverrL20, strCode)

                                        strFamilieName = "((LeistungenCode>=120000 and LeistungenCode <=129999)) and MWSTCode in (0, 1, 6, 7, 9)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL30, 0, bolAusland, v1200)
                                        InsertSubGroupTotal(v1200, tverrL30, strCode)

                                        strFamilieName = "((LeistungenCode>=130000 and LeistungenCode <=139999)) and MWSTCode in (0, 1, 6, 7, 9)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL40, 0, bolAusland, v1300)
                                        InsertSubGroupTotal(v1300, tverrL40, strCode)

                                        strFamilieName = "((LeistungenCode>=140000 and LeistungenCode <=149999)) and MWSTCode in (0, 1, 6, 7, 9)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL50, 0, bolAusland, v1400)
                                        InsertSubGroupTotal(v1400, tverrL50, strCode)

                                        strFamilieName = "((LeistungenCode>=150000 and LeistungenCode <=159999)) and MWSTCode in (0, 1, 6, 7, 9)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL60, 0, bolAusland, v1500)
                                        InsertSubGroupTotal(v1500, tverrL60, strCode)

                                        strFamilieName = "((LeistungenCode>=160000 and LeistungenCode <=169999)) and MWSTCode in (0, 1, 6, 7, 9)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL70, 0, bolAusland, v1600)
                                        InsertSubGroupTotal(v1600, tverrL70, strCode)

                                        strFamilieName = "((LeistungenCode>=170000 and LeistungenCode <=179999)) and MWSTCode in (0, 1, 6, 7, 9)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL80, 0, bolAusland, v1700)
                                        InsertSubGroupTotal(v1700, tverrL80, strCode)

                                        strFamilieName = "((LeistungenCode>=180000 and LeistungenCode <=189999)) and MWSTCode in (0, 1, 6, 7, 9)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL90, 0, bolAusland, v1800)
                                        InsertSubGroupTotal(v1800, tverrL90, strCode)

                                        strFamilieName = "((LeistungenCode>=190000 and LeistungenCode <=199999)) and MWSTCode in (0, 1, 6, 7, 9)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL100, 0, bolAusland, v1900)
                                        InsertSubGroupTotal(v1900, tverrL100, strCode)

                                        strFamilieName = "((LeistungenCode>=200000 and LeistungenCode <=299999)) and MWSTCode in (0, 1, 6, 7, 9)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL110, 0, bolAusland, v2900)
                                        InsertSubGroupTotal(v2900, tverrL110, strCode)

                                        'Ausserbetrieblich ab 300000 - 400000
                                        If cbMitNichtVerrLst.Checked Then
                                            ' cbMitNichtVerrLst adds codes from 900000 up to the
                                            ' v3900 group.
                                            strFamilieName = "((LeistungenCode>=300000 and LeistungenCode <=399999) or (LeistungenCode>=900000)) and MWSTCode in (0, 1, 6, 7, 9)"
                                            BillingCalculations(MyDs, strFamilieName, tverrL120, 0, bolAusland, v3900)
                                            InsertSubGroupTotal(v3900, tverrL120, strCode)
                                        Else
                                            strFamilieName = "((LeistungenCode>=300000 and LeistungenCode <=399999)) and MWSTCode in (0, 1, 6, 7, 9)"
                                            BillingCalculations(MyDs, strFamilieName, tverrL120, 0, bolAusland, v3900)
                                            InsertSubGroupTotal(v3900, tverrL120, strCode)
                                        End If

                                        ' Codes outside the account groups go into the residual
                                        ' total without a group line: 600000 to 699999, 700100 and
                                        ' 700200, plus 400000 to 599999 and 700000 with
                                        ' cbHonorarSpesen.
                                        If Not cbHonorarSpesen.Checked Then
                                            strFamilieName = "((LeistungenCode>=600000 and LeistungenCode <=699999) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (0, 1, 6, 7, 9)"
                                        Else
                                            strFamilieName = "((LeistungenCode>=400000 and LeistungenCode <=699999) or (LeistungenCode = 700000 or LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (0, 1, 6, 7, 9)"
                                        End If
                                        ' The residual range goes into tverrL0 before the twelve
                                        ' group sums are added to it.
                                        BillingCalculations(MyDs, strFamilieName, tverrL0, 0, bolAusland)

                                        ' Each VAT group total is the residual range plus the
                                        ' twelve account-group sums. Example: 1000.00 in v1000,
                                        ' 500.00 in v1400 and 200.00 residual give 1700.00. A code
                                        ' range placed in both a group filter and the residual
                                        ' filter would be counted twice.
                                        tverrL0 = tverrL0 + tverrL10 + tverrL20 + tverrL30 + tverrL40 + tverrL50 + tverrL60 + tverrL70 + tverrL80 + tverrL90 + tverrL100 + tverrL110 + tverrL120

                                        If (tverrL0 <> Nothing) Then
                                            ' The 0.0001 threshold stops a sum that should be zero
                                            ' but carries floating-point residue from producing an
                                            ' empty subtotal line. Example: 0.1 + 0.2 - 0.3 gives
                                            ' about 5.6E-17.
                                            If Not cbHonorarSpesen.Checked AndAlso System.Math.Abs(tverrL0) > 0.0001 AndAlso Not bolOhneNurEinZwischentotal Then
                                                ZeileSchreibenXMLleer(AnzZvGT)
                                                InsertTotal(tverrL0, TtverrL0, strCode)
                                                If AnzZvMWST > 0 Then ZeileSchreibenXMLleer(AnzZvMWST)
                                                iZaehler += 1
                                            End If
                                        End If

                                        ' Group 1 repeats the twelve ranges with MWSTCode 2 and 4,
                                        ' and each call's X share is collected into tverrL1X.
                                        strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=109999)) and MWSTCode in (2, 4)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL11, tverrL1XH, bolAusland, v1000)
                                        tverrL1X = tverrL1X + tverrL1XH
                                        InsertSubGroupTotal(v1000, tverrL11, strCode)

                                        strFamilieName = "((LeistungenCode>=110000 and LeistungenCode <=119999)) and MWSTCode in (2, 4)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL21, tverrL1XH, bolAusland, v1100)
                                        tverrL1X = tverrL1X + tverrL1XH
                                        InsertSubGroupTotal(v1100, tverrL21, strCode)

                                        strFamilieName = "((LeistungenCode>=120000 and LeistungenCode <=129999)) and MWSTCode in (2, 4)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL31, tverrL1XH, bolAusland, v1200)
                                        tverrL1X = tverrL1X + tverrL1XH
                                        InsertSubGroupTotal(v1200, tverrL31, strCode)

                                        strFamilieName = "((LeistungenCode>=130000 and LeistungenCode <=139999)) and MWSTCode in (2, 4)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL41, tverrL1XH, bolAusland, v1300)
                                        tverrL1X = tverrL1X + tverrL1XH
                                        InsertSubGroupTotal(v1300, tverrL41, strCode)

                                        strFamilieName = "((LeistungenCode>=140000 and LeistungenCode <=149999)) and MWSTCode in (2, 4)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL51, tverrL1XH, bolAusland, v1400)
                                        tverrL1X = tverrL1X + tverrL1XH
                                        InsertSubGroupTotal(v1400, tverrL51, strCode)

                                        strFamilieName = "((LeistungenCode>=150000 and LeistungenCode <=159999)) and MWSTCode in (2, 4)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL61, tverrL1XH, bolAusland, v1500)
                                        tverrL1X = tverrL1X + tverrL1XH
                                        InsertSubGroupTotal(v1500, tverrL61, strCode)

                                        strFamilieName = "((LeistungenCode>=160000 and LeistungenCode <=169999)) and MWSTCode in (2, 4)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL71, tverrL1XH, bolAusland, v1600)
                                        tverrL1X = tverrL1X + tverrL1XH
                                        InsertSubGroupTotal(v1600, tverrL71, strCode)

                                        strFamilieName = "((LeistungenCode>=170000 and LeistungenCode <=179999)) and MWSTCode in (2, 4)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL81, tverrL1XH, bolAusland, v1700)
                                        tverrL1X = tverrL1X + tverrL1XH
                                        InsertSubGroupTotal(v1700, tverrL81, strCode)

                                        strFamilieName = "((LeistungenCode>=180000 and LeistungenCode <=189999)) and MWSTCode in (2, 4)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL91, tverrL1XH, bolAusland, v1800)
                                        tverrL1X = tverrL1X + tverrL1XH
                                        InsertSubGroupTotal(v1800, tverrL91, strCode)

                                        strFamilieName = "((LeistungenCode>=190000 and LeistungenCode <=199999)) and MWSTCode in (2, 4)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL101, tverrL1XH, bolAusland, v1900)
                                        tverrL1X = tverrL1X + tverrL1XH
                                        InsertSubGroupTotal(v1900, tverrL101, strCode)

                                        strFamilieName = "((LeistungenCode>=200000 and LeistungenCode <=299999)) and MWSTCode in (2, 4)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL111, tverrL1XH, bolAusland, v2900)
                                        tverrL1X = tverrL1X + tverrL1XH
                                        InsertSubGroupTotal(v2900, tverrL111, strCode)

                                        'Ausserbetrieblich ab 300000 - 400000
                                        If cbMitNichtVerrLst.Checked Then
                                            strFamilieName = "((LeistungenCode>=300000 and LeistungenCode <=399999) or (LeistungenCode>=900000)) and MWSTCode in (2, 4)"
                                            BillingCalculations(MyDs, strFamilieName, tverrL121, tverrL1XH, bolAusland, v3900)
                                            tverrL1X = tverrL1X + tverrL1XH
                                            InsertSubGroupTotal(v3900, tverrL121, strCode)
                                        Else
                                            strFamilieName = "((LeistungenCode>=300000 and LeistungenCode <=399999)) and MWSTCode in (2, 4)"
                                            BillingCalculations(MyDs, strFamilieName, tverrL121, tverrL1XH, bolAusland, v3900)
                                            tverrL1X = tverrL1X + tverrL1XH
                                            InsertSubGroupTotal(v3900, tverrL121, strCode)
                                        End If

                                        If Not cbHonorarSpesen.Checked Then
                                            strFamilieName = "((LeistungenCode>=600000 and LeistungenCode <=699999) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (2, 4)"
                                        Else
                                            strFamilieName = "((LeistungenCode>=400000 and LeistungenCode <=699999) or (LeistungenCode = 700000 or LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (2, 4)"
                                        End If
                                        ' This is the residual range of group 1, with its X share.
                                        BillingCalculations(MyDs, strFamilieName, tverrL1, tverrL1XH, bolAusland)
                                        tverrL1X = tverrL1X + tverrL1XH

                                        tverrL1 = tverrL1 + tverrL11 + tverrL21 + tverrL31 + tverrL41 + tverrL51 + tverrL61 + tverrL71 + tverrL81 + tverrL91 + tverrL101 + tverrL111 + tverrL121

                                        If (tverrL1 <> Nothing) Then
                                            ' No blank lines come before this subtotal, unlike the
                                            ' group 0 and group 2 subtotals.
                                            If Not cbHonorarSpesen.Checked AndAlso System.Math.Abs(tverrL1) > 0.0001 AndAlso Not bolOhneNurEinZwischentotal Then
                                                InsertTotal(tverrL1, TtverrL1, strCode)
                                                If AnzZvMWST > 0 Then ZeileSchreibenXMLleer(AnzZvMWST)
                                                iZaehler += 1
                                            End If
                                        End If

                                        ' Group 2 repeats the ranges with MWSTCode 3 and 5, and
                                        ' each X share goes into tverrL2X.
                                        strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=109999)) and MWSTCode in (3, 5)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL12, tverrL2XH, bolAusland, v1000)
                                        tverrL2X = tverrL2X + tverrL2XH
                                        InsertSubGroupTotal(v1000, tverrL12, strCode)

                                        strFamilieName = "((LeistungenCode>=110000 and LeistungenCode <=119999)) and MWSTCode in (3, 5)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL22, tverrL2XH, bolAusland, v1100)
                                        tverrL2X = tverrL2X + tverrL2XH
                                        InsertSubGroupTotal(v1100, tverrL22, strCode)

                                        strFamilieName = "((LeistungenCode>=120000 and LeistungenCode <=129999)) and MWSTCode in (3, 5)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL32, tverrL2XH, bolAusland, v1200)
                                        tverrL2X = tverrL2X + tverrL2XH
                                        InsertSubGroupTotal(v1200, tverrL32, strCode)

                                        strFamilieName = "((LeistungenCode>=130000 and LeistungenCode <=139999)) and MWSTCode in (3, 5)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL42, tverrL2XH, bolAusland, v1300)
                                        tverrL2X = tverrL2X + tverrL2XH
                                        InsertSubGroupTotal(v1300, tverrL42, strCode)

                                        strFamilieName = "((LeistungenCode>=140000 and LeistungenCode <=149999)) and MWSTCode in (3, 5)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL52, tverrL2XH, bolAusland, v1400)
                                        tverrL2X = tverrL2X + tverrL2XH
                                        InsertSubGroupTotal(v1400, tverrL52, strCode)

                                        strFamilieName = "((LeistungenCode>=150000 and LeistungenCode <=159999)) and MWSTCode in (3, 5)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL62, tverrL2XH, bolAusland, v1500)
                                        tverrL2X = tverrL2X + tverrL2XH
                                        InsertSubGroupTotal(v1500, tverrL62, strCode)

                                        strFamilieName = "((LeistungenCode>=160000 and LeistungenCode <=169999)) and MWSTCode in (3, 5)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL72, tverrL2XH, bolAusland, v1600)
                                        tverrL2X = tverrL2X + tverrL2XH
                                        InsertSubGroupTotal(v1600, tverrL72, strCode)

                                        strFamilieName = "((LeistungenCode>=170000 and LeistungenCode <=179999)) and MWSTCode in (3, 5)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL82, tverrL2XH, bolAusland, v1700)
                                        tverrL2X = tverrL2X + tverrL2XH
                                        InsertSubGroupTotal(v1700, tverrL82, strCode)

                                        strFamilieName = "((LeistungenCode>=180000 and LeistungenCode <=189999)) and MWSTCode in (3, 5)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL92, tverrL2XH, bolAusland, v1800)
                                        tverrL2X = tverrL2X + tverrL2XH
                                        InsertSubGroupTotal(v1800, tverrL92, strCode)

                                        strFamilieName = "((LeistungenCode>=190000 and LeistungenCode <=199999)) and MWSTCode in (3, 5)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL102, tverrL2XH, bolAusland, v1900)
                                        tverrL2X = tverrL2X + tverrL2XH
                                        InsertSubGroupTotal(v1900, tverrL102, strCode)

                                        strFamilieName = "((LeistungenCode>=200000 and LeistungenCode <=299999)) and MWSTCode in (3, 5)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL112, tverrL2XH, bolAusland, v2900)
                                        tverrL2X = tverrL2X + tverrL2XH
                                        InsertSubGroupTotal(v2900, tverrL112, strCode)

                                        'Ausserbetrieblich ab 300000 - 400000
                                        If cbMitNichtVerrLst.Checked Then
                                            strFamilieName = "((LeistungenCode>=300000 and LeistungenCode <=399999) or (LeistungenCode>=900000)) and MWSTCode in (3, 5)"
                                            BillingCalculations(MyDs, strFamilieName, tverrL122, tverrL2XH, bolAusland, v3900)
                                            tverrL2X = tverrL2X + tverrL2XH
                                            InsertSubGroupTotal(v3900, tverrL122, strCode)
                                        Else
                                            strFamilieName = "((LeistungenCode>=300000 and LeistungenCode <=399999)) and MWSTCode in (3, 5)"
                                            BillingCalculations(MyDs, strFamilieName, tverrL122, tverrL2XH, bolAusland, v3900)
                                            tverrL2X = tverrL2X + tverrL2XH
                                            InsertSubGroupTotal(v3900, tverrL122, strCode)
                                        End If

                                        If Not cbHonorarSpesen.Checked Then
                                            strFamilieName = "((LeistungenCode>=600000 and LeistungenCode <=699999) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (3, 5)"
                                        Else
                                            strFamilieName = "((LeistungenCode>=400000 and LeistungenCode <=699999) or (LeistungenCode = 700000 or LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (3, 5)"
                                        End If
                                        BillingCalculations(MyDs, strFamilieName, tverrL2, tverrL2XH, bolAusland)
                                        tverrL2X = tverrL2X + tverrL2XH

                                        tverrL2 = tverrL2 + tverrL12 + tverrL22 + tverrL32 + tverrL42 + tverrL52 + tverrL62 + tverrL72 + tverrL82 + tverrL92 + tverrL102 + tverrL112 + tverrL122

                                        If (tverrL2 <> Nothing) Then
                                            If Not cbHonorarSpesen.Checked AndAlso System.Math.Abs(tverrL2) > 0.0001 AndAlso Not bolOhneNurEinZwischentotal Then
                                                ZeileSchreibenXMLleer(AnzZvGT)
                                                InsertTotal(tverrL2, TtverrL2, strCode)
                                                iZaehler += 1
                                            End If
                                        End If

                                        ' Group 3 repeats the ranges with MWSTCode 8 and has no X
                                        ' share.
                                        strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=109999)) and MWSTCode in (8)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL13, 0, bolAusland, v1000)
                                        InsertSubGroupTotal(v1000, tverrL13, strCode)

                                        strFamilieName = "((LeistungenCode>=110000 and LeistungenCode <=119999)) and MWSTCode in (8)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL23, 0, bolAusland, v1100)
                                        InsertSubGroupTotal(v1100, tverrL23, strCode)

                                        strFamilieName = "((LeistungenCode>=120000 and LeistungenCode <=129999)) and MWSTCode in (8)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL33, 0, bolAusland, v1200)
                                        InsertSubGroupTotal(v1200, tverrL33, strCode)

                                        strFamilieName = "((LeistungenCode>=130000 and LeistungenCode <=139999)) and MWSTCode in (8)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL43, 0, bolAusland, v1300)
                                        InsertSubGroupTotal(v1300, tverrL43, strCode)

                                        strFamilieName = "((LeistungenCode>=140000 and LeistungenCode <=149999)) and MWSTCode in (8)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL53, 0, bolAusland, v1400)
                                        InsertSubGroupTotal(v1400, tverrL53, strCode)

                                        strFamilieName = "((LeistungenCode>=150000 and LeistungenCode <=159999)) and MWSTCode in (8)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL63, 0, bolAusland, v1500)
                                        InsertSubGroupTotal(v1500, tverrL63, strCode)

                                        strFamilieName = "((LeistungenCode>=160000 and LeistungenCode <=169999)) and MWSTCode in (8)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL73, 0, bolAusland, v1600)
                                        InsertSubGroupTotal(v1600, tverrL73, strCode)

                                        strFamilieName = "((LeistungenCode>=170000 and LeistungenCode <=179999)) and MWSTCode in (8)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL83, 0, bolAusland, v1700)
                                        InsertSubGroupTotal(v1700, tverrL83, strCode)

                                        strFamilieName = "((LeistungenCode>=180000 and LeistungenCode <=189999)) and MWSTCode in (8)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL93, 0, bolAusland, v1800)
                                        InsertSubGroupTotal(v1800, tverrL93, strCode)

                                        strFamilieName = "((LeistungenCode>=190000 and LeistungenCode <=199999)) and MWSTCode in (8)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL103, 0, bolAusland, v1900)
                                        InsertSubGroupTotal(v1900, tverrL103, strCode)

                                        strFamilieName = "((LeistungenCode>=200000 and LeistungenCode <=299999)) and MWSTCode in (8)"
                                        BillingCalculations(MyDs, strFamilieName, tverrL113, 0, bolAusland, v2900)
                                        InsertSubGroupTotal(v2900, tverrL113, strCode)

                                        'Ausserbetrieblich ab 300000 - 400000
                                        If cbMitNichtVerrLst.Checked Then
                                            strFamilieName = "((LeistungenCode>=300000 and LeistungenCode <=399999) or (LeistungenCode>=900000)) and MWSTCode in (8)"
                                            BillingCalculations(MyDs, strFamilieName, tverrL123, 0, bolAusland, v3900)
                                            InsertSubGroupTotal(v3900, tverrL123, strCode)
                                        Else
                                            strFamilieName = "((LeistungenCode>=300000 and LeistungenCode <=399999)) and MWSTCode in (8)"
                                            BillingCalculations(MyDs, strFamilieName, tverrL123, 0, bolAusland, v3900)
                                            InsertSubGroupTotal(v3900, tverrL123, strCode)
                                        End If

                                        If Not cbHonorarSpesen.Checked Then
                                            strFamilieName = "((LeistungenCode>=600000 and LeistungenCode <=699999) or (LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (8)"
                                        Else
                                            strFamilieName = "((LeistungenCode>=400000 and LeistungenCode <=699999) or (LeistungenCode = 700000 or LeistungenCode = 700100 or LeistungenCode = 700200)) and MWSTCode in (8)"
                                        End If
                                        BillingCalculations(MyDs, strFamilieName, tverrL3, 0, bolAusland)

                                        tverrL3 = tverrL3 + tverrL13 + tverrL23 + tverrL33 + tverrL43 + tverrL53 + tverrL63 + tverrL73 + tverrL83 + tverrL93 + tverrL103 + tverrL113 + tverrL123

                                        If (tverrL3 <> Nothing) Then
                                            ' The group 3 subtotal has no 0.0001 threshold and no
                                            ' blank lines before it.
                                            If Not cbHonorarSpesen.Checked AndAlso Not bolOhneNurEinZwischentotal Then
                                                InsertTotal(tverrL3, TtverrL3, strCode)
                                                iZaehler += 1
                                            End If
                                        End If
                                        ' With cbHonorarSpesen, one combined subtotal of all four
                                        ' groups replaces the per-group subtotals.
                                        If cbHonorarSpesen.Checked Then
                                            ' Example: group sums of 1000.00, 200.00, 0 and 50.00
                                            ' give a combined subtotal of 1250.00.
                                            tverrL1Z = tverrL0 + tverrL1 + tverrL2 + tverrL3
                                            If tverrL1Z <> 0 AndAlso Not bolOhneNurEinZwischentotal Then
                                                ZeileSchreibenXMLleer(AnzZvGT)
                                                InsertTotal(tverrL1Z, TtverrL1Z, strCode)
                                                iZaehler += 1
                                            End If
                                        End If

                                    Else
                                        ' Foreign invoices use the same account ranges without a
                                        ' VAT-code filter, all into the group 3 variables.
                                        strFamilieName = "((LeistungenCode>=100000 and LeistungenCode <=109999))"
                                        ' The foreign listing uses the same ranges and writes them
                                        ' into the group 3 variables.
                                        BillingCalculations(MyDs, strFamilieName, tverrL13, 0, bolAusland, v1000)
                                        InsertSubGroupTotal(v1000, tverrL13, strCode)

                                        strFamilieName = "((LeistungenCode>=110000 and LeistungenCode <=119999))"
                                        BillingCalculations(MyDs, strFamilieName, tverrL23, 0, bolAusland, v1100)
                                        InsertSubGroupTotal(v1100, tverrL23, strCode)

                                        strFamilieName = "((LeistungenCode>=120000 and LeistungenCode <=129999))"
                                        BillingCalculations(MyDs, strFamilieName, tverrL33, 0, bolAusland, v1200)
                                        InsertSubGroupTotal(v1200, tverrL33, strCode)

                                        strFamilieName = "((LeistungenCode>=130000 and LeistungenCode <=139999))"
                                        BillingCalculations(MyDs, strFamilieName, tverrL43, 0, bolAusland, v1300)
                                        InsertSubGroupTotal(v1300, tverrL43, strCode)

                                        strFamilieName = "((LeistungenCode>=140000 and LeistungenCode <=149999))"
                                        BillingCalculations(MyDs, strFamilieName, tverrL53, 0, bolAusland, v1400)
                                        InsertSubGroupTotal(v1400, tverrL53, strCode)

                                        strFamilieName = "((LeistungenCode>=150000 and LeistungenCode <=159999))"
                                        BillingCalculations(MyDs, strFamilieName, tverrL63, 0, bolAusland, v1500)
                                        InsertSubGroupTotal(v1500, tverrL63, strCode)

                                        strFamilieName = "((LeistungenCode>=160000 and LeistungenCode <=169999))"
                                        BillingCalculations(MyDs, strFamilieName, tverrL73, 0, bolAusland, v1600)
                                        InsertSubGroupTotal(v1600, tverrL73, strCode)

                                        strFamilieName = "((LeistungenCode>=170000 and LeistungenCode <=179999))"
                                        BillingCalculations(MyDs, strFamilieName, tverrL83, 0, bolAusland, v1700)
                                        InsertSubGroupTotal(v1700, tverrL83, strCode)

                                        strFamilieName = "((LeistungenCode>=180000 and LeistungenCode <=189999))"
                                        BillingCalculations(MyDs, strFamilieName, tverrL93, 0, bolAusland, v1800)
                                        InsertSubGroupTotal(v1800, tverrL93, strCode)

                                        strFamilieName = "((LeistungenCode>=190000 and LeistungenCode <=199999))"
                                        BillingCalculations(MyDs, strFamilieName, tverrL103, 0, bolAusland, v1900)
                                        InsertSubGroupTotal(v1900, tverrL103, strCode)

                                        strFamilieName = "((LeistungenCode>=200000 and LeistungenCode <=299999))"
                                        BillingCalculations(MyDs, strFamilieName, tverrL113, 0, bolAusland, v2900)
                                        InsertSubGroupTotal(v2900, tverrL113, strCode)

                                        'Ausserbetrieblich ab 300000 - 400000
                                        If cbMitNichtVerrLst.Checked Then
                                            strFamilieName = "((LeistungenCode>=300000 and LeistungenCode <=399999) or (LeistungenCode>=900000))"
                                            BillingCalculations(MyDs, strFamilieName, tverrL123, 0, bolAusland, v3900)
                                            InsertSubGroupTotal(v3900, tverrL123, strCode)
                                        Else
                                            strFamilieName = "((LeistungenCode>=300000 and LeistungenCode <=399999))"
                                            BillingCalculations(MyDs, strFamilieName, tverrL123, 0, bolAusland, v3900)
                                            InsertSubGroupTotal(v3900, tverrL123, strCode)
                                        End If

                                        If Not cbHonorarSpesen.Checked Then
                                            strFamilieName = "((LeistungenCode>=600000 and LeistungenCode <=699999) or (LeistungenCode = 700100 or LeistungenCode = 700200))"
                                        Else
                                            strFamilieName = "((LeistungenCode>=400000 and LeistungenCode <=699999) or (LeistungenCode = 700000 or LeistungenCode = 700100 or LeistungenCode = 700200))"
                                        End If
                                        BillingCalculations(MyDs, strFamilieName, tverrL3, 0, bolAusland)

                                        tverrL3 = tverrL3 + tverrL13 + tverrL23 + tverrL33 + tverrL43 + tverrL53 + tverrL63 + tverrL73 + tverrL83 + tverrL93 + tverrL103 + tverrL113 + tverrL123

                                        If Not (tverrL3 = 0) Then
                                            If Not cbHonorarSpesen.Checked AndAlso Not bolOhneNurEinZwischentotal Then
                                                ZeileSchreibenXMLleer(AnzZvGT)
                                                InsertTotal(tverrL3, TtverrL3, strCode)
                                                iZaehler += 1
                                            End If
                                        End If

                                        If cbHonorarSpesen.Checked Then
                                            ' With cbHonorarSpesen checked, the foreign combined
                                            ' subtotal is the group 3 sum itself.
                                            tverrL1Z = tverrL3
                                            If Not (tverrL1Z = 0) AndAlso Not bolOhneNurEinZwischentotal Then
                                                ZeileSchreibenXMLleer(AnzZvGT)
                                                InsertTotal(tverrL1Z, TtverrL1Z, strCode)
                                                iZaehler += 1
                                            End If
                                        End If

                                    End If

                                End If

                                'Entschiedigungen 4xxxxx für Barauslagen

                                ClearArrayXML()

                                ' With cbHonorarSpesen, codes 400000 to 599999 and 700000 are
                                ' already in the fee filters, so the separate outlay block runs
                                ' only without it. Every code range must fall into exactly one
                                ' filter, or its amount is counted twice.
                                If Not cbHonorarSpesen.Checked Then

                                    ' The counter is reset before the outlays, so fee lines cannot
                                    ' trigger an outlay subtotal.
                                    intAnzZeilen = 0

                                    If bolAusland = False Then
                                        ' Outlays are codes 400000 to 599999 and 700000, split by
                                        ' VAT group like the fees.
                                        strFamilieName = "((LeistungenCode>=400000 and LeistungenCode <=599999) or (LeistungenCode=700000)) and MWSTCode in (0, 1, 6, 7, 9)"
                                        BillingCalculations(MyDs, strFamilieName, tbar0)
                                        If (tbar0 <> Nothing) Then
                                            If intAnzZeilen > 0 And Not bolOhneNurEinZwischentotal Then
                                                ZeileSchreibenXMLleer(AnzZvGT)
                                                InsertTotal(tbar0, Ttbar0, strCode)
                                                intAnzZeilen = 0
                                                iZaehler += 1
                                                ' InsertUnterstreichen gets the label of the
                                                ' subtotal just written.
                                                InsertUnterstreichen(Ttbar0)
                                                If AnzZvMWST > 0 Then ZeileSchreibenXMLleer(AnzZvMWST)
                                            End If
                                        End If

                                        'Barauslagen
                                        strFamilieName = "((LeistungenCode>=400000 and LeistungenCode <=599999) or (LeistungenCode=700000)) and MWSTCode in (2, 4)"
                                        ' The X share returned for outlays joins tverrL1X and
                                        ' later gets its own VAT line.
                                        BillingCalculations(MyDs, strFamilieName, tbar1, tverrL1XH)
                                        tverrL1X = tverrL1X + tverrL1XH

                                        If (tbar1 <> Nothing) Then
                                            If intAnzZeilen > 0 And Not bolOhneNurEinZwischentotal Then
                                                ZeileSchreibenXMLleer(AnzZvGT)
                                                InsertTotal(tbar1, Ttbar1, strCode)
                                                intAnzZeilen = 0
                                                iZaehler += 1
                                                InsertUnterstreichen(Ttbar1)
                                                If AnzZvMWST > 0 Then ZeileSchreibenXMLleer(AnzZvMWST)
                                            End If
                                        End If

                                        'Barauslagen
                                        strFamilieName = "((LeistungenCode>=400000 and LeistungenCode <=599999) or (LeistungenCode=700000)) and MWSTCode in (3, 5)"
                                        ' The group 2 outlays add their X share to tverrL2X.
                                        BillingCalculations(MyDs, strFamilieName, tbar2, tverrL2XH)
                                        tverrL2X = tverrL2X + tverrL2XH


                                        If (tbar2 <> Nothing) Then
                                            If intAnzZeilen > 0 And Not bolOhneNurEinZwischentotal Then
                                                ZeileSchreibenXMLleer(AnzZvGT)
                                                InsertTotal(tbar2, Ttbar2, strCode)
                                                intAnzZeilen = 0
                                                iZaehler += 1
                                                InsertUnterstreichen(Ttbar2)
                                            End If
                                        End If
                                    End If

                                    'Barauslagen

                                    If bolAusland Then
                                        ' Foreign outlays are not filtered by VAT code; domestic
                                        ' ones use code 8 here.
                                        strFamilieName = "((LeistungenCode>=400000 and LeistungenCode <=599999) or (LeistungenCode=700000))"
                                    Else
                                        strFamilieName = "((LeistungenCode>=400000 and LeistungenCode <=599999) or (LeistungenCode=700000)) and MWSTCode in (8)"
                                    End If

                                    BillingCalculations(MyDs, strFamilieName, tbar3, 0, bolAusland, Nothing)

                                    If (tbar3 <> Nothing) Then
                                        If intAnzZeilen > 0 And Not bolOhneNurEinZwischentotal Then
                                            ZeileSchreibenXMLleer(AnzZvGT)
                                            InsertTotal(tbar3, Ttbar3, strCode)
                                            intAnzZeilen = 0
                                            iZaehler += 1
                                            InsertUnterstreichen(Ttbar3)
                                        End If
                                    End If

                                End If

                                ' Fees (tverrL0 to tverrL3) and outlays (tbar0 to tbar3) pass
                                ' through fncConvertToDec05 as two separate sums before they are
                                ' added. Rounding therefore applies per block and can differ from
                                ' rounding the combined sum.
                                tzTotal1 = fncConvertToDec05(tverrL0 + tverrL1 + tverrL2 + tverrL3) + fncConvertToDec05(tbar0 + tbar1 + tbar2 + tbar3)


                                ' A tzTotal1 of 0 suppresses the overall subtotal.
                                If tzTotal1 <> Nothing Then
                                    ' The overall subtotal appears only when more than one
                                    ' subtotal was written before it.
                                    If iZaehler > 1 AndAlso Not bolOhneNurEinZwischentotal Then
                                        ZeileSchreibenXMLleer(AnzZvZT)
                                        InsertTotal(tzTotal1, TtzTotal, strCode)
                                        iZaehler += 1
                                        InsertUnterstreichen(TtzTotal)
                                        iZaehler += 1
                                    End If
                                End If

                                bolAkontoZahlungen = False

                                ' Akonto Zahlungen und Schlussdokument, kein Akontorechnungs-Dokument
                                If (bolAkontoSchluss = True And bolAkontoRechnung = False) Then
                                    ' Akonto lines are not printed on a final document of an
                                    ' akonto series when the invoice itself is not an akonto
                                    ' invoice.
                                    bolAkontoDrucken = False
                                Else
                                    bolAkontoDrucken = True
                                End If

                                If bolAusland = False Then
                                    ' Akontozahlungen Schweiz
                                    strFamilieName = "(LeistungenCode>=800000 and LeistungenCode <=899999) and MWSTCode in (0, 1, 6, 7, 9)"
                                    ' Akonto payments are codes 800000 to 899999, split by VAT
                                    ' group like the fees.
                                    BillingCalculations(MyDs, strFamilieName, takonto0)
                                    ' Akonto - Total
                                    If (takonto0 <> Nothing) Then
                                        ' Akonto lines appear only on final invoices. They never
                                        ' appear on an akonto invoice itself or in the internal
                                        ' layout, and not when tFakAkontoKeinTotal is 1.
                                        If bolAkontoDrucken AndAlso Not bolAkontoRechnung AndAlso Not bolRechnungIntern AndAlso Not bolAkontoKeinTotal Then
                                            ZeileSchreibenXMLleer(AnzZvGT)
                                            InsertTotal(takonto0, Ttakonto0, strCode)
                                            iZaehler += 1
                                        End If
                                    End If

                                    ' Akontozahlungen Schweiz
                                    strFamilieName = "(LeistungenCode>=800000 and LeistungenCode <=899999) and MWSTCode in (2, 4)"
                                    BillingCalculations(MyDs, strFamilieName, takonto1, tverrL1XH)
                                    tverrL1X = tverrL1X + tverrL1XH
                                    ' Akonto - Total
                                    If (takonto1 <> Nothing) Then
                                        If bolAkontoDrucken AndAlso Not bolAkontoRechnung AndAlso Not bolRechnungIntern AndAlso Not bolAkontoKeinTotal Then
                                            ZeileSchreibenXMLleer(AnzZvGT)
                                            InsertTotal(takonto1, Ttakonto1, strCode)
                                            iZaehler += 1
                                        End If
                                    End If


                                    ' Akontozahlungen Schweiz
                                    strFamilieName = "(LeistungenCode>=800000 and LeistungenCode <=899999) and MWSTCode in (3, 5)"
                                    BillingCalculations(MyDs, strFamilieName, takonto2, tverrL2XH)
                                    tverrL2X = tverrL2X + tverrL2XH
                                    ' Akonto - Total
                                    If (takonto2 <> Nothing) Then
                                        If bolAkontoDrucken AndAlso Not bolAkontoRechnung AndAlso Not bolRechnungIntern AndAlso Not bolAkontoKeinTotal Then
                                            ZeileSchreibenXMLleer(AnzZvGT)
                                            InsertTotal(takonto2, Ttakonto2, strCode)
                                            iZaehler += 1
                                        End If
                                    End If
                                End If
                                ' Ausländische Kunden
                                If bolAusland = True Then
                                    strFamilieName = "(LeistungenCode>=800000 and LeistungenCode <=899999)"
                                Else
                                    strFamilieName = "(LeistungenCode>=800000 and LeistungenCode <=899999) and MWSTCode in (8)"
                                End If

                                ' The group 3 or foreign akonto amount goes into takonto3 and has
                                ' no X share.
                                BillingCalculations(MyDs, strFamilieName, takonto3, 0, bolAusland)
                                ' Akonto - Total
                                If (takonto3 <> Nothing) Then
                                    If bolAkontoDrucken AndAlso Not bolAkontoRechnung AndAlso Not bolRechnungIntern AndAlso Not bolAkontoKeinTotal Then
                                        ZeileSchreibenXMLleer(AnzZvGT)
                                        InsertTotal(takonto3, Ttakonto3, strCode)
                                        iZaehler += 1
                                    End If
                                End If

                                ' OK AkontoZahlungen EndeSchluss total
                                If ((bolAkontoSchluss = False) Or bolAkontoRechnung = True) Then

                                    'schluss LSB  = verrechnte leistungen und schlussrechnung
                                    'Zwischentotal vor MWST ART bei Akonto Zahlungen
                                    tzTotal2 = tzTotal1 + fncConvertToDec05(takonto0 + takonto1 + takonto2 + takonto3)

                                    ' The subtotal after akonto amounts appears when akonto
                                    ' amounts exist and either subtotals were already written or
                                    ' the invoice is an akonto invoice.
                                    If (takonto0 + takonto1 + takonto2 + takonto3) <> Nothing Then
                                        If ((ZwischenTZaehlerAkonto > 1) Or (iZaehler > 0)) Or (bolAkontoRechnung = True) Then
                                            ZeileSchreibenXMLleer(AnzZvZT)
                                            InsertTotal(tzTotal2, TtzTotal2, strCode)
                                            iZaehler += 1
                                            InsertUnterstreichen(TtzTotal2)
                                        End If
                                    End If
                                    ' Akonto für Schlussdokument nichts schreiben
                                Else
                                    ' In akonto-at-end mode on a normal invoice, akonto amounts
                                    ' are left out of tzTotal2.
                                    tzTotal2 = tzTotal1
                                End If

                                If bolAusland = False Then
                                    'Rabattsachen für das Schlussdokument
                                    ' RabatSak Schweiz
                                    strFamilieName = "(LeistungenCode>=700300 and LeistungenCode <=700400) and MWSTCode in (0, 1, 6, 7, 9)"
                                    ' Discounts are codes 700300 to 700400, split into the same
                                    ' four groups.
                                    BillingCalculations(MyDs, strFamilieName, tRabSak0)
                                    ' Total Rabattsachen MWST 0 1 6 7 9
                                    If Not cbOhneLst.Checked And Not bolRechnungIntern And (bolRabattSkontoDetail = False) Then
                                        If (tRabSak0 <> Nothing) Then
                                            If AnzZvRabatt > 0 Then
                                                ZeileSchreibenXMLleer(AnzZvRabatt)
                                            End If
                                            ' Discount lines need cbOhneLst unchecked, the
                                            ' external layout and bolRabattSkontoDetail False.
                                            InsertTotal(tRabSak0, TtRabSak0, strCode)
                                        End If
                                    End If
                                    ' RabatSak Schweiz
                                    strFamilieName = "(LeistungenCode>=700300 and LeistungenCode <=700400) and MWSTCode in (2, 4)"
                                    BillingCalculations(MyDs, strFamilieName, tRabSak1, tverrL1XH)
                                    tverrL1X = tverrL1X + tverrL1XH

                                    ' Total Rabattsachen MWST 2 4
                                    If Not cbOhneLst.Checked And Not bolRechnungIntern And (bolRabattSkontoDetail = False) Then
                                        If (tRabSak1 <> Nothing) Then
                                            If AnzZvRabatt > 0 Then
                                                ZeileSchreibenXMLleer(AnzZvRabatt)
                                            End If
                                            InsertTotal(tRabSak1, TtRabSak1, strCode)
                                        End If
                                    End If
                                    ' RabatSak Schweiz
                                    strFamilieName = "(LeistungenCode>=700300 and LeistungenCode <=700400) and MWSTCode in (3, 5)"
                                    BillingCalculations(MyDs, strFamilieName, tRabSak2, tverrL2XH)
                                    tverrL2X = tverrL2X + tverrL2XH

                                    ' Total Rabattsachen MWST 3 5
                                    If Not cbOhneLst.Checked And Not bolRechnungIntern And (bolRabattSkontoDetail = False) Then
                                        If (tRabSak2 <> Nothing) Then
                                            If AnzZvRabatt > 0 Then
                                                ZeileSchreibenXMLleer(AnzZvRabatt)
                                            End If
                                            InsertTotal(tRabSak2, TtRabSak2, strCode)
                                        End If
                                    End If
                                End If
                                ' RabatSak Ausland
                                If bolAusland = True Then
                                    strFamilieName = "(LeistungenCode>=700300 and LeistungenCode <=700400)"
                                Else
                                    strFamilieName = "(LeistungenCode>=700300 and LeistungenCode <=700400) and MWSTCode in (8)"
                                End If

                                BillingCalculations(MyDs, strFamilieName, tRabSak3, 0, bolAusland)
                                ' Total Rabattsachen
                                If Not cbOhneLst.Checked And Not bolRechnungIntern And (bolRabattSkontoDetail = False) Then
                                    If (tRabSak3 <> Nothing) Then
                                        If AnzZvRabatt > 0 Then
                                            ZeileSchreibenXMLleer(AnzZvRabatt)
                                        End If
                                        InsertTotal(tRabSak3, TtRabSak3, strCode)
                                    End If
                                End If


                                'Total total (ohne MWSt)

                                tzTotal3 = tzTotal2 + fncConvertToDec05(tRabSak0 + tRabSak1 + tRabSak2 + tRabSak3)

                                ' The subtotal after discounts reuses the TtzTotal2 label.
                                If (tRabSak0 + tRabSak1 + tRabSak2 + tRabSak3) <> Nothing Then
                                    ZeileSchreibenXMLleer(AnzZvZT)
                                    InsertTotal(tzTotal3, TtzTotal2, strCode)
                                    InsertUnterstreichen(TtzTotal2)
                                End If

                                ' From here on iZaehler counts VAT lines only. The first VAT line
                                ' is preceded by AnzZvMWST blank lines; the following ones are
                                ' not.
                                iZaehler = 0

                                'MWST total
                                'Zwischentotal vor MWST ART
                                If bolAkontoSchluss = False Then

                                    dblRdf = 0.0#
                                    ' Compares the computed total including VAT with the amount
                                    ' booked on the invoice. A difference above 0 and below 0.06
                                    ' goes into the larger of tMWST2 and tMWST2X so the VAT lines
                                    ' add up to the booked amount. Example: 1000.00 plus 77.05 VAT
                                    ' gives 1077.05 against 1077.00 booked, so dblRdf is 0.05 and
                                    ' tMWST2 becomes 77.00. Larger differences are left for the
                                    ' Rundungsdifferenz line.
                                    dblRdf = fncConvertToDec05(tzTotal3 + fncConvertToDec05(tMWST1) _
                                        + fncConvertToDec05(tMWST2) _
                                        + fncConvertToDec05(tMWST1X) _
                                        + fncConvertToDec05(tMWST2X)) - dblBetragDB

                                    If System.Math.Abs(dblRdf) > 0.0# And System.Math.Abs(dblRdf) < 0.06 Then


                                        If tMWST2 > tMWST2X Then
                                            tMWST2 = System.Math.Round(fncConvertToDec05(tMWST2), 2) - dblRdf
                                        Else
                                            ' Equal amounts, both 0 included, send the difference
                                            ' to tMWST2X.
                                            tMWST2X = System.Math.Round(fncConvertToDec05(tMWST2X), 2) - dblRdf
                                        End If
                                    End If

                                End If

                                ' In that mode, AnzZvZT blank lines take the place of the spacing
                                ' that subtotals normally produce.
                                If bolOhneNurEinZwischentotal Then
                                    ZeileSchreibenXMLleer(AnzZvZT)
                                End If


                                Dim strMWSTCode As String
                                strMWSTCode = ""
                                If tMWST1 <> Nothing Then
                                    If (TaxPer2_4 <> Nothing) AndAlso (TaxPer2_4 <> 0.0#) Then
                                        ' The base shown next to the VAT amount is the sum of the
                                        ' 2/4 group amounts (fees, outlays, akonto, discounts)
                                        ' minus the share in tverrL1X, which gets its own VAT
                                        ' line.
                                        tMWST1On = fncConvertToDec05(tverrL1) + fncConvertToDec05(tbar1) + fncConvertToDec05(takonto1) + fncConvertToDec05(tRabSak1)
                                        ' Example: tverrL1 1000.00, tbar1 100.00, no akonto or
                                        ' discount, and tverrL1X 200.00 give a base of 900.00.
                                        tMWST1On = tMWST1On - fncConvertToDec05(tverrL1X)
                                    End If
                                    ' A base of 0 leaves the label without an amount.
                                    If (tMWST1On <> Nothing) Then
                                        If bolMwstTotal Then
                                            ' Example: the label "MWST" with a base of 1234.5
                                            ' becomes "MWST   1,234.50" under an English culture.
                                            strMWSTCode = TtMwst1 & "   "
                                            ' The base is appended to the label with
                                            ' ToString("n"): digit grouping and two decimals in
                                            ' the current culture, so 1234.5 prints as "1,234.50"
                                            ' under an English culture.
                                            TtMwst1 = strMWSTCode & tMWST1On.ToString("n")
                                        End If
                                    Else
                                        strMWSTCode = ""
                                    End If


                                    ' Blank lines come only before the first VAT line written.
                                    If iZaehler = 0 And AnzZvMWST > 0 Then ZeileSchreibenXMLleer(AnzZvMWST)
                                    ' VAT lines pass False and strMWSTCode as extra InsertTotal
                                    ' arguments; other totals leave them out.
                                    InsertTotal(tMWST1, TtMwst1, strCode, False, strMWSTCode)
                                    iZaehler += 1
                                    InsertUnterstreichen(TtMwst1, 2)
                                End If

                                If tMWST1X <> Nothing Then
                                    If (TaxPer2_4X <> Nothing) AndAlso (TaxPer2_4X <> 0.0#) Then
                                        ' The base of the 2/4 X line is tverrL1X alone.
                                        tMWST1XOn = fncConvertToDec05(tverrL1X)
                                    End If
                                    If (tMWST1XOn <> Nothing) Then
                                        If bolMwstTotal Then
                                            strMWSTCode = TtMwst1X & "   "
                                            TtMwst1X = strMWSTCode & tMWST1XOn.ToString("n")
                                        End If
                                    Else
                                        strMWSTCode = ""
                                    End If


                                    If iZaehler = 0 And AnzZvMWST > 0 Then ZeileSchreibenXMLleer(AnzZvMWST)
                                    InsertTotal(tMWST1X, TtMwst1X, strCode, False, strMWSTCode)
                                    iZaehler += 1
                                    InsertUnterstreichen(TtMwst1, 2)
                                End If


                                ' The 3/5 lines require an absolute amount above 0.0001; the 2/4
                                ' lines are written for any non-zero amount.
                                If (tMWST2 <> Nothing) AndAlso (System.Math.Abs(tMWST2) > 0.0001) Then
                                    ' The 3/5 base is built like the 2/4 base, from the group 2
                                    ' sums minus tverrL2X.
                                    If (TaxPer3_5 <> Nothing) AndAlso (TaxPer3_5 <> 0.0#) Then
                                        tMWST2On = fncConvertToDec05(tverrL2) + fncConvertToDec05(tbar2) + fncConvertToDec05(takonto2) + fncConvertToDec05(tRabSak2)
                                        tMWST2On = tMWST2On - fncConvertToDec05(tverrL2X)
                                    End If
                                    If (tMWST2On <> Nothing) Then
                                        If bolMwstTotal Then
                                            strMWSTCode = TtMwst2 & "   "
                                            TtMwst2 = strMWSTCode & tMWST2On.ToString("n")
                                        End If
                                    Else
                                        strMWSTCode = ""
                                    End If
                                    If iZaehler = 0 And AnzZvMWST > 0 Then ZeileSchreibenXMLleer(AnzZvMWST)

                                    InsertTotal(tMWST2, TtMwst2, strCode, False, strMWSTCode)

                                    iZaehler += 1
                                    InsertUnterstreichen(TtMwst1, 2)
                                End If

                                If (tMWST2X <> Nothing) AndAlso (System.Math.Abs(tMWST2X) > 0.0001) Then
                                    If (TaxPer3_5X <> Nothing) AndAlso (TaxPer3_5X <> 0.0#) Then
                                        ' The base of the 3/5 X line is tverrL2X alone.
                                        tMWST2XOn = fncConvertToDec05(tverrL2X)
                                    End If
                                    If (tMWST2XOn <> Nothing) Then
                                        If bolMwstTotal Then
                                            strMWSTCode = TtMwst2X & "   "
                                            TtMwst2X = strMWSTCode & tMWST2XOn.ToString("n")
                                        End If
                                    Else
                                        strMWSTCode = ""
                                    End If
                                    If iZaehler = 0 And AnzZvMWST > 0 Then ZeileSchreibenXMLleer(AnzZvMWST)

                                    InsertTotal(tMWST2X, TtMwst2X, strCode, False, strMWSTCode)

                                    iZaehler += 1
                                    InsertUnterstreichen(TtMwst1, 2)
                                End If


                                'Total inkl MWST
                                tTotalinkl = fncConvertToDec05(tzTotal3 + fncConvertToDec05(tMWST1) + fncConvertToDec05(tMWST2) + fncConvertToDec05(tMWST1X) + fncConvertToDec05(tMWST2X))

                                ' A total that compares as 0 skips the rounding check and prints 0
                                ' instead.
                                If tTotalinkl <> Nothing Then

                                    ' The rounding check runs only outside akonto-at-end mode.
                                    If bolAkontoSchluss = False Then
                                        'zwingend den Betrag runden

                                        If dblBetragDBFW = Nothing Then


                                            ' The printed total must equal the booked amount. If
                                            ' they differ after rounding to two places, the
                                            ' difference gets its own "Rundungsdifferenz" line and
                                            ' tTotalinkl is replaced by dblBetragDB. Example:
                                            ' 500.10 computed against 500.05 booked prints 0.05,
                                            ' then a total of 500.05. The label is fixed German
                                            ' text.
                                            If System.Math.Round(tTotalinkl, 2) <> System.Math.Round(dblBetragDB, 2) Then

                                                ' AnzZvEBetr blank lines come before the rounding
                                                ' line and again before the final total.
                                                ZeileSchreibenXMLleer(AnzZvEBetr)
                                                InsertTotal(tTotalinkl - dblBetragDB, "Rundungsdifferenz", strCode)
                                                tTotalinkl = dblBetragDB

                                            End If
                                        Else

                                            ' On the foreign-currency side, the booked amount
                                            ' passes through fncConvertToDec05 before the
                                            ' comparison, instead of being taken as a plain
                                            ' two-decimal value.
                                            If System.Math.Round(tTotalinkl, 2) <> fncConvertToDec05(dblBetragDBFW) Then

                                                ZeileSchreibenXMLleer(AnzZvEBetr)
                                                InsertTotal(tTotalinkl - dblBetragDBFW, "Rundungsdifferenz", strCode)
                                                tTotalinkl = dblBetragDBFW

                                            End If
                                        End If

                                    End If

                                    ' The internal layout puts a single rule above the final
                                    ' total.
                                    If bolRechnungIntern Then        'Faktura aus der Organisation Demo schreiben

                                        ClearArrayXML()
                                        arrString(0) = tLinieEinfach
                                        ZeileSchreibenXML(1, arrString, hSchrift, arrTab, arrTabArt)

                                    End If


                                    ' These blank lines come before the final total in every case.
                                    ZeileSchreibenXMLleer(AnzZvEBetr)
                                    ' With both flags True, the total is printed under TtzTotal2,
                                    ' for foreign and domestic invoices alike.
                                    If bolAkontoSchluss = True And bolAkontoZahlungen = True Then
                                        If bolAusland Then
                                            InsertTotal(tTotalinkl, TtzTotal2, strCode)
                                        Else
                                            InsertTotal(tTotalinkl, TtzTotal2, strCode)
                                        End If

                                    Else
                                        ' Negative totals use the second label variant
                                        ' (TtTotalomwst2, TtTotalinkl2). Foreign invoices take the
                                        ' TtTotalomwst labels, all others the TtTotalinkl labels.
                                        If bolAusland Then
                                            ' Example: a credit of -120.00 on a foreign invoice
                                            ' uses TtTotalomwst2.
                                            If tTotalinkl >= 0 Then
                                                InsertTotal(tTotalinkl, TtTotalomwst, strCode)
                                                InsertUnterstreichen(TtTotalomwst)
                                            Else
                                                InsertTotal(tTotalinkl, TtTotalomwst2, strCode)
                                                InsertUnterstreichen(TtTotalomwst2)
                                            End If
                                        Else
                                            If tTotalinkl >= 0 Then
                                                InsertTotal(tTotalinkl, TtTotalinkl, strCode)
                                                InsertUnterstreichen(TtTotalinkl)
                                            Else
                                                InsertTotal(tTotalinkl, TtTotalinkl2, strCode)
                                                InsertUnterstreichen(TtTotalinkl2)
                                            End If
                                        End If
                                    End If
                                Else
                                    ' A total of 0 is still printed, always with the TtTotalinkl
                                    ' label.
                                    InsertTotal(0, TtTotalinkl, strCode)
                                End If

                                ' This block reads the akonto amounts again and prints a second
                                ' final total after them.
                                If (bolAkontoSchluss = True) And (bolAkontoZahlungen = True) Then

                                    bolAkontoDrucken = True

                                    ' Wird berechnet, um den Akonto abzubuchen
                                    tMWST1 = 0.0#
                                    ' The VAT amounts are zeroed before the akonto amounts are
                                    ' read again.
                                    tMWST2 = 0.0#
                                    tMWST1X = 0.0#
                                    tMWST2X = 0.0#

                                    ' Akontozahlungen Schweiz
                                    strFamilieName = "(LeistungenCode>=800000 and LeistungenCode <=899999) and MWSTCode in (0, 1, 6, 7, 9)"
                                    BillingCalculations(MyDs, strFamilieName, takonto0)
                                    ' Akontozahlungen Schweiz
                                    strFamilieName = "(LeistungenCode>=800000 and LeistungenCode <=899999) and MWSTCode in (2, 4)"
                                    BillingCalculations(MyDs, strFamilieName, takonto1)
                                    ' Akontozahlungen Schweiz
                                    strFamilieName = "(LeistungenCode>=800000 and LeistungenCode <=899999) and MWSTCode in (3, 5)"
                                    BillingCalculations(MyDs, strFamilieName, takonto2, tverrL2X)

                                    ' Ausländische Kunden
                                    If bolAusland = True Then
                                        strFamilieName = "(LeistungenCode>=800000 and LeistungenCode <=899999)"
                                    Else
                                        strFamilieName = "(LeistungenCode>=800000 and LeistungenCode <=899999) and MWSTCode in (8)"
                                    End If

                                    BillingCalculations(MyDs, strFamilieName, takonto3, 0, bolAusland)

                                    ' Rounds to the nearest 0.05. Example: 123.37 times 20 is
                                    ' 2467.4, which rounds to 2467, and 2467 divided by 20 gives
                                    ' 123.35.
                                    tzTotal2 = System.Math.Round((tTotalinkl + fncConvertToDec05(takonto0 + takonto1 + takonto2 + takonto3)) * 20) / 20


                                    If dblBetragDBFW = Nothing Then

                                        ' The comparison here is exact, without rounding to two
                                        ' places.
                                        If tzTotal2 <> dblBetragDB Then
                                            ZeileSchreibenXMLleer(AnzZvEBetr)
                                            InsertTotal(tzTotal2 - dblBetragDB, "Rundungsdifferenz", strCode)
                                            tTotalinkl = dblBetragDB

                                        End If


                                    Else

                                        If tzTotal2 <> fncConvertToDec05(dblBetragDBFW) Then

                                            ZeileSchreibenXMLleer(AnzZvEBetr)
                                            InsertTotal(tzTotal2 - dblBetragDBFW, "Rundungsdifferenz", strCode)
                                            tTotalinkl = dblBetragDBFW

                                        End If
                                    End If

                                    ' Blank lines come before the second final total.
                                    ZeileSchreibenXMLleer(AnzZvEBetr)
                                    If bolAusland Then
                                        If tzTotal2 >= 0 Then
                                            InsertTotal(tzTotal2, TtTotalomwst, strCode)
                                        Else
                                            InsertTotal(tzTotal2, TtTotalomwst2, strCode)
                                        End If
                                    Else
                                        If tzTotal2 >= 0 Then
                                            InsertTotal(tzTotal2, TtTotalinkl, strCode)

                                        Else
                                            InsertTotal(tzTotal2, TtTotalinkl2, strCode)
                                        End If
                                    End If
                                End If

                            Else

                                ' The reminder branch writes one table instead of the line
                                ' listing: invoice number, invoice date, due date and amount.
                                Dim strFaktDatE As String = ""
                                Dim strFaktDatM As String = ""
                                Dim strFaktBetrag As String = ""

                                Dim sngFaktBetrag As Double = 0
                                Dim dblMWST2 As Double = 0

                                'Kopfdaten
                                If IsDBNull(dView(0).Row("FakturenDatum")) = False Then
                                    ' strFaktDatE is FakturenDatum converted to text in the
                                    ' current culture.
                                    strFaktDatE = dView(0).Row("FakturenDatum")
                                    If (tMahnTage <> Nothing) Then

                                        ' The reminder's due date is FakturenDatum plus tMahnTage
                                        ' days, as culture text: tMahnTage 30 gives the date 30
                                        ' days after the invoice date.
                                        If Not Single.IsNaN(CSng(tMahnTage)) Then
                                            strFaktDatM = CDate(dView(0).Row("FakturenDatum")).AddDays(tMahnTage)
                                        End If
                                    End If
                                End If
                                If IsDBNull(dView(0).Row("FakturenBetrag")) = False Then
                                    sngFaktBetrag = dView(0).Row("FakturenBetrag")
                                End If
                                If IsDBNull(dView(0).Row("MWSTB1")) = False Then
                                    dblMWST2 = dView(0).Row("MWSTB1")
                                End If
                                If IsDBNull(dView(0).Row("MWSTB2")) = False Then
                                    dblMWST2 = dView(0).Row("MWSTB2")
                                End If

                                ' Total inkl MWST
                                dblBetrag = sngFaktBetrag

                                If IsDBNull(dView(0).Row("Code")) = False Then
                                    ' The amount column holds the currency code, three spaces and
                                    ' the formatted amount; a zero amount shows the code only.
                                    strFaktBetrag = dView(0).Row("Code") & "   "
                                End If

                                If dblBetrag <> 0.0# Then
                                    ' Example: code "CHF" and amount 1234.5 give "CHF   1,234.50"
                                    ' under an English culture.
                                    strFaktBetrag = strFaktBetrag & dblBetrag.ToString("n")
                                End If


                                ' Two blank rows come before the reminder table.
                                ZeileSchreibenXMLleer(2)

                                ClearArrayXML()
                                ' iAnzTab counts the filled columns and serves as the column count
                                ' for ZeileSchreibenXML.
                                iAnzTab = 0

                                ' Empty headings are skipped and the arrays close up, but each
                                ' item keeps its own tab position, lRandMahnung1 to lRandMahnung4.
                                If Not tMahnung1 = Nothing Then
                                    ' Example: with tMahnung2 blank, headings 1, 3 and 4 go into
                                    ' slots 0 to 2 with tabs lRandMahnung1, lRandMahnung3 and
                                    ' lRandMahnung4.
                                    arrString(iAnzTab) = tMahnung1
                                    arrTab(iAnzTab) = lRandMahnung1
                                    iAnzTab = iAnzTab + 1
                                End If

                                If Not tMahnung2 = Nothing Then
                                    arrString(iAnzTab) = tMahnung2
                                    arrTab(iAnzTab) = lRandMahnung2
                                    iAnzTab = iAnzTab + 1
                                End If


                                If Not tMahnung3 = Nothing Then
                                    arrString(iAnzTab) = tMahnung3
                                    arrTab(iAnzTab) = lRandMahnung3
                                    iAnzTab = iAnzTab + 1
                                End If

                                If Not tMahnung4 = Nothing Then
                                    arrString(iAnzTab) = tMahnung4
                                    arrTab(iAnzTab) = lRandMahnung4
                                    iAnzTab = iAnzTab + 1
                                End If


                                ' This writes the heading row with as many columns as headings
                                ' were filled.
                                ZeileSchreibenXML(iAnzTab, arrString, hSchrift, arrTab, arrTabArt, 0, True)

                                ZeileSchreibenXMLleer(1)
                                ClearArrayXML()
                                iAnzTab = 0

                                If strFakNr <> Nothing Then
                                    arrString(iAnzTab) = strFakNr
                                    arrTab(iAnzTab) = lRandMahnung1
                                    iAnzTab = iAnzTab + 1
                                End If
                                If strFaktDatE <> Nothing Then
                                    arrString(iAnzTab) = strFaktDatE
                                    arrTab(iAnzTab) = lRandMahnung2
                                    iAnzTab = iAnzTab + 1
                                End If

                                If strFaktDatM <> Nothing Then
                                    arrString(iAnzTab) = strFaktDatM
                                    arrTab(iAnzTab) = lRandMahnung3
                                    iAnzTab = iAnzTab + 1
                                End If

                                If strFaktBetrag <> Nothing Then
                                    arrString(iAnzTab) = strFaktBetrag
                                    arrTab(iAnzTab) = lRandMahnung4
                                    iAnzTab = iAnzTab + 1
                                End If


                                ' The value row uses the same compacting, so a missing date or
                                ' amount shifts the later values one slot left.
                                ZeileSchreibenXML(iAnzTab, arrString, hSchrift, arrTab, arrTabArt, 0, True)


                                ' An AnzZvMahnTage of 0 falls back to 2.
                                If AnzZvMahnTage <> 0 AndAlso Not Single.IsNaN(AnzZvMahnTage) Then
                                    ZeileSchreibenXMLleer(AnzZvMahnTage)
                                Else
                                    ZeileSchreibenXMLleer(2)
                                End If

                                ClearArrayXML()

                                If tMahnung5 <> Nothing Then
                                    ' tMahnung5 is followed by today's date in the current
                                    ' culture's short format.
                                    arrString(0) = tMahnung5 & " " & Date.Today
                                    ZeileSchreibenXML(1, arrString, hSchrift, arrTab, arrTabArt)
                                End If

                            End If

                            ' The footer starts after the arrays are cleared and one blank row is
                            ' written.
                            ClearArrayXML()
                            iAnzTab = 0

                            ZeileSchreibenXMLleer(1)

                            ' Footer order: tFuss1 rows with the tabs cleared above, tFuss11 rows
                            ' at lrandFuss, then tFuss21 rows after another clear.
                            For i = (LBound(tFuss1)) To (UBound(tFuss1))
                                If tFuss1(i) <> Nothing Then
                                    ' Footer rows are two-column calls with only the first string
                                    ' set.
                                    arrString(0) = tFuss1(i)
                                    ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                End If
                            Next

                            ' The tFuss11 rows use lrandFuss as their only tab.
                            arrTab(0) = lrandFuss

                            For i = (LBound(tFuss11)) To (UBound(tFuss11))
                                If tFuss11(i) <> Nothing Then
                                    arrString(0) = tFuss11(i)
                                    ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                End If
                            Next

                            ' Clearing again removes the lrandFuss tab before the tFuss21 rows.
                            ClearArrayXML()

                            For i = (LBound(tFuss21)) To (UBound(tFuss21))
                                If tFuss21(i) <> Nothing Then
                                    arrString(0) = tFuss21(i)

                                    ZeileSchreibenXML(2, arrString, hSchrift, arrTab, arrTabArt)
                                End If
                            Next

                            ' Close writes the edited package to strSavePath. It must come before
                            ' Process.Start below, which hands the same file to another program.
                            _WordDokument.Close()
                            ' Dispose releases the package, so the file is free for the program
                            ' started below.
                            _WordDokument.Dispose()

                            ' Document drucken
                            If cbDirektDoc.Checked Then

                                ' The same print request is used as for existing documents.
                                Dim psi As New ProcessStartInfo

                                ' Instruct the program to print the file:

                                psi.UseShellExecute = True
                                psi.Verb = "print"

                                psi.WindowStyle = ProcessWindowStyle.Hidden

                                ' Next, we'll give it the path to the file we wish to open and finally call the Start method to execute the command:

                                psi.FileName = strSavePath

                                Try
                                    Process.Start(psi)
                                Catch ex As Exception

                                    MsgBox("Fehler beim Drucken des Dokumentes (1): " & strSavePath & " : " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                                End Try


                            Else

                                Try
                                    ' The new document is opened with its registered program; a
                                    ' failure shows a message and the loop continues.
                                    Process.Start(strSavePath)
                                Catch ex As Exception
                                    MsgBox("Fehler beim Öffnen des Dokumentes (1): " & strSavePath & " : " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                                End Try
                            End If

                        Else
                            ' An invoice number without data ends the whole run here; later
                            ' numbers in the range are not processed.
                            MsgBox("Keine Daten vorhanden!", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung")
                            Exit For
                        End If

                    Catch ex As Exception
                        ' An error while building ends this invoice with a message. The loop still
                        ' creates the payment slips and moves on to the next number.
                        MsgBox("Fehler beim Erstellen des Dokumentes: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")

                    End Try
                    ' Payment slips follow the document when the template sets BESR to "1" and
                    ' cbOhneEZ is unchecked.
                    If txtBESR = "1" Then
                        ' Payment slips are created for the new document, after it has been closed
                        ' and printed or opened.
                        If Not cbOhneEZ.Checked Then
                            If intVonFakNr = intBisFakNr Then
                                ' False as the second argument marks a single invoice, True a
                                ' range.
                                BESRerstellen(intVar, False, False)
                            Else
                                BESRerstellen(intVar, True, False)
                            End If
                        End If
                    End If
                End If
            End If

        Next

    End Sub

End Class
