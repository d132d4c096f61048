' Manages two grids on the employee form: a list of Sollzeit codes with twelve month columns and a
' total, and one employee's rows per Geschäftsjahr (Soll-Ist). New, change and copy buttons open
' modal dialogs (frmSollzeit or frmMitarbeiterSollIst). After OK, the grid is reloaded and the
' affected row is found again by its code or year through the ZeileMarkieren helpers. Deletes and
' the Soll-Ist query run against SQL Server only when myDatabase is "MSSQL", and the "Pervasive"
' branches do nothing. The code shares form state: bolChange, bolFormatSollIst, intMitarbeiterId,
' strModeM, gFirma and myConnectionString. The Format methods address columns by position, so they
' must run after data is bound.
Imports System.Data.SqlClient

Partial Public Class frmMitarbeiter
    Inherits System.Windows.Forms.Form

    'Tab Sollzeiten

    'grids

#Region "Form Layout"

#Region "Sub Format Sollzeit-Grid"

    ''' <summary>
    ''' Sets headers, widths and alignment by column position, so it assumes the bound table
    ''' delivers an id, the code, twelve months and a total in that order. The ColumnCount guard
    ''' lets it run without error before any data source is bound.
    ''' </summary>
    Private Sub FormatSollZeitGrid()

        With DataGridSollZeit
            If DataGridSollZeit.ColumnCount > 0 Then
                .Columns(0).Visible = False

                .Columns(1).HeaderText = "Code"
                .Columns(1).Width = 70

                .Columns(2).HeaderText = "Januar"
                .Columns(2).Width = 60
                .Columns(3).HeaderText = "Februar"
                .Columns(3).Width = 60
                .Columns(4).HeaderText = "März"
                .Columns(4).Width = 60
                .Columns(5).HeaderText = "April"
                .Columns(5).Width = 60
                .Columns(6).HeaderText = "Mai"
                .Columns(6).Width = 60
                .Columns(7).HeaderText = "Juni"
                .Columns(7).Width = 60
                .Columns(8).HeaderText = "Juli"
                .Columns(8).Width = 60
                .Columns(9).HeaderText = "August"
                .Columns(9).Width = 60
                .Columns(10).HeaderText = "September"
                .Columns(10).Width = 60
                .Columns(11).HeaderText = "Oktober"
                .Columns(11).Width = 60
                .Columns(12).HeaderText = "November"
                .Columns(12).Width = 60
                .Columns(13).HeaderText = "Dezember"
                .Columns(13).Width = 60
                .Columns(14).HeaderText = "Total"
                .Columns(14).Width = 60

                Dim intCol As Integer
                ' Columns 2 to 14 are the twelve months plus the total. Format "n" shows them with
                ' group separators and the culture's default number of decimals.
                For intCol = 2 To 14
                    .Columns(intCol).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns(intCol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns(intCol).DefaultCellStyle.Format = "n"
                Next
            End If
        End With
    End Sub
#End Region

#End Region

#Region "Funktionen Allgemein"

#Region "Sub txtCode_TextChanged"

    ''' <summary>
    ''' Reloads the grid only while bolChange is True. When it is False, changes to txtCode leave
    ''' the grid as it is.
    ''' </summary>
    Private Sub txtCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCode.ValueChanged
        If bolChange Then PopulateSollZeitGrid()
    End Sub

#End Region

#End Region

#Region "Funktionen Sollzeiten"

#Region "Sub btnNeu2_Click"

    ''' <summary>
    ''' Opens frmSollzeit with an empty search key and cleared fields in "Neu" mode. On OK, it
    ''' reloads the grid and selects the row whose code was typed in the dialog.
    ''' </summary>
    Private Sub btnNeu2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu2.Click
        'Neue Sollzeit erfassen
        Cursor.Current = Cursors.AppStarting

        Dim dlg As New frmSollzeit
        Dim strCode As String

        With dlg
            .strSuche = ""
            .ToolStripStatusLabel1.Text = "Neu"
            .DatenLoeschen()

            Cursor.Current = Cursors.Default
            If .ShowDialog(Me) = DialogResult.OK Then
                PopulateSollZeitGrid()
                ' The new code is read from the dialog's text box before Dispose further down,
                ' because the dialog's controls are released by Dispose.
                strCode = .txtCode.Text

                ZeileMarkierenSollZeit(strCode)
            End If
            .Dispose()
        End With
    End Sub
#End Region

#Region "Sub btnChange2_Click"
    Private Sub btnChange2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange2.Click
        'Sollzeit ändern

        Cursor.Current = Cursors.AppStarting

        Dim dlg As frmSollzeit
        Dim intCurrentRow As Integer
        Dim strCode As String

        ' The row count comes from the binding manager of the grid's data source, so it counts
        ' bound rows rather than grid rows.
        Dim intRowCount As Integer = DataGridSollZeit.BindingContext(DataGridSollZeit.DataSource, DataGridSollZeit.DataMember).Count

        intCurrentRow = DataGridSollZeit.CurrentCellAddress.Y

        ' Picks the row to edit. A valid current row is used as is. With no current cell (Y = -1)
        ' but, for example, 5 bound rows, row 0 is used. An empty grid gets a message and the
        ' method returns.
        If intCurrentRow >= 0 And intCurrentRow < intRowCount Then                  'OK
            'do nothing
        ElseIf intCurrentRow < 0 And intRowCount > 0 Then                           ' keine Zeile gewählt, aber es hat mehr als eine Zeile: d.h. select row 0
            intCurrentRow = 0
        Else
            MsgBox("Bitte eine Sollzeit wählen!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "SIEMI")
            Exit Sub
        End If

        If intCurrentRow >= 0 Then
            ' Column 1 holds the code. It is the search key for DatenLesen and is used again after
            ' the reload. If the code is changed in the dialog, the old code is no longer found,
            ' and ZeileMarkierenSollZeit falls back to the first row.
            strCode = CType(DataGridSollZeit.Item(1, intCurrentRow).Value, String)
            dlg = New frmSollzeit
            dlg.TopMost = True
            dlg.strSuche = strCode
            dlg.DatenLesen()
            dlg.ToolStripStatusLabel1.Text = "Ändern"

            Cursor.Current = Cursors.Default
            If dlg.ShowDialog(Me) = DialogResult.OK Then                        'DlgResult wird von ButtonOK gesetzt
                PopulateSollZeitGrid()
                ZeileMarkierenSollZeit(strCode)
            End If

            dlg.Dispose()
        End If
    End Sub
#End Region

#Region "Sub btnCopy2_Click"

    ''' <summary>
    ''' Copies a Sollzeit by loading the selected code's values into a "Neu" dialog.
    ''' </summary>
    Private Sub btnCopy2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy2.Click
        'Sollzeit kopieren

        Cursor.Current = Cursors.AppStarting

        Dim dlg As frmSollzeit
        Dim intCurrentRow As Integer
        Dim strCode As String

        Dim intRowCount As Integer = DataGridSollZeit.BindingContext(DataGridSollZeit.DataSource, DataGridSollZeit.DataMember).Count

        intCurrentRow = DataGridSollZeit.CurrentCellAddress.Y

        If intCurrentRow >= 0 And intCurrentRow < intRowCount Then
            'ok
        ElseIf intCurrentRow < 0 And intRowCount > 0 Then                           ' keine Zeile gewählt, aber es hat mehr als eine Zeile: d.h. select row 0
            intCurrentRow = 0
        Else
            MsgBox("Bitte eine Sollzeit wählen!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "SIEMI")
            Exit Sub
        End If

        If intCurrentRow >= 0 Then
            dlg = New frmSollzeit
            With dlg
                strCode = CType(DataGridSollZeit.Item(1, intCurrentRow).Value, String)
                .strSuche = strCode
                .ToolStripStatusLabel1.Text = "Neu"
                ' The order matters: DatenLesen needs strSuche set to the source code. Only
                ' afterwards are strSuche and intSollZeitId2 reset, so the loaded field values
                ' stay in the dialog while its search key and id are cleared.
                .DatenLesen()

                .strSuche = ""
                .intSollZeitId2 = 0

                Cursor.Current = Cursors.Default
                If .ShowDialog(Me) = DialogResult.OK Then                       'DlgResult wird von ButtonOK gesetzt
                    PopulateSollZeitGrid()
                    ' The row to select is the code typed for the copy, not the source code
                    ' captured above.
                    strCode = .txtCode.Text
                    ZeileMarkierenSollZeit(strCode)
                End If

                .Dispose()
            End With
        End If
    End Sub
#End Region

#Region "Sub btnAlle2_Click"
    ''' <summary>
    ''' Clears the code filter and reloads explicitly, so the full list appears even when bolChange
    ''' is False.
    ''' </summary>
    Private Sub btnAlle2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlle2.Click
        txtCode.Text = ""
        PopulateSollZeitGrid()
    End Sub
#End Region

#End Region

#Region "Funktionen Soll-Ist"

#Region "Populate Soll-Ist Grid"

#Region "Sub PopulateSollIstGrid"
    ''' <summary>
    ''' Loads the Soll-Ist rows of employee intId, newest Geschäftsjahr first. On the first call it
    ''' places the grid on TabPage2 and sizes, formats and wires it. bolFormatSollIst makes this
    ''' set-up happen only once.
    ''' </summary>
    Public Sub PopulateSollIstGrid(ByVal intId As Integer)

        'Grid befüllen

        If Not bolFormatSollIst Then
            TabPage2.Select()
            TabPage2.Controls.Add(DataGridSollIst)
            DataGridSollIst.Width = txtBemerkung1.Width
            ' The height fills the page below the buttons with a 40 pixel margin. For example, a
            ' page height of 500 and a button Y of 100 give 360.
            DataGridSollIst.Height = Me.TabPage1.Height - btnNeuSI.Location.Y - 40
            DataGridSollIst.Location = New Point(btnNeuSI.Location.X, lblSollZeiten.Location.Y)

            DataGridFormatieren(DataGridSollIst)                                    'Eigenschaften formatieren

            ' The handler is added in code, not by Handles. Without the bolFormatSollIst guard,
            ' each call would add another handler, and one double-click would open the change
            ' dialog several times.
            AddHandler DataGridSollIst.DoubleClick, New EventHandler(AddressOf DataGridSollIst_DoubleClick)
            DataGridSollIst.Show()

            bolFormatSollIst = True
        End If

        If myDatabase = "MSSQL" Then
            Dim sqlConnection1 As New System.Data.SqlClient.SqlConnection
            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()

            ' The column order (id, GJahr, code, Anstellung, Ferien, FerienVJ, Vorjahr) matches
            ' the positions used by FormatSollIstGrid. The left outer join keeps years with no
            ' Sollzeit assigned, with an empty code.
            SqlString = "SELECT mMitarbeiterSollIst.MitarbeiterSollIstId, mMitarbeiterSollIst.GJahr, mSollZeit.SollZeitCode, mMitarbeiterSollIst.Anstellung, mMitarbeiterSollIst.Ferien, mMitarbeiterSollIst.FerienVJ, mMitarbeiterSollIst.Vorjahr FROM mMitarbeiterSollIst INNER JOIN mMitarbeiter ON mMitarbeiterSollIst.MitarbeiterId = mMitarbeiter.MitarbeiterId "
            SqlString += " Left outer JOIN mSollZeit ON mMitarbeiterSollIst.SollZeitId = mSollZeit.SollZeitId"
            ' intId is an Integer, so it is concatenated as digits.
            SqlString += " WHERE mMitarbeiterSollIst.MitarbeiterId = " & intId
            SqlString += " ORDER BY mMitarbeiterSollIst.GJahr Desc"

            Dim cmd As New SqlClient.SqlDataAdapter
            Dim myReader As SqlDataReader

            Dim da1 As SqlDataAdapter = CreateSqlDataAdapter(sqlConnection1)
            da1.SelectCommand.CommandText = SqlString
            myReader = da1.SelectCommand.ExecuteReader
            da1.SelectCommand.Connection.Close()

            Dim dt1 As New DataTable
            ' An invariant locale makes string comparison and sorting inside the DataTable
            ' independent of the user's culture.
            dt1.Locale = Globalization.CultureInfo.InvariantCulture

            ' Fill returns the number of rows added. If the select command's connection is closed,
            ' Fill opens it and closes it again itself.
            Dim number As Integer = da1.Fill(dt1)
            DataGridSollIst.DataSource = dt1

            sqlConnection1.Close()

            FormatSollIstGrid()

            ' With zero rows, change, delete and the grid are disabled, so the change and delete
            ' handlers are not reached from the buttons on an empty list. btnNeuSI stays enabled
            ' either way.
            If number > 0 Then
                btnNeuSIVJ.Enabled = True
                btnChangeSI.Enabled = True
                btnDeleteSI.Enabled = True
                DataGridSollIst.Enabled = True
            Else
                btnNeuSIVJ.Enabled = False
                btnChangeSI.Enabled = False
                btnDeleteSI.Enabled = False
                DataGridSollIst.Enabled = False
            End If

        ElseIf myDatabase = "Pervasive" Then
            'nothing
        End If
    End Sub
#End Region

#End Region

#Region "SubFormat Grid"
    ''' <summary>
    ''' Widths come from intSpaltenSI by the same index as the column. Year and Sollzeit code stay
    ''' left-aligned, and the four numeric columns 3 to 6 are right-aligned and number-formatted.
    ''' </summary>
    Private Sub FormatSollIstGrid()

        With DataGridSollIst
            If DataGridSollIst.ColumnCount > 0 Then
                .Columns(0).Visible = False
                .Columns(1).HeaderText = "Geschäftsjahr"
                .Columns(1).Width = intSpaltenSI(1)
                .Columns(2).HeaderText = "Sollzeit"
                .Columns(2).Width = intSpaltenSI(2)
                .Columns(3).HeaderText = "Anstellung %"
                .Columns(3).Width = intSpaltenSI(3)
                .Columns(4).HeaderText = "Ferien Std."
                .Columns(4).Width = intSpaltenSI(4)
                .Columns(5).HeaderText = "Ferien VJ Std."
                .Columns(5).Width = intSpaltenSI(5)
                .Columns(6).HeaderText = "Gleitzeit VJ Std."
                .Columns(6).Width = intSpaltenSI(6)

                Dim intCol As Integer
                For intCol = 3 To 6
                    .Columns(intCol).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns(intCol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns(intCol).DefaultCellStyle.Format = "n"
                Next
            End If
        End With
    End Sub
#End Region

#Region "Sub Funktionen Soll-Ist"
#Region "Sub btnNeuSI_Click"

    ''' <summary>
    ''' Adds a Soll-Ist year for the current employee. A Soll-Ist row needs intMitarbeiterId, so a
    ''' new employee (strModeM "Neu") must be saved first. Only if DatenSpeichern returns True is
    ''' the record re-read, the mode cleared and the dialog opened.
    ''' </summary>
    Private Sub btnNeuSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeuSI.Click
        'Neue Sollzeit erfassen

        Cursor.Current = Cursors.AppStarting

        Dim bolOk As Boolean
        If strModeM = "Neu" Then                                                'wenn Mitarbeiter neu ist, dann zuerst Datensatz speichern 
            bolOk = False
            If MsgBox("Der neue Mitarbeiter muss zuerst gespeichert werden!" & vbCr &
                      "Soll der Mitarbeiter " & txtKurzzeichen.Text.Trim & " gespeichert werden?", MsgBoxStyle.YesNo) =
                         MsgBoxResult.Yes Then
                If DatenSpeichern() Then
                    bolOk = True
                    DatenLesen((txtKurzzeichen.Text.Trim))                      'mit Filter
                    strModeM = ""
                    Seite1Geaendert()
                End If
            End If

            ' Setting DialogResult to None keeps this form open when it is shown modally and a
            ' result had already been set.
            Me.DialogResult = DialogResult.None
        Else
            bolOk = True
        End If
        If bolOk Then
            Dim dlg As New frmMitarbeiterSollIst
            Dim strGJahr As String

            DatenLesen(txtKurzzeichen.Text.Trim)
            With dlg
                .TopMost = True
                .strGJahr = ""
                ' The dialog receives the employee id read by DatenLesen just above, so a freshly
                ' saved employee's id is used.
                .intMitarbeiterId = intMitarbeiterId
                .DatenLoeschen()
                .ToolStripStatusLabel1.Text = "Neu"

                Cursor.Current = Cursors.Default
                If .ShowDialog(Me) = DialogResult.OK Then               'DlgResult wird auf 'OK' gesetzt
                    PopulateSollIstGrid(intMitarbeiterId)
                    ' The year typed in the dialog selects the new row after the reload.
                    strGJahr = .txtGJahr.Text.Trim()                    'Zeile markieren
                    ZeileMarkierenSollIst(strGJahr)
                    ' btnNeu1 is disabled when AnzMitarbeiterUeberpruefen(False) does not return
                    ' True. Here it is never re-enabled, unlike in btnChangeSI_Click.
                    If Not (AnzMitarbeiterUeberpruefen(False) = True) Then
                        btnNeu1.Enabled = False
                    End If
                End If

                .Dispose()
            End With
        End If

    End Sub
#End Region

#Region "Sub btnChangeSI_Click"

    ''' <summary>
    ''' Edits the selected Soll-Ist year. There is no row-count check here, because
    ''' PopulateSollIstGrid disables this button when the employee has no rows.
    ''' </summary>
    Private Sub btnChangeSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeSI.Click
        'Sollzeit ändern
        Dim intCurrentRow As Integer

        Cursor.Current = Cursors.AppStarting

        intCurrentRow = DataGridSollIst.CurrentCellAddress.Y
        If intCurrentRow < 0 Then intCurrentRow = 0

        Dim strGJahr As String
        If intCurrentRow >= 0 Then
            ' Column 1 is GJahr. Together with intMitarbeiterId, it identifies the record for the
            ' dialog's DatenLesen and the row to select afterwards.
            strGJahr = CType(DataGridSollIst.Item(1, intCurrentRow).Value, String)


            Dim dlg As New frmMitarbeiterSollIst
            With dlg
                .TopMost = True                         'zuoberst auf Bildschirm
                .strGJahr = strGJahr
                .intMitarbeiterId = intMitarbeiterId
                .DatenLesen()
                .ToolStripStatusLabel1.Text = "Ändern"

                Cursor.Current = Cursors.Default
                If .ShowDialog(Me) = DialogResult.OK Then   'DlgResult wird auf 'OK' gesetzt
                    PopulateSollIstGrid(intMitarbeiterId)
                    ZeileMarkierenSollIst(strGJahr)                 'Zeile markieren
                    ' btnNeu1 follows the result of AnzMitarbeiterUeberpruefen(False) in both
                    ' directions after a change.
                    If Not (AnzMitarbeiterUeberpruefen(False) = True) Then
                        btnNeu1.Enabled = False
                    Else
                        btnNeu1.Enabled = True
                    End If
                End If
                .Dispose()
            End With
        End If
    End Sub
#End Region

#End Region

#Region "Funktionen Zeile markieren"
    ''' <summary>
    ''' Double-clicking a grid row does the same as its change button. The Soll-Ist handler is
    ''' attached in PopulateSollIstGrid. The Sollzeit handler has no Handles clause, so it runs only
    ''' where it is attached with AddHandler.
    ''' </summary>
    Private Sub DataGridSollIst_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        btnChangeSI_Click(sender, e)
    End Sub
    Private Sub DataGridSollZeit_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        btnChange2_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Selects the first row whose column 1 equals strCode, or falls back to row 0 when there are
    ''' rows. An empty strCode does nothing. The While loop makes one pass only, because both
    ''' branches set bolGefunden. For example, with codes A, B, C, "B" selects row 1 and "X" selects
    ''' row 0.
    ''' </summary>
    Private Sub ZeileMarkierenSollZeit(ByVal strCode As String)
        If strCode.Length > 0 Then
            Dim bolGefunden As Boolean = False
            While Not bolGefunden
                Dim intRow As Integer
                For intRow = 0 To DataGridSollZeit.BindingContext(DataGridSollZeit.DataSource, DataGridSollZeit.DataMember).Count - 1
                    If strCode = DataGridSollZeit.Item(1, intRow).Value Then
                        ' CurrentCell is set to column 1 because column 0 is hidden, and
                        ' DataGridView rejects an invisible cell as current cell.
                        DataGridSollZeit.CurrentCell = DataGridSollZeit.Rows(intRow).Cells(1)
                        DataGridSollZeit.Rows(intRow).Selected = True
                        bolGefunden = True
                        Exit For
                    End If
                Next
                If Not bolGefunden Then                                     'nicht gefunden: erste Zeile markieren
                    If DataGridSollZeit.BindingContext(DataGridSollZeit.DataSource, DataGridSollZeit.DataMember).Count > 0 Then
                        DataGridSollZeit.CurrentCell = DataGridSollZeit.Rows(0).Cells(1)
                        DataGridSollZeit.Rows(0).Selected = True
                    End If
                    bolGefunden = True
                End If
            End While
        End If
    End Sub

    ''' <summary>
    ''' Same search on the year column of the Soll-Ist grid. An empty strCode, as passed after
    ''' deleting the first row, selects nothing. The fallback selects row 0 without checking the row
    ''' count.
    ''' </summary>
    Private Sub ZeileMarkierenSollIst(ByVal strCode As String)
        If strCode.Length > 0 Then
            Dim bolGefunden As Boolean = False
            While Not bolGefunden
                Dim intRow As Integer
                For intRow = 0 To DataGridSollIst.BindingContext(DataGridSollIst.DataSource, DataGridSollIst.DataMember).Count - 1
                    If strCode = DataGridSollIst.Item(1, intRow).Value Then
                        DataGridSollIst.CurrentCell = DataGridSollIst.Rows(intRow).Cells(1)
                        DataGridSollIst.Rows(intRow).Selected = True
                        bolGefunden = True
                        Exit For
                    End If
                Next
                If Not bolGefunden Then                                     'nicht gefunden: erste Zeile markieren
                    DataGridSollIst.CurrentCell = DataGridSollIst.Rows(0).Cells(1)
                    DataGridSollIst.Rows(0).Selected = True
                    bolGefunden = True
                End If
            End While
        End If
    End Sub

#End Region

#End Region

#Region "**********   Allgemeine Funktionen ***********"

#Region "Sub btnAdresse_Click"
    ''' <summary>
    ''' Sets the global gWoher to "Mitarbeiter" before showing frmAdressen, and resets it to "" only
    ''' on OK. On OK, page 1 is marked changed, the chosen id is kept and lblAdresse shows the text
    ''' from AdressenLesen.
    ''' </summary>
    Private Sub btnAdresse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdresse.Click

        Cursor.Current = Cursors.AppStarting

        Dim dlg As New frmAdressen
        Cursor.Current = Cursors.Default
        gWoher = "Mitarbeiter"
        If dlg.ShowDialog(Me) = DialogResult.OK Then                    'DlgResult wird auf 'OK' gesetzt
            Seite1Geaendert()
            intAdressenId = dlg.intAdressenId
            lblAdresse.Text = AdressenLesen(intAdressenId, True, False, False)
            gWoher = ""
        End If
        dlg.Dispose()
    End Sub
#End Region

#Region "FK: Stopfunktion: True: gestoppt"
    ''' <summary>
    ''' Returns True only when the user chooses Cancel. If btnNeu1 does not show "Speichern", it
    ''' returns False without asking. A failed save returns False, keeps the form open and switches
    ''' to TabPage2.
    ''' </summary>
    Private Function FunkStop() As Boolean
        Dim bolStopp As Boolean = False

        If btnNeu1.Text = "Speichern" Then
            Select Case MsgBox("Änderungen des Mitarbeiters speichern?", MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Yes
                    If DatenSpeichern() Then
                        strModeM = ""
                        Seite1Sperren()
                    Else
                        Me.DialogResult = DialogResult.None         'Ausschalten, sonst geht das Fenster zu
                        TabControl1.SelectedTab = TabPage2
                    End If
                Case MsgBoxResult.No
                    ' With No, changes are dropped by locking page 1 and clearing the mode,
                    ' without saving.
                    Seite1Sperren()                                 'bei Nein: Ändern verwerfen: Seite 1 unsichtbar schalten, Sollist einblenden
                    strModeM = ""
                Case MsgBoxResult.Cancel
                    bolStopp = True
                    TabControl1.SelectedTab = TabPage2
            End Select
        End If

        FunkStop = bolStopp
    End Function
#End Region

#Region "Datensatz selektieren"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' OK does the same as double-clicking the employee grid.
        DataGridMitarbeiter_DoubleClick(sender, e)
    End Sub
    Private Sub btnClose2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose2.Click
        Close()
    End Sub

#End Region

#End Region

#Region "Löschen"

#Region "Sub btnDelete2_Click"
    ''' <summary>
    ''' Deletes the selected Sollzeit code unless a Soll-Ist row still references it. It then
    ''' reloads and selects the code that came before the deleted one in alphabetical order.
    ''' </summary>
    Private Sub btnDelete2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete2.Click
        Dim strCode As String
        Dim strSqlstring As String
        Dim strCodeVorher As String

        Dim bolExist As Boolean
        Dim bolDelete As Boolean = True
        Dim intRowCount As Integer
        Dim intCurrentRow As Integer

        intRowCount = DataGridSollZeit.BindingContext(DataGridSollZeit.DataSource, DataGridSollZeit.DataMember).Count

        intCurrentRow = DataGridSollZeit.CurrentCellAddress.Y

        ' Same row choice as btnChange2_Click: a valid current row is used, row 0 is used when
        ' there is none, and an empty grid gets a message.
        If intCurrentRow >= 0 And intCurrentRow < intRowCount Then
            'ok
        ElseIf intCurrentRow < 0 And intRowCount > 0 Then                           ' keine Zeile gewählt, aber es hat mehr als eine Zeile: d.h. select row 0
            intCurrentRow = 0
        Else
            MsgBox("Bitte eine Sollzeit wählen!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "SIEMI")
            Exit Sub
        End If

        strCode = CType(DataGridSollZeit.Item(1, intCurrentRow).Value, String)
        strCodeVorher = ""

        If MsgBox("Wollen Sie die SollZeit '" & strCode & "' wirklich löschen?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Cursor.Current = Cursors.AppStarting
            If myDatabase = "MSSQL" Then
                Dim sqlConnection1 As New System.Data.SqlClient.SqlConnection
                Dim da1 As New System.Data.SqlClient.SqlDataAdapter
                Dim Cmd1 As New System.Data.SqlClient.SqlCommand
                Dim Cmd2 As New System.Data.SqlClient.SqlCommand
                Dim Cmd3 As New System.Data.SqlClient.SqlCommand

                sqlConnection1.ConnectionString = myConnectionString
                sqlConnection1.Open()
                'Code Vorher suchen
                strSqlstring = "SELECT SollZeitCode FROM mSollZeit "
                ' Finds the code just before strCode in sorted order: the last non-null code read
                ' before the match. For example, with codes A, B, C, deleting B gives A, and
                ' deleting A gives "", so nothing is selected afterwards.
                strSqlstring += " ORDER BY SollZeitCode"
                Try
                    Cmd1.Connection = sqlConnection1
                    Cmd1.CommandText = strSqlstring
                    Dim myReader As SqlDataReader
                    myReader = Cmd1.ExecuteReader()
                    bolExist = False
                    While (Not bolExist) And myReader.Read()
                        If Not myReader.IsDBNull(0) Then

                            If myReader.GetString(0) = strCode Then
                                bolExist = True                     'Code found
                                Exit While
                            End If
                            strCodeVorher = myReader.GetString(0)
                        End If
                    End While
                    myReader.Close()

                Catch ex As System.Exception
                    ' A failing read leaves no previous code, so no row is selected after the
                    ' reload.
                    strCodeVorher = ""
                End Try

                ' The inner join returns an id only when some mMitarbeiterSollIst row uses this
                ' code. ExecuteScalar gives Nothing when there is no row. In the comparison,
                ' Nothing counts as 0, so an unused code passes the check.
                strSqlstring = "SELECT mSollZeit.SollZeitId FROM mSollZeit "
                strSqlstring += " Inner Join mMitarbeiterSollIst on mSollZeit.SollZeitId = mMitarbeiterSollIst.SollZeitId "
                strSqlstring += " WHERE mSollZeit.SollZeitCode = @SollZeitCode"
                Try
                    Cmd2.Connection = sqlConnection1
                    Cmd2.CommandText = strSqlstring
                    Cmd2.Parameters.AddWithValue("@SollZeitCode", strCode)
                    If Cmd2.ExecuteScalar() > 0 Then
                        MsgBox("Sollzeit wird noch verwendet und kann nicht gelöscht werden!",
                                    MsgBoxStyle.Information)
                        bolDelete = False
                    End If
                Catch ex As System.Exception
                    ' If the check itself fails, bolDelete stays True and the delete still runs,
                    ' but no row is selected afterwards.
                    strCodeVorher = ""
                End Try

                If bolDelete Then

                    ' The code is passed as a parameter, and the delete is limited to the current
                    ' company gFirma.
                    strSqlstring = "DELETE FROM mSollZeit Where SollZeitCode = @SollZeitCode"
                    strSqlstring += " AND FirmaId = " & gFirma

                    Try
                        Cmd3.Connection = sqlConnection1
                        Cmd3.CommandText = strSqlstring
                        Cmd3.Parameters.AddWithValue("@SollZeitCode", strCode)
                        Cmd3.ExecuteNonQuery()
                    Catch ex As System.Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                    End Try

                    ' The grid is reloaded even when the delete raised an error, because the
                    ' exception is caught and shown above.
                    PopulateSollZeitGrid()

                    If strCodeVorher.Trim.Length > 0 Then
                        ZeileMarkierenSollZeit(strCodeVorher)
                    End If
                End If

                sqlConnection1.Close()
                sqlConnection1.Dispose()
                ' Formatting is applied again after the reload, since column headers and widths
                ' depend on the bound table.
                FormatSollZeitGrid()
            ElseIf myDatabase = "Pervasive" Then
                'do nothing

            End If
            Cursor.Current = Cursors.Default
        End If

    End Sub

#End Region

#Region "Löschen Soll-Ist"

#Region "Sub btnDeleteSI_Click"
    ''' <summary>
    ''' Deletes one Soll-Ist year of the current employee. It then selects the row that stood above
    ''' the deleted one, which is the next newer year because the grid is sorted newest first.
    ''' </summary>
    Private Sub btnDeleteSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteSI.Click

        Dim intCurrentRow As Integer = DataGridSollIst.CurrentCellAddress.Y
        If intCurrentRow < 0 Then intCurrentRow = 0

        Dim strSqlstring As String

        If intCurrentRow >= 0 Then
            Dim strGJahr As String = CType(DataGridSollIst.Item(1, intCurrentRow).Value, String) 'aktuelle Zeile bleibt markiert, da der vorhergende Eintrag anschliessend wieder markiert wird

            Dim strGJahrVorher As String
            ' For the first row there is no row above it, so "" is kept and nothing is selected
            ' afterwards. For the third row, the second row's year is kept.
            If intCurrentRow > 0 Then
                strGJahrVorher = CType(DataGridSollIst.Item(1, intCurrentRow - 1).Value, String)
            Else
                strGJahrVorher = ""
            End If

            If MsgBox("Wollen Sie die Sollzeiten von '" & txtKurzzeichen.Text & "' für das Geschäftsjahr '" & strGJahr & "' wirklich löschen?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Cursor.Current = Cursors.AppStarting

                ' The year is a parameter. FirmaId and MitarbeiterId narrow the delete to this
                ' company and employee.
                strSqlstring = "DELETE FROM mMitarbeiterSollIst Where GJahr = @GJahr"
                strSqlstring += " AND FirmaId = " & gFirma
                strSqlstring += " AND MitarbeiterId = " & intMitarbeiterId

                If myDatabase = "MSSQL" Then
                    Dim sqlConnection1 As New System.Data.SqlClient.SqlConnection
                    Dim da1 As New System.Data.SqlClient.SqlDataAdapter
                    Dim Cmd2 As New System.Data.SqlClient.SqlCommand

                    sqlConnection1.ConnectionString = myConnectionString
                    sqlConnection1.Open()

                    Try
                        Cmd2.Connection = sqlConnection1
                        Cmd2.CommandText = strSqlstring
                        Cmd2.Parameters.AddWithValue("@GJahr", strGJahr)
                        Cmd2.ExecuteNonQuery()
                    Catch ex As System.Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                    End Try
                    sqlConnection1.Close()
                    sqlConnection1.Dispose()
                ElseIf myDatabase = "Pervasive" Then
                    'do nothing
                End If

                ' strGJahr is reused to hold the short sign passed to DatenLesen, because the
                ' deleted year is no longer needed.
                strGJahr = txtKurzzeichen.Text.Trim
                DatenLesen(strGJahr)
                ZeileMarkierenSollIst(strGJahrVorher)

                Cursor.Current = Cursors.Default
            End If
        End If
    End Sub
#End Region

#End Region

#End Region

End Class
