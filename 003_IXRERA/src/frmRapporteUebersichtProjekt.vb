' Shows up to 20 of the most recent report entries of one project in an Infragistics grid and
' keeps the window bounds and column widths per user in the registry. On Load, the position, size
' and nine column widths are read from HKCU or set to defaults, Fensteraufbau lays out the
' controls, and PopulateRapporteGrid runs. PopulateRapporteGrid creates the grid on its first
' call, queries SQL Server through SqlStringDataGrid and CreateSqlDataAdapter, and hands the
' result to FormatDataGrid for captions and widths. intSpaltenRap holds the widths: FormatDataGrid
' reads them, Deactivate and FormClosed copy them back from the grid, and FormClosed saves them.
' intProjekteId must be positive before PopulateRapporteGrid runs, or nothing is queried.
Imports System.Data.SqlClient
Imports Microsoft.Win32

Public Class frmRapporteUebersichtProjekt
    ''' <summary>
    ''' True once the grid has been added to the form and formatted, so PopulateRapporteGrid does
    ''' that setup only once; Load resets it to False.
    ''' </summary>
    Private bolFormatRapporte As Boolean
    ''' <summary>
    ''' Cleared at the start of PopulateRapporteGrid and set again at its end.
    ''' </summary>
    Private bolActiveResize As Boolean = False
    ''' <summary>
    ''' Opened by PopulateRapporteGrid only when it is closed, and closed again after each fill.
    ''' </summary>
    Private SqlConnection1 As New SqlConnection
    Public intProjekteId As Integer
    ''' <summary>
    ''' The two FakturenArt values the query accepts; with the defaults "0" and "1" both report
    ''' types are listed. A Nothing value is sent as an empty string.
    ''' </summary>
    Public strRapportArt1 As String = "0"
    Public strRapportArt2 As String = "1"

    Private intSortExpression As Integer = 0
    Private strSortDirection As String = "1"      ' ASC=0 oder DESC=1

    ''' <summary>
    ''' Created in code; it joins the form's controls only on the first PopulateRapporteGrid call.
    ''' </summary>
    Dim UltraGridRapporte As New Infragistics.Win.UltraWinGrid.UltraGrid
    ''' <summary>
    ''' Nine saved widths: slots 0 to 7 belong to grid columns 0 to 7, and slot 8 belongs to column
    ''' 11 (Kommentar).
    ''' </summary>
    Private intSpaltenRap(8) As Integer

    Private Sub frmRapporteUebersichtProjekt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim intPosLeft As Integer
        Dim intPosTop As Integer
        Dim intPosWidth As Integer
        Dim intPosHeight As Integer

        ' Stored values are read only when the helper returns True; otherwise the Else branch
        ' supplies defaults.
        If ModuleTools.funcRegistry("CurrentUser", "RapportUebersichtProjekt", "Left", "IXRERA") = True Then
            Dim RapportUebersichtProjektKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\RapportUebersichtProjekt", True)
            ' The handler stays armed until the If block ends. A failing read jumps to the defaults
            ' below. A value missing from an existing key converts to 0 instead of raising.
            On Error GoTo initialisiereRegistryEntries
            intPosLeft = RapportUebersichtProjektKey.GetValue("Left")
            intPosTop = RapportUebersichtProjektKey.GetValue("Top")
            intPosWidth = RapportUebersichtProjektKey.GetValue("Width")
            intPosHeight = RapportUebersichtProjektKey.GetValue("Height")

            intSpaltenRap(0) = RapportUebersichtProjektKey.GetValue("Spalte0w")
            intSpaltenRap(1) = RapportUebersichtProjektKey.GetValue("Spalte1w")
            intSpaltenRap(2) = RapportUebersichtProjektKey.GetValue("Spalte2w")
            intSpaltenRap(3) = RapportUebersichtProjektKey.GetValue("Spalte3w")
            intSpaltenRap(4) = RapportUebersichtProjektKey.GetValue("Spalte4w")
            intSpaltenRap(5) = RapportUebersichtProjektKey.GetValue("Spalte5w")
            intSpaltenRap(6) = RapportUebersichtProjektKey.GetValue("Spalte6w")
            intSpaltenRap(7) = RapportUebersichtProjektKey.GetValue("Spalte7w")
            intSpaltenRap(8) = RapportUebersichtProjektKey.GetValue("Spalte8w")
            RapportUebersichtProjektKey.Close()
            RapportUebersichtProjektKey = Nothing
        Else
' Reached either as the normal Else path or through the error jump from a failed read. Defaults
' are 800x600 at 0,0, width 10 for the hidden id column and 100 for the rest.
initialisiereRegistryEntries:
            intPosLeft = 0
            intPosTop = 0
            intPosWidth = 800
            intPosHeight = 600
            intSpaltenRap(0) = 10
            intSpaltenRap(1) = 100
            intSpaltenRap(2) = 100
            intSpaltenRap(3) = 100
            intSpaltenRap(4) = 100
            intSpaltenRap(5) = 100
            intSpaltenRap(6) = 100
            intSpaltenRap(7) = 100
            intSpaltenRap(8) = 100
        End If
        ' Turns the handler off so that later errors are raised normally instead of jumping back
        ' into the defaults.
        On Error GoTo 0

        ' Formularposition
        Me.Left = intPosLeft
        Me.Top = intPosTop
        Me.Width = intPosWidth
        Me.Height = intPosHeight
        ' Forces the normal state so the restored bounds are the ones shown.
        Me.WindowState = FormWindowState.Normal

        ' Sizes the grid and status labels to the restored form size before any data is loaded.
        Call Fensteraufbau()

        bolFormatRapporte = False

        Call PopulateRapporteGrid()
    End Sub

    Private Sub frmRapporteUebersichtProjekt_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' CreateSubKey opens the key or creates it, so saving also works after Load fell back to
        ' defaults.
        Dim RapportUebersichtProjektKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\IXRERA\RapportUebersichtProjekt")
        RapportUebersichtProjektKey.SetValue("Top", Me.Top)
        RapportUebersichtProjektKey.SetValue("Left", Me.Left)
        RapportUebersichtProjektKey.SetValue("Width", Me.Width)
        RapportUebersichtProjektKey.SetValue("Height", Me.Height)

        ' Spaltenbreiten speichern
        If UltraGridRapporte.DisplayLayout.Bands(0).Columns.Count > 0 Then
            For i As Integer = 0 To 7
                intSpaltenRap(i) = UltraGridRapporte.DisplayLayout.Bands(0).Columns(i).Width
            Next
            intSpaltenRap(8) = UltraGridRapporte.DisplayLayout.Bands(0).Columns(11).Width

            RapportUebersichtProjektKey.SetValue("Spalte0w", intSpaltenRap(0))
            RapportUebersichtProjektKey.SetValue("Spalte1w", intSpaltenRap(1))
            RapportUebersichtProjektKey.SetValue("Spalte2w", intSpaltenRap(2))
            RapportUebersichtProjektKey.SetValue("Spalte3w", intSpaltenRap(3))
            RapportUebersichtProjektKey.SetValue("Spalte4w", intSpaltenRap(4))
            RapportUebersichtProjektKey.SetValue("Spalte5w", intSpaltenRap(5))
            RapportUebersichtProjektKey.SetValue("Spalte6w", intSpaltenRap(6))
            RapportUebersichtProjektKey.SetValue("Spalte7w", intSpaltenRap(7))
            RapportUebersichtProjektKey.SetValue("Spalte8w", intSpaltenRap(8))
        End If
        RapportUebersichtProjektKey.Close()
        RapportUebersichtProjektKey = Nothing
    End Sub

    Public Sub PopulateRapporteGrid()
        Dim dataadapter As SqlDataAdapter 'Declare new SQL Data Adapter
        Dim sqlCommand As String 'Declare new string to be used as a command text for the Data Adapter
        Dim rows As Integer

        bolActiveResize = False

        ' First call only: adds the grid to the form, places it with offsets scaled by gDPI_Faktor
        ' and applies the shared grid formatting.
        If bolFormatRapporte = False Then
            MyBase.Select()
            Me.Controls.Add(UltraGridRapporte)
            UltraGridRapporte.Top = CInt(Math.Round(0.10416666666666667 * gDPI_Faktor))
            UltraGridRapporte.Left = CInt(Math.Round(0.10416666666666667 * gDPI_Faktor))
            UltraGridRapporte.Width = CInt(Math.Round(Me.Width - 3 * Math.Round(0.11458333333333333 * gDPI_Faktor)))
            UltraGridRapporte.Height = CInt(Math.Round(Me.Height - Me.StatusStrip1.Height - 5 * Math.Round(0.11458333333333333 * gDPI_Faktor)))

            Call ModuleTools.UltraGridFormatieren(UltraGridRapporte, True)

            'Anzeige des Fensters
            UltraGridRapporte.Show()

            bolFormatRapporte = True
        End If

        ' With no positive project id nothing is queried and the grid keeps its previous content.
        If (intProjekteId > 0) Then
            If (myDatabase = "MSSQL") Then
                ' State 0 is ConnectionState.Closed.
                If (SqlConnection1.State = 0) Then          'geschlossen
                    SqlConnection1.ConnectionString = myConnectionString
                    SqlConnection1.Open()
                End If
                sqlCommand = SqlStringDataGrid()

                ' Sql Dataadapter
                Dim da As New SqlDataAdapter()
                ' Only the SelectCommand of the returned adapter is used here, and its text is
                ' replaced by the report query.
                dataadapter = CreateSqlDataAdapter(SqlConnection1)
                dataadapter.SelectCommand.CommandText = sqlCommand
                ' Both filters are passed as VarChar parameters; If(x, "") turns Nothing into an
                ' empty string.
                dataadapter.SelectCommand.Parameters.Add("@RapportArt1", SqlDbType.VarChar).Value = If(strRapportArt1, "")
                dataadapter.SelectCommand.Parameters.Add("@RapportArt2", SqlDbType.VarChar).Value = If(strRapportArt2, "")
                dataadapter.SelectCommand.ExecuteReader()
                dataadapter.SelectCommand.Connection.Close()

                ' The Code below will return a DataTable 
                Dim data As DataTable = New DataTable()
                ' The invariant culture keeps the table's string comparisons and formatting
                ' independent of the user's regional settings.
                data.Locale = System.Globalization.CultureInfo.InvariantCulture
                UltraGridRapporte.DataSource = data
                ' Fill opens the connection itself when it is closed and closes it again
                ' afterwards, so the rows arrive even though the connection was closed just
                ' before. The grid is already bound to the table and shows the filled rows.
                rows = dataadapter.Fill(data)
                ' Status text: 0 rows gives "Keine Einträge gefunden", 1 gives the singular, 5
                ' gives "5 Einträge gefunden".
                If rows = 0 Then
                    ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
                ElseIf rows > 1 Then
                    ToolStripStatusLabel2.Text = CStr(rows) & " Einträge gefunden"
                Else
                    ToolStripStatusLabel2.Text = CStr(rows) & " Eintrag gefunden"
                End If

                SqlConnection1.Close()

                ' The title shows the project code looked up from the id.
                Text = "Letzte Rapporteinträge für " & ModuleTools.ProjekteCodeLesenVonId(intProjekteId)
                ' Formatting has to follow the fill, because the grid columns exist only once the
                ' table is bound.
                Call FormatDataGrid()

            ElseIf (myDatabase = "Pervasive") Then

            End If
        End If

        bolActiveResize = True
    End Sub

    ''' <summary>
    ''' Returns the 20 newest entries by RapporteDatum in twelve fixed columns, and FormatDataGrid
    ''' and the width saving address these columns by position. The FakturenArt column holds
    ''' FakturenNummer when FakturenArt is '1', otherwise a single space.
    ''' </summary>
    Private Function SqlStringDataGrid() As String
        Dim strSql As String

        ' Sql-Statement
        strSql = "SELECT Top(20) mRapporte.RapporteId, " &
                  "mRapporte.RapporteDatum,  " &
                  "mLeistungen.LeistungenCode, " &
                  "mLeistungen.Bezeichnung, " &
                  "mRapporte.Jahr, " &
                  "mLeistungen.Einheit, " &
                  "mRapporte.Anzahl, " &
                  " CASE WHEN mRapporte.FakturenArt ='1' then mRapporte.FakturenNummer else ' ' END As FakturenArt, " &
                  " mRapporte.ZeitIn, " &
                  "mRapporte.ZeitOut, " &
                  "mRapporte.LeistungenFaktor, " &
                  " mRapporte.Kommentar " &
                  "FROM mRapporte " &
                  "INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId " &
                  "INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId " &
                  "INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId " &
                  "Where "
        ' The id is inserted as integer text; for example, 42 gives " mRapporte.ProjekteId = 42 ".
        strSql = strSql & " mRapporte.ProjekteId = " & CStr(intProjekteId) & " "

        ' A row is listed when its FakturenArt matches either parameter; giving both parameters
        ' the same value limits the list to one type.
        strSql = strSql & " AND (mRapporte.FakturenArt = @RapportArt1 or mRapporte.FakturenArt = @RapportArt2)"

        strSql = strSql & " ORDER BY mRapporte.RapporteDatum" & " DESC"

        SqlStringDataGrid = strSql
    End Function

    '============================================================
    ' Formatieren Rapporte
    '============================================================
    Private Sub FormatDataGrid()
        ' Columns by position: 0 id (hidden), 1 date, 2 code, 3 Bezeichnung, 4 year, 5 unit, 6
        ' Anzahl, 7 to 10 hidden, 11 Kommentar. Column widths come from intSpaltenRap.
        With UltraGridRapporte
            .DisplayLayout.Bands(0).Columns(0).Width = intSpaltenRap(0)
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Header.Caption = "Datum"
            .DisplayLayout.Bands(0).Columns(1).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Date
            .DisplayLayout.Bands(0).Columns(1).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(1).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(1).Width = intSpaltenRap(1)
            .DisplayLayout.Bands(0).Columns(2).Header.Caption = "Code"
            .DisplayLayout.Bands(0).Columns(2).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(2).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(2).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Text
            .DisplayLayout.Bands(0).Columns(2).Width = intSpaltenRap(2)
            .DisplayLayout.Bands(0).Columns(3).Header.Caption = "Bezeichnung"
            .DisplayLayout.Bands(0).Columns(3).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(3).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(3).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Text
            .DisplayLayout.Bands(0).Columns(3).Width = intSpaltenRap(3)
            ' gRapportZusatz chooses the caption of column 4. In the remaining case, column 7 gets
            ' the setting's text padded or cut to five characters, so "FakturenNummer" becomes
            ' "Faktu".
            If gRapportZusatz = "Kostenstelle" Then
                .DisplayLayout.Bands(0).Columns(4).Header.Caption = "KST"
            ElseIf gRapportZusatz = "Rapportjahr" Then
                .DisplayLayout.Bands(0).Columns(4).Header.Caption = "Jahr"
            Else                                                                ' gRapportZusatz = "FakturenNummer"
                .DisplayLayout.Bands(0).Columns(7).Header.Caption = Mid(gRapportZusatz & "     ", 1, 5)
            End If
            .DisplayLayout.Bands(0).Columns(4).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(4).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(4).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Text
            .DisplayLayout.Bands(0).Columns(4).Width = intSpaltenRap(4)
            .DisplayLayout.Bands(0).Columns(5).Header.Caption = "Einh."
            .DisplayLayout.Bands(0).Columns(5).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(5).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(5).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Text
            .DisplayLayout.Bands(0).Columns(5).Width = intSpaltenRap(5)
            .DisplayLayout.Bands(0).Columns(6).Header.Caption = "Anzahl"
            .DisplayLayout.Bands(0).Columns(6).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .DisplayLayout.Bands(0).Columns(6).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
            ' Anzahl shows as a non-negative integer, and its cells are disabled so they cannot be
            ' edited.
            .DisplayLayout.Bands(0).Columns(6).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.IntegerNonNegative
            .DisplayLayout.Bands(0).Columns(6).CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            .DisplayLayout.Bands(0).Columns(6).Width = intSpaltenRap(6)
            .DisplayLayout.Bands(0).Columns(7).Hidden = True
            .DisplayLayout.Bands(0).Columns(8).Hidden = True
            .DisplayLayout.Bands(0).Columns(9).Hidden = True
            .DisplayLayout.Bands(0).Columns(10).Hidden = True
            .DisplayLayout.Bands(0).Columns(11).Header.Caption = "Kommentar"
            .DisplayLayout.Bands(0).Columns(11).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            ' Multi-line cells let long comments wrap inside the row.
            .DisplayLayout.Bands(0).Columns(11).CellMultiLine = Infragistics.Win.DefaultableBoolean.True
            .DisplayLayout.Bands(0).Columns(11).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(11).CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            .DisplayLayout.Bands(0).Columns(11).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Text
            .DisplayLayout.Bands(0).Columns(11).Width = intSpaltenRap(8)
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Builds an adapter whose four commands share the given connection. AddWithKey makes Fill also
    ''' load primary-key information into the table schema.
    ''' </summary>
    Public Function CreateSqlDataAdapter(connection As SqlConnection) As SqlDataAdapter
        Dim adapter As New SqlDataAdapter()

        adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey

        ' Create the SelectCommand.
        adapter.SelectCommand = New SqlCommand("SELECT AdressenID, Suchschluessel FROM mAdressen", connection)

        ' Create the InsertCommand.
        adapter.InsertCommand = New SqlCommand("INSERT INTO mAdressen " &
            "(AdressenID, Suchschluessel) VALUES (@AdressenID, @Suchschluessel)", connection)

        ' Add the parameters for the InsertCommand.
        adapter.InsertCommand.Parameters.Add("@AdressenID", SqlDbType.Int, 0, "AdressenID")
        adapter.InsertCommand.Parameters.Add("@Suchschluessel", SqlDbType.VarChar, 50, "Suchschluessel")

        'Create the UpdateCommand.
        adapter.UpdateCommand = New SqlCommand("UPDATE mAdressen SET " &
          "AdressenID = @AdressenID, Suchschluessel = @Suchschluessel " &
          "WHERE AdressenID = @oldAdressenID", connection)

        ' Add the parameters for the UpdateCommand.
        adapter.UpdateCommand.Parameters.Add("@AdressenID", SqlDbType.Int, 0, "AdressenID")
        adapter.UpdateCommand.Parameters.Add("@Suchschluessel", SqlDbType.VarChar, 50, "Suchschluessel")
        ' The WHERE parameter reads the row's original AdressenID, so an update can still find the
        ' row after its key column was changed.
        Dim parameter As SqlParameter = adapter.UpdateCommand.Parameters.Add("@oldAdressenID", SqlDbType.Int, 0, "AdressenID")
        parameter.SourceVersion = DataRowVersion.Original

        ' Create the DeleteCommand.
        adapter.DeleteCommand = New SqlCommand("DELETE FROM mAdressen WHERE AdressenID = @AdressenID", connection)

        ' Add the parameters for the DeleteCommand.
        parameter = adapter.DeleteCommand.Parameters.Add("@AdressenID", SqlDbType.Int, 0, "AdressenID")
        ' Delete also matches on the original key value, because a deleted row has no current
        ' version.
        parameter.SourceVersion = DataRowVersion.Original

        CreateSqlDataAdapter = adapter
    End Function

    ''' <summary>
    ''' Runs on Load and on every resize. It fits the grid into the form, keeping offsets scaled by
    ''' gDPI_Faktor and room for the status strip. It splits the status strip width 1/6, 4/6 and 1/6
    ''' less margins; for a width of 800 this gives 128, 513 and 128.
    ''' </summary>
    Private Sub Fensteraufbau()
        UltraGridRapporte.Top = CInt(Math.Round(0.10416666666666667 * gDPI_Faktor))
        UltraGridRapporte.Left = CInt(Math.Round(0.10416666666666667 * gDPI_Faktor))
        UltraGridRapporte.Width = CInt(Math.Round(Me.Width - 3 * Math.Round(0.11458333333333333 * gDPI_Faktor)))
        UltraGridRapporte.Height = CInt(Math.Round(Me.Height - Me.StatusStrip1.Height - 6 * Math.Round(0.11458333333333333 * gDPI_Faktor)))

        ToolStripStatusLabel1.Width = CInt(Math.Round(Me.Width / 6) - 5)
        ToolStripStatusLabel2.Width = CInt(Math.Round(Me.Width / 6 * 4) - 20)
        ToolStripStatusLabel3.Width = CInt(Math.Round(Me.Width / 6) - 5)
        UltraGridRapporte.Refresh()
    End Sub

    Private Sub frmRapporteUebersichtProjekt_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Call Fensteraufbau()
    End Sub

    ''' <summary>
    ''' Copies the current column widths into intSpaltenRap whenever the form loses focus, but only
    ''' once a data source is bound, so a later FormatDataGrid call reapplies the widths the user
    ''' set.
    ''' </summary>
    Private Sub frmRapporteUebersichtProjekt_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        If Not IsNothing(UltraGridRapporte.DataSource) Then
            For i As Integer = 0 To 7
                intSpaltenRap(i) = UltraGridRapporte.DisplayLayout.Bands(0).Columns(i).Width
            Next
            intSpaltenRap(8) = UltraGridRapporte.DisplayLayout.Bands(0).Columns(11).Width
        End If
    End Sub
End Class
