' Maintenance handlers for the admin form, plus two helper functions. The integrity check fills
' NULL columns in several tables with default values and deletes duplicate or empty report-link
' rows. The cleanup permanently removes task-list entries with Status = 1 together with their
' attachments. The update check starts a batch file beside the executable. Each database handler
' opens its own SqlConnection from myConnectionString and runs its steps in a fixed order, reusing
' one SqlCommand, writing progress to txtInfo and leaving the handler when a step fails. The
' helpers add a service group by name, returning its id, and link a service to a group unless that
' pair already exists.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors

Partial Public Class frmAdmin
    Inherits System.Windows.Forms.Form

    Private Sub btnDBrefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDBrefresh.Click
        Dim cmdComP As New SqlCommand
        Dim strSql As String
        Dim tmpConnection As New SqlConnection

        Cursor.Current = Cursors.AppStarting

        txtInfo.Text = "Start Prüfung Datenintegrität" & vbCrLf

        txtInfo.Text += " " & vbCrLf

        '--- Connection öffnen
        tmpConnection.ConnectionString = myConnectionString
        tmpConnection.Open()

        ' All NULL-to-default updates are sent as one batch in a single ExecuteNonQuery; the
        ' trailing space on each fragment keeps the statements apart. No transaction is opened, so
        ' statements that ran before a failing one stay applied.
        strSql = "Update mRapporte set Rabatt=0 where Rabatt is null "
        strSql += "Update mRapporte set ProAnzahl=1 where ProAnzahl is null "
        strSql += "Update mRapporte set Visum1=0 where Visum1 is null "
        strSql += "Update mRapporte set Visum2=0 where Visum2 is null "
        strSql += "Update mProjekte set PersonenKonto=0 where PersonenKonto is Null "
        strSql += "Update mProjekte set FibuKonto=0 where FibuKonto is Null "
        strSql += "update mAdressen set FAdressenId='' where FAdressenId is Null "
        strSql += "Update mPendenzenliste set Dauer=0 where Dauer is Null "
        Try
            cmdComP.CommandText = strSql
            cmdComP.Connection = tmpConnection
            cmdComP.CommandType = CommandType.Text
            ' When this batch fails, the catch reports the error and exits, so the currency, task
            ' and report steps below do not run.
            cmdComP.ExecuteNonQuery()
            cmdComP.Dispose()
            txtInfo.Text += "- Adressen überprüft/angepasst " & vbCrLf
            txtInfo.Text += "- Projekte überprüft/angepasst " & vbCrLf
            txtInfo.Text += "- Rapporte überprüft/angepasst " & vbCrLf
        Catch ex As Exception
            txtInfo.Text += "> Fehler beim Updaten der Rapporte (Rabatt, ProAnzahl), Projekte oder Adressen: " & ex.Message & vbCrLf
            txtInfo.Text += vbCrLf
            txtInfo.Text += "Überprüfung der Datenintegrität mit Fehler abgebrochen!" & vbCrLf
            MsgBox("Fehler beim Update der Rapporte (Rabatt, ProAnzahl): " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End Try

        ''--- Setting Leitwährung in Projekte
        Dim lngWrgId As Integer = WaehrungIdLesen(gLeitWaehrung)
        ' Projects without a currency get the id that WaehrungIdLesen returned for gLeitWaehrung,
        ' passed as a parameter. The same batch also replaces NULL project numbers with an empty
        ' string.
        strSql = "update mProjekte set WaehrungId = @WaehrungId"
        strSql += " where WaehrungId is null "
        strSql += " update mProjekte set ProjekteNummer ='' where ProjekteNummer is null "
        Try
            cmdComP.CommandText = strSql
            cmdComP.Connection = tmpConnection
            cmdComP.CommandType = CommandType.Text
            cmdComP.Parameters.Add("@WaehrungId", SqlDbType.Int).Value = lngWrgId
            cmdComP.ExecuteNonQuery()
            ' The command object is reused by every later step, so its parameter must be removed
            ' or it would be sent again with the report queries.
            cmdComP.Parameters.Clear()
            cmdComP.Dispose()
            txtInfo.Text += "- Leitwährung Projekte überprüft/angepasst " & vbCrLf
        Catch ex As Exception
            txtInfo.Text += "> Fehler beim Updaten der Projekte (Leitwährung): " & ex.Message & vbCrLf
            txtInfo.Text += vbCrLf
            txtInfo.Text += "Überprüfung der Datenintegrität mit Fehler abgebrochen!" & vbCrLf
            MsgBox("Fehler beim Update der Projekte (Leitwährung): " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End Try

        ''--- gelesen-Flag der Pendenzen setzen
        strSql = "Update mPendenzenListe set gelesen=0 where gelesen is null "
        Try
            '---Pendenzen
            cmdComP.CommandText = strSql
            cmdComP.Connection = tmpConnection
            cmdComP.CommandType = CommandType.Text
            cmdComP.ExecuteNonQuery()
            cmdComP.Dispose()
            txtInfo.Text += "- Pendenzen überprüft " & vbCrLf
        Catch ex As Exception
            txtInfo.Text += "> Fehler beim Updaten der Pendenzen (gelesen): " & ex.Message & vbCrLf
            txtInfo.Text += vbCrLf
            txtInfo.Text += "Überprüfung der Datenintegrität mit Fehler abgebrochen!" & vbCrLf
            MsgBox("Fehler beim Update der Pendenzen (gelesen): " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End Try

        ''--- Doppelte Reportseinträge reinigen
        Dim strLetzte As String = ""
        Dim strDatei As String = ""
        Dim strGefunden As String = ""
        Dim lngId As Integer
        ' Sorting by ReportLink places identical links next to each other, which lets the loop
        ' find duplicates by comparing each row only with the last distinct link it kept.
        strSql = "select ReportsId, ReportLink from mReports" _
               & " order by ReportLink"
        Dim tmpReader As SqlDataReader
        Try
            cmdComP.CommandText = strSql
            cmdComP.Connection = tmpConnection
            tmpReader = cmdComP.ExecuteReader()
            Do While tmpReader.Read()
                If tmpReader.IsDBNull(0) Then
                    lngId = 0
                Else
                    ' GetValue returns an Object, which is converted implicitly to Integer here.
                    lngId = tmpReader.GetValue(0)
                End If
                If tmpReader.IsDBNull(1) Then
                    strDatei = ""
                Else
                    strDatei = tmpReader.GetString(1)
                End If
                ' The first row of each distinct link is kept and every following row with the
                ' same link is marked for deletion. Rows with a NULL or empty link are always
                ' marked. Example: sorted rows (7,NULL), (4,"a.rpt"), (9,"a.rpt"), (2,"b.rpt")
                ' produce "7,9,", so 4 and 2 survive.
                If strDatei = strLetzte Or strDatei = "" Then
                    strGefunden += lngId.ToString & ","
                Else
                    strLetzte = strDatei
                End If
            Loop
            tmpReader.Close()
            cmdComP.Dispose()
        Catch ex As Exception
            txtInfo.Text += "> Fehler beim Prüfen der Reportseinträge: " & ex.Message & vbCrLf
            txtInfo.Text += vbCrLf
            MsgBox("Fehler beim Prüfen der Reportseinträge: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End Try
        '--- allfällige Reportseinträge löschen
        If strGefunden.Trim.Length > 0 Then
            ' Drops the trailing comma, so "7,9," becomes "7,9" for the IN list.
            strGefunden = Strings.Left(strGefunden, strGefunden.Length - 1)
            ' The list holds only integer ids read from mReports, concatenated directly into the
            ' statement.
            strSql = "Delete from mReports where ReportsId in (" & strGefunden & ")"
            Try
                ' The connection is still assigned from the earlier steps, so only the text and
                ' type are set again.
                cmdComP.CommandText = strSql
                cmdComP.CommandType = CommandType.Text
                cmdComP.ExecuteNonQuery()
                cmdComP.Dispose()
                txtInfo.Text += "- Reportseinträge bereinigt!" & vbCrLf
            Catch ex As Exception
                txtInfo.Text += "> Fehler beim Korrigieren der Reportseinträge: " & ex.Message & vbCrLf
                txtInfo.Text += vbCrLf
                MsgBox("Fehler beim Korrigieren der Reportseinträge: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                Exit Sub
            End Try
        End If

        tmpConnection.Close()

        txtInfo.Text += vbCrLf
        txtInfo.Text += "Überprüfung der Datenintegrität erfolgreich abgeschlossen!" & vbCrLf

    End Sub

    Private Sub btnMUpd_Click(sender As Object, e As EventArgs) Handles btnMUpd.Click
        ' Mid with the string's length as start position returns the last character. Versions
        ' ending in "i" are refused before anything is started.
        If Mid(gVersionAkutell, gVersionAkutell.Length, 1) = "i" Then
            MsgBox("Die Updateprüfung kann für Ihre Version mit Individualanpassungen nicht durchgeführt werden!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If
        Try
            Dim apppath As String = Application.StartupPath & "\UpdateSIEMI.bat"
            Dim proc As New ProcessStartInfo
            ' The batch file is expected in the application's startup folder. If it is missing,
            ' Process.Start throws and the catch shows the failure message.
            proc.FileName = apppath
            '--- falls Betriebssystemversion 6 oder höher (Vista oder Windows 7)
            If Environment.OSVersion.Version.Major >= 6 Then
                ' With UseShellExecute set to True, the "runas" verb makes Windows start the batch
                ' elevated behind a UAC prompt. If the user declines the prompt, Process.Start
                ' throws and the failure message appears.
                proc.Verb = "runas"
            End If
            proc.Arguments = ""
            proc.WindowStyle = ProcessWindowStyle.Normal
            proc.UseShellExecute = True
            proc.RedirectStandardInput = False
            ' Close only releases the Process handle; the batch keeps running and this handler
            ' does not wait for it.
            Process.Start(proc).Close()
        Catch ex As Exception
            MsgBox("Updateprüfung fehlgeschlagen! Bitte kontaktieren Sie Ihren Administrator.", MsgBoxStyle.Critical, "SIEMI")
        End Try
    End Sub

    Private Sub btnDelDef_Click(sender As Object, e As EventArgs) Handles btnDelDef.Click
        Dim cmdComP As New SqlCommand
        Dim cmdComA As New SqlCommand
        Dim strSql As String
        Dim tmpConnection As New SqlConnection
        Dim strKey As String = ""
        Dim strKeyAn As String = ""

        Cursor.Current = Cursors.AppStarting

        txtInfo.Text += "Start gelöschte Daten bereinigen" & vbCrLf

        txtInfo.Text += " " & vbCrLf

        '--- Connection öffnen
        tmpConnection.ConnectionString = myConnectionString
        tmpConnection.Open()


        Dim tmpReader As SqlDataReader
        Dim tmpReaderA As SqlDataReader

        '---Anhänge löschen
        strSql = "Select PendenzenListeId from mPendenzenliste where Status = 1"
        Try
            '---Pendenzen
            cmdComA.CommandText = strSql
            cmdComA.Connection = tmpConnection
            cmdComA.CommandType = CommandType.Text
            ' Collects the ids of all tasks marked with Status = 1 into a comma-separated list,
            ' which later selects their attachments.
            tmpReader = cmdComA.ExecuteReader
            strKey = ""
            Do While tmpReader.Read()
                If tmpReader.IsDBNull(0) = False Then
                    strKey += tmpReader.GetInt32(0) & ","
                End If
            Loop
            ' The trailing comma is removed only when at least one id was read, so an empty result
            ' stays empty.
            If strKey.Trim.Length > 0 Then strKey = Strings.Left(strKey, strKey.Length - 1)
            cmdComA.Dispose()
            tmpReader.Close()

        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der zu löschenden Pendenzen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End Try

        ' With no Status = 1 tasks, nothing is deleted and only the closing message is written.
        If strKey.Trim.Length > 0 Then
            ' Looks up the attachment data ids linked to the collected tasks.
            strSql = "Select AnhangDatenId, PendenzenListeId from mAnhang where PendenzenListeId In (" & strKey & ")"
            cmdComP.Connection = tmpConnection
            cmdComP.CommandText = strSql
            tmpReaderA = cmdComP.ExecuteReader()
            strKeyAn = ""
            Do While tmpReaderA.Read()
                If tmpReaderA.IsDBNull(0) = False Then
                    strKeyAn += tmpReaderA.GetValue(0) & ","
                End If
            Loop
            tmpReaderA.Close()

            If strKeyAn.Length > 0 Then
                strKeyAn = Strings.Left(strKeyAn, strKeyAn.Length - 1)
                ' One batch removes the link rows from mAnhang and then the data rows from
                ' mAnhangDaten, both filtered by the same attachment ids.
                strSql = "DELETE FROM mAnhang Where AnhangDatenId in (" & strKeyAn & ")"
                strSql += "DELETE FROM mAnhangDaten Where AnhangDatenId in (" & strKeyAn & ")"
                Try
                    cmdComP.Connection = tmpConnection
                    cmdComP.CommandText = strSql
                    cmdComP.ExecuteNonQuery()
                    cmdComP.Dispose()
                Catch ex As Exception
                    ' A failed attachment delete only shows a message; the handler still goes on
                    ' to delete the tasks.
                    MsgBox("Fehler beim Löschen der Anhänge der Pendenzen: " & ex.Message)
                End Try
            End If

            '--- Pendenzen löschen
            strSql = "Delete from mPendenzenliste where Status = 1"
            Try
                ' The tasks are deleted by the Status = 1 condition again, not by the id list read
                ' above.
                cmdComP.CommandText = strSql
                cmdComP.Connection = tmpConnection
                cmdComP.CommandType = CommandType.Text
                cmdComP.ExecuteNonQuery()
                cmdComP.Dispose()
                txtInfo.Text += "- gelöschte Daten entfernt!" & vbCrLf
            Catch ex As Exception
                txtInfo.Text += "> Fehler beim Entfernen der gelöschten Daten: " & ex.Message & vbCrLf
                txtInfo.Text += vbCrLf
                MsgBox("Fehler beim Entfernen der gelöschten Daten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                Exit Sub
            End Try
        End If

        '--- Datenbank schliessen
        tmpConnection.Close()

        txtInfo.Text += vbCrLf
        txtInfo.Text += "Die gelöschten Daten wurden definitiv entfernt!" & vbCrLf
    End Sub

    'Neue Leistungsgruppe einfügen, falls es sie noch nicht gibt;
    'die ID der Leistungsgruppe wird retourniert
    Private Function LeistungsgruppeErstellen(ByVal strGru As String) As Integer
        ' Returned unchanged as 0 when the group can neither be found nor created, so callers must
        ' treat 0 as "no group".
        Dim lngId As Integer = 0
        '--- Prüfung ob Gruppe bereits vorhanden ist
        Dim strSql As String
        ' Date.Now is turned into text here, and this text becomes the value of the SmallDateTime
        ' parameter below.
        Dim strDatum As String = Date.Now

        ' A result of 0 is treated as "no group with this name", and only then is a new row
        ' inserted.
        lngId = LstGruppenIdLesen(strGru)

        If lngId = 0 Then
            Dim connectionP As New SqlConnection
            Dim cmdComP As New SqlCommand
            connectionP.ConnectionString = myConnectionString
            connectionP.Open()
            strSql = "INSERT INTO mLeistungenGruppen (Bezeichnung, UpdatedBy, UpdatedDate) "
            strSql += " VALUES (@Bezeichnung, @UpdatedBy, @UpdatedDate)"
            cmdComP.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 50, "Bezeichnung").Value = strGru
            cmdComP.Parameters.Add("@UpdatedBy", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
            cmdComP.Parameters.Add("@UpdatedDate", SqlDbType.SmallDateTime, 4, "UpdatedDate").Value = strDatum
            Try
                cmdComP.Connection = connectionP
                cmdComP.CommandText = strSql
                cmdComP.ExecuteNonQuery()
                ' The new id is read back by name after the insert. If the insert throws, lngId
                ' keeps its value of 0.
                lngId = LstGruppenIdLesen(strGru)
            Catch ex As Exception
                MsgBox("Fehler beim Erstellen der neuen Leistungsgrupppe <" & strGru & ">: " & ex.Message, MsgBoxStyle.Critical)
            End Try
            connectionP.Close()
        End If

        Return lngId
    End Function

    'Neue Leistungen in bestehender Leistungsgruppe einfügen
    'Falls Code schon vorhanden, wird nur eine Info ausgegeben
    Private Function LeistungenInLeistungsgruppeEinfuegen(ByVal intGruId As Integer, ByVal intLstId As Integer) As Boolean
        '--- Prüfung ob Leistung bereits in der Gruppe vorhanden ist
        Dim strSql As String
        Dim strDatum As String = Date.Now

        ' Both ids must be positive. Otherwise no database access happens and the function returns
        ' its default value, False.
        If intGruId > 0 And intLstId > 0 Then
            Dim connectionP As New SqlConnection
            Dim cmdComP As New SqlCommand
            Dim cmdComK As New SqlCommand
            connectionP.ConnectionString = myConnectionString
            connectionP.Open()
            strSql = "select * from mLeistungenGruppenLeistungen where LeistungenGruppenId = @GruId and LeistungenId = @LstId"
            cmdComK.Connection = connectionP
            cmdComK.CommandText = strSql
            cmdComK.Parameters.Add("@GruId", SqlDbType.Int).Value = intGruId
            cmdComK.Parameters.Add("@LstId", SqlDbType.Int).Value = intLstId
            ' ExecuteScalar yields the first column of the first matching row. With no match it
            ' returns Nothing, which does not compare as greater than 0, so the insert branch
            ' runs.
            If cmdComK.ExecuteScalar > 0 Then
                ' An existing pair is only logged to txtInfo, and the function returns False.
                txtInfo.Text += ">> Leistungscode " & intLstId & " bereits in der Leistungengruppe " & intGruId & "  vorhanden!" & vbCrLf
            Else
                strSql = "INSERT INTO mLeistungenGruppenLeistungen (LeistungenGruppenId,LeistungenId,UpdatedBy,UpdatedDate) "
                strSql += " VALUES (@LeistungenGruppenId, @LeistungenId, @UpdatedBy, @UpdatedDate)"
                cmdComP.Parameters.Add("@LeistungenGruppenId", SqlDbType.Int, 0, "LeistungenGruppenId").Value = intGruId
                cmdComP.Parameters.Add("@LeistungenId", SqlDbType.Int, 0, "LeistungenId").Value = intLstId
                cmdComP.Parameters.Add("@UpdatedBy", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                cmdComP.Parameters.Add("@UpdatedDate", SqlDbType.SmallDateTime, 4, "UpdatedDate").Value = strDatum
                Try
                    cmdComP.Connection = connectionP
                    cmdComP.CommandText = strSql
                    cmdComP.ExecuteNonQuery()
                    ' True is returned only after a successful insert. An existing pair or a
                    ' failed insert leaves the result False.
                    LeistungenInLeistungsgruppeEinfuegen = True
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der neuen Leistungen in der Leistungsgrupppe: " & ex.Message, MsgBoxStyle.Critical)
                End Try
            End If
            connectionP.Close()
        End If
    End Function

End Class
