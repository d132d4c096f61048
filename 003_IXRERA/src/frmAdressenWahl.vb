' Shows a searchable grid of addresses from the mAdressen table and returns the chosen address's
' id to the caller in intAdrWahlId. On load, window size, window state and eight column widths are
' read from the user's registry key Software\IXRERA\AdressenWahl, with fixed defaults if they
' can't be read; on closing they are written back. PopulateAdressen builds the grid on its first
' call, then reloads it on every change to the three search boxes: SqlStringAdressen builds the
' WHERE clause and SuchParameterSetzen adds the matching parameters, so the two must test the same
' boxes in the same way. After a new address is entered through frmAdressen, ZeileMarkieren reruns
' the same query to find and select that address's row.
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System

Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing
Imports System.Globalization

Public Class frmAdressenWahl

    ''' <summary>
    ''' Column widths indexed 1 to 8, matching grid columns 1 to 8; index 0 is unused because grid
    ''' column 0 (AdressenId) is hidden.
    ''' </summary>
    Private intSpalten(8) As Integer

    ''' <summary>
    ''' False until PopulateAdressen has added, sized and formatted the grid once; it keeps later
    ''' reloads from adding the grid or its double-click handler again.
    ''' </summary>
    Dim bolFormatAdressen As Boolean
    Dim bolNeuAdressen As Boolean

    Dim SQLString As String

    ''' <summary>
    ''' Created in code rather than the designer, so PopulateAdressen adds it to the form and the
    ''' Resize handler keeps sizing it.
    ''' </summary>
    Private DataGridAdressen As New DataGridView

    ' Gewählte Adresse
    Public intAdrWahlId As Integer

    '#Region "DormeZo Datenbank Variablen"
    Private SqlConnection1 As New SqlConnection

    ' Laden der Form 
    Private Sub frmAdressenWahl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim intWidth As Integer
        Dim intHeight As Integer
        Dim intWindowState As Integer

        ' Register testen
        If funcRegistry("CurrentUser", "AdressenWahl", "Left", "IXRERA") Then

            ' Werte aus Registry lesen
            Dim regKey As Microsoft.Win32.RegistryKey

            ' Opened writable, although this method only reads from it.
            regKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AdressenWahl", True)

            ' Any error from here on, such as a missing value or a value that won't convert to
            ' Integer, jumps to the defaults below. If funcRegistry returns False, execution falls
            ' through to the same defaults.
            On Error GoTo MyERR1
            intWidth = regKey.GetValue("Width")
            intHeight = regKey.GetValue("Height")
            intWindowState = regKey.GetValue("WindowState")

            intSpalten(1) = regKey.GetValue("Spalte1w")
            intSpalten(2) = regKey.GetValue("Spalte2w")
            intSpalten(3) = regKey.GetValue("Spalte3w")
            intSpalten(4) = regKey.GetValue("Spalte4w")
            intSpalten(5) = regKey.GetValue("Spalte5w")
            intSpalten(6) = regKey.GetValue("Spalte6w")
            intSpalten(7) = regKey.GetValue("Spalte7w")
            intSpalten(8) = regKey.GetValue("Spalte8w")

            regKey.Close()
            regKey = Nothing
            GoTo MyEXIT

        End If


MyERR1:
        ' WindowState 2 means Normal in the Select Case below, the same code the Closing handler
        ' writes.
        intWidth = 800
        intHeight = 600
        intWindowState = 2

        intSpalten(1) = 200
        intSpalten(2) = 200
        intSpalten(3) = 200
        intSpalten(4) = 50
        intSpalten(5) = 200
        intSpalten(6) = 20
        intSpalten(7) = 100
        intSpalten(8) = 200

MyEXIT:

        ' The Select Case maps the stored code back: 0 Maximized, 1 Minimized, 2 or anything else
        ' Normal.
        Me.Width = intWidth
        Me.Height = intHeight


        Select Case intWindowState
            Case 0
                Me.WindowState = FormWindowState.Maximized
            Case 1
                Me.WindowState = FormWindowState.Minimized
            Case 2
                Me.WindowState = FormWindowState.Normal
            Case Else
                Me.WindowState = FormWindowState.Normal
        End Select

        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel3.Text = ""

        ' Each status label gets about a third of the form width; at the default width of 800 that
        ' is Math.Round(266.67) - 10 = 257.
        ToolStripStatusLabel1.Width = CInt(Math.Round(Me.Width / 3) - 10)
        ToolStripStatusLabel2.Width = CInt(Math.Round(Me.Width / 3) - 10)
        ToolStripStatusLabel3.Width = CInt(Math.Round(Me.Width / 3) - 10)


        ' The global menu right gmnuAdressen decides whether new addresses can be created from
        ' this dialog.
        If gmnuAdressen = True Then
            btnNeu.Enabled = True
        Else
            btnNeu.Enabled = False
        End If

        ' Form formatieren 
        bolFormatAdressen = False

        ' Adressen füllen
        PopulateAdressen()

    End Sub

    ' Form wird entladen
    Private Sub frmAdressenWahl_Closing(ByVal sender As Object, _
        ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Wert des DataGrid
        If DataGridAdressen.ColumnCount > 8 Then
            ' Widths are captured only when the grid has all nine columns, that is after a
            ' successful load; otherwise the widths read at load time are saved unchanged.
            intSpalten(1) = DataGridAdressen.Columns(1).Width
            intSpalten(2) = DataGridAdressen.Columns(2).Width
            intSpalten(3) = DataGridAdressen.Columns(3).Width
            intSpalten(4) = DataGridAdressen.Columns(4).Width
            intSpalten(5) = DataGridAdressen.Columns(5).Width
            intSpalten(6) = DataGridAdressen.Columns(6).Width
            intSpalten(7) = DataGridAdressen.Columns(7).Width
            intSpalten(8) = DataGridAdressen.Columns(8).Width
        End If

        'Zeigt wo sich Register und Unterschlüssel befinden
        Dim regKey As Microsoft.Win32.RegistryKey

        regKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AdressenWahl", True)

        Call regKey.SetValue("Top", Me.Top)
        Call regKey.SetValue("Left", Me.Left)
        ' While minimized, Width and Height hold the minimized size, so the restore bounds are
        ' saved instead.
        Call regKey.SetValue("Width", If(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds.Width, Me.Width))
        Call regKey.SetValue("Height", If(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds.Height, Me.Height))

        If Me.WindowState = FormWindowState.Maximized Then
            Call regKey.SetValue("WindowState", 0)
        Else
            ' A minimized window is stored as normal, so the dialog opens normal again.
            Call regKey.SetValue("WindowState", 2)
        End If

        Call regKey.SetValue("Spalte1w", intSpalten(1))
        Call regKey.SetValue("Spalte2w", intSpalten(2))
        Call regKey.SetValue("Spalte3w", intSpalten(3))
        Call regKey.SetValue("Spalte4w", intSpalten(4))
        Call regKey.SetValue("Spalte5w", intSpalten(5))
        Call regKey.SetValue("Spalte6w", intSpalten(6))
        Call regKey.SetValue("Spalte7w", intSpalten(7))
        Call regKey.SetValue("Spalte8w", intSpalten(8))

        regKey.Close()
        regKey = Nothing

    End Sub

    ' Abbrechen
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click

        ' Zero tells the caller that no address was chosen.
        intAdrWahlId = 0
        Me.Close()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    ' OK klicken
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim ind As Integer
        Dim strSuchschl As String
        Dim intSelRows As Integer

        ' CurrentCellAddress.Y is -1 when there is no current cell.
        ind = DataGridAdressen.CurrentCellAddress.Y
        intSelRows = DataGridAdressen.SelectedRows.Count

        ' If rows are selected but there is no current cell, row 0 is made current and selected so
        ' that it can be returned.
        If ind < 0 And intSelRows > 0 Then
            ind = 0
            DataGridAdressen.CurrentCell = DataGridAdressen.Rows(0).Cells.Item(1)
            DataGridAdressen.Rows(0).Selected = True
        End If

        If ind >= 0 Then
            ' Column 1 holds Suchschluessel, the second field in SqlStringAdressen's SELECT; the
            ' id is then found from that search key by AdressenIdLesen.
            strSuchschl = DataGridAdressen.Item(1, ind).Value
            intAdrWahlId = AdressenIdLesen(strSuchschl)

            ' Form Schliessen
            Me.Close()
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Else
            MsgBox("Bitte Adresse wählen!", MsgBoxStyle.Critical + MsgBoxStyle.ApplicationModal, "SIEMI Fehlermeldung!")

            ' Leaving DialogResult at None after the message means the dialog reports no result,
            ' and the user can pick again.
            Me.DialogResult = Windows.Forms.DialogResult.None

        End If

    End Sub

    ' Adressen Parameter aktualisieren
    Private Sub PopulateAdressen()

        If bolFormatAdressen = False Then

            ' One-time setup: the grid is sized from the search label's position, for example 800
            ' - 3 * 12 = 764 wide when the label sits at X 12, and placed 30 pixels below that
            ' label.
            Me.Controls.Add(DataGridAdressen)

            'Setzt die Größe des Grids in Abhängigkeit der FormGröße 
            DataGridAdressen.Width = Me.Width - 3 * lblSuchschl.Location.X
            DataGridAdressen.Height = Me.Height - 3 * lblSuchschl.Location.Y - 4 * StatusStrip1.Height
            DataGridAdressen.Location = New Point(lblSuchschl.Location.X, lblSuchschl.Location.Y + 30)

            DataGridFormatieren(DataGridAdressen)

            ' Double-clicking a row acts as OK.
            AddHandler DataGridAdressen.DoubleClick, AddressOf DataGridAdressen_DoubleClick

            DataGridAdressen.Show()

            bolFormatAdressen = True

        End If


        If myDatabase = "MSSQL" Then

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            Try

                ' The query text replaces the adapter's default SELECT; SuchParameterSetzen must
                ' then add exactly the parameters that this text refers to.
                SQLString = SqlStringAdressen()

                Dim mySqlDataAdapter As New SqlDataAdapter
                mySqlDataAdapter = CreateSqlDataAdapter(SqlConnection1)
                mySqlDataAdapter.SelectCommand.CommandText = SQLString
                SuchParameterSetzen(mySqlDataAdapter.SelectCommand)

                mySqlDataAdapter.SelectCommand.ExecuteReader()
                mySqlDataAdapter.SelectCommand.Connection.Close()

                Dim mySQLDataTable As New DataTable
                mySQLDataTable.Locale = CultureInfo.InvariantCulture


                ' Fill the DataTable.
                Dim intFillCount As Integer
                ' Fill runs the SelectCommand with the current parameters; with AddWithKey the
                ' table also gets the key information from mAdressen.
                intFillCount = mySqlDataAdapter.Fill(mySQLDataTable)
                DataGridAdressen.DataSource = mySQLDataTable

                ' The count picks the wording: 0 gives "Keine Adressen gefunden" and resets
                ' gIntRow, 1 uses the singular, more than 1 the plural.
                If intFillCount = 0 Then
                    ToolStripStatusLabel2.Text = "Keine Adressen gefunden"
                    gIntRow = 0
                ElseIf intFillCount > 1 Then
                    ToolStripStatusLabel2.Text = intFillCount & " Adressen gefunden"
                Else
                    ToolStripStatusLabel2.Text = intFillCount & " Adresse gefunden"
                End If

            Finally
                ' The Finally closes the connection even when the query throws.
                SqlConnection1.Close()
            End Try

            ' DataGridAdressen formatieren
            FormatDataGridAdressen()

        ElseIf myDatabase = "Pervasive" Then


        End If

    End Sub

    ' DataGrid Formatieren
    Private Sub FormatDataGridAdressen()

        With DataGridAdressen

            If DataGridAdressen.ColumnCount > 0 Then

                ' Column indexes follow the SELECT order in SqlStringAdressen: 0 AdressenId, 1
                ' Suchschluessel, 2 Name, 3 Strasse, 4 PLZ, 5 Ort, 6 Tel1B, 7 Tel1, 8 EMail1. The
                ' guard only checks for any columns, so it relies on that query always returning
                ' nine.
                .Columns(0).Visible = False

                .Columns(1).HeaderText = "Suchschluessel"
                .Columns(1).Width = intSpalten(1)

                .Columns(2).HeaderText = "Name"
                .Columns(2).Width = intSpalten(2)

                .Columns(3).HeaderText = "Strasse"
                .Columns(3).Width = intSpalten(3)

                .Columns(4).HeaderText = "PLZ"
                .Columns(4).Width = intSpalten(4)

                .Columns(5).HeaderText = "Ort"
                .Columns(5).Width = intSpalten(5)

                .Columns(6).HeaderText = "Tel"
                .Columns(6).Width = intSpalten(6)

                .Columns(7).HeaderText = ""
                .Columns(7).Width = intSpalten(7)

                .Columns(8).HeaderText = "E-Mail"
                .Columns(8).Width = intSpalten(8)

            End If

        End With

    End Sub

    ' Doppel Klick
    Private Sub DataGridAdressen_DoubleClick(sender As Object, e As EventArgs)

        ' Reuses the OK logic, so a double-click returns the current row's address and closes the
        ' dialog.
        btnOK_Click(sender, e)

    End Sub

    ' Suchtext geändert
    Private Sub txtSucheSuchschluessel_TextChanged(sender As Object, e As System.EventArgs) Handles txtSucheSuchschluessel.ValueChanged
        ' Each change to a search box queries the database again with all three filters.
        PopulateAdressen()
    End Sub

    ' PLZ geändert
    Private Sub txtSuchePLZ_TextChanged(sender As Object, e As System.EventArgs) Handles txtSuchePLZ.ValueChanged
        PopulateAdressen()

    End Sub

    ' Ort geändert
    Private Sub txtSucheOrt_TextChanged(sender As Object, e As System.EventArgs) Handles txtSucheOrt.ValueChanged
        PopulateAdressen()

    End Sub

    ' Alle Adressen anzeigen
    Private Sub btnAlle_Click(sender As Object, e As System.EventArgs) Handles btnAlle.Click

        ' Clearing all three boxes leaves SqlStringAdressen with only the AdressenId > 0
        ' condition, so every address is listed.
        txtSucheSuchschluessel.Text = ""
        txtSuchePLZ.Text = ""
        txtSucheOrt.Text = ""
        PopulateAdressen()

    End Sub

    ' Resize
    Private Sub frmAdressenWahl_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Setzt die Größe des Grids in Abhängigkeit der FormGröße 
        DataGridAdressen.Width = Me.Width - 3 * lblSuchschl.Location.X
        ' Uses the same formula as the first-time setup in PopulateAdressen, so the grid follows
        ' the form size.
        DataGridAdressen.Height = Me.Height - 3 * lblSuchschl.Location.Y - 4 * StatusStrip1.Height
        DataGridAdressen.Location = New Point(lblSuchschl.Location.X, lblSuchschl.Location.Y + 30)

    End Sub

    Private Sub btnNeu_Click(sender As Object, e As EventArgs) Handles btnNeu.Click

        Dim intFrmReturn As Integer

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        ' TopMost is turned off here and the new form is made topmost, so the new-address form
        ' stays in front of this dialog.
        Me.TopMost = False

        Dim frm As New frmAdressen

        frm.TopMost = True

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' gWoher tells the opened form that it was started from this dialog; it is cleared again
        ' at the end.
        gWoher = "AdressenWahl"

        ' Cleared before the form opens, so after OK a non-empty gAdressenWahl is a search key set
        ' during this call and is used to select that row in the reloaded grid.
        gAdressenWahl = ""

        intFrmReturn = frm.ShowDialog(Me)

        If intFrmReturn = Windows.Forms.DialogResult.OK Then

            frm.Dispose()

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
            Me.TopMost = True

            ' The list is reloaded on OK and on cancel alike.
            PopulateAdressen()

            If gAdressenWahl.Length > 0 Then
                ZeileMarkieren(gAdressenWahl)
            End If

        Else

            frm.Dispose()

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

            PopulateAdressen()

        End If

        gWoher = ""

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Returns an adapter with select, insert, update and delete commands for mAdressen over the
    ''' given connection; in this form only its SelectCommand is used, and PopulateAdressen replaces
    ''' its text.
    ''' </summary>
    Public Function CreateSqlDataAdapter(ByVal connection As SqlConnection) _
 As SqlDataAdapter

        ' MAdressen
        Dim SqlAdapter1 As New SqlDataAdapter

        SqlAdapter1.MissingSchemaAction = MissingSchemaAction.AddWithKey

        ' SQL Select Command
        SqlAdapter1.SelectCommand = New SqlCommand("SELECT AdressenID, Suchschluessel FROM mAdressen", connection)

        ' SQL Insert Commend
        SqlAdapter1.InsertCommand = New SqlCommand( _
            "INSERT INTO mAdressen (AdressenID, Suchschluessel) VALUES " & _
            "(@AdressenID, @Suchschluessel)", connection)

        SqlAdapter1.UpdateCommand = New SqlCommand( _
           "UPDATE mAdressen SET AdressenID = @AdressenID, Suchschluessel = @Suchschluessel " & _
           "WHERE AdressenID = @oldAdressenID", connection)

        SqlAdapter1.DeleteCommand = New SqlCommand( _
         "DELETE FROM mAdressen " & _
         "WHERE AdressenID = @AdressenID", connection)


        ' Declare parameters for the insert command.
        Dim workParam As SqlParameter

        workParam = SqlAdapter1.InsertCommand.Parameters.Add( _
            "@AdressenID", SqlDbType.Int, 0, "AdressenID")
        workParam = SqlAdapter1.InsertCommand.Parameters.Add( _
            "@Suchschluessel", SqlDbType.VarChar, 50, "Suchschluessel")

        ' Declare parameters for the update command.
        workParam = SqlAdapter1.UpdateCommand.Parameters.Add( _
            "@AdressenID", SqlDbType.Int, 0, "AdressenID")
        workParam = SqlAdapter1.UpdateCommand.Parameters.Add( _
            "@Suchschluessel", SqlDbType.VarChar, 50, "Suchschluessel")
        ' The old-key parameter reads the row's Original version, so an update can still find the
        ' row after AdressenID itself was changed.
        workParam = SqlAdapter1.UpdateCommand.Parameters.Add( _
            "@oldAdressenID", SqlDbType.Int, 0, "AdressenID")
        workParam.SourceVersion = DataRowVersion.Original

        workParam = SqlAdapter1.DeleteCommand.Parameters.Add( _
             "@AdressenID", SqlDbType.Int, 0, "AdressenID")
        ' Delete also matches on the Original key value, the id the row had when it was loaded.
        workParam.SourceVersion = DataRowVersion.Original

        Return SqlAdapter1
    End Function

    '#Region "Zeile markieren"
    Private Sub ZeileMarkieren(ByVal strSuche As String)

        If strSuche.Length > 0 Then

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()

            ' Runs the same filtered query as the grid, ordered by Suchschluessel, so a record's
            ' position in the reader equals its row index in the grid.
            SQLString = SqlStringAdressen()

            Dim SQLCommand1 As New SqlCommand
            Dim SQLDataReader1 As SqlDataReader
            Dim SQLException As Exception

            Dim intZeile As Integer = Nothing
            Dim intGridCount As Integer

            Try

                SQLCommand1.Connection = SqlConnection1
                SQLCommand1.CommandText = SQLString
                SuchParameterSetzen(SQLCommand1)

                SQLDataReader1 = SQLCommand1.ExecuteReader()

                intZeile = 0
                Do While SQLDataReader1.Read
                    ' Field 1 is Suchschluessel. If nothing matches, the loop ends with intZeile
                    ' equal to the number of rows read, which is not less than the grid count, so
                    ' no row is selected.
                    If SQLDataReader1.GetString(1) = strSuche Then
                        Exit Do
                    End If
                    intZeile += 1
                Loop

                SQLDataReader1.Close()

            Catch SQLException

                ' On a query error the message is shown and the connection closed before leaving,
                ' so the grid selection stays unchanged.
                MsgBox(SQLException.Message, MsgBoxStyle.Critical + MsgBoxStyle.ApplicationModal, "DormeZo")
                SqlConnection1.Close()
                Exit Sub

            End Try

            SqlConnection1.Close()

            ' Anzahl Datensätze
            intGridCount = Me.DataGridAdressen.BindingContext.Item(Me.DataGridAdressen.DataSource, Me.DataGridAdressen.DataMember).Count

            ' Zeile Markieren
            If intZeile < intGridCount Then
                DataGridAdressen.CurrentCell = DataGridAdressen.Rows(intZeile).Cells(1)
                DataGridAdressen.Rows(intZeile).Selected = True
                DataGridAdressen.ResumeLayout()
            End If

        End If

    End Sub

    Private Function SqlStringAdressen() As String

        Dim strSqlString As String = Nothing

        strSqlString = "SELECT AdressenId,Suchschluessel, Name, Strasse, PLZ, Ort, Tel1B, Tel1, EMail1" & _
                        " FROM mAdressen WHERE"

        If txtSucheSuchschluessel.Text.Trim.Length > 0 Then
            ' A single parameter is matched against both the search key and the name.
            strSqlString = strSqlString & _
                            " (Suchschluessel like @Suchschluessel OR " & _
                            " Name like @Suchschluessel) AND"
        End If

        If txtSuchePLZ.Text.Trim.Length > 0 Then
            strSqlString = strSqlString & _
                            " PLZ like @PLZ AND"
        End If

        If txtSucheOrt.Text.Trim.Length > 0 Then
            strSqlString = strSqlString & _
                            " Ort like @Ort AND"
        End If

        strSqlString = strSqlString & _
                        " AdressenId > 0 ORDER BY Suchschluessel"

        Return strSqlString

    End Function

    ' Suchparameter setzen
    Private Sub SuchParameterSetzen(ByVal cmd As SqlCommand)

        ' Clears earlier parameters so that a command used again never holds duplicates or
        ' parameters for boxes that are now empty.
        cmd.Parameters.Clear()

        If txtSucheSuchschluessel.Text.Trim.Length > 0 Then
            ' The search key is wrapped as %text% and matches anywhere, while PLZ and Ort below
            ' only get a trailing %, so "80" matches postcodes starting with 80, such as 80331.
            cmd.Parameters.Add("@Suchschluessel", SqlDbType.VarChar, 100).Value = "%" & txtSucheSuchschluessel.Text.Trim & "%"
        End If

        If txtSuchePLZ.Text.Trim.Length > 0 Then
            cmd.Parameters.Add("@PLZ", SqlDbType.VarChar, 100).Value = txtSuchePLZ.Text.Trim & "%"
        End If

        If txtSucheOrt.Text.Trim.Length > 0 Then
            cmd.Parameters.Add("@Ort", SqlDbType.VarChar, 100).Value = txtSucheOrt.Text.Trim & "%"
        End If

    End Sub


End Class
