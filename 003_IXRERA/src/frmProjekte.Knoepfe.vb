' Event handlers and helpers for the project form. They delete a project group only when no
' project of the company still references it, re-select grid rows, fill the services and staff
' list boxes for a project, and propose the next project number. They also lay out the grid on
' resize, open the report form, and look up account numbers through a late-bound accounting COM
' object. Each database routine opens its own SqlConnection from myConnectionString, builds its
' query in the shared SqlString field filtered by gFirma, and shows exceptions in a message box.
' Field edits reach Seite1Geaendert only while bolChange is True.
Imports System.Data.SqlClient

Partial Public Class frmProjekte
    Inherits System.Windows.Forms.Form

    '###############################################################################################################
    '### Löschen Projektgruppe 
    '###############################################################################################################
    Private Sub btnDelete2_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete2.Click
        '------------------------------------------------------------------------------------
        ' Procedure:    btnDelete2_Click
        ' Description:  Löschen eines Datensatzes aus der Projektgruppentabelle
        '                Prüfen, ob ein Projekt der zu löschenden Gruppe noch zugeordnet ist
        '------------------------------------------------------------------------------------
        '
        Dim intZeile As Integer
        ' Starts True and is only cleared on a match, and a match leaves the sub at once, so the
        ' delete runs only when no project uses the group.
        Dim bolRecordDeleted As Boolean
        Dim tmpCurrentProjektGruppe As String
        Dim tmpProjektGruppen As String
        Dim sqlConnection2Delete As System.Data.SqlClient.SqlConnection
        Dim sqlAdap As SqlDataAdapter
        Dim sqlRead As SqlDataReader
        Dim tmpArray() As String
        Dim tmpCounter As Integer
        Dim tmpArrayElement As String


        ' CurrentCellAddress.Y is -1 when the grid has no current cell; in that case the first row
        ' is used if the bound list has any rows, otherwise the user is told to pick one.
        intZeile = DataGridProjektGruppen.CurrentCellAddress.Y
        Dim rowCount = DataGridProjektGruppen.BindingContext(DataGridProjektGruppen.DataSource, DataGridProjektGruppen.DataMember).Count

        If (intZeile < 0) Then
            If (rowCount > 0) Then
                intZeile = 0
            Else
                MsgBox("Bitte zuerst eine Adressgruppe wählen!", MsgBoxStyle.Critical, "NORRATIA")
                Exit Sub
            End If
        End If
        ' Guards the row index against the bound list count before reading a cell from it.
        If intZeile >= 0 And intZeile < rowCount Then
            ' Column 1 holds the value that the delete below matches against the Code column of
            ' mProjekteGruppen.
            tmpCurrentProjektGruppe = DataGridProjektGruppen.Item(1, intZeile).Value
            If MsgBox("Wollen Sie die " & gProjektBezeichnungEZ & "gruppe '" & tmpCurrentProjektGruppe & "' wirklich löschen?", MsgBoxStyle.YesNo, "NORRATIA") = MsgBoxResult.Yes Then
                ' Test ob Projektgruppe weiterhin in den Projekten verwendet wird 
                sqlConnection2Delete = New System.Data.SqlClient.SqlConnection
                sqlAdap = New SqlClient.SqlDataAdapter()
                bolRecordDeleted = True
                ' Reads the group assignment of every project of the current company, so the whole
                ' company is scanned for references.
                SqlString = "Select ProjekteGruppen From mProjekte where FirmaID = " & gFirma
                sqlConnection2Delete.ConnectionString = myConnectionString
                sqlConnection2Delete.Open()
                Dim myCommand As SqlCommand = New SqlCommand
                myCommand.Connection = sqlConnection2Delete
                myCommand.CommandText = SqlString
                sqlRead = myCommand.ExecuteReader
                Do While sqlRead.Read
                    ' The raw column value is passed through ProjektGruppenReturn; the result is
                    ' then treated as a comma-space separated list of entries.
                    tmpProjektGruppen = ProjektGruppenReturn(sqlRead.Item(0).Trim)
                    ' An empty result means the project has no groups, so nothing is compared.
                    If tmpProjektGruppen <> "" Then   ' not a project without project groups
                        tmpArray = Split(tmpProjektGruppen.Trim, ", ")
                        For tmpCounter = 0 To tmpArray.Length - 1
                            ' Each entry loses its first and last character before the comparison;
                            ' for a trimmed entry of five characters, characters two to four
                            ' remain.
                            tmpArrayElement = Strings.Right(tmpArray(tmpCounter).Trim, Len(tmpArray(tmpCounter).Trim) - 1)
                            tmpArrayElement = Strings.Left(tmpArrayElement.Trim, Len(tmpArrayElement.Trim) - 1)
                            ' String.Compare without options is case-sensitive and culture-aware,
                            ' so the trimmed codes must match in case.
                            If String.Compare(tmpArrayElement.Trim, tmpCurrentProjektGruppe.Trim) = 0 Then
                                bolRecordDeleted = False
                                MsgBox(gProjektBezeichnungEZ & "gruppe wird noch verwendet und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation, "NORRATIA")
                                ' On the first match, the reader and the connection are closed
                                ' before leaving, so nothing is deleted.
                                sqlRead.Close()
                                sqlConnection2Delete.Close()
                                Exit Sub
                            End If
                        Next
                    End If
                Loop
                ' The reader must be closed before the same command and connection can run the
                ' delete.
                sqlRead.Close()
                ' The company id is concatenated into the text, while the code is passed as the
                ' @Code parameter.
                SqlString = "Delete from mProjekteGruppen Where FirmaId = " & gFirma
                SqlString &= " and Code = @Code"
                If bolRecordDeleted Then
                    Try
                        myCommand.Connection = sqlConnection2Delete
                        myCommand.CommandText = SqlString
                        ' The parameter is added once to the reused command; it had no parameters
                        ' during the select.
                        myCommand.Parameters.AddWithValue("@Code", tmpCurrentProjektGruppe.Trim)
                        myCommand.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
                    End Try
                    sqlConnection2Delete.Close()
                End If

            End If
            ' The group grid is reloaded whether the user confirmed or cancelled.
            PopulateProjektGruppen()

            ' Moves the selection one row up from the old position, e.g. row 3 becomes row 2. Row
            ' 0 keeps the grid's default selection.
            If intZeile > 0 Then
                DataGridProjektGruppen.CurrentCell = DataGridProjektGruppen.Rows(intZeile - 1).Cells(1)
                DataGridProjektGruppen.Rows(intZeile - 1).Selected = True
            End If
        End If


    End Sub

    Private Sub btnClose2_Click(sender As System.Object, e As System.EventArgs) Handles btnClose2.Click
        Me.Close()

    End Sub
    ''' <summary>
    ''' Wired to ValueChanged, so every edit of the search field reloads the group grid.
    ''' </summary>
    Private Sub txtSucheCode_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtSucheCode.ValueChanged
        PopulateProjektGruppen()
    End Sub

    Private Sub btnAlle2_Click(sender As System.Object, e As System.EventArgs) Handles btnAlle2.Click
        ' Clearing the filter and reloading shows all groups again.
        txtSucheCode.Text = ""
        PopulateProjektGruppen()
    End Sub

    ''' <summary>
    ''' Finds the position of strCode in the company's groups ordered by Code, then selects that
    ''' row, assuming the grid shows the same rows in the same order. With codes A, B, C and strCode
    ''' "B", tmpCount ends at 1. An empty code does nothing.
    ''' </summary>
    Private Sub ZeileMarkierenProjektGruppen(strCode As String)
        Dim tmpCount As Integer
        Dim intAnzahl As Integer
        If strCode.Length > 0 Then
            Dim sqlConnection1 As New SqlConnection
            Dim myCommand As SqlCommand
            Dim sqlRead As SqlDataReader

            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()
            SqlString = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
            SqlString &= "FirmaID = " & gFirma & " Order By Code"
            myCommand = New SqlCommand()
            Try
                myCommand.Connection = sqlConnection1
                myCommand.CommandText = SqlString
                sqlRead = myCommand.ExecuteReader
                tmpCount = 0
                Do While sqlRead.Read
                    ' The loop stops at the first exact match; if none is found, tmpCount equals
                    ' the number of rows read.
                    If sqlRead.GetString(1) = strCode Then
                        Exit Do
                    End If
                    tmpCount += 1
                Loop
                sqlRead.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
            End Try
            sqlConnection1.Close()
            intAnzahl = DataGridProjektGruppen.BindingContext(DataGridProjektGruppen.DataSource, DataGridProjektGruppen.DataMember).Count

            ' Selects only when the index is inside the grid's bound list, so a missing code
            ' selects nothing whenever the grid holds no more rows than the query returned.
            If tmpCount < intAnzahl Then
                DataGridProjektGruppen.CurrentCell = DataGridProjektGruppen.Rows(tmpCount).Cells(1)
                DataGridProjektGruppen.Rows(tmpCount).Selected = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Fills lbProjektLeistungen with "code&lt;Tab&gt;description" for every service linked to the
    ''' project, ordered by service code. A project id of zero or less leaves the list untouched.
    ''' </summary>
    Private Sub ProjektLeistungenLesen(intProId As Integer)
        Dim sqlConnection1 As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        Dim tmpstr As String
        Dim err As Exception

        If intProId > 0 Then
            SqlString = "Select mLeistungen.LeistungenId, mLeistungen.LeistungenCode, mLeistungen.Bezeichnung From mLeistungen "
            SqlString &= " Inner Join mProjekteLeistungen on mLeistungen.LeistungenId = mProjekteLeistungen.LeistungenId WHERE"
            SqlString &= " mLeistungen.FirmaID = " & gFirma & " AND mProjekteLeistungen.ProjekteId= " & intProId & " Order By LeistungenCode"
            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()
            Try
                myCommand.Connection = sqlConnection1
                myCommand.CommandText = SqlString
                sqlRead = myCommand.ExecuteReader
                ' The list is cleared only after the query has started, so if ExecuteReader fails
                ' the previous entries stay.
                lbProjektLeistungen.Items.Clear()
                Do While sqlRead.Read
                    ' LeistungenCode is read with GetInt32 and turned into text; code 120 gives
                    ' "120" followed by a tab and the description.
                    tmpstr = sqlRead.GetInt32(1)
                    tmpstr += vbTab
                    tmpstr += sqlRead.GetString(2)
                    lbProjektLeistungen.Items.Add(tmpstr)
                Loop
                sqlRead.Close()
            Catch ex As Exception
                err = ex
                MsgBox(err.Message, MsgBoxStyle.Critical, "NORRATIA")
            End Try
            sqlConnection1.Close()
        End If
    End Sub
    ''' <summary>
    ''' Fills lbProjektMitarbeiter with "Kurzzeichen&lt;Tab&gt;name" for every staff member linked
    ''' to the project, joined to their address for the name. A project id of zero or less leaves
    ''' the list untouched.
    ''' </summary>
    Private Sub ProjektMitarbeiterLesen(intProId As Integer)
        Dim sqlConnection1 As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        Dim tmpstr As String
        Dim err As Exception

        If intProId > 0 Then
            SqlString = "Select mMitarbeiter.MitarbeiterId, mMitarbeiter.Kurzzeichen, mAdressen.Vorname, mAdressen.Name From mMitarbeiter "
            SqlString &= " Inner Join mAdressen on mAdressen.AdressenId = mMitarbeiter.AdressenId "
            SqlString &= " Inner Join mProjekteMitarbeiter on mMitarbeiter.MitarbeiterId = mProjekteMitarbeiter.MitarbeiterId WHERE"
            SqlString &= " mMitarbeiter.FirmaID = " & gFirma & " AND mProjekteMitarbeiter.ProjekteId= " & intProId & " Order By mMitarbeiter.Kurzzeichen"
            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()
            Try
                myCommand.Connection = sqlConnection1
                myCommand.CommandText = SqlString
                sqlRead = myCommand.ExecuteReader
                lbProjektMitarbeiter.Items.Clear()
                Do While sqlRead.Read
                    tmpstr = sqlRead.GetString(1)
                    tmpstr += vbTab
                    ' A null or empty Vorname yields only the Name; otherwise "Vorname Name"
                    ' separated by one space.
                    If sqlRead.IsDBNull(2) Then
                        tmpstr += sqlRead.GetString(3)
                    ElseIf sqlRead.GetString(2) = "" Then
                        tmpstr += sqlRead.GetString(3)
                    Else
                        tmpstr += sqlRead.GetString(2) & " " & sqlRead.GetString(3)
                    End If
                    lbProjektMitarbeiter.Items.Add(tmpstr)
                Loop
                sqlRead.Close()
            Catch ex As Exception
                err = ex
                MsgBox(err.Message, MsgBoxStyle.Critical, "NORRATIA")
            End Try
            sqlConnection1.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the services selection dialog for the current project. On OK, the list box is replaced
    ''' with the dialog's non-empty selected entries and the page is marked changed. The dialog is
    ''' disposed on every outcome.
    ''' </summary>
    Private Sub btnLeistungen_Click(sender As System.Object, e As System.EventArgs) Handles btnLeistungen.Click
        Dim objFrmPL As frmProjektLeistungen
        Dim intCount As Integer

        Cursor.Current = Cursors.AppStarting
        objFrmPL = New frmProjektLeistungen
        ' The dialog receives the project id before it is shown.
        objFrmPL.intProjektId = intProjekteId
        Cursor.Current = Cursors.Default
        If objFrmPL.ShowDialog(Me) = DialogResult.OK Then
            'Built selection array
            lbProjektLeistungen.Items.Clear()
            For intCount = 0 To objFrmPL.lbSelected.Items.Count - 1
                If Not objFrmPL.lbSelected.Items(intCount) = "" Then
                    lbProjektLeistungen.Items.Add(objFrmPL.lbSelected.Items(intCount))
                End If
            Next intCount
            lbProjektLeistungen.Refresh()
            Seite1Geaendert()
        End If
        objFrmPL.Dispose()
    End Sub

    ''' <summary>
    ''' Switches to the detail tab first, then runs the same logic as the new-record button there.
    ''' </summary>
    Private Sub btnNeu_Click(sender As System.Object, e As System.EventArgs) Handles btnNeu.Click
        TabControl1.SelectedTab = TabPage2
        btnNeu1_Click(sender, e)
    End Sub

    '###############################################################################################################
    '### Datensatz löschen
    '###############################################################################################################
    Private Sub btnDel_Click(sender As System.Object, e As System.EventArgs) Handles btnDel.Click
        ' intZeile stays 0 when no row is selected or there is no active row.
        Dim intZeile As Integer
        Dim intAnzahl As Integer
        intAnzahl = DataGridProjekte.BindingContext(DataGridProjekte.DataSource, DataGridProjekte.DataMember).Count
        If DataGridProjekte.Selected.Rows.Count > 0 Then
            If Not IsNothing(DataGridProjekte.ActiveRow) Then intZeile = DataGridProjekte.ActiveRow.Index
        End If
        ' A negative index from ActiveRow falls back to row 0 when the grid has rows; an empty
        ' grid stops with a message.
        If (intZeile < 0) Then
            If (intAnzahl > 0) Then
                intZeile = 0
            Else
                MsgBox("Bitte zuerst ein " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "NORRATIA")
                Exit Sub
            End If
        End If
        ' btnDelete1_Click runs with strTabWoher set to "Seite1"; afterwards the value is set to
        ' "Seite2" before the project grid is reloaded.
        strTabWoher = "Seite1"
        btnDelete1_Click(sender, e)
        strTabWoher = "Seite2"
        PopulateDataGrid()


    End Sub

    ''' <summary>
    ''' Proposes the next project number as the largest existing number of the company plus one. If
    ''' the field already holds a value, it is overwritten only after the user confirms.
    ''' </summary>
    Private Sub btnProNr_Click(sender As System.Object, e As System.EventArgs) Handles btnProNr.Click
        Dim currentNummer As Long
        Dim maxNummer As Long
        Dim bolOverwrite As Boolean
        Dim sqlConnection As SqlClient.SqlConnection
        Dim myCommand As SqlClient.SqlCommand
        Dim sqlread As SqlClient.SqlDataReader
        Dim exc As Exception

        If txtProNr.Text.Trim.Length > 0 Then
            If MsgBox("Wollen Sie die Projekt-Nr. '" & txtProNr.Text & "' wirklich überschreiben?", MsgBoxStyle.YesNo, "NORRATIA") = MsgBoxResult.Yes Then
                bolOverwrite = True
            Else
                bolOverwrite = False
            End If
        Else
            bolOverwrite = True
        End If
        If bolOverwrite Then
            Cursor.Current = Cursors.AppStarting
            ' The ORDER BY sorts text, so the loop computes the numeric maximum itself; "9" sorts
            ' above "10" as text, but the loop still finds 10.
            SqlString = "Select ProjekteNummer From mProjekte where "
            SqlString &= "FirmaID = " & gFirma & " Order By ProjekteNummer DESC"
            sqlConnection = New SqlClient.SqlConnection
            myCommand = New SqlClient.SqlCommand
            sqlConnection.ConnectionString = myConnectionString
            sqlConnection.Open()
            Try
                maxNummer = 0
                myCommand.Connection = sqlConnection
                myCommand.CommandText = SqlString
                sqlread = myCommand.ExecuteReader
                Do While sqlread.Read
                    If Not (sqlread.IsDBNull(0)) Then
                        ' Null numbers are skipped; the others are converted with fncLongInteger
                        ' before comparing.
                        currentNummer = fncLongInteger(sqlread.GetString(0))
                        If currentNummer > maxNummer Then maxNummer = currentNummer
                    End If
                Loop
                ' Only a maximum exactly equal to this value stops with a message. Maximum 41
                ' proposes 42. With no numbers, maxNummer stays 0, is set to 1, and 2 is proposed.
                If maxNummer = 9999999999 Then
                    MsgBox("Höchste " & gProjektBezeichnungEW & "-Nr. erreicht!", MsgBoxStyle.Exclamation, "NORRATIA")
                ElseIf (maxNummer > 0) Then
                    txtProNr.Text = maxNummer + 1
                Else
                    maxNummer = 1
                    txtProNr.Text = maxNummer + 1
                End If
                sqlread.Close()
            Catch exc
                MsgBox(exc.Message, MsgBoxStyle.Critical, "NORRATIA")
            End Try
            sqlConnection.Close()

        End If
    End Sub
    '###################################################################################################
    Private Sub cbMitGesp_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbMitGesp.CheckedChanged
        ' Reloads the project grid only while bolChange is True.
        If bolChange Then PopulateDataGrid()
    End Sub

    '###############################################################################################################
    '### Form bei Grössenänderung formatieren
    '###############################################################################################################
    Private Sub frmProjekte_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        GitterFormatieren()
    End Sub
    ''' <summary>
    ''' Fits the project grid into TabPage1 using the label's position as margin. A page 800 wide
    ''' with the label at X 10 gives a grid 780 wide, placed 30 pixels below the label. Each of the
    ''' three status labels gets a third of the form width minus 10.
    ''' </summary>
    Public Sub GitterFormatieren()
        DataGridProjekte.Width = TabPage1.Width - 2 * lblProjekt.Location.X
        DataGridProjekte.Height = TabPage1.Height - 2 * lblProjekt.Location.Y - 30
        DataGridProjekte.Location = New System.Drawing.Point(lblProjekt.Location.X, lblProjekt.Location.Y + 30)
        ' The check box is narrowed to 140 on forms under 1000 pixels wide.
        If Me.Width < 1000 Then
            cbMitGesp.Width = 140
        Else
            cbMitGesp.Width = 200
        End If
        ' For a form 1000 wide, Math.Round(333.33) is 333, so each label gets 323.
        ToolStripStatusLabel1.Width = CInt(Math.Round(Me.Width / 3) - 10.0#)
        ToolStripStatusLabel2.Width = CInt(Math.Round(Me.Width / 3) - 10.0#)
        ToolStripStatusLabel3.Width = CInt(Math.Round(Me.Width / 3) - 10.0#)
    End Sub


    '###############################################################################################################
    '### Ausführung frmAusRapPro1 für aktuelle PRO   
    '###############################################################################################################
    Private Sub btnDrucken_Click(sender As System.Object, e As System.EventArgs) Handles btnDrucken.Click
        ' Opens the report form as a sibling MDI child and presets both ends of its code and
        ' number ranges to this project, so the report covers only this project.
        Dim AusRapPro1 As frmAusRapPro1
        Cursor.Current = Cursors.AppStarting
        AusRapPro1 = New frmAusRapPro1()
        AusRapPro1.MdiParent = Me.MdiParent
        AusRapPro1.Show()
        AusRapPro1.cmbVonPro.Text = txtProCode.Text
        AusRapPro1.cmbBisPro.Text = txtProCode.Text
        AusRapPro1.cmbVonProNr.Text = txtProjektNummer.Text
        AusRapPro1.cmbBisProNr.Text = txtProjektNummer.Text
        AusRapPro1.Refresh()
        ' Focus goes to the number range only when project numbers are active and the number field
        ' is filled; otherwise it goes to the code range.
        If gProjektNrAktiv And txtProjektNummer.Text.Length > 0 Then
            AusRapPro1.cmbVonProNr.Focus()
        Else
            AusRapPro1.cmbVonPro.Focus()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    '###############################################################################################################
    '### Aufruf Personalkonto in der Sage-Fibu   
    '###############################################################################################################
    Private Sub KnopfSesamPK_Click(sender As System.Object, e As System.EventArgs) Handles KnopfSesamPK.Click
        ' Fills the personnel account field. Three interface values take the next number from
        ' LesenNaechstePKNr, and a fourth value shows a notice and sets 0. Any other value opens
        ' the accounting COM object's personnel account browser at the current number and writes
        ' back the chosen number.
        Dim HauptPNr As Integer = 0
        Dim objSage As Object, objFibuData As Object, bolMandOpen As Boolean

        If mySchnittstelle = "TAF" Or mySchnittstelle = "Abacus" Or mySchnittstelle = "Topal" Then
            txtPersKonto.Text = LesenNaechstePKNr.ToString
        ElseIf mySchnittstelle = "Sage200" Then
            MsgBox("Für Sage 200 Schnittstelle nicht relevant!", MsgBoxStyle.Critical, "NORRATIA")
            txtPersKonto.Text = "0"
        Else
            Try
                ' Non-numeric text starts the browser at 0.
                HauptPNr = CInt(txtPersKonto.Text)
            Catch ex As Exception
                HauptPNr = 0
            End Try

            Try
                ' Late binding through CreateObject; every member call below is resolved at run
                ' time.
                objSage = CreateObject("FibuNT.Mandant")
                ' A Login result of 0 counts as success. The object's Pfad is then stored back
                ' into gMandantBuchhaltung for later logins.
                If objSage.Login(2, gMandantBuchhaltung) = 0 Then
                    bolMandOpen = True
                    gMandantBuchhaltung = objSage.Pfad
                Else
                    bolMandOpen = False
                    MsgBox("Sage Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "NORRATIA")
                End If
                If bolMandOpen Then
                    objFibuData = objSage.NeuPK
                    objFibuData.browser(HauptPNr)
                    ' Failures while reading the chosen number are ignored, leaving the field
                    ' unchanged.
                    Try
                        HauptPNr = objFibuData.PKNr
                        txtPersKonto.Text = HauptPNr
                    Catch ex3 As Exception

                    End Try
                End If
            Catch ex2 As Exception
                ' Any failure creating or using the COM object ends here with one generic message.
                MsgBox("Fehler beim Öffnen des Sage Mandanten!", MsgBoxStyle.Critical, "NORRATIA")
            End Try
        End If
    End Sub
    '###############################################################################################################
    '### Aufruf FW-Ertrag in der Sage-Fibu   
    '###############################################################################################################
    Private Sub KnopfSesamFibu_Click(sender As System.Object, e As System.EventArgs) Handles KnopfSesamFibu.Click
        ' Same pattern as the personnel account button, but for the ledger account. The three
        ' interface values set a fixed account number instead of asking for the next one.
        Dim HauptKNr As Integer
        Dim objSage As Object, objFibuDataKonto As Object
        Dim bolMandOpen As Boolean

        If mySchnittstelle = "TAF" Or mySchnittstelle = "Abacus" Or mySchnittstelle = "Topal" Then
            txtFibu.Value = 1100
        ElseIf mySchnittstelle = "Sage200" Then
            MsgBox("Für Sage 200 Fibu Schnittstelle nicht relevant!", MsgBoxStyle.Critical, "NORRATIA")
            txtFibu.Value = 0
        Else
            Try
                ' Non-numeric text starts the account browser at 0.
                HauptKNr = CInt(txtFibu.Text)
            Catch ex As Exception
                HauptKNr = 0
            End Try
            Try
                objSage = CreateObject("FibuNT.Mandant")
                If objSage.Login(2, gMandantBuchhaltung) = 0 Then
                    bolMandOpen = True
                    gMandantBuchhaltung = objSage.Pfad
                Else
                    bolMandOpen = False
                    MsgBox("Sage Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "NORRATIA")
                End If
                If bolMandOpen Then
                    ' Ignored failures when reading KontoNr leave txtFibu unchanged.
                    objFibuDataKonto = objSage.NeuKonto
                    objFibuDataKonto.browser(HauptKNr)
                    Try
                        HauptKNr = objFibuDataKonto.KontoNr
                        txtFibu.Text = HauptKNr
                    Catch ex3 As Exception

                    End Try
                End If
            Catch ex2 As Exception
                MsgBox("Fehler beim Öffnen des Sage Mandanten!", MsgBoxStyle.Critical, "NORRATIA")
            End Try

        End If

    End Sub
    Private Sub on_enter(sender As System.Object, e As System.EventArgs) Handles txtProjektNummer.Enter, txtProjektCode.Enter, txtProCode.Enter, txtFibu.Enter, txtPersKonto.Enter, txtProNr.Enter
        ' Late-bound SelectAll on the sender, so entering any listed field selects its whole
        ' content.
        sender.selectall()
    End Sub

    ''' <summary>
    ''' Shared handler for the detail fields; any listed value or selection change marks page one as
    ''' changed, but only while bolChange is True.
    ''' </summary>
    Private Sub on_change(sender As System.Object, e As System.EventArgs) Handles _
                     txtBemerkung4.ValueChanged, txtBemerkung3.ValueChanged,
                     txtBemerkung2.ValueChanged, txtBemerkung1.ValueChanged, txtLimite.ValueChanged,
                     txtBudget.ValueChanged, txtLimiteStd.ValueChanged, txtBudgetStd.ValueChanged,
                     cmbAbteilung.ValueChanged, cmbMitarbeiter.ValueChanged, cmbWaehrung.ValueChanged,
                     cmbAnsatz.ValueChanged, txtRapZusatz.ValueChanged, txtBemerkung6.ValueChanged,
                     txtBemerkung5.ValueChanged, cmbLeistungenGruppen.SelectionChanged, txtRabattLeistungen.ValueChanged,
                     umeDatEroeffnung.ValueChanged, umeDatEnde.ValueChanged, txtRabattRechnungen.ValueChanged,
                     txtPersKonto.ValueChanged, txtFibu.ValueChanged, txtProNr.ValueChanged, txtProCode.ValueChanged
        If bolChange Then
            Seite1Geaendert()
        End If
    End Sub

    '###############################################################################################################
    ' Löst ein vbNotAtListControl aus, wenn im DateMaskedEdit ein ungültiges Datum steht;
    ' auf Enter verabschiedet es sich dann.
    Private Sub umeDatEroeffnung_Leave(sender As Object, e As System.EventArgs) Handles umeDatEroeffnung.Leave
        ' A value that is not a valid date is cleared when the field is left, and the tab index of
        ' the field is then recorded in intLastField.
        If Not IsDate(umeDatEroeffnung.Value) Then
            umeDatEroeffnung.Value = Nothing
        End If
        intLastField = sender.tabindex
    End Sub


End Class
