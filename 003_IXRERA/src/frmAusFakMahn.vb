' Builds a list of invoices that still have an open balance and hands it to a report form for
' printing or preview. On load, the comment flag and the payment-term days are restored from the
' current user's registry key, with 30 days as the fallback; on closing, both are written back.
' The OK button runs two queries on one connection. The first nets each invoice's amounts by kind
' to find positive balances, and the second fetches every row of those invoices plus the days
' elapsed up to the chosen date. The printer combo and the global printer name gDruckerNORRATIA
' are kept in step, and the date field's handlers move the selection between the day, month and
' year segments.
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports IXRERA.ModuleTools
Public Class frmAusFakMahn

    ''' <summary>
    ''' Payment-term text read from the registry; an empty or non-numeric value ends up as 30 at the
    ''' numeric check below.
    ''' </summary>
    Dim strZZiel As String 'Max Verzugstage

    Private Sub frmAusFakMahn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PopulateInstalledPrintersCombo()

        strZZiel = ""
        ' The key is opened only when funcRegistry returns True; otherwise control goes to the
        ' Else branch and takes the defaults.
        If funcRegistry("CurrentUser", "AuswertungenFakturenMahnliste", "Kommentar", "IXRERA") Then
            Dim myReg As Microsoft.Win32.RegistryKey
            myReg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenFakturenMahnliste", True)
            ' Any error while reading, such as myReg being Nothing, jumps to L0 inside the Else
            ' branch, so failures get the same defaults as a missing entry.
            On Error GoTo L0
            If myReg.GetValue("Kommentar") = 1 Then
                cbKommentar.Checked = True
            Else
                cbKommentar.Checked = False
            End If
            ' A stored value of 0 or less leaves strZZiel empty, which later becomes 30; a stored
            ' 45 gives strZZiel "45" and an editor value of 45.
            If myReg.GetValue("Zahlungsziel") > 0 Then
                strZZiel = myReg.GetValue("Zahlungsziel")
            Else
                strZZiel = ""
            End If
        Else
' The label sits inside the Else branch so that the error path and the funcRegistry-False path
' share one set of defaults.
L0:
            cbKommentar.Checked = False
            strZZiel = "30"
        End If

        If IsNumeric(strZZiel) Then
            uneZahlungsziel.Value = CType(strZZiel, Integer)
        Else
            uneZahlungsziel.Value = 30
        End If

        dtpVonDat.Value = Date.Today

        dtpVonDat.Focus()

    End Sub

    Private Sub frmAusFakMahn_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim strKommentar As Integer
        Dim strZahlungsziel As String

        If cbKommentar.Checked = True Then
            strKommentar = 1
        Else
            strKommentar = 0
        End If
        ' The numeric value is converted to text implicitly; Load reads it back and runs it
        ' through IsNumeric.
        strZahlungsziel = uneZahlungsziel.Value


        Dim myReg As Microsoft.Win32.RegistryKey
        ' The key is opened writable (second argument True), which SetValue requires.
        myReg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenFakturenMahnliste", True)
        myReg.SetValue("Kommentar", strKommentar)
        myReg.SetValue("Zahlungsziel", strZahlungsziel)

    End Sub


    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strSelect, strFirma, strText1, strText2, strText4 As String
        Dim sqlDataAdp As New SqlDataAdapter
        Dim dsAuswertung As New DataSet

        Cursor.Current = Cursors.AppStarting

        Dim Connection As New SqlConnection
        Dim strRechnungen As String = ""

        strText4 = ""
        Connection.ConnectionString = myConnectionString
        Connection.Open()

        strSelect = "SELECT A.FakturenNummer,"
        ' Bill sums kinds 1 and 2, neg3 the negative kind-3 amounts, pos3 the positive kind-3
        ' amounts, and pay4 kinds 4 and 5, each per invoice number.
        strSelect += " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt in ('1','2') ) as Bill,"
        strSelect += " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt = '3' and FakturenBetrag < 0) as neg3,"
        strSelect += " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenBetrag > 0 and FakturenArt ='3' )as pos3,"
        strSelect += " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and (FakturenArt = '4' or FakturenArt = '5')) as pay4 "
        strSelect += " FROM mRechnung A "
        strSelect += " Group by A.FakturenNummer"
        strSelect += " Order by A.FakturenNummer"

        Dim myCommand1 As New System.Data.SqlClient.SqlCommand
        myCommand1.CommandText = strSelect
        myCommand1.Connection = Connection
        myCommand1.CommandType = CommandType.Text
        Dim Reader1 As SqlDataReader = myCommand1.ExecuteReader
        Dim dblBetr As Double
        While Reader1.Read()
            ' The balance is Bill + neg3 - pos3 - pay4, each rounded to cents first, with NULL
            ' sums adding nothing; Bill 1000.004, neg3 -50, pos3 NULL and pay4 400 give 1000.00 -
            ' 50 - 400 = 550.
            dblBetr = 0
            If Reader1("Bill") IsNot System.DBNull.Value Then
                dblBetr += (Math.Round((100 * Reader1("Bill")), 0)) / 100
            End If
            If Reader1("neg3") IsNot System.DBNull.Value Then
                dblBetr += (Math.Round((100 * Reader1("neg3")), 0)) / 100
            End If
            If Reader1("pos3") IsNot System.DBNull.Value Then
                dblBetr -= (Math.Round((100 * Reader1("pos3")), 0)) / 100
            End If
            If Reader1("pay4") IsNot System.DBNull.Value Then
                dblBetr -= (Math.Round((100 * Reader1("pay4")), 0)) / 100
            End If

            ' Only strictly positive balances are listed, so settled or overpaid invoices are left
            ' out.
            If dblBetr > 0 Then
                If Reader1("FakturenNummer") IsNot System.DBNull.Value Then
                    ' Builds a comma-separated list, for example "12,15,".
                    strRechnungen = strRechnungen & CStr(Reader1("FakturenNummer")) & ","
                End If
            End If
        End While
        myCommand1.Dispose()
        ' The reader is closed here so the connection is free for the adapter fill that reuses
        ' myCommand1.
        Reader1.Close()
        If strRechnungen <> "" Then
            ' Drops the trailing comma: "12,15," becomes "12,15".
            strRechnungen = Microsoft.VisualBasic.Left(strRechnungen, Len(strRechnungen) - 1)

            strSelect = "SELECT A.FakturenNummer, A.FakturenBetrag, A.Kommentar, A.FakturenText, A.FakturenDatum, A.FakturenArt,"
            strSelect += " B.ProjekteCode,"
            strSelect += " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt in ('1','2') ) as Bill,"
            strSelect += " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt = '3' and FakturenBetrag < 0) as neg3,"
            strSelect += " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and  FakturenBetrag > 0 and FakturenArt ='3' )as pos3,"
            strSelect += " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and (FakturenArt = '4' or FakturenArt = '5')) as pay4, "
            ' DaysLeft is the number of days from the invoice's kind-1/2 date to @VonDat, so an
            ' invoice dated 10 days before the chosen date gives 10. The subquery has to return a
            ' single row per invoice; SQL Server rejects a subquery that returns several values,
            ' and that error lands in the Catch below.
            strSelect = strSelect & " DateDiff(D, ( Select FakturenDatum From MRechnung where ((FakturenNummer = A.FakturenNummer) and (FakturenArt in('1','2')))) ,@VonDat) as DaysLeft"
            strSelect += " FROM mRechnung A Inner Join mProjekte B On a.ProjekteId = B.ProjekteId "
            ' The invoice numbers are inserted into the IN clause as text; only the date is passed
            ' as a parameter.
            strSelect += " where A.FakturenNummer in (" & strRechnungen & ")"
            ' Sorting by number, then date, then kind keeps the rows of each invoice together, in
            ' date order.
            strSelect += " Order by A.FakturenNummer,a.FakturenDatum,A.FakturenArt "


            ' Open a command object
            myCommand1.CommandText = strSelect
            myCommand1.Connection = Connection
            myCommand1.CommandType = System.Data.CommandType.Text
            ' Binds the chosen date as @VonDat, which the DateDiff above uses as its end date.
            myCommand1.Parameters.AddWithValue("@VonDat", If(dtpVonDat.Value, DBNull.Value))

            Try
                sqlDataAdp.SelectCommand = myCommand1
                sqlDataAdp.Fill(dsAuswertung, "MahnListe")
            Catch myException As Exception
                ' If the fill fails, the message is shown and the adapter, command and connection
                ' are released before the method exits.
                MsgBox("Fehler beim Einlesen der Rechnungen :" & myException.Message)
                sqlDataAdp.Dispose()
                myCommand1.Dispose()
                Connection.Close()
                Exit Sub
            End Try
            Connection.Close()

            Dim Kom As String
            ' The comment flag is passed to the report as the text "1" or "0" through strShowText.
            If cbKommentar.Checked Then
                Kom = "1"
            Else
                Kom = "0"
            End If
            strFirma = (gFirmaName) & strText4
            strText1 = "Auswertungen - Fakturen - Mahnliste "
            strText2 = "Zahlungsziel : " & CStr(uneZahlungsziel.Value) & " Tage"
            ' The report file name is resolved through GetAuswertung and is also used in the
            ' report window's caption.
            Dim strReport As String = GetAuswertung("MahnListe.rpt")

            If dsAuswertung.Tables(0).Rows.Count = 0 Then
                MsgBox("Keine Daten vorhanden!")
                Exit Sub
            End If

            Dim Auswertung As New frmAusFakMahnRpt
            Auswertung.Text = "Auswertung: " & strReport

            Auswertung.DsAuswertung = dsAuswertung
            Auswertung.strBericht = strReport
            Auswertung.strZeile1 = strFirma
            Auswertung.strZeile2 = strText1
            Auswertung.strZeile3 = strText2
            Auswertung.strShowText = Kom
            Auswertung.strTage = CStr(uneZahlungsziel.Value)

            ' bolDirekt is set before Drucken so that the call can read it; both branches print,
            ' and only the non-direct branch also shows the report form.
            If cbDirekt.Checked = True Then
                Auswertung.bolDirekt = True
                Auswertung.Drucken()
            Else
                Auswertung.bolDirekt = False
                Auswertung.Drucken()
                Cursor.Current = Cursors.Default
                Auswertung.Show()
            End If
        Else
            ' Reached when no invoice has a positive balance, because the second query then never
            ' runs.
            MsgBox("Keine Fakturen mit diesen Kriterien vorhanden!", vbInformation, "NORRATIA")
        End If

        sqlDataAdp.Dispose()
        myCommand1.Dispose()
        Connection.Close()
    End Sub

    ''' <summary>
    ''' Fills the combo from the installed printers and selects the global printer name, or the
    ''' default printer if that name is not installed, or the first entry if neither matches.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()
        Dim objPrinter As PrintDocument = New PrintDocument
        Dim strInstalledPrinter As String
        Dim iPrinter As Integer

        '-- falls kein Name für den Drucker in .ini, registry
        'gefunden, Default-Drucker benutzen.

        If gDruckerNORRATIA = "" Then gDruckerNORRATIA = objPrinter.PrinterSettings.PrinterName

        '-- Combo füllen und Index für Name des Druckers als SelectedIndex
        'verwenden
        For iPrinter = 0 To PrinterSettings.InstalledPrinters.Count - 1
            ' Items are added in InstalledPrinters order, so the combo index always equals
            ' iPrinter.
            strInstalledPrinter = PrinterSettings.InstalledPrinters(iPrinter)
            ComboInstalledPrinters.Items.Add(strInstalledPrinter)

            ' The match is an exact string comparison against the stored name.
            If strInstalledPrinter = gDruckerNORRATIA Then
                ComboInstalledPrinters.SelectedIndex = iPrinter
            End If
        Next iPrinter

        '-- Falls Name nicht als installierter Drucker gefunden,
        ' Index zum Default-Drucker verwenden
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            ' The stored name was not found, so the global name is replaced by the system default
            ' printer and the search runs again.
            gDruckerNORRATIA = objPrinter.PrinterSettings.PrinterName
            For iPrinter = 0 To PrinterSettings.InstalledPrinters.Count - 1
                strInstalledPrinter = PrinterSettings.InstalledPrinters(iPrinter)

                If strInstalledPrinter = gDruckerNORRATIA Then
                    ComboInstalledPrinters.SelectedIndex = iPrinter
                End If
            Next iPrinter
            If ComboInstalledPrinters.SelectedIndex < 0 Then ComboInstalledPrinters.SelectedIndex = 0
        End If


    End Sub

    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        ' Every user selection overwrites the global printer name, which the print path can then
        ' pick up.
        gDruckerNORRATIA = ComboInstalledPrinters.Text.Trim
    End Sub

    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneZahlungsziel.Enter
        ' Late-bound call on the sender, so the whole value is selected when the field is entered.
        sender.selectAll()
    End Sub

    ''' <summary>
    ''' Holds the tab index of the control last left or clicked. The mouse handlers compare against
    ''' it to tell a first click from a repeated click in the same field.
    ''' </summary>
    Private intLastField As Integer = 0
    Private Sub dtpVonDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        ' The selection logic assumes a dd.mm.yyyy text layout: the day at positions 0–1, the
        ' month at 3–4 and the year at 6–9.
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub
    Private Sub dtpVonDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave
        ' An invalid date is reset to gBeginnGeschaeftsJahr, focus is returned and a beep is
        ' sounded.
        If Not IsDate(dtpVonDat.Value) Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ' Mimic normal keyboard-only tab order
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp
        ' Handle arrow keys
        If e.KeyCode = Keys.Left Then
            ' Left arrow at the first position wraps to the year segment.
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 10
            End If
            ' Right arrow
        ElseIf e.KeyCode = Keys.Right Then
            ' Right arrow at position 10, past the year, wraps back to the day segment.
            If dtpVonDat.SelectionStart = 10 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionLength = 4
            End If
            ' Assume that other key pressed was valid character in input
        Else
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 2 Then
                ' After two day digits are typed, the caret sits at 2 and the selection jumps to
                ' the month, provided the first character is a digit; typing 0 and 5 moves the
                ' selection to start 3, length 2.
                If IsNumeric(Mid(dtpVonDat.Text, 1, 1)) Then
                    dtpVonDat.SelectionStart = 3
                    dtpVonDat.SelectionLength = 2
                End If
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 5 Then
                ' In the same way, a caret at 5 after the month jumps to the year segment.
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

    ' Mimic normal mouse-only tab order
    Private Sub dtpVonDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpVonDat.MouseClick
        ' Skip if tabbing with keyboard
        If intLastField = 4 Then Exit Sub

        ' Redirect cursor
        If dtpVonDat.SelectionStart = 0 Or dtpVonDat.SelectionStart = 1 Or dtpVonDat.SelectionStart = 2 Then
            ' Position 2 is caught by this first branch, so the month branch only handles
            ' positions 3 and 4; any position from 5 on selects the four-digit year.
            dtpVonDat.SelectionStart = 0
            dtpVonDat.SelectionLength = 2
        ElseIf dtpVonDat.SelectionStart = 2 Or dtpVonDat.SelectionStart = 3 Or dtpVonDat.SelectionStart = 4 Then
            dtpVonDat.SelectionStart = 3
            dtpVonDat.SelectionLength = 2
        ElseIf dtpVonDat.SelectionStart >= 5 Then
            dtpVonDat.SelectionStart = 6
            dtpVonDat.SelectionLength = 4
        End If
        intLastField = 4
    End Sub

    ' Channge Selection Length on Enter
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.AfterEnterEditMode
        ' Selects the combo's entire text when it enters edit mode, so typing replaces the printer
        ' name.
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub

    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneZahlungsziel.Leave, cbDirekt.Leave, cbKommentar.Leave
        ' Records the tab index of the control being left, for the click handlers' comparison.
        intLastField = sender.tabindex
    End Sub

    Private Sub uneZahlungsziel_MauseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uneZahlungsziel.MouseClick
        TextMarkieren(sender)
    End Sub
    Private Sub TextMarkieren(ByVal sender As Object)
        ' Select-all happens only on the first click after arriving from another control; a second
        ' click finds its own tab index stored and keeps the caret placement.
        If intLastField <> sender.tabindex Then
            ' Only UltraNumericEditor senders are handled; any other sender type is left
            ' unchanged, although its tab index is still recorded.
            If TypeOf (sender) Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
                Dim objSender As Infragistics.Win.UltraWinEditors.UltraNumericEditor
                objSender = CType(sender, Infragistics.Win.UltraWinEditors.UltraNumericEditor)
                With objSender
                    .Editor.SelectionStart = 0
                    .Editor.SelectionLength = .Editor.TextLength
                End With
            End If
            intLastField = sender.tabindex
        End If
    End Sub

End Class
