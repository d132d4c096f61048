' Maintains the employee detail page of the form: it checks input before saving, fills the
' department list, steps through employee records and switches the page between browse, new and
' edit modes. The four navigation handlers each rebuild the same employee query from gFirma, the
' locked-records checkbox, the Kurzzeichen search box, intSortExpression and strSortDirection.
' Each then finds a Kurzzeichen in that result and hands it to DatenLesen. The mode lives in
' strModeM together with the texts of btnNeu1 and btnClose1, and bolChange decides whether a field
' change may switch to edit mode. Tab clicks choose which grid or record is loaded and which
' buttons act as Accept and Cancel, and PopulateSollZeitGrid builds and fills the target-time grid
' on its first use.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Globalization

Partial Public Class frmMitarbeiter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the page may be saved. Only the first missing required input is reported,
    ''' because the address check is an ElseIf. Locking an existing employee gets a further check:
    ''' if a login user still refers to the employee, "Admin" blocks the lock, and for any other
    ''' user the operator must either delete that user or cancel the lock.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim bolReturn As Boolean = True
        Dim LoginUser As String

        'Kurzzeichen eingegeben
        If txtKurzzeichen.Text.Trim.Length = 0 Then
            MsgBox("Bitte Kurzzeichen erfassen!", MsgBoxStyle.Information)
            bolReturn = False
            'Adresse gewählt
        ElseIf intAdressenId = 0 Then
            MsgBox("Bitte Adresse wählen!", MsgBoxStyle.Information)
            bolReturn = False
        End If

        ' This runs only for a saved employee (id above 0) whose locked box is ticked and only
        ' after the basic checks passed; a new or unlocked employee skips the user lookup.
        If intMitarbeiterId > 0 And cbMitarbeiterGesperrt.Checked And bolReturn Then
            'Prüfung ob noch Referenz zu Benutzer 
            LoginUser = ModuleTools.LesenBenutzerMitarbeiter(intMitarbeiterId)

            ' A blank result is treated as no linked user, and the lock is then allowed without
            ' further questions.
            If LoginUser.Trim.Length > 0 Then
                ' Repaints the form so the page is drawn up to date behind the modal message boxes
                ' that follow.
                Refresh()

                If LoginUser = "Admin" Then
                    MsgBox("Mitarbeiter wird als Benutzer 'Administrator' verwendet und kann nicht gesperrt werden!", MsgBoxStyle.Exclamation)
                    bolReturn = False
                    Return bolReturn
                End If

                ' Answering No leaves the user in place and refuses the lock; answering Yes
                ' deletes the user and lets the lock go ahead.
                If MsgBox("Mitarbeiter wird für Benutzer '" & LoginUser & "' noch verwendet! Soll der Benutzer '" & LoginUser & "' gelöscht werden?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    'Benutzer löschen
                    Dim myConn As New SqlConnection
                    Dim myCmd As New SqlCommand

                    myConn.ConnectionString = myConnectionString
                    myConn.Open()

                    ' The user name is passed as a parameter, and every mBenutzer row with that
                    ' name is removed.
                    SqlString = "DELETE FROM mBenutzer Where BenutzerName = @BenutzerName "

                    Try
                        myCmd.Connection = myConn
                        myCmd.CommandText = SqlString
                        myCmd.Parameters.AddWithValue("@BenutzerName", LoginUser)
                        myCmd.ExecuteNonQuery()
                        myCmd.Dispose()
                    Catch exc As Exception
                        bolReturn = False
                        MsgBox("Fehler beim Löschen des Benutzers: " & exc.Message, MsgBoxStyle.Exclamation)
                        myConn.Close()
                        ' Exit Function returns the function's default value, which is False for a
                        ' Boolean, so the caller sees the same result as bolReturn.
                        Exit Function
                    End Try

                    ' After a successful delete, bolReturn is still True, so the save with the
                    ' lock proceeds.
                    myConn.Close()
                Else
                    MsgBox("Mitarbeiter wird für Benutzer '" & LoginUser & "' verwendet und kann nicht gesperrt werden!", MsgBoxStyle.Exclamation)
                    bolReturn = False
                    Return bolReturn
                End If
            End If
        End If
        Return bolReturn
    End Function

    ''' <summary>
    ''' Refills cmbAbteilung with a blank first entry followed by the department names of the
    ''' current firm, in alphabetical order. Only the MSSQL branch does anything; for "Pervasive"
    ''' the combo keeps its old items.
    ''' </summary>
    Private Sub PopulateAbteilung()
        If myDatabase = "MSSQL" Then
            Dim myConn As New SqlConnection
            Dim myCmd As New SqlCommand
            Dim myReader As SqlDataReader

            SqlString = "SELECT * from mAbteilung where FirmaId = " & gFirma
            SqlString &= " ORDER BY AbteilungName"

            myConn.ConnectionString = myConnectionString
            myConn.Open()

            Try
                myCmd.Connection = myConn
                myCmd.CommandText = SqlString
                myReader = myCmd.ExecuteReader
                cmbAbteilung.Items.Clear()
                ' The blank entry lets a user leave the department empty, which matches FelderNeu
                ' setting the combo text to "".
                cmbAbteilung.Items.Add("")
                'Daten lesen, Treffer = Form für Mutation vorbereiten
                Do While myReader.Read = True
                    ' Reads the third column of SELECT *, so the result depends on the column
                    ' order of mAbteilung.
                    cmbAbteilung.Items.Add(myReader.GetSqlString(2))
                Loop
                myReader.Close()
            Catch exc As Exception
                ' The error is only shown and not passed on, so the connection below is still
                ' closed.
                MsgBox(exc.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try

            myConn.Close()

        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    ''' <summary>
    ''' Moves to the previous employee in the list order. It reads the rows in order and remembers
    ''' the Kurzzeichen seen just before the displayed one. For rows A, B, C with C shown, the loop
    ''' stops at C with B remembered, and B is loaded. If the shown record is the first row, the
    ''' remembered value is still its own Kurzzeichen, so it is reloaded. If it is not in the result
    ''' at all, nothing is loaded.
    ''' </summary>
    Private Sub btnPrev1_Click(sender As System.Object, e As System.EventArgs) Handles btnPrev1.Click
        Dim SqlString As String
        Dim myConn As SqlConnection
        Dim myCmd As SqlCommand
        Dim bolFound As Boolean
        Dim strKurzzeich, strKurzzeichAlt As String

        'Prüfen ob mit Funktion weiter zu fahren ist
        If FunkStop() Then Exit Sub

        Cursor.Current = Cursors.AppStarting

        SqlString = "SELECT mMitarbeiter.Kurzzeichen, mMitarbeiter.Funktion, mAdressen.VorName, mAdressen.Name  " & _
                    "FROM mMitarbeiter INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId " & _
                    "WHERE mMitarbeiter.FirmaId = " & gFirma

        'Gesperrte Datensätze einbeziehen
        If cbMitGesp.Checked = False Then
            ' With the checkbox cleared, only records with Status '0' are listed, so navigation
            ' skips locked employees.
            SqlString &= "AND mMitarbeiter.Status = '0'"
        End If

        'Suche anhand Kurzzeichen
        If txtSucheKurzz.Text.Trim.Length > 0 Then
            ' Combined with the "%" added at the parameter, this is a prefix search: "AB" matches
            ' "AB" and "ABX" but not "XAB".
            SqlString &= " AND mMitarbeiter.Kurzzeichen like @SucheKurzz"
        End If

        'Sortierung
        Select Case intSortExpression
            Case 0  'Kurzzeichen
                SqlString &= " ORDER BY mMitarbeiter.Kurzzeichen " & strSortDirection
            Case 1  'Vorname
                SqlString &= " ORDER BY mAdressen.VorName " & strSortDirection
            Case 2  'Name
                SqlString &= " ORDER BY mAdressen.Name " & strSortDirection
            Case 3  'Funktion
                SqlString &= " ORDER BY mMitarbeiter.Funktion " & strSortDirection
            Case Else 'Nach Kurzzeichen
                SqlString &= " ORDER BY mMitarbeiter.Kurzzeichen " & strSortDirection
        End Select

        myConn = New SqlConnection
        myConn.ConnectionString = myConnectionString
        myConn.Open()

        Try
            myCmd = New SqlCommand
            myCmd.Connection = myConn
            myCmd.CommandText = SqlString
            ' The parameter is added under the same condition that added the LIKE clause, so the
            ' query text and its parameters always match.
            If txtSucheKurzz.Text.Trim.Length > 0 Then myCmd.Parameters.AddWithValue("@SucheKurzz", txtSucheKurzz.Text.Trim & "%")
            Dim myReader As SqlDataReader = myCmd.ExecuteReader

            'Datensatz lesen 
            bolFound = False
            strKurzzeichAlt = txtKurzzeichen.Text.Trim
            Do While bolFound = False And myReader.Read

                strKurzzeich = myReader.GetString(0)

                ' The text box value is trimmed but the database value is not, so a stored
                ' Kurzzeichen with trailing blanks would not match.
                If strKurzzeich = txtKurzzeichen.Text.Trim Then
                    bolFound = True
                    Exit Do
                End If

                strKurzzeichAlt = myReader.GetString(0)
            Loop

            myReader.Close()

            If bolFound = True Then
                ' Loads the remembered neighbour through DatenLesen, which fills the page by
                ' Kurzzeichen.
                DatenLesen(strKurzzeichAlt)
            End If
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Critical)
        End Try
        ' The Catch does not rethrow, so the connection is closed and disposed even after a failed
        ' query.
        myConn.Close()
        myConn.Dispose()

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Moves to the next employee in the list order. When the shown Kurzzeichen is found, one more
    ''' row is read, and its key is loaded. For rows A, B, C with B shown, C is loaded. With C shown
    ''' there is no further row, so C itself is reloaded.
    ''' </summary>
    Private Sub btnNext1_Click(sender As System.Object, e As System.EventArgs) Handles btnNext1.Click
        Dim SqlString As String
        Dim myConn As SqlConnection
        Dim myCmd As SqlCommand
        Dim bolFound As Boolean
        Dim strKurzzeich, strKurzzeichAlt As String

        'Prüfen ob mit Funktion weiter zu fahren ist
        If FunkStop() Then Exit Sub

        Cursor.Current = Cursors.AppStarting

        SqlString = "SELECT mMitarbeiter.Kurzzeichen, mMitarbeiter.Funktion, mAdressen.VorName, mAdressen.Name  " & _
                    "FROM mMitarbeiter INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId " & _
                    "WHERE mMitarbeiter.FirmaId = " & gFirma

        'Gesperrte Datensätze einbeziehen
        If cbMitGesp.Checked = False Then
            SqlString &= "AND mMitarbeiter.Status = '0'"
        End If

        'Suche anhand Kurzzeichen
        If txtSucheKurzz.Text.Trim.Length > 0 Then
            SqlString &= " AND mMitarbeiter.Kurzzeichen like @SucheKurzz"
        End If

        'Sortierung
        Select Case intSortExpression
            Case 0  'Kurzzeichen
                SqlString &= " ORDER BY mMitarbeiter.Kurzzeichen " & strSortDirection
            Case 1  'Vorname
                SqlString &= " ORDER BY mAdressen.VorName " & strSortDirection
            Case 2  'Name
                SqlString &= " ORDER BY mAdressen.Name " & strSortDirection
            Case 3  'Funktion
                SqlString &= " ORDER BY mMitarbeiter.Funktion " & strSortDirection
            Case Else 'Nach Kurzzeichen
                SqlString &= " ORDER BY mMitarbeiter.Kurzzeichen " & strSortDirection
        End Select

        myConn = New SqlConnection
        myConn.ConnectionString = myConnectionString
        myConn.Open()

        Try
            myCmd = New SqlCommand
            myCmd.Connection = myConn
            myCmd.CommandText = SqlString
            If txtSucheKurzz.Text.Trim.Length > 0 Then myCmd.Parameters.AddWithValue("@SucheKurzz", txtSucheKurzz.Text.Trim & "%")
            Dim myReader As SqlDataReader = myCmd.ExecuteReader

            'Datensatz lesen 
            bolFound = False
            strKurzzeichAlt = txtKurzzeichen.Text.Trim
            Do While bolFound = False And myReader.Read

                strKurzzeich = myReader.GetString(0)

                If strKurzzeich = txtKurzzeichen.Text.Trim Then
                    ' This extra Read advances the same reader past the match, so the next row's
                    ' key replaces the current one.
                    If myReader.Read() Then
                        strKurzzeichAlt = myReader.GetString(0)
                    End If

                    bolFound = True
                    Exit Do
                End If

            Loop

            myReader.Close()

            If bolFound = True Then
                DatenLesen(strKurzzeichAlt)
            End If
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Critical)
        End Try

        myConn.Close()
        myConn.Dispose()

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads the first row of the filtered and sorted list. The loop always stops after one row, so
    ''' with an empty result bolFound stays False and the page is left unchanged.
    ''' </summary>
    Private Sub btnFirst1_Click(sender As System.Object, e As System.EventArgs) Handles btnFirst1.Click
        Dim SqlString As String
        Dim myConn As SqlConnection
        Dim myCmd As SqlCommand
        Dim bolFound As Boolean
        Dim strKurzzeich, strKurzzeichAlt As String

        'Prüfen ob mit Funktion weiter zu fahren ist
        If FunkStop() Then Exit Sub

        Cursor.Current = Cursors.AppStarting

        SqlString = "SELECT mMitarbeiter.Kurzzeichen, mMitarbeiter.Funktion, mAdressen.VorName, mAdressen.Name  " & _
                    "FROM mMitarbeiter INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId " & _
                    "WHERE mMitarbeiter.FirmaId = " & gFirma

        'Gesperrte Datensätze einbeziehen
        If cbMitGesp.Checked = False Then
            SqlString &= "AND mMitarbeiter.Status = '0'"
        End If

        'Suche anhand Kurzzeichen
        If txtSucheKurzz.Text.Trim.Length > 0 Then
            SqlString &= " AND mMitarbeiter.Kurzzeichen like @SucheKurzz"
        End If

        'Sortierung
        Select Case intSortExpression
            Case 0  'Kurzzeichen
                SqlString &= " ORDER BY mMitarbeiter.Kurzzeichen " & strSortDirection
            Case 1  'Vorname
                SqlString &= " ORDER BY mAdressen.VorName " & strSortDirection
            Case 2  'Name
                SqlString &= " ORDER BY mAdressen.Name " & strSortDirection
            Case 3  'Funktion
                SqlString &= " ORDER BY mMitarbeiter.Funktion " & strSortDirection
            Case Else 'Nach Kurzzeichen
                SqlString &= " ORDER BY mMitarbeiter.Kurzzeichen " & strSortDirection
        End Select

        myConn = New SqlConnection
        myConn.ConnectionString = myConnectionString
        myConn.Open()

        Try
            myCmd = New SqlCommand
            myCmd.Connection = myConn
            myCmd.CommandText = SqlString
            If txtSucheKurzz.Text.Trim.Length > 0 Then myCmd.Parameters.AddWithValue("@SucheKurzz", txtSucheKurzz.Text.Trim & "%")
            Dim myReader As SqlDataReader = myCmd.ExecuteReader

            'Datensatz lesen 
            bolFound = False
            strKurzzeichAlt = txtKurzzeichen.Text.Trim

            Do While bolFound = False And myReader.Read

                strKurzzeich = myReader.GetString(0)
                strKurzzeichAlt = myReader.GetString(0)

                bolFound = True
                Exit Do

            Loop

            myReader.Close()

            If bolFound = True Then
                DatenLesen(strKurzzeichAlt)
            End If
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Critical)
        End Try

        myConn.Close()
        myConn.Dispose()

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads the last row of the filtered and sorted list by reading every row and keeping the last
    ''' key.
    ''' </summary>
    Private Sub btnLast1_Click(sender As System.Object, e As System.EventArgs) Handles btnLast1.Click
        Dim SqlString As String
        Dim myConn As SqlConnection
        Dim myCmd As SqlCommand
        Dim strKurzzeichAlt As String

        'Prüfen ob mit Funktion weiter zu fahren ist
        If FunkStop() Then Exit Sub

        Cursor.Current = Cursors.AppStarting

        SqlString = "SELECT mMitarbeiter.Kurzzeichen, mMitarbeiter.Funktion, mAdressen.VorName, mAdressen.Name  " & _
                    "FROM mMitarbeiter INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId " & _
                    "WHERE mMitarbeiter.FirmaId = " & gFirma

        'Gesperrte Datensätze einbeziehen
        If cbMitGesp.Checked = False Then
            SqlString &= "AND mMitarbeiter.Status = '0'"
        End If

        'Suche anhand Kurzzeichen
        If txtSucheKurzz.Text.Trim.Length > 0 Then
            SqlString &= " AND mMitarbeiter.Kurzzeichen like @SucheKurzz"
        End If

        'Sortierung
        Select Case intSortExpression
            Case 0  'Kurzzeichen
                SqlString &= " ORDER BY mMitarbeiter.Kurzzeichen " & strSortDirection
            Case 1  'Vorname
                SqlString &= " ORDER BY mAdressen.VorName " & strSortDirection
            Case 2  'Name
                SqlString &= " ORDER BY mAdressen.Name " & strSortDirection
            Case 3  'Funktion
                SqlString &= " ORDER BY mMitarbeiter.Funktion " & strSortDirection
            Case Else 'Nach Kurzzeichen
                SqlString &= " ORDER BY mMitarbeiter.Kurzzeichen " & strSortDirection
        End Select

        myConn = New SqlConnection
        myConn.ConnectionString = myConnectionString
        myConn.Open()

        Try
            myCmd = New SqlCommand
            myCmd.Connection = myConn
            myCmd.CommandText = SqlString
            If txtSucheKurzz.Text.Trim.Length > 0 Then myCmd.Parameters.AddWithValue("@SucheKurzz", txtSucheKurzz.Text.Trim & "%")
            Dim myReader As SqlDataReader = myCmd.ExecuteReader

            'Datensatz lesen (letztenDatensatz lesen)
            strKurzzeichAlt = ""

            Do While myReader.Read

                strKurzzeichAlt = myReader.GetString(0)

            Loop

            myReader.Close()
            ' Unlike the other navigation handlers, this one calls DatenLesen without a found
            ' check, so an empty result passes an empty string.
            DatenLesen(strKurzzeichAlt)
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Critical)
        End Try

        myConn.Close()
        myConn.Dispose()

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The button has two roles, chosen by its text. "Speichern" saves the current new or edited
    ''' record. Otherwise a new record is started, provided
    ''' ModuleTools.AnzMitarbeiterUeberpruefen(True) allows another employee.
    ''' </summary>
    Private Sub btnNeu1_Click(sender As System.Object, e As System.EventArgs) Handles btnNeu1.Click

        If btnNeu1.Text = "Speichern" Then
            If DatenSpeichern() = True Then
                ' A new record has intMitarbeiterId 0, so the id is looked up again by Kurzzeichen
                ' after saving.
                intMitarbeiterId = ModuleTools.MitarbeiterIdLesen(txtKurzzeichen.Text)
                strModeM = ""

                ' After a save, if the check reports that no further employees are allowed, the
                ' button is disabled so no further new record can be started.
                If ModuleTools.AnzMitarbeiterUeberpruefen(False) = False Then
                    btnNeu1.Enabled = False
                End If
            Else
                MsgBox("Mitarbeiter konnte nicht gespeichert werden!", MsgBoxStyle.Critical, "SIEMI")
                ' On a failed save the page stays in its current mode, so the user can correct the
                ' data and try again.
                Exit Sub
            End If
        Else
            If ModuleTools.AnzMitarbeiterUeberpruefen(True) = False Then
                btnNeu1.Enabled = False
            Else
                ' Remembers the shown Kurzzeichen so that Abbrechen in btnClose1_Click can reload
                ' this record.
                strKurzzeichenAlt = txtKurzzeichen.Text.Trim
                strKurzzeichenMut = ""

                intMitarbeiterId = 0
                FelderNeu()
                ' A non-empty strModeM keeps Seite1Geaendert from switching the page to "Edit"
                ' while a new record is entered.
                strModeM = "Neu"

                btnNeu1.Text = "Speichern"
                btnClose1.Text = "Abbrechen"
                ' Delete and navigation stay off while a record is being entered, because any of
                ' them would replace the page contents.
                btnDelete1.Enabled = False
                btnPrev1.Enabled = False
                btnNext1.Enabled = False
                btnLast1.Enabled = False
                btnFirst1.Enabled = False
                btnAdresse.Enabled = True
                btnNeuSI.Enabled = True
                txtKurzzeichen.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empties every detail field and sets intAdressenId to 0, so DatenUeberpruefung rejects a save
    ''' until an address is chosen again.
    ''' </summary>
    Private Sub FelderNeu()

        ' bolChange is False during the reset, so Seite1Geaendert ignores these field changes; it
        ' is set to True again only at the end.
        bolChange = False

        txtKurzzeichen.Text = ""
        txtFunktion.Text = ""
        cmbAbteilung.Text = ""
        txtBemerkung1.Text = ""
        txtBemerkung2.Text = ""
        txtBemerkung3.Text = ""
        txtBemerkung4.Text = ""
        uneStundenAnsatz1.Value = 0
        uneStundenAnsatz2.Value = 0
        uneStundenAnsatz3.Value = 0
        uneStundenAnsatz4.Value = 0
        uneStundenAnsatz5.Value = 0
        uneStundenAnsatz6.Value = 0
        uneStundenAnsatz7.Value = 0
        uneStundenAnsatz8.Value = 0
        ' Nothing clears the entry and exit date editors instead of setting a date.
        umeEinDat.Value = Nothing
        umeAusDat.Value = Nothing
        cbMitarbeiterGesperrt.Checked = False
        txtKurzzeichen.BackColor = Color.FromName("Window")
        intAdressenId = 0
        lblAdresse.Text = ""

        ' Reloads the SollIst grid with 0, the same value that a new record has as its employee
        ' id.
        PopulateSollIstGrid(0)

        bolChange = True

        Me.Text = "Mitarbeiter bearbeiten"

    End Sub

    ''' <summary>
    ''' Switches the page into edit mode on the first user change. It acts only while strModeM is
    ''' empty and bolChange is True, so later calls, changes during FelderNeu and changes to a new
    ''' record do nothing. The SollIst buttons are then set by the row count of that grid.
    ''' </summary>
    Private Sub Seite1Geaendert()

        If strModeM = "" And bolChange = True Then
            strModeM = "Edit"
            btnNeu1.Text = "Speichern"
            btnNeu1.Enabled = True
            btnClose1.Text = "Abbrechen"
            btnDelete1.Enabled = False
            btnPrev1.Enabled = False
            btnNext1.Enabled = False
            btnLast1.Enabled = False
            btnFirst1.Enabled = False
            btnAdresse.Enabled = True

            ' The count comes from the grid's binding manager for its data source and member, so
            ' it is the number of bound rows.
            If Me.DataGridSollIst.BindingContext(Me.DataGridSollIst.DataSource, Me.DataGridSollIst.DataMember).Count > 0 Then
                btnNeuSI.Enabled = True
                btnChangeSI.Enabled = True
                btnDeleteSI.Enabled = True
                DataGridSollIst.Enabled = True
            Else
                ' With no SollIst rows, only adding stays possible, because change, delete and the
                ' grid need a row to work on.
                btnNeuSI.Enabled = True
                btnChangeSI.Enabled = False
                btnDeleteSI.Enabled = False
                DataGridSollIst.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' "Abbrechen" discards the entry: it restores browse mode, clears the fields and reloads the
    ''' record named by strKurzzeichenAlt. Any other text closes the form.
    ''' </summary>
    Private Sub btnClose1_Click(sender As System.Object, e As System.EventArgs) Handles btnClose1.Click

        If btnClose1.Text = "Abbrechen" Then
            ' Seite1Sperren runs first so strModeM is empty again before DatenLesen fills the
            ' fields.
            Seite1Sperren()
            FelderNeu()
            DatenLesen(strKurzzeichenAlt)
        Else
            Close()
        End If

    End Sub

    ''' <summary>
    ''' Restores browse mode with navigation and delete enabled and strModeM cleared. The SollIst
    ''' buttons are set only while the detail tab (index 1) is selected.
    ''' </summary>
    Private Sub Seite1Sperren()

        btnNeu1.Text = "Neu"
        btnClose1.Text = "Schliessen"
        btnDelete1.Enabled = True
        btnPrev1.Enabled = True
        btnNext1.Enabled = True
        btnFirst1.Enabled = True
        btnLast1.Enabled = True

        strModeM = ""

        If TabControl1.SelectedIndex = 1 Then
            If Me.DataGridSollIst.BindingContext(Me.DataGridSollIst.DataSource, Me.DataGridSollIst.DataMember).Count > 0 Then
                btnNeuSI.Enabled = True
                btnChangeSI.Enabled = True
                btnNeuSIVJ.Enabled = True
                btnDeleteSI.Enabled = True
                DataGridSollIst.Enabled = True
            Else
                btnNeuSI.Enabled = True
                btnNeuSIVJ.Enabled = False
                btnChangeSI.Enabled = False
                btnDeleteSI.Enabled = False
                DataGridSollIst.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Acts on the tab selected after a click. Index 0 reloads the list grid, index 1 shows the
    ''' record under the list's current row read-only, and index 2 loads the target-time grid. Each
    ''' tab sets its own Accept and Cancel buttons.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click

        Dim intZeilen As Integer
        Dim intZeile As Integer
        Dim strKurzzeichIn As String

        Try
            'Liste
            If TabControl1.SelectedIndex = 0 Then
                'Prüfen ob mit Funktion weiter zu fahren ist
                If FunkStop() Then
                    TabControl1.SelectedTab = TabPage2
                    ' Exit Sub inside Try still runs the Finally block, so the cursor is restored.
                    Exit Sub
                End If

                Cursor.Current = Cursors.AppStarting

                'OK + Cancel Button Parameter initialisieren
                CancelButton = btnClose
                AcceptButton = btnOK

                intZeilenNr = 0
                PopulateDataGrid()
                intZeilen = DataGridMitarbeiter.BindingContext(DataGridMitarbeiter.DataSource, DataGridMitarbeiter.DataMember).Count

                ' Keeps the row index inside the grid; with intZeilenNr 0 and an empty grid no
                ' cell is selected.
                If intZeilenNr < intZeilen Then
                    DataGridMitarbeiter.CurrentCell = DataGridMitarbeiter.Rows(intZeilenNr).Cells(2)
                    DataGridMitarbeiter.Rows(intZeilenNr).Selected = True
                End If

                'Gitter Format wie beim Start herstellen
                GitterFormatieren()

            ElseIf TabControl1.SelectedIndex = 1 Then
                Cursor.Current = Cursors.AppStarting

                'OK + Cancel Button Parameter initialisieren
                CancelButton = btnClose1
                AcceptButton = btnNeu1

                'Daten Seite für Neu vorbereiten                
                FelderNeu()

                'Lesen aktueller Mitarbeiter in Grid MITARBEITER
                intZeilen = DataGridMitarbeiter.BindingContext(DataGridMitarbeiter.DataSource, DataGridMitarbeiter.DataMember).Count
                If intZeilen > 0 Then
                    ' CurrentCellAddress.Y is -1 when the grid has no current cell, and the range
                    ' check below then skips loading.
                    intZeile = DataGridMitarbeiter.CurrentCellAddress.Y
                    If intZeile >= 0 And intZeile < intZeilen Then
                        ' Column 2 of the list grid supplies the key that DatenLesen expects as a
                        ' Kurzzeichen.
                        strKurzzeichIn = CStr(DataGridMitarbeiter.Item(2, intZeile).Value)
                        DatenLesen(strKurzzeichIn)
                    End If
                End If

                ToolStripStatusLabel2.Text = ""

                'Seite 1 sperren (readonly)
                Seite1Sperren()

                'Gitter Format wie beim Start herstellen
                GitterFormatieren()

            ElseIf TabControl1.SelectedIndex = 2 Then
                'Prüfen ob mit Funktion weiter zu fahren ist
                If FunkStop() Then
                    TabControl1.SelectedTab = TabPage2
                    Me.Refresh()
                Else
                    Cursor.Current = Cursors.AppStarting

                    'OK + Cancel Button Parameter initialisieren
                    CancelButton = btnClose2
                    AcceptButton = btnChange2

                    PopulateSollZeitGrid()
                    FormatSollZeitGrid()

                    'Gitter Format wie beim Start herstellen
                    GitterFormatieren()
                End If

                ' The title is reset on index 2 whether or not FunkStop sent the user back.
                Me.Text = "Mitarbeiter bearbeiten" 'Formular Titelzeile berarbeiten
            End If
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Fills the target-time grid on TabPage3. The first call places the grid on the page, sizes it
    ''' from lblCode2's position, formats it and attaches the double-click handler.
    ''' bolFormatSollZeit keeps later calls from adding the handler again, which would make one
    ''' double-click run it twice.
    ''' </summary>
    Public Sub PopulateSollZeitGrid()
        Dim intZeilen As Integer

        If bolFormatSollZeit = False Then
            TabPage3.Select()

            TabPage3.Controls.Add(DataGridSollZeit)

            DataGridSollZeit.Width = TabPage3.Width - (2 * lblCode2.Location.X)
            DataGridSollZeit.Height = TabPage1.Height - (2 * lblCode2.Location.Y) - 30
            DataGridSollZeit.Location = New Point(lblCode2.Location.X, lblCode2.Location.Y + 30)

            ModuleTools.DataGridFormatieren(DataGridSollZeit)

            AddHandler DataGridSollZeit.DoubleClick, AddressOf DataGridSollZeit_DoubleClick

            bolFormatSollZeit = True
        End If

        ' The search code is normalised through ModuleTools.fncText before it is used as a prefix
        ' filter.
        txtCode.Text = ModuleTools.fncText(txtCode.Text)

        If myDatabase = "MSSQL" Then
            'MSSQL Database verwenden
            Dim myConnection As New SqlConnection

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            SqlString = "SELECT SollZeitId, SollZeitCode, Month1, Month2, Month3, Month4, Month5, Month6, Month7, Month8, Month9, Month10, Month11, Month12, " & _
                        " (Month1+Month2+Month3+Month4+Month5+Month6+Month7+Month8+Month9+Month10+Month11+Month12) As Summe  " & _
                        "FROM mSollZeit WHERE"

            ' Each optional condition ends with AND, which the fixed condition below completes.
            If txtCode.Text.Trim.Length > 0 Then SqlString &= " SollZeitCode like @SollZeitCode AND"

            If cbMitGespSollzeit.Checked = False Then
                SqlString &= " Status = 0 AND "
            End If

            ' "SollZeitId > 0" is always appended, so the WHERE clause is complete with or without
            ' the optional parts. With code "A" and the checkbox cleared, it reads "WHERE
            ' SollZeitCode like @SollZeitCode AND Status = 0 AND SollZeitId > 0 ORDER BY
            ' SollZeitCode".
            SqlString &= " SollZeitId > 0 ORDER BY SollZeitCode"
            Dim myadapter As New SqlDataAdapter
            Dim myreader As SqlDataReader
            myadapter = CreateSqlDataAdapter(myConnection)
            myadapter.SelectCommand.CommandText = SqlString
            If txtCode.Text.Trim.Length > 0 Then myadapter.SelectCommand.Parameters.AddWithValue("@SollZeitCode", txtCode.Text.Trim & "%")
            myreader = myadapter.SelectCommand.ExecuteReader()
            myadapter.SelectCommand.Connection.Close()

            Dim mydatatable As DataTable = New DataTable

            ' An invariant locale makes string comparison and sorting inside the table independent
            ' of the user's regional settings.
            mydatatable.Locale = System.Globalization.CultureInfo.InvariantCulture

            ' Fill opens a closed connection itself and closes it again, and it returns the number
            ' of rows added, which drives the status text.
            intZeilen = myadapter.Fill(mydatatable)
            DataGridSollZeit.DataSource = mydatatable

            ' The status text is written only while tab 2 is shown, so filling the grid from
            ' elsewhere leaves the status bar alone. One row gives "1 Eintrag gefunden", five give
            ' "5 Einträge gefunden".
            If TabControl1.SelectedIndex = 2 Then
                If intZeilen = 0 Then
                    ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
                ElseIf intZeilen > 1 Then
                    ToolStripStatusLabel2.Text = intZeilen & " Einträge gefunden"
                Else
                    ToolStripStatusLabel2.Text = intZeilen & " Eintrag gefunden"
                End If
            End If

            myConnection.Close()

            FormatSollZeitGrid()

        ElseIf myDatabase = "Pervasive" Then
            'Pervasive Database verwenden

        End If

    End Sub

End Class
