' Handles input on an invoice-list form and computes VAT per invoice from the database. Keyboard
' and mouse handlers move the selection in the date picker text between its day (0–1), month (3–4)
' and year (6–9) segments. Paired project combos, one listing projects by name and one by number,
' are kept on the same project by matching DataValue. intLastField holds the TabIndex of the last
' field left or clicked. MWST1und2einlesen appends one pair of rounded VAT totals per invoice
' number to form-level strings. setVonDatum finds the earliest date of any invoice that still has
' an open balance.
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports INIFileInteropVB
Partial Public Class frmAusFakUe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves the selection segment by segment after a key is released. Left at position 0 wraps to
    ''' the year segment, and Right at position 10 wraps to the day. Any other key advances
    ''' automatically once a segment is filled, for example after two day digits the caret sits at
    ''' 2, so the month segment 3–4 is selected.
    ''' </summary>
    Private Sub dtpStichDatum_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpStichDatum.KeyUp
        If e.KeyCode = Keys.Left Then
            If Me.dtpStichDatum.SelectionStart = 0 Then
                ' A length of 10 from start 6 reaches past the 10-character text, so the selection
                ' simply runs to the end.
                Me.dtpStichDatum.SelectionStart = 6
                Me.dtpStichDatum.SelectionLength = 10
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If Me.dtpStichDatum.SelectionStart = 10 Then
                Me.dtpStichDatum.SelectionStart = 0
                Me.dtpStichDatum.SelectionLength = 2
                Exit Sub
            End If
            If Me.dtpStichDatum.SelectionStart = 3 Then
                Me.dtpStichDatum.SelectionLength = 2
                Exit Sub
            End If
            If Me.dtpStichDatum.SelectionStart = 6 Then
                Me.dtpStichDatum.SelectionLength = 4
                Exit Sub
            End If
        Else
            If Me.dtpStichDatum.SelectionStart = 0 Then
                Me.dtpStichDatum.SelectionLength = 2
                Exit Sub
                'help in leaving from tag to monat
            End If
            ' Jumps to the month only when the day segment actually starts with a digit.
            If Me.dtpStichDatum.SelectionStart = 2 AndAlso IsNumeric(Mid(dtpStichDatum.Text, 1, 1)) Then
                Me.dtpStichDatum.SelectionStart = 3
                Me.dtpStichDatum.SelectionLength = 2
                Exit Sub
            Else
                If Me.dtpStichDatum.SelectionStart = 3 Then
                    Me.dtpStichDatum.SelectionLength = 2
                    Exit Sub
                End If
            End If
            ' Character 4 is the first month digit, so a numeric value there means the month was
            ' typed and the year segment 6–9 is selected next.
            If Me.dtpStichDatum.SelectionStart = 5 AndAlso IsNumeric(Mid(dtpStichDatum.Text, 4, 1)) Then
                Me.dtpStichDatum.SelectionStart = 6
                Me.dtpStichDatum.SelectionLength = 4
                Exit Sub
            Else
                If Me.dtpStichDatum.SelectionStart = 6 Then
                    Me.dtpStichDatum.SelectionStart = 6
                    Me.dtpStichDatum.SelectionLength = 4
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Snaps to the clicked segment only on the first click after arriving from another field.
    ''' Storing the TabIndex at the end means later clicks inside the same field leave the user's
    ''' caret alone until on_leave records a different field.
    ''' </summary>
    Private Sub dtpStichDatum_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpStichDatum.MouseClick
        If intLastField <> dtpStichDatum.TabIndex Then
            If Me.dtpStichDatum.SelectionStart = 0 Or Me.dtpStichDatum.SelectionStart = 1 Or _
               Me.dtpStichDatum.SelectionStart = 2 Then
                Me.dtpStichDatum.SelectionStart = 0
                Me.dtpStichDatum.SelectionLength = 2
            ElseIf Me.dtpStichDatum.SelectionStart = 2 Or Me.dtpStichDatum.SelectionStart = 3 Or _
                       Me.dtpStichDatum.SelectionStart = 4 Then
                Me.dtpStichDatum.SelectionStart = 3
                Me.dtpStichDatum.SelectionLength = 2
            ElseIf Me.dtpStichDatum.SelectionStart >= 5 Then
                Me.dtpStichDatum.SelectionStart = 6
                Me.dtpStichDatum.SelectionLength = 4
            End If
            intLastField = dtpStichDatum.TabIndex
        End If
    End Sub

    ''' <summary>
    ''' sender is late-bound, so this works for any of the listed combos. It selects the whole text
    ''' so that typing replaces it.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As EventArgs) Handles cmbBisProNr.AfterEnterEditMode, cmbVonProNr.AfterEnterEditMode, cmbBisPro.AfterEnterEditMode, cmbVonPro.AfterEnterEditMode, cmbAbteilung.AfterEnterEditMode, ComboInstalledPrinters.AfterEnterEditMode, cmbBanken.AfterEnterEditMode
        '
        ' Wenn der Inhalt des Comboboxfeldes editiert wird, Cursor auf den Feldanfang positionieren
        '
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length

    End Sub
    ''' <summary>
    ''' The Focused guard limits propagation to user changes. Changes these handlers make to the
    ''' partner and Bis combos, which are not focused, do not cascade back.
    ''' </summary>
    Private Sub cmbVonPro_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbVonPro.SelectionChanged
        If cmbVonPro.Focused Then
            setVonProjekteNummerItem()
            ' Copies the Von indices to the Bis combos, which narrows the range to one project.
            ' This relies on the Bis lists holding the same items in the same order as the Von
            ' lists.
            cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
        End If
    End Sub
    Private Sub cmbVonProNr_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbVonProNr.SelectionChanged
        If cmbVonProNr.Focused Then
            setVonProjekteCodeItem()
            cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
        End If
    End Sub
    ''' <summary>
    ''' The Bis combos only sync their own partner and never feed back into the Von selection.
    ''' </summary>
    Private Sub cmbBisPro_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbBisPro.SelectionChanged
        If cmbBisPro.Focused Then
            setBisProjekteNummerItem()
        End If
    End Sub
    Private Sub cmbBisProNr_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbBisProNr.SelectionChanged
        If cmbBisProNr.Focused Then
            setbisProjekteCodeItem()
        End If
    End Sub

    'in alle Klassen Form, Detail und Other diese Zeile einfügen
    Private Sub on_leave(ByVal sender As Object, ByVal e As EventArgs) Handles GroupBox2.Leave, cbohneSpZa.Leave, cbKomm.Leave, cbNurProNr.Leave, gbSort.Leave, cbDirekt.Leave, cbGruProjekte.Leave, uneVonBetrag.Leave, uneBisBetrag.Leave
        ' Records the field being left so dtpStichDatum_MouseClick can tell a first click from a
        ' repeat click.
        Me.intLastField = sender.tabindex
    End Sub

    Private Sub lblVonPro_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblvonPro.Click
        ' Acts only if this label is not already the highlighted one. The ForeColor serves as the
        ' on/off flag for the two sort labels.
        If lblvonPro.ForeColor = SystemColors.ControlText Then
            '1. Aussehen des labels anpassen
            lblvonPro.ForeColor = Color.Blue
            lblVonProNr.ForeColor = SystemColors.ControlText
            ' TabIndex 103/104 pushes the number combos behind the other fields in tab order,
            ' while lblVonProNr_Click puts them back at 3/4.
            cmbVonProNr.TabIndex = 103
            cmbBisProNr.TabIndex = 104
            strSortPro = "pro"
        End If
    End Sub

    Private Sub lblVonProNr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblVonProNr.Click
        If lblVonProNr.ForeColor = SystemColors.ControlText Then
            '1. Aussehen des labels anpassen
            lblVonProNr.ForeColor = Color.Blue
            lblvonPro.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 3
            cmbBisProNr.TabIndex = 4
            strSortPro = "pronr"
        End If
    End Sub

    Private Sub rb_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbVereinnahmt.CheckedChanged, rbAlle.CheckedChanged, rbBezahlt.CheckedChanged, rbOffen.CheckedChanged, rbVereinbart.CheckedChanged, rbFaellig.CheckedChanged
        AnzeigeAnpassen()
    End Sub
    ''' <summary>
    ''' strRE is a ';'-separated list of invoice numbers. For each one, the rows are summed into two
    ''' VAT totals: dblMWSTZahler at Satz when the report date lies outside the Satz2 validity
    ''' window, and dblMWSTBasis at Satz2 when it lies inside. Both totals are rounded to 0.05 and
    ''' appended to the string pair chosen by strDurchgang, so the entries line up with strRE by
    ''' position. An empty element, such as after a trailing ';', is still queried.
    ''' </summary>
    Private Sub MWST1und2einlesen(ByVal strRE As String, ByVal strDurchgang As String)
        'Funktion geht den übergebenen String mit den Rechnungsnummern durch
        'und liest jeweils die Beträge, Lohn und Porto (ohne MWST) ein und ermittelt
        'die MWST Beträge

        Dim iLeistungenId As Int32
        Dim dblLeistungenMenge As Double
        Dim dblLeistungenAnsatz As Double
        Dim dblbetrag As Double, dblMWST As Double, dblSatz As Double, dblbetragMWSTTotal As Double
        ' Accumulates VAT at the normal rate (Satz) for the current invoice and is reset per
        ' invoice.
        Dim dblMWSTZahler As Double = 0
        Dim dblWaehrungsFaktor As Double = 0
        Dim dblAnzahlZaehler As Double = 0
        Dim dblPauschalRabatt As Double = 0
        Dim intMWSTStatus As Integer
        Dim intMWSTZahler As Integer
        ' Accumulates VAT at the second rate (Satz2) for rows dated inside its window.
        Dim dblMWSTBasis As Double
        Dim dblMWSTSatz As Double

        Dim dteRapportDatum As DateTime
        Dim dteVonGueltigDatum As DateTime
        Dim dteBisGueltigDatum As DateTime

        Dim strSQL As String
        Dim strMWST As String
        Dim intLeistungenCodeStatus As Integer
        Dim strInklExkl As Char

        Dim cnResults As New SqlClient.SqlConnection
        Dim cmdResults As New SqlClient.SqlCommand
        Dim rdrResults As SqlClient.SqlDataReader
        Dim intFakturenArt As Integer
        'Verbindung öffnen
        cnResults.ConnectionString = myConnectionString
        ' One connection serves every invoice in the loop and is closed after it. A failing Open
        ' is raised to the caller because it sits outside the Try.
        cnResults.Open()

        'nun den Kursbetrag berechnen

        Dim tempArray() As String
        tempArray = Split(strRE, ";")
        For i As Integer = 0 To tempArray.Length - 1
            dblMWSTZahler = 0
            dblMWSTBasis = 0
            strSQL = "SELECT mLeistungen.LeistungenCode, mLeistungen.FibuKonto, mLeistungen.Kostenart, " & _
                "mLeistungen.Kostenstelle, A.Anzahl, A.LeistungenFaktor, A.AnsatzBetrag, " & _
                "A.MWSTId, A.WaehrungId, A.WaehrungFaktor, dMWST.MWSTCode, dMWST.Satz, dMWST.Satz2, dMwst.vonDatumSatz2, dMWST.BisDatumSatz2, " & _
                "dMWST.ExportCode, dMWST.ExportCode2, dMWST.InklExkl, A.RapporteDatum, A.FakturenArt, A.ProAnzahl, A.Rabatt " & _
                "FROM ((mRapporte A INNER JOIN mProjekte ON A.ProjekteID = mProjekte.ProjekteId) INNER JOIN mLeistungen ON A.LeistungenId = mLeistungen.LeistungenId) INNER JOIN dMWST ON A.MwstId = dMWST.Mwstid " & _
                "Where A.FakturenNummer = @FakturenNummer order by A.Rapportedatum ASC"

            cmdResults.Connection = cnResults
            cmdResults.CommandText = strSQL
            ' The command object is reused on every pass, so the old parameter must be removed
            ' before @FakturenNummer is added again.
            cmdResults.Parameters.Clear()
            cmdResults.Parameters.AddWithValue("@FakturenNummer", tempArray(i))
            Try
                rdrResults = cmdResults.ExecuteReader
                intMWSTStatus = 0
                intFakturenArt = 0
                dblbetrag = 0
                ' Neutral defaults: a multiplier of 1 and no flat discount, used when the first
                ' row leaves these columns NULL.
                dblAnzahlZaehler = 1
                dblPauschalRabatt = 0

                While rdrResults.Read

                    ' NULL or unreadable window dates fall back to 01.01.1900. If both ends
                    ' default, only a report dated that day falls inside the window.
                    If Not rdrResults.IsDBNull(13) Then
                        Try
                            dteVonGueltigDatum = rdrResults.GetDateTime(13)
                        Catch ex As Exception
                            dteVonGueltigDatum = "01.01.1900"
                        End Try
                    Else
                        dteVonGueltigDatum = "01.01.1900"
                    End If

                    If Not rdrResults.IsDBNull(14) Then
                        Try
                            dteBisGueltigDatum = rdrResults.GetDateTime(14)
                        Catch ex As Exception
                            dteBisGueltigDatum = "01.01.1900"
                        End Try
                    Else
                        dteBisGueltigDatum = "01.01.1900"
                    End If

                    If Not rdrResults.IsDBNull(18) Then
                        Try
                            dteRapportDatum = rdrResults.GetDateTime(18)
                        Catch ex As Exception
                            dteRapportDatum = "01.01.1900"
                        End Try
                    Else
                        dteRapportDatum = "01.01.1900"
                    End If

                    ' Inclusive window test. For example, report 15.03.2020 with window
                    ' 01.01.2018–31.12.2023 gives status 2 (Satz2 into dblMWSTBasis), and a report
                    ' from 2017 gives status 1 (Satz into dblMWSTZahler).
                    If dteRapportDatum >= dteVonGueltigDatum And dteRapportDatum <= dteBisGueltigDatum Then
                        intMWSTStatus = 2 'von 0 auf 2 geändert, siehe Fall 424 (kein MWSt, 10% MWST)
                    Else
                        intMWSTStatus = 1
                    End If


                    ' Columns 0, 4–6, 10–12 and 17 have no Else branch. A NULL keeps the value
                    ' from the previous row, and even from the previous invoice, because these
                    ' locals live outside the loop.
                    If Not rdrResults.IsDBNull(0) Then
                        iLeistungenId = rdrResults.GetInt32(0)
                    End If

                    If Not rdrResults.IsDBNull(4) Then
                        dblLeistungenMenge = rdrResults.GetDouble(4)
                    End If

                    If Not rdrResults.IsDBNull(5) Then
                        dblLeistungenAnsatz = rdrResults.GetDouble(5)
                    End If

                    ' Column 6 is AnsatzBetrag, read into dblWaehrungsFaktor. Only the first code
                    ' range below multiplies by it.
                    If Not rdrResults.IsDBNull(6) Then
                        dblWaehrungsFaktor = rdrResults.GetDouble(6)
                    End If

                    If Not rdrResults.IsDBNull(10) Then
                        strMWST = rdrResults.GetInt32(10)
                    End If
                    If Not rdrResults.IsDBNull(11) Then
                        dblMWST = rdrResults.GetDouble(11)
                        dblSatz = dblMWST
                    End If
                    If Not rdrResults.IsDBNull(12) Then
                        dblMWSTSatz = rdrResults.GetDouble(12)
                    End If

                    If Not rdrResults.IsDBNull(17) Then
                        'dflt = 0 = IncExcl
                        strInklExkl = rdrResults.GetString(17).ToUpper
                    End If
                    If Not rdrResults.IsDBNull(19) Then
                        intFakturenArt = rdrResults.GetValue(19)
                    Else
                        intFakturenArt = 0
                    End If
                    If Not rdrResults.IsDBNull(20) Then
                        dblAnzahlZaehler = rdrResults.GetValue(20)
                    Else
                        dblAnzahlZaehler = 1
                    End If
                    If Not rdrResults.IsDBNull(21) Then
                        dblPauschalRabatt = rdrResults.GetValue(21)
                    Else
                        dblPauschalRabatt = 0
                    End If
                    ' The ranges run on LeistungenCode in steps of 100000. A code outside every
                    ' listed range leaves dblbetrag at the previous row's value, or 0 for the
                    ' first row of an invoice.
                    intLeistungenCodeStatus = iLeistungenId

                    'Fall 1:
                    '   Leistungen 1 - 3999: In Höhe unterschiedliche MWST. Basis immer gleich !!!
                    'Fall 2:
                    '   Leistungen 4000 - 5999: Keine MWST, Porto oder Spesen
                    'Fall 3:
                    '   Leistungen 6000 - 6999: In Höhe unterschiedliche MWST. Nur die Henkel werden als Lohn gewertet
                    'Fall 4:
                    '   Leistungen 7000 - 7999: Zulagen und Lohn ohne Abzug
                    'Fall 5:
                    '   Leistungen 8000 - 8999: Abzüge und Rabatte
                    'Fall 6:
                    '   Leistungen 9000 - 9999: Reine Hinweise.  spez. für Rückstellung
                    Select Case intLeistungenCodeStatus
                        Case 100000 To 399999
                            ' Example: Menge 2, Ansatz 50, factor 1, Anzahl 1, Rabatt 10 gives
                            ' 2*50*1*1*(100-10)/100 = 90.
                            dblbetrag = dblLeistungenMenge * dblLeistungenAnsatz * dblWaehrungsFaktor * dblAnzahlZaehler * (100 - dblPauschalRabatt) / 100
                        Case 400000 To 599999
                            dblbetrag = dblLeistungenMenge * dblLeistungenAnsatz * dblAnzahlZaehler * (100 - dblPauschalRabatt) / 100
                        Case 600000 To 699999
                            dblbetrag = dblLeistungenMenge * dblLeistungenAnsatz * dblAnzahlZaehler * (100 - dblPauschalRabatt) / 100
                        Case 700000 To 700100
                            ' Codes 700000–700100 use the Menge column itself as the amount, and
                            ' 700200–700400 use it negated.
                            dblbetrag = dblLeistungenMenge
                        Case 700200 To 700400
                            dblbetrag = -dblLeistungenMenge
                        Case 800000 To 899999
                            ' Deduction codes yield a negative amount, so their VAT reduces the
                            ' total unless FakturenArt is 2.
                            dblbetrag = -dblLeistungenMenge * dblLeistungenAnsatz * dblAnzahlZaehler * (100 - dblPauschalRabatt) / 100
                        Case 900000 To 999999
                            dblbetrag = 0
                    End Select

                    If intMWSTZahler = "0" Then
                        If intMWSTStatus = 2 Then
                            ' Inside the window the second rate is used. dblSatz still holds the
                            ' normal rate for the Else branch.
                            dblMWST = dblMWSTSatz
                            'MWST berechnen
                            If strInklExkl = "I" Then
                                'inkl. Porto/Spesen, also rausrechnen
                                dblbetragMWSTTotal = dblbetrag * dblMWST / (100 + dblMWST)
                                ' Inclusive amounts contain the VAT. For example, 108 at 8 gives
                                ' 108*8/108 = 8 VAT and a net of 100. Exclusive 100 at 8 gives
                                ' 100*8/100 = 8.
                                dblbetrag = dblbetrag - dblbetragMWSTTotal
                            Else
                                dblbetragMWSTTotal = dblbetrag * dblMWST / 100
                            End If
                            If intFakturenArt = 2 Then
                                ' For FakturenArt 2 the VAT is always added as positive, even when
                                ' the amount is negative.
                                dblbetragMWSTTotal = Math.Abs(dblbetragMWSTTotal)
                            End If
                            dblMWSTBasis += dblbetragMWSTTotal
                        Else
                            dblMWST = dblSatz
                            'MWST berechnen
                            If strInklExkl = "I" Then
                                'inkl. Porto/Spesen, also rausrechnen
                                dblbetragMWSTTotal = dblbetrag * dblMWST / (100 + dblMWST)
                                dblbetrag = dblbetrag - dblbetragMWSTTotal
                            Else
                                dblbetragMWSTTotal = dblbetrag * dblMWST / 100
                            End If
                            If intFakturenArt = 2 Then
                                dblbetragMWSTTotal = Math.Abs(dblbetragMWSTTotal)
                            End If
                            dblMWSTZahler += dblbetragMWSTTotal
                        End If
                    End If
                End While

                rdrResults.Close()
                cmdResults.Dispose()

                'Rundung auf 5 Rappen
                dblMWSTZahler = Math.Round(dblMWSTZahler * 20) / 20
                dblMWSTBasis = Math.Round(dblMWSTBasis * 20) / 20
                ''Ende der Berechnung
                If strDurchgang = "B" Then
                    strRENrMWST1B = strRENrMWST1B & CStr(dblMWSTZahler) & ";"
                    strRENrMWST2B = strRENrMWST2B & CStr(dblMWSTBasis) & ";"
                ElseIf strDurchgang = "C" Then
                    strRENrMWST1C = strRENrMWST1C & CStr(dblMWSTZahler) & ";"
                    strRENrMWST2C = strRENrMWST2C & CStr(dblMWSTBasis) & ";"
                ElseIf strDurchgang = "D" Then
                    strRENrMWST1D = strRENrMWST1D & CStr(dblMWSTZahler) & ";"
                    strRENrMWST2D = strRENrMWST2D & CStr(dblMWSTBasis) & ";"
                Else
                    strRENrMWST1 = strRENrMWST1 & CStr(dblMWSTZahler) & ";"
                    strRENrMWST2 = strRENrMWST2 & CStr(dblMWSTBasis) & ";" 'expmwstbasis
                End If
            Catch ex As Exception
                ' Closes the reader so the shared connection can run the next invoice's query.
                ' Nothing is appended for a failed invoice, so later entries shift one position
                ' against strRE.
                If rdrResults IsNot Nothing AndAlso Not rdrResults.IsClosed Then rdrResults.Close()
                MsgBox("Fehler beim Erstellen der MWST Anteile: " & ex.Message, vbCritical, "NORRATIA")
            End Try
        Next
        cnResults.Close()

    End Sub
    ''' <summary>
    ''' Selects in cmbVonPro the project whose DataValue matches the one chosen in cmbVonProNr,
    ''' using a linear scan. The scan has no end bound and relies on the ID being present in the
    ''' partner list. With nothing selected, focus goes back to the source combo.
    ''' </summary>
    Private Sub setVonProjekteCodeItem()
        '
        ' Eingestelltes Projekte anhand der ProjekteID durchfahren und setzen
        '
        If IsNothing(cmbVonProNr.SelectedItem) = False Then
            Dim tempID As Integer = CInt(cmbVonProNr.SelectedItem.DataValue)
            Dim tempPos As Integer = 0
            While cmbVonPro.Items(tempPos).DataValue <> tempID
                tempPos += 1
            End While
            cmbVonPro.SelectedItem = cmbVonPro.Items(tempPos)
        Else
            cmbVonProNr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of setVonProjekteCodeItem: the cmbVonPro selection drives cmbVonProNr.
    ''' </summary>
    Private Sub setVonProjekteNummerItem()
        '
        ' Eingestelltes Projekte anhand der ProjekteID durchfahren und setzen
        '
        If IsNothing(cmbVonPro.SelectedItem) = False Then
            Dim tempID As Integer = CInt(cmbVonPro.SelectedItem.DataValue)
            Dim tempPos As Integer = 0
            While cmbVonProNr.Items(tempPos).DataValue <> tempID
                tempPos += 1
            End While
            cmbVonProNr.SelectedItem = cmbVonProNr.Items(tempPos)
        Else
            cmbVonPro.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same scan for the Bis pair: cmbBisProNr drives cmbBisPro.
    ''' </summary>
    Private Sub setbisProjekteCodeItem()
        '
        ' Eingestelltes Projekte anhand der ProjekteID durchfahren und setzen
        '
        If IsNothing(cmbBisProNr.SelectedItem) = False Then
            Dim tempID As Integer = CInt(cmbBisProNr.SelectedItem.DataValue)
            Dim tempPos As Integer = 0
            While cmbBisPro.Items(tempPos).DataValue <> tempID
                tempPos += 1
            End While
            cmbBisPro.SelectedItem = cmbBisPro.Items(tempPos)
        Else
            cmbBisProNr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same scan for the Bis pair: cmbBisPro drives cmbBisProNr.
    ''' </summary>
    Private Sub setBisProjekteNummerItem()
        '
        ' Eingestelltes Projekte anhand der ProjekteID durchfahren und setzen
        '
        If IsNothing(cmbBisPro.SelectedItem) = False Then
            Dim tempID As Integer = CInt(cmbBisPro.SelectedItem.DataValue)
            Dim tempPos As Integer = 0
            While cmbBisProNr.Items(tempPos).DataValue <> tempID
                tempPos += 1
            End While
            cmbBisProNr.SelectedItem = cmbBisProNr.Items(tempPos)
        Else
            cmbBisPro.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns the date of the oldest invoice with an open balance above 0.01. The result starts at
    ''' gBeginnGeschaeftsJahr and can only move earlier, so it is never later than that date. If the
    ''' query fails, a message is shown and the minimum found so far is returned.
    ''' </summary>
    Private Function setVonDatum() As DateTime
        Dim tempVonDatum As DateTime
        'tempVonDatum muss wegen Genauigkeit (auf Datum 01.01.2008) gesetzt werden
        tempVonDatum = gBeginnGeschaeftsJahr
        Dim tempRechnungsDatum As DateTime
        Dim tempOffenerSaldo As Double = 0
        Dim strSQL As String

        strSQL = "SELECT A.FakturenNummer, A.FakturenDatum, "

        ' Each subquery totals all rows of the same invoice number by type: 1/2 billed, 3 negative
        ' deductions, 3 positive payments, 4/5 surcharges.
        strSQL = strSQL & "(select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt in ('1','2') ) as Bill,  "
        strSQL = strSQL & "(select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt = '3' and FakturenBetrag < 0) as Abzuege,  "
        strSQL = strSQL & "(select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenBetrag > 0 and FakturenArt ='3') as Zahlungen,  "
        strSQL = strSQL & "(select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and (FakturenArt = '4' or FakturenArt = '5')) as Zuschlaege "
        ' One row is returned per type 1 or 2 row. An invoice with several such rows is evaluated
        ' repeatedly, with the same result each time.
        strSQL = strSQL & "From mRechnung as A where (FakturenArt='1' or FakturenArt='2')"


        Dim cnResults As New SqlClient.SqlConnection
        Dim cmdResults As New SqlClient.SqlCommand
        cnResults.ConnectionString = myConnectionString
        cnResults.Open()
        Try
            cmdResults.Connection = cnResults
            cmdResults.CommandText = strSQL
            Dim rdrResults As SqlClient.SqlDataReader = cmdResults.ExecuteReader
            While rdrResults.Read
                ' Balance = Bill + Abzuege - Zahlungen + Zuschlaege, with NULL sums skipped. For
                ' example, 500 + (-20) - 300 + 10 = 190, so the invoice is open.
                tempOffenerSaldo = 0
                If Not rdrResults.IsDBNull(2) Then                      'Bill
                    tempOffenerSaldo = tempOffenerSaldo + rdrResults.GetValue(2)
                End If

                If Not rdrResults.IsDBNull(3) Then                      'Abzüge
                    tempOffenerSaldo = tempOffenerSaldo + rdrResults.GetValue(3)
                End If
                If Not rdrResults.IsDBNull(4) Then                      'Zahlungen
                    tempOffenerSaldo = tempOffenerSaldo - rdrResults.GetValue(4)
                End If
                If Not rdrResults.IsDBNull(5) Then                      'Zuschläge
                    tempOffenerSaldo = tempOffenerSaldo + rdrResults.GetValue(5)
                End If
                ' The 0.01 threshold treats tiny floating remainders as settled.
                If tempOffenerSaldo > 0.01 Then
                    If rdrResults.IsDBNull(1) Then
                        ' A missing invoice date counts as today, which only lowers the result if
                        ' today lies before the starting date.
                        tempRechnungsDatum = Date.Today
                    Else
                        tempRechnungsDatum = rdrResults.GetDateTime(1)
                    End If
                    If tempRechnungsDatum < tempVonDatum Then
                        tempVonDatum = tempRechnungsDatum
                    End If
                End If
            End While
            rdrResults.Close()
        Catch exc As Exception
            MsgBox("Fehler beim Einlesen der ältesten Leistung! " & exc.Message)
        End Try
        ' The connection is opened outside the Try, so an Open failure reaches the caller instead
        ' of the message box.
        cnResults.Close()
        Return (tempVonDatum)

    End Function

End Class
