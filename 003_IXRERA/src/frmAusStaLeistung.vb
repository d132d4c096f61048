' Lets the user pick a range of service codes, a list style and whether blocked entries are left
' out, then loads the matching mLeistungen rows into a DataSet and hands them to
' frmAusStaLeistungRpt for printing or preview. On load, the list style and blocked flag come from
' the current user's registry key, and the Closing handler writes them back, so both handlers must
' use the same value names and the same 1/2/3 style mapping. PopulateLeistungen fills both range
' combos with identical "code - text" entries, and btnOK_Click later cuts the code back out of the
' chosen text. The printer combo keeps the shared gDruckerSIEMI in step with its selection.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports Infragistics.Win

Public Class frmAusStaLeistung

    ''' <summary>
    ''' Holds the query built by PopulateLeistungen; btnOK_Click declares a local of the same name
    ''' that hides this field.
    ''' </summary>
    Private SqlString As String

    Private Sub frmAusStaLeistung_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Liste As Short
        Dim rkSIEMI As RegistryKey = Nothing

        Call PopulateInstalledPrintersCombo()

        ' The stored values are read only when funcRegistry returns True; otherwise execution
        ' falls through to RegistryError, which sets the defaults.
        If funcRegistry("CurrentUser", "AuswertungenStammdatenLeistungen", "Liste", "IXRERA") Then

            rkSIEMI = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenStammdatenLeistungen", True)

            ' Any error while reading the values jumps to RegistryError, so a missing or
            ' unreadable value gives the overview style with blocked entries included.
            On Error GoTo RegistryError
            Liste = rkSIEMI.GetValue("Liste")
            ' A stored value outside 1 to 3 leaves every radio button as the designer set it.
            Select Case Liste
                Case 1
                    rbUeber.Checked = True
                Case 2
                    rbDetail.Checked = True
                Case 3
                    rbStdAnsaetze.Checked = True
            End Select

            ' A stored 1 means blocked entries are excluded from the report (see the A.Gesperrt =
            ' 0 filter in btnOK_Click).
            If (rkSIEMI.GetValue("Gesperrt")) = 1 Then
                cbGesperrt.Checked = True
            Else
                cbGesperrt.Checked = False
            End If
            rkSIEMI.Close()
            rkSIEMI = Nothing
            ' Skips the default block so the values just read are not overwritten.
            GoTo RegistryDone
        End If
RegistryError:
        If rkSIEMI IsNot Nothing Then rkSIEMI.Close()
        rbUeber.Checked = True
        cbGesperrt.Checked = False
RegistryDone:
        ' The range combos are filled after the registry step on both paths, so a registry error
        ' never prevents the lists from loading.
        Call PopulateLeistungen()

        cmbVonLst.Focus()
    End Sub

    Private Sub frmAusStaLeistung_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim Liste As Integer

        ' Maps the radio buttons to the same codes that the Load handler expects: overview 1,
        ' detail 2, standard rates 3.
        If rbUeber.Checked = True Then
            Liste = 1
        ElseIf rbDetail.Checked = True Then
            Liste = 2
        ElseIf rbStdAnsaetze.Checked = True Then
            Liste = 3
        End If

        ' The values are written on every close, whichever button closed the form, so the next
        ' Load restores the last choice.
        Dim rkSIEMI As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenStammdatenLeistungen", True)
        rkSIEMI.SetValue("Liste", Liste)

        If cbGesperrt.Checked = True Then
            rkSIEMI.SetValue("Gesperrt", 1)
        Else
            rkSIEMI.SetValue("Gesperrt", 0)
        End If

        rkSIEMI.Close()
        rkSIEMI = Nothing
    End Sub

    Private Sub PopulateLeistungen()

        Dim i As Integer = 0
        Dim Leistung As String

        ' The combos are filled only when myDatabase is "MSSQL"; for any other value they stay
        ' empty.
        If (myDatabase = "MSSQL") Then
            '^^^^^^^^^^^^^^^^^^^^^^^^^ für MS-SQL
            Dim SQLConn As New SqlConnection
            Dim cmd As New SqlCommand
            Dim dr As SqlDataReader

            SQLConn.ConnectionString = myConnectionString
            SQLConn.Open()
            SqlString = "SELECT LeistungenCode, Bezeichnung from mLeistungen where FirmaId = @FirmaId"
            SqlString += " order by LeistungenCode ASC "

            Try
                cmd.Connection = SQLConn
                cmd.CommandText = SqlString
                cmd.Parameters.AddWithValue("@FirmaId", gFirma)
                dr = cmd.ExecuteReader
                cmbVonLst.Items.Clear()
                cmbBisLst.Items.Clear()
                ' Each row becomes "code - text", for example code 42 with text Beratung gives "42
                ' - Beratung"; a null code gives "000000 - " and a null text leaves just the code
                ' and dash.
                Do While dr.Read
                    If dr.IsDBNull(0) Then
                        Leistung = "000000" & " - "
                    Else
                        Leistung = dr.GetInt32(0) & " - "
                    End If
                    If Not dr.IsDBNull(1) Then
                        Leistung += dr.GetString(1)
                    End If
                    If Leistung.Trim.Length > 0 Then
                        ' Both combos receive the same entries in the same order, so an index
                        ' means the same service in either list.
                        cmbVonLst.Items.Add(Leistung)
                        cmbBisLst.Items.Add(Leistung)
                        ' i counts the added entries, so i - 1 below is the index of the last one.
                        i += 1
                    End If
                Loop
                dr.Close()
            Catch ex As Exception
                ' On a read error the entries added so far stay in the combos and the connection
                ' is still closed after the Try.
                MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message)
            End Try
            SQLConn.Close()
            cmbVonLst.SelectedIndex = 0 'default ersten Eintrag wählen
            ' Preselecting first and last makes the default range cover every service code of the
            ' company.
            cmbBisLst.SelectedIndex = i - 1 'default letzten Eintrag wählen

        ElseIf (myDatabase = "Pervasive") Then

        End If

    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' The cursor is only set back to the default on the preview path.
        Cursor.Current = Cursors.AppStarting

        Dim SQLDaten As SqlClient.SqlDataAdapter = New SqlDataAdapter

        Dim objdsDruck As New DataSet
        Dim myConn As SqlClient.SqlConnection = New SqlConnection
        Dim SqlString As String
        Dim myCmd As SqlCommand
        Dim text1 As String
        Dim text2 As String
        Dim Firmenzusatz As String = ""
        Dim strKriterien As String
        Dim strBericht As String
        Dim rpt As frmAusStaLeistungRpt

        '--- Auswahlkriterien ------------------------------
        strKriterien = ""
        ' strKriterien is still empty here, so a narrowed range always produces "Auswahl:
        ' Leistungenauswahl eingeschränkt"; the blocked filter below then appends with a comma.
        If cmbVonLst.SelectedIndex <> 0 Or cmbBisLst.SelectedIndex <> cmbBisLst.Items.Count - 1 Then   'alle ausser erste und letzte Leistung
            If strKriterien.Length > 0 Then
                strKriterien += ", Leistungenauswahl eingeschränkt"
            Else
                strKriterien += "Auswahl: " & "Leistungenauswahl eingeschränkt"
            End If
        End If
        '----------------------------------------------------------
        myConn.ConnectionString = myConnectionString
        myConn.Open()

        ' Only the standard-rates style also selects the eight StundenAnsatz columns and
        ' StundenAnsatzNr, which the third report layout uses.
        If rbStdAnsaetze.Checked Then
            SqlString = "SELECT A.LeistungenId, A.LeistungenCode, A.Bezeichnung,A.Gruppe,A.Einheit,A.FibuKonto,A.Faktor, A.Intern,A.Kostenart,A.Kostenstelle,A.Deutsch,A.Franzoesisch,A.Italienisch,A.Englisch,A.Gesperrt, B.MWSTCode, "
            SqlString += " A.StundenAnsatz1, A.StundenAnsatz2, A.StundenAnsatz3, A.StundenAnsatz4, A.StundenAnsatz5, A.StundenAnsatz6, A.StundenAnsatz7, A.StundenAnsatz8, A.StundenAnsatzNr FROM mLeistungen A Left Outer Join dMWST B on A.MwstId=B.MwstId "
        Else
            SqlString = "SELECT A.LeistungenId, A.LeistungenCode, A.Bezeichnung,A.Gruppe,A.Einheit,A.FibuKonto,A.Faktor, A.Intern,A.Kostenart,A.Kostenstelle,A.Deutsch,A.Franzoesisch,A.Italienisch,A.Englisch,A.Gesperrt, B.MWSTCode FROM mLeistungen A Left Outer Join dMWST B on A.MwstId=B.MwstId "
        End If
        SqlString += " WHERE(A.FirmaId = @FirmaId)"
        ' Both range limits are inclusive, so choosing the same entry in both combos selects just
        ' that code.
        SqlString += " and ((A.LeistungenCode >= @VonCode) and (A.LeistungenCode <= @BisCode)) "

        ' With the box checked, rows with A.Gesperrt other than 0 are excluded; together with a
        ' narrowed range the text reads "Auswahl: Leistungenauswahl eingeschränkt, ohne gesperrte
        ' Leistungen".
        If cbGesperrt.Checked Then
            SqlString += " and A.Gesperrt = 0"

            '--- Auswahlkriterien ------------------------------
            If strKriterien.Length > 0 Then
                strKriterien += ", ohne gesperrte Leistungen"
            Else
                strKriterien += "Auswahl: " & "ohne gesperrte Leistungen"
            End If
            '----------------------------------------------------------

        End If
        SqlString += " order by A.LeistungenCode "

        myCmd = New SqlCommand
        myCmd.CommandText = SqlString
        myCmd.Connection = myConn
        myCmd.CommandType = CommandType.Text
        myCmd.Parameters.AddWithValue("@FirmaId", gFirma)
        ' Takes the code before the first space within the first six characters of the entry
        ' built in PopulateLeistungen.
        myCmd.Parameters.AddWithValue("@VonCode", Microsoft.VisualBasic.Left(cmbVonLst.Text, 6).Split(" "c)(0))
        ' Example: "42 - Beratung" gives Left 6 = "42 - B", and splitting at spaces yields "42".
        myCmd.Parameters.AddWithValue("@BisCode", Microsoft.VisualBasic.Left(cmbBisLst.Text, 6).Split(" "c)(0))

        Try
            SQLDaten.SelectCommand = myCmd
            ' Fill creates the "LeistDruck" table as the first table of the new DataSet, which is
            ' why Tables(0) is checked below.
            SQLDaten.Fill(objdsDruck, "LeistDruck")

        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Mitarbeiter :" & ex.Message)
            myConn.Close()
            SQLDaten.Dispose()
            myCmd.Dispose()
            Exit Sub
        End Try
        myConn.Close()

        '---Text Bericht ----------------------------------------
        text1 = gFirmaName & Firmenzusatz
        text2 = ""

        strBericht = ""
        ' The chosen radio button picks the report file and the second heading line; the heading
        ' ends with the button's own caption.
        If rbUeber.Checked Then
            strBericht = GetAuswertung("lei_dr1.rpt")
            text2 = "Auswertungen-Stammdaten-Leistungen-" & rbUeber.Text
        ElseIf rbDetail.Checked Then
            strBericht = GetAuswertung("lei_dr2.rpt")
            text2 = "Auswertungen-Stammdaten-Leistungen-" & rbDetail.Text
        ElseIf rbStdAnsaetze.Checked Then
            strBericht = GetAuswertung("lei_dr3.rpt")
            text2 = "Auswertungen-Stammdaten-Leistungen-" & rbStdAnsaetze.Text
        End If

        ' An empty result stops here with a message, so the report form is never opened without
        ' rows.
        If objdsDruck.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If

        rpt = New frmAusStaLeistungRpt
        With rpt
            .Text = "Auswertung: " & strBericht
            .DsAuswertung = objdsDruck
            .strBericht = strBericht
            .strZeile1 = text1
            .strZeile2 = text2
            .strKriterien = strKriterien

            ' Drucken is called on both paths; only bolDirekt differs, and only the non-direct
            ' path shows the form afterwards.
            If cbDirekt.Checked Then
                .bolDirekt = True
                .Drucken()
            Else
                .bolDirekt = False
                .Drucken()
                Cursor.Current = Cursors.Default
                .Show()
            End If
        End With

        SQLDaten.Dispose()
        myCmd.Dispose()
        myConn.Close()

    End Sub
    Private Sub PopulateInstalledPrintersCombo()

        ' Add list of installed printers found to the combo box.
        ' The pkInstalledPrinters string will be used to provide the display string.
        Dim i As Integer
        Dim pkInstalledPrinters As String
        Dim pd As New System.Drawing.Printing.PrintDocument()

        ' Clearing can raise SelectionChanged with an empty text, so the remembered printer is kept.
        Dim strDrucker As String = gDruckerSIEMI
        ' Clearing the items can change the selection, and the SelectionChanged handler would then
        ' overwrite gDruckerSIEMI.
        ComboInstalledPrinters.Items.Clear()
        gDruckerSIEMI = strDrucker

        ' With nothing remembered, a new PrintDocument's printer name is used as the wanted
        ' printer.
        If gDruckerSIEMI = "" Then gDruckerSIEMI = pd.PrinterSettings.PrinterName()

        For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            pkInstalledPrinters = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
            ComboInstalledPrinters.Items.Add(pkInstalledPrinters)
            If pkInstalledPrinters = gDruckerSIEMI Then ComboInstalledPrinters.SelectedIndex = i
        Next

        ' No index was selected, so the remembered name is not among the installed printers; the
        ' list is rebuilt with the default printer as the target instead.
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            ComboInstalledPrinters.Items.Clear()
            gDruckerSIEMI = pd.PrinterSettings.PrinterName()

            For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
                pkInstalledPrinters = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
                ComboInstalledPrinters.Items.Add(pkInstalledPrinters)
                If pkInstalledPrinters = gDruckerSIEMI Then ComboInstalledPrinters.SelectedIndex = i
            Next
            ' If the default printer's name is not in the list either, the first installed printer
            ' is selected.
            If ComboInstalledPrinters.SelectedIndex < 0 Then ComboInstalledPrinters.SelectedIndex = 0
        End If

    End Sub

    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        ' Every selection change updates the shared printer name used elsewhere.
        gDruckerSIEMI = ComboInstalledPrinters.Text.Trim
    End Sub

    Private Sub cmbVonLst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonLst.Leave
        ' An emptied combo with entries is reset to the first entry, which restores the lower end
        ' of the full range.
        If cmbVonLst.Text = "" Then
            If cmbVonLst.Items.Count > 0 Then
                MsgBox("Bitte von Leistungscode wählen!", MsgBoxStyle.Critical + MsgBoxStyle.ApplicationModal, "SIEMI")
                cmbVonLst.SelectedIndex = 0
            End If
        Else
            ' Typed text that matches no entry leaves SelectedIndex at -1; the message is shown
            ' but the text is kept.
            If cmbVonLst.SelectedIndex < 0 Then
                MsgBox("Von Leistungscode nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.ApplicationModal, "SIEMI")
            Else
                ' Replacing the text with the item's DisplayText makes partially typed or edited
                ' text match the selected entry exactly.
                cmbVonLst.Text = cmbVonLst.Items.Item(cmbVonLst.SelectedIndex).DisplayText
                cmbVonLst.Refresh()
            End If
        End If
    End Sub

    Private Sub cmbBisLst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisLst.Leave
        If cmbBisLst.Text = "" Then
            If cmbBisLst.Items.Count > 0 Then
                MsgBox("Bitte bis Leistungscode wählen!", MsgBoxStyle.Critical + MsgBoxStyle.ApplicationModal, "SIEMI")
                ' An emptied "to" combo falls back to the last entry, the upper end of the full
                ' range.
                cmbBisLst.SelectedIndex = cmbBisLst.Items.Count - 1
            End If
        Else
            If cmbBisLst.SelectedIndex < 0 Then
                MsgBox("Bis Leistungscode nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.ApplicationModal, "SIEMI")
            Else
                cmbBisLst.Text = cmbBisLst.Items.Item(cmbBisLst.SelectedIndex).DisplayText
                cmbBisLst.Refresh()
            End If
        End If
    End Sub

    Private Sub ComboInstalledPrinters_Leave(sender As Object, e As EventArgs) Handles ComboInstalledPrinters.Leave
        If (ComboInstalledPrinters.Text.Trim.Length = 0) Then
            ' Rebuilding the list reselects gDruckerSIEMI, or falls back to the default printer
            ' when that name is empty.
            PopulateInstalledPrintersCombo()
        Else
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                If ComboInstalledPrinters.Items.Count >= 0 Then
                    MsgBox("Drucker nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.ApplicationModal, "SIEMI")
                    Beep()
                    ' Focus goes back to the printer combo so the user can correct an unknown
                    ' printer name.
                    ComboInstalledPrinters.Focus()
                End If
            Else
                ComboInstalledPrinters.Text = ComboInstalledPrinters.Items.Item(ComboInstalledPrinters.SelectedIndex).DisplayText
            End If
        End If
    End Sub

    Private Sub on_AfterEnterEditMode(sender As Object, e As EventArgs) Handles ComboInstalledPrinters.AfterEnterEditMode, cmbVonLst.AfterEnterEditMode, cmbBisLst.AfterEnterEditMode
        ' Option Strict Off allows these late-bound calls on sender; selecting the whole text lets
        ' typing replace it in any of the three combos.
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub
End Class
