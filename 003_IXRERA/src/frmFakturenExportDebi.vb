Imports System.Data.SqlClient
Imports Microsoft.Win32
''' <summary>
''' Fakturen - Export Buchhaltung - Leistungen in Debi buchen: transfers the not yet transferred
''' invoices of a number range to the Sage 50 debtors. Each project gets (or updates) its
''' personal account (PKerstellen); the invoice is then booked on the project's debtor account
''' with the revenues per service (ErtraegeBuchenSage), which marks it as transferred.
''' </summary>
Public Class frmFakturenExportDebi

    ''' <summary>
    ''' Defaults are set before the registry read, so they apply when no stored settings exist or
    ''' when reading them fails. Stored values are read only when funcRegistry returns True for this
    ''' form.
    ''' </summary>
    Private Sub frmFakturenExportDebi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFibuKontoDebi.Text = "1100"
        cbTextmitFakNr.Checked = True
        If funcRegistry("CurrentUser", "FakturenExportDebi", "Left", "IXRERA") Then
            Dim RegKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenExportDebi", True)
            ' An exception on any read leaves that setting and all later ones at their defaults,
            ' while values read before it stay applied.
            Try
                Me.Left = RegKey.GetValue("Left")
                Me.Top = RegKey.GetValue("Top")
                Me.Width = RegKey.GetValue("Width")
                Me.Height = RegKey.GetValue("Height")
                txtFibuKontoDebi.Text = RegKey.GetValue("FibuKontoDebi", "1100")
                ' The flags are stored as 1 or 0. A missing Saldosatz or mitProNr means unchecked,
                ' and a missing mitFakNr means checked, which matches the defaults above.
                cbSaldosatz.Checked = (RegKey.GetValue("Saldosatz", 0) = 1)
                cbTextmitFakNr.Checked = (RegKey.GetValue("mitFakNr", 1) = 1)
                cbTextmitProNr.Checked = (RegKey.GetValue("mitProNr", 0) = 1)
            Catch ex As Exception
            End Try
        End If
        cbTextmitProNr.Text = "Buchungstext mit " & gProjektBezeichnungEW & "-Nr."
        gMandantBuchhaltung = LesenMandantBuchhaltung()
        lblSesamMandant.Text = gMandantBuchhaltung
        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel3.Text = ""
        ' The invoice lists are filled last, so the text of the range boxes exists before their
        ' SelectionChanged handler refreshes the project labels.
        PopulateFakNr()
    End Sub

    Private Sub frmFakturenExportDebi_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' OpenSubKey returns Nothing when the key does not exist, and then nothing is saved.
        Dim RegKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenExportDebi", True)
        If RegKey Is Nothing Then Exit Sub
        ' Size and position are saved only in the normal window state, so a maximized or minimized
        ' form does not overwrite the last normal geometry.
        If Me.WindowState = FormWindowState.Normal Then
            RegKey.SetValue("Top", Me.Top)
            RegKey.SetValue("Left", Me.Left)
            RegKey.SetValue("Width", Me.Width)
            RegKey.SetValue("Height", Me.Height)
        End If
        ' A blank account number is not written, so the previously stored value stays in the
        ' registry.
        If txtFibuKontoDebi.Text.Trim.Length > 0 Then RegKey.SetValue("FibuKontoDebi", txtFibuKontoDebi.Text.Trim)
        RegKey.SetValue("Saldosatz", If(cbSaldosatz.Checked, 1, 0))
        RegKey.SetValue("mitFakNr", If(cbTextmitFakNr.Checked, 1, 0))
        RegKey.SetValue("mitProNr", If(cbTextmitProNr.Checked, 1, 0))
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>Not yet transferred invoices (types 1 and 2) of unlocked projects; "0" when none.</summary>
    Private Sub PopulateFakNr()
        FakNrFuellen(cmbVonFakNr, cmbBisFakNr, "SELECT DISTINCT mRechnung.FakturenNummer FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId " &
            "WHERE mProjekte.FirmaId = @FirmaId AND mProjekte.Gesperrt = '0' AND (mRechnung.FakturenArt = '1' OR mRechnung.FakturenArt = '2') AND mRechnung.BuchungFibu = '0' ORDER BY mRechnung.FakturenNummer ASC")
    End Sub

    ''' <summary>Fills the range boxes with the invoice numbers the query gives for the firm (first to last); "0" when none.</summary>
    Friend Shared Sub FakNrFuellen(cmbVon As Infragistics.Win.UltraWinEditors.UltraComboEditor, cmbBis As Infragistics.Win.UltraWinEditors.UltraComboEditor, sql As String)
        ' The query's @FirmaId parameter is bound to gFirma, and both boxes receive the same list.
        Dim dt As DataTable = frmRapLstAnp.Tabelle(sql, "@FirmaId", gFirma)
        cmbVon.Items.Clear()
        cmbBis.Items.Clear()
        For Each dr As DataRow In dt.Rows
            cmbVon.Items.Add(CStr(dr(0)))
            cmbBis.Items.Add(CStr(dr(0)))
        Next
        If cmbVon.Items.Count = 0 Then
            cmbVon.Items.Add("0")
            cmbBis.Items.Add("0")
        End If
        ' The from box starts at the first number and the to box at the last, so by default the
        ' range covers every listed invoice. With only the "0" entry, both boxes show "0".
        cmbVon.SelectedIndex = 0
        cmbBis.SelectedIndex = cmbBis.Items.Count - 1
    End Sub

    Private Sub cmbFakNr_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonFakNr.SelectionChanged, cmbBisFakNr.SelectionChanged
        ' Both labels are refreshed whichever box changed. A blank box gives an empty label
        ' without a lookup.
        lblVonProjekt.Text = If(cmbVonFakNr.Text.Trim.Length > 0, LesenProjektZuFakturaNr(cmbVonFakNr.Text), "")
        lblBisProjekt.Text = If(cmbBisFakNr.Text.Trim.Length > 0, LesenProjektZuFakturaNr(cmbBisFakNr.Text), "")
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The two numbers may be entered in either order. The query below uses Math.Min and
        ' Math.Max, so from 120 and to 100 selects 100 through 120, while the confirmation shows
        ' the numbers as entered.
        Dim intVon As Integer = fncInteger(cmbVonFakNr.Text)
        Dim intBis As Integer = fncInteger(cmbBisFakNr.Text)

        ' This covers the "0" placeholder that FakNrFuellen adds when no invoice is open.
        If intVon = 0 Then
            RichTextBox1.Text = "Keine Fakturen zu transferieren!" & vbLf
            Exit Sub
        End If
        If MsgBox("Wollen Sie die Fakturen " & intVon & " bis " & intBis & " an Sage 50 Debitoren übergeben?", MsgBoxStyle.YesNo, "SIEMI") <> MsgBoxResult.Yes Then Exit Sub

        Dim sesam As New SesamFibuSDK.OMandant
        Try
            ' A non-zero return from Login means the client could not be opened, and the transfer
            ' stops before any invoice is read.
            If sesam.Login(2, gMandantBuchhaltung, txtPW.Text.Trim) <> 0 Then
                MsgBox("Sage Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "SIEMI")
                Exit Sub
            End If
            ' The path reported by the login replaces the global one, so later logins and the
            ' label use it.
            gMandantBuchhaltung = sesam.Pfad
            lblSesamMandant.Text = gMandantBuchhaltung
            ' The default debtor account must be readable before any invoice is processed, because
            ' projects without their own account fall back to it.
            If CType(sesam.NeuKonto(), SesamFibuSDK.OKonto).Lesen(fncInteger(txtFibuKontoDebi.Text)) <> 0 Then
                MsgBox("Fibukonto Debitoren kann nicht gelesen werden!", MsgBoxStyle.Critical, "SIEMI")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Öffnen des Sage 50 Mandanten!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End Try

        Cursor.Current = Cursors.AppStarting
        RichTextBox1.Text = "Beginn Transfer" & vbLf & vbLf
        ' The filter repeats the one in PopulateFakNr, so only invoices still flagged BuchungFibu
        ' = '0' in the chosen range are transferred.
        Dim dt As DataTable = frmRapLstAnp.Tabelle("SELECT mRechnung.FakturenNummer, mRechnung.FakturenDatum, mRechnung.FakturenBetrag, mRechnung.FakturenArt, " &
            "mProjekte.ProjekteId, mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.MWSTBerechnen FROM mRechnung INNER JOIN mProjekte ON mRechnung.ProjekteId = mProjekte.ProjekteId " &
            "WHERE mProjekte.FirmaId = @FirmaId AND mProjekte.Gesperrt = '0' AND (mRechnung.FakturenArt = '1' OR mRechnung.FakturenArt = '2') AND mRechnung.BuchungFibu = '0' " &
            "AND mRechnung.FakturenNummer >= @VonFakNr AND mRechnung.FakturenNummer <= @BisFakNr ORDER BY mRechnung.FakturenNummer ASC",
            "@FirmaId", gFirma, "@VonFakNr", Math.Min(intVon, intBis), "@BisFakNr", Math.Max(intVon, intBis))

        ' Errors are collected rather than stopping the run, so one failed invoice does not block
        ' the rest. The flag only drives the closing warning.
        Dim bolFehler As Boolean = False
        For Each dr As DataRow In dt.Rows
            Dim intFakNr As Integer = CInt(dr("FakturenNummer"))
            Dim intProjekteId As Integer = CInt(dr("ProjekteId"))
            Dim dblBetrag As Double = If(IsDBNull(dr("FakturenBetrag")), 0, CDbl(dr("FakturenBetrag")))
            ' Only the project code is cut to 30 characters, and the number parts are appended
            ' after the cut. Code "ALPHA", project number "17" and invoice 4711 with both boxes
            ' checked give "ALPHA(17),4711".
            Dim strText As String = Mid(If(IsDBNull(dr("ProjekteCode")), "", CStr(dr("ProjekteCode"))), 1, 30)
            If cbTextmitProNr.Checked AndAlso Not IsDBNull(dr("ProjekteNummer")) AndAlso CStr(dr("ProjekteNummer")).Trim.Length > 0 Then strText &= "(" & CStr(dr("ProjekteNummer")).Trim & ")"
            If cbTextmitFakNr.Checked Then strText &= "," & intFakNr
            RichTextBox1.AppendText("Start Faktura-Nr. " & intFakNr & vbLf)

            ' Personal account of the project (created on first transfer, address updated).
            If Not PKerstellen(intProjekteId, txtFibuKontoDebi.Text.Trim, txtPW.Text.Trim) Then
                RichTextBox1.AppendText("...Fehler beim Erstellen des Personenkontos!" & vbLf)
                bolFehler = True
                Continue For
            End If
            ' Both values are read after PKerstellen has run, so anything it has just stored for
            ' the project is picked up.
            Dim objPK As Object = frmRapLstAnp.ErsterWert("SELECT PersonenKonto FROM mProjekte WHERE ProjekteId = @ProjekteId", "@ProjekteId", intProjekteId)
            Dim objKonto As Object = frmRapLstAnp.ErsterWert("SELECT FibuKonto FROM mProjekte WHERE ProjekteId = @ProjekteId", "@ProjekteId", intProjekteId)
            ' A project account other than 0 overrides the form's account. FibuKonto 1105 books to
            ' 1105, while Nothing or 0 books to the account in txtFibuKontoDebi, for example 1100.
            Dim intKontoDebi As Integer = If(objKonto Is Nothing OrElse CInt(objKonto) = 0, fncInteger(txtFibuKontoDebi.Text), CInt(objKonto))
            RichTextBox1.AppendText("...Personenkonto " & If(objPK Is Nothing, "", CStr(objPK)) & vbLf)

            ' The absolute value is compared, so negative amounts are booked as well. Any amount
            ' whose absolute value is at most 0.01, including a missing amount, goes to the zero
            ' branch.
            If Math.Abs(dblBetrag) > 0.01 Then
                ' CChar keeps only the first character of the stored type. A missing type is
                ' treated as '1'.
                Dim chArt As Char = If(IsDBNull(dr("FakturenArt")), "1"c, CChar(CStr(dr("FakturenArt"))))
                ' Appending "0" makes an empty value give '0', while a filled value still yields
                ' its own first character.
                Dim chMWST As Char = If(IsDBNull(dr("MWSTBerechnen")), "0"c, CChar(CStr(dr("MWSTBerechnen")) & "0"))
                Dim dtDatum As Date = If(IsDBNull(dr("FakturenDatum")), Date.Today, CDate(dr("FakturenDatum")))
                If ErtraegeBuchenSage(txtPW.Text.Trim, intFakNr, dtDatum, strText, intKontoDebi, dblBetrag, chArt, chMWST, cbSaldosatz.Checked) Then
                    RichTextBox1.AppendText("...OK" & vbLf)
                Else
                    RichTextBox1.AppendText("...Fehler beim Buchen der Erträge!" & vbLf)
                    bolFehler = True
                End If
            Else
                ' Amounts of zero are not booked, only marked as transferred.
                Dim cn As New SqlConnection(myConnectionString)
                ' Setting BuchungFibu to '1' removes the invoice from both queries, so it is not
                ' offered again.
                Dim cmd As New SqlCommand("UPDATE mRechnung Set BuchungFibu = '1', UpdatedBy = @UserId, UpdatedDate = @UpdatedDate WHERE FakturenNummer = @FakNr", cn)
                cmd.Parameters.AddWithValue("@UserId", gUserId)
                cmd.Parameters.Add("@UpdatedDate", SqlDbType.DateTime).Value = Date.Now
                cmd.Parameters.AddWithValue("@FakNr", intFakNr)
                cn.Open()
                cmd.ExecuteNonQuery()
                cn.Close()
                RichTextBox1.AppendText("......Betrag Null, nicht transferiert " & intFakNr & vbLf)
            End If
        Next
        ' The warning is written before the closing line, so it stays visible near the end of the
        ' log.
        If bolFehler Then RichTextBox1.AppendText(vbLf & "ACHTUNG: Im Transfer sind Fehler aufgetreten!" & vbLf)
        RichTextBox1.AppendText(vbLf & "Transfer abgeschlossen" & vbLf)
        Cursor.Current = Cursors.Default
        ' The lists are refilled so that invoices transferred in this run no longer appear.
        PopulateFakNr()
    End Sub

    Private Sub KnopfSesamFibu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KnopfSesamFibu.Click
        SageKontoWaehlen(txtPW, txtFibuKontoDebi, lblSesamMandant)
    End Sub

    ''' <summary>Opens the Sage account browser and takes over the chosen debtor account.</summary>
    Friend Shared Sub SageKontoWaehlen(txtPW As Infragistics.Win.UltraWinEditors.UltraTextEditor, txtKonto As Infragistics.Win.UltraWinEditors.UltraTextEditor, lblMandant As Label)
        Dim mandant As New SesamFibuSDK.OMandant
        Try
            ' This uses the same login as btnOK_Click and likewise takes over the reported client
            ' path.
            If mandant.Login(2, gMandantBuchhaltung, txtPW.Text.Trim) <> 0 Then
                MsgBox("Sage Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "SIEMI")
                Exit Sub
            End If
            gMandantBuchhaltung = mandant.Pfad
            lblMandant.Text = gMandantBuchhaltung
            Dim konto As SesamFibuSDK.OKonto = mandant.NeuKonto()
            ' The browser opens at the account currently in the box. Only a KontoNr that converts
            ' to a number above 0 replaces the box's text.
            konto.Browser(fncInteger(txtKonto.Text))
            If fncInteger(konto.KontoNr) > 0 Then txtKonto.Text = CStr(fncInteger(konto.KontoNr))
        Catch ex As Exception
            MsgBox("Fehler beim Öffnen des Sage 50 Mandanten!", MsgBoxStyle.Critical, "SIEMI")
        End Try
    End Sub

    ''' <summary>Opens a client in Sage (empty path) and keeps its path for the company.</summary>
    Private Sub KnopfVerz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KnopfVerz.Click
        Dim mandant As New SesamFibuSDK.OMandant
        Try
            ' Here the path and password are passed empty, unlike the other logins, which use the
            ' stored path and the entered password.
            If mandant.Login(2, "", "") = 0 Then
                gMandantBuchhaltung = mandant.Pfad
                lblSesamMandant.Text = gMandantBuchhaltung
                Dim cn As New SqlConnection(myConnectionString)
                ' The chosen path is written to the company row with Version 2018 so that it
                ' persists beyond this session. A Nothing path is stored as an empty string.
                Dim cmd As New SqlCommand("UPDATE mFirma2012 Set MandantBuchhaltung = @MandantBuchhaltung, UpdatedBy = @UserId, UpdatedDate = @UpdatedDate WHERE FirmaId = @FirmaId AND Version = 2018", cn)
                cmd.Parameters.AddWithValue("@MandantBuchhaltung", If(gMandantBuchhaltung, ""))
                cmd.Parameters.AddWithValue("@UserId", gUserId)
                cmd.Parameters.Add("@UpdatedDate", SqlDbType.DateTime).Value = Date.Now
                cmd.Parameters.AddWithValue("@FirmaId", gFirma)
                cn.Open()
                cmd.ExecuteNonQuery()
                cn.Close()
            Else
                MsgBox("Sage Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "SIEMI")
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Öffnen des Sage Mandanten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
    End Sub

    ''' <summary>Checks that every unlocked service below 900000 has a Fibu account in Sage.</summary>
    Private Sub KnopfKonti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KnopfKonti.Click
        Dim sesam As New SesamFibuSDK.OMandant
        ' This login has no Try block, so an exception from the SDK is not caught here.
        If sesam.Login(2, gMandantBuchhaltung, txtPW.Text.Trim) <> 0 Then
            MsgBox("Sage Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If
        Dim bolOK As Boolean = True
        RichTextBox1.AppendText("Beginn Überprüfung der Leistungen" & vbLf)
        For Each dr As DataRow In frmRapLstAnp.Tabelle("SELECT LeistungenCode, FibuKonto FROM mLeistungen WHERE FirmaId = @FirmaId AND Gesperrt = '0' AND LeistungenCode < 900000 ORDER BY LeistungenCode", "@FirmaId", gFirma).Rows
            ' A missing FibuKonto is checked as account 0. Every failing service code is reported,
            ' and the loop continues to the end.
            Dim intFibu As Integer = If(IsDBNull(dr(1)), 0, CInt(dr(1)))
            If CType(sesam.NeuKonto(), SesamFibuSDK.OKonto).Lesen(intFibu) <> 0 Then
                RichTextBox1.AppendText("Fehler Leistungscode " & CStr(dr(0)) & " Fibukonto " & intFibu & " !" & vbLf)
                bolOK = False
            End If
        Next
        RichTextBox1.AppendText(If(bolOK, "Alle Fibukonti vorhanden!", "Fehler in Fibukonti vorhanden!") & vbLf)
    End Sub

    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonFakNr.AfterEnterEditMode, cmbBisFakNr.AfterEnterEditMode, txtFibuKontoDebi.AfterEnterEditMode
        ' sender is typed Object, so SelectAll is resolved at run time on whichever of the three
        ' editors entered edit mode, and typing then replaces the whole value.
        sender.SelectAll()
    End Sub
End Class
