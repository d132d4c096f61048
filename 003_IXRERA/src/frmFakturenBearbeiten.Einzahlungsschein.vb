' Prints payment slips for invoices and handles the checks on the form's entry fields.
' BESRerstellen finds the bank by its ESR value and stores that bank and the billing address on
' the invoice rows. It then reads the joined invoice, bank and address data into a DataSet and
' hands it, with a report template, to frmFakturenBearbeitenBESR to print, export or preview. The
' printer combo and strDruckerEZ are kept in step by PopulateInstalledPrintersCombo and the
' combo's events, so strDruckerEZ is the printer the slip form receives. Leave handlers correct or
' reject typed entries and record intLastField, and the project combos then reload the invoice
' numbers.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors
Imports System.IO

Partial Public Class frmFakturenBearbeiten
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole bank lookup, invoice update, query and output once per slip, uneAnzahl.Value
    ''' times, so the update is repeated on each pass. Every early Exit Sub also ends all remaining
    ''' passes. intFNr is stored in strFakNr and concatenated into the IN lists. bolPDF is not read
    ''' here; PDF output depends on cbERechnung.
    ''' </summary>
    Private Sub BESRerstellen(intFNr As Integer, bolMehrere As Boolean, Optional bolPDF As Boolean = False)

        Dim sSql As String
        Dim strTeile() As String
        Dim intBankid As Integer
        Dim i As Short
        Dim intAnzahl As Integer

        intAnzahl = uneAnzahl.Value


        For i = 1 To intAnzahl
            ' gFirma limits the match to the current firm's banks. The ESR text goes in as a
            ' parameter.
            sSql = "SELECT BankID FROM dBank WHERE ESR = @ESR and FirmaId = " & gFirma
            intBankid = 0
            If myDatabase = "MSSQL" Then
                Dim Conn As New SqlConnection
                Dim myCmd As New SqlCommand, myReader As SqlDataReader
                Dim myAdapter As New SqlDataAdapter
                Dim ds As New DataSet
                Conn.ConnectionString = myConnectionString
                Conn.Open()
                Try
                    myCmd.Connection = Conn
                    myCmd.CommandText = sSql
                    myCmd.Parameters.AddWithValue("@ESR", txtESR)
                    myReader = myCmd.ExecuteReader()
                    ' If several banks match, the last non-null BankID read wins; 0 means none was
                    ' found.
                    Do While myReader.Read()
                        If Not myReader.IsDBNull(0) Then
                            intBankid = myReader.GetInt32(0)
                        End If
                    Loop
                    ' The reader must be closed and the parameter removed before the same command
                    ' is reused, since an open reader blocks further commands on this connection.
                    myCmd.Dispose()
                    myReader.Close()
                    myCmd.Parameters.Clear()
                    If intBankid = 0 Then
                        MsgBox("Bank für Einzahlungsschein konnte nicht gelesen werden!", MsgBoxStyle.Exclamation, "SIEMI")
                        Exit Sub
                    End If

                    strFakNr = intFNr
                    ' With bolMehrere the billing address comes from AdressenLesenZuFakNr.
                    ' Otherwise the address list text is split on " >> " and its second part is
                    ' the search key, so "Name >> KEY" gives "KEY". Text without the separator
                    ' falls back to the lookup.
                    If bolMehrere = True Then
                        strSuchschluessel = AdressenLesenZuFakNr(intFakNr, "R")
                    Else
                        strTeile = Split(lbAdressen.Text, " >> ")
                        If strTeile.Length > 1 Then
                            strSuchschluessel = strTeile(1)
                        Else
                            strSuchschluessel = AdressenLesenZuFakNr(intFakNr, "R")
                        End If
                    End If
                    intAdressenId = AdressenIdLesen(strSuchschluessel)

                    '06.09.2007 neu 
                    sSql = "Update mRechnung set mRechnung.BankId = " & intBankid
                        ' Writes the found bank and address onto every invoice row with this
                        ' number and resets DebitorenKonto to 0, so the following join reads the
                        ' slip's bank through mRechnung.BankId.
                        sSql = sSql & ", mRechnung.AdressenId = " & intAdressenId
                        sSql = sSql & ", mRechnung.DebitorenKonto = 0 "
                        sSql = sSql & " WHERE mRechnung.FakturenNummer in (" & strFakNr & ") "

                    Try
                        myCmd.Connection = Conn
                        myCmd.CommandText = sSql
                        myCmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Fehler beim Zuweisen der Bank und Rechnungsadresse zur Rechnung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                        Exit Sub
                    End Try

                    sSql = "Select mRechnung.FakturenId, mRechnung.FakturenNummer, mRechnung.FakturenBetrag, mRechnung.FakturenDatum, mRechnung.BankId as FakBankId, "
                    sSql = sSql & "mRechnung.WaehrungId, mRechnung.FakturenArt, dBank.Bank, dBank.BankPLZ, dBank.BankOrt, dBank.KundenName, "
                    sSql = sSql & "dBank.KundenStrasse, dBank.BankNummer, dBank.Konto, dBank.ESR, dBank.ESR1, dBank.KundenPLZ, dBank.KundenOrt,"
                    sSql = sSql & "mAdressen.Anrede, mAdressen.Name, mAdressen.VorName, mAdressen.Zusatz1, mAdressen.Zusatz2, mAdressen.Strasse, "
                    sSql = sSql & "mAdressen.PostFach, mAdressen.Ort, mAdressen.PLZ, mAdressen.Land, mProjekte.ProjekteID "
                    sSql = sSql & "from mRechnung "
                    sSql = sSql & "INNER JOIN dBank ON dBank.BankId = mRechnung.BankId "
                    sSql = sSql & "INNER JOIN mProjekte ON mProjekte.ProjekteID = mRechnung.ProjekteId "
                    sSql = sSql & "INNER JOIN mAdressen ON mAdressen.AdressenId = "
                    ' A positive address id is joined as a literal, for example 57 gives
                    ' "mAdressen.AdressenId = 57". Otherwise the join uses the project's own
                    ' address column. Because all joins are INNER, an invoice without a matching
                    ' bank, project or address returns no row and ends in the "Keine Daten"
                    ' message.
                    sSql = sSql & IIf(intAdressenId > 0, intAdressenId, "mProjekte.AdressenId")
                    sSql = sSql & " Where mRechnung.FakturenNummer in (" & strFakNr & ") "
                    myCmd.CommandText = sSql
                    myCmd.Connection = Conn
                    myCmd.CommandType = CommandType.Text

                    Try
                        myAdapter.SelectCommand = myCmd
                        myAdapter.Fill(ds, "BESR")
                    Catch ex As Exception
                        MsgBox("Fehler beim Einlesen des Rechnungsdetails :" & ex.Message)
                        Exit Sub
                    End Try
                    ' Only the filled DataSet is needed from here on, so the connection is closed
                    ' before the report work.
                    Conn.Close()

                    Dim strDateipfad As String = gstrHauptPfad & "Vorlagen\" & txtVorlage

                    ' The template is first expected in the Vorlagen folder under gstrHauptPfad;
                    ' GetAuswertung supplies the path when that file is absent.
                    If Not System.IO.File.Exists(strDateipfad) Then strDateipfad = GetAuswertung(txtVorlage)

                    If ds.Tables(0).Rows.Count = 0 Then
                        MsgBox("Keine Daten vorhanden!", MsgBoxStyle.OkOnly, Nothing)
                        Exit Sub
                    End If

                    Dim fSB As New frmFakturenBearbeitenBESR()
                    fSB.Text = "Auswertung: " & strDateipfad
                    fSB.DsAuswertung = ds
                    fSB.strBericht = strDateipfad
                    fSB.strDrucker = strDruckerEZ
                    ' A single slip carries uneBetrag99. With three slips, passes 1 and 2 carry
                    ' uneBetrag and pass 3 carries uneBetrag99. Both are formatted with two
                    ' decimals.
                    If intAnzahl = 1 Then
                        fSB.strBetrag = FormatNumber(uneBetrag99.Value, 2)
                    Else
                        If i < intAnzahl Then
                            fSB.strBetrag = FormatNumber(uneBetrag.Value, 2)
                        Else
                            fSB.strBetrag = FormatNumber(uneBetrag99.Value, 2)
                        End If
                    End If
                    ' cbERechnung takes precedence over cbDirekt. No separator is inserted after
                    ' txtOrdner.Text, so "D:\Ablage\" with key "KEY" and number 1234 gives
                    ' "D:\Ablage\KEY\Fakturen\PDF1234ES.pdf".
                    If cbERechnung.Checked Then
                        strSavePathESPdf = txtOrdner.Text & strSuchschluessel & "\Fakturen\PDF" & strFakNr & "ES.pdf"
                        fSB.bolDirekt = False
                        fSB.bolPDF = True
                        fSB.strExportDatei = strSavePathESPdf
                        fSB.Drucken()
                    ElseIf cbDirekt.Checked = True Then
                        fSB.bolDirekt = True
                        fSB.bolPDF = False
                        fSB.strExportDatei = "C:"
                        fSB.Drucken()
                    Else
                        ' In preview mode Drucken still runs with both flags off, and the slip
                        ' form is then shown non-modally with the cursor already reset.
                        fSB.bolDirekt = False
                        fSB.bolPDF = False
                        fSB.strExportDatei = "C:"
                        fSB.Drucken()
                        Cursor.Current = Cursors.Default
                        fSB.Show()
                    End If

                    Cursor.Current = Cursors.Default

                    myAdapter.Dispose()
                    myCmd.Dispose()
                Catch ex As Exception
                    MsgBox("Fehler beim Lesen der Bank für den Einzahlungsschein:" & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                    Exit Sub
                Finally
                    If myReader IsNot Nothing Then myReader.Close()
                    Conn.Close()
                End Try
                Conn.Close()
            Else
                If myDatabase = "Pervasive" Then

                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Together with the handler below this makes the two boxes mutually exclusive, while both may
    ''' still be unchecked.
    ''' </summary>
    Private Sub cbEZ_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEZ.CheckedChanged
        If cbEZ.Checked = True Then cbOhneEZ.Checked = False
    End Sub

    Private Sub cbOhneEZ_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOhneEZ.CheckedChanged
        If cbOhneEZ.Checked = True Then cbEZ.Checked = False
    End Sub

    ''' <summary>
    ''' An empty gDruckerSIEMI or strDruckerEZ takes the default printer, which a new PrintDocument
    ''' reports. The combo is then filled with every installed printer, and the entry equal to
    ''' strDruckerEZ is selected.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()
        Dim i As Integer
        Dim strPrinter As String

        Dim PrintDoc As New PrintDocument

        If gDruckerSIEMI = "" Then gDruckerSIEMI = PrintDoc.PrinterSettings.PrinterName
        If strDruckerEZ = "" Then strDruckerEZ = PrintDoc.PrinterSettings.PrinterName

        For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
            strPrinter = PrinterSettings.InstalledPrinters(i)
            ComboInstalledPrinters.Items.Add(strPrinter)
            If strPrinter = strDruckerEZ _
            Then
                ComboInstalledPrinters.SelectedIndex = i
            End If
        Next
        ' No match means the stored printer is no longer installed. strDruckerEZ is reset to the
        ' default printer and the list is rebuilt, being cleared first so no entries are
        ' duplicated. If even the default is not found, the first entry is taken.
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            strDruckerEZ = PrintDoc.PrinterSettings.PrinterName
            ComboInstalledPrinters.Items.Clear()
            For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
                strPrinter = PrinterSettings.InstalledPrinters(i)
                ComboInstalledPrinters.Items.Add(strPrinter)
                If strPrinter = strDruckerEZ Then
                    ComboInstalledPrinters.SelectedIndex = i
                End If
            Next
            If ComboInstalledPrinters.SelectedIndex < 0 Then ComboInstalledPrinters.SelectedIndex = 0
        End If
    End Sub

    Private Sub ComboInstalledPrinters_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        ' Keeps strDruckerEZ equal to the visible selection, which BESRerstellen passes to the
        ' slip form.
        strDruckerEZ = ComboInstalledPrinters.Text.Trim
    End Sub

    Private Sub uneVonFakNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneVonFakNr.Leave
        ' A typed value that is not in the list is replaced by the first entry, and the amount is
        ' not read on that pass.
        If uneVonFakNr.SelectedIndex = -1 And uneVonFakNr.Items.Count > 0 Then
            MsgBox("Bitte Faktura-Nr. wählen!", MsgBoxStyle.Critical, "SIEMI")
            uneVonFakNr.SelectedIndex = 0
            Exit Sub
        End If
        ' An empty field with more than one entry selects the second entry. With at most one entry
        ' the handler leaves intVonFakNr and dblBetragEZ unchanged.
        If uneVonFakNr.Text = "" Then
            If uneVonFakNr.Items.Count > 1 Then
                uneVonFakNr.SelectedIndex = 1
            Else
                Exit Sub
            End If
        End If
        ' The text is converted implicitly to the invoice number, and dblBetragEZ then holds that
        ' invoice's amount.
        intVonFakNr = uneVonFakNr.Text
        dblBetragEZ = FakturenBetragLesen(intVonFakNr)
    End Sub

    Private Sub uneBisFakNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneBisFakNr.Leave
        If uneBisFakNr.SelectedIndex = -1 And uneBisFakNr.Items.Count > 0 Then
            MsgBox("Bitte Faktura-Nr. wählen!", MsgBoxStyle.Critical, "SIEMI")
            uneBisFakNr.SelectedIndex = 0
        End If
    End Sub

    Private Sub uneSprache_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneSprache.Leave
        If uneSprache.SelectedIndex = -1 And uneSprache.Items.Count > 0 Then
            MsgBox("Bitte Sprache wählen!", MsgBoxStyle.Critical, "SIEMI")
            uneSprache.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmbProjekteCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.Leave
        ' Clearing the code also clears the number. An unknown code keeps the focus and returns
        ' before PopulateFakNr, so the invoice list is only reloaded for an empty or valid entry.
        If cmbProjekteCode.Text = "" Then
            cmbProjekteNummer.Text = ""
        Else
            If cmbProjekteCode.SelectedIndex < 0 Then
                MsgBox(gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbProjekteCode.Focus()
                Exit Sub
            Else
                ' Replaces the typed text with the item's display text so the field shows exactly
                ' the list value.
                cmbProjekteCode.Text = cmbProjekteCode.Items(cmbProjekteCode.SelectedIndex).DisplayText
                cmbProjekteCode.Refresh()
            End If
        End If
        ' intLastField records the tab index of the field just left before PopulateFakNr reloads
        ' the invoice numbers.
        intLastField = sender.tabindex
        PopulateFakNr()
        Exit Sub
    End Sub

    Private Sub cmbProjekteNummer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.Leave
        ' Mirrors the code combo: an empty number clears the code, and an unknown number keeps the
        ' focus without reloading the invoice numbers.
        If cmbProjekteNummer.Text = "" Then
            cmbProjekteCode.Text = ""
        Else
            If cmbProjekteNummer.SelectedIndex < 0 Then
                MsgBox(gProjektBezeichnungEW & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbProjekteNummer.Focus()
                Exit Sub
            Else
                cmbProjekteNummer.Text = cmbProjekteNummer.Items(cmbProjekteNummer.SelectedIndex).DisplayText
                cmbProjekteNummer.Refresh()
            End If
        End If
        intLastField = sender.tabindex
        PopulateFakNr()
        Exit Sub
    End Sub

    Private Sub uneVorlage_leave(sender As Object, e As EventArgs) Handles uneVorlage.Leave
        ' A non-empty name not in the list is rejected with a message, a beep and the focus back.
        ' Unlike the project combos, intLastField is still updated afterwards.
        If uneVorlage.Text.Trim.Length > 0 Then
            If uneVorlage.SelectedIndex < 0 Then
                If uneVorlage.Items.Count >= 0 Then
                    MsgBox("Vorlage nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                    Beep()
                    uneVorlage.Focus()
                End If
            Else
                uneVorlage.Text = uneVorlage.Items(uneVorlage.SelectedIndex).DisplayText
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub ComboInstalledPrinters_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.Leave
        ' A blank printer field restores the list. strDruckerEZ is saved before Items.Clear
        ' because a changed selection lets the SelectionChanged handler overwrite it. The saved
        ' name is restored so the rebuild reselects the previous printer.
        If ComboInstalledPrinters.Text.Trim.Length = 0 Then
            Dim strDrucker As String = strDruckerEZ
            ComboInstalledPrinters.Items.Clear()
            strDruckerEZ = strDrucker
            PopulateInstalledPrintersCombo()
        ElseIf ComboInstalledPrinters.SelectedIndex < 0 Then
            ' Typed text that names no installed printer is rejected, and the focus returns to the
            ' combo.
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
    ''' Selects the whole content whenever one of these editors enters edit mode, so typing replaces
    ''' the old value. The late-bound call on sender needs Option Strict Off.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(sender As Object, e As EventArgs) _
     Handles uneVorlage.AfterEnterEditMode, uneSprache.AfterEnterEditMode,
     cmbProjekteNummer.AfterEnterEditMode, cmbProjekteCode.AfterEnterEditMode,
     uneVonFakNr.AfterEnterEditMode, uneBisFakNr.AfterEnterEditMode
        'Note how sender is defined as a generic type until runtime in .Net

        sender.selectAll()
    End Sub

    ''' <summary>
    ''' Returns the comment of invoice intFakNr when its FakturenArt is "1" or "2". The result is an
    ''' empty string for a number of 0 or less, no matching row, a null comment or a query error,
    ''' which is shown in a message. If several rows match, the last one read wins.
    ''' </summary>
    Private Function LesenKommentarZuFakNr(ByVal intFakNr As Integer) As String

        Dim Kommentar As String = ""
        If myDatabase = "MSSQL" Then
            Dim sSql As String
            Dim Conn As New SqlConnection
            Dim myCmd As New SqlCommand, myReader As SqlDataReader
            Conn.ConnectionString = myConnectionString
            Conn.Open()
            Try
                ' The connection is opened before this check, so a non-positive number still opens
                ' and closes a connection without querying.
                If intFakNr > 0 Then
                    sSql = "select mRechnung.FakturenNummer, mRechnung.Kommentar from mRechnung"
                    sSql = sSql & " where mRechnung.FakturenNummer = " & intFakNr
                    sSql = sSql & " and (mRechnung.FakturenArt='1' or mRechnung.FakturenArt='2') "
                    myCmd.Connection = Conn
                    myCmd.CommandText = sSql
                    myReader = myCmd.ExecuteReader()
                    Do While myReader.Read()
                        If myReader.IsDBNull(1) Then
                            Kommentar = ""
                        Else
                            Kommentar = myReader.GetString(1)
                        End If
                    Loop
                    myCmd.Dispose()
                    myReader.Close()
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            Conn.Close()
        Else
            If myDatabase = "Pervasive" Then

            End If
        End If

        Return Kommentar

    End Function

End Class
