' Collects the criteria for an address printout, turns them into one SQL query and shows the
' result as a report or as labels. The OK handler first builds a comma-separated list of
' AdressenIds from a parameterized range query. That query covers the search-key range, an
' optional sub-address code and PLZ and Ort substrings. The handler then narrows the list once per
' filled group list box through GruppenText and splices the lists into a SELECT whose shape
' depends on the chosen list type. Each of the three group list boxes has its own dialog handler,
' loader, display builder and 40-character position encoder, all working on the same "code, tab,
' description" item layout. Load restores the options and fills the combos before any query can
' run, and Closing writes the options back.
Imports Microsoft.Win32

''' <summary>
''' Print dialog for address lists. The chosen list, sort order, blocked-address option and
''' contact-person option are kept per user under Software\IXRERA\AuswertungenStammdatenAdressen.
''' Group lists, range, filters and rbAdrUA are not stored.
''' </summary>
Public Class frmAusStaAdr
    ''' <summary>
    ''' Query text shared by the loaders and the OK handler; every command that is actually executed
    ''' gets its text from an assignment made just before it.
    ''' </summary>
    Private strSQL As String
    ''' <summary>
    ''' Holds the position string for the first group list box when the group dialog is used, and
    ''' the readable header text after a printout.
    ''' </summary>
    Private strAdrGru As String
    ''' <summary>
    ''' Same role for the second group list box; btnOK_Click reaches it through Me because it
    ''' declares a local of the same name.
    ''' </summary>
    Private strAdrGru2 As String
    ''' <summary>
    ''' Same role for the third group list box, also reached through Me from btnOK_Click.
    ''' </summary>
    Private strAdrGru3 As String

#Disable Warning BC42105 ' Funktion hat Null als Wert zurückgegeben
    '*************************************************************************************************
    '************************            NOT DRUCK                ************************************
    '*************************************************************************************************
    Dim intLastField As Integer
    ''' <summary>
    ''' Fills the printer combo first, then restores the stored list type, sort order and check
    ''' boxes or falls back to defaults. It then loads the two address-range combos and the
    ''' sub-address codes and puts focus on the lower bound.
    ''' </summary>
    Private Sub frmAusStaAdr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intLiIndex, intSoIndex As Short
        Dim regKey As RegistryKey

        ' Set ComboBoxItems for Drucker

        PopulateInstalledPrintersCombo()


        ' Only when funcRegistry returns True is the key opened and read; otherwise execution
        ' drops straight to L0, which preselects the telephone list sorted by search key.
        If funcRegistry("CurrentUser", "AuswertungenStammdatenAdressen", "Liste", "IXRERA") = True Then
            regKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenStammdatenAdressen", True)
            ' From here on any runtime error jumps to L0, for example regKey being Nothing when
            ' the key is absent, or a stored value that cannot be converted. Options set before
            ' the error keep their values, and the handler stays active for the rest of the
            ' method.
            On Error GoTo L0
            ' GetValue returns an Object that is converted to Short; a missing value comes back as
            ' Nothing and converts to 0, which matches no Case below, so this value changes no
            ' button.
            intLiIndex = regKey.GetValue("Liste")
            ' The numbers 1 to 7 must match those written in frmAusStaAdr_Closing; changing one
            ' side without the other restores the wrong list type on the next start.
            Select Case intLiIndex
                Case 1
                    rbListeTelefon.Checked = True
                Case 2
                    rbListeAdressen.Checked = True
                Case 3
                    rbListeDetail.Checked = True
                Case 4
                    rbListeSteuerkunden.Checked = True
                Case 5
                    rbListeSteuerkunden2.Checked = True
                Case 6
                    rbListeGeburtstag.Checked = True
                Case 7
                    rbListeEtiketten.Checked = True
            End Select
            ' Same scheme for the sort order: 1 search key, 2 name, 3 PLZ, 4 Ort, mirrored in the
            ' Closing handler.
            intSoIndex = regKey.GetValue("Sortierung")
            Select Case intSoIndex
                Case 1
                    rbSortSuchschl.Checked = True
                Case 2
                    rbSortName.Checked = True
                Case 3
                    rbSortPLZ.Checked = True
                Case 4
                    rbSortOrt.Checked = True
            End Select
            ' The stored value is compared with 1; a missing value (Nothing) compares as 0, so the
            ' box ends up unchecked.
            If regKey.GetValue("Gesperrt") = 1 Then
                cbMitGesp.Checked = True
            Else
                cbMitGesp.Checked = False
            End If

            If regKey.GetValue("mitAnsprechpersonen") = 1 Then
                cbmitAnsprechpersonen.Checked = True
            Else
                cbmitAnsprechpersonen.Checked = False
            End If

            ' Releases the key and jumps past the default block, so the restored choices are not
            ' overwritten.
            regKey.Close()
            regKey = Nothing
            GoTo l1
        End If
' Reached when funcRegistry is not True or when reading failed. It makes sure a list type and a
' sort order are checked, so btnOK_Click finds a sort column.
L0:
        rbListeTelefon.Checked = True
        rbSortSuchschl.Checked = True
l1:

        ' Both range combos load the same ordered key list. The lower combo defaults to the first
        ' key and the upper one to the last, so an unchanged form covers all addresses;
        ' btnOK_Click recognises that case by those two indexes.
        PopulateVonAdressen()
        PopulateBisAdressen()
        PopulateUACode()
        cmbVonAdr.Focus()
    End Sub
#Enable Warning BC42105 ' Funktion hat Null als Wert zurückgegeben


    ''' <summary>
    ''' Writes the values that Load reads. OpenSubKey opens but does not create a key, so the key
    ''' must already exist for the SetValue calls to succeed.
    ''' </summary>
    Private Sub frmAusStaAdr_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim regKey As RegistryKey

        regKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenStammdatenAdressen", True)
        ' Exactly one Liste value is written, taken from the first checked button in this chain;
        ' if none of the seven is checked, the previously stored value stays.
        If rbListeTelefon.Checked Then
            regKey.SetValue("Liste", 1)
        ElseIf rbListeAdressen.Checked Then
            regKey.SetValue("Liste", 2)
        ElseIf rbListeDetail.Checked Then
            regKey.SetValue("Liste", 3)
        ElseIf rbListeSteuerkunden.Checked Then
            regKey.SetValue("Liste", 4)
        ElseIf rbListeSteuerkunden2.Checked Then
            regKey.SetValue("Liste", 5)
        ElseIf rbListeGeburtstag.Checked Then
            regKey.SetValue("Liste", 6)
        ElseIf rbListeEtiketten.Checked Then
            regKey.SetValue("Liste", 7)
        End If

        If rbSortSuchschl.Checked Then
            regKey.SetValue("Sortierung", 1)
        ElseIf rbSortName.Checked Then
            regKey.SetValue("Sortierung", 2)
        ElseIf rbSortPLZ.Checked Then
            regKey.SetValue("Sortierung", 3)
        ElseIf rbSortOrt.Checked Then
            regKey.SetValue("Sortierung", 4)
        End If

        ' Check boxes are stored as 1 or 0, matching the comparison with 1 in Load.
        If cbMitGesp.Checked Then
            regKey.SetValue("Gesperrt", 1)
        Else
            regKey.SetValue("Gesperrt", 0)
        End If

        If cbmitAnsprechpersonen.Checked Then
            regKey.SetValue("mitAnsprechpersonen", 1)
        Else
            regKey.SetValue("mitAnsprechpersonen", 0)
        End If

        regKey.Close()
        regKey = Nothing
    End Sub
    Private Sub btnQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets and reopens the form's SqlConnection1, reads all search keys of the current company
    ''' in ascending order and binds them to the lower-bound combo. Only SqlException is caught; if
    ''' it happens after Open, the connection stays open. That is why each loader closes an open
    ''' connection first: a SqlConnection refuses a new connection string while it is open.
    ''' </summary>
    Sub PopulateVonAdressen()
        Try
            strSQL = "SELECT Suchschluessel, AdressenId, FirmaId FROM mAdressen WHERE"
            ' gFirma is concatenated as the company filter, so the combo lists only addresses of
            ' the current company.
            strSQL &= " FirmaId= " & gFirma
            strSQL &= " order by Suchschluessel asc"
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            Dim viewCmd As New SqlClient.SqlDataAdapter(strSQL, SqlConnection1)
            Dim itemsDataSet As New DataSet()

            viewCmd.Fill(itemsDataSet, "mAdressen")

            ' The DataSet itself is the data source, so DisplayMember needs the table-qualified
            ' path "mAdressen.Suchschluessel" to reach the column.
            cmbVonAdr.DataSource = itemsDataSet
            cmbVonAdr.DisplayMember = "mAdressen.Suchschluessel"
            cmbVonAdr.ValueMember = "Suchschluessel"
            ' With no addresses the combo stays without a selection, and cmbVonAdr_Leave then
            ' accepts the empty text because its Count check fails.
            If cmbVonAdr.Items.Count > 0 Then
                cmbVonAdr.SelectedIndex = 0
            End If
            SqlConnection1.Close()
        Catch ex As SqlClient.SqlException
            MsgBox("Fehler beim Einlesen der Adressen: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA Fehlermeldung!")
        End Try
    End Sub

    ''' <summary>
    ''' Same query as PopulateVonAdressen but bound to its own DataSet, so the two combos do not
    ''' share one binding position and can point at different rows.
    ''' </summary>
    Sub PopulateBisAdressen()
        Try
            strSQL = "SELECT Suchschluessel, AdressenId, FirmaId FROM mAdressen WHERE"
            strSQL &= " FirmaId= " & gFirma
            strSQL &= " order by Suchschluessel asc"
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            Dim viewCmd1 As New SqlClient.SqlDataAdapter(strSQL, SqlConnection1)
            Dim itemsDataSet1 As New DataSet()

            viewCmd1.Fill(itemsDataSet1, "mAdressen")

            cmbBisAdr.DataSource = itemsDataSet1
            cmbBisAdr.DisplayMember = "mAdressen.Suchschluessel"
            cmbBisAdr.ValueMember = "Suchschluessel"
            If cmbBisAdr.Items.Count > 0 Then
                ' Selects the last, that is the greatest, search key so the default upper bound
                ' includes every address.
                cmbBisAdr.SelectedIndex = cmbBisAdr.Items.Count - 1
            End If
            SqlConnection1.Close()
        Catch ex As SqlClient.SqlException
            MsgBox("Fehler beim Einlesen der Adressen: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA Fehlermeldung!")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the sub-address code combo with an empty first entry followed by each distinct,
    ''' non-empty UnterAdressenCode in ascending order. Only the MSSQL branch does anything; for any
    ''' other database value the combo keeps its items.
    ''' </summary>
    Sub PopulateUACode()
        Dim dr As SqlClient.SqlDataReader
        Dim strItem As String

        If myDatabase = "MSSQL" Then

            ' Initialisiere Connections
            Dim msConnection As New SqlClient.SqlConnection
            Dim msCommand As New SqlClient.SqlCommand
            Dim msCommand1 As New SqlClient.SqlCommand
            msConnection.ConnectionString = myConnectionString
            msConnection.Open()

            '*** Dropdown: Unteradressencode ***
            msCommand.Connection = msConnection
            msCommand.CommandText = strSQL

            ' The command that runs is msCommand1 with this text; DISTINCT makes each code appear
            ' once even when many sub-address rows share it.
            strSQL = "SELECT distinct UnterAdressenCode FROM mAdressenUnterAdressen"
            strSQL = strSQL & " order by UnterAdressenCode asc"

            Try
                msCommand1.Connection = msConnection
                msCommand1.CommandText = strSQL
                dr = msCommand1.ExecuteReader()
                cmbUACode.Items.Clear()
                ' The blank first entry stands for "no sub-address filter". btnOK_Click adds the
                ' UnterAdressenCode condition only when the trimmed text is non-empty, and
                ' cmbUACode_Leave falls back to index 0.
                cmbUACode.Items.Add("")

                While dr.Read()
                    ' NULL codes and empty strings are skipped, so the blank entry stays the only
                    ' empty one; rows NULL, "", "A", "B" give the items "", "A", "B".
                    If Not dr.IsDBNull(0) Then
                        strItem = dr.GetString(0)
                        If strItem <> "" Then
                            cmbUACode.Items.Add(strItem)
                        End If
                    End If
                End While
                dr.Close()
            Catch ex As Exception
                ' The error is shown and swallowed, so the connection is still closed below; items
                ' added before the error remain in the combo.
                MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message)
            End Try

            msConnection.Close()
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub
    ''' <summary>
    ''' Encodes the current contents of the first group list box as a position string and lets
    ''' frmAdressgruppen edit it. On OK the list box is reloaded from the returned string; on cancel
    ''' it keeps its entries.
    ''' </summary>
    Private Sub btnAdrGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrGru.Click
        Dim frmAdressgruppen As New frmAdressgruppen
        Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        strAdrGru = AdressGruppenZuString()
        frmAdressgruppen.strPAdrgru = strAdrGru
        frmAdressgruppen.strPSuchschluessel = ""
        Cursor.Current = Cursors.Default

        ' Only DialogResult.OK applies the returned string; the wait cursor is reset before the
        ' modal dialog opens.
        If frmAdressgruppen.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            strAdrGru = frmAdressgruppen.strPAdrgru
            AdressGruppenLesen(strAdrGru)
            lbAdressgruppen.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Builds the readable group line for the report from the list box items, each "code, tab,
    ''' description" as added by AdressGruppenLesen. Mid from character 5 drops a three-character
    ''' code and the tab, the layout AdressGruppenZuString reads. For "07K" &amp; vbTab &amp;
    ''' "Kunden" (10 characters), Mid(s, 5, 6) gives "Kunden", and two items give "Adressgruppe(n):
    ''' Kunden / Lieferanten". An empty list box returns "".
    ''' </summary>
    Private Function AdressGruppenAnzeige() As String
        Dim i As Integer
        Dim strAnzeige As String

        strAnzeige = ""
        If lbAdressgruppen.Items.Count > 0 Then
            For i = 0 To lbAdressgruppen.Items.Count - 1
                Dim strGru As String
                strGru = lbAdressgruppen.Items(i)
                If strAnzeige.Length > 0 Then
                    strAnzeige = strAnzeige & " / " & Mid(strGru, 5, strGru.Length - 4)
                Else
                    ' strAnzeige is still empty on this branch, so the result is just the prefix
                    ' plus the first description.
                    strAnzeige = "Adressgruppe(n): " & strAnzeige & Mid(strGru, 5, strGru.Length - 4)
                End If
            Next
        End If
        Return strAnzeige
    End Function
    ''' <summary>
    ''' Turns a 40-character position string into list box entries. AdressGruppenReturn converts the
    ''' string into the text placed inside IN (...). If that text is empty the list box is cleared;
    ''' otherwise it is refilled with the matching groups of the current company, ordered by Code.
    ''' For non-MSSQL databases nothing changes.
    ''' </summary>
    Private Sub AdressGruppenLesen(ByVal strAdressGruppen As String)
        If myDatabase = "MSSQL" Then

            ' Initialisiere Connections
            Dim msConnection As New SqlClient.SqlConnection
            Dim msCommand As New SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader
            Dim strAdrG As String
            Dim strZeile As String

            strAdrG = ""


            ' An empty string from the dialog is replaced by 40 dots, the same empty layout
            ' AdressGruppenZuString starts from, so AdressGruppenReturn never receives an empty
            ' string.
            If strAdressGruppen = "" Then
                strAdressGruppen = "........................................"
            End If
            If strAdressGruppen <> "" Then
                strAdrG = AdressGruppenReturn(strAdressGruppen.Trim)
            End If
            ' An empty result from AdressGruppenReturn means no group is selected; the list box is
            ' then cleared without running a query.
            If strAdrG <> "" Then
                strSQL = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                strSQL &= "FirmaID = " & gFirma
                ' strAdrG is inserted verbatim, so it must already be text that is valid inside IN
                ' (...).
                strSQL &= " and Code" & " In (" & strAdrG & ")"
                strSQL &= " Order By Code"
                msConnection.ConnectionString = myConnectionString
                msConnection.Open()

                Try
                    msCommand.Connection = msConnection
                    msCommand.CommandText = strSQL
                    dr = msCommand.ExecuteReader()

                    ' The list box is cleared only after the reader opened, so a failing query
                    ' leaves the previous entries in place.
                    lbAdressgruppen.Items.Clear()
                    While dr.Read()
                        ' Code and description are read with GetString. A NULL in either throws,
                        ' the Catch reports it, and the rows added before it stay in the list.
                        strZeile = dr.GetString(1)
                        strZeile &= vbTab
                        strZeile &= dr.GetString(2)
                        lbAdressgruppen.Items.Add(strZeile)
                    End While

                    dr.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

                msConnection.Close()
            Else
                lbAdressgruppen.Items.Clear()
            End If
            Return
        ElseIf myDatabase = "Pervasive" Then
            Return
        End If
    End Sub
    ''' <summary>
    ''' Reverse of AdressGruppenLesen: it starts from 40 dots and, for each item, writes the third
    ''' character at the 1-based position given by the first two characters. For "07K…", intPos1 = 7
    ''' and the result is six dots, "K" and Right(33 dots), still 40 characters with K at position
    ''' 7. The first two characters must be digits for CInt, and the position must lie between 1 and
    ''' 40 for the length to stay 40.
    ''' </summary>
    Private Function AdressGruppenZuString() As String
        Dim strArray As String
        Dim intPos As Integer
        Dim i As Integer
        Dim intPos1 As Integer
        Dim strTmp As String

        strArray = "........................................"
        intPos = 0
        strTmp = ""
        For i = 0 To lbAdressgruppen.Items.Count - 1
            ' An empty item keeps intPos1 and strTmp from the previous item, so the assignment
            ' below writes that same character at that same position again.
            If Not lbAdressgruppen.Items(i) = "" Then
                intPos1 = CInt(Microsoft.VisualBasic.Left(lbAdressgruppen.Items(i), 2))
                strTmp = Mid(lbAdressgruppen.Items(i), 3, 1)
            End If
            strArray = Strings.Left(strArray, intPos1 - 1) & strTmp & Strings.Right(strArray, 40 - intPos1)
        Next
        Return strArray
    End Function
    ''' <summary>
    ''' Same flow as btnAdrGru_Click for the second group list box, which btnOK_Click combines with
    ''' the first one according to rboder1.
    ''' </summary>
    Private Sub btnAdrGru2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrGru2.Click
        Dim frmAdressgruppen As New frmAdressgruppen
        Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        strAdrGru2 = AdressGruppenZuString2()
        frmAdressgruppen.strPAdrgru = strAdrGru2
        frmAdressgruppen.strPSuchschluessel = ""
        Cursor.Current = Cursors.Default

        If frmAdressgruppen.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            strAdrGru2 = frmAdressgruppen.strPAdrgru
            AdressGruppenLesen2(strAdrGru2)
            lbAdressGruppen2.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Readable group line for the second list box, with the same item layout and result format as
    ''' AdressGruppenAnzeige.
    ''' </summary>
    Private Function AdressGruppenAnzeige2() As String
        Dim h As Integer
        Dim strAnzeige2 As String

        strAnzeige2 = ""
        If lbAdressGruppen2.Items.Count > 0 Then
            For h = 0 To lbAdressGruppen2.Items.Count - 1
                Dim strGru2 As String
                strGru2 = lbAdressGruppen2.Items(h)
                If strAnzeige2.Length > 0 Then
                    strAnzeige2 = strAnzeige2 & " / " & Mid(strGru2, 5, strGru2.Length - 4)
                Else
                    strAnzeige2 = "Adressgruppe(n): " & strAnzeige2 & Mid(strGru2, 5, strGru2.Length - 4)
                End If
            Next
        End If
        Return strAnzeige2
    End Function
    ''' <summary>
    ''' Loader for the second list box; it follows AdressGruppenLesen step for step and only fills a
    ''' different control.
    ''' </summary>
    Private Sub AdressGruppenLesen2(ByVal strAdressGruppen2 As String)
        If myDatabase = "MSSQL" Then

            ' Initialisiere Connections
            Dim msConnection As New SqlClient.SqlConnection
            Dim msCommand As New SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader
            Dim strAdrG2 As String
            Dim strZeile2 As String

            strAdrG2 = ""


            If strAdressGruppen2 = "" Then
                strAdressGruppen2 = "........................................"
            End If
            If strAdressGruppen2 <> "" Then
                strAdrG2 = AdressGruppenReturn(strAdressGruppen2.Trim)
            End If
            If strAdrG2 <> "" Then
                strSQL = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                strSQL &= "FirmaID = " & gFirma
                strSQL &= " and Code" & " In (" & strAdrG2 & ")"
                strSQL &= " Order By Code"
                msConnection.ConnectionString = myConnectionString
                msConnection.Open()

                Try
                    msCommand.Connection = msConnection
                    msCommand.CommandText = strSQL
                    dr = msCommand.ExecuteReader()

                    lbAdressGruppen2.Items.Clear()
                    While dr.Read()
                        strZeile2 = dr.GetString(1)
                        strZeile2 &= vbTab
                        strZeile2 &= dr.GetString(2)
                        lbAdressGruppen2.Items.Add(strZeile2)
                    End While

                    dr.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

                msConnection.Close()
            Else
                lbAdressGruppen2.Items.Clear()
            End If
            Return
        ElseIf myDatabase = "Pervasive" Then
            Return
        End If
    End Sub
    ''' <summary>
    ''' Position encoder for the second list box, with the same rules and the same 40-character
    ''' result as AdressGruppenZuString.
    ''' </summary>
    Private Function AdressGruppenZuString2() As String
        Dim strArray2 As String
        Dim intPos2 As Integer
        Dim h As Integer
        Dim intPos3 As Integer
        Dim strTmp2 As String

        strArray2 = "........................................"
        intPos2 = 0
        strTmp2 = ""
        For h = 0 To lbAdressGruppen2.Items.Count - 1
            If Not lbAdressGruppen2.Items(h) = "" Then
                intPos3 = CInt(Microsoft.VisualBasic.Left(lbAdressGruppen2.Items(h), 2))
                strTmp2 = Mid(lbAdressGruppen2.Items(h), 3, 1)
            End If
            strArray2 = Strings.Left(strArray2, intPos3 - 1) & strTmp2 & Strings.Right(strArray2, 40 - intPos3)
        Next
        Return strArray2
    End Function
    ''' <summary>
    ''' Same flow as btnAdrGru_Click for the third group list box, which btnOK_Click combines
    ''' according to rboder2.
    ''' </summary>
    Private Sub btnAdrGru3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrGru3.Click
        Dim frmAdressgruppen As New frmAdressgruppen
        Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        strAdrGru3 = AdressGruppenZuString3()
        frmAdressgruppen.strPAdrgru = strAdrGru3
        frmAdressgruppen.strPSuchschluessel = ""
        Cursor.Current = Cursors.Default

        If frmAdressgruppen.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            strAdrGru3 = frmAdressgruppen.strPAdrgru
            AdressGruppenLesen3(strAdrGru3)
            lbAdressGruppen3.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Readable group line for the third list box, with the same layout rules as
    ''' AdressGruppenAnzeige.
    ''' </summary>
    Private Function AdressGruppenAnzeige3() As String
        Dim l As Integer
        Dim strAnzeige3 As String

        strAnzeige3 = ""
        If lbAdressGruppen3.Items.Count > 0 Then
            For l = 0 To lbAdressGruppen3.Items.Count - 1
                Dim strGru3 As String
                strGru3 = lbAdressGruppen3.Items(l)
                If strAnzeige3.Length > 0 Then
                    strAnzeige3 = strAnzeige3 & " / " & Mid(strGru3, 5, strGru3.Length - 4)
                Else
                    strAnzeige3 = "Adressgruppe(n): " & strAnzeige3 & Mid(strGru3, 5, strGru3.Length - 4)
                End If
            Next
        End If
        Return strAnzeige3
    End Function
    ''' <summary>
    ''' Loader for the third list box; it follows AdressGruppenLesen and only fills
    ''' lbAdressGruppen3.
    ''' </summary>
    Private Sub AdressGruppenLesen3(ByVal strAdressGruppen3 As String)
        If myDatabase = "MSSQL" Then

            ' Initialisiere Connections
            Dim msConnection As New SqlClient.SqlConnection
            Dim msCommand As New SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader
            Dim strAdrG3 As String
            Dim strZeile3 As String

            strAdrG3 = ""


            If strAdressGruppen3 = "" Then
                strAdressGruppen3 = "........................................"
            End If
            If strAdressGruppen3 <> "" Then
                strAdrG3 = AdressGruppenReturn(strAdressGruppen3.Trim)
            End If
            If strAdrG3 <> "" Then
                strSQL = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                strSQL &= "FirmaID = " & gFirma
                strSQL &= " and Code" & " In (" & strAdrG3 & ")"
                strSQL &= " Order By Code"
                msConnection.ConnectionString = myConnectionString
                msConnection.Open()

                Try
                    msCommand.Connection = msConnection
                    msCommand.CommandText = strSQL
                    dr = msCommand.ExecuteReader()

                    lbAdressGruppen3.Items.Clear()
                    While dr.Read()
                        strZeile3 = dr.GetString(1)
                        strZeile3 &= vbTab
                        strZeile3 &= dr.GetString(2)
                        lbAdressGruppen3.Items.Add(strZeile3)
                    End While

                    dr.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

                msConnection.Close()
            Else
                lbAdressGruppen3.Items.Clear()
            End If
            Return
        ElseIf myDatabase = "Pervasive" Then
            Return
        End If
    End Sub
    ''' <summary>
    ''' Position encoder for the third list box, with the same rules as AdressGruppenZuString.
    ''' </summary>
    Private Function AdressGruppenZuString3() As String
        Dim strArray3 As String
        Dim intPos4 As Integer
        Dim l As Integer
        Dim intPos5 As Integer
        Dim strTmp3 As String

        strArray3 = "........................................"
        intPos4 = 0
        strTmp3 = ""
        For l = 0 To lbAdressGruppen3.Items.Count - 1
            If Not lbAdressGruppen3.Items(l) = "" Then
                intPos5 = CInt(Microsoft.VisualBasic.Left(lbAdressGruppen3.Items(l), 2))
                strTmp3 = Mid(lbAdressGruppen3.Items(l), 3, 1)
            End If
            strArray3 = Strings.Left(strArray3, intPos5 - 1) & strTmp3 & Strings.Right(strArray3, 40 - intPos5)
        Next
        Return strArray3
    End Function
    '*************************************************************************************************
    '************************            OK-BUTTON                ************************************
    '*************************************************************************************************
#Disable Warning BC42105 ' Funktion hat Null als Wert zurückgegeben
    ''' <summary>
    ''' Runs the whole printout. It loads all group codes for the report header, collects the
    ''' AdressenIds matching the range and filters, and narrows them per group list box. It then
    ''' builds the final SELECT (cu1, plus cu2 for the birthday list with wives), fills a DataSet
    ''' and passes it to the label form or to frmAusStaAdrRpt. msConnection is opened once, shared
    ''' by every query here, and closed on each exit path.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim sd As New SqlClient.SqlDataAdapter
        Dim ds As New DataSet()
        Dim msConnection As New SqlClient.SqlConnection
        Dim ed1 As SqlClient.SqlDataReader
        Dim ed3 As SqlClient.SqlDataReader
        Dim strAdrSort As String
        ' strAdrGru2 and strAdrGru3 are locals that hide the fields of the same names. strAdrGru1
        ' to 3 end up holding comma-separated AdressenId lists, one per group list box.
        Dim strAdrGru1, strAdrGru2, strAdrGru3, strGruppen As String
        Dim strKriterium As String

        Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        strAdrSort = ""
        strKriterium = ""

        ' ###################################################################################
        ' ERSTELLEN STRINGS AdressenId für Adressengruppen
        ' ###################################################################################
        msConnection.ConnectionString = myConnectionString
        msConnection.Open()

        Dim msCommand As New SqlClient.SqlCommand

        Dim strGruQuery As String

        ' Reads every group of the company into strGruppen as "Code Beschreibung" entries, each
        ' ended by "¦", for example "07K Kunden¦08L Lieferanten¦"; this string only goes to the
        ' report form.
        strGruQuery = "select Code, Beschreibung from mAdressengruppen where FirmaId=" & gFirma

        Try
            msCommand.CommandText = strGruQuery
            msCommand.Connection = msConnection
            msCommand.CommandType = CommandType.Text

            ed3 = msCommand.ExecuteReader
            strGruppen = ""

            Do While ed3.Read()
                If Not ed3.IsDBNull(0) Then
                    strGruppen &= ed3.GetString(0) & " "
                End If
                If Not ed3.IsDBNull(1) Then
                    strGruppen &= ed3.GetString(1)
                End If
                ' The separator is appended even when both columns are NULL, so each group row
                ' adds exactly one terminated entry.
                strGruppen &= "¦"
            Loop
            msCommand.Dispose()
            ed3.Close()
        Catch ex As Exception
            ' On failure the connection is closed and the method returns before any other query
            ' runs.
            MsgBox("Fehler beim Einlesen der AdressGruppen: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA Fehlermeldung!")
            msConnection.Close()
            Return
        End Try

        ' ###################################################################################
        ' ERSTELLEN STRINGS AdressenId für Adressengruppen
        ' ###################################################################################
        strAdrGru1 = ""
        strAdrGru2 = ""
        strAdrGru3 = ""
        ' ###################################################################################
        ' ERSTELLEN STRING Adresse von - bis für Selects
        ' ###################################################################################
        strSQL = "SELECT AdressenId FROM mAdressen "
        ' The ID query applies only the range and filter conditions; the company restriction is
        ' added later in cu1. Both bounds are inclusive and compared as strings by the server's
        ' collation.
        strSQL &= " WHERE Suchschluessel >= @VonAdr AND "
        strSQL &= " Suchschluessel <= @BisAdr"
        ' Each active filter also adds a phrase to strKriterium, which starts with "Auswahl: " for
        ' the first phrase and continues with ", " afterwards; PLZ "80" and Ort "Zug" give
        ' "Auswahl: PLZ = 80, Ort = Zug".
        If cmbUACode.Text.Trim.Length > 0 Then
            strSQL &= " and AdressenId in ((Select UnterID from mAdressenUnterAdressen where UnterAdressenCode = @UACode))"
            If strKriterium.Length > 0 Then
                strKriterium = strKriterium & ", Unteradressen = " & cmbUACode.Text
            Else
                strKriterium = strKriterium & "Auswahl: Unteradressen = " & cmbUACode.Text
            End If
        End If

        If txtSuchePLZ.Text.Trim <> "" Then
            ' Substring match: the trimmed input "80" matches PLZ values such as "8000" and
            ' "3800".
            strSQL &= " and mAdressen.Plz Like '%' + @PLZ + '%'"
            If strKriterium.Length > 0 Then
                strKriterium = strKriterium & ", PLZ = " & txtSuchePLZ.Text
            Else
                strKriterium = strKriterium & "Auswahl: PLZ = " & txtSuchePLZ.Text
            End If
        End If
        If txtSucheOrt.Text.Trim <> "" Then
            strSQL &= " and mAdressen.Ort Like '%' + @Ort + '%'"
            If strKriterium.Length > 0 Then
                strKriterium = strKriterium & ", Ort = " & txtSucheOrt.Text
            Else
                strKriterium = strKriterium & "Auswahl: Ort = " & txtSucheOrt.Text
            End If
        End If


        Dim myCmd1 As New SqlClient.SqlCommand
        Dim strAdresse As String
        Dim strLIDs As String

        Try
            myCmd1.CommandText = strSQL
            myCmd1.Connection = msConnection
            myCmd1.CommandType = CommandType.Text
            ' All five parameters are added on every run; those the text does not reference are
            ' sent along without effect. The typed combo texts are used, not bound values.
            myCmd1.Parameters.AddWithValue("@VonAdr", cmbVonAdr.Text.Trim)
            myCmd1.Parameters.AddWithValue("@BisAdr", cmbBisAdr.Text.Trim)
            myCmd1.Parameters.AddWithValue("@UACode", cmbUACode.Text.Trim)
            myCmd1.Parameters.AddWithValue("@PLZ", txtSuchePLZ.Text.Trim)
            myCmd1.Parameters.AddWithValue("@Ort", txtSucheOrt.Text.Trim)
            ed1 = myCmd1.ExecuteReader
            strAdresse = ""

            ' Builds "12,15,20," from the IDs and then drops the trailing comma. The text is
            ' spliced into later IN lists, which is why an empty result stops the method here.
            Do While ed1.Read
                If Not ed1.IsDBNull(0) Then
                    ' GetInt32 requires AdressenId to be an int column.
                    strAdresse &= ed1.GetInt32(0) & ","
                End If
            Loop
            If strAdresse.Trim.Length > 0 Then
                strAdresse = Strings.Left(strAdresse, strAdresse.Length - 1)
            Else
                ' No matching address: the reader and the connection are closed before leaving.
                MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                ed1.Close()
                msConnection.Close()
                Exit Sub
            End If
            myCmd1.Dispose()
            ed1.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
            msConnection.Close()
            Return
        End Try

        ' With entries in the first group list box, each candidate's AdressenGruppen value is
        ' loaded and GruppenText filters the IDs against the encoded selection. Without entries,
        ' the first set is every candidate ID.
        If lbAdressgruppen.Items.Count > 0 Then
            strLIDs = "Select distinct AdressenId,AdressenGruppen From mAdressen where AdressenId in ( " & strAdresse & ")"
            myCmd1.CommandText = strLIDs
            myCmd1.Connection = msConnection
            myCmd1.CommandType = CommandType.Text
            ed1 = myCmd1.ExecuteReader()

            Dim intLIds() As Integer
            Dim strLGru() As String
            Dim intCounter As Integer
            Dim strAdressGruppen As String

            ' The arrays always end one slot past the last row because they grow after each read;
            ' with 3 rows they have 4 elements, and index 3 holds 0 and Nothing.
            ReDim Preserve intLIds(0)
            ReDim Preserve strLGru(0)
            intCounter = 0

            Do While ed1.Read
                ' Item returns an Object that is stored in a String array, which expects a
                ' non-NULL AdressenGruppen value.
                intLIds(intCounter) = ed1.Item("AdressenId")
                strLGru(intCounter) = ed1.Item("AdressenGruppen")
                intCounter = intCounter + 1
                ReDim Preserve intLIds(intCounter)
                ReDim Preserve strLGru(intCounter)
            Loop
            myCmd1.Dispose()
            ed1.Close()
            ' The encoding is recomputed from the list box rather than taken from the field, so it
            ' matches what the user sees.
            strAdressGruppen = AdressGruppenZuString()

            ' These conditions hold on every run: the arrays were created by ReDim and
            ' AdressGruppenZuString returns 40 characters, so GruppenText is always called.
            If Not intLIds Is Nothing And Not strLGru Is Nothing And Not strAdressGruppen = vbNullString Then
                strAdrGru1 = GruppenText(intLIds, strLGru, strAdressGruppen)
            End If
        Else
            ' Without a first group, all candidates from the range query form the base set, so
            ' strAdrGru1 can only be empty when GruppenText returns nothing.
            strAdrGru1 = strAdresse
        End If

        ' The second and third groups only add terms when their list box has entries; otherwise
        ' they stay empty and add nothing to the WHERE clause.
        If lbAdressGruppen2.Items.Count > 0 Then
            strLIDs = "Select distinct AdressenId,AdressenGruppen From mAdressen where AdressenId in ( " & strAdresse & ")"
            myCmd1.CommandText = strLIDs
            myCmd1.Connection = msConnection
            myCmd1.CommandType = CommandType.Text
            ed1 = myCmd1.ExecuteReader()

            Dim intLIds2() As Integer
            Dim strLGru2() As String
            Dim intCounter2 As Integer
            Dim strAdressGruppen2 As String
            ReDim Preserve intLIds2(0)
            ReDim Preserve strLGru2(0)
            intCounter2 = 0
            Do While ed1.Read
                intLIds2(intCounter2) = ed1.Item("AdressenId")
                strLGru2(intCounter2) = ed1.Item("AdressenGruppen")
                intCounter2 = intCounter2 + 1
                ReDim Preserve intLIds2(intCounter2)
                ReDim Preserve strLGru2(intCounter2)
            Loop
            myCmd1.Dispose()
            ed1.Close()
            strAdressGruppen2 = AdressGruppenZuString2()

            If Not intLIds2 Is Nothing And Not strLGru2 Is Nothing And Not strAdressGruppen2 = vbNullString Then
                strAdrGru2 = GruppenText(intLIds2, strLGru2, strAdressGruppen2)
            End If
        Else
            strAdrGru2 = ""
        End If

        If lbAdressGruppen3.Items.Count > 0 Then
            strLIDs = "Select distinct AdressenId,AdressenGruppen From mAdressen where AdressenId in ( " & strAdresse & ")"
            myCmd1.CommandText = strLIDs
            myCmd1.Connection = msConnection
            myCmd1.CommandType = CommandType.Text
            ed1 = myCmd1.ExecuteReader()

            Dim intLIds3() As Integer
            Dim strLGru3() As String
            Dim intCounter3 As Integer
            Dim strAdressGruppen3 As String
            ReDim Preserve intLIds3(0)
            ReDim Preserve strLGru3(0)
            intCounter3 = 0
            Do While ed1.Read
                intLIds3(intCounter3) = ed1.Item("AdressenId")
                strLGru3(intCounter3) = ed1.Item("AdressenGruppen")
                intCounter3 = intCounter3 + 1
                ReDim Preserve intLIds3(intCounter3)
                ReDim Preserve strLGru3(intCounter3)
            Loop
            myCmd1.Dispose()
            ed1.Close()
            strAdressGruppen3 = AdressGruppenZuString3()

            If Not intLIds3 Is Nothing And Not strLGru3 Is Nothing And Not strAdressGruppen3 = vbNullString Then
                strAdrGru3 = GruppenText(intLIds3, strLGru3, strAdressGruppen3)
            End If
        Else
            strAdrGru3 = ""
        End If

        ' The checked radio button gives the column name that is appended after "mAdressen." in
        ' the ORDER BY; the same value goes to the label and report forms.
        If rbSortSuchschl.Checked Then
            strAdrSort = "Suchschluessel"
        End If

        If rbSortName.Checked Then
            strAdrSort = "Name"
        End If

        If rbSortPLZ.Checked Then
            strAdrSort = "PLZ"
        End If

        If rbSortOrt.Checked Then
            strAdrSort = "Ort"
        End If

        ' Stops when no ID set has content. strAdresse is never empty at this point, so this
        ' happens only when the group filters remove every candidate.
        If strAdrGru1.Trim = "" And strAdrGru2.Trim = "" And strAdrGru3.Trim = "" Then
            MsgBox("Keine Einträge gefunden!", MsgBoxStyle.Information, "NORRATIA Information")
            msConnection.Close()
            Exit Sub
        Else
            ' The range counts as restricted when the lower combo is not on its first key or the
            ' upper one is not on its last, matching the defaults set by the loaders.
            If cmbVonAdr.SelectedIndex <> 0 Or cmbBisAdr.SelectedIndex <> (cmbBisAdr.Items.Count - 1) Then
                If strKriterium.Length > 0 Then
                    strKriterium = strKriterium & ", Adressenauswahl eingeschränkt"
                Else
                    strKriterium = strKriterium & "Auswahl: Adressenauswahl eingeschränkt"
                End If
            End If

            Dim cu1 As String
            Dim cu2 As String
            ' ###################################################################################
            ' ERSTELLEN STRINGS nach Query-Art (Adressliste-mit Unteradressen oder nicht)
            ' ###################################################################################
            cu1 = ""
            ' Chooses the query shape. The birthday list with wives uses two SELECTs joined by
            ' UNION, and contact persons add a left join. Other lists select all mAdressen and
            ' mSprache columns, and rbAdrUA uses the sub-address layout.
            cu2 = ""

            If rbAdrUA.Checked = False Then
                If rbListeGeburtstag.Checked = True And cbFrau.Checked = True Then
                    cu1 = "Select mAdressen.Suchschluessel, mAdressen.Anrede, mAdressen.Name, '' as NameFrau,mAdressen.Vorname as VornameNeu, mAdressen.Zusatz1, mAdressen.Zusatz2,"
                    cu1 += " mAdressen.Strasse, mAdressen.PostFach, mAdressen.Land, mAdressen.PLZ, mAdressen.Ort,"
                    cu1 += " mAdressen.AHV, mAdressen.AHVN, mAdressen.AHVF, mAdressen.AHVFN, mAdressen.Geburtstag as GEBURI, 'Stpfl' as Art from mAdressen "
                    ' Only addresses whose Geburtstag is later than that literal are kept. The
                    ' WHERE is opened here, which is why the company filter further down starts
                    ' with "and" for this shape.
                    cu1 += " left join mSprache on mAdressen.SpracheId = mSprache.SpracheId where mAdressen.Geburtstag > '01.01.1900' "
                    ' This shape skips the general blocked-address block further down, so its
                    ' criterion text is added here instead.
                    If cbMitGesp.Checked = False Then
                        cu1 += " AND Gesperrt <> '1' "
                        If strKriterium.Length > 0 Then
                            strKriterium = strKriterium & ", ohne gesperrte Adressen"
                        Else
                            strKriterium = strKriterium & "Auswahl: ohne gesperrte Adressen"
                        End If
                    Else
                        If strKriterium.Length > 0 Then
                            strKriterium = strKriterium & ", inkl. gesperrte Adressen"
                        Else
                            strKriterium = strKriterium & "Auswahl: inkl. gesperrte Adressen"
                        End If
                    End If
                    cu2 += " union "
                    ' The second SELECT returns the wife's name, first name and birthday under the
                    ' same aliases and in the same column order, so the UNION lines up; Art marks
                    ' each row as 'Stpfl' or 'Frau'.
                    cu2 = " Select mAdressen.Suchschluessel, mAdressen.Anrede, mAdressen.Name, mAdressen.FrauName as NameFrau,mAdressen.FrauVorname as VornameNeu, mAdressen.Zusatz1, mAdressen.Zusatz2,"
                    cu2 += " mAdressen.Strasse, mAdressen.PostFach, mAdressen.Land, mAdressen.PLZ, mAdressen.Ort,"
                    cu2 += " mAdressen.AHV, mAdressen.AHVN, mAdressen.AHVF, mAdressen.AHVFN, mAdressen.FrauGeburtstag as GEBURI, 'Frau' as Art from mAdressen "
                    cu2 += " left join mSprache on mAdressen.SpracheId = mSprache.SpracheId where mAdressen.FrauGeburtstag > '01.01.1900' "
                    If cbMitGesp.Checked = False Then
                        cu2 += " AND Gesperrt <> '1' "
                    End If
                ElseIf cbmitAnsprechpersonen.Checked = True And (rbListeAdressen.Checked = True Or rbListeTelefon.Checked Or rbListeDetail.Checked) Then
                    ' The left join keeps an address without contact persons as one row with NULL
                    ' contact columns; an address with three contact persons appears three times.
                    cu1 = "Select mAdressen.*, mAdressenAnsprechpersonen.*, mSprache.* from mAdressen "
                    cu1 += "left join mSprache on mAdressen.SpracheId = mSprache.SpracheId "
                    cu1 += "left join mAdressenAnsprechpersonen on mAdressen.AdressenId = mAdressenAnsprechpersonen.Adressenid "
                Else
                    cu1 = "Select * from mAdressen "
                    cu1 += "left join mSprache on mAdressen.SpracheId = mSprache.SpracheId "
                End If
            Else
                ' One row per pairing of a main address with a sub-address: the left join on
                ' HauptID adds UnterID, and each U* column is a scalar subquery that reads the
                ' field from the sub-address's own mAdressen row. An address without sub-addresses
                ' gets NULL in UnterID and all U* columns, and DISTINCT removes repeated rows.
                cu1 += "Select distinct Suchschluessel, Anrede, Name, Vorname, Zusatz1, Zusatz2, Tel1B, Tel1, Tel2B, Tel2, Tel3B, Tel3, Tel4B, Tel4, Strasse, Postfach, PLZ, Ort, Land, "
                cu1 += " AdressenID, HauptID, UnterID"
                cu1 += ", (Select Suchschluessel from mAdressen where AdressenId = UnterID) as USuchschluessel"
                cu1 += ", (Select Anrede from mAdressen where AdressenId = UnterID) as UAnrede"
                cu1 += ", (Select Name from mAdressen where AdressenId = UnterID) as UName"
                cu1 += ", (Select Vorname from mAdressen where AdressenId = UnterID) as UVorname"
                cu1 += ", (Select Zusatz1 from mAdressen where AdressenId = UnterID) as UZusatz1"
                cu1 += ", (Select Zusatz2 from mAdressen where AdressenId = UnterID) as UZusatz2"
                cu1 += ", (Select Tel1B from mAdressen where AdressenId = UnterID) as UTel1B"
                cu1 += ", (Select Tel1 from mAdressen where AdressenId = UnterID) as UTel1"
                cu1 += ", (Select Tel2B from mAdressen where AdressenId = UnterID) as UTel2B"
                cu1 += ", (Select Tel2 from mAdressen where AdressenId = UnterID) as UTel2"
                cu1 += ", (Select Tel3B from mAdressen where AdressenId = UnterID) as UTel3B"
                cu1 += ", (Select Tel3 from mAdressen where AdressenId = UnterID) as UTel3"
                cu1 += ", (Select Tel4B from mAdressen where AdressenId = UnterID) as UTel4B"
                cu1 += ", (Select Tel4 from mAdressen where AdressenId = UnterID) as UTel4"
                cu1 += ", (Select Strasse from mAdressen where AdressenId = UnterID) as UStrasse"
                cu1 += ", (Select Postfach from mAdressen where AdressenId = UnterID) as UPostfach"
                cu1 += ", (Select PLZ from mAdressen where AdressenId = UnterID) as UPLZ"
                cu1 += ", (Select Ort from mAdressen where AdressenId = UnterID) as UOrt"
                cu1 += ", (Select Land from mAdressen where AdressenId = UnterID) as ULand"
                cu1 += " from mAdressen"
                cu1 += " left join mAdressenUnterAdressen on HauptID = AdressenID "
            End If

            ' The birthday-with-wife SELECTs already contain WHERE, so the company filter joins
            ' them with "and"; every other shape gets its WHERE here.
            If rbListeGeburtstag.Checked = True And cbFrau.Checked = True Then
                cu1 &= " and mAdressen.FirmaId = " & gFirma
                cu2 &= " and mAdressen.FirmaId = " & gFirma
            Else
                cu1 &= " where mAdressen.FirmaId = " & gFirma
                If cbMitGesp.Checked = False Then
                    ' Blocked addresses are excluded by Gesperrt <> '1' unless cbMitGesp is
                    ' checked; the criterion text records the choice either way.
                    cu1 += " AND Gesperrt <> '1' "
                    cu2 += " AND Gesperrt <> '1' "
                    If strKriterium.Length > 0 Then
                        strKriterium = strKriterium & ", ohne gesperrte Adressen"
                    Else
                        strKriterium = strKriterium & "Auswahl: ohne gesperrte Adressen"
                    End If
                Else
                    If strKriterium.Length > 0 Then
                        strKriterium = strKriterium & ", inkl. gesperrte Adressen"
                    Else
                        strKriterium = strKriterium & "Auswahl: inkl. gesperrte Adressen"
                    End If
                End If
            End If

            ' ###################################################################################
            ' STRING FÜR QUERY IN ABHÄNGIGKEIT DER GEWÄHLTEN UNTER/OR - GRUPPENSUCHE
            ' ###################################################################################
            If strAdrGru1.Trim <> "" Then
                ' Opens a parenthesis that is closed after all group terms, so the terms are
                ' evaluated together after the company and blocked-address conditions. SQL ranks
                ' AND above OR: with rboder1 checked and rboder2 not, "(A or B and not C)" means A
                ' or (B and not C), where A, B and C are the three ID lists.
                cu1 = cu1 & " and (mAdressen.AdressenId in (" & strAdrGru1 & ")"
                If rbListeGeburtstag.Checked = True And cbFrau.Checked = True Then
                    cu2 &= " and (mAdressen.AdressenId in (" & strAdrGru1 & ")"
                End If
            Else
                ' With no first set, "AdressenId = 0" still gives the following "or" and "and not"
                ' terms a left operand and keeps the parenthesis balanced.
                cu1 &= " and (mAdressen.AdressenId = 0 "
                If rbListeGeburtstag.Checked = True And cbFrau.Checked = True Then
                    cu2 &= " and (mAdressen.AdressenId = 0 "
                End If
            End If

            If strAdrGru2.Trim <> "" Then
                ' rboder1 adds the second set with "or"; otherwise the second set is excluded with
                ' "and not". The text follows the previous closing parenthesis directly, which SQL
                ' accepts without a space.
                If rboder1.Checked Then
                    cu1 = cu1 & "or mAdressen.AdressenId in (" & strAdrGru2 & ")"
                Else
                    cu1 = cu1 & "and not mAdressen.AdressenId in (" & strAdrGru2 & ")"
                End If
                If rbListeGeburtstag.Checked = True And cbFrau.Checked = True Then
                    If rboder1.Checked Then
                        cu2 = cu2 & "or mAdressen.AdressenId in (" & strAdrGru2 & ")"
                    Else
                        cu2 = cu2 & "and not mAdressen.AdressenId in (" & strAdrGru2 & ")"
                    End If
                End If
            End If


            ' Same choice for the third set, controlled by rboder2.
            If strAdrGru3.Trim <> "" Then
                If rboder2.Checked Then
                    cu1 = cu1 & "or mAdressen.AdressenId in (" & strAdrGru3 & ")"
                Else
                    cu1 = cu1 & "and not mAdressen.AdressenId in (" & strAdrGru3 & ")"
                End If
                If rbListeGeburtstag.Checked = True And cbFrau.Checked = True Then
                    If rboder2.Checked Then
                        cu2 = cu2 & "or mAdressen.AdressenId in (" & strAdrGru3 & ")"
                    Else
                        cu2 = cu2 & "and not mAdressen.AdressenId in (" & strAdrGru3 & ")"
                    End If
                End If
            End If

            ' ###################################################################################
            ' FERTIGSTELLEN QUERY FÜR DIE ERSTE WAHL DER UNTER/OR - GRUPPENSUCHE
            ' ###################################################################################
            cu1 &= ")"
            ' Closes the group parenthesis. For the birthday list with wives, the second SELECT
            ' gets its own closing parenthesis and is appended with UNION, which also removes
            ' duplicate rows.
            If rbListeGeburtstag.Checked = True And cbFrau.Checked = True Then
                cu2 &= ")"
                cu1 &= " union " & cu2
            End If

            ' ###################################################################################
            ' FERTIGSTELLEN QUERY je nach gewählter Sortier-Art
            ' ###################################################################################
            If rbListeGeburtstag.Checked = True And cbFrau.Checked = True Then
                cu1 &= " Order By GEBURI"

            ElseIf rbListeGeburtstag.Checked = True Then
                cu1 &= " Order By Geburtstag"
            Else
                ' strAdrSort is appended as a column name without quoting, so it must be one of
                ' the four values set above.
                cu1 &= " Order By mAdressen." & strAdrSort
            End If



            ' ***************************************
            ' SQL Data Adapter für Auswertung
            ' ***************************************
            Dim msCommand1 As New SqlClient.SqlCommand
            msCommand1.CommandText = cu1
            msCommand1.Connection = msConnection
            msCommand1.CommandType = CommandType.Text

            Try
                ' The DataTable is named AddressPrintRpt, or UAAddressPrintRpt in sub-address
                ' mode; later code reads it as ds.Tables(0), the only table filled.
                If rbAdrUA.Checked = False Then

                    sd.SelectCommand = msCommand1
                    sd.Fill(ds, "AddressPrintRpt")

                    If cbmitAnsprechpersonen.Checked = True And (rbListeAdressen.Checked = True Or rbListeTelefon.Checked Or rbListeDetail.Checked) Then

                    End If
                Else
                    sd.SelectCommand = msCommand1
                    sd.Fill(ds, "UAAddressPrintRpt")
                End If
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Adressen :" & ex.Message)
                msConnection.Close()
                Exit Sub
            End Try
            ' The DataSet keeps its rows after the connection closes, so the forms below work
            ' without it.
            msConnection.Close()

            Dim strTyp As String
            Dim strReportname As String
            strReportname = ""
            strTyp = ""

            ' Labels go to frmAusStaAdrEti, and the method returns here, before the empty-result
            ' check below.
            If rbListeEtiketten.Checked Then
                Dim frmSAE As New frmAusStaAdrEti
                frmSAE.TopMost = True
                ' The label form receives the filled DataSet, the final query text and the sort
                ' column.
                frmSAE.DsAuswertung = ds
                frmSAE.strSQL = cu1
                frmSAE.SortType = strAdrSort
                Cursor.Current = System.Windows.Forms.Cursors.Default
                frmSAE.ShowDialog(Me)
                frmSAE.Dispose()
                Exit Sub
            ElseIf rbListeTelefon.Checked Then
                If cbmitAnsprechpersonen.Checked = True Then
                    strReportname = GetAuswertung("adr1_Ap.rpt")
                Else
                    strReportname = GetAuswertung("adr1.rpt")
                End If

                strTyp = "Telefonliste"
            ElseIf rbListeAdressen.Checked Then
                If cbmitAnsprechpersonen.Checked = True Then
                    strReportname = GetAuswertung("adr2_Ap.rpt")
                Else
                    strReportname = GetAuswertung("adr2.rpt")
                End If

                strTyp = "Adressliste"
            ElseIf rbAdrUA.Checked Then
                strReportname = GetAuswertung("adr2UA.rpt")
                strTyp = "Adressliste-mit Unteradressen"
            ElseIf rbListeDetail.Checked Then
                If cbmitAnsprechpersonen.Checked = True Then
                    strReportname = GetAuswertung("adr3_Ap.rpt")
                Else
                    strReportname = GetAuswertung("adr3.rpt")
                End If

                strTyp = "Detailliste"
            ElseIf rbListeSteuerkunden.Checked Then
                strReportname = GetAuswertung("adr4.rpt")
                strTyp = "Steuerkundenliste"
            ElseIf rbListeSteuerkunden2.Checked Then
                strReportname = GetAuswertung("adr4K.rpt")
                strTyp = "Steuerkundenliste kurz"
            ElseIf rbListeGeburtstag.Checked Then
                ' Only cbFrau decides between the two birthday reports here, matching the query
                ' shape built above.
                If rbListeGeburtstag.Checked And cbFrau.Checked = True Then
                    strReportname = GetAuswertung("adr5mitFrau.rpt")
                    strTyp = "Geburtstagsliste mit Frau"
                Else
                    strReportname = GetAuswertung("adr5.rpt")
                    strTyp = "Geburtstagsliste"
                End If
            End If
            ' Empty result: a message is shown and the method returns; msConnection is already
            ' closed.
            If ds.Tables(0).Rows.Count = 0 Then
                MsgBox("Keine Daten vorhanden!")
                Exit Sub
            End If
            Dim strZeile1 As String
            Dim strZeile2 As String

            ' Header lines for the report: the company name and a title that ends with the list
            ' type.
            strZeile1 = gFirmaName
            strZeile2 = "Auswertungen-Stammdaten-Adressen drucken" & "-" & strTyp
            Dim frmAusStaAdr As New frmAusStaAdrRpt
            ' The fields now receive the readable "Adressgruppe(n): ..." texts for the report; the
            ' group button handlers rebuild the position strings from the list boxes before the
            ' fields are used that way again.
            Me.strAdrGru = AdressGruppenAnzeige()
            Me.strAdrGru2 = AdressGruppenAnzeige2()
            Me.strAdrGru3 = AdressGruppenAnzeige3()
            frmAusStaAdr.Text = ("Auswertung: " & strReportname)
            frmAusStaAdr.DsAuswertung = ds
            frmAusStaAdr.strBericht = strReportname
            frmAusStaAdr.strZeile1 = strZeile1
            frmAusStaAdr.strZeile2 = strZeile2
            frmAusStaAdr.strAdressGruppen = Me.strAdrGru

            frmAusStaAdr.strAdressGruppen2 = Me.strAdrGru2
            frmAusStaAdr.strAdressGruppen3 = Me.strAdrGru3

            ' Connector labels printed in the report: "und nicht" when rbundnicht1 is checked,
            ' otherwise "oder".
            If rbundnicht1.Checked = True Then
                frmAusStaAdr.strundoder1 = "und nicht"
            Else
                frmAusStaAdr.strundoder1 = "oder"
            End If
            If rbundnicht2.Checked = True Then
                frmAusStaAdr.strundoder2 = "und nicht"
            Else
                frmAusStaAdr.strundoder2 = "oder"
            End If
            ' Group list, sort column, list type and criteria text go to the report form as plain
            ' strings.
            frmAusStaAdr.strGruppen = strGruppen
            frmAusStaAdr.strSort = strAdrSort
            frmAusStaAdr.strTyp = strTyp
            frmAusStaAdr.strKriterien = strKriterium
            ' bolDirekt is set before Drucken is called. In direct mode the form is disposed right
            ' after Drucken; otherwise it is shown modeless after Drucken and stays open when this
            ' method ends.
            If cbDirekt.Checked Then
                frmAusStaAdr.bolDirekt = True
                frmAusStaAdr.Drucken()
                frmAusStaAdr.Dispose()
            Else
                frmAusStaAdr.bolDirekt = False
                frmAusStaAdr.Drucken()
                Cursor.Current = System.Windows.Forms.Cursors.Default
                frmAusStaAdr.Show()
            End If
            ' Releases the adapter and the command and closes the connection, which the fill step
            ' already closed.
            sd.Dispose()
            msCommand1.Dispose()
            msConnection.Close()
        End If
        Exit Sub
    End Sub
#Enable Warning BC42105 ' Funktion hat Null als Wert zurückgegeben

    ''' <summary>
    ''' Selects gDruckerNORRATIA if it is installed, taking the Windows default printer when the
    ''' global is empty. If there is still no match, it falls back to the default printer and
    ''' finally to the first entry.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()
        ' Add list of installed printers found to the combo box.
        Dim pd As New System.Drawing.Printing.PrintDocument()
        ' A new PrintDocument's PrinterSettings names the system default printer.
        If gDruckerNORRATIA = "" Then gDruckerNORRATIA = pd.PrinterSettings.PrinterName
        Dim i As Integer
        ' Printers are added in InstalledPrinters order, so i is also the combo index as long as
        ' the combo starts empty.
        For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            Dim printerName As String = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
            ComboInstalledPrinters.Items.Add(printerName)
            If printerName = gDruckerNORRATIA Then
                ComboInstalledPrinters.SelectedIndex = i
            End If
        Next
        ' When nothing matched, the global printer name is reset to the default printer and the
        ' list is rebuilt before searching again.
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            gDruckerNORRATIA = (pd.PrinterSettings.PrinterName)
            ComboInstalledPrinters.Items.Clear()
            Dim i1 As Integer
            For i1 = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
                Dim printerName As String = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i1)
                ComboInstalledPrinters.Items.Add(printerName)
                If printerName = gDruckerNORRATIA Then
                    ComboInstalledPrinters.SelectedIndex = i1
                End If
            Next
            ' If the default printer is not found either, the first entry is used.
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                'Bei Fehler wird der erste Drucker aufgerufen.
                ComboInstalledPrinters.SelectedIndex = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps the global printer name in step with the combo, so later printing uses the chosen
    ''' printer.
    ''' </summary>
    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        gDruckerNORRATIA = ComboInstalledPrinters.Text.Trim
    End Sub
    ''' <summary>
    ''' Runs when any listed control enters edit mode and selects its whole text, so typing replaces
    ''' the value; the call is late-bound on sender.
    ''' </summary>
    Private Sub on_AfterExitEditMode(ByVal sender As Object, ByVal e As EventArgs) Handles cmbBisAdr.AfterEnterEditMode, cmbVonAdr.AfterEnterEditMode, cmbUACode.AfterEnterEditMode, txtSuchePLZ.AfterEnterEditMode, txtSucheOrt.AfterEnterEditMode
        sender.selectAll()
    End Sub
    '------------------------------------------------------------------------------------------------------
#Disable Warning BC42016 ' Impliziter Konvertierungstyp "DialogResult" in "String".
    ''' <summary>
    ''' Validates the lower bound when focus leaves. Empty text while items exist, or text that
    ''' matches no item, shows a message and returns focus; a match replaces the typed text with the
    ''' item's display text. An empty combo accepts empty text.
    ''' </summary>
    Private Sub cmbVonAdr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonAdr.Leave
        If cmbVonAdr.Text = "" Then
            If cmbVonAdr.Items.Count > 0 Then
                MsgBox("Bitte von Adresse wählen!", vbOKOnly + vbCritical, "NORRATIA")
                cmbVonAdr.Focus()
            End If
        Else
            If cmbVonAdr.SelectedIndex < 0 Then
                MsgBox("Von Adresse nicht vorhanden!", vbOKOnly + vbCritical, "NORRATIA")
                cmbVonAdr.Focus()
            Else
                cmbVonAdr.Text = cmbVonAdr.Items(cmbVonAdr.SelectedIndex).DisplayText
                cmbVonAdr.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
#Enable Warning BC42016 ' Impliziter Konvertierungstyp "DialogResult" in "String".
    '------------------------------------------------------------------------------------------------------
#Disable Warning BC42016 ' Impliziter Konvertierungstyp "DialogResult" in "String".
    ''' <summary>
    ''' Same checks for the upper bound, so both ends of the range hold existing search keys before
    ''' btnOK_Click uses them.
    ''' </summary>
    Private Sub cmbBisAdr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisAdr.Leave
        If cmbBisAdr.Text = "" Then
            If cmbBisAdr.Items.Count > 0 Then
                MsgBox("Bitte bis Adresse wählen!", vbOKOnly + vbCritical, "NORRATIA")
                cmbBisAdr.Focus()
            End If
        Else
            If cmbBisAdr.SelectedIndex < 0 Then
                MsgBox("Bis Adresse nicht vorhanden!", vbOKOnly + vbCritical, "NORRATIA")
                cmbBisAdr.Focus()
            Else
                cmbBisAdr.Text = cmbBisAdr.Items(cmbBisAdr.SelectedIndex).DisplayText
                cmbBisAdr.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
#Enable Warning BC42016 ' Impliziter Konvertierungstyp "DialogResult" in "String".
    '------------------------------------------------------------------------------------------------------
#Disable Warning BC42016 ' Impliziter Konvertierungstyp "DialogResult" in "String".
    ''' <summary>
    ''' Empty text selects index 0, the blank entry added by PopulateUACode, so no sub-address
    ''' filter applies; unknown codes are rejected as in the range combos.
    ''' </summary>
    Private Sub cmbUACode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUACode.Leave
        If cmbUACode.Text = "" Then
            cmbUACode.SelectedIndex = 0
        Else
            If cmbUACode.SelectedIndex < 0 Then
                MsgBox("Unteradressencode nicht vorhanden!", vbOKOnly + vbCritical, "NORRATIA")
                cmbUACode.Focus()
            Else
                cmbUACode.Text = cmbUACode.Items(cmbUACode.SelectedIndex).DisplayText
                cmbUACode.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
#Enable Warning BC42016 ' Impliziter Konvertierungstyp "DialogResult" in "String".
    '------------------------------------------------------------------------------------------------------
    Private Sub WahlListeChanged(sender As Object, e As System.EventArgs) Handles rbListeSteuerkunden.CheckedChanged, rbListeEtiketten.CheckedChanged, rbListeDetail.CheckedChanged, rbListeAdressen.CheckedChanged, rbListeTelefon.CheckedChanged, rbListeSteuerkunden2.CheckedChanged

        ' Shows the sort group for the telephone, address, detail and tax client lists, the
        ' contact-person box only for the first three, and cbFrau only for the birthday list.
        ' rbListeGeburtstag is not in the Handles list; its state is read whenever one of the
        ' listed buttons changes.
        If rbListeTelefon.Checked Or rbListeAdressen.Checked Or rbListeDetail.Checked Or rbListeSteuerkunden.Checked Then
            If rbListeTelefon.Checked Or rbListeAdressen.Checked Or rbListeDetail.Checked Then
                gbSort.Visible = True
                cbmitAnsprechpersonen.Visible = True
            Else
                gbSort.Visible = True
                cbmitAnsprechpersonen.Visible = False
            End If
        Else
            gbSort.Visible = False
            cbmitAnsprechpersonen.Visible = False
        End If

        If rbListeGeburtstag.Checked Then
            cbFrau.Visible = True
        Else
            cbFrau.Visible = False
        End If
    End Sub
    '------------------------------------------------------------------------------------------------------
#Disable Warning BC42016 ' Impliziter Konvertierungstyp "DialogResult" in "String".
    ''' <summary>
    ''' Empty text rebuilds the printer list and reselects the stored or default printer. An unknown
    ''' name shows a message, beeps and returns focus, and a known name is replaced by the item's
    ''' text.
    ''' </summary>
    Private Sub ComboInstalledPrinters_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.Leave
        If ComboInstalledPrinters.Text.Trim.Length = 0 Then
            ComboInstalledPrinters.Items.Clear()
            Call PopulateInstalledPrintersCombo()
        Else
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                If ComboInstalledPrinters.Items.Count >= 0 Then
                    MsgBox("Drucker nicht vorhanden!", vbOKOnly + vbCritical, "NORRATIA")
                    Beep()
                    ComboInstalledPrinters.Focus()
                End If
            Else
                ComboInstalledPrinters.Text = ComboInstalledPrinters.Items(ComboInstalledPrinters.SelectedIndex).DisplayText
            End If
        End If
        intLastField = sender.tabindex
    End Sub
#Enable Warning BC42016 ' Impliziter Konvertierungstyp "DialogResult" in "String".
    '------------------------------------------------------------------------------------------------------
    Private Sub on_leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtSuchePLZ.Leave, txtSucheOrt.Leave
        ' Records the tab index of the PLZ or Ort box that is being left.
        intLastField = sender.tabindex
    End Sub
End Class
