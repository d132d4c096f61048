' Lets the user set how many labels to print for each address returned by a caller-supplied query,
' pick a report template and a printer, and then hands a comma-separated list of address ids, each
' repeated by its count, to frmAusStaAdrEtiRpt. On load the form restores its bounds, twelve grid
' column widths and the last template from the registry, fills the printer combo, runs strSQL into
' a table bound to ItemsGridEti, styles the grid once and lists the templates. The caller must set
' strSQL, DsAuswertung and SortType before the form loads or OK is pressed. Printing is refused
' until the all-rows or marked-row button has been used at least once, tracked by intCheck.
' Closing writes widths, template and bounds back to the same registry values.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO

Public Class frmAusStaAdrEti

    ''' <summary>
    ''' Result set supplied by the caller; btnOK only checks that its first table has rows before
    ''' opening the report form.
    ''' </summary>
    Public DsAuswertung As DataSet
    ''' <summary>
    ''' Query run by PopulateEtikettenGrid; its result columns are read by position, so the column
    ''' order of this query is part of the contract.
    ''' </summary>
    Public strSQL As String
    ''' <summary>
    ''' Passed through unchanged to the report form in btnOK.
    ''' </summary>
    Public SortType As String
    Private intRowNumber As Integer
    ''' <summary>
    ''' Number of rows loaded by the last PopulateEtikettenGrid run; btnOK uses it as the upper
    ''' bound when walking the grid.
    ''' </summary>
    Private intAnzahlZeilen As Integer
    ''' <summary>
    ''' Counts clicks on the all-rows and marked-row buttons; while it is still zero btnOK shows a
    ''' message and prints nothing.
    ''' </summary>
    Private intCheck As Integer = 0
    ''' <summary>
    ''' Set once the table style has been added, so FormatEtikettenGrid never adds a second style.
    ''' </summary>
    Private bolFormatEtiketten As Boolean
    Private DataGridEtiketten As New DataTable
    ''' <summary>
    ''' Widths of the twelve grid columns in grid order, from Anzahl at index 0 through AdressenId,
    ''' Suchschluessel and so on to Ort at index 11, persisted as the values Spalte0w to Spalte11w.
    ''' </summary>
    Private intSpalten(11) As Integer
    ''' <summary>
    ''' File name of the chosen template, loaded from and saved to the registry and matched against
    ''' the combo items after they are listed.
    ''' </summary>
    Private strVorlage As String
    ''' <summary>
    ''' Tab index of the control the user left most recently, written by all the Leave handlers
    ''' below.
    ''' </summary>
    Private intLastField As Integer = 0

    Private Sub frmAusStaAdrEti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim X As Integer
        Dim Y As Integer
        Dim L As Integer
        Dim H As Integer

        'Drucker bereitstellen
        PopulateInstalledPrintersCombo()

        'Fensterposition wieder auf die Fensterposition vor dem Abmelden stellen
        If funcRegistry("CurrentUser", "AuswertungenStammdatenAdressenEti", "Left", "IXRERA") Then
            Dim registryKey As Microsoft.Win32.RegistryKey
            registryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenStammdatenAdressenEti", True)
            ' Any error from here on, including a missing key (registryKey is Nothing) or a value
            ' that cannot convert, jumps into the default block below. A value that is merely
            ' absent gives GetValue Nothing, and CInt(Nothing) is 0, so such a width becomes 0
            ' rather than its default.
            On Error GoTo defaultwert
            X = CInt(registryKey.GetValue("Left"))
            Y = CInt(registryKey.GetValue("Top"))
            L = CInt(registryKey.GetValue("Width"))
            H = CInt(registryKey.GetValue("Height"))
            strVorlage = CStr(registryKey.GetValue("Vorlage"))
            intSpalten(0) = CInt(registryKey.GetValue("Spalte0w"))
            intSpalten(1) = CInt(registryKey.GetValue("Spalte1w"))
            intSpalten(2) = CInt(registryKey.GetValue("Spalte2w"))
            intSpalten(3) = CInt(registryKey.GetValue("Spalte3w"))
            intSpalten(4) = CInt(registryKey.GetValue("Spalte4w"))
            intSpalten(5) = CInt(registryKey.GetValue("Spalte5w"))
            intSpalten(6) = CInt(registryKey.GetValue("Spalte6w"))
            intSpalten(7) = CInt(registryKey.GetValue("Spalte7w"))
            intSpalten(8) = CInt(registryKey.GetValue("Spalte8w"))
            intSpalten(9) = CInt(registryKey.GetValue("Spalte9w"))
            intSpalten(10) = CInt(registryKey.GetValue("Spalte10w"))
            intSpalten(11) = CInt(registryKey.GetValue("Spalte11w"))
            registryKey.Close()
            registryKey = Nothing
        Else
' Defaults for a first start or a failed registry read: an 800 by 600 window at the top-left
' corner, no template, and fixed column widths.
defaultwert:
            X = 0
            Y = 0
            L = 800
            H = 600
            strVorlage = ""
            intSpalten(0) = 70
            intSpalten(1) = 70
            intSpalten(2) = 110
            intSpalten(3) = 60
            intSpalten(4) = 110
            intSpalten(5) = 70
            intSpalten(6) = 110
            intSpalten(7) = 110
            intSpalten(8) = 100
            intSpalten(9) = 80
            intSpalten(10) = 50
            intSpalten(11) = 110
        End If
        Me.Left = X
        Me.Top = Y
        Me.Width = L
        Me.Height = H
        ' Applied after the bounds, so the restored size is never replaced by a maximised or
        ' minimised state.
        Me.WindowState = FormWindowState.Normal

        'SQL Query durchführen und Grid füllen
        PopulateEtikettenGrid()

        'Grid formatieren
        FormatEtikettenGrid()

        'Vorlagen Liste
        PopulateVorlagen()

        ' PopulateVorlagen has already selected the first template; this loop replaces that choice
        ' with the stored template when an item's DataValue equals it, and otherwise leaves the
        ' first one selected.
        For t As Short = 0 To cmbVorlage.Items.Count - 1
            If cmbVorlage.Items(t).DataValue = strVorlage Then
                cmbVorlage.SelectedIndex = t
                Exit For
            End If
        Next

        uneAnzahl.Focus()

    End Sub
    Private Sub frmAusStaAdrEti_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        'Grid Spaltenbreiten auslesen
        Dim dtgTableStyles As DataGridTableStyle = ItemsGridEti.TableStyles.Item(0)
        Dim dtgColStyle As DataGridColumnStyle
        dtgColStyle = dtgTableStyles.GridColumnStyles.Item("Anzahl")
        intSpalten(0) = dtgColStyle.Width
        dtgColStyle = Nothing
        dtgColStyle = dtgTableStyles.GridColumnStyles.Item("AdressenId")
        intSpalten(1) = dtgColStyle.Width
        dtgColStyle = Nothing
        dtgColStyle = dtgTableStyles.GridColumnStyles.Item("Suchschluessel")
        intSpalten(2) = dtgColStyle.Width
        dtgColStyle = Nothing
        dtgColStyle = dtgTableStyles.GridColumnStyles.Item("Anrede")
        intSpalten(3) = dtgColStyle.Width
        dtgColStyle = Nothing
        dtgColStyle = dtgTableStyles.GridColumnStyles.Item("Name")
        intSpalten(4) = dtgColStyle.Width
        dtgColStyle = Nothing
        dtgColStyle = dtgTableStyles.GridColumnStyles.Item("Vorname")
        intSpalten(5) = dtgColStyle.Width
        dtgColStyle = Nothing
        dtgColStyle = dtgTableStyles.GridColumnStyles.Item("Zusatz1")
        intSpalten(6) = dtgColStyle.Width
        dtgColStyle = Nothing
        dtgColStyle = dtgTableStyles.GridColumnStyles.Item("Zusatz2")
        intSpalten(7) = dtgColStyle.Width
        dtgColStyle = Nothing
        dtgColStyle = dtgTableStyles.GridColumnStyles.Item("Strasse")
        intSpalten(8) = dtgColStyle.Width
        dtgColStyle = Nothing
        dtgColStyle = dtgTableStyles.GridColumnStyles.Item("Postfach")
        intSpalten(9) = dtgColStyle.Width
        dtgColStyle = Nothing
        dtgColStyle = dtgTableStyles.GridColumnStyles.Item("PLZ")
        intSpalten(10) = dtgColStyle.Width
        dtgColStyle = Nothing
        dtgColStyle = dtgTableStyles.GridColumnStyles.Item("Ort")
        intSpalten(11) = dtgColStyle.Width
        dtgColStyle = Nothing

        'Vorlage
        strVorlage = cmbVorlage.Text.Trim

        'Aktuelle Fensterposition auslesen und in Registry schreiben, um bei Start wieder die letzte Fensterposition anzeigen
        Dim registryKey As Microsoft.Win32.RegistryKey
        registryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenStammdatenAdressenEti", True)
        Dim rcFenster As System.Drawing.Rectangle = Me.Bounds
        ' When minimised, Bounds holds the minimised position, so RestoreBounds is stored to
        ' reopen the window at its normal place and size.
        If Me.WindowState = FormWindowState.Minimized Then
            rcFenster = Me.RestoreBounds
        End If
        registryKey.SetValue("Top", rcFenster.Top)
        registryKey.SetValue("Left", rcFenster.Left)
        registryKey.SetValue("Width", rcFenster.Width)
        registryKey.SetValue("Height", rcFenster.Height)
        registryKey.SetValue("Vorlage", strVorlage)
        registryKey.SetValue("Spalte0w", intSpalten(0))
        registryKey.SetValue("Spalte1w", intSpalten(1))
        registryKey.SetValue("Spalte2w", intSpalten(2))
        registryKey.SetValue("Spalte3w", intSpalten(3))
        registryKey.SetValue("Spalte4w", intSpalten(4))
        registryKey.SetValue("Spalte5w", intSpalten(5))
        registryKey.SetValue("Spalte6w", intSpalten(6))
        registryKey.SetValue("Spalte7w", intSpalten(7))
        registryKey.SetValue("Spalte8w", intSpalten(8))
        registryKey.SetValue("Spalte9w", intSpalten(9))
        registryKey.SetValue("Spalte10w", intSpalten(10))
        registryKey.SetValue("Spalte11w", intSpalten(11))
        registryKey.Close()

    End Sub
    ''' <summary>
    ''' Rebuilds the whole label table on each call, so every row's Anzahl is reset to the current
    ''' value of uneAnzahl and any per-row counts set earlier are lost. Only the MSSQL branch loads
    ''' data; under any other setting the grid and row count are left as they were.
    ''' </summary>
    Private Sub PopulateEtikettenGrid()
        'Bei Aufruf SQL Query anhand des im Load-Event ausgelesenen Suchstrings durchführen und Grid füllen

        Dim myCommand As SqlCommand = New SqlCommand()
        Dim myReader As SqlDataReader

        Dim myConnection As SqlConnection = New SqlConnection()
        If myDatabase = "MSSQL" Then

            Dim dsEtiketten As DataTable = New DataTable()
            ' Column order here must match intSpalten and the style in FormatEtikettenGrid:
            ' Anzahl, AdressenId, Suchschluessel, Anrede, Name, Vorname, Zusatz1, Zusatz2,
            ' Strasse, Postfach, PLZ, Ort.
            Dim dcAnzahl As DataColumn = New DataColumn("Anzahl", GetType(Int32))
            Dim dcGAdressenId As DataColumn = New DataColumn("AdressenId", GetType(Int32))
            Dim dcGSuchschluessel As DataColumn = New DataColumn("Suchschluessel", GetType(String))
            Dim dcGAnrede As DataColumn = New DataColumn("Anrede", GetType(String))
            Dim dcGName As DataColumn = New DataColumn("Name", GetType(String))
            Dim dcGVorname As DataColumn = New DataColumn("Vorname", GetType(String))
            Dim dcGZusatz1 As DataColumn = New DataColumn("Zusatz1", GetType(String))
            Dim dcGZusatz2 As DataColumn = New DataColumn("Zusatz2", GetType(String))
            Dim dcGStrasse As DataColumn = New DataColumn("Strasse", GetType(String))
            Dim dcGPostfach As DataColumn = New DataColumn("Postfach", GetType(String))
            Dim dcGPLZ As DataColumn = New DataColumn("PLZ", GetType(String))
            Dim dcGOrt As DataColumn = New DataColumn("Ort", GetType(String))
            dsEtiketten.Columns.Add(dcAnzahl)
            dsEtiketten.Columns.Add(dcGAdressenId)
            dsEtiketten.Columns.Add(dcGSuchschluessel)
            dsEtiketten.Columns.Add(dcGAnrede)
            dsEtiketten.Columns.Add(dcGName)
            dsEtiketten.Columns.Add(dcGVorname)
            dsEtiketten.Columns.Add(dcGZusatz1)
            dsEtiketten.Columns.Add(dcGZusatz2)
            dsEtiketten.Columns.Add(dcGStrasse)
            dsEtiketten.Columns.Add(dcGPostfach)
            dsEtiketten.Columns.Add(dcGPLZ)
            dsEtiketten.Columns.Add(dcGOrt)

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            myCommand.Connection = myConnection
            myCommand.CommandText = strSQL
            myReader = myCommand.ExecuteReader()

            ' Reset before reading, so the count reflects only this run; btnOK loops up to this
            ' value.
            intAnzahlZeilen = 0
            Dim dr As DataRow
            Do While myReader.Read
                dr = dsEtiketten.NewRow()
                ' Every row starts with the count currently entered in uneAnzahl.
                dr.Item(0) = uneAnzahl.Value
                ' Result columns 0 and 2 are read without a null test, so the query must return a
                ' non-null integer id at position 0 and a non-null string at position 2.
                dr.Item(1) = myReader.GetInt32(0)
                dr.Item(2) = myReader.GetString(2)
                If myReader.IsDBNull(3) = False Then
                    dr.Item(3) = myReader.GetString(3)
                Else
                    dr.Item(3) = ""
                End If
                If myReader.IsDBNull(4) = False Then
                    dr.Item(4) = myReader.GetString(4)
                Else
                    dr.Item(4) = ""
                End If
                If myReader.IsDBNull(5) = False Then
                    dr.Item(5) = myReader.GetString(5)
                Else
                    dr.Item(5) = ""
                End If
                If myReader.IsDBNull(6) = False Then
                    dr.Item(6) = myReader.GetString(6)
                Else
                    dr.Item(6) = ""
                End If
                If myReader.IsDBNull(7) = False Then
                    dr.Item(7) = myReader.GetString(7)
                Else
                    dr.Item(7) = ""
                End If
                ' Address fields are taken from fixed result positions: 17 into Strasse, 19 into
                ' Postfach, 21 into PLZ and 22 into Ort; database nulls become empty strings.
                If myReader.IsDBNull(17) = False Then
                    dr.Item(8) = myReader.GetString(17)
                Else
                    dr.Item(8) = ""
                End If
                If myReader.IsDBNull(19) = False Then
                    dr.Item(9) = myReader.GetString(19)
                Else
                    dr.Item(9) = ""
                End If
                If myReader.IsDBNull(21) = False Then
                    dr.Item(10) = myReader.GetString(21)
                Else
                    dr.Item(10) = ""
                End If
                If myReader.IsDBNull(22) = False Then
                    dr.Item(11) = myReader.GetString(22)
                Else
                    dr.Item(11) = ""
                End If
                dsEtiketten.Rows.Add(dr)
                intAnzahlZeilen = intAnzahlZeilen + 1
            Loop
            myCommand.Dispose()
            myReader.Close()
            myConnection.Close()


            ' The grid is bound through a DataView of the table; btnMarkierte still changes cells
            ' through the grid indexer even though the grid is read-only for the user.
            Dim selected As DataView = New DataView(dsEtiketten)
            ItemsGridEti.DataSource = selected
            ItemsGridEti.ReadOnly = True

        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    ''' <summary>
    ''' Builds the template folder from the documents path by dropping its last two
    ''' backslash-separated segments and appending AuswertungenET. If that folder does not exist, it
    ''' falls back to the folder CrystalReportET one level above the current working directory.
    ''' </summary>
    Private Sub PopulateVorlagen()
        'Vorlagen für Etiketten auslesen
        'Es gibt 2 Verzeichnisse 
        '1. in Installationsverzeichnis
        '2. in Dokumentenpfad

        Dim strDirectory As String
        strDirectory = ""
        'Documents Pfad ermitteln
        Dim strDocPath As String
        Dim strWordpath() As String

        ' Also updates the global gstrHauptPfad as a side effect.
        gstrHauptPfad = LesenPfadDokumente()
        strWordpath = Split(gstrHauptPfad, "\")
        Dim i, L As Integer
        ' Keeps segments 0 to Length-3. Example: "D:\Data\Sub\Docs" splits into four parts, L = 1,
        ' giving "D:\Data\"; with a trailing backslash, "D:\Data\Sub\" also splits into four parts
        ' (the last one empty), so only "Sub" is dropped and the result is again "D:\Data\".
        L = strWordpath.Length - 3
        For i = 0 To L
            strDirectory = strDirectory & strWordpath(i) & "\"
        Next

        strDirectory = strDirectory & "AuswertungenET"
        If Directory.Exists(strDirectory) = False Then
            strDirectory = "..\CrystalReportET"
        End If

        strDocPath = strDirectory & "\" & strVorlage

        'Alle Dokumente ins Array auslesen und Anzahl feststellen
        If Directory.Exists(strDirectory) Then
            Dim x As Integer
            Dim strFiles() As String = Directory.GetFiles(strDirectory)

            For x = LBound(strFiles) To UBound(strFiles)
                ' The extension test is case-sensitive, so only files ending exactly in ".rpt" are
                ' listed; items are bare file names, which is the form in which strVorlage is
                ' stored and compared.
                If Path.GetExtension(strFiles(x)) = ".rpt" Then
                    cmbVorlage.Items.Add(Path.GetFileName(strFiles(x)))
                End If
            Next
        End If

        ' Starts on the first template; the Load event may then override this with the stored
        ' choice.
        If cmbVorlage.Items.Count > 0 Then
            cmbVorlage.SelectedIndex = 0
        End If

    End Sub


    Private Sub FormatEtikettenGrid()
        'Grid: Spaltenbreite und Ausrichtung setzen 
        If bolFormatEtiketten = False Then
            Dim dtgTableStyles As DataGridTableStyle = New DataGridTableStyle
            Dim dtgTextCol As DataGridTextBoxColumn
            dtgTextCol = New DataGridTextBoxColumn()
            dtgTextCol.MappingName = "Anzahl"
            dtgTextCol.HeaderText = "Anzahl"
            dtgTextCol.NullText = "0"
            dtgTextCol.Width = intSpalten(0)
            dtgTextCol.Alignment = HorizontalAlignment.Center
            dtgTableStyles.GridColumnStyles.Add(dtgTextCol)
            dtgTextCol = Nothing

            dtgTextCol = New DataGridTextBoxColumn()
            dtgTextCol.MappingName = "AdressenId"
            dtgTextCol.HeaderText = "AdressenId"
            dtgTextCol.NullText = "0"
            ' AdressenId is always given width 0, which hides it whatever intSpalten(1) holds,
            ' although the Closing event still stores its width.
            dtgTextCol.Width = 0
            dtgTextCol.Alignment = HorizontalAlignment.Left
            dtgTableStyles.GridColumnStyles.Add(dtgTextCol)
            dtgTextCol = Nothing

            dtgTextCol = New DataGridTextBoxColumn()
            dtgTextCol.MappingName = "Suchschluessel"
            dtgTextCol.HeaderText = "Suchschlüssel"
            dtgTextCol.Width = intSpalten(2)
            dtgTextCol.NullText = ""
            dtgTextCol.Format = ""
            dtgTextCol.Alignment = HorizontalAlignment.Left
            dtgTableStyles.GridColumnStyles.Add(dtgTextCol)
            dtgTextCol = Nothing

            dtgTextCol = New DataGridTextBoxColumn()
            dtgTextCol.MappingName = "Anrede"
            dtgTextCol.HeaderText = "Anrede"
            dtgTextCol.Width = intSpalten(3)
            dtgTextCol.Format = ""
            dtgTextCol.NullText = ""
            dtgTextCol.Alignment = HorizontalAlignment.Left
            dtgTableStyles.GridColumnStyles.Add(dtgTextCol)
            dtgTextCol = Nothing

            dtgTextCol = New DataGridTextBoxColumn()
            dtgTextCol.MappingName = "Name"
            dtgTextCol.HeaderText = "Name"
            dtgTextCol.Width = intSpalten(4)
            dtgTextCol.Format = ""
            dtgTextCol.NullText = ""
            dtgTextCol.Alignment = HorizontalAlignment.Left
            dtgTableStyles.GridColumnStyles.Add(dtgTextCol)
            dtgTextCol = Nothing

            dtgTextCol = New DataGridTextBoxColumn()
            dtgTextCol.MappingName = "Vorname"
            dtgTextCol.HeaderText = "Vorname"
            dtgTextCol.NullText = ""
            dtgTextCol.Width = intSpalten(5)
            dtgTextCol.Format = ""
            dtgTextCol.Alignment = HorizontalAlignment.Left
            dtgTableStyles.GridColumnStyles.Add(dtgTextCol)
            dtgTextCol = Nothing

            dtgTextCol = New DataGridTextBoxColumn()
            dtgTextCol.MappingName = "Zusatz1"
            dtgTextCol.HeaderText = "Zusatz1"
            dtgTextCol.NullText = ""
            dtgTextCol.Width = intSpalten(6)
            dtgTextCol.Format = ""
            dtgTextCol.Alignment = HorizontalAlignment.Left
            dtgTableStyles.GridColumnStyles.Add(dtgTextCol)
            dtgTextCol = Nothing

            dtgTextCol = New DataGridTextBoxColumn()
            dtgTextCol.MappingName = "Zusatz2"
            dtgTextCol.HeaderText = "Zusatz2"
            dtgTextCol.NullText = ""
            dtgTextCol.Width = intSpalten(7)
            dtgTextCol.Format = ""
            dtgTextCol.Alignment = HorizontalAlignment.Left
            dtgTableStyles.GridColumnStyles.Add(dtgTextCol)
            dtgTextCol = Nothing

            dtgTextCol = New DataGridTextBoxColumn()
            dtgTextCol.MappingName = "Strasse"
            dtgTextCol.HeaderText = "Strasse"
            dtgTextCol.NullText = ""
            dtgTextCol.Width = intSpalten(8)
            dtgTextCol.Format = ""
            dtgTextCol.Alignment = HorizontalAlignment.Left
            dtgTableStyles.GridColumnStyles.Add(dtgTextCol)
            dtgTextCol = Nothing

            dtgTextCol = New DataGridTextBoxColumn()
            dtgTextCol.MappingName = "Postfach"
            dtgTextCol.HeaderText = "Postfach"
            dtgTextCol.NullText = ""
            dtgTextCol.Width = intSpalten(9)
            dtgTextCol.Format = ""
            dtgTextCol.Alignment = HorizontalAlignment.Left
            dtgTableStyles.GridColumnStyles.Add(dtgTextCol)
            dtgTextCol = Nothing

            dtgTextCol = New DataGridTextBoxColumn()
            dtgTextCol.MappingName = "PLZ"
            dtgTextCol.HeaderText = "PLZ"
            dtgTextCol.NullText = ""
            dtgTextCol.Width = intSpalten(10)
            dtgTextCol.Format = ""
            dtgTextCol.Alignment = HorizontalAlignment.Left
            dtgTableStyles.GridColumnStyles.Add(dtgTextCol)
            dtgTextCol = Nothing

            dtgTextCol = New DataGridTextBoxColumn()
            dtgTextCol.MappingName = "Ort"
            dtgTextCol.HeaderText = "Ort"
            dtgTextCol.NullText = ""
            dtgTextCol.Width = intSpalten(11)
            dtgTextCol.Format = ""
            dtgTextCol.Alignment = HorizontalAlignment.Left
            dtgTableStyles.GridColumnStyles.Add(dtgTextCol)
            dtgTextCol = Nothing

            ItemsGridEti.TableStyles.Add(dtgTableStyles)

            bolFormatEtiketten = True

        End If
    End Sub

    Private Sub ItemsGridEti_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ItemsGridEti.DoubleClick
        ' Double-clicking a row works the same as the marked-row button, setting that row's count.
        btnMarkierte_Click(sender, e)
    End Sub

    Private Sub btnAlle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlle.Click

        'Grid neu füllen (hier ohne Markierung)
        PopulateEtikettenGrid()
        ' Counts as a confirmed count selection, which unlocks btnOK.
        intCheck += 1
        ' Resetting DialogResult to None keeps a modally shown form open after the click.
        Me.DialogResult = DialogResult.None
    End Sub
    Private Sub btnMarkierte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMarkierte.Click

        ' Writes the current uneAnzahl value into the Anzahl cell (column 0) of the grid's current
        ' row only; other rows keep their counts.
        intRowNumber = ItemsGridEti.CurrentCell.RowNumber
        Dim zahl As Integer = CInt(uneAnzahl.Value)
        ItemsGridEti.Item(intRowNumber, 0) = zahl
        ItemsGridEti.Update()
        intCheck += 1
        Me.DialogResult = DialogResult.None

    End Sub
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Printing is refused until a count has been applied with btnAlle, btnMarkierte or a
        ' double-click.
        Cursor.Current = Cursors.AppStarting

        Dim rowIndex As Integer
        Dim strBericht As String
        If intCheck = 0 Then
            MsgBox("Bitte gewünschte Anzahl Adressen eingeben!")
            GoTo exitproc
        End If

        'Bericht auslesen
        strBericht = GetAuswertungET(cmbVorlage.Text.Trim())

        'Adressen zusammenstellen
        Dim i As Integer
        Dim strAdressen As String
        Dim frm As frmAusStaAdrEtiRpt
        strAdressen = ""
        ' Each AdressenId is repeated as often as its Anzahl. Example: rows (2, id 15), (0, id 7)
        ' and (1, id 9) give "15, 15, 9, ", and the last two characters are then cut to "15, 15,
        ' 9"; counts of zero or below add nothing.
        For rowIndex = 0 To intAnzahlZeilen - 1
            For i = 1 To ItemsGridEti.Item(rowIndex, 0)
                strAdressen = strAdressen & ItemsGridEti.Item(rowIndex, 1) & ", "
            Next
        Next
        ' If every count is zero the list is empty, so a message is shown and nothing is printed.
        If strAdressen <> "" Then
            strAdressen = Microsoft.VisualBasic.Left(strAdressen, Len(strAdressen) - 2)
        Else
            MsgBox(" Anzahl.")
            Exit Sub
        End If


        ' The check on the caller's result set comes only after the address list has been built.
        If DsAuswertung.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If

        'Auswertungsdatenset mit strAdressen filtern
        frm = New frmAusStaAdrEtiRpt
        frm.Text = "Auswertung: " & strBericht
        frm.strBericht = strBericht
        frm.strAdressen = strAdressen

        'Deviceauswahl für Menübefehl
        frm.SortType = Me.SortType

        ' With direct printing the report is printed without showing the form; otherwise it is
        ' printed and then the form is shown.
        If cbDirekt.Checked = True Then
            frm.bolDirekt = True
            frm.Drucken()
        Else
            frm.bolDirekt = False
            frm.Drucken()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            frm.Show()
        End If
exitproc:
        ' Reached after a normal run or the intCheck refusal, and keeps the dialog open.
        Me.DialogResult = DialogResult.None

    End Sub

    Private Sub cmbVorlage_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        strVorlage = cmbVorlage.Text.Trim

    End Sub
    ''' <summary>
    ''' Lists every installed printer and selects the one named in the global gDruckerSIEMI. If that
    ''' name is empty or not installed, the system default printer from a new PrintDocument is used,
    ''' and if that is not found either, the first listed printer is chosen. The combo is cleared
    ''' first, so it can be called again to reset it.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()
        'Drucker

        Dim i As Integer
        Dim cDruckerName As String
        Dim PrintDoc As New System.Drawing.Printing.PrintDocument

        'in einigen Fällen ist gDruckerSIEMI nicht definiert
        If gDruckerSIEMI = "" Then
            gDruckerSIEMI = PrintDoc.PrinterSettings.PrinterName
        End If

        ComboInstalledPrinters.Items.Clear()
        For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            cDruckerName = System.Drawing.Printing.PrinterSettings.InstalledPrinters(i)
            ComboInstalledPrinters.Items.Add(cDruckerName)
            If cDruckerName = gDruckerSIEMI Then
                ComboInstalledPrinters.SelectedIndex = i
            End If
        Next

        If ComboInstalledPrinters.SelectedIndex < 0 Then 'wenn kein Drucker selektiert werden konnte
            gDruckerSIEMI = PrintDoc.PrinterSettings.PrinterName
            For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
                cDruckerName = System.Drawing.Printing.PrinterSettings.InstalledPrinters(i)
                If cDruckerName = gDruckerSIEMI Then
                    ComboInstalledPrinters.SelectedIndex = i
                End If
            Next
            If ComboInstalledPrinters.SelectedIndex < 0 AndAlso ComboInstalledPrinters.Items.Count > 0 Then
                ComboInstalledPrinters.SelectedIndex = 0
            End If
        End If
    End Sub
    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        ' The chosen printer is kept in the global gDruckerSIEMI, which persists beyond this form.
        gDruckerSIEMI = ComboInstalledPrinters.Text.Trim
    End Sub
    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneAnzahl.Enter
        ' Late-bound call on sender, so the whole count is selected and typing replaces it.
        sender.SelectAll()
    End Sub 'on_Enter

    ''' <summary>
    ''' When the text matches no list item (SelectedIndex below zero) the user is warned and focus
    ''' is sent back; otherwise the text is reset to the selected item's display text, so that
    ''' cmbVorlage.Text, later read by btnOK and the Closing event, names a listed template.
    ''' </summary>
    Private Sub Vorlagen_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVorlage.Leave
        If cmbVorlage.Text.Trim.Length = 0 Then
            If cmbVorlage.SelectedIndex < 0 Then
                If cmbVorlage.Items.Count >= 0 Then
                    MsgBox("Vorlage nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                    Beep()
                    cmbVorlage.Focus()
                End If
            Else
                cmbVorlage.Text = cmbVorlage.Items(cmbVorlage.SelectedIndex).DisplayText
            End If
        Else
            If cmbVorlage.SelectedIndex < 0 Then
                If cmbVorlage.Items.Count >= 0 Then
                    MsgBox("Vorlage nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                    Beep()
                    cmbVorlage.Focus()
                End If
            Else
                cmbVorlage.Text = cmbVorlage.Items(cmbVorlage.SelectedIndex).DisplayText
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    Private Sub ComboInstalledPrinters_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.Leave

        ' Empty text reloads the printer list and reselects a printer through
        ' PopulateInstalledPrintersCombo; text that matches no item triggers a warning and focus
        ' is sent back; a valid entry is normalised to its display text.
        If ComboInstalledPrinters.Text.Trim.Length = 0 Then
            PopulateInstalledPrintersCombo()
        Else
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                If ComboInstalledPrinters.Items.Count >= 0 Then
                    MsgBox("Drucker nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                    Beep()
                    ComboInstalledPrinters.Focus()
                End If
            Else
                ComboInstalledPrinters.Text = ComboInstalledPrinters.Items(ComboInstalledPrinters.SelectedIndex).DisplayText
            End If
        End If
        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' Shared Leave handler for four controls; for cmbVorlage and ComboInstalledPrinters it runs in
    ''' addition to their own Leave handlers, which record the same tab index.
    ''' </summary>
    Private Sub uneAnzahl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneAnzahl.Leave, cmbVorlage.Leave, ComboInstalledPrinters.Leave, cbDirekt.Leave
        intLastField = sender.tabindex
    End Sub 'on_Leave

    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.AfterEnterEditMode, cmbVorlage.AfterEnterEditMode
        'für zuverlässige datenübernahme
        sender.selectall
    End Sub 'on_AfterEnterEditMode

    Private Sub uneAnzahl_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uneAnzahl.MouseClick
        'das erste Leerzeichen stört die komplette Markierung; weg damit
        sender.selectall
    End Sub

End Class
