Imports System.Data.SqlClient
''' <summary>
''' Auswertungen - Detail zur Faktura: lists the services booked on the invoices of a number
''' range, optionally of one project, and hands them to frmAusFakDetZuFakRpt. Callers preset
''' cmbVonFakNr, cmbBisFakNr and cmbProjekteCode after Show.
''' </summary>
Public Class frmAusFakDetZuFak

    Private Sub frmAusFakDetZuFak_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        frmRapLstAnp.FensterLaden(Me, "AusFakDetZuFak")
        lblProjekteCode.Text = gProjektBezeichnungEZ
        PopulateFakNr()
        Dim dt As DataTable = frmRapLstAnp.Tabelle("SELECT ProjekteId, ProjekteCode FROM mProjekte WHERE FirmaId = @FirmaId ORDER BY ProjekteCode", "@FirmaId", gFirma)
        cmbProjekteCode.DisplayMember = "ProjekteCode"
        cmbProjekteCode.ValueMember = "ProjekteId"
        cmbProjekteCode.DataSource = dt
        ' Binding the DataSource selects the first project, so the index is reset to -1 to start
        ' with no project. btnOK_Click treats empty combo text as "no project filter".
        cmbProjekteCode.SelectedIndex = -1
    End Sub

    Private Sub frmAusFakDetZuFak_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        frmRapLstAnp.FensterSpeichern(Me, "AusFakDetZuFak")
    End Sub

    ''' <summary>Fills both ranges with the invoice numbers of the company (first and last preselected).</summary>
    Private Sub PopulateFakNr()
        ' Lists each invoice number of the company once, taken only from rows of type 1 or 2,
        ' sorted by FakturenNummer, so both combos offer the same ascending list.
        Dim dt As DataTable = frmRapLstAnp.Tabelle("SELECT DISTINCT mRechnung.FakturenNummer FROM mRechnung INNER JOIN mProjekte ON mRechnung.ProjekteId = mProjekte.ProjekteId " &
                                                   "WHERE mProjekte.FirmaId = @FirmaId AND (mRechnung.FakturenArt = '1' OR mRechnung.FakturenArt = '2') ORDER BY mRechnung.FakturenNummer", "@FirmaId", gFirma)
        cmbVonFakNr.Items.Clear()
        cmbBisFakNr.Items.Clear()
        For Each dr As DataRow In dt.Rows
            ' Rows with a null number are skipped, which keeps the two combos index-aligned.
            If Not IsDBNull(dr(0)) Then
                cmbVonFakNr.Items.Add(CStr(dr(0)))
                cmbBisFakNr.Items.Add(CStr(dr(0)))
            End If
        Next
        ' The default range spans all numbers. With 5 numbers, von gets index 0 and bis gets index
        ' 4. With no numbers both combos stay empty.
        If cmbVonFakNr.Items.Count > 0 Then
            cmbVonFakNr.SelectedIndex = 0
            cmbBisFakNr.SelectedIndex = cmbBisFakNr.Items.Count - 1
        End If
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim intVon As Integer = fncInteger(cmbVonFakNr.Text)
        Dim intBis As Integer = fncInteger(cmbBisFakNr.Text)
        Dim strSQL As String
        Dim strKriterien As String = ""
        Dim ds As New DataSet
        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection(myConnectionString)

        ' A number that fncInteger turns into 0 counts as "nothing chosen" and stops the run
        ' before any query.
        If intVon = 0 Or intBis = 0 Then
            MsgBox("Bitte Faktura-Nr. wählen!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If
        Cursor.Current = Cursors.AppStarting

        strSQL = "SELECT mRapporte.RapporteId AS NR, mRapporte.RapporteDatum AS RAPDAT, "
        strSQL &= " mMitarbeiter.Kurzzeichen AS MITCODE, mRapporte.RapporteNummer AS RAPCODE, "
        strSQL &= " mRapporte.AnsatzNummer AS ANSATZ_NR, mLeistungen.LeistungenCode AS LSTCODE, "
        strSQL &= " mLeistungen.Bezeichnung AS LSTBEZ, mRapporte.Jahr AS RAPJAHR, mLeistungen.Einheit AS LSTEINH, "
        strSQL &= " mRapporte.Anzahl AS LSTBETRAG, mRapporte.AnsatzBetrag AS ANSATZ_FR, mRapporte.LeistungenFaktor AS LSTFAK, "
        strSQL &= " mRapporte.ProAnzahl, mRapporte.Rabatt, mRapporte.FakturenNummer AS FAKNR, mRapporte.FakturenDatum AS FAKDAT, "
        strSQL &= " mProjekte.ProjekteCode AS PROCODE, mProjekte.ProjekteNummer AS PRONUMMER, mRapporte.ProjekteId, "
        strSQL &= " mRapporte.MitarbeiterId, mLeistungen.LeistungenId, mRapporte.Kommentar, mAdressen.Name, mAdressen.Vorname "
        strSQL &= " FROM (mProjekte INNER JOIN (mMitarbeiter INNER JOIN "
        strSQL &= " (mLeistungen INNER JOIN mRapporte ON mLeistungen.LeistungenId = mRapporte.LeistungenId) "
        strSQL &= " ON mMitarbeiter.MitarbeiterId = mRapporte.MitarbeiterId) "
        strSQL &= " ON mProjekte.ProjekteId = mRapporte.ProjekteId) "
        strSQL &= " INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId "
        strSQL &= " WHERE mProjekte.FirmaId = @FirmaId AND mRapporte.FakturenNummer >= @VonFakNr AND mRapporte.FakturenNummer <= @BisFakNr"
        cmd.Parameters.AddWithValue("@FirmaId", gFirma)
        cmd.Parameters.AddWithValue("@VonFakNr", Math.Min(intVon, intBis))
        cmd.Parameters.AddWithValue("@BisFakNr", Math.Max(intVon, intBis))
        ' A project code in the combo adds a filter on that code and also fills the criteria text
        ' handed to the report.
        If cmbProjekteCode.Text.Trim.Length > 0 Then
            strSQL &= " AND mProjekte.ProjekteCode = @ProjekteCode"
            cmd.Parameters.AddWithValue("@ProjekteCode", cmbProjekteCode.Text.Trim)
            strKriterien = "Auswahl: " & gProjektBezeichnungEZ & " = " & cmbProjekteCode.Text.Trim
        End If
        ' Rows always group by invoice number first. The checkbox only decides whether employee
        ' abbreviation or service code comes next, before the report date.
        strSQL &= If(cbMitarbeiter.Checked, " ORDER BY mRapporte.FakturenNummer, mMitarbeiter.Kurzzeichen, mRapporte.RapporteDatum", " ORDER BY mRapporte.FakturenNummer, mLeistungen.LeistungenCode, mRapporte.RapporteDatum")

        Try
            cmd.Connection = cn
            cmd.CommandText = strSQL
            Dim da As New SqlDataAdapter(cmd)
            ' Fill opens and closes the connection on its own, and Finally closes it again on
            ' every path.
            da.Fill(ds, "auswertung")
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Rapporte :" & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        Finally
            cn.Close()
        End Try

        ' An empty result resets the cursor and ends here, so no report form is created.
        If ds.Tables(0).Rows.Count = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If

        ' Collects each invoice number once, in the order the rows arrive. Rows 100, 100, 101 give
        ' the list "100,101" for strFakNummern.
        Dim lstFakNr As New List(Of String)
        For Each dr As DataRow In ds.Tables(0).Rows
            If Not IsDBNull(dr("FAKNR")) AndAlso Not lstFakNr.Contains(CStr(dr("FAKNR"))) Then lstFakNr.Add(CStr(dr("FAKNR")))
        Next

        Dim rapport As New frmAusFakDetZuFakRpt
        Dim strAus As String = GetAuswertung("fak_pd1.rpt")
        rapport.Text = "Auswertung: " & strAus
        ' The same DataSet goes into both DsAuswertung and FakturenDS.
        rapport.DsAuswertung = ds
        rapport.FakturenDS = ds
        rapport.strBericht = strAus
        rapport.strZeile1 = gFirmaName
        rapport.strZeile2 = "Auswertungen-Fakturen-Detail zur Faktura"
        rapport.strZeile3 = "Faktura-Nr.: " & Math.Min(intVon, intBis) & " - " & Math.Max(intVon, intBis)
        rapport.strKriterien = strKriterien
        rapport.strFakNummern = String.Join(",", lstFakNr)
        rapport.intListe = 0
        rapport.intDetail1 = 1
        ' Follows the same cbMitarbeiter choice that picked the ORDER BY above, so the detail
        ' level matches the row order.
        rapport.intDetail2 = If(cbMitarbeiter.Checked, 2, 0)
        rapport.intDetail3 = 0
        ' Any nonzero gRapportJahr turns the extra field on. A null gRapportZusatz is passed as an
        ' empty string.
        rapport.intZusatz = If(gRapportJahr = 0, 0, 1)
        rapport.strZusatz = If(gRapportZusatz, "")
        rapport.bolDirekt = cbDirekt.Checked
        ' Drucken runs in both modes. The form is shown only when direct printing is off.
        rapport.Drucken()
        Cursor.Current = Cursors.Default
        If Not cbDirekt.Checked Then rapport.Show()
    End Sub

    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonFakNr.AfterEnterEditMode, cmbBisFakNr.AfterEnterEditMode, cmbProjekteCode.AfterEnterEditMode
        ' sender is late-bound. All three combos wired to this handler expose SelectAll, so the
        ' entered text is selected on entry.
        sender.SelectAll()
    End Sub

    Private Sub Hilfe(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ' The help topic is the form's Name plus ".htm", looked up in HilfeDatei.
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, Me.Name & ".htm")
    End Sub
End Class
