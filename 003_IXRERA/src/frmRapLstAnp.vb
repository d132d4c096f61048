Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.Data.SqlClient
''' <summary>
''' Rapporte - Leistungsfaktor anpassen: replaces the service factor of the open (not yet
''' invoiced) report entries that the chosen project, employee, service code, date and
''' Rapportzusatz ranges select. The shared helpers below are also used by frmRapLstCodeAnp and
''' frmRapProAnp.
''' </summary>
Public Class frmRapLstAnp
    Inherits System.Windows.Forms.Form

    Private Sub frmRapLstAnp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FensterLaden(Me, "RapLstAnp")
        ProjektLabelsSetzen(lblPro, lblProNr, cmbVonProNr, cmbBisProNr, lblRapZusatz, txtRapZusatz)
        ProjekteFuellen(cmbVonPro, cmbVonProNr, False)
        ProjekteFuellen(cmbBisPro, cmbBisProNr, True)
        MitarbeiterFuellen(cmbVonMit, cmbBisMit)
        LeistungenFuellen(cmbVonLst, cmbBisLst, True)
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = Date.Today
        txtFaktorAlt.Value = 1
        txtFaktorNeu.Value = 1
    End Sub

    Private Sub frmRapLstAnp_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        FensterSpeichern(Me, "RapLstAnp")
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim dblAlt As Double = CDbl(If(txtFaktorAlt.Value, 0))
        Dim dblNeu As Double = CDbl(If(txtFaktorNeu.Value, 0))
        Dim Msg As String

        If Not DatumOK(dtpVonDat, dtpBisDat) Then Exit Sub
        Msg = "Wollen Sie den Leistungsfaktor von " & dblAlt & " auf " & dblNeu & " der offenen Leistungen" & vbNewLine
        Msg &= gProjektBezeichnungMZ & " " & cmbVonPro.Text & " bis " & cmbBisPro.Text & vbNewLine
        Msg &= "Mitarbeiter  " & cmbVonMit.Text & "  bis  " & cmbBisMit.Text & vbNewLine
        Msg &= "Leistungen  " & cmbVonLst.Text & "  bis  " & cmbBisLst.Text & vbNewLine
        Msg &= "Zeitbereich  " & CStr(dtpVonDat.Value) & "  bis  " & CStr(dtpBisDat.Value) & vbNewLine & "anpassen?"
        If MsgBox(Msg, MsgBoxStyle.YesNo, "SIEMI Sicherheitsabfrage") <> MsgBoxResult.Yes Then Exit Sub

        Cursor.Current = Cursors.AppStarting
        Dim cmd As New SqlCommand
        Dim strSQL As String = "UPDATE mRapporte Set LeistungenFaktor = @FaktorNeu, UpdatedBy = @UserId, UpdatedDate = @UpdatedDate WHERE "
        strSQL &= RapporteAuswahl(cmd, cmbVonPro, cmbBisPro, cmbVonProNr, cmbBisProNr, cmbVonMit, cmbBisMit, LeistungsCode(cmbVonLst), LeistungsCode(cmbBisLst), dtpVonDat, dtpBisDat, txtRapZusatz)
        strSQL &= " AND LeistungenFaktor = @FaktorAlt"
        cmd.Parameters.AddWithValue("@FaktorAlt", dblAlt)
        cmd.Parameters.AddWithValue("@FaktorNeu", dblNeu)
        Dim intAnzahl As Integer = RapporteAendern(cmd, strSQL)
        Cursor.Current = Cursors.Default
        If intAnzahl > 0 Then
            MsgBox("Leistungsfaktor bei " & intAnzahl & " Leistungen angepasst!", MsgBoxStyle.Information, "SIEMI")
        ElseIf intAnzahl = 0 Then
            MsgBox("Es wurden keine Leistungsfaktoren angepasst!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub

    Private Sub cmbVonPro_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonPro.SelectionChanged, cmbVonProNr.SelectionChanged
        ProjektSync(sender, cmbVonPro, cmbVonProNr, cmbBisPro, cmbBisProNr)
    End Sub

    Private Sub cmbBisPro_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisPro.SelectionChanged, cmbBisProNr.SelectionChanged
        ProjektSync(sender, cmbBisPro, cmbBisProNr, Nothing, Nothing)
    End Sub

    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, cmbVonPro.AfterEnterEditMode, cmbBisPro.AfterEnterEditMode, cmbVonProNr.AfterEnterEditMode, cmbBisProNr.AfterEnterEditMode, cmbVonLst.AfterEnterEditMode, cmbBisLst.AfterEnterEditMode, txtRapZusatz.AfterEnterEditMode, txtFaktorAlt.AfterEnterEditMode, txtFaktorNeu.AfterEnterEditMode
        sender.SelectAll()
    End Sub

    Private Sub Hilfe(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, Me.Name & ".htm")
    End Sub

#Region "Gemeinsame Funktionen der Rapport-Anpassungen"
    ''' <summary>Reads the saved window position of Software\IXRERA\strSchluessel.</summary>
    Friend Shared Sub FensterLaden(ByVal frm As Form, ByVal strSchluessel As String)
        If funcRegistry("CurrentUser", strSchluessel, "Left", "IXRERA") Then
            Dim rkTest As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\" & strSchluessel, True)
            Try
                frm.Left = rkTest.GetValue("Left")
                frm.Top = rkTest.GetValue("Top")
            Catch ex As Exception
                frm.Left = 0
                frm.Top = 0
            End Try
        End If
    End Sub

    ''' <summary>Saves the window position read back by FensterLaden (the key exists since Load).</summary>
    Friend Shared Sub FensterSpeichern(ByVal frm As Form, ByVal strSchluessel As String)
        Dim rkKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\" & strSchluessel, True)
        If rkKey Is Nothing OrElse frm.WindowState <> FormWindowState.Normal Then Exit Sub
        rkKey.SetValue("Left", frm.Left)
        rkKey.SetValue("Top", frm.Top)
    End Sub

    ''' <summary>
    ''' Names the project fields after the company's project wording and hides the number fields
    ''' when project numbers are off, and the Rapportzusatz when the company has none.
    ''' </summary>
    Friend Shared Sub ProjektLabelsSetzen(ByVal lblPro As Label, ByVal lblProNr As Label, ByVal cmbVonProNr As Control, ByVal cmbBisProNr As Control,
                                          ByVal lblRapZusatz As Label, ByVal txtRapZusatz As Control)
        lblPro.Text = Replace(lblPro.Text, "Projekt", gProjektBezeichnungEZ)
        lblProNr.Text = Replace(lblProNr.Text, "Projekt", gProjektBezeichnungEW)
        If Not gProjektNrAktiv Then
            lblProNr.Visible = False
            cmbVonProNr.Visible = False
            If cmbBisProNr IsNot Nothing Then cmbBisProNr.Visible = False
        End If
        If gRapportJahr = 0 Then
            lblRapZusatz.Visible = False
            txtRapZusatz.Visible = False
        Else
            lblRapZusatz.Text = gRapportZusatz
        End If
    End Sub

    ''' <summary>Runs a SELECT with @name/value pairs and returns its rows.</summary>
    Friend Shared Function Tabelle(ByVal strSQL As String, ByVal ParamArray arrParameter() As Object) As DataTable
        Dim dt As New DataTable
        dt.Locale = System.Globalization.CultureInfo.InvariantCulture
        Dim cn As New SqlConnection(myConnectionString)
        Try
            Dim da As New SqlDataAdapter(strSQL, cn)
            For i As Integer = 0 To arrParameter.Length - 2 Step 2
                da.SelectCommand.Parameters.AddWithValue(CStr(arrParameter(i)), arrParameter(i + 1))
            Next
            da.Fill(dt)
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
        cn.Close()
        Return dt
    End Function

    ''' <summary>First column of the first row of a SELECT, Nothing when there is no row or it is NULL.</summary>
    Friend Shared Function ErsterWert(ByVal strSQL As String, ByVal ParamArray arrParameter() As Object) As Object
        Dim dt As DataTable = Tabelle(strSQL, arrParameter)
        If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return Nothing
        Return dt.Rows(0)(0)
    End Function

    ''' <summary>
    ''' Binds the code and number combos of one end of a project range to the company's projects
    ''' (same rows, same order, so an index selects the same project in both). The von end starts
    ''' at the first project, the bis end at the last.
    ''' </summary>
    Friend Shared Sub ProjekteFuellen(ByVal cmbPro As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByVal cmbProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByVal bolLetzter As Boolean)
        Dim dt As DataTable = Tabelle("SELECT ProjekteId, ProjekteCode, ProjekteNummer FROM mProjekte WHERE FirmaId = @FirmaId ORDER BY ProjekteCode", "@FirmaId", gFirma)
        cmbPro.DisplayMember = "ProjekteCode"
        cmbPro.ValueMember = "ProjekteId"
        cmbPro.DataSource = dt
        cmbProNr.DisplayMember = "ProjekteNummer"
        cmbProNr.ValueMember = "ProjekteId"
        cmbProNr.DataSource = dt
        If cmbPro.Items.Count > 0 Then
            cmbPro.SelectedIndex = If(bolLetzter, cmbPro.Items.Count - 1, 0)
            cmbProNr.SelectedIndex = cmbPro.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Keeps code and number combo on the same project; a new von project also moves the bis end
    ''' to it, as in frmRapStdAnp.
    ''' </summary>
    Friend Shared Sub ProjektSync(ByVal sender As Object, ByVal cmbPro As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByVal cmbProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor,
                                  ByVal cmbBisPro As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByVal cmbBisProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor)
        If Not CType(sender, Control).Focused Then Exit Sub
        Dim intIndex As Integer = CType(sender, Infragistics.Win.UltraWinEditors.UltraComboEditor).SelectedIndex
        If intIndex < 0 Then Exit Sub
        If sender Is cmbPro Then cmbProNr.SelectedIndex = intIndex Else cmbPro.SelectedIndex = intIndex
        If cmbBisPro IsNot Nothing Then
            cmbBisPro.SelectedIndex = intIndex
            cmbBisProNr.SelectedIndex = intIndex
        End If
    End Sub

    ''' <summary>Fills a von/bis pair with the employees' short names (first and last preselected).</summary>
    Friend Shared Sub MitarbeiterFuellen(ByVal cmbVon As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByVal cmbBis As Infragistics.Win.UltraWinEditors.UltraComboEditor)
        Dim dt As DataTable = Tabelle("SELECT Kurzzeichen FROM mMitarbeiter WHERE FirmaId = @FirmaId ORDER BY Kurzzeichen ASC", "@FirmaId", gFirma)
        cmbVon.Items.Clear()
        cmbBis.Items.Clear()
        For Each dr As DataRow In dt.Rows
            If Not IsDBNull(dr(0)) Then
                cmbVon.Items.Add(CStr(dr(0)))
                cmbBis.Items.Add(CStr(dr(0)))
            End If
        Next
        If cmbVon.Items.Count > 0 Then
            cmbVon.SelectedIndex = 0
            cmbBis.SelectedIndex = cmbBis.Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Fills combos with "Code - Bezeichnung" of the services (data value: the code). With
    ''' bolBereich the first combo starts at the first and the second at the last service.
    ''' </summary>
    Friend Shared Sub LeistungenFuellen(ByVal cmbVon As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByVal cmbBis As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByVal bolBereich As Boolean)
        Dim dt As DataTable = Tabelle("SELECT LeistungenCode, Bezeichnung FROM mLeistungen WHERE FirmaId = @FirmaId ORDER BY LeistungenCode ASC", "@FirmaId", gFirma)
        cmbVon.Items.Clear()
        cmbBis.Items.Clear()
        For Each dr As DataRow In dt.Rows
            If Not IsDBNull(dr(0)) Then
                Dim strText As String = CStr(dr(0)) & " - " & If(IsDBNull(dr(1)), "", CStr(dr(1)))
                cmbVon.Items.Add(CInt(dr(0)), strText)
                cmbBis.Items.Add(CInt(dr(0)), strText)
            End If
        Next
        If bolBereich AndAlso cmbVon.Items.Count > 0 Then
            cmbVon.SelectedIndex = 0
            cmbBis.SelectedIndex = cmbBis.Items.Count - 1
        End If
    End Sub

    ''' <summary>The service code of the chosen entry (its text before " - "), 0 when none.</summary>
    Friend Shared Function LeistungsCode(ByVal cmb As Infragistics.Win.UltraWinEditors.UltraComboEditor) As Integer
        If cmb.Text.Trim.Length = 0 Then Return 0
        Return fncInteger(Split(cmb.Text.Trim, " - ")(0))
    End Function

    ''' <summary>Checks that both dates are set and the range is in order ("Datum ..." message).</summary>
    Friend Shared Function DatumOK(ByVal dtpVon As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor, ByVal dtpBis As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor) As Boolean
        If dtpVon.Value Is Nothing OrElse dtpBis.Value Is Nothing Then
            MsgBox("Bitte gültiges Datum erfassen!", MsgBoxStyle.Critical, "SIEMI")
            Return False
        End If
        If CDate(dtpVon.Value) > CDate(dtpBis.Value) Then
            MsgBox("Von Datum im Zeitbereich ist grösser als bis Datum!", MsgBoxStyle.Critical, "SIEMI")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' WHERE condition (with its parameters added to cmd) for the open report entries of the
    ''' given ranges: project numbers when they are active and set, else project codes; employee
    ''' short names; service codes (skipped when both are 0); report date; Rapportzusatz when
    ''' entered. Entries before the company's lock date (gSIEMISperrenBis) are left out for users with status > 2.
    ''' </summary>
    Friend Shared Function RapporteAuswahl(ByVal cmd As SqlCommand, ByVal cmbVonPro As Control, ByVal cmbBisPro As Control, ByVal cmbVonProNr As Control, ByVal cmbBisProNr As Control,
                                           ByVal cmbVonMit As Control, ByVal cmbBisMit As Control, ByVal intVonLst As Integer, ByVal intBisLst As Integer,
                                           ByVal dtpVon As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor, ByVal dtpBis As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor,
                                           ByVal txtRapZusatz As Control) As String
        Dim strWhere As String = "mRapporte.FakturenArt = '0'"
        cmd.Parameters.AddWithValue("@FirmaId", gFirma)
        If gProjektNrAktiv AndAlso cmbVonProNr.Text.Trim.Length > 0 AndAlso cmbBisProNr.Text.Trim.Length > 0 Then
            strWhere &= " AND mRapporte.ProjekteId in (SELECT ProjekteId FROM mProjekte WHERE FirmaId = @FirmaId AND ProjekteNummer >= @VonPro AND ProjekteNummer <= @BisPro)"
            cmd.Parameters.AddWithValue("@VonPro", cmbVonProNr.Text.Trim)
            cmd.Parameters.AddWithValue("@BisPro", cmbBisProNr.Text.Trim)
        Else
            strWhere &= " AND mRapporte.ProjekteId in (SELECT ProjekteId FROM mProjekte WHERE FirmaId = @FirmaId AND ProjekteCode >= @VonPro AND ProjekteCode <= @BisPro)"
            cmd.Parameters.AddWithValue("@VonPro", cmbVonPro.Text.Trim)
            cmd.Parameters.AddWithValue("@BisPro", cmbBisPro.Text.Trim)
        End If
        strWhere &= " AND mRapporte.MitarbeiterId in (SELECT MitarbeiterId FROM mMitarbeiter WHERE FirmaId = @FirmaId AND Kurzzeichen >= @VonMit AND Kurzzeichen <= @BisMit)"
        cmd.Parameters.AddWithValue("@VonMit", cmbVonMit.Text.Trim)
        cmd.Parameters.AddWithValue("@BisMit", cmbBisMit.Text.Trim)
        If intVonLst > 0 Or intBisLst > 0 Then
            strWhere &= " AND mRapporte.LeistungenId in (SELECT LeistungenId FROM mLeistungen WHERE FirmaId = @FirmaId AND LeistungenCode >= @VonLst AND LeistungenCode <= @BisLst)"
            cmd.Parameters.AddWithValue("@VonLst", Math.Min(intVonLst, intBisLst))
            cmd.Parameters.AddWithValue("@BisLst", Math.Max(intVonLst, intBisLst))
        End If
        strWhere &= " AND mRapporte.RapporteDatum >= @VonDat AND mRapporte.RapporteDatum <= @BisDat"
        Dim dtVon As Date = CDate(dtpVon.Value).Date
        If dtVon < gSIEMISperrenBis AndAlso gStatus > 2 Then dtVon = gSIEMISperrenBis
        cmd.Parameters.Add("@VonDat", SqlDbType.DateTime).Value = dtVon
        cmd.Parameters.Add("@BisDat", SqlDbType.DateTime).Value = CDate(dtpBis.Value).Date.AddDays(1).AddSeconds(-1)
        If txtRapZusatz.Visible AndAlso txtRapZusatz.Text.Trim.Length > 0 Then
            strWhere &= " AND mRapporte.Jahr = @Jahr"
            cmd.Parameters.AddWithValue("@Jahr", txtRapZusatz.Text.Trim)
        End If
        Return strWhere
    End Function

    ''' <summary>Runs the UPDATE on mRapporte and returns the number of changed entries (-1 on error).</summary>
    Friend Shared Function RapporteAendern(ByVal cmd As SqlCommand, ByVal strSQL As String) As Integer
        Dim cn As New SqlConnection(myConnectionString)
        Dim intAnzahl As Integer = -1
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = strSQL
            cmd.Parameters.AddWithValue("@UserId", gUserId)
            cmd.Parameters.Add("@UpdatedDate", SqlDbType.DateTime).Value = Date.Now
            intAnzahl = cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Fehler beim Anpassen der Rapporte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
        cmd.Dispose()
        cn.Close()
        Return intAnzahl
    End Function
#End Region
End Class
