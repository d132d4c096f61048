' Shows one invoice number's bookings, meaning its invoice rows plus the payment and credit rows
' that share that number, in a read-only grid with a running balance, and opens an edit dialog to
' add, change or delete those payment rows. Load restores window bounds and column widths from the
' current user's registry, then fills the project combos, the invoice-number list and the grid in
' that order. Changing a project cascades through PopulateFakNr, ProjektAnzeigen and
' PopulateDataGridZa, while changing the invoice number runs only the last two. intSpalten carries
' column widths from Load through user resizes to Closing, which writes them back. bolStart and
' bolSpaltenFormat mute event handlers while the code itself changes selections or widths.
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Data
Imports System.Data.SqlClient
Public Class frmFakturenZahlungenUe
    ''' <summary>
    ''' Widths for grid columns 0 to 15. Index 0 is the hidden FakturenId column and is always saved
    ''' as 0. Indexes 12 to 15 have no grid column, and Closing always writes 80 for them.
    ''' </summary>
    Private intSpalten(15) As Integer
    ''' <summary>
    ''' Invoice number last taken from cmbFakNr by PopulateDataGridZa or btnDel_Click, or 0 when the
    ''' combo is empty. PopulateFakNr and ProjektAnzeigen declare locals of the same name, so they
    ''' leave this field untouched.
    ''' </summary>
    Private intFakNr As Integer
    ''' <summary>
    ''' Kommentar of the last non-invoice row met in the first pass of PopulateDataGridZa, or an
    ''' empty string when that column is NULL.
    ''' </summary>
    Private strKommentarLast As String
    ''' <summary>
    ''' FakturenText of the last row added in the second pass of PopulateDataGridZa.
    ''' </summary>
    Private strBezeichnungLast As String
    ''' <summary>
    ''' Built in code rather than on the form. It is placed into Panel1, and its handlers are
    ''' attached, only on the first PopulateDataGridZa call.
    ''' </summary>
    Private DataGridZa As New DataGridView
    ''' <summary>
    ''' False until the grid has been added to Panel1 and its handlers attached. Attaching them a
    ''' second time would run DoubleClick and ColumnWidthChanged twice per event.
    ''' </summary>
    Private bolFormatDataGridZa As Boolean
    ''' <summary>
    ''' True only while FormatDataGridZa applies widths. This keeps DataGridZa_ColumnWidthChanged
    ''' from copying the intermediate widths back into intSpalten.
    ''' </summary>
    Private bolSpaltenFormat As Boolean
    ''' <summary>
    ''' True for the whole of Load, so the selection handlers and the width handler ignore the
    ''' changes made while the data is first filled in.
    ''' </summary>
    Private bolStart As Boolean = True
    ''' <summary>
    ''' The method needs a fixed order: geometry, then the project lists, then invoice numbers, then
    ''' the grid. Each later step reads the combo text that the step before it left behind.
    ''' </summary>
    Private Sub frmFakturenZahlungenUe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intLeft, intTop, intWidth, intHeight As Integer
        If funcRegistry("CurrentUser", "ZahlungenBearbeiten", "Left", "IXRERA") Then 'Registry-Key vorhanden
            Dim regVerbindungen As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\ZahlungenBearbeiten", True)
            ' If the key cannot be opened, OpenSubKey returns Nothing and the first GetValue
            ' raises. Control then jumps to neu, and all values, including any already read, are
            ' replaced by the defaults.
            On Error GoTo neu
            ' A value that is missing comes back as Nothing and converts to 0 without an error.
            ' Only a stored value that cannot convert to Integer falls back to the defaults.
            intLeft = regVerbindungen.GetValue("Left")
            intTop = regVerbindungen.GetValue("Top")
            intWidth = regVerbindungen.GetValue("Width")
            intHeight = regVerbindungen.GetValue("Height")
            intSpalten(0) = regVerbindungen.GetValue("Spalte0w")
            intSpalten(1) = regVerbindungen.GetValue("Spalte1w")
            intSpalten(2) = regVerbindungen.GetValue("Spalte2w")
            intSpalten(3) = regVerbindungen.GetValue("Spalte3w")
            intSpalten(4) = regVerbindungen.GetValue("Spalte4w")
            intSpalten(5) = regVerbindungen.GetValue("Spalte5w")
            intSpalten(6) = regVerbindungen.GetValue("Spalte6w")
            intSpalten(7) = regVerbindungen.GetValue("Spalte7w")
            intSpalten(8) = regVerbindungen.GetValue("Spalte8w")
            intSpalten(9) = regVerbindungen.GetValue("Spalte9w")
            intSpalten(10) = regVerbindungen.GetValue("Spalte10w")
            intSpalten(11) = regVerbindungen.GetValue("Spalte11w")
            intSpalten(12) = regVerbindungen.GetValue("Spalte12w")
            intSpalten(13) = regVerbindungen.GetValue("Spalte13w")
            intSpalten(14) = regVerbindungen.GetValue("Spalte14w")
            intSpalten(15) = regVerbindungen.GetValue("Spalte15w")
            regVerbindungen = Nothing
            GoTo weiter
        End If
neu:
        ' Defaults: an 800 x 600 window at the screen origin. Column 0 gets width 0 because it
        ' holds the hidden id, column 3 (Bezeichnung) gets 140, and the rest get 70 or 80.
        intLeft = 0
        intTop = 0
        intWidth = 800
        intHeight = 600
        intSpalten(0) = 0
        intSpalten(1) = 70
        intSpalten(2) = 70
        intSpalten(3) = 140
        intSpalten(4) = 80
        intSpalten(5) = 80
        intSpalten(6) = 80
        intSpalten(7) = 80
        intSpalten(8) = 80
        intSpalten(9) = 80
        intSpalten(10) = 80
        intSpalten(11) = 80
        intSpalten(12) = 80
        intSpalten(13) = 80
        intSpalten(14) = 80
        intSpalten(15) = 80
weiter:
        Me.Left = intLeft
        Me.Top = intTop
        Me.Width = intWidth
        Me.Height = intHeight
        ' Applied after the bounds are set, so the form opens at the restored position and size
        ' and not maximized or minimized.
        Me.WindowState = FormWindowState.Normal
        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel3.Text = ""
        ' When project numbers are active, the number combo is shown and placed at tab stop 2.
        ' Otherwise it is hidden and moved to tab index 102. Whichever project label stays visible
        ' is colored blue.
        If gProjektNrAktiv Then
            cmbProjekteNummer.TabIndex = 2
            lbProjektNr.Visible = True
            cmbProjekteNummer.Visible = True
            lbProjektNr.ForeColor = Color.Blue
        Else
            cmbProjekteNummer.TabIndex = 102
            lbProjektNr.Visible = False
            cmbProjekteNummer.Visible = False
            lbProjekt.ForeColor = Color.Blue
        End If
        lbProjekt.Text = gProjektBezeichnungEZ
        lbProjektNr.Text = gProjektBezeichnungEW & "-Nr."
        '
        PopulateProjekte()
        ' PopulateFakNr trims this text, so the single space counts as empty and no project filter
        ' is applied.
        cmbProjekteCode.Text = " " 'anzeigen alle
        PopulateFakNr()
        ' Forces PopulateDataGridZa to place the grid and attach its handlers on this first call.
        bolFormatDataGridZa = False
        PopulateDataGridZa()
        ' Cleared only after every list is filled, so from now on the selection handlers react
        ' only to the user.
        bolStart = False
    End Sub
    ''' <summary>
    ''' Copies the current widths of grid columns 1 to 11 into intSpalten and then saves bounds and
    ''' widths under the same key that Load reads. If the grid was never bound, the widths from Load
    ''' or from user resizes are kept.
    ''' </summary>
    Private Sub frmFakturenZahlungenUe_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        intSpalten(0) = 0 'ID
        ' The bound DataTable gives 12 columns. A grid that was never filled has none, and reading
        ' Columns(1) to Columns(11) would then fail.
        If DataGridZa.ColumnCount > 11 Then
        intSpalten(1) = DataGridZa.Columns(1).Width 'Datum
        intSpalten(2) = DataGridZa.Columns(2).Width 'Fakturen-Nr.
        intSpalten(3) = DataGridZa.Columns(3).Width 'Bezeichnung
        intSpalten(4) = DataGridZa.Columns(4).Width 'Betrag
        intSpalten(5) = DataGridZa.Columns(5).Width 'Bezahlt
        intSpalten(6) = DataGridZa.Columns(6).Width 'Saldo
        intSpalten(7) = DataGridZa.Columns(7).Width 'Code
        intSpalten(8) = DataGridZa.Columns(8).Width 'Betrag FW
        intSpalten(9) = DataGridZa.Columns(9).Width 'MWST1
        intSpalten(10) = DataGridZa.Columns(10).Width 'MWST2
        intSpalten(11) = DataGridZa.Columns(11).Width 'MWST3
        End If
        intSpalten(12) = 80
        intSpalten(13) = 80
        intSpalten(14) = 80
        intSpalten(15) = 80
        'Schreiben der Spaltenbreiten in die Registry; 
        Dim regRBP As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\ZahlungenBearbeiten", True)
        regRBP.SetValue("Top", Me.Top)
        regRBP.SetValue("Left", Me.Left)
        regRBP.SetValue("Width", Me.Width)
        regRBP.SetValue("Height", Me.Height)
        regRBP.SetValue("Spalte0w", intSpalten(0))
        regRBP.SetValue("Spalte1w", intSpalten(1))
        regRBP.SetValue("Spalte2w", intSpalten(2))
        regRBP.SetValue("Spalte3w", intSpalten(3))
        regRBP.SetValue("Spalte4w", intSpalten(4))
        regRBP.SetValue("Spalte5w", intSpalten(5))
        regRBP.SetValue("Spalte6w", intSpalten(6))
        regRBP.SetValue("Spalte7w", intSpalten(7))
        regRBP.SetValue("Spalte8w", intSpalten(8))
        regRBP.SetValue("Spalte9w", intSpalten(9))
        regRBP.SetValue("Spalte10w", intSpalten(10))
        regRBP.SetValue("Spalte11w", intSpalten(11))
        regRBP.SetValue("Spalte12w", intSpalten(12))
        regRBP.SetValue("Spalte13w", intSpalten(13))
        regRBP.SetValue("Spalte14w", intSpalten(14))
        regRBP.SetValue("Spalte15w", intSpalten(15))

    End Sub
    ''' <summary>
    ''' Loads the current firm's projects into DsProjekte1 and binds both project combos to that one
    ''' dataset. The code combo and the number combo then list the same rows with the same
    ''' DataValue, which setProjekteCodeItem and setProjekteNummerItem depend on. Only SqlException
    ''' is caught and reported.
    ''' </summary>
    Private Sub PopulateProjekte()
        Dim strSelect As String
        Try
            strSelect = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            strSelect &= " FirmaId= " & gFirma
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter1.SelectCommand.CommandText = strSelect
            SqlDataAdapter1.SelectCommand.ExecuteReader()
            DsProjekte1.Clear()
            ' Fill opens and closes a closed connection by itself, so the connection is closed
            ' before filling.
            SqlDataAdapter1.SelectCommand.Connection.Close()
            SqlDataAdapter1.Fill(DsProjekte1)
            cmbProjekteCode.DataSource = DsProjekte1
            cmbProjekteNummer.DataSource = DsProjekte1
            ' Starting with no selection means no project filter applies until the user picks one.
            cmbProjekteCode.SelectedIndex = -1
            cmbProjekteNummer.SelectedIndex = -1
        Catch ex As SqlClient.SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the invoice-number list in two queries on one connection. The first query resolves
    ''' the chosen project code to a ProjekteId. The second lists the distinct invoice numbers,
    ''' highest first, for that id, or for the whole firm when no project is chosen. The first entry
    ''' is then selected, and lblProjekt is set from the id that was found.
    ''' </summary>
    Private Sub PopulateFakNr()
        Dim strSelect As String
        Dim intFakNr, intProjNr As Integer
        cmbFakNr.Items.Clear()
        cmbFakNr.Text = ""
        If myDatabase = "MSSQL" Then
            Dim mySqlConnection As New SqlClient.SqlConnection
            Dim mySqlcommand As New SqlClient.SqlCommand
            Dim mySqlcommand1 As New SqlClient.SqlCommand
            strSelect = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteNummer, mProjekte.ProjekteId "
            strSelect &= " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            strSelect &= " mProjekte.FirmaId=" & gFirma
            ' The filter is used only for non-blank text, so the " " set by Load lists every
            ' project of the firm.
            If cmbProjekteCode.Text.Trim.Length > 0 Then
                strSelect &= " AND mProjekte.ProjekteCode = @ProjekteCode"
                mySqlcommand.Parameters.AddWithValue("@ProjekteCode", cmbProjekteCode.Text)
            End If
            strSelect &= " order by FakturenNummer DESC "
            mySqlConnection.ConnectionString = myConnectionString
            mySqlConnection.Open()
            Dim mysqlreader As SqlClient.SqlDataReader
            Try
                mySqlcommand.Connection = mySqlConnection
                mySqlcommand.CommandText = strSelect
                mysqlreader = mySqlcommand.ExecuteReader()
                ' Takes the first row with a non-null ProjekteId. Without a filter, rows come by
                ' descending invoice number, so this is the project of the highest invoice, and
                ' lblProjekt shows that project even though no project was chosen.
                Do While mysqlreader.Read()
                    If Not mysqlreader.IsDBNull(2) Then
                        intProjNr = mysqlreader.GetInt32(2)
                        Exit Do
                    End If
                Loop
                mysqlreader.Close()
            Catch exc As Exception
                MsgBox(exc.Message)
            End Try
            strSelect = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteNummer, mProjekte.ProjekteId "
            strSelect &= " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            strSelect &= " mProjekte.FirmaId=" & gFirma
            If cmbProjekteCode.Text.Trim.Length > 0 Then
                ' If the code matched no row, intProjNr stays 0 and the filter becomes ProjekteId
                ' = 0.
                strSelect &= " AND mProjekte.ProjekteId = " & intProjNr
            End If
            strSelect &= " order by mRechnung.FakturenNummer DESC "
            Try
                ' The first reader is already closed. A SqlConnection serves only one open reader
                ' at a time unless multiple active result sets are enabled.
                mySqlcommand1.Connection = mySqlConnection
                mySqlcommand1.CommandText = strSelect
                mysqlreader = mySqlcommand1.ExecuteReader()
                Do While mysqlreader.Read()
                    If Not mysqlreader.IsDBNull(0) Then
                        cmbFakNr.Items.Add(CStr(mysqlreader.GetInt32(0)))
                    End If
                Loop
                mysqlreader.Close()
            Catch exc As Exception
                MsgBox(exc.Message)
            End Try
            ' Because "0" is always appended last, the count below is at least one. The first
            ' entry gets selected: the highest invoice number, or "0" when nothing matched.
            cmbFakNr.Items.Add("0")
            If cmbFakNr.Items.Count > 0 Then
                cmbFakNr.SelectedIndex = 0
            Else
                cmbFakNr.SelectedIndex = -1
            End If
            ' Only a found project id updates the label. Otherwise it keeps whatever it showed
            ' before.
            If intProjNr > 0 Then
                lblProjekt.Text = ProjekteCodeLesenVonId(intProjNr)
            End If
            mySqlConnection.Close()
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Runs only after Load and only while this combo has focus. A change made in code, such as
    ''' setProjekteCodeItem syncing it from the other combo, therefore does not start a second
    ''' cascade.
    ''' </summary>
    Private Sub cmbProjekteCode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.SelectionChanged
        If bolStart = True Then Exit Sub
        If cmbProjekteCode.Focused = False Then
            Exit Sub
        End If
        ' PopulateFakNr filters by this combo's text, so the number combo is synced before the
        ' lists are rebuilt.
        setProjekteNummerItem()
        PopulateFakNr()
        ProjektAnzeigen()
        PopulateDataGridZa()
    End Sub
    ''' <summary>
    ''' Mirror of the code-combo handler. setProjekteCodeItem runs first because PopulateFakNr reads
    ''' cmbProjekteCode.Text, not the number combo.
    ''' </summary>
    Private Sub cmbProjekteNummer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.SelectionChanged
        If bolStart = True Then Exit Sub
        If cmbProjekteNummer.Focused = False Then
            Exit Sub
        End If
        setProjekteCodeItem()
        PopulateFakNr()
        ProjektAnzeigen()
        PopulateDataGridZa()
    End Sub
    ''' <summary>
    ''' There is no Focused check here, so PopulateFakNr setting SelectedIndex after Load also
    ''' reloads the project label and the grid. Errors such as non-numeric text reaching CInt in
    ''' PopulateDataGridZa are shown as a message.
    ''' </summary>
    Private Sub cmbFakNr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFakNr.SelectionChanged
        If bolStart = True Then Exit Sub
        Try
            ProjektAnzeigen()
            PopulateDataGridZa()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "SIEMI")
        End Try
    End Sub
    ''' <summary>
    ''' Puts the project code of the invoice number in cmbFakNr into lblProjekt, limited to the
    ''' current firm. If no project is found, the combo text is cleared, which blanks the invoice
    ''' choice.
    ''' </summary>
    Private Sub ProjektAnzeigen()
        Dim strSelect As String
        Dim intFakNr As Integer
        Try
            lblProjekt.Text = ""
            ' Blank text with entries present drops the selection. intFakNr keeps its default of
            ' 0.
            If cmbFakNr.Text.Trim.Length = 0 Then
                If cmbFakNr.Items.Count > 0 Then
                    cmbFakNr.SelectedIndex = -1
                    intFakNr = 0
                End If
            Else
                ' Implicit String to Integer conversion. Text such as "12a" raises here, is caught
                ' below, and leaves the number at 0.
                intFakNr = cmbFakNr.Text.Trim
            End If
        Catch ex As Exception
            intFakNr = 0
            MsgBox(ex.Message, MsgBoxStyle.Information, "SIEMI")
        End Try
        If myDatabase = "MSSQL" Then
            Dim sqlconnection As New SqlClient.SqlConnection
            Dim mysqlcommand As New SqlClient.SqlCommand
            Dim mysqlcommand2 As New SqlClient.SqlCommand
            'anzeigen Projekt
            strSelect = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteId, mProjekte.ProjekteCode "
            strSelect &= " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            strSelect &= " mProjekte.FirmaId=" & gFirma
            strSelect &= " AND mRechnung.FakturenNummer = " & intFakNr
            sqlconnection.ConnectionString = myConnectionString
            sqlconnection.Open()
            Dim mysqlreader As SqlClient.SqlDataReader
            Try
                mysqlcommand.Connection = sqlconnection
                mysqlcommand.CommandText = strSelect
                mysqlreader = mysqlcommand.ExecuteReader()
                ' The first row with a non-null ProjekteCode wins.
                Do While mysqlreader.Read()
                    If Not mysqlreader.IsDBNull(2) Then
                        lblProjekt.Text = mysqlreader.GetString(2)
                        Exit Do
                    End If
                Loop
                mysqlreader.Close()
            Catch exc As Exception
                MsgBox(exc.Message)
            End Try
            sqlconnection.Close()
            ' A number with no row for this firm clears the combo text. This includes the appended
            ' "0" unless an invoice 0 exists.
            If lblProjekt.Text.Trim.Length = 0 Then
                cmbFakNr.Text = ""
            End If
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub
    ''' <summary>
    ''' Opens the edit dialog for a new payment on the chosen invoice. The dialog gets FakturenId 0
    ''' and no DatenLesen call, so it starts from DatenNeu's state with Bezeichnung preset to
    ''' "Zahlung". The grid is rebuilt only when the dialog returns OK.
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        Cursor.Current = Cursors.AppStarting
        Dim intZeile As Integer = DataGridZa.CurrentCellAddress.Y
        ' A current cell exists only when the grid has at least one row, so an invoice must
        ' already be loaded.
        If intZeile >= 0 And cmbFakNr.Text.Trim.Length > 0 Then
            Dim frmZB As New frmFakturenZahlungenBearbeiten
            frmZB.uneFakNr.Value = CInt(cmbFakNr.Text)
            frmZB.lblProjekt.Text = lblProjekt.Text
            frmZB.intFakturenId = 0
            frmZB.DatenNeu()
            frmZB.TotalLesen()
            frmZB.txtKommentar.Text = ""
            frmZB.txtBezeichnung.Text = "Zahlung"
            frmZB.ToolStripStatusLabel1.Text = ""
            frmZB.ToolStripStatusLabel2.Text = "Neu"
            frmZB.ToolStripStatusLabel3.Text = ""
            Dim result As DialogResult
            result = frmZB.ShowDialog(Me)
            If result = DialogResult.OK Then
                PopulateDataGridZa()
            End If
            ' ShowDialog does not dispose the form on closing, so it is disposed here.
            frmZB.Dispose()
        Else
            MsgBox("Bitte zuerst eine Rechnung wählen!", MsgBoxStyle.Critical, "SIEMI")
        End If
    End Sub

    ''' <summary>
    ''' Before the dialog opens, reads the selected row's FakturenArt and ZahlungFibu from the
    ''' database. Invoice rows and rows booked in Fibu are refused. Outside the MSSQL branch these
    ''' checks are skipped and the dialog opens directly.
    ''' </summary>
    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.Click
        Cursor.Current = Cursors.AppStarting
        Dim intId As Integer
        Dim strArt, strBuchFibu, strZahlFibu As Char
        Dim strSQL As String
        Dim intZeile As Integer = DataGridZa.CurrentCellAddress.Y
        If intZeile >= 0 And cmbFakNr.Text.Trim.Length > 0 Then
            ' Column 0 is the hidden FakturenId of the selected grid row.
            intId = fncInteger(DataGridZa.Item(0, intZeile).Value)
            strSQL = "SELECT FakturenNummer, FakturenArt, BuchungFibu, ZahlungFibu FROM mRechnung "
            strSQL &= " WHERE FakturenId = " & intId
            If myDatabase = "MSSQL" Then
                Dim mySqlconnection As New SqlClient.SqlConnection
                Dim myCommand As New SqlClient.SqlCommand
                mySqlconnection.ConnectionString = myConnectionString
                mySqlconnection.Open()
                Try
                    Dim datumTemp As DateTime
                    datumTemp = gdtpLeer
                    myCommand.Connection = mySqlconnection
                    myCommand.CommandText = strSQL
                    Dim myReader As SqlClient.SqlDataReader
                    myReader = myCommand.ExecuteReader()
                    ' CChar keeps only the first character of each flag column. Columns that are
                    ' NULL leave their Char at its default.
                    Do While myReader.Read()
                        If Not myReader.IsDBNull(1) Then
                            strArt = CChar(myReader.GetString(1))
                        End If
                        If Not myReader.IsDBNull(2) Then
                            strBuchFibu = CChar(myReader.GetString(2))
                        End If
                        If Not myReader.IsDBNull(3) Then
                            strZahlFibu = CChar(myReader.GetString(3))
                        End If
                    Loop
                    myReader.Close()
                    myCommand.Dispose()
                Catch exc As Exception
                    ' A failed read sets Art to "0", so the check below refuses the edit.
                    strArt = "0"
                Finally
                End Try
                ' Art values below 3 are refused here. Art 1 and 2 are the rows PopulateDataGridZa
                ' shows as invoice amounts.
                If fncInteger(strArt) < 3 Then
                    MsgBox("Die Rechnung kann nicht geändert werden!", MsgBoxStyle.Critical, "SIEMI Hinweis")
                    mySqlconnection.Close()
                    Exit Sub
                End If
                ' A ZahlungFibu of "1" blocks the change. The message uses payment wording for Art
                ' 3 and credit-note wording for any other Art.
                If strZahlFibu = "1" Then
                    If fncInteger(strArt) = 3 Then
                        MsgBox("Zahlung in Fibu verbucht und kann nicht verändert werden!", MsgBoxStyle.Critical, "SIEMI Hinweis")
                    Else
                        MsgBox("Gutschrift in Fibu verbucht und kann nicht verändert werden!", MsgBoxStyle.Critical, "SIEMI Hinweis")
                    End If
                    mySqlconnection.Close()
                    Exit Sub
                End If
                mySqlconnection.Close()
            End If
            Dim frmZB As New frmFakturenZahlungenBearbeiten
            frmZB.uneFakNr.Value = CInt(cmbFakNr.Text)
            frmZB.lblProjekt.Text = lblProjekt.Text
            frmZB.intFakturenId = intId
            ' The same DatenNeu reset that btnNeu uses runs first, and then DatenLesen loads the
            ' existing row by its id.
            frmZB.DatenNeu()
            frmZB.DatenLesen(intId)
            frmZB.TotalLesen()
            frmZB.ToolStripStatusLabel1.Text = ""
            frmZB.ToolStripStatusLabel2.Text = "Ändern"
            frmZB.ToolStripStatusLabel3.Text = ""
            Dim result As DialogResult
            System.Windows.Forms.Cursor.Current = Cursors.Default
            result = frmZB.ShowDialog(Me)
            If result = DialogResult.OK Then
                PopulateDataGridZa()
                ' Rebuilding the grid loses the selection, so the edited row is selected again by
                ' its id.
                ZeileMarkieren(intId)
            End If
            frmZB.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Selects the grid row whose hidden FakturenId equals intFakId and makes its Datum cell
    ''' current. It falls back to the first row when the id is not found or is not positive, and
    ''' does nothing for an empty grid.
    ''' </summary>
    Private Sub ZeileMarkieren(ByVal intFakId As Integer)
        Dim bolsuccess As Boolean
        Dim intCount As Integer
        ' Number of rows in the bound DataView, taken from the grid's binding manager.
        intCount = DataGridZa.BindingContext(DataGridZa.DataSource, DataGridZa.DataMember).Count
        If intFakId > 0 Then
            ' The loop body runs exactly once, because bolsuccess is set to True at its end.
            Do Until bolsuccess = True
                For intI As Integer = 0 To intCount - 1
                    If intFakId = DataGridZa.Item(0, intI).Value Then
                        ' Column 1 is used because a hidden cell such as column 0 cannot become
                        ' the current cell of a DataGridView.
                        DataGridZa.CurrentCell = DataGridZa.Rows(intI).Cells(1) 'aufheben
                        DataGridZa.Rows(intI).Selected = True
                        bolsuccess = True
                        Exit For
                    End If
                Next
                If bolsuccess = False And intCount > 0 Then
                    DataGridZa.CurrentCell = DataGridZa.Rows(0).Cells(1) 'aufheben
                    DataGridZa.Rows(0).Selected = True
                End If
                bolsuccess = True
            Loop
        Else
            If intCount > 0 Then
                DataGridZa.CurrentCell = DataGridZa.Rows(0).Cells(1) 'aufheben
                DataGridZa.Rows(0).Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the grid for the number in cmbFakNr in two passes over one query. Pass 1 sums the
    ''' amounts of the invoice rows (Art 1 or 2) into dblSaldo and loads their Kommentar into
    ''' txtKommRech. Pass 2 keeps that sum and subtracts each payment row, so Saldo is a running
    ''' remainder. Example: an invoice of 1000 plus an Art 3 row of 300 shows Saldo 1000 on the
    ''' invoice row and 700 on the payment row.
    ''' </summary>
    Private Sub PopulateDataGridZa()
        Dim strSelect As String
        Dim intCount As Integer
        If bolFormatDataGridZa = False Then 'Datagrid formatieren; 
            ' Same sizing rule as the Resize handler: the panel fills the form, leaving three
            ' times its left margin in width and room for three status-strip heights below.
            Panel1.Width = Me.Width - 3 * Panel1.Left
            Panel1.Height = Me.Height - Panel1.Top - 3 * StatusStrip1.Height
            Panel1.Select()
            Panel1.Controls.Add(DataGridZa)
            DataGridZa.Width = Panel1.Width - 4
            DataGridZa.Height = Panel1.Height - 4
            DataGridZa.Location = New Point(2, 2)
            DataGridFormatieren(DataGridZa)
            AddHandler DataGridZa.DoubleClick, AddressOf DataGridZa_DoubleClick
            AddHandler DataGridZa.ColumnWidthChanged, AddressOf DataGridZa_ColumnWidthChanged
            DataGridZa.Show()
            bolFormatDataGridZa = True
        End If
        ' CInt raises on non-numeric text. Of the callers, only cmbFakNr_SelectedIndexChanged
        ' wraps this call in a Try.
        If cmbFakNr.Text.Trim = "" Then
            intFakNr = 0
        Else
            intFakNr = CInt(cmbFakNr.Text)
        End If
        If myDatabase = "MSSQL" Then
            Dim mySqlConmand As New SqlClient.SqlCommand
            Dim mySqlReader As SqlClient.SqlDataReader
            Dim mySqlConnection As New SqlClient.SqlConnection
            mySqlConnection.ConnectionString = myConnectionString
            mySqlConnection.Open()
            ' Zahlung and Saldo are selected as constant 0 and computed in code. Column ordinals
            ' 12 (Kommentar), 13 (WaehrungId) and 14 (FakturenArt) are read but not shown in the
            ' grid.
            strSelect = "SELECT A.FakturenId, A.FakturenDatum, A.FakturenNummer, A.FakturenText, A.FakturenBetrag as Betrag, 0 as Zahlung, 0 as Saldo, B.Code, A.FakturenBetragFW as BetragFW,"
            strSelect &= " A.MWSTB1,A.MWSTB2,A.MWSTB3, A.Kommentar, A.WaehrungId, A.FakturenArt "
            ' The left join keeps rows without a currency. Their Code is NULL and shows as an
            ' empty string.
            strSelect &= " From  ( mRechnung A left outer Join mWaehrung B on A.WaehrungId = B.WaehrungId ) "
            strSelect &= " Where(A.FakturenNummer = " & intFakNr & " )"
            strSelect &= " Order by A.FakturenId "
            Try
                Dim dblSaldo As Double = 0.0
                Dim dblBetrag As Double
                Dim chArt As Char
                'erste Schlaufee zum Kommentar lesen; 
                mySqlConmand.Connection = mySqlConnection
                mySqlConmand.CommandText = strSelect
                mySqlReader = mySqlConmand.ExecuteReader()
                ' First pass: only the starting balance and the comments are collected here.
                Do While mySqlReader.Read()
                    If mySqlReader.IsDBNull(14) Then
                        chArt = "0"
                    Else
                        chArt = CChar(mySqlReader.GetString(14))
                    End If
                    If chArt = "1" Or chArt = "2" Then
                        dblSaldo = dblSaldo + mySqlReader.GetDouble(4)
                        If Not mySqlReader.IsDBNull(12) Then
                            ' With several invoice rows, the comment of the last one by FakturenId
                            ' ends up in the text box.
                            txtKommRech.Value = mySqlReader.GetString(12)
                        Else
                            txtKommRech.Value = ""
                        End If
                    Else
                        If Not mySqlReader.IsDBNull(12) Then
                            strKommentarLast = mySqlReader.GetString(12)
                        Else
                            strKommentarLast = ""
                        End If
                    End If
                Loop
                mySqlConmand.Dispose()
                mySqlReader.Close()
                'zweite Schlaufee zum Anzeigen; 
                Dim mydataTable As New DataTable()
                mydataTable.Columns.Add(New DataColumn("FakturenId", GetType(Integer)))
                mydataTable.Columns.Add(New DataColumn("FakturenDatum", GetType(Date)))
                mydataTable.Columns.Add(New DataColumn("FakturenNummer", GetType(Integer)))
                mydataTable.Columns.Add(New DataColumn("FakturenText", GetType(String)))
                mydataTable.Columns.Add(New DataColumn("Betrag", GetType(Double)))
                mydataTable.Columns.Add(New DataColumn("Zahlung", GetType(Double)))
                mydataTable.Columns.Add(New DataColumn("Saldo", GetType(Double)))
                mydataTable.Columns.Add(New DataColumn("Code", GetType(String)))
                mydataTable.Columns.Add(New DataColumn("BetragFW", GetType(Double)))
                mydataTable.Columns.Add(New DataColumn("MWSTB1", GetType(Double)))
                mydataTable.Columns.Add(New DataColumn("MWSTB2", GetType(Double)))
                mydataTable.Columns.Add(New DataColumn("MWSTB3", GetType(Double)))
                mySqlConmand.Connection = mySqlConnection
                mySqlConmand.CommandText = strSelect
                mySqlReader = mySqlConmand.ExecuteReader()
                ' Counts only non-invoice rows. This count drives the status text below.
                intCount = 0
                Do While mySqlReader.Read()
                    Dim dblBetragTemp As Double
                    Dim myDataRow As DataRow
                    Dim dblBetragFW, dblMWSTB1, dblMWSTB2, dblMWSTB3 As Double
                    If mySqlReader.IsDBNull(14) Then
                        chArt = "0"
                    Else
                        chArt = CChar(mySqlReader.GetString(14))
                    End If
                    myDataRow = mydataTable.NewRow()
                    myDataRow(0) = mySqlReader.GetInt32(0)
                    myDataRow(1) = mySqlReader.GetDateTime(1)
                    myDataRow(2) = mySqlReader.GetInt32(2)
                    If mySqlReader.IsDBNull(3) Then
                        myDataRow(3) = ""
                        strBezeichnungLast = ""
                    Else
                        myDataRow(3) = mySqlReader.GetString(3)
                        strBezeichnungLast = mySqlReader.GetString(3)
                    End If
                    dblBetragTemp = mySqlReader.GetDouble(4)
                    ' Invoice rows show their amount under Betrag with Zahlung 0. Their Saldo is
                    ' the full invoice total from pass 1, not a partial sum.
                    If chArt = "1" Or chArt = "2" Then
                        myDataRow(4) = dblBetragTemp
                        myDataRow(5) = 0
                    Else
                        intCount += 1
                        myDataRow(4) = 0
                        ' For Art 4, 5 or 6 the stored amount is negated for display and added to
                        ' the balance. A stored -50 therefore shows Zahlung 50 and lowers Saldo by
                        ' 50, while a stored +50 shows -50 and raises it.
                        If chArt = "4" Or chArt = "5" Then
                            myDataRow(5) = -dblBetragTemp
                            dblSaldo = dblSaldo + dblBetragTemp
                        ElseIf chArt = "6" Then
                            myDataRow(5) = -dblBetragTemp
                            dblSaldo = dblSaldo + dblBetragTemp
                        Else
                            ' Any other Art, such as 3, uses the absolute value. Both 300 and -300
                            ' show Zahlung 300 and lower Saldo by 300.
                            myDataRow(5) = Math.Abs(dblBetragTemp)
                            dblSaldo = dblSaldo - Math.Abs(dblBetragTemp)
                        End If
                    End If
                    myDataRow(6) = dblSaldo
                    If Not mySqlReader.IsDBNull(7) Then
                        myDataRow(7) = mySqlReader.GetString(7)
                    Else
                        myDataRow(7) = ""
                    End If
                    If Not mySqlReader.IsDBNull(8) Then
                        dblBetragFW = mySqlReader.GetDouble(8)
                    Else
                        dblBetragFW = 0
                    End If
                    myDataRow(8) = dblBetragFW
                    If mySqlReader.IsDBNull(9) Then
                        myDataRow(9) = 0
                    Else
                        myDataRow(9) = mySqlReader.GetDouble(9)
                    End If
                    If mySqlReader.IsDBNull(10) Then
                        myDataRow(10) = 0
                    Else
                        myDataRow(10) = mySqlReader.GetDouble(10)
                    End If
                    If mySqlReader.IsDBNull(11) Then
                        myDataRow(11) = 0
                    Else
                        myDataRow(11) = mySqlReader.GetDouble(11)
                    End If
                    mydataTable.Rows.Add(myDataRow)
                Loop
                mySqlConmand.Dispose()
                mySqlReader.Close()
                ' The grid builds its columns from the DataView when it is bound, so formatting
                ' can only happen after this assignment.
                Dim myDataView As New DataView(mydataTable)
                DataGridZa.DataSource = myDataView
                DataGridZa.ReadOnly = True
                FormatDataGridZa()
            Catch exc As Exception
                MsgBox("Fehler beim Einlesen der Rechnungsdetails: " & exc.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                ' The reader is still Nothing when the failure happened before the first
                ' ExecuteReader.
                If mySqlReader IsNot Nothing Then mySqlReader.Close()
                mySqlConnection.Close()
                Exit Sub
            Finally
            End Try
            ' For example, 0 rows give "Keine Einträge gefunden", 1 gives "1 Eintrag gefunden",
            ' and 3 give "3 Einträge gefunden".
            If intCount = 0 Then
                ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf intCount > 1 Then
                ToolStripStatusLabel2.Text = intCount & " Einträge gefunden"
            Else
                ToolStripStatusLabel2.Text = intCount & " Eintrag gefunden"
            End If
            SqlConnection1.Close()
            mySqlConnection.Close()
        ElseIf myDatabase = "Pervasive" Then
        End If
        ' Re-applies the grid's size inside Panel1 with a 2-pixel border on every side.
        DataGridZa.Width = Panel1.Width - 4
        DataGridZa.Height = Panel1.Height - 4
        DataGridZa.Location = New Point(2, 2)
    End Sub
    ''' <summary>
    ''' Sets captions, widths from intSpalten, right alignment and two-decimal format for the 12
    ''' columns of the bound table. For example, 1234.5 shows as 1234.50. Once any column exists,
    ''' the code assumes all of columns 0 to 11 exist.
    ''' </summary>
    Public Sub FormatDataGridZa()
        bolSpaltenFormat = True
        With DataGridZa
            ' An unbound grid has no columns, and the block is skipped.
            If DataGridZa.ColumnCount > 0 Then
                .Columns(0).HeaderText = "Fakturen-ID"
                .Columns(0).Width = .Columns(0).MinimumWidth ' Mono refuses a width below MinimumWidth
                .Columns(0).Visible = False
                .Columns(1).HeaderText = "Datum"
                .Columns(1).Width = intSpalten(1)
                .Columns(2).HeaderText = "Fakturen-Nr."
                .Columns(2).Width = intSpalten(2)
                .Columns(3).HeaderText = "Bezeichnung"
                .Columns(3).Width = intSpalten(3)
                .Columns(4).HeaderText = "Betrag"
                .Columns(4).Width = intSpalten(4)
                .Columns(4).DefaultCellStyle.Format = "0.00"
                .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(5).HeaderText = "Zahlung"
                .Columns(5).Width = intSpalten(5)
                .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(5).DefaultCellStyle.Format = "0.00"
                .Columns(6).HeaderText = "Saldo"
                .Columns(6).Width = intSpalten(6)
                .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(6).DefaultCellStyle.Format = "0.00"
                .Columns(7).HeaderText = "Code"
                .Columns(7).Width = intSpalten(7)
                .Columns(8).HeaderText = "Betrag FW"
                .Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(8).DefaultCellStyle.Format = "0.00"
                .Columns(8).Width = intSpalten(8)
                .Columns(9).HeaderText = "MWST1"
                .Columns(9).Width = intSpalten(9)
                .Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(9).DefaultCellStyle.Format = "0.00"
                .Columns(10).HeaderText = "MWST2"
                .Columns(10).Width = intSpalten(10)
                .Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(10).DefaultCellStyle.Format = "0.00"
                .Columns(11).HeaderText = "MWST3"
                .Columns(11).Width = intSpalten(11)
                .Columns(11).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(11).DefaultCellStyle.Format = "0.00"
            End If
        End With
        bolSpaltenFormat = False
    End Sub
    ''' <summary>
    ''' Copies user-made widths of columns 1 to 11 into intSpalten, so a rebuild through
    ''' FormatDataGridZa keeps them and Closing saves them. It is skipped during Load and while
    ''' FormatDataGridZa applies widths.
    ''' </summary>
    Private Sub DataGridZa_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If bolStart Or bolSpaltenFormat Then Exit Sub
        For intI As Int16 = 1 To 11
            intSpalten(intI) = DataGridZa.Columns(intI).Width
        Next
    End Sub
    ''' <summary>
    ''' A double-click on a row behaves like the change button, including its checks.
    ''' </summary>
    Private Sub DataGridZa_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        btnChange_Click(sender, e)
    End Sub
    ''' <summary>
    ''' The status strip is split 1/6, 4/6 minus 18 pixels, and 1/6. A width of 800 gives 133, 515
    ''' and 133. Panel and grid follow the same rules as in PopulateDataGridZa.
    ''' </summary>
    Public Sub frmFakturenZahlungenUe_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ToolStripStatusLabel1.Width = Math.Round(Me.Width / 6)
        ToolStripStatusLabel2.Width = Math.Round(Me.Width / 6 * 4) - 18
        ToolStripStatusLabel3.Width = Math.Round(Me.Width / 6)
        Panel1.Width = Me.Width - 3 * Panel1.Left
        Panel1.Height = Me.Height - Panel1.Top - 3 * StatusStrip1.Height
        DataGridZa.Width = Panel1.Width - 4
        DataGridZa.Height = Panel1.Height - 4
        DataGridZa.Location = New Point(2, 2)
    End Sub

    ''' <summary>
    ''' Uses the same Art and ZahlungFibu checks as btnChange_Click, asks for confirmation, deletes
    ''' the row by FakturenId and rebuilds the grid. Outside the MSSQL branch nothing happens.
    ''' </summary>
    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        Cursor.Current = Cursors.AppStarting
        Dim intId As Integer
        Dim strSQL As String
        Dim strArt, strBuchfibu, strZahlFibu As Char
        Dim intZeile As Integer = DataGridZa.CurrentCellAddress.Y
        If intZeile >= 0 And cmbFakNr.Text.Trim.Length > 0 Then
            intId = fncInteger(DataGridZa.Item(0, intZeile).Value)
            ' Stores the invoice number in the field, which the confirmation text uses.
            intFakNr = CInt(cmbFakNr.Text)
            If myDatabase = "MSSQL" Then
                Dim mySqlconnection As New SqlClient.SqlConnection
                Dim mycommand As New SqlClient.SqlCommand
                Dim mycommand1 As New SqlClient.SqlCommand
                mySqlconnection.ConnectionString = myConnectionString
                mySqlconnection.Open()
                strSQL = "SELECT FakturenNummer, FakturenArt, BuchungFibu, ZahlungFibu FROM mRechnung "
                strSQL &= " WHERE FakturenId = " & intId
                Try
                    mycommand.Connection = mySqlconnection
                    mycommand.CommandText = strSQL
                    Dim myReader As SqlClient.SqlDataReader
                    myReader = mycommand.ExecuteReader()
                    Do While myReader.Read()
                        If Not myReader.IsDBNull(1) Then
                            strArt = CChar(myReader.GetString(1))
                        End If
                        If Not myReader.IsDBNull(2) Then
                            strBuchfibu = CChar(myReader.GetString(2))
                        End If
                        If Not myReader.IsDBNull(3) Then
                            strZahlFibu = CChar(myReader.GetString(3))
                        End If
                    Loop
                    myReader.Close()
                    mycommand.Dispose()
                Catch exc As Exception
                    ' A failed read sets Art to "0", so the check below refuses the delete.
                    strArt = "0"
                Finally
                End Try
                If fncInteger(strArt) < 3 Then
                    MsgBox("Die Rechnung kann nicht geändert werden!", MsgBoxStyle.Critical, "SIEMI Hinweis")
                    mySqlconnection.Close()
                    Exit Sub
                End If
                If strZahlFibu = "1" Then
                    If fncInteger(strArt) = 3 Then
                        MsgBox("Zahlung in Fibu verbucht und kann nicht gelöscht werden!", MsgBoxStyle.Critical, "SIEMI Hinweis")
                    Else
                        MsgBox("Gutschrift in Fibu verbucht und kann nicht gelöscht werden!", MsgBoxStyle.Critical, "SIEMI Hinweis")
                    End If
                    mySqlconnection.Close()
                    Exit Sub
                End If
                If MsgBox("Wollen Sie die Zahlung zur Rechnung-Nr. " & intFakNr & " wirklich löschen?", MsgBoxStyle.YesNo, "Löschen") = vbYes Then
                    strSQL = "DELETE FROM mRechnung Where FakturenId = " & intId
                    Try
                        mycommand1.Connection = mySqlconnection
                        mycommand1.CommandText = strSQL
                        mycommand1.ExecuteNonQuery()
                        mycommand1.Dispose()
                    Catch exc As Exception
                        MsgBox("Fehler beim Löschen der Zahlung: " & exc.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                    Finally
                    End Try
                    ' The grid is rebuilt after a confirmed delete even when the delete failed.
                    PopulateDataGridZa()
                End If
                mySqlconnection.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens frmAusFakUe as a non-modal child of this form's MDI parent. Focus moves through its
    ''' two date pickers and ends on its OK button.
    ''' </summary>
    Private Sub btnUeFak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUeFak.Click
        Cursor.Current = Cursors.AppStarting
        Dim frmFu As New frmAusFakUe
        frmFu.MdiParent = Me.MdiParent
        frmFu.Show()
        frmFu.dtpVonDat.Focus()
        frmFu.dtpBisDat.Focus()
        frmFu.btnOK.Focus()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' On leaving the field: blank text clears both project combos and reloads everything
    ''' unfiltered. Text that matches no list item is reported and focus returns to the field. A
    ''' match replaces the typed text with the item's display text, syncs the number combo, and
    ''' reloads.
    ''' </summary>
    Private Sub cmbProjekteCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.Leave
        If cmbProjekteCode.Text.Trim = "" Then
            cmbProjekteCode.SelectedIndex = -1
            cmbProjekteNummer.SelectedIndex = -1
            PopulateFakNr()
            ProjektAnzeigen()
            PopulateDataGridZa()
        Else
            If cmbProjekteCode.SelectedIndex < 0 Then
                MsgBox(gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbProjekteCode.Focus()
            Else
                ' The item's own display text replaces partial or differently typed input, so
                ' PopulateFakNr filters by the exact stored code.
                cmbProjekteCode.Text = cmbProjekteCode.Items(cmbProjekteCode.SelectedIndex).DisplayText
                cmbProjekteCode.Refresh()
                setProjekteNummerItem()
                PopulateFakNr()
                ProjektAnzeigen()
                PopulateDataGridZa()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirror of cmbProjekteCode_Leave for the number combo. Here setProjekteCodeItem brings the
    ''' code combo, whose text drives PopulateFakNr, into line.
    ''' </summary>
    Private Sub cmbProjekteNummer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.Leave
        If cmbProjekteNummer.Text.Trim = "" Then
            cmbProjekteNummer.SelectedIndex = -1
            cmbProjekteCode.SelectedIndex = -1
            PopulateFakNr()
            ProjektAnzeigen()
            PopulateDataGridZa()
        Else
            If cmbProjekteNummer.SelectedIndex < 0 Then
                MsgBox(gProjektBezeichnungEW & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbProjekteNummer.Focus()
            Else
                cmbProjekteNummer.Text = cmbProjekteNummer.Items(cmbProjekteNummer.SelectedIndex).DisplayText
                cmbProjekteNummer.Refresh()
                setProjekteCodeItem()
                PopulateFakNr()
                ProjektAnzeigen()
                PopulateDataGridZa()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Blank text with entries present is reported and the first entry is selected again. Text that
    ''' matches no entry is reported, but focus moves on.
    ''' </summary>
    Private Sub cmbFakNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFakNr.Leave
        If cmbFakNr.Text = "" Then
            If cmbFakNr.Items.Count > 0 Then
                MsgBox("Bitte Faktura-Nr. wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbFakNr.SelectedIndex = 0
            End If
            Exit Sub
        End If
        If cmbFakNr.SelectedIndex < 0 Then
            MsgBox("Faktura-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
        Else
            cmbFakNr.Text = cmbFakNr.Items(cmbFakNr.SelectedIndex).DisplayText
            cmbFakNr.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Shared by the project-code and invoice-number combos. sender is late-bound, and all its text
    ''' is selected so typing replaces it.
    ''' </summary>
    Private Sub cmbFakNr_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.AfterEnterEditMode, cmbFakNr.AfterEnterEditMode
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub
    ''' <summary>
    ''' The caption holds the mode. "Änd&amp;ern" starts editing the invoice comment and locks every
    ''' other control. "Speich&amp;ern" saves and unlocks, but only if DatenSpeichern succeeds.
    ''' While editing, both Enter and Esc click this button, so either one saves.
    ''' </summary>
    Private Sub btnChangeKom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeKom.Click
        If btnChangeKom.Text = "Änd&ern" Then
            btnChangeKom.Text = "Speich&ern"
            txtKommRech.Enabled = True
            btnNeu.Enabled = False
            btnChange.Enabled = False
            btnDel.Enabled = False
            btnClose.Enabled = False
            cmbFakNr.Enabled = False
            cmbProjekteCode.Enabled = False
            cmbProjekteNummer.Enabled = False
            DataGridZa.Enabled = False
            Me.CancelButton = btnChangeKom
            Me.AcceptButton = btnChangeKom
        Else
            If Not DatenSpeichern() Then Exit Sub
            txtKommRech.Enabled = False
            btnNeu.Enabled = True
            btnChange.Enabled = True
            btnDel.Enabled = True
            btnClose.Enabled = True
            DataGridZa.Enabled = True
            cmbFakNr.Enabled = True
            cmbProjekteCode.Enabled = True
            cmbProjekteNummer.Enabled = True
            btnChangeKom.Text = "Änd&ern"
            Me.CancelButton = btnClose
            Me.AcceptButton = btnNeu
        End If
    End Sub
    ''' <summary>
    ''' Writes txtKommRech to every Art 1 or 2 row with the selected invoice number, together with
    ''' the user id and timestamp. It returns False after a reported error and True otherwise.
    ''' Outside the MSSQL branch it returns True without writing anything.
    ''' </summary>
    Public Function DatenSpeichern() As Boolean
        DatenSpeichern = True 'wird "False" wenn Fehler beim Speichern
        Dim strSQL As String
        ' Date.Now becomes a string by implicit conversion in the current culture's format. SQL
        ' Server then parses that text for UpdatedDate.
        Dim strDatum As String = Date.Now
        Cursor.Current = Cursors.AppStarting
        If myDatabase = "MSSQL" Then
            Dim mysqlconn As New SqlClient.SqlConnection
            Dim mysqlcomm As New SqlClient.SqlCommand
            mysqlconn.ConnectionString = myConnectionString
            mysqlconn.Open()
            strSQL = "UPDATE mRechnung Set Kommentar = @Kommentar,"
            strSQL &= " UpdatedBy = " & gUserId & ","
            strSQL &= " UpdatedDate = '" & strDatum & "'"
            strSQL &= " Where FakturenNummer= @FakturenNummer"
            ' Only invoice rows are updated, which matches where PopulateDataGridZa reads the
            ' comment from.
            strSQL &= " and (FakturenArt= '1' or FakturenArt='2')"
            mysqlcomm.Parameters.AddWithValue("@Kommentar", txtKommRech.Text.Trim)
            mysqlcomm.Parameters.AddWithValue("@FakturenNummer", cmbFakNr.Text)
            Try
                mysqlcomm.Connection = mysqlconn
                mysqlcomm.CommandText = strSQL
                mysqlcomm.ExecuteNonQuery()
                mysqlcomm.Dispose()
            Catch exc As Exception
                MsgBox("Fehler beim Speichern des Kommentars: " & exc.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                DatenSpeichern = False
                mysqlconn.Close()
                Cursor.Current = Cursors.Default
                Exit Function
            Finally
            End Try

            mysqlconn.Close()
            mysqlconn.Dispose()
        End If
        Cursor.Current = Cursors.Default
        Return DatenSpeichern
    End Function
    ''' <summary>
    ''' Selects the code-combo item whose DataValue equals that of the selected number item,
    ''' scanning from index 0. Both combos are bound to DsProjekte1, so each listed value has a
    ''' partner. Without a selection, or with a non-numeric DataValue, nothing changes.
    ''' </summary>
    Private Sub setProjekteCodeItem()
        Dim intDataValue As Integer
        If Not IsNothing(cmbProjekteNummer.SelectedItem) Then
            If IsNumeric(cmbProjekteNummer.SelectedItem.DataValue) Then
                intDataValue = cmbProjekteNummer.SelectedItem.DataValue
            Else
                Exit Sub
            End If
            Dim i As Integer = 0
            While cmbProjekteCode.Items(i).DataValue <> intDataValue
                i += 1
            End While
            cmbProjekteCode.SelectedItem = cmbProjekteCode.Items(i)
        End If
    End Sub
    ''' <summary>
    ''' Mirror of setProjekteCodeItem: the number combo is moved to the item whose DataValue matches
    ''' the selected code item.
    ''' </summary>
    Private Sub setProjekteNummerItem()
        Dim intDataValue As Integer
        If Not IsNothing(cmbProjekteCode.SelectedItem) Then
            If IsNumeric(cmbProjekteCode.SelectedItem.DataValue) Then
                intDataValue = cmbProjekteCode.SelectedItem.DataValue
            Else
                Exit Sub
            End If
            Dim i As Integer = 0
            While cmbProjekteNummer.Items(i).DataValue <> intDataValue
                i += 1
            End While
            cmbProjekteNummer.SelectedItem = cmbProjekteNummer.Items(i)
        End If
    End Sub
End Class
