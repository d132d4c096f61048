' Formats and colours the grid DataGridPendenzenAbt, asks whether pending edits should be saved
' before the form leaves edit mode, and toggles a record's read flag in the database.
' FormatDataGridPendenzenListeAbt uses several pieces of form state: column widths from
' intSpalten, visibility from the cm… checkboxes, and the sort column and direction from
' intSortExpression and strSortDirection. It clears bolChange while it works and restores it at
' the end. FunkStop returns True only when the user cancels, so a caller can abort what it was
' about to do. UpdateGelesen opens its own connection with myConnectionString and stamps the
' change with gUserId.
Option Strict Off
Option Explicit On


Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid


Partial Public Class frmRapportePendenzenListe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies captions, alignment, widths and visibility to the 25 columns of band 0, paints rows
    ''' whose deadline has passed without a completion date, and shows the sort arrow on the current
    ''' sort column. Column positions are fixed: cell 10 is the deadline and cell 12 the completion
    ''' date, so a change in the bound column order breaks both the layout and the highlighting.
    ''' </summary>
    Private Sub FormatDataGridPendenzenListeAbt()
        Dim bolc As Boolean
        Dim datGrenze As Date
        Dim bolErledigt As Boolean

        ' Keeps the caller's bolChange value so that it can be put back at the end; while the grid
        ' is formatted, any code that reads bolChange sees False.
        bolc = bolChange

        bolChange = False

        With Me.DataGridPendenzenAbt
            ' Column formatting runs only when rows exist, but the colouring loop and the sort
            ' indicator below run in every case.
            If DataGridPendenzenAbt.Rows.Count > 0 Then
                'Id
                .DisplayLayout.Bands(0).Columns(0).Header.Caption = "ID"
                .DisplayLayout.Bands(0).Columns(0).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(0).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                ' intSpalten is indexed by column position, and indices 0 to 24 are read here, so
                ' it must hold at least 25 widths.
                .DisplayLayout.Bands(0).Columns(0).Width = intSpalten(0)
                .DisplayLayout.Bands(0).Columns(0).Hidden = False

                'Projektname
                .DisplayLayout.Bands(0).Columns(1).Header.Caption = gProjektBezeichnungEZ
                .DisplayLayout.Bands(0).Columns(1).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(1).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(1).Width = intSpalten(1)

                'Projekt-Nr
                .DisplayLayout.Bands(0).Columns(2).Header.Caption = gProjektBezeichnungEZ & "-Nr."
                .DisplayLayout.Bands(0).Columns(2).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(2).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(2).Width = intSpalten(2)
                ' Column 2 is hidden only when gProjektNrAktiv is False; otherwise its Hidden
                ' state is left unchanged.
                If gProjektNrAktiv = False Then
                    .DisplayLayout.Bands(0).Columns(2).Hidden = True
                End If

                'Art
                .DisplayLayout.Bands(0).Columns(3).Header.Caption = "Pendenz-Art"
                .DisplayLayout.Bands(0).Columns(3).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(3).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(3).Width = intSpalten(3)

                'Jahr
                .DisplayLayout.Bands(0).Columns(4).Header.Caption = "Jahr"
                .DisplayLayout.Bands(0).Columns(4).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(4).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                ' Optional columns follow the same pattern from here on. If the checkbox is
                ' checked, only the width is set from intSpalten and Hidden is left as it is. If
                ' it is unchecked, the column is hidden.
                If cmJahr.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(4).Width = intSpalten(4)
                Else
                    .DisplayLayout.Bands(0).Columns(4).Hidden = True
                End If

                'FallNr
                .DisplayLayout.Bands(0).Columns(5).Header.Caption = "Fall-Nr."
                .DisplayLayout.Bands(0).Columns(5).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(5).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                If cmFallNr.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(5).Width = intSpalten(5)
                Else
                    .DisplayLayout.Bands(0).Columns(5).Hidden = True
                End If

                'Kurzzeichen
                .DisplayLayout.Bands(0).Columns(6).Header.Caption = "Kurzzeichen"
                .DisplayLayout.Bands(0).Columns(6).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(6).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(6).Width = intSpalten(6)
                .DisplayLayout.Bands(0).Columns(6).Hidden = False

                'Beschreibung
                .DisplayLayout.Bands(0).Columns(7).Header.Caption = "Beschreibung"
                .DisplayLayout.Bands(0).Columns(7).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(7).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(7).CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' Multiline cells with the FormattedText style let the description wrap and render
                ' its formatted content, and the vertical centring keeps short text level with
                ' taller cells.
                .DisplayLayout.Bands(0).Columns(7).CellMultiLine = Infragistics.Win.DefaultableBoolean.True
                .DisplayLayout.Bands(0).Columns(7).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.FormattedText
                .DisplayLayout.Bands(0).Columns(7).Width = intSpalten(7)

                .DisplayLayout.Bands(0).Columns(8).Header.Caption = "Eingang Unt. kompl."
                .DisplayLayout.Bands(0).Columns(8).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                If cmDatumEingang.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(8).Width = intSpalten(8)
                Else
                    .DisplayLayout.Bands(0).Columns(8).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(9).Header.Caption = "Erfassung abg."
                .DisplayLayout.Bands(0).Columns(9).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                If cmDatumErfasst.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(9).Width = intSpalten(9)
                Else
                    .DisplayLayout.Bands(0).Columns(9).Hidden = True
                End If

                'Frist
                .DisplayLayout.Bands(0).Columns(10).Header.Caption = "Frist"
                .DisplayLayout.Bands(0).Columns(10).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(10).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(10).Width = intSpalten(10)

                'Prioritaet
                .DisplayLayout.Bands(0).Columns(11).Header.Caption = "Priorität"
                .DisplayLayout.Bands(0).Columns(11).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(11).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(11).Width = intSpalten(11)

                'erledigt am
                .DisplayLayout.Bands(0).Columns(12).Header.Caption = "erledigt am"
                .DisplayLayout.Bands(0).Columns(12).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(12).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(12).Width = intSpalten(12)

                .DisplayLayout.Bands(0).Columns(13).Header.Caption = "erhalten bis"                                'erhalten bis
                .DisplayLayout.Bands(0).Columns(13).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                If cmMonat2.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(13).Width = intSpalten(13)
                Else
                    .DisplayLayout.Bands(0).Columns(13).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(14).Header.Caption = "erfasst bis"                                'erfasst bis
                .DisplayLayout.Bands(0).Columns(14).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                If cmMonat1.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(14).Width = intSpalten(14)
                Else
                    .DisplayLayout.Bands(0).Columns(14).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(15).Header.Caption = "Wiederholung"
                .DisplayLayout.Bands(0).Columns(15).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                If cmWiederholungAnzMte.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(15).Width = intSpalten(15)
                Else
                    .DisplayLayout.Bands(0).Columns(15).Hidden = True
                End If

                'erfasst/geaendert per
                .DisplayLayout.Bands(0).Columns(16).Header.Caption = "geändert am"
                .DisplayLayout.Bands(0).Columns(16).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                If cmUpdatedDate.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(16).Width = intSpalten(16)
                Else
                    .DisplayLayout.Bands(0).Columns(16).Hidden = True
                End If

                'neu erstellt per
                .DisplayLayout.Bands(0).Columns(17).Header.Caption = "neu erstellt am"
                .DisplayLayout.Bands(0).Columns(17).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                If cmDatumNeu.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(17).Width = intSpalten(17)
                Else
                    .DisplayLayout.Bands(0).Columns(17).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(18).Header.Caption = "Ausblenden nach"
                .DisplayLayout.Bands(0).Columns(18).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                If cmAusblendenNachTage.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(18).Width = intSpalten(18)
                Else
                    .DisplayLayout.Bands(0).Columns(18).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(19).Header.Caption = "Abteilung"
                .DisplayLayout.Bands(0).Columns(19).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                If cmAbteilung.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(19).Width = intSpalten(19)
                Else
                    .DisplayLayout.Bands(0).Columns(19).Hidden = True
                End If


                'Prozent erledigt
                .DisplayLayout.Bands(0).Columns(20).Header.Caption = "% erledigt"
                .DisplayLayout.Bands(0).Columns(20).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                .DisplayLayout.Bands(0).Columns(20).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                .DisplayLayout.Bands(0).Columns(20).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
                ' With Activation.Disabled, the cells cannot be entered or edited, so this value
                ' is display-only.
                .DisplayLayout.Bands(0).Columns(20).CellActivation = Activation.Disabled
                If cmProzentErledigt.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(20).Width = intSpalten(20)
                Else
                    .DisplayLayout.Bands(0).Columns(20).Hidden = True
                End If
                'Gelesen
                .DisplayLayout.Bands(0).Columns(21).Header.Caption = "gelesen"
                .DisplayLayout.Bands(0).Columns(21).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(21).Width = intSpalten(21)

                'verantwortlicher
                .DisplayLayout.Bands(0).Columns(22).Header.Caption = "verantwortlich"
                .DisplayLayout.Bands(0).Columns(22).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(22).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(22).CellActivation = Activation.Disabled
                If cmVerantwortlicher.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(22).Width = intSpalten(22)
                Else
                    .DisplayLayout.Bands(0).Columns(22).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(23).Header.Caption = "Frist intern"
                .DisplayLayout.Bands(0).Columns(23).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(23).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(23).CellActivation = Activation.Disabled
                ' The visibility of column 23 is tied to cmVerantwortlicher, the same checkbox
                ' that controls column 22.
                If cmVerantwortlicher.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(23).Width = intSpalten(23)
                Else
                    .DisplayLayout.Bands(0).Columns(23).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(24).Header.Caption = "Dauer"
                .DisplayLayout.Bands(0).Columns(24).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                .DisplayLayout.Bands(0).Columns(24).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                .DisplayLayout.Bands(0).Columns(24).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
                .DisplayLayout.Bands(0).Columns(24).CellActivation = Activation.Disabled
                ' The visibility of column 24 is tied to cmProzentErledigt, the same checkbox that
                ' controls column 20.
                If cmProzentErledigt.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(24).Width = intSpalten(24)
                Else
                    .DisplayLayout.Bands(0).Columns(24).Hidden = True
                End If

            End If

            ' With zero rows the upper bound is -1, so the loop body never runs.
            For intR As Integer = 0 To (DataGridPendenzenAbt.Rows.Count - 1)
                If IsDate(DataGridPendenzenAbt.DisplayLayout.Rows(intR).Cells(10).Value) = True Then
                    datGrenze = DataGridPendenzenAbt.DisplayLayout.Rows(intR).Cells(10).Value
                Else
                    ' A deadline that is missing or not a date falls back to Today. Today > Today
                    ' is False, so such a row is never painted.
                    datGrenze = Today
                End If
                'Überprüfen, ob erledigt
                If IsDate(DataGridPendenzenAbt.DisplayLayout.Rows(intR).Cells(12).Value) = True Then
                    bolErledigt = True
                Else
                    bolErledigt = False
                End If


                ' A row is painted LightCoral only when its deadline is strictly before today and
                ' it has no completion date. For example, a deadline of yesterday with an empty
                ' cell 12 is painted. A deadline of today, or an overdue row with a completion
                ' date, keeps its normal colour.
                If Today > datGrenze And bolErledigt = False Then
                    DataGridPendenzenAbt.DisplayLayout.Rows(intR).Appearance.BackColor = Color.LightCoral
                End If


            Next intR


            ' A negative sort index is clamped to 0 so that the Columns lookup below gets a valid
            ' position. The arrow then appears on the ID column.
            If intSortExpression < 0 Then intSortExpression = 0

            'Sortpfeil anzeigen:
            If strSortDirection = "1" Then
                DataGridPendenzenAbt.DisplayLayout.Bands(0).Columns(CInt(intSortExpression)).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
            Else
                DataGridPendenzenAbt.DisplayLayout.Bands(0).Columns(CInt(intSortExpression)).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
            End If

        End With

        ' Restores the bolChange value saved at the start.
        bolChange = bolc

    End Sub
    ''' <summary>
    ''' Asks whether unsaved changes should be kept before the form leaves edit mode. It returns
    ''' True only when the user picks Cancel, which tells the caller to stop. The caller gets False
    ''' when nothing was pending, when the user declines, or when a save is attempted, whether it
    ''' succeeds or fails.
    ''' </summary>
    Private Function FunkStop() As Boolean
        Dim intResponse As Integer
        Dim bolStop As Boolean

        bolStop = False

        ' Edit mode is detected from the save button's caption, so the dialog appears only while
        ' that button reads "&Speichern". In any other state, the function returns False without
        ' asking.
        If btnNeuSave.Text = "&Speichern" Then
            intResponse = MsgBox("Änderungen der Pendenz speichern?", MsgBoxStyle.YesNoCancel, "SIEMI")
            If intResponse = MsgBoxResult.Yes Then
                ' A successful DatenSpeichern clears strMode and locks the active tab page through
                ' the matching SeiteNSperren routine. Index 0 maps to page 1, index 1 to page 2,
                ' and any other index to page 3.
                If DatenSpeichern() = True Then
                    strMode = ""
                    If TabControl1.SelectedIndex = 0 Then
                        Seite1Sperren()
                    ElseIf TabControl1.SelectedIndex = 1 Then
                        Seite2Sperren()
                    Else
                        Seite3Sperren()
                    End If
                Else
                    ' A failed save brings TabPage2 to the front but still returns False.
                    TabControl1.SelectedTab = TabPage2
                End If
            ElseIf intResponse = MsgBoxResult.No Then
                ' Choosing No discards the edits in the same way as a successful save: the mode is
                ' cleared and the active page is locked.
                strMode = ""
                If TabControl1.SelectedIndex = 0 Then
                    Seite1Sperren()
                ElseIf TabControl1.SelectedIndex = 1 Then
                    Seite2Sperren()
                Else
                    Seite3Sperren()
                End If

            ElseIf intResponse = MsgBoxResult.Cancel Then
                ' Choosing Cancel, or closing the dialog, which MsgBox reports as Cancel, sets the
                ' stop flag and reselects the tab that was already active, so the user stays on
                ' the page with the pending edits.
                bolStop = True
                If TabControl1.SelectedIndex = 0 Then
                    TabControl1.SelectedTab = TabPage1
                ElseIf TabControl1.SelectedIndex = 1 Then
                    TabControl1.SelectedTab = TabPage2
                Else
                    TabControl1.SelectedIndex = 2
                End If

            End If
        End If

        FunkStop = bolStop
    End Function

    ''' <summary>
    ''' Toggles the gelesen flag of the mPendenzenListe record with the given ID and records who
    ''' changed it and when. It returns True after the update command runs. On an exception it shows
    ''' a message and returns False.
    ''' </summary>
    Function UpdateGelesen(ByVal intPendId As Integer) As Boolean
        Dim bolErfolg As Boolean
        Dim strSQL As String
        Dim SQLdb As SqlConnection
        Dim SQL_Update As SqlCommand
        Dim datum As String

        bolErfolg = True

        ' The current time is stored in a String, which Option Strict Off permits. The parameter
        ' therefore carries the text form of the timestamp.
        datum = DateTime.Now

        SQLdb = New SqlConnection
        SQL_Update = New SqlCommand

        System.Windows.Forms.Cursor.Current = Cursors.AppStarting

        ' The CASE flips the flag in one statement, so the current value is never read first. NULL
        ' becomes '1', '0' becomes '1', and any other value, such as '1', becomes '0'.
        strSQL = "UPDATE mPendenzenListe Set gelesen = CASE WHEN gelesen is null THEN  '1' ELSE CASE WHEN gelesen = '0' THEN '1' ELSE '0'  END END, "
        strSQL = strSQL & " UpdatedBy = @UpdatedBy,"
        strSQL = strSQL & " UpdatedDate = @UpdatedDate "
        strSQL = strSQL & " Where PendenzenListeId= @PendenzenListeId"

        SQLdb.ConnectionString = myConnectionString
        SQLdb.Open()

        Try
            SQL_Update.Connection = SQLdb
            SQL_Update.CommandText = strSQL
            ' All values go in as parameters rather than being joined into the SQL text. The user
            ' ID is converted to a string before it is bound.
            SQL_Update.Parameters.AddWithValue("@UpdatedBy", CStr(gUserId))
            SQL_Update.Parameters.AddWithValue("@UpdatedDate", datum)
            SQL_Update.Parameters.AddWithValue("@PendenzenListeId", intPendId)
            ' An ID that matches no record updates zero rows and still counts as success, because
            ' the affected-row count is not checked.
            SQL_Update.ExecuteNonQuery()
            SQL_Update.Dispose()
        Catch myException As Exception
            ' On failure the command and connection are released here. Exit Function then leaves
            ' before the return value is assigned, so the function returns False.
            MsgBox("Fehler beim Speichern der Pendenzenliste: " & myException.Message, MsgBoxStyle.Critical, "SIEMI")
            bolErfolg = False
            SQL_Update.Dispose()
            SQLdb.Close()
            SQLdb.Dispose()
            Exit Function
        End Try

        SQLdb.Close()
        SQLdb.Dispose()

        ' The result is reached only on the success path, so it is always True here.
        UpdateGelesen = bolErfolg

    End Function


End Class
