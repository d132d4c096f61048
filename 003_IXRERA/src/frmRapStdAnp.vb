' Lets the user change the hourly rate (AnsatzBetrag) on existing report rows in mRapporte,
' limited by ranges of projects, employees, service codes and report dates, plus a billing kind
' and an optional year. On load the form fills paired from/to combo boxes from mProjekte,
' mMitarbeiter and mLeistungen for the current firm (gFirma), and the default ranges span every
' entry. btnOK_Click turns each range back into a comma-separated list of IDs, selects the
' matching report IDs, then updates those rows one by one on a single connection. The other
' handlers keep the project code and number combos in step, validate entries on leave and move the
' selection across the segments of the date pickers; intLastField is shared between the leave and
' mouse-click handlers. Option Strict Off is what lets the shared handlers use SelectAll,
' SelectionStart and tabindex on an Object sender through late binding.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Public Class frmRapStdAnp
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Holds the text of the most recent lookup query; PopulateMitarbeiter writes it and
    ''' PopulateLeistungen reads and then overwrites it.
    ''' </summary>
    Private SQLString As String
    ''' <summary>
    ''' TabIndex of the last control the user left, or the date picker that last adjusted its
    ''' selection on a click; the MouseClick handlers compare against it so they only snap the
    ''' selection on the first click after arriving from elsewhere.
    ''' </summary>
    Private intLastField As Integer = 0

    ''' <summary>
    ''' Sets label texts from the project terms, then chooses whether project numbers take part. A
    ''' blue label marks which project key (number or code) is active, and btnOK_Click reads that
    ''' colour later. TabIndex 2/3 places the number combos early in the tab order, while 102/103
    ''' moves them to the end when they are not in use.
    ''' </summary>
    Private Sub frmRapStdAnp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblVonPro.Text = "von " & gProjektBezeichnungEZ
        lblBisPro.Text = "bis " & gProjektBezeichnungEZ
        lblVonProNr.Text = "von " & gProjektBezeichnungEW & "-Nr."
        lblBisProNr.Text = "bis " & gProjektBezeichnungEW & "-Nr."

        If gProjektNrAktiv = True Then
            cmbVonProNr.TabIndex = 2
            cmbBisProNr.TabIndex = 3
            lblVonProNr.Visible = True
            cmbVonProNr.Visible = True
            lblBisProNr.Visible = True
            cmbBisProNr.Visible = True
            lblVonProNr.ForeColor = Color.Blue
            cmbVonProNr.Focus()
        Else
            cmbVonProNr.TabIndex = 102
            cmbBisProNr.TabIndex = 103
            lblVonProNr.Visible = False
            cmbVonProNr.Visible = False
            lblBisProNr.Visible = False
            cmbBisProNr.Visible = False
            lblVonPro.ForeColor = Color.Blue
        End If

        ' The from-date starts at the beginning of the business year; the to-date keeps whatever
        ' value the designer gave it.
        dtpVonDat.Value = gBeginnGeschaeftsJahr

        ' With gRapportJahr = 0 the year field is hidden. btnOK_Click only adds the Jahr filter
        ' when txtRapZusatz holds text.
        If gRapportJahr = 0 Then
            txtRapZusatz.Visible = False
            lbRapZusatz.Visible = False
        Else
            lbRapZusatz.Text = gRapportZusatz
        End If

        ' The combos must be filled before the user interacts, because the Leave and
        ' SelectionChanged handlers index into their Items.
        PopulateVonProjekteCode()
        PopulateBisProjekteCode()
        PopulateMitarbeiter()
        PopulateLeistungen()

    End Sub

    Private Sub frmRapStdAnp_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing

    End Sub

    ''' <summary>
    ''' Loads all projects of the current firm into DsVonProjekt1 through SqlDataAdapter1. Both the
    ''' code combo and the number combo are bound to that one dataset, so a ProjekteId appears in
    ''' each list, and setVonProjekteCodeItem/setVonProjekteNummerItem rely on this. The first entry
    ''' is preselected so the from-range starts at the lowest row. Only SqlException is caught; any
    ''' other error propagates to the caller.
    ''' </summary>
    Public Sub PopulateVonProjekteCode()
        Dim strSQLString As String

        Try
            strSQLString = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            strSQLString = strSQLString & " FirmaId= " & CStr(gFirma)

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter1.SelectCommand.CommandText = strSQLString
            SqlDataAdapter1.SelectCommand.ExecuteReader()
            DsVonProjekt1.Clear()
            ' A DataAdapter's Fill opens a closed connection itself and closes it again
            ' afterwards, so the connection is closed here before the Fill call.
            SqlDataAdapter1.SelectCommand.Connection.Close()
            SqlDataAdapter1.Fill(DsVonProjekt1)
            cmbVonPro.DataSource = DsVonProjekt1
            cmbVonProNr.DataSource = DsVonProjekt1
            If cmbVonPro.Items.Count > 0 Then
                cmbVonPro.SelectedIndex = 0
                cmbVonProNr.SelectedIndex = 0
            End If
        Catch exc As SqlClient.SqlException
            SqlConnection1.Close()
            MsgBox("Fehler beim Einlesen der Projekte: " & exc.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors PopulateVonProjekteCode using SqlDataAdapter2 and DsBisProjekt1. The to-combos
    ''' select the last row instead of the first, so the default project range covers every project
    ''' returned.
    ''' </summary>
    Public Sub PopulateBisProjekteCode()
        Dim strSQLString As String

        Try
            strSQLString = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            strSQLString = strSQLString & " FirmaId= " & CStr(gFirma)

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter2.SelectCommand.CommandText = strSQLString
            SqlDataAdapter2.SelectCommand.ExecuteReader()
            DsBisProjekt1.Clear()
            SqlDataAdapter2.SelectCommand.Connection.Close()
            SqlDataAdapter2.Fill(DsBisProjekt1)
            cmbBisPro.DataSource = DsBisProjekt1
            cmbBisProNr.DataSource = DsBisProjekt1
            cmbBisPro.SelectedIndex = cmbBisPro.Items.Count - 1
            cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1

        Catch exc As SqlClient.SqlException
            SqlConnection1.Close()
            MsgBox("Fehler beim Einlesen der Projekte: " & exc.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
        End Try

    End Sub

    ''' <summary>
    ''' Fills both employee combos with the same Kurzzeichen list in ascending order. The from-combo
    ''' selects the first entry and the to-combo the last, so the default range spans all employees.
    ''' For the Pervasive setting nothing is loaded, and only the selection lines at the end run.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        If myDatabase = "MSSQL" Then
            Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection
            Dim cm As New SqlClient.SqlCommand
            Dim drMit As SqlClient.SqlDataReader

            SQLString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma
            SQLString += " ORDER BY Kurzzeichen asc"

            cn.ConnectionString = myConnectionString
            cn.Open()
            Try
                cm.Connection = cn
                cm.CommandText = SQLString
                drMit = cm.ExecuteReader

                cmbVonMit.Items.Clear()
                cmbBisMit.Items.Clear()

                ' Each short sign is added to both combos, so the two lists hold identical items
                ' with identical indexes.
                Do While drMit.Read
                    cmbVonMit.Items.Add(drMit.GetString(0))
                    cmbBisMit.Items.Add(drMit.GetString(0))
                Loop
                drMit.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            cn.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If
        If cmbVonMit.Items.Count > 0 Then cmbVonMit.SelectedIndex = 0
        cmbBisMit.SelectedIndex = cmbBisMit.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Builds each service entry as a six-digit zero-padded code, " - ", and the description. Code
    ''' 42 with description "Beratung" becomes "000042 - Beratung", and a NULL code becomes "000000
    ''' - ". btnOK_Click later reads the first six characters of this text back as the code. Line
    ''' counts the entries added so the to-combo can select the last one.
    ''' </summary>
    Private Sub PopulateLeistungen()
        Dim TmpOut As String
        Dim Line As Integer = 0

        If myDatabase = "MSSQL" Then
            Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection
            Dim cm, cm2 As New SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader

            cn.ConnectionString = myConnectionString
            cn.Open()
            cm.Connection = cn
            cm.CommandText = SQLString

            ' The query is ordered by LeistungenCode, so index 0 is the lowest code and index Line
            ' - 1 the highest; the default from/to selections depend on this order.
            SQLString = "SELECT LeistungenCode, Bezeichnung from mLeistungen where FirmaId = " & gFirma
            SQLString += " ORDER BY LeistungenCode asc"
            Try
                cm2.Connection = cn
                cm2.CommandText = SQLString
                dr = cm2.ExecuteReader
                cmbVonLst.Items.Clear()
                cmbBisLst.Items.Clear()

                Do While dr.Read()
                    If dr.IsDBNull(0) Then
                        TmpOut = "000000 - "
                    Else
                        TmpOut = dr.GetInt32(0).ToString("000000") & " - "
                    End If

                    If Not dr.IsDBNull(1) Then
                        TmpOut &= dr.GetString(1)
                    End If

                    If TmpOut.Trim.Length > 0 Then
                        cmbVonLst.Items.Add(TmpOut)
                        cmbBisLst.Items.Add(TmpOut)
                        Line += 1
                    End If
                Loop

                dr.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message)
            End Try
            cn.Close()
            ' Selection is set after the connection closes. The from-combo takes the first service
            ' and the to-combo the last one added.
            cmbVonLst.SelectedIndex = 0
            cmbBisLst.SelectedIndex = Line - 1
            Exit Sub
        ElseIf myDatabase = "Pervasive" Then

        End If


    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks for confirmation with a summary of every filter, then runs four queries in order on one
    ''' connection: employee IDs, project IDs, service IDs and the matching report IDs. After that
    ''' it updates AnsatzBetrag, UpdatedBy and UpdatedDate for each report. Any lookup error shows a
    ''' message and leaves the method; the Finally block still closes the connection.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim Msg As String

        Msg = "Wollen Sie den Stundenansatz von " & gLeitWaehrung & "  " & txtAnsatzAlt.Text & "  auf " & gLeitWaehrung & "  " & txtAnsatzNeu.Text & "  der " & vbNewLine

        ' The blue label decides whether the summary names the project-number range or the
        ' project-code range, matching the branch used for the project query below.
        If lblVonProNr.ForeColor = Color.Blue Then
            Msg &= gProjektBezeichnungMZ & "-Nr. " & cmbVonProNr.Text & " bis " & cmbBisProNr.Text & " und " & vbNewLine
        Else
            Msg &= gProjektBezeichnungMZ & " " & cmbVonPro.Text & " bis " & cmbBisPro.Text & " und " & vbNewLine
        End If

        Msg &= "Mitarbeiter  " & cmbVonMit.Text & "  bis  " & cmbBisMit.Text & "  im " & vbNewLine
        Msg &= "Zeitbereich  " & CStr(dtpVonDat.Value) & "  bis  " & CStr(dtpBisDat.Value) & vbNewLine
        Msg &= "der gewählten Leistungen anpassen?"

        ' Only Yes proceeds; any other answer leaves the data untouched.
        If MsgBox(Msg, MsgBoxStyle.YesNo, "NORRATIA Sicherheitsabfrage") = MsgBoxResult.Yes Then
            Dim cn As SqlClient.SqlConnection
            Dim cmd As SqlClient.SqlCommand
            Dim str, strMit, strPro, strLst As String
            Dim drMit, drPro, drLst, drRap As SqlClient.SqlDataReader
            Dim intVonLst As Integer
            Dim intBisLst As Integer
            Dim arrRapId() As Integer
            Dim intRealCount As Integer
            Dim strSQLupd As String

            System.Windows.Forms.Cursor.Current = Cursors.AppStarting

            cn = New SqlClient.SqlConnection
            cn.ConnectionString = myConnectionString
            ' The connection is opened before the Try, so the Finally that closes it covers
            ' everything from the first query on.
            cn.Open()
            Try

            ' This single command object is reused for every query and update. Each step resets
            ' CommandText and clears or re-adds its parameters before executing.
            cmd = New SqlClient.SqlCommand

            str = "SELECT MitarbeiterId FROM mMitarbeiter "
            str &= " WHERE Kurzzeichen >= @VonMit AND "
            str &= " Kurzzeichen <= @BisMit AND FirmaId = @FirmaId"
            ' Employees are matched by a string range on Kurzzeichen. Selecting "AB" to "CD"
            ' includes every short sign that sorts between them in the database collation, not
            ' only the ones shown in the combos.
            Try
                cmd.CommandText = str
                cmd.Connection = cn
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@VonMit", cmbVonMit.Text.Trim)
                cmd.Parameters.AddWithValue("@BisMit", cmbBisMit.Text.Trim)
                cmd.Parameters.AddWithValue("@FirmaId", gFirma)
                drMit = cmd.ExecuteReader
                strMit = ""
                Do While drMit.Read()
                    If Not drMit.IsDBNull(0) Then
                        strMit &= CStr(drMit.GetInt32(0)) & ","
                    End If
                Loop
                ' Drops the trailing comma, for example "3,7,12," becomes "3,7,12". If no employee
                ' matched, the string is empty, and Left with length -1 raises an
                ' ArgumentException; the Catch then reports it and the method ends.
                strMit = Microsoft.VisualBasic.Left(strMit, strMit.Length - 1)
                cmd.Dispose()
                drMit.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Mitarbeiter: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                Exit Sub
            End Try

            str = "SELECT ProjekteId FROM mProjekte "
            ' The number range is used only when project numbers are the active key and both
            ' number combos hold text. Otherwise the code range applies. Either way the firm
            ' filter and its parameter are appended after the branch.
            If lblVonProNr.ForeColor = Color.Blue And cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then
                str &= " WHERE ProjekteNummer >= @VonPro AND "
                str &= " ProjekteNummer <= @BisPro"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@VonPro", cmbVonProNr.Text.Trim)
                cmd.Parameters.AddWithValue("@BisPro", cmbBisProNr.Text.Trim)
            Else
                str &= " WHERE ProjekteCode >= @VonPro AND "
                str &= " ProjekteCode <= @BisPro"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@VonPro", cmbVonPro.Text.Trim)
                cmd.Parameters.AddWithValue("@BisPro", cmbBisPro.Text.Trim)
            End If
            str &= " AND FirmaId = @FirmaId"
            cmd.Parameters.AddWithValue("@FirmaId", gFirma)
            Try
                cmd.CommandText = str
                cmd.Connection = cn
                cmd.CommandType = CommandType.Text
                drPro = cmd.ExecuteReader
                strPro = ""
                Do While drPro.Read()
                    If Not drPro.IsDBNull(0) Then
                        strPro &= CStr(drPro.GetInt32(0)) & ","
                    End If
                Loop
                ' Same trailing-comma trim as for employees; an empty result ends the method
                ' through the Catch in the same way.
                strPro = Microsoft.VisualBasic.Left(strPro, strPro.Length - 1)
                cmd.Dispose()
                drPro.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                Exit Sub
            End Try

            ' Recovers the numeric service code from the first six characters of the entry text
            ' built in PopulateLeistungen: "000042 - Beratung" gives 42. With no selection the
            ' bound becomes 0.
            If cmbVonLst.SelectedIndex >= 0 Then
                intVonLst = CInt(Microsoft.VisualBasic.Left(cmbVonLst.Text, 6))
            Else
                intVonLst = 0
            End If
            If cmbBisLst.SelectedIndex >= 0 Then
                intBisLst = CInt(Microsoft.VisualBasic.Left(cmbBisLst.Text, 6))
            Else
                intBisLst = 0
            End If

            str = "SELECT LeistungenId FROM mLeistungen "
            ' Puts the smaller code first so a reversed selection still forms a valid range. From
            ' 120 and to 45 yields LeistungenCode >= 45 AND <= 120. Equal codes take the Else
            ' branch and give the same single-code range.
            If intVonLst < intBisLst Then
                str &= " WHERE LeistungenCode >= " & intVonLst & " AND "
                str &= " LeistungenCode <= " & intBisLst
            Else
                str &= " WHERE LeistungenCode >= " & intBisLst & " AND "
                str &= " LeistungenCode <= " & intVonLst
            End If
            ' The codes are integers, so they are concatenated directly; Parameters.Clear removes
            ' the project parameters still attached from the previous step.
            Try
                cmd.CommandText = str
                cmd.Connection = cn
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Clear()
                drLst = cmd.ExecuteReader
                strLst = ""
                Do While drLst.Read()
                    If Not drLst.IsDBNull(0) Then
                        strLst &= CStr(drLst.GetInt32(0)) & ","
                    End If
                Loop
                strLst = Microsoft.VisualBasic.Left(strLst, strLst.Length - 1)
                cmd.Dispose()
                drLst.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                Exit Sub
            End Try


            str = "select RapporteId from mRapporte where "
            ' The radio buttons choose the billing kind: open reports (0), tasks (8) or budget
            ' (9).
            If rbOffene.Checked = True Then
                str &= " FakturenArt = 0"
            ElseIf rbAufgaben.Checked = True Then
                str &= " FakturenArt = 8"
            ElseIf rbBudget.Checked = True Then
                str &= " FakturenArt = 9"
            End If

            ' Only rows whose current AnsatzBetrag equals the old rate are selected, so rows with
            ' another rate in the same ranges are left alone.
            str &= " and AnsatzBetrag= @AnsatzAlt"
            ' The three ID lists come from integer columns, so each one holds only digits and
            ' commas when it is spliced into the IN clause.
            str &= " and ProjekteId in (" & strPro & ")"
            str &= " and MitarbeiterId in (" & strMit & ")"
            str &= " and LeistungenId in (" & strLst & ")"

            cmd.Parameters.Clear()
            ' The old-rate text is passed through fncRemoveFormatControl before it is bound, and
            ' the new rate gets the same treatment before the update.
            cmd.Parameters.AddWithValue("@AnsatzAlt", fncRemoveFormatControl(txtAnsatzAlt.Text))
            If txtRapZusatz.Text.Trim.Length > 0 Then
                str &= " and Jahr = @Jahr"
                cmd.Parameters.AddWithValue("@Jahr", txtRapZusatz.Text.Trim)
            End If
            ' Both date bounds are inclusive and compare against the full DateTime values from the
            ' pickers, including any time part they carry.
            str &= " and (mRapporte.RapporteDatum >= @VonDat and mRapporte.RapporteDatum <= @BisDat) "
            cmd.Parameters.AddWithValue("@VonDat", dtpVonDat.Value)
            cmd.Parameters.AddWithValue("@BisDat", dtpBisDat.Value)
            intRealCount = 0
            ' Starts the array with one element at index 0. The array is kept one slot larger than
            ' the number of IDs read, so that spare slot always sits at index intRealCount.
            ReDim Preserve arrRapId(intRealCount)
            arrRapId(intRealCount) = 0

            Try
                cmd.CommandText = str
                cmd.Connection = cn
                cmd.CommandType = CommandType.Text
                drRap = cmd.ExecuteReader()
                Do While drRap.Read()
                    If Not drRap.IsDBNull(0) Then
                        ' Grows the array before storing, which keeps one unused trailing slot.
                        ' After reading IDs 5, 9 and 11 the array is (5, 9, 11, 0), intRealCount
                        ' is 3 and UBound is 3.
                        ReDim Preserve arrRapId(intRealCount + 1)
                        arrRapId(intRealCount) = CInt(drRap(0))
                        intRealCount += 1
                    End If
                Loop
                cmd.Dispose()
                drRap.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Rapporte: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                Exit Sub
            End Try

            'Update
            ' IsNothing is always False here because of the ReDim above, so intRealCount alone
            ' gates the update.
            If Not IsNothing(arrRapId) And intRealCount > 0 Then
                cmd.Parameters.Clear()
                ' The new rate and the timestamp are bound once before the loop. Every row gets
                ' the same UpdatedDate, and only CommandText changes on each pass.
                cmd.Parameters.AddWithValue("@AnsatzNeu", fncRemoveFormatControl(txtAnsatzNeu.Text))
                cmd.Parameters.AddWithValue("@UpdDate", DateTime.Now)
                ' The loop stops at UBound - 1 so the spare trailing slot is skipped. In the
                ' example above, indexes 0 to 2 are updated.
                For X As Integer = 0 To UBound(arrRapId) - 1
                    strSQLupd = "Update mRapporte set AnsatzBetrag = @AnsatzNeu, "
                    ' gUserId is concatenated into the statement text, while the rate and date
                    ' travel as parameters.
                    strSQLupd &= " UpdatedBy = " & gUserId & ","
                    strSQLupd &= " UpdatedDate = @UpdDate"
                    strSQLupd &= " Where RapporteId =" & CStr(arrRapId(X))
                    Try
                        cmd.CommandText = strSQLupd
                        cmd.Connection = cn
                        cmd.CommandType = CommandType.Text
                        ' Each row is updated in its own statement with no surrounding
                        ' transaction. If one update fails, the rows already changed stay changed
                        ' and the remaining rows are not processed.
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Fehler beim Anpassen der Rapporte: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                        Exit Sub
                    End Try
                    cmd.Dispose()
                Next
                MsgBox("Stundenansätze angepasst!", MsgBoxStyle.Information, "NORRATIA!")
            Else
                MsgBox("Es wurden keine Stundenansätze angepasst!", MsgBoxStyle.Information, "NORRATIA")
            End If
            Finally
                cn.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Acts only when the combo has focus, so selection changes made by code (including the ones
    ''' below) do not trigger this handler again. It matches the number combo to the chosen project,
    ''' then moves both to-combos to the same index, which narrows the range to that single project.
    ''' </summary>
    Private Sub cmbVonPro_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonPro.SelectionChanged
        If cmbVonPro.Focused Then
            Call setVonProjekteNummerItem()
            cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as cmbVonPro_SelectionChanged, but driven from the number combo: the code combo
    ''' is matched first, then both to-combos follow.
    ''' </summary>
    Private Sub cmbVonProNr_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonProNr.SelectionChanged
        If cmbVonProNr.Focused Then
            Call setVonProjekteCodeItem()
            cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Changing the to-project only re-syncs its number partner; the from-range is left unchanged.
    ''' </summary>
    Private Sub cmbBisPro_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisPro.SelectionChanged
        If cmbBisPro.Focused Then
            Call setBisProjekteNummerItem()
        End If
    End Sub

    Private Sub cmbBisProNr_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisProNr.SelectionChanged
        If cmbBisProNr.Focused Then
            Call setbisProjekteCodeItem()
        End If
    End Sub

    ''' <summary>
    ''' Selects all text when one of these fields is entered. dtpVonDat and dtpBisDat also have
    ''' their own Enter handlers that set a narrower segment selection.
    ''' </summary>
    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnsatzAlt.Enter, _
        dtpVonDat.Enter, txtAnsatzNeu.Enter, dtpBisDat.Enter

        sender.SelectAll()

    End Sub

    ''' <summary>
    ''' Records the TabIndex of the field being left, so the date pickers' MouseClick handlers can
    ''' tell whether a click is the first one after arriving from another field.
    ''' </summary>
    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRapZusatz.Leave, _
        txtAnsatzAlt.Leave, dtpVonDat.Leave, txtAnsatzNeu.Leave, dtpBisDat.Leave

        intLastField = sender.tabindex

    End Sub
    ''' <summary>
    ''' Clicking the code label makes project codes the active key. The number combos move to the
    ''' end of the tab order, and btnOK_Click then filters by code range.
    ''' </summary>
    Private Sub lblVonPro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVonPro.Click
        If lblVonPro.ForeColor = SystemColors.ControlText Then
            lblVonPro.ForeColor = Color.Blue
            lblVonProNr.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 102
            cmbBisProNr.TabIndex = 103
        End If
    End Sub
    ''' <summary>
    ''' Clicking the number label makes project numbers the active key and restores the number
    ''' combos to the front of the tab order.
    ''' </summary>
    Private Sub lblVonProNr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVonProNr.Click
        If lblVonProNr.ForeColor = SystemColors.ControlText Then
            lblVonProNr.ForeColor = Color.Blue
            lblVonPro.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 2
            cmbBisProNr.TabIndex = 3
        End If
    End Sub

    ''' <summary>
    ''' Empty text with items present shows a message and resets to the first project. Text that
    ''' matches no item only shows a message. A matched item has its text normalised to the item's
    ''' DisplayText.
    ''' </summary>
    Private Sub cmbVonPro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonPro.Leave
        If cmbVonPro.Text = "" Then
            If cmbVonPro.Items.Count > 0 Then
                MsgBox("Bitte von " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "NORRATIA")
                cmbVonPro.SelectedIndex = 0
            End If
        Else
            If cmbVonPro.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
            Else
                cmbVonPro.Text = cmbVonPro.Items(cmbVonPro.SelectedIndex).DisplayText
                cmbVonPro.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' An empty or unknown to-project falls back to the index currently selected in the from-combo,
    ''' which makes the range a single project.
    ''' </summary>
    Private Sub cmbBisPro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisPro.Leave
        If cmbBisPro.Text = "" Then
            If cmbBisPro.Items.Count > 0 Then
                MsgBox("Bitte bis " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "NORRATIA")
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            End If
        Else
            If cmbBisPro.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            Else
                cmbBisPro.Text = cmbBisPro.Items(cmbBisPro.SelectedIndex).DisplayText
                cmbBisPro.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' With text that matches nothing, only a message appears. With empty text and no selection,
    ''' the first number is chosen if the list has any items.
    ''' </summary>
    Private Sub cmbVonProNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonProNr.Leave
        If cmbVonProNr.Text.Length > 0 Then
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
            Else
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        Else
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                If cmbVonProNr.Items.Count > 0 Then
                    cmbVonProNr.SelectedIndex = 0
                End If
            Else
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' With empty text and no selection, this falls back to the last number, which restores the
    ''' full-range default.
    ''' </summary>
    Private Sub cmbBisProNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisProNr.Leave
        If cmbBisProNr.Text.Length > 0 Then
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                cmbBisProNr.SelectedIndex = cmbBisProNr.SelectedIndex
            Else
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        Else
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                If cmbBisProNr.Items.Count > 0 Then
                    cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
                End If
            Else
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        End If
        intLastField = sender.tabindex

    End Sub
    ''' <summary>
    ''' Same validation pattern as the project combos: an empty from-employee resets to the first
    ''' short sign.
    ''' </summary>
    Private Sub cmbVonMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.Leave
        If cmbVonMit.Text = "" Then
            If cmbVonMit.Items.Count > 0 Then
                MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.Critical, "NORRATIA")
                cmbVonMit.SelectedIndex = 0
            End If
        Else
            If cmbVonMit.SelectedIndex < 0 Then
                MsgBox("Von Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
            Else
                cmbVonMit.Text = cmbVonMit.Items(cmbVonMit.SelectedIndex).DisplayText
                cmbVonMit.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' An empty to-employee copies the from-employee's index, narrowing the range to one employee.
    ''' </summary>
    Private Sub cmbBisMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisMit.Leave
        If cmbBisMit.Text = "" Then
            If cmbBisMit.Items.Count > 0 Then
                MsgBox("Bitte bis Mitarbeiter wählen!", MsgBoxStyle.Critical, "NORRATIA")
                cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
            End If
        Else
            If cmbBisMit.SelectedIndex < 0 Then
                MsgBox("Bis Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
            Else
                cmbBisMit.Text = cmbBisMit.Items(cmbBisMit.SelectedIndex).DisplayText
                cmbBisMit.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' An empty from-service resets to the lowest code (index 0).
    ''' </summary>
    Private Sub cmbVonLst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonLst.Leave
        If cmbVonLst.Text = "" Then
            If cmbVonLst.Items.Count > 0 Then
                MsgBox("Bitte von Leistungscode wählen!", MsgBoxStyle.Critical, "NORRATIA")
                cmbVonLst.SelectedIndex = 0
            End If
        Else
            If cmbVonLst.SelectedIndex < 0 Then
                MsgBox("Von Leistungscode nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
            Else
                cmbVonLst.Text = cmbVonLst.Items(cmbVonLst.SelectedIndex).DisplayText
                cmbVonLst.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' An empty to-service resets to the highest code (last index).
    ''' </summary>
    Private Sub cmbBisLst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisLst.Leave
        If cmbBisLst.Text = "" Then
            If cmbBisLst.Items.Count > 0 Then
                MsgBox("Bitte bis Leistungscode wählen!", MsgBoxStyle.Critical, "NORRATIA")
                cmbBisLst.SelectedIndex = cmbBisLst.Items.Count - 1
            End If
        Else
            If cmbBisLst.SelectedIndex < 0 Then
                MsgBox("Bis Leistungscode nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
            Else
                cmbBisLst.Text = cmbBisLst.Items(cmbBisLst.SelectedIndex).DisplayText
                cmbBisLst.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' The offsets used in these handlers assume a ten-character display: two-character segments at
    ''' 0 and 3, and a four-character segment at 6. Entering selects the first segment.
    ''' </summary>
    Private Sub dtpVonDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' A value that is not a date resets to the business-year start, and focus returns to the
    ''' picker.
    ''' </summary>
    Private Sub dtpVonDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave
        If Not IsDate(dtpVonDat.Value) Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Left arrow from the first segment wraps to the last segment; Right arrow from position 10
    ''' wraps to the first. For other keys, typing that moves the caret to 2 or 5 jumps to the next
    ''' segment once the first character of the current segment is numeric.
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
    ''' Only the first click after arriving from another field snaps to a segment. Caret 0–2 selects
    ''' the first segment, 3–4 the second, and 5 or more the third. Storing this picker's TabIndex
    ''' afterwards leaves later clicks in the field alone.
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
    Private Sub dtpBisDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' Mirrors dtpVonDat_Leave, but an invalid to-date resets to today instead of the business-year
    ''' start.
    ''' </summary>
    Private Sub dtpBisDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave
        If Not IsDate(dtpBisDat.Value) Then
            dtpBisDat.Value = Date.Today
            dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Same segment navigation as dtpVonDat_KeyUp, applied to the to-date picker.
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
    ''' Same first-click segment snapping as dtpVonDat_MouseClick, applied to the to-date picker.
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
    ''' When any of these combos or the year field enters edit mode, its whole text is selected, so
    ''' typing replaces the entry.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, cmbVonPro.AfterEnterEditMode, cmbBisPro.AfterEnterEditMode, cmbVonProNr.AfterEnterEditMode, cmbBisProNr.AfterEnterEditMode, cmbVonLst.AfterEnterEditMode, cmbBisLst.AfterEnterEditMode, txtRapZusatz.AfterEnterEditMode
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub
    Private Sub txtAnsatzAlt_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtAnsatzAlt.MouseClick, txtAnsatzNeu.MouseClick
        sender.selectall()
    End Sub

    ''' <summary>
    ''' Scans cmbVonPro's items until one has the same DataValue as the selected number item, then
    ''' selects it. The loop has no upper bound, so it depends on both combos being filled from
    ''' DsVonProjekt1, where each project appears in both lists.
    ''' </summary>
    Private Sub setVonProjekteCodeItem()
        Dim intProjekteId As Integer = CInt(cmbVonProNr.SelectedItem.DataValue)
        Dim i As Integer = 0
        While cmbVonPro.Items(i).DataValue <> intProjekteId
            i = i + 1
        End While
        cmbVonPro.SelectedItem = cmbVonPro.Items(i)
    End Sub

    ''' <summary>
    ''' Reverse direction: finds the number item whose DataValue equals the selected code item's
    ''' value and selects it.
    ''' </summary>
    Private Sub setVonProjekteNummerItem()
        Dim intProjekteId As Integer = CInt(cmbVonPro.SelectedItem.DataValue)
        Dim i As Integer = 0
        While cmbVonProNr.Items(i).DataValue <> intProjekteId
            i = i + 1
        End While
        cmbVonProNr.SelectedItem = cmbVonProNr.Items(i)
    End Sub

    ''' <summary>
    ''' To-range counterpart of setVonProjekteCodeItem, searching cmbBisPro, which shares
    ''' DsBisProjekt1 with cmbBisProNr.
    ''' </summary>
    Private Sub setbisProjekteCodeItem()
        Dim intProjekteId As Integer = CInt(cmbBisProNr.SelectedItem.DataValue)
        Dim i As Integer = 0
        While cmbBisPro.Items(i).DataValue <> intProjekteId
            i = i + 1
        End While
        cmbBisPro.SelectedItem = cmbBisPro.Items(i)
    End Sub

    ''' <summary>
    ''' To-range counterpart of setVonProjekteNummerItem: the number item with the same DataValue as
    ''' the selected code item is selected.
    ''' </summary>
    Private Sub setBisProjekteNummerItem()
        Dim intProjekteId As Integer = CInt(cmbBisPro.SelectedItem.DataValue)
        Dim i As Integer = 0
        While cmbBisProNr.Items(i).DataValue <> intProjekteId
            i = i + 1
        End While
        cmbBisProNr.SelectedItem = cmbBisProNr.Items(i)
    End Sub

End Class
