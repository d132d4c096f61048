Imports Microsoft.Win32
''' <summary>
''' Fakturieren of one project: lists the open services that frmFakturenFakturieren selected
''' (strRapporteId) with their amounts, lets the user add or change a special service line
''' (frmFakturenFakturierenUeLstBearbeitenVert) and creates the invoice through
''' frmFakturenFakturierenProjekte, as for a range of projects. OK means an invoice was created.
''' </summary>
Public Class frmFakturenFakturierenUeLst
    ''' <summary>
    ''' Public fields the caller sets before showing the form. Load reads intProjekteId, intFakNr
    ''' and the three dates, and btnOK_Click passes them on to frmFakturenFakturierenProjekte.
    ''' </summary>
    Public intProjekteId As Integer
    Public intFakNr As Integer
    Public dteVonDatum As Date
    Public dteBisDatum As Date
    Public dteFakDatum As Date
    Public strMitarbeiter As String
    Public strLeistungen As String
    Public strRapJahr As String
    ''' <summary>
    ''' Comma-separated report ids chosen by the caller. Load cleans it with IdListe and
    ''' Spezialleistung appends new ids; the result is inserted directly into the IN list of the
    ''' query.
    ''' </summary>
    Public strRapporteId As String
    Public strKommentar As String

    ''' <summary>
    ''' Sum of the amounts from the last PopulateDataGridUeLst run. Spezialleistung passes it to the
    ''' editor as the invoice totals.
    ''' </summary>
    Dim dblTotal As Double

    Private Sub frmFakturenFakturierenUeLst_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Saved bounds are applied only when funcRegistry returns True. If reading a value throws,
        ' the form falls back to centring on its owner, but bounds assigned before the failure
        ' stay.
        If funcRegistry("CurrentUser", "FakturenFakturierenUeLst", "Left", "IXRERA") Then
            Dim RegKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenFakturierenUeLst", True)
            Try
                Me.StartPosition = FormStartPosition.Manual
                Me.Left = RegKey.GetValue("Left")
                Me.Top = RegKey.GetValue("Top")
                Me.Width = RegKey.GetValue("Width")
                Me.Height = RegKey.GetValue("Height")
            Catch ex As Exception
                Me.StartPosition = FormStartPosition.CenterParent
            End Try
        End If
        Me.Text = "Fakturieren - offene Leistungen " & gProjektBezeichnungEZ
        Dim dt As DataTable = frmRapLstAnp.Tabelle("SELECT ProjekteCode, ProjekteNummer FROM mProjekte WHERE ProjekteId = @ProjekteId", "@ProjekteId", intProjekteId)
        If dt.Rows.Count > 0 Then
            ' The number part appears only when gProjektNrAktiv is set. A NULL code or number
            ' shows as empty text.
            lblProjekt.Text = gProjektBezeichnungEZ & ": " & CStr(If(IsDBNull(dt.Rows(0)(0)), "", dt.Rows(0)(0))) & "   " &
                If(gProjektNrAktiv, gProjektBezeichnungEW & "-Nr.: " & CStr(If(IsDBNull(dt.Rows(0)(1)), "", dt.Rows(0)(1))), "")
        End If
        lblZeitbereich.Text = "Faktura-Nr. " & intFakNr & "   Fakturadatum " & dteFakDatum.ToShortDateString & "   Zeitbereich " & dteVonDatum.ToShortDateString & " - " & dteBisDatum.ToShortDateString
        ' The grid is formatted and the id list cleaned before the first query, because
        ' PopulateDataGridUeLst splices strRapporteId into its SQL.
        DataGridFormatieren(DataGridUeLst)
        strRapporteId = IdListe(strRapporteId)
        PopulateDataGridUeLst()
    End Sub

    Private Sub frmFakturenFakturierenUeLst_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim RegKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenFakturierenUeLst", True)
        ' Bounds are saved only for a normal window and only into an existing key. OpenSubKey
        ' returns Nothing for a missing key, and nothing here creates it.
        If RegKey Is Nothing OrElse Me.WindowState <> FormWindowState.Normal Then Exit Sub
        RegKey.SetValue("Top", Me.Top)
        RegKey.SetValue("Left", Me.Left)
        RegKey.SetValue("Width", Me.Width)
        RegKey.SetValue("Height", Me.Height)
    End Sub

    ''' <summary>The report ids as a clean list of numbers ("12,15"), "" when none.</summary>
    Private Shared Function IdListe(ByVal strIds As String) As String
        ' Only positive integers are kept: " 12, x,0,15" splits into " 12", " x", "0", "15" and
        ' yields "12,15". Nothing or "" gives "", and duplicates are kept.
        Dim lstIds As New List(Of String)
        For Each strId As String In Split(If(strIds, ""), ",")
            If IsNumeric(strId) AndAlso CInt(strId) > 0 Then lstIds.Add(CStr(CInt(strId)))
        Next
        Return String.Join(",", lstIds)
    End Function

    ''' <summary>
    ''' Lists the open entries of strRapporteId with their amount: hours times rate (codes below
    ''' 400000), quantities (400000-699999) weighted by factor, count per project and discount;
    ''' surcharges (700000-700199) plus, deductions (700200-700400) minus.
    ''' </summary>
    Private Sub PopulateDataGridUeLst()
        Dim dt As New DataTable
        ' With no ids no query runs and dt stays a table without columns. After Betrag is added
        ' the grid has one column, so the header block below is skipped.
        If strRapporteId.Length > 0 Then
            ' Only entries of this project with FakturenArt '0' are listed, so ids from other
            ' projects in strRapporteId drop out.
            dt = frmRapLstAnp.Tabelle("SELECT mRapporte.RapporteId, mRapporte.RapporteDatum, mMitarbeiter.Kurzzeichen, mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, " &
                "mRapporte.Anzahl, mRapporte.LeistungenFaktor, mRapporte.AnsatzBetrag, mRapporte.ProAnzahl, mRapporte.Rabatt, mRapporte.Kommentar " &
                "FROM (mRapporte INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId) INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId " &
                "WHERE mRapporte.ProjekteId = @ProjekteId AND mRapporte.FakturenArt = '0' AND mRapporte.RapporteId in (" & strRapporteId & ") " &
                "ORDER BY mRapporte.RapporteDatum, mMitarbeiter.Kurzzeichen, mLeistungen.LeistungenCode", "@ProjekteId", intProjekteId)
        End If
        dt.Columns.Add("Betrag", GetType(Double))
        dblTotal = 0
        For Each dr As DataRow In dt.Rows
            Dim intCode As Integer = CInt(Zahl(dr("LeistungenCode")))
            Dim dblAnz As Double = Zahl(dr("Anzahl"))
            ' A missing per-project count is taken as 1 so that it does not zero the net value.
            Dim dblProAnzahl As Double = If(IsDBNull(dr("ProAnzahl")), 1, Zahl(dr("ProAnzahl")))
            ' Worked example: Anzahl 2.5, Faktor 1, ProAnzahl 1 and Rabatt 10 give 2.5 × 1 × 1 ×
            ' 90 / 100 = 2.25. With code 100100 and AnsatzBetrag 120 the amount is 270.
            Dim dblNetto As Double = dblAnz * Zahl(dr("LeistungenFaktor")) * dblProAnzahl * (100 - Zahl(dr("Rabatt"))) / 100
            Dim dblBetrag As Double = 0
            ' Surcharge and deduction codes use Anzahl itself as the amount, without factor or
            ' discount. Codes outside every range, such as 700401 or 900000, match no case and
            ' count as 0.
            Select Case intCode
                Case Is < 400000 : dblBetrag = dblNetto * Zahl(dr("AnsatzBetrag"))
                Case 400000 To 699999 : dblBetrag = dblNetto
                Case 700000 To 700199 : dblBetrag = dblAnz
                Case 700200 To 700400 : dblBetrag = -dblAnz
                Case 800000 To 899999 : dblBetrag = -dblNetto
            End Select
            ' Each row shows its amount rounded to cents, while dblTotal adds the unrounded value.
            dr("Betrag") = Math.Round(dblBetrag, 2)
            dblTotal += dblBetrag
        Next
        DataGridUeLst.DataSource = dt
        With DataGridUeLst
            ' The check needs the eleven query columns plus Betrag at index 11. Column 0
            ' (RapporteId) is hidden but GewaehlteRapporteId still reads it; column 8 is
            ' ProAnzahl.
            If .ColumnCount > 11 Then
                .Columns(0).Visible = False
                .Columns(1).HeaderText = "Datum" : .Columns(1).Width = 75
                .Columns(2).HeaderText = "Mitarbeiter" : .Columns(2).Width = 65
                .Columns(3).HeaderText = "Code" : .Columns(3).Width = 55
                .Columns(4).HeaderText = "Leistung" : .Columns(4).Width = 160
                .Columns(5).HeaderText = "Anzahl" : .Columns(5).Width = 55
                .Columns(6).HeaderText = "Faktor" : .Columns(6).Width = 45
                .Columns(7).HeaderText = "Ansatz" : .Columns(7).Width = 60
                .Columns(8).Visible = False
                .Columns(9).HeaderText = "Rabatt" : .Columns(9).Width = 45
                .Columns(10).HeaderText = "Kommentar" : .Columns(10).Width = 150
                .Columns(11).HeaderText = "Betrag" : .Columns(11).Width = 70
                .Columns(11).DefaultCellStyle.Format = "N2"
            End If
        End With
        lblTotal.Text = dt.Rows.Count & " offene Leistungen, Total " & gLeitWaehrung & " " & dblTotal.ToString("N2") & " exkl. MWST"
    End Sub

    ''' <summary>
    ''' Nothing and DBNull count as 0. Any other value goes through CDbl.
    ''' </summary>
    Private Shared Function Zahl(ByVal objWert As Object) As Double
        If objWert Is Nothing OrElse IsDBNull(objWert) Then Return 0
        Return CDbl(objWert)
    End Function

    Private Function GewaehlteRapporteId() As Integer
        If DataGridUeLst.CurrentRow Is Nothing Then Return 0
        ' Cell 0 is the hidden RapporteId column. 0 means no row is selected, which
        ' btnAendern_Click rejects.
        Return CInt(Zahl(DataGridUeLst.CurrentRow.Cells(0).Value))
    End Function

    ''' <summary>Opens the special service editor for a new line (0) or the given entry.</summary>
    Private Sub Spezialleistung(ByVal intRapporteId As Integer)
        Dim frmVert As New frmFakturenFakturierenUeLstBearbeitenVert
        frmVert.intRapporteId = intRapporteId
        frmVert.intProjekteId = intProjekteId
        frmVert.dteFakDatum = dteFakDatum
        frmVert.strRapJahr = strRapJahr
        ' The editor receives the rounded list total in all three amount fields.
        frmVert.dblFakturaExkl = Math.Round(dblTotal, 2)
        frmVert.dblFakturaInkl = Math.Round(dblTotal, 2)
        frmVert.dblverrLei = Math.Round(dblTotal, 2)
        ' The employees of the listed services with their amounts, across whom a special line can be split (Verteilung).
        Dim grpKurzz = CType(DataGridUeLst.DataSource, DataTable).Rows.Cast(Of DataRow)().GroupBy(Function(dr) CStr(dr("Kurzzeichen")))
        ' GroupBy keeps first-appearance order, so arrKurzz and arrBetrag stay index-aligned. For
        ' example, rows A 100, B 50, A 20 give {A, B} and {120, 50}.
        frmVert.arrKurzz = grpKurzz.Select(Function(g) g.Key).ToArray()
        frmVert.arrBetrag = grpKurzz.Select(Function(g) g.Sum(Function(dr) Zahl(dr("Betrag")))).ToArray()
        ' Reset before the dialog so that a value above 0 afterwards can only have been set by
        ' this editor.
        gRapporteId = 0
        frmVert.DatenLaden()
        ' Only a new line extends the id list; an edited line just shows up after the reload
        ' below. And evaluates both sides.
        If frmVert.ShowDialog(Me) = DialogResult.OK And intRapporteId = 0 Then
            ' The new line (or the lines of a distribution) join the invoice.
            Dim strNeu As String = If(gRapporteId > 0, CStr(gRapporteId), "")
            If frmVert.arrRapporteId IsNot Nothing Then
                For Each intId As Integer In frmVert.arrRapporteId
                    If intId > 0 Then strNeu &= "," & intId
                Next
            End If
            ' IdListe removes empty parts. For example, "12,15" with ",17" (gRapporteId 0) gives
            ' "12,15,,17", which becomes "12,15,17".
            strRapporteId = IdListe(strRapporteId & "," & strNeu)
        End If
        frmVert.Dispose()
        ' The list is reloaded in every case, also after Cancel or an edit of an existing line.
        PopulateDataGridUeLst()
    End Sub

    Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        Spezialleistung(0)
    End Sub

    Private Sub btnAendern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAendern.Click, DataGridUeLst.DoubleClick
        Dim intId As Integer = GewaehlteRapporteId()
        If intId = 0 Then
            MsgBox("Bitte zuerst eine Leistung wählen!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If
        Spezialleistung(intId)
    End Sub

    ''' <summary>Creates the invoice of the listed entries through the project invoicing dialog.</summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' An empty list stops here, before the invoicing dialog opens.
        If DataGridUeLst.RowCount = 0 Then
            MsgBox("Keine offenen Leistungen vorhanden!", MsgBoxStyle.Critical, "SIEMI Hinweis")
            Exit Sub
        End If
        Dim frmFP As New frmFakturenFakturierenProjekte
        frmFP.strRapporteId = strRapporteId
        frmFP.strProjekteId = CStr(intProjekteId)
        frmFP.intFakNr = intFakNr
        frmFP.dtVonDatum = dteVonDatum
        frmFP.dtBisDatum = dteBisDatum
        frmFP.dtFakDatum = dteFakDatum
        frmFP.strJahr = fncText(If(strRapJahr, "").Trim)
        frmFP.strKommentar = fncText(If(strKommentar, "").Trim)
        ' The invoicing dialog gets this single project in strProjekteId, with
        ' cbAlleZuEinerFaktura cleared.
        frmFP.cbAlleZuEinerFaktura.Checked = False
        ' DialogResult OK closes this modal form with OK. None keeps it open, so the user can add
        ' lines or quit.
        If frmFP.ShowDialog(Me) = DialogResult.OK Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.None
        End If
        frmFP.Dispose()
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' Cancel closes the modal form without an invoice.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub Hilfe(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ' The help topic is the form name plus .htm inside HilfeDatei.
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, Me.Name & ".htm")
    End Sub
End Class
