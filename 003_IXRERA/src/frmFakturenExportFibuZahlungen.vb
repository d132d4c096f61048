Imports System.Data.SqlClient
Imports Microsoft.Win32
''' <summary>
''' Fakturen - Export Buchhaltung - Zahlungen in Fibu buchen: books the not yet transferred
''' payments (FakturenArt 3) and credit notes (FakturenArt 4) of a number range into the Sage 50
''' ledger, one voucher per entry (payment account or credit account against the debtor account),
''' and marks them as transferred (ZahlungFibu '1').
''' </summary>
Public Class frmFakturenExportFibuZahlungen

    ''' <summary>
    ''' Defaults are set before the registry is read, so they remain whenever the saved values are
    ''' not read. If a read throws partway through, the empty Catch keeps the values already set and
    ''' the defaults for the rest.
    ''' </summary>
    Private Sub frmFakturenExportFibuZahlungen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFibuKontoDebi.Text = "1100"
        txtFibuKontoBank.Text = "1020"
        txtFibuKontoGutschrift.Text = "3200"
        cbTextmitFakNr.Checked = True
        If funcRegistry("CurrentUser", "FakturenExportZahlungen", "Left", "IXRERA") Then
            Dim RegKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenExportZahlungen", True)
            Try
                Me.Left = RegKey.GetValue("Left")
                Me.Top = RegKey.GetValue("Top")
                Me.Width = RegKey.GetValue("Width")
                Me.Height = RegKey.GetValue("Height")
                txtFibuKontoDebi.Text = RegKey.GetValue("FibuKontoDebi", "1100")
                txtFibuKontoBank.Text = RegKey.GetValue("FibuKontoBank", "1020")
                txtFibuKontoGutschrift.Text = RegKey.GetValue("FibuKontoGutschrift", "3200")
                ' The Closing handler stores mitFakNr as 1 or 0. A missing value reads as 1, so
                ' the check box starts ticked.
                cbTextmitFakNr.Checked = (RegKey.GetValue("mitFakNr", 1) = 1)
            Catch ex As Exception
            End Try
        End If
        ' The stored client path is loaded before PopulateFakNr runs, and btnOK_Click logs in with
        ' it later.
        gMandantBuchhaltung = LesenMandantBuchhaltung()
        lblSesamMandant.Text = gMandantBuchhaltung
        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel3.Text = ""
        PopulateFakNr()
    End Sub

    ''' <summary>
    ''' Settings are saved only if the key already exists. Without it, nothing is written.
    ''' </summary>
    Private Sub frmFakturenExportFibuZahlungen_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim RegKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenExportZahlungen", True)
        If RegKey Is Nothing Then Exit Sub
        ' Position and size are stored only in the Normal state, so minimized or maximized bounds
        ' never reach the next Load.
        If Me.WindowState = FormWindowState.Normal Then
            RegKey.SetValue("Top", Me.Top)
            RegKey.SetValue("Left", Me.Left)
            RegKey.SetValue("Width", Me.Width)
            RegKey.SetValue("Height", Me.Height)
        End If
        ' Blank account fields are not saved, so the previous registry value survives and comes
        ' back on the next Load.
        If txtFibuKontoDebi.Text.Trim.Length > 0 Then RegKey.SetValue("FibuKontoDebi", txtFibuKontoDebi.Text.Trim)
        If txtFibuKontoBank.Text.Trim.Length > 0 Then RegKey.SetValue("FibuKontoBank", txtFibuKontoBank.Text.Trim)
        If txtFibuKontoGutschrift.Text.Trim.Length > 0 Then RegKey.SetValue("FibuKontoGutschrift", txtFibuKontoGutschrift.Text.Trim)
        RegKey.SetValue("mitFakNr", If(cbTextmitFakNr.Checked, 1, 0))
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Open rows are payments ('3') or credit notes ('4') with ZahlungFibu '0' or NULL.
    ''' PopulateFakNr and btnOK_Click share this filter, so the combos list exactly the numbers a
    ''' transfer will pick up. The update that sets '1' removes a row from both.
    ''' </summary>
    Private Const strOffen As String = "(mRechnung.FakturenArt = '3' OR mRechnung.FakturenArt = '4') AND (mRechnung.ZahlungFibu = '0' OR mRechnung.ZahlungFibu IS NULL)"

    ''' <summary>Invoice numbers with payments or credit notes not yet in the ledger; "0" when none.</summary>
    Private Sub PopulateFakNr()
        frmFakturenExportDebi.FakNrFuellen(cmbVonFakNr, cmbBisFakNr, "SELECT DISTINCT mRechnung.FakturenNummer FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId " &
            "WHERE mProjekte.FirmaId = @FirmaId AND " & strOffen & " ORDER BY mRechnung.FakturenNummer ASC")
    End Sub

    Private Sub cmbFakNr_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonFakNr.SelectionChanged, cmbBisFakNr.SelectionChanged
        ' Each label shows the project for the chosen number, or stays empty when its combo is
        ' blank.
        lblVonProjekt.Text = If(cmbVonFakNr.Text.Trim.Length > 0, LesenProjektZuFakturaNr(cmbVonFakNr.Text), "")
        lblBisProjekt.Text = If(cmbBisFakNr.Text.Trim.Length > 0, LesenProjektZuFakturaNr(cmbBisFakNr.Text), "")
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The two numbers may be given in either order, because the query uses Math.Min and
        ' Math.Max. From 1205 to 1190 selects 1190 through 1205.
        Dim intVon As Integer = fncInteger(cmbVonFakNr.Text)
        Dim intBis As Integer = fncInteger(cmbBisFakNr.Text)
        ' Zero means there is no usable start number, for example when the combo holds the "0"
        ' placeholder.
        If intVon = 0 Then
            RichTextBox1.Text = "Keine Zahlungen zu transferieren!" & vbLf
            Exit Sub
        End If
        If MsgBox("Wollen Sie die Zahlungen der Fakturen " & intVon & " bis " & intBis & " an Sage 50 Finanzbuchhaltung übergeben?", MsgBoxStyle.YesNo, "SIEMI") <> MsgBoxResult.Yes Then Exit Sub

        Dim sesam As New SesamFibuSDK.OMandant
        Try
            ' A non-zero Login result is a failure. On success, the SDK's Pfad replaces the stored
            ' client path, so the label and later runs use the client that was actually opened.
            If sesam.Login(2, gMandantBuchhaltung, txtPW.Text.Trim) <> 0 Then
                MsgBox("Sage Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "SIEMI")
                Exit Sub
            End If
            gMandantBuchhaltung = sesam.Pfad
            lblSesamMandant.Text = gMandantBuchhaltung
            ' All three accounts must be readable in the ledger before anything is booked. One
            ' failure aborts the run before any voucher is created.
            For Each txt As Control In New Control() {txtFibuKontoDebi, txtFibuKontoBank, txtFibuKontoGutschrift}
                If CType(sesam.NeuKonto(), SesamFibuSDK.OKonto).Lesen(fncInteger(txt.Text)) <> 0 Then
                    MsgBox("Fibukonto " & txt.Text & " kann nicht gelesen werden!", MsgBoxStyle.Critical, "SIEMI")
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            MsgBox("Fehler beim Öffnen des Sage 50 Mandanten!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End Try

        Cursor.Current = Cursors.AppStarting
        RichTextBox1.Text = "Beginn Transfer" & vbLf & vbLf
        Dim dt As DataTable = frmRapLstAnp.Tabelle("SELECT mRechnung.FakturenId, mRechnung.FakturenNummer, mRechnung.FakturenDatum, mRechnung.FakturenBetrag, mRechnung.FakturenArt, mProjekte.ProjekteCode " &
            "FROM mRechnung INNER JOIN mProjekte ON mRechnung.ProjekteId = mProjekte.ProjekteId WHERE mProjekte.FirmaId = @FirmaId AND " & strOffen &
            " AND mRechnung.FakturenNummer >= @VonFakNr AND mRechnung.FakturenNummer <= @BisFakNr ORDER BY mRechnung.FakturenNummer, mRechnung.FakturenDatum",
            "@FirmaId", gFirma, "@VonFakNr", Math.Min(intVon, intBis), "@BisFakNr", Math.Max(intVon, intBis))

        ' bolFehler only collects failures for the final warning. A failed row never stops the
        ' loop.
        Dim bolFehler As Boolean = False
        For Each dr As DataRow In dt.Rows
            Dim intFakNr As Integer = CInt(dr("FakturenNummer"))
            Dim bolZahlung As Boolean = (CStr(dr("FakturenArt")) = "3")
            ' The absolute value is rounded to cents, so negative credit notes are booked as
            ' positive amounts, and a NULL amount becomes 0. For example, -150.456 becomes 150.46.
            ' A missing date falls back to today.
            Dim dblBetrag As Double = Math.Round(Math.Abs(If(IsDBNull(dr("FakturenBetrag")), 0, CDbl(dr("FakturenBetrag")))), 2)
            Dim dtDatum As Date = If(IsDBNull(dr("FakturenDatum")), Date.Today, CDate(dr("FakturenDatum")))
            ' The text is the kind, then at most 30 characters of the project code, then
            ' optionally a comma and the invoice number. Code P-17 with number 1205 gives "Zahlung
            ' P-17,1205".
            Dim strText As String = If(bolZahlung, "Zahlung ", "Gutschrift ") & Mid(If(IsDBNull(dr("ProjekteCode")), "", CStr(dr("ProjekteCode"))), 1, 30)
            If cbTextmitFakNr.Checked Then strText &= "," & intFakNr
            RichTextBox1.AppendText(If(bolZahlung, "Zahlung", "Gutschrift") & " Faktura-Nr. " & intFakNr & " " & dblBetrag.ToString("0.00"))

            ' Amounts of 0.01 or less book no voucher but still fall through to the update, so
            ' they are marked as transferred without a ledger entry.
            If dblBetrag > 0.01 Then
                ' Payment account (or credit account) in Soll, debtor account in Haben.
                Dim beleg As SesamFibuSDK.OBeleg = sesam.NeuBeleg()
                ' Each step runs only while the previous one returned 0: the Soll line first, then
                ' the Haben line, then the voucher number taken from FreieBelegNr with the invoice
                ' number, then the insert.
                Dim intFehler As Integer = beleg.Buchen(dtDatum, False, If(bolZahlung, txtFibuKontoBank.Text.Trim, txtFibuKontoGutschrift.Text.Trim), strText, dblBetrag)
                If intFehler = 0 Then intFehler = beleg.Buchen(dtDatum, True, txtFibuKontoDebi.Text.Trim, strText, dblBetrag)
                If intFehler = 0 Then
                    beleg.SetBelegNr(sesam.FreieBelegNr(intFakNr))
                    intFehler = beleg.Einfügen(sesam)
                End If
                If intFehler <> 0 Then
                    RichTextBox1.AppendText("...Fehler beim Buchen (" & intFehler & ")!" & vbLf)
                    bolFehler = True
                    ' A booking error skips the update, so the row stays open and is offered again
                    ' on the next run.
                    Continue For
                End If
            End If

            ' Each row gets its own connection. The update marks the row as transferred and stamps
            ' the user and time.
            Dim cn As New SqlConnection(myConnectionString)
            Dim cmd As New SqlCommand("UPDATE mRechnung Set ZahlungFibu = '1', UpdatedBy = @UserId, UpdatedDate = @UpdatedDate WHERE FakturenId = @FakturenId", cn)
            cmd.Parameters.AddWithValue("@UserId", gUserId)
            cmd.Parameters.Add("@UpdatedDate", SqlDbType.DateTime).Value = Date.Now
            cmd.Parameters.AddWithValue("@FakturenId", CInt(dr("FakturenId")))
            Try
                cn.Open()
                cmd.ExecuteNonQuery()
                RichTextBox1.AppendText("...OK" & vbLf)
            Catch ex As Exception
                RichTextBox1.AppendText("...Fehler beim Setzen der Zahlung als in Fibu transferiert! " & ex.Message & vbLf)
                bolFehler = True
            End Try
            cn.Close()
        Next
        If bolFehler Then RichTextBox1.AppendText(vbLf & "ACHTUNG: Im Transfer sind Fehler aufgetreten!" & vbLf)
        RichTextBox1.AppendText(vbLf & "Transfer abgeschlossen" & vbLf)
        Cursor.Current = Cursors.Default
        ' Refilling the combos drops the numbers that were just marked as transferred.
        PopulateFakNr()
    End Sub

    Private Sub KnopfSesamFibu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KnopfSesamFibu.Click
        ' Only the debtor account field is passed to SageKontoWaehlen, so the bank and credit
        ' accounts are typed by hand.
        frmFakturenExportDebi.SageKontoWaehlen(txtPW, txtFibuKontoDebi, lblSesamMandant)
    End Sub

    Private Sub KnopfVerz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KnopfVerz.Click
        Dim mandant As New SesamFibuSDK.OMandant
        Try
            ' Login is called with an empty client and password. Only on success does its Pfad
            ' replace the stored client path.
            If mandant.Login(2, "", "") = 0 Then
                gMandantBuchhaltung = mandant.Pfad
                lblSesamMandant.Text = gMandantBuchhaltung
            Else
                MsgBox("Sage Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "SIEMI")
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Öffnen des Sage Mandanten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
    End Sub

    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonFakNr.AfterEnterEditMode, cmbBisFakNr.AfterEnterEditMode, txtFibuKontoDebi.AfterEnterEditMode, txtFibuKontoBank.AfterEnterEditMode, txtFibuKontoGutschrift.AfterEnterEditMode
        ' sender is late bound, so this relies on each handled control having SelectAll.
        sender.SelectAll()
    End Sub
End Class
