' Loads rows of mPendenzenListe from SQL Server into the project and department tab grids, and
' builds the SELECT statements that decide which rows appear. A populate method sets its grid up
' once (placement, formatting, event handlers, sort defaults). It then asks one of the
' SqlStringPendenzenListe builders for a query, runs it through an adapter from
' CreateSqlDataAdapter into a DataTable bound to the grid, and reports the row count in the status
' bar. The builders write into the shared SqlString field, which the populate methods reuse as the
' adapter's command text. Filtering follows combo box selections and the gEigeneDaten flag, and
' data is loaded only when myDatabase is "MSSQL".
Imports System.Data.SqlClient
Imports System.Globalization
Imports Infragistics.Win.UltraWinGrid
Imports System
Imports Infragistics.Win
Imports System.Drawing.Printing
Imports GemBox.Document
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.VisualBasic.FileIO
Imports GemBox

Partial Public Class frmRapportePendenzenListe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the project tab grid. The first call places and wires the grid. Each call rebuilds the
    ''' query from the current project code and filter choice, records in intZeilenNr where the
    ''' searched code first appears, and rebinds the grid to a fresh DataTable.
    ''' </summary>
    Private Sub PopulateDataGridPendenzenPro()
        'Registerkarten - Referenz nach Id

        Cursor.Current = Cursors.AppStarting

        ' bolFormatDataGridPro limits this setup to the first call. Adding the handlers again on
        ' later calls would make each of them run twice per event.
        If bolFormatDataGridPro = False Then

            TabPage2.Select()
            TabPage2.Controls.Add(DataGridPendenzenPro)

            ' The grid is inset from the tab edges by the search label's offset on both sides and
            ' starts 30 pixels below the label. For example, a label at (8, 10) on a 600x400 tab
            ' gives a 584x350 grid at (8, 40).
            DataGridPendenzenPro.Width = TabPage2.Width - 2 * lbProSuche.Location.X
            DataGridPendenzenPro.Height = TabPage2.Height - 2 * lbProSuche.Location.Y - 30
            DataGridPendenzenPro.Location = New Point(lbProSuche.Location.X, lbProSuche.Location.Y + 30)

            ModuleTools.UltraGridFormatieren(DataGridPendenzenPro, True)

            AddHandler DataGridPendenzenPro.DoubleClick, AddressOf DataGridPendenzenPro_DoubleClick

            AddHandler DataGridPendenzenPro.KeyPress, AddressOf DataGridPendenzenPro_KeyPress

            AddHandler DataGridPendenzenPro.AfterSelectChange, AddressOf DataGridPendenzenPro_AfterSelectedChanged

            AddHandler DataGridPendenzenPro.AfterSortChange, AddressOf DataGridPendenzenPro_AfterSortChange

            ' Column moves on both grids go to the same handler.
            AddHandler DataGridPendenzenPro.AfterColPosChanged, AddressOf _AfterSizeColumnsChange

            DataGridPendenzenPro.Show()
            bolFormatDataGridPro = True

            ' intSortExpression must lie in 0..17 and strSortDirection must be "1" or "2". Other
            ' values fall back to 0 and "2", and this check runs only during first setup.
            If intSortExpression < 0 Or intSortExpression > 17 Then
                intSortExpression = 0
            End If

            If strSortDirection <> "1" And strSortDirection <> "2" Then
                strSortDirection = "2"
            End If

        End If

        ' Only the "MSSQL" setting loads data. With "Pervasive" or any other value, the grid keeps
        ' whatever it showed before.
        If myDatabase = "MSSQL" Then

            Dim conProcess As New SqlClient.SqlConnection
            Dim dtrProcess As SqlClient.SqlDataReader

            conProcess.ConnectionString = myConnectionString
            Try
            conProcess.Open()

            ' The builder both assigns the class field SqlString and returns it, so the later
            ' command text is this same statement.
            SqlString = SqlStringPendenzenListePro()

            Dim objProcess As New SqlDataAdapter
            Dim TableData As DataTable


            ' When a project code is typed, the query is first read row by row to find where that
            ' code sits in the result.
            If cmbProjektCodeSuche.Text.Trim.Length > 0 Then

                Dim cmdSuch As New SqlCommand

                Try
                    'lesen
                    cmdSuch.Connection = conProcess
                    cmdSuch.CommandText = SqlString

                    dtrProcess = cmdSuch.ExecuteReader
                    ' intZeilenNr ends as the zero-based index of the first row whose column 1
                    ' matches the search text, or as the total row count when nothing matches. For
                    ' example, a match in the third row leaves 2.
                    intZeilenNr = 0

                    Do While dtrProcess.Read
                        ' GetString throws on a NULL code, which the left outer join to mProjekte
                        ' yields for rows without a project. The Catch then shows the message and
                        ' the scan stops.
                        If dtrProcess.GetString(1).Trim = cmbProjektCodeSuche.Text.Trim Then
                            Exit Do
                        End If
                        intZeilenNr = intZeilenNr + 1
                    Loop

                    ' The reader is closed before the adapter reuses the same connection, since by
                    ' default a SqlConnection allows only one open reader at a time.
                    dtrProcess.Close()

                Catch myException As Exception
                    If dtrProcess IsNot Nothing Then dtrProcess.Close()
                    MsgBox(myException.Message, MsgBoxStyle.Critical, "SIEMI")

                End Try
            End If

            ' Only the adapter's select text is replaced with the built query; its insert, update
            ' and delete commands are not used here.
            objProcess = CreateSqlDataAdapter(conProcess)
            objProcess.SelectCommand.CommandText = SqlString
            ' The reader from this call is not kept. Closing the connection right after leaves it
            ' closed, and Fill then opens and closes it on its own.
            objProcess.SelectCommand.ExecuteReader()
            objProcess.SelectCommand.Connection.Close()

            TableData = New DataTable
            TableData.Locale = CultureInfo.InvariantCulture

            ' Fill returns the number of rows it added, which drives the status text below.
            Dim i As Integer = objProcess.Fill(TableData)
            DataGridPendenzenPro.DataSource = TableData

            ' Status wording: 0 gives "Keine Einträge gefunden", 1 gives the singular, and 2 or
            ' more give "n Einträge gefunden".
            If i = 0 Then
                ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf i > 1 Then
                ToolStripStatusLabel2.Text = i & " Einträge gefunden"
            Else
                ToolStripStatusLabel2.Text = i & " Eintrag gefunden"

            End If

            'Connection und Command geöffnet, noch schliessen.
            conProcess.Close()

            ' Here the columns are formatted even for an empty result, unlike on the department
            ' tab.
            FormatDataGridPendenzenListePro()

            Finally
                conProcess.Dispose()
            End Try

        ElseIf myDatabase = "Pervasive" Then
        End If

        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Follows the same flow as the project tab, using TabPage3, lbAbtSuche and
    ''' DataGridPendenzenAbt, without the position search before loading.
    ''' </summary>
    Private Sub PopulateDataGridPendenzenAbt()
        'Registerkarten - Referenz nach Id

        Cursor.Current = Cursors.AppStarting

        If bolFormatDataGridAbt = False Then

            TabPage3.Select()
            TabPage3.Controls.Add(DataGridPendenzenAbt)

            DataGridPendenzenAbt.Width = TabPage3.Width - 2 * lbAbtSuche.Location.X
            DataGridPendenzenAbt.Height = TabPage3.Height - 2 * lbAbtSuche.Location.Y - 30
            DataGridPendenzenAbt.Location = New Point(lbAbtSuche.Location.X, lbAbtSuche.Location.Y + 30)

            ModuleTools.UltraGridFormatieren(DataGridPendenzenAbt, True)

            AddHandler DataGridPendenzenAbt.DoubleClick, AddressOf DataGridPendenzenAbt_DoubleClick

            AddHandler DataGridPendenzenAbt.KeyPress, AddressOf DataGridPendenzenAbt_KeyPress

            AddHandler DataGridPendenzenAbt.AfterSelectChange, AddressOf DataGridPendenzenAbt_AfterSelectedChanged

            AddHandler DataGridPendenzenAbt.AfterSortChange, AddressOf DataGridPendenzenAbt_AfterSortChange

            AddHandler DataGridPendenzenAbt.AfterColPosChanged, AddressOf _AfterSizeColumnsChange

            DataGridPendenzenAbt.Show()
            bolFormatDataGridAbt = True

            If intSortExpression < 0 Or intSortExpression > 17 Then
                intSortExpression = 0
            End If

            If strSortDirection <> "1" And strSortDirection <> "2" Then
                strSortDirection = "2"
            End If

        End If

        If myDatabase = "MSSQL" Then

            Dim conProcess As New SqlClient.SqlConnection

            conProcess.ConnectionString = myConnectionString
            Try
            conProcess.Open()

            SqlString = SqlStringPendenzenListeAbt()

            Dim objProcess As New SqlDataAdapter
            Dim TableData As DataTable

            objProcess = CreateSqlDataAdapter(conProcess)
            objProcess.SelectCommand.CommandText = SqlString
            objProcess.SelectCommand.ExecuteReader()
            objProcess.SelectCommand.Connection.Close()

            TableData = New DataTable
            TableData.Locale = CultureInfo.InvariantCulture

            Dim i As Integer = objProcess.Fill(TableData)
            DataGridPendenzenAbt.DataSource = TableData

            If i = 0 Then
                ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf i > 1 Then
                ToolStripStatusLabel2.Text = i & " Einträge gefunden"
            Else
                ToolStripStatusLabel2.Text = i & " Eintrag gefunden"

            End If

            'Connection und Command geöffnet, noch schliessen.
            conProcess.Close()

            ' Column formatting is skipped when the query returned no rows.
            If i > 0 Then
                FormatDataGridPendenzenListeAbt()
            End If

            Finally
                conProcess.Dispose()
            End Try

        ElseIf myDatabase = "Pervasive" Then

        End If

        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Builds an adapter on the given connection with select, insert, update and delete commands
    ''' for mPendenzenListe. AddWithKey makes Fill also bring the result's key information into the
    ''' table. Callers overwrite the select text, so the SELECT below is only a default.
    ''' </summary>
    Public Function CreateSqlDataAdapter(ByVal connection As SqlConnection) As SqlDataAdapter
        Dim adapter As SqlDataAdapter = New SqlDataAdapter

        ' Entweder XSD oder nachfolgenden Befehl:
        adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey

        adapter.SelectCommand = New SqlCommand("SELECT PendenzenListeId FROM mPendenzenListe", connection)

        adapter.InsertCommand = New SqlCommand("INSERT INTO mPendenzenListe (PendenzenListeId, PendenzArtenId) VALUES (@PendenzenListeId, @PendenzArtenId)", connection)

        adapter.UpdateCommand = New SqlCommand("UPDATE mPendenzenListe SET PendenzArtenId = @PendenzArtenId WHERE PendenzenListeId = @oldPendenzenListeId", connection)

        adapter.DeleteCommand = New SqlCommand("DELETE FROM mPendenzenListe WHERE PendenzenListeId = @PendenzenListeId", connection)

        adapter.InsertCommand.Parameters.Add("@PendenzenListeId", SqlDbType.Int, 0, "PendenzenListeId")
        adapter.InsertCommand.Parameters.Add("@PendenzArtenId", SqlDbType.Int, 0, "PendenzArtenId")

        adapter.UpdateCommand.Parameters.Add("@PendenzenListeId", SqlDbType.Int, 0, "PendenzenListeId")
        adapter.UpdateCommand.Parameters.Add("@PendenzArtenId", SqlDbType.Int, 30, "PendenzArtenId")

        ' Update and delete locate the row by its id as first loaded (DataRowVersion.Original). A
        ' row whose id was edited in the table is therefore still matched by its old key.
        Dim parameter As SqlParameter = adapter.UpdateCommand.Parameters.Add("@oldPendenzenListeId", SqlDbType.Int, 0, "PendenzenListeId")
        parameter.SourceVersion = DataRowVersion.Original

        ' Parameters for the DeleteCommand of the adapter.
        parameter = adapter.DeleteCommand.Parameters.Add("@PendenzenListeId", SqlDbType.Int, 0, "PendenzenListeId")
        parameter.SourceVersion = DataRowVersion.Original

        CreateSqlDataAdapter = adapter
    End Function
    ''' <summary>
    ''' Builds the query for items of one employee abbreviation. Every branch ends in a WHERE clause
    ''' that includes L.Status = '0', which is why the closing gEigeneDaten condition can start with
    ''' AND.
    ''' </summary>
    Private Function SqlStringPendenzenListeMit() As String

        SqlString = "SELECT L.PendenzenListeId, P.ProjekteCode, P.ProjekteNummer, A.Art, L.Jahr, L.FallNr, M.Kurzzeichen, L.Kommentar, L.DatumEingang, L.DatumErfassung, L.DatumFrist, L.Prioritaet, L.DatumErledigt, L.Monat2, L.Monat1, L.WiederholungAnzMte, L.UpdatedDate, L.DatumNeu, L.AusblendenNachTage, T.AbteilungName, L.ProzentErledigt, L.gelesen, M2.Kurzzeichen, L.FristIntern, L.Dauer "

        ' The inner join drops items whose PendenzArtenId has no matching kind. The outer joins
        ' keep items without an employee, responsible person, project or department, with those
        ' columns returned as NULL.
        SqlString += " from mPendenzenListe L inner Join mPendenzArten as A on L.PendenzArtenId = A.PendenzArtenId "
        SqlString += " left outer join mMitarbeiter M on L.MitarbeiterId = M.MitarbeiterId "
        SqlString += " Left outer join mMitarbeiter M2 on L.VerantwortlicherId = M2.MitarbeiterId  "
        SqlString += " left outer join mProjekte P on L.ProjekteId = P.ProjekteId "
        SqlString += " left outer join mAbteilung T on L.AbteilungId = T.AbteilungId "

        If cmbKurzzeichen.Text.Trim.Length > 0 Then

            ' Apostrophes in the entered text are doubled so the value stays one string literal.
            SqlString += " Where M.Kurzzeichen = '" & cmbKurzzeichen.Text.Trim.Replace("'", "''") & "'"

            ' Filter choice: index 1 keeps items without a done date or done within the last
            ' AusblendenNachTage days, index 2 also limits them to due items, any other index shows
            ' all items with status '0'.
            If cmbWelchePendenzen.SelectedIndex = 1 Then

                SqlString += " AND (L.DatumErledigt Is Null "
                ' A done item stays listed for AusblendenNachTage days after DatumErledigt. Done
                ' on the 10th with 5 days, it shows through the 15th and drops out on the 16th.
                ' Date.Today is inserted as text in the client's short date format, which the
                ' server parses with its own date settings.
                SqlString += " OR (L.DatumErledigt Is Not Null AND  '" & Date.Today & "' <= (DATEADD(Day, CONVERT(INT, L.AusblendenNachTage) , L.DatumErledigt))))"

            ElseIf cmbWelchePendenzen.SelectedIndex = 2 Then

                SqlString += " AND (L.DatumErledigt Is Null "
                SqlString += " OR (L.DatumErledigt Is Not Null AND  '" & Date.Today & "' <= (DATEADD(Day, CONVERT(INT, L.AusblendenNachTage) , L.DatumErledigt))))"

                ' Index 2 also requires the deadline to fall within AnzeigeTageVorher days from
                ' today. With 3 days and DatumFrist on the 20th, the item appears from the 17th
                ' on. Items without a deadline always pass.
                SqlString += " And ((DATEADD (Day, CONVERT(INT, L.AnzeigeTageVorher), '" & Date.Today & "') >= L.DatumFrist) or L.DatumFrist is Null) "

            End If

            SqlString += " AND L.Status = '0'"

        ElseIf cmbWelchePendenzen.SelectedIndex = 1 Then

            SqlString += " Where (L.DatumErledigt Is Null "
            SqlString += " OR (L.DatumErledigt Is Not Null AND  '" & Date.Today & "' <= (DATEADD(Day, CONVERT(INT, L.AusblendenNachTage) , L.DatumErledigt))))"
            SqlString += " AND L.Status = '0'"

        ElseIf cmbWelchePendenzen.SelectedIndex = 2 Then

            SqlString += " Where (L.DatumErledigt Is Null "

            ' Without an abbreviation, index 2 keeps only items with no done date that fall inside
            ' the deadline window. The AusblendenNachTage grace period for done items is not part
            ' of this branch.
            SqlString += " And ((DATEADD (Day, CONVERT(INT, L.AnzeigeTageVorher), '" & Date.Today & "') >= L.DatumFrist) or L.DatumFrist is Null)) "
            SqlString += " AND L.Status = '0'"

        Else

            ' Any other selection, including -1 when nothing is selected, shows all items with
            ' status '0'.
            SqlString += " Where L.Status = '0'"

        End If

        If gEigeneDaten = True Then
            ' This condition is appended whichever branch ran, so an abbreviation that already
            ' filtered the query appears twice without changing the result.
            SqlString += " AND M.Kurzzeichen = '" & cmbKurzzeichen.Text.Trim.Replace("'", "''") & "'"
        End If

        Return SqlString

    End Function
    ''' <summary>
    ''' Builds the project tab query. An empty code or "ALLE" means no project restriction, leaving
    ''' only the filter choice from cmbWelchePendenzen2.
    ''' </summary>
    Private Function SqlStringPendenzenListePro() As String

        ' PopulateDataGridPendenzenPro compares column 1 of this SELECT with the project code, so
        ' ProjekteCode must stay second in the column list.
        SqlString = "SELECT L.PendenzenListeId, P.ProjekteCode, P.ProjekteNummer, A.Art, L.Jahr, L.FallNr, M.Kurzzeichen, L.Kommentar, L.DatumEingang, L.DatumErfassung, L.DatumFrist, L.Prioritaet, L.DatumErledigt, L.Monat2, L.Monat1, L.WiederholungAnzMte, L.UpdatedDate, L.DatumNeu, L.AusblendenNachTage, T.AbteilungName, L.ProzentErledigt, L.gelesen, M2.Kurzzeichen, L.FristIntern, L.Dauer "

        SqlString += " from mPendenzenListe L inner Join mPendenzArten as A on L.PendenzArtenId = A.PendenzArtenId "
        SqlString += " left outer join mMitarbeiter M on L.MitarbeiterId = M.MitarbeiterId "
        SqlString += " Left outer join mMitarbeiter M2 on L.VerantwortlicherId = M2.MitarbeiterId  "
        SqlString += " left outer join mProjekte P on L.ProjekteId = P.ProjekteId "
        SqlString += " left outer join mAbteilung T on L.AbteilungId = T.AbteilungId "

        If cmbProjektCodeSuche.Text.Trim.Length > 0 And cmbProjektCodeSuche.Text.Trim <> "ALLE" Then

            SqlString += " Where P.ProjekteCode = '" & cmbProjektCodeSuche.Text.Trim.Replace("'", "''") & "'"

            If cmbWelchePendenzen2.SelectedIndex = 1 Then

                SqlString += " AND (L.DatumErledigt Is Null "
                SqlString += " OR (L.DatumErledigt Is Not Null AND  '" & Date.Today & "' <= (DATEADD(Day, CONVERT(INT, L.AusblendenNachTage) , L.DatumErledigt))))"

            ElseIf cmbWelchePendenzen2.SelectedIndex = 2 Then

                SqlString += " AND (L.DatumErledigt Is Null "
                SqlString += " OR (L.DatumErledigt Is Not Null AND  '" & Date.Today & "' <= (DATEADD(Day, CONVERT(INT, L.AusblendenNachTage) , L.DatumErledigt))))"

                SqlString += " And ((DATEADD (Day, CONVERT(INT, L.AnzeigeTageVorher), '" & Date.Today & "') >= L.DatumFrist) or L.DatumFrist is Null) "

            End If

            SqlString += " AND L.Status = '0'"

        ElseIf cmbWelchePendenzen2.SelectedIndex = 1 Then

            SqlString += " Where (L.DatumErledigt Is Null "
            SqlString += " OR (L.DatumErledigt Is Not Null AND  '" & Date.Today & "' <= (DATEADD(Day, CONVERT(INT, L.AusblendenNachTage) , L.DatumErledigt))))"
            SqlString += " AND L.Status = '0'"

        ElseIf cmbWelchePendenzen2.SelectedIndex = 2 Then

            SqlString += " Where (L.DatumErledigt Is Null "

            SqlString += " And ((DATEADD (Day, CONVERT(INT, L.AnzeigeTageVorher), '" & Date.Today & "') >= L.DatumFrist) or L.DatumFrist is Null)) "
            SqlString += " AND L.Status = '0'"

        Else

            SqlString += " Where L.Status = '0'"

        End If

        If gEigeneDaten = True Then

            ' With gEigeneDaten set, only items assigned to the id that MitarbeiterIdLesen returns
            ' for gKurzz remain. That value is concatenated without quotes.
            SqlString += " And L.MitarbeiterId = " & MitarbeiterIdLesen(gKurzz)

        End If

        Return SqlString

    End Function
    ''' <summary>
    ''' Builds the department tab query from cmbAbteilung3 and cmbWelchePendenzen3, using the same
    ''' branch pattern as the other builders.
    ''' </summary>
    Private Function SqlStringPendenzenListeAbt() As String

        SqlString = "SELECT L.PendenzenListeId, P.ProjekteCode, P.ProjekteNummer, A.Art, L.Jahr, L.FallNr, M.Kurzzeichen, L.Kommentar, L.DatumEingang, L.DatumErfassung, L.DatumFrist, L.Prioritaet, L.DatumErledigt, L.Monat2, L.Monat1, L.WiederholungAnzMte, L.UpdatedDate, L.DatumNeu, L.AusblendenNachTage, T.AbteilungName, L.ProzentErledigt, L.gelesen, M2.Kurzzeichen, L.FristIntern, L.Dauer "

        SqlString += " from mPendenzenListe L inner Join mPendenzArten as A on L.PendenzArtenId = A.PendenzArtenId "
        SqlString += " left outer join mMitarbeiter M on L.MitarbeiterId = M.MitarbeiterId "
        SqlString += " Left outer join mMitarbeiter M2 on L.VerantwortlicherId = M2.MitarbeiterId  "
        SqlString += " left outer join mProjekte P on L.ProjekteId = P.ProjekteId "
        SqlString += " left outer join mAbteilung T on L.AbteilungId = T.AbteilungId "

        If cmbAbteilung3.Text.Trim.Length > 0 Then

            SqlString += " Where T.AbteilungName = '" & cmbAbteilung3.Text.Trim.Replace("'", "''") & "' "

            If cmbWelchePendenzen3.SelectedIndex = 1 Then

                SqlString += " AND (L.DatumErledigt Is Null "
                SqlString += " OR (L.DatumErledigt Is Not Null AND  '" & Date.Today & "' <= (DATEADD(Day, CONVERT(INT, L.AusblendenNachTage) , L.DatumErledigt))))"

            ElseIf cmbWelchePendenzen3.SelectedIndex = 2 Then

                SqlString += " AND (L.DatumErledigt Is Null "
                SqlString += " OR (L.DatumErledigt Is Not Null AND  '" & Date.Today & "' <= (DATEADD(Day, CONVERT(INT, L.AusblendenNachTage) , L.DatumErledigt))))"

                SqlString += " And ((DATEADD (Day, CONVERT(INT, L.AnzeigeTageVorher), '" & Date.Today & "') >= L.DatumFrist) or L.DatumFrist is Null) "

            End If

            SqlString += " AND L.Status = '0'"

        ElseIf cmbWelchePendenzen3.SelectedIndex = 1 Then

            SqlString += " Where (L.DatumErledigt Is Null "
            SqlString += " OR (L.DatumErledigt Is Not Null AND  '" & Date.Today & "' <= (DATEADD(Day, CONVERT(INT, L.AusblendenNachTage) , L.DatumErledigt))))"
            SqlString += " AND L.Status = '0'"

        ElseIf cmbWelchePendenzen3.SelectedIndex = 2 Then

            SqlString += " Where (L.DatumErledigt Is Null "
            SqlString += " And ((DATEADD (Day, CONVERT(INT, L.AnzeigeTageVorher), '" & Date.Today & "') >= L.DatumFrist) or L.DatumFrist is Null)) "

            SqlString += " AND L.Status = '0'"

        Else

            SqlString += " Where L.Status = '0'"

        End If

        If gEigeneDaten = True Then
            ' With gEigeneDaten set, results are limited to the department in
            ' strAbteilungMitarbeiter, and If(..., "") turns Nothing into an empty string before
            ' Replace. If cmbAbteilung3 names a different department, both conditions must hold,
            ' so no rows come back.
            SqlString += " And T.AbteilungName = '" & If(strAbteilungMitarbeiter, "").Replace("'", "''") & "' "

        End If


        Return SqlString

    End Function
End Class
