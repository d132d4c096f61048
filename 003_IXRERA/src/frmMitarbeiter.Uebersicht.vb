' Manages the employee overview tab of frmMitarbeiter: it restores window layout, column widths
' and filter checkboxes from the current user's registry key on load and writes them back on
' close. PopulateDataGrid builds a filtered, sorted SQL query, fills DataGridMitarbeiter and sets
' the status bar count. Width arrays intSpalten and intSpaltenSI are shared between the registry
' code, FormatDataGrid and the column-resize handlers. Selecting or double-clicking a grid row
' passes that row's Kurzzeichen to DatenLesen, and a double-click also switches to TabPage2.
' bolChange stays False during loading so that setup changes to the search box do not trigger a
' reload.
Imports System.Data.SqlClient
Imports Microsoft.Win32


Partial Public Class frmMitarbeiter
    Inherits System.Windows.Forms.Form

    ' Variablen

    Private Sub frmMitarbeiter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' lesen der registry bei CurrentUser
        Dim intLeft As Integer
        Dim intTop As Integer
        Dim intWidth As Integer
        Dim intHeight As Integer
        Dim intWindowState As Integer
        Dim myKey As RegistryKey


        ' Saved settings are read only when funcRegistry reports the Left value under the IXRERA
        ' Mitarbeiter key as present; otherwise control falls through to the defaults below.
        If funcRegistry("CurrentUser", "Mitarbeiter", "Left", "IXRERA") = True Then

            myKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Mitarbeiter", True)
            ' From here on, any runtime error jumps to NoSetting. This includes a missing subkey,
            ' where OpenSubKey returns Nothing and the first GetValue call fails. Every setting is
            ' then replaced by the defaults, so a partly read key never leaves mixed values.
            On Error GoTo NoSetting
            intLeft = myKey.GetValue("Left")
            intTop = myKey.GetValue("Top")
            intWidth = myKey.GetValue("Width")
            intHeight = myKey.GetValue("Height")
            intWindowState = myKey.GetValue("WindowState")
            ' intSpalten(1..5) hold the widths of grid columns 2..6 (Kurzzeichen to Name), and
            ' intSpaltenSI(1..6) those of DataGridSollIst columns 1..6.
            intSpalten(1) = myKey.GetValue("Spalte1w")
            intSpalten(2) = myKey.GetValue("Spalte2w")
            intSpalten(3) = myKey.GetValue("Spalte3w")
            intSpalten(4) = myKey.GetValue("Spalte4w")
            intSpalten(5) = myKey.GetValue("Spalte5w")
            intSpaltenSI(1) = myKey.GetValue("Spalte1wSI")
            intSpaltenSI(2) = myKey.GetValue("Spalte2wSI")
            intSpaltenSI(3) = myKey.GetValue("Spalte3wSI")
            intSpaltenSI(4) = myKey.GetValue("Spalte4wSI")
            intSpaltenSI(5) = myKey.GetValue("Spalte5wSI")
            intSpaltenSI(6) = myKey.GetValue("Spalte6wSI")
            If myKey.GetValue("mitGesperrteMitarbeiter") = 1 Then
                cbMitGesp.Checked = True
            Else
                cbMitGesp.Checked = False
            End If
            If myKey.GetValue("mitGesperrteSollZeiten") = 1 Then
                cbMitGespSollzeit.Checked = True
            Else
                cbMitGespSollzeit.Checked = False
            End If
            myKey.Close()
            myKey = Nothing
            ' Successful read skips the default block and goes straight to applying the values.
            GoTo RegNo
        End If
NoSetting:
        ' Reached after an error that may have left the key open, so it is closed before the
        ' defaults are set.
        If myKey IsNot Nothing Then
            myKey.Close()
            myKey = Nothing
        End If
        intLeft = 0
        intTop = 0
        intWidth = 950
        intHeight = 600
        ' Default 2 maps to FormWindowState.Normal in the Select below, giving a 950x600 window at
        ' 0,0.
        intWindowState = 2
        intSpalten(1) = 100
        intSpalten(2) = 200
        intSpalten(3) = 200
        intSpalten(4) = 200
        intSpalten(5) = 200
        intSpaltenSI(1) = 75
        intSpaltenSI(2) = 60
        intSpaltenSI(3) = 75
        intSpaltenSI(4) = 75
        intSpaltenSI(5) = 85
        intSpaltenSI(6) = 120
        cbMitGesp.Checked = False
        cbMitGespSollzeit.Checked = False


RegNo:
        Me.Left = intLeft
        Me.Top = intTop
        Me.Width = intWidth
        Me.Height = intHeight
        ' Stored codes are 0 = Maximized, 1 = Minimized, 2 = Normal, matching what FormClosing
        ' writes; any other stored number falls back to Normal.
        Select Case intWindowState

            Case 0
                WindowState = FormWindowState.Maximized

            Case 1
                WindowState = FormWindowState.Minimized

            Case 2
                WindowState = FormWindowState.Normal

            Case Else
                WindowState = FormWindowState.Normal

        End Select
        dtpLeer = "01.01.1900"
        ' Keeps txtSucheKurzz_TextChanged from reloading the grid while the form is still being
        ' set up; it is switched back on at the end of Load.
        bolChange = False

        'ToolTip für Rapporte
        ToolTip1.SetToolTip(btnDrucken, "Rapporte des Mitarbeiters")

        ' Visum 1 Besuchte Firmen nur zeigen wenn Visum 1 eingestellt
        If gVisum1 = True Then
            umeDatumVisum1.Visible = True
            lblDatumVisum1.Visible = True
        Else
            umeDatumVisum1.Visible = False
            lblDatumVisum1.Visible = False
        End If

        ' Flags für erstes Lesen der Daten
        bolFormatMitarbeiter = False
        bolFormatSollZeit = False
        bolFormatSollIst = False

        ' lesen der daten aller mitarbeiter in datagrid
        PopulateDataGrid()
        PopulateSollIstGrid(0)

        ' kombolisten füllen, abteilung und funktion, kein datagrid weil kombobindung
        PopulateAbteilung()

        ' puffervariable erhält behandlungsmodus
        strModeM = ""
        strTabWoher = "Seite2"

        ' sperren des formulars
        Seite1Sperren()

        txtSucheKurzz.Focus()

        ' From now on, edits to the search box reload the grid.
        bolChange = True

    End Sub

    Private Sub frmMitarbeiter_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' aufschreiben der registry bei CurrentUser

        Dim myKey As RegistryKey

        'testen auf offene eingaben
        If FunkStop() = True Then
            e.Cancel = True
            Return
        End If

        ' spaltenbreiten sichern
        intSpalten(1) = DataGridMitarbeiter.Columns.Item(2).Width
        intSpalten(2) = DataGridMitarbeiter.Columns.Item(3).Width
        intSpalten(3) = DataGridMitarbeiter.Columns.Item(4).Width
        intSpalten(4) = DataGridMitarbeiter.Columns.Item(5).Width
        intSpalten(5) = DataGridMitarbeiter.Columns.Item(6).Width

        ' If DataGridSollIst has fewer than seven columns, the exception is swallowed. The SollIst
        ' widths then keep the values loaded at startup or those set in the Try before it failed.
        Try

            intSpaltenSI(1) = DataGridSollIst.Columns.Item(1).Width
            intSpaltenSI(2) = DataGridSollIst.Columns.Item(2).Width
            intSpaltenSI(3) = DataGridSollIst.Columns.Item(3).Width
            intSpaltenSI(4) = DataGridSollIst.Columns.Item(4).Width
            intSpaltenSI(5) = DataGridSollIst.Columns.Item(5).Width
            intSpaltenSI(6) = DataGridSollIst.Columns.Item(6).Width

        Catch ex As Exception


        End Try

        ' Writes to the same key that Load reads; the key is opened writable, and the value names
        ' must match those read in frmMitarbeiter_Load.
        myKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Mitarbeiter", True)
        myKey.SetValue("Top", Me.Top)
        myKey.SetValue("Left", Me.Left)
        myKey.SetValue("Width", Me.Width)
        myKey.SetValue("Height", Me.Height)
        ' Inverse of the mapping in Load: Maximized 0, Minimized 1, Normal 2.
        If Me.WindowState = FormWindowState.Maximized Then
            myKey.SetValue("WindowState", 0)
        ElseIf Me.WindowState = FormWindowState.Minimized Then
            myKey.SetValue("WindowState", 1)
        ElseIf Me.WindowState = FormWindowState.Normal Then
            myKey.SetValue("WindowState", 2)
        End If
        myKey.SetValue("Spalte1w", intSpalten(1))
        myKey.SetValue("Spalte2w", intSpalten(2))
        myKey.SetValue("Spalte3w", intSpalten(3))
        myKey.SetValue("Spalte4w", intSpalten(4))
        myKey.SetValue("Spalte5w", intSpalten(5))
        myKey.SetValue("Spalte1wSI", intSpaltenSI(1))
        myKey.SetValue("Spalte2wSI", intSpaltenSI(2))
        myKey.SetValue("Spalte3wSI", intSpaltenSI(3))
        myKey.SetValue("Spalte4wSI", intSpaltenSI(4))
        myKey.SetValue("Spalte5wSI", intSpaltenSI(5))
        myKey.SetValue("Spalte6wSI", intSpaltenSI(6))
        If cbMitGesp.Checked = True Then
            myKey.SetValue("mitGesperrteMitarbeiter", 1)
        Else
            myKey.SetValue("mitGesperrteMitarbeiter", 0)
        End If
        If cbMitGespSollzeit.Checked = True Then
            myKey.SetValue("mitGesperrteSollZeiten", 1)
        Else
            myKey.SetValue("mitGesperrteSollZeiten", 0)
        End If
        myKey.Close()
        myKey = Nothing

    End Sub

    Private Sub PopulateDataGrid()
        ' Behandeln des datagrid

        ' boolschen, istdatagrid formatiert?
        If bolFormatMitarbeiter = False Then
            TabPage1.Select()
            Me.TabPage1.Controls.Add(Me.DataGridMitarbeiter)
            ' Positionierung aus Erstelldatagrid
            DataGridMitarbeiter.Width = TabPage1.Width - 2 * lblKurzz.Location.X
            DataGridMitarbeiter.Height = TabPage1.Height - 2 * lblKurzz.Location.Y - 30
            DataGridMitarbeiter.Location = New Point(lblKurzz.Location.X, lblKurzz.Location.Y + 30)
            DataGridFormatieren(Me.DataGridMitarbeiter)

            AddHandler DataGridMitarbeiter.DoubleClick, AddressOf DataGridMitarbeiter_DoubleClick
            AddHandler DataGridMitarbeiter.MouseDown, AddressOf DataGridMitarbeiter_MouseDown

            AddHandler DataGridMitarbeiter.CurrentCellChanged, AddressOf DataGridMitarbeiter_CurrentCellChanged
            AddHandler DataGridMitarbeiter.ColumnWidthChanged, AddressOf DataGridMitarbeiter_ColumnWidthChanged

            DataGridMitarbeiter.Show()

            ' Default sort is by Kurzzeichen ascending; intSortExpression selects the ORDER BY
            ' column below.
            intSortExpression = 0
            strSortDirection = "ASC"
            bolFormatMitarbeiter = True
        End If

        txtSucheKurzz.Text = fncText(txtSucheKurzz.Text)
        txtSucheKurzz.Text = txtSucheKurzz.Text.Trim

        If myDatabase = "MSSQL" Then
            ' hier bei mssql

            ' die arbeitstabelle aufbauen
            ' verbindung
            Dim conn As New SqlConnection
            conn.ConnectionString = myConnectionString
            conn.Open()

            'die tabelle aufbauen in der zweiten sequenz, SqlString aufbauen wie bei der anzahl
            'aber alles auswählen
            SqlString = "SELECT mMitarbeiter.MitarbeiterId, mMitarbeiter.AdressenId, mMitarbeiter.Kurzzeichen, mAbteilung.AbteilungName, mMitarbeiter.Funktion, mAdressen.VorName, mAdressen.Name " _
                      + " FROM mMitarbeiter INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId  Left JOIN mAbteilung ON mMitarbeiter.AbteilungId = mAbteilung.AbteilungId " _
                      + " WHERE mMitarbeiter.FirmaId = " + gFirma.ToString
            ' macht die Auswahl noch rechenlastig wegen like
            If cbMitGesp.Checked = False Then
                SqlString += "AND mMitarbeiter.Status = '0'"
            End If
            If txtSucheKurzz.Text.Trim.Length > 0 Then
                ' Prefix search through a parameter: a search text of "AB" matches Kurzzeichen
                ' "AB", "ABC" and so on. The parameter is added to each command that runs
                ' SqlString.
                SqlString += " AND mMitarbeiter.Kurzzeichen like @SucheKurzz + '%'"
            End If
            ' 0 = Kurzzeichen, 1 = VorName, 2 = Name, 3 = Funktion, and any other value falls back
            ' to Kurzzeichen; strSortDirection is appended as given.
            Select Case intSortExpression
                Case 0
                    SqlString += " ORDER BY mMitarbeiter.Kurzzeichen " + strSortDirection
                Case 1
                    SqlString += " ORDER BY mAdressen.VorName " + strSortDirection
                Case 2
                    SqlString += " ORDER BY mAdressen.Name " + strSortDirection
                Case 3
                    SqlString += " ORDER BY mMitarbeiter.Funktion " + strSortDirection
                Case Else
                    SqlString += " ORDER BY mMitarbeiter.Kurzzeichen " + strSortDirection
            End Select

            ' lese datensatz vom kurzzeichen her
            If txtKurzzeichen.Text.Trim.Length > 0 Then
                Dim cmd As New SqlCommand
                Dim dtr As SqlDataReader
                Try
                    cmd.Connection = conn
                    cmd.CommandText = SqlString
                    cmd.Parameters.AddWithValue("@SucheKurzz", txtSucheKurzz.Text.Trim)
                    dtr = cmd.ExecuteReader()
                    intZeilenNr = 0
                    While dtr.Read()
                        If dtr.GetString(2).Trim = txtKurzzeichen.Text.Trim Then
                            Exit While
                        End If
                        intZeilenNr += 1
                    End While
                    dtr.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try
                cmd.Dispose()
            End If

            ' datatabelle aufbauen
            Dim dta As New SqlDataAdapter
            ' The adapter's own SELECT is replaced by SqlString. Its insert, update and delete
            ' commands only cover MitarbeiterID and Kurzzeichen.
            dta = CreateSqlDataAdapter(conn)
            dta.SelectCommand.CommandText = SqlString
            dta.SelectCommand.Parameters.AddWithValue("@SucheKurzz", txtSucheKurzz.Text.Trim)
            dta.SelectCommand.ExecuteReader()
            dta.SelectCommand.Connection.Close()

            ' Create a DataTable.
            Dim dtMitarbeiter As New DataTable()
            dtMitarbeiter.Locale = System.Globalization.CultureInfo.InvariantCulture

            Dim intAntZeilen As Integer
            ' Fill returns the number of rows loaded, and that count drives the status text: 0
            ' gives "Keine Einträge", 1 the singular and more than 1 the plural form.
            intAntZeilen = dta.Fill(dtMitarbeiter)
            DataGridMitarbeiter.DataSource = dtMitarbeiter
            If intAntZeilen = 0 Then
                ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf intAntZeilen > 1 Then
                ToolStripStatusLabel2.Text = intAntZeilen.ToString + " Einträge gefunden"
            Else
                ToolStripStatusLabel2.Text = intAntZeilen.ToString + " Eintrag gefunden"
            End If

            conn.Close()
            ' Runs after the DataSource is set, because the column objects it formats only exist
            ' once the table is bound.
            FormatDataGrid()


        ElseIf myDatabase = "Pervasive" Then

        End If

        ' setzen der gesamtüberschrift
        Text = "Mitarbeiter bearbeiten"

        ' maus zeigt auf default
        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Builds a SqlDataAdapter on the given connection. AddWithKey copies primary key information
    ''' into the filled DataTable. The update and delete commands locate rows by the Original
    ''' version of MitarbeiterID, so a changed id still finds its old row.
    ''' </summary>
    Public Function CreateSqlDataAdapter(ByVal connection As SqlConnection) As SqlDataAdapter
        Dim adapter As New SqlDataAdapter()
        adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
        adapter.SelectCommand = New SqlCommand( _
          "SELECT MitarbeiterID, Kurzzeichen " _
          & "FROM mMitarbeiter", connection)
        adapter.InsertCommand = New SqlCommand( _
          "INSERT INTO mMitarbeiter (MitarbeiterID, Kurzzeichen) VALUES " _
          & "(@MitarbeiterID, @Kurzzeichen)", connection)
        adapter.UpdateCommand = New SqlCommand("UPDATE mMitarbeiter SET " _
          & "MitarbeiterID = @MitarbeiterID, Kurzzeichen = @Kurzzeichen " _
          & "WHERE MitarbeiterID = @oldMitarbeiterID", connection)
        adapter.DeleteCommand = New SqlCommand( _
          "DELETE FROM mMitarbeiter WHERE MitarbeiterID = @MitarbeiterID", connection)
        adapter.InsertCommand.Parameters.Add( _
          "@MitarbeiterID", SqlDbType.Int, 0, "MitarbeiterID")
        adapter.InsertCommand.Parameters.Add( _
          "@Kurzzeichen", SqlDbType.VarChar, 50, "Kurzzeichen")
        adapter.UpdateCommand.Parameters.Add( _
          "@MitarbeiterID", SqlDbType.Int, 0, "MitarbeiterID")
        adapter.UpdateCommand.Parameters.Add( _
          "@Kurzzeichen", SqlDbType.VarChar, 50, "Kurzzeichen")
        adapter.UpdateCommand.Parameters.Add( _
          "@oldMitarbeiterID", SqlDbType.Int, 0, "MitarbeiterID").SourceVersion = DataRowVersion.Original
        adapter.DeleteCommand.Parameters.Add( _
          "@MitarbeiterID", SqlDbType.Int, 0, "MitarbeiterID").SourceVersion = DataRowVersion.Original
        Return adapter
    End Function
    Private Sub FormatDataGrid()
        ' Versteckte spalten
        ' 0 - mitarbeiterid
        ' 1 - adressenid

        With DataGridMitarbeiter
            ' Guard for a grid that has no bound columns yet. Indices follow the SELECT column
            ' order in PopulateDataGrid: 0 MitarbeiterId, 1 AdressenId, 2 Kurzzeichen, 3
            ' AbteilungName, 4 Funktion, 5 VorName, 6 Name.
            If DataGridMitarbeiter.ColumnCount > 0 Then

                .Columns(0).Visible = False
                .Columns(1).Visible = False

                .Columns(2).HeaderText = "Kurzzeichen"
                .Columns(2).Width = intSpalten(1)
                .Columns(3).HeaderText = "Abteilung"
                .Columns(3).Width = intSpalten(2)
                .Columns(4).HeaderText = "Funktion"
                .Columns(4).Width = intSpalten(3)
                .Columns(5).HeaderText = "Vorname"
                .Columns(5).Width = intSpalten(4)
                .Columns(6).HeaderText = "Name"
                .Columns(6).Width = intSpalten(5)

            End If
        End With
    End Sub

    Private Sub btnAlle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlle.Click
        Me.Text = "Mitarbeiter bearbeiten"
        ' Clears the prefix filter, so the reload lists every employee allowed by the
        ' locked-status checkbox.
        txtSucheKurzz.Text = ""
        PopulateDataGrid()
    End Sub

    Private Sub txtSucheKurzz_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSucheKurzz.ValueChanged
        ' Ignored during Load and any other time bolChange is False; otherwise each edit of the
        ' search box requeries the database.
        If bolChange = True Then
            Me.Text = "Mitarbeiter bearbeiten"
            PopulateDataGrid()
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub DataGridMitarbeiter_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim Hti As DataGridView.HitTestInfo

        ' Records which column header was pressed, so ColumnWidthChanged only stores widths the
        ' user drags. A click anywhere else resets intCol to 0, and width changes made in code,
        ' such as in FormatDataGrid, are then not saved.
        Hti = DataGridMitarbeiter.HitTest(e.X, e.Y)
        If Hti.Type = DataGridViewHitTestType.ColumnHeader Then
            intCol = Hti.ColumnIndex
        Else
            intCol = 0
        End If
    End Sub
    Private Sub DataGridMitarbeiter_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' spalten updaten nach änderung
        If intCol > 0 Then
            ' Grid column n is stored in intSpalten(n - 1); for example, a resize of column 4
            ' (Funktion) updates intSpalten(3). intCol is reset so the next programmatic width
            ' change is not recorded.
            intSpalten(intCol - 1) = DataGridMitarbeiter.Columns(intCol).Width
            intCol = 0
        End If
    End Sub

    Private Sub DataGridMitarbeiter_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strKurzz As String
        Dim intMax As Integer
        Dim I As Integer

        ' testen ob auf einer dataroweingabe doubleclick
        ' kurzzeichen lesen für daten lesen
        intMax = DataGridMitarbeiter.BindingContext(DataGridMitarbeiter.DataSource, DataGridMitarbeiter.DataMember).Count
        I = DataGridMitarbeiter.CurrentCellAddress.Y
        If I >= 0 And I < intMax Then
            ' kurzzeichen lesen, hier nach test ob position ok und nach erstselect
            ' es wird die zeilennr aus dem select ermittelt
            strKurzz = DataGridMitarbeiter.Item(2, I).Value
            DatenLesen(strKurzz)
        End If

        ' tab umschalten, daten lesen
        TabControl1.SelectedTab = TabPage2
        GitterFormatieren()

        ToolStripStatusLabel2.Text = ""

        ' On the detail page, Escape goes to btnClose1 and Enter to btnNeu1.
        Me.CancelButton = btnClose1
        Me.AcceptButton = btnNeu1

    End Sub
    Private Sub DataGridMitarbeiter_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strKurzz As String
        Dim intMax As Integer
        Dim I As Integer

        ' nach aktualisieren positionieren
        ' testen ob auf einer dataroweingabe

        ' kurzzeichen für daten lesen
        intMax = DataGridMitarbeiter.BindingContext(DataGridMitarbeiter.DataSource, DataGridMitarbeiter.DataMember).Count
        I = DataGridMitarbeiter.CurrentCellAddress.Y
        If I >= 0 And I < intMax Then
            strKurzz = DataGridMitarbeiter.Item(2, I).Value
            DatenLesen(strKurzz)
        End If
    End Sub

End Class
