' Configures the report grid and reacts to row selection. FormatDataGrid sets caption, alignment,
' edit style, width (from intSpaltenRap) and visibility for columns 0 to 19 of band 0, then marks
' the sort column; visibility comes from menu check marks and global settings.
' CreateSqlDataAdapter builds a standalone adapter for the two mAdressen columns with keyed
' insert, update and delete commands. A double click or selection change reads the active row's ID
' from column 0, loads that report into the edit controls through DatenAnzeigen and refreshes the
' daily balance through AnzeigeTagessaldo. The selection handler shares bolChange, bolStart,
' strAktion and intLastField with the rest of the form.
Imports Symmetric
Imports HashEncryption
Imports GemBox.Document
Imports GemBox.Document.Styles
Imports OpenXmlStyles = DocumentFormat.OpenXml.Wordprocessing.Style
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors

Partial Public Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Columns are addressed by position, so band 0 must already hold at least 20 columns in this
    ''' order, and intSpaltenRap needs a width at each index 0 to 19. Rerunning the method reapplies
    ''' the current menu check marks.
    ''' </summary>
    Private Sub FormatDataGrid()
        With DataGridRapport
            .DisplayLayout.Bands(0).Columns(0).Header.Caption = "Rapport-ID"
            .DisplayLayout.Bands(0).Columns(0).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(0).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            ' Each column takes its width from the intSpaltenRap entry with the same index.
            .DisplayLayout.Bands(0).Columns(0).Width = intSpaltenRap(0)
            ' Visibility follows the menu check mark both ways, so toggling the menu and
            ' reformatting shows or hides the ID column.
            If mnuRapporteId.Checked = True Then
                .DisplayLayout.Bands(0).Columns(0).Hidden = False
            Else
                .DisplayLayout.Bands(0).Columns(0).Hidden = True
            End If
            .DisplayLayout.Bands(0).Columns(1).Header.Caption = "Datum"
            .DisplayLayout.Bands(0).Columns(1).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Date
            .DisplayLayout.Bands(0).Columns(1).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(1).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(1).Width = intSpaltenRap(1)
            ' The caption comes from the global project term, so it changes with that setting
            ' rather than being fixed text.
            .DisplayLayout.Bands(0).Columns(2).Header.Caption = gProjektBezeichnungEZ
            .DisplayLayout.Bands(0).Columns(2).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(2).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(2).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.MaskedEdit
            .DisplayLayout.Bands(0).Columns(2).Width = intSpaltenRap(2)
            .DisplayLayout.Bands(0).Columns(3).Header.Caption = gProjektBezeichnungEW & "-Nr."
            .DisplayLayout.Bands(0).Columns(3).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(3).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(3).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.MaskedEdit
            .DisplayLayout.Bands(0).Columns(3).Width = intSpaltenRap(3)
            ' There is no else branch, so this only ever hides the column. A column hidden on an
            ' earlier call stays hidden even when gProjektNrAktiv is later True.
            If gProjektNrAktiv = False Then
                .DisplayLayout.Bands(0).Columns(3).Hidden = True
            End If
            .DisplayLayout.Bands(0).Columns(4).Header.Caption = "Ansatz-Nr."
            .DisplayLayout.Bands(0).Columns(4).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(4).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(4).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.MaskedEdit
            .DisplayLayout.Bands(0).Columns(4).Width = intSpaltenRap(4)
            If mnuAnsatzNummer.Checked = True Then
                .DisplayLayout.Bands(0).Columns(4).Hidden = False
            Else
                .DisplayLayout.Bands(0).Columns(4).Hidden = True
            End If
            .DisplayLayout.Bands(0).Columns(5).Header.Caption = "Code"
            .DisplayLayout.Bands(0).Columns(5).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(5).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(5).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.MaskedEdit
            .DisplayLayout.Bands(0).Columns(5).Width = intSpaltenRap(5)
            .DisplayLayout.Bands(0).Columns(6).Header.Caption = "Bezeichnung"
            .DisplayLayout.Bands(0).Columns(6).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(6).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(6).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.MaskedEdit
            .DisplayLayout.Bands(0).Columns(6).Width = intSpaltenRap(6)
            ' The two known values get short captions. Any other value is padded with five spaces
            ' and cut to five characters: "Projekt" becomes "Proje" and "Ab" becomes "Ab" plus
            ' three spaces.
            If gRapportZusatz = "Kostenstelle" Then
                .DisplayLayout.Bands(0).Columns(7).Header.Caption = "KST"
            ElseIf gRapportZusatz = "Rapportjahr" Then
                .DisplayLayout.Bands(0).Columns(7).Header.Caption = "Jahr"
            Else
                .DisplayLayout.Bands(0).Columns(7).Header.Caption = Mid(gRapportZusatz & "     ", 1, 5)
            End If
            .DisplayLayout.Bands(0).Columns(7).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(7).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(7).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.MaskedEdit
            .DisplayLayout.Bands(0).Columns(7).Width = intSpaltenRap(7)
            ' A zero gRapportJahr hides the extra column whatever its caption is.
            If gRapportJahr = 0 Then
                .DisplayLayout.Bands(0).Columns(7).Hidden = True
            End If
            .DisplayLayout.Bands(0).Columns(8).Header.Caption = "Einh."
            .DisplayLayout.Bands(0).Columns(8).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(8).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(8).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.MaskedEdit
            .DisplayLayout.Bands(0).Columns(8).Width = intSpaltenRap(8)
            .DisplayLayout.Bands(0).Columns(9).Header.Caption = "Anzahl"
            .DisplayLayout.Bands(0).Columns(9).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .DisplayLayout.Bands(0).Columns(9).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
            .DisplayLayout.Bands(0).Columns(9).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
            ' Columns 9 to 13 are right-aligned Double values with disabled cells, so they display
            ' numbers but cannot be edited in the grid.
            .DisplayLayout.Bands(0).Columns(9).CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            .DisplayLayout.Bands(0).Columns(9).Width = intSpaltenRap(9)
            .DisplayLayout.Bands(0).Columns(10).Header.Caption = "pro Anzahl"
            .DisplayLayout.Bands(0).Columns(10).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .DisplayLayout.Bands(0).Columns(10).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
            .DisplayLayout.Bands(0).Columns(10).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
            .DisplayLayout.Bands(0).Columns(10).CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            .DisplayLayout.Bands(0).Columns(10).Width = intSpaltenRap(10)
            ' Both conditions must hold to show the column: the global option must be on and the
            ' menu item checked. If either is False, it is hidden.
            If gRapProAnzahl = False Or mnuProAnzahl.Checked = False Then
                .DisplayLayout.Bands(0).Columns(10).Hidden = True
            Else
                .DisplayLayout.Bands(0).Columns(10).Hidden = False
            End If
            .DisplayLayout.Bands(0).Columns(11).Header.Caption = "Faktor"
            .DisplayLayout.Bands(0).Columns(11).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .DisplayLayout.Bands(0).Columns(11).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
            .DisplayLayout.Bands(0).Columns(11).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
            .DisplayLayout.Bands(0).Columns(11).CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            .DisplayLayout.Bands(0).Columns(11).Width = intSpaltenRap(11)
            If mnuLeistungenFaktor.Checked = True Then
                .DisplayLayout.Bands(0).Columns(11).Hidden = False
            Else
                .DisplayLayout.Bands(0).Columns(11).Hidden = True
            End If
            .DisplayLayout.Bands(0).Columns(12).Header.Caption = "Rabatt"
            .DisplayLayout.Bands(0).Columns(12).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .DisplayLayout.Bands(0).Columns(12).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
            .DisplayLayout.Bands(0).Columns(12).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
            .DisplayLayout.Bands(0).Columns(12).CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            .DisplayLayout.Bands(0).Columns(12).Width = intSpaltenRap(12)
            ' Rabatt follows the same rule: the global flag and the menu item must both allow it.
            If gRapRabatt = False Or mnuRabatt.Checked = False Then
                .DisplayLayout.Bands(0).Columns(12).Hidden = True
            Else
                .DisplayLayout.Bands(0).Columns(12).Hidden = False
            End If
            .DisplayLayout.Bands(0).Columns(13).Header.Caption = "Betrag"
            .DisplayLayout.Bands(0).Columns(13).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .DisplayLayout.Bands(0).Columns(13).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
            .DisplayLayout.Bands(0).Columns(13).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
            .DisplayLayout.Bands(0).Columns(13).CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            .DisplayLayout.Bands(0).Columns(13).Width = intSpaltenRap(13)
            ' A gStatus of 7 or more hides Betrag even when the menu item is checked. For example,
            ' status 7 with the menu checked still hides it.
            If gStatus >= 7 Or mnuBetrag.Checked = False Then
                .DisplayLayout.Bands(0).Columns(13).Hidden = True
            Else
                .DisplayLayout.Bands(0).Columns(13).Hidden = False
            End If
            .DisplayLayout.Bands(0).Columns(14).Header.Caption = "Faktura-Nr."
            .DisplayLayout.Bands(0).Columns(14).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(14).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(14).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.MaskedEdit
            .DisplayLayout.Bands(0).Columns(14).Width = intSpaltenRap(14)
            ' Visibility follows the menu check mark both ways.
            If mnuFakturenNummer.Checked = True Then
                .DisplayLayout.Bands(0).Columns(14).Hidden = False
            Else
                .DisplayLayout.Bands(0).Columns(14).Hidden = True
            End If
            .DisplayLayout.Bands(0).Columns(15).Header.Caption = "Startzeit"
            .DisplayLayout.Bands(0).Columns(15).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(15).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(15).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.MaskedEdit
            .DisplayLayout.Bands(0).Columns(15).Width = intSpaltenRap(15)
            ' Start and end time share the global gZeitAusEin switch but each has its own menu
            ' item, so one can show without the other.
            If gZeitAusEin = False Or mnuZeitEinGrid.Checked = False Then
                .DisplayLayout.Bands(0).Columns(15).Hidden = True
            Else
                .DisplayLayout.Bands(0).Columns(15).Hidden = False
            End If
            .DisplayLayout.Bands(0).Columns(16).Header.Caption = "Endzeit"
            .DisplayLayout.Bands(0).Columns(16).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(16).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(16).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.MaskedEdit
            .DisplayLayout.Bands(0).Columns(16).Width = intSpaltenRap(16)
            If gZeitAusEin = False Or mnuZeitAusGrid.Checked = False Then
                .DisplayLayout.Bands(0).Columns(16).Hidden = True
            Else
                .DisplayLayout.Bands(0).Columns(16).Hidden = False
            End If
            .DisplayLayout.Bands(0).Columns(17).Header.Caption = "Kommentar"
            .DisplayLayout.Bands(0).Columns(17).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            ' The comment column wraps onto several lines, and its text is vertically centred in
            ' taller rows.
            .DisplayLayout.Bands(0).Columns(17).CellMultiLine = Infragistics.Win.DefaultableBoolean.True
            .DisplayLayout.Bands(0).Columns(17).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(17).CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            .DisplayLayout.Bands(0).Columns(17).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.MaskedEdit
            .DisplayLayout.Bands(0).Columns(17).Width = intSpaltenRap(17)
            .DisplayLayout.Bands(0).Columns(18).Header.Caption = "abgegeben"
            .DisplayLayout.Bands(0).Columns(18).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(18).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(18).Width = intSpaltenRap(18)
            ' Columns 18 and 19 get no Style. Like column 3, they are only ever hidden here and
            ' never made visible again.
            If gVisum1 = False Then
                .DisplayLayout.Bands(0).Columns(18).Hidden = True
            End If
            .DisplayLayout.Bands(0).Columns(19).Header.Caption = "visiert"
            .DisplayLayout.Bands(0).Columns(19).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(19).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .DisplayLayout.Bands(0).Columns(19).Width = intSpaltenRap(19)
            If gVisum2 = False Then
                .DisplayLayout.Bands(0).Columns(19).Hidden = True
            End If
            ' Refresh redraws the grid so the layout changes appear at once.
            .Refresh()
        End With
        ' A negative sort index is clamped to 0, so the sort indicator falls back to the ID
        ' column.
        If intSortExpression < 0 Then intSortExpression = 0
        ' Only "1" means ascending; any other value, including an empty string, shows a descending
        ' indicator. This sets only the indicator glyph and does not sort the rows.
        If strSortDirection = "1" Then
            DataGridRapport.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
        Else
            DataGridRapport.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
        End If
    End Sub

    ''' <summary>
    ''' The adapter uses the caller's connection and never opens it. Its commands cover only
    ''' AdressenID and Suchschluessel in mAdressen, so a DataTable filled through it has just those
    ''' two columns.
    ''' </summary>
    Public Function CreateSqlDataAdapter(ByVal connection As System.Data.SqlClient.SqlConnection) As System.Data.SqlClient.SqlDataAdapter

        Dim sqlDa As New System.Data.SqlClient.SqlDataAdapter
        ' AddWithKey also brings the table's primary key into the DataTable on Fill, so rows can
        ' be found by AdressenID.
        sqlDa.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey

        sqlDa.SelectCommand = New System.Data.SqlClient.SqlCommand( _
            "Select AdressenID, Suchschluessel FROM mAdressen", connection)

        sqlDa.InsertCommand = New System.Data.SqlClient.SqlCommand( _
            "INSERT INTO mAdressen (AdressenID, Suchschluessel) VALUES " & _
            "(@AdressenID, @Suchschluessel)", connection)

        sqlDa.UpdateCommand = New System.Data.SqlClient.SqlCommand( _
            "UPDATE mAdressen Set AdressenID = @AdressenID, Suchschluessel = " & _
            "@Suchschluessel WHERE AdressenID = @oldAdressenID", connection)

        sqlDa.DeleteCommand = New System.Data.SqlClient.SqlCommand( _
            "DELETE FROM mAdressen WHERE AdressenID = @AdressenID", connection)

        ' Each parameter is bound to a source column of the same name, which is how
        ' DataAdapter.Update copies row values into the commands. The size 0 on the Int parameters
        ' has no effect on a fixed-length type.
        sqlDa.InsertCommand.Parameters.Add( _
            "@AdressenID", System.Data.SqlDbType.Int, 0, "AdressenID")
        sqlDa.InsertCommand.Parameters.Add( _
            "@Suchschluessel", System.Data.SqlDbType.VarChar, 50, "Suchschluessel")

        sqlDa.UpdateCommand.Parameters.Add( _
            "@AdressenID", System.Data.SqlDbType.Int, 0, "AdressenID")
        sqlDa.UpdateCommand.Parameters.Add( _
            "@Suchschluessel", System.Data.SqlDbType.VarChar, 50, "Suchschluessel")
        ' The update may change AdressenID itself. @AdressenID carries the current value, while
        ' @oldAdressenID reads the Original row version for the WHERE clause. Changing an ID from
        ' 5 to 8 therefore runs SET AdressenID = 8 WHERE AdressenID = 5.
        Dim parameter As System.Data.SqlClient.SqlParameter = _
            sqlDa.UpdateCommand.Parameters.Add( _
            "@oldAdressenID", System.Data.SqlDbType.Int, 0, "AdressenID")
        parameter.SourceVersion = System.Data.DataRowVersion.Original

        ' Delete also binds to the Original version, because a row marked deleted no longer
        ' exposes current values.
        parameter = sqlDa.DeleteCommand.Parameters.Add( _
            "@AdressenID", System.Data.SqlDbType.Int, 0, "AdressenID")
        parameter.SourceVersion = System.Data.DataRowVersion.Original

        Return sqlDa

    End Function

    ''' <summary>
    ''' A double click reuses the selection handler, then moves focus to the date picker so editing
    ''' starts at the report date. The handler itself clears strAktion afterwards.
    ''' </summary>
    Private Sub DataGridRapport_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        intLastField = -1
        DataGridRapport_AfterSelectChange(sender, e)
        dtpRapDat.Focus()
    End Sub

    ''' <summary>
    ''' bolChange is saved and forced to False while DatenAnzeigen fills the controls, then
    ''' restored. Code that checks bolChange during loading therefore sees False, and the flag keeps
    ''' its earlier value afterwards.
    ''' </summary>
    Private Sub DataGridRapport_AfterSelectChange(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim bolCh As Boolean = bolChange
        intLastField = -1
        ' "keine" skips the load for exactly one call, because strAktion is cleared at the end of
        ' every call.
        If strAktion <> "keine" Then
            ' While bolStart is True, no row is loaded and the daily balance is not refreshed.
            If Not bolStart Then
                Dim lngPos As Integer = 0
                Dim intRows As Integer = 0
                ' The row count comes from the binding context of the grid's data source, not from
                ' the grid's own row collection.
                intRows = DataGridRapport.BindingContext(DataGridRapport.DataSource, DataGridRapport.DataMember).Count
                ' lngPos stays 0 when nothing is selected or there is no active row. With 3 bound
                ' rows and no selection, row 0 is loaded; with 0 rows, the else branch runs.
                If DataGridRapport.Selected.Rows.Count > 0 Then
                    If Not IsNothing(DataGridRapport.ActiveRow) Then
                        lngPos = DataGridRapport.ActiveRow.Index
                    End If
                End If
                If lngPos >= 0 And lngPos < intRows Then
                    ' Cell 0 is the report ID column set up in FormatDataGrid. The active row's
                    ' index is used to look up the row again in DisplayLayout.Rows.
                    gRapporteId = DataGridRapport.DisplayLayout.Rows(lngPos).Cells(0).Value
                    intRapporteIdEdit = gRapporteId
                    ' These two values are read before DatenAnzeigen runs, so they reflect the
                    ' controls as they were before the newly selected report is shown.
                    gRapporteNr = uneRapNr.Value
                    gRapporteKurzz = cmbKurzzeichen.Text.Trim
                    bolChange = False
                    ' The attachment buttons are enabled only on this path. The empty-grid branch
                    ' leaves them unchanged.
                    btnAnhang.Enabled = True
                    btnAnhangNeu.Enabled = True
                    DatenAnzeigen()
                    bolChange = bolCh
                Else
                    ' With no valid row, the edit ID and gIntRow are reset to 0 instead of
                    ' pointing at a stale report.
                    intRapporteIdEdit = 0
                    gIntRow = 0
                End If
                ' The daily balance is refreshed on both branches whenever the handler is not
                ' suppressed by strAktion or bolStart.
                AnzeigeTagessaldo()
            End If
        End If
        ' strAktion is always cleared, even when the load was skipped, so a suppression set by
        ' other code lasts for one selection event only.
        strAktion = ""
    End Sub

End Class
