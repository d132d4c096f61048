' Imports the report rows of a text file into the mRapporte table, one row at a time, from the
' admin form's import button. The first line is a header of "¦"-separated column names. Each later
' line is matched to those names by position, and its values are checked against employee,
' project, service code, currency and the lock date. Each row that passes is inserted in its own
' committed transaction. The user confirms each new combination of report number and employee. A
' No answer, or a failed insert, ends the whole import; rows already inserted stay.
Imports System.Data.SqlClient

Partial Public Class frmAdmin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole import from the path in txtVerzDateiImport. It validates the header, loops
    ''' over the data lines until the end of file, and shows how many rows were inserted. Invalid
    ''' rows raise a message and are skipped. The loop then goes on with the next line. Declining
    ''' the confirmation or a database error stops the loop, but the file is still closed and the
    ''' total still shown.
    ''' </summary>
    Private Sub btnOKRapImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOKRapImport.Click
        Dim strMitarbeiter As String
        Dim strMitarbeiterAlt As String
        Dim strRapporteNummerIst As String
        Dim strRechner As String
        Dim strFilename As String
        Dim strLine As String
        Dim bOK As Boolean
        ' intRapporteNummer starts at 0 and goes up by one only after a successful commit. It is
        ' the count in the final message and also the suffix of the SQL parameter names.
        Dim intRapporteNummer, intMitarbeiterId, intJahr As Integer
        Dim dtRapporteDatum As Date
        Dim intProjekteId As Integer
        Dim intAnsatzNummer As Integer
        Dim dblAnsatzBetrag As Double
        Dim intLeistungenId As Integer
        Dim strLeistungenFlag As String
        Dim dblLeistungenFaktor As Double
        Dim strJahr As String
        Dim dblAnzahl As Double
        Dim dblAnzahlFW As Double
        Dim intWaehrungId As Integer
        Dim dblWaehrungFaktor As Double
        Dim strKommentar As String
        Dim strZeitIn As String
        Dim strZeitOut As String
        Dim strFixSpesen As String
        Dim strFakturenArt As String
        Dim myConnection As SqlConnection
        Dim SQLCommand As SqlCommand
        Dim strSQL As String
        Dim m As Short
        Dim j As Short
        Dim intZeichen As Integer
        Dim strTemp, strPosition As String
        ' s holds the header column names and t holds the values of the current line; both come
        ' from Split, so their declared size of 30 is replaced.
        Dim s(30), t(30), sName As String
        ' Taken once before the loop, so every inserted row gets the same UpdatedDate. It is
        ' stored as a String and converted back when assigned to the DateTime parameter.
        Dim UpdatedDate As String = Date.Now()

        'Filename aufnehmen

        strFilename = txtVerzDateiImport.Text.Trim

        'Datei auf Bestehen prüfen

        If Not IO.File.Exists(strFilename) Then
            MsgBox("Rapportdatei " & strFilename & " kann nicht gelesen werden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End If
        Cursor.Current = Cursors.AppStarting
        ' The file is decoded with Encoding.Default, so special characters only come through if
        ' the file was written in that same encoding.
        Dim Encoding1 As System.Text.Encoding = System.Text.Encoding.Default
        Dim sr As New System.IO.StreamReader(strFilename, Encoding1)

        ' Kopfsatz lesen und prüfen
        strLine = sr.ReadLine
        ' The header is accepted only if the characters from position 12 on read "RapporteNummer".
        ' The first column name and its separator must therefore take exactly 11 characters; any
        ' other layout is refused before a row is read.
        If Mid(strLine, 12, 14) <> "RapporteNummer" Then
            MsgBox("Die Datei " & strFilename & " hat das falsche Format und kann nicht gelesen werden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            sr.Close()
            Exit Sub
        End If

        'Header Name auflösen
        s = Split(strLine, "¦", 25)
        ' Split with a limit of 25 returns at most 25 parts, and further separators stay inside
        ' the last part. j is the header's column count, and each data line must match it.
        j = s.Length

        'Rapporte lesen
        If j > 2 Then
            ' Remembers the last confirmed pair of report number and employee name. Consecutive
            ' rows of the same report and employee are then inserted without asking again.
            strRechner = ""
            strMitarbeiterAlt = ""
            ' Runs until ReadLine returns Nothing at the end of file. Exit Do inside leaves early
            ' when the user declines or an insert fails.
            Do

                'Werte allokaieren
                strRapporteNummerIst = ""
                ' Only the string fields are reset here. The numeric and date fields keep their
                ' last values, so a column missing from the header leaves them at their previous
                ' or initial value.
                strKommentar = ""
                strLeistungenFlag = ""
                strJahr = ""
                strZeitIn = ""
                strZeitOut = ""
                strFixSpesen = ""
                strFakturenArt = ""

                'Zeile lesen
                strLine = sr.ReadLine

                'Rapport gelesen
                If Not IsNothing(strLine) AndAlso strLine.Length > 2 Then
                    ' Lines of two characters or fewer are skipped silently but do not end the
                    ' loop.
                    t = Split(strLine, "¦", 25)
                    ' A data line whose field count differs from the header's is skipped without a
                    ' message.
                    If t.Length = j Then
                        For m = 0 To j - 1
                            ' Set on every pass, so bOK is True once the mapping finishes. Only
                            ' the checks below can clear it.
                            bOK = True

                            'Feld anschauen und Flag umstellen
                            sName = s(m)
                            ' Values are assigned by header name, not by position, so the columns
                            ' may come in any order. Names not listed here are ignored. Numeric
                            ' fields that IsNumeric rejects become 0.
                            Select Case sName
                                Case "RapporteNummer"
                                    If Not IsNothing(t(m)) Then
                                        strRapporteNummerIst = t(m)
                                    Else
                                        strRapporteNummerIst = ""
                                    End If
                                Case "MitarbeiterId"
                                    If IsNumeric(t(m)) Then
                                        intMitarbeiterId = t(m)
                                    Else
                                        intMitarbeiterId = 0
                                    End If
                                Case "RapporteDatum"
                                    Try
                                        ' Uses VB's implicit string-to-date conversion. If it
                                        ' fails, the date becomes gdtpLeer, and the lock-date
                                        ' check below then judges that value.
                                        dtRapporteDatum = t(m)
                                    Catch ex As Exception
                                        dtRapporteDatum = gdtpLeer
                                    End Try
                                Case "ProjekteId"
                                    If IsNumeric(t(m)) Then
                                        intProjekteId = t(m)
                                    Else
                                        intProjekteId = 0
                                    End If
                                Case "AnsatzNummer"
                                    If IsNumeric(t(m)) Then
                                        intAnsatzNummer = t(m)
                                    Else
                                        intAnsatzNummer = 0
                                    End If
                                Case "AnsatzBetrag"
                                    If IsNumeric(t(m)) Then
                                        dblAnsatzBetrag = t(m)
                                    Else
                                        dblAnsatzBetrag = 0
                                    End If
                                Case "LeistungenId"
                                    If IsNumeric(t(m)) Then
                                        intLeistungenId = t(m)
                                    Else
                                        intLeistungenId = 0
                                    End If
                                Case "LeistungenFlag"
                                    If Not IsNothing(t(m)) Then
                                        strLeistungenFlag = t(m)
                                    Else
                                        strLeistungenFlag = ""
                                    End If
                                Case "LeistungenFaktor"
                                    If IsNumeric(t(m)) Then
                                        dblLeistungenFaktor = t(m)
                                    Else
                                        dblLeistungenFaktor = 0
                                    End If
                                Case "Jahr"
                                    If Not IsNothing(t(m)) Then
                                        strJahr = t(m)
                                    Else
                                        strJahr = ""
                                    End If
                                Case "Anzahl"
                                    If IsNumeric(t(m)) Then
                                        dblAnzahl = t(m)
                                    Else
                                        dblAnzahl = 0
                                    End If
                                Case "AnzahlFW"
                                    If IsNumeric(t(m)) Then
                                        dblAnzahlFW = t(m)
                                    Else
                                        dblAnzahlFW = 0
                                    End If
                                Case "WaehrungId"
                                    If IsNumeric(t(m)) Then
                                        intWaehrungId = t(m)
                                    Else
                                        intWaehrungId = 0
                                    End If
                                Case "WaehrungFaktor"
                                    If IsNumeric(t(m)) Then
                                        dblWaehrungFaktor = t(m)
                                    Else
                                        dblWaehrungFaktor = 0
                                    End If
                                Case "Kommentar"
                                    If Not IsNothing(t(m)) Then
                                        strKommentar = t(m)
                                    Else
                                        strKommentar = ""
                                    End If
                                Case "ZeitIn"
                                    If Not IsNothing(t(m)) Then
                                        strZeitIn = t(m)
                                    Else
                                        strZeitIn = ""
                                    End If
                                Case "ZeitOut"
                                    If Not IsNothing(t(m)) Then
                                        strZeitOut = t(m)
                                    Else
                                        strZeitOut = ""
                                    End If
                                Case "FixSpesen"
                                    If Not IsNothing(t(m)) Then
                                        strFixSpesen = t(m)
                                    Else
                                        strFixSpesen = ""
                                    End If
                                Case "FakturenArt"
                                    If Not IsNothing(t(m)) Then
                                        strFakturenArt = t(m)
                                    Else
                                        strFakturenArt = ""
                                    End If
                            End Select
                        Next
                        'Werte prüfen

                        'Rapportnummer
                        If Not IsNothing(strRapporteNummerIst) Then
                            ' An empty or blank report number, or exactly "0", is refused. A value
                            ' such as "00" passes this check.
                            If strRapporteNummerIst.Trim.Length = 0 Or strRapporteNummerIst = "0" Then
                                MsgBox("Rapport-Nr " & strRapporteNummerIst & " nicht zugelassen!" & vbCr & strLine, MsgBoxStyle.Critical, "SIEMI")
                                bOK = False
                            End If
                        Else
                            bOK = False
                        End If

                        'Mitarbeiter Prüfen
                        strMitarbeiter = MitarbeiterLesen(intMitarbeiterId)
                        ' The lookup always runs, but its message only appears if the row is still
                        ' valid. Each following check is skipped once bOK is False, so a row shows
                        ' at most one error message.
                        If bOK And strMitarbeiter = "" Then
                            MsgBox("Mitarbeiter konnte nicht gelesen werden!" & vbCr & strLine, MsgBoxStyle.Critical, "SIEMI")
                            bOK = False
                        End If

                        'Rapportdatum Prüfen
                        If bOK And DateTime.Compare(dtRapporteDatum, gSIEMISperrenBis) < 0 Then
                            ' Rows dated earlier than gSIEMISperrenBis are refused. A date equal
                            ' to it is still accepted, since Compare then returns 0.
                            MsgBox("Rapportdatum nicht zugelassen!" & vbCr & strLine, MsgBoxStyle.Critical, "SIEMI")
                            bOK = False
                        End If

                        'Projekt Prüfen
                        If bOK And ProjekteCodeLesenVonId(intProjekteId) = "" Then
                            ' A project ID for which ProjekteCodeLesenVonId returns an empty code,
                            ' including the 0 set for non-numeric input, rejects the row.
                            MsgBox("Projekt konnte nicht gelesen werden!" & vbCr & strLine, MsgBoxStyle.Critical, "SIEMI")
                            bOK = False
                        End If

                        'Leistungscode prüfen
                        If bOK And LeistungenCodeLesen(intLeistungenId) = 0 Then
                            ' A service ID for which LeistungenCodeLesen returns 0 rejects the
                            ' row.
                            MsgBox("Leistungscode konnte nicht gelesen werden!" & vbCr & strLine, MsgBoxStyle.Critical, "SIEMI")
                            bOK = False
                        End If

                        'Wehrung prüfen
                        If bOK And WaehrungLesen(intWaehrungId) = "" Then
                            ' A currency ID for which WaehrungLesen returns an empty string
                            ' rejects the row.
                            MsgBox("Waehrung konnte nicht gelesen werden!" & vbCr & strLine, MsgBoxStyle.Critical, "SIEMI")
                            bOK = False
                        End If

                        ' Kommentar entschlüsseln Prüfen
                        If bOK And strKommentar.Trim.Length > 0 Then
                            ' Decodes the comment: every "##" adds a line break, and any other "#"
                            ' is dropped. Example: "a##b" gives a, a line break at position 2, the
                            ' lone "#" at 3 skipped, then b, so "a" CrLf "b". "###" gives two line
                            ' breaks, because positions 1 and 2 each start a "##".
                            strTemp = ""
                            For intZeichen = 1 To strKommentar.Length
                                If Mid(strKommentar, intZeichen, 2) = "##" Then
                                    strTemp = strTemp & vbCrLf
                                ElseIf Mid(strKommentar, intZeichen, 1) <> "#" Then
                                    strTemp = strTemp & Mid(strKommentar, intZeichen, 1)
                                End If
                            Next
                        Else
                            ' Rows with no comment, or already rejected, store an empty comment.
                            strTemp = ""
                        End If

                        'Werte ok - Insert starten
                        If bOK Then

                            'confirm
                            If strRapporteNummerIst <> strRechner Or strMitarbeiter <> strMitarbeiterAlt Then
                                ' Asks only when the report number or the employee changes from
                                ' the last confirmed pair. No ends the whole import, not just this
                                ' report.
                                If MsgBox("Rapporte aus Rapport-Nr. " & strRapporteNummerIst & " von " & strMitarbeiter & " einlesen?", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.No Then
                                    Exit Do
                                End If
                                strRechner = strRapporteNummerIst
                                strMitarbeiterAlt = strMitarbeiter
                            End If

                            'Insert Leistungen
                            If myDatabase = "MSSQL" Then
                                ' Rows are written only when myDatabase is "MSSQL"; otherwise
                                ' valid rows pass through without an insert and are not counted.
                                ' Each row opens its own connection.
                                myConnection = New SqlConnection
                                SQLCommand = New SqlCommand

                                myConnection.ConnectionString = myConnectionString
                                myConnection.Open()

                                'Parameter
                                strPosition = CStr(intRapporteNummer)


                                ' Every parameter name gets the current insert count as a suffix,
                                ' e.g. @RapporteNummer0 for the first row. The names added below
                                ' must use the same suffix.
                                strSQL = "Insert Into mRapporte " _
                                & "(RapporteNummer,MitarbeiterId,RapporteDatum,ProjekteId,AnsatzNummer,AnsatzBetrag,LeistungenId,LeistungenFlag,LeistungenFaktor,Jahr,Anzahl,AnzahlFW,WaehrungId,WaehrungFaktor,Kommentar,ZeitIn,ZeitOut,FixSpesen,FakturenArt,SternFak,SessionId,Completed,UpdatedBy,UpdatedDate)"
                                strSQL = strSQL & " Values " _
                                    & "(@RapporteNummer" & strPosition _
                                    & ",@MitarbeiterId" & strPosition _
                                    & ",@RapporteDatum" & strPosition _
                                    & ",@ProjekteId" & strPosition _
                                    & ",@AnsatzNummer" & strPosition _
                                    & ",@AnsatzBetrag" & strPosition _
                                    & ",@LeistungenId" & strPosition _
                                    & ",@LeistungenFlag" & strPosition _
                                    & ",@LeistungenFaktor" & strPosition _
                                    & ",@Jahr" & strPosition _
                                    & ",@Anzahl" & strPosition _
                                    & ",@AnzahlFW" & strPosition _
                                    & ",@WaehrungId" & strPosition _
                                    & ",@WaehrungFaktor" & strPosition _
                                    & ",@Kommentar" & strPosition _
                                    & ",@ZeitIn" & strPosition _
                                    & ",@ZeitOut" & strPosition _
                                    & ",@FixSpesen" & strPosition _
                                    & ",@FakturenArt" & strPosition _
                                    & ",@SternFak" & strPosition _
                                    & ",@SessionId" & strPosition _
                                    & ",@Completed" & strPosition _
                                    & ",@UpdatedBy" & strPosition _
                                    & ",@UpdatedDate" & strPosition _
                                    & ") "


                                'Transaktion generieren
                                Try
                                    ' Each row is committed in its own ReadCommitted transaction,
                                    ' so a later failure never undoes rows already saved.
                                    Dim objTrans As SqlTransaction = myConnection.BeginTransaction(IsolationLevel.ReadCommitted, "SampleTransaction")
                                    SQLCommand.Connection = myConnection
                                    SQLCommand.Transaction = objTrans
                                    SQLCommand.CommandText = strSQL

                                    ' The sizes given cap the string values: report number and
                                    ' Jahr 6 characters, flags 1, times 8 and the decoded comment
                                    ' 3000.
                                    SQLCommand.Parameters.Add("@RapporteNummer" & strPosition, SqlDbType.VarChar, 6, "RapporteNummer").Value = strRapporteNummerIst
                                    SQLCommand.Parameters.Add("@MitarbeiterId" & strPosition, SqlDbType.Int, 8, "MitarbeiterId").Value = intMitarbeiterId
                                    SQLCommand.Parameters.Add("@RapporteDatum" & strPosition, SqlDbType.DateTime, 0, "RapporteDatum").Value = dtRapporteDatum
                                    SQLCommand.Parameters.Add("@ProjekteId" & strPosition, SqlDbType.Int, 8, "ProjekteId").Value = intProjekteId
                                    SQLCommand.Parameters.Add("@AnsatzNummer" & strPosition, SqlDbType.Int, 0, "AnsatzNummer").Value = intAnsatzNummer
                                    SQLCommand.Parameters.Add("@AnsatzBetrag" & strPosition, SqlDbType.Float, 6, "AnsatzBetrag").Value = dblAnsatzBetrag
                                    SQLCommand.Parameters.Add("@LeistungenId" & strPosition, SqlDbType.Int, 8, "LeistungenId").Value = intLeistungenId
                                    SQLCommand.Parameters.Add("@LeistungenFlag" & strPosition, SqlDbType.VarChar, 1, "LeistungenFlag").Value = strLeistungenFlag
                                    SQLCommand.Parameters.Add("@LeistungenFaktor" & strPosition, SqlDbType.Float, 6, "LeistungenFaktor").Value = dblLeistungenFaktor
                                    SQLCommand.Parameters.Add("@Jahr" & strPosition, SqlDbType.VarChar, 6, "Jahr").Value = strJahr
                                    SQLCommand.Parameters.Add("@Anzahl" & strPosition, SqlDbType.Float, 6, "Anzahl").Value = dblAnzahl
                                    SQLCommand.Parameters.Add("@AnzahlFW" & strPosition, SqlDbType.Float, 6, "AnzahlFW").Value = dblAnzahlFW
                                    SQLCommand.Parameters.Add("@WaehrungId" & strPosition, SqlDbType.Int, 8, "WaehrungId").Value = intWaehrungId
                                    SQLCommand.Parameters.Add("@WaehrungFaktor" & strPosition, SqlDbType.Float, 6, "WaehrungFaktor").Value = dblWaehrungFaktor
                                    SQLCommand.Parameters.Add("@Kommentar" & strPosition, SqlDbType.VarChar, 3000, "Kommentar").Value = strTemp
                                    SQLCommand.Parameters.Add("@ZeitIn" & strPosition, SqlDbType.VarChar, 8, "ZeitIn").Value = strZeitIn
                                    SQLCommand.Parameters.Add("@ZeitOut" & strPosition, SqlDbType.VarChar, 8, "ZeitOut").Value = strZeitOut
                                    SQLCommand.Parameters.Add("@FixSpesen" & strPosition, SqlDbType.VarChar, 1, "FixSpesen").Value = strFixSpesen
                                    SQLCommand.Parameters.Add("@FakturenArt" & strPosition, SqlDbType.VarChar, 1, "FakturenArt").Value = strFakturenArt
                                    ' SternFak, SessionId and Completed are not read from the
                                    ' file; every imported row gets 0, an empty session and 1.
                                    SQLCommand.Parameters.Add("@SternFak" & strPosition, SqlDbType.Bit, 1, "SternFak").Value = 0
                                    SQLCommand.Parameters.Add("@SessionId" & strPosition, SqlDbType.VarChar, 100, "SessionId").Value = ""
                                    SQLCommand.Parameters.Add("@Completed" & strPosition, SqlDbType.Bit, 1, "Completed").Value = 1
                                    SQLCommand.Parameters.Add("@Updatedby" & strPosition, SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                                    ' Assigns the string taken at start; SqlClient converts it to
                                    ' DateTime when the command runs.
                                    SQLCommand.Parameters.Add("@UpdatedDate" & strPosition, SqlDbType.DateTime, 0, "UpdatedDate").Value = UpdatedDate
                                    SQLCommand.ExecuteNonQuery()
                                    objTrans.Commit()
                                    SQLCommand.Dispose()
                                    ' Incremented only after Commit, so the final total counts
                                    ' committed rows only.
                                    intRapporteNummer = intRapporteNummer + 1
                                    myConnection.Close()
                                Catch objError As Exception
                                    ' Any exception from building, executing or committing the
                                    ' insert shows the failing line, rolls back and stops the
                                    ' import.
                                    MsgBox("Fehler beim Speichern der neuen Leistung: " & objError.Message & vbCr & strLine, MsgBoxStyle.Critical, "SIEMI")
                                    Try
                                        ' Rollback is attempted only while the transaction still
                                        ' has a connection; errors from the rollback itself are
                                        ' swallowed so the cleanup below still runs.
                                        If Not SQLCommand.Transaction Is Nothing AndAlso Not SQLCommand.Transaction.Connection Is Nothing Then SQLCommand.Transaction.Rollback()
                                    Catch
                                    End Try
                                    SQLCommand.Dispose()
                                    myConnection.Close()
                                    ' Leaving the loop here skips all remaining lines. The rows
                                    ' committed before remain in mRapporte and are counted in the
                                    ' total.
                                    Exit Do
                                End Try
                            End If
                        End If
                    End If
                End If
            Loop While Not strLine Is Nothing
        End If

        'Info
        MsgBox("Total " & intRapporteNummer & " Rapporte eingelesen!", MsgBoxStyle.Information, "SIEMI 8.0")

        ' Close the file.

        sr.Close()

    End Sub


End Class
