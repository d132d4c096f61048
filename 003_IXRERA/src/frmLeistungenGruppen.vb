''' <summary>
''' Edits one group of services: it looks up the group by its exact name, shows the group's member
''' services in a list box, and writes the name and the membership back to the database. strSuche is
''' public and DatenLesen is not private, so a caller can set the name and then load the group;
''' inside this class only the cancel path calls DatenLesen. DatenLesen fills intLstGruppenId and
''' strAltSuche, and DatenSpeichern uses them to decide between an update and an insert and to skip
''' an unchanged name. Any edit enables saving and turns the close button into a cancel button, and
''' a successful save or a cancel resets both. Each member is held as "code&lt;Tab&gt;name" text,
''' which DatenSpeichern parses back into codes.
''' </summary>
Public Class frmLeistungenGruppen
    ''' <summary>
    ''' Name of the group to look up. DatenLesen searches on it, and a save writes the saved name
    ''' back here so a later cancel reloads the right group.
    ''' </summary>
    Public strSuche As String
    ''' <summary>
    ''' Name as last loaded or inserted. DatenSpeichern compares it with the text box to decide
    ''' whether the group row needs an UPDATE.
    ''' </summary>
    Dim strAltSuche As String
    ''' <summary>
    ''' Id of the current group. A value of 0 means no group is known yet, which makes
    ''' DatenSpeichern insert a new row and makes btnLeistungen refuse to open the membership
    ''' dialog.
    ''' </summary>
    Dim intLstGruppenId As Integer
    ''' <summary>
    ''' Set by any edit and cleared after a successful save.
    ''' </summary>
    Dim bolChanged As Boolean
    Private Sub frmLeistungenGruppen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load starts in the unchanged state. It reads no data itself, so the list stays empty
        ' until DatenLesen is called.
        bolChanged = False
        btnSpeichern.Enabled = False
        btnQuit.Text = "&Schliessen"
    End Sub
    ''' <summary>
    ''' The caption decides the role of this button. "&amp;Abbrechen" is set by
    ''' txtBezeichnung_TextChanged and means cancel: the group is reloaded from the database by
    ''' strSuche, which throws away the edits, and the form stays open. Any other caption closes the
    ''' form with OK.
    ''' </summary>
    Private Sub btnQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        If btnQuit.Text = "&Abbrechen" Then
            DatenLesen()
            btnQuit.Text = "&Schliessen"
            btnSpeichern.Enabled = False
            ' Resetting DialogResult to None keeps a modal form from closing after the cancel.
            DialogResult = System.Windows.Forms.DialogResult.None
        Else
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    Private Sub btnSpeichern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        ' The Boolean result of DatenSpeichern is not used here; the button states it sets show
        ' the outcome.
        DatenSpeichern()
    End Sub
    ''' <summary>
    ''' Runs two queries on one connection object. The first looks up the group by its exact name:
    ''' when several rows match, the last row's Id and name win, and when none match,
    ''' intLstGruppenId and the text box keep their previous values. If the Id is then above 0, the
    ''' member services are read through the link table, sorted by code, and replace the list box.
    ''' The first query runs only when myDatabase is "MSSQL", while the member part runs on whatever
    ''' Id is held at that point.
    ''' </summary>
    Sub DatenLesen()
        Dim sqlConnection1 As New System.Data.SqlClient.SqlConnection
        Dim sqlDataReader As System.Data.SqlClient.SqlDataReader
        Dim sqlCommand As New System.Data.SqlClient.SqlCommand
        Dim sqlDataAdapter As New System.Data.SqlClient.SqlDataAdapter
        Dim strSql As String

        ' The searched name is kept so DatenSpeichern can tell whether the user renamed the group.
        strAltSuche = strSuche
        strSql = "Select LeistungenGruppenId, Bezeichnung From mLeistungenGruppen Where "
        strSql = strSql & " Bezeichnung = @Bezeichnung"

        If myDatabase = "MSSQL" Then
            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()
            sqlCommand.Connection = sqlConnection1
            sqlCommand.CommandText = strSql
            ' A Nothing strSuche is sent as an empty string, so it matches only a group whose name
            ' is empty.
            sqlCommand.Parameters.AddWithValue("@Bezeichnung", If(strSuche, ""))
            sqlDataReader = sqlCommand.ExecuteReader()

            Try
                While sqlDataReader.Read()
                    ' A NULL Id becomes 0, which skips the member query below.
                    If sqlDataReader.IsDBNull(0) Then
                        intLstGruppenId = 0
                    Else
                        intLstGruppenId = CType(sqlDataReader.GetValue(0), Integer)
                    End If
                    If sqlDataReader.IsDBNull(1) Then
                        txtBezeichnung.Text = ""
                    Else
                        txtBezeichnung.Text = sqlDataReader.GetString(1)
                    End If
                End While

                sqlDataReader.Close()
                sqlConnection1.Close()

            Catch ex As Exception
                ' After a read error the method returns without touching the member list.
                MsgBox("Fehler beim Lesen der Leistungsgruppe: " & ex.Message, MsgBoxStyle.Critical)
                sqlDataReader.Close()
                sqlConnection1.Close()
                Exit Sub
            End Try
        End If

        ' Leistungen lesen
        If intLstGruppenId > 0 Then
            strSql = "Select mLeistungen.LeistungenId, mLeistungen.LeistungenCode, mLeistungen.Bezeichnung From mLeistungen "
            strSql = strSql & " Inner Join mLeistungenGruppenLeistungen on mLeistungen.LeistungenId = mLeistungenGruppenLeistungen.LeistungenId WHERE"
            ' The Id is an Integer read from the database and is concatenated into the SQL text
            ' rather than passed as a parameter.
            strSql = strSql & " mLeistungenGruppenLeistungen.LeistungenGruppenId= " & intLstGruppenId & " Order By mLeistungen.LeistungenCode"

            ' The connection was closed after the first reader, so it is reopened on the same
            ' connection object.
            sqlConnection1.Open()
            Dim strText As String
            Try
                sqlCommand.Connection = sqlConnection1
                sqlCommand.CommandText = strSql
                sqlDataReader = sqlCommand.ExecuteReader()
                ' The list is cleared only after the reader opens, so a failing command leaves the
                ' old list on screen.
                lbLeistungenGruppen.Items.Clear()
                While sqlDataReader.Read()
                    ' Each entry is "code<Tab>name". DatenSpeichern parses the code back out of
                    ' the text before the tab.
                    strText = CType(sqlDataReader.GetValue(1), String)
                    strText = strText & vbTab
                    strText = strText & sqlDataReader.GetString(2)
                    lbLeistungenGruppen.Items.Add(strText)
                End While
                sqlDataReader.Close()

            Catch ex As Exception
                MsgBox("Fehler beim Lesen der Leistungen zur Leistungsgruppe: " & ex.Message, _
                        MsgBoxStyle.Critical, "SIEMI")
            End Try
            ' The connection is closed whether the read succeeded or failed.
            sqlConnection1.Close()
        End If

    End Sub
    ''' <summary>
    ''' Clears only what is shown; intLstGruppenId and strAltSuche are left as they are.
    ''' </summary>
    Sub DatenLoeschen()
        txtBezeichnung.Text = ""
        lbLeistungenGruppen.Items.Clear()
    End Sub
    ''' <summary>
    ''' The only rule checked is a non-blank name after trimming. On failure the user is told and
    ''' False is returned.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim bolDatenOK As Boolean = True

        If txtBezeichnung.Text.Trim.Length = 0 Then
            bolDatenOK = False
            MsgBox("Bitte zuerst Bezeichnung erfassen!", MsgBoxStyle.Exclamation, "SIEMI")

            DatenUeberpruefung = bolDatenOK
            Exit Function
        End If

        ' Everything OK
        DatenUeberpruefung = bolDatenOK
    End Function

    Private Sub btnLeistungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeistungen.Click
        '
        '----------------------------------------------------------------------------------
        ' Das Form mit den Leistungen der Gruppe anzeigen
        ' Zwecks Vergleiches wird ein Array der selektierten Leistungen übergeben
        ' und nach Beendigung des frmLeistungenGruppenLeistungenLesen
        ' von diesem der aktuelle Inhalt des Arrays abgeholt.
        '----------------------------------------------------------------------------------
        '
        Dim i As Integer
        ' The membership dialog receives the group Id, so it can only be used for a group that has
        ' already been saved.
        Dim frm As frmLeistungenGruppenLeistungenLesen

        If intLstGruppenId > 0 Then
            ' An enabled save button means there are unsaved edits, so the user may save them
            ' before the dialog opens.
            If btnSpeichern.Enabled = True Then
                If MsgBox("Soll die aktuelle Auswahl zuvor gespeichert werden? Ansosnten wird die ursprüngliche Liste wiederhergestellt!", _
                            MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then
                    DatenSpeichern()
                End If
            End If
            '
            ' Leistungenform anzeigen
            '
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
            frm = New frmLeistungenGruppenLeistungenLesen
            frm.intLstGruppenId = intLstGruppenId
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' Any result other than OK leaves the current list unchanged.
            If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                '
                ' Aktuellen Inhalt vom Listenobjekt des geöffneten Forms
                ' übernehmen
                '
                lbLeistungenGruppen.Items.Clear()
                For i = 0 To frm.lbSelected.Items.Count - 1
                    ' Empty entries from the dialog's list are skipped.
                    If Not (frm.lbSelected.Items(i) = "") Then
                        lbLeistungenGruppen.Items.Add(frm.lbSelected.Items(i))
                    End If
                Next i
                lbLeistungenGruppen.Refresh()
                ' Replacing the list raises no TextChanged event, so the handler is called
                ' directly to mark the form as changed: save is enabled and the quit button
                ' becomes cancel.
                txtBezeichnung_TextChanged(sender, e)
            End If
            frm.Dispose()
        Else
            MsgBox("Bitte zuerst die Leistungsgruppe speichern!", MsgBoxStyle.Exclamation, "SIEMI")
            ' Without an Id the form is marked as changed, which enables the save that will create
            ' the group and give it an Id.
            txtBezeichnung_TextChanged(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Runs on every name change and when btnLeistungen marks the list as changed.
    ''' </summary>
    Private Sub txtBezeichnung_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBezeichnung.TextChanged
        bolChanged = True
        If bolChanged = True Then
            btnSpeichern.Enabled = True
            btnQuit.Text = "&Abbrechen"
        End If
    End Sub
    ''' <summary>
    ''' Works in a fixed order. The name is normalised and validated first. Then the group row is
    ''' saved: it is updated when an Id exists and the name changed, or inserted otherwise. A
    ''' duplicate name stops the save early. Finally every link row for the Id is deleted and one
    ''' link row is inserted for each list entry. bolAllesOK is cleared only by errors in the link
    ''' steps. The early exits return before the buttons are reset, so the form stays in the changed
    ''' state.
    ''' </summary>
    Private Function DatenSpeichern() As Boolean
        Dim bolAllesOK As Boolean = True
        Dim strSql As String, strCommand2 As String
        Dim i As Integer
        Dim myLeistungenGruppenId, myLeistungenId As String
        Dim myLeistungenGruppe, myLeistung As String
        Dim myUpdatedBy, myUpdatedDate As String
        Dim myIdx, myId As Integer
        '
        ' Aktuelles Datum für Update
        '
        Dim strDatum As String = CStr(System.DateTime.Now)
        '
        ' Eingaben überprüfen
        '
        txtBezeichnung.Text = fncText(txtBezeichnung.Text.Trim)

        If DatenUeberpruefung() Then
            If myDatabase = "MSSQL" Then
                Dim sqlConnection1 As New System.Data.SqlClient.SqlConnection
                Dim sqlCommand1 As New System.Data.SqlClient.SqlCommand
                Dim sqlCommand2 As New System.Data.SqlClient.SqlCommand
                sqlConnection1.ConnectionString = myConnectionString

                If intLstGruppenId > 0 Then
                    '
                    ' Ist-Update
                    '
                    Dim sqlCommand3 As New System.Data.SqlClient.SqlCommand
                    Dim mySql As String
                    '
                    ' Prüfen, ob Bezeichnung schon vorhanden
                    '
                    sqlConnection1.Open()
                    mySql = "SELECT LeistungenGruppenId, Bezeichnung from mLeistungenGruppen where Bezeichnung = @Bezeichnung"
                    ' The group's own Id is excluded, so keeping the current name does not count
                    ' as a duplicate.
                    mySql = mySql & " and LeistungenGruppenId <> " & intLstGruppenId
                    sqlCommand3.Connection = sqlConnection1
                    sqlCommand3.CommandText = mySql
                    sqlCommand3.Parameters.AddWithValue("@Bezeichnung", txtBezeichnung.Text.Trim)
                    ' ExecuteScalar returns the Id of another group with the same name, which is
                    ' positive, and the save stops with a message. When there is no match it
                    ' returns Nothing, which compares as not greater than 0.
                    If sqlCommand3.ExecuteScalar > 0 Then
                        Me.Refresh()
                        MsgBox("Bezeichnung bereits vorhanden!", MsgBoxStyle.Exclamation)
                        sqlConnection1.Close()
                        Exit Function
                    Else
                        sqlConnection1.Close()
                    End If

                    ' The group row is written only when the name differs from the last loaded or
                    ' inserted one. For example, loaded "A" and a box showing "A " both trim to
                    ' "A", so no UPDATE runs, but the membership below is still rewritten.
                    If Not strAltSuche.Trim = txtBezeichnung.Text.Trim Then
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
                        ' Ist-Update
                        sqlConnection1.Open()
                        strSql = "UPDATE mLeistungenGruppen Set "
                        strSql = strSql & " Bezeichnung = @Bezeichnung,"
                        strSql = strSql & " UpdatedBy = @UpdatedBy,"
                        strSql = strSql & " UpdatedDate = @UpdatedDate"
                        strSql = strSql & " WHERE LeistungenGruppenId = " & intLstGruppenId
                        Try
                            sqlCommand1.Connection = sqlConnection1
                            sqlCommand1.CommandText = strSql
                            sqlCommand1.Parameters.AddWithValue("@Bezeichnung", txtBezeichnung.Text.Trim)
                            sqlCommand1.Parameters.AddWithValue("@UpdatedBy", CStr(gUserId))
                            sqlCommand1.Parameters.AddWithValue("@UpdatedDate", strDatum)
                            sqlCommand1.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox("Fehler beim Speichern der Leistungsgruppe: " & ex.Message, MsgBoxStyle.Critical)
                            sqlConnection1.Close()
                            Exit Function
                        End Try

                        sqlConnection1.Close()
                        ' strSuche now follows the new name, so a later cancel reloads the renamed
                        ' group.
                        strSuche = txtBezeichnung.Text
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    End If
                Else
                    '
                    ' Insert ein neuer Gruppeneinträge
                    '
                    Dim sqlCommand3 As New System.Data.SqlClient.SqlCommand
                    Dim mySql As String
                    '
                    ' Prüfen, ob Bezeichnung schon vorhanden
                    '
                    sqlConnection1.Open()
                    mySql = "SELECT LeistungenGruppenId, Bezeichnung from mLeistungenGruppen where Bezeichnung = @Bezeichnung"
                    sqlCommand3.Connection = sqlConnection1
                    sqlCommand3.CommandText = mySql
                    sqlCommand3.Parameters.AddWithValue("@Bezeichnung", txtBezeichnung.Text.Trim)
                    ' A new group must not share its name with any existing group, so there is no
                    ' Id exclusion here.
                    If sqlCommand3.ExecuteScalar > 0 Then
                        Me.Refresh()
                        MsgBox("Bezeichnung bereits vorhanden!", MsgBoxStyle.Exclamation)
                        sqlConnection1.Close()
                        Exit Function
                    Else
                        sqlConnection1.Close()
                    End If

                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
                    sqlConnection1.Open()
                    strSql = "INSERT INTO mLeistungenGruppen (Bezeichnung, UpdatedBy, UpdatedDate) "
                    strSql = strSql & " VALUES (@Bezeichnung, @UpdatedBy, @UpdatedDate)"

                    ' These parameters are typed. The date string is converted by the provider to
                    ' SmallDateTime.
                    sqlCommand1.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 50, "Bezeichnung").Value = txtBezeichnung.Text.Trim
                    sqlCommand1.Parameters.Add("@UpdatedBy", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                    sqlCommand1.Parameters.Add("@UpdatedDate", SqlDbType.SmallDateTime, 4, "UpdatedDate").Value = strDatum
                    Try
                        sqlCommand1.Connection = sqlConnection1
                        sqlCommand1.CommandText = strSql
                        sqlCommand1.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Fehler beim Einfügen der neuen Leistungsgrupppe: " & ex.Message, MsgBoxStyle.Critical)
                        sqlConnection1.Close()
                        Exit Function
                    End Try
                    sqlConnection1.Close()
                    ' The new Id is looked up by the saved name and is then used for the link rows
                    ' below.
                    intLstGruppenId = LstGruppenIdLesen(txtBezeichnung.Text)

                    ' Both names are set so that a following save without a rename skips the
                    ' UPDATE and a cancel reloads this group.
                    strAltSuche = txtBezeichnung.Text
                    strSuche = txtBezeichnung.Text
                End If

                '
                ' Alte Liste löschen
                '
                sqlConnection1.Open()
                ' The membership is replaced completely: all existing links are deleted and then
                ' the current list is inserted. A failed delete is reported, but the inserts still
                ' run, and bolAllesOK stays False so the form remains in the changed state.
                strSql = "DELETE FROM mLeistungenGruppenLeistungen Where LeistungenGruppenId = " & intLstGruppenId
                Try
                    sqlCommand1.Connection = sqlConnection1
                    sqlCommand1.CommandText = strSql
                    sqlCommand1.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Fehler beim Löschen der alten Leistungen zu Leistungsgruppen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                    bolAllesOK = False
                End Try
                sqlConnection1.Close()
                '
                ' Neue Leistungen speichern
                '
                If lbLeistungenGruppen.Items.Count > 0 Then
                    sqlConnection1.Open()
                    For i = 0 To lbLeistungenGruppen.Items.Count - 1
                        If Not (lbLeistungenGruppen.Items(i) = "") Then
                            '
                            ' Hier entspricht die "LsBox" der Leistungen im LeistungenGruppenForm
                            ' Leistungen in lbLeistungenGruppen ermitteln
                            '
                            Try
                                ' The code is the text before the tab, so "123456<Tab>Name" gives
                                ' 123456. If the conversion fails, myId becomes 0.
                                myId = CType(CStr(lbLeistungenGruppen.Items(i)).Split(ControlChars.Tab)(0), Integer)
                            Catch ex As Exception
                                myId = 0
                            End Try
                            ' LeistungenIdLesen maps the parsed code to a service Id. Entries
                            ' whose code cannot be parsed or does not resolve to an Id above 0 are
                            ' skipped without a message.
                            myIdx = LeistungenIdLesen(myId)
                            If myIdx > 0 Then
                                ' sqlCommand1 keeps every parameter added earlier in this save, so
                                ' each row's names carry the loop index to avoid collisions. For
                                ' example, row 2 uses @LeistungenGruppenId2 and @LeistungenId2.
                                myLeistungenGruppenId = "@LeistungenGruppenId" & CType(i, String)
                                myLeistungenId = "@LeistungenId" & CType(i, String)
                                myUpdatedBy = "@UpdatedBy" & CType(i, String)
                                myUpdatedDate = "@UpdatedDate" & CType(i, String)
                                '
                                ' Einfügen
                                '
                                strSql = "Insert Into mLeistungenGruppenLeistungen (LeistungenGruppenId,LeistungenId,UpdatedBy,UpdatedDate) "
                                strSql = strSql & " Values (" & myLeistungenGruppenId & ", " & myLeistungenId & ", " & myUpdatedBy & ", " & myUpdatedDate & ") "

                                Try
                                    sqlCommand1.Connection = sqlConnection1
                                    sqlCommand1.CommandText = strSql

                                    sqlCommand1.Parameters.Add(myLeistungenGruppenId, SqlDbType.Int, 0, "LeistungenGruppenId").Value = intLstGruppenId
                                    sqlCommand1.Parameters.Add(myLeistungenId, SqlDbType.Int, 0, "LeistungenId").Value = myIdx
                                    sqlCommand1.Parameters.Add(myUpdatedBy, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                    sqlCommand1.Parameters.Add(myUpdatedDate, SqlDbType.DateTime, 0, "UpdatedDate").Value = strDatum
                                    sqlCommand1.ExecuteNonQuery()
                                Catch ex As Exception
                                    ' An error on one row is reported, and the loop continues with
                                    ' the remaining rows.
                                    MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                                    bolAllesOK = False
                                End Try
                            End If
                        End If
                    Next i
                    sqlConnection1.Close()
                End If

            End If
            ' The form returns to the unchanged state only when no link step failed.
            If bolAllesOK = True Then
                bolChanged = False
                btnSpeichern.Enabled = False
                btnQuit.Text = "&Schliessen"
            End If
        End If

    End Function
    ''' <summary>
    ''' F1 opens the topic named after the form's Name plus ".htm" in the help file HilfeDatei, with
    ''' mdiSIEMI as the parent window.
    ''' </summary>
    Private Sub Hilfe(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Dim strFile As String

        strFile = Me.Name & ".htm"
        Call System.Windows.Forms.Help.ShowHelp(mdiSIEMI, HilfeDatei, _
                                                System.Windows.Forms.HelpNavigator.Topic, _
                                                strFile)
    End Sub
End Class
