Imports System.Data.SqlClient
''' <summary>
''' Auswertungen - Arbeitsstatistik Gesamt: selects the services of all employees of the company
''' in a period (report or invoice date), of one kind (open, invoiced, tasks, budget or all) and
''' optionally one Rapportzusatz, and hands them with the company totals to frmAusArbGesamtRpt.
''' </summary>
Public Class frmAusArbGesamt

    Private Sub frmAusArbGesamt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        frmRapLstAnp.FensterLaden(Me, "AusArbGesamt")
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = Date.Today
        ' When gRapportJahr is 0 the Rapportzusatz field is hidden, and btnOK then skips the Jahr
        ' filter entirely, because it tests txtRapZusatz.Visible and not only the text.
        If gRapportJahr = 0 Then
            lblRapZusatz.Visible = False
            txtRapZusatz.Visible = False
        Else
            lblRapZusatz.Text = gRapportZusatz
        End If
        ' AnzeigeAnpassen is also called here so that the invoice-date box starts in the state
        ' that matches the radio buttons, since the handler otherwise runs only when rbFakturierte
        ' changes.
        AnzeigeAnpassen()
    End Sub

    Private Sub frmAusArbGesamt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Saved under the same key "AusArbGesamt" that Load reads, so the two calls have to keep
        ' matching.
        frmRapLstAnp.FensterSpeichern(Me, "AusArbGesamt")
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>The invoice date can only select invoiced services.</summary>
    Private Sub AnzeigeAnpassen() Handles rbFakturierte.CheckedChanged
        cbFakDat.Enabled = rbFakturierte.Checked
        ' Clearing the tick matters because btnOK reads cbFakDat.Checked whether or not the box is
        ' enabled, so a leftover tick would otherwise filter open services by FakturenDatum.
        If Not rbFakturierte.Checked Then cbFakDat.Checked = False
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strSQL As String
        Dim strAuswahl As String = ""
        Dim strZeile4 As String
        Dim myData As New DataSet
        Dim myCommand As New SqlCommand
        Dim myConnection As New SqlConnection(myConnectionString)

        ' An invalid period stops here, before the cursor changes or any query is built.
        If Not frmRapLstAnp.DatumOK(dtpVonDat, dtpBisDat) Then Exit Sub
        Cursor.Current = Cursors.AppStarting

        strSQL = "SELECT mAdressen.Name, mAdressen.VorName, mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mLeistungen.Gruppe, "
        strSQL &= "mLeistungen.Einheit, mMitarbeiter.Kurzzeichen, mRapporte.MitarbeiterId, mRapporte.AnsatzBetrag, "
        strSQL &= "mRapporte.ProAnzahl, mRapporte.Rabatt, "
        strSQL &= "mRapporte.Anzahl, mRapporte.LeistungenFaktor, mRapporte.FakturenArt, mAdressen.AdressenId "
        strSQL &= "FROM ((mRapporte INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId) "
        strSQL &= "INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId) "
        strSQL &= "INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId "
        strSQL &= "WHERE mMitarbeiter.FirmaId = @FirmaId"
        myCommand.Parameters.AddWithValue("@FirmaId", gFirma)

        ' Only the fixed FakturenArt literals are concatenated into the SQL; the company, dates
        ' and Jahr all go through parameters.
        If rbOffene.Checked Then
            strSQL &= " AND mRapporte.FakturenArt = '0'"
            strZeile4 = " (offene Leistungen Rapporte)"
        ElseIf rbFakturierte.Checked Then
            strSQL &= " AND mRapporte.FakturenArt = '1'"
            strZeile4 = " (fakturierte Leistungen Rapporte)"
        ElseIf rbAufgaben.Checked Then
            strSQL &= " AND mRapporte.FakturenArt = '8'"
            strZeile4 = " (Aufgaben)"
        ElseIf rbBudget.Checked Then
            strSQL &= " AND mRapporte.FakturenArt = '9'"
            strZeile4 = " (Budget)"
        Else
            ' The all-services choice combines only '0' and '1', so tasks ('8') and budget ('9')
            ' never appear in it.
            strSQL &= " AND (mRapporte.FakturenArt = '0' OR mRapporte.FakturenArt = '1')"
            strZeile4 = ""
        End If

        If cbFakDat.Checked Then
            strSQL &= " AND mRapporte.FakturenDatum >= @VonDat AND mRapporte.FakturenDatum <= @BisDat"
            strAuswahl = "Auswahl: Zeitbereich nach Fakturadatum"
        Else
            strSQL &= " AND mRapporte.RapporteDatum >= @VonDat AND mRapporte.RapporteDatum <= @BisDat"
        End If
        ' The start date is cut to midnight. The end date becomes the last second of its day, so
        ' an end date of 31.03 is sent as 31.03 23:59:59 and the whole last day is included.
        myCommand.Parameters.Add("@VonDat", SqlDbType.DateTime).Value = CDate(dtpVonDat.Value).Date
        myCommand.Parameters.Add("@BisDat", SqlDbType.DateTime).Value = CDate(dtpBisDat.Value).Date.AddDays(1).AddSeconds(-1)

        If txtRapZusatz.Visible AndAlso txtRapZusatz.Text.Trim.Length > 0 Then
            strSQL &= " AND mRapporte.Jahr = @Jahr"
            myCommand.Parameters.AddWithValue("@Jahr", txtRapZusatz.Text.Trim)
            ' When the invoice-date criterion is already set, the text continues with ", ", giving
            ' "Auswahl: Zeitbereich nach Fakturadatum, <label> = <value>".
            strAuswahl &= If(strAuswahl.Length > 0, ", ", "Auswahl: ") & lblRapZusatz.Text & " = " & txtRapZusatz.Text
        End If
        strSQL &= " ORDER BY mMitarbeiter.Kurzzeichen, mLeistungen.LeistungenCode"

        Try
            myCommand.Connection = myConnection
            myCommand.CommandText = strSQL
            Dim myAdapter As New SqlDataAdapter(myCommand)
            ' Fill opens and closes a connection that starts closed, and the table "MitSta" is the
            ' Tables(0) read below.
            myAdapter.Fill(myData, "MitSta")
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Rapporte :" & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        Finally
            myConnection.Close()
        End Try

        ' An empty result ends here, so neither the totals nor the report are produced.
        If myData.Tables(0).Rows.Count = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If

        ' Company totals, by the same code ranges as the employee statistics: hours (codes below
        ' 400000 and from 900000) and the amount.
        Dim dblAnzahl As Double = 0
        Dim dblBetrag As Double = 0
        For Each dr As DataRow In myData.Tables(0).Rows
            ' A null code counts as 0, so it adds to the hours and goes through the branch below
            ' 400000.
            Dim intCode As Integer = If(IsDBNull(dr("LeistungenCode")), 0, CInt(dr("LeistungenCode")))
            Dim dblAnz As Double = Wert(dr("Anzahl"))
            ' Example: Anzahl 2, LeistungenFaktor 1, ProAnzahl 1, Rabatt 10 gives 2 × 1 × 1 × 90 /
            ' 100 = 1.8.
            Dim dblNetto As Double = dblAnz * Wert(dr("LeistungenFaktor")) * Wert(dr("ProAnzahl")) * (100 - Wert(dr("Rabatt"))) / 100
            If intCode < 400000 Or intCode >= 900000 Then dblAnzahl += dblAnz
            Select Case intCode
                ' Continuing the example with AnsatzBetrag 120, 1.8 × 120 = 216 is added; codes
                ' 400000–699999 add the net value without a rate.
                Case Is < 400000 : dblBetrag += dblNetto * Wert(dr("AnsatzBetrag"))
                Case 400000 To 699999 : dblBetrag += dblNetto
                ' Codes 700000–700199 add the raw Anzahl and 700200–700400 subtract it; codes
                ' 700401–899999 and from 900000 add no amount, although from 900000 they still
                ' count as hours.
                Case 700000 To 700199 : dblBetrag += dblAnz
                Case 700200 To 700400 : dblBetrag -= dblAnz
            End Select
        Next

        Dim frmRpt As New frmAusArbGesamtRpt
        ' cbGruTotal picks one of two report files, and the name GetAuswertung returns serves as
        ' both the caption and strBericht.
        Dim strBerichtfile As String = GetAuswertung(If(cbGruTotal.Checked, "aus_ar11.rpt", "aus_ar1.rpt"))
        frmRpt.Text = "Auswertung: " & strBerichtfile
        frmRpt.DsAuswertung = myData
        frmRpt.strBericht = strBerichtfile
        frmRpt.strZeile1 = gFirmaName & strZeile4
        frmRpt.strZeile2 = "Auswertungen-Arbeitsstatistik-Gesamt"
        frmRpt.strZeile3 = "Zeitbereich: " & CStr(dtpVonDat.Value) & " - " & CStr(dtpBisDat.Value)
        frmRpt.strKriterien = strAuswahl
        frmRpt.strAdressGruppenText = ""
        frmRpt.strProjektGruppenText = ""
        frmRpt.intListe = 0
        frmRpt.strReport = ""
        frmRpt.dtvondat = CDate(dtpVonDat.Value)
        frmRpt.dtbisdat = CDate(dtpBisDat.Value)
        ' Both totals are rounded to two places and passed as strings formatted in the current
        ' culture.
        frmRpt.TotalAnzahl = CStr(Math.Round(dblAnzahl, 2))
        frmRpt.TotalBetrag = CStr(Math.Round(dblBetrag, 2))
        frmRpt.bolDirekt = cbDirekt.Checked
        ' Drucken runs before Show; with cbDirekt ticked the report form is never shown.
        frmRpt.Drucken()
        Cursor.Current = Cursors.Default
        If Not cbDirekt.Checked Then
            frmRpt.Show()
        End If
    End Sub

    ''' <summary>
    ''' Nothing and DBNull become 0, so a missing Rabatt means no discount but a missing ProAnzahl
    ''' or LeistungenFaktor zeroes the net value; a non-numeric value makes CDbl throw.
    ''' </summary>
    Private Shared Function Wert(ByVal objWert As Object) As Double
        If objWert Is Nothing OrElse IsDBNull(objWert) Then Return 0
        Return CDbl(objWert)
    End Function

    Private Sub Hilfe(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ' The help topic is the form's Name plus ".htm" inside HilfeDatei.
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, Me.Name & ".htm")
    End Sub
End Class
