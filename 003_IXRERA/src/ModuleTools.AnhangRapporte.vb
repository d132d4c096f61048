' Stores file attachments as binary blobs in SQL Server and writes them back to disk, with helpers
' for report (Rapporte) records: copying or moving attachments between ids, clearing the per-user
' Temp folder, finding a report id, setting visa flags, proposing a report number and checking
' whether a report may be edited. An attachment is saved in two steps: the bytes go into
' mAnhangDaten first, and the identity returned there is stored in a new mAnhang row that points
' to an invoice, a pending item or a report. AnhangKopieren chains SqlBlobRead and SqlBlobWrite
' through a file in the user's Temp folder, and DelUserTempPath deletes and recreates that folder.
' Each database routine opens its own connection from Module1.myConnectionString and reports
' caught errors in a message box instead of rethrowing them.
Imports System.IO
Imports System.Data.SqlClient
Imports ExpertPdf.MergePdf

Partial Module ModuleTools

    ''' <summary> Datei als Blob in der Datenbank speichern </summary>
    ''' <param name="fileName1"> Zu speichernde Datei </param>
    ''' <param name="intNummer"> Nr. der Faktur oder Pendenz </param>
    ''' <param name="fileName2"> Datei für Reiterrand (optional) </param>
    ''' <returns> True, wenn der Anhang in SQL gespeichert wurde </returns>
    Public Function SqlBlobWrite(ByVal fileName1 As String, ByVal intNummer As Integer, ByVal fileName2 As String, ByVal strArtBeleg As String) As Boolean
        Dim intAnhangDatenId As Integer
        Dim connection As New SqlConnection()
        Dim command As New SqlCommand()
        Dim sqlStr, s, strErweiterung, strFileName As String
        Dim files As String() = Nothing
        Dim strArt() As String
        Dim intMBytes As Integer = 0
        Dim strDateiName As String = ""
        Dim strFileName2 As String = ""
        ' The timestamp is taken once on entry, so the UpdatedDate written later is the moment the
        ' call began, not the moment the row was inserted.
        Dim strNow As String = Now

        ' False is the default result, and every Exit Function path leaves it unchanged; only the
        ' end of the method sets True.
        SqlBlobWrite = False

        strFileName = fileName1
        intAnhangDatenId = 0

        ' fileName2 must not be Nothing, because Trim is called on it; callers pass "" to skip the
        ' merge. A non-blank value merges fileName2 in front of fileName1 into the Temp folder
        ' under a name chosen by strArtBeleg, e.g. "F" with 42 gives Temp\Div_RE_42.pdf, "P" gives
        ' Pendenz_42.pdf and any other kind gives Beleg_42.pdf.
        If fileName2.Trim.Length > 0 Then
            strFileName2 = GetUserDataPath()
            If strArtBeleg = "F" Then
                strFileName2 = strFileName2 & "Temp" & "\" & "Div_RE_" & intNummer & ".pdf"
            ElseIf strArtBeleg = "P" Then
                strFileName2 = strFileName2 & "Temp" & "\" & "Pendenz_" & intNummer & ".pdf"
            Else
                strFileName2 = strFileName2 & "Temp" & "\" & "Beleg_" & intNummer & ".pdf"
            End If
            Dim options As New PdfDocumentOptions()
            options.PdfCompressionLevel = PDFCompressionLevel.Best
            options.PdfPageSize = PdfPageSize.A4
            options.PdfPageOrientation = PDFPageOrientation.Portrait

            Dim merge As New PDFMerge(options)
            merge.DocumentInfo.AuthorName = "SIEMI Muster Informatik GmbH"
            merge.DocumentInfo.CreatedDate = Date.Today
            merge.LicenseKey = "<LICENSE_KEY>"
            Try
                ' The order of the appends sets the page order: the fileName2 pages come first,
                ' followed by the document itself.
                merge.AppendPDFFile(fileName2)
                merge.AppendPDFFile(strFileName)
                ' An older merge result with the same name is deleted before saving. An
                ' IOException here, such as the file being open, ends the method with False before
                ' any database work.
                If File.Exists(strFileName2) Then
                    Try
                        File.Delete(strFileName2)
                        merge.SaveMergedPDFToFile(strFileName2)
                    Catch eMsg As IOException
                        MsgBox(strFileName2 & " ist offen oder schreibgeschützt und kann nicht überschrieben werden!", MsgBoxStyle.Critical, "Muster Informatik")
                        Exit Function
                    End Try
                Else
                    merge.SaveMergedPDFToFile(strFileName2)
                End If
                strDateiName = strFileName2
            Catch ex As Exception
                MsgBox("Fehler beim Zusammenfügen der Dateien! " & ex.Message, MsgBoxStyle.Critical, "Muster Informatik")
                Exit Function
            End Try
        Else
            strDateiName = strFileName
        End If

        ' The byte count becomes whole megabytes by converting a Double to Integer, which rounds
        ' half to even: 1,572,864 bytes is 1.5 MB and gives 2, and a 500 KB file gives 0.
        intMBytes = My.Computer.FileSystem.GetFileInfo(strDateiName).Length / 1024 / 1024

        ' The limit applies to the rounded value, so the check fails only from about 2048.5 MB
        ' upward.
        If intMBytes > 2048 Then
            MsgBox("Die Grösse der Datei darf max. 2 GB betragen!", MsgBoxStyle.Information, "SIEMI")
            Exit Function
        End If

        ' Only the last path segment is kept as DateiName, so a merged file is stored under
        ' its Temp name, not the caller's name.
        files = strDateiName.Split("\"c, "/"c)
        If files.Length > 0 Then
            strFileName = files(files.Length - 1)
        Else
            strFileName = ""
        End If

        ' The extension is the text after the last dot, e.g. "Plan.v2.pdf" gives "pdf". A name
        ' without a dot gives the whole name, and that value is sent to the Art column, which is
        ' declared with 10 characters.
        Dim strSelektion As String() = Split(strFileName, ".")
        If strSelektion.Length > 0 Then
            strErweiterung = strSelektion(strSelektion.Length - 1)
        Else
            strErweiterung = ""
        End If

        ' The connection is opened outside the Try blocks, so a failure to connect reaches the
        ' caller as an exception instead of a message box.
        connection.ConnectionString = Module1.myConnectionString
        connection.Open()

        ' Zuerst AnhangDatenId bereitstellen
        sqlStr = "INSERT INTO mAnhangDaten (Art, Datei) VALUES (@Art, @Datei); SELECT SCOPE_IDENTITY() AS Id"
        Try
            ' The whole file is read into memory and sent as a single Image parameter sized to its
            ' length.
            Dim s1 As Byte() = File.ReadAllBytes(strDateiName)
            command.Connection = connection
            command.CommandText = sqlStr
            command.Parameters.Add("@Art", SqlDbType.VarChar, 10, "Art").Value = strErweiterung
            command.Parameters.Add("@Datei", SqlDbType.Image, s1.Length).Value = s1
            ' SCOPE_IDENTITY returns a decimal, which is implicitly converted to Integer. This id
            ' is the only link between the blob row and the mAnhang row inserted next.
            intAnhangDatenId = command.ExecuteScalar
            command.Dispose()
        Catch ex As Exception
            ' On failure no mAnhang row is written and the result stays False.
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
            command.Dispose()
            connection.Close()
            connection.Dispose()
            Exit Function
        End Try

        ' Dann Anhang schreiben oder je nach Art mit Rapporte- , Pendenzen- oder Fakturanummer!
        sqlStr = "INSERT INTO mAnhang " &
             "(AnhangDatenId, DateiName, RapporteId, Fakturennummer, ReferenzNummer, " &
             "Beschreibung, MByte, PendenzenListeId, Updatedby, UpdatedDate) " &
             "VALUES (@AnhangDatenId, @DateiName, @RapporteId, @Fakturennummer, @ReferenzNummer, " &
             "@Beschreibung, @MByte, @PendenzenListeId, @Updatedby, @UpdatedDate)"

        Try
            command.Connection = connection
            command.CommandText = sqlStr
            command.Parameters.Add("@AnhangDatenId", SqlDbType.Int, 8, "AnhangDatenId").Value = intAnhangDatenId
            command.Parameters.Add("@DateiName", SqlDbType.VarChar, 200, "DateiName").Value = strFileName
            ' strArtBeleg decides which of the three owner columns gets intNummer, and the other
            ' two get 0: "F" fills Fakturennummer, "P" fills PendenzenListeId, and any other
            ' value, such as "R", fills RapporteId.
            If strArtBeleg = "F" Then
                command.Parameters.Add("@RapporteId", SqlDbType.Int, 8, "RapporteId").Value = 0
                command.Parameters.Add("@PendenzenListeId", SqlDbType.Int, 8, "PendenzenListeId").Value = 0
                command.Parameters.Add("@Fakturennummer", SqlDbType.Int, 8, "Fakturennummer").Value = intNummer
            ElseIf strArtBeleg = "P" Then
                command.Parameters.Add("@RapporteId", SqlDbType.Int, 8, "RapporteId").Value = 0
                command.Parameters.Add("@PendenzenListeId", SqlDbType.Int, 8, "PendenzenListeId").Value = intNummer
                command.Parameters.Add("@Fakturennummer", SqlDbType.Int, 8, "Fakturennummer").Value = 0
            Else
                command.Parameters.Add("@RapporteId", SqlDbType.Int, 8, "RapporteId").Value = intNummer
                command.Parameters.Add("@PendenzenListeId", SqlDbType.Int, 8, "PendenzenListeId").Value = 0
                command.Parameters.Add("@Fakturennummer", SqlDbType.Int, 8, "Fakturennummer").Value = 0
            End If
            ' Reference number and description are stored blank for every attachment written here.
            command.Parameters.Add("@ReferenzNummer", SqlDbType.VarChar, 20, "ReferenzNummer").Value = ""
            command.Parameters.Add("@Beschreibung", SqlDbType.VarChar, 200, "Beschreibung").Value = ""
            ' The rounded megabyte value from the size check is stored, so small files are
            ' recorded as 0.
            command.Parameters.Add("@MByte", SqlDbType.Int, 8, "MByte").Value = intMBytes
            command.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = Module1.gUserId
            command.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strNow
            command.ExecuteNonQuery()
            command.Dispose()
            connection.Close()
            connection.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
            command.Dispose()
            connection.Close()
            connection.Dispose()
            Exit Function
        End Try

        SqlBlobWrite = True
    End Function

    ''' <summary> Dateien aus der Datenbank holen, Anhang bleibt immer in der DB </summary>
    ''' <param name="dataId"> Id der Anhangdaten </param>
    ''' <param name="fileName"> Dateiname </param>
    ''' <returns> True, wenn der Anhang gelesen und als Datei geschrieben wurde </returns>
    Public Function SqlBlobRead(ByVal dataId As Integer, ByVal fileName As String, ByVal bolAnzeigen As Boolean) As Boolean
        Dim connection As New SqlConnection()
        Dim command As New SqlCommand()
        Dim reader As SqlDataReader
        Dim sqlStr As String
        Dim lngStartIndex As Long = 0
        Dim lngBytesRead As Long
        ' The buffer holds 65536 bytes (indices 0 to 65535), which matches the chunk size
        ' requested from GetBytes and the FileStream buffer.
        Dim byteBuffer As Byte() = New Byte(65535) {}
        Dim strPath As String

        strPath = fileName
        ' Any older copy is deleted first. If the file still exists afterwards, the check below
        ' shows a message and returns False.
        If File.Exists(strPath) Then
            File.Delete(strPath)
        End If
        If File.Exists(strPath) Then ' Sicherstellen, dass File nicht gerade erstellt wurde vom Client und noch offen ist oder schreibgeschützt
            MsgBox("Datei " & strPath & " bereits vorhanden und kann nicht überschrieben werden!", MsgBoxStyle.Exclamation, "SIEMI")
            Exit Function
        End If

        ' dataId is an Integer, so only a number can enter this query text.
        sqlStr = "SELECT Datei from mAnhangDaten where AnhangDatenId = " & dataId

        connection.ConnectionString = Module1.myConnectionString
        connection.Open()

        Try
            command.Connection = connection
            command.CommandText = sqlStr
            reader = command.ExecuteReader()
            ' A row is expected for the id. If there is none, no file is created, the result stays
            ' False and, when bolAnzeigen is set, the "could not be read" message appears.
            While reader.Read()
                Using stream As New FileStream(strPath, FileMode.Create, FileAccess.Write, FileShare.None, 65536)
                    Do
                        ' GetBytes copies up to 65536 bytes from offset lngStartIndex of column 0
                        ' until it returns 0, e.g. a 150,000-byte blob is read as 65536, 65536 and
                        ' 18928 bytes, followed by a final 0.
                        lngBytesRead = reader.GetBytes(0, lngStartIndex, byteBuffer, 0, 65536)
                        If lngBytesRead > 0 Then
                            stream.Write(byteBuffer, 0, lngBytesRead)
                            lngStartIndex += lngBytesRead
                        End If
                    Loop While lngBytesRead > 0
                End Using
                ' True is set only after a row's bytes have been written to the file.
                SqlBlobRead = True
            End While
            reader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Command and connection are closed on both the success and the error path, because these
        ' lines follow the Try block.
        command.Dispose()
        connection.Close()

        ' With bolAnzeigen set, the written file is passed to Process.Start to open it.
        ' AnhangKopieren passes False so that it gets only the file.
        If bolAnzeigen Then
            If File.Exists(strPath) Then
                Process.Start(strPath)
            Else
                MsgBox("Datei konnte nicht gelesen werden!", MsgBoxStyle.Exclamation, "SIEMI")
            End If
        End If

    End Function


    ''' <summary> Beim kopieiren einer Leistung(Rapport) den Anhang mitkopieren </summary>
    Public Function AnhangKopieren(ByVal intRapIdVon As Integer, ByVal intRapIdNach As Integer, ByVal strArt As String) As Boolean
        Dim bolOK As Boolean = True
        Dim connection As New SqlConnection
        Dim command As New SqlCommand
        Dim reader As SqlDataReader

        ' Both report ids must be positive; otherwise the result is False and nothing is read.
        If intRapIdVon > 0 And intRapIdNach > 0 Then
            ' The result of AnhangDatenLesen is read here as "name;id", e.g. "Plan.pdf;17" gives
            ' the file Plan.pdf and AnhangDatenId 17. A blank result means there is no attachment.
            Dim strDateiName As String = AnhangDatenLesen(intRapIdVon, strArt)
            Dim strFileName As String, intAnhangDatenId As Integer
            If strDateiName.Trim.Length > 0 Then
                Dim strSelektion As String() = Split(strDateiName, ";")
                strFileName = strSelektion(0)
                intAnhangDatenId = strSelektion(1)
            Else
                strFileName = ""
                intAnhangDatenId = 0
            End If

            Dim strPath As String
            ' A source without an attachment counts as a successful copy, so True is returned
            ' without touching the database.
            If intAnhangDatenId > 0 Then
                strPath = GetUserDataPath() ' User Ordnern 
                ' The blob is restored into the user's Temp folder under its stored file name.
                ' Because SqlBlobWrite keeps the last path segment, the copy gets the same
                ' DateiName.
                strPath = strPath & "Temp" & "\" & strFileName
                If Not SqlBlobRead(intAnhangDatenId, strPath, False) Then
                    Return False
                End If
            Else
                Return True
            End If

            ' A blank fileName2 skips the merge, and strArt is passed as strArtBeleg, so the copy
            ' gets its own new mAnhangDaten row and an mAnhang row under intRapIdNach.
            If Not SqlBlobWrite(strPath, intRapIdNach, "", strArt) Then
                bolOK = False
            End If
        Else
            bolOK = False
        End If

        AnhangKopieren = bolOK
    End Function

    ''' <summary> Anhang zu richtiger LeistungId schreiben </summary>
    ''' <param name="intRapIdVon"></param> <param name="intRapIdNach"></param> <param name="strArt"></param>
    Public Function AnhangVerschieben(ByVal intRapIdVon As Integer, ByVal intRapIdNach As Integer, ByVal strArt As String) As Boolean
        Dim strSQL As String
        Dim connection As New SqlConnection()
        Dim command As New SqlCommand()

        ' Only report attachments ("R") can be moved; any other kind returns False without opening
        ' a connection.
        If strArt = "R" Then

            ' Only the RapporteId of the matching mAnhang rows changes. The blob rows in
            ' mAnhangDaten stay as they are, because they are linked by AnhangDatenId.
            strSQL = "Update mAnhang set " &
                     " RapporteId = " & intRapIdNach &
                     " where RapporteId = " & intRapIdVon

        Else
            Return False
        End If

        Try
            connection.ConnectionString = Module1.myConnectionString
            connection.Open()

            command.Connection = connection
            command.CommandText = strSQL
            command.ExecuteNonQuery()
            command.Dispose()
            connection.Close()

            Return True

        Catch ex As Exception
            ' On error the message names the source report id, and False is returned.
            connection.Close()
            MsgBox("Fehler beim Updaten des Anhangs der Leistung: " & intRapIdVon & " " & ex.Message)
            Return False
        End Try

    End Function

    ''' <summary> User TempPath löschen und neu anlegen </summary>

    Public Sub DelUserTempPath()
        Dim strPath As String

        strPath = ""
        strPath = GetUserDataPath() ' User Ordnern
        strPath = strPath & "Temp" & "\"

        ' If the Temp folder does not exist it is not created here, so the method only resets an
        ' existing folder.
        If Directory.Exists(strPath) Then
            Try
                ' The recursive delete removes every file in the folder, including attachments
                ' restored or merged there by the methods above.
                Directory.Delete(strPath, True)
                Dim i As Integer
                ' This waits up to 10 × 250 ms = 2.5 s for the deleted folder to disappear,
                ' sleeping only while it still exists, and then recreates it.
                For i = 1 To 10 ' Sicherstellen, dass Dir nicht offen und gelöscht ist
                    If Directory.Exists(strPath) Then
                        Threading.Thread.Sleep(250)
                    End If
                Next
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
                ' If a file in the folder is locked, the delete throws and the folder may remain
                ' partly emptied; the message uses gSoftware as its title.
                MsgBox("Fehler beim Löschen des temporären Verzeichnisses " & strPath & "!", MsgBoxStyle.Critical, gSoftware)
            End Try
        End If

    End Sub

    ''' <summary> Rapporteid suchen </summary>
    ''' <returns> RapporteId </returns>
    Public Function RapporteIdLesen(ByVal intRapNr As Integer, ByVal intMitarbeiterId As Integer, ByVal dtRapDat As Date,
                                    ByVal intProjekteId As Integer, ByVal intLeistungenId As Integer, ByVal dblAnzahl As Double, ByVal strKommentar As String) As Integer
        Dim strSQL As String
        Dim connection As New SqlConnection()
        Dim command As New SqlCommand()
        Dim intRapId As Integer = 0
        Dim intAnzahl As Integer = 0

        connection.ConnectionString = Module1.myConnectionString
        connection.Open()

        Try
            ' A report is matched by number, employee, date, project, service and quantity
            ' together.
            strSQL = "SELECT RapporteId from mRapporte where RapporteNummer = " & intRapNr
            strSQL = strSQL & " AND MitarbeiterId = " & intMitarbeiterId
            strSQL = strSQL & " AND RapporteDatum = '" & dtRapDat & "'"
            strSQL = strSQL & " AND ProjekteId = " & intProjekteId
            strSQL = strSQL & " AND LeistungenId = " & intLeistungenId
            strSQL = strSQL & " AND Anzahl = " & dblAnzahl

            command.Connection = connection
            command.CommandText = strSQL
            Dim reader As SqlDataReader
            reader = command.ExecuteReader()
            ' If several rows match, the id of the last row read is returned and the count
            ' triggers the warning below; if none match, the result is 0.
            While reader.Read()
                intRapId = reader.GetValue(0)
                intAnzahl += 1
            End While
            reader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        connection.Close()

        If intAnzahl > 1 Then
            MsgBox("Leistung nicht eindeutig! " & vbCr & "Bitte Anhänge kontrollieren!", MsgBoxStyle.Critical, "SIEMI")
        End If

        Return intRapId
    End Function

    ''' <summary> Rapporte visieren </summary>
    Public Sub RapporteVisieren(ByVal strSQL As String, ByVal intVisum As Integer)
        Dim strAdd As String = ""
        Dim connection As New SqlConnection()
        Dim command As New SqlCommand()

        connection.ConnectionString = Module1.myConnectionString
        connection.Open()

        Try

            command.Connection = connection
            ' The caller's query must return report ids in its first column; they are joined into
            ' a list, e.g. ids 12, 15 and 20 give "12,15,20,", and the trailing comma is then
            ' removed.
            command.CommandText = strSQL
            Dim reader As SqlDataReader
            reader = command.ExecuteReader()
            While reader.Read()
                strAdd = strAdd & reader.GetValue(0) & ","
            End While
            reader.Close()
            ' An empty result updates nothing.
            If strAdd.Length > 0 Then
                strAdd = Left(strAdd, strAdd.Length - 1)
                ' intVisum 1 sets Visum1, and any other value sets Visum2.
                If intVisum = 1 Then
                    strSQL = "Update mRapporte Set Visum1 = 1 where RapporteId in " & "(" & strAdd & ")"
                Else
                    strSQL = "Update mRapporte Set Visum2 = 1 where RapporteId in " & "(" & strAdd & ")"
                End If

                command.Connection = connection
                command.CommandText = strSQL
                ' All collected ids are flagged in one UPDATE on the same connection.
                command.ExecuteNonQuery()
            End If

        Catch ex As Exception
            MsgBox("Fehler beim Updaten des Visums!" & ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try

        connection.Close()
        command.Dispose()

    End Sub

    ''' <summary> Datum des ersten Visums für Mitarbeiter speichern </summary>
    ''' <param name="strMitarbeiter"></param> <param name="dtDatum"></param>

    Public Sub SpeichernVisum1(strMitarbeiter As String, ByVal dtDatum As Date)

        Dim connection As New SqlConnection()
        Dim command As New SqlCommand()
        Dim sqlact As String
        Dim intMitId As Integer


        ' strMitarbeiter is a comma-separated list of employee ids; each element is converted to
        ' Integer when it is assigned below.
        Dim arrStr() As String = Split(strMitarbeiter, ",")

        If arrStr.Length > 0 Then

            connection.ConnectionString = Module1.myConnectionString
            connection.Open()


            For i = 0 To arrStr.Length - 1 ' Datum lesen nicht aus cache hier
                intMitId = arrStr(i)
                LesenVisum1Ende("", intMitId)
                Try
                    ' The WHERE clause only moves the date forward or fills a NULL, e.g. a stored
                    ' 10.03 stays when dtDatum is 05.03 and becomes 20.03 when dtDatum is 20.03.
                    sqlact = "Update mMitarbeiter Set DatumVisum1 = '" & dtDatum & "' where MitarbeiterId = " &
                            intMitId & " and (DatumVisum1 < '" & dtDatum & "' or DatumVisum1 is NULL) "
                    command.Connection = connection
                    command.CommandText = sqlact
                    command.ExecuteNonQuery()
                Catch ex As Exception
                    ' A failure for one employee is reported, and the loop continues with the next
                    ' id.
                    MsgBox("Fehler beim Speichern des Visums im Mitarbeiter!" & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
            Next

            connection.Close()

        End If

    End Sub

    ''' <summary> Nummer der neuen Leistung ermitteln </summary>
    ''' <returns> Rapportenummer </returns>
    Public Function RapportNummerSetzen(ByVal strKurzz As String) As Integer

        Dim strAdd As String = ""

        ' gRapNrVorschlag chooses a date-based number only when gJJJJKW is set: 1 gives YYYYMMDD,
        ' 2 gives the year plus the two-digit week gKW, and 3 gives YYYYMM. 0 or any other value
        ' uses RapporteNrLesen.
        If gJJJJKW Then ' 2014 06
            ' Worked example for 7 March 2024: setting 1 gives "20240307", setting 3 gives
            ' "202403", and setting 2 with gKW = 6 gives "202406".
            If gRapNrVorschlag = 0 Then
                strAdd = RapporteNrLesen(strKurzz, "0"c, "1"c)
            ElseIf gRapNrVorschlag = 1 Then ' JJJJMMTT
                strAdd = Year(Now())
                If Month(Date.Today) < 10 Then ' Monatnr zweistellig machen
                    strAdd = strAdd & "0" & Month(Date.Today)
                Else
                    strAdd = strAdd & Month(Date.Today)
                End If
                If DateAndTime.Day(Date.Today) < 10 Then ' Tag zweistellig machen
                    strAdd = strAdd & "0" & DateAndTime.Day(Date.Today)
                Else
                    strAdd = strAdd & DateAndTime.Day(Date.Today)
                End If
            ElseIf gRapNrVorschlag = 2 Then ' JJJJKW
                If gKW < 10 Then
                    strAdd = Year(Now()) & "0" & gKW
                Else
                    strAdd = Year(Now()) & CStr(gKW)
                End If
            ElseIf gRapNrVorschlag = 3 Then ' JJJJMM
                If Month(Date.Today) < 10 Then ' Monatnr zweistellig machen
                    strAdd = Year(Now()) & "0" & Month(Date.Today)
                Else
                    strAdd = Year(Now()) & Month(Date.Today)
                End If
            Else
                strAdd = RapporteNrLesen(strKurzz, "0"c, "1"c)
            End If
        Else
            strAdd = RapporteNrLesen(strKurzz, "0"c, "1"c)
        End If

        ' A result of "0" or blank is replaced by "1", so the proposed number is at least 1.
        If strAdd = "0" Or strAdd.Trim = "" Then
            strAdd = "1"
        End If

        ' The text is converted implicitly to the Integer result; "20240307" fits, since the
        ' Integer maximum is 2,147,483,647.
        RapportNummerSetzen = strAdd

    End Function

    ''' <summary>
    ''' Returns True only when the report row and its joined employee, project and service rows are
    ''' read and all four checks pass; intRapNr is compared with RapporteId.
    ''' </summary>
    Public Function DatenMutierenOK(ByVal intRapNr As Integer) As Boolean
        Dim strSQL As String
        Dim connection As New SqlConnection()
        Dim command As New SqlCommand()
        Dim bolMit As Boolean = False
        Dim bolProj As Boolean = False
        Dim bolLstg As Boolean = False
        Dim bolVis1 As Boolean = False
        Dim bolMut As Boolean = False

        connection.ConnectionString = Module1.myConnectionString
        connection.Open()

        Try
            Dim reader As SqlDataReader

            ' Inner joins mean that a missing report, employee, project or service row returns no
            ' row, so every flag stays False and editing is refused.
            strSQL = "Select mMitarbeiter.Status, mProjekte.Gesperrt, mLeistungen.Gesperrt, mRapporte.Visum1 " &
            "from mRapporte  "

            strSQL = strSQL & " inner join mMitarbeiter on mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId "
            strSQL = strSQL & " inner join mProjekte on mRapporte.ProjekteId = mProjekte.ProjekteId "
            strSQL = strSQL & " inner join mLeistungen on mRapporte.LeistungenId = mLeistungen.LeistungenId "
            strSQL = strSQL & " where RapporteId = " & intRapNr

            command.Connection = connection
            command.CommandText = strSQL

            reader = command.ExecuteReader()
            While reader.Read()
                'Mitarbeiter
                If Not reader.IsDBNull(0) Then ' Mit Status
                    ' Status text "0" means not locked. A NULL status leaves the flag False and
                    ' silently blocks editing, unlike a NULL Visum1.
                    If reader.GetString(0) = "0" Then ' nicht Gesperrt
                        bolMit = True
                    Else
                        MsgBox("Mitarbeiter ist gesperrt und kann nicht angepasst werden!", MsgBoxStyle.Critical, "SIEMI")
                    End If
                End If
                'Projekt
                If Not reader.IsDBNull(1) Then ' Gesperrt
                    If reader.GetString(1) = "0" Then ' nicht Gesperrt
                        bolProj = True
                    Else
                        MsgBox(gProjektBezeichnungEZ & " ist gesperrt und kann nicht angepasst werden!", MsgBoxStyle.Critical, "SIEMI")
                    End If
                End If
                'Leistung
                If Not reader.IsDBNull(2) Then ' Gesperrt
                    If reader.GetString(2) = "0" Then ' nicht Gesperrt
                        bolLstg = True
                    Else
                        MsgBox("Leistung ist gesperrt und kann nicht angepasst werden!", MsgBoxStyle.Critical, "SIEMI")
                    End If
                End If
                'Leistung abgegeben?
                If Not reader.IsDBNull(3) Then
                    ' A submitted report (Visum1 True) can still be edited when gStatus is below
                    ' 7, e.g. gStatus 5 allows it and gStatus 7 refuses it.
                    If reader.GetBoolean(3) = False Or gStatus < 7 Then ' noch nicht abgegeben
                        bolVis1 = True
                    Else
                        MsgBox("Leistung ist abgegeben und kann nicht angepasst werden!", MsgBoxStyle.Critical, "SIEMI")
                    End If
                Else
                    ' A NULL Visum1 counts as not submitted.
                    bolVis1 = True
                End If

            End While
            reader.Close()
        Catch ex As Exception
            ' After an error, the flags set before it are kept, any flag not yet reached stays
            ' False, and the result is False.
            MsgBox(ex.Message)
        End Try

        connection.Close()

        If bolMit And bolProj And bolLstg And bolVis1 Then
            bolMut = True
        Else
            bolMut = False
        End If

        Return bolMut

    End Function

    ''' <summary> Datum 1-Visum von Mitarbeiter lesen </summary>
    Public Function LesenVisum1Ende(ByVal strKurzz As String, ByVal intMitId As Integer) As Date
        ' Spez Suche nach Mit Kurzzeichen
        Dim strSQL As String
        Dim connection As New SqlConnection()
        Dim command As New SqlCommand()
        Dim dtDate As Date
        Dim dtNothing As New Date

        ' Without a short code or a positive id, no query runs and the default Date (01.01.0001)
        ' is returned.
        If strKurzz.Trim.Length > 0 Or intMitId > 0 Then
            connection.ConnectionString = Module1.myConnectionString
            connection.Open()
            Try
                strSQL = "Select DatumVisum1 from mMitarbeiter  "
                ' A non-blank short code takes priority over intMitId, and it is passed as a
                ' parameter.
                If strKurzz.Trim.Length > 0 Then
                    strSQL = strSQL & " where Kurzzeichen = @Kurzzeichen"
                    command.Parameters.Add("@Kurzzeichen", SqlDbType.VarChar).Value = strKurzz
                Else
                    strSQL = strSQL & " where MitarbeiterId = " & intMitId
                End If

                command.Connection = connection
                command.CommandText = strSQL

                Dim reader As SqlDataReader
                reader = command.ExecuteReader()
                ' With several matching rows, the last non-NULL date wins; a NULL leaves the
                ' default Date.
                While reader.Read()
                    If Not reader.IsDBNull(0) Then
                        If IsDate(reader.GetDateTime(0)) Then
                            dtDate = reader.GetDateTime(0)
                        End If
                    End If
                End While
                reader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            connection.Close()

        End If

        ' The caller gets the default Date when nothing was found or the query failed.
        Return dtDate

    End Function

End Module
