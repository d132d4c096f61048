' Sets up the invoicing form when it opens and writes some of its settings back when it closes. On
' load it reads the invoice-number range and the Word option from the current user's registry and
' labels controls with the global project terms. It also sets default dates, proposes the next
' invoice number and fills the project, service and employee combo boxes from the database. Each
' project range has two pickers, one by code and one by number, and the selection handlers copy
' the "from" choice into the "to" boxes. Queries are built in the shared SqlString, so each method
' overwrites it before use.
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinEditors
Imports System.ComponentModel
Imports Infragistics.Win
Imports System.Data.SqlClient

Partial Public Class frmFakturenFakturieren
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: the range boxes must be filled before LetzteFakturaLesenNeu reads them,
    ''' and the project lists must be filled before the first-date lookup and the copying of the
    ''' from-selection to the to-selection.
    ''' </summary>
    Private Sub frmFakturenFakturieren_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As RegistryKey
        Dim intWord As Integer
        ' The key is opened and read only when funcRegistry returns True; otherwise the range is 0
        ' to 0 and Word editing is on.
        If funcRegistry("CurrentUser", "FakturenFakturieren", "WordDirekt", "IXRERA") Then
            i = Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenFakturieren", True)
            ' If reading either range value fails, both are reset to 0, so a half-read range is
            ' never kept.
            Try
                intFakNrVon = i.GetValue("VonFakturaNrKreis")
                intFakNrBis = i.GetValue("BisFakturaNrKreis")
            Catch ex As Exception
                intFakNrVon = 0
                intFakNrBis = 0

            End Try
            ' The Closing handler stores this value as 1 or 0.
            intWord = i.GetValue("WordDirekt")
            i.Close()
            i = Nothing
        Else
            intFakNrVon = 0
            intFakNrBis = 0
            intWord = 1
        End If
        ' The Integer is converted to Boolean, so any non-zero stored value checks the box.
        If intWord Then
            cbWordBearbeiten.Checked = True
        Else
            cbWordBearbeiten.Checked = False
        End If

        Me.WindowState = FormWindowState.Normal


        lblBemerkungen.Text = ""
        lblBemerkungen.Visible = False

        ' These must be set before LetzteFakturaLesenNeu runs, because it uses the Bis box to
        ' decide whether a range applies.
        uneFakNrKreisVon.Text = intFakNrVon
        uneFakNrKreisBis.Text = intFakNrBis
        ' Captions are built from the global singular and plural project terms, so the form uses
        ' whatever term is configured.
        lblvonProjekt.Text = "von " & gProjektBezeichnungEZ
        lblBisProjekt.Text = "bis " & gProjektBezeichnungEZ
        lblVonProNr.Text = "von " & gProjektBezeichnungEZ & "-Nr."
        lblBisProNr.Text = "bis " & gProjektBezeichnungEZ & "-Nr."
        lblProGru.Text = gProjektBezeichnungEW & "gruppen"
        ToolTip1.SetToolTip(btnProSuchen, gProjektBezeichnungEZ & " suchen")
        cbAlleZuEinerFaktura.Text = "alle " & gProjektBezeichnungMZ & " zu einer Faktura zusammenfassen"
        cbRapZusatzSchreiben.Text = "Rapportjahr nach Fakturierung als abgeschlossen in " & gProjektBezeichnungEZ & " schreiben"

        ' The extra report field is shown only when gRapportJahr is positive. The write-back
        ' checkbox is shown only when that field's caption is exactly "Rapportjahr".
        If gRapportJahr > 0 Then
            lblRapZusatz.Text = gRapportZusatz
            txtRapZusatz.Visible = True
            lblRapZusatz.Visible = True
            If gRapportZusatz = "Rapportjahr" Then
                cbRapZusatzSchreiben.Visible = True
            Else
                cbRapZusatzSchreiben.Visible = False
            End If
        Else
            txtRapZusatz.Visible = False
            lblRapZusatz.Visible = False
            cbRapZusatzSchreiben.Visible = False
        End If

        ' By default the date range runs from the start of the business year to today;
        ' ErsteLeistungProjektLesen may later replace the start date.
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = System.DateTime.Today
        dtpFakDat.Value = System.DateTime.Today

        ' The proposal is never below the range start. For example, with a range of 5000 to 5999
        ' and no invoices in it, the lookup returns 1 and this step raises it to 5000. The result
        ' is kept in intLetzteFakturaNr.
        uneFakNr.Value = LetzteFakturaLesenNeu()
        If uneFakNr.Value < uneFakNrKreisVon.Value Then
            uneFakNr.Value = uneFakNrKreisVon.Value
        End If
        intLetzteFakturaNr = uneFakNr.Value

        ' With project numbers active, the number boxes are shown and take tab positions 5 and 6.
        ' Otherwise they are hidden and moved to 105 and 106. The blue label marks which "from"
        ' field leads.
        If gProjektNrAktiv Then

            cmbVonProNr.TabIndex = 5                      ' Reihenfolge
            cmbBisProNr.TabIndex = 6                      ' Reihenfolge


            lblVonProNr.Visible = True
            cmbVonProNr.Visible = True
            lblBisProNr.Visible = True
            cmbBisProNr.Visible = True

            lblVonProNr.ForeColor = Color.Blue

            cmbVonProNr.Focus()
        Else

            cmbVonProNr.TabIndex = 105                      ' Reihenfolge
            cmbBisProNr.TabIndex = 106                      ' Reihenfolge

            lblVonProNr.Visible = False
            cmbVonProNr.Visible = False
            lblBisProNr.Visible = False
            cmbBisProNr.Visible = False

            lblvonProjekt.ForeColor = Color.Blue

        End If

        PopulateVonProjekteCode()
        PopulateBisProjekteCode()
        PopulateLeistungen()
        PopulateMitarbeiter()
        ' This guard keeps an empty project list from triggering the date lookup or the index copy
        ' below.
        If cmbVonPro.Items.Count > 0 Then
            ErsteLeistungProjektLesen()
        End If
        If cmbVonPro.Items.Count > 0 Then
            If gProjektNrAktiv Then
                ' Copying the index between boxes assumes that the from and to datasets hold the
                ' rows of the same query in the same order.
                cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
                setbisProjekteCodeItem()
            Else
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
                setBisProjekteNummerItem()
            End If

        End If

    End Sub
    ''' <summary>
    ''' Writes the range and the Word option back under the key that the Load handler reads. If a
    ''' range box's text cannot be converted to a number, both values are stored as 0.
    ''' </summary>
    Private Sub frmFakturenFakturieren_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Dim i As RegistryKey
        Try
            intFakNrVon = uneFakNrKreisVon.Text
            intFakNrBis = uneFakNrKreisBis.Text
        Catch ex As Exception
            intFakNrVon = 0
            intFakNrBis = 0
        End Try

        i = Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenFakturieren", True)
        i.SetValue("VonFakturaNrKreis", intFakNrVon)
        i.SetValue("BisFakturaNrKreis", intFakNrBis)
        If cbWordBearbeiten.Checked Then
            i.SetValue("WordDirekt", 1)
        Else
            i.SetValue("WordDirekt", 0)
        End If
        i.Close()
        i = Nothing
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns the proposed next invoice number, defaulting to 1. If the Bis box is empty or "0",
    ''' it takes the highest invoice number overall plus 1. Otherwise it takes the highest number
    ''' inside the range plus 1; for example, range 5000 to 5999 with a highest number of 5123 gives
    ''' 5124.
    ''' </summary>
    Private Function LetzteFakturaLesenNeu() As Integer
        Dim iLetzeFakturaNr As Long = 1
        If uneFakNrKreisBis.Text.Trim = "" Or uneFakNrKreisBis.Text.Trim = "0" Then

            SqlString = "Select Max(FakturenNummer) From mRechnung"

            If myDatabase = "MSSQL" Then
                Dim mySqlConnection As New SqlConnection
                Dim mySqlCommand As New SqlCommand

                mySqlConnection.ConnectionString = myConnectionString
                mySqlConnection.Open()

                Try
                    mySqlCommand.Connection = mySqlConnection
                    mySqlCommand.CommandText = SqlString

                    Dim mySqlDataReader As SqlDataReader
                    mySqlDataReader = mySqlCommand.ExecuteReader()

                    ' MAX always yields one row, which is NULL when the table is empty, so the
                    ' default of 1 stays.
                    While mySqlDataReader.Read
                        If Not mySqlDataReader.IsDBNull(0) Then
                            iLetzeFakturaNr = mySqlDataReader.GetInt32(0) + 1
                        End If
                    End While

                    mySqlDataReader.Close()

                Catch ex As Exception
                    ' On an error a message is shown and the default of 1 is returned.
                    MsgBox("Fehler beim Einlesen der höchsten Faktura-Nr.: " & ex.Message)
                End Try

                mySqlConnection.Close()
            ElseIf myDatabase = "Pervasive" Then

            End If

        Else
            Try
                ' The range is re-read from the boxes into the shared fields; if conversion fails,
                ' the query searches the range 0 to 0.
                intFakNrVon = uneFakNrKreisVon.Value
                intFakNrBis = uneFakNrKreisBis.Value
            Catch ex As Exception
                intFakNrVon = 0
                intFakNrBis = 0
            End Try

            ' The descending sort puts the highest number in the range first, and only that first
            ' row is read.
            SqlString = "Select FakturenNummer From mRechnung where (FakturenNummer >= " & intFakNrVon
            SqlString &= " AND FakturenNummer<= " & intFakNrBis
            SqlString &= ") order by FakturenNummer DESC"
            If myDatabase = "MSSQL" Then
                Dim mySqlConnection As New SqlConnection
                Dim mySqlCommand As New SqlCommand

                mySqlConnection.ConnectionString = myConnectionString
                mySqlConnection.Open()

                Try
                    mySqlCommand.Connection = mySqlConnection
                    mySqlCommand.CommandText = SqlString

                    Dim mySqlDataReader As SqlDataReader
                    mySqlDataReader = mySqlCommand.ExecuteReader()

                    While mySqlDataReader.Read
                        If mySqlDataReader.IsDBNull(0) Then
                            Exit While
                        End If
                        iLetzeFakturaNr = mySqlDataReader.GetInt32(0) + 1
                        Exit While
                    End While

                    mySqlDataReader.Close()

                Catch ex As Exception
                    MsgBox("Fehler beim Einlesen der höchsten Faktura-Nr.: " & ex.Message)
                End Try

                mySqlConnection.Close()
            ElseIf myDatabase = "Pervasive" Then


            End If
        End If
        LetzteFakturaLesenNeu = iLetzeFakturaNr
    End Function

    ''' <summary>
    ''' Fills DsVonProjekt1 with each project of the current firm that has at least one report with
    ''' FakturenArt '0'. The grouping lists each project once. Both from boxes are bound to the
    ''' dataset, the first row is selected and the partner box is aligned. With no rows, all four
    ''' project boxes are disabled and the user is told.
    ''' </summary>
    Public Sub PopulateVonProjekteCode()
        Try

            SqlString = "SELECT mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId FROM mProjekte "
            SqlString = SqlString & "inner join mRapporte on mRapporte.ProjekteId=mProjekte.ProjekteId "
            SqlString = SqlString & "WHERE mRapporte.FakturenArt='0' and mProjekte.FirmaId= " & gFirma & " "
            SqlString = SqlString & "Group by mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId "

            Me.SqlConnection1.ConnectionString = myConnectionString
            Me.SqlConnection1.Open()
            Me.SqlDataAdapter1.SelectCommand.CommandText = SqlString
            Me.SqlDataAdapter1.SelectCommand.ExecuteReader()
            Me.DsVonProjekt1.Clear()
            Me.SqlDataAdapter1.SelectCommand.Connection.Close()
            ' Fill returns the number of rows loaded, so zero rows leads to the Else branch.
            If SqlDataAdapter1.Fill(DsVonProjekt1) > 0 Then

                Me.cmbVonPro.DataSource = DsVonProjekt1
                Me.cmbVonProNr.DataSource = Me.DsVonProjekt1
                If gProjektNrAktiv Then
                    If cmbVonProNr.Items.Count > 0 Then
                        cmbVonProNr.SelectedIndex = 0
                        setVonProjekteCodeItem()
                    End If
                Else
                    If cmbVonPro.Items.Count > 0 Then
                        cmbVonPro.SelectedIndex = 0
                        setVonProjekteNummerItem()
                    End If
                End If
            Else
                cmbVonPro.Enabled = False
                cmbBisPro.Enabled = False
                cmbVonProNr.Enabled = False
                cmbBisProNr.Enabled = False
                MsgBox("Keine offenen Leistungen vorhanden!", MsgBoxStyle.Information, "SIEMI")
            End If
        Catch ex As SqlClient.SqlException
            Me.SqlConnection1.Close()
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same query into DsBisProjekt1 for the to boxes. No selection is set here; the Load
    ''' handler sets it from the from boxes. An SQL error only closes the connection and shows no
    ''' message.
    ''' </summary>
    Public Sub PopulateBisProjekteCode()
        Try

            SqlString = "SELECT mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId FROM mProjekte "
            SqlString = SqlString & "inner join mRapporte on mRapporte.ProjekteId=mProjekte.ProjekteId "
            SqlString = SqlString & "WHERE mRapporte.FakturenArt='0' and mProjekte.FirmaId= " & gFirma & " "
            SqlString = SqlString & "Group by mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId "

            Me.SqlConnection1.ConnectionString = myConnectionString
            Me.SqlConnection1.Open()
            Me.SqlDataAdapter2.SelectCommand.CommandText = SqlString
            Me.SqlDataAdapter2.SelectCommand.ExecuteReader()
            Me.DsBisProjekt1.Clear()
            Me.SqlDataAdapter2.SelectCommand.Connection.Close()
            Me.SqlDataAdapter2.Fill(DsBisProjekt1)

            Me.cmbBisPro.DataSource = DsBisProjekt1
            Me.cmbBisProNr.DataSource = Me.DsBisProjekt1

        Catch ex As SqlException
            Me.SqlConnection1.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Fills both service boxes with entries of the form "code - description", sorted by code. A
    ''' NULL code is shown as "000000 - ". iLeistungIndex counts the entries added so that the to
    ''' box can select the last one.
    ''' </summary>
    Private Sub PopulateLeistungen()

        Dim iLeistungIndex As Integer = 0
        If myDatabase = "MSSQL" Then
            Dim mySqlConnection As New SqlConnection
            Dim mySqlCommand As New SqlCommand
            Dim mySqlCommand1 As New SqlCommand

            mySqlConnection.ConnectionString = myConnectionString
            mySqlConnection.Open()

            mySqlCommand.Connection = mySqlConnection
            mySqlCommand.CommandText = SqlString

            SqlString = "SELECT LeistungenCode, Bezeichnung from mLeistungen where FirmaId = " & gFirma & ""
            SqlString &= " order by LeistungenCode ASC "

            Try
                mySqlCommand1.Connection = mySqlConnection
                mySqlCommand1.CommandText = SqlString

                Dim mySqlDataReader As SqlDataReader
                mySqlDataReader = mySqlCommand1.ExecuteReader()
                Dim sLeistung As String
                cmbVonLst.Items.Clear()
                cmbBisLst.Items.Clear()

                While mySqlDataReader.Read
                    If mySqlDataReader.IsDBNull(0) Then
                        sLeistung = "000000 - "
                    Else
                        sLeistung = mySqlDataReader.GetInt32(0) & " - "
                    End If
                    If Not mySqlDataReader.IsDBNull(1) Then
                        sLeistung = sLeistung & mySqlDataReader.GetString(1)
                    End If

                    If sLeistung.Trim.Length > 0 Then
                        cmbVonLst.Items.Add(sLeistung)
                        cmbBisLst.Items.Add(sLeistung)
                        iLeistungIndex += 1
                    End If
                End While

                mySqlDataReader.Close()

            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message)
            End Try

            mySqlConnection.Close()

            ' The from box selects the first service and the to box the last, so the default range
            ' covers every listed service.
            cmbVonLst.SelectedIndex = 0
            cmbBisLst.SelectedIndex = iLeistungIndex - 1
        ElseIf myDatabase = "Pervasive" Then


        End If

    End Sub

    ''' <summary>
    ''' Fills both employee boxes with the firm's short codes in sorted order.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        If myDatabase = "MSSQL" Then
            Dim mySqlConnection As New SqlConnection
            Dim mySqlCommand As New SqlCommand

            SqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma & ""
            SqlString &= " ORDER BY Kurzzeichen"
            mySqlConnection.ConnectionString = myConnectionString
            mySqlConnection.Open()

            Try
                mySqlCommand.Connection = mySqlConnection
                mySqlCommand.CommandText = SqlString

                Dim mySqlDataReader As SqlDataReader
                mySqlDataReader = mySqlCommand.ExecuteReader()

                cmbVonMit.Items.Clear()
                cmbBisMit.Items.Clear()

                While mySqlDataReader.Read
                    cmbVonMit.Items.Add(mySqlDataReader.GetString(0))
                    cmbBisMit.Items.Add(mySqlDataReader.GetString(0))
                End While

                mySqlDataReader.Close()

            Catch ex As Exception
                MsgBox(ex.Message)

            End Try

            mySqlConnection.Close()
        ElseIf myDatabase = "Pervasive" Then


        End If

        ' The from box selects the first employee and the to box the last, so the default range
        ' includes everyone.
        cmbVonMit.SelectedIndex = 0
        cmbBisMit.SelectedIndex = cmbBisMit.Items.Count - 1

    End Sub

    ''' <summary>
    ''' Sets the start date to the date of the oldest report with FakturenArt '0' for the selected
    ''' from-project; the ascending order with TOP 1 returns exactly that row. If there is no such
    ''' report, the date stays as it was; a NULL date becomes today. The project id is kept in the
    ''' shared intProjekteId.
    ''' </summary>
    Public Sub ErsteLeistungProjektLesen()
        intProjekteId = ProjekteIdLesen(cmbVonPro.Text)

        SqlString = "SELECT TOP 1 RapporteDatum FROM mRapporte WHERE  FakturenArt = '0' AND ProjekteId =" & intProjekteId & " Order by RapporteDatum Asc"

        If myDatabase = "MSSQL" Then
            Dim mySqlConnection As New SqlConnection
            Dim mySqlCommand As New SqlCommand
            mySqlConnection.ConnectionString = myConnectionString
            mySqlConnection.Open()

            Try
                mySqlCommand.Connection = mySqlConnection
                mySqlCommand.CommandText = SqlString

                Dim mySqlDataReader As SqlDataReader
                mySqlDataReader = mySqlCommand.ExecuteReader()

                While mySqlDataReader.Read
                    If mySqlDataReader.IsDBNull(0) Then
                        dtpVonDat.Value = System.DateTime.Today
                    Else
                        dtpVonDat.Value = mySqlDataReader.GetDateTime(0)
                    End If
                End While

                mySqlDataReader.Close()

            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der höchsten Faktura-Nr.: " & ex.Message)
            End Try

            mySqlConnection.Close()
        ElseIf myDatabase = "Pervasive" Then


        End If
    End Sub

    ''' <summary>
    ''' Shows the project's invoice remarks and adds the invoice balance only when its absolute
    ''' value exceeds 0.01; for example, a balance of 250.5 is appended with two decimals after the
    ''' lead currency. The label is hidden when the text is empty. The start date is re-read on
    ''' every change, not only on user changes.
    ''' </summary>
    Private Sub cmbVonPro_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVonPro.SelectionChanged
        Dim iProjekteId As Integer
        Dim dSaldo As Double
        iProjekteId = ProjekteIdLesen(cmbVonPro.Text)
        lblBemerkungen.Text = LesenBemerkungenProjekt(iProjekteId, "Fak")

        dSaldo = SaldoFakturen(iProjekteId)
        If Math.Abs(dSaldo) > 0.01 Then
            If lblBemerkungen.Text.Trim.Length > 0 Then
                lblBemerkungen.Text = lblBemerkungen.Text & "; Saldo Fakturen: " & gLeitWaehrung & "  " & FormatNumber(dSaldo, 2)
            Else
                lblBemerkungen.Text = "Saldo Fakturen: " & gLeitWaehrung & "  " & FormatNumber(dSaldo, 2)
            End If
        End If

        If lblBemerkungen.Text.Trim.Length > 0 Then
            lblBemerkungen.Visible = True
        Else
            lblBemerkungen.Visible = False
        End If
        ' The partner box is aligned and the to boxes are copied only when the user is in this
        ' box, so selections made by code during loading do not cascade.
        If cmbVonPro.Focused Then

            setVonProjekteNummerItem()

            ' Both to boxes take the from indexes, which relies on both datasets having the same
            ' row order.
            cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
            cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex

        End If
        ErsteLeistungProjektLesen()
    End Sub

    ''' <summary>
    ''' Reacts only while the user is in the number box: it aligns the code box, copies both from
    ''' indexes to the to boxes and re-reads the start date.
    ''' </summary>
    Private Sub cmbVonProNr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonProNr.SelectionChanged
        If cmbVonProNr.Focused Then
            setVonProjekteCodeItem()

            cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
            cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex

            ErsteLeistungProjektLesen()
        End If

    End Sub
    ''' <summary>
    ''' A user change in a to box only realigns its partner; the from selection is left as it is.
    ''' </summary>
    Private Sub cmbBisPro_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBisPro.SelectionChanged
        If cmbBisPro.Focused Then
            setBisProjekteNummerItem()
        End If
    End Sub

    ''' <summary>
    ''' Same as the code box: only a user-driven change realigns the matching to-code box.
    ''' </summary>
    Private Sub cmbBisProNr_SelectionChanged(sender As Object, e As EventArgs) Handles cmbBisProNr.SelectionChanged
        If cmbBisProNr.Focused Then
            setbisProjekteCodeItem()
        End If
    End Sub


End Class
