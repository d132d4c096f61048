' Loads the lines of one report, selected by staff short code and report number, into
' DataGridRapport, then refreshes the status text and the balances. PopulateDataGrid sets up and
' wires the grid on its first run, guarded by bolFormatRapport. On later runs it instead stores
' the current widths of the first twenty columns in intSpaltenRap. It builds the query with
' SqlStringDataGrid, fills a DataTable, styles rows, and calls FormatDataGrid. SaldoHeute and
' AnzeigeTagessaldo run on every call, even when no query is made.
Partial Public Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

#Region " Variablen "


    Private Sub PopulateDataGrid()

        '----------------------------------------------
        ' Rapport suchen
        '----------------------------------------------
        If bolFormatRapport = False Then

            TabPage1.Select()
            PanelUebersicht.Controls.Add(DataGridRapport)
            With DataGridRapport
                ' Places the grid just below the delete button with a gap scaled by gDPI_Faktor;
                ' at a factor of 96 the gap is 2.5/24*96 = 10.
                .Top = btnDelete.Top + btnDelete.Height + System.Math.Round(2.5 / 24 * gDPI_Faktor)
                .Left = lblKurzz.Location.X
                ' At a factor of 96 this subtracts twice the label's left offset, leaving the same
                ' margin on both sides.
                .Width = Math.Round(Me.TabPage1.Width - (lblKurzz.Location.X * 2 / 96 * gDPI_Faktor))
                .Height = Me.PanelUebersicht.Height - lblKurzz.Top - lblKurzz.Height - System.Math.Round(5 / 24 * gDPI_Faktor)
                UltraGridFormatieren(DataGridRapport, True)

                ' Handlers are attached only in this first-run branch, so each event handler is
                ' added once however often the grid is reloaded.
                AddHandler .DoubleClick, AddressOf DataGridRapport_DoubleClick
                AddHandler .AfterSelectChange, AddressOf DataGridRapport_AfterSelectChange

                AddHandler .AfterSortChange, AddressOf DataGridRapport_AfterSortChange
                .Show()
            End With

            ' A sort index of 0 or above 15 is replaced by column 1 with direction "2".
            If intSortExpression = 0 Or intSortExpression > 15 Then
                intSortExpression = 1
                strSortDirection = "2"
            End If

            ' Flag für die Formatierung setzen
            bolFormatRapport = True
        Else
            ' The query returns exactly twenty columns, indexes 0 to 19, so every column width is
            ' kept.
            For i As Integer = 0 To 19
                intSpaltenRap(i) = Me.DataGridRapport.DisplayLayout.Bands(0).Columns(i).Width
            Next
        End If

        ' Without a short code and a positive report number, the grid keeps its previous contents,
        ' but the balances below are still refreshed.
        If cmbKurzzeichen.Text.Trim.Length > 0 And uneRapNr.Value > 0 Then

            If SqlConnection1.State = System.Data.ConnectionState.Closed Then
                SqlConnection1.ConnectionString = myConnectionString
                SqlConnection1.Open()
            End If


            SqlString = SqlStringDataGrid()
            Dim MyDataAdapter As New System.Data.SqlClient.SqlDataAdapter
            MyDataAdapter = CreateSqlDataAdapter(SqlConnection1)

            MyDataAdapter.SelectCommand.CommandText = SqlString
            MyDataAdapter.SelectCommand.Parameters.AddWithValue("@Kurzzeichen", cmbKurzzeichen.Text.Trim)
            MyDataAdapter.SelectCommand.ExecuteReader()
            ' Fill below opens a closed connection itself and closes it again afterwards.
            MyDataAdapter.SelectCommand.Connection.Close()

            Dim DataTable1 As New System.Data.DataTable
            DataTable1.Locale = System.Globalization.CultureInfo.InvariantCulture

            ' The row count returned by Fill drives both the styling loop and the status text.
            Dim anzahl As Integer = MyDataAdapter.Fill(DataTable1)
            DataGridRapport.DataSource = DataTable1

            '----------------------------------------------------------------------------
            'Leistungen mit Sonderfakturen kursiv und farbig darstellen
            '--------------------------------------------------------------------------
            For i As Integer = 0 To anzahl - 1
                ' Column 14 is the FakturenArt alias, which holds FakturenNummer when FakturenArt
                ' is '1' and a blank otherwise. Val of a blank gives 0, so only rows with a
                ' positive invoice number turn italic and gray.
                If Val(Convert.ToString(DataGridRapport.DisplayLayout.Rows(i).Cells(14).Value)) > 0 Then
                    Me.DataGridRapport.DisplayLayout.Rows(i).CellAppearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.True
                    Me.DataGridRapport.DisplayLayout.Rows(i).CellAppearance.ForeColor = Color.Gray
                End If
            Next

            '----------------------------------------------------------------------------
            'Anzahl Zeilen zählen
            '--------------------------------------------------------------------------
            If anzahl = 0 Then
                ' Chooses the wording by count: none, one "Eintrag" or several "Einträge".
                ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf anzahl > 1 Then
                ToolStripStatusLabel2.Text = anzahl & " Einträge gefunden"
            Else
                ToolStripStatusLabel2.Text = anzahl & " Eintrag gefunden"
            End If

            '--------------------------------------------------------------------------
            'Verbindung schliessen
            '--------------------------------------------------------------------------

            SqlConnection1.Close()

            FormatDataGrid()

        End If

        '-------------------------------------------------------------
        ' Saldo und Tagessaldo anzeigen
        '-------------------------------------------------------------

        Call SaldoHeute()
        Call AnzeigeTagessaldo()

    End Sub

    Private Function SqlStringDataGrid() As String

        Dim SqlReturnString As String

        ' Betrag depends on LeistungenCode. Codes below 400000 or from 900000 include
        ' AnsatzBetrag, for example Anzahl 2, factor 1, AnsatzBetrag 100, ProAnzahl 1 and Rabatt
        ' 10 give 2*1*100*1*90/100 = 180. Codes 700000 and 700100 show Anzahl unchanged, and
        ' 700200 to 700400 show it negated. Codes 800000 to 899999 give the negated product
        ' without AnsatzBetrag, and all other codes give the same product unnegated.
        SqlReturnString = "SELECT mRapporte.RapporteId, mRapporte.RapporteDatum,  " &
        "mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mRapporte.AnsatzNummer,  " &
        "mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mRapporte.Jahr, mLeistungen.Einheit, mRapporte.Anzahl, mRapporte.ProAnzahl, " &
        "mRapporte.LeistungenFaktor, mRapporte.Rabatt, CASE WHEN (mLeistungen.LeistungenCode < 400000 OR mLeistungen.LeistungenCode >= 900000)" &
        " Then mRapporte.Anzahl*mRapporte.LeistungenFaktor*mRapporte.AnsatzBetrag*mRapporte.ProAnzahl*(100-mRapporte.Rabatt)/100 " &
        "Else    " &
        "CASE WHEN (mLeistungen.LeistungenCode = 700000 or mLeistungen.LeistungenCode = 700100) " &
        "Then mRapporte.Anzahl Else    CASE WHEN (mLeistungen.LeistungenCode >= 700200 and mLeistungen.LeistungenCode <= 700400) " &
        "Then mRapporte.Anzahl*(-1) Else    CASE" &
        " WHEN (mLeistungen.LeistungenCode >= 800000 and mLeistungen.LeistungenCode < 900000) Then " &
        "              mRapporte.Anzahl*mRapporte.LeistungenFaktor*mRapporte.ProAnzahl*(100-mRapporte.Rabatt)/100*(-1) " &
        "Else               mRapporte.Anzahl*mRapporte.LeistungenFaktor*mRapporte.ProAnzahl*(100-mRapporte.Rabatt)/100 End End End " &
        " End as Betrag, CASE WHEN mRapporte.FakturenArt ='1' then mRapporte.FakturenNummer else ' ' END As FakturenArt, " &
        " mRapporte.ZeitIn, mRapporte.ZeitOut, mRapporte.Kommentar, mRapporte.Visum1, mRapporte.Visum2 " &
        " FROM mRapporte INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId INNER JOIN" &
        " mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId INNER JOIN mLeistungen ON" &
        " mRapporte.LeistungenId = mLeistungen.LeistungenId Where "

        ' Only the short code goes in as the parameter @Kurzzeichen, which PopulateDataGrid adds.
        ' The report number and strRapportArt1/strRapportArt2 are written into the text directly.
        SqlReturnString = SqlReturnString & " mMitarbeiter.Kurzzeichen like @Kurzzeichen" &
            " AND" & " mRapporte.RapporteNummer = '" & uneRapNr.Value & "' AND" &
        " (mRapporte.FakturenArt = " & strRapportArt1 & " or mRapporte.FakturenArt = " & strRapportArt2 & ")"

        ' The newest entries come first; this order is independent of intSortExpression.
        SqlReturnString = SqlReturnString & " ORDER BY mRapporte.RapporteId DESC"

        Return SqlReturnString

    End Function

#End Region

End Class
