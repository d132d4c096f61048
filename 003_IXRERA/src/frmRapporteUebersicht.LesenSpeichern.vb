' Loads one work report row from SQL Server into the edit controls of the report overview form,
' and writes the controls back either as an update or as a new row. DatenLesen takes the report id
' from gRapporteId, or from the first grid row when none is set. It reads the joined report,
' project and service data, then refreshes the edit display and the day balance. DatenSpeichern
' sets the billing type from the radio buttons and checks the input with DatenUeberpruefung, then
' resolves project, service and currency ids from the shown texts. It updates the row in Edit mode
' with a positive id and inserts one otherwise. Both methods touch the database only when
' myDatabase is "MSSQL", and they share form state such as gRapporteId, gFakturenArt and the
' remembered last values for comment, quantity and service.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit

Partial Public Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the edit fields from the report whose id is in gRapporteId. The form flags are reset
    ''' first, so when no row comes back the report counts as invoiced and Visum1 as not given,
    ''' while the controls keep what they showed before. The display refresh and the day balance run
    ''' at the end on every call, even when the read fails or the database is not MSSQL.
    ''' </summary>
    Public Sub DatenLesen()

        Dim mySQL As String
        Dim strTemp As String
        Dim strProjekte As String
        Dim strLeistungen As String
        Dim intWaehrungId As Integer
        Dim intRowCount As Integer

        Cursor.Current = Cursors.AppStarting

        ' bolChange is held False while the controls are filled and is restored afterwards, so any
        ' code that reads the flag during the fill does not see the load as a user edit.
        Dim bolTempChange As Boolean = bolChange
        bolChange = False

        bolFakturiert = True
        bolVisum1abgegeben = False

        strProjekte = ""

        'Get Row's Count in Grid 
        intRowCount = DataGridRapport.BindingContext(DataGridRapport.DataSource, DataGridRapport.DataMember).Count

        ' intZeilenNr takes the number of rows held by the grid's binding context.
        intZeilenNr = intRowCount

        ' With gRapporteId below 1 and at least one grid row, the id is taken from the first cell
        ' of the first grid row.
        If gRapporteId < 1 And intRowCount > 0 Then
            gRapporteId = CInt(DataGridRapport.DisplayLayout.Rows(0).Cells(0).Value)
        End If

        ' The inner joins return a row only when the report's project, employee and service all
        ' exist. The reader below reads by ordinals 0 to 18 in this column order, so adding or
        ' moving a column here means renumbering every Get and IsDBNull call.
        mySQL = "SELECT mRapporte.RapporteDatum, mRapporte.AnsatzNummer, mRapporte.Jahr, mRapporte.Anzahl, mRapporte.ZeitIn, mRapporte.ZeitOut, mRapporte.FakturenArt, mProjekte.ProjekteCode, mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, " _
                         & "mLeistungen.Einheit, mRapporte.Kommentar, mRapporte.AnsatzBetrag, mRapporte.WaehrungId, mRapporte.AnzahlFW, mRapporte.Visum1, mRapporte.Visum2, mRapporte.ProAnzahl, mRapporte.Rabatt " _
                         & " FROM mRapporte INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId" _
                             & " WHERE mRapporte.RapporteId = @RapporteId"

        If myDatabase = "MSSQL" Then
            Dim myDataReaderRapp As SqlDataReader
            Dim myDBConnectionRapp As New SqlConnection
            Dim myDBCommandRapp As SqlCommand

            myDBConnectionRapp.ConnectionString = myConnectionString
            myDBConnectionRapp.Open()

            myDBCommandRapp = New SqlCommand
            myDBCommandRapp.Connection = myDBConnectionRapp
            myDBCommandRapp.CommandText = mySQL
            myDBCommandRapp.Parameters.Add("@RapporteId", SqlDbType.Int).Value = gRapporteId

            ' Each returned row overwrites the controls, so with several rows the last one wins.
            Try
                myDataReaderRapp = myDBCommandRapp.ExecuteReader()
                While (myDataReaderRapp.Read() = True)

                    If myDataReaderRapp.IsDBNull(0) Then
                        dtpRapDat.Value = Date.Today
                    Else
                        dtpRapDat.Value = myDataReaderRapp.GetDateTime(0)
                    End If

                    If myDataReaderRapp.IsDBNull(2) Then
                        txtRapZusatz.Text = ""
                    Else
                        txtRapZusatz.Text = myDataReaderRapp.GetString(2)
                    End If

                    ' A null quantity clears quantity, hours and minutes, and it leaves
                    ' dblAnzahlLast unchanged.
                    If myDataReaderRapp.IsDBNull(3) Then
                        uneAnzahl.Value = 0
                        uneStunden.Value = 0
                        uneMinuten.Value = 0
                    Else
                        uneAnzahl.Value = myDataReaderRapp.GetDouble(3)
                        dblAnzahlLast = uneAnzahl.Value
                        ' Hours and minutes are split out only for service codes below 400000 or
                        ' from 900000 up, and only when the hours-and-minutes menu option is
                        ' checked. Other codes get 0 and 0, and with the option unchecked the two
                        ' fields keep their old values. This test reads column 8 as an integer,
                        ' the same column that is turned into the service text further down.
                        If myDataReaderRapp.GetInt32(8) < 400000 Or myDataReaderRapp.GetInt32(8) >= 900000 Then
                            If mnuZeitStdMin.Checked = True Then
                                ' A negative quantity is split on its absolute value and both
                                ' parts are negated, so -1.5 gives -1 hours and -30 minutes rather
                                ' than -2 and 30. A positive 2.75 gives Floor 2 hours and
                                ' Round(0.75 * 60) = 45 minutes.
                                If myDataReaderRapp.GetDouble(3) < 0 Then
                                    uneStunden.Value = -Math.Floor(Math.Abs(myDataReaderRapp.GetDouble(3)))
                                    uneMinuten.Value = -Math.Round((Math.Abs(myDataReaderRapp.GetDouble(3)) - Math.Abs(uneStunden.Value)) * 60, 0)
                                Else
                                    uneStunden.Value = Math.Floor(myDataReaderRapp.GetDouble(3))
                                    uneMinuten.Value = Math.Round(((myDataReaderRapp.GetDouble(3) - uneStunden.Value) * 60), 0)
                                End If
                            End If
                        Else
                            uneStunden.Value = 0
                            uneMinuten.Value = 0
                        End If
                    End If

                    If myDataReaderRapp.IsDBNull(4) Then
                        txtZeitVon.Text = ""
                    Else
                        txtZeitVon.Text = myDataReaderRapp.GetString(4)
                    End If

                    If myDataReaderRapp.IsDBNull(5) Then
                        txtZeitBis.Text = ""
                    Else
                        txtZeitBis.Text = myDataReaderRapp.GetString(5)
                    End If

                    If myDataReaderRapp.IsDBNull(6) Then
                        strTemp = ""
                    Else
                        strTemp = myDataReaderRapp.GetString(6)
                    End If
                    ' CChar keeps only the first character of the stored billing type, which is
                    ' tested further down to set bolFakturiert.
                    gFakturenArt = CChar(strTemp)

                    If myDataReaderRapp.IsDBNull(7) Then
                        strProjekte = ""
                    Else
                        strProjekte = myDataReaderRapp.GetString(7)
                    End If

                    ' The service text is built as code, " - ", name. For example, code 123456 and
                    ' a name give "123456 - name", the form that DatenSpeichern splits again. A
                    ' null code starts the text with "000000", and the name is then appended
                    ' without the separator.
                    If myDataReaderRapp.IsDBNull(8) Then
                        strLeistungen = "000000"
                    Else
                        strLeistungen = myDataReaderRapp.GetInt32(8) & " - "
                    End If
                    If Not myDataReaderRapp.IsDBNull(9) Then
                        strLeistungen = strLeistungen & myDataReaderRapp.GetString(9)
                    End If
                    ' strLeistungLast, like strKommentarLast and dblAnzahlLast, holds the value
                    ' last read or saved; DatenSpeichern sets these again before its checks.
                    strLeistungLast = strLeistungen

                    If myDataReaderRapp.IsDBNull(10) Then
                        lblEinheit.Text = ""
                    Else
                        lblEinheit.Text = myDataReaderRapp.GetString(10)
                    End If

                    If myDataReaderRapp.IsDBNull(11) Then
                        txtKommentar.Text = ""
                    Else
                        ' The comment is trimmed on load, and a blank comment leaves
                        ' strKommentarLast unchanged.
                        txtKommentar.Text = myDataReaderRapp.GetString(11).Trim
                        If Not txtKommentar.Text.Trim.Length = 0 Then
                            strKommentarLast = txtKommentar.Text.Trim
                        End If
                    End If

                    If myDataReaderRapp.IsDBNull(13) Then
                        intWaehrungId = 0
                    Else
                        intWaehrungId = myDataReaderRapp.GetInt32(13)
                    End If

                    'Betrag Fremdwahrung
                    If myDataReaderRapp.IsDBNull(14) Then
                        uneAnzahlFW.Value = 0
                    Else
                        uneAnzahlFW.Value = myDataReaderRapp.GetDouble(14)
                    End If

                    'ProjekteCode
                    cmbProjekteCode.Text = strProjekte
                    ' If the combo does not show the project code after the first assignment, the
                    ' text is assigned again, up to four assignments in all.
                    If cmbProjekteCode.Text <> strProjekte Then
                        cmbProjekteCode.Text = strProjekte
                        If cmbProjekteCode.Text <> strProjekte Then
                            cmbProjekteCode.Text = strProjekte
                        End If
                        If cmbProjekteCode.Text <> strProjekte Then
                            cmbProjekteCode.Text = strProjekte
                        End If
                    End If

                    ' These two calls run after the project code is in the combo, and the service
                    ' text is assigned only once PopulateLeistungen has run.
                    setProjekteNummerItem()
                    PopulateLeistungen()
                    cmbLeistungscode.Text = strLeistungen

                    ' Only currency ids above 1 are turned into a name. Both 0, from a null
                    ' column, and 1 leave the currency combo empty, and an empty combo makes
                    ' DatenSpeichern fall back to gLeitWaehrung.
                    If intWaehrungId > 1 Then
                        cmbWaehrung.Text = WaehrungLesen(intWaehrungId)
                    Else
                        cmbWaehrung.Text = ""
                    End If

                    ' Billing types 0, 8 and 9 mean not invoiced. These are the only values
                    ' DatenSpeichern writes, so a report last saved from this form reads back as
                    ' not invoiced.
                    If gFakturenArt = "0" Or gFakturenArt = "8" Or gFakturenArt = "9" Then
                        bolFakturiert = False
                    Else
                        bolFakturiert = True
                    End If

                    ' A null rate number shows as rate 1.
                    If myDataReaderRapp.IsDBNull(1) Then
                        cmbAnsatzNr.Text = "1"
                    Else
                        cmbAnsatzNr.Text = myDataReaderRapp.GetInt32(1)
                    End If

                    'Ansatz Betrag
                    If myDataReaderRapp.IsDBNull(12) Then
                        uneAnsatzBetrag.Value = 0
                    Else
                        uneAnsatzBetrag.Value = myDataReaderRapp.GetDouble(12)
                    End If

                    'Visum1
                    If myDataReaderRapp.IsDBNull(15) Then
                        bolVisum1abgegeben = False
                    Else
                        bolVisum1abgegeben = myDataReaderRapp.GetBoolean(15)
                    End If

                    'Visum2
                    If myDataReaderRapp.IsDBNull(16) Then
                        bolVisum2visiert = False
                    Else
                        bolVisum2visiert = myDataReaderRapp.GetBoolean(16)
                    End If

                    ' A null per-quantity value defaults to 1, and a null discount defaults to 0.
                    If myDataReaderRapp.IsDBNull(17) Then
                        uneProAnzahl.Value = 1
                    Else
                        uneProAnzahl.Value = myDataReaderRapp.GetDouble(17)
                    End If

                    If myDataReaderRapp.IsDBNull(18) Then
                        uneRabatt.Value = 0
                    Else
                        uneRabatt.Value = myDataReaderRapp.GetDouble(18)
                    End If

                End While
                myDataReaderRapp.Close()

            Catch oExcept As System.Exception
                ' An error while reading, such as a type mismatch in a Get call, stops filling the
                ' remaining fields and is shown in a message box; the connection is still closed
                ' after the Try.
                MsgBox("Daten Lesen: " & oExcept.Message, MsgBoxStyle.Critical, "NORRATIA")
            End Try

            myDBConnectionRapp.Close()
            myDBConnectionRapp.Dispose()
        End If

        AnzeigeBearbeitenAnpassen()

        AnzeigeTagessaldo()

        bolChange = bolTempChange

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Writes the edit fields to mRapporte and returns True only once the UPDATE or INSERT has
    ''' executed. Before validation it already stores gRapporteNr, the billing type and the
    ''' last-used comment, quantity, per-quantity, discount and service. These therefore change even
    ''' when DatenUeberpruefung rejects the input and nothing is written.
    ''' </summary>
    Private Function DatenSpeichern() As Boolean
        Dim mySQL As String
        Dim strHeute As String
        Dim intProjektId As Integer
        Dim intLeistungenId As Integer
        Dim intWaehrungId As Integer

        Dim sngLeistungFaktor As Double
        Dim sngAnzahl As Double
        Dim sngProAnzahl As Double
        Dim sngRabatt As Double
        Dim sngAnsatzBetrag As Double
        Dim sngAnzahlFW As Double

        Dim datRapporteDatum As DateTime

        ' The timestamp is taken once on entry and is used as UpdatedDate in both branches.
        strHeute = Date.Now

        ' A time box holding only the separator counts as empty and is stored as an empty string.
        If txtZeitVon.Text.Trim = ":" Then
            txtZeitVon.Text = ""
        End If
        If txtZeitBis.Text.Trim = ":" Then
            txtZeitBis.Text = ""
        End If

        gRapporteNr = CStr(uneRapNr.Value)

        datRapporteDatum = CDate(dtpRapDat.Value)

        DatenSpeichern = False

        ' The billing type comes from the radio buttons: report gives "0", tasks gives "8", and
        ' any other choice gives "9". DatenLesen treats all three as not invoiced.
        If rbRapport.Checked = True Then
            gFakturenArt = "0"
        ElseIf rbAufgaben.Checked = True Then
            gFakturenArt = "8"
        Else
            gFakturenArt = "9"
        End If

        ' Only a non-blank comment replaces strKommentarLast, as in DatenLesen.
        If Not txtKommentar.Text.Trim.Length = 0 Then
            strKommentarLast = txtKommentar.Text.Trim
        End If
        dblAnzahlLast = uneAnzahl.Value
        dblProAnzahlLast = uneProAnzahl.Value
        dblRabattLast = uneRabatt.Value
        strLeistungLast = cmbLeistungscode.Text

        ' The service text must start with the code. The part before " - " turns "123456 - ..."
        ' into 123456 for CInt, and a code of fewer digits as well.
        If DatenUeberpruefung() = True Then
            'Projekte ID lesen
            intProjektId = ProjekteIdLesen(cmbProjekteCode.Text.Trim)
            'Leistungen ID lesen
            intLeistungenId = LeistungenIdLesen(CInt(Split(cmbLeistungscode.Text, " - ")(0)))
            'Leisutngen Faktor lesen
            sngLeistungFaktor = LeistungenFaktorLesen(CInt(Split(cmbLeistungscode.Text, " - ")(0)))
            'Leisutngen MWST ID lesen
            LeistungenMWSTIdLesen(CInt(Split(cmbLeistungscode.Text, " - ")(0)))

            ' The numeric fields are copied into locals, but AnsatzBetrag and AnzahlFW are still
            ' read straight from the controls when the parameters are set.
            sngAnzahl = uneAnzahl.Value
            sngProAnzahl = uneProAnzahl.Value
            sngRabatt = uneRabatt.Value
            sngAnsatzBetrag = uneAnsatzBetrag.Value
            sngAnzahlFW = uneAnzahlFW.Value

            sngAnzahl = sngAnzahl
            sngProAnzahl = sngProAnzahl
            sngRabatt = sngRabatt
            sngAnsatzBetrag = sngAnsatzBetrag

            ' An empty currency combo is resolved through gLeitWaehrung. Otherwise the id, and
            ' then the factor, are looked up by the shown name, so WaehrungFaktorLesen runs only
            ' in that case.
            If cmbWaehrung.Text.Trim.Length = 0 Then
                intWaehrungId = WaehrungIdLesen(gLeitWaehrung)
            Else
                'Währungs ID lesen
                intWaehrungId = WaehrungIdLesen(cmbWaehrung.Text)
                'Währungs Faktor lesen
                WaehrungFaktorLesen(cmbWaehrung.Text)
            End If

            ' The UPDATE stores the comment as typed, while the INSERT stores it trimmed.
            Dim strKommentar As String
            strKommentar = txtKommentar.Text

            ' Only Edit mode with a positive id updates. Every other case, including a positive id
            ' in any other mode, inserts a new row.
            If gRapporteId > 0 And strMode = "Edit" Then
                If myDatabase = "MSSQL" Then
                    Dim myDBConnectionRapporteUpdate As New SqlConnection
                    Dim myDBCommandRapporteUpdate As New SqlCommand
                    Dim myDBCommandFakturenInsert As New SqlCommand

                    myDBConnectionRapporteUpdate.ConnectionString = myConnectionString
                    myDBConnectionRapporteUpdate.Open()

                    ' Along with the edited fields, the UPDATE sets FixSpesen, SternFak, SessionId
                    ' and Completed to fixed values, and it leaves RapporteNummer, MitarbeiterId,
                    ' Visum1 and Visum2 untouched.
                    mySQL = "UPDATE mRapporte Set RapporteDatum = @RapporteDatum, "
                    mySQL = mySQL & " ProjekteId = @ProjekteId,"
                    mySQL = mySQL & " AnsatzNummer = @AnsatzNummer,"
                    mySQL = mySQL & " AnsatzBetrag = @AnsatzBetrag,"
                    mySQL = mySQL & " LeistungenId = @LeistungenId,"
                    mySQL = mySQL & " LeistungenFlag = @LeistungenFlag,"
                    mySQL = mySQL & " LeistungenFaktor = @LeistungenFaktor,"
                    mySQL = mySQL & " Jahr = @Jahr,"
                    mySQL = mySQL & " Anzahl = @Anzahl,"
                    mySQL = mySQL & " ProAnzahl = @ProAnzahl,"
                    mySQL = mySQL & " Rabatt = @Rabatt,"
                    mySQL = mySQL & " AnzahlFW = @AnzahlFW ,"
                    mySQL = mySQL & " WaehrungId = @WaehrungId,"
                    mySQL = mySQL & " Kommentar = @Kommentar,"
                    mySQL = mySQL & " ZeitIn = @ZeitIn,"
                    mySQL = mySQL & " ZeitOut = @ZeitOut,"
                    mySQL = mySQL & " FixSpesen = @FixSpesen,"
                    mySQL = mySQL & " FakturenArt = @FakturenArt,"
                    mySQL = mySQL & " SternFak = @SternFak,"
                    mySQL = mySQL & " SessionId = @SessionId,"
                    mySQL = mySQL & " Completed = @Completed,"
                    mySQL = mySQL & " UpdatedBy = @UpdatedBy,"
                    mySQL = mySQL & " UpdatedDate = @UpdatedDate "
                    mySQL = mySQL & " Where RapporteId = @RapporteId"

                    Try
                        myDBCommandRapporteUpdate.Connection = myDBConnectionRapporteUpdate
                        myDBCommandRapporteUpdate.CommandText = mySQL
                        ' SqlClient binds parameters by name, so their order need not match the
                        ' SQL text, but each placeholder in mySQL needs its own Add.
                        myDBCommandRapporteUpdate.Parameters.Add("@RapporteDatum", SqlDbType.DateTime, 0, "RapporteDatum").Value = datRapporteDatum
                        myDBCommandRapporteUpdate.Parameters.Add("@ProjekteId", SqlDbType.Int, 8, "ProjekteId").Value = intProjektId
                        myDBCommandRapporteUpdate.Parameters.Add("@AnsatzNummer", SqlDbType.Int, 0, "AnsatzNummer").Value = fncInteger(cmbAnsatzNr.Text.Trim)
                        myDBCommandRapporteUpdate.Parameters.Add("@AnsatzBetrag", SqlDbType.Float, 6, "AnsatzBetrag").Value = uneAnsatzBetrag.Value
                        myDBCommandRapporteUpdate.Parameters.Add("@LeistungenId", SqlDbType.Int, 8, "intLeistungenId").Value = intLeistungenId
                        myDBCommandRapporteUpdate.Parameters.Add("@LeistungenFlag", SqlDbType.VarChar, 1, "LeistungenFlag").Value = "1"
                        myDBCommandRapporteUpdate.Parameters.Add("@LeistungenFaktor", SqlDbType.Float, 6, "LeistungenFaktor").Value = sngLeistungFaktor
                        myDBCommandRapporteUpdate.Parameters.Add("@Jahr", SqlDbType.VarChar, 6, "Jahr").Value = txtRapZusatz.Text.Trim
                        myDBCommandRapporteUpdate.Parameters.Add("@Anzahl", SqlDbType.Float, 6, "Anzahl").Value = sngAnzahl
                        myDBCommandRapporteUpdate.Parameters.Add("@ProAnzahl", SqlDbType.Float, 6, "ProAnzahl").Value = sngProAnzahl
                        myDBCommandRapporteUpdate.Parameters.Add("@Rabatt", SqlDbType.Float, 6, "Rabatt").Value = sngRabatt
                        myDBCommandRapporteUpdate.Parameters.Add("@AnzahlFW", SqlDbType.Float, 6, "AnzahlFW").Value = uneAnzahlFW.Value
                        myDBCommandRapporteUpdate.Parameters.Add("@WaehrungId", SqlDbType.Int, 8, "WaehrungId").Value = intWaehrungId
                        myDBCommandRapporteUpdate.Parameters.Add("@Kommentar", SqlDbType.VarChar, 3000, "Kommentar").Value = strKommentar
                        myDBCommandRapporteUpdate.Parameters.Add("@ZeitIn", SqlDbType.VarChar, 8, "ZeitIn").Value = txtZeitVon.Text.Trim
                        myDBCommandRapporteUpdate.Parameters.Add("@ZeitOut", SqlDbType.VarChar, 8, "ZeitOut").Value = txtZeitBis.Text.Trim
                        myDBCommandRapporteUpdate.Parameters.Add("@FixSpesen", SqlDbType.VarChar, 1, "FixSpesen").Value = "0"
                        myDBCommandRapporteUpdate.Parameters.Add("@FakturenArt", SqlDbType.VarChar, 1, "FakturenArt").Value = gFakturenArt
                        myDBCommandRapporteUpdate.Parameters.Add("@SternFak", SqlDbType.Bit, 1, "SternFak").Value = 0
                        myDBCommandRapporteUpdate.Parameters.Add("@SessionId", SqlDbType.VarChar, 100, "SessionId").Value = ""
                        myDBCommandRapporteUpdate.Parameters.Add("@Completed", SqlDbType.Bit, 1, "Completed").Value = 1
                        myDBCommandRapporteUpdate.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                        myDBCommandRapporteUpdate.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strHeute
                        myDBCommandRapporteUpdate.Parameters.Add("@RapporteId", SqlDbType.Int).Value = gRapporteId
                        myDBCommandRapporteUpdate.ExecuteNonQuery()
                        myDBCommandRapporteUpdate.Dispose()
                        DatenSpeichern = True

                    Catch oExcept As System.Exception
                        ' On failure the result stays False, as set before validation, and the
                        ' connection is closed after the Try either way.
                        MsgBox("Fehler beim Updaten der Leistung: " & oExcept.Message, MsgBoxStyle.Critical, "NORRATIA")
                    End Try
                    myDBConnectionRapporteUpdate.Close()
                    myDBConnectionRapporteUpdate.Dispose()
                End If
            Else
                If myDatabase = "MSSQL" Then
                    Dim myDBConnectionRapporteUpdate As New SqlConnection
                    Dim myDBCommandRapporteUpdate As New SqlCommand

                    myDBConnectionRapporteUpdate.ConnectionString = myConnectionString
                    myDBConnectionRapporteUpdate.Open()

                    ' A new row also records RapporteNummer from uneRapNr and the MitarbeiterId,
                    ' and it starts with both Visum flags at 0.
                    mySQL = "Insert Into mRapporte " _
                    & "(RapporteNummer,MitarbeiterId,RapporteDatum,ProjekteId,AnsatzNummer,AnsatzBetrag,LeistungenId,LeistungenFlag,LeistungenFaktor,Jahr,Anzahl,ProAnzahl,Rabatt,AnzahlFW,WaehrungId,Kommentar,ZeitIn,ZeitOut,FixSpesen,FakturenArt,SternFak,Visum1,Visum2,SessionId,Completed,UpdatedBy,UpdatedDate)"
                    mySQL = mySQL & " Values (@RapporteNummer,@MitarbeiterId,@RapporteDatum,@ProjekteId,@AnsatzNummer,@AnsatzBetrag,@LeistungenId,@LeistungenFlag,@LeistungenFaktor,@Jahr,@Anzahl,@ProAnzahl,@Rabatt,@AnzahlFW,@WaehrungId,@Kommentar,@ZeitIn,@ZeitOut,@FixSpesen,@FakturenArt,@SternFak,@Visum1,@Visum2,@SessionId,@Completed,@UpdatedBy,@UpdatedDate) "

                    Try
                        myDBCommandRapporteUpdate.Connection = myDBConnectionRapporteUpdate
                        myDBCommandRapporteUpdate.CommandText = mySQL
                        myDBCommandRapporteUpdate.Parameters.Add("@RapporteNummer", SqlDbType.VarChar, 8, "RapporteNummer").Value = gRapporteNr
                        myDBCommandRapporteUpdate.Parameters.Add("@MitarbeiterId", SqlDbType.Int, 8, "MitarbeiterId").Value = intMitarbeiterId
                        myDBCommandRapporteUpdate.Parameters.Add("@RapporteDatum", SqlDbType.DateTime, 0, "RapporteDatum").Value = datRapporteDatum
                        myDBCommandRapporteUpdate.Parameters.Add("@ProjekteId", SqlDbType.Int, 8, "ProjekteId").Value = intProjektId
                        myDBCommandRapporteUpdate.Parameters.Add("@AnsatzNummer", SqlDbType.Int, 0, "AnsatzNummer").Value = fncInteger(cmbAnsatzNr.Text.Trim)
                        myDBCommandRapporteUpdate.Parameters.Add("@AnsatzBetrag", SqlDbType.Float, 6, "AnsatzBetrag").Value = uneAnsatzBetrag.Value
                        myDBCommandRapporteUpdate.Parameters.Add("@LeistungenId", SqlDbType.Int, 8, "intLeistungenId").Value = intLeistungenId
                        myDBCommandRapporteUpdate.Parameters.Add("@LeistungenFlag", SqlDbType.VarChar, 1, "LeistungenFlag").Value = "1"
                        myDBCommandRapporteUpdate.Parameters.Add("@LeistungenFaktor", SqlDbType.Float, 6, "LeistungenFaktor").Value = sngLeistungFaktor
                        myDBCommandRapporteUpdate.Parameters.Add("@Jahr", SqlDbType.VarChar, 6, "Jahr").Value = txtRapZusatz.Text.Trim
                        myDBCommandRapporteUpdate.Parameters.Add("@Anzahl", SqlDbType.Float, 6, "Anzahl").Value = sngAnzahl
                        myDBCommandRapporteUpdate.Parameters.Add("@ProAnzahl", SqlDbType.Float, 6, "ProAnzahl").Value = sngProAnzahl
                        myDBCommandRapporteUpdate.Parameters.Add("@Rabatt", SqlDbType.Float, 6, "Rabatt").Value = sngRabatt
                        myDBCommandRapporteUpdate.Parameters.Add("@AnzahlFW", SqlDbType.Float, 6, "AnzahlFW").Value = uneAnzahlFW.Value
                        myDBCommandRapporteUpdate.Parameters.Add("@WaehrungId", SqlDbType.Int, 8, "WaehrungId").Value = intWaehrungId
                        myDBCommandRapporteUpdate.Parameters.Add("@Kommentar", SqlDbType.VarChar, 3000, "Kommentar").Value = txtKommentar.Text.Trim
                        myDBCommandRapporteUpdate.Parameters.Add("@ZeitIn", SqlDbType.VarChar, 8, "ZeitIn").Value = txtZeitVon.Text.Trim
                        myDBCommandRapporteUpdate.Parameters.Add("@ZeitOut", SqlDbType.VarChar, 8, "ZeitOut").Value = txtZeitBis.Text.Trim
                        myDBCommandRapporteUpdate.Parameters.Add("@FixSpesen", SqlDbType.VarChar, 1, "FixSpesen").Value = "0"
                        myDBCommandRapporteUpdate.Parameters.Add("@FakturenArt", SqlDbType.VarChar, 1, "FakturenArt").Value = gFakturenArt
                        myDBCommandRapporteUpdate.Parameters.Add("@SternFak", SqlDbType.Bit, 1, "SternFak").Value = 0
                        myDBCommandRapporteUpdate.Parameters.Add("@Visum1", SqlDbType.Bit, 1, "Visum1").Value = 0
                        myDBCommandRapporteUpdate.Parameters.Add("@Visum2", SqlDbType.Bit, 1, "Visum2").Value = 0
                        myDBCommandRapporteUpdate.Parameters.Add("@SessionId", SqlDbType.VarChar, 100, "SessionId").Value = ""
                        myDBCommandRapporteUpdate.Parameters.Add("@Completed", SqlDbType.Bit, 1, "Completed").Value = 1
                        myDBCommandRapporteUpdate.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                        myDBCommandRapporteUpdate.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strHeute
                        myDBCommandRapporteUpdate.ExecuteNonQuery()
                        myDBCommandRapporteUpdate.Dispose()

                        ' intRapporteIdEdit is cleared only after a successful insert, and
                        ' gRapporteId is not set to the new row's id here.
                        DatenSpeichern = True

                        intRapporteIdEdit = 0

                    Catch oExcept As System.Exception
                        MsgBox("Fehler beim Speichern der neuen Leistung: " & oExcept.Message, MsgBoxStyle.Critical, "NORRATIA")
                        DatenSpeichern = False
                    End Try
                    myDBConnectionRapporteUpdate.Close()
                    myDBConnectionRapporteUpdate.Dispose()
                End If
            End If
        End If

    End Function

End Class
