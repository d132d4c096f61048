' Resets the per-status menu permissions in DataGridStatus to fixed defaults, but only after the
' user answers Yes to a confirmation box. It first deletes the mStatusFunktion2 rows for status
' ids 3 through 11, sending one parameterised DELETE per id over a single reused connection and
' command. It then walks every grid row once for each of those nine ids, asks LesenMenuName for
' the menu name behind the row's column 0 value, and writes True or False into column 2 + id
' according to a per-menu threshold. Last, it calls btnSave2_Click with the same sender and event
' arguments, so that handler runs only after all nine columns have been filled. Rows whose menu
' name has no Case keep whatever their cells already held.
Imports System.Data.SqlClient

Partial Public Class frmBenutzer
    Inherits Form

    ''' <summary>
    ''' Click handler for the reset button. Database rows go first and the grid second: the nine
    ''' DELETE statements finish before any cell changes, and btnSave2_Click is reached only on the
    ''' Yes path, after both the deletes and the grid fill.
    ''' </summary>
    Private Sub btnDefault_Click(sender As Object, e As EventArgs) Handles btnDefault.Click
        Dim I As Integer
        ' MaxRowIndex holds the row count, not the last index. That is why the row loop stops at
        ' MaxRowIndex - 1.
        Dim MaxRowIndex, RowIndex As Integer
        Dim strMenuName As String
        Dim myCell As DataGridViewCell
        ' One connection and one command object serve all nine deletes. Each pass reopens the
        ' connection and closes it again rather than keeping it open for the whole loop.
        Dim myConnection As New SqlConnection
        Dim myCommand As New SqlCommand

        ' Any answer other than Yes skips the whole body. Neither the table nor the grid is
        ' touched, and btnSave2_Click is not called.
        If MsgBox("Sollen alle Einstellungen auf die Defaultwerte zurückgesetzt werden?", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then
            ' Sets the wait cursor for the duration of the deletes and the nested grid loops. This
            ' method does not set it back.
            Cursor.Current = Cursors.AppStarting

            ' Clears the stored rights for each status id from 3 to 11 in turn. Ids outside this
            ' range are never deleted here and are never written in the grid loop below.
            For I = 3 To 11
                ' The statement text is the same on every pass; only the @StatusId value changes.
                ' It is written to the sqlString variable that this method shares rather than
                ' declares, so that variable holds this DELETE once the loop ends.
                sqlString = "DELETE FROM mStatusFunktion2 Where StatusId = @StatusId"
                Try
                    ' ADO.NET only accepts a new ConnectionString while the connection is closed.
                    ' The Finally block below guarantees that state before the next pass assigns
                    ' the string again.
                    myConnection.ConnectionString = myConnectionString
                    myConnection.Open()
                    myCommand.Connection = myConnection
                    myCommand.CommandText = sqlString
                    ' The command object is reused, so the previous pass's @StatusId must be
                    ' removed first. Without this, the second pass would add a second parameter
                    ' with the same name and the statement would fail.
                    myCommand.Parameters.Clear()
                    ' AddWithValue infers the parameter type from I, so the id is sent as an
                    ' integer, e.g. 3 on the first pass and 11 on the last.
                    myCommand.Parameters.AddWithValue("@StatusId", I)
                    ' A status id with no matching rows deletes nothing and is not treated as an
                    ' error. Only a failing connection or statement reaches the Catch.
                    myCommand.ExecuteNonQuery()
                    myCommand.Dispose()
                    myConnection.Close()
                Catch exc As Exception
                    ' A failure for one id only shows the exception message; the loop carries on
                    ' with the next id. The grid reset and the call to btnSave2_Click still run
                    ' afterwards, so some ids may keep their old rows in the table while the grid
                    ' shows defaults for all nine.
                    MsgBox(exc.Message, MsgBoxStyle.Critical, "SIEMI")
                Finally
                    ' Runs on both the success and the failure path. Calling Close on an
                    ' SqlConnection that is already closed raises no error, so the earlier Close
                    ' in the Try block does no harm here.
                    myConnection.Close()
                End Try
            Next

            ' Rows.Count includes every row the grid currently holds. If the grid shows a new-row
            ' placeholder, that row is counted too; its empty first cell is caught by the Nothing
            ' check below.
            MaxRowIndex = DataGridStatus.Rows.Count
            ' The outer loop runs over status ids and the inner loop over rows, so the grid is
            ' filled column by column: first column 5 for every row, then column 6, and so on up
            ' to column 13. The grid therefore needs at least 14 columns.
            For I = 3 To 11       'Alle 9 Spalten
                ' Every row is visited for every status, i.e. nine passes over the full row list.
                For RowIndex = 0 To MaxRowIndex - 1
                    ' Column 0 of each row holds the key that LesenMenuName turns into a menu
                    ' name; columns 1 to 4 are neither read nor written here.
                    myCell = DataGridStatus.Item(0, RowIndex)
                    ' A row with no value in column 0 is skipped for this status and keeps its
                    ' existing cells.
                    If myCell.Value = Nothing Then
                    Else
                        ' The name is looked up again on each of the nine status passes, because
                        ' this lookup sits inside the status loop rather than outside it.
                        strMenuName = LesenMenuName(myCell.Value)
                        ' Each Case writes only the cell for the current status. A name that
                        ' matches no Case falls through without a write, so that row's columns 5
                        ' to 13 keep their earlier values. Across all Cases, the True cells for a
                        ' menu always form one unbroken run starting at status 3, because each
                        ' rule is either fixed or of the form I <= threshold.
                        Select Case strMenuName
                            Case "mnuDatei"
                                ' Fixed True rules like this one set all nine status columns, 5
                                ' through 13, so even status 11 gets the menu.
                                DataGridStatus.Item(2 + I, RowIndex).Value = True          'True = Startseite aktivieren
                            Case "mnuFirmaBearbeiten"
                                ' A threshold of 3 means only status 3 passes. Worked: I = 3 gives
                                ' 3 <= 3, so column 5 is True; I = 4 gives 4 <= 3, which is false,
                                ' so columns 6 to 13 are False.
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Bearbeiten aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If

                            Case "mnuFirmaOeffnen"
                                ' Same threshold as mnuFirmaBearbeiten, so both menus end up with
                                ' identical defaults: True only in column 5.
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If

                            Case "mnuFirmaSichern"
                                ' Fixed False for every status, so this menu is the one in this
                                ' first group with no True cell at all, not even for status 3.
                                DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                            Case "mnuBeenden"
                                ' Like mnuDatei, this menu gets True for all nine statuses. Within
                                ' this first group of five menus, these two are the only ones
                                ' status 11 keeps.
                                DataGridStatus.Item(2 + I, RowIndex).Value = True

                            Case "mnuStammdaten"
                                ' A threshold of 6 covers four statuses. I = 3, 4, 5 and 6 write
                                ' True into columns 5 to 8; I = 7 to 11 write False into columns 9
                                ' to 13.
                                If I <= 6 Then                                      'True = Menu aktivieren
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAdressen"
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuMitarbeiter"
                                ' Unlike mnuStammdaten and mnuAdressen, which stop at 6, this
                                ' entry stops at 3, so only column 5 is True.
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuProjekte"
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuLeistungen"
                                ' A threshold of 4 gives two True cells. I = 3 and 4 fill columns
                                ' 5 and 6 with True; I = 5 through 11 fill columns 7 to 13 with
                                ' False.
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAbteilungen"
                                ' mnuAbteilungen, mnuOrte, mnuLaender and mnuBenutzer all share
                                ' the threshold of 3 and get identical defaults.
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuOrte"
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuLaender"
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuBanken"
                                ' Shares the threshold of 4 with mnuLeistungen, so it is True in
                                ' columns 5 and 6 only.
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuBenutzer"
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False
                                End If
                            Case "mnuPendenzarten"
                                ' A threshold of 5 is used only by mnuPendenzarten,
                                ' mnuRapporteKopieren and mnuAusFakDetO. Statuses 3 to 5 (columns
                                ' 5 to 7) get True; statuses 6 to 11 (columns 8 to 13) get False.
                                If I <= 5 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If

                            Case "mnuRapporte"
                                ' mnuRapporte, mnuRapporteBearbeiten and mnuRapportePendenzenliste
                                ' are set True for every status, while the other mnuRapporte
                                ' entries are cut off at 3, 4 or 5.
                                DataGridStatus.Item(2 + I, RowIndex).Value = True      'True = Menu Rapporte aktivieren
                            Case "mnuRapporteBearbeiten"
                                DataGridStatus.Item(2 + I, RowIndex).Value = True      'True = Menu aktivieren
                            Case "mnuRapporteKopieren"
                                ' Cuts off one status earlier than the data menus with threshold
                                ' 6: columns 5 to 7 are True, columns 8 to 13 False.
                                If I <= 5 Then                                      'True = Menu aktivieren
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuRapporteStdAnp"
                                ' mnuRapporteStdAnp and mnuRapporteLstAnp share a threshold of 4.
                                ' mnuRapporteLstCodeAnp, just below, is stricter at 3.
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu & Bearbeiten aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuRapporteLstAnp"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu & Bearbeiten aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuRapporteLstCodeAnp"
                                ' Only status 3 passes this threshold, so column 5 alone is True.
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu & Bearbeiten aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuRapportePendenzenliste"
                                DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu & Bearbeiten aktivieren
                            Case "mnuFakturen"
                                ' Every mnuFak entry from here down to mnuFakZur uses the same
                                ' threshold of 4. That gives each of them True in columns 5 and 6
                                ' and False in columns 7 to 13.
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuFakFak"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu & Bearbeiten aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuFakAko"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu & Bearbeiten aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuFakBea"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu & Bearbeiten aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuFakZah"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu & Bearbeiten aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuFakZahBea"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu & Bearbeiten aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuFakZahESR"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu & Bearbeiten aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuFakExp"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu & Bearbeiten aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuFakExpFibu"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu & Bearbeiten aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuFakExpDebi"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu & Bearbeiten aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuFakExpFibuZah"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu & Bearbeiten aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuFakZur"
                                ' The last mnuFak entry with threshold 4. Changing one of these
                                ' thresholds affects only its own Case, because every Case carries
                                ' its own literal.
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuFakDel"
                                ' Like mnuFirmaSichern, this is False for all nine statuses,
                                ' including status 3.
                                DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                            Case "mnuAuswertungen"
                                ' The top-level mnuAuswertungen entry is True everywhere, even
                                ' though many of its sub-entries below are cut off at 3 to 7.
                                DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                            Case "mnuAusDat"
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusDatFirma"
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusSta"
                                ' A threshold of 7, the highest used here, covers five statuses. I
                                ' = 3 to 7 write True into columns 5 to 9; I = 8 to 11 write False
                                ' into columns 10 to 13. mnuAusSta, mnuAusStaAdr, mnuAusStaPro,
                                ' mnuAusStaText and mnuAusRapSpesen use this value.
                                If I <= 7 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStaAdr"
                                If I <= 7 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStaAdrGru"
                                ' The mnuAusSta sub-entries do not share one threshold: they mix
                                ' 3, 4, 6 and 7. Each therefore has to be read from its own Case.
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStaBenutzer"
                                ' Within the mnuAusSta group, mnuAusStaBenutzer, mnuAusStaFirmen
                                ' and mnuAusStaMit use threshold 3 and are True only in column 5.
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStaDok"
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStaFirmen"
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStaLeistung"
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStaLstGruppen"
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStaMit"
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStaMWST"
                                ' The only mnuAusSta entry with a threshold of 4: columns 5 and 6
                                ' are True.
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStaPro"
                                If I <= 7 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStaProGru"
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStaSoll"
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStaText"
                                If I <= 7 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStaWaehrung"
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStaZugriff"
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStaPendenzArten"
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusRap"
                                ' mnuAusRap and mnuAusRapMit are True for all statuses. The other
                                ' mnuAusRap entries stop at 6, or at 7 for mnuAusRapSpesen.
                                DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren

                            Case "mnuAusRapMit"
                                DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                            Case "mnuAusRapPro"
                                ' A threshold of 6 for mnuAusRapPro, mnuAusRapLei, mnuAusRapArbU
                                ' and mnuAusRapArbD gives True in columns 5 to 8 and False in
                                ' columns 9 to 13.
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusRapLei"
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusRapArbU"
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusRapArbD"
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusRapSpesen"
                                If I <= 7 Then
                                    ' Reaches one status further than the other mnuAusRap
                                    ' sub-entries: True up to status 7, i.e. column 9.
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusPendenzenListe"
                                ' Fixed True, so every status from 3 to 11 keeps this entry.
                                DataGridStatus.Item(2 + I, RowIndex).Value = True
                            Case "mnuAusFak"
                                ' The mnuAusFak, mnuAusArb, mnuAusStu, mnuAusUms and mnuAusSollIst
                                ' entries use threshold 4, apart from mnuAusFakDetO, which uses 5.
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusFakUeO"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusFakDetO"
                                ' With a threshold of 5, status 5 (column 7) is True here, while
                                ' the neighbouring mnuAusFak entries already turn False at that
                                ' column.
                                If I <= 5 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusFakUeF"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusFakDetF"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusFakMahn"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusArb"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusArbMit"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusArbPro"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusArbGesamt"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStu"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStuMit"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusStuPro"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusUms"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusSollIst"
                                If I <= 4 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuAusLogin"
                                ' Reaches further than the mnuAusArb, mnuAusStu, mnuAusUms and
                                ' mnuAusSollIst entries above it: True for statuses 3 to 6, i.e.
                                ' columns 5 to 8.
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuExtras"
                                ' mnuExtras and mnuExtAdrExp use threshold 6. mnuExtAdrImp,
                                ' mnuExtOutSync and mnuExtAdmin below are limited to status 3.
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuExtAdrExp"
                                If I <= 6 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuExtAdrImp"
                                ' Only status 3 passes, so column 5 is the single True cell for
                                ' this entry and the two entries that follow.
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuExtOutSync"
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuExtAdmin"
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuHilfe"
                                ' mnuHilfe, mnuHilfeStarten and mnuInfo are fixed True; within the
                                ' help entries, only mnuOnlineHilfe has a threshold.
                                DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu comando ayuda
                            Case "mnuHilfeStarten"
                                DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu comando ayuda
                            Case "mnuOnlineHilfe"
                                ' Threshold 3: True only in column 5, although the other help
                                ' entries are True in all nine columns.
                                If I <= 3 Then
                                    DataGridStatus.Item(2 + I, RowIndex).Value = True        'True = Menu Code aktivieren
                                Else
                                    DataGridStatus.Item(2 + I, RowIndex).Value = False        'False = Bearbeiten deaktivieren
                                End If
                            Case "mnuInfo"
                                ' The last Case. Any menu name not listed above, including one
                                ' that LesenMenuName returns later, leaves its row's status cells
                                ' as they were.
                                DataGridStatus.Item(2 + I, RowIndex).Value = True
                        End Select
                    End If
                Next
            Next
            ' Passes the original sender and event arguments on to btnSave2_Click. This call comes
            ' after the DELETE loop and the grid loop, so btnSave2_Click sees the grid with every
            ' listed menu already reset for statuses 3 to 11.
            btnSave2_Click(sender, e)

        End If

    End Sub
End Class
