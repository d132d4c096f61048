' Handles the invoice form's e-mail, attachment and instalment actions, plus helpers that add
' blank paragraphs and tab stops to an Open XML Word body. btnEmail_Click finds the invoice PDF
' and payment-slip PDF in the invoice address's folder and passes them to frmEMail.
' btnAnhangNeu_Click replaces, extends or opens the stored attachment through the ModuleTools blob
' calls, then AnzeigeAnhang refreshes the attachment label. The Word helpers share the form fields
' _WordBody and _WordPara: tab stops always go into whichever paragraph ZeileSchreibenXMLleer made
' current last. ReAdresseAktualisieren fills lbAdressen with "code >> address" items, which
' lbAdressen_SelectedIndexChanged splits again.
#Region "Imports"

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Wordprocessing
Imports System.Linq
Imports System.Data.SqlClient
Imports GemBox.Document
Imports epmergepdf
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Resources


#End Region

Partial Public Class frmFakturenBearbeiten
    Inherits System.Windows.Forms.Form

#Region "Variablen deklarieren"

#End Region


    ' ------------------------------------------------------------------------
    ' Arrays zurueck setzen
    ' ------------------------------------------------------------------------
    Private Sub ClearArrayXML()
        ' Clears slots 0 through 8 of the three parallel tab arrays and zeroes the tab count, so
        ' the next line builds its tab layout from nothing.
        For i As Integer = 0 To 8
            arrTab(i) = 0
            arrTabArt(i) = 0
            arrString(i) = ""
        Next
        iAnzTab = 0
    End Sub

    ' ------------------------------------------------------------------------
    Public Sub InsertTabStopsXML(ByVal Spaces As Integer, Optional ByVal Alignment As String = "Left")
        ' ------------------------------------------------------------------------
        ' Fuegt Tab-Stops ein (einzeln)

        Dim tbs As New DocumentFormat.OpenXml.Wordprocessing.TabStop
        ' A width of zero adds no tab stop. Otherwise the position is Spaces times kFakTab,
        ' rounded up, so a product of 283.4 becomes 284.
        If Spaces <> 0 Then
            tbs.Position = CInt(System.Math.Ceiling(Spaces * kFakTab))
            ' Any alignment other than exactly "Decimal" or "Right" falls back to Left, including
            ' a value in different case.
            If Alignment = "Decimal" Then
                tbs.Val = DocumentFormat.OpenXml.Wordprocessing.TabStopValues.Decimal
            ElseIf Alignment = "Right" Then
                tbs.Val = DocumentFormat.OpenXml.Wordprocessing.TabStopValues.Right
            Else
                tbs.Val = DocumentFormat.OpenXml.Wordprocessing.TabStopValues.Left
            End If
            ' The tab stop goes into the paragraph _WordPara holds at this moment, so _WordPara
            ' must already be set.
            _WordPara.Append(tbs)
        End If

    End Sub
    ' ------------------------------------------------------------------------
    Public Sub ZeileSchreibenXMLleer(ByVal iAnz As Integer)
        ' ------------------------------------------------------------------------
        ' Einfuege Leerzeile(n)
        If iAnz > 0 Then
            ' Each pass appends an empty paragraph and makes it the current _WordPara, so later
            ' text and tab stops land in the last blank line. A count of zero or less leaves the
            ' body unchanged.
            For i As Integer = 1 To iAnz
                _WordPara = _WordBody.AppendChild(New DocumentFormat.OpenXml.Wordprocessing.Paragraph())
            Next i
        End If
    End Sub

    ' ------------------------------------------------------------------------
    Private Sub on_enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uneBetrag99.Enter, uneAnzahl.Enter

        ' -----------------------------------------------------
        ' Text fuer den gesamten Inhalt auswaehlen
        ' -----------------------------------------------------

        sender.SelectAll()

    End Sub

    ''' <summary>
    ''' Acts only when the from-invoice field is numeric. The invoice address returned for code "R"
    ''' is joined directly after txtOrdner with no separator, so txtOrdner must end in a backslash.
    ''' </summary>
    Private Sub btnEmail_Click(sender As Object, e As EventArgs) Handles btnEmail.Click

        ' --------------------------------------------------------------------------------
        ' Rufe frmEMail auf
        ' --------------------------------------------------------------------------------

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        Dim strAnhang1, strAnhang2 As String
        strAnhang1 = ""
        strAnhang2 = ""
        Dim strFakNr As String = ""
        strFakNr = uneVonFakNr.Text
        If strFakNr.Trim.Length > 0 And IsNumeric(strFakNr) Then
            Dim intFakNr As Integer = CInt(strFakNr)
            Dim strAdresse As String
            strAdresse = ModuleTools.AdressenLesenZuFakNr(intFakNr, "R")

            ' eigentliche Faktura, erst als PDF suchen, dann als RE..PDF
            strAnhang1 = txtOrdner.Text & strAdresse & "\Fakturen\" & "PDF" & strFakNr & ".PDF"
            ' Lookup order for invoice 1234: first <folder>\Fakturen\PDF1234.PDF, then RE1234.PDF.
            ' If neither exists, the path is set to empty and nothing is attached.
            If File.Exists(strAnhang1) = False Then
                strAnhang1 = txtOrdner.Text & strAdresse & "\Fakturen\" & "RE" & strFakNr & ".PDF"
                ' Datei nicht vorhanden
                If File.Exists(strAnhang1) = False Then
                    ' Datei nicht vorhanden, Anhang loeschen
                    strAnhang1 = ""
                End If
            End If

            ' Einzahlungsschein, erst als PDF suchen, dann als RE..PDF
            strAnhang2 = txtOrdner.Text & strAdresse & "\Fakturen\" & "PDF" & strFakNr & "ES.pdf"
            ' The payment slip uses the same two-name lookup with the suffix ES, for example
            ' PDF1234ES.pdf, then RE1234ES.PDF.
            If File.Exists(strAnhang2) = False Then
                strAnhang2 = txtOrdner.Text & strAdresse & "\Fakturen\" & "RE" & strFakNr & "ES.PDF"
                ' Datei nicht vorhanden
                If File.Exists(strAnhang2) = False Then
                    ' Datei nicht vorhanden, Anhang loeschen
                    strAnhang2 = ""
                End If
            End If

            ' Faktura als Anhang
            Dim fEMail As New frmEMail
            fEMail.TopMost = True
            fEMail.intFakturaNr = intFakNr
            ' Attachments move up so slot 1 is never empty while slot 2 is filled: when only the
            ' slip exists, it is passed as strAnhang1.
            If strAnhang1.Length > 0 Then
                fEMail.strAnhang1 = strAnhang1
                If strAnhang2.Length > 0 Then
                    fEMail.strAnhang2 = strAnhang2
                End If
            ElseIf strAnhang2.Length > 0 Then
                fEMail.strAnhang1 = strAnhang2
            End If

            ' Any dialog result other than OK, Cancel included, shows the not-sent message.
            If (fEMail.ShowDialog(Me) <> DialogResult.OK) Then
                MsgBox("E-Mail wurde nicht gesendet!")
            End If

            ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
            fEMail.Dispose()

        Else ' strFakNr.Trim.Length > 0 And IsNumeric(strFakNr)
            MsgBox("Bitte zuerst eine Faktura wählen!", MsgBoxStyle.Information, "SIEMI")
        End If ' strFakNr.Trim.Length > 0 And IsNumeric(strFakNr)

    End Sub

    ' ------------------------------------------------------------------------
    Private Sub BerechnenAufteilungEZ(ByVal dblBetragEZ As Double)
        ' ------------------------------------------------------------------------
        ' Berechnung der Ratenbetraege
        ' ------------------------------------------------------------------------

        Dim intAnzahl As Short
        Dim dblRate As Double = 0
        Dim dblRateL As Double = 0

        ' Wenn Jahresgebuehr oder
        ' A split under "fix" writes its last instalment into uneBetrag99, so the fixed amount
        ' is kept in dblBetragFix until another amount is entered there.
        If cbFix.Checked Then
            If uneBetrag99.Value <> dblBetragFixL Then dblBetragFix = uneBetrag99.Value
            dblBetragEZ = dblBetragFix
        End If

        intAnzahl = uneAnzahl.Value

        ' Teilen
        If intAnzahl <= 0 Then intAnzahl = 1
        ' A count of zero or less is treated as a single instalment. For 1000 split 3 ways, the
        ' rate is 333.33, which rounds to 333.
        If intAnzahl > 1 Then
            dblRate = dblBetragEZ / intAnzahl
            ' Auf ganze Zahl runden
            dblRate = System.Math.Round(dblRate, 0)
            ' The last instalment takes the rounding difference so the instalments add up to the
            ' full amount: 1000 - 2 * 333 = 334.
            dblRateL = dblBetragEZ - ((intAnzahl - 1) * dblRate)
        Else
            dblRate = dblBetragEZ
            dblRateL = dblRate
        End If

        ' uneBetrag shows the regular rate and uneBetrag99 shows the last instalment. With a
        ' single instalment, both show the whole amount.
        uneBetrag.Value = dblRate
        uneBetrag99.Value = dblRateL
        ' Storing the last instalment written under "fix" lets the comparison above tell a
        ' user-typed amount apart from this computed one.
        If cbFix.Checked Then dblBetragFixL = uneBetrag99.Value

    End Sub ' BerechnenAufteilungEZ

    ' ------------------------------------------------------------------------
    Private Sub on_leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uneAnzahl.Leave
        ' Recalculates from the form field dblBetragEZ each time the instalment-count field loses
        ' focus, so edits to the count take effect immediately.
        BerechnenAufteilungEZ(dblBetragEZ)
    End Sub

    Private Sub ReAdresseAktualisieren(ByVal intReNr As Integer)

        ' --------------------------------------------------------------------------------
        ' uneReAdr und lblReAdr aktualisieren
        ' --------------------------------------------------------------------------------

        Dim intAdresseNr, intReAdrCount As Integer
        Dim strTemp, strAdresse, strReAdresse, strAdressenListe() As String

        intAdresseNr = 0
        intReAdrCount = 0
        strReAdresse = ""
        strAdresse = ""

        ' Invoice number 0 clears the language, the address label and the list, then returns.
        If intReNr = 0 Then
            uneSprache.Text = ""
            lblReAdresse.Text = ""
            lbAdressen.Items.Clear()
            Return
        End If

        lbAdressen.Items.Clear()

        ' The address list is split at ";" and each entry at the whole string " >> ". For example,
        ' "R >> Muster AG" gives code R and address "Muster AG", while a bare "Muster AG" has no
        ' code.
        strAdressenListe = VB.Split(ModuleTools.AdressenLesenZuFakNr(intReNr, "alle"), ";")
        If strAdressenListe.Length > 0 Then
            For i As Short = 0 To (strAdressenListe.Length - 1)
                Dim strAraArr() As String
                Dim strAra As String
                strAraArr = Split(strAdressenListe(i), " >> ")
                If strAraArr.Length > 0 Then
                    If strAraArr.Length = 1 Then
                        strAra = ""
                        strTemp = strAraArr(0)
                    Else
                        strAra = strAraArr(0)
                        strTemp = strAraArr(1)
                    End If

                    If strAra = "R" Then
                        ' Keeps the list index of the last R entry. That index matches the listbox
                        ' position only while every earlier Add succeeded.
                        intReAdrCount = i
                        strReAdresse = strTemp
                        strTemp = strAdressenListe(i)
                    ElseIf strAra = "" Then
                        strAdresse = strTemp
                        ' Entries with no code are shown with an "A >> " prefix, so every item can
                        ' later be split into code and address. If there are several such entries,
                        ' strAdresse keeps the last one.
                        strTemp = "A" & " >> " & strAdressenListe(i)
                    Else
                        strTemp = strAdressenListe(i)
                    End If
                    Try
                        lbAdressen.Items.Add(strTemp)
                    Catch exp As Exception
                        strTemp = ""
                    End Try
                End If

            Next
        End If

        ' The invoice (R) address takes precedence for language, selection and label. Without one,
        ' the uncoded address is used, and the selection goes to index 0.
        If strReAdresse.Length > 0 Then
            uneSprache.Text = ModuleTools.SpracheAdresseLesen(strReAdresse)
            lbAdressen.SelectedIndex = intReAdrCount
            intAdresseNr = ModuleTools.AdressenIdLesen(strReAdresse)
            lblReAdresse.Text = ModuleTools.AdressenLesen(intAdresseNr, False, False, True)

        Else
            If strAdresse.Length > 0 Then
                uneSprache.Text = ModuleTools.SpracheAdresseLesen(strAdresse)
                lbAdressen.SelectedIndex = 0
                intAdresseNr = ModuleTools.AdressenIdLesen(strAdresse)
                lblReAdresse.Text = ModuleTools.AdressenLesen(intAdresseNr, False, False, True)
            End If
        End If

    End Sub

    Private Sub lbAdressen_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbAdressen.SelectedIndexChanged

        ' Reacts only while bolReAdrSelChange is set. Otherwise a selection change leaves the
        ' language and label as they are.
        If bolReAdrSelChange Then
            Dim strAdresse As String
            Dim arrTemp() As String
            Dim intR As Integer

            arrTemp = VB.Split(lbAdressen.Text, " >> ")
            ' Items without " >> " are ignored.
            If arrTemp.Length > 1 Then
                strAdresse = arrTemp(1)
                uneSprache.Text = ModuleTools.SpracheAdresseLesen(strAdresse)
                intR = ModuleTools.AdressenIdLesen(strAdresse)
                lblReAdresse.Text = ModuleTools.AdressenLesen(intR, False, False, False)
            End If

        End If

    End Sub

    Private Sub btnAnhang_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAnhang.Click

        ' --------------------------------------------------------------------------------
        ' Anhang anzeigen
        ' --------------------------------------------------------------------------------

        Dim strAnhangDatei, strAnhangDaten As String, intAnhangDatenId, intFaktura As Integer

        Dim strDateiName As String = ""
        strAnhangDaten = ""
        strAnhangDatei = ""
        intAnhangDatenId = 0

        ' Non-numeric invoice text becomes 0, and then nothing happens.
        Try
            intFaktura = CInt(uneVonFakNr.Text)
        Catch ex As Exception
            intFaktura = 0
        End Try

        If intFaktura > 0 Then
            strAnhangDaten = ModuleTools.AnhangDatenLesen(intFaktura, "F")
            If strAnhangDaten.Trim.Length > 0 Then
                Dim arrTemp() As String
                arrTemp = Split(strAnhangDaten, ";")
                strDateiName = arrTemp(0)
                intAnhangDatenId = CInt(arrTemp(1))
            End If

            ' An empty file name, as in the no-attachment result ";0", falls back to DateiNeu.PDF.
            ' Only a data id above 0 reads a blob; otherwise the user sees a message.
            If strDateiName.Trim.Length = 0 Then
                strDateiName = "DateiNeu.PDF"
            End If

            If intAnhangDatenId > 0 Then
                strAnhangDatei = ModuleTools.GetUserDataPath()
                strAnhangDatei = strAnhangDatei & "Temp\" & strDateiName
                ModuleTools.SqlBlobRead(intAnhangDatenId, strAnhangDatei, True)
            Else
                MsgBox("Kein Anhang zur Rechnungs-Nr. " & intFaktura & " vorhanden!", MsgBoxStyle.Information, "SIEMI")
            End If

        End If

    End Sub

    ''' <summary>
    ''' If an attachment exists, the user chooses one of three paths: replace it, append a PDF to
    ''' it, or just open it. Only the first two go on to pick a new PDF, write it with SqlBlobWrite
    ''' and open the result.
    ''' </summary>
    Private Sub btnAnhangNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnhangNeu.Click

        ' --------------------------------------------------------------------------------
        ' Neuer Anhang einlesen
        ' --------------------------------------------------------------------------------

        Dim fileInput As New OpenFileDialog()
        Dim strPfad, strAnhangDaten As String, arrTemp() As String
        Dim strAnhangDatei As String = ""
        Dim strAnhangDateiOld As String = ""
        Dim intAnhangDatenId As Integer = 0
        Dim bolNeuerAnhang As Boolean = True
        Dim strSql As String
        Dim myConnection As New SqlConnection
        Dim myCommand As New SqlCommand

        Try
            ' intFakNr is the form-level field, not a local, so the value read here is also what
            ' AnzeigeAnhang receives at the end.
            intFakNr = CInt(uneVonFakNr.Text)
        Catch ex As Exception
            intFakNr = 0
        End Try

        If intFakNr = 0 Then
            MsgBox("Bitte zuerst eine Faktura wählen!", MsgBoxStyle.Information, "SIEMI")
            Return
        End If

        strAnhangDaten = ModuleTools.AnhangDatenLesen(intFakNr, "F")
        ' ";0", the no-attachment result, has only two characters, so a missing attachment skips
        ' the questions and goes straight to the file dialog with strSql still unset.
        If strAnhangDaten.Trim.Length > 3 Then
            arrTemp = Split(strAnhangDaten, ";")
            If arrTemp.Length > 0 Then
                strAnhangDatei = arrTemp(0)
                intAnhangDatenId = CInt(arrTemp(1))
            End If

            ' Bestehenden anhang loeschen
            If MsgBox("Als Anhang wurde die Datei " & strAnhangDatei & " eingelesen." & vbCr & "Soll dieser Anhang ersetzt werden?", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then

                ' Both DELETEs run as one batch on the same parameter: the mAnhang rows first,
                ' then the mAnhangDaten row. They run only once a new PDF has been chosen below.
                strSql = "DELETE FROM mAnhang Where AnhangDatenId = @AnhangDatenId "
                strSql = strSql & "DELETE FROM mAnhangDaten Where AnhangDatenId = @AnhangDatenId"
            ElseIf MsgBox("Soll dieser Anhang an die Datei " & strAnhangDatei & " angefügt werden?" & vbCr & "Bitte beachten, dass nur PDF-Dateien zusammengefügt werden können.", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then

                ' Wenn Anhang angefuegt wird
                If Mid(strAnhangDatei, strAnhangDatei.Length - 2, 3).ToUpper = "PDF" Then
                    ' Temp path alte Datei
                    strAnhangDateiOld = ModuleTools.GetUserDataPath()
                    ' The old PDF is first copied into the Temp folder so its path can go to
                    ' SqlBlobWrite as strAnhangDateiOld, before the old rows are deleted.
                    strAnhangDateiOld = strAnhangDateiOld & "Temp\" & strAnhangDatei
                    If intAnhangDatenId > 0 Then
                        ModuleTools.SqlBlobRead(intAnhangDatenId, strAnhangDateiOld, False)
                    End If

                    ' Alten Anhang loeschen!
                    strSql = "DELETE FROM mAnhang Where AnhangDatenId = @AnhangDatenId "
                    strSql = strSql & "DELETE FROM mAnhangDaten Where AnhangDatenId = @AnhangDatenId"

                Else
                    MsgBox("Es können nur PDF-Dateien zusammengefügt werden!", MsgBoxStyle.Critical, "SIEMI")
                    ' When the old attachment is not a PDF, appending is refused and no new file
                    ' is read.
                    bolNeuerAnhang = False
                End If
            Else
                If MsgBox("Anhang " & strAnhangDatei & " öffnen?", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then
                    ' Temp path alte Datei
                    strAnhangDateiOld = ModuleTools.GetUserDataPath()
                    strAnhangDateiOld = strAnhangDateiOld & "Temp\" & strAnhangDatei
                    If intAnhangDatenId > 0 Then
                        ModuleTools.SqlBlobRead(intAnhangDatenId, strAnhangDateiOld, True)
                    End If
                End If
                ' Answering no to both replace and append never reads a new file, whether or not
                ' the old one is opened.
                bolNeuerAnhang = False
            End If
        End If

        If bolNeuerAnhang Then
            strPfad = System.IO.Path.GetTempPath
            fileInput.CheckFileExists = True
            fileInput.DefaultExt = "PDF"
            fileInput.InitialDirectory = strPfad & "\"
            fileInput.Multiselect = False
            If fileInput.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' Mid from length-2 takes the last three characters. For "C:\x\scan.pdf" (13
                ' characters), it starts at position 11 and yields "pdf".
                strAnhangDatei = fileInput.FileName
                ' Handelt es sich um eine PDF-Datei?
                If Mid(strAnhangDatei, strAnhangDatei.Length - 2, 3).ToUpper = "PDF" Then
                    ' When no old attachment existed, strSql is still Nothing, which VB compares
                    ' equal to "", so no DELETE runs.
                    If strSql <> "" Then
                        Try
                            myConnection.ConnectionString = Module1.myConnectionString
                            myConnection.Open()
                            myCommand.Connection = myConnection
                            myCommand.CommandText = strSql
                            myCommand.Parameters.AddWithValue("@AnhangDatenId", intAnhangDatenId)
                            myCommand.ExecuteNonQuery()
                        Catch exp As Exception
                            ' A failed DELETE is only reported. The new file is still written
                            ' afterwards.
                            MsgBox(exp.Message, MsgBoxStyle.Critical, "SIEMI")
                        End Try
                        myCommand.Dispose()
                        myConnection.Close()
                    End If
                    ' After a successful write in append mode, the file opened is
                    ' Temp\Div_RE_<invoice>.pdf (Div_RE_1234.pdf for invoice 1234) rather than the
                    ' file the user chose.
                    If File.Exists(strAnhangDatei) AndAlso ModuleTools.SqlBlobWrite(strAnhangDatei, intFakNr, strAnhangDateiOld, "F") Then
                        ' Wenn Anhang angefuegt wird
                        If strAnhangDateiOld.Trim.Length > 0 Then
                            strAnhangDatei = ModuleTools.GetUserDataPath()
                            strAnhangDatei = strAnhangDatei & "Temp\" & "Div_RE_" & intFakNr & ".pdf"
                        End If
                        Process.Start(strAnhangDatei)

                    End If
                Else
                    MsgBox("Es können nur PDF-Dateien zusammengefügt werden!", MsgBoxStyle.Critical, "SIEMI")
                End If
            End If
        End If

        ' Runs on every path once a valid invoice number exists, so the attachment label matches
        ' the database again.
        AnzeigeAnhang(intFakNr)

    End Sub

    ''' <summary>
    ''' Selects the code combo item whose DataValue equals that of the selected project-number item.
    ''' The linear search requires a match to exist; otherwise the index runs past the end of Items.
    ''' </summary>
    Private Sub setProjekteCodeItem()
        ' ------------------------------------------------------------------------
        ' Setze Auswahlindex anhand des vorgegebenen Codes
        ' ------------------------------------------------------------------------
        If IsNothing(Me.cmbProjekteNummer.SelectedItem) = False Then
            If Not (IsNumeric(Me.cmbProjekteNummer.SelectedItem.DataValue)) Then
                Exit Sub
            End If
            Dim tmpId As Integer = Me.cmbProjekteNummer.SelectedItem.DataValue
            Dim tmpIndex As Integer = 0
            While Me.cmbProjekteCode.Items(tmpIndex).DataValue <> tmpId
                tmpIndex = tmpIndex + 1
            End While
            Me.cmbProjekteCode.SelectedItem = Me.cmbProjekteCode.Items(tmpIndex)
        End If

    End Sub

    ''' <summary>
    ''' Mirror of setProjekteCodeItem: selects the number combo item with the same DataValue as the
    ''' selected code item. The same precondition applies: a match must exist.
    ''' </summary>
    Private Sub setProjekteNummerItem()
        ' ------------------------------------------------------------------------
        ' Setze Auswahlindex anhand des vorgegebenen Codes
        ' ------------------------------------------------------------------------
        If IsNothing(Me.cmbProjekteCode.SelectedItem) = False Then
            If Not (IsNumeric(Me.cmbProjekteCode.SelectedItem.DataValue)) Then
                Exit Sub
            End If
            Dim tmpId As Integer = Me.cmbProjekteCode.SelectedItem.DataValue
            Dim tmpIndex As Integer = 0
            While Me.cmbProjekteNummer.Items(tmpIndex).DataValue <> tmpId
                tmpIndex = tmpIndex + 1
            End While
            Me.cmbProjekteNummer.SelectedItem = Me.cmbProjekteNummer.Items(tmpIndex)
        End If

    End Sub

    ''' <summary>
    ''' Only the exact result ";0" counts as "no attachment". Any other result, an empty string
    ''' included, shows lblAnhangJa.
    ''' </summary>
    Private Sub AnzeigeAnhang(ByVal intFakNr As Integer)

        ' ------------------------------
        ' Anhang anzeigen
        ' ------------------------------

        If ModuleTools.AnhangDatenLesen(intFakNr, "F").Trim = ";0" Then
            lblAnhangJa.Visible = False
            Return
        End If
        lblAnhangJa.Visible = True

    End Sub

End Class
