Imports System.Data.SqlClient
Imports Microsoft.Win32
''' <summary>
''' Lets the user build a list of WHERE-clause conditions for an address export. Each list row is
''' one condition text assembled from the editor controls. Rows are kept between sessions in the
''' registry as one string separated by "¦". They can also be saved under a name in table
''' mFunktionen, or loaded back through a search dialog. FelderFreigeben and FelderSperren switch
''' between edit mode and list mode, and intNrWahl tells the save step whether to replace a row or
''' append one.
''' </summary>
Public Class frmAdressenWahlSQL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Names of the mAdressenZusatz entries in the order PopulateFeld reads them (sorted by
    ''' Bezeichnung); the same index in arrDetailId holds the matching id. The array starts with 21
    ''' slots and grows in PopulateFeld when more rows arrive.
    ''' </summary>
    Dim arrDetail(20) As String
    ''' <summary>
    ''' Ids of the mAdressenZusatz entries, kept in step with arrDetail by index.
    ''' </summary>
    Dim arrDetailId(20) As Short
    ''' <summary>
    ''' Number of filled slots in arrDetail and arrDetailId, so loops run to intZusatz - 1 rather
    ''' than to the array bound.
    ''' </summary>
    Dim intZusatz As Short
    ''' <summary>
    ''' Filled only on Load from the saved registry string; it can contain empty pieces because the
    ''' saved string ends with a separator.
    ''' </summary>
    Public arrSQL() As String
    ''' <summary>
    ''' Index of the list row being edited, or -1 when the editor should append a new row;
    ''' Felderloeschen resets it to -1.
    ''' </summary>
    Dim intNrWahl As Integer
    ''' <summary>
    ''' The "¦"-joined row texts as read from the registry on Load and written back on Closing.
    ''' </summary>
    Dim strSQLAlt As String

    ''' <summary>
    ''' Restores the window geometry and the last rows, fills the field list, then clears and locks
    ''' the editor so that only list commands are active.
    ''' </summary>
    Private Sub frmAdressenWahlSQL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intLeft As Integer
        Dim intTop As Integer
        Dim intWidth As Integer
        Dim intHeight As Integer
        Dim intWindowState As Integer
        Dim strBezeichnung As String
        Dim i As Short

        Try
            ' The key is opened only when funcRegistry returns True; otherwise, and on any
            ' exception while reading, the defaults below are used (800x600 at 0,0, normal state,
            ' no rows).
            If funcRegistry("CurrentUser", "ExtrasAdressenExportSQL", "SQL", "IXRERA") = True Then
                Dim objRegistryKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\ExtrasAdressenExportSQL", True)
                intLeft = objRegistryKey.GetValue("Left")
                intTop = objRegistryKey.GetValue("Top")
                intWidth = objRegistryKey.GetValue("Width")
                intHeight = objRegistryKey.GetValue("Height")
                intWindowState = objRegistryKey.GetValue("WindowState")
                strSQLAlt = objRegistryKey.GetValue("SQL")
                strBezeichnung = objRegistryKey.GetValue("SQLBezeichnung")
                objRegistryKey.Close()
                objRegistryKey = Nothing
            Else
                intLeft = 0
                intTop = 0
                intWidth = 800
                intHeight = 600
                ' The value 2 maps to FormWindowState.Normal in the Select below.
                intWindowState = 2
                strSQLAlt = ""
                strBezeichnung = ""
            End If
        Catch ex As Exception
            intLeft = 0
            intTop = 0
            intWidth = 800
            intHeight = 600
            intWindowState = 2
            strSQLAlt = ""
            strBezeichnung = ""
        End Try

        ' Position and size are set before the window state, so a maximized form still keeps its
        ' restored bounds.
        Me.Left = intLeft : Me.Top = intTop
        Me.Width = intWidth : Me.Height = intHeight
        ' The codes match the ones written in frmAdressenWahlSQL_Closing: 0 is maximized, 1
        ' minimized, 2 normal, and any other value falls back to normal.
        Select Case intWindowState
            Case 0 : Me.WindowState = FormWindowState.Maximized
            Case 1 : Me.WindowState = FormWindowState.Minimized
            Case 2 : Me.WindowState = FormWindowState.Normal
            Case Else : Me.WindowState = FormWindowState.Normal
        End Select

        txtBezFunk.Text = strBezeichnung

        ' Fills cbFeld and the Zusatz arrays that btnSpeichern_Click needs to map "1_"/"2_"
        ' entries to ids.
        PopulateFeld()

        ' Restores the rows only if the list is still empty. For example, "AND a='1'¦OR b='2'¦"
        ' splits into three pieces, and the empty last piece is skipped, giving two rows.
        If ListBoxAuswahl.Items.Count = 0 AndAlso strSQLAlt.Trim.Length > 0 Then
            arrSQL = Split(strSQLAlt, "¦")
            For i = 0 To arrSQL.Length - 1
                If arrSQL(i).Trim.Length > 0 Then
                    ListBoxAuswahl.Items.Add(arrSQL(i))
                End If
            Next i
        End If

        ' Clearing also sets intNrWahl to -1; locking leaves only the list-level buttons usable.
        Felderloeschen()
        FelderSperren()

        ' In list mode, Enter and Escape go to OK and Quit; edit mode swaps them to btnSaveFunk
        ' and btnQuit2.
        Me.AcceptButton = btnOK
        Me.CancelButton = btnQuit


    End Sub

    Private Sub btnQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' Abort tells the caller nothing was chosen; the Closing handler still runs and stores the
        ' current rows and window state.
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every close, whether the result is OK or Abort, and saves the rows and geometry
    ''' under ExtrasAdressenExportSQL so the next Load can restore them.
    ''' </summary>
    Private Sub frmAdressenWahlSQL_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim i As Integer
        strSQLAlt = ""
        For i = 0 To ListBoxAuswahl.Items.Count - 1
            ' Every row is followed by "¦", so the stored string ends with a separator; the
            ' loaders skip the resulting blank piece.
            strSQLAlt &= ListBoxAuswahl.Items(i) & "¦"
        Next i

        Dim objRegistryKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\ExtrasAdressenExportSQL", True)
        objRegistryKey.SetValue("Top", Me.Top)
        objRegistryKey.SetValue("Left", Me.Left)
        objRegistryKey.SetValue("Width", Me.Width)
        objRegistryKey.SetValue("Height", Me.Height)
        ' Writes the reverse of the mapping used in Load.
        If Me.WindowState = FormWindowState.Maximized Then
            objRegistryKey.SetValue("WindowState", 0)
        ElseIf Me.WindowState = FormWindowState.Minimized Then
            objRegistryKey.SetValue("WindowState", 1)
        ElseIf Me.WindowState = FormWindowState.Normal Then
            objRegistryKey.SetValue("WindowState", 2)
        End If
        objRegistryKey.SetValue("SQL", strSQLAlt)
        objRegistryKey.SetValue("SQLBezeichnung", txtBezFunk.Text)
        objRegistryKey.Close()
        objRegistryKey = Nothing

    End Sub

    ''' <summary>
    ''' Checks the first row's connector, writes the rows and the function name to the
    ''' ExtrasAdressenExport key, then closes with OK only if the parentheses balance.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim i As Integer
        Dim j As Integer
        Dim strText As String
        Dim strKlA As Short
        Dim strKlZ As Short
        Dim strSQL As String

        If ListBoxAuswahl.Items.Count > 0 Then
            strText = ListBoxAuswahl.Items(0)
            ' Rows are built with a leading " AND" or " OR", so the text is trimmed before the
            ' first three characters are compared. An empty list skips this check.
            If Mid(strText.Trim, 1, 3) <> "AND" Then
                MsgBox("Erste Verknüpfungsart muss immer UND sein!", MsgBoxStyle.Critical, "SIEMI")
                Exit Sub
            End If
        End If

        strSQL = ""
        For i = 0 To ListBoxAuswahl.Items.Count - 1
            strSQL &= ListBoxAuswahl.Items(i) & "¦"
        Next i

        ' This is written before the parenthesis check, so the rows are stored here even when the
        ' dialog then stays open with an error.
        Dim objRegistryKey1 As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\ExtrasAdressenExport", True)
        objRegistryKey1.SetValue("SQL", strSQL)
        objRegistryKey1.SetValue("SQLBezeichnung", txtBezFunk.Text)
        objRegistryKey1.Close()

        ' Counts every "(" and ")" over all rows, including those inside argument text, and
        ' compares only the totals. For example, " AND ( mAdressen.Name ='A'" adds one opener and
        ' a later row ending in " ) " adds one closer, so the totals are equal.
        For i = 0 To ListBoxAuswahl.Items.Count - 1
            strText = ListBoxAuswahl.Items(i)
            For j = 1 To strText.Length
                If Mid(strText, j, 1) = "(" Then
                    strKlA += 1
                ElseIf Mid(strText, j, 1) = ")" Then
                    strKlZ += 1
                End If
            Next j
        Next i

        If strKlZ = strKlA Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MsgBox("Bitte Klammern () in Formel überprüfen!", MsgBoxStyle.Critical, "SIEMI")
        End If

    End Sub

    ''' <summary>
    ''' Builds one condition text from the editor in this order: connector, optional "(", column
    ''' expression, operator and argument, optional ")". It then replaces row intNrWahl or appends a
    ''' new row.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim cbString As String = ""
        Dim strFeld As String
        Dim i As Short
        Dim boDetail As Boolean = False

        ' The argument goes through fncText3 first, and the result is written back so the textbox
        ' shows what is used.
        txtArgument.Text = fncText3(txtArgument.Text)

        ' Index 0 gives " AND" and index 1 gives " OR"; the leading space stays in the row text,
        ' which is why btnOK_Click trims before checking.
        If cbUNDODER.SelectedIndex < 0 Then
            MsgBox("Bitte Verknüpfungsart wählen (UND/ODER)!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        ElseIf cbUNDODER.SelectedIndex = 0 Then
            cbString = " AND"
        ElseIf cbUNDODER.SelectedIndex = 1 Then
            cbString = " OR"
        End If

        If cbStart.Text.Trim = "(" Then
            cbString &= " ( "
        End If

        ' Index 0 is the empty entry that PopulateFeld adds first, so an index below 1 means no
        ' field was chosen.
        If cbFeld.SelectedIndex < 1 Then
            MsgBox("Bitte Verknüpfungfeld wählen!", MsgBoxStyle.Critical, "SIEMI")
            cbFeld.Focus()
            Exit Sub
        Else
            strFeld = cbFeld.Text
        End If

        ' Display names map to columns here; the two birthday fields are wrapped in Year, Month or
        ' Day when cbFunktion is Jahr, Monat or Tag.
        If strFeld = "Sprache" Then
            cbString &= " mSprache.SpracheName"
        ElseIf strFeld = "Geburtstag" Then
            If cbFunktion.Text = "Jahr" Then
                cbString &= " Year(mAdressen.Geburtstag)"
            ElseIf cbFunktion.Text = "Monat" Then
                cbString &= " Month(mAdressen.Geburtstag)"
            ElseIf cbFunktion.Text = "Tag" Then
                cbString &= " Day(mAdressen.Geburtstag)"
            Else
                cbString &= " mAdressen.Geburtstag"
            End If
        ElseIf strFeld = "Adress-Id" Then
            cbString &= " mAdressen.FAdressenId"
        ElseIf strFeld = "Name Frau" Then
            cbString &= " mAdressen.FrauName"
        ElseIf strFeld = "Vorname Frau" Then
            cbString &= " mAdressen.FrauVorName"
        ElseIf strFeld = "Geburtstag Frau" Then
            If cbFunktion.Text = "Jahr" Then
                cbString &= " Year(mAdressen.FrauGeburtstag)"
            ElseIf cbFunktion.Text = "Monat" Then
                cbString &= " Month(mAdressen.FrauGeburtstag)"
            ElseIf cbFunktion.Text = "Tag" Then
                cbString &= " Day(mAdressen.FrauGeburtstag)"
            Else
                cbString &= " mAdressen.FrauGeburtstag"
            End If
        ElseIf strFeld = "Frau in Adresse" Then
            cbString &= " mAdressen.FrauVerwenden"
        ElseIf strFeld = "Mutiert von" Then
            cbString &= " mAdressen.UpdatedBy"
        ElseIf strFeld = "Mutiert am" Then
            cbString &= " mAdressen.UpdatedDate"
        ElseIf strFeld = "Status" Then
            cbString &= " mAdressen.Status"
        ElseIf strFeld = "Adress-ID Steuern" Then
            cbString &= " mAdressen.AdresseSTE"
        ElseIf Mid(strFeld, 1, 2) = "1_" Or Mid(strFeld, 1, 2) = "2_" Then
            For i = 0 To intZusatz - 1
                If Mid(strFeld, 3, strFeld.Trim.Length - 2) = arrDetail(i) Then
                    ' Mid returns the string "1", which is compared to the number 1 through
                    ' implicit conversion.
                    If Mid(strFeld, 1, 1) = 1 Then
                        cbString &= " (mAdressenDetail.AdressenZusatzId = " & arrDetailId(i)
                        If cbWahl.Text = "wie" Then
                            cbString &= " AND mAdressenDetail.DetailText like '" & txtArgument.Text & "')"
                        Else
                            cbString &= " AND mAdressenDetail.DetailText " & cbWahl.Text & "'" & txtArgument.Text & "')"
                        End If
                    Else
                        cbString &= " (mAdressenDetail.AdressenZusatzId = " & arrDetailId(i)
                        If cbWahl.Text = "wie" Then
                            cbString &= " AND mAdressenDetail.DetailText2 like '" & txtArgument.Text & "')"
                        Else
                            cbString &= " AND mAdressenDetail.DetailText2 " & cbWahl.Text & "'" & txtArgument.Text & "')"
                        End If
                    End If
                End If
            Next i
            ' The operator and argument are already part of the detail text, so this flag skips
            ' the generic operator part below.
            boDetail = True
        Else
            ' Every other entry is used as an mAdressen column name as it stands, so the plain
            ' entries in PopulateFeld must match column names.
            cbString &= " mAdressen." & strFeld
        End If

        If boDetail = False Then
            ' "wie" becomes SQL like; any other cbWahl text is used as the operator verbatim.
            If cbWahl.Text = "wie" Then
                cbString &= " like "
            Else
                cbString &= " " & cbWahl.Text
            End If

            ' An empty argument becomes ''. With Jahr, Monat or Tag, a numeric argument is left
            ' unquoted. For example, Geburtstag, Jahr, "=" and "1980" give " AND
            ' Year(mAdressen.Geburtstag) =1980", while Name, "=" and "Muster" give " AND
            ' mAdressen.Name ='Muster'".
            If txtArgument.Text = "" Then
                cbString &= "''"
            ElseIf cbFunktion.Text = "Jahr" Or cbFunktion.Text = "Monat" Or cbFunktion.Text = "Tag" Then
                If IsNumeric(txtArgument.Text) Then
                    cbString &= txtArgument.Text
                Else
                    cbString &= "'" & txtArgument.Text & "'"
                End If
            Else
                cbString &= "'" & txtArgument.Text & "'"
            End If
        End If

        If cbEnde.Text.Trim = ")" Then
            cbString &= " ) "
        End If

        ' intNrWahl is set by btnAendern_Click when editing; otherwise it is -1 from
        ' Felderloeschen and the row is appended.
        If intNrWahl >= 0 Then
            ListBoxAuswahl.Items.Item(intNrWahl) = cbString
        Else
            ListBoxAuswahl.Items.Add(cbString)
        End If

        ' Clearing resets intNrWahl, so the next save appends unless a row is chosen for editing
        ' again.
        Felderloeschen()
        FelderSperren()

        Me.AcceptButton = btnOK
        Me.CancelButton = btnQuit


    End Sub

    ''' <summary>
    ''' Removes the selected row, or the first row when none is selected, by copying the other rows
    ''' into a temporary array and refilling the list.
    ''' </summary>
    Private Sub btnDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDel.Click
        Dim intOld As Short = ListBoxAuswahl.Items.Count
        Dim intDel As Short = ListBoxAuswahl.SelectedIndex
        Dim strTemp() As String
        Dim i, j As Short

        If intDel < 0 AndAlso intOld > 0 Then
            intDel = 0
        End If

        If intDel >= 0 Then
            ' Only intOld - 1 slots are filled and re-added; the spare slots stay unused.
            ReDim strTemp(intOld)
            For i = 0 To intOld - 1
                If i <> intDel Then
                    strTemp(j) = ListBoxAuswahl.Items.Item(i)
                    j += 1
                End If
            Next i
            ListBoxAuswahl.Items.Clear()
            For i = 0 To intOld - 2 : ListBoxAuswahl.Items.Add(strTemp(i)) : Next i
            ListBoxAuswahl.Refresh()

        Else
            ' Reached only when the list is empty, since an unselected non-empty list falls back
            ' to row 0.
            MsgBox("Bitte zuerst eine Zeile wählen!", MsgBoxStyle.Critical, "SIEMI")
        End If

    End Sub

    ''' <summary>
    ''' Opens the editor for a new condition. intNrWahl is -1 after Felderloeschen, so saving
    ''' appends; the defaults are UND and the empty field entry.
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        Felderloeschen()
        FelderFreigeben()

        cbUNDODER.SelectedIndex = 0
        cbFeld.SelectedIndex = 0

        Me.AcceptButton = btnSaveFunk
        Me.CancelButton = btnQuit2


    End Sub

    ''' <summary>
    ''' List mode: editor controls are disabled, while the list, the name box and the list buttons
    ''' are enabled. FelderFreigeben sets each of these flags to the opposite value, so the list
    ''' cannot change while a row is being edited and intNrWahl stays valid.
    ''' </summary>
    Private Sub FelderSperren()
        cbUNDODER.Enabled = False
        cbStart.Enabled = False
        cbFunktion.Enabled = False
        cbFeld.Enabled = False
        cbWahl.Enabled = False
        txtArgument.Enabled = False
        cbEnde.Enabled = False
        txtBezFunk.Enabled = True
        ListBoxAuswahl.Enabled = True

        btnOK.Enabled = True
        btnQuit.Enabled = True
        btnNeu.Enabled = True
        btnAendern.Enabled = True
        btnDel.Enabled = True
        btnSave.Enabled = False
        btnQuit2.Enabled = False
        btnWahl.Enabled = True
        btnSaveFunk.Enabled = True

    End Sub

    ''' <summary>
    ''' Edit mode: the reverse of FelderSperren, leaving only the editor, btnSave and btnQuit2
    ''' active.
    ''' </summary>
    Private Sub FelderFreigeben()
        cbUNDODER.Enabled = True
        cbStart.Enabled = True
        cbFunktion.Enabled = True
        cbFeld.Enabled = True
        cbWahl.Enabled = True
        txtArgument.Enabled = True
        cbEnde.Enabled = True
        txtBezFunk.Enabled = False
        ListBoxAuswahl.Enabled = False

        btnOK.Enabled = False
        btnQuit.Enabled = False
        btnNeu.Enabled = False
        btnAendern.Enabled = False
        btnDel.Enabled = False
        btnSave.Enabled = True
        btnQuit2.Enabled = True
        btnWahl.Enabled = False
        btnSaveFunk.Enabled = False

    End Sub

    ''' <summary>
    ''' Resets the editor fields, with "=" as the default operator; the connector box is left
    ''' unchanged.
    ''' </summary>
    Private Sub Felderloeschen()
        cbStart.Text = ""
        cbFeld.Text = ""
        cbFunktion.Text = ""
        cbWahl.Text = "="
        txtArgument.Text = ""
        cbEnde.Text = ""
        intNrWahl = -1
    End Sub

    ''' <summary>
    ''' Parses the selected row (or the first row) back into the editor by reversing the text built
    ''' in btnSpeichern_Click, and keeps its index in intNrWahl so that saving replaces it.
    ''' </summary>
    Private Sub btnAendern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAendern.Click
        Dim s As String
        Dim arr() As String
        Dim strCriteria As String
        Dim strField As String
        Dim strOp As String = "="

        intNrWahl = ListBoxAuswahl.SelectedIndex
        If intNrWahl < 0 AndAlso ListBoxAuswahl.Items.Count > 0 Then
            intNrWahl = 0
        End If

        If intNrWahl >= 0 Then
            FelderFreigeben()
            s = ListBoxAuswahl.Items.Item(intNrWahl)
            ' Operators are tried longest first. "<=" is tested before "<", because otherwise "a
            ' <= 5" would split at "<" and leave "= 5" as the argument. If no operator is found,
            ' the method returns with the editor already unlocked.
            If s.IndexOf("like") > 0 Then
                arr = Split(s, "like")
                strOp = "wie"
            ElseIf s.IndexOf("<=") > 0 Then
                arr = Split(s, "<=")
                strOp = "<="
            ElseIf s.IndexOf(">=") > 0 Then
                arr = Split(s, ">=")
                strOp = ">="
            ElseIf s.IndexOf("<>") > 0 Then
                arr = Split(s, "<>")
                strOp = "<>"
            ElseIf s.IndexOf("<") > 0 Then
                arr = Split(s, "<")
                strOp = "<"
            ElseIf s.IndexOf(">") > 0 Then
                arr = Split(s, ">")
                strOp = ">"
            ElseIf s.IndexOf("=") > 0 Then
                arr = Split(s, "=")
                strOp = "="
            Else
                Exit Sub
            End If

            ' The first part starts with the connector. "OR" sets ODER and "AND" sets UND, and s
            ' keeps the remaining text.
            strField = arr(0).Trim
            If Mid(strField, 1, 2) = "OR" Then
                cbUNDODER.Text = "ODER"
                s = Mid(strField, 3, strField.Length - 2)
            ElseIf Mid(strField, 1, 3) = "AND" Then
                cbUNDODER.Text = "UND"
                s = Mid(strField, 4, strField.Length - 3)
            End If
            ' An opening bracket sits right after the trimmed connector: at position 4 in "OR (
            ' ..." and at position 5 in "AND ( ...".
            If Mid(strField, 4, 2) = "( " Or Mid(strField, 5, 2) = "( " Then
                cbStart.Text = "("
            End If

            Dim intPart As Integer = arr.Length

            strCriteria = ""

            ' The column is read from the part just before the argument. For a detail row split on
            ' "=", that part is " 5 AND mAdressenDetail.DetailText "; its first two characters "5
            ' " are numeric, so id 5 goes to AdressenZusatzLesen and the field becomes "1_" plus
            ' the result.
            If intPart > 1 AndAlso Not arr(intPart - 2).Trim.Length = 0 Then
                s = arr(intPart - 2).Trim
                ' DetailText2 is tested before DetailText because the shorter name is contained in
                ' the longer one.
                If s.IndexOf("mSprache") > 0 Then
                    strCriteria = "Sprache"
                ElseIf s.IndexOf("mAdressenDetail.DetailText2") > 0 Then
                    If s.IndexOf("=") > 0 Then
                        strCriteria = Split(s, "=")(1).Trim
                    Else
                        strCriteria = s
                    End If
                    strCriteria = Mid(strCriteria, 1, 2)
                    If IsNumeric(strCriteria) Then
                        strCriteria = AdressenZusatzLesen(CInt(strCriteria))
                        strCriteria = "2_" & strCriteria
                    Else
                        strCriteria = ""
                    End If
                ElseIf s.IndexOf("mAdressenDetail.DetailText") > 0 Then
                    If s.IndexOf("=") > 0 Then
                        strCriteria = Split(s, "=")(1).Trim
                    Else
                        strCriteria = s
                    End If
                    strCriteria = Mid(strCriteria, 1, 2)
                    If IsNumeric(strCriteria) Then
                        strCriteria = AdressenZusatzLesen(CInt(strCriteria))
                        strCriteria = "1_" & strCriteria
                    Else
                        strCriteria = ""
                    End If
                ElseIf s.IndexOf("mAdressen.Geburtstag") > 0 Then
                    If s.IndexOf("Year") > 0 Then
                        cbFunktion.Text = "Jahr"
                    ElseIf s.IndexOf("Month") > 0 Then
                        cbFunktion.Text = "Monat"
                    ElseIf s.IndexOf("Day") > 0 Then
                        cbFunktion.Text = "Tag"
                    Else
                        cbFunktion.Text = ""
                    End If
                    strCriteria = "Geburtstag"
                ElseIf s.IndexOf("mAdressen.FrauGeburtstag") > 0 Then
                    If s.IndexOf("Year") > 0 Then
                        cbFunktion.Text = "Jahr"
                    ElseIf s.IndexOf("Month") > 0 Then
                        cbFunktion.Text = "Monat"
                    ElseIf s.IndexOf("Day") > 0 Then
                        cbFunktion.Text = "Tag"
                    Else
                        cbFunktion.Text = ""
                    End If
                    strCriteria = "Geburtstag Frau"
                ElseIf s.IndexOf("mAdressen.FrauName") > 0 Then
                    strCriteria = "Name Frau"
                ElseIf s.IndexOf("mAdressen.FrauVorname", StringComparison.OrdinalIgnoreCase) > 0 Then
                    strCriteria = "Vorname Frau"
                ElseIf s.IndexOf("mAdressen.FrauVerwenden") > 0 Then
                    strCriteria = "Frau in Adresse"
                ElseIf s.IndexOf("mAdressen") > 0 Then
                    Dim arrTeile() As String = Split(s, ".")
                    strCriteria = arrTeile(arrTeile.Length - 1)
                Else
                    strCriteria = ""
                End If
            End If

            If strCriteria.Length > 0 Then
                cbFeld.Text = strCriteria.Trim
            End If

            intPart = arr.Length

            ' The last part is the argument; quotes and ")" are removed before it is shown.
            If Not arr(intPart - 1).Trim.Length = 0 Then
                strCriteria = arr(intPart - 1)
                strCriteria = Replace(strCriteria, "'", "")
                strCriteria = Replace(strCriteria, ")", "")
                txtArgument.Text = strCriteria.Trim
            End If

            ' Shows the operator that was used to split the row, with like shown as "wie".
            cbWahl.Text = strOp

            ' btnSpeichern_Click appends " ) ", so the closing bracket is the second-to-last
            ' character. For example, in "'x' ) " it is character 5 of 6.
            If Mid(arr(intPart - 1), arr(intPart - 1).Length - 1, 1) = ")" Then
                cbEnde.Text = ")"
            End If

            Me.AcceptButton = btnSaveFunk
            Me.CancelButton = btnQuit2

            cbUNDODER.Focus()

        Else
            MsgBox("Bitte zuerst eine Zeile wählen!", MsgBoxStyle.Critical, "SIEMI")
        End If

    End Sub

    ''' <summary>
    ''' Leaves edit mode without changing the list and sets the result to None so that the dialog
    ''' stays open.
    ''' </summary>
    Private Sub btnQuit2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuit2.Click
        Felderloeschen()
        FelderSperren()
        Me.AcceptButton = btnOK
        Me.CancelButton = btnQuit
        Me.DialogResult = Windows.Forms.DialogResult.None
    End Sub

    ''' <summary>
    ''' Public version of the restore done in Load; it also guards against strSQLAlt being Nothing
    ''' and only fills an empty list.
    ''' </summary>
    Public Sub letzterSQLEinlesen()
        Dim i As Integer
        Dim arrTemp() As String

        If ListBoxAuswahl.Items.Count = 0 AndAlso Not IsNothing(strSQLAlt) AndAlso strSQLAlt.Trim.Length > 0 Then
            arrTemp = Split(strSQLAlt, "¦")
            For i = 0 To arrTemp.Length - 1
                If arrTemp(i).Trim.Length > 0 Then
                    ListBoxAuswahl.Items.Add(arrTemp(i))
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a row opens it for editing, just like the change button.
    ''' </summary>
    Private Sub ListBoxAuswahl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxAuswahl.DoubleClick
        btnAendern_Click(sender, e)
    End Sub

    Private Sub frmAdressenWahlSQL_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "frmAdressenWahlSQL.htm")
    End Sub

    ''' <summary>
    ''' Saves the rows under the name in txtBezFunk to mFunktionen, per firm and per form name,
    ''' updating when FunktionenIdLesen finds an id above 0 and inserting otherwise. A name already
    ''' used by another row of the same firm and form is rejected.
    ''' </summary>
    Private Sub btnSaveFunk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveFunk.Click
        Dim strSQL As String
        Dim strSQlCheck As String
        Dim intNewId As Integer

        Dim strText As String
        Dim strDatum As String

        If txtBezFunk.Text.Trim = "" Then
            MsgBox("Bitte Bezeichnung der Funktion erfassen!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If

        If ListBoxAuswahl.Items.Count = 0 Then
            MsgBox("Bitte eine Funktion erfassen!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If


        System.Windows.Forms.Cursor.Current = Cursors.AppStarting

        strDatum = DateTime.Now

        ' The name goes through fncText2, and the result is used for both storage and display.
        Dim strBezeichnung As String = fncText2(txtBezFunk.Text)

        txtBezFunk.Text = strBezeichnung
        strText = ""

        ' Same "¦"-joined format as the registry string, so loading by btnWahl_Click can split it
        ' the same way.
        For i As Integer = 0 To ListBoxAuswahl.Items.Count - 1
            strText = strText & ListBoxAuswahl.Items(i) & "¦"
        Next i

        ' Me.Name is the Fenster value, so saved functions are kept apart per dialog.
        intNewId = FunktionenIdLesen(strBezeichnung, Me.Name)

        If intNewId > 0 Then

            If myDatabase = "MSSQL" Then
                ' Leaving out the function's own id means that saving under its current name is
                ' not treated as a duplicate.
                strSQlCheck = "SELECT FunktionenId,Bezeichnung from mFunktionen where Bezeichnung = @Bezeichnung AND"
                strSQlCheck = strSQlCheck & " FirmaId = @FirmaId AND"
                strSQlCheck = strSQlCheck & " Fenster = @Fenster "
                strSQlCheck &= " AND FunktionenId <> @FunktionenId"

                If myDatabase = "MSSQL" Then

                    Dim CN1 As New SqlConnection
                    Dim CM1 As New SqlCommand
                    Dim CM1_2 As New SqlCommand

                    CN1.ConnectionString = myConnectionString
                    CN1.Open()

                    CM1_2.Connection = CN1
                    CM1_2.CommandText = strSQlCheck
                    CM1_2.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 100).Value = strBezeichnung.Trim
                    CM1_2.Parameters.Add("@FirmaId", SqlDbType.Int).Value = gFirma
                    CM1_2.Parameters.Add("@Fenster", SqlDbType.VarChar, 50).Value = Me.Name
                    CM1_2.Parameters.Add("@FunktionenId", SqlDbType.Int).Value = intNewId
                    ' ExecuteScalar returns the first column of the first matching row, a
                    ' FunktionenId, so a value above 0 means the name is already taken.
                    If CM1_2.ExecuteScalar() > 0 Then
                        Me.Refresh()
                        MsgBox("Bezeichnung für Funktion bereits vorhanden!", MsgBoxStyle.Critical)
                        CN1.Close()
                        Exit Sub
                    End If

                    strSQL = "UPDATE mFunktionen Set Bezeichnung = @Bezeichnung,"
                    strSQL = strSQL & " FirmaId = @FirmaId,"
                    strSQL = strSQL & " Text = @Text,"
                    strSQL = strSQL & " UpdatedBy = @UpdatedBy,"
                    strSQL = strSQL & " UpdatedDate = @UpdatedDate"
                    strSQL = strSQL & " Where FunktionenId = @FunktionenId"

                    Try
                        CM1.Connection = CN1
                        CM1.CommandText = strSQL
                        CM1.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 100).Value = strBezeichnung
                        CM1.Parameters.Add("@FirmaId", SqlDbType.Int).Value = gFirma
                        ' The joined rows are stored as VarChar 3000.
                        CM1.Parameters.Add("@Text", SqlDbType.VarChar, 3000).Value = strText
                        CM1.Parameters.Add("@UpdatedBy", SqlDbType.Int).Value = gUserId
                        CM1.Parameters.Add("@UpdatedDate", SqlDbType.DateTime).Value = strDatum
                        CM1.Parameters.Add("@FunktionenId", SqlDbType.Int).Value = intNewId
                        CM1.ExecuteNonQuery()
                    Catch ex As Exception
                        ' Update errors are shown but not rethrown; the connection is closed
                        ' afterwards.
                        MsgBox(ex.Message)
                    End Try

                    CN1.Close()

                End If
            End If

        Else

            strSQlCheck = "SELECT FunktionenId,Bezeichnung from mFunktionen where Bezeichnung = @Bezeichnung AND"
            strSQlCheck = strSQlCheck & " Fenster = @Fenster AND"
            strSQlCheck = strSQlCheck & " FirmaId = @FirmaId"

            If myDatabase = "MSSQL" Then
                Dim CN1 As New SqlConnection
                Dim CM1 As New SqlCommand
                Dim CM1_2 As New SqlCommand

                CN1.ConnectionString = myConnectionString
                CN1.Open()

                CM1_2.Connection = CN1
                CM1_2.CommandText = strSQlCheck
                CM1_2.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 100).Value = strBezeichnung.Trim
                CM1_2.Parameters.Add("@Fenster", SqlDbType.VarChar, 50).Value = Me.Name
                CM1_2.Parameters.Add("@FirmaId", SqlDbType.Int).Value = gFirma
                ' Same duplicate check as the update path, but without an id to leave out, since
                ' the row does not exist yet.
                If CM1_2.ExecuteScalar() > 0 Then
                    Me.Refresh()
                    MsgBox("Bezeichnung für Funktion bereits vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                    CN1.Close()
                    Exit Sub
                End If

                strSQL = "Insert Into mFunktionen (FirmaId, Bezeichnung, Text, Fenster, UpdatedBy, UpdatedDate)"
                strSQL &= " Values (@FirmaId, @Bezeichnung, @Text, @Fenster, @UpdatedBy, @UpdatedDate) "

                Try
                    CM1.Connection = CN1
                    CM1.CommandText = strSQL
                    CM1.Parameters.Add("@FirmaId", SqlDbType.Int, 8, "FirmaId").Value = gFirma
                    CM1.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 100, "Code").Value = strBezeichnung
                    CM1.Parameters.Add("@Text", SqlDbType.VarChar, 3000, "Text").Value = strText
                    CM1.Parameters.Add("@Fenster", SqlDbType.VarChar, 50, "Text").Value = Me.Name
                    CM1.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                    CM1.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strDatum
                    CM1.ExecuteNonQuery()

                Catch ex As Exception
                    ' Insert errors are reported in a message box, and the method then goes on to
                    ' close the connection.
                    MsgBox("Fehler beim Speichern der Funktion: " & ex.Message, MsgBoxStyle.Critical)
                End Try
                CN1.Close()

            End If
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens the search dialog for this form's saved functions. On OK, it replaces the list with
    ''' the returned rows and takes over the returned name.
    ''' </summary>
    Private Sub btnWahl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWahl.Click
        Dim frm As frmAdressenWahlSQLSuchen
        Dim arr() As String
        Dim i As Short

        System.Windows.Forms.Cursor.Current = Cursors.AppStarting
        frm = New frmAdressenWahlSQLSuchen
        frm.strFenster = Me.Name
        frm.txtBezeichnung.Focus()
        frm.Refresh()
        System.Windows.Forms.Cursor.Current = Cursors.Default

        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The list is cleared on OK even when the returned text is empty.
            ListBoxAuswahl.Items.Clear()

            If frm.strSQLSuchen.Trim.Length > 0 Then
                txtBezFunk.Text = frm.strSQLSuchen
            End If

            ' Splits on "¦" and skips blank pieces, the same way rows are restored from the
            ' registry.
            If frm.strSQLText.Length > 0 Then
                arr = Split(frm.strSQLText, "¦")
                For i = 0 To (arr.Length - 1)
                    If arr(i).Trim.Length > 0 Then
                        ListBoxAuswahl.Items.Add(arr(i))
                    End If
                Next i
            End If

        End If

        frm.Dispose()

    End Sub

    ''' <summary>
    ''' The connector may not be left empty or hold typed text that is not in the list; either case
    ''' resets it to the first entry (UND) and keeps the focus.
    ''' </summary>
    Private Sub cbUNDODER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUNDODER.Leave
        If cbUNDODER.Text = "" Then
            If cbUNDODER.Items.Count > 0 Then
                Beep()
                MsgBox("Bitte UND / ODER wählen!", MsgBoxStyle.Critical, "SIEMI")
                cbUNDODER.SelectedIndex = 0
                cbUNDODER.Focus()
            End If
        Else
            If cbUNDODER.SelectedIndex < 0 Then
                Beep()
                MsgBox("Nur UND / ODER zugelassen!", MsgBoxStyle.Critical, "SIEMI")
                cbUNDODER.SelectedIndex = 0
                cbUNDODER.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empty is allowed; typed text that is not a list entry is rejected and the focus stays on the
    ''' box.
    ''' </summary>
    Private Sub cbStart_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbStart.Leave
        If cbStart.Text.Trim = "" Then
        Else
            If cbStart.SelectedIndex < 0 Then
                Beep()
                MsgBox("Nur Klammer auf zugelassen!", MsgBoxStyle.Critical, "SIEMI")
                cbStart.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Empty means no date function; any other text must be one of the list entries.
    ''' </summary>
    Private Sub cbFunktion_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFunktion.Leave
        If cbFunktion.Text.Trim = "" Then
        Else
            If cbFunktion.SelectedIndex < 0 Then
                Beep()
                MsgBox("Nur Funktionen in Auswahl zugelassen!", MsgBoxStyle.Critical, "SIEMI")
                cbFunktion.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Empty is allowed here, and btnSpeichern_Click rejects it when saving; typed field names that
    ''' are not in the list are refused.
    ''' </summary>
    Private Sub cbFeld_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFeld.Leave
        If cbFeld.Text.Trim = "" Then
        Else
            If cbFeld.SelectedIndex < 0 Then
                Beep()
                MsgBox("Feld nicht zugelassen!", MsgBoxStyle.Critical, "SIEMI")
                cbFeld.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' When any of the editor combo boxes enters edit mode, all of its text is selected through a
    ''' late-bound call on sender.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUNDODER.AfterEnterEditMode, cbStart.AfterEnterEditMode, cbFunktion.AfterEnterEditMode, cbFeld.AfterEnterEditMode, cbWahl.AfterEnterEditMode, cbEnde.AfterEnterEditMode
        sender.selectAll()
    End Sub

    ''' <summary>
    ''' Any operator must be one of the list entries; empty is let through.
    ''' </summary>
    Private Sub cbWahl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbWahl.Leave
        If cbWahl.Text = "" Then
        Else
            If cbWahl.SelectedIndex < 0 Then
                Beep()
                MsgBox("Auswahl nicht zugelassen!", MsgBoxStyle.Critical, "SIEMI")
                cbWahl.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Empty is allowed; otherwise only the list entry for a closing bracket is accepted.
    ''' </summary>
    Private Sub cbEnde_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEnde.Leave
        If cbEnde.Text.Trim = "" Then
        Else
            If cbEnde.SelectedIndex < 0 Then
                Beep()
                MsgBox("Nur Klammer zu zugelassen!", MsgBoxStyle.Critical, "SIEMI")
                cbEnde.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills cbFeld with fixed entries, starting with an empty entry at index 0, then adds each
    ''' mAdressenZusatz entry twice, with "1_" and "2_" prefixes. It also fills the arrays that map
    ''' those names to ids.
    ''' </summary>
    Private Sub PopulateFeld()
        Dim strSQL As String
        Dim i As Integer
        Dim CN As SqlConnection = Nothing
        Dim dr As SqlDataReader = Nothing

        Try
            cbFeld.Items.Clear()
            cbFeld.Items.Add("")
            cbFeld.Items.Add("Suchschluessel")
            cbFeld.Items.Add("Anrede")
            cbFeld.Items.Add("Name")
            cbFeld.Items.Add("Vorname")
            cbFeld.Items.Add("Zusatz1")
            cbFeld.Items.Add("Zusatz2")
            cbFeld.Items.Add("Tel1B")
            cbFeld.Items.Add("Tel1")
            cbFeld.Items.Add("Tel2B")
            cbFeld.Items.Add("Tel2")
            cbFeld.Items.Add("Tel3B")
            cbFeld.Items.Add("Tel3")
            cbFeld.Items.Add("Tel4B")
            cbFeld.Items.Add("Tel4")
            cbFeld.Items.Add("Geburtstag")
            cbFeld.Items.Add("Strasse")
            cbFeld.Items.Add("AHV")
            cbFeld.Items.Add("Postfach")
            cbFeld.Items.Add("Land")
            cbFeld.Items.Add("PLZ")
            cbFeld.Items.Add("Ort")
            cbFeld.Items.Add("Sprache")
            cbFeld.Items.Add("Briefanrede1")
            cbFeld.Items.Add("Briefanrede2")
            cbFeld.Items.Add("Kurzadresse")
            cbFeld.Items.Add("Bemerkung1")
            cbFeld.Items.Add("Bemerkung2")
            cbFeld.Items.Add("Bemerkung3")
            cbFeld.Items.Add("Bemerkung4")
            cbFeld.Items.Add("EMail1")
            cbFeld.Items.Add("EMail2")
            cbFeld.Items.Add("EMail3")
            cbFeld.Items.Add("EMail4")
            cbFeld.Items.Add("Homepage")
            cbFeld.Items.Add("Adress-Id")
            cbFeld.Items.Add("Name Frau")
            cbFeld.Items.Add("Vorname Frau")
            cbFeld.Items.Add("Geburtstag Frau")
            cbFeld.Items.Add("Frau in Adresse")
            cbFeld.Items.Add("Mutiert von")
            cbFeld.Items.Add("Mutiert am")
            cbFeld.Items.Add("Status")
            cbFeld.Items.Add("Adress-ID Steuern")

            Try
                CN = New SqlConnection
                Dim CM As SqlCommand
                CM = New SqlCommand

                CN.ConnectionString = myConnectionString
                CN.Open()

                strSQL = "Select mAdressenZusatz.AdressenZusatzId, mAdressenZusatz.Bezeichnung From mAdressenZusatz order by mAdressenZusatz.Bezeichnung"

                ' Resetting the count lets a repeated call refill the arrays from the start.
                intZusatz = 0

                CM.CommandText = strSQL
                CM.Connection = CN
                CM.CommandType = CommandType.Text

                dr = CM.ExecuteReader()

                Do While dr.Read()
                    ' Grows both arrays by one slot once the initial 21 slots are used up.
                    If intZusatz > UBound(arrDetail) Then
                        ReDim Preserve arrDetail(intZusatz)
                        ReDim Preserve arrDetailId(intZusatz)
                    End If
                    arrDetailId(intZusatz) = dr.GetInt32(0)
                    If Not dr.IsDBNull(1) Then
                        arrDetail(intZusatz) = dr.GetString(1)
                    Else
                        ' A null name becomes "Zusatz n", with n counted from 1.
                        arrDetail(intZusatz) = "Zusatz " & intZusatz + 1
                    End If
                    intZusatz += 1
                Loop
                dr.Close()

                CM.Dispose()

                CN.Close()

            Catch ex As Exception
                ' On a database error, only the fixed entries remain in cbFeld and a message is
                ' shown.
                If Not dr Is Nothing Then dr.Close()
                If Not CN Is Nothing Then CN.Close()
                MsgBox("Fehler beim Einlesen der Zusätze! " & ex.Message, MsgBoxStyle.Information, "SIEMI Information")
                Exit Sub
            End Try

            ' Entries are added in the order read, sorted by Bezeichnung, each with a "1_" and a
            ' "2_" variant.
            For i = 0 To intZusatz - 1
                cbFeld.Items.Add("1_" & arrDetail(i))
                cbFeld.Items.Add("2_" & arrDetail(i))
            Next i

        Catch ex As Exception

        End Try
    End Sub

End Class
