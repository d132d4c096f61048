''' <summary>
''' A dialog for entering or editing one payment-type row in mRechnung against an invoice number,
''' with its amount, foreign-currency amount, three VAT parts, bank, currency, date, text and
''' comment. DatenNeu or DatenLesen fills the controls. TotalLesen sums the invoice's own rows into
''' the class-level totals and proposes the open amount. MWSTBerechnen uses those totals to split
''' VAT onto the entered amount, and btnSpeichern turns the ticked checkbox into a type code and
''' sign, then updates or inserts the row. The intLastField value is shared by the leave, click and
''' date handlers so that text is only auto-selected on the first click into a field.
''' </summary>
Public Class frmFakturenZahlungenBearbeiten
    ''' <summary>
    ''' Above zero, btnSpeichern updates the mRechnung row with this FakturenId; at zero or below it
    ''' inserts a new row. The query in DatenLesen also filters on this field.
    ''' </summary>
    Public intFakturenId As Integer
    ''' <summary>
    ''' Ctrl+W in txtKommentar replaces the whole comment box with this text.
    ''' </summary>
    Public strKommentarLast As String       'Kommentar der letzen Zahlung
    ''' <summary>
    ''' This field and the four below it hold the sums over the current invoice number's rows of
    ''' type '1' or '2', built by TotalLesen. MWSTBerechnen divides each VAT sum by
    ''' dblFakturenBetrag to find the VAT share of the entered amount.
    ''' </summary>
    Private dblFakturenBetragFW As Double
    Private dblFakturenBetrag As Double
    Private dblFakturenMwst1 As Double
    Private dblFakturenMwst2 As Double
    Private dblFakturenMwst3 As Double
    ''' <summary>
    ''' Type code of the most recently read row. DatenLesen and TotalLesen overwrite it inside their
    ''' read loops, and a NULL column leaves the previous value in place.
    ''' </summary>
    Private chrFakturenArt As Char
    ''' <summary>
    ''' Text of the bank entry whose BankFlag is '1', set by PopulateBanken. It stays empty when no
    ''' bank is flagged, and DatenNeu preselects it.
    ''' </summary>
    Private strBankDefault As String
    ''' <summary>
    ''' Payment date, shared by btnSpeichern, which reads it from the date editor, and DatenLesen,
    ''' which fills it from the row or with today.
    ''' </summary>
    Private dtFakDatum As Date
    ''' <summary>
    ''' Tab index of the last field left or clicked. The click handlers compare against it so that
    ''' they select all text only on the first click after coming from another field.
    ''' </summary>
    Private intLastField As Integer = 0

    ''' <summary>
    ''' Sizes the status strip the same way as the Resize handler and fills the currency list once.
    ''' The bank list is filled elsewhere, by DatenNeu through PopulateBanken.
    ''' </summary>
    Private Sub frmFakturenZahlungenBearbeiten_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Resize the status strip toolbar
        ToolStripStatusLabel1.Width = Me.Width / 6
        ToolStripStatusLabel2.Width = (Me.Width / 6 * 4) - 18
        ToolStripStatusLabel3.Width = Me.Width / 6
        'Currency
        PopulateWaehrung()
    End Sub

    Private Sub frmFakturenZahlungenBearbeiten_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    End Sub

    ''' <summary>
    ''' Closes with Cancel, so the caller can tell that nothing was written.
    ''' </summary>
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Validates the inputs, resolves the bank and currency ids, and recomputes VAT. It then signs
    ''' the amounts according to the ticked checkbox and either updates the row named by
    ''' intFakturenId or inserts a new one, copying ProjekteId from the invoice. On success the form
    ''' closes with OK.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        Dim strSql As String
        Dim intProjekteId As Integer
        Dim intWaehrungId As Integer
        Dim intBankId As Integer
        ' One timestamp is taken at click time and used for UpdatedDate on both the update and
        ' insert paths.
        Dim strFrTimeNow As String = CStr(DateTime.Now)
        Dim strFakturenArt As String

        Cursor.Current = Cursors.AppStarting

        'Initialisieren Variablen
        dtFakDatum = CDate(dtpFakDat.Value)
        ' This invoice number is used below to find the invoice row whose ProjekteId a new payment
        ' inherits.
        Dim intFakturenNummer As Integer = uneFakNr.Value

        'Make sure bank is present
        If cmbBanken.SelectedIndex = -1 Then
            MsgBox("Bitte Geldkonto angeben!", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung")
            Exit Sub
        End If
        ' Entries from PopulateBanken start with the BankCode, so the first three characters are
        ' parsed with fncInteger and passed to BankIdLesen to get the BankId that is stored.
        intBankId = BankIdLesen(fncInteger(Mid(cmbBanken.Text, 1, 3)))

        ' PopulateWaehrung always puts gLeitWaehrung at index 0, so an empty box and the first
        ' entry both resolve through gLeitWaehrung. Any other entry is looked up by its code text.
        If cmbWaehrung.Text.Trim.Length = 0 Or cmbWaehrung.SelectedIndex <= 0 Then
            intWaehrungId = WaehrungIdLesen(gLeitWaehrung)
        Else
            intWaehrungId = WaehrungIdLesen(cmbWaehrung.Text)
        End If

        ' Refreshes the three VAT editors from the current amount before they are read below.
        ' MWSTBerechnen works on the class-level totals filled by TotalLesen; the same-named
        ' locals declared next shadow those fields only inside this method.
        MWSTBerechnen()

        ' Local amounts as they will be written, negated for type codes '3' (cbAbzuege) and '6'.
        Dim dblFakturenBetrag As Double
        Dim dblFakturenBetragFW As Double
        Dim dblFakturenMwst1 As Double
        Dim dblFakturenMwst2 As Double
        Dim dblFakturenMwst3 As Double

        ' If any editor value fails to convert, all five amounts become 0 and the save is
        ' cancelled.
        Try
            dblFakturenBetrag = uneAnzahl.Value
            dblFakturenBetragFW = uneAnzahlFW.Value
            dblFakturenMwst1 = uneMWST1.Value
            dblFakturenMwst2 = uneMWST2.Value
            dblFakturenMwst3 = uneMWST3.Value
        Catch ex As Exception
            dblFakturenBetrag = 0
            dblFakturenBetragFW = 0
            dblFakturenMwst1 = 0
            dblFakturenMwst2 = 0
            dblFakturenMwst3 = 0
            MsgBox("Fehler in den Zahlen: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung")
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try

        'Check data input
        If DatenUeberpruefung() Then
            'Get Art of Fakturen
            If cbAbzuege.Checked = True Then
                strFakturenArt = "3"
                'Reduce Beträge with minus sign
                dblFakturenBetrag = -dblFakturenBetrag
                dblFakturenBetragFW = -dblFakturenBetragFW
                dblFakturenMwst1 = -dblFakturenMwst1
                dblFakturenMwst2 = -dblFakturenMwst2
                dblFakturenMwst3 = -dblFakturenMwst3
            ElseIf cbGutschrift.Checked = True Then
                strFakturenArt = "4"
            ElseIf cbAuszahlung.Checked = True Then
                strFakturenArt = "5"
            ElseIf cbGutschriftKunde.Checked = True Then
                strFakturenArt = "6"
                'Reduce Beträge with minus sign
                dblFakturenBetrag = -dblFakturenBetrag
                dblFakturenBetragFW = -dblFakturenBetragFW
                dblFakturenMwst1 = -dblFakturenMwst1
                dblFakturenMwst2 = -dblFakturenMwst2
                dblFakturenMwst3 = -dblFakturenMwst3
            Else
                strFakturenArt = "3"
            End If
            'Save data
            If intFakturenId > 0 Then
                If myDatabase = "MSSQL" Then
                    If myDatabase = "MSSQL" Then
                        Dim SqlCn As New SqlClient.SqlConnection
                        Dim SqlCm As New SqlClient.SqlCommand

                        SqlCn.ConnectionString = myConnectionString
                        SqlCn.Open()

                        'Update record to SQL
                        'Recordslesen Sql
                        strSql = "UPDATE mRechnung Set FakturenDatum = @FakturenDatum, "
                        strSql = strSql & " FakturenText = @FakturenText ,"
                        strSql = strSql & " FakturenBetrag = @FakturenBetrag,"
                        strSql = strSql & " FakturenBetragFW = @FakturenBetragFW,"
                        strSql = strSql & " WaehrungId = @WaehrungId,"
                        strSql = strSql & " MWSTB1 = @MWSTB1,"
                        strSql = strSql & " MWSTB2 = @MWSTB2,"
                        strSql = strSql & " MWSTB3 = @MWSTB3,"
                        strSql = strSql & " MWSTB4 = @MWSTB4,"
                        strSql = strSql & " BankId = @BankId,"
                        strSql = strSql & " Kommentar = @Kommentar,"
                        strSql = strSql & " FakturenArt = @FakturenArt,"
                        strSql = strSql & " UpdatedBy = @UpdatedBy,"
                        strSql = strSql & " UpdatedDate = @UpdatedDate "
                        ' The row is chosen by FakturenId, which is concatenated into the
                        ' statement; all other values go in as parameters.
                        strSql = strSql & " Where FakturenId = " & CStr(intFakturenId)
                        Try
                            SqlCm.Connection = SqlCn
                            SqlCm.CommandText = strSql
                            SqlCm.Parameters.Add("@FakturenDatum", SqlDbType.DateTime, 0, "FakturenDatum").Value = dtFakDatum
                            SqlCm.Parameters.Add("@FakturenText", SqlDbType.VarChar, 50, "FakturenText").Value = fncText(txtBezeichnung.Text.Trim)
                            SqlCm.Parameters.Add("@FakturenBetrag", SqlDbType.Float, 0, "FakturenBetrag").Value = dblFakturenBetrag
                            SqlCm.Parameters.Add("@FakturenBetragFW", SqlDbType.Float, 0, "FakturenBetragFW").Value = dblFakturenBetragFW
                            SqlCm.Parameters.Add("@WaehrungId", SqlDbType.Int, 0, "WaehrungId").Value = intWaehrungId
                            SqlCm.Parameters.Add("@MWSTB1", SqlDbType.Float, 0, "MWSTB1").Value = dblFakturenMwst1
                            SqlCm.Parameters.Add("@MWSTB2", SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenMwst2
                            SqlCm.Parameters.Add("@MWSTB3", SqlDbType.Float, 0, "MWSTB3").Value = dblFakturenMwst3
                            SqlCm.Parameters.Add("@MWSTB4", SqlDbType.Float, 0, "MWSTB4").Value = 0
                            SqlCm.Parameters.Add("@BankId", SqlDbType.Int, 0, "BankId").Value = intBankId
                            SqlCm.Parameters.Add("@Kommentar", SqlDbType.VarChar, 255, "Kommentar").Value = txtKommentar.Text.Trim
                            SqlCm.Parameters.Add("@FakturenArt", SqlDbType.VarChar, 1, "FakturenArt").Value = strFakturenArt
                            SqlCm.Parameters.Add("@Updatedby", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                            SqlCm.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strFrTimeNow
                            SqlCm.ExecuteNonQuery()
                            SqlCm.Dispose()
                        Catch Ex As Exception
                            MsgBox("Fehler beim Updaten der Leistung: " & Ex.Message, MsgBoxStyle.Critical, "NORRATIA")
                        End Try
                        ' The connection is closed here whether or not the update succeeded.
                        SqlCn.Close()
                        SqlCn.Dispose()

                    End If
                End If
            Else
                If myDatabase = "MSSQL" Then
                    Dim SqlCn As New SqlClient.SqlConnection
                    Dim SqlCm As New SqlClient.SqlCommand

                    SqlCn.ConnectionString = myConnectionString
                    SqlCn.Open()

                    'Check if invoice number already exists. Then copy over ProjekteId
                    strSql = "Select ProjekteId "
                    strSql = strSql & " From mRechnung where FakturenNummer = " & CStr(intFakturenNummer)
                    strSql = strSql & " AND (FakturenArt = '1' or FakturenArt = '2')"
                    SqlCm.Connection = SqlCn
                    SqlCm.CommandText = strSql
                    Dim SqlRdL As SqlClient.SqlDataReader = SqlCm.ExecuteReader()
                    intProjekteId = 0
                    Try
                        While SqlRdL.Read
                            If Not SqlRdL.IsDBNull(0) Then intProjekteId = SqlRdL.GetInt32(0)
                        End While
                        SqlRdL.Close()
                        SqlCm.Dispose()
                    Catch ex As Exception
                        MsgBox("Fakturaangaben konnten nicht gelesen werden: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung")
                    End Try
                    'Insert new rechnung
                    strSql = "Insert Into mRechnung (FakturenNummer, FakturenDatum, FakturenBetrag, ProjekteId, MWSTB1, MWSTB2, MWSTB3, DatumVon, DatumBis, WaehrungId, FakturenBetragFW, FakturenArt, UpdatedBy, UpdatedDate, FakturenText, Kommentar, BankId)"
                    strSql = strSql & " Values(@FakturenNummer, @FakturenDatum, @FakturenBetrag, @ProjekteId, @MWSTB1, @MWSTB2, @MWSTB3, @DatumVon, @DatumBis, @WaehrungId, @FakturenBetragFW, @FakturenArt, @UpdatedBy, @UpdatedDate, @FakturenText, @Kommentar, @BankId)"
                    Try
                        SqlCm.Connection = SqlCn
                        SqlCm.CommandText = strSql
                        SqlCm.Parameters.Add("@FakturenNummer", SqlDbType.Int, 0, "FakturenNummer").Value = CInt(uneFakNr.Value)
                        SqlCm.Parameters.Add("@FakturenDatum", SqlDbType.DateTime, 0, "FakturenDatum").Value = dtFakDatum
                        SqlCm.Parameters.Add("@FakturenBetrag", SqlDbType.Float, 0, "FakturenBetrag").Value = dblFakturenBetrag
                        SqlCm.Parameters.Add("@ProjekteId", SqlDbType.Int, 0, "ProjekteId").Value = intProjekteId
                        SqlCm.Parameters.Add("@MWSTB1", SqlDbType.Float, 0, "MWSTB1").Value = dblFakturenMwst1
                        SqlCm.Parameters.Add("@MWSTB2", SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenMwst2
                        SqlCm.Parameters.Add("@MWSTB3", SqlDbType.Float, 0, "MWSTB3").Value = dblFakturenMwst3
                        SqlCm.Parameters.Add("@MWSTB4", SqlDbType.Float, 0, "MWSTB4").Value = 0
                        SqlCm.Parameters.Add("@DatumVon", SqlDbType.VarChar, 0, "DatumVon").Value = DatumInTTMMJJ(dtFakDatum)
                        SqlCm.Parameters.Add("@DatumBis", SqlDbType.VarChar, 0, "DatumBis").Value = DatumInTTMMJJ(dtFakDatum)
                        SqlCm.Parameters.Add("@WaehrungId", SqlDbType.Int, 0, "WaehrungId").Value = intWaehrungId
                        SqlCm.Parameters.Add("@FakturenBetragFW", SqlDbType.Float, 0, "FakturenBetragFW").Value = dblFakturenBetragFW
                        SqlCm.Parameters.Add("@FakturenArt", SqlDbType.VarChar, 1, "FakturenArt").Value = strFakturenArt
                        SqlCm.Parameters.Add("@Updatedby", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                        SqlCm.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strFrTimeNow
                        SqlCm.Parameters.Add("@FakturenText", SqlDbType.VarChar, 50, "FakturenText").Value = fncText(txtBezeichnung.Text.Trim)
                        SqlCm.Parameters.Add("@Kommentar", SqlDbType.VarChar, 255, "Kommentar").Value = txtKommentar.Text.Trim
                        SqlCm.Parameters.Add("@BankId", SqlDbType.Int, 0, "BankId").Value = intBankId
                        SqlCm.ExecuteNonQuery()
                        SqlCm.Dispose()
                    Catch ex As Exception
                        ' On an insert failure the method returns before closing, so the form
                        ' stays open with the user's input for another try.
                        MsgBox("Fehler beim Schreiben in Rechnung: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung")
                        SqlCn.Close()
                        Exit Sub
                    End Try
                    SqlCn.Close()
                End If
            End If
            ' Closes with OK after the update or insert.
            Me.Close()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Prepares the form for a new entry. PopulateBanken runs first because it sets strBankDefault,
    ''' which is then put into the bank box. The amount is set to 0 so that a following TotalLesen
    ''' proposes the open balance.
    ''' </summary>
    Public Sub DatenNeu()
        'Population cmb boxes
        PopulateBanken()

        'Assign values
        uneAnzahl.Value = 0
        uneAnzahlFW.Value = 0
        cbAbzuege.Checked = False
        cbGutschrift.Checked = False
        cbAuszahlung.Checked = False
        cbGutschriftKunde.Checked = False
        txtBezeichnung.Text = ""
        cmbBanken.Text = strBankDefault
        txtKommentar.Text = ""
        uneMWST1.Value = 0
        uneMWST2.Value = 0
        uneMWST3.Value = 0
        dtpFakDat.Value = Date.Today
        cmbWaehrung.Text = gLeitWaehrung
    End Sub

    ''' <summary>
    ''' Loads one mRechnung row into the controls and reverses the sign handling of btnSpeichern for
    ''' codes '3' and '6'. It looks banks up in cmbBanken, so the bank list must already be filled,
    ''' as DatenNeu does through PopulateBanken.
    ''' </summary>
    Public Sub DatenLesen(ByVal intFakutrenId As Integer)
        If myDatabase = "MSSQL" Then
            Dim SqlCn As New SqlClient.SqlConnection
            Dim SqlCm As New SqlClient.SqlCommand

            SqlCn.ConnectionString = myConnectionString
            SqlCn.Open()

            'Recordslesen Sql
            Dim strSql As String
            ' BankCode comes through a left outer join, so a row without a bank gives NULL,
            ' inBankId stays 0 and the bank box is cleared.
            strSql = "Select mRechnung.FakturenDatum, mRechnung.FakturenText, dBank.BankCode, mRechnung.FakturenBetrag, mRechnung.WaehrungId, mRechnung.FakturenBetragFW, mRechnung.FakturenArt, mRechnung.Kommentar "
            strSql = strSql & " From mRechnung left outer join dBank on mRechnung.Bankid = dBank.BankId"
            strSql = strSql & " where FakturenId = " & CStr(intFakturenId)

            SqlCm.Connection = SqlCn
            SqlCm.CommandText = strSql
            Dim SqlRdL As SqlClient.SqlDataReader = SqlCm.ExecuteReader()

            Dim intWaehrungsId As Integer = 0
            Dim inBankId As Integer = 0
            Dim dblFakturenBetrag As Double = 0
            Dim dblFakturenBetragFW As Double = 0
            Try
                While SqlRdL.Read
                    If Not SqlRdL.IsDBNull(0) Then
                        dtFakDatum = SqlRdL.GetDateTime(0)
                    Else
                        ' A NULL date falls back to today, so the date editor always receives a
                        ' value.
                        dtFakDatum = Date.Today
                    End If
                    If Not SqlRdL.IsDBNull(1) Then txtBezeichnung.Text = SqlRdL.GetString(1)
                    If Not SqlRdL.IsDBNull(2) Then inBankId = SqlRdL.GetInt32(2)
                    If Not SqlRdL.IsDBNull(3) Then dblFakturenBetrag = SqlRdL.GetDouble(3)
                    ' A NULL currency leaves intWaehrungsId at 0, which later selects
                    ' gLeitWaehrung.
                    If Not SqlRdL.IsDBNull(4) Then
                        intWaehrungsId = SqlRdL.GetInt32(4)
                    Else
                        intWaehrungsId = 0
                    End If
                    If Not SqlRdL.IsDBNull(5) Then dblFakturenBetragFW = SqlRdL.GetDouble(5)
                    If Not SqlRdL.IsDBNull(6) Then chrFakturenArt = CChar(SqlRdL.GetString(6))
                    If Not SqlRdL.IsDBNull(7) Then txtKommentar.Text = SqlRdL.GetString(7)
                    ' Fill Betrag and mark checkboxes
                    If CStr(chrFakturenArt) = "3" And dblFakturenBetrag < 0 Then
                        uneAnzahl.Value = -dblFakturenBetrag
                        uneAnzahlFW.Value = -dblFakturenBetragFW
                        cbAbzuege.Checked = True
                        cbGutschrift.Checked = False
                        cbAuszahlung.Checked = False
                        cbGutschriftKunde.Checked = False
                    ElseIf CStr(chrFakturenArt) = "4" Then
                        uneAnzahl.Value = dblFakturenBetrag
                        uneAnzahlFW.Value = dblFakturenBetragFW
                        cbGutschrift.Checked = True
                        cbAbzuege.Checked = False
                        cbAuszahlung.Checked = False
                        cbGutschriftKunde.Checked = False
                    ElseIf CStr(chrFakturenArt) = "5" Then
                        uneAnzahl.Value = dblFakturenBetrag
                        uneAnzahlFW.Value = dblFakturenBetragFW
                        cbAuszahlung.Checked = True
                        cbGutschrift.Checked = False
                        cbAbzuege.Checked = False
                        cbGutschriftKunde.Checked = False
                    ElseIf CStr(chrFakturenArt) = "6" Then
                        uneAnzahl.Value = -dblFakturenBetrag
                        uneAnzahlFW.Value = -dblFakturenBetragFW
                        cbAuszahlung.Checked = False
                        cbGutschrift.Checked = False
                        cbAbzuege.Checked = False
                        cbGutschriftKunde.Checked = True
                    Else
                        uneAnzahl.Value = dblFakturenBetrag
                        uneAnzahlFW.Value = dblFakturenBetragFW
                        cbAbzuege.Checked = False
                        cbGutschrift.Checked = False
                        cbAuszahlung.Checked = False
                        cbGutschriftKunde.Checked = False
                    End If
                End While
                SqlRdL.Close()
                SqlCm.Dispose()

                'Banken
                If inBankId > 0 Then
                    For i As Int16 = 0 To cmbBanken.Items.Count - 1
                        Dim result As String = Me.cmbBanken.Items(i).ToString
                        If fncInteger(Mid(result, 1, 3)) = inBankId Then
                            cmbBanken.Text = result
                            Exit For
                        End If
                    Next
                Else
                    cmbBanken.Text = ""
                End If
                dtpFakDat.Value = dtFakDatum
                If dtpFakDat.Value <> dtFakDatum Then dtpFakDat.Value = dtFakDatum
                'Währung
                If intWaehrungsId > 0 Then
                    cmbWaehrung.Text = WaehrungLesen(intWaehrungsId)
                Else
                    cmbWaehrung.Text = gLeitWaehrung
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            SqlCn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Sums every mRechnung row with the invoice number from uneFakNr. Codes '1' and '2' add to the
    ''' class-level totals and to the open balance. Codes '3' and '4' are subtracted from the open
    ''' balance, and other codes are ignored. The open balance goes into the amount only if it is
    ''' still 0, and VAT is then prorated onto that amount.
    ''' </summary>
    Public Sub TotalLesen()
        'Totals Lesen
        Dim strSql As String
        Dim intFakturenNummer As Integer = uneFakNr.Value
        Dim dblBetrag As Double = 0
        Dim dblBetragFW As Double = 0
        Dim dblFakturenBetragIst As Double = 0
        Dim dblFakturenBetragFWIst As Double = 0
        ' The class-level totals are reset here, so repeated calls do not accumulate.
        dblFakturenBetrag = 0
        dblFakturenBetragFW = 0
        dblFakturenMwst1 = 0
        dblFakturenMwst2 = 0
        dblFakturenMwst3 = 0
        Dim dblFakturenMwst1Zahlung As Double = 0
        Dim dblFakturenMwst2Zahlung As Double = 0
        Dim dblFakturenMwst3Zahlung As Double = 0

        If myDatabase = "MSSQL" Then
            Dim SqlCn As New SqlClient.SqlConnection
            Dim SqlCm As New SqlClient.SqlCommand

            SqlCn.ConnectionString = myConnectionString
            SqlCn.Open()

            'Recordslesen Sql
            strSql = "Select FakturenNummer, FakturenBetrag, WaehrungId, FakturenBetragFW, FakturenArt, MWSTB1, MWSTB2, MWSTB3 "
            strSql = strSql & " From mRechnung "
            strSql = strSql & " where FakturenNummer = " & CStr(intFakturenNummer)

            SqlCm.Connection = SqlCn
            SqlCm.CommandText = strSql
            Dim SqlRdL As SqlClient.SqlDataReader = SqlCm.ExecuteReader()

            Try
                While SqlRdL.Read
                    If Not SqlRdL.IsDBNull(1) Then
                        dblBetrag = SqlRdL.GetDouble(1)
                    Else
                        dblBetrag = 0
                    End If
                    If Not SqlRdL.IsDBNull(2) Then SqlRdL.GetInt32(2)
                    If Not SqlRdL.IsDBNull(3) Then dblBetragFW = SqlRdL.GetDouble(3)
                    If Not SqlRdL.IsDBNull(4) Then chrFakturenArt = CChar(SqlRdL.GetString(4))
                    If Not SqlRdL.IsDBNull(5) Then dblFakturenMwst1Zahlung = SqlRdL.GetDouble(5) Else dblFakturenMwst1Zahlung = 0
                    If Not SqlRdL.IsDBNull(6) Then dblFakturenMwst2Zahlung = SqlRdL.GetDouble(6) Else dblFakturenMwst2Zahlung = 0
                    If Not SqlRdL.IsDBNull(7) Then dblFakturenMwst3Zahlung = SqlRdL.GetDouble(7) Else dblFakturenMwst3Zahlung = 0
                    ' Fill Betrag
                    If CStr(chrFakturenArt) = "1" Or CStr(chrFakturenArt) = "2" Then
                        dblFakturenBetrag = dblFakturenBetrag + dblBetrag
                        dblFakturenBetragFW = dblFakturenBetragFW + dblBetragFW
                        dblFakturenMwst1 = dblFakturenMwst1 + dblFakturenMwst1Zahlung
                        dblFakturenMwst2 = dblFakturenMwst2 + dblFakturenMwst2Zahlung
                        dblFakturenMwst3 = dblFakturenMwst3 + dblFakturenMwst3Zahlung
                        dblFakturenBetragIst = dblFakturenBetragIst + dblBetrag
                        dblFakturenBetragFWIst = dblFakturenBetragFWIst + dblBetragFW
                    ElseIf CStr(chrFakturenArt) = "3" Or CStr(chrFakturenArt) = "4" Then
                        dblFakturenBetragIst = dblFakturenBetragIst - dblBetrag
                        dblFakturenBetragFWIst = dblFakturenBetragFWIst - dblBetragFW
                    End If
                End While
                SqlRdL.Close()
                SqlCm.Dispose()
                ' The amount is filled only when empty: a new entry gets the open balance
                ' proposed, while an amount loaded by DatenLesen is kept.
                If uneAnzahl.Value = 0 Then uneAnzahl.Value = dblFakturenBetragIst
                MWSTBerechnen()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            SqlCn.Close()

        End If
    End Sub

    ''' <summary>
    ''' The only check is that the invoice number is not 0; it shows its own message and returns
    ''' False in that case.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim chkFlag As Boolean = True
        If uneFakNr.Value = 0 Then
            MsgBox("Fakturen-Nr. nicht zugelassen!", MsgBoxStyle.Critical)
            chkFlag = False
        End If
        DatenUeberpruefung = chkFlag
    End Function

    ''' <summary>
    ''' Fills the bank box with this company's banks and records the flagged default. Rows with a
    ''' NULL BankCode are skipped entirely. Each entry has the form code, two spaces, number, two
    ''' spaces, name, and the other members parse the code back from its start.
    ''' </summary>
    Private Sub PopulateBanken()
        'fills bank combo box
        'gets banks and bankcurrencies
        'Clear
        cmbBanken.Items.Clear()
        cmbBanken.Text = ""
        strBankDefault = ""
        If myDatabase = "MSSQL" Then
            Dim strSql As String
            Dim strBank As String
            Dim SqlCn As New SqlClient.SqlConnection
            Dim SqlCm As New SqlClient.SqlCommand

            strSql = "SELECT BankCode, BankNummer, Bank, BankFlag from dBank where FirmaId = " & CStr(gFirma)
            SqlCn.ConnectionString = myConnectionString
            SqlCn.Open()
            Try
                SqlCm.Connection = SqlCn
                SqlCm.CommandText = strSql
                Dim SqlRdL As SqlClient.SqlDataReader = SqlCm.ExecuteReader()

                While SqlRdL.Read
                    strBank = ""
                    If Not SqlRdL.IsDBNull(0) Then 'Bank fehlt
                        strBank = CStr(SqlRdL.GetInt32(0))
                        If Not SqlRdL.IsDBNull(1) Then 'BankNummer fehlt
                            strBank = strBank & "  " & SqlRdL.GetString(1)
                        End If
                        If Not SqlRdL.IsDBNull(2) Then 'Bank name fehlt
                            strBank = strBank & "  " & SqlRdL.GetString(2)
                        End If
                        cmbBanken.Items.Add(strBank)
                        ' If several banks carry BankFlag '1', the last one read becomes the
                        ' default.
                        If Not SqlRdL.IsDBNull(3) Then
                            If SqlRdL.GetString(3) = "1" Then 'Default bank
                                strBankDefault = strBank
                            End If
                        End If
                    End If
                End While
                SqlRdL.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            SqlCn.Close()
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Prorates the invoice VAT onto the entered amount, rounded to two decimals. Example: totals
    ''' of 1000 with VAT part 80 and an amount of 250 give 80 / 1000 * 250 = 20.00. With a total of
    ''' 0, which is also the state before TotalLesen runs, all three parts are set to 0 and no
    ''' division happens.
    ''' </summary>
    Private Sub MWSTBerechnen()
        If Math.Abs(dblFakturenBetrag) > 0 Then
            uneMWST1.Value = Math.Round((dblFakturenMwst1 / dblFakturenBetrag) * uneAnzahl.Value, 2)
            uneMWST2.Value = Math.Round((dblFakturenMwst2 / dblFakturenBetrag) * uneAnzahl.Value, 2)
            uneMWST3.Value = Math.Round((dblFakturenMwst3 / dblFakturenBetrag) * uneAnzahl.Value, 2)
        Else
            uneMWST1.Value = 0
            uneMWST2.Value = 0
            uneMWST3.Value = 0
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TotalLesen()
        Me.DialogResult = System.Windows.Forms.DialogResult.None
    End Sub

    ''' <summary>
    ''' This handler and the next three keep at most one type box ticked: ticking one clears the
    ''' other three, and unticking leaves the rest as they are.
    ''' </summary>
    Private Sub cbAbzuege_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAbzuege.CheckedChanged
        If cbAbzuege.Checked = True Then
            cbGutschrift.Checked = False
            cbAuszahlung.Checked = False
            cbGutschriftKunde.Checked = False
        End If
    End Sub

    Private Sub cbGutschrift_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGutschrift.CheckedChanged
        If cbGutschrift.Checked = True Then
            cbAbzuege.Checked = False
            cbAuszahlung.Checked = False
            cbGutschriftKunde.Checked = False
        End If
    End Sub

    Private Sub cbAuszahlung_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAuszahlung.CheckedChanged
        If cbAuszahlung.Checked = True Then
            cbAbzuege.Checked = False
            cbGutschrift.Checked = False
            cbGutschriftKunde.Checked = False
        End If
    End Sub

    Private Sub cbGutschriftKunde_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGutschriftKunde.CheckedChanged
        If cbGutschriftKunde.Checked = True Then
            cbAuszahlung.Checked = False
            cbAbzuege.Checked = False
            cbGutschrift.Checked = False
        End If
    End Sub

    Private Sub txtKommentar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKommentar.KeyDown
        'Put last Kommentar in if CNTRL and W are pressed
        If e.KeyCode = Keys.W AndAlso e.Control = True Then
            txtKommentar.Clear()
            txtKommentar.Text = strKommentarLast
        End If
    End Sub

    ''' <summary>
    ''' Fills the currency box for this company, keeping only rows with WaehrungFlag 0. Rows with a
    ''' NULL code are skipped.
    ''' </summary>
    Private Sub PopulateWaehrung()
        'Clear
        cmbWaehrung.Items.Clear()
        ' The lead currency is always added first, which is what btnSpeichern and
        ' cmbWaehrung_Leave rely on when they treat index 0 as the default.
        cmbWaehrung.Items.Add(gLeitWaehrung)

        If myDatabase = "MSSQL" Then
            Dim strSql As String
            Dim SqlCn As New SqlClient.SqlConnection
            Dim SqlCm As New SqlClient.SqlCommand

            strSql = "SELECT WaehrungId,Code,WaehrungFlag,Faktor from mWaehrung where FirmaId = " & CStr(gFirma)
            strSql = strSql & " AND WaehrungFlag = 0"
            SqlCn.ConnectionString = myConnectionString
            SqlCn.Open()

            Try
                SqlCm.Connection = SqlCn
                SqlCm.CommandText = strSql
                Dim SqlRdLBW As SqlClient.SqlDataReader = SqlCm.ExecuteReader()
                While SqlRdLBW.Read
                    If Not SqlRdLBW.IsDBNull(1) Then 'WaehrungCode fehlt
                        cmbWaehrung.Items.Add(SqlRdLBW.GetString(1))
                    End If
                End While
                SqlRdLBW.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
            End Try
            SqlCn.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Leaving either amount editor recomputes the VAT parts, although only uneAnzahl enters the
    ''' formula.
    ''' </summary>
    Private Sub on_leaveBe(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneAnzahl.Leave, uneAnzahlFW.Leave
        MWSTBerechnen()
        intLastField = sender.tabindex
    End Sub

    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKommentar.Leave, cbAbzuege.Leave, cbAuszahlung.Leave, txtBezeichnung.Leave
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Selecting everything on entry lets a typed value replace the old one.
    ''' </summary>
    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneAnzahl.Enter, uneAnzahlFW.Enter, txtKommentar.Enter
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' The strip is split 1:4:1 with 18 taken off the middle; a form 600 wide gets labels of 100,
    ''' 382 and 100.
    ''' </summary>
    Private Sub frmFakturenZahlungenBearbeiten_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ToolStripStatusLabel1.Width = Me.Width / 6
        ToolStripStatusLabel2.Width = (Me.Width / 6 * 4) - 18
        ToolStripStatusLabel3.Width = Me.Width / 6
    End Sub

    ''' <summary>
    ''' An empty box falls back to the first entry, the lead currency, and keeps the focus. Text
    ''' that matches no entry is refused and the focus stays in the box. A matching entry has its
    ''' text replaced by the list entry's DisplayText.
    ''' </summary>
    Private Sub cmbWaehrung_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWaehrung.Leave
        'Check Currency
        If cmbWaehrung.Text = "" Then
            ' if empty currency
            If cmbWaehrung.Items.Count > 0 Then
                MsgBox("Bitte Währung wählen!", MsgBoxStyle.Critical, "NORRATIA")
                cmbWaehrung.SelectedIndex = 0
                cmbWaehrung.Focus()
            End If
        Else
            If cmbWaehrung.SelectedIndex < 0 Then
                ' if currency not in list
                MsgBox("Währung nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                cmbWaehrung.Focus()
            Else
                ' if currency in list take value out of List
                cmbWaehrung.Text = cmbWaehrung.Items(cmbWaehrung.SelectedIndex).DisplayText
                cmbWaehrung.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Same rules as for the currency box. Here the fallback entry at index 0 is the first bank
    ''' read by PopulateBanken, not necessarily the default bank.
    ''' </summary>
    Private Sub cmbBanken_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBanken.Leave
        'Check Bank
        If cmbBanken.Text = "" Then
            ' if empty bank
            If cmbBanken.Items.Count > 0 Then
                MsgBox("Bitte Bank wählen!", MsgBoxStyle.Critical, "NORRATIA")
                cmbBanken.SelectedIndex = 0
                cmbBanken.Focus()
            End If
        Else
            If cmbBanken.SelectedIndex < 0 Then
                ' if bank not in list
                MsgBox("Bank nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                cmbBanken.Focus()
            Else
                ' if bank in list take value out of List
                cmbBanken.Text = cmbBanken.Items(cmbBanken.SelectedIndex).DisplayText
                cmbBanken.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBezeichnung.AfterEnterEditMode, cmbWaehrung.AfterEnterEditMode, cmbBanken.AfterEnterEditMode, dtpFakDat.AfterEnterEditMode
        sender.selectAll()
    End Sub

    ''' <summary>
    ''' Selects all text only on the first click after coming from another field, so a second click
    ''' can place the caret. Entering through this path also records the field in intLastField.
    ''' </summary>
    Private Sub on_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uneAnzahl.MouseClick, uneAnzahlFW.MouseClick, txtKommentar.MouseClick
        If intLastField <> sender.tabindex Then
            sender.selectAll()
            intLastField = sender.tabindex
        End If
    End Sub

    ''' <summary>
    ''' The date text is treated as three segments: two characters at position 0, two at 3 and four
    ''' at 6. Entry starts with the first segment selected.
    ''' </summary>
    Private Sub dtpFakDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFakDat.Enter
        dtpFakDat.SelectionStart = 0
        dtpFakDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' An invalid date is replaced by gBeginnGeschaeftsJahr, and the focus is sent back with a
    ''' beep.
    ''' </summary>
    Private Sub dtpFakDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFakDat.Leave
        If Not IsDate(dtpFakDat.Value) Then
            dtpFakDat.Value = gBeginnGeschaeftsJahr
            dtpFakDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Left from the first segment wraps to the segment at 6, and Right at position 10 wraps back
    ''' to 0. Other keys move forward while typing: at position 2 with a digit first, the selection
    ''' jumps to 3, and at position 5 with a digit in the fourth character, it jumps to 6.
    ''' </summary>
    Private Sub dtpFakDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpFakDat.KeyUp
        If e.KeyCode = Keys.Left Then
            If dtpFakDat.SelectionStart = 0 Then
                dtpFakDat.SelectionStart = 6
                dtpFakDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If dtpFakDat.SelectionStart = 10 Then
                dtpFakDat.SelectionStart = 0
                dtpFakDat.SelectionLength = 2
            ElseIf dtpFakDat.SelectionStart = 3 Then
                dtpFakDat.SelectionLength = 2

            ElseIf dtpFakDat.SelectionStart = 6 Then
                dtpFakDat.SelectionLength = 4
            End If
        Else
            If dtpFakDat.SelectionStart = 0 Then
                dtpFakDat.SelectionLength = 2
            ElseIf dtpFakDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpFakDat.Text, 1, 1)) Then
                    dtpFakDat.SelectionStart = 3
                    dtpFakDat.SelectionLength = 2
                End If
            ElseIf dtpFakDat.SelectionStart = 3 Then
                dtpFakDat.SelectionLength = 2
            ElseIf dtpFakDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpFakDat.Text, 4, 1)) Then
                    dtpFakDat.SelectionStart = 6
                    dtpFakDat.SelectionLength = 4
                End If
            ElseIf dtpFakDat.SelectionStart = 6 Then
                dtpFakDat.SelectionStart = 6
                dtpFakDat.SelectionLength = 4
            End If
        End If
    End Sub

    ''' <summary>
    ''' Snaps the selection to the segment holding the click position, then stores 5 in
    ''' intLastField. Further clicks then keep the caret where clicked until another field's leave
    ''' or click handler changes intLastField.
    ''' </summary>
    Private Sub dtpFakDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpFakDat.MouseClick
        If intLastField <> 5 Then
            If dtpFakDat.SelectionStart = 0 Or dtpFakDat.SelectionStart = 1 Or dtpFakDat.SelectionStart = 2 Then
                dtpFakDat.SelectionStart = 0
                dtpFakDat.SelectionLength = 2
            ElseIf dtpFakDat.SelectionStart = 2 Or dtpFakDat.SelectionStart = 3 Or dtpFakDat.SelectionStart = 4 Then
                dtpFakDat.SelectionStart = 3
                dtpFakDat.SelectionLength = 2
            ElseIf dtpFakDat.SelectionStart >= 5 Then
                dtpFakDat.SelectionStart = 6
                dtpFakDat.SelectionLength = 4
            End If
            intLastField = 5
        End If
    End Sub

    ''' <summary>
    ''' Opens the help topic named after the form plus ".htm" from HilfeDatei, with mdiNORRATIA as
    ''' parent.
    ''' </summary>
    Private Sub frmFakturenZahlungenBearbeiten_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Dim strHelpFile As String
        'Help
        strHelpFile = Me.Name & ".htm"
        Help.ShowHelp(My.Forms.mdiNORRATIA, HilfeDatei, HelpNavigator.Topic, strHelpFile)
    End Sub

End Class
