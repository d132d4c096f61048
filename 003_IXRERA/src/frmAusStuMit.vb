' Builds a per-employee hours report. The form collects an employee range, an optional department,
' a status option, a date range and up to four service codes, loads the matching report rows into
' a DataSet and hands it to frmAusStuMitRpt for printing or display. Load restores the status
' option, the cbFakDat flag and four saved service codes from a key under the current user's
' registry hive, then fills the employee, department, service and printer lists; Closing writes
' the same values back. LstDefinition splits the services between lbAll and lbSelected, and
' btnOK_Click and Closing parse the codes back out of the lbSelected item texts. The remaining
' handlers keep the option buttons, combos and date segment selection consistent with each other.
Option Explicit On

Imports System.Drawing.Printing
Imports Microsoft.Win32

Public Class frmAusStuMit
    ''' <summary>
    ''' Query text shared by PopulateMitarbeiter and LstDefinition; each overwrites it before use,
    ''' so no value carries over between calls.
    ''' </summary>
    Dim sqlString As String
    ''' <summary>
    ''' True between a mouse down and the following mouse up in either service list.
    ''' </summary>
    Private MouseIsDown As Boolean = False
    ''' <summary>
    ''' Tab index of the control last left. The date pickers' MouseClick handlers compare against it
    ''' so they snap the selection to a segment only on the first click after focus came from
    ''' another field.
    ''' </summary>
    Private intLastField As Integer = 0

    ''' <summary>
    ''' PopulateMitarbeiter runs before gKurzz is written into the employee combos, because it
    ''' selects index 0 and would otherwise overwrite that text.
    ''' </summary>
    Private Sub frmAusStuMit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateInstalledPrintersCombo()

        ' From starts at gBeginnGeschaeftsJahr and To at today; the Leave handlers fall back to
        ' these same values when a picker holds no valid date.
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = Date.Today

        Dim intCode1, intCode2, intCode3, intCode4 As Integer

        ' Settings are read only when funcRegistry returns True for this key and value. Otherwise
        ' the Else branch applies the defaults: rbAlle checked, cbFakDat cleared and all four
        ' codes 0.
        If funcRegistry("CurrentUser", "AuswertungenStundenkontrolleMitarbeiter", "Leistungen", "IXRERA") = True Then
            Dim key As RegistryKey
            key = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenStundenkontrolleMitarbeiter", True)
            Dim intTemp As Integer
            ' Any error while reading, including calling GetValue on a Nothing key, jumps to the
            ' ini label inside the Else branch, so a broken entry falls back to the same defaults
            ' as a missing one.
            On Error GoTo ini
            intTemp = key.GetValue("Leistungen")
            ' The numbers match the ones Closing writes: 1 rbAlle, 2 rbOffene, 3 rbFakturierte, 4
            ' rbAufgaben, 5 rbBudget. A missing value reads as Nothing and converts to 0, which
            ' checks no option here.
            Select Case (intTemp)
                Case 1
                    rbAlle.Checked = True
                Case 2
                    rbOffene.Checked = True
                Case 3
                    rbFakturierte.Checked = True
                Case 4
                    rbAufgaben.Checked = True
                Case 5
                    rbBudget.Checked = True
            End Select

            ' Checking cbFakDat already checks rbFakturierte through its CheckedChanged handler,
            ' and AnzeigeAnpassen then keeps the box visible. A missing value does not equal 1, so
            ' the box stays unchecked.
            If key.GetValue("NachFakturaDatum") = 1 Then
                cbFakDat.Checked = True
                rbFakturierte.Checked = True
            Else
                cbFakDat.Checked = False
            End If

            ' Closing writes filled slots as strings and empty slots as 0. The implicit conversion
            ' turns the strings back into Integers, and a missing value becomes 0, which
            ' LstDefinition treats as an unused slot.
            intCode1 = key.GetValue("intCode1")
            intCode2 = key.GetValue("intCode2")
            intCode3 = key.GetValue("intCode3")
            intCode4 = key.GetValue("intCode4")

            key.Close()
            key = Nothing
        Else
' Reached both from the Else branch and from the On Error jump above.
ini:
            rbAlle.Checked = True
            cbFakDat.Checked = False
            intCode1 = 0
            intCode2 = 0
            intCode3 = 0
            intCode4 = 0
        End If

        If gRapportJahr = 0 Then
            txtRapZusatz.Visible = False
            lblRapZusatz.Visible = False
        Else
            lblRapZusatz.Text = gRapportZusatz
        End If



        ' This block settles the final state of lblRapZusatz and txtRapZusatz. A positive
        ' gRapportJahr shows both and puts gRapportZusatz in the label; zero or less hides both,
        ' regardless of what the block above set.
        If gRapportJahr > 0 Then
            lblRapZusatz.Text = gRapportZusatz
            lblRapZusatz.Visible = True
            txtRapZusatz.Visible = True
        Else
            lblRapZusatz.Visible = False
            txtRapZusatz.Visible = False
        End If


        PopulateAbteilungen()
        PopulateMitarbeiter()

        cmbVonMit.Text = gKurzz
        cmbBisMit.Text = gKurzz

        ' When nothing was saved or reading failed, all four codes are 0, and LstDefinition then
        ' puts every service in lbAll.
        LstDefinition(intCode1, intCode2, intCode3, intCode4)

        txtRapZusatz.Focus()


    End Sub

    ''' <summary>
    ''' Saves the form's choices under the key Load reads: the option number, up to four service
    ''' codes and the cbFakDat flag as 1 or 0.
    ''' </summary>
    Private Sub frmAusStuMit_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim intLeistungen As Integer
        Dim strLst As String = ""
        Dim strLstTemp() As String
        Dim intCodes(5) As String

        ' This numbering must stay in step with the Select Case in Load. With no option checked, 1
        ' is saved.
        If rbAlle.Checked = True Then
            intLeistungen = 1
        ElseIf rbOffene.Checked = True Then
            intLeistungen = 2
        ElseIf rbFakturierte.Checked = True Then
            intLeistungen = 3
        ElseIf rbAufgaben.Checked = True Then
            intLeistungen = 4
        ElseIf rbBudget.Checked = True Then
            intLeistungen = 5
        Else
            intLeistungen = 1
        End If

        Try
            ' Takes at most the first four items, and from each the text before the tab. That
            ' is the service code because LstDefinition builds items as code, tab,
            ' description.
            For i As Integer = 0 To lbSelected.Items.Count - 1
                If i = 4 Then
                    Exit For
                End If
                strLst = strLst & Split(CStr(lbSelected.Items(i)), vbTab)(0) & ","
            Next

            If strLst.Trim <> "" Then
                strLst = strLst.Substring(0, strLst.Length - 1)
            End If

            ' Slot 0 is set to 900000 and slots 1 to 4 take the chosen codes in list order; slot 5
            ' stays empty. Example: items with codes 12 and 15 give 900000, 12, 15, "", "", "".
            ' With an empty list nothing is assigned, so every slot stays Nothing.
            If strLst.Length > 0 Then
                strLstTemp = strLst.Split(","c)
                For i As Integer = 0 To intCodes.Length - 1
                    intCodes(i) = ""
                Next
                intCodes(0) = 900000

                For i As Integer = 0 To strLstTemp.Length - 1
                    If i = 4 Then
                        Exit For
                    End If
                    intCodes(i + 1) = strLstTemp(i)
                Next
            End If
        Catch
        End Try

        Dim key As RegistryKey
        key = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenStundenkontrolleMitarbeiter", True)
        key.SetValue("Leistungen", intLeistungen)
        ' For strings, both Nothing and "" compare equal to Nothing, so unused slots are written
        ' as 0, which Load and LstDefinition read as no code.
        If intCodes(1) = Nothing Then
            key.SetValue("intCode1", 0)
        Else
            key.SetValue("intCode1", intCodes(1))
        End If
        If intCodes(2) = Nothing Then
            key.SetValue("intCode2", 0)
        Else
            key.SetValue("intCode2", intCodes(2))
        End If
        If intCodes(3) = Nothing Then
            key.SetValue("intCode3", 0)
        Else
            key.SetValue("intCode3", intCodes(3))
        End If
        If intCodes(4) = Nothing Then
            key.SetValue("intCode4", 0)
        Else
            key.SetValue("intCode4", intCodes(4))
        End If
        If cbFakDat.Checked = True Then
            key.SetValue("NachFakturaDatum", 1)
        Else
            key.SetValue("NachFakturaDatum", 0)
        End If

        key.Close()
        key = Nothing
    End Sub

    ''' <summary>
    ''' Fills both employee combos with the firm's Kurzzeichen values in ascending order. When
    ''' gEigeneDaten is True, only rows whose trimmed value equals gKurzz are added, so the range
    ''' can only cover that employee.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        If myDatabase = "MSSQL" Then

            Dim connection As New System.Data.SqlClient.SqlConnection
            Dim command As New System.Data.SqlClient.SqlCommand
            Dim myReader As System.Data.SqlClient.SqlDataReader
            sqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma
            sqlString &= " ORDER BY Kurzzeichen"
            connection.ConnectionString = myConnectionString
            connection.Open()
            Try
                command.Connection = connection
                command.CommandText = sqlString
                myReader = command.ExecuteReader()
                ' Both combos are cleared only after the reader has opened. A failing query
                ' therefore leaves their previous entries in place and shows the error in a
                ' message box.
                cmbVonMit.Items.Clear()
                cmbBisMit.Items.Clear()
                While myReader.Read

                    If gEigeneDaten = True Then
                        If myReader.GetString(0).Trim = gKurzz Then
                            cmbVonMit.Items.Add(myReader.GetString(0))
                            cmbBisMit.Items.Add(myReader.GetString(0))
                        End If
                    Else
                        cmbVonMit.Items.Add(myReader.GetString(0))
                        cmbBisMit.Items.Add(myReader.GetString(0))
                    End If
                End While
                myReader.Close()
            Catch objExcp As Exception
                MsgBox(objExcp.Message)
            End Try
            connection.Close()

        ElseIf myDatabase = "Pervasive" Then
        End If

        ' The first entry is preselected in each non-empty combo; Load then replaces the text with
        ' gKurzz.
        If cmbVonMit.Items.Count > 0 Then
            cmbVonMit.SelectedIndex = 0
        End If
        If cmbBisMit.Items.Count > 0 Then
            cmbBisMit.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Splits the firm's services between lbSelected (the given codes) and lbAll (all others), both
    ''' ordered by LeistungenCode. A code of 0 marks an unused slot, and four zeros mean no
    ''' selection at all. btnDelAll_Click relies on that case to reset both lists.
    ''' </summary>
    Private Sub LstDefinition(ByVal intCode1 As Integer, ByVal intCode2 As Integer, ByVal intCode3 As Integer, ByVal intCode4 As Integer)

        If myDatabase = "MSSQL" Then

            Dim connection As New System.Data.SqlClient.SqlConnection
            Dim command As New System.Data.SqlClient.SqlCommand
            Dim myReader As System.Data.SqlClient.SqlDataReader

            Dim strJoin As String
            Dim strLst As String = ""

            ' Otherwise all four values go into the IN list, zeros included. Example: 12, 15, 0, 0
            ' gives "12,15,0,0", so lbSelected receives services 12 and 15 and the Not In query
            ' below gives lbAll every other service.
            If intCode1 = 0 And intCode2 = 0 And intCode3 = 0 And intCode4 = 0 Then
                strLst = ""
            Else
                strLst = CStr(intCode1) & "," & CStr(intCode2) & "," & CStr(intCode3) & "," & CStr(intCode4)
            End If

            If strLst <> "" Then
                sqlString = "Select LeistungenCode, Bezeichnung  From mLeistungen Where "
                sqlString &= "FirmaID = " & gFirma & " and LeistungenCode In (" & strLst & ") Order By LeistungenCode"
                connection.ConnectionString = myConnectionString
                connection.Open()
                Try
                    command.Connection = connection
                    command.CommandText = sqlString
                    myReader = command.ExecuteReader()
                    ' lbSelected is cleared only after the query has run, so an exception thrown
                    ' before this point keeps its old items.
                    lbSelected.Items.Clear()
                    While myReader.Read
                        ' Item text is the code, a tab and the description. Closing and btnOK read
                        ' the code back from the text before the tab, and both lists sort by this
                        ' text.
                        strJoin = CStr(myReader.GetInt32(0))
                        strJoin &= vbTab
                        strJoin &= myReader.GetString(1)
                        lbSelected.Items.Add(strJoin)
                    End While
                    myReader.Close()
                Catch objExcp As Exception
                    MsgBox(objExcp.Message)
                End Try
                connection.Close()

                ' The same list negated, so when both queries succeed, each service of the firm
                ' appears in one of the two lists.
                sqlString = "Select LeistungenCode, Bezeichnung From mLeistungen Where "
                sqlString &= "FirmaID = " & gFirma & " and LeistungenCode Not In (" & strLst & ") Order By LeistungenCode"
                connection.ConnectionString = myConnectionString
                connection.Open()
                Try
                    command.Connection = connection
                    command.CommandText = sqlString
                    myReader = command.ExecuteReader()
                    lbAll.Items.Clear()
                    While myReader.Read
                        strJoin = CStr(myReader.GetInt32(0))
                        strJoin &= vbTab
                        strJoin &= myReader.GetString(1)
                        lbAll.Items.Add(strJoin)
                    End While
                    myReader.Close()
                Catch objExcp As Exception
                    MsgBox(objExcp.Message)
                End Try
                connection.Close()
            Else
                ' No saved codes: lbSelected is emptied first and lbAll receives every service of
                ' the firm.
                lbSelected.Items.Clear()
                sqlString = "Select LeistungenCode, Bezeichnung From mLeistungen Where "
                sqlString &= "FirmaID = " & gFirma & " Order By LeistungenCode"
                connection.ConnectionString = myConnectionString
                connection.Open()
                Try
                    command.Connection = connection
                    command.CommandText = sqlString
                    myReader = command.ExecuteReader()
                    lbAll.Items.Clear()
                    While myReader.Read
                        strJoin = CStr(myReader.GetInt32(0))
                        strJoin &= vbTab
                        strJoin &= myReader.GetString(1)
                        lbAll.Items.Add(strJoin)
                    End While
                    myReader.Close()
                Catch objExcp As Exception
                    MsgBox(objExcp.Message)
                End Try
                connection.Close()
            End If

        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub

    ''' <summary>
    ''' Fills cmbAbteilung with the firm's department names in whatever order the query returns
    ''' them, skipping NULL names.
    ''' </summary>
    Private Sub PopulateAbteilungen()

        If myDatabase = "MSSQL" Then

            Dim strSQL As String = "SELECT AbteilungName from mAbteilung where FirmaId = " & gFirma
            Dim connection As New System.Data.SqlClient.SqlConnection
            Dim command As New System.Data.SqlClient.SqlCommand
            Dim myReader As System.Data.SqlClient.SqlDataReader

            connection.ConnectionString = myConnectionString
            connection.Open()

            Try
                command.Connection = connection
                command.CommandText = strSQL

                myReader = command.ExecuteReader()

                cmbAbteilung.Items.Clear()
                ' The blank first entry lets the user choose no department. btnOK_Click applies
                ' the department filter only when the combo text is not blank.
                cmbAbteilung.Items.Add("")
                While myReader.Read
                    If myReader.IsDBNull(0) = False Then
                        cmbAbteilung.Items.Add(myReader.GetString(0))
                    End If

                End While
            Catch objExcp As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & objExcp.Message)
            End Try
            connection.Close()

        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub

    ''' <summary>
    ''' Moves the selected items of lbAll into lbSelected. The selection is copied into an array
    ''' first, because removing items from lbAll changes its SelectedItems collection during the
    ''' loop.
    ''' </summary>
    Private Sub btnselone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelOne.Click
        If lbAll.SelectedIndices.Count > 0 And lbAll.SelectedItems.Count > 0 Then
            Dim objAr(lbAll.SelectedIndices.Count - 1) As Object
            Dim o As Object

            lbAll.SelectedItems.CopyTo(objAr, 0)
            For Each o In objAr
                ' Skips items that compare equal to Nothing; for strings this includes empty text.
                If Not o = Nothing Then
                    lbSelected.Items.Add(o)
                    lbAll.Items.Remove(o)
                    ' Sorting uses the item text, which starts with the code, so codes order as
                    ' text: "100" sorts before "20".
                    lbSelected.Sorted = True
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' The reverse of btnselone_Click: moves the selected lbSelected items back into lbAll. The
    ''' selection is copied first for the same reason, and lbAll stays sorted by text.
    ''' </summary>
    Private Sub btndelone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelOne.Click

        If lbSelected.SelectedIndices.Count > 0 And lbSelected.SelectedItems.Count > 0 Then
            Dim objAr(lbSelected.SelectedIndices.Count - 1) As Object
            Dim o As Object
            lbSelected.SelectedItems.CopyTo(objAr, 0)
            For Each o In objAr
                If Not o = Nothing Then
                    lbAll.Items.Add(o)
                    lbSelected.Items.Remove(o)
                    lbAll.Sorted = True
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Passing four zeros takes LstDefinition's no-selection path, so every service returns to
    ''' lbAll and lbSelected is emptied.
    ''' </summary>
    Private Sub btnDelAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelAll.Click
        LstDefinition(0, 0, 0, 0)
    End Sub

    Private Sub btnQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the report in four steps on one connection object, which is opened and closed again
    ''' for each step. First the employee range becomes MitarbeiterId values. Next lbSelected
    ''' becomes the intCodes slots, and a description is looked up for each slot. Last, the report
    ''' rows are loaded and everything is passed to frmAusStuMitRpt.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim command As New SqlClient.SqlCommand
        Dim strSQL As String = ""
        Dim strTitel1, strTitel2, strTitel3, strTitel4 As String
        Dim dAdapt As New SqlClient.SqlDataAdapter
        Dim dsAuswertung As New DataSet
        Dim Connection As New SqlClient.SqlConnection

        Dim intAbtID As Integer
        Dim strLstTemp() As String
        Dim strBericht As String
        Dim intCodes(5) As String
        Dim strLeistungC1 As String
        Dim strLeistungC2 As String
        Dim strLeistungC3 As String
        Dim strLeistungC4 As String
        Dim strLeistungC5 As String

        ' More than four chosen services are refused before any database work is done; the parsing
        ' loops below also stop after four items.
        If lbSelected.Items.Count > 4 Then
            MsgBox("Es können maximal 4 Leistungen ausgewählt werden!")
            Exit Sub
        Else
            Cursor.Current = Cursors.AppStarting

            Connection.ConnectionString = myConnectionString
            Connection.Open()

            'Auswahlkriterien
            strTitel4 = ""

            'Alle Mitarbeiter==========================================================================================
            Dim command2 As New SqlClient.SqlCommand
            ' The Kurzzeichen range includes both ends and is compared as text by the database.
            ' The ids of every employee whose Kurzzeichen sorts between the two combo values are
            ' collected.
            strSQL = "SELECT MitarbeiterId FROM mMitarbeiter "
            strSQL &= " WHERE Kurzzeichen >= @VonMit AND "
            strSQL &= " Kurzzeichen <= @BisMit AND FirmaId = " & gFirma

            ' AbteilungIdLesen turns the department name into an id. strTitel4 is still empty at
            ' this point, so the criteria line starts with "Auswahl: Abteilung = ".
            If cmbAbteilung.Text.Trim.Length > 0 Then
                intAbtID = AbteilungIdLesen(cmbAbteilung.Text)
                strSQL &= " AND AbteilungId =" & intAbtID
                If strTitel4.Length > 0 Then
                    strTitel4 = ", Abteilung = " & cmbAbteilung.Text
                Else
                    strTitel4 = "Auswahl: Abteilung = " & cmbAbteilung.Text
                End If
            End If

            Dim reader2 As SqlClient.SqlDataReader
            Dim strMA As String
            Try
                command2.CommandText = strSQL
                command2.Connection = Connection
                command2.CommandType = CommandType.Text
                command2.Parameters.AddWithValue("@VonMit", cmbVonMit.Text.Trim)
                command2.Parameters.AddWithValue("@BisMit", cmbBisMit.Text.Trim)
                reader2 = command2.ExecuteReader
                ' The ids are joined with commas and the trailing comma is cut; for example, 3, 7
                ' and 12 give "3,7,12". No match leaves strMA empty, which ends the method after
                ' the description lookups.
                strMA = ""
                Do While reader2.Read
                    If reader2.IsDBNull(0) = False Then
                        strMA &= reader2.GetInt32(0) & ","
                    End If
                Loop
                If strMA.Length > 0 Then
                    strMA = Strings.Left(strMA, strMA.Length - 1)
                End If
                command2.Dispose()
                reader2.Close()
                Connection.Close()
            Catch objExcp As Exception
                MsgBox("Fehler beim Einlesen der Mitarbeiter: " & objExcp.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                Connection.Close()
                Cursor.Current = Cursors.Default
                Exit Sub
            End Try

            ' Same parsing as in Closing, giving the same layout: slot 0 holds 900000 once at
            ' least one service is chosen, and slots 1 to 4 hold the chosen codes.
            Try
                Dim strLstTemp2 As String = ""
                For i As Integer = 0 To lbSelected.Items.Count - 1
                    If i = 4 Then
                        Exit For
                    End If
                    strLstTemp2 = strLstTemp2 & Split(CStr(lbSelected.Items(i)), vbTab)(0) & ","
                Next

                If strLstTemp2.Trim <> "" Then
                    strLstTemp2 = strLstTemp2.Substring(0, strLstTemp2.Length - 1)
                End If

                If strLstTemp2.Length > 0 Then
                    strLstTemp = strLstTemp2.Split(","c)
                    For i As Integer = 0 To intCodes.Length - 1
                        intCodes(i) = ""
                    Next
                    intCodes(0) = 900000

                    For i As Integer = 0 To strLstTemp.Length - 1
                        If i = 4 Then
                            Exit For
                        End If
                        intCodes(i + 1) = strLstTemp(i)
                    Next
                End If

            Catch
            End Try

            ' Each of the five slots gets its description from mLeistungen, with the slot value as
            ' @Code. A filled slot whose code has no row keeps "", while an empty or Nothing slot
            ' gets "leer". With no services chosen, all five become "leer".
            strLeistungC1 = ""
            If intCodes(0) <> Nothing Then
                Connection.Open()
                strSQL = "Select mLeistungen.Bezeichnung from mLeistungen where mLeistungen.LeistungenCode = @Code and mLeistungen.FirmaID = " & gFirma
                command.CommandText = strSQL
                command.Connection = Connection
                command.CommandType = CommandType.Text
                command.Parameters.Clear()
                command.Parameters.AddWithValue("@Code", intCodes(0))
                Dim reader1C1 As SqlClient.SqlDataReader
                reader1C1 = command.ExecuteReader
                ' When several rows match, the last one read supplies the description.
                Do While reader1C1.Read
                    strLeistungC1 = reader1C1(0)
                Loop
                reader1C1.Close()
                Connection.Close()
            Else
                strLeistungC1 = "leer"
            End If

            strLeistungC2 = ""
            If intCodes(1) <> Nothing Then
                Connection.Open()
                strSQL = "Select mLeistungen.Bezeichnung from mLeistungen where mLeistungen.LeistungenCode = @Code and mLeistungen.FirmaID = " & gFirma
                command.CommandText = strSQL
                command.Connection = Connection
                command.CommandType = CommandType.Text
                command.Parameters.Clear()
                command.Parameters.AddWithValue("@Code", intCodes(1))
                Dim reader1C2 As SqlClient.SqlDataReader
                reader1C2 = command.ExecuteReader
                Do While reader1C2.Read
                    strLeistungC2 = reader1C2(0)
                Loop
                reader1C2.Close()
                Connection.Close()
            Else
                strLeistungC2 = "leer"
            End If

            strLeistungC3 = ""
            If intCodes(2) <> Nothing Then
                Connection.Open()
                strSQL = "Select mLeistungen.Bezeichnung from mLeistungen where mLeistungen.LeistungenCode = @Code and mLeistungen.FirmaID = " & gFirma
                command.CommandText = strSQL
                command.Connection = Connection
                command.CommandType = CommandType.Text
                command.Parameters.Clear()
                command.Parameters.AddWithValue("@Code", intCodes(2))
                Dim reader1C3 As SqlClient.SqlDataReader
                reader1C3 = command.ExecuteReader
                Do While reader1C3.Read
                    strLeistungC3 = reader1C3(0)
                Loop
                reader1C3.Close()
                Connection.Close()
            Else
                strLeistungC3 = "leer"
            End If

            strLeistungC4 = ""
            If intCodes(3) <> Nothing Then
                Connection.Open()
                strSQL = "Select mLeistungen.Bezeichnung from mLeistungen where mLeistungen.LeistungenCode = @Code and mLeistungen.FirmaID = " & gFirma
                command.CommandText = strSQL
                command.Connection = Connection
                command.CommandType = CommandType.Text
                command.Parameters.Clear()
                command.Parameters.AddWithValue("@Code", intCodes(3))
                Dim reader1C4 As SqlClient.SqlDataReader
                reader1C4 = command.ExecuteReader
                Do While reader1C4.Read
                    strLeistungC4 = reader1C4(0)
                Loop
                reader1C4.Close()
                Connection.Close()
            Else
                strLeistungC4 = "leer"
            End If

            strLeistungC5 = ""
            If intCodes(4) <> Nothing Then
                Connection.Open()
                strSQL = "Select mLeistungen.Bezeichnung from mLeistungen where mLeistungen.LeistungenCode = @Code and mLeistungen.FirmaID = " & gFirma
                command.CommandText = strSQL
                command.Connection = Connection
                command.CommandType = CommandType.Text
                command.Parameters.Clear()
                command.Parameters.AddWithValue("@Code", intCodes(4))
                Dim reader1C5 As SqlClient.SqlDataReader
                reader1C5 = command.ExecuteReader
                Do While reader1C5.Read
                    strLeistungC5 = reader1C5(0)
                Loop
                reader1C5.Close()
                Connection.Close()
            Else
                strLeistungC5 = "leer"
            End If

            ' Tested only now, after the description lookups: an empty employee list shows a
            ' message and ends the method.
            If strMA = "" Then
                MsgBox("Keine Mitarbeiter zu diesen Kriterien gefunden!", MsgBoxStyle.Critical, "SIEMI")
                Exit Sub
            End If
            '=========================================================================================================================================

            Dim dAdapt2 As New SqlClient.SqlDataAdapter
            Dim dsAuswertung2 As New DataSet

            ' One row per report entry of the found employees, joined to its service code, the
            ' employee's Kurzzeichen and the name fields from mAdressen.
            strSQL = "SELECT mLeistungen.LeistungenCode, mLeistungen.LeistungenId, mRapporte.RapporteDatum, "
            strSQL &= "mRapporte.Anzahl, mRapporte.FakturenArt, mRapporte.LeistungenFaktor, "
            strSQL &= "mMitarbeiter.Kurzzeichen, mRapporte.RapporteId, mRapporte.MitarbeiterId, mAdressen.VorName, mAdressen.Name "
            strSQL &= "FROM  ((mRapporte INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId)  "
            strSQL &= "INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId) "
            strSQL &= "INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId "
            strSQL &= "WHERE mRapporte.MitarbeiterId in (" & strMA & ") "
            ' The option buttons choose the FakturenArt filter: rbAlle 0 or 1, rbOffene 0,
            ' rbFakturierte 1, rbAufgaben 8, rbBudget 9. No FakturenArt filter is added when none
            ' is checked.
            If rbAlle.Checked = True Then
                strSQL &= "AND mRapporte.MitarbeiterId in (" & strMA & ") "
                strSQL &= "AND (mrapporte.FakturenArt = 0 or mRapporte.FakturenArt = 1)"
            ElseIf rbOffene.Checked = True Then
                strSQL &= "AND mRapporte.MitarbeiterId in (" & strMA & ") "
                strSQL &= " and mrapporte.FakturenArt = 0"
            ElseIf rbFakturierte.Checked = True Then
                strSQL &= "AND mRapporte.MitarbeiterId in (" & strMA & ") "
                strSQL &= " and mrapporte.FakturenArt = 1"
            ElseIf rbAufgaben.Checked = True Then
                strSQL &= "AND mRapporte.MitarbeiterId in (" & strMA & ") "
                strSQL &= " and mrapporte.FakturenArt = 8"
            ElseIf rbBudget.Checked = True Then
                strSQL &= "AND mRapporte.MitarbeiterId in (" & strMA & ") "
                strSQL &= " and mrapporte.FakturenArt = 9"
            Else
                strSQL &= "AND mRapporte.MitarbeiterId in (" & strMA & ") "
            End If
            ' cbFakDat moves the date range from RapporteDatum to FakturenDatum and notes this in
            ' the criteria line. AnzeigeAnpassen lets the box be checked only together with
            ' rbFakturierte.
            If cbFakDat.Checked = True Then
                strSQL &= " and mrapporte.FakturenDatum >= @VonDat"
                strSQL &= " and mrapporte.FakturenDatum < @BisDat"
                If strTitel4.Length > 0 Then
                    strTitel4 &= ", Zeitbereich nach Fakturadatum"
                Else
                    strTitel4 &= "Auswahl: Zeitbereich nach Fakturadatum"
                End If
            Else
                strSQL &= " and mrapporte.RapporteDatum >= @VonDat"
                strSQL &= " and mrapporte.RapporteDatum < @BisDat"
            End If

            ' The command still carries @Code from the description lookups, so its parameters are
            ' cleared before the date parameters and @Jahr are added.
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@VonDat", CDate(dtpVonDat.Value).Date)
            ' Both dates keep only their date part, and the end date is moved to the following
            ' midnight and compared with <. A To date D therefore admits any time on D itself.
            command.Parameters.AddWithValue("@BisDat", CDate(dtpBisDat.Value).Date.AddDays(1))
            ' The year filter applies only when txtRapZusatz has text; the trimmed text is passed
            ' as @Jahr.
            If txtRapZusatz.Text.Trim.Length > 0 Then
                strSQL &= " and mrapporte.Jahr = @Jahr"
                command.Parameters.AddWithValue("@Jahr", txtRapZusatz.Text.Trim)
            End If


            strSQL &= " Order By mMitarbeiter.Kurzzeichen"
            command.CommandText = strSQL
            command.Connection = Connection
            command.CommandType = CommandType.Text
            Try
                ' Fill opens the closed connection itself and closes it again. The rows land in
                ' table StuKontrMa, which the checks below read as Tables(0).
                dAdapt.SelectCommand = command
                dAdapt.Fill(dsAuswertung, "StuKontrMa")
            Catch objExcp As Exception
                MsgBox("Fehler beim Einlesen der Rapporte :" & objExcp.Message)
                Exit Sub
            End Try
            Connection.Close()

            If rbAlle.Checked = True Then
                strTitel2 = "Auswertungen-Stundenkontrolle-Mitarbeiter"
                strTitel3 = " (Rapporte)"
            ElseIf rbOffene.Checked = True Then
                strTitel2 = "Auswertungen-Stundenkontrolle-Mitarbeiter"
                strTitel3 = " (offene Leistungen Rapporte)"
            ElseIf rbFakturierte.Checked = True Then
                strTitel2 = "Auswertungen-Stundenkontrolle-Mitarbeiter"
                strTitel3 = " (fakturierte Leistungen Rapporte)"
            ElseIf rbAufgaben.Checked = True Then
                strTitel2 = "Auswertungen-Stundenkontrolle-Mitarbeiter"
                strTitel3 = " (Aufgaben)"
            ElseIf rbBudget.Checked = True Then
                strTitel2 = "Auswertungen-Stundenkontrolle-Mitarbeiter"
                strTitel3 = " (Budget)"
            Else
                strTitel2 = "Auswertungen-Stundenkontrolle-Mitarbeiter"
                strTitel3 = " (Rapporte)"
            End If


            ' strTitel1 is the firm name plus the suffix for the chosen option. strTitel3 is then
            ' reused for the date range line, and strTitel2 is the same text in every branch.
            strTitel1 = gFirmaName & strTitel3
            strTitel3 = "Zeitbereich: " & dtpVonDat.Value & " - " & dtpBisDat.Value

            ' The value GetAuswertung returns for this file name becomes both part of the window
            ' caption and frmRpt.strBericht.
            strBericht = GetAuswertung("aus_st1.rpt")

            ' An empty result ends the method before the report form is created.
            If dsAuswertung.Tables(0).Rows.Count = 0 Then
                MsgBox("Keine Daten vorhanden!")
                Exit Sub
            End If

            If dsAuswertung.Tables(0).Rows.Count = 0 Then
                MsgBox("Keine Daten vorhanden!")
                Exit Sub
            End If

            Dim frmRpt As New frmAusStuMitRpt
            frmRpt.Text = "Auswertung: " & strBericht
            frmRpt.DsAuswertung = dsAuswertung
            frmRpt.strBericht = strBericht
            frmRpt.strZeile1 = strTitel1
            frmRpt.strZeile2 = strTitel2
            frmRpt.strZeile3 = strTitel3
            frmRpt.strKriterien = strTitel4
            ' lnv1 to lnv5 mirror intCodes slots 0 to 4: slot 0 is passed as the fixed 900000 and
            ' empty slots as "". lnv1B to lnv5B carry the matching descriptions or "leer".
            frmRpt.lnv1 = "900000"
            If intCodes(1) = Nothing Then
                frmRpt.lnv2 = ""
            Else
                frmRpt.lnv2 = intCodes(1)
            End If
            If intCodes(2) = Nothing Then
                frmRpt.lnv3 = ""
            Else
                frmRpt.lnv3 = intCodes(2)
            End If
            If intCodes(3) = Nothing Then
                frmRpt.lnv4 = ""
            Else
                frmRpt.lnv4 = intCodes(3)
            End If
            If intCodes(4) = Nothing Then
                frmRpt.lnv5 = ""
            Else
                frmRpt.lnv5 = intCodes(4)
            End If
            frmRpt.lnv1B = strLeistungC1
            frmRpt.lnv2B = strLeistungC2
            frmRpt.lnv3B = strLeistungC3
            frmRpt.lnv4B = strLeistungC4
            frmRpt.lnv5B = strLeistungC5

            ' Drucken is called in both cases, and bolDirekt tells the report form which mode it
            ' runs in. Only the non-direct path resets the cursor and shows the form.
            If cbDirekt.Checked = True Then
                frmRpt.bolDirekt = True
                frmRpt.Drucken()
            Else
                frmRpt.bolDirekt = False
                frmRpt.Drucken()

                Cursor.Current = Cursors.Default
                frmRpt.Show()
            End If

            dAdapt.Dispose()
            command.Dispose()
            Connection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Checking cbFakDat forces rbFakturierte on. Together with AnzeigeAnpassen, which clears
    ''' cbFakDat when another option is chosen, cbFakDat can only stay checked while rbFakturierte
    ''' is checked.
    ''' </summary>
    Private Sub cbFakDat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFakDat.CheckedChanged
        If cbFakDat.Checked = True Then
            rbFakturierte.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause; when called, it gives the To combo the same position as the From
    ''' combo.
    ''' </summary>
    Private Sub cmbVonMit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
    End Sub

    ''' <summary>
    ''' One handler for all five option buttons, so every change of the status option runs
    ''' AnzeigeAnpassen.
    ''' </summary>
    Private Sub rbAlle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFakturierte.CheckedChanged, rbOffene.CheckedChanged, rbAufgaben.CheckedChanged, rbBudget.CheckedChanged, rbAlle.CheckedChanged
        AnzeigeAnpassen()
    End Sub

    Private Sub AnzeigeAnpassen()
        If rbFakturierte.Checked = True Then
            cbFakDat.Visible = True
        Else
            cbFakDat.Visible = False
            cbFakDat.Checked = False
        End If
    End Sub

    Private Sub lbAll_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAll.MouseDown
        MouseIsDown = True
    End Sub

    Private Sub lbSelected_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSelected.MouseDown
        MouseIsDown = True
    End Sub

    ''' <summary>
    ''' Accepts a drag only when the text data holds a "|||" separator followed by the marker ausAll
    ''' or ausSel. Example: "12" &amp; vbTab &amp; "X|||ausAll" splits into two parts, the second
    ''' part matches and the effect is Move. Plain text without the separator gets None.
    ''' </summary>
    Private Sub lb_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbSelected.DragEnter, lbAll.DragEnter
        If e.Data.GetDataPresent(DataFormats.Text) = True Then
            Dim theText As String() = Split(CStr(e.Data.GetData(DataFormats.Text)), "|||")
            If theText.Length > 1 Then
                If theText(1) = "ausAll" Or theText(1) = "ausSel" Then
                    e.Effect = DragDropEffects.Move
                Else
                    e.Effect = DragDropEffects.None
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub lbSelected_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbSelected.DragDrop
    End Sub

    Private Sub lbAll_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbAll.DragDrop
    End Sub

    Private Sub lbAll_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAll.MouseMove
    End Sub

    Private Sub lbSelected_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSelected.MouseMove
    End Sub

    Private Sub lbAll_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAll.MouseUp
        MouseIsDown = False
    End Sub

    Private Sub lbSelected_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSelected.MouseUp
        MouseIsDown = False
    End Sub

    ''' <summary>
    ''' Double-clicking reuses the button handlers, moving the selected items to the other list.
    ''' </summary>
    Private Sub lbAll_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAll.DoubleClick
        btnselone_Click(sender, e)
    End Sub

    Private Sub lbSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSelected.DoubleClick
        btndelone_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Fills the printer combo with the installed printers and selects the global printer name.
    ''' When that name is empty, it is first set to the default printer of a new PrintDocument. If
    ''' the stored name is not installed, the default printer is stored and selected instead, and
    ''' failing that the first entry.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()

        Dim item As String

        ' Add list of installed printers found to the combo box.
        Dim prntdoc As PrintDocument = New PrintDocument

        If gDruckerSIEMI = "" Then
            gDruckerSIEMI = prntdoc.PrinterSettings.PrinterName
        End If

        ComboInstalledPrinters.Items.Clear()
        Dim i As Integer
        For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
            item = PrinterSettings.InstalledPrinters.Item(i)
            ComboInstalledPrinters.Items.Add(item)
            ' Search for the selected printer. If found, select it
            If item = gDruckerSIEMI Then
                ComboInstalledPrinters.SelectedIndex = i
            End If
        Next
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            gDruckerSIEMI = prntdoc.PrinterSettings.PrinterName
            Dim i2 As Integer
            For i2 = 0 To PrinterSettings.InstalledPrinters.Count - 1
                item = PrinterSettings.InstalledPrinters.Item(i2)
                ' Search for the default printer. If found, select it
                If item = gDruckerSIEMI Then
                    ComboInstalledPrinters.SelectedIndex = i2
                End If
            Next
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                ComboInstalledPrinters.SelectedIndex = 0
            End If
        End If


    End Sub

    ' Drucker wurde ausgewählt
    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        gDruckerSIEMI = ComboInstalledPrinters.Text.Trim
    End Sub

    ''' <summary>
    ''' Stores the trimmed printer name in the global setting that PopulateInstalledPrintersCombo
    ''' selects the next time it runs.
    ''' </summary>
    Private Sub ComboInstalledPrinters_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        gDruckerSIEMI = ComboInstalledPrinters.Text.Trim
    End Sub

    ''' <summary>
    ''' Validates the From employee on leaving. Empty text with entries present shows a message and
    ''' selects the first entry. Text matching no entry only shows a message, and a match rewrites
    ''' the text to the entry's DisplayText. intLastField is set in every case.
    ''' </summary>
    Private Sub cmbVonMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.Leave
        If cmbVonMit.Text = "" Then
            If cmbVonMit.Items.Count > 0 Then
                MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonMit.SelectedIndex = 0
            End If
        Else
            If cmbVonMit.SelectedIndex < 0 Then
                MsgBox("Von Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonMit.Text = cmbVonMit.Items(cmbVonMit.SelectedIndex).DisplayText
                cmbVonMit.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub


    ''' <summary>
    ''' Same checks as cmbVonMit_Leave, except that empty text copies the From combo's position, so
    ''' the range falls back to a single employee.
    ''' </summary>
    Private Sub cmbBisMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisMit.Leave
        If cmbBisMit.Text = "" Then
            If cmbBisMit.Items.Count > 0 Then
                MsgBox("Bitte bis Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
            End If
        Else
            If cmbBisMit.SelectedIndex < 0 Then
                MsgBox("Bis Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbBisMit.Text = cmbBisMit.Items(cmbBisMit.SelectedIndex).DisplayText
                cmbBisMit.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Empty text repopulates the list, which reselects the stored or default printer. Text
    ''' matching no entry shows a message and returns focus to the combo, and a match normalizes the
    ''' text to the entry's DisplayText.
    ''' </summary>
    Private Sub ComboInstalledPrinters_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.Leave
        If ComboInstalledPrinters.Text.Trim.Length = 0 Then
            PopulateInstalledPrintersCombo()
        ElseIf ComboInstalledPrinters.SelectedIndex < 0 Then
            If ComboInstalledPrinters.Items.Count >= 0 Then
                MsgBox("Drucker nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                Beep()
                ComboInstalledPrinters.Focus()
            End If
        Else
            ComboInstalledPrinters.Text = ComboInstalledPrinters.Items(ComboInstalledPrinters.SelectedIndex).DisplayText
        End If
        intLastField = sender.tabindex
    End Sub


    ''' <summary>
    ''' The date text is handled as a two-character day at position 0, a two-character month at 3
    ''' and a four-character year at 6; entering the field selects the day.
    ''' </summary>
    Private Sub dtpVonDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub

    Private Sub dtpVonDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave
        ' A value that is not a date falls back to gBeginnGeschaeftsJahr and keeps focus in the
        ' picker.
        If Not IsDate(dtpVonDat.Value) Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Moves the selection between segments after a key. Left on the day wraps to the year, and
    ''' Right at position 10, after the year, wraps to the day. For other keys, a caret at 2 with a
    ''' digit as the first character jumps to the month, and a caret at 5 with a digit as the fourth
    ''' character jumps to the year.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp
        If e.KeyCode = Keys.Left Then
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If dtpVonDat.SelectionStart = 10 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionLength = 4
            End If
        Else
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpVonDat.Text, 1, 1)) Then
                    dtpVonDat.SelectionStart = 3
                    dtpVonDat.SelectionLength = 2
                End If
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpVonDat.Text, 4, 1)) Then
                    dtpVonDat.SelectionStart = 6
                    dtpVonDat.SelectionLength = 4
                End If
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 4
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only the first click after focus comes from another field snaps the selection to a segment:
    ''' positions 0 to 2 select the day, 3 and 4 the month, 5 and beyond the year. Position 2 is
    ''' caught by the first test. Later clicks leave the caret where it is.
    ''' </summary>
    Private Sub dtpVonDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpVonDat.MouseClick
        If intLastField <> dtpVonDat.TabIndex Then
            If dtpVonDat.SelectionStart = 0 Or dtpVonDat.SelectionStart = 1 Or dtpVonDat.SelectionStart = 2 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 2 Or dtpVonDat.SelectionStart = 3 Or dtpVonDat.SelectionStart = 4 Then
                dtpVonDat.SelectionStart = 3
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart >= 5 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 4
            End If
            intLastField = dtpVonDat.TabIndex
        End If
    End Sub

    ''' <summary>
    ''' Same segment layout as dtpVonDat_Enter; entering the field selects the day.
    ''' </summary>
    Private Sub dtpBisDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    Private Sub dtpBisDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave
        ' A value that is not a date falls back to today, the value Load starts with.
        If Not IsDate(dtpBisDat.Value) Then
            dtpBisDat.Value = Date.Today
            dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Mirror of dtpVonDat_KeyUp for the To date, using the same segment positions.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpBisDat.KeyUp
        If e.KeyCode = Keys.Left Then
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If dtpBisDat.SelectionStart = 10 Then
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 6 Then
                dtpBisDat.SelectionLength = 4
            End If
        Else
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpBisDat.Text, 1, 1)) Then
                    dtpBisDat.SelectionStart = 3
                    dtpBisDat.SelectionLength = 2
                End If
            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpBisDat.Text, 4, 1)) Then
                    dtpBisDat.SelectionStart = 6
                    dtpBisDat.SelectionLength = 4
                End If
            ElseIf dtpBisDat.SelectionStart = 6 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirror of dtpVonDat_MouseClick. It also sets intLastField, so further clicks in this field
    ''' keep the caret.
    ''' </summary>
    Private Sub dtpBisDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpBisDat.MouseClick
        If intLastField <> dtpBisDat.TabIndex Then
            If dtpBisDat.SelectionStart = 0 Or dtpBisDat.SelectionStart = 1 Or dtpBisDat.SelectionStart = 2 Then
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 2 Or dtpBisDat.SelectionStart = 3 Or dtpBisDat.SelectionStart = 4 Then
                dtpBisDat.SelectionStart = 3
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart >= 5 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
            End If
            intLastField = dtpBisDat.TabIndex
        End If
    End Sub


    ''' <summary>
    ''' Selects the whole text when one of these controls enters edit mode, so typing replaces the
    ''' previous value. The members are reached through late binding on sender.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) _
   Handles cmbVonMit.AfterEnterEditMode, txtRapZusatz.AfterEnterEditMode, ComboInstalledPrinters.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub


    ''' <summary>
    ''' Records the tab index of controls without Leave logic of their own, so the date pickers'
    ''' click handling sees that focus came from elsewhere.
    ''' </summary>
    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRapZusatz.Leave, cbDirekt.Leave, GroupBox2.Leave, cbFakDat.Leave
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Blank text is allowed and means no department filter. Unknown text shows a message and keeps
    ''' focus in the combo, and a match is rewritten to the entry's DisplayText.
    ''' </summary>
    Private Sub cmbAbteilung_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAbteilung.Leave
        If cmbAbteilung.Text.Trim.Length > 0 Then
            If cmbAbteilung.SelectedIndex < 0 Then
                If cmbAbteilung.Items.Count >= 0 Then
                    MsgBox("Abteilung nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                    Beep()
                    cmbAbteilung.Focus()
                End If
            Else
                cmbAbteilung.Text = cmbAbteilung.Items(cmbAbteilung.SelectedIndex).DisplayText
            End If
        End If
        intLastField = sender.tabindex
    End Sub

End Class
