' Builds Outlook tasks from time reports and logs each one to a text file in the export directory,
' then opens that file. The employee and project ranges chosen on the form are resolved first,
' each into a comma-separated ID list. An optional project-group filter can narrow the project
' list further. On MSSQL, the matching reports are then read and each row becomes one task. A
' single SqlConnection is reopened and closed for each step, and the log writer is opened before
' any query runs, so every early exit has to close it.
Imports System.Data.OleDb
Imports System
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Outlook
Partial Public Class frmOutlookSync
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each matching report row produces one saved Outlook task and one log line, and a count line
    ''' is added at the end. Early exits show a message box and close the writer, but they do not
    ''' open the log.
    ''' </summary>
    Sub AufgabenInOutlookEinfuegen()
        Dim intZaehler As Integer
        ' The AppStarting cursor stays set until the last line of the method resets it to Default.
        System.Windows.Forms.Cursor.Current = Cursors.AppStarting
        Dim SQLConnection As New SqlClient.SqlConnection
        Dim OutlookAplication As New Object
        ' Outlook is created late-bound, so CreateItem and the task properties below are resolved
        ' at run time.
        OutlookAplication = CreateObject("Outlook.Application")
        Dim objNewTask As Object

        ' Any existing log is deleted first, and a failed deletion is ignored by the empty Catch.
        Dim strVerzeichnis As String = strExportVerzeichnis & "\Outlook_Aufgaben_Export.txt"
        Try
            If File.Exists(strVerzeichnis) = True Then
                File.Delete(strVerzeichnis)
            End If
        Catch

        End Try

        Dim strInhalt As String = ""
        Dim fsExportTxt As New FileStream(strVerzeichnis, FileMode.OpenOrCreate, FileAccess.Write)
        ' Encoding.Default writes the log in the system's ANSI code page.
        Dim objExportTxt As New StreamWriter(fsExportTxt, System.Text.Encoding.Default)

        SQLConnection.ConnectionString = myConnectionString
        SQLConnection.Open()

        Dim strMitarbeiterID As String
        Dim MyCommandMit As New SqlClient.SqlCommand
        ' Both bounds are inclusive, and Kurzzeichen values are compared as strings under the
        ' database collation.
        SQLString = "SELECT MitarbeiterId FROM mMitarbeiter "
        SQLString &= " WHERE Kurzzeichen >= @VonMit AND "
        SQLString &= " Kurzzeichen <= @BisMit"
        Dim sqlreaderMit As SqlClient.SqlDataReader
        Try
            With MyCommandMit
                .CommandText = SQLString
                .Connection = SQLConnection
                .CommandType = System.Data.CommandType.Text
                .Parameters.AddWithValue("@VonMit", cmbVonMit.Text.Trim)
                .Parameters.AddWithValue("@BisMit", cmbBisMit.Text.Trim)
            End With
            sqlreaderMit = MyCommandMit.ExecuteReader()
            strMitarbeiterID = ""
            While sqlreaderMit.Read()
                ' Rows are appended with a trailing comma, for example "3,7,12,".
                If sqlreaderMit.IsDBNull(0) = False Then strMitarbeiterID = strMitarbeiterID & sqlreaderMit.GetInt32(0) & ","
            End While
            ' This strips the final comma, so "3,7,12," becomes "3,7,12". If no employee matched,
            ' the length passed to Strings.Left is -1, which raises an ArgumentException, and the
            ' Catch shows the employee error.
            strMitarbeiterID = Strings.Left(strMitarbeiterID, strMitarbeiterID.Length - 1)
            MyCommandMit.Dispose()
            sqlreaderMit.Close()
            SQLConnection.Close()
        Catch
            MsgBox("Fehler beim Einlesen der Mitarbeiter", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
            If sqlreaderMit IsNot Nothing Then sqlreaderMit.Close()
            SQLConnection.Close()
            objExportTxt.Close()
            Exit Sub
        End Try


        ' The connection string is assigned again before reopening the connection that was closed
        ' above.
        SQLConnection.ConnectionString = myConnectionString
        SQLConnection.Open()
        Dim strProjekteID As String = ""
        Dim strProjektGruppeID As String = ""
        Dim MyCommandProj As New SqlClient.SqlCommand
        SQLString = "SELECT ProjekteId FROM mProjekte "
        SQLString &= " WHERE ProjekteCode >= @VonPro AND "
        SQLString &= " ProjekteCode <= @BisPro"
        ' The department filter is added only when a department is entered, and its ID is
        ' concatenated into the SQL as an integer.
        If cmbAbteilung.Text.Trim.Length > 0 Then
            Dim intAbteilungId As Integer = AbteilungIdLesen(cmbAbteilung.Text)
            SQLString &= " AND AbteilungId =" & intAbteilungId
        End If
        Dim sqlreaderProj As SqlClient.SqlDataReader
        Try
            With MyCommandProj
                .CommandText = SQLString
                .Connection = SQLConnection
                .CommandType = System.Data.CommandType.Text
                .Parameters.AddWithValue("@VonPro", cmbVonPro.Text.Trim)
                .Parameters.AddWithValue("@BisPro", cmbBisPro.Text.Trim)
            End With
            sqlreaderProj = MyCommandProj.ExecuteReader()
            strProjekteID = ""
            While sqlreaderProj.Read()
                If sqlreaderProj.IsDBNull(0) = False Then strProjekteID = strProjekteID & sqlreaderProj.GetInt32(0) & ","
            End While
            ' An empty project list is reported as "no data" rather than as an error, and the
            ' reader, connection and writer are closed before leaving.
            If strProjekteID.Trim.Length > 0 Then
                strProjekteID = Strings.Left(strProjekteID, strProjekteID.Length - 1)
            Else
                MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                sqlreaderProj.Close()
                SQLConnection.Close()
                objExportTxt.Close()
                Exit Sub
            End If
            MyCommandProj.Dispose()
            sqlreaderProj.Close()
            SQLConnection.Close()
        Catch
            MsgBox("Fehler beim Einlesen der Projekte!", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
            objExportTxt.Close()
            Exit Sub
        End Try

        ' Group filtering runs only when the project-group list box has entries; otherwise every
        ' project ID found above passes on unchanged.
        If lbProjektgruppen.Items.Count > 0 Then
            SQLConnection.Open()
            ' strProjekteID is non-empty here because of the check above, so the IN list is never
            ' empty.
            Dim strSelect As String = "Select distinct ProjekteId,ProjekteGruppen From mProjekte where ProjekteId in ( " & strProjekteID & ")"

            With MyCommandProj
                .CommandText = strSelect
                .Connection = SQLConnection
                .CommandType = System.Data.CommandType.Text
            End With
            sqlreaderProj = MyCommandProj.ExecuteReader()
            Dim arrProjektId() As Integer = Nothing
            Dim arrProjektGruppen() As String = Nothing

            Dim intProjektIndex As Integer
            ' The arrays start with one slot and grow after every row, so they always end one slot
            ' longer than the row count. For example, two rows give length 3, and index 2 keeps
            ' the default 0 and Nothing.
            ReDim Preserve arrProjektId(0)
            ReDim Preserve arrProjektGruppen(0)
            While sqlreaderProj.Read
                arrProjektId(intProjektIndex) = sqlreaderProj.Item("ProjekteId")
                arrProjektGruppen(intProjektIndex) = Convert.ToString(sqlreaderProj.Item("ProjekteGruppen"))
                intProjektIndex = intProjektIndex + 1
                ReDim Preserve arrProjektId(intProjektIndex)
                ReDim Preserve arrProjektGruppen(intProjektIndex)
            End While
            MyCommandProj.Dispose()
            sqlreaderProj.Close()
            SQLConnection.Close()

            Dim strProjektegruppen As String = ProjektGruppenZuString()
            ' The arrays are never Nothing at this point. Comparing a string with Nothing treats
            ' Nothing as "", so an empty group string skips GruppenText.
            If Not arrProjektId Is Nothing And Not arrProjektGruppen Is Nothing And strProjektegruppen <> Nothing Then
                strProjektGruppeID = GruppenText(arrProjektId, arrProjektGruppen, strProjektegruppen)
                ' An empty ID list from GruppenText means no project matched the selected groups,
                ' and the method stops.
                If strProjektGruppeID = "" Then
                    MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                    objExportTxt.Close()
                    Exit Sub
                End If
            End If
        Else
            strProjektGruppeID = strProjekteID
        End If

        ' Tasks are created only for MSSQL. Any other database goes straight to the count line,
        ' which then reads 0.
        If myDatabase = "MSSQL" Then
            Dim strRapportierterText As String = ""
            SQLConnection.Open()
            SQLString = "SELECT mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mRapporte.RapporteDatum, mRapporte.Kommentar, mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mMitarbeiter.Kurzzeichen, mRapporte.RapporteId "
            SQLString = SQLString & "FROM  (((mRapporte INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId) "
            SQLString = SQLString & "INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId) "
            SQLString = SQLString & "INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId) "
            ' The employee, project, date and FakturenArt filters are appended to the ON clause of
            ' the last INNER JOIN, which for an inner join filters rows the same way a WHERE
            ' clause would.
            SQLString = SQLString & "INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId "
            SQLString = SQLString & "AND mRapporte.MitarbeiterId in (" & strMitarbeiterID & ") "
            SQLString = SQLString & "AND mProjekte.ProjekteId in (" & strProjektGruppeID & ") "
            ' The end date is shifted one day forward and compared with <, so the whole last day
            ' is included. For example, an end date of the 31st selects rows before 00:00 on the
            ' 1st, which includes 23:59 on the 31st.
            SQLString = SQLString & " and (mRapporte.RapporteDatum >= @VonDat and mRapporte.RapporteDatum < @BisDat) "
            SQLString = SQLString & " and mRapporte.FakturenArt = '8'"

            Dim myadapter As New SqlDataAdapter
            Dim mycommand As New SqlCommand
            mycommand.Connection = SQLConnection
            mycommand.CommandText = SQLString
            mycommand.Parameters.AddWithValue("@VonDat", dtpVonDat.Value.Date)
            mycommand.Parameters.AddWithValue("@BisDat", dtpBisDat.Value.Date.AddDays(1))

            Dim dr As SqlDataReader = mycommand.ExecuteReader()

            ' HasRows is checked before reading, so an empty result gives a message and creates no
            ' tasks.
            If dr.HasRows = False Then
                MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                dr.Close()
                SQLConnection.Close()
                OutlookAplication = Nothing
                objExportTxt.Close()
                Exit Sub
            End If
            Dim intOutlookId As Integer
            Dim Bezeichnung As String = ""
            Dim Kommentar As String = ""
            Dim datLeistungsdatum As Date
            Dim strProjekteCode As String = ""
            Dim strKunde As String = ""
            Dim strKurzzeichenMitarbeiter As String = ""
            Dim intID As Integer
            Try
                While dr.Read
                    ' Column 0 is LeistungenCode, read as Int32. Null maps to 0, which removes the
                    ' code prefix from the subject.
                    If dr.IsDBNull(0) = True Then
                        intOutlookId = 0
                    Else
                        intOutlookId = dr.GetInt32(0)
                    End If
                    If dr.IsDBNull(1) = True Then
                        Bezeichnung = ""
                    Else
                        Bezeichnung = fncText(dr.GetString(1))
                    End If
                    If dr.IsDBNull(2) = True Then
                        datLeistungsdatum = ""
                    Else
                        datLeistungsdatum = (dr.GetDateTime(2))
                    End If
                    If dr.IsDBNull(3) = True Then
                        Kommentar = ""
                    Else
                        Kommentar = fncText(dr.GetString(3))
                    End If
                    If dr.IsDBNull(4) = True Then
                        strProjekteCode = ""
                    Else
                        strProjekteCode = fncText(dr.GetString(4))
                    End If
                    If dr.IsDBNull(5) = True Then
                        strKunde = ""
                    Else
                        strKunde = (dr.GetString(5))
                    End If
                    If dr.IsDBNull(6) = True Then
                        strKurzzeichenMitarbeiter = ""
                    Else
                        strKurzzeichenMitarbeiter = fncText(dr.GetString(6))
                    End If

                    If dr.IsDBNull(7) = True Then
                        intID = 0
                    Else
                        ' GetValue returns an Object that is implicitly converted to Integer.
                        intID = dr.GetValue(7)
                    End If


                    ' The counter goes up before the task is created, so if an exception is thrown
                    ' the reported count includes the task that failed.
                    intZaehler += 1

                    GC.Collect()
                    objNewTask = OutlookAplication.CreateItem(OlItemType.olTaskItem)
                    ' A positive code is prefixed to the subject, for example code 120 with
                    ' "Planung" gives "120 - Planung".
                    If intOutlookId > 0 Then
                        strRapportierterText = intOutlookId & " - " & Bezeichnung
                    Else
                        strRapportierterText = Bezeichnung
                    End If

                    objNewTask.Subject = strRapportierterText
                    ' The date is turned into a string under the current culture, its dots are
                    ' replaced with slashes, and the result is parsed back into a Date.
                    datLeistungsdatum = Replace(datLeistungsdatum, ".", "/")
                    objNewTask.StartDate = datLeistungsdatum
                    If cbErinnerung.Checked = True Then
                        objNewTask.ReminderSet = True
                        ' The reminder is built from the date's string form followed by the time
                        ' text from the combo box, for example the date plus " 08:00", and the
                        ' late-bound property converts it.
                        objNewTask.ReminderTime = datLeistungsdatum & " " & cmbErinnerungsZeit.Text.Trim
                        objNewTask.ReminderPlaySound = True
                    End If

                    ' The body is laid out in lines: project code with an optional customer number
                    ' in parentheses, employee short code, report ID, a heading line, then the
                    ' report comment.
                    Dim strText As String = "Projekt: " & strProjekteCode
                    If Not (strKunde = "") Then strText = strText & " (" & strKunde & ")"
                    strText = strText & vbCrLf

                    strText = strText & "Mitarbeiter: " & strKurzzeichenMitarbeiter
                    strText = strText & vbCrLf

                    strText = strText & "RapporteId: " & intID
                    strText = strText & vbCrLf

                    strText = strText & "Rapportierter Text: "
                    strText = strText & vbCrLf
                    strText = strText & Kommentar


                    objNewTask.Body = strText
                    objNewTask.Save()
                    ' The subject is padded with a ".+" pattern and cut at 50 characters so that
                    ' the log status text lines up in one column. For example, the 13-character
                    ' "120 - Planung" gets 37 filler characters, and longer subjects are
                    ' truncated.
                    strInhalt = Strings.Left(strRapportierterText & ".+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+", 50) & " wurde neu in Outlook erstellt"
                    objExportTxt.WriteLine(strInhalt)
                    strInhalt = ""
                End While
                objNewTask = Nothing
                OutlookAplication = Nothing
                dr.Close()
                SQLConnection.Close()
            Catch ex As System.Exception
                strInhalt = Strings.Left(strRapportierterText & "..................................................", 50) & " konnte nicht in Outlook eingefügt werden"
                objExportTxt.WriteLine(strInhalt)
                strInhalt = ""

                objNewTask = Nothing
                OutlookAplication = Nothing
                dr.Close()
                SQLConnection.Close()
                MsgBox("Fehler beim Einlesen der Aufgaben! Letzte Aufgabe = " & strRapportierterText & " Anzahl übertragener Aufgaben = " & intZaehler & " " & ex.Message)
            End Try
        End If

        ' The count line is written even after an error, and both the writer and the underlying
        ' stream are closed before the file is opened.
        strInhalt = intZaehler & " Aufgaeben bearbeitet"
        objExportTxt.WriteLine(strInhalt)
        strInhalt = ""
        objExportTxt.Close()
        fsExportTxt.Close()

        objExportTxt = Nothing
        fsExportTxt = Nothing

        ' Process.Start opens the log with the application associated with .txt files.
        Process.Start(strVerzeichnis)
        System.Windows.Forms.Cursor.Current = Cursors.Default


    End Sub


End Class
