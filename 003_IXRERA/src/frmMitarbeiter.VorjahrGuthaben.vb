' Supports the employee form's masked date fields, and creates a new yearly target/actual record
' from a selected previous-year row. The KeyUp and MouseClick handlers keep the selection on one
' segment of a dd.mm.yyyy mask: day at 0–1, month at 3–4, year at 6–9. The field intLastField
' holds the TabIndex of the last field handled, so a click only snaps the selection on the first
' click after focus arrives. btnNeuSIVJ_Click reads the selected grid row and calls
' FerienGuthabenLesen and GleitzeitGuthabenLesen to work out carry-over balances. It then opens
' frmMitarbeiterSollIst prefilled with those balances and refreshes the grid if the dialog returns
' OK.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports INIFile
Imports System.Data.SqlClient
Partial Public Class frmMitarbeiter
    Inherits System.Windows.Forms.Form



#Region "Datums-Steuerung"
    Private Sub umeAusDat_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles umeAusDat.KeyUp
        ' Left arrow at position 0 wraps to the year segment; the length of 10 covers everything
        ' from position 6 to the end of the text.
        If e.KeyCode = Keys.Left Then
            If umeAusDat.SelectionStart = 0 Then
                umeAusDat.SelectionStart = 6
                umeAusDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            ' Position 10 is the end of a full date, so Right wraps back to the day.
            If umeAusDat.SelectionStart = 10 Then
                umeAusDat.SelectionStart = 0
                umeAusDat.SelectionLength = 2
            ElseIf umeAusDat.SelectionStart = 3 Then
                umeAusDat.SelectionLength = 2
            ElseIf umeAusDat.SelectionStart = 6 Then
                umeAusDat.SelectionLength = 4
            End If
        Else
            ' Any other key, such as typing a digit: once the caret moves past a complete segment,
            ' the next segment is selected so typing continues there.
            If umeAusDat.SelectionStart = 0 Then
                umeAusDat.SelectionLength = 2
            ElseIf umeAusDat.SelectionStart = 2 Then
                ' Mid is 1-based, so this tests the first day digit. The caret only jumps to the
                ' month when the day was really typed, not when it sits on an empty mask.
                If IsNumeric(Mid(umeAusDat.Text, 1, 1)) Then
                    umeAusDat.SelectionStart = 3
                    umeAusDat.SelectionLength = 2
                End If
            ElseIf umeAusDat.SelectionStart = 3 Then
                umeAusDat.SelectionLength = 2
            ElseIf umeAusDat.SelectionStart = 5 Then
                ' Mid(...,4,1) is the first month digit at position 3; when it is numeric, the
                ' caret moves on to the four-digit year.
                If IsNumeric(Mid(umeAusDat.Text, 4, 1)) Then
                    umeAusDat.SelectionStart = 6
                    umeAusDat.SelectionLength = 4
                End If
            ElseIf umeAusDat.SelectionStart = 6 Then
                umeAusDat.SelectionStart = 6
                umeAusDat.SelectionLength = 4
            End If
        End If
    End Sub

    Private Sub umeAusDat_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles umeAusDat.MouseClick
        ' Only the first click after entering from another field snaps to a segment. Later clicks
        ' in the same field keep the caret where the user put it.
        If intLastField <> umeAusDat.TabIndex Then
            If umeAusDat.SelectionStart = 0 Or umeAusDat.SelectionStart = 1 Or umeAusDat.SelectionStart = 2 Then
                umeAusDat.SelectionStart = 0
                umeAusDat.SelectionLength = 2
            ElseIf umeAusDat.SelectionStart = 2 Or umeAusDat.SelectionStart = 3 Or umeAusDat.SelectionStart = 4 Then
                umeAusDat.SelectionStart = 3
                umeAusDat.SelectionLength = 2
            ElseIf umeAusDat.SelectionStart >= 5 Then
                umeAusDat.SelectionStart = 6
                umeAusDat.SelectionLength = 4
            End If
            intLastField = umeAusDat.TabIndex
        End If
    End Sub


    Private Sub umeDatumVisum1_Enter(sender As System.Object, e As System.EventArgs) Handles umeDatumVisum1.Enter
        umeDatumVisum1.SelectionStart = 0
        umeDatumVisum1.SelectionLength = 2
    End Sub

    Private Sub umeDatumVisum1_Leave(sender As Object, e As System.EventArgs) Handles umeDatumVisum1.Leave
        ' A partial or invalid mask is cleared so it is not stored as a broken date.
        If Not IsDate(umeDatumVisum1.Value) Then
            umeDatumVisum1.Value = Nothing
        End If
        ' Recording this field lets the next MouseClick on it know focus came from elsewhere.
        intLastField = sender.tabindex
    End Sub

    Private Sub umeDatumVisum1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles umeDatumVisum1.KeyUp
        If e.KeyCode = Keys.Left Then
            If umeDatumVisum1.SelectionStart = 0 Then
                umeDatumVisum1.SelectionStart = 6
                umeDatumVisum1.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If umeDatumVisum1.SelectionStart = 10 Then
                umeDatumVisum1.SelectionStart = 0
                umeDatumVisum1.SelectionLength = 2
            ElseIf umeDatumVisum1.SelectionStart = 3 Then
                umeDatumVisum1.SelectionLength = 2
            ElseIf umeDatumVisum1.SelectionStart = 6 Then
                umeDatumVisum1.SelectionLength = 4
            End If
        Else
            If umeDatumVisum1.SelectionStart = 0 Then
                umeDatumVisum1.SelectionLength = 2
            ElseIf umeDatumVisum1.SelectionStart = 2 Then
                If IsNumeric(Mid(umeDatumVisum1.Text, 1, 1)) Then
                    umeDatumVisum1.SelectionStart = 3
                    umeDatumVisum1.SelectionLength = 2
                End If
            ElseIf umeDatumVisum1.SelectionStart = 3 Then
                umeDatumVisum1.SelectionLength = 2
            ElseIf umeDatumVisum1.SelectionStart = 5 Then
                If IsNumeric(Mid(umeDatumVisum1.Text, 4, 1)) Then
                    umeDatumVisum1.SelectionStart = 6
                    umeDatumVisum1.SelectionLength = 4
                End If
            ElseIf umeDatumVisum1.SelectionStart = 6 Then
                umeDatumVisum1.SelectionStart = 6
                umeDatumVisum1.SelectionLength = 4
            End If
        End If
    End Sub

    Private Sub umeDatumVisum1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles umeDatumVisum1.MouseClick
        If intLastField <> umeDatumVisum1.TabIndex Then
            If umeDatumVisum1.SelectionStart = 0 Or umeDatumVisum1.SelectionStart = 1 Or umeDatumVisum1.SelectionStart = 2 Then
                umeDatumVisum1.SelectionStart = 0
                umeDatumVisum1.SelectionLength = 2
            ElseIf umeDatumVisum1.SelectionStart = 2 Or umeDatumVisum1.SelectionStart = 3 Or umeDatumVisum1.SelectionStart = 4 Then
                umeDatumVisum1.SelectionStart = 3
                umeDatumVisum1.SelectionLength = 2
            ElseIf umeDatumVisum1.SelectionStart >= 5 Then
                umeDatumVisum1.SelectionStart = 6
                umeDatumVisum1.SelectionLength = 4
            End If
            intLastField = umeDatumVisum1.TabIndex
        End If
    End Sub

#End Region


#Region "Sollzeit Erfassungs-Neue Zeile"
    Private Sub btnNeuSIVJ_Click(sender As System.Object, e As System.EventArgs) Handles btnNeuSIVJ.Click
        Dim strVorg As String
        Dim strVJ As String
        Dim strSollZeitVJ As String
        Dim strGeschaeftsjahrVJ As String

        Dim intafterrowindex As Integer
        Dim strGeschaeftsjahr As String

        Cursor.Current = Cursors.AppStarting

        ' Year() returns an Integer that becomes a string here; "+ 1" below then adds numerically,
        ' so a current year of 2024 gives 2025.
        strGeschaeftsjahr = Year(Date.Today)

        ' CurrentCellAddress.Y is -1 when the grid has no current cell, which is the "nothing
        ' selected" case.
        intafterrowindex = DataGridSollIst.CurrentCellAddress.Y
        If intafterrowindex < 0 Then
            MsgBox("Bitte zuerst eine Vorgabe wählen!", MsgBoxStyle.Information, "NORRATIA")
        Else

            If intafterrowindex >= 0 Then
                ' Column 1 holds the selected row's year and column 2 its target-time code, which
                ' may be empty.
                strVorg = DataGridSollIst.Item(1, intafterrowindex).Value

                If DataGridSollIst.Item(2, intafterrowindex).Value.ToString <> "" Then
                    strVJ = DataGridSollIst.Item(2, intafterrowindex).Value
                Else
                    strVJ = ""
                End If


                ' The new year is the selected year plus one, for example "2023" gives 2024; a
                ' non-numeric value falls back to the current year plus one.
                If IsNumeric(strVorg) Then
                    strGeschaeftsjahrVJ = CInt(strVorg) + 1
                Else
                    strGeschaeftsjahrVJ = strGeschaeftsjahr + 1
                End If

                If IsNumeric(strVJ) Then
                    strSollZeitVJ = CInt(strVJ) + 1
                Else
                    strSollZeitVJ = strGeschaeftsjahr + 1
                End If

                ' A target-time code with no matching record leaves the combo box empty instead of
                ' showing an unknown code.
                If SollZeitIdLesen(strSollZeitVJ) <= 0 Then
                    strSollZeitVJ = ""
                End If

                Dim frmMASI = New frmMitarbeiterSollIst()
                intMitarbeiterId = MitarbeiterIdLesen(txtKurzzeichen.Text.Trim)
                frmMASI.TopMost = True
                frmMASI.intMitarbeiterId = intMitarbeiterId
                ' strGJahr is set to the selected year before DatenLesen. It is cleared again
                ' below, after the prefill and before ShowDialog, so the dialog opens with
                ' strGJahr empty and status "Neu".
                frmMASI.strGJahr = strVorg
                frmMASI.DatenLoeschen()
                frmMASI.DatenLesen()
                frmMASI.txtGJahr.Text = strGeschaeftsjahrVJ
                ' Both balances use the selected year for the booked hours and the column 2 code
                ' to find the target/actual record.
                frmMASI.uneFerienVJ.Value = FerienGuthabenLesen(intMitarbeiterId, strVorg, strVJ)
                frmMASI.uneGleitzeitVJ.Value = GleitzeitGuthabenLesen(intMitarbeiterId, strVorg, strVJ)
                frmMASI.cmbSollZeit.Text = strSollZeitVJ

                frmMASI.ToolStripStatusLabel1.Text = "Neu"
                frmMASI.strGJahr = ""

                ' The wait cursor is reset before the modal dialog, because the dialog blocks
                ' until it is closed.
                Cursor.Current = Cursors.Default

                If frmMASI.ShowDialog(Me) = DialogResult.OK Then
                    PopulateSollIstGrid(intMitarbeiterId)
                    ' The year typed in the dialog is used to select the newly saved row in the
                    ' reloaded grid.
                    strVorg = frmMASI.txtGJahr.Text.Trim
                    ZeileMarkierenSollIst(strVorg)
                    If Not AnzMitarbeiterUeberpruefen(False) Then
                        btnNeu1.Enabled = False
                    End If
                End If
                ' Forms shown with ShowDialog are not disposed when closed, so it is done here
                ' after the results have been read.
                frmMASI.Dispose()
            Else
                MsgBox("Bitte eine Vorlage wählen!", MsgBoxStyle.Information, "NORRATIA")
            End If
        End If
    End Sub

#End Region


#Region "Sollzeit-Tabelle"
    Private Sub cbMitGespSollzeit_CheckedChanged(sender As Object, e As System.EventArgs) Handles cbMitGespSollzeit.CheckedChanged
        PopulateSollZeitGrid()
    End Sub
#End Region


    ''' <summary>
    ''' Returns the vacation entitlement minus the days booked. Entitlement is Ferien plus FerienVJ
    ''' from the target/actual record whose GJahr equals strSollIstCode. Booked days are the sum of
    ''' Anzahl for service code 900000 within strGJ. Example: 25 + 3 entitled and 20 booked gives 8.
    ''' </summary>
    Private Function FerienGuthabenLesen(ByVal intMitId As Integer, ByVal strGJ As String, ByVal strSollIstCode As String) As Double
        Dim dblFerienVJ As Double
        Dim dblAnzahl As Double
        Dim dtmStart As Date
        Dim dtmEnde As Date

        Try
            ' The date is built from text in the current culture; a year that cannot form a date
            ' throws InvalidCastException and yields 0 without touching the database.
            dtmStart = "01.01." & strGJ
            dtmEnde = "31.12." & strGJ
        Catch ex As InvalidCastException
            Return 0
        End Try

        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        Dim rdr As SqlDataReader

        cn.ConnectionString = myConnectionString
        cn.Open()

        SqlString = "SELECT Sum(Anzahl)AS SumAnzahl from mrapporte,mLeistungen"
        SqlString = SqlString & " where MitarbeiterId = " & intMitId
        ' The Date values are inserted as text using the local date format, so SQL Server must
        ' read them in that same format.
        SqlString = SqlString & " and (RapporteDatum >= '" & dtmStart & "'"
        SqlString = SqlString & " and RapporteDatum <= '" & dtmEnde & "')"
        SqlString = SqlString & " and (FakturenArt = 0 or FakturenArt = 1)"
        SqlString = SqlString & " and mrapporte.LeistungenId=mLeistungen.LeistungenId"
        SqlString = SqlString & " and mLeistungen.LeistungenCode = 900000 "

        Try
            cmd.Connection = cn
            cmd.CommandText = SqlString
            rdr = cmd.ExecuteReader
            Do While rdr.Read()
                ' SUM returns a single row, which is NULL when nothing matches; dblAnzahl then
                ' stays 0.
                If Not rdr.IsDBNull(0) Then dblAnzahl = rdr.GetDouble(0)
            Loop
            rdr.Close()
            ' FormatNumber returns a string, and assigning it back to the Double rounds the value
            ' to two decimals.
            dblAnzahl = FormatNumber(dblAnzahl, 2)
        Catch ex As Exception
            MsgBox("Fehler bei der Berechnung der Ist-Zeit für das Gleitzeitsaldo: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA")
        End Try


        dblFerienVJ = 0


        SqlString = "Select mMitarbeiterSollIst.Ferien, mMitarbeiterSollIst.FerienVJ "
        SqlString &= " FROM mMitarbeiterSollIst Inner Join mSollZeit On mMitarbeiterSollIst.SollZeitId = mSollZeit.SollZeitId"
        SqlString &= " Where mMitarbeiterSollIst.GJahr = @GJahr"
        ' The command is reused, so the parameter is added only now; the first query ran with no
        ' parameters.
        cmd.Parameters.AddWithValue("@GJahr", strSollIstCode.Trim)
        SqlString &= " AND mMitarbeiterSollIst.MitarbeiterId = " & intMitId

        Try
            cmd.Connection = cn
            cmd.CommandText = SqlString
            rdr = cmd.ExecuteReader
            Do While rdr.Read()
                ' Ferien is read first and FerienVJ is added to it. If several rows match, each
                ' row replaces the previous total instead of adding to it.
                If Not rdr.IsDBNull(0) Then dblFerienVJ = rdr.GetDouble(0)
                If Not rdr.IsDBNull(1) Then dblFerienVJ += rdr.GetDouble(1)
            Loop
            rdr.Close()
            dblFerienVJ = FormatNumber(dblFerienVJ, 2)
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Stammdaten des Mitarbeiters: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA")
        End Try
        cn.Close()

        ' If either query fails, its message is shown and the value computed so far, possibly 0,
        ' still goes into the result.
        FerienGuthabenLesen = dblFerienVJ - dblAnzahl

    End Function

    ''' <summary>
    ''' Returns the actual hours booked in strGJ under codes 100000–399999 or 900000–999999, plus
    ''' the Vorjahr carry-over, minus the target hours. Target hours are the sum over the months of
    ''' each month's hours times its employment percentage. Example: Month1 = 160 at Anstellung1 =
    ''' 80 gives 128 for January.
    ''' </summary>
    Private Function GleitzeitGuthabenLesen(ByVal intMitId As Integer, ByVal strGJ As String, ByVal strSollIstJahr As String) As Double
        Dim dblAuswZeitVJ As Double
        Dim dblAnzahl As Double
        Dim dblGuthabenVJ As Double
        Dim dReader As SqlDataReader
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        Dim i As Integer
        Dim dtmStart As Date
        Dim dtmEnde As Date
        ' Twelve slots, indices 0 to 11, one per month: employment percentages from the
        ' target/actual record and hours from the target-time table.
        Dim dblMonthMASI(11) As Double
        Dim dblMonthSOZE(11) As Double


        Try
            dtmStart = "01.01." & strGJ
            dtmEnde = "31.12." & strGJ
        Catch ex As InvalidCastException
            Return 0
        End Try
        cn.ConnectionString = myConnectionString
        cn.Open()

        SqlString = "SELECT Sum(Anzahl)AS SumAnzahl from mrapporte,mLeistungen"
        SqlString = SqlString & " where MitarbeiterId = " & intMitarbeiterId
        SqlString = SqlString & " and (RapporteDatum >= '" & dtmStart & "'"
        SqlString = SqlString & " and RapporteDatum <= '" & dtmEnde & "')"
        SqlString = SqlString & " and (FakturenArt = 0 or FakturenArt = 1)"
        SqlString = SqlString & " and mrapporte.LeistungenId=mLeistungen.LeistungenId"
        SqlString = SqlString & " and ((mLeistungen.LeistungenCode between 100000 and 399999) or (mLeistungen.LeistungenCode between 900000 and 999999))"

        Try
            cmd.Connection = cn
            cmd.CommandText = SqlString
            dReader = cmd.ExecuteReader
            Do While dReader.Read()
                If Not dReader.IsDBNull(0) Then dblAnzahl = dReader.GetDouble(0)
            Loop
            dReader.Close()
            dblAnzahl = FormatNumber(dblAnzahl, 2)
        Catch ex As Exception
            MsgBox("Fehler bei der Berechnung der Ist-Zeit für das Gleitzeitsaldo: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA")
        End Try

        SqlString = "Select mMitarbeiterSollIst.Anstellung1, mMitarbeiterSollIst.Anstellung2, mMitarbeiterSollIst.Anstellung3, mMitarbeiterSollIst.Anstellung4, mMitarbeiterSollIst.Anstellung5, mMitarbeiterSollIst.Anstellung6, mMitarbeiterSollIst.Anstellung7, mMitarbeiterSollIst.Anstellung8, mMitarbeiterSollIst.Anstellung9, mMitarbeiterSollIst.Anstellung10, mMitarbeiterSollIst.Anstellung11, mMitarbeiterSollIst.Anstellung12,"
        SqlString &= " mMitarbeiterSollIst.Ferien,mMitarbeiterSollIst.FerienVJ,mMitarbeiterSollIst.Vorjahr,mMitarbeiterSollIst.Frei1,mMitarbeiterSollIst.Frei2,"
        SqlString &= " mSollZeit.Month1,mSollZeit.Month2,mSollZeit.Month3,mSollZeit.Month4,mSollZeit.Month5,mSollZeit.Month6,"
        SqlString &= " mSollZeit.Month7,mSollZeit.Month8,mSollZeit.Month9,mSollZeit.Month10,mSollZeit.Month11,mSollZeit.Month12, mMitarbeiterSollIst.Anstellung "
        SqlString &= " FROM mMitarbeiterSollIst Inner Join mSollZeit ON mMitarbeiterSollIst.SollZeitId = mSollZeit.SollZeitId"
        SqlString &= " Where mMitarbeiterSollIst.GJahr = @GJahr"
        cmd.Parameters.AddWithValue("@GJahr", strSollIstJahr.Trim)
        SqlString &= " AND mMitarbeiterSollIst.MitarbeiterId = " & intMitId


        Try
            cmd.Connection = cn
            cmd.CommandText = SqlString
            dReader = cmd.ExecuteReader
            Do While dReader.Read()
                ' Columns 0–11 are Anstellung1–12, 12–13 are Ferien and FerienVJ, 14 is Vorjahr,
                ' 15–16 are Frei1–2, 17–28 are Month1–12, and 29 is Anstellung.
                For i = 0 To 11
                    ' A NULL month keeps its previous value, which is 0 unless an earlier row
                    ' filled it.
                    If Not dReader.IsDBNull(i) Then
                        dblMonthMASI(i) = dReader.GetDouble(i)
                    End If
                Next i


                If Not dReader.IsDBNull(14) Then dblAuswZeitVJ = dReader.GetDouble(14)

                For i = 0 To 11
                    If Not dReader.IsDBNull(17 + i) Then
                        dblMonthSOZE(i) = dReader.GetDouble(17 + i)
                    End If
                Next i

            Loop
            ' The sum runs after the loop, so it uses the last row's values; with no matching row
            ' every slot is 0 and the target is 0.
            For i = 0 To 11
                dblGuthabenVJ += dblMonthSOZE(i) * dblMonthMASI(i) / 100
            Next i

            dReader.Close()
            dblGuthabenVJ = FormatNumber(dblGuthabenVJ, 2)

        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Stammdaten des Mitarbeiters: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA")
        End Try
        cn.Close()

        ' Example: 1700 hours booked plus 12 carried over, minus a target of 1650, gives a balance
        ' of 62.
        GleitzeitGuthabenLesen = dblAnzahl + dblAuswZeitVJ - dblGuthabenVJ

    End Function

End Class
