' Creates a single advance invoice from a form. The user enters an amount, a service code, an
' employee, a project and dates. On confirmation the code computes net, VAT and gross and writes
' one mRechnung row and one or two mRapporte rows inside one SQL Server transaction. Invoice
' numbers are proposed from a From/To range. That range is kept in the current user's registry,
' loaded in Load and written back in Closing, and can also be picked from or saved to named
' entries in mFunktionen. The form-level fields intFakNrVon/intFakNrBis and intLastField are
' shared by the loading, number-proposal and click-selection handlers, and all database work runs
' in the branches taken when myDatabase is "MSSQL".
Imports GemBox.Document
Imports Microsoft.Win32
Imports System.ComponentModel
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid

Public Class frmFakturenAkonto

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Class-level SQL text used by LetzteFakturaLesenNeu. PopulateLeistungen, PopulateWaehrung,
    ''' btnOK_Click and btnSaveFunk_Click each declare their own local SqlString, which hides this
    ''' field inside them, so those methods never change it.
    ''' </summary>
    Dim SqlString As String
    ''' <summary>
    ''' Ids resolved in btnOK_Click just before writing. intProjekteId and intMitarbeiterId come
    ''' from the combo texts, and intLeistungenId comes from the mLeistungen join; all three go into
    ''' both report inserts.
    ''' </summary>
    Dim intLeistungenId, intMitarbeiterId, intProjekteId As Integer
    ''' <summary>
    ''' intPWaehrungId is the selected project's currency and intLeitwaehrungId is the leading
    ''' currency. When the two are equal the foreign-currency controls are hidden and the stored
    ''' foreign amount is 0. intFakNr receives the number typed into uneFakNr when saving.
    ''' </summary>
    Dim intPWaehrungId, intLeitwaehrungId, intFakNr As Integer
    ''' <summary>
    ''' Invoice number range. Loaded from the registry, shown in uneFakNrKreisVon/Bis and written
    ''' back on closing. A To value of 0 or an empty To field makes LetzteFakturaLesenNeu use the
    ''' highest number of the whole table instead of the range.
    ''' </summary>
    Dim intFakNrVon, intFakNrBis As Integer
    ''' <summary>
    ''' Tab index of the control most recently left or clicked. The MouseClick handlers compare it
    ''' with their own control, so only the first click after arriving from another field selects a
    ''' segment or the whole value; later clicks keep the caret where the user put it.
    ''' </summary>
    Dim intLastField As Integer = 0
    ''' <summary>
    ''' Number last proposed in uneFakNr. It is recomputed after loading, after choosing a range and
    ''' after every saved invoice, so it follows the highest number stored at that moment.
    ''' </summary>
    Dim intLetzteFakturaNr As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Restores the stored range and Word option, fills the lists and proposes the next invoice
    ''' number. The range fields must hold their values before LetzteFakturaLesenNeu is called,
    ''' because that function decides between range mode and global mode by reading
    ''' uneFakNrKreisBis.
    ''' </summary>
    Private Sub frmFakturenAkonto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intBearbeiten As Integer
        Dim objKey As Microsoft.Win32.RegistryKey

        ' The key is opened only when funcRegistry reports the stored value. A missing value, or
        ' any error while reading the three values, ends in the defaults below: range 0 to 0,
        ' which means no range, and Word editing switched on.
        If funcRegistry("CurrentUser", "FakturenAkonto", "VonFakturaNrKreis", "IXRERA") = True Then
            objKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenAkonto", True)
            On Error GoTo ErrorHandler
            intFakNrVon = objKey.GetValue("VonFakturaNrKreis")
            intFakNrBis = objKey.GetValue("BisFakturaNrKreis")
            intBearbeiten = objKey.GetValue("WordDirekt")
            objKey.Close()
            objKey = Nothing
        Else
ErrorHandler:
            intFakNrVon = 0
            intFakNrBis = 0
            intBearbeiten = 1
        End If
        ' Any non-zero stored WordDirekt value counts as checked. Closing only ever writes 1 or 0
        ' back.
        If intBearbeiten <> 0 Then
            cbWordBearbeiten.Checked = True
        Else
            cbWordBearbeiten.Checked = False
        End If

        Me.WindowState = FormWindowState.Normal

        Me.uneFakNrKreisVon.Text = intFakNrVon
        Me.uneFakNrKreisBis.Text = intFakNrBis

        Me.lblWaehrung.Text = gLeitWaehrung

        ' A positive gRapportJahr shows the report suffix label and field. btnOK_Click and
        ' txtRapZusatz_Leave then insist that the field is filled, and its text is stored as Jahr
        ' in the report rows.
        If gRapportJahr > 0 Then
            Me.lblRapZusatz.Text = gRapportZusatz
            Me.lblRapZusatz.Visible = True
            Me.txtRapZusatz.Visible = True
        Else
            Me.lblRapZusatz.Visible = False
            Me.txtRapZusatz.Visible = False
        End If
        ' The report number starts at 1, so the non-zero check in DatenUeberpruefung passes unless
        ' the user clears it.
        uneRapNr.Value = 1
        ' The proposal is raised to the start of the range when lower. Example: range 5000 to 5999
        ' with no invoice in it yet, LetzteFakturaLesenNeu returns 1, 1 is below 5000, so 5000 is
        ' proposed.
        uneFakNr.Value = LetzteFakturaLesenNeu()
        If uneFakNr.Value < uneFakNrKreisVon.Value Then
            uneFakNr.Value = uneFakNrKreisVon.Value
        End If
        intLetzteFakturaNr = uneFakNr.Value

        ' PopulateProjekte runs after PopulateWaehrung, so the project currency code it writes
        ' into cmbWaehrung can match one of the items filled just before.
        PopulateLeistungen()
        PopulateMitarbeiter()
        PopulateWaehrung()
        PopulateProjekte()
        Me.uneFakNrKreisVon.Text = intFakNrVon
        Me.uneFakNrKreisBis.Text = intFakNrBis
        Me.lblProCode.Text = gProjektBezeichnungEZ
        Me.lblProNummer.Text = gProjektBezeichnungEW & "-Nr."
        ' With project numbers active the number combo joins the tab order right after the code
        ' combo and gets the blue label. Otherwise it is hidden, given a high tab index so it
        ' falls out of the normal sequence, and the code label is coloured instead.
        If gProjektNrAktiv = True Then
            cmbProjekteNummer.TabIndex = 4
            Me.lblProNummer.Visible = True
            cmbProjekteNummer.Visible = True
            Me.lblProNummer.ForeColor = Color.Blue
        Else
            cmbProjekteNummer.TabIndex = 104
            Me.lblProNummer.Visible = False
            cmbProjekteNummer.Visible = False
            Me.lblProCode.ForeColor = Color.Blue
        End If
        ' cmbProjekteCode gets focus first and uneFakNr last, so the form opens with the invoice
        ' number field active.
        cmbProjekteCode.Focus()
        uneFakNr.Focus()
    End Sub

    ''' <summary>
    ''' Saves the range fields and the Word option under the current user's key and closes
    ''' SqlConnection1, the connection PopulateProjekte opens. Range text that cannot be converted
    ''' to an integer throws inside the Try, and both bounds are then stored as 0, which the next
    ''' Load reads as no range.
    ''' </summary>
    Private Sub frmFakturenAkonto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim objKey As Microsoft.Win32.RegistryKey

        Try
            intFakNrVon = Me.uneFakNrKreisVon.Text
            intFakNrBis = Me.uneFakNrKreisBis.Text
        Catch ex As Exception
            intFakNrVon = 0
            intFakNrBis = 0
        End Try

        ' The key is opened writable, and the values are stored under the same names Load reads:
        ' the two bounds as integers and WordDirekt as 1 or 0.
        objKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenAkonto", True)

        objKey.SetValue("VonFakturaNrKreis", intFakNrVon)
        objKey.SetValue("BisFakturaNrKreis", intFakNrBis)

        If cbWordBearbeiten.Checked = True Then
            objKey.SetValue("WordDirekt", 1)
        Else
            objKey.SetValue("WordDirekt", 0)
        End If

        objKey.Close()
        objKey = Nothing

        SqlConnection1.Close()

    End Sub

    ''' <summary>
    ''' Returns the next free invoice number. Without a range it is the highest FakturenNummer in
    ''' mRechnung plus 1; with a range it is the highest number between From and To, both inclusive,
    ''' plus 1. An empty table or an empty range returns 1, the starting value of lngFakNr, and the
    ''' callers raise that to From. A database error is shown in a message box and the function
    ''' returns whatever lngFakNr held at that point.
    ''' </summary>
    Private Function LetzteFakturaLesenNeu() As Integer
        '************* letzte Faktura-Nr. lesen
        Dim lngFakNr As Long = 1
        ' Example: a To field holding " 0 " trims to "0" and selects the global maximum, whatever
        ' From contains.
        If uneFakNrKreisBis.Text.Trim = "" Or uneFakNrKreisBis.Text.Trim = "0" Then
            SqlString = "Select Max(FakturenNummer) From mRechnung"
            If myDatabase = "MSSQL" Then
                Dim SqlConn As New SqlClient.SqlConnection, SqlCmd As New SqlClient.SqlCommand
                Dim SqlReader As SqlClient.SqlDataReader
                SqlConn.ConnectionString = myConnectionString
                SqlConn.Open()
                Try
                    SqlCmd.Connection = SqlConn
                    SqlCmd.CommandText = SqlString
                    SqlReader = SqlCmd.ExecuteReader()
                    While SqlReader.Read
                        ' MAX over an empty table returns one row holding NULL, so this branch
                        ' keeps lngFakNr at 1.
                        If SqlReader.IsDBNull(0) Then
                        Else
                            lngFakNr = SqlReader.GetInt32(0) + 1
                        End If
                    End While
                    SqlReader.Close()
                Catch ex As Exception
                    MsgBox("Fehler beim Einlesen der höchsten Faktura-Nr.: " & ex.Message)
                End Try
                SqlConn.Close()
            ElseIf myDatabase = "Pervasive" Then
            End If
        Else
            Try
                ' The bounds are read again from the editors, so the query uses what is on screen,
                ' including a range just picked in btnWahl_Click. If reading fails, the range
                ' becomes 0 to 0 and only the number 0 can match.
                intFakNrVon = uneFakNrKreisVon.Value
                intFakNrBis = uneFakNrKreisBis.Value
            Catch ex As Exception
                intFakNrVon = 0
                intFakNrBis = 0
            End Try
            SqlString = "Select FakturenNummer From mRechnung where (FakturenNummer >= " & intFakNrVon
            SqlString += " AND FakturenNummer<= " & intFakNrBis
            ' Sorting in descending order makes the first row the highest number in the range, and
            ' the loop reads that row and leaves. Example: range 5000 to 5999 holding 5003 and
            ' 5007 returns 5008; a range with no invoices keeps 1.
            SqlString += ") order by FakturenNummer DESC"
            If myDatabase = "MSSQL" Then
                Dim SqlConn As New SqlClient.SqlConnection, SqlCmd As New SqlClient.SqlCommand
                Dim SqlReader As SqlClient.SqlDataReader
                SqlConn.ConnectionString = myConnectionString
                SqlConn.Open()
                Try
                    SqlCmd.Connection = SqlConn
                    SqlCmd.CommandText = SqlString
                    SqlReader = SqlCmd.ExecuteReader()
                    While SqlReader.Read
                        If SqlReader.IsDBNull(0) Then
                            Exit While
                        Else
                            lngFakNr = SqlReader.GetInt32(0) + 1
                            Exit While
                        End If
                    End While
                    SqlReader.Close()
                Catch ex As Exception
                    MsgBox("Fehler beim Einlesen der höchsten Faktura-Nr.: " & ex.Message)
                End Try
                SqlConn.Close()
            ElseIf myDatabase = "Pervasive" Then
            End If
        End If
        LetzteFakturaLesenNeu = lngFakNr
    End Function

    ''' <summary>
    ''' Fills cmbLeistungsCode with the company's unblocked service codes from 800000 to 899999,
    ''' each shown as "code - description" in ascending code order. btnOK_Click reads the first six
    ''' characters of the chosen entry back as the code, so the entry text must keep the six-digit
    ''' code at the front.
    ''' </summary>
    Private Sub PopulateLeistungen()
        Dim LeistungsBez As String
        Dim intLeistungsCode As Integer
        Dim SqlString As String

        If myDatabase = "MSSQL" Then
            Dim SqlConn As New SqlClient.SqlConnection, SqlCmd As New SqlClient.SqlCommand
            Dim SqlReader As SqlClient.SqlDataReader
            SqlConn.ConnectionString = myConnectionString
            SqlConn.Open()

            SqlString = "SELECT LeistungenCode, Bezeichnung from mLeistungen where FirmaId = " & gFirma
            SqlString += " AND ((LeistungenCode > 799999) and (LeistungenCode < 900000))"
            SqlString += " AND gesperrt = '0' "
            SqlString += " order by LeistungenCode ASC "

            Try
                SqlCmd.Connection = SqlConn
                SqlCmd.CommandText = SqlString
                SqlReader = SqlCmd.ExecuteReader()
                cmbLeistungsCode.Items.Clear()

                While SqlReader.Read

                    If SqlReader.IsDBNull(0) Then
                        ' A NULL code still produces a six-character prefix, so every entry has
                        ' the same layout. A NULL description leaves only the code and the dash.
                        LeistungsBez = "000000 - "
                    Else
                        intLeistungsCode = SqlReader.GetInt32(0)
                        LeistungsBez = intLeistungsCode & " - "
                    End If

                    If SqlReader.IsDBNull(1) Then
                    Else
                        LeistungsBez += SqlReader.GetString(1)
                    End If
                    If LeistungsBez.Trim.Length > 0 Then
                        cmbLeistungsCode.Items.Add(LeistungsBez)
                    End If
                End While
                SqlReader.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message)
            End Try
            SqlConn.Close()

            ' Without any matching code the user is told to create one in the master data, and
            ' btnOK_Click refuses to save for the same reason. Otherwise index 0, the lowest code,
            ' is preselected.
            If cmbLeistungsCode.Items.Count < 1 Then
                MsgBox("Bitte zuerst unter Stammdaten - Leistungen bearbeiten einen Leistungscode für Aktontofakturen erfassen (800000-899999)", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "SIEMI")
            Else
                cmbLeistungsCode.SelectedIndex = 0
            End If

        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Lists the company's currency codes in cmbWaehrung in the order the query returns them. Only
    ''' the Code column is used, and rows with a NULL code are skipped. The selected text is later
    ''' passed to WaehrungFaktorLesen for foreign-currency projects.
    ''' </summary>
    Private Sub PopulateWaehrung()
        Dim SqlString As String

        cmbWaehrung.Items.Clear()
        If myDatabase = "MSSQL" Then
            Dim SqlConn As New SqlClient.SqlConnection, SqlCmd As New SqlClient.SqlCommand
            Dim SqlReader As SqlClient.SqlDataReader
            SqlString = "SELECT WaehrungId,Code,WaehrungFlag,Faktor from mWaehrung where FirmaId = " & gFirma
            SqlConn.ConnectionString = myConnectionString
            SqlConn.Open()
            Try
                SqlCmd.Connection = SqlConn
                SqlCmd.CommandText = SqlString
                SqlReader = SqlCmd.ExecuteReader()
                While SqlReader.Read
                    If SqlReader.IsDBNull(1) Then
                    Else
                        cmbWaehrung.Items.Add(SqlReader.GetString(1))
                    End If
                End While
                SqlReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            SqlConn.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Fills cmbMitarbeiter with the sorted short codes of employees whose Status is '0'. When
    ''' gEigeneDaten is set, only the row whose trimmed code equals gKurzz is added. In both cases
    ''' the combo text is set to gKurzz afterwards, so the current user is preselected.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        If myDatabase = "MSSQL" Then
            Dim SqlConn As New SqlClient.SqlConnection, SqlCmd As New SqlClient.SqlCommand
            Dim SqlReader As SqlClient.SqlDataReader
            Dim strSQLString As String
            strSQLString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma
            strSQLString += " AND Status = '0'"
            strSQLString += " ORDER BY Kurzzeichen"
            SqlConn.ConnectionString = myConnectionString
            SqlConn.Open()
            Try
                SqlCmd.Connection = SqlConn
                SqlCmd.CommandText = strSQLString
                SqlReader = SqlCmd.ExecuteReader()
                cmbMitarbeiter.Items.Clear()
                While SqlReader.Read
                    If gEigeneDaten = True Then
                        If SqlReader.GetString(0).Trim = gKurzz Then
                            cmbMitarbeiter.Items.Add(SqlReader.GetString(0))
                        End If
                    Else
                        cmbMitarbeiter.Items.Add(SqlReader.GetString(0))
                    End If
                End While
                SqlReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            SqlConn.Close()
            cmbMitarbeiter.Text = gKurzz
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Loads the company's unblocked projects into DsProjekte1 and binds both project combos to it.
    ''' Both lists therefore hold the same rows in the same order, and the same index means the same
    ''' project in each. The currency controls are then set for the first project.
    ''' </summary>
    Private Sub PopulateProjekte()
        Dim strSQLString As String
        Try
            strSQLString = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            strSQLString += " FirmaId= " & gFirma
            strSQLString += " AND Gesperrt = '0'"
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter1.SelectCommand.CommandText = strSQLString
            SqlDataAdapter1.SelectCommand.ExecuteReader()
            DsProjekte1.Clear()
            ' Closing the connection also ends the reader opened above. The rows that reach the
            ' combos come from Fill, which opens a closed connection itself and closes it again
            ' afterwards.
            SqlDataAdapter1.SelectCommand.Connection.Close()
            SqlDataAdapter1.Fill(DsProjekte1)

            cmbProjekteCode.DataSource = DsProjekte1
            cmbProjekteNummer.DataSource = DsProjekte1
            If cmbProjekteCode.Items.Count > 0 Then
                cmbProjekteCode.SelectedIndex = 0
                cmbProjekteNummer.SelectedIndex = 0
            End If

            ' Same currency test as in cmbProjekteCode_SelectedIndexChanged. A project in the
            ' leading currency hides the currency combo and the foreign-amount field, and
            ' btnOK_Click then ignores that field.
            intLeitwaehrungId = WaehrungIdLesen(gLeitWaehrung)

            intPWaehrungId = ProjekteWaehrungIdLesen(cmbProjekteCode.Text)
            cmbWaehrung.Text = WaehrungLesen((intPWaehrungId))

            If intPWaehrungId = intLeitwaehrungId Then
                Me.cmbWaehrung.Visible = False
                Me.lblAnzFW.Visible = False
                Me.uneAnzahlFW.Visible = False
                Me.lblFW.Visible = False
            Else
                Me.cmbWaehrung.Visible = True
                Me.lblAnzFW.Visible = True
                Me.uneAnzahlFW.Visible = True
                Me.lblFW.Visible = True
            End If
        Catch myException As SqlClient.SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & myException.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Creates one advance invoice. After the input checks and a Yes on the confirmation, it
    ''' settles the invoice number, reads the service's factor and VAT data, and computes net, VAT
    ''' and gross. It then writes the mRechnung row and one or two mRapporte rows inside one
    ''' transaction. After saving it clears the amount fields, proposes the next number and, if the
    ''' Word option is checked, opens the edit form for the new invoice.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim FakNr, MWSTId, MWSTCode As Integer
        Dim SqlString As String
        Dim FaktorLeitstg As Double
        Dim WaehrungsFaktor, MWST2, MWST3, MWST4 As Double
        ' Same guard as in PopulateLeistungen: without a service code from 800000 to 899999, no
        ' entry can be read in the code lookup below.
        If cmbLeistungsCode.Items.Count < 1 Then
            MsgBox("Bitte zuerst unter Stammdaten - Leistungen bearbeiten einen Leistungscode für Aktontofakturen erfassen (800000-899999)", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "SIEMI")
            Exit Sub
        End If
        If gRapportJahr > 0 Then
            If Me.txtRapZusatz.Text.Trim = "" Then
                MsgBox("Bitte Rapportzusatz erfassen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                Me.txtRapZusatz.Focus()
                Exit Sub
            End If
        End If
        ' OrElse stops after the length test, so an empty field never reaches the comparison with
        ' 0, which would need a numeric conversion.
        If Me.uneAnzahl.Text.Trim.Length = 0 OrElse Me.uneAnzahl.Text = 0 Then
            MsgBox("Bitte einen Betrag für die Akontofaktura erfassen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
            Me.uneAnzahl.Focus()
            Exit Sub
        End If
        If MsgBox("Wollen Sie die Akontofaktura definitiv erstellen?", MsgBoxStyle.YesNo, "SIEMI Sicherheitsabfrage") = MsgBoxResult.Yes Then
            Dim Prozent, Satz, Satz2 As Double
            Dim FakDat, VonDatumSatz, BisDatumSatz, VonDatumSatz2, BisDatumSatz2, DatumVon, DatumBis As Date
            Dim InklExkl As Char
            Dim ProjAusland As Boolean = False
            Dim AnsatzZahl, AnzahlWL, RechNetto, MWSTBetrag, RechBrutto, AnsatzWaehrRap As Double
            ' DatenUeberpruefung shows its own message, so a False result ends the method
            ' silently. FakDatum keeps the current time as text and is used for both UpdatedDate
            ' values.
            If DatenUeberpruefung() = True Then
                Dim FakDatum As String = Date.Now
                If myDatabase = "MSSQL" Then
                    Dim SqlConn As New SqlClient.SqlConnection, SqlCmd As New SqlClient.SqlCommand
                    Dim SqlReader As SqlClient.SqlDataReader
                    SqlConn.ConnectionString = myConnectionString
                    SqlConn.Open()

                    ' The typed number is tested first. If mRechnung already holds it, FakNr stays
                    ' 0 and a new number is drawn below; otherwise the typed number is used as it
                    ' is.
                    intFakNr = uneFakNr.Text
                    FakNr = 0
                    SqlString = "Select FakturenNummer From mRechnung where FakturenNummer= " & intFakNr
                    Try
                        SqlCmd.Connection = SqlConn
                        SqlCmd.CommandText = SqlString
                        SqlCmd.CommandType = CommandType.Text
                        ' ExecuteScalar returns the first column of the first row, here the number
                        ' itself, or Nothing when no row matches. Nothing compares as 0, so only a
                        ' number already present passes the test.
                        If SqlCmd.ExecuteScalar() > 0 Then
                            MsgBox("Faktura-Nr. bereits vorhanden => neue Faktura-Nr. generiert!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                        Else
                            FakNr = intFakNr
                        End If
                        SqlCmd.Dispose()
                    Catch ex As Exception
                        MsgBox("Fehler beim Testen der gewählten Faktura-Nr.: " & ex.Message)
                        SqlConn.Close()
                        Exit Sub
                    End Try

                    ' This step ignores the range and takes the highest number in the whole table
                    ' plus 1. Example: typed 5007 is already taken and the table's maximum is
                    ' 7012, so the invoice gets 7013. An empty table gives 1.
                    If FakNr <= 0 Then
                        SqlString = "Select Max(FakturenNummer) From mRechnung"
                        Try
                            SqlCmd.Connection = SqlConn
                            SqlCmd.CommandText = SqlString
                            SqlReader = SqlCmd.ExecuteReader()
                            While SqlReader.Read
                                If SqlReader.IsDBNull(0) Then
                                    FakNr = 1
                                Else
                                    FakNr = SqlReader.GetInt32(0) + 1
                                End If
                            End While
                        Catch ex As Exception
                            MsgBox("Fehler beim Einlesen der höchsten Faktura-Nr.: " & ex.Message)
                            SqlConn.Close()
                            Exit Sub
                        End Try
                        SqlReader.Close()
                        SqlCmd.Dispose()
                    End If

                    ' Reached with 0 or below only if neither the typed number nor the table
                    ' maximum produced a usable number.
                    If FakNr <= 0 Then
                        MsgBox("Die Faktura konnte nicht erstellt werden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI Hinweis")
                        Exit Sub
                    End If
                    ' FakDat also selects the VAT rate below and becomes the report date. The From
                    ' and To dates fall back to today when a picker holds no date.
                    FakDat = dtpFakDat.Value
                    If IsDate(dtpVonDat.Value) = True Then
                        DatumVon = dtpVonDat.Value
                    Else
                        DatumVon = Date.Today
                    End If
                    If IsDate(dtpBisDat.Value) = True Then
                        DatumBis = dtpBisDat.Value
                    Else
                        DatumBis = Date.Today
                    End If

                    ' Ids are resolved from the current combo texts at save time, so a selection
                    ' changed after loading is picked up. ProjekteLesenAusland decides whether VAT
                    ' is charged.
                    intProjekteId = ProjekteIdLesen(cmbProjekteCode.Text)
                    intMitarbeiterId = MitarbeiterIdLesen(cmbMitarbeiter.Text)
                    intPWaehrungId = ProjekteWaehrungIdLesen(cmbProjekteCode.Text)
                    intLeitwaehrungId = WaehrungIdLesen(gLeitWaehrung)
                    ProjAusland = ProjekteLesenAusland(intProjekteId)

                    ' Both amounts come from uneAnzahl. For a foreign-currency project AnzahlWL
                    ' takes the amount of uneAnzahlFW below.
                    AnsatzZahl = CDbl(Me.uneAnzahl.Value)
                    ' The service code is the number at the front of the list entry. Example:
                    ' "812345 - text" gives Mid 812345, and PopulateLeistungen only lists codes
                    ' with six digits.
                    AnzahlWL = CDbl(Me.uneAnzahl.Value)

                    SqlString = "SELECT mLeistungen.LeistungenId, mLeistungen.Faktor, dMWST.MWSTid, "
                    SqlString += " dMWST.MWSTCode, dMWST.Satz, dMWST.VonDatumSatz, dMWST.BisDatumSatz, "
                    SqlString += " dMWST.Satz2, dMWST.VonDatumSatz2, dMWST.BisDatumSatz2, dMWST.InklExkl, mLeistungen.LeistungenCode "
                    SqlString += " FROM mLeistungen INNER JOIN dMWST ON mLeistungen.MWSTid = dMWST.MWSTid "
                    SqlString += " Where mLeistungen.FirmaId = " & gFirma

                    SqlString += " AND mLeistungen.LeistungenCode = " & CInt(Mid(cmbLeistungsCode.Text, 1, 6))

                    ' Defaults for the case where the join returns no row. A factor of 0 then
                    ' makes every amount 0, and the second rate's window covers only a single day
                    ' in 1900, so the first rate applies.
                    intLeistungenId = 0
                    FaktorLeitstg = 0
                    MWSTId = 0
                    MWSTCode = 0
                    Satz = 0
                    VonDatumSatz = "01.01.1900"
                    BisDatumSatz = "01.01.1900"
                    Satz2 = 0
                    VonDatumSatz2 = "01.01.1900"
                    BisDatumSatz2 = "01.01.1900"
                    InklExkl = Nothing
                    Prozent = 0
                    Try
                        SqlCmd.Connection = SqlConn
                        SqlCmd.CommandText = SqlString
                        SqlReader = SqlCmd.ExecuteReader()
                        ' Each column is taken only when it is not NULL, so a NULL keeps the
                        ' default set above. If the join returned several rows, the values of the
                        ' last row win.
                        While SqlReader.Read
                            If SqlReader.IsDBNull(0) Then
                            Else
                                intLeistungenId = SqlReader.GetInt32(0)
                            End If
                            If SqlReader.IsDBNull(1) Then
                            Else
                                FaktorLeitstg = SqlReader.GetDouble(1)
                            End If
                            If SqlReader.IsDBNull(2) Then
                            Else
                                MWSTId = SqlReader.GetInt32(2)
                            End If
                            If SqlReader.IsDBNull(3) Then
                            Else
                                MWSTCode = SqlReader.GetInt32(3)
                            End If
                            If SqlReader.IsDBNull(4) Then
                            Else
                                Satz = SqlReader.GetDouble(4)
                            End If
                            If SqlReader.IsDBNull(5) Then
                            Else
                                VonDatumSatz = SqlReader.GetDateTime(5)
                            End If
                            If SqlReader.IsDBNull(6) Then
                            Else
                                BisDatumSatz = SqlReader.GetDateTime(6)
                            End If
                            If SqlReader.IsDBNull(7) Then
                            Else
                                Satz2 = SqlReader.GetDouble(7)
                            End If
                            If SqlReader.IsDBNull(8) Then
                            Else
                                VonDatumSatz2 = SqlReader.GetDateTime(8)
                            End If
                            If SqlReader.IsDBNull(9) Then
                            Else
                                BisDatumSatz2 = SqlReader.GetDateTime(9)
                            End If
                            If SqlReader.IsDBNull(10) Then
                            Else
                                InklExkl = SqlReader.GetString(10)
                            End If
                            ' The second rate applies when the invoice date lies inside its
                            ' window, with both ends inclusive; otherwise the first rate applies.
                            ' Example: Satz 7.7 and Satz2 8.1 with FakDat inside the Satz2 window
                            ' gives Prozent 8.1; an earlier FakDat gives 7.7.
                            If FakDat >= VonDatumSatz2 And FakDat <= BisDatumSatz2 Then
                                Prozent = Satz2
                            Else
                                Prozent = Satz
                            End If
                        End While
                        SqlReader.Close()
                        SqlCmd.Dispose()
                    Catch ex As Exception
                        MsgBox("Fehler beim Lesen des Leistungscode: " & ex.Message, MsgBoxStyle.Critical, "Fehlermeldung!")
                        SqlConn.Close()
                        Exit Sub
                    End Try

                    ' For domestic projects, InklExkl "I" treats amount times factor as gross and
                    ' takes the net out of it; any other value adds VAT on top. Example with
                    ' amount 1000, factor 1 and Prozent 8: exclusive gives net 1000, VAT 80 and
                    ' gross 1080; inclusive gives gross 1000, net 925.93 and VAT 74.07. VAT is
                    ' then passed through fncConvertToDec05.
                    If Not ProjAusland Then
                        If InklExkl = "I" Then
                            RechBrutto = AnsatzZahl * FaktorLeitstg
                            RechNetto = (AnsatzZahl * FaktorLeitstg) / (1 + (Prozent / 100))
                        Else
                            RechNetto = AnsatzZahl * FaktorLeitstg
                            RechBrutto = RechNetto + ((RechNetto * Prozent) / 100)
                        End If
                        MWSTBetrag = ((RechNetto * Prozent) / 100)
                        MWSTBetrag = fncConvertToDec05(MWSTBetrag)
                        ' The VAT amount goes into one invoice tax column chosen by MWSTCode: 2 or
                        ' 4 fill MWSTB1, and 3 or 5 fill MWSTB2. For code 8 the net amount, not
                        ' the VAT, goes into MWSTB3. Any other code leaves all three at 0 while
                        ' gross still contains the VAT.
                        If MWSTCode = 2 Or MWSTCode = 4 Then
                            MWST2 = MWSTBetrag
                        ElseIf MWSTCode = 3 Or MWSTCode = 5 Then
                            MWST3 = MWSTBetrag
                        ElseIf MWSTCode = 8 Then
                            MWST4 = RechNetto
                        End If
                    Else
                        ' Projects reported as foreign get no VAT. Gross is amount times factor,
                        ' the whole gross is stored in MWSTB3 and MWSTBetrag is 0.
                        RechBrutto = AnsatzZahl * FaktorLeitstg
                        MWST4 = RechBrutto
                        MWSTBetrag = 0
                    End If

                    ' The foreign-currency amount is the entered foreign amount times the service
                    ' factor. WaehrungsFaktor is not part of this product. When the project uses
                    ' the leading currency, the amount is 0 and WaehrungsFaktor stays 0.
                    If intPWaehrungId <> intLeitwaehrungId Then
                        ' WaehrungFaktorLesen looks up the factor by the currency code shown in
                        ' cmbWaehrung. The foreign amount entered replaces AnzahlWL only in this
                        ' branch.
                        WaehrungsFaktor = WaehrungFaktorLesen(Me.cmbWaehrung.Text)
                        AnzahlWL = CDbl(Me.uneAnzahlFW.Value)
                        AnsatzWaehrRap = AnzahlWL * FaktorLeitstg
                    Else
                        AnsatzWaehrRap = 0
                    End If

                    ' Gross is passed through fncConvertToDec05, and the foreign amount is rounded
                    ' to two decimals, for example 123.456 becomes 123.46.
                    RechBrutto = fncConvertToDec05(RechBrutto)
                    AnsatzWaehrRap = Math.Round(AnsatzWaehrRap, 2)

                    Try
                        ' One transaction covers the invoice row and the report rows. Every
                        ' insert's Catch rolls back and leaves the method, so either all rows are
                        ' stored or none of them.
                        Dim objTransaction As SqlClient.SqlTransaction = SqlConn.BeginTransaction()

                        SqlString = "Insert Into mRechnung (FakturenNummer, FakturenDatum, FakturenBetrag, ProjekteId, MWSTB1, MWSTB2, MWSTB3, DatumVon, DatumBis, WaehrungId, FakturenBetragFW, FakturenArt, UpdatedBy, UpdatedDate, FakturenText, Kommentar)"
                        SqlString += " Values(@FakturenNummer, @FakturenDatum, @FakturenBetrag, @ProjekteId, @MWSTB1, @MWSTB2, @MWSTB3, @DatumVon, @DatumBis, @WaehrungId, @FakturenBetragFW, @FakturenArt, @UpdatedBy, @UpdatedDate, @FakturenText, @Kommentar)"
                        Try
                            SqlCmd.Connection = SqlConn
                            SqlCmd.CommandText = SqlString
                            SqlCmd.Transaction = objTransaction

                            ' The invoice row gets FakturenArt "2" and the fixed text "Total
                            ' Akontofaktura". The From and To dates are stored as text made by
                            ' CStr, in the current culture's date format. Kommentar comes from
                            ' txtKommRech, while the report rows take txtKommentar.
                            SqlCmd.Parameters.Add("@FakturenNummer", SqlDbType.Int, 0, "FakturenNummer").Value = FakNr
                            SqlCmd.Parameters.Add("@FakturenDatum", SqlDbType.DateTime, 0, "FakturenDatum").Value = FakDat
                            SqlCmd.Parameters.Add("@FakturenBetrag", SqlDbType.Float, 0, "FakturenBetrag").Value = RechBrutto
                            SqlCmd.Parameters.Add("@ProjekteId", SqlDbType.Int, 0, "ProjekteId").Value = intProjekteId
                            SqlCmd.Parameters.Add("@MWSTB1", SqlDbType.Float, 0, "MWSTB1").Value = MWST2
                            SqlCmd.Parameters.Add("@MWSTB2", SqlDbType.Float, 0, "MWSTB2").Value = MWST3
                            SqlCmd.Parameters.Add("@MWSTB3", SqlDbType.Float, 0, "MWSTB3").Value = MWST4
                            SqlCmd.Parameters.Add("@MWSTB4", SqlDbType.Float, 0, "MWSTB4").Value = 0
                            SqlCmd.Parameters.Add("@DatumVon", SqlDbType.VarChar, 0, "DatumVon").Value = CStr(DatumVon)
                            SqlCmd.Parameters.Add("@DatumBis", SqlDbType.VarChar, 0, "DatumBis").Value = CStr(DatumBis)
                            SqlCmd.Parameters.Add("@WaehrungId", SqlDbType.Int, 0, "WaehrungId").Value = intPWaehrungId
                            SqlCmd.Parameters.Add("@FakturenBetragFW", SqlDbType.Float, 0, "FakturenBetragFW").Value = AnsatzWaehrRap

                            SqlCmd.Parameters.Add("@FakturenArt", SqlDbType.VarChar, 1, "FakturenArt").Value = "2"
                            SqlCmd.Parameters.Add("@Updatedby", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                            SqlCmd.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = FakDatum
                            SqlCmd.Parameters.Add("@FakturenText", SqlDbType.VarChar, 50, "FakturenText").Value = "Total Akontofaktura"
                            SqlCmd.Parameters.Add("@Kommentar", SqlDbType.VarChar, 255, "Kommentar").Value = txtKommRech.Text.Trim()
                            SqlCmd.ExecuteNonQuery()
                            SqlCmd.Dispose()
                        Catch ex As Exception
                            MsgBox("Fehler beim Schreiben der Akontofaktura: " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                            objTransaction.Rollback()
                            SqlConn.Close()
                            Exit Sub
                        End Try

                        'Speicherung in "Rapporte"
                        Dim SqlCmdUpdate As New SqlClient.SqlCommand
                        ' First report row. It carries FakturenNummer, FakturenDatum and
                        ' FakturenArt "2", which ties the amount to the new invoice, and
                        ' LeistungenFlag "0". AnsatzBetrag is 0 and ProAnzahl is 1, so Anzahl
                        ' holds the entered amount and LeistungenFaktor the service factor.
                        SqlString = "Insert into mRapporte(RapporteNummer, MitarbeiterId, RapporteDatum, ProjekteId, AnsatzNummer, AnsatzBetrag, LeistungenId, LeistungenFlag, LeistungenFaktor, Jahr, Anzahl, ProAnzahl, Rabatt, AnzahlFw, WaehrungId, WaehrungFaktor, Kommentar, FakturenNummer, FakturenDatum, MWSTId, FixSpesen, FakturenArt, SessionId, Completed, UpdatedBy, UpdatedDate)"
                        SqlString += " Values (@RapporteNummer, @MitarbeiterId, @RapporteDatum, @ProjekteId, @AnsatzNummer, @AnsatzBetrag, @LeistungenId, @LeistungenFlag, @LeistungenFaktor, @Jahr, @Anzahl, @ProAnzahl, @Rabatt, @AnzahlFw, @WaehrungId, @WaehrungFaktor, @Kommentar, @FakturenNummer, @FakturenDatum, @MWSTId, @FixSpesen, @FakturenArt, @SessionId, @Completed, @UpdatedBy, @UpdatedDate)"
                        Try
                            SqlCmdUpdate.Connection = SqlConn
                            SqlCmdUpdate.CommandText = SqlString
                            SqlCmdUpdate.Transaction = objTransaction
                            ' The report number is converted with CInt and sent through a VarChar
                            ' parameter. Jahr takes the trimmed report suffix, which is empty when
                            ' the suffix field is hidden.
                            SqlCmdUpdate.Parameters.Add("@RapporteNummer", SqlDbType.VarChar, 8, "RapporteNummer").Value = CInt(Me.uneRapNr.Value)
                            SqlCmdUpdate.Parameters.Add("@MitarbeiterId", SqlDbType.Int, 8, "MitarbeiterId").Value = intMitarbeiterId
                            SqlCmdUpdate.Parameters.Add("@RapporteDatum", SqlDbType.DateTime, 0, "RapporteDatum").Value = FakDat
                            SqlCmdUpdate.Parameters.Add("@ProjekteId", SqlDbType.Int, 8, "ProjekteId").Value = intProjekteId
                            SqlCmdUpdate.Parameters.Add("@AnsatzNummer", SqlDbType.Int, 8, "AnsatzNummer").Value = 1
                            SqlCmdUpdate.Parameters.Add("@AnsatzBetrag", SqlDbType.Float, 6, "AnsatzBetrag").Value = 0
                            SqlCmdUpdate.Parameters.Add("@LeistungenId", SqlDbType.Int, 8, "intLeistungenId").Value = intLeistungenId
                            SqlCmdUpdate.Parameters.Add("@LeistungenFlag", SqlDbType.VarChar, 1, "LeistungenFlag").Value = "0"
                            SqlCmdUpdate.Parameters.Add("@LeistungenFaktor", SqlDbType.Float, 6, "LeistungenFaktor").Value = FaktorLeitstg
                            SqlCmdUpdate.Parameters.Add("@Jahr", SqlDbType.VarChar, 6, "Jahr").Value = Me.txtRapZusatz.Text.Trim
                            SqlCmdUpdate.Parameters.Add("@Anzahl", SqlDbType.Float, 6, "Anzahl").Value = AnsatzZahl
                            SqlCmdUpdate.Parameters.Add("@ProAnzahl", SqlDbType.Float, 0, "ProAnzahl").Value = 1
                            SqlCmdUpdate.Parameters.Add("@Rabatt", SqlDbType.Float, 0, "Rabatt").Value = 0
                            SqlCmdUpdate.Parameters.Add("@AnzahlFW", SqlDbType.Float, 6, "AnzahlFW").Value = AnzahlWL
                            SqlCmdUpdate.Parameters.Add("@WaehrungId", SqlDbType.Int, 8, "WaehrungId").Value = intPWaehrungId

                            SqlCmdUpdate.Parameters.Add("@WaehrungFaktor", SqlDbType.Decimal, 0, "WaehrungFaktor").Value = WaehrungsFaktor
                            SqlCmdUpdate.Parameters.Add("@Kommentar", SqlDbType.VarChar, 3000, "Kommentar").Value = Me.txtKommentar.Text.Trim
                            SqlCmdUpdate.Parameters.Add("@FakturenNummer", SqlDbType.Int, 0, "FakturenNummer").Value = FakNr
                            SqlCmdUpdate.Parameters.Add("@FakturenDatum", SqlDbType.DateTime, 0, "FakturenDatum").Value = FakDat
                            SqlCmdUpdate.Parameters.Add("@MWSTId", SqlDbType.Int, 8, "MWSTId").Value = MWSTId

                            SqlCmdUpdate.Parameters.Add("@FixSpesen", SqlDbType.VarChar, 1, "FixSpesen").Value = "0"
                            SqlCmdUpdate.Parameters.Add("@FakturenArt", SqlDbType.VarChar, 1, "FakturenArt").Value = "2"
                            SqlCmdUpdate.Parameters.Add("@SessionId", SqlDbType.VarChar, 100, "SessionId").Value = ""
                            SqlCmdUpdate.Parameters.Add("@Completed", SqlDbType.Bit, 1, "Completed").Value = 1
                            SqlCmdUpdate.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                            SqlCmdUpdate.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = FakDatum
                            SqlCmdUpdate.ExecuteNonQuery()
                            SqlCmdUpdate.Dispose()
                        Catch ex As Exception
                            MsgBox("Fehler beim Speichern der neuen Leistung: " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Fehlermeldung!")
                            objTransaction.Rollback()
                            SqlConn.Close()
                            Exit Sub
                        End Try

                        If Me.cbAkontoInRapport.Checked = True Then
                            ' With cbAkontoInRapport checked, a second report row is added in the
                            ' same transaction. It has the same values except LeistungenFlag "1"
                            ' and FakturenArt "0", and it carries no invoice number or invoice
                            ' date columns.
                            SqlString = "Insert into mRapporte(RapporteNummer, MitarbeiterId, RapporteDatum, ProjekteId, AnsatzNummer, AnsatzBetrag, LeistungenId, LeistungenFlag, LeistungenFaktor, Jahr, Anzahl, ProAnzahl, Rabatt, AnzahlFw, WaehrungId, WaehrungFaktor, Kommentar, MWSTId, FixSpesen, FakturenArt, SessionId, Completed, UpdatedBy, UpdatedDate)"
                            SqlString += " Values (@RapporteNummer, @MitarbeiterId, @RapporteDatum, @ProjekteId, @AnsatzNummer, @AnsatzBetrag, @LeistungenId, @LeistungenFlag, @LeistungenFaktor, @Jahr, @Anzahl, @ProAnzahl, @Rabatt, @AnzahlFw, @WaehrungId, @WaehrungFaktor, @Kommentar, @MWSTId, @FixSpesen, @FakturenArt, @SessionId, @Completed, @UpdatedBy, @UpdatedDate)"
                            Dim SqlCmdInsert As New SqlClient.SqlCommand
                            Try
                                SqlCmdInsert.Connection = SqlConn
                                SqlCmdInsert.CommandText = SqlString
                                SqlCmdInsert.Transaction = objTransaction
                                SqlCmdInsert.Parameters.Add("@RapporteNummer", SqlDbType.VarChar, 8, "RapporteNummer").Value = CInt(Me.uneRapNr.Value)
                                SqlCmdInsert.Parameters.Add("@MitarbeiterId", SqlDbType.Int, 8, "MitarbeiterId").Value = intMitarbeiterId
                                SqlCmdInsert.Parameters.Add("@RapporteDatum", SqlDbType.DateTime, 0, "RapporteDatum").Value = FakDat
                                SqlCmdInsert.Parameters.Add("@ProjekteId", SqlDbType.Int, 8, "ProjekteId").Value = intProjekteId
                                SqlCmdInsert.Parameters.Add("@AnsatzNummer", SqlDbType.Int, 8, "AnsatzNummer").Value = 1
                                SqlCmdInsert.Parameters.Add("@AnsatzBetrag", SqlDbType.Float, 6, "AnsatzBetrag").Value = 0
                                SqlCmdInsert.Parameters.Add("@LeistungenId", SqlDbType.Int, 8, "intLeistungenId").Value = intLeistungenId
                                SqlCmdInsert.Parameters.Add("@LeistungenFlag", SqlDbType.VarChar, 1, "LeistungenFlag").Value = "1"
                                SqlCmdInsert.Parameters.Add("@LeistungenFaktor", SqlDbType.Float, 6, "LeistungenFaktor").Value = FaktorLeitstg
                                SqlCmdInsert.Parameters.Add("@Jahr", SqlDbType.VarChar, 6, "Jahr").Value = Me.txtRapZusatz.Text.Trim
                                SqlCmdInsert.Parameters.Add("@Anzahl", SqlDbType.Float, 6, "Anzahl").Value = AnsatzZahl
                                SqlCmdInsert.Parameters.Add("@ProAnzahl", SqlDbType.Float, 0, "ProAnzahl").Value = 1
                                SqlCmdInsert.Parameters.Add("@Rabatt", SqlDbType.Float, 0, "Rabatt").Value = 0
                                SqlCmdInsert.Parameters.Add("@AnzahlFW", SqlDbType.Float, 6, "AnzahlFW").Value = AnzahlWL
                                SqlCmdInsert.Parameters.Add("@WaehrungId", SqlDbType.Int, 8, "WaehrungId").Value = intPWaehrungId

                                SqlCmdInsert.Parameters.Add("@WaehrungFaktor", SqlDbType.Decimal, 0, "WaehrungFaktor").Value = WaehrungsFaktor
                                SqlCmdInsert.Parameters.Add("@Kommentar", SqlDbType.VarChar, 3000, "Kommentar").Value = Me.txtKommentar.Text.Trim
                                SqlCmdInsert.Parameters.Add("@MWSTId", SqlDbType.Int, 8, "MWSTId").Value = MWSTId

                                SqlCmdInsert.Parameters.Add("@FixSpesen", SqlDbType.VarChar, 1, "FixSpesen").Value = "0"
                                SqlCmdInsert.Parameters.Add("@FakturenArt", SqlDbType.VarChar, 1, "FakturenArt").Value = "0"
                                SqlCmdInsert.Parameters.Add("@SessionId", SqlDbType.VarChar, 100, "SessionId").Value = ""
                                SqlCmdInsert.Parameters.Add("@Completed", SqlDbType.Bit, 1, "Completed").Value = 1
                                SqlCmdInsert.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                                SqlCmdInsert.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = FakDatum
                                SqlCmdInsert.ExecuteNonQuery()
                                SqlCmdInsert.Dispose()
                            Catch ex As Exception
                                MsgBox("Fehler beim Speichern der neuen Leistung: " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Fehlermeldung!")
                                objTransaction.Rollback()
                                SqlConn.Close()
                                Exit Sub
                            End Try
                        End If
                        ' Commit is reached only after every insert succeeded. The next number is
                        ' read afterwards, so the proposal moves past the number just used.
                        objTransaction.Commit()
                        SqlConn.Close()
                        MsgBox("Faktur-Nr. " & FakNr & " wurde erfolgreich erstellt!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "SIEMI Hinweis!")
                        intLetzteFakturaNr = LetzteFakturaLesenNeu()
                        Me.uneFakNr.Value = intLetzteFakturaNr
                        ' Amounts, suffix and report comment are cleared for the next invoice.
                        ' Project, employee, service code, dates and the invoice comment keep
                        ' their values.
                        Me.txtRapZusatz.Text = ""
                        Me.uneAnzahl.Value = 0
                        Me.uneAnzahlFW.Value = 0
                        Me.txtKommentar.Text = ""
                        Me.uneFakNr.Focus()
                    Catch myException As SqlClient.SqlException
                        MsgBox("Fehler beim Speichern: " & myException.Message, MsgBoxStyle.Critical, "Fehlermeldung!")
                        SqlConn.Close()
                        Exit Sub
                    Catch myException As Exception
                        MsgBox("Fehler beim Speichern: " & myException.Message, MsgBoxStyle.Critical, "Fehlermeldung!")
                    End Try
                    If SqlConn.State = ConnectionState.Open Then
                        SqlConn.Close()
                    End If
                ElseIf myDatabase = "Pervasive" Then
                End If
                '--------EndeDB-------------------
                If cbWordBearbeiten.Checked Then
                    ' Runs after the database part whenever the Word option is checked. The edit
                    ' form is shown as a child of the same MDI parent, and its From and To number
                    ' fields both receive FakNr, so it opens on this single invoice.
                    Cursor.Current = Cursors.AppStarting
                    ' The number handed to the edit form is the number of the invoice just saved.
                    gFakturenNummer = FakNr
                    Dim myForm As New frmFakturenBearbeiten()
                    myForm.MdiParent = Me.MdiParent
                    myForm.Show()
                    With myForm
                        ' The fields are filled after Show, on the visible form. With FakNr 0 they
                        ' keep whatever the form itself sets.
                        If gFakturenNummer > 0 Then
                            .uneVonFakNr.Focus()
                            .uneVonFakNr.Text = gFakturenNummer
                            .uneBisFakNr.Text = gFakturenNummer
                        End If
                    End With
                    ' The proposal is read once more after the edit form has opened, using the
                    ' same rule as after saving.
                    intLetzteFakturaNr = LetzteFakturaLesenNeu()
                    uneFakNr.Value = intLetzteFakturaNr
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks service, employee, report number and invoice number in that order and reports only
    ''' the first gap found. Returns False when any of them is missing. Only the report-number case
    ''' moves focus to its field.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim Resultat As Boolean = True

        If cmbLeistungsCode.Text.Trim.Length = 0 Then
            MsgBox("Bitte Leistung wählen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Fehlermeldung!")
            Resultat = False
        ElseIf cmbMitarbeiter.Text.Trim.Length = 0 Then
            MsgBox("Bitte Mitarbieter wählen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Fehlermeldung!")
            Resultat = False
        ElseIf uneRapNr.Value = 0 Then
            MsgBox("Bitte Rapport-Nr. eingeben!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Fehlermeldung!")
            Resultat = False
            Me.uneRapNr.Focus()
        ElseIf uneFakNr.Value = 0 Then
            MsgBox("Bitte Faktura-Nr. eingeben!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Fehlermeldung!")
            Resultat = False
        End If
        Return Resultat
    End Function

    ''' <summary>
    ''' Rejects an invoice date earlier than gBeginnGeschaeftsJahr, puts today's date back and
    ''' returns focus to the picker. Example: a date one day before the business year start triggers
    ''' the message and today's date.
    ''' </summary>
    Private Sub dtpFakDat_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.dtpFakDat.Value < gBeginnGeschaeftsJahr Then
            MsgBox("Fakturadatum ausserhalb des Geschäftsjahres!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
            Me.dtpFakDat.Value = Date.Today
            Me.dtpFakDat.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Opens the invoice edit form with gFakturenNummer set to one below the proposed number, that
    ''' is, the number just before the next free one. Example: uneFakNr 5008 hands over 5007.
    ''' </summary>
    Private Sub btnFakBea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFakBea.Click
        Cursor.Current = Cursors.AppStarting
        gFakturenNummer = uneFakNr.Text - 1
        Dim myForm As New frmFakturenBearbeiten()
        myForm.MdiParent = Me.MdiParent
        myForm.Show()
        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Runs on every selection change of the code combo. It re-reads the leading currency and the
    ''' project's currency, writes the project's code into cmbWaehrung, and shows the
    ''' foreign-currency fields only when the two differ. The number list is synchronised here only
    ''' while that combo has focus.
    ''' </summary>
    Private Sub cmbProjekteCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.SelectionChanged

        If Me.cmbProjekteNummer.Focused Then
            Call setProjekteNummerItem()
        End If

        intLeitwaehrungId = WaehrungIdLesen(gLeitWaehrung)
        intPWaehrungId = ProjekteWaehrungIdLesen(cmbProjekteCode.Text)
        cmbWaehrung.Text = WaehrungLesen((intPWaehrungId))

        If intPWaehrungId = intLeitwaehrungId Then
            Me.cmbWaehrung.Visible = False
            Me.lblAnzFW.Visible = False
            Me.uneAnzahlFW.Visible = False
            Me.lblFW.Visible = False
        Else
            Me.cmbWaehrung.Visible = True
            Me.lblAnzFW.Visible = True
            Me.uneAnzahlFW.Visible = True
            Me.lblFW.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' When a report suffix is required, leaving the field empty brings the message and puts focus
    ''' back, the same rule btnOK_Click enforces before saving.
    ''' </summary>
    Private Sub txtRapZusatz_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRapZusatz.Leave
        If gRapportJahr > 0 Then
            If Me.txtRapZusatz.Text.Trim = "" Then
                MsgBox("Bitte Rapportzusatz erfassen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                Me.txtRapZusatz.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Records the tab index of the control being left, for the first-click test in the MouseClick
    ''' handlers and in TextMarkieren. sender is late bound, so any control with a TabIndex works.
    ''' </summary>
    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKommentar.Leave, _
                                                                            uneFakNr.Leave, _
                                                                            uneRapNr.Leave, txtKommRech.Leave, _
                                                                            dtpVonDat.Leave, _
                                                                            dtpBisDat.Leave, _
                                                                            dtpFakDat.Leave, _
                                                                            uneAnzahl.Leave
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' A user change in the code list moves the number list to the same project. The focus test
    ''' stops the reverse handler from acting, because the number combo is not focused while it is
    ''' being moved, so the two lists do not keep re-selecting each other.
    ''' </summary>
    Private Sub cmbProjekteCode_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.SelectionChanged
        If Me.cmbProjekteCode.Focused Then
            Call setProjekteNummerItem()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the handler above: a user change in the number list moves the code list, and the
    ''' code combo's handler does nothing while it lacks focus.
    ''' </summary>
    Private Sub cmbProjekteNummer_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.SelectionChanged
        If Me.cmbProjekteNummer.Focused Then
            Call setProjekteCodeItem()
        End If
    End Sub

    ''' <summary>
    ''' Entering the picker selects the first two characters. The handlers below treat the text as
    ''' three segments at positions 0-1, 3-4 and 6-9.
    ''' </summary>
    Private Sub dtpVonDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' A value that is not a date is replaced by the business year start; focus returns to the
    ''' picker and a beep sounds. The tab index is then recorded as in on_leave.
    ''' </summary>
    Private Sub dtpVonDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave
        If Not IsDate(Me.dtpVonDat.Value) Then
            Me.dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Steps the selection between the segments at 0-1, 3-4 and 6-9. Left at position 0 wraps to
    ''' the last segment, and Right at 10 wraps back to the first. Any other key, such as a typed
    ''' digit, moves on once a segment is full. Example: after two digits the caret is at 2, the
    ''' first character is numeric, so characters 3-4 are selected.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp
        If e.KeyCode = Keys.Left Then
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 10
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If dtpVonDat.SelectionStart = 10 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
                Exit Sub
            End If
            If dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
                Exit Sub
            End If
            If dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionLength = 4
                Exit Sub
            End If
        Else
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionLength = 2
                Exit Sub
            End If
            If dtpVonDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpVonDat.Text, 1, 1)) Then
                    dtpVonDat.SelectionStart = 3
                    dtpVonDat.SelectionLength = 2
                    Exit Sub
                End If
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
                Exit Sub
            ElseIf dtpVonDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpVonDat.Text, 4, 1)) Then
                    dtpVonDat.SelectionStart = 6
                    dtpVonDat.SelectionLength = 4
                    Exit Sub
                End If
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 4
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Snaps a click to the segment under the caret, but only on the first click since another
    ''' field was left. intLastField is then set to 4, so further clicks stay where they land.
    ''' Positions 0 to 2 select the first segment, 3 and 4 the second, and 5 and above the last;
    ''' position 2 is taken by the first branch.
    ''' </summary>
    Private Sub dtpVonDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpVonDat.MouseClick
        If intLastField <> 4 Then
            If dtpVonDat.SelectionStart = 0 Or dtpVonDat.SelectionStart = 1 Or dtpVonDat.SelectionStart = 2 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 2 Or dtpVonDat.SelectionStart = 3 Or dtpVonDat.SelectionStart = 4 Then
                dtpVonDat.SelectionStart = 3
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart >= 5 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 4
            End If
            intLastField = 4
        End If

    End Sub

    ''' <summary>
    ''' Same first-segment selection as for the From picker.
    ''' </summary>
    Private Sub dtpBisDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' Unlike the From and invoice-date pickers, an invalid value here becomes today's date instead
    ''' of the business year start.
    ''' </summary>
    Private Sub dtpBisDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave
        If Not IsDate(Me.dtpBisDat.Value) Then
            Me.dtpBisDat.Value = Date.Today
            Me.dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Same segment stepping as dtpVonDat_KeyUp, applied to the To picker.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpBisDat.KeyUp
        If e.KeyCode = Keys.Left Then
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 10
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If dtpBisDat.SelectionStart = 10 Then
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2
                Exit Sub
            End If
            If dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
                Exit Sub
            End If
            If dtpBisDat.SelectionStart = 6 Then
                dtpBisDat.SelectionLength = 4
                Exit Sub
            End If
        Else
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionLength = 2
                Exit Sub
            End If
            If dtpBisDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpBisDat.Text, 1, 1)) Then
                    dtpBisDat.SelectionStart = 3
                    dtpBisDat.SelectionLength = 2
                    Exit Sub
                End If
            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
                Exit Sub
            ElseIf dtpBisDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpBisDat.Text, 4, 1)) Then
                    dtpBisDat.SelectionStart = 6
                    dtpBisDat.SelectionLength = 4
                    Exit Sub
                End If
            ElseIf dtpBisDat.SelectionStart = 6 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same click snapping as dtpVonDat_MouseClick, using the marker value 5 for this picker.
    ''' </summary>
    Private Sub dtpBisDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpBisDat.MouseClick
        If intLastField <> 5 Then
            If dtpBisDat.SelectionStart = 0 Or dtpBisDat.SelectionStart = 1 Or dtpBisDat.SelectionStart = 2 Then
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 2 Or dtpBisDat.SelectionStart = 3 Or dtpBisDat.SelectionStart = 4 Then
                dtpBisDat.SelectionStart = 3
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart >= 5 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
            End If
            intLastField = 5
        End If
    End Sub

    Private Sub dtpFakDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFakDat.Enter
        dtpFakDat.SelectionStart = 0
        dtpFakDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' An invalid invoice date is replaced by the business year start, which also keeps it from
    ''' being earlier than the value dtpFakDat_ValueChanged accepts.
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
    ''' Same segment stepping as dtpVonDat_KeyUp, applied to the invoice date.
    ''' </summary>
    Private Sub dtpFakDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpFakDat.KeyUp
        If e.KeyCode = Keys.Left Then
            If dtpFakDat.SelectionStart = 0 Then
                dtpFakDat.SelectionStart = 6
                dtpFakDat.SelectionLength = 10
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If dtpFakDat.SelectionStart = 10 Then
                dtpFakDat.SelectionStart = 0
                dtpFakDat.SelectionLength = 2
                Exit Sub
            End If
            If dtpFakDat.SelectionStart = 3 Then
                dtpFakDat.SelectionLength = 2
                Exit Sub
            End If
            If dtpFakDat.SelectionStart = 6 Then
                dtpFakDat.SelectionLength = 4
                Exit Sub
            End If
        Else
            If dtpFakDat.SelectionStart = 0 Then
                dtpFakDat.SelectionLength = 2
                Exit Sub
            End If
            If dtpFakDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpFakDat.Text, 1, 1)) Then
                    dtpFakDat.SelectionStart = 3
                    dtpFakDat.SelectionLength = 2
                    Exit Sub
                End If
            ElseIf dtpFakDat.SelectionStart = 3 Then
                dtpFakDat.SelectionLength = 2
                Exit Sub
            ElseIf dtpFakDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpFakDat.Text, 4, 1)) Then
                    dtpFakDat.SelectionStart = 6
                    dtpFakDat.SelectionLength = 4
                    Exit Sub
                End If
            ElseIf dtpFakDat.SelectionStart = 6 Then
                dtpFakDat.SelectionStart = 6
                dtpFakDat.SelectionLength = 4
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same snapping as the other pickers, but it uses the picker's own TabIndex as the marker, so
    ''' it matches what on_leave and dtpFakDat_Leave record.
    ''' </summary>
    Private Sub dtpFakDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpFakDat.MouseClick
        If intLastField <> dtpFakDat.TabIndex Then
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
            intLastField = dtpFakDat.TabIndex
        End If
    End Sub


    ''' <summary>
    ''' Selects the whole text when one of these editors enters edit mode, so typing replaces the
    ''' old value. SelectionStart, SelectionLength and Text are reached late bound on sender.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles cmbLeistungsCode.AfterEnterEditMode, _
                cmbMitarbeiter.AfterEnterEditMode, _
                cmbProjekteCode.AfterEnterEditMode, _
                cmbProjekteNummer.AfterEnterEditMode, _
                cmbWaehrung.AfterEnterEditMode, _
                txtKommRech.AfterEnterEditMode, _
                txtRapZusatz.AfterEnterEditMode, _
                uneFakNr.AfterEnterEditMode

        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub

    Private Sub onZahl_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles uneAnzahl.MouseClick, _
            uneAnzahlFW.MouseClick, _
            uneRapNr.MouseClick, _
            uneFakNr.MouseClick
        ' Numeric editors share TextMarkieren, so only the first click after arriving selects
        ' their whole value.
        TextMarkieren(sender)
    End Sub

    ''' <summary>
    ''' On the first click after another field, selects the whole number and stores this editor's
    ''' tab index in intLastField, so a second click places the caret normally. A sender that is not
    ''' an UltraNumericEditor only updates intLastField.
    ''' </summary>
    Private Sub TextMarkieren(ByVal sender As Object)
        If intLastField <> sender.tabindex Then
            If TypeOf sender Is UltraNumericEditor Then
                Dim numEditor As UltraNumericEditor = DirectCast(sender, UltraNumericEditor)
                If numEditor IsNot Nothing Then
                    numEditor.Editor.SelectionStart = 0
                    numEditor.Editor.SelectionLength = numEditor.Editor.TextLength
                End If
            End If
            intLastField = sender.tabindex
        End If
    End Sub

    ''' <summary>
    ''' Empty text with projects available shows a message and selects the first project. Text that
    ''' matches no item (SelectedIndex below 0) only shows a message and keeps the text. Otherwise
    ''' the text is replaced by the display text of the selected item. The number list is
    ''' synchronised only while this combo still has focus.
    ''' </summary>
    Private Sub cmbProjekteCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.Leave
        If cmbProjekteCode.Text = "" Then
            If cmbProjekteCode.Items.Count > 0 Then
                MsgBox("Bitte von " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                cmbProjekteCode.SelectedIndex = 0
            End If
        ElseIf Me.cmbProjekteCode.SelectedIndex < 0 Then
            MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
        Else
            Me.cmbProjekteCode.Text = Me.cmbProjekteCode.Items(Me.cmbProjekteCode.SelectedIndex).DisplayText
            Me.cmbProjekteCode.Refresh()
        End If
        If cmbProjekteCode.Focused Then
            Call setProjekteNummerItem()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Non-empty text is handled as in the code combo. Empty text with no selection shows a message
    ''' and, if there are items, selects the first one and returns focus; empty text with a
    ''' selection is restored from that item.
    ''' </summary>
    Private Sub cmbProjekteNummer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.Leave
        If cmbProjekteNummer.Text.Length > 0 Then
            If Me.cmbProjekteNummer.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
            Else
                Me.cmbProjekteNummer.Text = Me.cmbProjekteNummer.Items(Me.cmbProjekteNummer.SelectedIndex).DisplayText
                Me.cmbProjekteNummer.Refresh()
            End If
        Else
            If cmbProjekteNummer.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & "-Nr nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                If cmbProjekteNummer.Items.Count > 0 Then
                    cmbProjekteNummer.SelectedIndex = 0
                    cmbProjekteNummer.Focus()
                End If
            Else
                Me.cmbProjekteNummer.Text = Me.cmbProjekteNummer.Items(Me.cmbProjekteNummer.SelectedIndex).DisplayText
                Me.cmbProjekteNummer.Refresh()
            End If
        End If
        If cmbProjekteNummer.Focused Then
            Call setProjekteCodeItem()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Empty text only shows a message and does not choose an employee, so DatenUeberpruefung will
    ''' still stop the save. Unknown text is reported, and a valid selection has its text normalised
    ''' to the item's display text.
    ''' </summary>
    Private Sub cmbMitarbeiter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMitarbeiter.Leave
        If cmbMitarbeiter.Text = "" Then
            If cmbMitarbeiter.Items.Count > 0 Then
                MsgBox("Bitte Mitarbeiter wählen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
            End If
        ElseIf Me.cmbMitarbeiter.SelectedIndex < 0 Then
            MsgBox("Mitarbeiter nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
        Else
            Me.cmbMitarbeiter.Text = Me.cmbMitarbeiter.Items(Me.cmbMitarbeiter.SelectedIndex).DisplayText
            Me.cmbMitarbeiter.Refresh()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Unlike the project combo, empty text here selects the last entry, which is the highest code.
    ''' Unknown text is reported without a change.
    ''' </summary>
    Private Sub cmbLeistungscode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLeistungsCode.Leave
        If cmbLeistungsCode.Text = "" Then
            If cmbLeistungsCode.Items.Count > 0 Then
                MsgBox("Bitte Leistungscode wählen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                cmbLeistungsCode.SelectedIndex = cmbLeistungsCode.Items.Count - 1
            End If
        ElseIf Me.cmbLeistungsCode.SelectedIndex < 0 Then
            MsgBox("Leistungscode nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
        Else
            Me.cmbLeistungsCode.Text = Me.cmbLeistungsCode.Items(Me.cmbLeistungsCode.SelectedIndex).DisplayText
            Me.cmbLeistungsCode.Refresh()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Empty text selects the last currency in the list. The text left here is what
    ''' WaehrungFaktorLesen receives when saving.
    ''' </summary>
    Private Sub cmbWaehrung_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWaehrung.Leave
        If cmbWaehrung.Text = "" Then
            If cmbWaehrung.Items.Count > 0 Then
                MsgBox("Bitte Währung wählen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                cmbWaehrung.SelectedIndex = cmbWaehrung.Items.Count - 1
            End If
        ElseIf Me.cmbWaehrung.SelectedIndex < 0 Then
            MsgBox("Währung nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
        Else
            Me.cmbWaehrung.Text = Me.cmbWaehrung.Items(Me.cmbWaehrung.SelectedIndex).DisplayText
            Me.cmbWaehrung.Refresh()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Moves the code list to the project selected in the number list by comparing DataValue. The
    ''' search walks the code items from index 0. Example: a number item with DataValue 17 selects
    ''' the first code item whose DataValue is 17. Both combos are bound to DsProjekte1, so the item
    ''' looked for is expected in the other list as well.
    ''' </summary>
    Private Sub setProjekteCodeItem()
        If Not IsNothing(cmbProjekteNummer.SelectedItem) Then
            If IsNumeric(cmbProjekteNummer.SelectedItem.DataValue) Then
                Dim tmpid As Integer = CInt(cmbProjekteNummer.SelectedItem.DataValue)
                Dim tmpi As Integer = 0
                While cmbProjekteCode.Items(tmpi).DataValue <> tmpid
                    tmpi += 1
                End While
                Me.cmbProjekteCode.SelectedItem = Me.cmbProjekteCode.Items(tmpi)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirror of setProjekteCodeItem: finds the number item whose DataValue equals the selected
    ''' code item's value and selects it.
    ''' </summary>
    Private Sub setProjekteNummerItem()
        If Not IsNothing(cmbProjekteCode.SelectedItem) Then
            If IsNumeric(cmbProjekteCode.SelectedItem.DataValue) Then
                Dim tmpid As Integer = CInt(cmbProjekteCode.SelectedItem.DataValue)
                Dim tmpi As Integer = 0
                While cmbProjekteNummer.Items(tmpi).DataValue <> tmpid
                    tmpi += 1
                End While
                Me.cmbProjekteNummer.SelectedItem = Me.cmbProjekteNummer.Items(tmpi)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the selection dialog for saved number ranges, using the same window key
    ''' "frmFakturenFakturieren" under which btnSaveFunk_Click stores them. On OK the chosen text
    ''' becomes the From/To range, and the proposed number is recomputed afterwards in every case.
    ''' </summary>
    Private Sub btnWahl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWahl.Click
        Dim frmWahl As frmAdressenWahlSQLSuchen
        Cursor.Current = Cursors.AppStarting
        frmWahl = New frmAdressenWahlSQLSuchen()
        frmWahl.Text = "Nummernkreise"
        frmWahl.strFenster = "frmFakturenFakturieren"
        frmWahl.txtBezeichnung.Focus()
        frmWahl.Refresh()
        Cursor.Current = Cursors.Default
        If frmWahl.ShowDialog(Me) = DialogResult.OK Then
            ' Both bounds are reset to 0 first, so a result that is not in "from-to" form leaves
            ' no range, and the global maximum is used.
            Me.uneFakNrKreisVon.Value = 0
            Me.uneFakNrKreisBis.Value = 0
            Dim arrZeichen() As String
            ' Expected text is "from-to". Example: "5000-5999" gives From 5000 and To 5999. Any
            ' other part count leaves both at 0, and a non-numeric part leaves only that bound at
            ' 0.
            arrZeichen = Split(frmWahl.strSQLText, "-")
            If arrZeichen.Length = 2 Then
                If IsNumeric(arrZeichen(0)) Then
                    Me.uneFakNrKreisVon.Value = CInt(arrZeichen(0))
                End If
                If IsNumeric(arrZeichen(1)) Then
                    Me.uneFakNrKreisBis.Value = CInt(arrZeichen(1))
                End If
            End If
        End If
        ' Same proposal rule as in Load: compute the next number, then raise it to From if it is
        ' lower.
        uneFakNr.Value = LetzteFakturaLesenNeu()
        If uneFakNr.Value < uneFakNrKreisVon.Value Then
            uneFakNr.Value = uneFakNrKreisVon.Value
        End If
        intLetzteFakturaNr = uneFakNr.Value
        frmWahl.Dispose()
    End Sub

    ''' <summary>
    ''' Saves the current range as a named entry in mFunktionen under the window key
    ''' "frmFakturenFakturieren", the key btnWahl_Click reads from. An id found for the name updates
    ''' that row; otherwise a new row is inserted. Either way, a name already used by another row of
    ''' this window stops the save.
    ''' </summary>
    Private Sub btnSaveFunk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveFunk.Click
        Dim SqlString, SqlCommand, strKommentar As String
        Dim FunktionenId As Integer
        Cursor.Current = Cursors.AppStarting

        Dim wDatum As String = Date.Now
        Dim strBezeichnung As String = ""
        Dim strText As String
        ' Both bounds must be positive. The stored text is "from-to", the form that btnWahl_Click
        ' splits on the dash.
        If uneFakNrKreisVon.Value > 0 And uneFakNrKreisBis.Value > 0 Then
            strText = CStr(uneFakNrKreisVon.Value) & "-" & CStr(uneFakNrKreisBis.Value)
        Else
            MsgBox("Bitte zuerst einen Bereich definieren.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "SIEMI")
            Exit Sub
        End If
        ' FunktionenBezLesen supplies a name already stored for this range as the default in the
        ' input box. fncText2 processes the entry, and an empty result cancels the save.
        strBezeichnung = FunktionenBezLesen(strText, "frmFakturenFakturieren")
        strBezeichnung = InputBox("Bitte eine Bezeichnung zum Speichern des Nummernkreises eingeben:", "Bezeichnung", strBezeichnung)
        strBezeichnung = fncText2(strBezeichnung)
        If strBezeichnung = "" Then
            MsgBox("Speichern abgebrochen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If
        FunktionenId = FunktionenIdLesen(strBezeichnung, "frmFakturenFakturieren")
        ' Both save paths run only for ids up to 99999. An id above 0 means a row with this name
        ' exists and is updated; 0 or below leads to an insert.
        If FunktionenId <= 99999 Then
            FunktionenId = FunktionenIdLesen(strBezeichnung, "frmFakturenFakturieren")
            If FunktionenId > 0 Then
                If myDatabase = "MSSQL" Then
                    ' Before updating, any other row of this window with the same name blocks the
                    ' save. ExecuteScalar returns that row's id, which is above 0.
                    SqlString = "SELECT FunktionenId,Bezeichnung from mFunktionen where Bezeichnung = @Bezeichnung AND"
                    SqlString += " Fenster = 'frmFakturenFakturieren' "
                    SqlString += " AND FunktionenId <> " & FunktionenId
                    If myDatabase = "MSSQL" Then
                        Dim SqlConn As New SqlClient.SqlConnection, SqlCmd As New SqlClient.SqlCommand
                        Dim SqlCmdTest As New SqlClient.SqlCommand
                        SqlConn.ConnectionString = myConnectionString
                        SqlConn.Open()
                        SqlCmdTest.Connection = SqlConn
                        SqlCmdTest.CommandText = SqlString
                        SqlCmdTest.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 100).Value = strBezeichnung.Trim
                        If SqlCmdTest.ExecuteScalar > 0 Then
                            Me.Refresh()
                            MsgBox("Bezeichnung für Fenstereinstellungen bereits vorhanden!", MsgBoxStyle.Critical)
                            SqlConn.Close()
                            Exit Sub
                        End If
                        SqlCommand = "UPDATE mFunktionen Set Bezeichnung = @Bezeichnung,"
                        ' FirmaId, UpdatedBy and the row id are joined into the SQL text, while
                        ' the name, the range text and the date are passed as parameters.
                        SqlCommand += " FirmaId = " & gFirma & ","
                        SqlCommand += " Text = @Text,"
                        SqlCommand += " UpdatedBy = " & gUserId & ","
                        SqlCommand += " UpdatedDate = @UpdatedDate"
                        SqlCommand += " Where FunktionenId = " & FunktionenId
                        Try
                            SqlCmd.Connection = SqlConn
                            SqlCmd.CommandText = SqlCommand
                            SqlCmd.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 100).Value = strBezeichnung
                            SqlCmd.Parameters.Add("@Text", SqlDbType.VarChar, 3000).Value = strText
                            SqlCmd.Parameters.Add("@UpdatedDate", SqlDbType.VarChar, 50).Value = wDatum
                            SqlCmd.ExecuteNonQuery()
                        Catch myException As Exception
                            MsgBox(myException.Message)
                        End Try
                        SqlConn.Close()
                    End If
                End If
            Else
                ' For a new entry, any existing row of this window with the same name blocks the
                ' insert.
                SqlString = "SELECT FunktionenId,Bezeichnung from mFunktionen where Bezeichnung = @Bezeichnung AND"
                SqlString += " Fenster = 'frmFakturenFakturieren' "
                If myDatabase = "MSSQL" Then
                    Dim SqlConn As New SqlClient.SqlConnection, SqlCmd As New SqlClient.SqlCommand
                    Dim SqlCmdTest As New SqlClient.SqlCommand
                    SqlConn.ConnectionString = myConnectionString
                    SqlConn.Open()
                    SqlCmdTest.Connection = SqlConn
                    SqlCmdTest.CommandText = SqlString
                    SqlCmdTest.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 100).Value = strBezeichnung.Trim
                    If SqlCmdTest.ExecuteScalar > 0 Then
                        Me.Refresh()
                        MsgBox("Bezeichnung für Fenstereinstellungen bereits vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                        SqlConn.Close()
                        Exit Sub
                    End If
                    ' The insert stores the company, the name, the "from-to" text, the window key
                    ' and the current user with the current time.
                    SqlCommand = "Insert Into mFunktionen (FirmaId, Bezeichnung, Text, Fenster, UpdatedBy, UpdatedDate)"
                    SqlCommand += " Values (@FirmaId, @Bezeichnung, @Text, @Fenster, @UpdatedBy, @UpdatedDate) "

                    Try
                        SqlCmd.Connection = SqlConn
                        SqlCmd.CommandText = SqlCommand
                        SqlCmd.Parameters.Add("@FirmaId", SqlDbType.Int, 8, "FirmaId").Value = gFirma
                        SqlCmd.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 100, "Code").Value = strBezeichnung
                        SqlCmd.Parameters.Add("@Text", SqlDbType.VarChar, 3000, "Text").Value = strText
                        SqlCmd.Parameters.Add("@Fenster", SqlDbType.VarChar, 50, "Text").Value = "frmFakturenFakturieren"
                        SqlCmd.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                        SqlCmd.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = wDatum
                        SqlCmd.ExecuteNonQuery()
                    Catch myException As Exception
                        MsgBox("Fehler beim Speichern der Funktion: " & myException.Message, MsgBoxStyle.Critical)
                    End Try
                    SqlConn.Close()
                End If
            End If
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Selects all text when these fields are entered, through a late-bound SelectAll on sender, so
    ''' a new value replaces the old one.
    ''' </summary>
    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneAnzahl.Enter, _
                                                                        uneAnzahlFW.Enter, _
                                                                        uneFakNrKreisVon.Enter, _
                                                                        uneFakNrKreisBis.Enter, _
                                                                        uneRapNr.Enter, _
                                                                        txtRapZusatz.Enter
        sender.selectall()
    End Sub
End Class
