' Holds two admin button handlers: one puts a picked backup-file path into the import text box;
' the other exports report rows from mRapporte to a text file and then deletes them from the
' table. The export checks the target name and asks before overwriting. It then reads the date
' range from two date pickers and selects rows in that range whose FakturenArt is '0'. Each row
' becomes one ¦-separated line after a header line, and its RapporteId is collected. One
' connection and command serve first the SELECT and then a DELETE of the collected ids, which runs
' only after the reader is closed.
Imports INIFileInteropVB.INIFileInterop
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO

Partial Public Class frmAdmin
    Inherits System.Windows.Forms.Form

    ' Mittels Button kann ein von SIEMI erstellt Datensicherungs-Dump zurückgeladen werden
    ' 
    'Die Datenbank muss wieder neu aufgebaut werden. -> Button 'Datenbank wiederherstellen' verwenden
    'Die Datensicherung wird zuerst in die Datenbank 'SICHML' geladen. Anschliessend aktualisieren sie den Inhalt von 'SICHML' nach 'siemi'
    'Vorgang mittels Button 'Daten neu einlesen' ausführen

    Private Sub btnSicherungsDatei_Click(sender As Object, e As EventArgs) Handles btnSicherungsDatei.Click

        ' Only puts the chosen path into txtVerzDateiImport; loading the file is done elsewhere.
        ' With no filter set, any file type can be picked, and CheckFileExists rejects names that
        ' do not exist.
        Dim dialog As OpenFileDialog = New OpenFileDialog()

        dialog.CheckFileExists = True
        dialog.DefaultExt = "TXT"
        dialog.InitialDirectory = "C:\"
        dialog.Multiselect = False

        If (dialog.ShowDialog() = DialogResult.OK) Then
            txtVerzDateiImport.Text = dialog.FileName()
        End If

    End Sub

    '20180531 Rapporte exportieren options
    Private Sub btnOKRapExport_Click(sender As Object, e As EventArgs) Handles btnOKRapExport.Click

        Dim DateiDat = ""
        Dim strDat As String
        Dim Trennzeichen As Char = "¦"c

        If txtVerzExport.Text = "" Or txtDateiExport.Text = "" Then
            MsgBox("Bitte Speicherort und Dateiname für Exportdatei angeben!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "SIEMI Information")
            Exit Sub
        End If

        ' The file name is passed through fncText before the extension check, so the check sees
        ' the result of fncText rather than what the user typed.
        txtDateiExport.Text = fncText(txtDateiExport.Text)
        ' The check ignores case: "daten.txt" gives ".txt", which upper-cases to ".TXT" and stays
        ' as it is, while "Export" gives "port" and becomes "Export.TXT".
        strDat = Strings.Right(txtDateiExport.Text.Trim(), 4)
        If strDat.ToUpper() <> ".TXT" Then txtDateiExport.Text = txtDateiExport.Text & ".TXT"

        Dim fileToWrite As String
        ' Directory and name are joined with no separator, so the directory text needs its own
        ' trailing backslash: "C:\Exp" with "a.TXT" gives "C:\Expa.TXT".
        fileToWrite = txtVerzExport.Text & txtDateiExport.Text

        If File.Exists(fileToWrite) Then
            If (MsgBox("Wollen Sie die Datei '" + fileToWrite + "' überschreiben?",
                        MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes) Then
                Try
                    ' The old file is deleted so that the append-mode StreamWriter below starts on
                    ' an empty file instead of adding to the earlier export.
                    File.Delete(fileToWrite)
                Catch ex As Exception
                    MsgBox("Die Datei " & fileToWrite & " konnte nicht gelöscht werden! Der Export wird nicht ausgeführt!", MsgBoxStyle.Information + MsgBoxStyle.DefaultButton1, "SIEMI Information")
                    Exit Sub
                End Try
            Else
                Exit Sub
            End If
        End If

        Cursor.Current = Cursors.AppStarting

        '20161130/sb
        Dim AnfangsDatum As Date
        Dim EndDatum As Date

        Dim conx As New SqlConnection()
        Dim cmd As New SqlCommand()

        ' nehme die Werte aus dem Bildschirm, siehe Bug
        Try
            ' The start is cut to midnight, but the end keeps the time of day of its picker: with
            ' an end of 15.06 at 10:00, a report on 15.06 at 14:00 is left out.
            AnfangsDatum = CDate(dtpVonRapDat.Value).Date
            EndDatum = CDate(dtpBisRapDat.Value)

        Catch ex As Exception

        End Try

        conx.ConnectionString = myConnectionString
        conx.Open()

        Dim columnnames As String
        ' The header names follow the SELECT column order one for one, so a column added to the
        ' query must also be added here and in the row-building code below, in the same position.
        columnnames = "RapporteId" & Trennzeichen & "RapporteNummer" & Trennzeichen & "MitarbeiterId" & Trennzeichen _
         & "RapporteDatum" & Trennzeichen & "ProjekteId" & Trennzeichen & "AnsatzNummer" & Trennzeichen & "AnsatzBetrag" & Trennzeichen
        columnnames = columnnames & "LeistungenId" & Trennzeichen & "LeistungenFlag" & Trennzeichen & "LeistungenFaktor" & Trennzeichen _
         & "Jahr" & Trennzeichen & "Anzahl" & Trennzeichen & "AnzahlFW" & Trennzeichen & "WaehrungId" & Trennzeichen & "WaehrungFaktor" & Trennzeichen _
         & "Kommentar" & Trennzeichen
        columnnames = columnnames & "ZeitIn" & Trennzeichen & "ZeitOut" & Trennzeichen & "FixSpesen" & Trennzeichen & "FakturenArt" & Trennzeichen _
         & "UpdatedBy" & Trennzeichen & "UpdatedDate"

        Dim strSQL As String
        'der Rest der Felder auf dem 2. Frame "Verrechnung"
        strSQL = "set dateformat dmy "

        strSQL = strSQL & " Select RapporteId,RapporteNummer,MitarbeiterId,RapporteDatum,ProjekteId,AnsatzNummer,AnsatzBetrag,"
        strSQL = strSQL & " LeistungenId,LeistungenFlag,LeistungenFaktor,Jahr,Anzahl,AnzahlFW,WaehrungId,WaehrungFaktor,Kommentar,"
        strSQL = strSQL & " ZeitIn,ZeitOut,FixSpesen, FakturenArt,UpdatedBy,UpdatedDate "
        strSQL = strSQL & " from mRapporte"

        ' The dates are passed as parameters, so "set dateformat dmy" does not affect how they are
        ' read.
        strSQL = strSQL & " where (mRapporte.RapporteDatum >= @VonDatum and mRapporte.RapporteDatum <= @BisDatum) AND mRapporte.FakturenArt='0' "

        strSQL = strSQL & " order by mRapporte.RapporteNummer, mRapporte.MitarbeiterId"

        Dim sStrLeistDat As String
        Dim sBezeichnung As String
        Dim iStrLaenge As Integer
        Dim Encode As System.Text.Encoding = System.Text.Encoding.Default

        ' Creating the writer creates the file at once, so when no rows match, an empty file stays
        ' behind.
        Dim textWriter As New StreamWriter(fileToWrite, True, Encode)

        Try
            cmd.CommandText = strSQL
            cmd.Connection = conx
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add("@VonDatum", SqlDbType.DateTime).Value = AnfangsDatum
            cmd.Parameters.Add("@BisDatum", SqlDbType.DateTime).Value = EndDatum
            Dim reader As SqlDataReader = cmd.ExecuteReader()

            If reader.HasRows Then

                '20141215/sb
                textWriter.WriteLine(columnnames)

                While reader.Read()
                    ' Column 15 is Kommentar; NULL becomes an empty string.
                    If Not reader.IsDBNull(15) Then
                        sBezeichnung = reader.GetString(15)
                    Else
                        sBezeichnung = ""
                    End If
                    strDat = ""
                    iStrLaenge = sBezeichnung.Length()
                    For i = 1 To iStrLaenge
                        ' Each CR and each LF becomes its own "#", so "a" CR LF "b" is written as
                        ' "a##b", keeping every record on one line.
                        If Mid(sBezeichnung, i, 1) = vbCr Or Mid(sBezeichnung, i, 1) = vbLf Then
                            '20141202/sb Ersetze CR durch #
                            strDat = strDat & "#"
                        Else
                            strDat = strDat & Mid(sBezeichnung, i, 1)
                        End If
                    Next
                    sStrLeistDat = ""
                    ' Columns 10, 12, 14 and 16 to 19 are checked for NULL and written as empty
                    ' fields. All other columns are read with no check, so a NULL there raises an
                    ' exception that lands in the outer Catch.
                    sStrLeistDat = sStrLeistDat & reader.GetInt32(0) & Trennzeichen
                    sStrLeistDat = sStrLeistDat & reader.GetString(1) & Trennzeichen
                    sStrLeistDat = sStrLeistDat & reader.GetInt32(2) & Trennzeichen
                    ' Dates and doubles are turned into text through string concatenation, which
                    ' follows the current culture, so the separators in the file depend on the
                    ' machine's settings.
                    sStrLeistDat = sStrLeistDat & reader.GetDateTime(3) & Trennzeichen
                    sStrLeistDat = sStrLeistDat & reader.GetInt32(4) & Trennzeichen
                    sStrLeistDat = sStrLeistDat & reader.GetInt32(5) & Trennzeichen
                    sStrLeistDat = sStrLeistDat & reader.GetDouble(6) & Trennzeichen
                    sStrLeistDat = sStrLeistDat & reader.GetInt32(7) & Trennzeichen
                    sStrLeistDat = sStrLeistDat & reader.GetString(8) & Trennzeichen
                    sStrLeistDat = sStrLeistDat & reader.GetDouble(9) & Trennzeichen
                    If Not reader.IsDBNull(10) Then
                        sStrLeistDat = sStrLeistDat & reader.GetString(10) & Trennzeichen
                    Else
                        sStrLeistDat = sStrLeistDat & Trennzeichen
                    End If
                    sStrLeistDat = sStrLeistDat & reader.GetDouble(11) & Trennzeichen

                    If Not reader.IsDBNull(12) Then
                        sStrLeistDat = sStrLeistDat & reader.GetDouble(12) & Trennzeichen
                    Else
                        sStrLeistDat = sStrLeistDat & Trennzeichen
                    End If

                    sStrLeistDat = sStrLeistDat & reader.GetInt32(13) & Trennzeichen
                    If Not reader.IsDBNull(14) Then
                        sStrLeistDat = sStrLeistDat & reader.GetDouble(14) & Trennzeichen
                    Else
                        sStrLeistDat = sStrLeistDat & Trennzeichen
                    End If
                    sStrLeistDat = sStrLeistDat & strDat & Trennzeichen

                    If Not reader.IsDBNull(16) Then
                        sStrLeistDat = sStrLeistDat & reader.GetString(16) & Trennzeichen
                    Else
                        sStrLeistDat = sStrLeistDat & Trennzeichen
                    End If
                    If Not reader.IsDBNull(17) Then
                        sStrLeistDat = sStrLeistDat & reader.GetString(17) & Trennzeichen
                    Else
                        sStrLeistDat = sStrLeistDat & Trennzeichen
                    End If
                    If Not reader.IsDBNull(18) Then
                        sStrLeistDat = sStrLeistDat & reader.GetString(18) & Trennzeichen
                    Else
                        sStrLeistDat = sStrLeistDat & Trennzeichen
                    End If
                    If Not reader.IsDBNull(19) Then
                        sStrLeistDat = sStrLeistDat & reader.GetString(19) & Trennzeichen
                    Else
                        sStrLeistDat = sStrLeistDat & Trennzeichen
                    End If

                    sStrLeistDat = sStrLeistDat & reader.GetInt32(20) & Trennzeichen
                    ' The last field gets no trailing separator, which matches the header line.
                    sStrLeistDat = sStrLeistDat & reader.GetDateTime(21)
                    '20141215/sb
                    textWriter.WriteLine(sStrLeistDat)

                    ' Collects the exported ids in read order for the DELETE; for example, ids 12,
                    ' 15 and 20 give "12,15,20,".
                    DateiDat = DateiDat & reader.GetInt32(0) & ","
                End While

                reader.Close()
                cmd.Dispose()
                conx.Close()

                ' Cuts off the trailing comma, turning "12,15,20," into "12,15,20".
                If Len(DateiDat.Trim()) > 1 Then
                    DateiDat = Strings.Left(DateiDat, DateiDat.Length - 1)
                    Dim strSQLdel As String
                    strSQLdel = "DELETE FROM mRapporte " & " WHERE RapporteId in (" & DateiDat & ")"

                    Try
                        ' The reader was closed and the connection closed earlier, so the same
                        ' command can be reused with a new text.
                        conx.Open()
                        cmd.Connection = conx
                        cmd.CommandText = strSQLdel
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        ' A failed delete only shows a message. The written file stays, the
                        ' handler goes on, and it opens the file at the end.
                        MsgBox("Fehler beim Löschen der Leistungen: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")

                    End Try

                    cmd.Dispose()
                    conx.Close()

                End If

            Else
                ' In this branch the handler closes the reader, command, connection and writer,
                ' then returns without opening the file.
                MsgBox("Keine Daten im gewählten Zeitbereich vorhanden! Es wurden keine Daten exportiert!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "SIEMI Information")
                reader.Close()
                cmd.Dispose()
                conx.Close()
                '20141215/sb
                textWriter.Close()
                Exit Sub
            End If

            '20141215/sb
            textWriter.Close()

        Catch ex As Exception
            ' Any error while reading or writing ends here. The handler closes the writer, command
            ' and connection and returns before Process.Start.
            MsgBox("Fehler beim Exportieren der Rapporte! Es wurden keine Daten exportiert!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "SIEMI Information")
            '20141215/sb
            textWriter.Close()
            cmd.Dispose()
            conx.Close()
            Exit Sub
        End Try

        ' Opens the exported file with the program the shell links to its extension. This is
        ' reached only after rows were written and the writer closed.
        Process.Start(fileToWrite)

    End Sub
End Class
