' Imports a bank's payment file into mRechnung and logs the run to a text file. Load restores the
' preview, date-sort and format options from the current user's registry key and fills the bank
' list from dBank; closing saves the options back. btnOK_Click reads the bank's ESR values, then
' parses either a camt.054 XML file (format index 1) or a fixed-width V11 text file. It matches
' each payment to an invoice, asks about overpayments and, unless preview is on, inserts the
' accepted rows. Both paths write a line per matched payment to a log in the Temp folder under
' gstrHauptPfad, open it, and may then rename the bank file.
Imports System.IO
Imports System.Text


''' <summary>
''' The form keeps one field of its own. The rest of its state lives in its controls and in names
''' such as gFirma, gstrHauptPfad, myConnectionString, gUserId and gLeitWaehrung, which it reads but
''' does not declare. btnOK_Click parses the bank id from the combo text that PopulateBanken and
''' cmbBanken_Leave maintain, and builds its log paths from the gstrHauptPfad value that Load
''' stores.
''' </summary>
Public Class frmFakturenZahlungenESR
    ''' <summary>
    ''' Display text of the bank whose BankFlag is "1", set by PopulateBanken and written into the
    ''' combo as its preselection. It stays empty when no listed bank carries the flag, and when
    ''' several do, the last one read wins.
    ''' </summary>
    Dim strBankDefault As String

    ''' <summary>
    ''' Closing the form raises FormClosing, which writes the three options to the registry, so this
    ''' button also saves them.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs before the form is shown. It restores the three options, stores the documents path in
    ''' gstrHauptPfad, which both the file dialog and the log files use, and then loads the bank
    ''' list. The registry values it reads are the ones FormClosing writes under the same key name.
    ''' </summary>
    Private Sub frmFakturenZahlungenESR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Defaults used when nothing can be read: preview on, sort by invoice number, and format
        ' index 0, which btnOK_Click treats as the V11 text format.
        Dim lngVorschau As Integer = 1
        Dim lngSortDat As Integer = 0
        Dim intFormat As Integer = 0
        Dim regCurrentUser As Microsoft.Win32.RegistryKey

        ' Lesen Registry
        If funcRegistry("CurrentUser", "FaktruenZahlungenESR", "Vorschau", "IXRERA") Then
            ' Opened with write access, on the same path that FormClosing writes to, although only
            ' reads happen here.
            regCurrentUser = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\FaktruenZahlungenESR", True)

            ' From here on, any error in the three reads jumps to L0, which resets all three
            ' values. A failure on the second read therefore also discards the first value already
            ' read.
            On Error GoTo L0
            ' GetValue returns Nothing for a missing name, and Nothing converts to 0 here without
            ' an error. A key that exists but lacks Vorschau therefore turns preview off rather
            ' than keeping the default of 1.
            lngVorschau = regCurrentUser.GetValue("Vorschau")
            lngSortDat = regCurrentUser.GetValue("SortierungDatum")
            intFormat = regCurrentUser.GetValue("Format")

            ' Skips the reset block after a successful read, so the values just read are kept.
            GoTo L1
        End If
' Reached through the On Error jump, and also when funcRegistry returns False, because the If
' block then falls through to this label. Both cases leave the same defaults that the declarations
' set.
L0:
        lngVorschau = 1
        lngSortDat = 0
        intFormat = 0
L1:

        ' Only the stored number 1 checks the box; 0 or any other number clears it. FormClosing
        ' writes back only 1 or 0, so values from this form always round-trip.
        If lngVorschau = 1 Then
            cbVorschau.Checked = True
        Else
            cbVorschau.Checked = False
        End If

        If lngSortDat = 1 Then
            cbSortDat.Checked = True
        Else
            cbSortDat.Checked = False
        End If

        ' The saved index is applied unchanged. btnOK_Click compares it with 1 for camt.054 and
        ' runs the V11 path for every other index.
        rbFormat.Items.ValueList.SelectedIndex = intFormat

        ' Hauptpfad lesen
        gstrHauptPfad = LesenPfadDokumente()

        ' Called last, so the combo text already holds the default bank before the user can press
        ' OK.
        PopulateBanken()

    End Sub

    ''' <summary>
    ''' Saves the current options under the key that Load reads: integer 1 or 0 for each of the two
    ''' check boxes and the selected index for the format. Runs on every close, including the one
    ''' started by btnClose.
    ''' </summary>
    Private Sub frmFakturenZahlungenESR_FormClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FormClosing
        ' Einstellungen in Registry schreiben
        Dim regCurrentUser As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\FaktruenZahlungenESR", True)
        If cbVorschau.Checked Then
            regCurrentUser.SetValue("Vorschau", 1)
        Else
            regCurrentUser.SetValue("Vorschau", 0)
        End If
        If cbSortDat.Checked Then
            regCurrentUser.SetValue("SortierungDatum", 1)
        Else
            regCurrentUser.SetValue("SortierungDatum", 0)
        End If
        ' The index is stored as it stands, so Load restores exactly the option that was selected.
        regCurrentUser.SetValue("Format", rbFormat.Items.ValueList.SelectedIndex)
        regCurrentUser = Nothing

    End Sub

    ''' <summary>
    ''' Fills cmbBanken from dBank for the current firm and picks the preselected bank. Each entry's
    ''' text starts with the numeric BankCode, which btnOK_Click later cuts back out of the first
    ''' three characters to find the bank id, so the order of the parts in the text matters.
    ''' </summary>
    Private Sub PopulateBanken()
        Dim strSql As String
        Dim jcmdSql As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        Dim jconSql As SqlClient.SqlConnection = New SqlClient.SqlConnection()
        Dim jmyCursorSql As SqlClient.SqlDataReader
        Dim strBank As String

        ' Clearing the items, the text and the default first lets a repeated call rebuild the list
        ' without keeping entries or a default from an earlier call.
        cmbBanken.Items.Clear()
        cmbBanken.Text = ""
        strBankDefault = ""

        ' Columns are read by ordinal below: 0 BankCode, 1 BankNummer, 2 Bank, 3 BankFlag. No
        ' ORDER BY is given, so the list order, and which of several flagged banks is preselected,
        ' follow the order the server returns.
        strSql = "SELECT BankCode,BankNummer, Bank, BankFlag from dBank where FirmaId = " & gFirma
        jconSql.ConnectionString = myConnectionString
        jconSql.Open()

        Try
            ' Lesen Banken
            jcmdSql.Connection = jconSql
            jcmdSql.CommandText = strSql
            jmyCursorSql = jcmdSql.ExecuteReader()
            While jmyCursorSql.Read
                ' Reset for each row, so a row skipped for a null BankCode adds nothing and leaves
                ' no text behind for the next row.
                strBank = ""
                ' A row without a BankCode is left out of the list entirely, even when it has a
                ' name or carries the default flag.
                If Not jmyCursorSql.IsDBNull(0) Then
                    ' The integer code becomes text, and the other parts follow with two spaces
                    ' each. Example: code 7, BankNummer N1 and Bank B give "7  N1  B", whose first
                    ' three characters "7  " are what btnOK_Click passes to fncInteger. A null
                    ' BankNummer or Bank is simply left out of the text.
                    strBank = jmyCursorSql.GetInt32(0)
                    If Not jmyCursorSql.IsDBNull(1) Then
                        strBank = strBank & "  " & jmyCursorSql.GetString(1)
                    End If
                    If Not jmyCursorSql.IsDBNull(2) Then
                        strBank = strBank & "  " & jmyCursorSql.GetString(2)
                    End If
                    cmbBanken.Items.Add(strBank)
                    ' Default
                    If Not jmyCursorSql.IsDBNull(3) Then
                        If jmyCursorSql.GetString(3) = "1" Then
                            strBankDefault = strBank
                        End If
                    End If
                End If
            End While

            ' The reader is closed inside the Try; the connection is closed after the Try on both
            ' the normal and the error path.
            jmyCursorSql.Close()
        Catch err As Exception
            ' On a read error the message is shown, and the list keeps whatever rows were added
            ' before the failure; the default may then still be empty.
            MsgBox(err.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try

        jconSql.Close()
        ' Mit Default vorbelegen
        cmbBanken.Text = strBankDefault

    End Sub

    ''' <summary>
    ''' Lets the user pick the payment file. Only txtFileName is set here; btnOK_Click reads the
    ''' path from there and checks that the file exists.
    ''' </summary>
    Private Sub btnDatei_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDatei.Click
        Dim FileDialog As New OpenFileDialog()

        ' Dateiauswahldialog öffnen
        FileDialog.CheckFileExists = True
        ' The default extension is only added when the user types a name without one. No filter is
        ' set, so XML files for the camt.054 path can be chosen as well.
        FileDialog.DefaultExt = "TXT"
        ' Starts in the documents path that Load stored in gstrHauptPfad, the same base folder
        ' that holds the Temp folder for the logs.
        FileDialog.InitialDirectory = gstrHauptPfad
        FileDialog.Multiselect = False
        ' When the dialog is cancelled, the earlier path in txtFileName stays.
        If FileDialog.ShowDialog() = DialogResult.OK Then
            txtFileName.Text = FileDialog.FileName
        End If

    End Sub




    ''' <summary>
    ''' Imports the selected file for the selected bank. It first reads the bank's ESR values, then
    ''' runs one of two paths with the same stages: parse the payments, match each one to an invoice
    ''' through RechnungsDetailVorhanden and RechnungsDetailLesen, prompt on overpayment, insert
    ''' into mRechnung unless preview is on or the user declined, collect a display line, and write
    ''' and open the log. A non-preview, uncancelled run ends by renaming the bank file. All inserts
    ''' use the one connection mcon opened below.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Shows the busy cursor while the import runs on the UI thread.
        Cursor.Current = Cursors.AppStarting
        ' Selects which of the ten SqlCommand objects below takes the next insert. It starts at
        ' the first and only grows.
        Dim bytCount As Short = 1
        Dim lngAnzahl As Integer = 0
        Dim lngBankId As Integer
        Dim strBank As String = ""
        Dim strBankNummer As String = ""
        Dim strESR As String = ""
        Dim strESR1 As String = ""
        Dim strSql As String
        Dim mycmdSql As SqlClient.SqlCommand
        ' Together with lcmdSql these are the ten commands picked by bytCount. Each keeps the
        ' parameters of the rows it ran, except the camt path's tenth, which clears them, and that
        ' is why every parameter name carries a row index.
        Dim jmycmdSql As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        Dim kcmdSql As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        Dim limdSql As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        Dim mcmdSql As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        Dim ncmdSql As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        Dim ocmdSql As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        Dim pcmdSql As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        Dim qcmdSql As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        Dim rcmdSql As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        Dim jmyCursorSql As SqlClient.SqlDataReader
        Dim ds As DataSet = New DataSet()
        Dim strFakturenText As String = ""
        Dim strFileName As String = ""
        Dim strFileName2 As String
        ' One timestamp, taken once as text, is stored as UpdatedDate on every row of this run;
        ' the DateTime parameter converts it back.
        Dim strErstellung As String = Date.Now
        Dim strZeile As String = ""
        Dim strProjekteCode As String
        Dim lngProjekteId As Integer = 0
        Dim strBetrag As String
        Dim strFakturenNummer As String
        Dim lngFakturenNummer As Integer = 0
        Dim lngReferenz As Integer
        Dim lngProjekteId1 As Integer
        Dim dblMwSTB1 As Double
        Dim dblNettoB1 As Double
        Dim dblFakturenBetrag As Double
        ' Holds the amount of the current payment only, not a running sum. It is overwritten for
        ' each transaction or record.
        Dim dblSummeAmounts As Double = 0
        Dim strFakturenDatum As String = ""
        Dim datFakturenDatum As Date

        Dim strFakturenNummerP As String
        Dim strFakturenDatumP As String
        Dim strFakturenBetragP As String
        Dim strProjekteIdP As String
        Dim strMwStId1P As String
        Dim strMwStId2P As String
        Dim strMwStId3P As String
        Dim strMwStId4P As String
        Dim strDatumVonP As String
        Dim strDatumBisP As String
        Dim strWaehrungId As String
        Dim strFakturenBetragFWP As String
        Dim strFakturenArtP As String
        Dim strBankIdP As String
        Dim strUpdatedByP As String
        Dim strUpdatedDateP As String
        Dim strFakturenTextP As String

        ' Open amount of the matched invoice, as returned by FakturenBetragLesenOffen. A payment
        ' above it triggers the prompt.
        Dim dblBetragOffen As Double
        ' Counts payments that could not be matched or failed the ESR check. The V11 path sets it
        ' to 1000 as a marker for a refused file; that value both selects the summary text and
        ' blocks the rename.
        Dim lngNichtEingelesen As Integer = 0
        Dim strVorschau As String = ""
        Dim intI1 As Integer
        Dim intI2 As Short
        Dim intI3 As Short
        Dim intI4 As Short
        Dim i As MsgBoxResult
        ' blnDoppel marks the current payment as declined by the user and is reset for each
        ' payment.
        Dim blnDoppel As Boolean
        ' Once Cancel is answered this stays True for the rest of the run: no later row is
        ' inserted, and the bank file is not renamed.
        Dim bolCancel As Boolean = False
        ' Number of payments the user declined with No. The V11 summary reports it.
        Dim intDoppel As Integer

        Dim arrTransfer As String()
        Dim strTransfer As String
        Dim strDatum As String
        Dim lngYear As Integer

        ' The first three characters of the combo text are the bank code placed there by
        ' PopulateBanken. fncInteger turns them into a number, and BankIdLesen maps it to the bank
        ' id used in the query and in every inserted row.
        lngBankId = BankIdLesen(fncInteger(Mid(cmbBanken.Text, 1, 3)))
        ' Lesen ESR Nummer der Bank
        Dim mcon As SqlClient.SqlConnection = New SqlClient.SqlConnection()
        Dim lcmdSql As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        mcon.ConnectionString = myConnectionString
        mcon.Open()

        ' Reads the ESR data of the chosen bank. When no row matches, all four values stay empty;
        ' when several match, the last row read wins.
        strSql = "Select  ESR,ESR1,Bank,BankNummer From dBank where "
        strSql = strSql & " FirmaId = " & gFirma
        strSql = strSql & " and BankId = " & lngBankId

        Try
            ' Lesen ESR Angaben
            lcmdSql.Connection = mcon
            lcmdSql.CommandText = strSql
            jmyCursorSql = lcmdSql.ExecuteReader()
            While jmyCursorSql.Read
                ' The empty Then branch leaves the variable at its empty start value when the
                ' column is null.
                If jmyCursorSql("ESR").Equals(DBNull.Value) Then
                Else
                    strESR = jmyCursorSql("ESR")
                End If
                If jmyCursorSql("ESR1").Equals(DBNull.Value) Then
                Else
                    strESR1 = jmyCursorSql("ESR1")
                End If
                If jmyCursorSql("Bank").Equals(DBNull.Value) Then
                Else
                    strBank = jmyCursorSql("Bank")
                End If
                If jmyCursorSql("BankNummer").Equals(DBNull.Value) Then
                Else
                    strBankNummer = jmyCursorSql("BankNummer")
                End If
            End While
            lcmdSql.Dispose()
            jmyCursorSql.Close()
        Catch err As Exception
            ' On failure the message is shown, and the method goes on with the values read so far,
            ' which are empty by default.
            MsgBox("Fehler beim Lesen der ESR Angaben der Bank: " & err.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        ' Keeps nine characters starting at the third. Example: a stored ESR1 of "ab123456789"
        ' becomes "123456789", which the V11 path compares with characters 4 to 12 of each record.
        strESR1 = Mid(strESR1, 3, 9)

        Dim lngWaehrungId As Integer
        Dim strZahlungsDatei As String
        ' Every inserted row gets the id of the leading currency gLeitWaehrung, whatever currency
        ' the file states.
        lngWaehrungId = WaehrungIdLesen(gLeitWaehrung)
        ' Trimmed path used to load the camt.054 file and for its extension check.
        strZahlungsDatei = txtFileName.Text.Trim
        Dim sWriter As StreamWriter = Nothing
        Dim fs As FileStream = Nothing
        ' Collects one display line per matched payment. It stays Nothing until the first match
        ' and grows by one with each ReDim Preserve.
        Dim strZahlungenE As String() = Nothing

        Dim arrZeilen As String()
        Dim sIndexAnzahlTransfer As Integer
        ' In the camt path this counts TxDtls nodes and supplies the parameter suffix, the command
        ' switch and the error text. The V11 path uses it only as the index 0 when it first sizes
        ' arrZeilen.
        sIndexAnzahlTransfer = 0


        ' Bank transaction codes read from each camt transaction and handed to
        ' BankTransactionCode.
        Dim strDomain As String = ""
        Dim strFamily As String = ""
        Dim strSubFamily As String = ""

        ' Both checks run before the log is created, so an empty or missing path ends the method
        ' with only a message.
        If (txtFileName.Text.Trim.Length = 0) Then
            MsgBox("Datei für die gewählte Bank nicht gefunden : " & cmbBanken.Text, MsgBoxStyle.Exclamation, "SIEMI")
            Exit Sub
        Else
            If File.Exists(txtFileName.Text) = False Then
                MsgBox("Zahlungsdatei nicht vorhanden! Bitte eine gültige Zahlungsdatei wählen.", MsgBoxStyle.Exclamation, "SIEMI")
                Exit Sub
            Else
                ' Index 1 of the format option set selects camt.054; every other index falls to
                ' the V11 branch.
                If rbFormat.Items.ValueList.SelectedIndex = 1 Then
                    '
                    ' Datei lesen camt (ISO-20022)
                    '
                    If File.Exists(strZahlungsDatei) = True Then
                        '
                        If Mid(strZahlungsDatei, strZahlungsDatei.Length - 2).ToUpper = "XML" Then

                            ' The Try covers the whole camt run, so XML and conversion errors go
                            ' to the Catch below, which shows a message and opens the log as
                            ' written so far.
                            Try                                                 ' Umfasst folgende Datei einlesen ganze Prozedur
                                ' The Temp folder is created as in the V11 path, so the log exists
                                ' for the error handler below too.
                                Directory.CreateDirectory(gstrHauptPfad & "Temp")
                                ' Create an instance of StreamWriter to write text to a file.
                                strFileName = gstrHauptPfad & "Temp\logESR.txt"
                                ' The old log is deleted first because FileMode.OpenOrCreate does
                                ' not truncate an existing file. Writing a shorter log over a
                                ' longer one would otherwise leave the old tail at the end.
                                If File.Exists(strFileName) = True Then
                                    File.Delete(strFileName)
                                End If
                                Dim fileName1 As String = strFileName
                                fs = New FileStream(fileName1, FileMode.OpenOrCreate, FileAccess.Write)
                                ' Written in the system's default encoding, the same encoding the
                                ' V11 log uses.
                                sWriter = New StreamWriter(fs, System.Text.Encoding.Default)

                                ' The heading tells a preview run from a real one, since the same
                                ' log layout serves both.
                                If cbVorschau.Checked = True Then
                                    strZeile = "Vorschau ESR-Datei (camt.054)"
                                    sWriter.WriteLine(strZeile)
                                    strZeile = "-----------------------------"
                                    sWriter.WriteLine(strZeile)
                                Else
                                    strZeile = "Protokoll ESR-Datei (camt.054)"
                                    sWriter.WriteLine(strZeile)
                                    strZeile = "------------------------------"
                                    sWriter.WriteLine(strZeile)
                                End If
                                ' Bank and ESR values come from the dBank query above and are
                                ' empty when that query found nothing.
                                strZeile = "Bank " & strBankNummer & " " & strBank
                                sWriter.WriteLine(strZeile)
                                strZeile = "ESR " & strESR
                                sWriter.WriteLine(strZeile)
                                strZeile = ""
                                sWriter.WriteLine(strZeile)

                                ' The path is logged as it stands in the text box, so the log
                                ' names the exact file that was read.
                                strZeile = "Datei " & txtFileName.Text & " einlesen"
                                sWriter.WriteLine(strZeile)
                                strZeile = ""
                                sWriter.WriteLine(strZeile)


                                '********************** XML-Datei einlesen beginnen
                                strZeile = ""
                                strVorschau = ""

                                ' The whole file is parsed into memory. A file that is not
                                ' well-formed XML throws here and ends in the Catch.
                                Dim doc As New Xml.XmlDocument()
                                Dim elm As Xml.XmlElement
                                doc.Load(strZahlungsDatei)               ' Datei öffnen


                                ' GetElementsByTagName on the root finds matching elements at any
                                ' depth, so the loops below do not depend on the exact nesting
                                ' above GrpHdr, Ntry and TxDtls.
                                elm = doc.DocumentElement           ' Wurzelknoten 
                                '
                                Dim Amt As String = ""
                                Dim RemInfInf As String = ""
                                Dim AbbuchungsDatum As String = ""


                                Dim objNodeList As Xml.XmlNodeList
                                ' Writes the message id and creation time of each group header
                                ' found.
                                For Each node As System.Xml.XmlNode In elm.GetElementsByTagName("GrpHdr")

                                    If IsDBNull(node.Item("MsgId")) = False Then
                                        ' MsgId   Referenz
                                        strVorschau = "Referenz       " & node("MsgId").InnerXml.ToString & "                                                                                "
                                        strZeile = Mid(strVorschau, 1, 80)
                                        sWriter.WriteLine(strZeile)
                                    End If

                                    If IsDBNull(node.Item("CreDtTm")) = False Then
                                        ' CreDtTm   Erstellung
                                        datFakturenDatum = CDate(node("CreDtTm").InnerXml.ToString)
                                        strVorschau = "Erstellung     " & CStr(datFakturenDatum)
                                        strZeile = Mid(strVorschau, 1, 80)
                                        sWriter.WriteLine(strZeile)
                                    End If
                                Next

                                strZeile = ""
                                sWriter.WriteLine(strZeile)
                                ' First pass over the booking entries: one log line each with
                                ' value date and amount, and their sum in dblTotalBetrag, which is
                                ' later compared with the sum of the individual transactions.
                                objNodeList = elm.GetElementsByTagName("Ntry")
                                Dim dblEsrBetrag As Double = 0.0
                                Dim dblTotalBetrag As Double = 0.0
                                ' Holds the sum of the TxDtls amounts, each rounded to cents, as a
                                ' Double.
                                Dim lngTotalZahlungen As Double = 0.0

                                For Each NTRY As System.Xml.XmlNode In objNodeList ' Kopf Transfer
                                    ' ValDt     Valutadatum
                                    ' Amt       Betrag
                                    If Not (IsDBNull(NTRY.Item("ValDt").InnerText.ToString)) Then
                                        AbbuchungsDatum = NTRY.Item("ValDt").InnerText.ToString
                                        If IsDate(AbbuchungsDatum) Then
                                            ' A readable date is written in the current culture's
                                            ' format; anything else is shown as a question mark.
                                            strVorschau = "Valutadatum       " & CDate(AbbuchungsDatum)
                                        Else
                                            strVorschau = "Valutadatum       ?"
                                        End If
                                    End If
                                    ' Only a numeric amount updates dblEsrBetrag and the total; a
                                    ' non-numeric one adds nothing to dblTotalBetrag.
                                    If IsNumeric(NTRY.Item("Amt").InnerXml.ToString) Then
                                        dblEsrBetrag = NTRY.Item("Amt").InnerXml.ToString
                                        dblTotalBetrag = dblTotalBetrag + dblEsrBetrag
                                    End If
                                    strTransfer = FormatBetrag(dblEsrBetrag, 10)
                                    strVorschau = strVorschau & "    Betrag      " & strTransfer

                                    strZeile = Mid(strVorschau, 1, 80)
                                    ' One log line per booking entry, capped at 80 characters like
                                    ' the header lines.
                                    sWriter.WriteLine(strZeile)
                                Next
                                ' Total of all entries. It is compared at the end with
                                ' lngTotalZahlungen to choose between "Transfer OK!" and the error
                                ' lines.
                                strTransfer = FormatBetrag(dblTotalBetrag, 10)
                                strVorschau = "Total Zahlungen                             " & strTransfer
                                strZeile = strVorschau
                                sWriter.WriteLine(strZeile)

                                strZeile = ""
                                sWriter.WriteLine(strZeile)


                                Dim objTxDtls As Xml.XmlNodeList
                                ' Second pass, one iteration per transaction detail. Each gives
                                ' the amount, reference and transaction codes of a single payment,
                                ' which is matched to an invoice and possibly inserted.
                                objTxDtls = elm.GetElementsByTagName("TxDtls")
                                For Each TxDtls As System.Xml.XmlNode In objTxDtls ' alle TxDtls Knoten 
                                    Dim objRemInf As System.Xml.XmlNode
                                    ' Counted for every TxDtls, matched or not, so the parameter
                                    ' suffix, the switch to the next command and the number in
                                    ' "Fehler in Transfer Nr." all follow the transaction's
                                    ' position in the file.
                                    sIndexAnzahlTransfer = sIndexAnzahlTransfer + 1
                                    ' Climbs two levels from TxDtls to the enclosing booking
                                    ' entry, whose direct children are searched for ValDt, so each
                                    ' payment takes the value date of its own entry.
                                    objRemInf = TxDtls.ParentNode.ParentNode
                                    ' Abbuchungsdatum im Vorgänger Ntry
                                    For intI2 = 0 To objRemInf.ChildNodes.Count - 1
                                        ' Takes the inner text of the first child of ValDt, the
                                        ' element that carries the date itself.
                                        If objRemInf.ChildNodes(intI2).Name = "ValDt" Then
                                            AbbuchungsDatum = objRemInf.ChildNodes(intI2).ChildNodes(0).InnerXml.ToString()
                                        End If
                                    Next

                                    ' Betrag  Amt
                                    Amt = TxDtls.Item("Amt").InnerXml.ToString
                                    ' Each amount is rounded to cents before it is added, so the
                                    ' final comparison with the entry total is not upset by
                                    ' floating-point digits beyond the second decimal.
                                    If IsNumeric(Amt) = True Then
                                        lngTotalZahlungen = lngTotalZahlungen + Math.Round(CDbl(Amt), 2)
                                    End If
                                    ' RmtInf
                                    ' A transaction without a structured reference, or without RmtInf
                                    ' at all, keeps an all-zero reference, so it is logged as faulty
                                    ' below and never takes the reference of the transaction before it.
                                    RemInfInf = StrDup(27, "0")
                                    ' The If returns 0 when RmtInf is missing, so the upper bound
                                    ' is 0 - 1 and the loop runs no times. The Item("RmtInf")
                                    ' calls inside are therefore never made on a missing node.
                                    For intI2 = 0 To If(IsNothing(TxDtls.Item("RmtInf")), 0, TxDtls.Item("RmtInf").ChildNodes.Count) - 1
                                        ' Only structured remittance data is searched, down
                                        ' through Strd and CdtrRefInf to Ref. When several Ref
                                        ' elements exist, the last one found is kept.
                                        If TxDtls.Item("RmtInf").ChildNodes(intI2).Name = "Strd" Then        ' "Strd"
                                            Dim objStrd As System.Xml.XmlNode
                                            objStrd = TxDtls.Item("RmtInf").ChildNodes(intI2)
                                            For intI3 = 0 To TxDtls.Item("RmtInf").ChildNodes(intI2).ChildNodes.Count - 1
                                                If TxDtls.Item("RmtInf").ChildNodes(intI2).ChildNodes(intI3).Name = "CdtrRefInf" Then        ' "CdtrRefInf"
                                                    Dim objCdtrRefInf As System.Xml.XmlNode
                                                    objCdtrRefInf = TxDtls.Item("RmtInf").ChildNodes(intI2).ChildNodes(intI3)
                                                    For intI4 = 0 To TxDtls.Item("RmtInf").ChildNodes(intI2).ChildNodes(intI3).ChildNodes.Count - 1
                                                        If TxDtls.Item("RmtInf").ChildNodes(intI2).ChildNodes(intI3).ChildNodes(intI4).Name = "Ref" Then        ' "Ref" Referenz
                                                            ' The slices below need at least 21 characters. A
                                                            ' shorter reference leaves Mid(RemInfInf, 21, 6)
                                                            ' empty, and converting empty text to an Integer
                                                            ' raises an error that ends the run in the outer
                                                            ' Catch; non-digit characters in either slice fail
                                                            ' the same way.
                                                            RemInfInf = TxDtls.Item("RmtInf").ChildNodes(intI2).ChildNodes(intI3).ChildNodes(intI4).InnerXml.ToString()
                                                        End If
                                                    Next

                                                End If
                                            Next
                                        End If
                                    Next
                                    ' BkTxCd
                                    If Not IsDBNull(TxDtls.Item("BkTxCd")) Then
                                        ' Transactions without a BkTxCd element skip the code walk
                                        ' entirely.
                                        If Not IsNothing(TxDtls.Item("BkTxCd")) Then
                                            ' Walks Domn/Cd for the domain, and Domn/Fmly/Cd and
                                            ' Domn/Fmly/SubFmlyCd for family and subfamily.
                                            ' BankTransactionCode turns these three codes into the
                                            ' row's text.
                                            For intI2 = 0 To TxDtls.Item("BkTxCd").ChildNodes.Count - 1
                                                If TxDtls.Item("BkTxCd").ChildNodes(intI2).Name = "Domn" Then        ' "Domn"
                                                    For intI3 = 0 To TxDtls.Item("BkTxCd").ChildNodes(intI2).ChildNodes.Count - 1
                                                        If TxDtls.Item("BkTxCd").ChildNodes(intI2).ChildNodes(intI3).Name = "Cd" Then        ' "Cd"
                                                            strDomain = TxDtls.Item("BkTxCd").ChildNodes(intI2).ChildNodes(intI3).InnerXml.ToString()
                                                        Else
                                                            If TxDtls.Item("BkTxCd").ChildNodes(intI2).ChildNodes(intI3).Name = "Fmly" Then        ' "Fmly"
                                                                For intI4 = 0 To TxDtls.Item("BkTxCd").ChildNodes(intI2).ChildNodes(intI3).ChildNodes.Count - 1
                                                                    If TxDtls.Item("BkTxCd").ChildNodes(intI2).ChildNodes(intI3).ChildNodes(intI4).Name = "Cd" Then        ' "Cd"
                                                                        strFamily = TxDtls.Item("BkTxCd").ChildNodes(intI2).ChildNodes(intI3).ChildNodes(intI4).InnerXml.ToString()
                                                                    Else
                                                                        If TxDtls.Item("BkTxCd").ChildNodes(intI2).ChildNodes(intI3).ChildNodes(intI4).Name = "SubFmlyCd" Then        ' "SubFmlyCd"
                                                                            strSubFamily = TxDtls.Item("BkTxCd").ChildNodes(intI2).ChildNodes(intI3).ChildNodes(intI4).InnerXml.ToString()
                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            Next
                                        End If
                                    End If

                                    ' The amount of this transaction alone. A non-numeric amount
                                    ' becomes 0, which is then compared against the open amount
                                    ' and, if accepted, inserted as 0.
                                    If IsNumeric(Amt) = True Then
                                        dblSummeAmounts = CDbl(Amt)
                                    Else
                                        dblSummeAmounts = 0
                                    End If
                                    strTransfer = FormatBetrag(dblSummeAmounts, 10)
                                    ' A missing or unreadable value date falls back to the fixed
                                    ' date in the Else branch, so CDate never receives an invalid
                                    ' string.
                                    If IsDate(AbbuchungsDatum) Then
                                        datFakturenDatum = CDate(AbbuchungsDatum)
                                    Else
                                        datFakturenDatum = CDate("01.01.1900")
                                    End If
                                    ' DatumString of the payment date is kept in strBetrag and
                                    ' used only as the sort key when sorting by date is chosen.
                                    strBetrag = DatumString(datFakturenDatum)
                                    ' The date as text in the current culture. CDate converts it
                                    ' back for the three date parameters, and its first 10
                                    ' characters go into the display line.
                                    strFakturenDatum = datFakturenDatum

                                    ' Project id and invoice number are cut from fixed positions
                                    ' of the reference: characters 21 to 26 and 13 to 20. Example:
                                    ' a reference whose characters 13 to 20 are "00012345" and 21
                                    ' to 26 are "000456" gives invoice 12345 and project 456. The
                                    ' all-zero default gives 0 for both.
                                    lngProjekteId = Mid(RemInfInf, 21, 6)
                                    lngFakturenNummer = Mid(RemInfInf, 13, 8)
                                    ' Adding 100000000 gives a nine-digit text whose characters 2
                                    ' to 9 are the invoice number padded with zeros to eight
                                    ' digits. Example: 12345 gives "100012345", and Mid(.., 2, 8)
                                    ' gives "00012345", a sort key that orders invoices
                                    ' numerically.
                                    strFakturenNummer = 100000000 + lngFakturenNummer

                                    ' Looked up from the invoice number, this code appears in the
                                    ' project warning below. The display line later replaces it
                                    ' with the code of the invoice's own project.
                                    strProjekteCode = LesenProjektZuFakturaNr(CStr(lngFakturenNummer))
                                    ' Only invoices with detail data are imported. The Else branch
                                    ' at the end logs the rest and counts them in
                                    ' lngNichtEingelesen.
                                    If RechnungsDetailVorhanden(lngFakturenNummer) = True Then
                                        ' The detail text is split on semicolons and the first
                                        ' four fields are read, so RechnungsDetailLesen must
                                        ' return at least four fields, or the index access fails
                                        ' and the run ends in the Catch.
                                        arrTransfer = Split(RechnungsDetailLesen(lngFakturenNummer), ";")

                                        ' Each field that is not numeric counts as 0, so bad
                                        ' detail data leads to a project id of 0 or to zero
                                        ' amounts rather than to an error.
                                        If IsNumeric(arrTransfer(0)) = True Then
                                            ' The first field is the invoice's project id. The
                                            ' second, the net amount, is the divisor in the
                                            ' scaling below.
                                            lngProjekteId1 = arrTransfer(0)                 ' Projekt 1
                                        Else
                                            lngProjekteId1 = 0
                                        End If
                                        If IsNumeric(arrTransfer(1)) = True Then
                                            dblNettoB1 = arrTransfer(1)                     ' Netto 1
                                        Else
                                            dblNettoB1 = 0
                                        End If
                                        If IsNumeric(arrTransfer(2)) = True Then
                                            ' The third and fourth fields are taken with their
                                            ' cents, as the second field above.
                                            dblMwSTB1 = CDbl(arrTransfer(2))                ' Brutto 1
                                        Else
                                            dblMwSTB1 = 0
                                        End If
                                        If IsNumeric(arrTransfer(3)) = True Then
                                            dblFakturenBetrag = CDbl(arrTransfer(3))        ' Brutto 2
                                        Else
                                            dblFakturenBetrag = 0
                                        End If

                                        ' The invoice's project is compared with the project in
                                        ' the payment reference. A mismatch only writes a warning;
                                        ' it does not hold the row back, and the invoice's project
                                        ' is what gets stored.
                                        If lngProjekteId1 <> lngProjekteId Then
                                            strZeile = ">> Bitte " & gProjektBezeichnungEZ & " " & strProjekteCode & " kontrollieren (ProjekteId ESR falsch)!"
                                            sWriter.WriteLine(strZeile)
                                        End If
                                        ' The text stored in FakturenText comes from the bank
                                        ' transaction codes gathered above.
                                        strFakturenText = BankTransactionCode(strDomain, strFamily, strSubFamily)

                                        ' Both amounts from the invoice detail are scaled by the
                                        ' share of the net amount that was paid. Example: net
                                        ' 1000, third field 77 and payment 500 give 500 * 77 /
                                        ' 1000 = 38.5. A net amount of 0 gives 0 for both instead
                                        ' of dividing by zero.
                                        If Math.Abs(dblNettoB1) > 0 Then
                                            dblMwSTB1 = dblSummeAmounts * dblMwSTB1 / dblNettoB1
                                            dblFakturenBetrag = dblSummeAmounts * dblFakturenBetrag / dblNettoB1
                                        Else
                                            dblMwSTB1 = 0
                                            dblFakturenBetrag = 0
                                        End If
                                        ' Rounds to the nearest 0.05 by scaling to twentieths.
                                        ' Example: 25.66641 * 20 = 513.33, which rounds to 513 and
                                        ' divides back to 25.65. Math.Round rounds exact halves to
                                        ' the even number, so 0.125 becomes 2.5, then 2, then
                                        ' 0.10.
                                        dblMwSTB1 = Math.Round(dblMwSTB1 * 20, 0) / 20
                                        dblFakturenBetrag = Math.Round(dblFakturenBetrag * 20, 0) / 20

                                        ' Every parameter name ends in the running transaction
                                        ' index. The same ten SqlCommand objects serve all
                                        ' inserts, and only the tenth clears its Parameters
                                        ' collection, so each Add appends to the names a command
                                        ' already holds. The suffix keeps every name unique within
                                        ' a command. Example: transaction 7 adds
                                        ' "@FakturenNummer7", then transaction 8 adds
                                        ' "@FakturenNummer8" to the same command, and each row's
                                        ' INSERT text names only its own parameters.
                                        strFakturenNummerP = "@FakturenNummer" & sIndexAnzahlTransfer
                                        strFakturenDatumP = "@FakturenDatum" & sIndexAnzahlTransfer
                                        strFakturenBetragP = "@FakturenBetrag" & sIndexAnzahlTransfer
                                        strProjekteIdP = "@ProjekteId" & sIndexAnzahlTransfer
                                        strMwStId1P = "@MWSTB1" & sIndexAnzahlTransfer
                                        strMwStId2P = "@MWSTB2" & sIndexAnzahlTransfer
                                        strMwStId3P = "@MWSTB3" & sIndexAnzahlTransfer
                                        strMwStId4P = "@MWSTB4" & sIndexAnzahlTransfer
                                        strDatumVonP = "@DatumVon" & sIndexAnzahlTransfer
                                        strDatumBisP = "@DatumBis" & sIndexAnzahlTransfer
                                        strWaehrungId = "@WaehrungId" & sIndexAnzahlTransfer
                                        strFakturenBetragFWP = "@FakturenBetragFW" & sIndexAnzahlTransfer
                                        strFakturenArtP = "@FakturenArt" & sIndexAnzahlTransfer
                                        strBankIdP = "@BankId" & sIndexAnzahlTransfer
                                        strUpdatedByP = "@UpdatedBy" & sIndexAnzahlTransfer
                                        strUpdatedDateP = "@UpdatedDate" & sIndexAnzahlTransfer
                                        strFakturenTextP = "@FakturenText" & sIndexAnzahlTransfer

                                        ' Compared with the payment below; a payment equal to or
                                        ' below the open amount is inserted without a question.
                                        dblBetragOffen = FakturenBetragLesenOffen(lngFakturenNummer)

                                        blnDoppel = False
                                        ' Only an overpayment prompts. A non-positive open amount
                                        ' is reported as an invoice already settled; otherwise the
                                        ' message reports a payment above the open amount.
                                        If dblSummeAmounts > dblBetragOffen Then
                                            If dblBetragOffen <= 0 Then
                                                ' Reached when the open amount is 0 or negative, so
                                                ' any positive payment to that invoice asks first.
                                                i = MsgBox("Die Faktura-Nr. " & lngFakturenNummer & " ist bereits ausgeglichen !" & vbCr & "Soll die Zahlung trotzdem eingelesen werden?", MsgBoxStyle.YesNoCancel, "SIEMI")
                                            Else
                                                i = MsgBox("Die Zahlung ist höher als der offene Betrag der Faktura-Nr. " & lngFakturenNummer & "!" & vbCr & "Soll die Zahlung trotzdem eingelesen werden?", MsgBoxStyle.YesNoCancel, "SIEMI")
                                            End If
                                            ' Yes leaves both flags False, so the row is inserted.
                                            ' No declines only this row, and Cancel declines this
                                            ' row and every later one.
                                            If i = MsgBoxResult.Cancel Then
                                                bolCancel = True
                                            ElseIf i = MsgBoxResult.No Then
                                                intDoppel = intDoppel + 1
                                                blnDoppel = True
                                            End If
                                        End If

                                        ' A row is written only on a real run, before any Cancel,
                                        ' and when this payment was not declined. In preview every
                                        ' row is still evaluated and listed, but nothing is
                                        ' written.
                                        If cbVorschau.Checked = False And bolCancel = False And blnDoppel = False Then
                                            ' The column list names 17 columns and the VALUES list
                                            ' names 17 parameters with this row's suffix, in the
                                            ' same order. A change to one must be matched in the
                                            ' other and in all twenty insert branches of both
                                            ' paths.
                                            strSql = "Insert Into mRechnung (FakturenNummer, FakturenDatum, FakturenBetrag, ProjekteId, MWSTB1, MWSTB2, MWSTB3, MWSTB4, DatumVon, DatumBis, WaehrungId, FakturenBetragFW, FakturenArt, BankId, UpdatedBy, UpdatedDate, FakturenText)"
                                            strSql = strSql & " Values(" & strFakturenNummerP & "," & strFakturenDatumP & "," & strFakturenBetragP & "," & strProjekteIdP & "," & strMwStId1P & "," & strMwStId2P & "," & strMwStId3P & "," & strMwStId4P & "," & strDatumVonP & ","
                                            strSql = strSql & strDatumBisP & "," & strWaehrungId & "," & strFakturenBetragFWP & "," & strFakturenArtP & "," & strBankIdP & "," & strUpdatedByP & "," & strUpdatedDateP & "," & strFakturenTextP & ")"

                                            Try
                                                ' bytCount picks which of the ten commands receives
                                                ' this row. A command keeps the parameters of every
                                                ' row it has already run, so spreading rows over ten
                                                ' commands holds each parameter list to roughly a
                                                ' hundred rows. bytCount stops at 10, the last
                                                ' branch here.
                                                If bytCount = 1 Then
                                                    mycmdSql = lcmdSql                                              ' 1. Record
                                                    mycmdSql.Connection = mcon
                                                    mycmdSql.CommandText = strSql
                                                    ' FakturenNummer is the invoice number taken from
                                                    ' characters 13 to 20 of the reference.
                                                    mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                    mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                    ' FakturenBetrag is the payment amount itself;
                                                    ' MWSTB1 and MWSTB2 below hold the scaled and
                                                    ' rounded detail amounts.
                                                    mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                    ' The project comes from the invoice detail, not
                                                    ' from the reference, so the warning above does not
                                                    ' change what is stored.
                                                    mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                    mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                    mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                    ' MWSTB3, MWSTB4 and FakturenBetragFW are always 0
                                                    ' for rows from this import.
                                                    mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                    mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                    ' DatumVon and DatumBis both get the payment date,
                                                    ' the same value as FakturenDatum.
                                                    mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                    mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                    ' FakturenArt is the fixed one-character code "3" on
                                                    ' every row this form inserts.
                                                    mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                    mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                    ' UpdatedBy is the current user id from gUserId;
                                                    ' UpdatedDate is the run's timestamp from
                                                    ' strErstellung.
                                                    mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                    mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                    ' The text from BankTransactionCode passes through
                                                    ' fncText before it is stored in a column sized 50.
                                                    mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                    ' No transaction wraps the inserts, so each row is
                                                    ' stored as soon as it runs and stays stored if a
                                                    ' later row fails.
                                                    mycmdSql.ExecuteNonQuery()
                                                    mycmdSql.Dispose()

                                                ElseIf bytCount = 2 Then
                                                    ' Same as the first branch except for the command
                                                    ' object. Every change to the parameters has to be
                                                    ' repeated in all ten branches here and in the ten
                                                    ' of the V11 path.
                                                    mycmdSql = jmycmdSql                                            ' 2. Record
                                                    mycmdSql.Connection = mcon
                                                    mycmdSql.CommandText = strSql
                                                    mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                    mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                    mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                    mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                    mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                    mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                    mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                    mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                    mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                    mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                    mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                    mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                    mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                    mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                    mycmdSql.ExecuteNonQuery()
                                                    mycmdSql.Dispose()

                                                ElseIf bytCount = 3 Then
                                                    ' Third command. Each row adds 17 parameters, so a
                                                    ' command that takes a hundred rows holds 1700
                                                    ' parameter entries by the end of its range.
                                                    mycmdSql = kcmdSql                                              ' 3. Record
                                                    mycmdSql.Connection = mcon
                                                    mycmdSql.CommandText = strSql
                                                    mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                    mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                    mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                    mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                    mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                    mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                    mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                    mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                    mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                    mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                    mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                    mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                    mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                    mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                    mycmdSql.ExecuteNonQuery()
                                                    mycmdSql.Dispose()

                                                ElseIf bytCount = 4 Then
                                                    ' Fourth command. The row's parameter names differ
                                                    ' only in their suffix, so the INSERT text alone
                                                    ' decides which entries of the collection the
                                                    ' statement uses.
                                                    mycmdSql = limdSql                                              ' 4. Record
                                                    mycmdSql.Connection = mcon
                                                    mycmdSql.CommandText = strSql
                                                    mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                    mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                    mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                    mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                    mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                    mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                    mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                    mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                    mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                    mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                    mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                    mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                    mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                    mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                    mycmdSql.ExecuteNonQuery()
                                                    mycmdSql.Dispose()

                                                ElseIf bytCount = 5 Then
                                                    ' Fifth command. An ExecuteNonQuery error here, such
                                                    ' as a rejected value, goes to the Catch after the
                                                    ' branches, which ends the whole method.
                                                    mycmdSql = mcmdSql                                              ' 5. Record
                                                    mycmdSql.Connection = mcon
                                                    mycmdSql.CommandText = strSql
                                                    mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                    mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                    mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                    mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                    mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                    mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                    mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                    mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                    mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                    mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                    mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                    mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                    mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                    mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                    mycmdSql.ExecuteNonQuery()
                                                    mycmdSql.Dispose()

                                                ElseIf bytCount = 6 Then
                                                    ' Sixth command. The statement binds parameters by
                                                    ' name, so only the names and values matter, not the
                                                    ' order of the Add calls.
                                                    mycmdSql = ncmdSql                                              ' 6. Record
                                                    mycmdSql.Connection = mcon
                                                    mycmdSql.CommandText = strSql
                                                    mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                    mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                    mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                    mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                    mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                    mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                    mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                    mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                    mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                    mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                    mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                    mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                    mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                    mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                    mycmdSql.ExecuteNonQuery()
                                                    mycmdSql.Dispose()

                                                ElseIf bytCount = 7 Then
                                                    ' Seventh command, with the same parameters and
                                                    ' values as every other branch.
                                                    mycmdSql = ocmdSql                                              ' 7. Record
                                                    mycmdSql.Connection = mcon
                                                    mycmdSql.CommandText = strSql
                                                    mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                    mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                    mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                    mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                    mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                    mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                    mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                    mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                    mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                    mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                    mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                    mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                    mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                    mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                    mycmdSql.ExecuteNonQuery()
                                                    mycmdSql.Dispose()

                                                ElseIf bytCount = 8 Then
                                                    ' Eighth command; like every branch before the
                                                    ' tenth, it never clears its parameter collection.
                                                    mycmdSql = pcmdSql                                              ' 8. Record
                                                    mycmdSql.Connection = mcon
                                                    mycmdSql.CommandText = strSql
                                                    mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                    mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                    mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                    mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                    mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                    mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                    mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                    mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                    mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                    mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                    mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                    mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                    mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                    mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                    mycmdSql.ExecuteNonQuery()
                                                    mycmdSql.Dispose()

                                                ElseIf bytCount = 9 Then
                                                    ' Ninth command, the last one that keeps
                                                    ' accumulating parameters before the tenth takes
                                                    ' over.
                                                    mycmdSql = qcmdSql                                              ' 9. Record
                                                    mycmdSql.Connection = mcon
                                                    mycmdSql.CommandText = strSql
                                                    mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                    mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                    mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                    mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                    mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                    mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                    mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                    mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                    mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                    mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                    mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                    mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                    mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                    mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                    mycmdSql.ExecuteNonQuery()
                                                    mycmdSql.Dispose()

                                                ElseIf bytCount = 10 Then
                                                    mycmdSql = rcmdSql                                              ' 10. Record
                                                    ' The tenth command takes every row from here on, so it
                                                    ' holds only this row's parameters.
                                                    mycmdSql.Parameters.Clear()
                                                    mycmdSql.Connection = mcon
                                                    mycmdSql.CommandText = strSql
                                                    mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                    mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                    mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                    mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                    mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                    mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                    mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                    mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                    mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                    mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                    mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                    mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                    mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                    mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                    mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                    mycmdSql.ExecuteNonQuery()
                                                    mycmdSql.Dispose()

                                                End If

                                            Catch err As Exception
                                                ' An insert error ends the whole import. The
                                                ' connection, log writer and stream are closed, and
                                                ' Exit Sub passes through the Finally below. Rows
                                                ' inserted before stay in the table, the log is not
                                                ' opened and the bank file is not renamed.
                                                MsgBox("Fehler beim Schreiben in Rechnung: " & err.Message, MsgBoxStyle.Critical, "SIEMI")
                                                mcon.Close()
                                                sWriter.Close()
                                                fs.Close()

                                                Exit Sub
                                            End Try
                                        End If
                                        ' The display line shows the code of the invoice's own
                                        ' project, padded to 40 characters, or a not-found note
                                        ' when the detail data held no project id above 0.
                                        If lngProjekteId1 > 0 Then
                                            strProjekteCode = ProjekteCodeLesenVonId(lngProjekteId1)
                                            ' Appending 50 spaces and cutting to 40 gives every
                                            ' code the same width, so the following columns line
                                            ' up; a longer code is cut to 40.
                                            strProjekteCode = Mid(strProjekteCode & "                                                  ", 1, 40)
                                        Else
                                            ' The not-found note uses gProjektBezeichnungEZ, the
                                            ' same word as in the project warning.
                                            strProjekteCode = gProjektBezeichnungEZ & " nicht gefunden!"
                                        End If
                                        strTransfer = FormatBetrag(dblSummeAmounts, 10)
                                        ' lngAnzahl counts display lines, one per matched invoice,
                                        ' whether the payment was inserted, declined, cancelled or
                                        ' only previewed.
                                        lngAnzahl = lngAnzahl + 1
                                        ' Grows the array by one so the new line goes into index
                                        ' lngAnzahl - 1.
                                        ReDim Preserve strZahlungenE(lngAnzahl - 1)

                                        ' Each line starts with a nine-character sort key, eight
                                        ' characters and a space, which the output loop cuts off
                                        ' again.
                                        If cbSortDat.Checked Then
                                            ' With sort by date, the key is the DatumString text
                                            ' of the payment date; the output loop assumes it is
                                            ' eight characters long.
                                            strZahlungenE(lngAnzahl - 1) = strBetrag & " "
                                        Else
                                            ' Otherwise the key is the zero-padded eight-digit
                                            ' invoice number, so the sort orders by invoice.
                                            strZahlungenE(lngAnzahl - 1) = Mid(strFakturenNummer, 2, 8) & " "
                                        End If
                                        ' A star between amount and text marks a payment that was
                                        ' declined, or that came at or after Cancel, and so was
                                        ' not inserted.
                                        If blnDoppel = True Or bolCancel = True Then
                                            ' Bemerkung
                                            strZahlungenE(lngAnzahl - 1) = strZahlungenE(lngAnzahl - 1) & Mid(strFakturenNummer, 2, 8) & " " & strProjekteCode & " " & Mid(strFakturenDatum & " ", 1, 10) & " CHF " & strTransfer & "*" & strFakturenText
                                        Else
                                            ' Layout: key, invoice number, project code, first 10
                                            ' characters of the date, CHF, amount, then a space or
                                            ' star and the text.
                                            strZahlungenE(lngAnzahl - 1) = strZahlungenE(lngAnzahl - 1) & Mid(strFakturenNummer, 2, 8) & " " & strProjekteCode & " " & Mid(strFakturenDatum & " ", 1, 10) & " CHF " & strTransfer & " " & strFakturenText
                                        End If
                                        ' Moves on to the next command once the transaction index
                                        ' passes the next multiple of 100. The check runs after
                                        ' the insert, so rows 1 to 101 use the first command, rows
                                        ' 102 to 201 the second, and so on; from row 902 on all
                                        ' rows use the tenth. It runs for every matched invoice,
                                        ' including rows the user declined, but not for entries
                                        ' without an invoice.
                                        If sIndexAnzahlTransfer > (100 * bytCount) And bytCount < 10 Then
                                            bytCount = bytCount + 1
                                        End If
                                        lngFakturenNummer = 0

                                    Else
                                        ' lngFakturenNummer was set from this reference just
                                        ' above. A non-zero value is an invoice number that
                                        ' RechnungsDetailVorhanden did not find, while zero means
                                        ' the reference itself held 0 or there was none.
                                        If lngFakturenNummer > 0 Then
                                            ' A number was found in the reference, but no detail
                                            ' data exists for it; the raw amount text is added so
                                            ' the payment can be traced in the file.
                                            strZeile = "Faktura-Nr. " & lngFakturenNummer & " nicht vorhanden! Betrag CHF " & Amt
                                        Else
                                            strZeile = "Fehler in Transfer Nr. " & sIndexAnzahlTransfer
                                        End If
                                        sWriter.WriteLine(strZeile)
                                        ' Unmatched payments are only logged and counted. They are
                                        ' never inserted and do not stop the rename.
                                        lngNichtEingelesen = lngNichtEingelesen + 1
                                    End If

                                Next

                                strZeile = ""
                                sWriter.WriteLine(strZeile)

                                ' Zahlungen sortieren
                                If Not IsNothing(strZahlungenE) Then
                                    If strZahlungenE.Length > 0 Then
                                        ' Array.Sort orders the whole lines, so the nine-character
                                        ' key decides first and the rest of the text breaks ties.
                                        ' The camt path sorts whichever key was chosen.
                                        Array.Sort(strZahlungenE)
                                        ' Ausgabe Zahlungen Bank
                                        For intI1 = 0 To lngAnzahl - 1
                                            If Not strZahlungenE(intI1) = Nothing Then
                                                ' Drops the first nine characters, the key and its
                                                ' space. Example: "00012345 00012345 ..." starts
                                                ' again at the second copy of the invoice number.
                                                strZeile = Mid(strZahlungenE(intI1), 10, Len(strZahlungenE(intI1)) - 9)
                                                sWriter.WriteLine(strZeile)

                                            End If
                                        Next
                                    Else
                                        strZeile = "Keine Zahlungen für die gewählte Bank vorhanden!"
                                        sWriter.WriteLine(strZeile)
                                    End If
                                Else
                                    strZeile = "Keine Zahlungen für die gewählte Bank vorhanden!"
                                    sWriter.WriteLine(strZeile)
                                End If


                                ' Compares the total of the booking entries with the total of the
                                ' transaction details, both rounded to cents. A difference writes
                                ' both lines instead of "Transfer OK!".
                                If Math.Round(lngTotalZahlungen, 2) = Math.Round(dblTotalBetrag, 2) Then
                                    strVorschau = "Transfer OK!"
                                    strZeile = Mid(strVorschau, 1, 80)
                                    sWriter.WriteLine(strZeile)
                                Else
                                    ' The transaction total is shown so it can be set against the
                                    ' entry total written earlier in the log.
                                    strTransfer = FormatBetrag(lngTotalZahlungen, 10)
                                    strVorschau = "Total Teilzahlungen " & strTransfer
                                    strZeile = Mid(strVorschau, 1, 80)
                                    sWriter.WriteLine(strZeile)
                                    strVorschau = "(Fehler: Teilzahlungen stimmen nicht mit Buchungstotal überein!)"
                                    strZeile = Mid(strVorschau, 1, 80)
                                    sWriter.WriteLine(strZeile)

                                End If

                                ' schreiben logESR.txt
                                sWriter.Close()                                           ' Ende Umfasst
                                ' Closed here so the file is complete before it is opened.
                                sWriter.Dispose()

                                ' Process.Start on the text file opens it with the program
                                ' associated with its extension, in preview and real runs alike.
                                Process.Start(strFileName)              ' log Datei starten

                                '*********************************************** Datei der Bank umkopieren, damit sie nicht nochmals eingelesen wird

                                If lngNichtEingelesen <> 1000 And cbVorschau.Checked = False And bolCancel = False Then
                                    ' The rename runs only on a real run without Cancel, even when
                                    ' some payments could not be matched.
                                    Try
                                        strFileName = txtFileName.Text
                                        ' The new name is the old full name, including its
                                        ' extension, followed by the marker text, today's date in
                                        ' the current culture's short format and ".xml".
                                        strFileName2 = strFileName & "_eingelesen_am_" & Today & ".xml"
                                        Do While File.Exists(strFileName2) = True      ' Dateiname wird um ein Zeichen verlängert, falls die Datei bereits vorhanden ist
                                            strFileName2 = strFileName2 & "n"
                                        Loop
                                        If File.Exists(strFileName2) = False Then
                                            ' Copy, then delete. If the delete fails, the copy
                                            ' stays, the original remains, and the error message
                                            ' below is shown.
                                            File.Copy(strFileName, strFileName2)
                                            File.Delete(strFileName)
                                        Else
                                            MsgBox("Zahlungsdatei " & strFileName & " kann nicht umbenannt werden!", MsgBoxStyle.Critical, "SIEMI")
                                        End If
                                    Catch err As Exception
                                        MsgBox("Fehler beim Umkopieren der Zahlungsdatei" & err.Message, MsgBoxStyle.Critical, "SIEMI")
                                    End Try
                                End If

                                ' Leaves the method after a full camt run; the Finally still runs.
                                Exit Sub


                            Catch err As Exception                                      ' Fehlermeldung
                                ' Any other error in the camt run lands here. All ten commands are
                                ' disposed, the message is shown, and the log as written so far is
                                ' opened. Rows inserted before stay, and the bank file is not
                                ' renamed.
                                lcmdSql.Dispose()
                                jmycmdSql.Dispose()
                                kcmdSql.Dispose()
                                limdSql.Dispose()
                                mcmdSql.Dispose()
                                ncmdSql.Dispose()
                                ocmdSql.Dispose()
                                pcmdSql.Dispose()
                                qcmdSql.Dispose()
                                rcmdSql.Dispose()

                                MsgBox("Fehler beim Einlesen der Zahlungen" & err.Message, MsgBoxStyle.Critical, "SIEMI")
                                ' Opens the camt log, which may hold only the part of the run
                                ' written before the error.
                                Process.Start(gstrHauptPfad & "Temp\logESR.txt")       ' log Datei starten
                                Exit Sub
                            Finally                                                     ' Mit oder ohne Fehler
                                ' Runs on success, on error and on Exit Sub. The writer may
                                ' already be closed here, and closing a StreamWriter again has no
                                ' effect. It is still Nothing when the log could not be created.
                                If Not sWriter Is Nothing Then
                                    sWriter.Close()
                                    sWriter.Dispose()
                                End If
                                ds.Clear()
                                ds.Dispose()
                            End Try
                        Else
                            ' A file chosen for camt.054 without an .xml ending is refused before
                            ' anything is written.
                            MsgBox("Die camt.054 Datei muss die Endung XML haben!")
                        End If

                    Else
                        MsgBox("Datei " & txtFileName.Text & " kann nicht gelesen werden!")
                    End If

                Else
                    '
                    ' Datei lesen Textdatei (V11)
                    '
                    Try

                    ' sIndexAnzahlTransfer is still 0 here, so this gives arrZeilen a single empty
                    ' slot; the real size is set after the file is read.
                    ReDim Preserve arrZeilen(sIndexAnzahlTransfer)
                    arrZeilen(sIndexAnzahlTransfer) = ""

                    ' Fehler abfangen für Directory
                    If Not Directory.Exists(gstrHauptPfad & "Temp") Then                                ' Directory vorhanden
                        ' A failure to create the folder only shows a hint. The log file creation
                        ' that follows then fails, and the run ends in the Catch at the end of
                        ' this path.
                        Try
                            Directory.CreateDirectory(gstrHauptPfad & "Temp")
                        Catch err As Exception
                            MsgBox("Bitte Verzeichnis " & gstrHauptPfad & "Temp anlegen und für Import freigeben!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                        End Try
                    End If

                    ' Create an instance of StreamWriter to write text to a file.
                    strFileName = gstrHauptPfad & "Temp\logBesr.txt"
                    ' Same reason as in the camt path: OpenOrCreate would not truncate a longer
                    ' old log.
                    If File.Exists(strFileName) = True Then
                        File.Delete(strFileName)
                    End If
                    Dim fileName As String = strFileName
                    ' Same file handling as the camt log, under the name logBesr.txt.
                    fs = New FileStream(fileName, FileMode.OpenOrCreate, FileAccess.Write)
                    sWriter = New StreamWriter(fs, System.Text.Encoding.Default)

                    ' Heading as in the camt path, marked V11.
                    If cbVorschau.Checked = True Then
                        strZeile = "Vorschau ESR-Datei (V11)"
                        sWriter.WriteLine(strZeile)
                        strZeile = "------------------------"
                        sWriter.WriteLine(strZeile)
                    Else
                        strZeile = "Protokoll ESR-Datei (V11)"
                        sWriter.WriteLine(strZeile)
                        strZeile = "-------------------------"
                        sWriter.WriteLine(strZeile)
                    End If
                    strZeile = "Bank " & strBankNummer & " " & strBank
                    sWriter.WriteLine(strZeile)
                    strZeile = "ESR " & strESR
                    sWriter.WriteLine(strZeile)
                    strZeile = ""
                    sWriter.WriteLine(strZeile)

                    strZeile = "Datei " & txtFileName.Text & " einlesen"
                    sWriter.WriteLine(strZeile)
                    strZeile = ""
                    sWriter.WriteLine(strZeile)

                    ' lngReferenz ends up as the index of the total record starting with "999". If
                    ' the file has none, it stays 0 and the first record is read as if it were the
                    ' total.
                    lngReferenz = 0
                    strDatum = ""



                    Dim sText As String
                    Dim dblTotal As Double
                    Dim lngCount As Integer

                    dblTotal = 0
                    ' The whole file is read into one string in the system's default encoding.
                    ' Records are cut from it by position, not by line breaks.
                    sText = System.IO.File.ReadAllText(txtFileName.Text, Encoding.Default)
                    lngCount = 0
                    '
                    ' Lesen Zeilen in Array
                    Dim intIndexAnzahlZeilen As Integer

                    ' Estimated number of 128-character records, used as the upper bound of
                    ' arrZeilen. Example: 1280 characters give 10, so arrZeilen has slots 0 to 10;
                    ' Math.Round rounds an exact half to the even number, so 1344 characters also
                    ' give 10.
                    intIndexAnzahlZeilen = (Math.Round(sText.Length / 128))      ' Letzter Satz = 999 wird dann nicht berücksichtigt.
                    ' Resizes to the estimated upper bound; Preserve keeps the empty slot 0 set
                    ' above.
                    ReDim Preserve arrZeilen(intIndexAnzahlZeilen)

                    ' Lesen Header / Total
                    strZeile = ""
                    ' Every 128th character closes a record and is itself dropped, so each record
                    ' holds the 127 characters before it. Example: characters 1 to 127 form record
                    ' 0, character 128 is skipped, and 129 to 255 form record 1. Characters after
                    ' the last full record are collected but never stored.
                    For intI1 = 1 To sText.Length
                        ' Lesen bis Ende letzte Zeile
                        If intI1 = 128 + (lngCount * 128) Then
                            ' A record starting with "999" is the total record. Its position
                            ' becomes lngReferenz, and its date and total amount are read for the
                            ' log.
                            If Mid(strZeile, 1, 3) = "999" Then
                                arrZeilen(lngCount) = strZeile
                                lngReferenz = lngCount


                                ' The two digits at positions 64 and 65, plus 2000, give the year
                                ' of the total record.
                                lngYear = CInt(Mid(strZeile, 64, 2)) + 2000
                                ' Built as the number at 68-69, then the number at 66-67, then the
                                ' year, joined with slashes; CInt drops leading zeros.
                                strDatum = CInt(Mid(strZeile, 68, 2)) & "/" & CInt(Mid(strZeile, 66, 2)) & "/" & lngYear
                                ' Ten digits from position 40 and two from 50 are joined with a
                                ' point and read as a number. Example: "0000012345" and "50" give
                                ' 12345.5 where the point is the decimal separator.
                                dblTotal = CDbl(Mid(strZeile, 40, 10) & "." & Mid(strZeile, 50, 2))
                                strZeile = ""
                                lngCount = lngCount + 1
                            Else
                                ' Any other record is stored under the next index, so record
                                ' positions in arrZeilen follow their order in the file.
                                arrZeilen(lngCount) = strZeile
                                strZeile = ""
                                lngCount = lngCount + 1
                            End If
                        Else
                            ' Characters are appended one at a time until the next 128th position
                            ' closes the record.
                            strZeile = strZeile & Mid(sText, intI1, 1)
                        End If
                    Next

                    sWriter.WriteLine("Datei erstellt am    " & strDatum)
                    ' lngReferenz is the index of the total record, which equals the number of
                    ' records before it. Example: a total record in the fifth position has index
                    ' 4, and the line reports 4 payments.
                    sWriter.WriteLine("Total                " & lngReferenz & " Zahlungen")
                    ' Total amount of the total record, with two decimals.
                    sWriter.WriteLine("Total Zahlungen Fr.  " & Format(dblTotal, "###0.00"))
                    strZeile = ""
                    sWriter.WriteLine(strZeile)

                    ' Characters 52 to 63 of the total record are read as a number. A non-numeric
                    ' value there raises an error that ends the run in the Catch.
                    Dim lngTotal As Integer = CInt(Mid(arrZeilen(lngReferenz), 52, 12))

                    ' Both are reset before the record loop, so the V11 summary counts only
                    ' answers given for this file.
                    bolCancel = False               ' Abbruch
                    intDoppel = 0                   ' Doppelt

                    ' With a total of zero or less no record is examined, and the summary below
                    ' then has no failures to report.
                    If lngTotal > 0 Then
                        ' Files with an upper bound of 1000 or more are refused as a whole.
                        ' Example: 128000 characters give 1000 and are refused; 127872 give 999
                        ' and are read.
                        If UBound(arrZeilen, 1) < 1000 Then
                            ' The loop stops one before the upper bound, so the last slot of
                            ' arrZeilen is never examined.
                            For intI1 = 0 To UBound(arrZeilen, 1) - 1
                                ' Blank slots are skipped without any log entry.
                                If Not Trim(arrZeilen(intI1)) = "" Then
                                    ' After Cancel the remaining records are skipped entirely,
                                    ' unlike the camt path, which keeps evaluating and listing
                                    ' them.
                                    If Not bolCancel Then
                                        ' A record belongs to the chosen bank when its characters
                                        ' from position 13 on, for the length of strESR, equal
                                        ' strESR, and its characters 4 to 12 equal the nine
                                        ' characters kept from ESR1.
                                        If strESR = Mid(arrZeilen(intI1), 13, strESR.Length) And strESR1 = Mid(arrZeilen(intI1), 4, 9) Then
                                            ' The total record is excluded from import even when
                                            ' it passes the bank check.
                                            If Not Mid(arrZeilen(intI1), 1, 3) = "999" Then
                                                ' Characters 25 to 32 hold the invoice number. The
                                                ' implicit conversion to Integer drops leading zeros
                                                ' and raises an error on non-numeric text, ending
                                                ' the run in the Catch.
                                                lngFakturenNummer = Mid(arrZeilen(intI1), 25, 8)
                                                ' Same gate as in the camt path: only invoices with
                                                ' detail data are imported.
                                                If RechnungsDetailVorhanden(lngFakturenNummer) = True Then
                                                    arrTransfer = Split(RechnungsDetailLesen(lngFakturenNummer), ";")

                                                    ' Non-numeric fields count as 0, as in the camt
                                                    ' path.
                                                    If IsNumeric(arrTransfer(0)) = True Then
                                                        lngProjekteId1 = arrTransfer(0)                 ' Projekt 1
                                                    Else
                                                        lngProjekteId1 = 0
                                                    End If
                                                    If IsNumeric(arrTransfer(1)) = True Then
                                                        ' The second, third and fourth fields are taken with
                                                        ' their cents, as in the camt path.
                                                        dblNettoB1 = CDbl(arrTransfer(1))               ' Netto 1
                                                    Else
                                                        dblNettoB1 = 0
                                                    End If
                                                    If IsNumeric(arrTransfer(2)) = True Then
                                                        dblMwSTB1 = CDbl(arrTransfer(2))                ' Brutto 1
                                                    Else
                                                        dblMwSTB1 = 0
                                                    End If
                                                    If IsNumeric(arrTransfer(3)) = True Then
                                                        dblFakturenBetrag = CDbl(arrTransfer(3))        ' Brutto 2
                                                    Else
                                                        dblFakturenBetrag = 0
                                                    End If
                                                    ' The text depends on characters 2 and 3 of the
                                                    ' record: character 3 "2" gives a 'Zahlung' text and
                                                    ' "5" a 'Storno' text, each with Konto when
                                                    ' character 2 is "0" and Post otherwise. The single
                                                    ' quotes are part of the stored text.
                                                    If Mid(arrZeilen(intI1), 3, 1) = "2" And Mid(arrZeilen(intI1), 2, 1) = "0" Then
                                                        strFakturenText = "'Zahlung Konto'"
                                                    End If
                                                    If Mid(arrZeilen(intI1), 3, 1) = "2" And Mid(arrZeilen(intI1), 2, 1) <> "0" Then
                                                        strFakturenText = "'Zahlung Post'"
                                                    End If
                                                    If Mid(arrZeilen(intI1), 3, 1) = "5" And Mid(arrZeilen(intI1), 2, 1) = "0" Then
                                                        strFakturenText = "'Storno Konto'"
                                                    End If
                                                    If Mid(arrZeilen(intI1), 3, 1) = "5" And Mid(arrZeilen(intI1), 2, 1) <> "0" Then
                                                        strFakturenText = "'Storno Post'"
                                                    End If
                                                    ' Any character 3 other than "2" or "5" gives the
                                                    ' 'Korrektur Konto' text, so every record ends up
                                                    ' with exactly one of the five texts.
                                                    If Mid(arrZeilen(intI1), 3, 1) <> "5" And Mid(arrZeilen(intI1), 3, 1) <> "2" Then
                                                        strFakturenText = "'Korrektur Konto'"
                                                    End If

                                                    ' Two-digit year at positions 72-73: when 2000 plus
                                                    ' that number would lie after the current year, the
                                                    ' year is placed in the 1900s, otherwise in the
                                                    ' 2000s.
                                                    If Year(Date.Now) < (2000 + CInt(Mid(arrZeilen(intI1), 72, 2))) Then
                                                        lngYear = CInt("19" & Mid(arrZeilen(intI1), 72, 2).Trim)
                                                    Else
                                                        lngYear = 2000 + CInt(Mid(arrZeilen(intI1), 72, 2))
                                                    End If
                                                    ' Built from the numbers at 76-77 and 74-75 and the
                                                    ' year, joined with slashes. CDate parses it back
                                                    ' for the parameters, so the result follows the
                                                    ' current culture's date order.
                                                    strFakturenDatum = CInt(Mid(arrZeilen(intI1), 76, 2)) & "/" & CInt(Mid(arrZeilen(intI1), 74, 2)) & "/" & lngYear
                                                    ' Sort key from the payment date, like strBetrag in
                                                    ' the camt path.
                                                    strBetrag = DatumString(CDate(strFakturenDatum))
                                                    ' Eight digits from position 40 and two from 48
                                                    ' joined with a point. Example: "00001234" and "50"
                                                    ' give 1234.5 where the point is the decimal
                                                    ' separator.
                                                    dblSummeAmounts = CDbl(Mid(arrZeilen(intI1), 40, 8) & "." & Mid(arrZeilen(intI1), 48, 2))

                                                    lngProjekteId = (Mid(arrZeilen(intI1), 33, 6))

                                                    ' Same scaling and 0.05 rounding as in the camt
                                                    ' path.
                                                    If Math.Abs(dblNettoB1) > 0 Then
                                                        dblMwSTB1 = dblSummeAmounts * dblMwSTB1 / dblNettoB1
                                                        dblFakturenBetrag = dblSummeAmounts * dblFakturenBetrag / dblNettoB1
                                                    Else
                                                        dblMwSTB1 = 0
                                                        dblFakturenBetrag = 0
                                                    End If
                                                    dblMwSTB1 = Math.Round(dblMwSTB1 * 20, 0) / 20
                                                    dblFakturenBetrag = Math.Round(dblFakturenBetrag * 20, 0) / 20

                                                    ' Here the suffix is the record index intI1, which
                                                    ' is unique within the run because each index is
                                                    ' visited once; the same ten-command scheme as in
                                                    ' the camt path applies.
                                                    strFakturenNummerP = "@FakturenNummer" & intI1
                                                    strFakturenDatumP = "@FakturenDatum" & intI1
                                                    strFakturenBetragP = "@FakturenBetrag" & intI1
                                                    strProjekteIdP = "@ProjekteId" & intI1
                                                    strMwStId1P = "@MWSTB1" & intI1
                                                    strMwStId2P = "@MWSTB2" & intI1
                                                    strMwStId3P = "@MWSTB3" & intI1
                                                    strMwStId4P = "@MWSTB4" & intI1
                                                    strDatumVonP = "@DatumVon" & intI1
                                                    strDatumBisP = "@DatumBis" & intI1
                                                    strWaehrungId = "@WaehrungId" & intI1
                                                    strFakturenBetragFWP = "@FakturenBetragFW" & intI1
                                                    strFakturenArtP = "@FakturenArt" & intI1
                                                    strBankIdP = "@BankId" & intI1
                                                    strUpdatedByP = "@UpdatedBy" & intI1
                                                    strUpdatedDateP = "@UpdatedDate" & intI1
                                                    strFakturenTextP = "@FakturenText" & intI1

                                                    ' Same overpayment check and prompt as in the camt
                                                    ' path.
                                                    dblBetragOffen = FakturenBetragLesenOffen(lngFakturenNummer)

                                                    blnDoppel = False
                                                    If dblSummeAmounts > dblBetragOffen Then
                                                        If dblBetragOffen <= 0 Then
                                                            i = MsgBox("Die Faktura-Nr. " & lngFakturenNummer & " ist bereits ausgeglichen !" & vbCr & "Soll die Zahlung trotzdem eingelesen werden?", MsgBoxStyle.YesNoCancel, "SIEMI")
                                                        Else
                                                            i = MsgBox("Die Zahlung ist höher als der offene Betrag der Faktura-Nr. " & lngFakturenNummer & "!" & vbCr & "Soll die Zahlung trotzdem eingelesen werden?", MsgBoxStyle.YesNoCancel, "SIEMI")
                                                        End If
                                                        ' Yes inserts and No declines this record. Cancel
                                                        ' also stops the loop at the next record, through
                                                        ' the bolCancel check above.
                                                        If i = MsgBoxResult.Cancel Then
                                                            bolCancel = True
                                                        ElseIf i = MsgBoxResult.No Then
                                                            intDoppel = intDoppel + 1
                                                            blnDoppel = True
                                                        End If
                                                    End If

                                                    ' Same condition as in the camt path: real run, no
                                                    ' Cancel, not declined.
                                                    If cbVorschau.Checked = False And bolCancel = False And blnDoppel = False Then
                                                        strSql = "Insert Into mRechnung (FakturenNummer, FakturenDatum, FakturenBetrag, ProjekteId, MWSTB1, MWSTB2, MWSTB3, MWSTB4, DatumVon, DatumBis, WaehrungId, FakturenBetragFW, FakturenArt, BankId, UpdatedBy, UpdatedDate, FakturenText)"
                                                        strSql = strSql & " Values(" & strFakturenNummerP & "," & strFakturenDatumP & "," & strFakturenBetragP & "," & strProjekteIdP & "," & strMwStId1P & "," & strMwStId2P & "," & strMwStId3P & "," & strMwStId4P & "," & strDatumVonP & ","
                                                        strSql = strSql & strDatumBisP & "," & strWaehrungId & "," & strFakturenBetragFWP & "," & strFakturenArtP & "," & strBankIdP & "," & strUpdatedByP & "," & strUpdatedDateP & "," & strFakturenTextP & ")"

                                                        Try
                                                            ' Same ten branches as in the camt path, selected by
                                                            ' bytCount.
                                                            If bytCount = 1 Then
                                                                mycmdSql = lcmdSql                                              ' 1. Record
                                                                mycmdSql.Connection = mcon
                                                                mycmdSql.CommandText = strSql
                                                                ' Parameters and values mirror the camt branches;
                                                                ' FakturenNummer here is the number from characters
                                                                ' 25 to 32.
                                                                mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                                mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                                mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                                mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                                mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                                mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                                mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                                mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                                mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                                mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                                mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                                mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                                mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                                mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                                ' Each insert is stored on its own, as in the camt
                                                                ' path, so rows written before an error stay.
                                                                mycmdSql.ExecuteNonQuery()
                                                                mycmdSql.Dispose()

                                                            ElseIf bytCount = 2 Then
                                                                ' Second command, matching the camt path's second
                                                                ' branch.
                                                                mycmdSql = jmycmdSql                                            ' 2. Record
                                                                mycmdSql.Connection = mcon
                                                                mycmdSql.CommandText = strSql
                                                                mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                                mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                                mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                                mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                                mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                                mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                                mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                                mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                                mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                                mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                                mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                                mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                                mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                                mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                                mycmdSql.ExecuteNonQuery()
                                                                mycmdSql.Dispose()

                                                            ElseIf bytCount = 3 Then
                                                                ' Third command; like the others before the tenth,
                                                                ' it keeps adding 17 parameters per row.
                                                                mycmdSql = kcmdSql                                              ' 3. Record
                                                                mycmdSql.Connection = mcon
                                                                mycmdSql.CommandText = strSql
                                                                mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                                mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                                mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                                mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                                mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                                mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                                mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                                mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                                mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                                mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                                mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                                mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                                mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                                mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                                mycmdSql.ExecuteNonQuery()
                                                                mycmdSql.Dispose()

                                                            ElseIf bytCount = 4 Then
                                                                ' Fourth command, identical to the branches above
                                                                ' apart from the object.
                                                                mycmdSql = limdSql                                              ' 4. Record
                                                                mycmdSql.Connection = mcon
                                                                mycmdSql.CommandText = strSql
                                                                mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                                mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                                mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                                mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                                mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                                mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                                mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                                mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                                mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                                mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                                mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                                mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                                mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                                mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                                mycmdSql.ExecuteNonQuery()
                                                                mycmdSql.Dispose()

                                                            ElseIf bytCount = 5 Then
                                                                ' Fifth command, identical to the branches above
                                                                ' apart from the object.
                                                                mycmdSql = mcmdSql                                              ' 5. Record
                                                                mycmdSql.Connection = mcon
                                                                mycmdSql.CommandText = strSql
                                                                mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                                mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                                mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                                mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                                mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                                mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                                mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                                mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                                mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                                mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                                mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                                mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                                mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                                mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                                mycmdSql.ExecuteNonQuery()
                                                                mycmdSql.Dispose()

                                                            ElseIf bytCount = 6 Then
                                                                ' Sixth command, identical to the branches above
                                                                ' apart from the object.
                                                                mycmdSql = ncmdSql                                              ' 6. Record
                                                                mycmdSql.Connection = mcon
                                                                mycmdSql.CommandText = strSql
                                                                mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                                mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                                mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                                mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                                mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                                mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                                mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                                mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                                mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                                mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                                mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                                mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                                mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                                mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                                mycmdSql.ExecuteNonQuery()
                                                                mycmdSql.Dispose()

                                                            ElseIf bytCount = 7 Then
                                                                ' Seventh command, identical to the branches above
                                                                ' apart from the object.
                                                                mycmdSql = ocmdSql                                              ' 7. Record
                                                                mycmdSql.Connection = mcon
                                                                mycmdSql.CommandText = strSql
                                                                mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                                mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                                mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                                mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                                mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                                mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                                mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                                mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                                mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                                mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                                mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                                mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                                mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                                mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                                mycmdSql.ExecuteNonQuery()
                                                                mycmdSql.Dispose()

                                                            ElseIf bytCount = 8 Then
                                                                ' Eighth command, identical to the branches above
                                                                ' apart from the object.
                                                                mycmdSql = pcmdSql                                              ' 8. Record
                                                                mycmdSql.Connection = mcon
                                                                mycmdSql.CommandText = strSql
                                                                mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                                mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                                mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                                mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                                mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                                mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                                mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                                mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                                mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                                mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                                mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                                mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                                mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                                mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                                mycmdSql.ExecuteNonQuery()
                                                                mycmdSql.Dispose()

                                                            ElseIf bytCount = 9 Then
                                                                ' Ninth command, identical to the branches above
                                                                ' apart from the object.
                                                                mycmdSql = qcmdSql                                              ' 9. Record
                                                                mycmdSql.Connection = mcon
                                                                mycmdSql.CommandText = strSql
                                                                mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                                mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                                mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                                mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                                mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                                mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                                mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                                mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                                mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                                mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                                mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                                mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                                mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                                mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                                mycmdSql.ExecuteNonQuery()
                                                                mycmdSql.Dispose()

                                                            ElseIf bytCount = 10 Then
                                                                ' Unlike the camt path, the tenth command here does
                                                                ' not clear its parameters. With at most 998 as the
                                                                ' last index examined, it only takes records after
                                                                ' index 900, fewer than a hundred.
                                                                mycmdSql = rcmdSql                                              ' 10. Record
                                                                mycmdSql.Connection = mcon
                                                                mycmdSql.CommandText = strSql
                                                                mycmdSql.Parameters.Add(strFakturenNummerP, SqlDbType.Int, 0, "FakturenNummer").Value = lngFakturenNummer
                                                                mycmdSql.Parameters.Add(strFakturenDatumP, SqlDbType.DateTime, 0, "FakturenDatum").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strFakturenBetragP, SqlDbType.Float, 0, "FakturenBetrag").Value = dblSummeAmounts
                                                                mycmdSql.Parameters.Add(strProjekteIdP, SqlDbType.Int, 0, "ProjekteId").Value = lngProjekteId1
                                                                mycmdSql.Parameters.Add(strMwStId1P, SqlDbType.Float, 0, "MWSTB1").Value = dblMwSTB1
                                                                mycmdSql.Parameters.Add(strMwStId2P, SqlDbType.Float, 0, "MWSTB2").Value = dblFakturenBetrag
                                                                mycmdSql.Parameters.Add(strMwStId3P, SqlDbType.Float, 0, "MWSTB3").Value = 0
                                                                mycmdSql.Parameters.Add(strMwStId4P, SqlDbType.Float, 0, "MWSTB4").Value = 0
                                                                mycmdSql.Parameters.Add(strDatumVonP, SqlDbType.DateTime, 0, "DatumVon").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strDatumBisP, SqlDbType.DateTime, 0, "DatumBis").Value = CDate(strFakturenDatum)
                                                                mycmdSql.Parameters.Add(strWaehrungId, SqlDbType.Int, 0, "WaehrungId").Value = lngWaehrungId
                                                                mycmdSql.Parameters.Add(strFakturenBetragFWP, SqlDbType.Float, 0, "FakturenBetragFW").Value = 0
                                                                mycmdSql.Parameters.Add(strFakturenArtP, SqlDbType.VarChar, 1, "FakturenArt").Value = "3"
                                                                mycmdSql.Parameters.Add(strBankIdP, SqlDbType.Int, 0, "BankId").Value = lngBankId
                                                                mycmdSql.Parameters.Add(strUpdatedByP, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                                mycmdSql.Parameters.Add(strUpdatedDateP, SqlDbType.DateTime, 0, "UpdatedDate").Value = strErstellung
                                                                mycmdSql.Parameters.Add(strFakturenTextP, SqlDbType.VarChar, 50, "FakturenText").Value = fncText(strFakturenText)
                                                                mycmdSql.ExecuteNonQuery()
                                                                mycmdSql.Dispose()

                                                            End If

                                                        Catch err As Exception
                                                            ' Same error handling as the camt insert, but no
                                                            ' Finally follows here, so Exit Sub leaves directly.
                                                            ' Rows written before stay, and the log is not
                                                            ' opened.
                                                            MsgBox("Fehler beim Schreiben in Rechnung: " & err.Message, MsgBoxStyle.Critical, "SIEMI")
                                                            mcon.Close()
                                                            sWriter.Close()
                                                            fs.Close()

                                                            Exit Sub
                                                        End Try
                                                    End If
                                                    ' Same project display as in the camt path, padded
                                                    ' to 40 characters or replaced by the not-found
                                                    ' note.
                                                    If lngProjekteId1 > 0 Then
                                                        strProjekteCode = ProjekteCodeLesenVonId(lngProjekteId1)
                                                        strProjekteCode = Mid(strProjekteCode & "                                                  ", 1, 40)
                                                    Else
                                                        strProjekteCode = gProjektBezeichnungEZ & " nicht gefunden!"
                                                    End If
                                                    strTransfer = FormatBetrag(dblSummeAmounts, 10)
                                                    ' One display line per matched invoice, whether
                                                    ' inserted, declined or previewed.
                                                    lngAnzahl = lngAnzahl + 1
                                                    ReDim Preserve strZahlungenE(lngAnzahl - 1)

                                                    If cbSortDat.Checked Then
                                                        strZahlungenE(lngAnzahl - 1) = strBetrag & " "
                                                    Else
                                                        ' Without date sort the key is the invoice number,
                                                        ' left-aligned and padded with spaces to eight
                                                        ' characters. This path does not sort by it, so the
                                                        ' lines keep the order of the file.
                                                        strZahlungenE(lngAnzahl - 1) = Mid(lngFakturenNummer & "        ", 1, 8) & " "
                                                    End If
                                                    If blnDoppel = True Or bolCancel = True Then
                                                        ' Bemerkung
                                                        strZahlungenE(lngAnzahl - 1) = strZahlungenE(lngAnzahl - 1) & Mid(lngFakturenNummer & "        ", 1, 8) & " " & strProjekteCode & " " & Mid(strFakturenDatum & " ", 1, 10) & " Fr. " & strTransfer & "*" & strFakturenText
                                                    Else
                                                        ' Same layout as the camt line, with Fr. in place of
                                                        ' CHF.
                                                        strZahlungenE(lngAnzahl - 1) = strZahlungenE(lngAnzahl - 1) & Mid(lngFakturenNummer & "        ", 1, 8) & " " & strProjekteCode & " " & Mid(strFakturenDatum & " ", 1, 10) & " Fr. " & strTransfer & " " & strFakturenText
                                                    End If
                                                    ' Moves on after a matched record whose index passes
                                                    ' the next multiple of 100. Since the last index
                                                    ' examined is at most 998, bytCount never exceeds 10
                                                    ' and needs no cap here.
                                                    If intI1 > (100 * bytCount) Then
                                                        bytCount = bytCount + 1
                                                    End If
                                                    ' After a matched record the number is 0, so a
                                                    ' following ESR mismatch is logged with the record
                                                    ' text rather than this invoice number.
                                                    lngFakturenNummer = 0

                                                Else
                                                    If lngFakturenNummer > 0 Then
                                                        strZeile = "Faktura-Nr. " & lngFakturenNummer & " nicht vorhanden!"
                                                    Else
                                                        ' The whole record text goes into the log line when
                                                        ' the invoice field held zeros.
                                                        strZeile = "Fehler in Zeile " & arrZeilen(intI1)
                                                    End If
                                                    sWriter.WriteLine(strZeile)
                                                    ' Counted like every other unmatched record; it is
                                                    ' never inserted and does not stop the rename.
                                                    lngNichtEingelesen = lngNichtEingelesen + 1
                                                End If
                                            End If
                                        Else
                                            ' ESR mismatches are logged and counted except for the
                                            ' record in the last examined slot.
                                            If intI1 <> UBound(arrZeilen) - 1 Then
                                                If lngFakturenNummer > 0 Then
                                                    strZeile = "ESR oder ESR1 bei Faktura-Nr. " & lngFakturenNummer & " stimmt nicht überein!"
                                                Else
                                                    ' With no number at hand, the raw record is written
                                                    ' so the line can be found in the file.
                                                    strZeile = "ESR oder ESR1 in Zeile " & arrZeilen(intI1) & " stimmt nicht überein!"
                                                End If
                                                sWriter.WriteLine(strZeile)
                                                lngNichtEingelesen = lngNichtEingelesen + 1
                                            End If
                                        End If
                                    End If
                                End If
                            Next

                            ' Zahlungen sortieren
                            If Not IsNothing(strZahlungenE) Then
                                If strZahlungenE.Length > 0 Then
                                    ' Only the date key is sorted; with the invoice key the lines
                                    ' keep the order of the file.
                                    If cbSortDat.Checked Then
                                        Array.Sort(strZahlungenE)
                                    End If
                                    ' Ausgabe Zahlungen Bank
                                    For intI1 = 0 To lngAnzahl - 1
                                        If Not strZahlungenE(intI1) = Nothing Then
                                            ' Cuts off the nine-character key, as in the camt
                                            ' path.
                                            strZeile = Mid(strZahlungenE(intI1), 10, Len(strZahlungenE(intI1)) - 9)
                                            sWriter.WriteLine(strZeile)
                                        End If
                                    Next
                                Else
                                    ' Written when no record of the file matched an invoice of the
                                    ' chosen bank.
                                    strZeile = "Keine Zahlungen für die gewählte Bank vorhanden!"
                                    sWriter.WriteLine(strZeile)
                                End If
                            Else
                                strZeile = "Keine Zahlungen für die gewählte Bank vorhanden!"
                                sWriter.WriteLine(strZeile)
                            End If

                        Else
                            ' The whole file is refused: nothing was inserted, and the 1000 marker
                            ' blocks the rename and selects the matching summary.
                            strZeile = "Es können maximal 1000 Zahlungen pro Durchgang eingelesen werden!"
                            sWriter.WriteLine(strZeile)
                            lngNichtEingelesen = 1000                                   ' Message
                        End If
                    End If

                    ' Ende Schreiben Log Datei
                    strZeile = ""
                    sWriter.WriteLine(strZeile)


                    ' Summary: no failures, the 1000 marker, or a count of failures, each worded
                    ' for a preview or a real run. A star marks the lines that mention declined or
                    ' cancelled payments.
                    If lngNichtEingelesen = 0 Then
                        If cbVorschau.Checked = True Then
                            ' In preview, any No or Cancel answer is noted with a star, even
                            ' though nothing was written.
                            If intDoppel > 0 Or bolCancel = True Then
                                strZeile = "* Zahlungen zum Einlesen bereit! - Vorgang abgebrochen!"
                            Else
                                strZeile = "Alle Zahlungen zum Einlesen bereit!"
                            End If
                        Else
                            ' Declined payments are reported before Cancel, so a run with both
                            ' shows only the count of declined ones.
                            If intDoppel > 0 Then
                                strZeile = "* " & intDoppel & " Zahlungen wurden nicht eingelesen!"
                            ElseIf bolCancel = True Then
                                ' Reached when no payment was declined but the user cancelled part
                                ' way.
                                strZeile = "* Das Einlesen wurde abgebrochen. Es wurden nicht alle Zahlungen eingelesen!"
                            Else
                                strZeile = "Alle Zahlungen eingelesen!"
                            End If
                        End If
                    ElseIf lngNichtEingelesen = 1000 Then
                        ' The 1000 marker means the file was refused before any record was
                        ' examined.
                        If cbVorschau.Checked = True Then
                            strZeile = "Zu viele Zahlungen auf einmal, keine Zahlungen werden eingelesen!"
                        Else
                            strZeile = "Keine Zahlungen wurden eingelesen!"
                        End If

                    Else
                        ' The failure count comes first. When payments were also declined, that
                        ' line is written and a second line about them follows.
                        If cbVorschau.Checked = True Then
                            strZeile = lngNichtEingelesen & " Zahlungen sind nicht korrekt und werden nicht eingelesen!"
                            If intDoppel = 1 Then           ' zusätzliche message
                                sWriter.WriteLine(strZeile)
                                strZeile = "* Eine Zahlung wurde übersprungen, da bereits mind. eine Zahlung für diese Rechnung erfasst wurde!"
                            ElseIf intDoppel > 1 Then
                                sWriter.WriteLine(strZeile)
                                strZeile = "* " & intDoppel & " Zahlungen wurden übersprungen, da bereits Zahlungen für diese Rechnungen erfasst wurden!"
                            End If
                        Else
                            strZeile = lngNichtEingelesen & " Zahlungen nicht eingelesen!"
                            If intDoppel = 1 Then           ' zusätzliche message
                                sWriter.WriteLine(strZeile)
                                strZeile = "* Eine Zahlung wurde übersprungen, da bereits mind. eine Zahlung für diese Rechnung erfasst wurde!"
                            ElseIf intDoppel > 1 Then
                                sWriter.WriteLine(strZeile)
                                strZeile = "* " & intDoppel & " Zahlungen wurden übersprungen, da bereits Zahlungen für diese Rechnungen erfasst wurden!"
                            End If
                        End If

                    End If

                    ' Writes the last summary line chosen above, then closes the log before
                    ' opening it.
                    sWriter.WriteLine(strZeile)
                    sWriter.Close()
                    fs.Close()
                    ' Opens the log with the program associated with its extension, in preview and
                    ' real runs alike.
                    Process.Start(gstrHauptPfad & "Temp\logBesr.txt")       ' log Datei starten

                    ' Renames only on a real run without Cancel and without the 1000 marker;
                    ' unmatched or declined payments do not prevent it.
                    If lngNichtEingelesen <> 1000 And cbVorschau.Checked = False And bolCancel = False Then
                        Try
                            strFileName = txtFileName.Text
                            ' Unlike the camt path, no extension is added after the date.
                            strFileName2 = strFileName & "_eingelesen_am_" & Today()
                            Do While File.Exists(strFileName2) = True      ' Dateiname wird um ein Zeichen verlängert, falls die Datei bereits vorhanden ist
                                strFileName2 = strFileName2 & "n"
                            Loop
                            If File.Exists(strFileName2) = False Then
                                ' Copy, then delete, as in the camt path; a failed delete leaves
                                ' both files and shows the message below.
                                File.Copy(strFileName, strFileName2)
                                File.Delete(strFileName)
                            Else
                                MsgBox("Zahlungsdatei " & strFileName & " kann nicht umbenannt werden!", MsgBoxStyle.Critical, "SIEMI")
                            End If
                        Catch err As Exception
                            MsgBox("Fehler beim Umkopieren der Zahlungsdatei" & err.Message, MsgBoxStyle.Critical, "SIEMI")
                        End Try
                    End If


                Catch err As Exception                                      ' Fehlermeldung
                    ' An unexpected error in the V11 path disposes all commands, closes the log,
                    ' if it was created, and opens it as written so far. Rows inserted before stay
                    ' written, and the bank file is not renamed.
                    lcmdSql.Dispose()
                    jmycmdSql.Dispose()
                    kcmdSql.Dispose()
                    limdSql.Dispose()
                    mcmdSql.Dispose()
                    ncmdSql.Dispose()
                    ocmdSql.Dispose()
                    pcmdSql.Dispose()
                    qcmdSql.Dispose()
                    rcmdSql.Dispose()

                    MsgBox("Fehler beim Einlesen der Zahlungen" & err.Message, MsgBoxStyle.Critical, "SIEMI")

                    ' The writer is Nothing when the error came before the log was created; only
                    ' in that case are writer and stream left alone.
                    If Not sWriter Is Nothing Then
                        sWriter.Close()
                        fs.Close()
                    End If
                    Process.Start(gstrHauptPfad & "Temp\logBesr.txt")       ' log Datei starten
                    Exit Sub
                End Try
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Selects all text when the combo enters edit mode, so typing replaces the current bank; the
    ''' call is late-bound on sender.
    ''' </summary>
    Private Sub cmbBanken_AfterEnterEditMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBanken.AfterEnterEditMode
        sender.selectall()
    End Sub

    ''' <summary>
    ''' Checks the bank choice when focus leaves the combo. An empty text picks the first bank and
    ''' returns focus; a typed text that matches no item keeps focus with a message; a valid choice
    ''' is rewritten with the item's exact display text.
    ''' </summary>
    Private Sub cmbBanken_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBanken.Leave
        Dim lngI As Integer

        If cmbBanken.Text = "" Then                                             ' Falls leer
            ' With an empty list there is nothing to pick, so an empty text is left as it is.
            If cmbBanken.Items.Count > 0 Then
                MsgBox("Bitte Bank wählen!", MsgBoxStyle.Critical, "SIEMI")
                ' Selecting index 0 puts the first bank's text into the combo.
                cmbBanken.SelectedIndex = 0
                cmbBanken.Focus()
                Exit Sub
            End If
        Else
            lngI = cmbBanken.SelectedIndex
            ' A negative index means the typed text matches no item; focus returns to the combo
            ' until a listed bank is chosen.
            If lngI < 0 Then                                        ' Bank nicht vorhanden
                MsgBox("Bank nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbBanken.Focus()
                Exit Sub
            End If

            ' Rewrites the text with the selected item's display text, so btnOK_Click parses the
            ' code from a text in PopulateBanken's layout.
            cmbBanken.Text = cmbBanken.Items(cmbBanken.SelectedIndex).DisplayText
            cmbBanken.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Turns the three bank transaction codes gathered from a camt transaction into the text stored
    ''' in FakturenText; the V11 path sets its own texts instead. Codes with surrounding spaces do
    ''' not match any case.
    ''' </summary>
    Private Function BankTransactionCode(ByVal strDomain As String, ByVal strFamily As String, ByVal strSubFamily As String) As String
        Dim strText As String = ""

        If strDomain = "PMNT" Then
            Select Case strFamily
                Case "ICDT"
                    Select Case strSubFamily
                        ' AUTT gives the plain 'Zahlung' text in both families.
                        Case "AUTT"
                            strText = "Zahlung"
                        Case "DMCT"
                            strText = "Zahlung Inland"
                        Case "VCOM"
                            strText = "ESR-Zahlung"
                        Case "XBCT"
                            strText = "Zahlung Ausland"
                        ' A known family with an unknown subfamily, including an empty one, gives
                        ' the SF text.
                        Case Else
                            strText = "nicht definiert SF"
                    End Select
                Case "RCDT"
                    Select Case strSubFamily
                        Case "AUTT"
                            strText = "Zahlung"
                        Case "XBCT"
                            strText = "Zahlungseingang Ausland"
                        Case "DMCT"
                            strText = "Zahlungseingang"
                        Case "VCOM"
                            strText = "Zahlungseingang ESR"
                        Case "FICT"
                            strText = "Zahlungseingang FI2FI"
                        Case "BOOK"
                            strText = "Kontoübertrag"
                        Case "ATXN"
                            strText = "Interbank"
                        Case Else
                            strText = "nicht definiert SF"
                    End Select
                ' Any family other than ICDT and RCDT gives the F text, whatever the subfamily.
                Case Else
                    strText = "nicht definiert F"
            End Select
        Else
            ' Any domain other than PMNT, including an empty one, gives the D text.
            strText = "nicht definiert D"
        End If

        ' Never returns an empty string, since every branch sets a text.
        Return strText
    End Function

End Class
