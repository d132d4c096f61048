' Posts the revenue lines of one invoice into a Sage 50 client through SesamFibuSDK, next to three
' smaller helpers: a menu-name lookup, a German setup for an Infragistics spell checker and two
' date-to-text formatters. ErtraegeBuchenSage logs in to the client and reads the invoice's report
' rows from SQL Server. It groups them by ledger account, rate window and VAT code and adds one
' tax posting per group to a single document. It then adds a counter posting on the debtor
' account, gives the document a number derived from the invoice number, inserts it and flags the
' invoice row as transferred. Shared state comes from module-level globals such as
' myConnectionString, gMandantBuchhaltung and gUserId, and errors are mostly reported with MsgBox
' rather than thrown.
Imports System.Data.SqlClient
Partial Module ModuleTools


    ''' <summary>
    ''' Returns the MenuName of the mMenu2 row with the given id. It returns an empty string when
    ''' the id is zero or negative, when no row matches or when the column is null. If several rows
    ''' match, the last one read wins. Query errors are shown in a message box and also yield the
    ''' empty string. The Open call sits outside the Try, so a connection failure reaches the caller
    ''' instead.
    ''' </summary>
    Function LesenMenuName(ByVal intMenuId As Integer) As String
        Dim strMenuName As String = ""

        Dim myConnectionDB As New SqlConnection
        Dim mySqlCommand As New SqlCommand
        Dim mySqlDataReader As SqlDataReader

        ' Ids of zero or below skip the database entirely and return the empty default.
        If intMenuId > 0 Then
            myConnectionDB.ConnectionString = myConnectionString

            myConnectionDB.Open()
            Try
                Dim strSQLCommand As String = "Select MenuName from mMenu2 "
                strSQLCommand += " where MenuId = @MenuId"
                mySqlCommand.Connection() = myConnectionDB
                mySqlCommand.CommandText = strSQLCommand
                ' The id goes in as a parameter rather than being concatenated into the SQL text.
                mySqlCommand.Parameters.AddWithValue("@MenuId", intMenuId)
                mySqlDataReader = mySqlCommand.ExecuteReader
                While mySqlDataReader.Read()
                    If Not (mySqlDataReader.IsDBNull(0)) Then
                        strMenuName = mySqlDataReader.GetString(0)
                    End If
                End While
                mySqlDataReader.Close()

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            ' Closed after the Try, so it also runs when the query failed and the message was
            ' shown.
            myConnectionDB.Close()
        End If

        Return strMenuName
    End Function



    ''' <summary>
    ''' Points the given spell checker at a user dictionary in the document folder and at a German
    ''' main dictionary under the application's BIN folder. It then replaces the dialog's resource
    ''' strings with German texts. gstrHauptPfad is overwritten as a side effect, so other code
    ''' reading that global sees the freshly read path.
    ''' </summary>
    Public Sub UltraSpellChecker_deutsch(ByVal UltraSpellCheckerSIEMI As Infragistics.Win.UltraWinSpellChecker.UltraSpellChecker)

        gstrHauptPfad = LesenPfadDokumente()
        ' A path equal to the drive root gets a hint to set the document path, and the method
        ' returns before any dictionary is assigned, leaving the checker unconfigured.
        If gstrHauptPfad = "C:\" Then
            MsgBox("Bitte Dokumentenpfad in Firma bearbeiten angeben! Ohne den Datenpfad können keine neuen Wörter ins Wörterbuch aufgenommen werden!",
                   MsgBoxStyle.Information, "SIEMI")
            Exit Sub
        End If

        Try

            ' Both paths are built by plain concatenation, so gstrHauptPfad and gPfadAnwendung
            ' must already end with a backslash.
            UltraSpellCheckerSIEMI.UserDictionary = gstrHauptPfad & "SIEMI_Woerterbuch.dic"
            UltraSpellCheckerSIEMI.Dictionary = gPfadAnwendung & "BIN\de-german-v2-whole.dict"

            UltraSpellCheckerSIEMI.SpellOptions.LanguageParser = Infragistics.Win.UltraWinSpellChecker.LanguageType.German

            'language customization 
            Dim LSCustomizer As Infragistics.Shared.ResourceCustomizer =
                Infragistics.Win.UltraWinSpellChecker.Resources.Customizer


            'Customize Spell Check Dialog
            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm", "Wörterbuch")

            ' These calls go to the library's shared Resources.Customizer rather than to this
            ' checker instance. The texts therefore apply to every spell check dialog and context
            ' menu the library shows, and calling the method again just sets the same values once
            ' more.
            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_AccessibleDescription", "Rechtschreibprüfung")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btAddToDictionary", "Hinzufügen")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btAddToDictionary_AccessibleDescription", "Text zum Wörterbuch hinzufügen")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btChange", "Ändern")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btChange_AccessibleDescription", "Änderung übernehmen")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btChangeAll", "Alle ändern")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btChangeAll_AccessibleDescription", "Autokorrektur")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btClose_1", "Abbrechen")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btClose_1_AccessibleDescription", "Änderungen löschen")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btClose_2", "Schliessen")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btClose_2_AccessibleDescription", "Rechtschreibprüfung schliessen.")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btIgnoreAll", "Alle ignorieren")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btIgnoreAll_AccessibleDescription", "Ignore all instances of the current error.")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btIgnoreOnce_1", "Einmal ignorieren")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btIgnoreOnce_1_AccessibleDescription", "Einmal Fehler ignorieren.")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btIgnoreOnce_2", "Fortsetzen")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btIgnoreOnce_2_AccessibleDescription", "Rechtschreibprüfung fortsetzen.")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btUndo", "Rückgängig")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_btUndo_AccessibleDescription", "Letzte Änderung wiederrufen.")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_Ellipsis", "...")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_lbChangeTo", "Ändern zu:")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_lbChangeTo_AccessibleDescription", "Aktuellen Fehler ändern.")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_lbErrorsFound", "Rechtschreibfehler gefunden")

            LSCustomizer.SetCustomizedString(
                "LS_SpellCheckForm_lbSuggestions", "1 Einstellung ändern")

            LSCustomizer.SetCustomizedString(
                "SpellCheckerContextSubMenuItem_MoreSuggestions", "Einstellungen ändern")

        Catch ex As Exception
            ' The failure message appears only while gWoerterbuchAus is 0. Otherwise the exception
            ' is swallowed and the checker keeps whatever settings were applied before the failing
            ' step.
            If gWoerterbuchAus = 0 Then
                MsgBox("Dokumentenpfad nicht möglich. Das Wörterbuch ist nicht aktiv!", MsgBoxStyle.Information, "SIEMI")
            End If
        End Try

    End Sub

    'Buchen von einzelne Rapporte / nicht Pauschal - Saldosteuersatz
    Function ErtraegeBuchenSage(ByVal _strPW As String, ByVal _intFakNr As Integer, ByVal _dtBuchDatum As Date, ByVal _strBuchungsText As String,
                                ByVal _intFibuKontoDebi As Integer, ByVal _dblZahlungsBetrag As Double, ByVal _strFakturenArt As Char, ByVal _strAusland As Char,
                                ByVal _bolSaldosatz As Boolean) As Boolean

        ' Despite its name, bolFehler holds the success flag: it starts True and every failure
        ' sets it False before leaving. Only the last statement copies it into the return value.
        ' An early Exit Function returns the function's default False, so True comes back only
        ' when the run reached the end, including the flag update on mRechnung.
        Dim bolFehler As Boolean = True

        ' One OMandant carries the login and supplies the document, tax and account objects used
        ' below. The document in bufBeleg collects all postings and is written to the client only
        ' when Einfügen runs near the end.
        Dim mfmMandantFibu As SesamFibuSDK.OMandant = New SesamFibuSDK.OMandant
        Dim bufBeleg As SesamFibuSDK.OBeleg
        Dim usUStCode As SesamFibuSDK.OSteuer

        Dim myConnectionDB As New SqlConnection
        Dim mySqlCommand As New SqlCommand
        Dim mySqlDataReader As SqlDataReader
        Dim strSQLCommand As String
        Dim intKostenart As Integer
        Dim intKostenstelle As Integer
        Dim dblAnz As Double
        Dim dblLeistungenFaktor As Double
        Dim dblAnsatz As Double
        Dim dblMwSt1 As Double
        Dim intMwStId As Integer
        Dim intWaehrungId As Integer
        Dim dblWaehrungsFaktor As Double
        Dim intMwStCode As Integer
        Dim intMwStCodeLast As Integer
        Dim intFibuKontoLast As Integer
        Dim intFibuKonto As Integer
        ' Despite its name, intKostenstelleLast stores the rate window (intKontoParameter 1 or 2)
        ' of the group being accumulated, not a cost centre.
        Dim intKostenstelleLast As Integer
        Dim dblSatz As Double
        Dim dblSkontoProzent As Double
        Dim dblProAnzahl As Double
        Dim dblMwSt2 As Double
        Dim strExportCode As String = ""
        Dim strExportCodeLast As String = ""
        Dim strExportCode2 As String = ""
        Dim cIsImport As Char
        Dim dblBetrag As Double
        Dim dblSteuer As Double
        ' dblMWST accumulates the net amounts of the current group and dblMWSTSaldosatz the tax on
        ' them. Both are reset after each group is posted.
        Dim dblMWST As Double
        Dim dblMWSTSaldosatz As Double
        Dim intLeistungenCode As Integer
        Dim dtRapportedatum As Date
        Dim dtMWSTVon2 As Date
        Dim dtMWSTBis2 As Date
        Dim strEigeneIdent As String
        Dim strFibuKontoGegen As String

        Dim dblBetrag1 As Double
        Dim dblBetrag1Total As Double
        ' Signed sum of net plus tax over every posting. The counter posting on the debtor account
        ' books its opposite.
        Dim dblBetragTotal As Double
        ' Sum of all currency-converted amounts. It decides whether the counter posting carries a
        ' converted amount too.
        Dim dblBetragTotaleDiff As Double
        ' Running sums of the rounded, signed net and tax already posted. They are needed to
        ' compute the gap that the last group absorbs.
        Dim dblMWSTBasis As Double
        Dim dblMWSTBasisSaldosatz As Double
        Dim dblBetrag1Saldosatz As Double
        Dim dblBetragTotalSaldosatz As Double
        Dim bolSoll As Boolean
        Dim bolBuchungAktiv As Boolean
        Dim lngFehlerNr As Integer

        'festlegen des Paramenters in Sage 50 Mandant
        Dim intKontoParameter As Integer

        ' The timestamp is held as text, so the Date is converted with the current culture here.
        ' That text is what the final UPDATE sends as @UpdatedDate.
        Dim dtTimeBuchung As String = Date.Now

        Dim dblZahlungsBetrag As Double = _dblZahlungsBetrag

        'Login 
        Try
            ' Login returns a status code where 0 means success. On failure the function leaves
            ' before any database connection is opened.
            If mfmMandantFibu.Login(2, gMandantBuchhaltung, _strPW) <> 0 Then
                MsgBox("Sage 50 Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "SIEMI")
                bolFehler = False
                Exit Function
            End If
        Catch e As Exception
            bolFehler = False
            MsgBox("Fehler beim Öffnen des Sage 50 Mandanten!", MsgBoxStyle.Critical, "SIEMI")
            Exit Function
        End Try


        myConnectionDB.ConnectionString = myConnectionString

        ' The connection is opened and the reader started outside the large Try. An exception in
        ' either therefore propagates to the caller instead of being shown by the Catch below.
        myConnectionDB.Open()

        ' Columns are read by position below, so their order here matters: 0 code, 1 account, 3
        ' cost centre, 9 currency factor, 10 VAT code, 11/12 the two rates, 13/14 the second
        ' rate's window, 15/16 the two tax codes, 17 InklExkl, 18 report date, 19 ProAnzahl, 20
        ' Rabatt. Sorting by account and date keeps each account's rows contiguous. VAT code is
        ' not sorted, so rows of one account alternating between codes produce several separate
        ' postings.
        strSQLCommand = "SELECT mLeistungen.LeistungenCode, mLeistungen.FibuKonto, mLeistungen.Kostenart, mLeistungen.Kostenstelle, A.Anzahl, A.LeistungenFaktor, A.AnsatzBetrag, A.MWSTId, A.WaehrungId, A.WaehrungFaktor, dMWST.MWSTCode, dMWST.Satz, dMWST.Satz2, dMwst.vonDatumSatz2, dMWST.BisDatumSatz2, dMWST.ExportCode, dMWST.ExportCode2, dMWST.InklExkl, A.RapporteDatum, A.ProAnzahl, A.Rabatt " _
            & "FROM ((mRapporte A INNER JOIN mProjekte ON A.ProjekteID = mProjekte.ProjekteId) " _
            & "INNER JOIN mLeistungen ON A.LeistungenId = mLeistungen.LeistungenId) " _
            & "INNER JOIN dMWST ON A.MwstId = dMWST.Mwstid Where A.FakturenNummer = @FakNr " _
            & "order by mLeistungen.FibuKonto DESC, A.Rapportedatum ASC"


        mySqlCommand.Connection = myConnectionDB
        mySqlCommand.CommandText = strSQLCommand
        mySqlCommand.Parameters.AddWithValue("@FakNr", _intFakNr)
        mySqlDataReader = mySqlCommand.ExecuteReader
        Try
            ' Every accumulator starts at zero. A zero in the three "Last" fields means no group
            ' has started yet.
            intMwStCode = 0
            intMwStCodeLast = 0
            intFibuKonto = 0
            intFibuKontoLast = 0
            intKontoParameter = 0
            intKostenstelleLast = 0
            dblBetrag = 0
            dblMWST = 0
            dblMWSTSaldosatz = 0
            dblMWSTBasis = 0
            dblMWSTBasisSaldosatz = 0
            dblBetragTotal = 0
            dblSkontoProzent = 0
            dblProAnzahl = 0
            dblBetrag1 = 0
            dblBetrag1Saldosatz = 0
            dblBetrag1Total = 0
            dblBetragTotalSaldosatz = 0
            dblBetragTotaleDiff = 0

            bolBuchungAktiv = False

            'Buchungskopf definieren
            'nicht konvertierter Datenexport

            bufBeleg = mfmMandantFibu.NeuBeleg
            usUStCode = mfmMandantFibu.NeuSteuer

            bolBuchungAktiv = True


            intKontoParameter = 0
            intKostenstelleLast = 0

            While mySqlDataReader.Read()
                ' The document and tax objects are created once before the loop. This branch
                ' creates new ones only after bolBuchungAktiv was cleared, which in this method
                ' happens only after the insert past the loop.
                If Not (bolBuchungAktiv) Then
                    'Buchungskopf definieren
                    'nicht konvertierter Datenexport

                    bufBeleg = mfmMandantFibu.NeuBeleg
                    usUStCode = mfmMandantFibu.NeuSteuer

                    bolBuchungAktiv = True
                End If

                'Rapporte von Datum bis sortieren und Anpassen
                'Fall Rapporte passen nicht mehr in die MwSt-Sätze, Anpassung anhand der Rapportedaten 
                'Haupsache immer nur ein MwSt-Satz pro Buchungscode zu buchen. 
                If Not (mySqlDataReader.IsDBNull(1)) Then
                    ' A null account keeps the previous row's account, so such a row joins the
                    ' current group.
                    intFibuKonto = mySqlDataReader.GetInt32(1)
                    ' The first row seeds the group key, so no posting happens on it.
                    If intFibuKontoLast = 0 Then
                        intFibuKontoLast = intFibuKonto
                    End If
                End If

                ' A missing or unreadable window boundary falls back to the fixed early date. With
                ' both bounds at that date, a report can fall into the second-rate window only if
                ' it carries that same date.
                If Not (mySqlDataReader.IsDBNull(13)) Then
                    Try
                        dtMWSTVon2 = mySqlDataReader.GetDateTime(13)

                    Catch ex As Exception
                        dtMWSTVon2 = "01.01.1900"
                    End Try
                Else
                    dtMWSTVon2 = "01.01.1900"
                End If
                If Not (mySqlDataReader.IsDBNull(14)) Then
                    Try
                        dtMWSTBis2 = mySqlDataReader.GetDateTime(14)

                    Catch ex As Exception
                        dtMWSTBis2 = "01.01.1900"
                    End Try
                Else
                    dtMWSTBis2 = "01.01.1900"
                End If
                ' A null or unreadable report date uses the same fallback, which places it outside
                ' any real window.
                If Not (mySqlDataReader.IsDBNull(18)) Then
                    Try
                        dtRapportedatum = mySqlDataReader.GetDateTime(18)
                    Catch ex As Exception
                        dtRapportedatum = "01.01.1900"
                    End Try
                Else
                    dtRapportedatum = "01.01.1900"
                End If
                If Not (mySqlDataReader.IsDBNull(10)) Then
                    intMwStCode = mySqlDataReader.GetInt32(10)
                Else
                    intMwStCode = 0
                End If
                ' Report dates inside the inclusive window of the second rate select parameter 2,
                ' and all others select 1. For example, with a window ending on the 30th, a report
                ' on the 30th gets 2 and one on the next day gets 1.
                If dtRapportedatum >= dtMWSTVon2 And dtRapportedatum <= dtMWSTBis2 Then
                    intKontoParameter = 2
                Else
                    intKontoParameter = 1
                End If
                ' Zero is never a real parameter value, so this fires only for the first row.
                If intKostenstelleLast = 0 Then
                    intKostenstelleLast = intKontoParameter
                End If

                ' A VAT code of 0, also used for null, counts as "not started". A group whose code
                ' is 0 therefore adopts the next row's code instead of breaking.
                If intMwStCodeLast = 0 Then
                    intMwStCodeLast = intMwStCode
                End If

                ' A change in account, rate window or VAT code closes the previous group. At this
                ' point only the key columns of the current row have been read. Cost centre,
                ' currency factor and tax code still hold the last row of the previous group,
                ' which is what the posting below uses.
                If intFibuKonto <> intFibuKontoLast Or
                    intKontoParameter <> intKostenstelleLast Or
                    intMwStCode <> intMwStCodeLast Then

                    ' Groups whose net total is within one cent of zero are not posted. Their key
                    ' still moves on below, and their net and tax amounts are discarded.
                    If Math.Abs(dblMWST) > 0.01 Then
                        ' Rounds to the nearest 0.05: 12.34 × 20 = 246.8 → 247 → 12.35. Math.Round
                        ' defaults to round-half-to-even, so exact halves go to the even multiple.
                        dblMWST = Math.Round((dblMWST * 20)) / 20
                        dblMWSTSaldosatz = Math.Round((dblMWSTSaldosatz * 20)) / 20

                        'Gutschrift Laufnummer = 2 / Rechnung Laufnummer = 1 oder leer
                        If _strFakturenArt = "2" Then
                            dblMWST = -dblMWST
                            dblMWSTSaldosatz = -dblMWSTSaldosatz
                        End If
                        dblMWSTBasis += dblMWST
                        dblMWSTBasisSaldosatz += dblMWSTSaldosatz

                        dblBetragTotal += dblMWST + dblMWSTSaldosatz
                        ' Positive net goes to Soll. Zero or negative net goes to Haben with both
                        ' amounts made positive, so only the side carries the sign.
                        If dblMWST > 0.01 Then
                            bolSoll = True
                        Else
                            dblMWST = Math.Abs(dblMWST)
                            dblMWSTSaldosatz = Math.Abs(dblMWSTSaldosatz)
                            bolSoll = False
                        End If

                        ' Converted amounts are computed only when the currency factor differs
                        ' from 1, rounded to cents; for example 1000.00 × 0.95 = 950.00. Their sum
                        ' feeds the converted amount of the counter posting.
                        If dblWaehrungsFaktor <> 1 Then
                            dblBetrag1 = Math.Round(dblMWST * dblWaehrungsFaktor, 2)
                            dblBetrag1Saldosatz = Math.Round(dblMWSTSaldosatz * dblWaehrungsFaktor, 2)
                            dblBetrag1Total += dblBetrag1
                            dblBetragTotalSaldosatz += dblBetrag1Saldosatz
                            dblBetragTotaleDiff += (dblBetrag1 + dblBetrag1Saldosatz)
                        End If

                        'Lesen Fibukonto
                        lngFehlerNr = CType(mfmMandantFibu.NeuKonto, SesamFibuSDK.OKonto).Lesen(intFibuKontoLast)
                        ' The account of the group being closed must exist in the client. A
                        ' non-zero status aborts the whole run while nothing has been inserted
                        ' yet, and the invoice stays unflagged.
                        If lngFehlerNr <> 0 Then
                            MsgBox("Fibukonto kann nicht gelesen werden! (" & lngFehlerNr & ")", MsgBoxStyle.Critical, "SIEMI")
                            ' intLeistungenCode here is the code of the previous group's last row,
                            ' because the current row's code is read only after this block.
                            MsgBox("Fibukonto: " & intFibuKontoLast & " Leistungscode: " & intLeistungenCode, MsgBoxStyle.Critical, "SIEMI")
                            bolFehler = False
                            Exit Function
                        End If

                        ' The posting is made on the group's account. A positive cost centre from
                        ' the last row goes into the second identifier; otherwise it stays empty.
                        strEigeneIdent = CType(intFibuKontoLast, String)
                        If intKostenstelle > 0 Then
                            strFibuKontoGegen = CType(intKostenstelle, String)
                        Else
                            strFibuKontoGegen = ""
                        End If

                        'Steuercode raussuchen (Export, Solid usw.)
                        lngFehlerNr = usUStCode.Lesen(strExportCodeLast)
                        ' strExportCodeLast is the tax code chosen for the group's last row,
                        ' either the rate-window variant or the foreign code. It must exist as a
                        ' tax key in the client.
                        If lngFehlerNr <> 0 Then
                            MsgBox("Steuerschlüssel in Sage 50 nicht vorhanden! (" & lngFehlerNr & ") - " & strExportCodeLast, MsgBoxStyle.Critical, "SIEMI")
                            bolFehler = False
                            Exit Function
                        End If

                        ' With the flat-rate option, net and tax go in as one combined amount, for
                        ' example 1000.00 + 77.00 = 1077.00, with a zero where the other branch
                        ' passes the tax. Without it, net and tax are passed separately.
                        If _bolSaldosatz = True Then
                            lngFehlerNr = bufBeleg.BuchenSt(_dtBuchDatum, bolSoll, strEigeneIdent, strFibuKontoGegen,
                                                            _strBuchungsText, dblMWST + dblMWSTSaldosatz, dblBetrag1 + dblBetrag1Saldosatz, New Decimal(0), usUStCode)
                            If lngFehlerNr = 0 Then
                            Else
                                MsgBox("Fehler in den Einzelbuchungen Saldosatz: " & lngFehlerNr, MsgBoxStyle.Critical, "SIEMI")
                                bolFehler = False
                                Exit Function
                            End If
                        Else
                            lngFehlerNr = bufBeleg.BuchenSt(_dtBuchDatum, bolSoll, strEigeneIdent, strFibuKontoGegen,
                                                            _strBuchungsText, dblMWST, dblBetrag1, dblMWSTSaldosatz, usUStCode)

                            If lngFehlerNr <> 0 Then
                                MsgBox("Fehler in den Einzelbuchungen: " & lngFehlerNr, MsgBoxStyle.Critical, "SIEMI")
                                bolFehler = False
                                Exit Function
                            End If
                        End If

                    End If

                    ' Resets for the next group. This happens even when the group was skipped as
                    ' zero, and before the current row's amount is added below.
                    dblMWST = 0
                    dblMWSTSaldosatz = 0


                    ' The current row's key now defines the new group.
                    intFibuKontoLast = intFibuKonto
                    intKostenstelleLast = intKontoParameter
                    intMwStCodeLast = intMwStCode

                End If


                ' Columns that are null leave their variable with the previous row's value, since
                ' nothing is reset between rows.
                If Not (mySqlDataReader.IsDBNull(0)) Then
                    intLeistungenCode = mySqlDataReader.GetInt32(0)
                End If
                If Not (mySqlDataReader.IsDBNull(2)) Then
                    intKostenart = mySqlDataReader.GetInt32(2)
                End If
                If Not (mySqlDataReader.IsDBNull(3)) Then
                    intKostenstelle = mySqlDataReader.GetInt32(3)
                End If
                If Not (mySqlDataReader.IsDBNull(4)) Then
                    dblAnz = mySqlDataReader.GetDouble(4)
                End If
                If Not (mySqlDataReader.IsDBNull(5)) Then
                    dblLeistungenFaktor = mySqlDataReader.GetDouble(5)
                End If
                If Not (mySqlDataReader.IsDBNull(6)) Then
                    dblAnsatz = mySqlDataReader.GetDouble(6)
                End If
                If Not (mySqlDataReader.IsDBNull(7)) Then
                    intMwStId = mySqlDataReader.GetInt32(7)
                End If
                If Not (mySqlDataReader.IsDBNull(8)) Then
                    intWaehrungId = mySqlDataReader.GetInt32(8)
                End If
                If Not (mySqlDataReader.IsDBNull(9)) Then
                    dblWaehrungsFaktor = mySqlDataReader.GetDouble(9)
                End If
                If Not (mySqlDataReader.IsDBNull(10)) Then
                    intMwStCode = mySqlDataReader.GetInt32(10)
                Else
                    intMwStCode = 0
                End If
                ' dblMwSt1 starts from the first rate here. For domestic invoices it is
                ' overwritten below depending on the rate window.
                If Not (mySqlDataReader.IsDBNull(11)) Then
                    dblSatz = mySqlDataReader.GetDouble(11)
                    dblMwSt1 = dblSatz
                End If
                If Not (mySqlDataReader.IsDBNull(12)) Then
                    dblMwSt2 = mySqlDataReader.GetDouble(12)
                End If
                ' The first tax code is kept twice: strExportCode stays as read, while
                ' strExportCodeLast is replaced below by the code actually used for this row.
                If Not (mySqlDataReader.IsDBNull(15)) Then
                    strExportCodeLast = mySqlDataReader.GetString(15).Trim
                    strExportCode = strExportCodeLast
                End If
                If Not (mySqlDataReader.IsDBNull(16)) Then
                    strExportCode2 = mySqlDataReader.GetString(16).Trim
                End If
                If Not (mySqlDataReader.IsDBNull(17)) Then
                    ' Only the first character of the upper-cased InklExkl value survives the
                    ' assignment to a Char. An "I" selects the branch below that extracts the tax
                    ' from the amount.
                    cIsImport = mySqlDataReader.GetString(17).ToUpper
                End If
                If Not (mySqlDataReader.IsDBNull(19)) Then
                    dblProAnzahl = mySqlDataReader.GetDouble(19)
                End If
                If Not (mySqlDataReader.IsDBNull(20)) Then
                    ' Column 20 is A.Rabatt, and its value serves as the percentage deduction in
                    ' the formulas below.
                    dblSkontoProzent = mySqlDataReader.GetDouble(20)

                End If

                ' The service code range picks the formula. For a cost code: 2 × 1 × 150 × 1 ×
                ' (100 − 10) / 100 = 270. Codes in no range assign nothing, so dblBetrag keeps the
                ' previous row's amount.
                Select Case intLeistungenCode
                    Case 100000 To 399999
                        'Aufwand
                        dblBetrag = dblAnz * dblLeistungenFaktor * dblAnsatz * dblProAnzahl * (100 - dblSkontoProzent) / 100
                    Case 400000 To 599999
                        'Direkterlös
                        dblBetrag = dblAnz * dblLeistungenFaktor * dblProAnzahl * (100 - dblSkontoProzent) / 100

                    Case 600000 To 699999
                        'Berufsverlust
                        dblBetrag = dblAnz * dblLeistungenFaktor * dblProAnzahl * (100 - dblSkontoProzent) / 100

                    ' Debtor payments take the quantity column as the amount. Advance payments in
                    ' 700200 to 700400 take it negated.
                    Case 700000 To 700100
                        'Fakturenzahlungen Debitor
                        dblBetrag = dblAnz

                    Case 700200 To 700400  'Fakturenzahlungen (Akonto)
                        dblBetrag = -dblAnz

                    ' Creditor rows use the direct-revenue formula with the sign reversed.
                    Case 800000 To 899999
                        'Kreditoren
                        dblBetrag = -dblAnz * dblLeistungenFaktor * dblProAnzahl * (100 - dblSkontoProzent) / 100

                    ' Subtotal rows contribute nothing to net or tax.
                    Case 900000 To 999999
                        dblBetrag = 0 'Zwischentotal / All incl. 0.00 Fr. und wird im Quick-View nicht angezeigt.

                End Select


                'Prüfen ob Inlandfaktura oder Ausland Faktura

                'wenn dblExportart = 0, wird dblSatz1, sosnt dblSatz2 verwendet oder immer 0
                If _strAusland = "0" Then


                    ' For domestic invoices the rate window picks the rate and tax code. Parameter
                    ' 2 uses Satz2 and ExportCode2; otherwise Satz and ExportCode are used.
                    If intKontoParameter = 2 Then

                        dblMwSt1 = dblMwSt2
                        strExportCodeLast = strExportCode2
                    Else

                        dblMwSt1 = dblSatz

                        strExportCodeLast = strExportCode
                    End If

                    ' Inclusive amounts have the tax taken out: 107.70 × 7.7 / 107.7 = 7.70 tax,
                    ' leaving 100.00 net. Other amounts get tax on top: 100.00 × 7.7 / 100 = 7.70.
                    If cIsImport = "I" Then
                        dblSteuer = dblBetrag * dblMwSt1 / (100 + dblMwSt1)
                        dblBetrag -= dblSteuer
                    Else
                        'Steuerbasis
                        dblSteuer = dblBetrag * dblMwSt1 / 100
                    End If
                Else
                    'Exportcode 
                    strExportCodeLast = "AUSL0"
                    ' Foreign invoices always use tax code AUSL0 with no tax, whatever the rate
                    ' window.
                    dblSteuer = 0
                End If

                'Totale vor der MwSt, abzüglich bezahlte Lohnberatungsabrechnungen immer dazurechnen

                dblMWST += dblBetrag
                ' Row amounts add up unrounded. Rounding to 0.05 happens only once per group, when
                ' the group is posted.
                dblMWSTSaldosatz += dblSteuer


            End While


            ' The reader must be closed before the same connection runs the UPDATE below, because
            ' a SqlConnection without MARS allows only one open reader.
            mySqlDataReader.Close()
            mySqlCommand.Dispose()



            ' The last group is posted here because no later row triggers a break. The threshold
            ' here is any non-zero amount rather than the one-cent limit used inside the loop.
            If Math.Abs(dblMWST) > 0 Then


                dblMWST = Math.Round((dblMWST * 20)) / 20
                dblMWSTSaldosatz = Math.Round((dblMWSTSaldosatz * 20)) / 20

                'Gutschrift Laufnummer = 2 / Rechnung Laufnummer = 1 oder leer
                If _strFakturenArt = "2" Then
                    dblMWST = -dblMWST
                    dblMWSTSaldosatz = -dblMWSTSaldosatz
                End If
                dblMWSTBasis += dblMWST
                dblMWSTBasisSaldosatz += dblMWSTSaldosatz
                ' The last group absorbs the gap between the expected invoice total and what has
                ' been posted so far. With one group of net 1000.00 and tax 76.95 and an expected
                ' 1077.00, the gap is 1077.00 − 1000.00 − 76.95 = 0.05, so the posted net becomes
                ' 1000.05.
                Dim dblZahlungsBetrag2 As Double = dblZahlungsBetrag - dblMWSTBasis - dblMWSTBasisSaldosatz
                dblMWST += dblZahlungsBetrag2
                dblBetragTotal += dblMWST + dblMWSTSaldosatz
                If dblMWST > 0.01 Then
                    bolSoll = True
                Else
                    dblMWST = Math.Abs(dblMWST)
                    dblMWSTSaldosatz = Math.Abs(dblMWSTSaldosatz)
                    bolSoll = False
                End If

                If dblWaehrungsFaktor <> 1 Then
                    dblBetrag1 = Math.Round(dblMWST * dblWaehrungsFaktor, 2)
                    dblBetrag1Saldosatz = Math.Round(dblMWSTSaldosatz * dblWaehrungsFaktor, 2)
                    dblBetrag1Total += dblBetrag1
                    dblBetragTotalSaldosatz += dblBetrag1Saldosatz
                    dblBetragTotaleDiff += (dblBetrag1 + dblBetrag1Saldosatz)
                End If

                'Lesen Fibukonto
                lngFehlerNr = CType(mfmMandantFibu.NeuKonto, SesamFibuSDK.OKonto).Lesen(intFibuKonto)
                ' Here the current row's account and cost centre are used; they belong to the
                ' final group.
                If lngFehlerNr <> 0 Then
                    MsgBox("Fibukonto kann nicht gelesen werden! (" & lngFehlerNr & ")", MsgBoxStyle.Critical, "SIEMI")
                    MsgBox("Fibukonto: " & intFibuKonto & " Leistungscode: " & intLeistungenCode, MsgBoxStyle.Critical, "SIEMI")
                    bolFehler = False
                    Exit Function
                End If

                strEigeneIdent = CType(intFibuKonto, String)
                If intKostenstelle > 0 Then
                    strFibuKontoGegen = CType(intKostenstelle, String)
                Else
                    strFibuKontoGegen = ""
                End If

                'Steuercode raussuchen (Export, Solid usw.)
                lngFehlerNr = usUStCode.Lesen(strExportCodeLast)

                ' The tax code is the one chosen for the very last row read.
                If lngFehlerNr <> 0 Then
                    MsgBox("Steuerschlüssel in Sage 50 nicht vorhanden! (" & lngFehlerNr & ")", MsgBoxStyle.Critical, "SIEMI")
                    bolFehler = False
                    Exit Function
                End If

                ' The same two posting variants as inside the loop, applied to the final group.
                If _bolSaldosatz = True Then
                    lngFehlerNr = bufBeleg.BuchenSt(_dtBuchDatum, bolSoll, strEigeneIdent, strFibuKontoGegen,
                                                    _strBuchungsText, dblMWST + dblMWSTSaldosatz, dblBetrag1 + dblBetrag1Saldosatz, New Decimal(0), usUStCode)
                    If lngFehlerNr = 0 Then
                    Else
                        MsgBox("Fehler in den Einzelbuchungen Saldosatz: " & lngFehlerNr, MsgBoxStyle.Critical, "SIEMI")
                        bolFehler = False
                        Exit Function
                    End If
                Else
                    lngFehlerNr = bufBeleg.BuchenSt(_dtBuchDatum, bolSoll, strEigeneIdent, strFibuKontoGegen,
                                                    _strBuchungsText, dblMWST, dblBetrag1, dblMWSTSaldosatz, usUStCode)

                    If lngFehlerNr <> 0 Then
                        MsgBox("Fehler in den Einzelbuchungen: " & lngFehlerNr, MsgBoxStyle.Critical, "SIEMI")
                        bolFehler = False
                        Exit Function
                    End If
                End If
            End If


            ' The counter posting and insert happen only when something was posted. A zero total
            ' skips the document entirely, but the UPDATE below still runs.
            If Math.Abs(dblBetragTotal) > 0 Then
                'Gegenbuchung mit der Totalen die vorangehend gebucht wurden ins Soll.

                If dblBetragTotal > 0 Then
                    ' Revenue postings with positive amounts were on Soll, so a positive total
                    ' goes to Haben on the debtor account. A negative total goes to Soll as a
                    ' positive amount.
                    bolSoll = False
                Else
                    bolSoll = True
                    dblBetragTotal = Math.Abs(dblBetragTotal)
                End If
                ' The caller's debtor account carries the counter posting, and the cost centre
                ' comes from the last row read.
                strEigeneIdent = CType(_intFibuKontoDebi, String)
                If intKostenstelle > 0 Then
                    strFibuKontoGegen = CType(intKostenstelle, String)
                Else
                    strFibuKontoGegen = ""
                End If
                'Absicherung, wenn Total nicht null, aber Steuerbeträge zusammen ergeben 0
                If Math.Abs(dblBetragTotaleDiff) > 0.01 Then
                    ' With a converted total above one cent, Buchen2 passes that converted sum and
                    ' the cost centre identifier as well. Otherwise Buchen passes only the amount,
                    ' without the second identifier.
                    lngFehlerNr = bufBeleg.Buchen2(_dtBuchDatum, bolSoll, strEigeneIdent, strFibuKontoGegen, _strBuchungsText, dblBetragTotal, dblBetragTotaleDiff)
                    'Fehlerbehandlung
                    If lngFehlerNr <> 0 Then
                        MsgBox("Fehler in der Gegenbuchung: " & lngFehlerNr, MsgBoxStyle.Critical, "SIEMI")
                        bolFehler = False
                        Exit Function
                    End If
                Else
                    lngFehlerNr = bufBeleg.Buchen(_dtBuchDatum, bolSoll, strEigeneIdent, _strBuchungsText, dblBetragTotal)
                    If lngFehlerNr <> 0 Then
                        MsgBox("Fehler in der Gegenbuchung: " & lngFehlerNr, MsgBoxStyle.Critical, "SIEMI")
                        bolFehler = False
                        Exit Function
                    End If
                End If


                'Belegnummer für ganzen Kopf selben Belegnummer verwenden
                bufBeleg.SetBelegNr(mfmMandantFibu.FreieBelegNr(_intFakNr))

                ' SetBelegNr, called just before, gives every posting in the document the number
                ' FreieBelegNr derives from the invoice number. Einfügen is called late-bound
                ' through CObj and returns a status, and positive and negative codes differ only
                ' in the message shown.
                lngFehlerNr = CObj(bufBeleg).Einfügen(mfmMandantFibu)


                'Prüfen ob Daten geschrieben werden konnten
                If lngFehlerNr <> 0 Then
                    If lngFehlerNr > 0 Then
                        MsgBox("Fehler beim Schreiben der Buchung! " _
                               & vbCr & "Fehlermeldung " & lngFehlerNr & vbCr _
                               & "könnte ein Datenbankfehler sein!", MsgBoxStyle.Critical, "SIEMI")
                    Else
                        MsgBox("Fehler beim Schreiben der Buchung! " _
                               & vbCr & "Fehlermeldung " & lngFehlerNr, MsgBoxStyle.Critical, "SIEMI")
                    End If
                    bolFehler = False
                    Exit Function
                End If

                ' Marks the document as written.
                bolBuchungAktiv = False
            End If

            'Zur Sicherheit eintragen, welche Rechnungen bereits in Fibu transferiert wurden.

            strSQLCommand = "UPDATE mRechnung Set BuchungFibu = '1', UpdatedBy = @UserId, UpdatedDate = @UpdatedDate " _
                            & "Where FakturenNummer = @FakNr"

            ' Flags the invoice as transferred. This runs after the insert, so a failure here
            ' leaves the document in Sage 50 while the invoice stays unflagged and the function
            ' returns False.
            Try

                mySqlCommand.Connection = myConnectionDB
                mySqlCommand.CommandText = strSQLCommand
                ' Clearing is required because @FakNr from the SELECT is still attached to the
                ' reused command.
                mySqlCommand.Parameters.Clear()
                mySqlCommand.Parameters.AddWithValue("@UserId", gUserId)
                mySqlCommand.Parameters.AddWithValue("@UpdatedDate", dtTimeBuchung)
                mySqlCommand.Parameters.AddWithValue("@FakNr", _intFakNr)
                mySqlCommand.ExecuteNonQuery()
                mySqlCommand.Dispose()


            Catch ex As Exception
                MsgBox("Fehler beim Setzen der Rechnung als in Fibu transferiert! " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                bolFehler = False
                Exit Function
            End Try

        Catch ex As Exception
            ' Any unexpected exception while reading or posting lands here. Postings collected in
            ' bufBeleg before Einfügen are not written.
            MsgBox("Fehler beim Exportieren der einzelnen Leistungen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            bolFehler = False
            Exit Function
        Finally
            ' Runs on every exit from this Try, including each Exit Function inside it, so the
            ' reader and connection are closed on all those paths.
            If mySqlDataReader IsNot Nothing AndAlso Not mySqlDataReader.IsClosed Then
                mySqlDataReader.Close()
            End If
            myConnectionDB.Close()
        End Try
        ErtraegeBuchenSage = bolFehler
    End Function

    ''' <summary>
    ''' Builds a year-month-day text with hyphens and two-digit month and day; month 3 and day 7
    ''' give a year followed by -03-07. The year is not padded, so years below 1000 come out
    ''' shorter. The fixed default text is returned only when IsDate rejects the value.
    ''' </summary>
    Function DatumInJJJJ_MM_TT(ByVal dteDatum As Date) As String
        'gibt ein Datum als String JJJJ-MM-TT zurück
        'für die Verwendung von Datumsfeldern welche im Format JJJJ-MM-TT abgespeichert werden
        Dim dteMyDatum As Date
        Dim intJahr As Integer
        Dim intMonat As Integer
        Dim intTag As Integer
        Dim strDatum As String = "01.01.1900"
        dteMyDatum = dteDatum
        If IsDate(dteMyDatum) Then
            intJahr = DatePart("YYYY", dteMyDatum)
            intMonat = DatePart("m", dteMyDatum)
            intTag = DatePart("d", dteMyDatum)
            strDatum = CType(intJahr, String) & "-"
            ' Single-digit months get a leading zero; days are handled the same way below.
            If intMonat < 10 Then
                strDatum = strDatum & "0" & CType(intMonat, String) & "-"
            Else
                strDatum = strDatum & CType(intMonat, String) & "-"
            End If
            If intTag < 10 Then
                strDatum = strDatum & "0" & CType(intTag, String)
            Else
                strDatum = strDatum & CType(intTag, String)
            End If
        End If
        DatumInJJJJ_MM_TT = strDatum
    End Function
    ''' <summary>
    ''' Works like DatumInJJJJ_MM_TT but without separators, giving eight digits for four-digit
    ''' years; month 11 and day 4 end the text with 1104.
    ''' </summary>
    Function DatumInJJJJMMTT(ByVal dteDatum As Date) As String
        'gibt ein Datum als String JJJJMMTT zurück
        'für die Verwendung von Datumsfeldern welche im Format JJJJMMTT abgespeichert werden
        Dim dteMyDatum As Date
        Dim intJahr As Integer
        Dim intMonat As Integer
        Dim intTag As Integer
        ' The fallback keeps its dotted form, so callers receive a different format when IsDate
        ' fails.
        Dim strDatum As String = "01.01.1900"
        dteMyDatum = dteDatum
        If IsDate(dteMyDatum) Then
            intJahr = DatePart("YYYY", dteMyDatum)
            intMonat = DatePart("m", dteMyDatum)
            intTag = DatePart("d", dteMyDatum)
            strDatum = CType(intJahr, String)
            If intMonat < 10 Then
                strDatum = strDatum & "0" & CType(intMonat, String)
            Else
                strDatum = strDatum & CType(intMonat, String)
            End If
            If intTag < 10 Then
                strDatum = strDatum & "0" & CType(intTag, String)
            Else
                strDatum = strDatum & CType(intTag, String)
            End If
        End If
        DatumInJJJJMMTT = strDatum
    End Function

End Module
