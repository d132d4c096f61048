' Handles the selection criteria of the report form: project and address group pickers, printer
' choice, sort order and the checks on the from/to range combos. Group selections travel as a
' 40-character dot-filled position string. The list box contents are packed into it and passed to
' a dialog. On OK, the returned string becomes a code list, and the list box is re-read from SQL
' Server. The same list boxes feed the one-line group texts used for printing. Each Leave handler
' records the tab index of the left field in intLastField, and most first correct or flag
' unmatched input.
Imports System.Data.SqlClient
Partial Public Class frmAusArbPro1
    Inherits System.Windows.Forms.Form

#Region "Projektegruppe"
    ''' <summary>
    ''' Packs the current list box contents into the position string before the dialog opens, so the
    ''' dialog starts with the existing selection. The list is re-read only when the dialog returns
    ''' OK; a cancel leaves it unchanged.
    ''' </summary>
    Private Sub btnProGru_Click(sender As System.Object, e As System.EventArgs) Handles btnProGru.Click
        'Projektegruppen Auswahl mittels Dialogbox.
        Cursor.Current = Cursors.AppStarting
        strProGru = ProjektGruppenZuString
        Dim frmProGru As New frmProjektGruppen
        frmProGru.strPProGru = strProGru
        Cursor.Current = Cursors.Default
        If (frmProGru.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            strProGru = frmProGru.strPProGru
            ProjektGruppenLesen(strProGru)    'Projektegruppen-Anzeige aktualisieren
            lbProjektgruppen.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds lbProjektgruppen from a position string. ProjektGruppenReturn turns the string into
    ''' a code list, and the matching rows of mProjekteGruppen for company gFirma are read, sorted
    ''' by code. Each item becomes the code, a tab and the description. Work happens only when
    ''' myDatabase is "MSSQL".
    ''' </summary>
    Private Sub ProjektGruppenLesen(strProjektGruppen As String)
        If myDatabase = "MSSQL" Then
            Dim cn As New SqlConnection
            Dim cmd As New SqlCommand
            Dim dtrreader As SqlDataReader
            Dim strCodes As String = ""
            ' An empty selection is replaced by 40 dots, the same blank pattern
            ' ProjektGruppenZuString starts from. The check below then always passes, and the
            ' conversion helper decides whether any code is set.
            If strProjektGruppen = "" Then strProjektGruppen = "........................................"
            If strProjektGruppen <> "" Then                 'Nicht leere Gruppe(n) / Code(s) vorhanden ?
                strCodes = ProjektGruppenReturn(strProjektGruppen.Trim)
            End If
            If strCodes <> "" Then                  'mindestens eine Gruppe in Firma1
                'Projektegruppen der Firma X Lesen 
                sqlString = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
                ' strCodes is placed verbatim inside IN (...), so ProjektGruppenReturn has to
                ' deliver a ready SQL value list; only the company id is passed as a parameter.
                sqlString += "FirmaID = @FirmaID and Code In (" & strCodes & ") Order By Code"
                cn.ConnectionString = myConnectionString
                cn.Open()
                Try
                    cmd.Connection = cn
                    cmd.CommandText = sqlString
                    cmd.Parameters.AddWithValue("@FirmaID", gFirma)
                    dtrreader = cmd.ExecuteReader()
                    ' Cleared only after ExecuteReader has succeeded, so a failing query keeps the
                    ' previous entries and just shows the error text.
                    lbProjektgruppen.Items.Clear()
                    Dim myCodeNr As String
                    While dtrreader.Read()
                        ' Column 1 is Code and column 2 is Beschreibung; column 0, the id, is
                        ' selected but not read here.
                        myCodeNr = dtrreader.GetString(1)
                        myCodeNr += ControlChars.Tab
                        myCodeNr += dtrreader.GetString(2)
                        lbProjektgruppen.Items.Add(myCodeNr)
                    End While
                    dtrreader.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                cn.Close()
            Else
                ' With no code set, the list is emptied and no connection is opened.
                lbProjektgruppen.Items.Clear()
                Exit Sub
            End If
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Writes one character per list item into a 40-character dot string. The first two characters
    ''' of an item are read as the 1-based target position, and the third is the character placed
    ''' there. Example: an item starting with "05X" gives i = 5 and "....X" followed by 35 dots.
    ''' Positions must stay within 1 to 40, otherwise Left or Right gets a negative length.
    ''' </summary>
    Private Function ProjektGruppenZuString() As String  ' Abfüllen der Projekte Gruppe(n) in den Main-String und Auffüllung mit Punkte
        Dim zl, i As Integer, TempString As String
        ProjektGruppenZuString = "........................................"
        i = 0   'Von Position 1 abfüllen
        TempString = ""
        For zl = 0 To lbProjektgruppen.Items.Count - 1
            ' An empty item keeps i and TempString from the previous item, so the same position is
            ' written again.
            If lbProjektgruppen.Items(zl) <> "" Then    'Alten Zähler retten
                i = Strings.Left(lbProjektgruppen.Items(zl), 2)
                TempString = Strings.Mid(lbProjektgruppen.Items(zl), 3, 1)
            End If
            ' Left(s, i-1) keeps the characters before position i and Right(s, 40-i) keeps those
            ' after it, so the length stays 40; for i = 40 the right part is empty.
            ProjektGruppenZuString = Strings.Left(ProjektGruppenZuString, i - 1) & TempString & Strings.Right(ProjektGruppenZuString, 40 - i)
        Next zl
    End Function
#End Region

#Region "Adressegruppe"
    ''' <summary>
    ''' Same packing as ProjektGruppenZuString, applied to lbAdressgruppen.
    ''' </summary>
    Private Function AdressGruppenZuString() As String  'Abfüllen der Adress Gruppe(n) in den Main-String und Auffüllung mit Punkte
        Dim zl, i As Integer, TempString As String
        AdressGruppenZuString = "........................................"
        i = 0   'Von Position 1 abfüllen
        TempString = ""
        For zl = 0 To lbAdressgruppen.Items.Count - 1
            If lbAdressgruppen.Items(zl) <> "" Then    'Alten Zähler retten
                i = Strings.Left(lbAdressgruppen.Items(zl), 2)
                TempString = Strings.Mid(lbAdressgruppen.Items(zl), 3, 1)
            End If
            AdressGruppenZuString = Strings.Left(AdressGruppenZuString, i - 1) & TempString & Strings.Right(AdressGruppenZuString, 40 - i)
        Next zl
    End Function

    ''' <summary>
    ''' Same flow as ProjektGruppenLesen, reading mAdressenGruppen; the position string is converted
    ''' with the same ProjektGruppenReturn helper.
    ''' </summary>
    Private Sub AdressGruppenLesen(strAdressGruppen As String)
        'Adress-Gruppen anzeigen
        If myDatabase = "MSSQL" Then
            Dim cn As New SqlConnection
            Dim cmd As New SqlCommand
            Dim dtrreader As SqlDataReader
            Dim strCodes As String = ""
            If strAdressGruppen = "" Then strAdressGruppen = "........................................"
            If strAdressGruppen <> "" Then                 'Nicht leere Gruppe(n) / Code(s) vorhanden ?
                strCodes = ProjektGruppenReturn(strAdressGruppen.Trim)
            End If
            If strCodes <> "" Then                  'mindestens eine Gruppe in Firma1
                'Adressgruppen der Firma X Lesen 
                sqlString = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                sqlString += "FirmaID = @FirmaID and Code In (" & strCodes & ") Order By Code"
                cn.ConnectionString = myConnectionString
                cn.Open()
                Try
                    cmd.Connection = cn
                    cmd.CommandText = sqlString
                    cmd.Parameters.AddWithValue("@FirmaID", gFirma)
                    dtrreader = cmd.ExecuteReader()
                    lbAdressgruppen.Items.Clear()
                    Dim myCodeNr As String
                    While dtrreader.Read()
                        myCodeNr = dtrreader.GetString(1)
                        myCodeNr += ControlChars.Tab
                        myCodeNr += dtrreader.GetString(2)
                        lbAdressgruppen.Items.Add(myCodeNr)
                    End While
                    dtrreader.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                cn.Close()
            Else
                lbAdressgruppen.Items.Clear()
                Exit Sub
            End If
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub
    ''' <summary>
    ''' Same dialog round trip as btnProGru_Click, except that the dialog's search key is reset to
    ''' empty each time.
    ''' </summary>
    Private Sub btnAdrGru_Click(sender As System.Object, e As System.EventArgs) Handles btnAdrGru.Click
        'Adressegruppen Auswahl mittels Dialogbox.
        Cursor.Current = Cursors.AppStarting
        strAdrGru = AdressGruppenZuString()
        Dim frmAdrGru As New frmAdressgruppen
        frmAdrGru.strPAdrgru = strAdrGru
        frmAdrGru.strPSuchschluessel = ""
        Cursor.Current = Cursors.Default
        If (frmAdrGru.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            strAdrGru = frmAdrGru.strPAdrgru
            AdressGruppenLesen(strAdrGru)   'Adressegruppen-Anzeige aktualisieren
            lbAdressgruppen.Refresh()
        End If
    End Sub
#End Region

#Region "Text Anzeige Printer"
    ''' <summary>
    ''' Builds the printable group line: "Adressgruppe(n): " before the first item and " / " between
    ''' later ones. Each item is cut to its text from the fifth character on; for example, an item
    ''' of 9 characters contributes characters 5 to 9. An empty list gives an empty string.
    ''' </summary>
    Private Function AdressGruppenAnzeige() As String
        Dim zl As Integer, TempString As String
        Dim TempString1 As String
        AdressGruppenAnzeige = ""
        TempString = ""
        If lbAdressgruppen.Items.Count > 0 Then
            For zl = 0 To lbAdressgruppen.Items.Count - 1
                TempString1 = lbAdressgruppen.Items(zl)
                If TempString.Length > 0 Then
                    TempString += " / " & Mid(TempString1, 5, TempString1.Length - 4)
                Else
                    TempString += "Adressgruppe(n): " & Mid(TempString1, 5, TempString1.Length - 4)
                End If
            Next zl
        End If
        AdressGruppenAnzeige = TempString
    End Function

    ''' <summary>
    ''' Same as AdressGruppenAnzeige, with the prefix "Projektgruppe(n): ".
    ''' </summary>
    Private Function ProjektGruppenAnzeige() As String
        Dim zl As Integer, TempString As String
        Dim TempString1 As String
        TempString = ""
        If lbProjektgruppen.Items.Count > 0 Then
            For zl = 0 To lbProjektgruppen.Items.Count - 1
                TempString1 = lbProjektgruppen.Items(zl)
                If TempString.Length > 0 Then
                    TempString += " / " & Mid(TempString1, 5, TempString1.Length - 4)
                Else
                    TempString += "Projektgruppe(n): " & Mid(TempString1, 5, TempString1.Length - 4)
                End If
            Next zl
        End If
        ProjektGruppenAnzeige = TempString
    End Function
#End Region

#Region "PrinterComboBox"
    ''' <summary>
    ''' Mirrors the start selection into the end combo, so a one-item range is preset.
    ''' </summary>
    Private Sub cmbVonPro_SelectedIndexChanged(sender As Object, e As EventArgs)
        cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex 'von tritt ein bei mehrzeitige selektion
    End Sub
    ''' <summary>
    ''' Fills ComboInstalledPrinters with all installed printers and selects gDruckerSIEMI. If that
    ''' name is empty, it is first set to the system default printer. If it is not installed, it is
    ''' reset to the default and searched again, and if even that fails the first entry is taken.
    ''' Items are appended, so the list has to be empty beforehand, as ComboInstalledPrinters_Leave
    ''' ensures.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()
        Dim i As Integer, PrinterName As String
        ' The PrinterSettings of a new PrintDocument name the default printer, which serves as the
        ' fallback.
        Dim doc As New Drawing.Printing.PrintDocument()
        If gDruckerSIEMI = "" Then 'Ist Drucker sind gesichert ?
            gDruckerSIEMI = doc.PrinterSettings.PrinterName   'Wenn keine Daten, Mit default Drucker belegen
        End If
        For i = 0 To Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1       'Durchlauf alle Drucker
            PrinterName = Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
            ComboInstalledPrinters.Items.Add(PrinterName)
            If PrinterName = gDruckerSIEMI Then ComboInstalledPrinters.SelectedIndex = i    'Eigenen Drucker auswählen
        Next

        ' SelectedIndex stays -1 when no installed printer matched the stored name.
        If ComboInstalledPrinters.SelectedIndex < 0 Then    'nicht vorhanden
            gDruckerSIEMI = doc.PrinterSettings.PrinterName   'Mit default Drucker belegen
            For i = 0 To Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1       'Durchlauf alle Drucker
                PrinterName = Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
                If PrinterName = gDruckerSIEMI Then ComboInstalledPrinters.SelectedIndex = i    'Eigenen Drucker auswählen
            Next
            If ComboInstalledPrinters.SelectedIndex < 0 Then ComboInstalledPrinters.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Stores the chosen printer name, trimmed, as the global printer setting that
    ''' PopulateInstalledPrintersCombo reads.
    ''' </summary>
    Private Sub ComboInstalledPrinters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        gDruckerSIEMI = ComboInstalledPrinters.Text.Trim
    End Sub
#End Region

    ''' <summary>
    ''' Records which field was left last; every Leave handler in this class does the same at its
    ''' end. dtpVonDat also runs dtpVonDat_Leave, which writes the same value.
    ''' </summary>
    Private Sub on_leave(sender As Object, e As System.EventArgs) Handles cbFakDat.Leave, dtpBisDat.Leave, dtpVonDat.Leave
        intLastField = sender.tabindex
    End Sub

#Region "Sortieren"
    ''' <summary>
    ''' Switches sorting to project name: this label turns blue and the number label returns to
    ''' normal. The number combos move to tab indexes 103/104, so they come after lower-indexed
    ''' fields. Clicking the already active label does nothing, because of the colour check.
    ''' </summary>
    Private Sub lblVonPro_Click(sender As System.Object, e As System.EventArgs) Handles lblvonPro.Click
        If lblvonPro.ForeColor = SystemColors.ControlText Then
            lblvonPro.ForeColor = Color.Blue : lblvonProNr.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 103 : cmbBisProNr.TabIndex = 104
            strSortPro = "pro"
            cmbVonPro.Focus()
        End If
    End Sub
    Private Sub lblVonProNr_Click(sender As System.Object, e As System.EventArgs) Handles lblvonProNr.Click
        If lblvonProNr.ForeColor = SystemColors.ControlText Then
            lblvonProNr.ForeColor = Color.Blue : lblvonPro.ForeColor = SystemColors.ControlText
            ' Reverse of lblVonPro_Click: the number combos get tab indexes 3/4 and strSortPro
            ' becomes "pronr".
            cmbVonProNr.TabIndex = 3 : cmbBisProNr.TabIndex = 4
            strSortPro = "pronr"
            cmbVonProNr.Focus()
        End If
    End Sub
#End Region

#Region "Projekt, Abteilung, ProjektNummer, KeyVerwaltung"
    ''' <summary>
    ''' While the user is in cmbVonPro, the matching number entry is set and both end combos copy
    ''' the start selection, so the range begins as a single project.
    ''' </summary>
    Private Sub cmbVonPro_SelectionChanged(sender As Object, e As EventArgs) Handles cmbVonPro.SelectionChanged
        ' The Focused check stops programmatic changes from re-running this handler. The
        ' assignments below target unfocused combos, so their handlers skip as well.
        If cmbVonPro.Focused Then
            setVonProjekteNummerItem()
            cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
        End If
    End Sub

    Private Sub cmbVonProNr_SelectionChanged(sender As Object, e As EventArgs) Handles cmbVonProNr.SelectionChanged
        If cmbVonProNr.Focused Then
            setVonProjekteCodeItem()
            cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
        End If
    End Sub
    ''' <summary>
    ''' Only the end number is synced here; the start fields stay as they are.
    ''' </summary>
    Private Sub cmbBisPro_SelectionChanged(sender As Object, e As EventArgs) Handles cmbBisPro.SelectionChanged
        If cmbBisPro.Focused Then
            setBisProjekteNummerItem()
        End If
    End Sub
    Private Sub cmbBisProNr_SelectionChanged(sender As Object, e As EventArgs) Handles cmbBisProNr.SelectionChanged
        If cmbBisProNr.Focused Then
            setbisProjekteCodeItem()
        End If
    End Sub
    ''' <summary>
    ''' Empty text with items available gives a message and a reset to the first item. Text without
    ''' a matching item gives a message only, and the text stays. Otherwise the text is rewritten to
    ''' the item's DisplayText, so the shown text equals the selected entry.
    ''' </summary>
    Private Sub cmbVonPro_Leave(sender As Object, e As System.EventArgs) Handles cmbVonPro.Leave
        If cmbVonPro.Text = "" Then
            If cmbVonPro.Items.Count > 0 Then
                MsgBox("Bitte von " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                cmbVonPro.SelectedIndex = 0
            End If
        Else
            If cmbVonPro.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonPro.Text = cmbVonPro.Items(cmbVonPro.SelectedIndex).DisplayText
                cmbVonPro.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Unlike the start combo, a missing or unmatched end project is set to the start combo's
    ''' index, giving a one-project range.
    ''' </summary>
    Private Sub cmbBisPro_Leave(sender As Object, e As System.EventArgs) Handles cmbBisPro.Leave
        If cmbBisPro.Text = "" Then
            If cmbBisPro.Items.Count > 0 Then
                MsgBox("Bitte bis " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            End If
        Else
            If cmbBisPro.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            Else
                cmbBisPro.Text = cmbBisPro.Items(cmbBisPro.SelectedIndex).DisplayText
                cmbBisPro.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' For the number combo, empty text is not an error in itself: if an entry is still selected,
    ''' its text is restored. Only when nothing is selected does the message appear and the first
    ''' entry get chosen.
    ''' </summary>
    Private Sub cmbVonProNr_Leave(sender As Object, e As System.EventArgs) Handles cmbVonProNr.Leave
        If cmbVonProNr.Text.Length > 0 Then
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        Else
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                If cmbVonProNr.Items.Count > 0 Then cmbVonProNr.SelectedIndex = 0
            Else
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Mirror of cmbVonProNr_Leave. Unmatched text falls back to the start number's index, and an
    ''' empty field with no selection falls back to the last entry, so the range reaches to the end.
    ''' </summary>
    Private Sub cmbBisProNr_Leave(sender As Object, e As System.EventArgs) Handles cmbBisProNr.Leave
        If cmbBisProNr.Text.Length > 0 Then
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
            Else
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        Else
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                If cmbBisProNr.Items.Count > 0 Then cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
            Else
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

#End Region

#Region "Bearbeiter"
    ''' <summary>
    ''' Same check as cmbVonPro_Leave, for the start employee.
    ''' </summary>
    Private Sub cmbVonMit_Leave(sender As Object, e As System.EventArgs) Handles cmbVonMit.Leave
        If cmbVonMit.Text = "" Then
            If cmbVonMit.Items.Count > 0 Then
                MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                cmbVonMit.SelectedIndex = 0
            End If
        Else
            If cmbVonMit.SelectedIndex < 0 Then
                MsgBox("Von Mitarbeiter nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonMit.Text = cmbVonMit.Items(cmbVonMit.SelectedIndex).DisplayText
                cmbVonMit.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' An empty end employee is set to the start employee's index; unmatched text only raises the
    ''' message.
    ''' </summary>
    Private Sub cmbBisMit_Leave(sender As Object, e As System.EventArgs) Handles cmbBisMit.Leave
        If cmbBisMit.Text = "" Then
            If cmbBisMit.Items.Count > 0 Then
                MsgBox("Bitte bis Mitarbeiter wählen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
            End If
        Else
            If cmbBisMit.SelectedIndex < 0 Then
                MsgBox("Bis Mitarbeiter nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbBisMit.Text = cmbBisMit.Items(cmbBisMit.SelectedIndex).DisplayText
                cmbBisMit.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

#End Region

#Region "Leistungscode"
    ''' <summary>
    ''' Same check as cmbVonMit_Leave, for the start activity code.
    ''' </summary>
    Private Sub cmbVonLst_Leave(sender As Object, e As System.EventArgs) Handles cmbVonLst.Leave
        If cmbVonLst.Text = "" Then
            If cmbVonLst.Items.Count > 0 Then
                MsgBox("Bitte von Leistungscode wählen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                cmbVonLst.SelectedIndex = 0
            End If
        Else
            If cmbVonLst.SelectedIndex < 0 Then
                MsgBox("Von Leistungscode nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonLst.Text = cmbVonLst.Items(cmbVonLst.SelectedIndex).DisplayText
                cmbVonLst.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Here an empty end is set to the last entry, so the range runs from the start code to the end
    ''' of the list.
    ''' </summary>
    Private Sub cmbBisLst_Leave(sender As Object, e As System.EventArgs) Handles cmbBisLst.Leave
        If cmbBisLst.Text = "" Then
            If cmbBisLst.Items.Count > 0 Then
                MsgBox("Bitte bis Leistungscode wählen!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                cmbBisLst.SelectedIndex = cmbBisLst.Items.Count - 1
            End If
        Else
            If cmbBisLst.SelectedIndex < 0 Then
                MsgBox("Bis Leistungscode nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbBisLst.Text = cmbBisLst.Items(cmbBisLst.SelectedIndex).DisplayText
                cmbBisLst.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

#End Region

    ''' <summary>
    ''' An empty department is accepted. Text without a matching entry gives a message, a beep and
    ''' focus back to the combo; a match is rewritten to the entry's DisplayText.
    ''' </summary>
    Private Sub cmbAbteilung_Leave(sender As Object, e As System.EventArgs) Handles cmbAbteilung.Leave
        If cmbAbteilung.Text.Trim.Length > 0 Then    'Wenn leer, dann geht Liste nach ganz oben
            If cmbAbteilung.SelectedIndex < 0 Then
                If cmbAbteilung.Items.Count >= 0 Then
                    MsgBox("Abteilung nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                    Beep()
                    cmbAbteilung.Focus()
                End If
            Else
                cmbAbteilung.Text = cmbAbteilung.Items(cmbAbteilung.SelectedIndex).DisplayText
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Empty printer text rebuilds the whole list and reselects the stored printer. Unmatched text
    ''' is flagged and focus returns. A match is normalised to the entry's text.
    ''' </summary>
    Private Sub ComboInstalledPrinters_Leave(sender As Object, e As System.EventArgs) Handles ComboInstalledPrinters.Leave
        If ComboInstalledPrinters.Text.Trim.Length = 0 Then
            ' gDruckerSIEMI is saved and restored around Clear, so a change made to it during
            ' clearing, such as by the SelectionChanged handler above, cannot decide which printer
            ' PopulateInstalledPrintersCombo reselects.
            Dim strDrucker As String = gDruckerSIEMI
            ComboInstalledPrinters.Items.Clear()
            gDruckerSIEMI = strDrucker
            PopulateInstalledPrintersCombo()
        Else
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                If ComboInstalledPrinters.Items.Count >= 0 Then
                    MsgBox("Drucker nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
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
    ''' Selects the first two characters on entry, so typing replaces them directly.
    ''' </summary>
    Private Sub dtpVonDat_Enter(sender As Object, e As System.EventArgs) Handles dtpVonDat.Enter
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub
    ''' <summary>
    ''' A value that IsDate does not accept is replaced by gBeginnGeschaeftsJahr, and focus returns
    ''' with a beep.
    ''' </summary>
    Private Sub dtpVonDat_Leave(sender As Object, e As System.EventArgs) Handles dtpVonDat.Leave
        If Not IsDate(dtpVonDat.Value) Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub
End Class
