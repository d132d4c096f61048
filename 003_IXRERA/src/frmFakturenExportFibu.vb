' Exports invoices that are not yet booked from the SQL Server tables to a financial ledger
' through the SesamFibuSDK objects, and keeps the form's layout and export options in the current
' user's registry between sessions. Load restores the settings and fills the from/to invoice
' combos through PopulateFakNr, and Closing writes the settings back. btnOK_Click first runs
' KontiTesten, then logs in, reads the debit account and collects the invoice numbers, either from
' the inclusive from/to range or from the list set by btnAuswahl_Click. For each invoice it reads
' the header and posts it with ErtraegeBuchenSage, or marks a zero-amount invoice as transferred.
' Each successful login overwrites the global gMandantBuchhaltung with the SDK path, and all
' progress is appended to RichTextBox1.
Imports System.Text
Imports Microsoft.Win32
Public Class frmFakturenExportFibu
    ''' <summary>
    ''' Loaded from the registry value "Saldosatz" at Load and taken from cbSaldosatz again when OK
    ''' is pressed. It is passed to ErtraegeBuchenSage for every posted invoice. Closing stores the
    ''' checkbox, not this field.
    ''' </summary>
    Dim bolSaldosatz As Boolean
    ''' <summary>
    ''' When non-empty, this holds the invoices picked in the selection dialog and is inserted as-is
    ''' into an SQL IN (...) clause. It therefore has to be a list that is valid inside IN. Empty
    ''' means range mode, which uses the two combos.
    ''' </summary>
    Dim strAuswahlFakturen As String

    ''' <summary>
    ''' Restores geometry and options, sets the ledger label and loads the pending invoice numbers.
    ''' On first use, or when a stored value fails to read, it falls back to a normal window at 0,0
    ''' with size 800x600, account "0", the invoice-number text option on and the project-number
    ''' option off.
    ''' </summary>
    Private Sub frmFakturenExportFibu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intLeft As Integer
        Dim intTop As Integer
        Dim intWidth As Integer
        Dim intHeight As Integer
        Dim intState As Integer

        ' Stored values are read only when funcRegistry returns True for this key and value name.
        ' Otherwise the Else branch applies the same defaults as L0.
        If funcRegistry("CurrentUser", "FakturenExport", "Left", "IXRERA") Then

            Dim RegKey As Microsoft.Win32.RegistryKey
            RegKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenExport", True)

            ' From here on, any runtime error jumps to L0, for example RegKey being Nothing when
            ' the subkey cannot be opened. L0 closes the key if it is open and resets every
            ' setting, so the form never keeps half-read values.
            On Error GoTo L0
            intLeft = RegKey.GetValue("Left")
            intTop = RegKey.GetValue("Top")
            intWidth = RegKey.GetValue("Width")
            intHeight = RegKey.GetValue("Height")
            intState = RegKey.GetValue("WindowState")

            txtFibuKontoDebi.Text = RegKey.GetValue("FibuKontoDebi")
            ' Closing writes a Boolean with SetValue, which stores it as the string "True" or
            ' "False". The implicit conversion back to Boolean here reads that string.
            bolSaldosatz = RegKey.GetValue("Saldosatz")
            ' Closing stores these options as the integers 1 or 0. Any other stored value leaves
            ' the box unchecked.
            If RegKey.GetValue("mitFakNr") = 1 Then
                cbTextmitFakNr.Checked = True
            Else
                cbTextmitFakNr.Checked = False
            End If
            If RegKey.GetValue("mitProNr") = 1 Then
                cbTextmitProNr.Checked = True
            Else
                cbTextmitProNr.Checked = False
            End If
            RegKey.Close()
            ' Skips the default block after a complete read. Without it, the stored settings would
            ' be overwritten by the defaults at L0.
            GoTo L1

L0:
            If RegKey IsNot Nothing Then RegKey.Close()
            intLeft = 0
            intTop = 0
            intWidth = 800
            intHeight = 600
            intState = 2
            txtFibuKontoDebi.Text = "0"
            bolSaldosatz = False
            cbTextmitFakNr.Checked = True
            cbTextmitProNr.Checked = False
L1:
        Else
            intLeft = 0
            intTop = 0
            intWidth = 800
            intHeight = 600
            intState = 2
            txtFibuKontoDebi.Text = "0"
            bolSaldosatz = False
            cbTextmitFakNr.Checked = True
            cbTextmitProNr.Checked = False
        End If

        ' The codes match those written in Closing: 0 is maximized, 1 is minimized and 2 is
        ' normal. Unknown codes are handled like normal. Position and size are applied only in the
        ' normal case, so a maximized window reopens maximized and keeps its earlier normal bounds
        ' stored.
        Select Case intState
            Case 0 'Maximized
                Me.WindowState = FormWindowState.Maximized
            Case 1 'Minimized
                Me.WindowState = FormWindowState.Minimized
            Case 2 'Normal
                Me.WindowState = FormWindowState.Normal
                Me.StartPosition = FormStartPosition.CenterScreen
                Me.Left = intLeft
                Me.Top = intTop
                Me.Width = intWidth
                Me.Height = intHeight
            Case Else
                Me.WindowState = FormWindowState.Normal
                Me.StartPosition = FormStartPosition.CenterScreen
                Me.Left = intLeft
                Me.Top = intTop
                Me.Width = intWidth
                Me.Height = intHeight
        End Select

        ' Sets the starting ledger path. Later successful logins in this form replace it with the
        ' path the SDK reports.
        gMandantBuchhaltung = LesenMandantBuchhaltung()
        lblSesamMandant.Text = gMandantBuchhaltung

        If bolSaldosatz = True Then
            cbSaldosatz.Checked = True
        Else
            cbSaldosatz.Checked = False
        End If

        ' Each open of the form starts in range mode, with no explicit invoice selection.
        strAuswahlFakturen = ""
        Call PopulateFakNr()
    End Sub

    ''' <summary>
    ''' Saves geometry, the debit account and the three options under the same key that Load reads.
    ''' Position and size are written only while the window is normal. This means that closing it
    ''' maximized or minimized leaves the last normal bounds in place for the next Load.
    ''' </summary>
    Private Sub frmFakturenExportFibu_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim RegKey As Microsoft.Win32.RegistryKey
        RegKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenExport", True)

        If Me.WindowState = FormWindowState.Maximized Then
            RegKey.SetValue("WindowState", 0)
        ElseIf Me.WindowState = FormWindowState.Minimized Then
            RegKey.SetValue("WindowState", 1)
        ElseIf Me.WindowState = FormWindowState.Normal Then
            RegKey.SetValue("WindowState", 2)
            RegKey.SetValue("Top", Me.Top)
            RegKey.SetValue("Left", Me.Left)
            RegKey.SetValue("Width", Me.Width)
            RegKey.SetValue("Height", Me.Height)
        End If

        ' A blank account field is not written, so the previously stored account survives.
        If txtFibuKontoDebi.Text.Trim.Length > 0 Then
            RegKey.SetValue("FibuKontoDebi", txtFibuKontoDebi.Text)
        End If
        If cbSaldosatz.Checked = True Then
            RegKey.SetValue("Saldosatz", True)
        Else
            RegKey.SetValue("Saldosatz", False)
        End If
        If cbTextmitFakNr.Checked = True Then
            RegKey.SetValue("mitFakNr", 1)
        Else
            RegKey.SetValue("mitFakNr", 0)
        End If

        If cbTextmitProNr.Checked = True Then
            RegKey.SetValue("mitProNr", 1)
        Else
            RegKey.SetValue("mitProNr", 0)
        End If

        RegKey.Close()

    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills both combos with the same ascending list of distinct invoice numbers. These are
    ''' invoices of unlocked projects of firm gFirma with FakturenArt 1 or 2 and BuchungFibu '0',
    ''' meaning not yet booked. Items are stored as strings. Only the "MSSQL" branch loads anything.
    ''' </summary>
    Private Sub PopulateFakNr()
        Me.cmbVonFakNr.Items.Clear()
        Me.cmbVonFakNr.Text = ""
        Me.cmbBisFakNr.Items.Clear()
        Me.cmbBisFakNr.Text = ""

        Dim strSQL As String
        Dim objSQLConnection As System.Data.SqlClient.SqlConnection
        Dim objSQLCommand As SqlClient.SqlCommand
        Dim objSQLDataReader As SqlClient.SqlDataReader

        If myDatabase = "MSSQL" Then
            objSQLConnection = New System.Data.SqlClient.SqlConnection
            objSQLCommand = New SqlClient.SqlCommand

            strSQL = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteNummer, mProjekte.ProjekteId "
            strSQL = strSQL & " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId "
            strSQL = strSQL & " where mProjekte.FirmaId=" & gFirma & " and mProjekte.Gesperrt = '0'"
            strSQL = strSQL & " and (mRechnung.FakturenArt = '1' or mRechnung.FakturenArt = '2') "
            strSQL = strSQL & " and mRechnung.BuchungFibu = '0' "
            strSQL = strSQL & " order by FakturenNummer ASC "

            objSQLConnection.ConnectionString = myConnectionString
            objSQLConnection.Open()
            Try
                objSQLCommand.Connection = objSQLConnection
                objSQLCommand.CommandText = strSQL
                objSQLDataReader = objSQLCommand.ExecuteReader()

                While objSQLDataReader.Read()
                    If Not objSQLDataReader.IsDBNull(0) Then
                        ' GetInt32 requires an integer column. The value is added as text because
                        ' the rest of the form compares and parses combo text.
                        Me.cmbVonFakNr.Items.Add(CStr(objSQLDataReader.GetInt32(0)))
                        Me.cmbBisFakNr.Items.Add(CStr(objSQLDataReader.GetInt32(0)))
                    End If
                End While
                objSQLDataReader.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der nicht übergebenen Fakturen: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA")
            End Try
            objSQLCommand.Dispose()
            ' By default the range spans everything pending: "from" gets the first (smallest)
            ' number and "to" the last (largest). For example, pending 1001, 1002 and 1005 give
            ' from 1001 and to 1005. With nothing pending, both combos hold a single "0", which
            ' btnOK_Click treats as nothing to transfer in range mode.
            If Me.cmbVonFakNr.Items.Count > 0 Then
                Me.cmbVonFakNr.SelectedIndex = 0
            Else
                Me.cmbVonFakNr.Items.Add("0")
                Me.cmbVonFakNr.SelectedIndex = 0
            End If
            If Me.cmbBisFakNr.Items.Count > 0 Then
                Me.cmbBisFakNr.SelectedIndex = Me.cmbBisFakNr.Items.Count - 1
            Else
                Me.cmbBisFakNr.Items.Add("0")
                Me.cmbBisFakNr.SelectedIndex = 0
            End If
            ' Shows the project of each preselected invoice. The SelectionChanged handlers keep
            ' these labels current afterwards.
            If Me.cmbVonFakNr.Text.Trim.Length > 0 Then
                Me.lblVonProjekt.Text = LesenProjektZuFakturaNr(Me.cmbVonFakNr.Text)
            Else
                Me.lblVonProjekt.Text = ""
            End If
            If Me.cmbBisFakNr.Text.Trim.Length > 0 Then
                Me.lblBisProjekt.Text = LesenProjektZuFakturaNr(Me.cmbBisFakNr.Text)
            Else
                Me.lblBisProjekt.Text = ""
            End If
            objSQLConnection.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Opens the SDK account browser so the user can pick the debit account. The current field
    ''' text, when numeric, positions the list, and anything else starts at 0. After a successful
    ''' login, returning 0, the ledger path and label are refreshed. The chosen KontoNr is copied
    ''' into the field, and if it cannot be converted to an integer the field keeps its old text.
    ''' </summary>
    Private Sub KnopfSesamFibu_Click(sender As System.Object, e As System.EventArgs) Handles KnopfSesamFibu.Click
        Dim konto As SesamFibuSDK.OKonto
        Dim lngKontoBrowser As Integer
        Dim mandant As SesamFibuSDK.OMandant
        Dim bolMandantOffen As Boolean

        mandant = New SesamFibuSDK.OMandant
        'Konto anzeigen

        Try
            lngKontoBrowser = CInt(txtFibuKontoDebi.Text)
        Catch ex As Exception
            lngKontoBrowser = 0
        End Try

        Try

            ' Sesam-Mandanten öffnen
            If mandant.Login(2, gMandantBuchhaltung, txtPW.Text.Trim) = 0 Then
                bolMandantOffen = True
                gMandantBuchhaltung = mandant.Pfad
                lblSesamMandant.Text = gMandantBuchhaltung
            Else
                bolMandantOffen = False
                MsgBox("Sage Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "NORRATIA")
            End If


            ' Konto in Liste auswählen und übergabeparameter vorbelegen 
            If bolMandantOffen = True Then
                konto = mandant.NeuKonto()
                konto.Browser(lngKontoBrowser)

                'Wenn Konto ausgewählt wurde und Liste geschlossen: Nummer anzeigen
                Try
                    lngKontoBrowser = CInt(konto.KontoNr)
                    txtFibuKontoDebi.Text = CStr(lngKontoBrowser)
                Catch ex As Exception
                End Try

            End If
        Catch ex As Exception
            MsgBox("Fehler beim Öffnen des Sage 50 Mandanten!", MsgBoxStyle.Critical, "NORRATIA")
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the "from" project label in step with the selection. Empty text leaves the label as it
    ''' was.
    ''' </summary>
    Private Sub cmbVonFakNr_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbVonFakNr.SelectionChanged
        If cmbVonFakNr.Text.Trim.Length > 0 Then
            lblVonProjekt.Text = LesenProjektZuFakturaNr(cmbVonFakNr.Text)
        End If
    End Sub

    ''' <summary>
    ''' Same as the "from" handler, for the "to" combo and its label.
    ''' </summary>
    Private Sub cmbBisFakNr_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbBisFakNr.SelectionChanged
        If cmbBisFakNr.Text.Trim.Length > 0 Then
            lblBisProjekt.Text = LesenProjektZuFakturaNr(cmbBisFakNr.Text)
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole transfer in this order: the nothing-to-do check, the account check through
    ''' KontiTesten, confirmation, login, reading the debit account, collecting invoice numbers, and
    ''' then posting invoice by invoice. Invoices already processed stay processed when a later step
    ''' fails. Every error path after login ends at L0 or the outer Catch, which append a warning to
    ''' the log.
    ''' </summary>
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        Dim intFakNr() As Integer
        Dim intFakNrIndex As Integer
        Dim intVonFakNr As Integer
        Dim intBisFakNr As Integer
        Dim intFibuKontoDebi As Integer
        Dim intRueckgabeSesam As Integer
        Dim intRows As Integer
        Dim sSQL As String
        Dim aktFak As Integer
        Dim aktExterneRechnungsnummer As String
        Dim aktBetrag As Double
        Dim aktText As String
        Dim aktProText As String
        Dim aktProMWST As Char
        Dim aktArt As Char
        Dim aktDatum As Date
        Dim strUpdated As String

        ' "0" is the placeholder PopulateFakNr adds when nothing is pending. It only blocks the
        ' run when no explicit selection exists.
        If Me.cmbVonFakNr.Text = "0" And strAuswahlFakturen.Trim.Length = 0 Then
            Me.RichTextBox1.Text = "Keine Fakturen zu transferieren!" & vbLf & vbLf
            Exit Sub
        Else
            ' The log is replaced here, so the report that KontiTesten appends next follows
            ' "Beginn Transfer".
            Me.RichTextBox1.Text = "Beginn Transfer" & vbLf & vbLf
        End If

        If KontiTesten() = False Then
            Me.RichTextBox1.Text = Me.RichTextBox1.Text & "ACHTUNG: Transfer abgebrochen!" & vbLf & vbLf
            Exit Sub
        End If

        Dim sesam As SesamFibuSDK.OMandant
        sesam = New SesamFibuSDK.OMandant

        ' Date.Now is converted to text with the current culture's format. That text is later
        ' embedded as a string literal in the zero-amount UPDATE.
        strUpdated = Date.Now

        If cbSaldosatz.Checked = True Then
            bolSaldosatz = True
        Else
            bolSaldosatz = False
        End If

        ' Both texts are converted implicitly to Integer. If either one is not numeric, both end
        ' up 0. For example, from "1001" and to "abc" first assigns 1001, then fails and resets
        ' both, which gives an empty range.
        Try
            intVonFakNr = Me.cmbVonFakNr.Text
            intBisFakNr = Me.cmbBisFakNr.Text
        Catch ex As Exception
            intVonFakNr = 0
            intBisFakNr = 0
        End Try

        ' The confirmation names the explicit list in selection mode and the inclusive bounds in
        ' range mode.
        If strAuswahlFakturen.Trim.Length > 0 Then
            aktText = "Wollen Sie die Fakturen " & strAuswahlFakturen & " an Sage 50 übergeben?"
        Else
            aktText = "Wollen Sie die Fakturen " & intVonFakNr & " bis " & intBisFakNr & " an Sage 50 Finanzbuchhaltung übergeben?"
        End If

        If MsgBox(aktText, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Cursor.Current = Cursors.AppStarting

            ' A non-numeric account becomes 0, which then goes to konto.Lesen below like any other
            ' number.
            Try
                intFibuKontoDebi = txtFibuKontoDebi.Text
            Catch ex As Exception
                intFibuKontoDebi = 0
            End Try


            ' Sesam-Mandanten öffnen
            Try

                ' KontiTesten has already logged in once, and this is a fresh login on a new
                ' OMandant. A non-zero return ends the method after the message box without adding
                ' to the log.
                intRueckgabeSesam = sesam.Login(2, gMandantBuchhaltung, txtPW.Text.Trim)
                If intRueckgabeSesam = 0 Then

                    gMandantBuchhaltung = sesam.Pfad
                    lblSesamMandant.Text = gMandantBuchhaltung
                Else
                    MsgBox("Sage Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "NORRATIA")
                    Exit Sub
                End If

                Dim konto As SesamFibuSDK.OKonto
                konto = sesam.NeuKonto()
                ' The debit account must be readable, with Lesen returning 0, before anything is
                ' posted. Otherwise the return code is shown and the run goes to L0 without
                ' touching any invoice.
                intRueckgabeSesam = konto.Lesen(intFibuKontoDebi)
                If intRueckgabeSesam <> 0 Then
                    MsgBox("Fibukonto Debitoren kann nicht gelesen werden! (" & CStr(intRueckgabeSesam) & ")", MsgBoxStyle.Critical, "NORRATIA")
                    GoTo L0
                End If

                ' The selection repeats PopulateFakNr's filters, so only unbooked invoices of type
                ' 1 or 2 are transferred, whatever the combos show.
                If myDatabase = "MSSQL" Then

                    Dim objSQLConnection As System.Data.SqlClient.SqlConnection
                    Dim objSQLCommand As SqlClient.SqlCommand
                    Dim objSQLDataReader As SqlClient.SqlDataReader
                    objSQLConnection = New System.Data.SqlClient.SqlConnection
                    objSQLCommand = New SqlClient.SqlCommand

                    ' Rechnungen herauslesen
                    sSQL = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteNummer, mProjekte.ProjekteId "
                    sSQL = sSQL & " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId "
                    sSQL = sSQL & " where mProjekte.FirmaId=" & gFirma & " and mProjekte.Gesperrt = '0'"
                    sSQL = sSQL & " and mRechnung.BuchungFibu = '0' "
                    sSQL = sSQL & " and (mRechnung.FakturenArt = '1' or mRechnung.FakturenArt = '2') "
                    ' In selection mode the IN list replaces the range. In range mode both bounds
                    ' are inclusive: from 1001 to 1005 picks 1001, 1002 and 1005 when those are
                    ' pending.
                    If strAuswahlFakturen.Trim.Length > 0 Then
                        sSQL = sSQL & " and (mRechnung.FakturenNummer in (" & strAuswahlFakturen & ")) "
                    Else 'Rechnungsbereich
                        sSQL = sSQL & " and (mRechnung.FakturenNummer >= " & intVonFakNr & " and mRechnung.FakturenNummer <=" & intBisFakNr & ") "
                    End If
                    sSQL = sSQL & " order by FakturenNummer ASC "

                    objSQLConnection.ConnectionString = myConnectionString
                    objSQLConnection.Open()

                    Try
                        objSQLCommand.Connection = objSQLConnection
                        objSQLCommand.CommandText = sSQL
                        objSQLDataReader = objSQLCommand.ExecuteReader()

                        ' The array is kept one slot ahead: after n numbers it has n+1 elements,
                        ' and intFakNrIndex holds the count n. The posting loop uses only indexes
                        ' 0 to n-1.
                        intFakNrIndex = 0
                        ReDim Preserve intFakNr(0)
                        While objSQLDataReader.Read()
                            If Not objSQLDataReader.IsDBNull(0) Then
                                intFakNr(intFakNrIndex) = objSQLDataReader.GetInt32(0)
                                intFakNrIndex = intFakNrIndex + 1
                                ReDim Preserve intFakNr(intFakNrIndex)
                            End If
                            ' The check runs after the count is incremented, so reading the 1000th
                            ' number ends the whole run at L0 before any invoice is posted. At
                            ' most 999 invoices pass per run.
                            If intFakNrIndex > 999 Then
                                MsgBox("Es werden nur 1000 Fakturen pro Mal transferiert!", MsgBoxStyle.Information, "NORRATIA")
                                objSQLDataReader.Close()
                                objSQLConnection.Close()
                                GoTo L0
                            End If
                        End While
                        objSQLDataReader.Close()
                        objSQLCommand.Dispose()

                    Catch ex As Exception
                        MsgBox("Fehler beim Einlesen der gewählten Fakturen: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA")
                        objSQLConnection.Close()
                        GoTo L0
                    End Try

                    ' Each header query and UPDATE reuses the one open connection. This works
                    ' because every reader is closed before the next command runs, since a
                    ' SqlConnection allows only one open reader unless multiple active result sets
                    ' are enabled.
                    For intRows = 0 To (intFakNrIndex - 1)
                        aktFak = intFakNr(intRows)

                        ' Each invoice gets a start line. The result ("...OK", an error or a
                        ' zero-amount note) is appended after it.
                        Me.RichTextBox1.Text = Me.RichTextBox1.Text & "Start Faktura-Nr. " & aktFak & vbLf
                        aktBetrag = 0
                        aktProText = ""
                        aktProMWST = "0"
                        aktExterneRechnungsnummer = False

                        ' Rechnungskopfdaten auslesen
                        sSQL = "Select mRechnung.FakturenDatum, mRechnung.FakturenBetrag, " & _
                        " mRechnung.FakturenBetragFW," & _
                        " mRechnung.MWSTB1," & _
                        " mRechnung.MWSTB2," & _
                        " mRechnung.MWSTB3," & _
                        " mRechnung.WaehrungId," & _
                        " dBank.BankCode," & _
                        "mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.MWSTBerechnen, mRechnung.FakturenArt" & _
                        " From mRechnung left outer join dBank on mRechnung.Bankid = dBank.BankId INNER JOIN mProjekte ON" & _
                        " mRechnung.ProjekteId=mProjekte.ProjekteId where mRechnung.FakturenNummer = " & aktFak & " and (mRechnung.FakturenArt = 1 or mRechnung.FakturenArt = 2 )"
                        ' The header query repeats the FakturenArt filter. The left outer join to
                        ' dBank keeps invoices that have no bank.
                        objSQLCommand.Connection = objSQLConnection
                        objSQLCommand.CommandText = sSQL
                        objSQLDataReader = objSQLCommand.ExecuteReader()

                        Try
                            ' If the header query returns no row, aktBetrag stays 0 and the
                            ' invoice takes the zero branch below and is marked as transferred.
                            ' The selection query filters on FakturenArt 1 or 2 as well, so a
                            ' selected number normally returns a row. If several rows come back,
                            ' the last one wins.
                            While objSQLDataReader.Read()
                                If Not objSQLDataReader.IsDBNull(0) Then
                                    ' A missing invoice date posts with today's date.
                                    aktDatum = objSQLDataReader.GetDateTime(0)
                                Else
                                    aktDatum = Date.Today
                                End If
                                If Not objSQLDataReader.IsDBNull(1) Then
                                    aktBetrag = objSQLDataReader.GetDouble(1)
                                End If
                                If Not objSQLDataReader.IsDBNull(2) Then
                                    objSQLDataReader.GetDouble(2)
                                End If
                                If Not objSQLDataReader.IsDBNull(3) Then
                                    objSQLDataReader.GetDouble(3)
                                End If
                                If Not objSQLDataReader.IsDBNull(4) Then
                                    objSQLDataReader.GetDouble(4)
                                End If
                                If Not objSQLDataReader.IsDBNull(5) Then
                                    objSQLDataReader.GetDouble(5)
                                End If
                                If Not objSQLDataReader.IsDBNull(6) Then
                                    objSQLDataReader.GetInt32(6)
                                End If
                                If Not objSQLDataReader.IsDBNull(7) Then
                                    objSQLDataReader.GetInt32(7)
                                End If
                                ' The posting text starts from ProjekteCode, cut to its first 30
                                ' characters when the trimmed code is longer. With cbTextmitProNr
                                ' the project number is added in parentheses, but only when both
                                ' code and number are non-empty, and the number itself is not
                                ' shortened. With cbTextmitFakNr ",<invoice number>" follows. For
                                ' example, code "Neubau", number "P-12" and invoice 1005 give
                                ' "Neubau(P-12),1005".
                                If Not objSQLDataReader.IsDBNull(8) Then
                                    aktProText = objSQLDataReader.GetString(8)
                                    If aktProText.Trim.Length > 30 Then
                                        aktProText = Mid(aktProText, 1, 30)
                                    End If
                                End If
                                If Not objSQLDataReader.IsDBNull(9) And cbTextmitProNr.Checked = True Then
                                    If aktProText.Trim.Length > 0 Then
                                        If objSQLDataReader.GetString(9).Trim.Length > 0 Then
                                            aktProText = aktProText & "(" & objSQLDataReader.GetString(9) & ")"
                                        End If
                                    End If
                                End If
                                If cbTextmitFakNr.Checked = True Then
                                    aktProText = aktProText & "," & aktFak
                                End If
                                ' This fallback can only apply when the code is missing and
                                ' cbTextmitFakNr is off, because the appended invoice number
                                ' always makes the text non-empty.
                                If aktProText.Trim.Length = 0 Then
                                    aktProText = "Projekt nicht gefunden!" & Chr(34)
                                End If
                                ' Assigning a String to a Char keeps only its first character. The
                                ' VAT flag stays "0" when the column is NULL.
                                If Not objSQLDataReader.IsDBNull(10) Then
                                    aktProMWST = objSQLDataReader.GetString(10)
                                End If
                                If Not objSQLDataReader.IsDBNull(11) Then
                                    ' FakturenArt is reduced to its first character, and NULL
                                    ' counts as type "1".
                                    aktArt = objSQLDataReader.GetString(11)
                                Else
                                    aktArt = "1"
                                End If

                            End While
                            objSQLDataReader.Close()
                            objSQLCommand.Dispose()
                        Catch ex As Exception
                            MsgBox("Fehler beim Lesen des Rechnungskopfes! " & ex.Message, MsgBoxStyle.Critical, "NORRATIA")
                            objSQLConnection.Close()
                            GoTo L0
                        End Try

                        ' Only amounts with an absolute value above 0.01 are posted. Amounts such
                        ' as 0.01, -0.005 or 0 go to the Else branch and are only marked as
                        ' booked. The Boolean from ErtraegeBuchenSage changes only the log line,
                        ' and the loop moves on to the next invoice either way.
                        If Math.Abs(aktBetrag) > 0.01 Then
                            If ErtraegeBuchenSage(txtPW.Text.Trim, aktFak, aktDatum, aktProText, intFibuKontoDebi, aktBetrag, aktArt, aktProMWST, bolSaldosatz) Then
                                Me.RichTextBox1.Text = Me.RichTextBox1.Text & "...OK" & vbLf
                            Else
                                Me.RichTextBox1.Text = Me.RichTextBox1.Text & "...Fehler beim Buchen der Erträge!" & vbLf
                            End If
                        Else
                            ' Setting BuchungFibu to '1' removes the invoice from PopulateFakNr
                            ' and from later selections. It also records gUserId and the run's
                            ' timestamp text.
                            sSQL = "UPDATE mRechnung Set BuchungFibu = '1', UpdatedBy = " & gUserId & ", UpdatedDate = '" & strUpdated & "' Where FakturenNummer = " & aktFak
                            Try
                                objSQLCommand.Connection = objSQLConnection
                                objSQLCommand.CommandText = sSQL
                                objSQLCommand.ExecuteNonQuery()
                                objSQLCommand.Dispose()
                            Catch ex As Exception
                                MsgBox("Fehler beim Setzen der Rechnung als in Fibu transferiert! " & ex.Message, MsgBoxStyle.Critical, "NORRATIA")
                                objSQLConnection.Close()
                                GoTo L0
                            End Try
                            Me.RichTextBox1.Text = Me.RichTextBox1.Text & "......Betrag Null, nicht transferiert " & aktFak & vbLf
                        End If

                    Next
                    ' Reached only when every invoice went through the loop without a jump to L0.
                    ' Individual posting failures appear only as their own log lines.
                    Me.RichTextBox1.Text = Me.RichTextBox1.Text & vbLf & "Transfer abgeschlossen" & vbLf
                    objSQLConnection.Close()

                    intFakNrIndex = Me.RichTextBox1.MaxLength
                    Me.RichTextBox1.Select(intFakNrIndex - 1, 1)
                    ' Leaving here skips the warning at L0 on a completed run.
                    Exit Sub

                End If
                ' Reached only when myDatabase is not "MSSQL". The run then ends with no invoice
                ' touched and no warning.
                GoTo L1

' Shared target for the unreadable debit account, the 999-invoice limit and failed selection,
' header or UPDATE queries. Those paths close the connection themselves before jumping.
L0:
                Me.RichTextBox1.Text = Me.RichTextBox1.Text & "ACHTUNG: Im Transfer sind Fehler aufgetreten!" & vbLf
L1:
            Catch ex As Exception
                MsgBox("Fehler beim Export in Sage 50!", MsgBoxStyle.Critical, "NORRATIA")
                Me.RichTextBox1.Text = Me.RichTextBox1.Text & vbLf & "ACHTUNG: Im Transfer sind Fehler aufgetreten!" & vbLf
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Runs only the account check so its report appears in RichTextBox1. The returned Boolean is
    ''' not used here.
    ''' </summary>
    Private Sub KnopfKonti_Click(sender As System.Object, e As System.EventArgs) Handles KnopfKonti.Click
        KontiTesten()
    End Sub

    ''' <summary>
    ''' Logs in with an empty path and password. On success it stores the path the SDK returns in
    ''' the global, the label and the mFirma2012 row of firm gFirma with Version 2018. The path is
    ''' sent as a parameter, and Nothing is sent as an empty string.
    ''' </summary>
    Private Sub KnopfVerz_Click(sender As System.Object, e As System.EventArgs) Handles KnopfVerz.Click
        Try
            Dim SesamMandant As SesamFibuSDK.OMandant
            SesamMandant = New SesamFibuSDK.OMandant

            If SesamMandant.Login(2, "", "") = 0 Then
                gMandantBuchhaltung = SesamMandant.Pfad
                lblSesamMandant.Text = gMandantBuchhaltung

                Dim sSQL As String
                Dim strUpdateFirma As String
                Dim objSQLConnection As System.Data.SqlClient.SqlConnection
                Dim objSQLCommand As SqlClient.SqlCommand

                strUpdateFirma = Date.Now

                If myDatabase = "MSSQL" Then
                    objSQLConnection = New System.Data.SqlClient.SqlConnection
                    objSQLCommand = New SqlClient.SqlCommand
                    objSQLConnection.ConnectionString = myConnectionString

                    objSQLConnection.Open()
                    sSQL = "UPDATE mFirma2012 Set "
                    sSQL = sSQL & " MandantBuchhaltung = @MandantBuchhaltung, "
                    sSQL = sSQL & " UpdatedBy = " & gUserId & ","
                    sSQL = sSQL & " UpdatedDate = '" & strUpdateFirma & "' "
                    sSQL = sSQL & " Where FirmaId = " & gFirma & " AND Version = 2018 "
                    Try
                        objSQLCommand.Connection = objSQLConnection
                        objSQLCommand.CommandText = sSQL
                        objSQLCommand.Parameters.AddWithValue("@MandantBuchhaltung", If(gMandantBuchhaltung, ""))
                        objSQLCommand.ExecuteNonQuery()
                        objSQLCommand.Dispose()
                    Catch ex As Exception
                        MsgBox("Änderungen konnten nicht in Firma gespeichert werden: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung")
                    End Try
                    objSQLConnection.Close()
                End If

            Else
                MsgBox("Sage Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "NORRATIA")
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Öffnen des Sage Mandanten!", MsgBoxStyle.Critical, "NORRATIA")
        End Try

    End Sub

    ''' <summary>
    ''' Logs in and checks that every unlocked service of firm gFirma with LeistungenCode below
    ''' 900000 points to a ledger account that konto.Lesen can read. Each failure is appended to
    ''' RichTextBox1. It returns True only when login succeeds, myDatabase is "MSSQL" and every
    ''' account is readable. btnOK_Click stops the transfer when it returns False.
    ''' </summary>
    Function KontiTesten() As Boolean

        Dim intFibu As Integer
        Dim intLeist As Integer

        Dim sesam As SesamFibuSDK.OMandant
        sesam = New SesamFibuSDK.OMandant

        Dim bolAlleKontenOK As Boolean
        bolAlleKontenOK = True

        Try
            If sesam.Login(2, gMandantBuchhaltung, txtPW.Text.Trim) = 0 Then

                gMandantBuchhaltung = sesam.Pfad
                lblSesamMandant.Text = gMandantBuchhaltung

                If myDatabase = "MSSQL" Then
                    Dim sSQL As String
                    Dim objSQLConnection As System.Data.SqlClient.SqlConnection
                    Dim objSQLCommand As SqlClient.SqlCommand
                    Dim objSQLDataReader As SqlClient.SqlDataReader
                    objSQLConnection = New System.Data.SqlClient.SqlConnection
                    objSQLCommand = New SqlClient.SqlCommand

                    ' Leistungen herauslesen
                    sSQL = "SELECT LeistungenCode, Bezeichnung, FibuKonto "
                    sSQL = sSQL & " FROM mLeistungen "
                    sSQL = sSQL & " where FirmaId = " & gFirma
                    sSQL = sSQL & " and gesperrt= '0' "
                    sSQL = sSQL & " and LeistungenCode < 900000 "
                    sSQL = sSQL & " order by LeistungenCode ASC "

                    objSQLConnection.ConnectionString = myConnectionString
                    objSQLConnection.Open()

                    Try
                        RichTextBox1.Text = RichTextBox1.Text & "Beginn Überprüfung der Leistungen" & vbLf
                        objSQLCommand.Connection = objSQLConnection
                        objSQLCommand.CommandText = sSQL
                        objSQLDataReader = objSQLCommand.ExecuteReader()

                        While objSQLDataReader.Read()
                            ' On a NULL code, intLeist keeps the value from the previous row (0 on
                            ' the first row). A NULL account is reported as missing.
                            If Not objSQLDataReader.IsDBNull(0) Then
                                intLeist = objSQLDataReader.GetInt32(0)
                            End If
                            If Not objSQLDataReader.IsDBNull(1) Then
                                objSQLDataReader.GetString(1)
                            End If
                            If Not objSQLDataReader.IsDBNull(2) Then
                                intFibu = objSQLDataReader.GetInt32(2)
                            Else
                                intFibu = 0
                            End If
                            Try
                                Dim konto As SesamFibuSDK.OKonto
                                konto = sesam.NeuKonto()
                                ' OrElse keeps Lesen from being called with the placeholder 0 when
                                ' the account column is NULL. An exception thrown by NeuKonto or
                                ' Lesen for a row is caught by the empty Catch, so that row is
                                ' neither reported nor counted as a failure.
                                If objSQLDataReader.IsDBNull(2) OrElse konto.Lesen(intFibu) <> 0 Then
                                    RichTextBox1.Text = RichTextBox1.Text & "Fehler Leistungscode " & intLeist & " Fibukonto " & intFibu & " !" & vbLf
                                    bolAlleKontenOK = False
                                End If
                            Catch ex As Exception
                            End Try
                        End While
                        objSQLDataReader.Close()
                        If bolAlleKontenOK = True Then
                            RichTextBox1.Text = RichTextBox1.Text & vbLf & "Alle Fibukonti vorhanden!" & vbLf
                        Else
                            RichTextBox1.Text = RichTextBox1.Text & vbLf & "Fehler in Fibukonti vorhanden!" & vbLf
                        End If
                        RichTextBox1.Text = RichTextBox1.Text & vbLf & "Überprüfung der Leistungen abgeschlossen!" & vbLf & vbLf

                    Catch ex As Exception
                        RichTextBox1.Text = RichTextBox1.Text & vbLf & "ACHTUNG: Überprüfung der Leistungen abgebrochen!" & vbLf & vbLf
                        MsgBox("Fehler beim Überprüfen der Leistungen: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA")
                        objSQLConnection.Close()
                        bolAlleKontenOK = False
                    End Try
                    objSQLCommand.Dispose()
                    objSQLConnection.Close()
                Else
                    bolAlleKontenOK = False
                End If
            Else
                MsgBox("Sage Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "NORRATIA")
                bolAlleKontenOK = False
                ' Jumping past the assignment to KontiTesten leaves the function's Boolean result
                ' at its default, False.
                GoTo L0
            End If

        Catch ex As Exception
            bolAlleKontenOK = False
            MsgBox("Fehler beim Öffnen des Sage 50 Mandanten!", MsgBoxStyle.Critical, "NORRATIA")
        End Try

        KontiTesten = bolAlleKontenOK

L0:
    End Function

    ''' <summary>
    ''' Validates the "from" combo when focus leaves it. Empty text with items present, or typed
    ''' text that matches no item (SelectedIndex below 0), resets the combo to the first item and
    ''' refocuses it. A matching entry has its text normalised to the item's DisplayText. With an
    ''' empty list, typed text only triggers the message.
    ''' </summary>
    Private Sub cmbVonFakNr_LostFocus(sender As Object, e As System.EventArgs) Handles cmbVonFakNr.Leave

        If Me.cmbVonFakNr.Text = "" Then
            If Me.cmbVonFakNr.Items.Count > 0 Then
                MsgBox("Bitte von Faktura-Nr. wählen!", MsgBoxStyle.Critical, "NORRATIA")
                Me.cmbVonFakNr.SelectedIndex = 0
                Me.cmbVonFakNr.Focus()
                Exit Sub
            End If
        Else
            If Me.cmbVonFakNr.SelectedIndex < 0 Then
                MsgBox("Von Faktura-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                If Me.cmbVonFakNr.Items.Count > 0 Then
                    Me.cmbVonFakNr.SelectedIndex = 0
                    Me.cmbVonFakNr.Focus()
                    Exit Sub
                End If
            Else
                Me.cmbVonFakNr.Text = Me.cmbVonFakNr.Items(Me.cmbVonFakNr.SelectedIndex).DisplayText
                Me.cmbVonFakNr.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the "from" combo. An invalid or empty entry resets it to the first, smallest
    ''' number, not to the last one that PopulateFakNr preselects.
    ''' </summary>
    Private Sub cmbBisFakNr_LostFocus(sender As Object, e As System.EventArgs) Handles cmbBisFakNr.Leave

        If Me.cmbBisFakNr.Text = "" Then
            If Me.cmbBisFakNr.Items.Count > 0 Then
                MsgBox("Bitte bis Faktura-Nr. wählen!", MsgBoxStyle.Critical, "NORRATIA")
                Me.cmbBisFakNr.SelectedIndex = 0
                Me.cmbBisFakNr.Focus()
                Exit Sub
            End If
        Else
            If Me.cmbBisFakNr.SelectedIndex < 0 Then
                MsgBox("Bis Faktura-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                If Me.cmbBisFakNr.Items.Count > 0 Then
                    Me.cmbBisFakNr.SelectedIndex = 0
                    Me.cmbBisFakNr.Focus()
                    Exit Sub
                End If
            Else
                Me.cmbBisFakNr.Text = Me.cmbBisFakNr.Items(Me.cmbBisFakNr.SelectedIndex).DisplayText
                Me.cmbBisFakNr.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both combos and the account field. It calls selectall late-bound on the
    ''' sender, so typing replaces the whole value on entering edit mode.
    ''' </summary>
    Private Sub cmbVonFakNr_AfterEnterEditMode(sender As Object, e As System.EventArgs) Handles cmbVonFakNr.AfterEnterEditMode, cmbBisFakNr.AfterEnterEditMode, txtFibuKontoDebi.AfterEnterEditMode
        sender.selectall()
    End Sub

    ''' <summary>
    ''' Clears any earlier selection, then shows frmFakturenUeFakturen modally in invoice mode with
    ''' nothing preselected. Only an OK result supplies a new list. A non-empty list disables both
    ''' combos so the range cannot be mistaken for what will be sent. Cancel leaves the list empty
    ''' and re-enables range mode. The dialog is disposed after its result has been read.
    ''' </summary>
    Private Sub btnAuswahl_Click(sender As System.Object, e As System.EventArgs) Handles btnAuswahl.Click
        Cursor.Current = Cursors.AppStarting
        strAuswahlFakturen = ""
        Dim frmAuswahl As New frmFakturenUeFakturen
        frmAuswahl.TopMost = True
        frmAuswahl.strRechnungenGewaehlt = ""
        frmAuswahl.bolRechnungen = True
        Cursor.Current = Cursors.Default

        If frmAuswahl.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            strAuswahlFakturen = frmAuswahl.strRechnungenGewaehlt
        End If

        If strAuswahlFakturen.Trim.Length > 0 Then
            cmbVonFakNr.Enabled = False
            cmbBisFakNr.Enabled = False
        Else
            cmbVonFakNr.Enabled = True
            cmbBisFakNr.Enabled = True
        End If

        frmAuswahl.Dispose()

    End Sub
End Class
