Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.Data.SqlClient
''' <summary>
''' Rapporte - Projektdaten verschieben: moves the open (not yet invoiced) report entries of one
''' project, in the chosen employee, service code, date and Rapportzusatz ranges, to another
''' project. Selection and update use the helpers of frmRapLstAnp.
''' </summary>
Public Class frmRapProAnp
    Inherits System.Windows.Forms.Form

    Private Sub frmRapProAnp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The registry key RapProAnp keeps this window's position apart from the other adjustment
        ' forms.
        frmRapLstAnp.FensterLaden(Me, "RapProAnp")
        ' The title uses the company's own project wording, the same way the labels do.
        Me.Text = "Rapporte - " & gProjektBezeichnungEZ & "daten verschieben"
        ' Each side has only one project, so no bis number combo is passed; ProjektLabelsSetzen
        ' skips a Nothing there, and both calls set the Rapportzusatz label to the same result.
        frmRapLstAnp.ProjektLabelsSetzen(lblVonPro, lblVonProNr, cmbVonProNr, Nothing, lblRapZusatz, txtRapZusatz)
        frmRapLstAnp.ProjektLabelsSetzen(lblNachPro, lblNachProNr, cmbNachProNr, Nothing, lblRapZusatz, txtRapZusatz)
        frmRapLstAnp.ProjekteFuellen(cmbVonPro, cmbVonProNr, False)
        frmRapLstAnp.ProjekteFuellen(cmbNachPro, cmbNachProNr, False)
        ' ProjekteFuellen preselects the first project, so the target is cleared again to force an
        ' explicit choice. Both combos are cleared, because ProjektSync ignores changes that are
        ' not made through the focused box.
        cmbNachPro.SelectedIndex = -1
        cmbNachProNr.SelectedIndex = -1
        frmRapLstAnp.MitarbeiterFuellen(cmbVonMit, cmbBisMit)
        ' The service range starts at the first code and ends at the last, so by default every
        ' code is included.
        frmRapLstAnp.LeistungenFuellen(cmbVonLst, cmbBisLst, True)
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = Date.Today
    End Sub

    Private Sub frmRapProAnp_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        frmRapLstAnp.FensterSpeichern(Me, "RapProAnp")
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim Msg As String

        ' An index below 0 means no source project is chosen, and the same check applies to the
        ' target below.
        If cmbVonPro.SelectedIndex < 0 Then
            MsgBox("Bitte von " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
            cmbVonPro.Focus()
            Exit Sub
        End If
        If cmbNachPro.SelectedIndex < 0 Then
            MsgBox("Bitte nach " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
            cmbNachPro.Focus()
            Exit Sub
        End If
        ' Value holds ProjekteId, the ValueMember, so the check compares project ids rather than
        ' the displayed text.
        If CInt(cmbVonPro.Value) = CInt(cmbNachPro.Value) Then
            MsgBox("Von " & gProjektBezeichnungEZ & " und nach " & gProjektBezeichnungEZ & " sind gleich!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If
        ' DatumOK shows its own message for a missing date or a reversed range.
        If Not frmRapLstAnp.DatumOK(dtpVonDat, dtpBisDat) Then Exit Sub

        Msg = "Wollen Sie die offenen Leistungen von " & gProjektBezeichnungEZ & " " & cmbVonPro.Text & vbNewLine
        Msg &= "Mitarbeiter  " & cmbVonMit.Text & "  bis  " & cmbBisMit.Text & vbNewLine
        Msg &= "Leistungen  " & cmbVonLst.Text & "  bis  " & cmbBisLst.Text & vbNewLine
        Msg &= "Zeitbereich  " & CStr(dtpVonDat.Value) & "  bis  " & CStr(dtpBisDat.Value) & vbNewLine
        Msg &= "nach " & gProjektBezeichnungEZ & " " & cmbNachPro.Text & " verschieben?"
        If MsgBox(Msg, MsgBoxStyle.YesNo, "SIEMI Sicherheitsabfrage") <> MsgBoxResult.Yes Then Exit Sub

        Cursor.Current = Cursors.AppStarting
        Dim cmd As New SqlCommand
        ' Only the project id changes; the service, employee and date of each moved entry stay as
        ' they were.
        Dim strSQL As String = "UPDATE mRapporte Set ProjekteId = @ProjekteIdNeu, UpdatedBy = @UserId, UpdatedDate = @UpdatedDate WHERE "
        ' The source project is the range from the chosen project to itself.
        strSQL &= frmRapLstAnp.RapporteAuswahl(cmd, cmbVonPro, cmbVonPro, cmbVonProNr, cmbVonProNr, cmbVonMit, cmbBisMit,
                                                frmRapLstAnp.LeistungsCode(cmbVonLst), frmRapLstAnp.LeistungsCode(cmbBisLst), dtpVonDat, dtpBisDat, txtRapZusatz)
        ' The target id comes from the combo's Value. The source is filtered by project number
        ' when numbers are active and set, and otherwise by project code.
        cmd.Parameters.AddWithValue("@ProjekteIdNeu", CInt(cmbNachPro.Value))
        ' -1 signals a failed update whose error RapporteAendern has already shown, so neither
        ' message below appears.
        Dim intAnzahl As Integer = frmRapLstAnp.RapporteAendern(cmd, strSQL)
        Cursor.Current = Cursors.Default
        If intAnzahl > 0 Then
            MsgBox(intAnzahl & " Leistungen verschoben!", MsgBoxStyle.Information, "SIEMI")
        ElseIf intAnzahl = 0 Then
            MsgBox("Es wurden keine Leistungen verschoben!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub

    ''' <summary>
    ''' Passing Nothing, unlike frmRapLstAnp, keeps the source pair independent of the target,
    ''' because the two sides are not a range.
    ''' </summary>
    Private Sub cmbVonPro_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonPro.SelectionChanged, cmbVonProNr.SelectionChanged
        frmRapLstAnp.ProjektSync(sender, cmbVonPro, cmbVonProNr, Nothing, Nothing)
    End Sub

    Private Sub cmbNachPro_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNachPro.SelectionChanged, cmbNachProNr.SelectionChanged
        ' This keeps the target's code and number boxes on the same project, since both are bound
        ' to the same table rows in the same order.
        frmRapLstAnp.ProjektSync(sender, cmbNachPro, cmbNachProNr, Nothing, Nothing)
    End Sub

    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, cmbVonPro.AfterEnterEditMode, cmbNachPro.AfterEnterEditMode, cmbVonProNr.AfterEnterEditMode, cmbNachProNr.AfterEnterEditMode, cmbVonLst.AfterEnterEditMode, cmbBisLst.AfterEnterEditMode, txtRapZusatz.AfterEnterEditMode
        ' The whole text is selected on entering edit mode so typing replaces it.
        sender.SelectAll()
    End Sub

    Private Sub Hilfe(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ' The help topic file is the form's Name with ".htm" appended, opened from HilfeDatei.
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, Me.Name & ".htm")
    End Sub
End Class
