' Loads data from SQL Server into the address form: language names into a combo box, and the
' address, sub-address, address-group and remark grids. Each grid method lays out its grid on its
' tab page and adds its event handlers on the first call only, tracked by a bolFormat flag, and
' afterwards just reloads data. Each reload opens SqlConnection1 with myConnectionString, builds
' SqlString, fills a new DataTable through CreateSqlDataAdapter and binds it to the grid. The row
' count then goes to ToolStripStatusLabel2, and a matching FormatDataGrid method runs. Queries run
' only when myDatabase is "MSSQL", and btnAlle clears the address filters and reloads.
Imports System.Globalization
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Infragistics.Win.UltraWinGrid
Imports System.Resources
Imports System.Data.SqlClient

Partial Public Class frmAdressen
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads every row of mSprache ordered by SpracheName into cmbSprache. The connection is opened
    ''' before the Try, so a failure to open is not caught here, while query errors are shown in a
    ''' message box and the connection is still closed afterwards.
    ''' </summary>
    Private Sub PopulateSprache()
        If myDatabase = "MSSQL" Then
            Dim mySSqlConnection As New SqlConnection
            Dim mySSqlCommand As New SqlCommand
            Dim mySSqlReader As SqlDataReader
            SqlString = "SELECT * from mSprache"
            SqlString &= " ORDER BY SpracheName"
            mySSqlConnection.ConnectionString = myConnectionString
            mySSqlConnection.Open()

            Try
                mySSqlCommand.Connection = mySSqlConnection
                mySSqlCommand.CommandText = SqlString
                mySSqlReader = mySSqlCommand.ExecuteReader()

                ' Clearing first keeps repeated calls from adding the same language names twice.
                cmbSprache.Items.Clear()

                While mySSqlReader.Read()
                    ' Takes the column at ordinal 1 of SELECT *, so the result depends on the
                    ' column order of mSprache.
                    cmbSprache.Items.Add(mySSqlReader.GetSqlString(1))
                End While

                mySSqlReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try

            mySSqlConnection.Close()

            mySSqlConnection.Dispose()

        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub
    ''' <summary>
    ''' Refreshes the main address grid from the search boxes, keeping column widths and the
    ''' selected row index across reloads.
    ''' </summary>
    Private Sub PopulateAdressen()

        Cursor.Current = Cursors.AppStarting

        Try

            ' The layout and AddHandler calls must run only once; without the flag every reload
            ' would attach another set of handlers and each event would fire several times.
            If bolFormatAdressen = False Then

                TabPage1.Select()

                TabPage1.Controls.Add(DataGridAdressen)
                ' Leaves equal margins left and right, e.g. tab width 1000 and label X 12 give a
                ' grid width of 976.
                DataGridAdressen.Width = TabPage1.Width - 2 * lblSuchSchl.Location.X
                DataGridAdressen.Height = TabPage1.Height - 3 * lblSuchSchl.Location.Y - 60
                DataGridAdressen.Location = New System.Drawing.Point(lblSuchSchl.Location.X, cbMitGesp.Location.Y + 30)
                UltraGridFormatieren(DataGridAdressen, True)

                ' Narrow forms, under 1050 pixels wide, get a 100 pixel cboUAdressen, and wider
                ' ones get 200.
                If Me.Width < 1050 Then
                    cboUAdressen.Width = 100
                Else
                    cboUAdressen.Width = 200
                End If


                AddHandler DataGridAdressen.DoubleClick, AddressOf DataGridAdressen_DoubleClick
                AddHandler DataGridAdressen.AfterSelectChange, AddressOf DataGridAdressen_AfterSelectChange
                AddHandler DataGridAdressen.AfterSortChange, AddressOf DataGridAdressen_AfterSortChange
                DataGridAdressen.Show()

                ' A sort column of 0 or above 8 is reset to column 1 with direction "1".
                If intSortExpression = 0 Or intSortExpression > 8 Then
                    intSortExpression = 1
                    strSortDirection = "1"
                End If

                bolFormatAdressen = True

            Else

                ' On later calls, the current widths of columns 0 to 9 of band 0 are saved into
                ' intSpalten before rebinding. The SELECT returns exactly ten columns, so index 9
                ' is the last one.
                If DataGridAdressen.Rows.Count > 0 Then

                    For i As Integer = 0 To 9
                        intSpalten(i) = DataGridAdressen.DisplayLayout.Bands(0).Columns(i).Width
                    Next

                End If

            End If

            ' The search key is passed through fncText only when it is not blank, while PLZ and
            ' Ort always are.
            If txtSucheSuchschluessel.Text.Trim.Length > 0 Then
                txtSucheSuchschluessel.Text = fncText(txtSucheSuchschluessel.Text)
            End If
            txtSuchePLZ.Text = fncText(Me.txtSuchePLZ.Text)
            txtSucheOrt.Text = fncText(Me.txtSucheOrt.Text)

            If myDatabase = "MSSQL" Then

                ' SqlConnection1 is closed again by the Finally block even when the query throws.
                SqlConnection1.ConnectionString = myConnectionString
                SqlConnection1.Open()

                SqlString = SqlStringAdressen()



                Dim mySqlCommand As SqlCommand
                Dim mySqlDataAdapter As New SqlDataAdapter
                Dim mySqlDataReader As SqlDataReader

                ' All six parameters are always added, whether or not SqlStringAdressen put the
                ' matching filter into the SQL text.
                mySqlDataAdapter = CreateSqlDataAdapter(SqlConnection1)
                mySqlDataAdapter.SelectCommand.CommandText = SqlString
                mySqlDataAdapter.SelectCommand.Parameters.AddWithValue("@Suchschluessel", txtSucheSuchschluessel.Text.Trim)
                mySqlDataAdapter.SelectCommand.Parameters.AddWithValue("@PLZ", txtSuchePLZ.Text.Trim)
                mySqlDataAdapter.SelectCommand.Parameters.AddWithValue("@Ort", txtSucheOrt.Text.Trim)
                mySqlDataAdapter.SelectCommand.Parameters.AddWithValue("@Tel", txtSucheTel.Text.Trim)
                mySqlDataAdapter.SelectCommand.Parameters.AddWithValue("@Email", txtSucheEmail.Text.Trim)
                mySqlDataAdapter.SelectCommand.Parameters.AddWithValue("@Zusatz", txtSucheZusatz.Text.Trim)
                mySqlDataReader = mySqlDataAdapter.SelectCommand.ExecuteReader
                mySqlDataAdapter.SelectCommand.Connection.Close()

                Dim dataTable As New System.Data.DataTable()
                dataTable.Locale = CultureInfo.InvariantCulture
                DataGridAdressen.DataSource = dataTable

                ' Fill returns the number of rows added. That count drives the status text, the
                ' reset of gIntRow and whether the grid gets formatted.
                Dim intdatatable As Integer = mySqlDataAdapter.Fill(dataTable)

                ' Example: 0 rows give "Keine Einträge gefunden" and reset gIntRow to 0, 1 row
                ' gives "1 Eintrag gefunden", and 5 rows give "5 Einträge gefunden".
                If intdatatable = 0 Then
                    ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
                    gIntRow = 0
                ElseIf intdatatable > 1 Then
                    ToolStripStatusLabel2.Text = intdatatable & " Einträge gefunden"
                Else
                    ToolStripStatusLabel2.Text = intdatatable & " Eintrag gefunden"
                End If

                SqlConnection1.Close()

                If intdatatable > 0 Then
                    ' gIntRow is saved and restored around FormatDataGridAdressen, so the
                    ' formatting call cannot leave the remembered row changed.
                    Dim intRow As Integer = gIntRow
                    FormatDataGridAdressen()
                    gIntRow = intRow
                End If
            ElseIf myDatabase = "Pervasive" Then


            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        Finally
            SqlConnection1.Close()
        End Try


        Cursor.Current = Cursors.Default

    End Sub
    Private Function SqlStringAdressen() As String

        SqlStringAdressen = "SELECT AdressenId, Suchschluessel, Name, " & _
            "Vorname, Tel1B, Tel1, Strasse, PLZ, Ort, EMail1" & _
            " FROM mAdressen" & _
            " Where"


        ' When checked, addresses that appear as UnterId in mAdressenUnterAdressen are left out,
        ' so only addresses not attached to another address are listed.
        If cboUAdressen.Checked = True Then
            SqlStringAdressen &= " AdressenId not in ("
            SqlStringAdressen &= " SELECT AdressenId from mAdressen"
            SqlStringAdressen &= " inner join mAdressenUnterAdressen on mAdressen.AdressenId = mAdressenUnterAdressen.UnterId"
            SqlStringAdressen &= " ) AND"
        End If


        ' The search key matches anywhere in Suchschluessel or Name, while PLZ and Ort below match
        ' only as prefixes.
        If txtSucheSuchschluessel.Text.Trim.Length > 0 Then
            SqlStringAdressen &= " (Suchschluessel like '%' + @Suchschluessel + '%' OR "
            SqlStringAdressen &= " Name like '%' + @Suchschluessel + '%') AND"
        End If
        If txtSuchePLZ.Text.Trim.Length > 0 Then
            SqlStringAdressen &= " PLZ like @PLZ + '%' AND"
        End If
        If txtSucheOrt.Text.Trim.Length > 0 Then
            SqlStringAdressen &= " Ort like @Ort + '%' AND"
        End If
        ' The phone text may occur anywhere in any of Tel1 to Tel4, and the e-mail text below must
        ' be a prefix of one of EMail1 to EMail4.
        If txtSucheTel.Text.Trim.Length > 0 Then
            SqlStringAdressen &= " (Tel1 like '%' + @Tel + '%' OR"
            SqlStringAdressen &= " Tel2 like '%' + @Tel + '%' OR"
            SqlStringAdressen &= " Tel3 like '%' + @Tel + '%' OR"
            SqlStringAdressen &= " Tel4 like '%' + @Tel + '%') AND"
        End If
        If txtSucheEmail.Text.Trim.Length > 0 Then
            SqlStringAdressen &= " (EMail1 like @Email + '%' OR"
            SqlStringAdressen &= " EMail2 like @Email + '%' OR"
            SqlStringAdressen &= " EMail3 like @Email + '%' OR"
            SqlStringAdressen &= " EMail4 like @Email + '%') AND"
        End If
        If txtSucheZusatz.Text.Trim.Length > 0 Then
            SqlStringAdressen &= " (Zusatz1 like '%' + @Zusatz + '%' OR"
            SqlStringAdressen &= " Zusatz2 like '%' + @Zusatz + '%') AND"
        End If

        ' Unless cbMitGesp is checked, rows whose Gesperrt is '1' are hidden.
        If cbMitGesp.Checked = False Then
            SqlStringAdressen &= " Gesperrt <> '1' AND "
        End If

        SqlStringAdressen &= " AdressenId > 0 ORDER BY AdressenId "

    End Function
    ''' <summary>
    ''' Lists the sub-addresses of the address whose Suchschluessel is shown in lblSuchschluessel5,
    ''' within company gFirma. The first call sets up the grid.
    ''' </summary>
    Private Sub PopulateUnterAdressen()

        Cursor.Current = Cursors.AppStarting

        If bolFormatUnterAdressen = False Then

            TabPage6.Select()

            TabPage6.Controls.Add(DataGridUnterAdressen)
            DataGridUnterAdressen.Width = TabPage6.Width - 2 * lblCode5.Location.X
            ' The grid height is the tab height minus the label's Y position minus 60, and the
            ' grid starts 30 pixels below lblCode5.
            DataGridUnterAdressen.Height = TabPage6.Height - lblCode5.Location.Y - 60
            DataGridUnterAdressen.Location = New System.Drawing.Point(lblCode5.Location.X, lblCode5.Location.Y + 30)
            DataGridFormatieren(DataGridUnterAdressen)

            AddHandler DataGridUnterAdressen.Click, AddressOf DataGridUnterAdressen_Click
            AddHandler DataGridUnterAdressen.DoubleClick, AddressOf DataGridUnterAdressen_DoubleClick

            DataGridUnterAdressen.Show()

            bolFormatUnterAdressen = True

        End If

        ' Clears the displayed sub-address and code fields before reloading.
        lbAdresse.Text = ""
        txtCode5.Text = ""

        If myDatabase = "MSSQL" Then

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            Try

            SqlString = "SELECT mAdressen.Suchschluessel, mAdressenUnterAdressen.UnterAdressenCode, mAdressenUnterAdressen.UnterAdressenId "
            SqlString &= " From mAdressenUnterAdressen INNER JOIN mAdressen ON mAdressen.AdressenId = mAdressenUnterAdressen.UnterId Where "
            ' The scalar subquery needs the key to identify at most one address within gFirma. A
            ' key that matches no address gives an empty list.
            SqlString &= " mAdressenUnterAdressen.HauptID = (Select AdressenId from mAdressen Where Suchschluessel = @Suchschluessel"
            SqlString &= " And mAdressen.FirmaId = " & gFirma
            SqlString &= ")"
            SqlString &= " Order by mAdressen.Suchschluessel"

            Dim mySqlCommand As SqlCommand
            Dim mySqlDataAdapter As New SqlDataAdapter
            Dim mySqlDataReader As SqlDataReader

            mySqlDataAdapter = CreateSqlDataAdapter(SqlConnection1)
            mySqlDataAdapter.SelectCommand.CommandText = SqlString
            ' The key is trimmed and uppercased before it is compared.
            mySqlDataAdapter.SelectCommand.Parameters.AddWithValue("@Suchschluessel", Me.lblSuchschluessel5.Text.Trim.ToUpper)
            mySqlDataReader = mySqlDataAdapter.SelectCommand.ExecuteReader
            mySqlDataAdapter.SelectCommand.Connection.Close()

            Dim dataTable As New System.Data.DataTable()
            dataTable.Locale = CultureInfo.InvariantCulture

            ' There is no Catch here, so a query error propagates to the caller after the Finally
            ' block has closed the connection.
            Dim intdatatable As Integer = mySqlDataAdapter.Fill(dataTable)
            DataGridUnterAdressen.DataSource = dataTable

            If intdatatable = 0 Then
                ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf intdatatable > 1 Then
                ToolStripStatusLabel2.Text = intdatatable & " Einträge gefunden"
            Else
                ToolStripStatusLabel2.Text = intdatatable & " Eintrag gefunden"
            End If

            Finally
                SqlConnection1.Close()
            End Try

            ' Unlike the address grid, this formatting runs even when no rows were found.
            FormatDataGridUnterAdressen()

        ElseIf myDatabase = "Pervasive" Then


        End If

        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Lists the address groups of company gFirma, optionally narrowed by Code and Beschreibung
    ''' prefixes, ordered by Code.
    ''' </summary>
    Private Sub PopulateAdressengruppen()

        Cursor.Current = Cursors.AppStarting


        If bolFormatAdressenGruppen = False Then

            TabPage7.Select()

            TabPage7.Controls.Add(DataGridAdressenGruppen)
            DataGridAdressenGruppen.Width = TabPage7.Width - 2 * lblCode6.Location.X
            ' The grid height subtracts twice the label's Y position plus 30, which leaves room
            ' below the grid.
            DataGridAdressenGruppen.Height = TabPage7.Height - 2 * lblCode6.Location.Y - 30
            DataGridAdressenGruppen.Location = New System.Drawing.Point(lblCode6.Location.X, lblCode6.Location.Y + 30)
            DataGridFormatieren(DataGridAdressenGruppen)

            AddHandler DataGridAdressenGruppen.DoubleClick, AddressOf DataGridAdressenGruppen_DoubleClick

            DataGridAdressenGruppen.Show()

            bolFormatAdressenGruppen = True

        End If

        ' Both search texts are normalised through fncText before they are tested and used as
        ' parameters.
        txtSucheCode.Text = fncText(txtSucheCode.Text)
        txtSucheText.Text = fncText(txtSucheText.Text)

        If myDatabase = "MSSQL" Then

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            Try

            SqlString = "Select AdressenGruppenId, Code, " & _
                "Beschreibung From mAdressenGruppen Where "
            ' The FirmaID condition always comes first, so each optional filter can simply start
            ' with "And".
            SqlString &= "FirmaID = " & gFirma

            If txtSucheCode.Text.Trim.Length > 0 Then
                SqlString &= " And Code like @Code + '%'"
            End If
            If txtSucheText.Text.Trim.Length > 0 Then
                SqlString &= " And Beschreibung like @Beschreibung + '%'"
            End If

            SqlString &= " Order By Code"

            Dim mySqlCommand As SqlCommand
            Dim mySqlDataAdapter As New SqlDataAdapter
            Dim mySqlDataReader As SqlDataReader

            mySqlDataAdapter = CreateSqlDataAdapter(SqlConnection1)
            mySqlDataAdapter.SelectCommand.CommandText = SqlString
            mySqlDataAdapter.SelectCommand.Parameters.AddWithValue("@Code", txtSucheCode.Text.Trim)
            mySqlDataAdapter.SelectCommand.Parameters.AddWithValue("@Beschreibung", txtSucheText.Text.Trim)
            mySqlDataReader = mySqlDataAdapter.SelectCommand.ExecuteReader
            mySqlDataAdapter.SelectCommand.Connection.Close()

            Dim dataTable As New System.Data.DataTable()
            dataTable.Locale = CultureInfo.InvariantCulture

            Dim intdatatable As Integer = mySqlDataAdapter.Fill(dataTable)
            DataGridAdressenGruppen.DataSource = dataTable

            If intdatatable = 0 Then
                ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf intdatatable > 1 Then
                ToolStripStatusLabel2.Text = intdatatable & " Einträge gefunden"
            Else
                ToolStripStatusLabel2.Text = intdatatable & " Eintrag gefunden"
            End If

            Finally
                SqlConnection1.Close()
            End Try

            FormatDataGridAdressenGruppen()

        ElseIf myDatabase = "Pervasive" Then


        End If

        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Searches remarks by text. On the first call it stacks the controls on TabPage4: the remark
    ''' box, the search row, the result grid and the txtBemerkungSuche box, with 30 pixel gaps
    ''' between them.
    ''' </summary>
    Private Sub PopulateBemerkung()


        Cursor.Current = Cursors.AppStarting

        If bolFormatBemerkung = False Then

            TabPage4.Select()

            TabPage4.Controls.Add(DataGridBemerkung)
            ' The remark box gets a third of the tab height minus 70, e.g. a 610 pixel tab gives
            ' 203.33 - 70, which CInt rounds to 133. The grid and txtBemerkungSuche reuse this
            ' height.
            txtBemerkung.Height = CInt(TabPage4.Height / 3 - 70)

            lblSuchBem.Location = New System.Drawing.Point(lblSuchschluessel3.Location.X, txtBemerkung.Location.Y + txtBemerkung.Height + 30)
            txtSuchBem.Location = New System.Drawing.Point(txtBemerkung.Location.X, txtBemerkung.Location.Y + txtBemerkung.Height + 30)
            ' The delete-search button sits 8 pixels right of txtSuchBem, in the same row.
            btnDelSucheBem.Location = New System.Drawing.Point(txtBemerkung.Location.X + txtSuchBem.Width + 8, txtBemerkung.Location.Y + txtBemerkung.Height + 30)

            DataGridBemerkung.Width = txtBemerkung.Width
            DataGridBemerkung.Height = txtBemerkung.Height
            DataGridBemerkung.Location = New System.Drawing.Point(txtBemerkung.Location.X, txtSuchBem.Location.Y + txtSuchBem.Height + 30)

            txtBemerkungSuche.Width = txtBemerkung.Width
            txtBemerkungSuche.Height = txtBemerkung.Height
            txtBemerkungSuche.Location = New System.Drawing.Point(txtBemerkung.Location.X, DataGridBemerkung.Location.Y + DataGridBemerkung.Height + 30)

            lblSuchschluesselSuche.Location = New System.Drawing.Point(lblSuchschluessel3.Location.X, DataGridBemerkung.Location.Y + DataGridBemerkung.Height + 30)

            DataGridFormatieren(DataGridBemerkung)

            AddHandler DataGridBemerkung.Click, AddressOf DataGridBemerkung_Click
            AddHandler DataGridBemerkung.DoubleClick, AddressOf DataGridBemerkung_DoubleClick

            DataGridBemerkung.Show()
            bolFormatBemerkung = True

        End If

        If myDatabase = "MSSQL" Then

            ' Queries only when search text is entered. Otherwise the grid is unbound and the
            ' status label keeps its previous text.
            If txtSuchBem.Text.Trim.Length > 0 Then

                SqlConnection1.ConnectionString = myConnectionString
                SqlConnection1.Open()
                Try

                SqlString = "Select mAdressen.AdressenId, mAdressen.Suchschluessel, mAdressenBemerkung.Bemerkung "
                SqlString &= " FROM mAdressenBemerkung INNER JOIN mAdressen ON mAdressen.AdressenId = mAdressenBemerkung.AdressenId"
                ' The search text may occur anywhere in the remark, and only remarks of company
                ' gFirma are returned.
                SqlString &= " Where mAdressenBemerkung.Bemerkung Like '%' + @Bemerkung + '%'"
                SqlString &= " And mAdressenBemerkung.FirmaID = " & gFirma
                SqlString &= " Order By mAdressen.Suchschluessel"

                Dim mySqlCommand As SqlCommand
                Dim mySqlDataAdapter As New SqlDataAdapter
                Dim mySqlDataReader As SqlDataReader

                mySqlDataAdapter = CreateSqlDataAdapter(SqlConnection1)
                mySqlDataAdapter.SelectCommand.CommandText = SqlString
                mySqlDataAdapter.SelectCommand.Parameters.AddWithValue("@Bemerkung", txtSuchBem.Text.Trim)
                mySqlDataReader = mySqlDataAdapter.SelectCommand.ExecuteReader
                mySqlDataAdapter.SelectCommand.Connection.Close()

                Dim dataTable As New System.Data.DataTable()
                dataTable.Locale = CultureInfo.InvariantCulture

                Dim intdatatable As Integer = mySqlDataAdapter.Fill(dataTable)
                DataGridBemerkung.DataSource = dataTable

                If intdatatable = 0 Then
                    ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
                ElseIf intdatatable > 1 Then
                    ToolStripStatusLabel2.Text = intdatatable & " Einträge gefunden"
                Else
                    ToolStripStatusLabel2.Text = intdatatable & " Eintrag gefunden"
                End If

                Finally
                    SqlConnection1.Close()
                End Try

                FormatDataGridBemerkung()

            Else
                DataGridBemerkung.DataSource = Nothing
            End If

        ElseIf myDatabase = "Pervasive" Then
        End If

        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Resets the caption, clears all six address search boxes and reloads. SqlStringAdressen then
    ''' applies only the sub-address and locked-row options plus AdressenId &gt; 0.
    ''' </summary>
    Private Sub btnAlle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlle.Click

        Text = "Adressen bearbeiten"
        txtSucheSuchschluessel.Text = ""
        txtSucheOrt.Text = ""
        txtSuchePLZ.Text = ""
        txtSucheZusatz.Text = ""
        txtSucheTel.Text = ""
        txtSucheEmail.Text = ""
        PopulateAdressen()
    End Sub

End Class
