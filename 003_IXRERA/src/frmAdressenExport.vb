Imports Microsoft.Win32

''' <summary>
''' Export form for addresses. It filters a Suchschluessel range, up to three address-group lists
''' and optional free SQL conditions, then writes the matching addresses as separator-delimited text
''' lines to a file. Form settings persist in the current user's registry, and named filter sets
''' persist in mFunktionen.
''' </summary>
Public Class frmAdressenExport
    ''' <summary>
    ''' Scratch buffer for the query text. PopulateVonAdressen, PopulateBisAdressen and the
    ''' AdressGruppenLesen methods overwrite it on every call, so it holds no state between calls.
    ''' </summary>
    Private strSQL As String
    ''' <summary>
    ''' 40-character group mask for the first group list. It is built by AdressGruppenZuString,
    ''' handed to the group dialog and read back from it.
    ''' </summary>
    Private strAdrGru As String
    ''' <summary>
    ''' Group mask for the second list. It is the counterpart of strAdrGru, used by btnAdrGru2_Click
    ''' and AdressGruppenLesen2.
    ''' </summary>
    Private strAdrGru2 As String
    ''' <summary>
    ''' Group mask for the third list. It is used by btnAdrGru3_Click and AdressGruppenLesen3.
    ''' </summary>
    Private strAdrGru3 As String
    ''' <summary>
    ''' Number of positions in a group mask. It matches the 40 dots used as the empty mask, and it
    ''' sets how many numbered columns the extended group export writes.
    ''' </summary>
    Private intAdrGruLaenge As Int16 = 40

    ''' <summary>
    ''' Restores the last session's settings from the registry and then fills the address and
    ''' contact-code combo boxes. Both combo boxes must be filled before the Leave validation of
    ''' cmbVonAdr can find a selected item.
    ''' </summary>
    Private Sub frmAdressenExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any runtime error while reading the registry jumps to L0 inside the Else branch. The
        ' form then continues with the default settings, as if no key existed.
        On Error GoTo L0
        Dim intLeft As Integer
        Dim intTop As Integer
        Dim intWidth As Integer
        Dim intHeight As Integer
        Dim intWindowState As Integer

        ' The registry key is read only when funcRegistry returns True; otherwise the defaults
        ' below apply.
        If funcRegistry("CurrentUser", "ExtrasAdressenExport", "Pfad", "IXRERA") = True Then
            Dim key As RegistryKey
            ' The key is opened writable, although only reads happen here.
            key = Registry.CurrentUser.OpenSubKey("Software\IXRERA\ExtrasAdressenExport", True)
            Me.txtVerzeichnis.Text = key.GetValue("Pfad")
            Me.txtDateiName.Text = key.GetValue("DateiName")
            Me.txtTrennZ.Text = key.GetValue("Trennzeichen")
            ' GetValue returns Nothing for a missing value, and Nothing is not equal to 1. A key
            ' without "Adresse" therefore selects rbDetail, and the same rule applies to the other
            ' flags below.
            If key.GetValue("Adresse") = 1 Then
                Me.rbAdresse.Checked = True
            Else
                Me.rbDetail.Checked = True
            End If
            If key.GetValue("Excel") = 1 Then
                Me.rbExcel.Checked = True
            Else
                Me.rbAscii.Checked = True
            End If
            If key.GetValue("ErwAdrGru") = 1 Then
                Me.CbErwAdrGru.Checked = True
            Else
                Me.CbErwAdrGru.Checked = False
            End If
            If key.GetValue("Zusatz") = 1 Then
                Me.cbZusatz.Checked = True
            Else
                Me.cbZusatz.Checked = False
            End If
            ' A missing value converts to 0 here. A key that holds only some values can therefore
            ' restore a form of width 0 and height 0.
            intLeft = key.GetValue("Left")
            intTop = key.GetValue("Top")
            intWidth = key.GetValue("Width")
            intHeight = key.GetValue("Height")
            intWindowState = key.GetValue("WindowState")
            ' Only the local reference is dropped; the key object itself is not closed explicitly
            ' here.
            key = Nothing
        Else
L0:
            ' Defaults: the current working directory, address layout, text output, semicolon
            ' separator, and a 900 x 600 window at the top-left corner. intWindowState 2 maps to
            ' Normal in the Select Case below.
            Me.txtVerzeichnis.Text = System.IO.Directory.GetCurrentDirectory()
            Me.CbErwAdrGru.Checked = False
            Me.cbZusatz.Checked = False
            Me.rbAdresse.Checked = True
            Me.rbAscii.Checked = True
            Me.txtTrennZ.Text = ";"
            intLeft = 0
            intTop = 0
            intWidth = 900
            intHeight = 600
            ' 2 is the stored code for Normal, matching the mapping written in
            ' frmAdressenExport_Closing.
            intWindowState = 2
        End If

        ' Position and size are applied before WindowState, so a Normal window appears at the
        ' stored bounds.
        Me.Left = intLeft
        Me.Top = intTop
        Me.Width = intWidth
        Me.Height = intHeight
        ' Stored codes: 0 is Maximized, 1 is Minimized and 2 is Normal. Closing writes the same
        ' codes, so both places must change together. Any unknown value falls back to Normal.
        Select Case intWindowState
            Case 0
                Me.WindowState = FormWindowState.Maximized
            Case 1
                Me.WindowState = FormWindowState.Minimized
            Case 2
                Me.WindowState = FormWindowState.Normal
            Case Else
                Me.WindowState = FormWindowState.Normal
        End Select

        ' txtBez holds the name of a loaded filter set. It starts empty so that btnSaveFunk_Click
        ' proposes no name for a fresh session.
        Me.txtBez.Text = ""
        ' The extended-group checkbox only matters for the detail layout, because the address
        ' layout exports no AdressenGruppen column. The radio handlers keep this visibility in
        ' step after load.
        If Me.rbAdresse.Checked = True Then
            CbErwAdrGru.Visible = False
        Else
            CbErwAdrGru.Visible = True
        End If
        ' "Von" preselects the first Suchschluessel and "Bis" the last. By default the range
        ' therefore spans every address of the company.
        PopulateVonAdressen()
        ' PopulateBisAdressen closes and reopens the shared SqlConnection1 on its own, so these
        ' calls can run back to back.
        PopulateBisAdressen()
        PopulateAnsprechpersonenCode()
        Me.cmbVonAdr.Focus()
    End Sub

    ''' <summary>
    ''' Persists the form's settings under the same registry key and value names that
    ''' frmAdressenExport_Load reads. Any renamed value must be changed in both methods.
    ''' </summary>
    Private Sub frmAdressenExport_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' An empty separator is stored as ";" so that the next load and the Char conversion in
        ' btnOK_Click always get one character.
        If Me.txtTrennZ.Text.Trim.Length = 0 Then
            Me.txtTrennZ.Text = ";"
        End If

        ' OpenSubKey does not create the key; the write assumes the key already exists under
        ' CurrentUser.
        Dim key As RegistryKey
        key = Registry.CurrentUser.OpenSubKey("Software\IXRERA\ExtrasAdressenExport", True)
        ' Flags are written as 1 or 0 because Load compares each of them with 1.
        key.SetValue("Pfad", Me.txtVerzeichnis.Text)
        key.SetValue("DateiName", Me.txtDateiName.Text)
        key.SetValue("Trennzeichen", Me.txtTrennZ.Text)
        ' Only rbAdresse and rbExcel are stored. On load, a 0 checks the partner radio button
        ' (rbDetail or rbAscii).
        If Me.rbAdresse.Checked = True Then
            key.SetValue("Adresse", 1)
        Else
            key.SetValue("Adresse", 0)
        End If
        If Me.rbExcel.Checked = True Then
            key.SetValue("Excel", 1)
        Else
            key.SetValue("Excel", 0)
        End If
        If Me.CbErwAdrGru.Checked = True Then
            key.SetValue("ErwAdrGru", 1)
        Else
            key.SetValue("ErwAdrGru", 0)
        End If
        If Me.cbZusatz.Checked = True Then
            key.SetValue("Zusatz", 1)
        Else
            key.SetValue("Zusatz", 0)
        End If

        ' Bounds are saved as they are at closing. A maximized or minimized window therefore
        ' stores the bounds Windows reports for that state.
        key.SetValue("Top", Me.Top)
        key.SetValue("Left", Me.Left)
        key.SetValue("Width", Me.Width)
        key.SetValue("Height", Me.Height)
        ' This mapping is the inverse of the Select Case in Load: 0 for Maximized, 1 for Minimized
        ' and 2 for Normal.
        If Me.WindowState = FormWindowState.Maximized Then
            key.SetValue("WindowState", 0)
        ElseIf Me.WindowState = FormWindowState.Minimized Then
            key.SetValue("WindowState", 1)
        ElseIf Me.WindowState = FormWindowState.Normal Then
            key.SetValue("WindowState", 2)
        End If
        key = Nothing
    End Sub

    ''' <summary>
    ''' Fills the "from" combo box with every Suchschluessel of the current company (gFirma), in
    ''' ascending order, and selects the first entry.
    ''' </summary>
    Public Sub PopulateVonAdressen()
        Dim resultSet As DataSet
        Try
            ' The company id is concatenated into the query text, not passed as a parameter.
            strSQL = "SELECT Suchschluessel, AdressenId, FirmaId FROM mAdressen WHERE"
            strSQL += " FirmaId= " & gFirma
            strSQL += " order by Suchschluessel asc"
            ' SqlConnection1 is shared with PopulateBisAdressen. It is closed first so that Open
            ' does not fail on an already open connection, and so that the connection string can
            ' be reassigned.
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
            ' The connection string can only be set while the connection is closed, which is why
            ' the State check above comes first.
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            Dim dataAdapter1 As New SqlClient.SqlDataAdapter(strSQL, SqlConnection1)
            resultSet = New DataSet
            dataAdapter1.Fill(resultSet, "mAdressen")
            ' Binding to the whole DataSet requires the table-qualified DisplayMember
            ' "mAdressen.Suchschluessel". The ValueMember is the Suchschluessel itself, which is
            ' also what the range query in btnOK_Click compares against.
            cmbVonAdr.DataSource = resultSet
            cmbVonAdr.DisplayMember = "mAdressen.Suchschluessel"
            cmbVonAdr.ValueMember = "Suchschluessel"
            ' An empty result leaves no selection. cmbVonAdr_Leave then allows the empty text
            ' because the list has no items.
            If cmbVonAdr.Items.Count > 0 Then
                cmbVonAdr.SelectedIndex = 0
            End If
            ' The connection is closed only on success. On an SqlException the handler shows a
            ' message and leaves the method.
            SqlConnection1.Close()
        Catch ex As SqlClient.SqlException
            ' Only SqlException is caught here; other exceptions from binding propagate to the
            ' caller (Load).
            MsgBox("Fehler beim Einlesen der Adressen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Same query and binding as PopulateVonAdressen, for the "to" combo box. It selects the last
    ''' entry so that the default range ends at the highest Suchschluessel.
    ''' </summary>
    Public Sub PopulateBisAdressen()
        Dim resultSet As DataSet
        Try
            strSQL = "SELECT Suchschluessel, AdressenId, FirmaId FROM mAdressen WHERE"
            strSQL += " FirmaId= " & gFirma
            strSQL += " order by Suchschluessel asc"
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            Dim dataAdapter1 As New SqlClient.SqlDataAdapter(strSQL, SqlConnection1)
            resultSet = New DataSet
            dataAdapter1.Fill(resultSet, "mAdressen")
            cmbBisAdr.DataSource = resultSet
            cmbBisAdr.DisplayMember = "mAdressen.Suchschluessel"
            cmbBisAdr.ValueMember = "Suchschluessel"
            If cmbBisAdr.Items.Count > 0 Then
                ' Example: with 120 addresses, Items.Count - 1 = 119 selects the last sorted key.
                cmbBisAdr.SelectedIndex = cmbBisAdr.Items.Count - 1
            End If
            SqlConnection1.Close()
        Catch ex As SqlClient.SqlException
            MsgBox("Fehler beim Einlesen der Adressen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Opens the group dialog for the first list. The current list is turned into a 40-character
    ''' mask and passed in; on OK, the returned mask rebuilds the list from mAdressenGruppen.
    ''' </summary>
    Private Sub btnAdrGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrGru.Click
        Dim frmAdressgruppen1 As frmAdressgruppen

        ' AppStarting is shown only while the dialog is constructed; the cursor is reset before
        ' ShowDialog.
        Cursor.Current = Cursors.AppStarting
        ' The mask is rebuilt from the list box, not taken from the field, so the dialog always
        ' starts from what is currently displayed. This includes lists loaded by btnWahl_Click.
        Me.strAdrGru = AdressGruppenZuString()
        frmAdressgruppen1 = New frmAdressgruppen
        ' The mask travels to the dialog through strPAdrgru and comes back through the same
        ' property when OK is pressed.
        frmAdressgruppen1.strPAdrgru = Me.strAdrGru
        frmAdressgruppen1.strPSuchschluessel = ""
        Cursor.Current = Cursors.Default

        ' Cancel leaves both the list and strAdrGru as they were before the dialog, except that
        ' strAdrGru now holds the mask built above.
        If frmAdressgruppen1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.strAdrGru = frmAdressgruppen1.strPAdrgru
            ' The list box is repopulated from the returned mask, so the list box, not the field,
            ' is what btnOK_Click and btnSaveFunk_Click later use.
            AdressGruppenLesen(Me.strAdrGru)
            Me.lbAdressgruppen.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Joins the descriptions of all entries in the first list into one line, such as
    ''' "Adressgruppe(n): X / Y". It returns an empty string when the list is empty.
    ''' </summary>
    Private Function AdressGruppenAnzeige() As String
        Dim strAdrGruAnzeige As String = ""

        If lbAdressgruppen.Items.Count > 0 Then
            Dim strZeile As String
            ' Each item has the form three-character code, tab, description, as built by
            ' AdressGruppenLesen. Mid from position 5 for Length - 4 characters yields the
            ' description alone. Example: "05A<Tab>Desc" has length 10, so Mid(…, 5, 6) gives
            ' "Desc".
            For i = 0 To lbAdressgruppen.Items.Count - 1
                strZeile = lbAdressgruppen.Items.Item(i)
                If strAdrGruAnzeige.Length > 0 Then
                    ' The first description gets the prefix; later ones are separated by " / ".
                    strAdrGruAnzeige = strAdrGruAnzeige & " / " & Mid(strZeile, 5, strZeile.Length - 4)
                Else
                    strAdrGruAnzeige = strAdrGruAnzeige & "Adressgruppe(n): " & Mid(strZeile, 5, strZeile.Length - 4)
                End If
            Next i
        End If
        Return strAdrGruAnzeige
    End Function

    ''' <summary>
    ''' Fills the first group list from a 40-character mask. AdressGruppenReturn turns the mask into
    ''' the list for a "Code In (...)" query, and each matching row is added as Code, tab,
    ''' Beschreibung, ordered by Code. Only the "MSSQL" branch does any work.
    ''' </summary>
    Private Sub AdressGruppenLesen(ByVal strAdressGruppen As String)
        If myDatabase = "MSSQL" Then
            Dim cnAdressgruppen As New SqlClient.SqlConnection
            Dim cmd As New SqlClient.SqlCommand
            Dim reader As SqlClient.SqlDataReader
            Dim strItem As String
            Dim strZeile As String = ""

            ' An empty mask is replaced by the all-dots mask, meaning no position selected.
            If strAdressGruppen = "" Then
                strAdressGruppen = "........................................"
            End If
            If strAdressGruppen <> "" Then
                ' The mask is trimmed before conversion. An empty result from AdressGruppenReturn
                ' clears the list instead of running a query.
                strZeile = AdressGruppenReturn(strAdressGruppen.Trim)
            End If
            ' AdressGruppenReturn's result is pasted verbatim inside "In (...)", so it must
            ' already be a valid SQL value list.
            If strZeile <> "" Then
                strSQL = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                ' Rows are limited to the current company (gFirma).
                strSQL += "FirmaID = " & gFirma & " and Code In (" & strZeile & ") Order By Code"
                cnAdressgruppen.ConnectionString = myConnectionString
                cnAdressgruppen.Open()
                Try
                    cmd.Connection = cnAdressgruppen
                    cmd.CommandText = strSQL
                    reader = cmd.ExecuteReader
                    ' The list is cleared only after the reader opened successfully. A failing
                    ' query therefore leaves the previous entries in place and shows the error
                    ' message.
                    Me.lbAdressgruppen.Items.Clear()
                    Do While reader.Read
                        ' Code and Beschreibung are read as strings. The code's first two
                        ' characters are the position number and the third is the mask character,
                        ' as AdressGruppenZuString expects.
                        strItem = reader.GetString(1)
                        strItem = strItem & vbTab
                        strItem = strItem & reader.GetString(2)
                        Me.lbAdressgruppen.Items.Add(strItem)
                    Loop
                    reader.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                ' The connection is opened outside the Try, so an Open failure propagates to
                ' btnAdrGru_Click. A query failure is caught, and the connection is closed
                ' afterwards.
                cnAdressgruppen.Close()
            Else
                Me.lbAdressgruppen.Items.Clear()
            End If
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the 40-character mask from the first list box. Each item's first two characters
    ''' give the position (1–40) and the third gives the character placed there; all other positions
    ''' stay ".".
    ''' </summary>
    Private Function AdressGruppenZuString() As String
        ' The all-dots string is the empty mask, one character per group position.
        Dim strAdressGruppen As String = "........................................"
        Dim intCode As Integer = 0
        Dim strWert As String = ""

        If lbAdressgruppen.Items.Count > 0 Then
            For i = 0 To lbAdressgruppen.Items.Count - 1
                ' An empty item leaves intCode and strWert at the values of the previous item, so
                ' the previous position is simply written again.
                If lbAdressgruppen.Items.Item(i) <> "" Then
                    ' The two-character prefix is converted implicitly to Integer. For example,
                    ' "05A<Tab>Desc" gives 5.
                    intCode = Strings.Left(lbAdressgruppen.Items.Item(i), 2)
                    strWert = Mid(lbAdressgruppen.Items.Item(i), 3, 1)
                End If
                ' This splices strWert into position intCode, keeping the length at 40. Example
                ' for code 5 and value "A": Left(mask, 4) gives "....", then "A", then Right(mask,
                ' 35). The mask becomes "....A" followed by 35 dots.
                strAdressGruppen = Strings.Left(strAdressGruppen, intCode - 1) & strWert & Strings.Right(strAdressGruppen, 40 - intCode)
            Next i
        End If
        Return strAdressGruppen
    End Function

    ''' <summary>
    ''' Same flow as btnAdrGru_Click, applied to the second group list, its mask strAdrGru2 and
    ''' AdressGruppenLesen2.
    ''' </summary>
    Private Sub btnAdrGru2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrGru2.Click
        Dim frmAdressgruppen1 As frmAdressgruppen

        Cursor.Current = Cursors.AppStarting
        ' The mask comes from the current second list box, so restored or edited entries are what
        ' the dialog sees.
        Me.strAdrGru2 = AdressGruppenZuString2()
        frmAdressgruppen1 = New frmAdressgruppen
        frmAdressgruppen1.strPAdrgru = Me.strAdrGru2
        frmAdressgruppen1.strPSuchschluessel = ""
        Cursor.Current = Cursors.Default

        If frmAdressgruppen1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.strAdrGru2 = frmAdressgruppen1.strPAdrgru
            AdressGruppenLesen2(Me.strAdrGru2)
            Me.lbAdressGruppen2.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Builds the display line for the second list in the same way as AdressGruppenAnzeige:
    ''' description from position 5 on, joined with " / ".
    ''' </summary>
    Private Function AdressGruppenAnzeige2() As String
        Dim strAdrGruAnzeige2 As String = ""

        If lbAdressGruppen2.Items.Count > 0 Then
            Dim strZeile2 As String
            For i = 0 To lbAdressGruppen2.Items.Count - 1
                strZeile2 = lbAdressGruppen2.Items.Item(i)
                If strAdrGruAnzeige2.Length > 0 Then
                    strAdrGruAnzeige2 = strAdrGruAnzeige2 & " / " & Mid(strZeile2, 5, strZeile2.Length - 4)
                Else
                    strAdrGruAnzeige2 = strAdrGruAnzeige2 & "Adressgruppe(n): " & Mid(strZeile2, 5, strZeile2.Length - 4)
                End If
            Next i
        End If
        Return strAdrGruAnzeige2
    End Function

    ''' <summary>
    ''' Same logic as AdressGruppenLesen, writing into lbAdressGruppen2. An empty mask becomes the
    ''' all-dots mask, and an empty code list clears the box.
    ''' </summary>
    Private Sub AdressGruppenLesen2(ByVal strAdressGruppen2 As String)
        If myDatabase = "MSSQL" Then
            Dim cnAdressgruppen2 As New SqlClient.SqlConnection
            Dim cmd As New SqlClient.SqlCommand
            Dim reader2 As SqlClient.SqlDataReader
            Dim strItem2 As String
            Dim strZeile2 As String = ""

            If strAdressGruppen2 = "" Then
                strAdressGruppen2 = "........................................"
            End If
            If strAdressGruppen2 <> "" Then
                strZeile2 = AdressGruppenReturn(strAdressGruppen2.Trim)
            End If
            If strZeile2 <> "" Then
                strSQL = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                strSQL += "FirmaID = " & gFirma & " and Code In (" & strZeile2 & ") Order By Code"
                cnAdressgruppen2.ConnectionString = myConnectionString
                cnAdressgruppen2.Open()
                Try
                    cmd.Connection = cnAdressgruppen2
                    cmd.CommandText = strSQL
                    reader2 = cmd.ExecuteReader
                    Me.lbAdressGruppen2.Items.Clear()
                    Do While reader2.Read
                        strItem2 = reader2.GetString(1)
                        strItem2 = strItem2 & vbTab
                        strItem2 = strItem2 & reader2.GetString(2)
                        Me.lbAdressGruppen2.Items.Add(strItem2)
                    Loop
                    reader2.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                cnAdressgruppen2.Close()
            Else
                Me.lbAdressGruppen2.Items.Clear()
            End If
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Builds the 40-character mask from lbAdressGruppen2 with the same rule as
    ''' AdressGruppenZuString: first two characters are the position and the third is the character.
    ''' </summary>
    Private Function AdressGruppenZuString2() As String
        Dim strAdressGruppen2 As String = "........................................"
        Dim intCode2 As Integer = 0
        Dim strWert2 As String = ""

        ' With an empty list the loop body never runs, so the all-dots mask is returned without
        ' the Count check used in list one.
        For i = 0 To lbAdressGruppen2.Items.Count - 1
            If lbAdressGruppen2.Items.Item(i) <> "" Then
                intCode2 = Strings.Left(lbAdressGruppen2.Items.Item(i), 2)
                strWert2 = Mid(lbAdressGruppen2.Items.Item(i), 3, 1)
            End If
            ' This splices the character in at position intCode2; the total length stays 40.
            strAdressGruppen2 = Strings.Left(strAdressGruppen2, intCode2 - 1) & strWert2 & Strings.Right(strAdressGruppen2, 40 - intCode2)
        Next i

        Return strAdressGruppen2
    End Function

    ''' <summary>
    ''' Same flow as btnAdrGru_Click, applied to the third group list, its mask strAdrGru3 and
    ''' AdressGruppenLesen3.
    ''' </summary>
    Private Sub btnAdrGru3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrGru3.Click
        Dim frmAdressgruppen1 As frmAdressgruppen

        Cursor.Current = Cursors.AppStarting
        Me.strAdrGru3 = AdressGruppenZuString3()
        frmAdressgruppen1 = New frmAdressgruppen
        frmAdressgruppen1.strPAdrgru = Me.strAdrGru3
        frmAdressgruppen1.strPSuchschluessel = ""
        Cursor.Current = Cursors.Default

        If frmAdressgruppen1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.strAdrGru3 = frmAdressgruppen1.strPAdrgru
            AdressGruppenLesen3(Me.strAdrGru3)
            Me.lbAdressGruppen3.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Display line for the third list, built with the same Mid(…, 5) rule as the other two lists.
    ''' </summary>
    Private Function AdressGruppenAnzeige3() As String
        Dim strAdrGruAnzeige3 As String = ""

        If lbAdressGruppen3.Items.Count > 0 Then
            Dim strZeile3 As String
            For i = 0 To lbAdressGruppen3.Items.Count - 1
                strZeile3 = lbAdressGruppen3.Items.Item(i)
                If strAdrGruAnzeige3.Length > 0 Then
                    strAdrGruAnzeige3 = strAdrGruAnzeige3 & " / " & Mid(strZeile3, 5, strZeile3.Length - 4)
                Else
                    strAdrGruAnzeige3 = strAdrGruAnzeige3 & "Adressgruppe(n): " & Mid(strZeile3, 5, strZeile3.Length - 4)
                End If
            Next i
        End If
        Return strAdrGruAnzeige3
    End Function

    ''' <summary>
    ''' Same logic as AdressGruppenLesen, writing into lbAdressGruppen3.
    ''' </summary>
    Private Sub AdressGruppenLesen3(ByVal strAdressGruppen3 As String)
        If myDatabase = "MSSQL" Then
            Dim cnAdressgruppen3 As New SqlClient.SqlConnection
            Dim cmd As New SqlClient.SqlCommand
            Dim reader3 As SqlClient.SqlDataReader
            Dim strItem3 As String
            Dim strZeile3 As String = ""

            If strAdressGruppen3 = "" Then
                strAdressGruppen3 = "........................................"
            End If
            If strAdressGruppen3 <> "" Then
                strZeile3 = AdressGruppenReturn(strAdressGruppen3.Trim)
            End If
            If strZeile3 <> "" Then
                strSQL = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                strSQL += "FirmaID = " & gFirma & " and Code In (" & strZeile3 & ") Order By Code"
                cnAdressgruppen3.ConnectionString = myConnectionString
                cnAdressgruppen3.Open()
                Try
                    cmd.Connection = cnAdressgruppen3
                    cmd.CommandText = strSQL
                    reader3 = cmd.ExecuteReader
                    Me.lbAdressGruppen3.Items.Clear()
                    Do While reader3.Read
                        strItem3 = reader3.GetString(1)
                        strItem3 = strItem3 & vbTab
                        strItem3 = strItem3 & reader3.GetString(2)
                        Me.lbAdressGruppen3.Items.Add(strItem3)
                    Loop
                    reader3.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                cnAdressgruppen3.Close()
            Else
                Me.lbAdressGruppen3.Items.Clear()
            End If
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Builds the 40-character mask from lbAdressGruppen3 with the same position-and-character rule
    ''' as the other two lists.
    ''' </summary>
    Private Function AdressGruppenZuString3() As String
        Dim strAdressGruppen3 As String = "........................................"
        Dim intCode3 As Integer = 0
        Dim strWert3 As String = ""

        For i = 0 To Me.lbAdressGruppen3.Items.Count - 1
            If Me.lbAdressGruppen3.Items.Item(i) <> "" Then
                intCode3 = Strings.Left(Me.lbAdressGruppen3.Items.Item(i), 2)
                strWert3 = Mid(Me.lbAdressGruppen3.Items.Item(i), 3, 1)
            End If
            strAdressGruppen3 = Strings.Left(strAdressGruppen3, intCode3 - 1) & strWert3 & Strings.Right(strAdressGruppen3, 40 - intCode3)
        Next i

        Return strAdressGruppen3
    End Function

    ''' <summary>
    ''' Runs the export. It resolves the Von–Bis range to AdressenIds, narrows and extends them
    ''' through the three group lists and the free SQL lines, then builds one final SELECT. The
    ''' result is written line by line with the chosen separator, and the file is opened with its
    ''' associated program.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'Von SQL aus gelesene Daten
        Dim strPfadName As String
        Dim strDatenbank As String
        Dim strAnweisung, strFeldname As String
        Dim strZeile As String
        ' VB array bounds are inclusive, so these arrays have 21 slots (0–20). The header and data
        ' loops use only the first 20.
        Dim strZusatzTitel(20) As String
        Dim intZusatzCode(20) As Integer
        Dim chSeparator As Char
        Dim intSpaltenAnzahl2 As Int16
        Dim strLine As String
        Dim blnDetail As Boolean = False
        Dim blnSQL As Boolean
        Dim shtHandle As Int16
        Dim strAnsprechpersonenCode As String = ""
        Dim intAdrGru() As Integer
        Dim strAdrGru() As String
        Dim intAdrGruCount As Integer
        Dim strAdressengruppen As String

        Dim intAdrGru2() As Integer
        Dim strAdrGru2() As String
        Dim intAdrGruCount2 As Integer
        Dim strAdressengruppen2 As String

        Dim intAdrGru3() As Integer
        Dim strAdrGru3() As String
        Dim intAdrGruCount3 As Integer

        ' An empty code means no contact join. "alle" means any contact; any other text means only
        ' contacts with that code.
        strAnsprechpersonenCode = Me.cmbCode.Text.Trim

        ' The separator defaults to ";" when empty. Only the first character of the text survives
        ' the conversion to Char.
        If Me.txtTrennZ.Text.Trim.Length = 0 Then
            Me.txtTrennZ.Text = ";"
        End If
        chSeparator = Me.txtTrennZ.Text

        ' fncText is applied to the file name both here and when the path is built, so the check
        ' sees the same name that is used.
        If Me.txtVerzeichnis.Text = "" Or fncText(Me.txtDateiName.Text) = "" Then
            MsgBox("Bitte Speicherort und Dateiname angeben!", MsgBoxStyle.Information, "SIEMI Information")
            Exit Sub
        End If

        ' The path is directory, backslash and file name.
        strPfadName = Me.txtVerzeichnis.Text & "\" & fncText(Me.txtDateiName.Text)
        ' The extension only follows the radio choice. The written content is the same delimited
        ' text in both cases.
        If Me.rbExcel.Checked = True Then
            strPfadName = strPfadName & ".XLS"
        Else
            strPfadName = strPfadName & ".TXT"
        End If

        ' An existing file is overwritten only after the user answers Yes.
        If System.IO.File.Exists(strPfadName) = True Then
            If MsgBox("Wollen Sie die Datei '" & strPfadName & "' überschreiben?", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' The cursor is set once here and is not reset within this method.
        Cursor.Current = Cursors.AppStarting

        ' A separate connection stays open for every query of this export and is reused by the
        ' single SqlCommand cmd.
        Dim SqlConnection2 = New SqlClient.SqlConnection
        SqlConnection2.ConnectionString = myConnectionString
        SqlConnection2.Open()

        Dim cmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim reader2 As SqlClient.SqlDataReader

        Dim strAdressen As String = ""
        Dim strAdressenAuswahl As String = ""
        Dim strAdressen_Oder As String = ""
        Dim strAdressen_Und_nicht As String = ""
        Dim strText As String = ""


        ' Resolves the Suchschluessel range to ids using parameters. The company filter is applied
        ' later in the final query through A.FirmaId.
        strDatenbank = "SELECT AdressenId FROM mAdressen "
        strDatenbank += " WHERE Suchschluessel >= @VonAdr AND "
        strDatenbank += " Suchschluessel <= @BisAdr"
        Try
            cmd.CommandText = strDatenbank
            cmd.Connection = SqlConnection2
            cmd.CommandType = CommandType.Text
            ' The range bounds are the trimmed combo texts, compared as strings by SQL Server's
            ' collation, the same order the combos are sorted in.
            cmd.Parameters.AddWithValue("@VonAdr", Me.cmbVonAdr.Text.Trim)
            cmd.Parameters.AddWithValue("@BisAdr", Me.cmbBisAdr.Text.Trim)

            reader = cmd.ExecuteReader

            strAdressen = ""
            Do While reader.Read
                If Not reader.IsDBNull(0) Then
                    ' Ids are collected as "12,15,20," and the trailing comma is removed below,
                    ' giving a literal list for later "in (...)" clauses.
                    strAdressen = strAdressen & reader.GetInt32(0) & ","
                End If
            Loop

            'Prüfen ob Adressen gefunden sind
            If strAdressen.Trim.Length > 0 Then
                ' Example: "12,15,20," becomes "12,15,20". An empty result stops the export with a
                ' message.
                strAdressen = Strings.Left(strAdressen, strAdressen.Length - 1)
            Else
                MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                Exit Sub
            End If

            ' Parameters are cleared so that @VonAdr and @BisAdr do not remain attached to the
            ' later queries run on the same command.
            cmd.Dispose()
            reader.Close()
            ' This clear runs only when ids were found, because the empty case leaves the method
            ' above.
            cmd.Parameters.Clear()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End Try

        'Zunächst VP-Gruppe1 einlesen
        If lbAdressgruppen.Items.Count > 0 Then
            'alle AdressenGruppen der Adressen lesen
            strDatenbank = "Select distinct AdressenId,AdressenGruppen From mAdressen where AdressenId in ( " & strAdressen & ")"
            ' Group filter one works only inside the range: the group masks of the range's
            ' addresses are loaded and compared with the mask of the first list.
            cmd.CommandText = strDatenbank
            cmd.Connection = SqlConnection2
            cmd.CommandType = CommandType.Text
            reader = cmd.ExecuteReader
            ' The arrays start with one slot. Each row fills slot intAdrGruCount and then grows
            ' the arrays by one, so after n rows they hold n+1 slots and the last one is unfilled.
            ReDim Preserve intAdrGru(0)
            ReDim Preserve strAdrGru(0)
            Do While reader.Read
                intAdrGru(intAdrGruCount) = reader("AdressenId")
                strAdrGru(intAdrGruCount) = reader("AdressenGruppen")
                intAdrGruCount = intAdrGruCount + 1
                ' This keeps the arrays one element longer than the number of rows read, which is
                ' the shape passed to GruppenText.
                ReDim Preserve intAdrGru(intAdrGruCount)
                ReDim Preserve strAdrGru(intAdrGruCount)
            Loop
            cmd.Dispose()
            reader.Close()
            ' The selection mask is rebuilt from the list box at this moment, so it reflects the
            ' list as displayed, including entries restored by btnWahl_Click.
            strAdressengruppen = AdressGruppenZuString()
            ' GruppenText's result becomes the base id list of the final WHERE clause. With no
            ' group-one entries, the whole range is used instead, further below.
            If Not intAdrGru Is Nothing And Not strAdrGru Is Nothing And strAdressengruppen <> Nothing Then
                strAdressenAuswahl = GruppenText(intAdrGru, strAdrGru, strAdressengruppen)
            End If
        Else
            ' No first-list groups: every id from the range query is the base selection.
            strAdressenAuswahl = strAdressen
        End If

        'Nun VP-Gruppe2 einlesen
        If Me.lbAdressGruppen2.Items.Count > 0 Then
            'alle AdressenGruppen der Adressen lesen
            strDatenbank = "Select distinct AdressenId,AdressenGruppen From mAdressen where AdressenId in ( " & strAdressen & ")"
            ' Group two runs the same load over the same range ids. Its result is OR-ed into, or
            ' AND NOT-ed out of, the base selection in the final WHERE, depending on rboder1.
            cmd.CommandText = strDatenbank
            cmd.Connection = SqlConnection2
            cmd.CommandType = CommandType.Text
            reader = cmd.ExecuteReader
            ReDim Preserve intAdrGru2(0)
            ReDim Preserve strAdrGru2(0)
            Do While reader.Read
                intAdrGru2(intAdrGruCount2) = reader("AdressenId")
                strAdrGru2(intAdrGruCount2) = reader("AdressenGruppen")
                intAdrGruCount2 = intAdrGruCount2 + 1
                ReDim Preserve intAdrGru2(intAdrGruCount2)
                ReDim Preserve strAdrGru2(intAdrGruCount2)
            Loop
            cmd.Dispose()
            reader.Close()
            ' The mask from the second list drives GruppenText for this selection.
            strAdressengruppen2 = AdressGruppenZuString2()
            If Not intAdrGru2 Is Nothing And Not strAdrGru2 Is Nothing And strAdressengruppen2 <> Nothing Then
                ' An empty result means group two adds no clause to the final query.
                strAdressen_Oder = GruppenText(intAdrGru2, strAdrGru2, strAdressengruppen2)
            End If
        Else
            ' With the second list empty, no OR or AND NOT clause is added for it.
            strAdressen_Oder = ""
        End If

        'Nun VP-Gruppe3 einlesen
        If Me.lbAdressGruppen3.Items.Count > 0 Then
            'alle AdressenGruppen der Adressen lesen
            strDatenbank = "Select distinct AdressenId,AdressenGruppen From mAdressen where AdressenId in ( " & strAdressen & ")"
            ' Group three mirrors group two over the same range ids. Its combination mode is
            ' chosen by rboder2.
            cmd.CommandText = strDatenbank
            cmd.Connection = SqlConnection2
            cmd.CommandType = CommandType.Text
            reader = cmd.ExecuteReader
            ReDim Preserve intAdrGru3(0)
            ReDim Preserve strAdrGru3(0)
            Do While reader.Read
                intAdrGru3(intAdrGruCount3) = reader("AdressenId")
                strAdrGru3(intAdrGruCount3) = reader("AdressenGruppen")
                intAdrGruCount3 = intAdrGruCount3 + 1
                ReDim Preserve intAdrGru3(intAdrGruCount3)
                ReDim Preserve strAdrGru3(intAdrGruCount3)
            Loop
            cmd.Dispose()
            reader.Close()

            ' The mask from the third list drives GruppenText for the third selection.
            Dim strAdressengruppen3 As String = AdressGruppenZuString3()
            If Not intAdrGru3 Is Nothing And Not strAdrGru3 Is Nothing And strAdressengruppen3 <> Nothing Then
                ' An empty result means group three adds no clause.
                strAdressen_Und_nicht = GruppenText(intAdrGru3, strAdrGru3, strAdressengruppen3)
            End If
        Else
            strAdressen_Und_nicht = ""
        End If

        'Prüfen ob Adressen gefunden sind, evt. Meldung ausgeben und Sub beenden
        If strAdressenAuswahl.Trim = "" Then
            ' Only the base selection is checked. An empty OR list from groups two or three cannot
            ' rescue an empty base selection.
            MsgBox("Keine Einträge gefunden!", MsgBoxStyle.Information, "SIEMI Information")
            Exit Sub
        End If

        ' Titles and codes are reset for the 20 columns that the header and data loops use.
        For i As Int16 = 0 To 19
            strZusatzTitel(i) = ""
            intZusatzCode(i) = 0
        Next i

        Dim shtDetailZ As Int16

        'auslesen der Detail-Zusatz-Titel
        'SQL anweisung vorbereiten
        If Me.cbZusatz.Checked = True Then
            ' All Zusatz definitions are read, ordered by Bezeichnung. Their order fixes which
            ' detail column each Zusatz code fills in the header and in every data row.
            strDatenbank = "Select mAdressenZusatz.AdressenZusatzId, mAdressenZusatz.Bezeichnung From mAdressenZusatz order by mAdressenZusatz.Bezeichnung"
            Try
                shtDetailZ = 0
                cmd.CommandText = strDatenbank
                cmd.Connection = SqlConnection2
                cmd.CommandType = CommandType.Text
                reader = cmd.ExecuteReader
                Do While reader.Read
                    ' The slot index follows the row order, so intZusatzCode(k) and
                    ' strZusatzTitel(k) always describe the same column.
                    intZusatzCode(shtDetailZ) = reader.GetInt32(0)
                    If Not reader.IsDBNull(1) Then
                        strZusatzTitel(shtDetailZ) = reader.GetString(1)
                    Else
                        ' A null Bezeichnung gets a numbered placeholder title. Example: the third
                        ' row (shtDetailZ = 2) gets "Zusatz 3".
                        strZusatzTitel(shtDetailZ) = "Zusatz " & shtDetailZ + 1
                    End If
                    shtDetailZ = shtDetailZ + 1
                Loop
                reader.Close()
                cmd.Dispose()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Zusätze! " & ex.Message, MsgBoxStyle.Information, "SIEMI Information")
                Exit Sub
            End Try
        End If

        'Auslesen der im Detail vorhandenen Einträge aus mAdressenDetail zur 'Erstellung des SQL-Command
        Dim strDetailAdressen As String
        ' strText will hold the ids that satisfy the combined free SQL conditions. blnSQL marks
        ' that such conditions exist.
        strText = ""
        strDatenbank = ""
        ' shtHandle becomes the index of the last SQL line, or stays -1 when there are none.
        shtHandle = -1
        ' Each line in lbSQL is one condition, optionally prefixed by OR or AND, optionally opened
        ' with "( " and closed with ")". Every condition is first resolved to its own id list, and
        ' those lists are then combined with the same connectors and brackets.
        If lbSQL.Items.Count > 0 Then
            shtHandle = lbSQL.Items.Count - 1
            blnSQL = True
            ' These four arrays are parallel: for line i they hold its id list, its connector and
            ' its opening and closing bracket.
            Dim strDetail(shtHandle) As String
            Dim strVerknuepfung(shtHandle) As String
            Dim strKlammerAuf(shtHandle) As String
            Dim strKLammerZu(shtHandle) As String
            ' The connector, bracket and id list are filled for every line before any combination
            ' takes place in the next loop.
            For i As Int16 = 0 To shtHandle
                strFeldname = Trim(lbSQL.Items(i))
                strText = ""

                'Filtern der Suchbegriffe
                strZeile = strFeldname.Trim
                ' A leading "OR" or "AND" is split off and stored as the connector. A line without
                ' one keeps no connector, which concatenates as nothing below.
                If Mid(strZeile, 1, 2) = "OR" Then
                    strVerknuepfung(i) = "OR"
                    strFeldname = Mid(strZeile, 3, strZeile.Length - 2)
                ElseIf Mid(strZeile, 1, 3) = "AND" Then
                    strVerknuepfung(i) = "AND"
                    strFeldname = Mid(strZeile, 4, strZeile.Length - 3)
                End If

                'Prüfen ob eine Klammer geöffnet ist
                strFeldname = strFeldname.Trim
                ' An opening bracket counts only when written as "(" followed by a space. It is
                ' moved out of the condition and re-applied around that line's "in (...)" clause.
                If Mid(strFeldname, 1, 2) = "( " Then
                    strKlammerAuf(i) = "("
                    strFeldname = Mid(strFeldname, 2, strZeile.Trim.Length - 1)
                Else
                    strKlammerAuf(i) = ""
                End If

                'Prüfen ob eine Klammer geschlossen wird
                strFeldname = strFeldname.Trim
                ' A trailing ")" is taken as a group close. If the condition contains
                ' mAdressenDetail.DetailText after its start, only a trailing ") )" counts, and
                ' just one ")" is removed, leaving the condition's own bracket intact.
                If Mid(strFeldname, strFeldname.Length, 1) = ")" Then
                    'ist die dazugehörige Geöffnete Klammer zu löschen
                    If strFeldname.IndexOf("mAdressenDetail.DetailText") > 0 Then
                        strZeile = Mid(strFeldname, strFeldname.Length - 2, 3)
                        If Mid(strFeldname, strFeldname.Length - 2, 3) = ") )" Then
                            strKLammerZu(i) = ")"
                            strFeldname = Mid(strFeldname, 1, strFeldname.Trim.Length - 1)
                        Else
                            strKLammerZu(i) = ""
                        End If
                    Else
                        strKLammerZu(i) = ")"
                        strFeldname = Mid(strFeldname, 1, strFeldname.Trim.Length - 1)
                    End If
                Else
                    strKLammerZu(i) = ""
                End If

                ' Each id list starts with 0, so it is never empty and "in (...)" always stays
                ' valid SQL. Example: matches 7 and 9 give "0,7,9".
                strDetailAdressen = "0,"
                ' A condition that starts with the DetailText column is run against mAdressen
                ' alone. All other conditions use the left join with mAdressenDetail below.
                If strFeldname.IndexOf("mAdressenDetail.DetailText") = 0 Then
                    strAnweisung = "Select mAdressen.AdressenId From mAdressen where "
                    strAnweisung += strFeldname

                    cmd.CommandText = strAnweisung
                    cmd.Connection = SqlConnection2
                    cmd.CommandType = CommandType.Text
                    reader2 = cmd.ExecuteReader
                    Do While reader2.Read
                        If Not reader2.IsDBNull(0) Then
                            strDetailAdressen = strDetailAdressen & reader2.GetInt32(0) & ","
                        End If
                    Loop
                    If strDetailAdressen.Trim.Length > 0 Then
                        strDetailAdressen = Strings.Left(strDetailAdressen, strDetailAdressen.Length - 1)
                    End If

                    cmd.Dispose()
                    reader2.Close()
                    strDetail(i) = strDetailAdressen
                Else
                    ' With the left join, an address appears once per detail row. Duplicate ids in
                    ' the list do not change the later "in (...)" result.
                    strAnweisung = "Select mAdressen.AdressenId From mAdressen left Join mAdressenDetail on mAdressen.AdressenId=mAdressenDetail.Adressenid where "
                    strAnweisung += strFeldname
                    cmd.CommandText = strAnweisung
                    cmd.Connection = SqlConnection2
                    cmd.CommandType = CommandType.Text
                    reader2 = cmd.ExecuteReader
                    Do While reader2.Read
                        If Not reader2.IsDBNull(0) Then
                            strDetailAdressen = strDetailAdressen & reader2.GetInt32(0) & ","
                        End If
                    Loop
                    If strDetailAdressen.Trim.Length > 0 Then
                        strDetailAdressen = Strings.Left(strDetailAdressen, strDetailAdressen.Length - 1)
                    End If
                    cmd.Dispose()
                    reader2.Close()
                    strDetail(i) = strDetailAdressen
                End If
            Next

            ' Combines the per-line id lists into one WHERE clause. Example: lines "A" and "OR ( B
            ' )" give "where AdressenId in (0,…) OR( AdressenId in (0,…))".
            strAnweisung = "Select AdressenId From mAdressen where"
            For i As Int16 = 0 To shtHandle
                If i = 0 Then
                    ' The first line's connector is not used; there is nothing before it to join
                    ' to.
                    strAnweisung = strAnweisung & " " & strKlammerAuf(i) & " AdressenId in (" & strDetail(i) & ")" & strKLammerZu(i)
                Else
                    ' Later lines prepend their stored connector. A missing connector concatenates
                    ' as empty, so such a line directly follows the previous clause.
                    strAnweisung = strAnweisung & " " & strVerknuepfung(i) & strKlammerAuf(i) & " AdressenId in (" & strDetail(i) & ")" & strKLammerZu(i)
                End If
            Next i
            strText = ""
            cmd.CommandText = strAnweisung
            cmd.Connection = SqlConnection2
            cmd.CommandType = CommandType.Text
            ' The combined query returns the final id set of the free SQL conditions as a comma
            ' list in strText.
            reader2 = cmd.ExecuteReader
            Do While reader2.Read
                If Not reader2.IsDBNull(0) Then
                    strText = strText & reader2.GetInt32(0) & ","
                End If
            Loop
            If strText.Trim.Length > 0 Then
                strText = Strings.Left(strText, strText.Length - 1)
            End If
            cmd.Dispose()
            reader2.Close()
        End If

        ' Address layout: exactly 18 data columns, whose header order must match the SELECT below
        ' column for column.
        If rbAdresse.Checked Then

            If cbZusatz.Checked Then
                ' With Zusatz, the 18 base headers are followed by two headers per detail column
                ' (title and title with "B"), 20 pairs in total.
                strZeile = "Suchschluessel" & chSeparator & "Anrede" & chSeparator & "Name" & chSeparator & "Vorname" & chSeparator & "Zusatz1" & chSeparator
                strZeile = strZeile & "Zusatz2" & chSeparator & "Strasse" & chSeparator & "Postfach" & chSeparator & "Land" & chSeparator & "PLZ" & chSeparator & "Ort" & chSeparator & "Briefanrede1" & chSeparator & "Briefanrede2" & chSeparator & "Kurzadresse" & chSeparator & "FrauName" & chSeparator & "FrauVorname" & chSeparator & "Sprache" & chSeparator & "Code_AP" & chSeparator

                ' Empty title slots get the placeholders "DetailN" and "DetailNB", so the header
                ' always has 20 pairs.
                For i As Int16 = 0 To 19
                    If strZusatzTitel(i) = "" Then
                        strZeile = strZeile & "Detail" & i + 1 & chSeparator & "Detail" & i + 1 & "B" & chSeparator
                    Else
                        strZeile = strZeile & strZusatzTitel(i) & chSeparator & strZusatzTitel(i) & "B" & chSeparator
                    End If
                Next i
            Else
                strZeile = "Suchschluessel" & chSeparator & "Anrede" & chSeparator & "Name" & chSeparator & "Vorname" & chSeparator & "Zusatz1" & chSeparator
                strZeile = strZeile & "Zusatz2" & chSeparator & "Strasse" & chSeparator & "Postfach" & chSeparator & "Land" & chSeparator & "PLZ" & chSeparator & "Ort" & chSeparator & "Briefanrede1" & chSeparator & "Briefanrede2" & chSeparator & "Kurzadresse" & chSeparator & "FrauName" & chSeparator & "FrauVorname" & chSeparator & "Sprache" & chSeparator & "Code_AP" & chSeparator
            End If

            ' The column count limits the read loop below. It must equal the number of selected
            ' columns for this layout, including the computed columns.
            intSpaltenAnzahl2 = 18

            strDatenbank = "Select distinct A.Suchschluessel,A.Anrede,A.Name,A.Vorname,A.Zusatz1,"

            ' With a contact code, Zusatz2 and Briefanrede1 are taken from the joined contact
            ' instead of the address.
            If strAnsprechpersonenCode.Length > 0 Then
                ' For "alle", any joined contact replaces Zusatz2. An address without contacts
                ' keeps its own value, because the left join yields NULL there.
                If strAnsprechpersonenCode = "alle" Then
                    strDatenbank = strDatenbank & "Case when mAdressenAnsprechpersonen.Code is NULL then A.Zusatz2 else mAdressenAnsprechpersonen.Name end as 'Zusatz2', "
                Else
                    ' For a specific code, only a contact with that code replaces the value. The
                    ' code is passed as the @Code parameter added before execution.
                    strDatenbank = strDatenbank & "Case mAdressenAnsprechpersonen.Code when @Code then mAdressenAnsprechpersonen.Name else A.Zusatz2 end as 'Zusatz2', "
                End If
            Else
                strDatenbank = strDatenbank & "A.Zusatz2, "
            End If
            strDatenbank = strDatenbank & "A.Strasse, A.Postfach, A.Land, A.PLZ, A.Ort, "

            ' Briefanrede1 follows the same three cases as Zusatz2.
            If strAnsprechpersonenCode.Length > 0 Then
                If strAnsprechpersonenCode = "alle" Then
                    strDatenbank = strDatenbank & "Case when mAdressenAnsprechpersonen.Code is NULL then A.Briefanrede1 else mAdressenAnsprechpersonen.Briefanrede end as 'Briefanrede1', "
                Else
                    strDatenbank = strDatenbank & "Case mAdressenAnsprechpersonen.Code when @Code then mAdressenAnsprechpersonen.Briefanrede else A.Briefanrede1 end as 'Briefanrede1', "
                End If
            Else
                strDatenbank = strDatenbank & "A.Briefanrede1, "
            End If
            strDatenbank = strDatenbank & "A.Briefanrede2,"

            'zusammenstellen der Daten
            strDatenbank = strDatenbank & "A.Kurzadresse,A.FrauName,A.FrauVorname,mSprache.SpracheName, "
            ' Code_AP is the contact's code, or an empty string when no contact code was chosen,
            ' so the column count stays 18 either way.
            If strAnsprechpersonenCode.Length > 0 Then
                strDatenbank = strDatenbank & "mAdressenAnsprechpersonen.Code as 'Code_AP' "
            Else
                strDatenbank = strDatenbank & "'' as 'Code_AP' "
            End If

        Else
            ' Detail layout: 46 data columns, with Geburtstag at index 14, AdressenGruppen at 37
            ' and FrauGeburtstag at 41. The read loop relies on these three positions.
            If cbZusatz.Checked Then
                strZeile = "Suchschluessel" & chSeparator & "Anrede" & chSeparator & "Name" & chSeparator & "Vorname" & chSeparator & "Zusatz1" & chSeparator & "Zusatz2" & chSeparator
                strZeile = strZeile & "Tel1B" & chSeparator & "Tel1" & chSeparator & "Tel2B" & chSeparator & "Tel2" & chSeparator & "Tel3B" & chSeparator & "Tel3" & chSeparator & "Tel4B" & chSeparator & "Tel4" & chSeparator & "Geburtstag" & chSeparator
                strZeile = strZeile & "Strasse" & chSeparator & "AHV" & chSeparator & "AHVN" & chSeparator & "AHVF" & chSeparator & "AHVFN" & chSeparator & "Postfach" & chSeparator & "Land" & chSeparator & "PLZ" & chSeparator & "Ort" & chSeparator & "Sprache" & chSeparator & "Briefanrede1" & chSeparator & "Briefanrede2" & chSeparator & "Kurzadresse" & chSeparator
                strZeile = strZeile & "Bemerkung1" & chSeparator & "Bemerkung2" & chSeparator & "Bemerkung3" & chSeparator & "Bemerkung4" & chSeparator & "EMail1" & chSeparator & "Email2" & chSeparator & "Email3" & chSeparator & "Email4" & chSeparator & "Homepage" & chSeparator

                ' With the extended option, the single AdressenGruppen header becomes 40 numbered
                ' headers, one per mask position, matching LesenErwAdrGruSQL in the data rows.
                If Me.CbErwAdrGru.Checked = True Then
                    ' intAdrGruLaenge (40) sets how many numbered headers are written.
                    strZeile = strZeile & LesenErwAdrGruTitel(chSeparator, intAdrGruLaenge)
                Else
                    strZeile = strZeile & "AdressenGruppen" & chSeparator
                End If

                strZeile = strZeile & "FAdressenId" & chSeparator & "FrauName" & chSeparator & "FrauVorname" & chSeparator & "FrauGeburtstag" & chSeparator & "FrauVerwenden" & chSeparator & "UID" & chSeparator & "Code_AP" & chSeparator & "Gesperrt" & chSeparator

                ' In the detail layout, the Zusatz columns also follow the 46 base headers as 20
                ' title pairs.
                For i As Int16 = 0 To 19
                    If strZusatzTitel(i) = "" Then
                        strZeile = strZeile & "Detail" & i + 1 & chSeparator & "Detail" & i + 1 & "B" & chSeparator
                    Else
                        strZeile = strZeile & strZusatzTitel(i) & chSeparator & strZusatzTitel(i) & "B" & chSeparator
                    End If
                Next i
            Else
                strZeile = "Suchschluessel" & chSeparator & "Anrede" & chSeparator & "Name" & chSeparator & "Vorname" & chSeparator & "Zusatz1" & chSeparator & "Zusatz2" & chSeparator
                strZeile = strZeile & "Tel1B" & chSeparator & "Tel1" & chSeparator & "Tel2B" & chSeparator & "Tel2" & chSeparator & "Tel3B" & chSeparator & "Tel3" & chSeparator & "Tel4B" & chSeparator & "Tel4" & chSeparator & "Geburtstag" & chSeparator
                strZeile = strZeile & "Strasse" & chSeparator & "AHV" & chSeparator & "AHVN" & chSeparator & "AHVF" & chSeparator & "AHVFN" & chSeparator & "Postfach" & chSeparator & "Land" & chSeparator & "PLZ" & chSeparator & "Ort" & chSeparator & "Sprache" & chSeparator & "Briefanrede1" & chSeparator & "Briefanrede2" & chSeparator & "Kurzadresse" & chSeparator
                strZeile = strZeile & "Bemerkung1" & chSeparator & "Bemerkung2" & chSeparator & "Bemerkung3" & chSeparator & "Bemerkung4" & chSeparator & "EMail1" & chSeparator & "Email2" & chSeparator & "Email3" & chSeparator & "Email4" & chSeparator & "Homepage" & chSeparator

                If Me.CbErwAdrGru.Checked = True Then
                    strZeile = strZeile & LesenErwAdrGruTitel(chSeparator, intAdrGruLaenge)
                Else
                    strZeile = strZeile & "AdressenGruppen" & chSeparator
                End If

                strZeile = strZeile & "FAdressenId" & chSeparator & "FrauName" & chSeparator & "FrauVorname" & chSeparator & "FrauGeburtstag" & chSeparator & "FrauVerwenden" & chSeparator & "UID" & chSeparator & "Code_AP" & chSeparator & "Gesperrt" & chSeparator

            End If

            ' 46 columns: 45 columns taken from A, mSprache and the contact fields, plus the
            ' computed Code_AP.
            intSpaltenAnzahl2 = 46

            strDatenbank = "Select distinct A.Suchschluessel,A.Anrede,A.Name,A.Vorname,A.Zusatz1,"

            ' Zusatz2 uses the same contact substitution as in the address layout.
            If strAnsprechpersonenCode.Length > 0 Then
                If strAnsprechpersonenCode = "alle" Then
                    strDatenbank = strDatenbank & "Case when mAdressenAnsprechpersonen.Code is NULL then A.Zusatz2 else mAdressenAnsprechpersonen.Name end as 'Zusatz2', "
                Else
                    strDatenbank = strDatenbank & "Case mAdressenAnsprechpersonen.Code when @Code then mAdressenAnsprechpersonen.Name else A.Zusatz2 end as 'Zusatz2', "
                End If
            Else
                strDatenbank = strDatenbank & "A.Zusatz2, "
            End If
            ' Tel and Geburtstag fill indexes 6–14; Geburtstag at 14 is read as a date in the data
            ' loop.
            strDatenbank = strDatenbank & "A.Tel1B,A.Tel1,A.Tel2B,A.Tel2,A.Tel3B,A.Tel3,A.Tel4B,A.Tel4,A.Geburtstag,"
            strDatenbank = strDatenbank & "A.Strasse,A.AHV,A.AHVN,A.AHVF,A.AHVFN,A.Postfach,A.Land,A.PLZ,A.Ort,mSprache.SpracheName,"
            If strAnsprechpersonenCode.Length > 0 Then
                If strAnsprechpersonenCode = "alle" Then
                    strDatenbank = strDatenbank & "Case when mAdressenAnsprechpersonen.Code is NULL then A.Briefanrede1 else mAdressenAnsprechpersonen.Briefanrede end as 'Briefanrede1', "
                Else
                    strDatenbank = strDatenbank & "Case mAdressenAnsprechpersonen.Code when @Code then mAdressenAnsprechpersonen.Briefanrede else A.Briefanrede1 end as 'Briefanrede1', "
                End If
            Else
                strDatenbank = strDatenbank & "A.Briefanrede1, "
            End If
            strDatenbank = strDatenbank & "A.Briefanrede2,A.Kurzadresse, "
            strDatenbank = strDatenbank & "A.Bemerkung1,A.Bemerkung2,A.Bemerkung3,A.Bemerkung4,A.EMail1,A.Email2,A.Email3,A.Email4,A.Homepage,"

            ' AdressenGruppen lands at index 37, where the extended option expands it into 40
            ' fields.
            strDatenbank = strDatenbank & "A.AdressenGruppen,"

            strDatenbank = strDatenbank & "A.FAdressenId,A.FrauName,A.FrauVorname,A.FrauGeburtstag,A.FrauVerwenden,A.UID, "
            ' Code_AP occupies index 44, and gesperrt is the last column at 45.
            If strAnsprechpersonenCode.Length > 0 Then
                strDatenbank = strDatenbank & "mAdressenAnsprechpersonen.Code as 'Code_AP', "
            Else
                strDatenbank = strDatenbank & "'' as 'Code_AP', "
            End If
            strDatenbank = strDatenbank & "A.gesperrt "
        End If

        'Allgemeine query-Anweisung
        strDatenbank = strDatenbank & " from mAdressen As A "
        ' The language join is a left join, so addresses without a language still appear, with an
        ' empty Sprache field.
        strDatenbank = strDatenbank & " left join mSprache on A.SpracheId = mSprache.SpracheId "
        ' blnDetail decides whether mAdressenDetail is joined into the main query.
        If blnDetail = True Then
            strDatenbank = strDatenbank & " left join mAdressenDetail on A.AdressenId=mAdressenDetail.Adressenid "
        End If

        ' The contact join runs only when a code is chosen. With "alle", one address can then
        ' appear once per contact, as separate DISTINCT rows.
        If strAnsprechpersonenCode.Length > 0 Then
            strDatenbank = strDatenbank & "left join mAdressenAnsprechpersonen ON A.AdressenId = mAdressenAnsprechpersonen.AdressenId "
        End If


        ' Everything from here up to the closing bracket is one parenthesised condition, and the
        ' range-derived ids come first inside it.
        strDatenbank = strDatenbank & " where A.FirmaId = " & gFirma & " and (A.AdressenId in (" & strAdressenAuswahl & ")"

        'Prüfen ob eine AdressGruppe gewählt ist
        If strAdressen_Oder <> "" Then
            ' rboder1 checked adds group two's ids (OR); otherwise they are excluded (AND NOT).
            If Me.rboder1.Checked = True Then
                strDatenbank = strDatenbank & "or A.AdressenId in (" & strAdressen_Oder & ")"
            Else
                strDatenbank = strDatenbank & "and not A.AdressenId in (" & strAdressen_Oder & ")"
            End If
        End If

        If strAdressen_Und_nicht <> "" Then
            ' rboder2 chooses OR or AND NOT for group three. All clauses sit in one bracket, so
            ' SQL's rule that AND binds before OR decides their grouping.
            If Me.rboder2.Checked = True Then
                strDatenbank = strDatenbank & "or A.AdressenId in (" & strAdressen_Und_nicht & ")"
            Else
                strDatenbank = strDatenbank & "and not A.AdressenId in (" & strAdressen_Und_nicht & ")"
            End If
        End If

        ' When free SQL lines exist, the result must also lie in their combined id set.
        If blnSQL = True Then
            If strText <> "" Then
                strDatenbank = strDatenbank & "AND A.AdressenId in (" & strText & ")"
            Else
                ' An empty combined set becomes "in (0)", so the query still parses and only an id
                ' of 0 could match.
                strDatenbank = strDatenbank & "AND A.AdressenId in (0)"
            End If
        End If

        ' For a specific code, addresses are kept if their joined contact has that code or if they
        ' have no contact row at all.
        If strAnsprechpersonenCode.Length > 0 And strAnsprechpersonenCode <> "alle" Then
            strDatenbank = strDatenbank & " AND (mAdressenAnsprechpersonen.Code = @Code or mAdressenAnsprechpersonen.Code is null)"
        End If
        ' This closes the bracket opened with "(A.AdressenId in" in the WHERE clause.
        strDatenbank = strDatenbank & ")"

        ' Unless cbMitGesp is checked, rows whose Gesperrt equals '1' are excluded. This filter
        ' sits outside the bracket, so it applies to every branch above.
        If Me.cbMitGesp.Checked = False Then
            strDatenbank = strDatenbank & " AND Gesperrt <> '1' "
        End If

        strDatenbank = strDatenbank & " Order By A.Suchschluessel"

        ' Encoding.Default is the system's ANSI code page in .NET Framework, so non-ASCII
        ' characters are written in that code page.
        Dim encDefault As System.Text.Encoding = System.Text.Encoding.Default

        ' False overwrites any existing file, which the user already confirmed above. The header
        ' line is written before any data is read.
        Dim swData As New System.IO.StreamWriter(strPfadName, False, encDefault)
        swData.WriteLine(strZeile)

        'Datei schreiben
        Try
            ' The same command object carries the final query; its parameter list is empty again
            ' after the Clear following the range query.
            cmd.CommandText = strDatenbank
            cmd.Connection = SqlConnection2
            cmd.CommandType = CommandType.Text
            ' @Code is always added, even when the query text does not reference it.
            cmd.Parameters.AddWithValue("@Code", strAnsprechpersonenCode)
            reader = cmd.ExecuteReader
            Do While reader.Read
                strZeile = ""
                ' Fields are read by position, so the loop bound and the special indexes must
                ' match the SELECT built above.
                For i As Int16 = 0 To intSpaltenAnzahl2 - 1
                    ' A NULL field still emits a separator, so every row keeps the same column
                    ' count as the header.
                    If Not reader.IsDBNull(i) Then
                        ' In the address layout, every one of the 18 columns is read with
                        ' GetString.
                        If rbAdresse.Checked Then
                            strZeile = strZeile & reader.GetString(i) & chSeparator
                        Else
                            ' In the detail layout, indexes 14 and 41 are written as dates in the
                            ' current culture's format. With the extended option, index 37 is
                            ' expanded by LesenErwAdrGruSQL into 40 fields, each of which already
                            ' ends with the separator.
                            If Me.CbErwAdrGru.Checked = True Then
                                If i = 14 Then
                                    'Geburtstag
                                    strZeile = strZeile & reader.GetDateTime(i) & chSeparator
                                ElseIf i = 37 Then
                                    'Adressengruppen
                                    strZeile = strZeile & LesenErwAdrGruSQL(reader.GetString(i), chSeparator, intAdrGruLaenge)
                                ElseIf i = 41 Then
                                    'Geburtstag Frau
                                    strZeile = strZeile & reader.GetDateTime(i) & chSeparator
                                Else
                                    ' All remaining columns of the extended detail layout are read
                                    ' with GetString.
                                    strZeile = strZeile & reader.GetString(i) & chSeparator
                                End If
                            Else
                                ' Without the extended option, index 37 is written as the raw
                                ' 40-character mask in one field.
                                If i = 14 Or i = 41 Then
                                    'Geburtstage
                                    strZeile = strZeile & reader.GetDateTime(i) & chSeparator
                                Else
                                    strZeile = strZeile & reader.GetString(i) & chSeparator
                                End If
                            End If
                        End If
                    Else
                        ' The empty field keeps later columns aligned with their headers.
                        strZeile = strZeile & chSeparator
                    End If
                Next i
                ' Detail values are looked up per row by Suchschluessel (column 0) and Zusatz
                ' code, in the same slot order as the header titles.
                If cbZusatz.Checked Then
                    If Not reader.IsDBNull(0) Then
                        For i As Int16 = 0 To 19
                            ' Slots without a Zusatz definition keep code 0, but they are still
                            ' looked up and still produce a field.
                            shtDetailZ = intZusatzCode(i)
                            ' DetailAdressenLesen receives the separator and its result is
                            ' followed by one more separator. Together they fill the two header
                            ' columns (title and title with "B") of this slot.
                            strLine = DetailAdressenLesen(reader.GetString(0), shtDetailZ, chSeparator)
                            strZeile = strZeile & strLine & chSeparator
                        Next i
                    End If
                End If
                ' Each row is written as soon as it is read, so a failure part-way leaves the rows
                ' written so far in the file.
                swData.WriteLine(strZeile)
            Loop

            ' The writer is closed on success and in the Catch branch, so the file is flushed in
            ' both cases.
            swData.Close()
        Catch ex As Exception
            ' Exceptions while reading or writing are not reported; the file is still closed and
            ' opened.
            swData.Close()
        End Try
        ' Process.Start opens the file with the program registered for its extension, .XLS or
        ' .TXT.
        Process.Start(strPfadName)

    End Sub

    ''' <summary>
    ''' Closing triggers frmAdressenExport_Closing, which saves the settings.
    ''' </summary>
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the user pick the target directory. Only an OK result replaces txtVerzeichnis.
    ''' </summary>
    Private Sub btnDatei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatei.Click
        Dim myFolder As System.Windows.Forms.FolderBrowserDialog
        myFolder = New System.Windows.Forms.FolderBrowserDialog()
        ' The browser starts at the desktop root; the current txtVerzeichnis is not preselected.
        myFolder.RootFolder = System.Environment.SpecialFolder.Desktop
        If myFolder.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Me.txtVerzeichnis.Text = myFolder.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Edits the free SQL conditions in frmAdressenWahlSQL. The current lines are copied in, and on
    ''' OK the returned list fully replaces lbSQL.
    ''' </summary>
    Private Sub btnSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSQL.Click
        Dim frmAdressenWahlSQL1 As frmAdressenWahlSQL
        Dim shtCount As Int16

        Cursor.Current = Cursors.AppStarting
        frmAdressenWahlSQL1 = New frmAdressenWahlSQL

        'Übergabe von Daten von der Listbox zur ListboxAuswahl beim Form-Aufruf
        If lbSQL.Items.Count > 0 Then
            ' Lines are passed in their original order, which matters because btnOK_Click combines
            ' them with connectors in list order.
            For shtCount = 0 To lbSQL.Items.Count - 1
                frmAdressenWahlSQL1.ListBoxAuswahl.Items.Add(lbSQL.Items.Item(shtCount))
            Next
        End If
        Cursor.Current = Cursors.Default

        ' Cancel leaves lbSQL unchanged.
        If frmAdressenWahlSQL1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The list is cleared and refilled from the dialog's ListBoxAuswahl in that list's
            ' order.
            Me.lbSQL.Items.Clear()

            For shtCount = 0 To frmAdressenWahlSQL1.ListBoxAuswahl.Items.Count - 1
                Me.lbSQL.Items.Add(frmAdressenWahlSQL1.ListBoxAuswahl.Items.Item(shtCount))
            Next

            Me.lbSQL.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Validates the "from" entry when focus leaves. Empty text with a non-empty list, or text
    ''' matching no item, shows a message and returns focus. A valid entry is normalised to the
    ''' item's display text.
    ''' </summary>
    Private Sub cmbVonAdr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonAdr.Leave
        ' Empty text is accepted silently only when the combo has no items at all.
        If Me.cmbVonAdr.Text = "" Then
            If Me.cmbVonAdr.Items.Count > 0 Then
                MsgBox("Bitte von Adresse wählen!", MsgBoxStyle.Critical, "SIEMI")
                Me.cmbVonAdr.Focus()
                Exit Sub
            End If
        Else
            ' A negative SelectedIndex means the typed text matched no item in the list.
            If Me.cmbVonAdr.SelectedIndex < 0 Then
                MsgBox("Von Adresse nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                Me.cmbVonAdr.Focus()
                Exit Sub
            End If
            ' This replaces the typed text with the exact display text of the selected item, so
            ' the range query compares the stored Suchschluessel.
            Me.cmbVonAdr.Text = Me.cmbVonAdr.Items(Me.cmbVonAdr.SelectedIndex).DisplayText
            Me.cmbVonAdr.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Same validation for the "to" entry as cmbVonAdr_Leave.
    ''' </summary>
    Private Sub cmbBisAdr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisAdr.Leave
        If Me.cmbBisAdr.Text = "" Then
            If Me.cmbBisAdr.Items.Count > 0 Then
                MsgBox("Bitte bis Adresse wählen!", MsgBoxStyle.Critical, "SIEMI")
                Me.cmbBisAdr.Focus()
                Exit Sub
            End If
        Else
            If Me.cmbBisAdr.SelectedIndex < 0 Then
                MsgBox("Bis Adresse nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                Me.cmbBisAdr.Focus()
                Exit Sub
            End If
            Me.cmbBisAdr.Text = Me.cmbBisAdr.Items(Me.cmbBisAdr.SelectedIndex).DisplayText
            Me.cmbBisAdr.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Saves the current filter set under a user-entered name in mFunktionen for this window
    ''' (Me.Name). All settings are packed into one "¦"-delimited text whose field order must match
    ''' the parser in btnWahl_Click.
    ''' </summary>
    Private Sub btnSaveFunk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveFunk.Click
        Cursor.Current = Cursors.AppStarting
        Dim strSQL As String
        Dim strSQLSuch As String
        Dim strZeile As String
        ' The current time is held as a string in the current culture's format and used as
        ' UpdatedDate in both the UPDATE and the INSERT.
        Dim strDate As String = Date.Now
        Dim lFunktionenId As Integer
        Dim strBez As String
        Dim strWerte As String = ""
        Dim strAdrGru As String
        Dim strAdrGru2 As String
        ' The local strAdrGru and strAdrGru2 hide the fields of the same names. Here they hold the
        ' joined entries of lists two and three.
        Dim i As Integer

        'mögliche Adressgruppen eins einlesen
        If lbAdressgruppen.Items.Count > 0 Then
            ' List entries are joined with "$", the separator that btnWahl_Click splits on. An
            ' entry containing "$" would be split on reload.
            For i = 0 To lbAdressgruppen.Items.Count - 1
                If strWerte.Length > 0 Then
                    strWerte = strWerte & "$" & lbAdressgruppen.Items.Item(i)
                Else
                    strWerte = strWerte & lbAdressgruppen.Items.Item(i)
                End If
            Next i
        End If

        ' strAdrGru collects the second list box; this slot is field 13 of the saved text.
        strAdrGru = ""
        'mögliche Adressgruppen zwei einlesen
        If lbAdressGruppen2.Items.Count > 0 Then
            For i = 0 To lbAdressGruppen2.Items.Count - 1
                If strAdrGru.Length > 0 Then
                    strAdrGru = strAdrGru & "$" & lbAdressGruppen2.Items.Item(i)
                Else
                    strAdrGru = strAdrGru & lbAdressGruppen2.Items.Item(i)
                End If
            Next i
        End If

        ' strAdrGru2 collects the third list box; this slot is field 15.
        strAdrGru2 = ""
        'mögliche Adressgruppen drei einlesen
        If lbAdressGruppen3.Items.Count > 0 Then
            For i = 0 To lbAdressGruppen3.Items.Count - 1
                If strAdrGru2.Length > 0 Then
                    strAdrGru2 = strAdrGru2 & "$" & lbAdressGruppen3.Items.Item(i)
                Else
                    strAdrGru2 = strAdrGru2 & lbAdressGruppen3.Items.Item(i)
                End If
            Next i
        End If

        'Die Einträge sind in text1 zusammenzufassen, müssen ausgelesen werden 
        'und als text1 konvertiert werden um mit SQL Server zu speichern
        strSQLSuch = Me.rbAdresse.Checked & "¦" & Me.rbAscii.Checked & "¦" & Me.rbExcel.Checked & "¦" & Me.cbZusatz.Checked & "¦" & Me.txtTrennZ.Text & "¦" & Me.txtVerzeichnis.Text & "¦"
        ' Field order: 0 rbAdresse, 1 rbAscii, 2 rbExcel, 3 cbZusatz, 4 separator, 5 directory, 6
        ' file name, 7 from, 8 to, 9 contact code, 10 cbMitGesp, 11 list one, 12 rboder1, 13 list
        ' two, 14 rboder2, 15 list three. Booleans are written as "True" or "False", which is how
        ' btnWahl_Click tests them.
        strSQLSuch = strSQLSuch & Me.txtDateiName.Text & "¦" & Me.cmbVonAdr.Text & "¦" & Me.cmbBisAdr.Text & "¦" & Me.cmbCode.Text & "¦" & Me.cbMitGesp.Checked & "¦" & strWerte & "¦" & Me.rboder1.Checked & "¦" & strAdrGru & "¦" & Me.rboder2.Checked & "¦" & strAdrGru2 & "¦"
        ' Free SQL lines follow from field 16 on, each ending with "¦". A "¦" inside any value
        ' would shift all later fields on reload.
        For i = 0 To lbSQL.Items.Count - 1
            strSQLSuch = strSQLSuch & lbSQL.Items.Item(i) & "¦"
        Next i

        'Eingabe der Bezeichnung, dafür wird ein InputBox benötigt
        strZeile = Me.txtBez.Text
        ' The last loaded name (txtBez) is offered as the default. Cancelling the InputBox returns
        ' an empty string, which aborts below.
        strZeile = InputBox("Bitte eine Bezeichnung zum Speichern" & vbCr & " der Einstellungen eingeben:", "Bezeichnung", strZeile)
        ' fncText2 post-processes the entered name, and the empty check below runs on its result.
        strZeile = fncText2(strZeile)

        'Abfrage wenn kein Eintrag gewählt wird Form wird beendet ohne Speichern
        If strZeile = "" Then
            ' An empty name aborts without saving, and the cursor is not reset on this path.
            MsgBox("Speichern abgebrochen!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If

        'Prüfen ob stuchschluessel schon vorhanden ist
        lFunktionenId = FunktionenIdLesen(strZeile, Me.Name)

        ' FunktionenIdLesen's result picks the path: 0 inserts a new row, 1–99999 updates that
        ' row, and anything above 99999 skips saving without a message.
        If lFunktionenId <= 99999 Then
            'Prüfen ob neu eingegeben wird oder Update durchgeführt werden soll 0 = neu oder >0 Funktionen Nr
            If lFunktionenId > 0 Then
                ' Only the MSSQL database branch saves; any other myDatabase value leaves this
                ' path without action.
                If myDatabase = "MSSQL" Then
                    ' The duplicate check looks for another row of this window with the same name.
                    ' Its own row is excluded below, so renaming to the current name is allowed.
                    strBez = "SELECT FunktionenId,Bezeichnung from mFunktionen where Bezeichnung = @Bezeichnung AND"
                    strBez = strBez & " Fenster = '" & Me.Name & "' "
                    ' FunktionenId is the first selected column, so ExecuteScalar returns the
                    ' conflicting id or Nothing.
                    strBez = strBez & " AND FunktionenId <> " & lFunktionenId

                    If myDatabase = "MSSQL" Then
                        Dim cnBez As New SqlClient.SqlConnection
                        Dim cmd As New SqlClient.SqlCommand
                        Dim cmd1 As New SqlClient.SqlCommand

                        cnBez.ConnectionString = myConnectionString
                        cnBez.Open()

                        cmd1.Connection = cnBez
                        cmd1.CommandText = strBez
                        cmd1.Parameters.AddWithValue("@Bezeichnung", strZeile.Trim)
                        ' Nothing (no conflict) compares as not greater than 0; any existing id is
                        ' positive and blocks the save.
                        If cmd1.ExecuteScalar > 0 Then
                            Me.Refresh()
                            MsgBox("Bezeichnung für Fenstereinstellungen bereits vorhanden!", MsgBoxStyle.Critical)
                            cnBez.Close()
                            Exit Sub
                        End If

                        'mFunktionen-SQL-UPDATE-Anweisung erstellen
                        strSQL = "UPDATE mFunktionen Set Bezeichnung = @Bezeichnung,"
                        ' Company and user ids are concatenated into the statement; name and
                        ' settings text go in as parameters.
                        strSQL = strSQL & " FirmaId = " & gFirma & ","
                        strSQL = strSQL & " Text = @Text,"
                        strSQL = strSQL & " UpdatedBy = " & gUserId & ","
                        ' The date string is embedded as a literal, so SQL Server must be able to
                        ' parse the culture-formatted date.
                        strSQL = strSQL & " UpdatedDate = '" & strDate & "'"
                        strSQL = strSQL & " Where FunktionenId = " & lFunktionenId
                        Try
                            cmd.Connection = cnBez
                            cmd.CommandText = strSQL
                            cmd.Parameters.AddWithValue("@Bezeichnung", strZeile)
                            cmd.Parameters.AddWithValue("@Text", strSQLSuch)
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                        cnBez.Close()
                    End If
                End If
            Else
                'Vorher prüfen ob die Bezeichnung schon vorhanden ist
                strBez = "SELECT FunktionenId,Bezeichnung from mFunktionen where Bezeichnung = @Bezeichnung AND"
                ' For a new entry, the duplicate check covers every row of this window with the
                ' same name.
                strBez = strBez & " Fenster = '" & Me.Name & "' "

                If myDatabase = "MSSQL" Then
                    Dim cnBez As New SqlClient.SqlConnection
                    Dim cmd As New SqlClient.SqlCommand
                    Dim cmd1 As New SqlClient.SqlCommand

                    cnBez.ConnectionString = myConnectionString
                    cnBez.Open()

                    cmd1.Connection = cnBez
                    cmd1.CommandText = strBez
                    cmd1.Parameters.AddWithValue("@Bezeichnung", strZeile.Trim)
                    ' Any existing row with this name and window stops the insert with a message.
                    If cmd1.ExecuteScalar > 0 Then
                        Me.Refresh()
                        MsgBox("Bezeichnung für Fenstereinstellungen bereits vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                        cnBez.Close()
                        Exit Sub
                    End If

                    'mFunktionen-SQL-INSERT-Anweisung erstellen
                    strSQL = "Insert Into mFunktionen (FirmaId, Bezeichnung, Text, Fenster, UpdatedBy, UpdatedDate)"
                    ' All insert values are parameters. The window name in Fenster is what
                    ' btnWahl_Click's dialog filters on through strFenster.
                    strSQL = strSQL & " Values (@FirmaId, @Bezeichnung, @Text, @Fenster, @UpdatedBy, @UpdatedDate) "
                    Try
                        cmd.Connection = cnBez
                        cmd.CommandText = strSQL
                        ' Each parameter gets a declared type and size. The fourth argument is a
                        ' source-column name, which only matters for DataAdapter updates, not for
                        ' ExecuteNonQuery.
                        cmd.Parameters.Add("@FirmaId", SqlDbType.Int, 8, "FirmaId").Value = gFirma
                        cmd.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 100, "Code").Value = strZeile
                        cmd.Parameters.Add("@Text", SqlDbType.VarChar, 3000, "Text").Value = strSQLSuch
                        cmd.Parameters.Add("@Fenster", SqlDbType.VarChar, 50, "Text").Value = Me.Name
                        cmd.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                        cmd.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strDate
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Fehler beim Speichern der Funktion: " & ex.Message, MsgBoxStyle.Critical)
                    End Try
                    cnBez.Close()
                End If
            End If
            ' The cursor is reset only on paths that reach this point.
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Loads a saved filter set chosen in frmAdressenWahlSQLSuchen. It clears all four lists and
    ''' then restores each control from its position in the "¦"-delimited text written by
    ''' btnSaveFunk_Click.
    ''' </summary>
    Private Sub btnWahl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWahl.Click
        Dim intpos As Integer
        Dim intIndex As Int16
        Dim strSQLSuch As String
        Dim strSQL() As String
        Dim strZwischen() As String
        Dim frmAdressenWahlSQLSuchen1 As frmAdressenWahlSQLSuchen

        Cursor.Current = Cursors.AppStarting
        frmAdressenWahlSQLSuchen1 = New frmAdressenWahlSQLSuchen
        ' strFenster limits the dialog to entries saved by this window, matching the Fenster value
        ' stored on save.
        frmAdressenWahlSQLSuchen1.Text = "Funktionen"
        frmAdressenWahlSQLSuchen1.strFenster = Me.Name
        frmAdressenWahlSQLSuchen1.txtBezeichnung.Focus()
        frmAdressenWahlSQLSuchen1.Refresh()
        Cursor.Current = Cursors.Default

        ' Cancel leaves every control unchanged; the dialog is disposed either way.
        If frmAdressenWahlSQLSuchen1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            'alle Listboxen löschen
            Me.lbAdressgruppen.Items.Clear()
            ' Every list box is cleared first, so lists missing from the saved text end up empty
            ' rather than keeping old entries.
            Me.lbAdressGruppen2.Items.Clear()
            Me.lbAdressGruppen3.Items.Clear()
            Me.lbSQL.Items.Clear()

            ' The loaded name is kept in txtBez as the default for a later save.
            Me.txtBez.Text = frmAdressenWahlSQLSuchen1.strSQLSuchen
            strSQLSuch = frmAdressenWahlSQLSuchen1.strSQLText

            ' Split yields one element per field. The trailing "¦" adds an empty last element,
            ' which the lbSQL branch skips.
            strSQL = Split(strSQLSuch, "¦")

            ' Fields are dispatched by index only, so the order here must stay identical to the
            ' packing order in btnSaveFunk_Click.
            For intIndex = 0 To strSQL.Length - 1
                Select Case intIndex
                    Case 0
                        If strSQL(0) = "True" Then
                            Me.rbAdresse.Checked = True
                        Else
                            Me.rbAdresse.Checked = False
                        End If
                    Case 1
                        If strSQL(1) = "True" Then
                            Me.rbAscii.Checked = True
                        Else
                            Me.rbAscii.Checked = False
                        End If
                    Case 2
                        If strSQL(2) = "True" Then
                            Me.rbExcel.Checked = True
                        Else
                            Me.rbExcel.Checked = False
                        End If

                    Case 3
                        If strSQL(3) = "True" Then
                            Me.cbZusatz.Checked = True
                        Else
                            Me.cbZusatz.Checked = False
                        End If
                    Case 4
                        Me.txtTrennZ.Text = strSQL(4)
                    Case 5
                        Me.txtVerzeichnis.Text = strSQL(5)
                    Case 6
                        Me.txtDateiName.Text = strSQL(6)
                    Case 7
                        Me.cmbVonAdr.Text = strSQL(7)
                    Case 8
                        Me.cmbBisAdr.Text = strSQL(8)
                    Case 9
                        Me.cmbCode.Text = strSQL(9)
                    Case 10
                        If strSQL(10) = "True" Then
                            Me.cbMitGesp.Checked = True
                        Else
                            Me.cbMitGesp.Checked = False
                        End If
                    Case 11
                        ' Saved entries are added to the list unchanged, so they must keep the
                        ' Code, tab, description form that the mask builders read by character
                        ' position.
                        strZwischen = Split(strSQL(11), "$")
                        If strZwischen.Length > 0 Then
                            For intpos = 0 To strZwischen.Length - 1
                                If Len(strZwischen(intpos)) > 0 Then
                                    Me.lbAdressgruppen.Items.Add(strZwischen(intpos))
                                End If
                            Next intpos
                        End If
                    ' "False" checks the alternative rbundnicht1, so group two is then applied as
                    ' AND NOT.
                    Case 12
                        If strSQL(12) = "True" Then
                            Me.rboder1.Checked = True
                        Else
                            Me.rboder1.Checked = False
                            ' Setting rboder1 to False alone checks no radio button, so the
                            ' partner is checked explicitly.
                            Me.rbundnicht1.Checked = True
                        End If
                    Case 13
                        strZwischen = Split(strSQL(13), "$")
                        If strZwischen.Length > 0 Then
                            ' A blank first element means list two was empty when the set was
                            ' saved.
                            If strZwischen(0).Trim.Length > 0 Then
                                For intpos = 0 To strZwischen.Length - 1
                                    If Len(strZwischen(intpos)) > 0 Then
                                        Me.lbAdressGruppen2.Items.Add(strZwischen(intpos))
                                    End If
                                Next intpos
                            End If
                        End If
                    Case 14
                        If strSQL(14) = "True" Then
                            Me.rboder2.Checked = True
                        Else
                            Me.rboder2.Checked = False
                            Me.rbundnicht2.Checked = True
                        End If
                    Case 15
                        strZwischen = Split(strSQL(15), "$")
                        If strZwischen.Length > 0 Then
                            If strZwischen(0).Trim.Length > 0 Then
                                For intpos = 0 To strZwischen.Length - 1
                                    If Len(strZwischen(intpos)) > 0 Then
                                        Me.lbAdressGruppen3.Items.Add(strZwischen(intpos))
                                    End If
                                Next intpos
                            End If
                        End If
                    ' Every field from 16 on is a free SQL line. Blank ones, such as the trailing
                    ' empty element, are skipped.
                    Case Is >= 16
                        If strSQL(intIndex).Trim.Length > 0 Then
                            Me.lbSQL.Items.Add(strSQL(intIndex))
                        End If

                End Select
            Next intIndex
        End If
        ' The dialog is disposed after its values have been copied, whether or not OK was pressed.
        frmAdressenWahlSQLSuchen1.Dispose()
    End Sub

    ''' <summary>
    ''' Address layout selected: the extended-group option is hidden, since that layout exports no
    ''' AdressenGruppen column.
    ''' </summary>
    Private Sub rbAdresse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAdresse.CheckedChanged
        If Me.rbAdresse.Checked = True Then
            CbErwAdrGru.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Detail layout selected: the extended-group option becomes available again.
    ''' </summary>
    Private Sub rbDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDetail.CheckedChanged
        If Me.rbDetail.Checked = True Then
            CbErwAdrGru.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Shared handler for the text and combo fields: entering edit mode selects the whole text so
    ''' that typing replaces it.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVerzeichnis.AfterEnterEditMode, txtDateiName.AfterEnterEditMode, txtTrennZ.AfterEnterEditMode, cmbVonAdr.AfterEnterEditMode, cmbBisAdr.AfterEnterEditMode
        ' This is a late-bound call on the sender object, so it works for every control listed in
        ' the Handles clause.
        sender.selectall()
    End Sub

    ''' <summary>
    ''' Fills cmbCode with an empty entry, "alle" and every distinct code from
    ''' mAdressenAnsprechpersonen, in that order. The first two entries select the no-contact and
    ''' any-contact modes of btnOK_Click.
    ''' </summary>
    Private Sub PopulateAnsprechpersonenCode()
        ' Obtain a list of AnsprechpersonenCodes and load them into the ComboBox.
        If myDatabase = "MSSQL" Then
            ' The local strSQL hides the class field, so this method leaves the shared buffer
            ' untouched.
            Dim strSQL As String
            Dim cnAnsprechpersonen As New SqlClient.SqlConnection
            Dim cmd As New SqlClient.SqlCommand
            Dim reader As SqlClient.SqlDataReader

            ' Codes are not filtered by company, unlike the address and group queries.
            strSQL = "SELECT distinct Code from mAdressenAnsprechpersonen "
            strSQL += " ORDER BY Code"
            cnAnsprechpersonen.ConnectionString = myConnectionString
            cnAnsprechpersonen.Open()
            Try
                cmd.Connection = cnAnsprechpersonen
                cmd.CommandText = strSQL
                reader = cmd.ExecuteReader
                ' The box is cleared only after the reader opened, so a failed query keeps the
                ' previous entries.
                Me.cmbCode.Items.Clear()
                ' "" and "alle" are fixed entries, and btnOK_Click compares against these exact
                ' texts. A stored code spelled "alle" would also trigger the any-contact mode.
                Me.cmbCode.Items.Add("")
                Me.cmbCode.Items.Add("alle")
                Do While reader.Read
                    Me.cmbCode.Items.Add(reader.GetSqlString(0))
                Loop
                reader.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            cnAnsprechpersonen.Close()
            cnAnsprechpersonen.Dispose()
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Builds the numbered headers for the extended group export. Numbers below 10 get a leading
    ''' zero, and every header ends with the separator. Example with 3 and ";": "01;02;03;". With
    ''' intAdrGruLaenge it spans 01 to 40.
    ''' </summary>
    Private Function LesenErwAdrGruTitel(ByVal strTZ As String, ByVal intLaenge As Int16) As String
        Dim strZeile As String = ""

        ' One header per mask position, matching the one field per position produced by
        ' LesenErwAdrGruSQL.
        For shtCount As Int16 = 1 To intLaenge
            If shtCount < 10 Then
                strZeile = strZeile & "0" & shtCount & strTZ
            Else
                strZeile = strZeile & shtCount & strTZ
            End If
        Next shtCount

        Return strZeile
    End Function

    ''' <summary>
    ''' Expands a 40-character group mask into one field per position. A "." becomes "-", and any
    ''' other character becomes the character, a space and the description that
    ''' AdressenGruppenBezLesen returns for the three-character code. Every field ends with the
    ''' separator.
    ''' </summary>
    Private Function LesenErwAdrGruSQL(ByVal strAdrGru As String, ByVal strTZ As String, ByVal intLaenge As Int16) As String
        Dim strZeile As String = ""
        Dim strZeichen As String
        Dim strCode As String

        ' Positions are 1-based, as expected by Mid. A mask shorter than intLaenge yields an empty
        ' character at the missing positions, which is not "." and so goes to the lookup branch.
        For shtCount As Int16 = 1 To intLaenge
            strZeichen = Mid(strAdrGru, shtCount, 1)
            ' An unset position gives a placeholder field, so the columns stay aligned with the
            ' numbered headers.
            If strZeichen = "." Then
                strZeile = strZeile & "-" & strTZ
            Else
                ' The field starts with the mask character itself, followed by a space before the
                ' description.
                strZeile = strZeile & strZeichen & " "
                If shtCount < 10 Then
                    ' This rebuilds the group code from the position and the character. Example:
                    ' position 5 with "A" gives "05A", and position 12 with "B" gives "12B". This
                    ' is the same two-digit-plus-character form that AdressGruppenZuString parses.
                    strZeichen = "0" & shtCount & strZeichen
                Else
                    strZeichen = shtCount & strZeichen
                End If
                ' The description is looked up per set position and per row, so each exported row
                ' can run up to 40 lookups.
                strCode = AdressenGruppenBezLesen(strZeichen)
                strZeile = strZeile & strCode & strTZ
            End If
        Next shtCount

        Return strZeile
    End Function
End Class
