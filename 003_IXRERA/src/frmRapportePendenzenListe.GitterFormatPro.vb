' Lays out the Infragistics grid that lists pending items and marks overdue rows. A single method
' sets caption, alignment, width and visibility for 25 columns addressed by position, takes each
' width from the intSpalten array and lets checkboxes on the form decide whether many of the
' columns are shown. It then walks every row to colour overdue, unfinished entries and puts a sort
' indicator on the column named by intSortExpression. The shared bolChange flag is held False
' while this runs and restored afterwards.
Imports System.Data.SqlClient
Imports IXRERA.Module1
Imports IXRERA.Module_SetFieldDefByView
Imports Infragistics.Win

Partial Public Class frmRapportePendenzenListe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects the grid's data source to supply at least 25 columns in a fixed order, because every
    ''' column is reached by index rather than by key. intSpalten must hold a width for each index
    ''' from 0 to 24.
    ''' </summary>
    Private Sub FormatDataGridPendenzenListePro()
        Dim dDatum As Date
        Dim bolErledigtDatum As Boolean

        ' Saves the caller's bolChange value and clears it, so any code that reads bolChange while
        ' the layout and row colours change sees False. The saved value is written back as the
        ' last step.
        Dim bolc As Boolean = bolChange
        bolChange = False

        With DataGridPendenzenPro
            ' Column formatting only runs when rows are present; with an empty grid the row loop
            ' below does nothing, but the sort indicator is still set.
            If DataGridPendenzenPro.Rows.Count > 0 Then
                ' Column 0 is forced visible, while columns 1 and 2 below are always hidden even
                ' though they get a caption and a width.
                .DisplayLayout.Bands(0).Columns(0).Header.Caption = "ID"
                .DisplayLayout.Bands(0).Columns(0).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(0).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(0).Width = intSpalten(0)
                .DisplayLayout.Bands(0).Columns(0).Hidden = False

                ' Both hidden project columns take their header text from gProjektBezeichnungEZ;
                ' column 2 adds "-Nr." to it.
                .DisplayLayout.Bands(0).Columns(1).Header.Caption = gProjektBezeichnungEZ
                .DisplayLayout.Bands(0).Columns(1).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(1).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(1).Width = intSpalten(1)
                .DisplayLayout.Bands(0).Columns(1).Hidden = True

                .DisplayLayout.Bands(0).Columns(2).Header.Caption = gProjektBezeichnungEZ & "-Nr."
                .DisplayLayout.Bands(0).Columns(2).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(2).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(2).Width = intSpalten(2)
                .DisplayLayout.Bands(0).Columns(2).Hidden = True

                .DisplayLayout.Bands(0).Columns(3).Header.Caption = "Pendenz-Art"
                .DisplayLayout.Bands(0).Columns(3).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(3).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(3).Width = intSpalten(3)

                .DisplayLayout.Bands(0).Columns(4).Header.Caption = "Jahr"
                .DisplayLayout.Bands(0).Columns(4).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(4).CellAppearance.TextHAlign = HAlign.Left
                ' Optional column pattern: when the checkbox is ticked only the stored width is
                ' applied, otherwise the column is hidden. The same pattern repeats for most of
                ' the columns below, each tied to its own checkbox.
                If cmJahr.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(4).Width = intSpalten(4)
                Else
                    .DisplayLayout.Bands(0).Columns(4).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(5).Header.Caption = "Fall-Nr."
                .DisplayLayout.Bands(0).Columns(5).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(5).CellAppearance.TextHAlign = HAlign.Left
                If cmFallNr.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(5).Width = intSpalten(5)
                Else
                    .DisplayLayout.Bands(0).Columns(5).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(6).Header.Caption = "Kurzzeichen"
                .DisplayLayout.Bands(0).Columns(6).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(6).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(6).Width = intSpalten(6)
                .DisplayLayout.Bands(0).Columns(6).Hidden = False

                .DisplayLayout.Bands(0).Columns(7).Header.Caption = "Beschreibung"
                .DisplayLayout.Bands(0).Columns(7).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(7).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(7).CellAppearance.TextVAlign = VAlign.Middle
                ' The description column allows several lines per cell and renders formatted text,
                ' centred vertically, so long entries wrap inside the row instead of being cut
                ' off.
                .DisplayLayout.Bands(0).Columns(7).CellMultiLine = DefaultableBoolean.True
                .DisplayLayout.Bands(0).Columns(7).Style = UltraWinGrid.ColumnStyle.FormattedText
                .DisplayLayout.Bands(0).Columns(7).Width = intSpalten(7)

                ' The date columns 8 and 9 set only header alignment, so their cells keep the
                ' grid's default alignment.
                .DisplayLayout.Bands(0).Columns(8).Header.Caption = "Eingang Unt. kompl."
                .DisplayLayout.Bands(0).Columns(8).Header.Appearance.TextHAlign = HAlign.Center
                If cmDatumEingang.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(8).Width = intSpalten(8)
                Else
                    .DisplayLayout.Bands(0).Columns(8).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(9).Header.Caption = "Erfassung abg."
                .DisplayLayout.Bands(0).Columns(9).Header.Appearance.TextHAlign = HAlign.Center
                If cmDatumErfasst.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(9).Width = intSpalten(9)
                Else
                    .DisplayLayout.Bands(0).Columns(9).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(10).Header.Caption = "Frist"
                .DisplayLayout.Bands(0).Columns(10).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(10).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(10).Width = intSpalten(10)

                .DisplayLayout.Bands(0).Columns(11).Header.Caption = "Priorität"
                .DisplayLayout.Bands(0).Columns(11).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(11).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(11).Width = intSpalten(11)

                .DisplayLayout.Bands(0).Columns(12).Header.Caption = "erledigt am"
                .DisplayLayout.Bands(0).Columns(12).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(12).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(12).Width = intSpalten(12)

                .DisplayLayout.Bands(0).Columns(13).Header.Caption = "erhalten bis"
                .DisplayLayout.Bands(0).Columns(13).Header.Appearance.TextHAlign = HAlign.Center
                If cmMonat2.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(13).Width = intSpalten(13)
                Else
                    .DisplayLayout.Bands(0).Columns(13).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(14).Header.Caption = "erfasst bis"
                .DisplayLayout.Bands(0).Columns(14).Header.Appearance.TextHAlign = HAlign.Center
                If cmMonat1.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(14).Width = intSpalten(14)
                Else
                    .DisplayLayout.Bands(0).Columns(14).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(15).Header.Caption = "Wiederholung"
                .DisplayLayout.Bands(0).Columns(15).Header.Appearance.TextHAlign = HAlign.Center
                If cmWiederholungAnzMte.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(15).Width = intSpalten(15)
                Else
                    .DisplayLayout.Bands(0).Columns(15).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(16).Header.Caption = "geändert am"
                .DisplayLayout.Bands(0).Columns(16).Header.Appearance.TextHAlign = HAlign.Center
                If cmUpdatedDate.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(16).Width = intSpalten(16)
                Else
                    .DisplayLayout.Bands(0).Columns(16).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(17).Header.Caption = "neu erstellt am"
                .DisplayLayout.Bands(0).Columns(17).Header.Appearance.TextHAlign = HAlign.Center
                If cmDatumNeu.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(17).Width = intSpalten(17)
                Else
                    .DisplayLayout.Bands(0).Columns(17).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(18).Header.Caption = "Ausblenden nach"
                .DisplayLayout.Bands(0).Columns(18).Header.Appearance.TextHAlign = HAlign.Center
                If cmAusblendenNachTage.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(18).Width = intSpalten(18)
                Else
                    .DisplayLayout.Bands(0).Columns(18).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(19).Header.Caption = "Abteilung"
                .DisplayLayout.Bands(0).Columns(19).Header.Appearance.TextHAlign = HAlign.Center
                If cmAbteilung.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(19).Width = intSpalten(19)
                Else
                    .DisplayLayout.Bands(0).Columns(19).Hidden = True
                End If

                ' Percentage column: right-aligned, shown with the Double style, and made
                ' non-editable by disabling cell activation.
                .DisplayLayout.Bands(0).Columns(20).Header.Caption = "% erledigt"
                .DisplayLayout.Bands(0).Columns(20).Header.Appearance.TextHAlign = HAlign.Right
                .DisplayLayout.Bands(0).Columns(20).CellAppearance.TextHAlign = HAlign.Right
                .DisplayLayout.Bands(0).Columns(20).Style = UltraWinGrid.ColumnStyle.Double
                .DisplayLayout.Bands(0).Columns(20).CellActivation = UltraWinGrid.Activation.Disabled
                If cmProzentErledigt.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(20).Width = intSpalten(20)
                Else
                    .DisplayLayout.Bands(0).Columns(20).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(21).Header.Caption = "gelesen"
                .DisplayLayout.Bands(0).Columns(21).Header.Appearance.TextHAlign = HAlign.Center
                .DisplayLayout.Bands(0).Columns(21).Width = intSpalten(21)

                .DisplayLayout.Bands(0).Columns(22).Header.Caption = "verantwortlich"
                .DisplayLayout.Bands(0).Columns(22).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(22).CellAppearance.TextHAlign = HAlign.Left
                ' Columns 22 and 23 are both disabled for editing and both follow
                ' cmVerantwortlicher for visibility.
                .DisplayLayout.Bands(0).Columns(22).CellActivation = UltraWinGrid.Activation.Disabled
                If cmVerantwortlicher.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(22).Width = intSpalten(22)
                Else
                    .DisplayLayout.Bands(0).Columns(22).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(23).Header.Caption = "Frist intern"
                .DisplayLayout.Bands(0).Columns(23).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(23).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(23).CellActivation = UltraWinGrid.Activation.Disabled
                ' The internal-deadline column has no checkbox of its own and is shown or hidden
                ' together with the responsible-person column.
                If cmVerantwortlicher.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(23).Width = intSpalten(23)
                Else
                    .DisplayLayout.Bands(0).Columns(23).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(24).Header.Caption = "Dauer"
                .DisplayLayout.Bands(0).Columns(24).Header.Appearance.TextHAlign = HAlign.Right
                .DisplayLayout.Bands(0).Columns(24).CellAppearance.TextHAlign = HAlign.Right
                ' Duration column is numeric and read-only; its visibility follows
                ' cmProzentErledigt, the same checkbox as the percentage column 20.
                .DisplayLayout.Bands(0).Columns(24).Style = UltraWinGrid.ColumnStyle.Double
                .DisplayLayout.Bands(0).Columns(24).CellActivation = UltraWinGrid.Activation.Disabled
                If cmProzentErledigt.Checked = True Then
                    .DisplayLayout.Bands(0).Columns(24).Width = intSpalten(24)
                Else
                    .DisplayLayout.Bands(0).Columns(24).Hidden = True
                End If

            End If

            ' Highlights overdue rows: a row is coloured when its Frist (column 10) lies before
            ' today and its completion date (column 12) is not a date.
            For intRows As Int32 = 0 To .Rows.Count - 1
                ' A missing or non-date Frist falls back to today, which can never count as
                ' overdue because the comparison below needs today to be strictly later.
                If IsDate(.DisplayLayout.Rows(intRows).Cells(10).Value) = True Then
                    dDatum = CDate(.DisplayLayout.Rows(intRows).Cells(10).Value)
                Else
                    dDatum = Date.Today()
                End If
                ' Any value that IsDate accepts in column 12 counts as completed, so such a row is
                ' never coloured whatever its Frist.
                If IsDate(.DisplayLayout.Rows(intRows).Cells(12).Value) = True Then
                    bolErledigtDatum = True
                Else
                    bolErledigtDatum = False
                End If
                ' Date.Compare returns a positive value only when today is later than dDatum.
                ' Example: a Frist of yesterday with column 12 empty gives 1 and the row turns
                ' LightCoral; a Frist of today gives 0 and the row keeps its colour. Rows that do
                ' not match are left untouched, so this code never resets a colour.
                If Date.Compare(Date.Today, dDatum) > 0 And bolErledigtDatum = False Then
                    .DisplayLayout.Rows(intRows).Appearance.BackColor = System.Drawing.Color.LightCoral
                End If
            Next intRows

            ' A negative sort column index is reset to 0, so the indicator falls on the ID column
            ' instead of an invalid index.
            If intSortExpression < 0 Then
                intSortExpression = 0
            End If

            If intSortExpression < 0 Then
                intSortExpression = 0
            End If

            ' Only the string "1" means ascending; any other value, including an empty string,
            ' shows a descending indicator. This sets the header's sort indicator on the chosen
            ' column.
            If strSortDirection = "1" Then
                .DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = UltraWinGrid.SortIndicator.Ascending
            Else
                .DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = UltraWinGrid.SortIndicator.Descending
            End If
        End With
        ' Restores the value of bolChange that was saved before formatting began.
        bolChange = bolc

    End Sub

End Class
