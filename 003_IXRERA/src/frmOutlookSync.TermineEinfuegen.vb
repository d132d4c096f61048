' Exports time reports from SQL Server to Outlook as appointments, and fills the combo boxes that
' supply the export's filters. TermineInOutlookEinfuegen first turns the chosen employee code
' range into a comma-separated list of IDs. It then turns the project code range, optionally
' narrowed by department and project groups, into a second list. Both lists are spliced into one
' report query, and each result row becomes a saved appointment plus a line in a text log that is
' opened at the end. The Populate methods load addresses, projects, departments and employees
' through the shared SQLString, myConnectionString and gFirma. The radio button handlers only call
' Sichtbar.
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmOutlookSync
    Inherits System.Windows.Forms.Form

    'Aufgaben(Termine) in Outlook Exportieren
    Public Sub TermineInOutlookEinfuegen()

        ' The cursor goes back to Default only at the very end of the method.
        Cursor.Current = Cursors.AppStarting
        Dim myConnection As New System.Data.SqlClient.SqlConnection
        Dim strMitIds As String ' Mitarbeiter IDs
        Dim myReader As System.Data.SqlClient.SqlDataReader
        Dim myReaderM As System.Data.SqlClient.SqlDataReader

        'Outlook Programm starten
        Dim OlAnwendung As Object = New System.Object
        ' Outlook is started through COM by its ProgID and held as Object, so every member used on
        ' it and on newItem below is late-bound and resolved at run time.
        OlAnwendung = CreateObject("Outlook.Application")
        Dim newItem As Object
        Dim i As Integer

        ' Delete log file 
        Dim logFileName As String = strExportVerzeichnis & "\Outlook_Termine_Export.txt"
        ' Removes the previous log so the run starts with a new file; a failed delete is ignored
        ' and the file is simply reopened with OpenOrCreate.
        Try
            If File.Exists(logFileName) Then
                File.Delete(logFileName)
            End If
        Catch

        End Try

        Dim FS As New FileStream(logFileName, FileMode.OpenOrCreate, FileAccess.Write)
        ' The log text is written with the system's default encoding.
        Dim SWlog As New StreamWriter(FS, System.Text.Encoding.Default)
        Dim strProtokoll As String

        ' Lese die markierten Mitarbeiter
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()
        Dim myCommandM As New System.Data.SqlClient.SqlCommand
        ' Inclusive range on the short codes, compared as strings by the database collation, e.g.
        ' "AB" to "CD" takes every code that sorts between them.
        SQLString = "SELECT MitarbeiterId FROM mMitarbeiter "
        SQLString &= " WHERE Kurzzeichen >= @VonMit AND "
        SQLString &= " Kurzzeichen <= @BisMit"
        Try
            With myCommandM
                .CommandText = SQLString
                .Connection = myConnection
                .CommandType = CommandType.Text
                .Parameters.AddWithValue("@VonMit", cmbVonMit.Text.Trim)
                .Parameters.AddWithValue("@BisMit", cmbBisMit.Text.Trim)
            End With
            myReaderM = myCommandM.ExecuteReader()
            strMitIds = ""
            ' Mitarbeiter kann mit dem nächsten Mitarbeiter identisch sein
            While myReaderM.Read()
                If Not myReaderM.IsDBNull(0) Then
                    ' Collects the IDs as "12,15,20," so the list can later be pasted into an IN
                    ' (...) clause.
                    strMitIds &= myReaderM.GetInt32(0) & ","
                End If
            End While
            ' Cuts the trailing comma. With no matching employee the string is empty, the length
            ' becomes -1, Strings.Left throws, and the Catch below shows the read error.
            strMitIds = Strings.Left(strMitIds, strMitIds.Length - 1)
            myCommandM.Dispose()
            myReaderM.Close()
            ' The connection is closed so the same SqlConnection object can be reopened for each
            ' following query.
            myConnection.Close()
        Catch
            MsgBox("Fehler beim Einlesen der Mitarbeiter", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
            myConnection.Close()
            SWlog.Close()
            FS.Close()
            Exit Sub
        End Try

        ' Lese die markierten oder alle Projekte
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        Dim strProjektIds As String = ""
        Dim strProjektGruppen As String = ""

        Dim myReaderP As System.Data.SqlClient.SqlDataReader
        Dim myCommandP As New System.Data.SqlClient.SqlCommand
        SQLString = "SELECT ProjekteId FROM mProjekte "
        SQLString &= " WHERE ProjekteCode >= @VonPro AND "
        SQLString &= " ProjekteCode <= @BisPro"

        ' An empty department choice (the blank first entry added by PopulateAbteilungen) skips
        ' this filter. Otherwise the department ID is looked up and appended as an integer
        ' literal.
        If cmbAbteilung.Text.Trim.Length > 0 Then
            Dim AbteilungId As Integer
            AbteilungId = ModuleTools.AbteilungIdLesen(cmbAbteilung.Text)
            SQLString &= " AND AbteilungId =" & AbteilungId
        End If

        Try
            With myCommandP
                .CommandText = SQLString
                .Connection = myConnection
                .CommandType = CommandType.Text
                .Parameters.AddWithValue("@VonPro", cmbVonPro.Text.Trim)
                .Parameters.AddWithValue("@BisPro", cmbBisPro.Text.Trim)
            End With
            ' Same pattern as for the employees: gather the IDs with trailing commas, then strip
            ' the last one.
            myReaderP = myCommandP.ExecuteReader()
            strProjektIds = ""
            While myReaderP.Read()
                ' Projekt kann innerhalb der Gruppen mehrfach sein
                If Not myReaderP.IsDBNull(0) Then
                    strProjektIds &= myReaderP.GetInt32(0) & ","
                End If
            End While
            ' Here an empty result is checked explicitly, so no rows gives the "no data" message
            ' and ends the export before any appointment is created.
            If strProjektIds.Trim.Length > 0 Then
                strProjektIds = Strings.Left(strProjektIds, strProjektIds.Length - 1)
            Else
                MsgBox("Keine Daten zu den gewählten Kriterien gefunden!",
                    MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                myReaderP.Close()
                myConnection.Close()
                SWlog.Close()
                FS.Close()
                Exit Sub
            End If
            myCommandP.Dispose()
            myReaderP.Close()
            myConnection.Close()
        Catch
            MsgBox("Fehler beim Einlesen der Projekte!", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
            Exit Sub
        End Try

        ' Projektgruppen sind markiert 
        ' -> Suche die Projekte, die diese Projektgruppen gesetzt haben 
        ' -> Füge diese Projekte den bisherigen Projekten hinzu 

        If Me.lbProjektgruppen.Items.Count > 0 Then
            ' Runs only when project groups are listed; it narrows the already selected project
            ' IDs to those whose group field matches the chosen groups.
            Dim ProjectCommand As String
            myConnection.Open()
            ' Reads each selected project with its group text, using the ID list built above.
            ProjectCommand = "Select distinct ProjekteId,ProjekteGruppen From mProjekte where ProjekteId in ( " & strProjektIds & ")"
            myCommandP.CommandText = ProjectCommand
            myCommandP.Connection = myConnection
            myCommandP.CommandType = CommandType.Text
            myReaderP = myCommandP.ExecuteReader()
            ' get the project ID's 
            Dim projectIdList() As Integer
            Dim projectGroupList() As String
            ' The arrays start with one slot, and after each row the slot is filled and the arrays
            ' grow by one. After n rows they hold n+1 entries, the last one left at 0 and Nothing,
            ' e.g. 2 rows give length 3.
            ReDim Preserve projectIdList(0)
            ReDim Preserve projectGroupList(0)
            Dim idx As Integer
            Do While myReaderP.Read()
                projectIdList(idx) = CInt(myReaderP.Item("ProjekteId"))
                projectGroupList(idx) = myReaderP.Item("ProjekteGruppen").ToString()
                idx = idx + 1
                ReDim Preserve projectIdList(idx)
                ReDim Preserve projectGroupList(idx)
            Loop
            myCommandP.Dispose()
            myReaderP.Close()
            myConnection.Close()

            Dim projectGrListStr As String
            ' The listed groups are turned into one string and handed, together with both arrays,
            ' to ModuleTools.GruppenText.
            projectGrListStr = ProjektGruppenZuString()
            ' In VB a string compared with Nothing is treated like "", so this part is true only
            ' for a non-empty group string. And evaluates all three operands.
            If (projectIdList IsNot Nothing) And (projectGroupList IsNot Nothing) And
                (projectGrListStr <> Nothing) Then

                strProjektGruppen = ModuleTools.GruppenText(projectIdList, projectGroupList, projectGrListStr)
                ' An empty result from GruppenText means no project belongs to the chosen groups,
                ' so the export stops with the "no data" message.
                If strProjektGruppen = "" Then
                    MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                    SWlog.Close()
                    FS.Close()
                    Exit Sub
                End If
            End If
        Else
            ' Without groups the project ID list is used unchanged in the report query.
            strProjektGruppen = strProjektIds
        End If

        ' Lese die Rapporte
        ' Nur die Rap mit Code im Bereich 100000 bis 399999 and 900000 bis 999999
        ' und Rapportart 8 (TOTAL)

        If myDatabase = "MSSQL" Then
            ' The whole report export runs only for the MSSQL database setting. Otherwise the
            ' counter stays 0, and the log records only the count.
            Dim RapportText As String
            Dim AufgabenText As String
            RapportText = ""
            AufgabenText = ""
            myConnection.Open()
            SQLString = "SELECT mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mRapporte.RapporteDatum, mRapporte.Kommentar, mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mMitarbeiter.Kurzzeichen, mRapporte.RapporteId, mRapporte.Anzahl, mRapporte.ZeitIn "
            SQLString = SQLString & "FROM  (((mRapporte INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId) "
            SQLString = SQLString & "INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId) "
            SQLString = SQLString & "INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId) "
            SQLString = SQLString & "INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId "
            ' There is no WHERE keyword. The employee, project, date, code and type conditions all
            ' extend the ON clause of the last inner join, which filters rows the same way a WHERE
            ' would.
            SQLString = SQLString & "AND mRapporte.MitarbeiterId in (" & strMitIds & ") "
            SQLString = SQLString & "AND mProjekte.ProjekteId in (" & strProjektGruppen & ") "
            ' The date bounds are parameters. The end bound is the day after the last chosen day,
            ' so that day counts whole.
            SQLString = SQLString & " and (mRapporte.RapporteDatum >= @VonDat and mRapporte.RapporteDatum < @BisDat) "
            ' SQL binds AND tighter than OR, so this reads as (100000 to 399999) OR (900000 to
            ' 999999). The outer parentheses keep the OR from swallowing the other conditions,
            ' e.g. 250000 and 950000 pass, 500000 does not.
            SQLString = SQLString & " and (mLeistungen.LeistungenCode >= 100000 and mLeistungen.LeistungenCode < 400000 OR mLeistungen.LeistungenCode >= 900000 and mLeistungen.LeistungenCode <= 999999)"
            SQLString = SQLString & " and mRapporte.FakturenArt = '8'"

            Dim dataAdapter As New SqlDataAdapter
            Dim cmd As New SqlCommand
            cmd.Connection = myConnection

            cmd.CommandText = SQLString
            cmd.Parameters.AddWithValue("@VonDat", dtpVonDat.Value.Date)
            ' Example: a range ending on the 31st sends the 1st of the next month at 00:00, so a
            ' report stamped late on the 31st still counts.
            cmd.Parameters.AddWithValue("@BisDat", dtpBisDat.Value.Date.AddDays(1))
            myReader = cmd.ExecuteReader
            ' Für jeden Termin
            If Not myReader.HasRows Then
                MsgBox("Keine Daten zu den gewählten Kriterien gefunden!",
                    MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                myReader.Close()
                myConnection.Close()
                SWlog.Close()
                FS.Close()
                SWlog = Nothing
                FS = Nothing
                Exit Sub
            End If
            Try

                ' Felder einlesen
                Dim LeistungenCode As Integer
                Dim Bezeichnung As String
                Dim RapporteDatum As Date
                Dim Kommentar As String
                Dim ProjektCode As String
                Dim ProjektNummer As String
                Dim Kurzzeichen As String
                Dim RapportID As Integer
                Dim Anzahl As Double
                Dim ZeitIn As String

                ' One appointment per report row. A NULL column becomes 0 or "" so the texts below
                ' can still be built.
                While myReader.Read()
                    If myReader.IsDBNull(0) Then
                        LeistungenCode = 0
                    Else
                        LeistungenCode = myReader.GetInt32(0)
                    End If
                    If myReader.IsDBNull(1) Then
                        Bezeichnung = ""
                    Else
                        Bezeichnung = fncText(myReader.GetString(1))
                    End If
                    If myReader.IsDBNull(2) Then
                        RapporteDatum = ""
                    Else
                        RapporteDatum = myReader.GetDateTime(2)
                    End If
                    If myReader.IsDBNull(3) Then
                        Kommentar = ""
                    Else
                        Kommentar = fncText(myReader.GetString(3))
                    End If
                    If myReader.IsDBNull(4) Then
                        ProjektCode = ""
                    Else
                        ProjektCode = fncText(myReader.GetString(4))
                    End If
                    If myReader.IsDBNull(5) Then
                        ProjektNummer = ""
                    Else
                        ProjektNummer = myReader.GetString(5)
                    End If
                    If myReader.IsDBNull(6) Then
                        Kurzzeichen = ""
                    Else
                        Kurzzeichen = fncText(myReader.GetString(6))
                    End If
                    If myReader.IsDBNull(7) Then
                        RapportID = 0
                    Else
                        ' CInt over GetValue accepts whatever integer type the ID column has,
                        ' unlike GetInt32.
                        RapportID = CInt(myReader.GetValue(7))
                    End If
                    If myReader.IsDBNull(8) Then
                        Anzahl = 0
                    Else
                        ' GetDouble needs the column to be a float type; any other type throws,
                        ' and the Catch below ends the export.
                        Anzahl = myReader.GetDouble(8)
                    End If
                    If myReader.IsDBNull(9) Then
                        ZeitIn = ""
                    Else
                        ZeitIn = myReader.GetString(9)
                    End If

                    ' Ein Termin ist zuzufügen
                    i = i + 1
                    GC.Collect()
                    ' Creates the appointment in the default calendar; olAppointmentItem comes
                    ' from the Outlook interop enum even though the application object itself is
                    ' late-bound.
                    newItem = OlAnwendung.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olAppointmentItem)
                    ' Example: code "P100", number "42", service 100200 "Planung" gives "Projekt:
                    ' P100 (42) - 100200-Planung". With no service code it gives "Projekt: P100
                    ' (42) - Planung".
                    RapportText = "Projekt: " & ProjektCode
                    If ProjektNummer <> "" Then
                        RapportText &= " (" & ProjektNummer & ")"
                    End If
                    If LeistungenCode > 0 Then
                        RapportText &= " - " & LeistungenCode & "-" & Bezeichnung
                    Else
                        RapportText &= " - " & Bezeichnung
                    End If

                    ' Feld Subject
                    newItem.Subject = RapportText

                    ' Date/Time
                    RapporteDatum = Replace(RapporteDatum, ".", "/")
                    ' Start is given as text: the date with dots replaced by slashes, then ZeitIn,
                    ' converted by late binding. The following Duration is 60 × Anzahl minutes, so
                    ' Anzahl counts hours, e.g. 1.5 gives 90.
                    newItem.Start = RapporteDatum & " " & ZeitIn

                    ' Duration (Time unit per minutes)
                    newItem.Duration = 60 * Anzahl
                    ' Erinnerung
                    If cbErinnerung.Checked Then
                        newItem.ReminderSet = True
                        ' The reminder lead time comes from the numeric editor and is used only
                        ' when the reminder box is ticked.
                        newItem.ReminderMinutesBeforeStart = uneErrMinuten.Value
                        newItem.ReminderPlaySound = True
                    End If

                    ' Body
                    AufgabenText = "Mitarbeiter: " & Kurzzeichen
                    AufgabenText &= vbNewLine
                    AufgabenText &= "RapporteId: " & RapportID
                    AufgabenText &= vbNewLine
                    AufgabenText &= "Rapportierter Text: "
                    AufgabenText &= vbNewLine
                    AufgabenText &= Kommentar
                    ' The body lists the employee code, the report ID and the reported comment,
                    ' each on its own line.
                    newItem.Body = AufgabenText

                    ' Save stores the item in Outlook, and only after it succeeds is the success
                    ' line logged.
                    newItem.Save()
                    ' Pads the subject with a ".+" pattern and cuts it to 50 characters so log
                    ' messages line up, e.g. a 20-character subject gets 30 padding characters.
                    ' Longer subjects are truncated.
                    strProtokoll = Strings.Left(RapportText & ".+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+", 50) + " wurde neu in Outlook erstellt"
                    SWlog.WriteLine(strProtokoll)
                    strProtokoll = ""
                End While
                ' Abschluss objekte freigeben
                newItem = Nothing
                OlAnwendung = Nothing
                myReader.Close()
                myConnection.Close()
            Catch
                ' Any failure ends the loop; the rows after it are not exported. The counter was
                ' already raised for the failing row, so the reported count includes it.
                strProtokoll = Strings.Left(RapportText & "..................................................", 50) + " konnte nicht in Outlook eingefügt werden"
                SWlog.WriteLine(strProtokoll)
                strProtokoll = ""
                newItem = Nothing
                OlAnwendung = Nothing
                myReader.Close()
                myConnection.Close()
                MsgBox("Fehler beim Einlesen der Aufgaben! Letzte Aufgabe = " & RapportText &
                " Anzahl übertragener Aufgaben = " & i)
            End Try


        End If

        ' The last log line holds the number of rows handled. Process.Start then opens the log
        ' with the program associated with .txt files.
        strProtokoll = i & " Aufgaeben bearbeitet"
        SWlog.WriteLine(strProtokoll)
        strProtokoll = ""
        SWlog.Close()
        FS.Close()
        SWlog = Nothing
        FS = Nothing
        Process.Start(logFileName)
        Cursor.Current = Cursors.Default

    End Sub

    ' von Adressen
    Public Sub PopulateVonAdressen()
        ' Loads the addresses of firm gFirma, sorted by Suchschluessel, into DsVonAdressen1 and
        ' binds them to the "from" combo with the first entry selected. Only SqlException is
        ' caught.
        Try
            Dim commandText As String
            commandText = "SELECT Suchschluessel, AdressenId, FirmaId FROM mAdressen WHERE"
            commandText &= " FirmaId= " & gFirma
            commandText &= " order by Suchschluessel asc"
            Me.SqlConnection1.ConnectionString = myConnectionString
            Me.SqlConnection1.Open()
            Me.SqlDataAdapter1.SelectCommand.CommandText = commandText
            ' The reader's result is not used. Closing the select command's connection also ends
            ' that reader, and Fill then opens and closes the connection on its own.
            Me.SqlDataAdapter1.SelectCommand.ExecuteReader()
            Me.DsVonAdressen1.Clear()
            Me.SqlDataAdapter1.SelectCommand.Connection.Close()
            Me.SqlDataAdapter1.Fill(Me.DsVonAdressen1)
            Me.cmbVonAdr.DataSource = Me.DsVonAdressen1
            Me.SqlConnection1.Close()
            If Me.cmbVonAdr.Items.Count > 0 Then
                Me.cmbVonAdr.SelectedIndex = 0
            End If

        Catch ex As SqlException
            MsgBox("Fehler beim Einlesen der Adressen: " & ex.Message,
                   MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
        End Try
    End Sub

    ' bis Adressen
    Public Sub PopulateBisAdressen()
        ' Same load as PopulateVonAdressen, but into DsBisAdressen1 for the "to" combo.
        Try
            Dim commandText As String
            commandText = "SELECT Suchschluessel, AdressenId, FirmaId FROM mAdressen WHERE"
            commandText &= " FirmaId= " & gFirma
            commandText &= " order by Suchschluessel asc"
            Me.SqlConnection1.ConnectionString = myConnectionString
            Me.SqlConnection1.Open()
            Me.SqlDataAdapter2.SelectCommand.CommandText = commandText
            Me.SqlDataAdapter2.SelectCommand.ExecuteReader()
            Me.DsBisAdressen1.Clear()

            Me.SqlDataAdapter2.SelectCommand.Connection.Close()
            Me.SqlDataAdapter2.Fill(Me.DsBisAdressen1)
            Me.cmbBisAdr.DataSource = Me.DsBisAdressen1
            ' Selecting the last entry makes the default range cover all addresses. With no items
            ' this is -1, which leaves nothing selected.
            Me.cmbBisAdr.SelectedIndex = Me.cmbBisAdr.Items.Count - 1
            Me.SqlConnection1.Close()
        Catch ex As SqlException
            MsgBox("Fehler beim Einlesen der Adressen: " & ex.Message,
                   MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
        End Try
    End Sub

    Public Sub PopulateVonProjekteCode()
        ' Loads the firm's projects by ProjekteCode into DsVonProjekt1 and binds both the code and
        ' the number combo to the same DataSet.
        Try
            Dim commandText As String
            commandText = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            commandText &= " FirmaId= " & gFirma
            commandText &= " order by ProjekteCode asc"
            Me.SqlConnection1.ConnectionString = myConnectionString
            Me.SqlConnection1.Open()
            Me.SqlDataAdapter3.SelectCommand.CommandText = commandText
            Me.SqlDataAdapter3.SelectCommand.ExecuteReader()
            Me.DsVonProjekt1.Clear()
            Me.SqlDataAdapter3.SelectCommand.Connection.Close()
            Me.SqlDataAdapter3.Fill(Me.DsVonProjekt1)
            Me.cmbVonPro.DataSource = Me.DsVonProjekt1
            Me.cmbVonProNr.DataSource = Me.DsVonProjekt1
            If Me.cmbVonPro.Items.Count > 0 Then
                Me.cmbVonPro.SelectedIndex = 0
                ' Both combos start on the first row, so the default "from" end is the lowest
                ' project code.
                Me.cmbVonProNr.SelectedIndex = 0
            End If
            Me.SqlConnection1.Close()
        Catch ex As SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message,
                   MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
        End Try
    End Sub
    Public Sub PopulateBisProjekteCode()
        ' Same load as PopulateVonProjekteCode, but into DsBisProjekt1 for the "to" combos.
        Try
            Dim commandText As String
            commandText = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            commandText &= " FirmaId= " & gFirma
            commandText &= " order by ProjekteCode asc"
            Me.SqlConnection1.ConnectionString = myConnectionString
            Me.SqlConnection1.Open()
            Me.SqlDataAdapter4.SelectCommand.CommandText = commandText
            Me.SqlDataAdapter4.SelectCommand.ExecuteReader()
            Me.DsBisProjekt1.Clear()
            Me.SqlDataAdapter4.SelectCommand.Connection.Close()
            Me.SqlDataAdapter4.Fill(Me.DsBisProjekt1)
            Me.cmbBisPro.DataSource = Me.DsBisProjekt1
            Me.cmbBisProNr.DataSource = Me.DsBisProjekt1
            Me.cmbBisPro.SelectedIndex = Me.cmbBisPro.Items.Count - 1
            ' The number combo takes the code combo's index, so both show the last row, the
            ' highest code.
            Me.cmbBisProNr.SelectedIndex = Me.cmbBisPro.SelectedIndex
            Me.SqlConnection1.Close()
        Catch ex As SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message,
                   MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
        End Try
    End Sub
    'Baut die ListBox Abteilungen auf (Sheet Kriterien)
    Private Sub PopulateAbteilungen()

        ' The department list is filled only for the MSSQL setting.
        If myDatabase = "MSSQL" Then
            Dim myConnection As New SqlConnection
            Dim cmd As New SqlCommand
            Dim reader As SqlDataReader

            SQLString = "SELECT AbteilungName from mAbteilung where FirmaId = " & gFirma
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                cmd.Connection = myConnection
                cmd.CommandText = SQLString
                reader = cmd.ExecuteReader()
                Me.cmbAbteilung.Items.Clear()
                ' The blank first entry stands for "no department", which makes the export skip
                ' its department filter.
                Me.cmbAbteilung.Items.Add("")
                While reader.Read()
                    If Not reader.IsDBNull(0) Then
                        Me.cmbAbteilung.Items.Add(reader.GetString(0))
                    End If
                End While
                reader.Close()
            Catch
                MsgBox("Fehler beim Einlesen der Abteilungen!")
            End Try
            myConnection.Close()
            ' Preselects the blank entry, so by default no department filter applies.
            Me.cmbAbteilung.SelectedIndex = 0
        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub
    'Baut die ListBox Mitarbeiter
    Private Sub PopulateMitarbeiter()
        If myDatabase = "MSSQL" Then
            Dim myConnection As New SqlConnection
            Dim cmd As New SqlCommand
            Dim reader As SqlDataReader

            ' The firm's short codes are read sorted so both combos list them in range order.
            SQLString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma

            SQLString += " ORDER BY Kurzzeichen"
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                cmd.Connection = myConnection
                cmd.CommandText = SQLString
                reader = cmd.ExecuteReader()
                Me.cmbVonMit.Items.Clear()
                Me.cmbBisMit.Items.Clear()
                While reader.Read()
                    ' With gEigeneDaten set, only the row whose trimmed code equals gKurzz is
                    ' listed, so both range ends can only be the current user.
                    If gEigeneDaten = True Then
                        If reader.GetString(0).Trim = gKurzz Then
                            cmbVonMit.Items.Add(reader.GetString(0))
                            cmbBisMit.Items.Add(reader.GetString(0))
                        End If
                    Else
                        cmbVonMit.Items.Add(reader.GetString(0))
                        cmbBisMit.Items.Add(reader.GetString(0))
                    End If
                End While
                reader.Close()
            Catch
                MsgBox("Fehler beim Einlesen der Mitarbeiter!")
            End Try
            myConnection.Close()
        ElseIf myDatabase = "Pervasive" Then
        End If

        ' Both ends default to the user's own code, so an untouched range selects just that
        ' employee.
        Me.cmbVonMit.Text = gKurzz
        Me.cmbBisMit.Text = gKurzz
    End Sub
    ''' <summary>
    ''' CheckedChanged fires both for the button being cleared and for the one being checked, so
    ''' Sichtbar runs twice when the choice changes. All five handlers share it.
    ''' </summary>
    Private Sub rbExport_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbExport.CheckedChanged
        Sichtbar()
    End Sub

    Private Sub rbImport_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbImport.CheckedChanged
        Sichtbar()
    End Sub

    Private Sub rbKontakte_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbKontakte.CheckedChanged
        Sichtbar()
    End Sub

    Private Sub rbVerteilerliste_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbVerteilerliste.CheckedChanged
        Sichtbar()
    End Sub

    Private Sub rbAufgaben_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbAufgaben.CheckedChanged
        Sichtbar()
    End Sub


End Class
