' Handles the buttons and grid clicks on the address form that reach the address's projects,
' contact persons, sub-addresses and address groups. Creating a project inserts a mProjekte row
' whose code is the address's search key, after checking that no project already uses that code.
' Opening projects gathers every project linked to the address, fills the shared comma-separated
' gstrProjekteId, and opens a project window preset to the single code or to "**DIVERSE**". Grid
' row choice relies on the shared gIntRow/gIntAnzahl fields, which the address picker handler
' saves and restores. The remaining handlers open modal editors, load the chosen row into page
' fields, then mark pages changed or save and lock them.
Imports System.Data.SqlClient
Imports GemBox
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmAdressen
    Inherits System.Windows.Forms.Form

#Region "mProjekte"

    ''' <summary>
    ''' Creates a default project for the current address. It needs a saved address, because
    ''' intAdressenId below 0 means unsaved. It also needs DatenUeberpruefung to pass and a
    ''' non-blank search key. Otherwise it stops before touching the database.
    ''' </summary>
    Private Sub btnProErstellen_Click(sender As Object, e As EventArgs) Handles btnProErstellen.Click

        Dim strText As String
        Dim strSelect As String
        ' The timestamp is taken once, at the start, and later written as UpdatedDate.
        Dim strDateTime As String = DateTime.Now
        Dim intWaehrungId As Integer

        If intAdressenId < 0 Then
            MsgBox("Bitte zuerst Adresse speichern!", MsgBoxStyle.Critical, "NORRATIA")
            Exit Sub
        End If

        'Selektion
        If DatenUeberpruefung() = False Then
            Exit Sub
        End If

        ' A blank search key stops here silently, because it would become an empty ProjekteCode.
        If txtSuchschluessel.Text.ToUpper.Trim.Length = 0 Then
            Exit Sub
        End If

        ' ProjekteId is the first column, so ExecuteScalar below returns the id of a row that
        ' already has this code.
        strSelect = "SELECT " & "ProjekteId" & ", " & "ProjekteCode" & _
                    " from mProjekte where ProjekteCode = @SuchCode "

        ' Only the MSSQL branch does any work; for any other myDatabase value the click has no
        ' effect.
        If myDatabase = "MSSQL" Then
            Dim myDbConnection As New SqlConnection
            Dim myDbCommand As New SqlCommand
            Dim myDbCommand2 As New SqlCommand
            myDbConnection.ConnectionString = myConnectionString
            myDbConnection.Open()

            myDbCommand2.Connection = myDbConnection
            myDbCommand2.CommandText = strSelect
            myDbCommand2.Parameters.AddWithValue("@SuchCode", txtSuchschluessel.Text.ToUpper.Trim)

            Try
                ' When no project has the code, ExecuteScalar returns Nothing, which the
                ' late-bound comparison treats as not greater than 0. An existing id such as 17
                ' makes it true, and the user is warned instead of getting a duplicate.
                If myDbCommand2.ExecuteScalar > 0 Then
                    Refresh()
                    MsgBox(gProjektBezeichnungEZ & " mit diesem Suchschlüssel bereits vorhanden!", MsgBoxStyle.Exclamation, "NORRATIA")
                    myDbConnection.Close()
                    Exit Sub
                End If
                ' The currency id for gLeitWaehrung is looked up inside this Try, so a failure
                ' here closes the connection before the exception is rethrown to the caller.
                intWaehrungId = WaehrungIdLesen(gLeitWaehrung)
            Catch
                myDbConnection.Close()
                Throw
            End Try

            'Insert
            strText = "Insert Into " & "mProjekte" & " (" _
                      & "FirmaId" & "," _
                      & "ProjekteCode" & "," _
                      & "AdressenId" & "," _
                      & "ProjekteNummer" & "," _
                      & "PersonenKonto" & "," _
                      & "FibuKonto" & "," _
                      & "Bemerkungen1" & "," _
                      & "Bemerkungen2" & "," _
                      & "Bemerkungen3" & "," _
                      & "Bemerkungen4" & "," _
                      & "Bemerkungen5" & "," _
                      & "Bemerkungen6" & "," _
                      & "RapportJahr" & "," _
                      & "ProjekteGruppen" & ","
            ' The column list is built in chunks, and the Values list below repeats the same order
            ' with "@" prefixes. A column added to one list must be added to the other at the same
            ' position, and must also get a parameter.
            strText = strText _
                      & "AnsatzNummer" & "," _
                      & "AnsatzBetrag" & "," _
                      & "Budget" & "," _
                      & "BudgetStd" & "," _
                      & "Limite" & "," _
                      & "LimiteStd" & ","
            strText = strText _
                      & "MWSTBerechnen" & "," _
                      & "Gesperrt" & "," _
                      & "RabattRechnungen" & "," _
                      & "RabattLeistungen" & "," _
                      & "LeistungenGruppenId" & ", " _
                      & "WaehrungId" & ", " _
                      & "UpdatedBy" & "," _
                      & "UpdatedDate" & "," _
                      & "Status)" _
                      & " Values (" _
                      & "@" & "FirmaId" & "," _
                      & "@" & "ProjekteCode" & "," _
                      & "@" & "AdressenId" & "," _
                      & "@" & "ProjekteNummer" & "," _
                      & "@" & "PersonenKonto" & "," _
                      & "@" & "FibuKonto" & "," _
                      & "@" & "Bemerkungen1" & "," _
                      & "@" & "Bemerkungen2" & "," _
                      & "@" & "Bemerkungen3" & "," _
                      & "@" & "Bemerkungen4" & "," _
                      & "@" & "Bemerkungen5" & "," _
                      & "@" & "Bemerkungen6" & "," _
                      & "@" & "RapportJahr" & "," _
                      & "@" & "ProjekteGruppen" & ","
            strText = strText _
                      & "@" & "AnsatzNummer" & "," _
                      & "@" & "AnsatzBetrag" & "," _
                      & "@" & "Budget" & "," _
                      & "@" & "BudgetStd" & "," _
                      & "@" & "Limite" & "," _
                      & "@" & "LimiteStd" & ","
            strText = strText _
                      & "@" & "MWSTBerechnen" & "," _
                      & "@" & "Gesperrt" & "," _
                      & "@" & "RabattRechnungen" & "," _
                      & "@" & "RabattLeistungen" & "," _
                      & "@" & "LeistungenGruppenId" & "," _
                      & "@" & "WaehrungId" & "," _
                      & "@" & "UpdatedBy" & "," _
                      & "@" & "UpdatedDate" & "," _
                      & "@" & "Status" & ")"

            Try
                'Daten Parameterzuordnung

                myDbCommand.Connection = myDbConnection
                myDbCommand.CommandText = strText

                myDbCommand.Parameters.Add("@" & "FirmaId", SqlDbType.Int, 0, "FirmaId").Value = gFirma
                ' The code is saved trimmed and upper-cased through fncText, matching the
                ' upper-cased value the duplicate check searched for.
                myDbCommand.Parameters.Add("@" & "ProjekteCode", SqlDbType.VarChar, 50, "ProjekteCode").Value = fncText(txtSuchschluessel.Text.Trim.ToUpper)
                myDbCommand.Parameters.Add("@" & "AdressenId", SqlDbType.Int, 0, "AdressenId").Value = intAdressenId
                myDbCommand.Parameters.Add("@" & "ProjekteNummer", SqlDbType.VarChar, 10, "ProjekteNummer").Value = ""
                myDbCommand.Parameters.Add("@" & "PersonenKonto", SqlDbType.Int, 0, "PersonenKonto").Value = 0
                myDbCommand.Parameters.Add("@" & "FibuKonto", SqlDbType.Int, 0, "FibuKonto").Value = 0
                myDbCommand.Parameters.Add("@" & "Bemerkungen1", SqlDbType.VarChar, 50, "Bemerkungen1").Value = ""
                myDbCommand.Parameters.Add("@" & "Bemerkungen2", SqlDbType.VarChar, 50, "Bemerkungen2").Value = ""
                myDbCommand.Parameters.Add("@" & "Bemerkungen3", SqlDbType.VarChar, 50, "Bemerkungen3").Value = ""
                myDbCommand.Parameters.Add("@" & "Bemerkungen4", SqlDbType.VarChar, 50, "Bemerkungen4").Value = ""
                myDbCommand.Parameters.Add("@" & "Bemerkungen5", SqlDbType.VarChar, 50, "Bemerkungen5").Value = ""
                myDbCommand.Parameters.Add("@" & "Bemerkungen6", SqlDbType.VarChar, 50, "Bemerkungen6").Value = ""
                myDbCommand.Parameters.Add("@" & "RapportJahr", SqlDbType.VarChar, 4, "RapportJahr").Value = ""
                ' This fills the whole 40-character column with dots.
                myDbCommand.Parameters.Add("@" & "ProjekteGruppen", SqlDbType.VarChar, 40, "ProjekteGruppen").Value = "........................................"

                ' AnsatzNummer starts at 1, while the amounts, budgets, limits and discounts all
                ' start at 0.
                myDbCommand.Parameters.Add("@" & "AnsatzNummer", SqlDbType.Int, 0, "AnsatzNummer").Value = 1
                myDbCommand.Parameters.Add("@" & "AnsatzBetrag", SqlDbType.Float, 0, "AnsatzBetrag").Value = 0
                myDbCommand.Parameters.Add("@" & "Budget", SqlDbType.Float, 0, "Budget").Value = 0
                myDbCommand.Parameters.Add("@" & "BudgetStd", SqlDbType.Float, 0, "BudgetStd").Value = 0
                myDbCommand.Parameters.Add("@" & "Limite", SqlDbType.Float, 0, "Limite").Value = 0.0
                myDbCommand.Parameters.Add("@" & "LimiteStd", SqlDbType.Float, 0, "LimiteStd").Value = 0

                ' The flags are stored as one-character strings, and "0" is the value written for
                ' each new project.
                myDbCommand.Parameters.Add("@" & "MWSTberechnen", SqlDbType.VarChar, 1, "MWSTberechnen").Value = "0"
                myDbCommand.Parameters.Add("@" & "Gesperrt", SqlDbType.VarChar, 1, "Gesperrt").Value = "0"
                myDbCommand.Parameters.Add("@" & "RabattRechnungen", SqlDbType.Float, 0, "RabattRechnungen").Value = 0
                myDbCommand.Parameters.Add("@" & "RabattLeistungen", SqlDbType.Float, 0, "RabattLeistungen").Value = 0
                myDbCommand.Parameters.Add("@" & "LeistungenGruppenId", SqlDbType.Int, 0, "LeistungenGruppenId").Value = 0
                myDbCommand.Parameters.Add("@" & "WaehrungId", SqlDbType.Int, 0, "WaehrungId").Value = intWaehrungId
                myDbCommand.Parameters.Add("@" & "Updatedby", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                myDbCommand.Parameters.Add("@" & "UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strDateTime
                myDbCommand.Parameters.Add("@" & "Status", SqlDbType.VarChar, 1, "Status").Value = "0"
                myDbCommand.ExecuteNonQuery()

                MsgBox(gProjektBezeichnungEZ & " wurde erstellt!", MsgBoxStyle.Information, "NORRATIA")
            Catch ex As System.Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
            End Try
            myDbConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Collects the projects of the address and opens a project window for them. The lookup joins
    ''' on mAdressen.Suchschluessel, not on intAdressenId, so it uses the text currently in
    ''' txtSuchschluessel.
    ''' </summary>
    Private Sub btnProBearbeiten_Click(sender As Object, e As EventArgs) Handles btnProBearbeiten.Click
        System.Windows.Forms.Cursor.Current = Cursors.AppStarting

        Dim strCode As String
        Dim strText As String
        Dim strSelect As String
        Dim intI As Integer = 0

        '17.04.2015 Berechne, ob zur Adresse eine oder mehrere Projekte definiert wurden. Wenn Mehrere, dann Anzeige '**DIVERSE**'
        strText = ""
        strCode = ""
        strSelect = "Select ProjekteCode, ProjekteId From mProjekte inner join mAdressen on mAdressen.AdressenID = mProjekte.AdressenID "
        strSelect = strSelect & "where mAdressen.Suchschluessel = @Suchschluessel"

        If myDatabase = "MSSQL" Then
            Dim myDbReader As SqlDataReader
            Dim myDbConnection As New SqlConnection
            Dim myDbCommand As New SqlCommand
            myDbConnection.ConnectionString = myConnectionString
            myDbConnection.Open()

            myDbCommand.Connection = myDbConnection
            myDbCommand.CommandText = strSelect
            myDbCommand.Parameters.AddWithValue("@Suchschluessel", txtSuchschluessel.Text.Trim.ToUpper)
            myDbReader = myDbCommand.ExecuteReader
            ' The shared gstrProjekteId is cleared before the loop, so it holds only the ids from
            ' this lookup.
            gstrProjekteId = ""

            While myDbReader.Read()
                If IsDBNull(myDbReader(0)) = False Then
                    ' strCode keeps only the first non-null code read, and it is used when exactly
                    ' one project exists.
                    If intI <= 0 Then
                        strCode = myDbReader(0)
                    End If
                    ' The message lists at most six codes, and a seventh adds "..." once. For
                    ' example, 8 projects give six "- code" lines plus "..." while intI still
                    ' counts to 8.
                    If intI < 6 Then
                        strText = strText & "- " & myDbReader(0)
                        strText = strText & vbCr
                    ElseIf intI = 6 Then
                        strText = strText & "..."
                    End If
                    intI = intI + 1
                End If
                If IsDBNull(myDbReader(1)) = False Then
                    ' Ids are collected even when their code is null. For ids 5 and 9 this builds
                    ' "5,9," and the trailing comma is cut below to give "5,9".
                    gstrProjekteId = gstrProjekteId & myDbReader(1) & ","
                End If
            End While
            If gstrProjekteId.Trim.Length > 0 Then
                gstrProjekteId = Strings.Left(gstrProjekteId, gstrProjekteId.Length - 1)
            End If

            myDbReader.Close()
            myDbConnection.Close()
            ' The list is shown only when there is more than one project; a single project opens
            ' without a message.
            If intI > 1 Then
                MsgBox(intI & " " & gProjektBezeichnungMZ & " zur Adresse gefunden: " & vbCr & strText, MsgBoxStyle.Exclamation, "NORRATIA")
            End If

            'Projekt suchen
            'Neues Projekt-Fenster öffnen
            Dim frmPro = New frmProjekte

            ' The project window opens as a non-modal child of the same MDI parent, and its search
            ' text is filled after Show.
            frmPro.MdiParent = MdiParent
            frmPro.Show()

            'SuchText übergeben
            If intI > 1 Then
                ' "**DIVERSE**" is set when more than one project code was read.
                ' Otherwise strCode is used.
                frmPro.txtProjektCode.Text = "**DIVERSE**"
            Else
                ' With no non-null code read, the user is told and the window opens with an empty
                ' project code.
                If strCode.Trim = "" Then
                    MsgBox("Keine " & gProjektBezeichnungMZ & " zu dieser Adresse definiert!", MsgBoxStyle.Information, "NORRATIA")
                    frmPro.txtProjektCode.Text = ""
                Else
                    frmPro.txtProjektCode.Text = strCode
                End If
            End If

            'Refresh
            frmPro.GitterFormatieren()
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens the contact persons for this address as a modal dialog owned by this form. The cursor
    ''' is reset before ShowDialog because the call blocks until the dialog closes, and the dialog
    ''' is disposed afterwards.
    ''' </summary>
    Private Sub btnAnsprechpersonen_Click(sender As Object, e As EventArgs) Handles btnAnsprechpersonen.Click

        Dim fAdrAP As frmAdressenAnsprechpersonen

        System.Windows.Forms.Cursor.Current = Cursors.AppStarting
        fAdrAP = New frmAdressenAnsprechpersonen
        fAdrAP.TopMost = True
        fAdrAP.intAdressenId = intAdressenId

        System.Windows.Forms.Cursor.Current = Cursors.Default
        fAdrAP.ShowDialog(Me)
        fAdrAP.Dispose()

    End Sub

    ''' <summary>
    ''' Picks the active address row, loads it with DatenLesen, and then runs the project-opening
    ''' handler. gIntRow is a shared field, so without a selected row it keeps its earlier value.
    ''' </summary>
    Private Sub btnProjekte_Click(sender As Object, e As EventArgs) Handles btnProjekte.Click
        'Eines der Projekte markieren
        Dim strCode As String = ""

        gIntAnzahl = DataGridAdressen.BindingContext(DataGridAdressen.DataSource, DataGridAdressen.DataMember).Count
        If DataGridAdressen.Selected.Rows.Count > 0 Then
            If IsNothing(DataGridAdressen.ActiveRow) = False Then
                gIntRow = DataGridAdressen.ActiveRow.Index
            End If
        End If

        ' When rows exist but no valid row is known, the first row is used.
        If gIntAnzahl > 0 And gIntRow < 0 Then
            gIntRow = 0
        End If

        If gIntRow >= 0 And gIntRow < gIntAnzahl Then
            ' Column 1 of the row supplies the code passed to DatenLesen. An out-of-range row
            ' leaves strCode empty and resets gIntRow to 0.
            strCode = DataGridAdressen.DisplayLayout.Rows(gIntRow).Cells(1).Value
        Else
            gIntRow = 0
        End If

        DatenLesen(strCode)

        ' The project lookup that follows searches by the current txtSuchschluessel text.
        Me.btnProBearbeiten_Click(sender, e)

    End Sub


#End Region

#Region "mAdressenUnter"

    Private Sub btnAdresse5_Click(sender As Object, e As EventArgs) Handles btnAdresse5.Click

        System.Windows.Forms.Cursor.Current = Cursors.AppStarting
        Dim fAdrWahl As New frmAdressenWahl
        Dim intRow As Integer = gIntRow ' the picker and the address form its Neu opens move this form's row
        fAdrWahl.TopMost = True
        System.Windows.Forms.Cursor.Current = Cursors.Default
        ' Only on OK is page 5 marked changed, the picked id stored as intUnterId, and the label
        ' filled from AdressenLesen. Cancel leaves all of these unchanged.
        If fAdrWahl.ShowDialog(Me) = DialogResult.OK Then
            Seite5Geaendert()
            intUnterId = fAdrWahl.intAdrWahlId
            lbAdresse.Text = AdressenLesen(intUnterId, False, False, False)
        End If

        fAdrWahl.Dispose()
        ' gIntRow is restored after either dialog result.
        gIntRow = intRow

    End Sub


    ''' <summary>
    ''' Confirms the selected address by delegating to the double-click handler, but only for a row
    ''' inside the bound row count.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        'Eines der Projekte markieren
        Dim intRow As Integer
        Dim intAnz As Integer = DataGridAdressen.BindingContext(DataGridAdressen.DataSource, DataGridAdressen.DataMember).Count
        If DataGridAdressen.Selected.Rows.Count > 0 Then
            If IsNothing(DataGridAdressen.ActiveRow) = False Then
                intRow = DataGridAdressen.ActiveRow.Index
            End If
        End If

        If intRow < 0 And intAnz > 0 Then
            intRow = 0
            ' When falling back to the first row, it is scrolled into view and selected so the
            ' double-click handler sees it.
            DataGridAdressen.ActiveRowScrollRegion.ScrollRowIntoView(DataGridAdressen.Rows(0))
            DataGridAdressen.Rows(0).Selected = True
        End If

        If intRow >= 0 And intRow < intAnz Then
            DataGridAdressen_DoubleClick(sender, e)
        Else
            MsgBox("Bitte eine Adresse wählen!", MsgBoxStyle.Exclamation, "NORRATIA")
        End If

    End Sub

    ''' <summary>
    ''' Loads the sub-address at the current cell's row into the page-5 fields and switches to edit
    ''' mode. Column 2 of the grid holds the id passed to DatenLesen5.
    ''' </summary>
    Private Sub btnChange5_Click(sender As Object, e As EventArgs) Handles btnChange5.Click

        System.Windows.Forms.Cursor.Current = Cursors.AppStarting
        Dim intAnz As Integer
        Dim intRow As Integer
        Dim intCode As Integer

        intAnz = DataGridUnterAdressen.BindingContext(DataGridUnterAdressen.DataSource, DataGridUnterAdressen.DataMember).Count
        intRow = DataGridUnterAdressen.CurrentCellAddress.Y

        If intRow >= 0 And intRow < intAnz Then
            intCode = DataGridUnterAdressen(2, intRow).Value
            DatenLesen5(intCode)
            ' The code is remembered upper-cased from txtCode5 after loading, so it reflects the
            ' loaded record rather than the grid text.
            strUnterAdressenCode = txtCode5.Text.Trim.ToUpper
            Seite5Geaendert()
            strModeA = "Edit"
        Else
            MsgBox("Bitte Adresse wählen!", MsgBoxStyle.Exclamation, "NORRATIA")
        End If

    End Sub

    ''' <summary>
    ''' Opens the address-group editor for the current group row and refreshes the grid after OK.
    ''' </summary>
    Private Sub btnChange6_Click(sender As Object, e As EventArgs) Handles btnChange6.Click
        Dim strCode As String
        Dim intAnz As Integer
        Dim intRow As Integer
        Dim fAdrGruppen As frmAdressenGruppen

        intAnz = DataGridAdressenGruppen.BindingContext(DataGridAdressenGruppen.DataSource, DataGridAdressenGruppen.DataMember).Count
        intRow = DataGridAdressenGruppen.CurrentCellAddress.Y


        ' An out-of-range row falls back to row 0 when groups exist. With an empty grid the user
        ' is warned and the handler exits.
        If intRow >= 0 And intRow < intAnz Then
        Else
            If intRow < 0 And intAnz > 0 Then
                intRow = 0
            Else
                MsgBox("Bitte eine Adressgruppe wählen!", MsgBoxStyle.Exclamation, "NORRATIA")
                Exit Sub
            End If

        End If

        If intRow >= 0 And intRow < intAnz Then
            System.Windows.Forms.Cursor.Current = Cursors.AppStarting
            ' Column 1 holds the group code, which the editor uses in DatenLesen to load the
            ' record.
            strCode = DataGridAdressenGruppen(1, intRow).Value
            ' This form's DialogResult is kept at None around the child dialog, so no pending
            ' result closes this form if it is itself shown modally.
            Me.DialogResult = DialogResult.None
            fAdrGruppen = New frmAdressenGruppen
            fAdrGruppen.strCode = strCode
            fAdrGruppen.ToolStripStatusLabel1.Text = "Ändern"
            fAdrGruppen.DatenLesen()
            System.Windows.Forms.Cursor.Current = Cursors.Default

            If fAdrGruppen.ShowDialog(Me) = DialogResult.OK Then
                PopulateAdressengruppen()
                ' After repopulating, the edited code is selected again, because the reload
                ' rebuilds the rows.
                ZeileMarkierenAdressenGruppen(strCode)
            End If

            fAdrGruppen.Dispose()
            Me.DialogResult = DialogResult.None
        Else
            MsgBox("Bitte zuerst eine Gruppe wählen!", MsgBoxStyle.Exclamation, "NORRATIA")
        End If

    End Sub

    ''' <summary>
    ''' Only empties both search boxes; this handler runs no query itself.
    ''' </summary>
    Private Sub btnAlle6_Click(sender As Object, e As EventArgs) Handles btnAlle6.Click

        txtSucheCode.Text = ""
        txtSucheText.Text = ""

    End Sub


#End Region

#Region "mAdressenGruppe"


    ''' <summary>
    ''' Passes the address's current groups as a string to the group picker, with an empty search
    ''' key. On OK it takes the edited string back, re-reads the groups, refreshes the list and
    ''' marks page 1 changed.
    ''' </summary>
    Private Sub btnAdresse_Click(sender As Object, e As EventArgs) Handles btnAdresse.Click
        'Funktionsaufruf
        System.Windows.Forms.Cursor.Current = Cursors.AppStarting
        ' The string is rebuilt from the current state before the dialog opens. It is overwritten
        ' again only on OK.
        strAdressGruppen = AdressGruppenZuString()

        Dim fAdrGrup = New frmAdressgruppen

        fAdrGrup.strPAdrgru = strAdressGruppen
        fAdrGrup.strPSuchschluessel = ""
        System.Windows.Forms.Cursor.Current = Cursors.Default
        If fAdrGrup.ShowDialog(Me) = DialogResult.OK Then
            strAdressGruppen = fAdrGrup.strPAdrgru
            AdressenGruppenLesen(strAdressGruppen)
            lbAdressgruppen.Refresh()
            Seite1Geaendert()
        End If
        fAdrGrup.Dispose()

    End Sub


#End Region

#Region "DataGridUnterAdressen"

    ''' <summary>
    ''' Loads the clicked sub-address into page 5 without entering edit mode. A blank key in column
    ''' 2 is skipped, and other keys are converted with CInt.
    ''' </summary>
    Private Sub DataGridUnterAdressen_Click(sender As Object, e As EventArgs)

        Dim intAnz As Integer
        Dim intRow As Integer
        Dim strSchluessel As String

        intAnz = DataGridUnterAdressen.BindingContext(DataGridUnterAdressen.DataSource, DataGridUnterAdressen.DataMember).Count
        intRow = DataGridUnterAdressen.CurrentCellAddress.Y
        If intRow >= 0 And intRow < intAnz Then
            strSchluessel = DataGridUnterAdressen(2, intRow).Value
            If strSchluessel.Trim.Length > 0 Then
                DatenLesen5(CInt(strSchluessel))
            End If
        End If
    End Sub

    ''' <summary>
    ''' A double-click behaves like the change button, so it also sets strModeA to "Edit".
    ''' </summary>
    Private Sub DataGridUnterAdressen_DoubleClick(sender As Object, e As EventArgs)
        btnChange5_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Saves page 2 first and then locks its fields, so the lock applies to the saved values.
    ''' </summary>
    Private Sub btnSpeichern2_Click(sender As Object, e As EventArgs) Handles btnSpeichern2.Click

        DatenSpeichern2()
        Seite2Sperren()

    End Sub

    ''' <summary>
    ''' Saves page 3 and then locks it, in the same order as page 2.
    ''' </summary>
    Private Sub btnSpeichern3_Click(sender As Object, e As EventArgs) Handles btnSpeichern3.Click

        DatenSpeichern3()
        Seite3Sperren()

    End Sub

#End Region

End Class
