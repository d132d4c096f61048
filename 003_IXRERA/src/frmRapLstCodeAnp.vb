Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.Data.SqlClient
''' <summary>
''' Rapporte - Leistungscode anpassen: books the open (not yet invoiced) report entries of the old
''' service code in the chosen project, employee, date and Rapportzusatz ranges onto the new
''' service code. Selection and update use the helpers of frmRapLstAnp.
''' </summary>
Public Class frmRapLstCodeAnp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both the window position and its saved copy use the registry key RapLstCodeAnp, so this form
    ''' keeps its own position apart from the other adjustment forms.
    ''' </summary>
    Private Sub frmRapLstCodeAnp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        frmRapLstAnp.FensterLaden(Me, "RapLstCodeAnp")
        frmRapLstAnp.ProjektLabelsSetzen(lblPro, lblProNr, cmbVonProNr, cmbBisProNr, lblRapZusatz, txtRapZusatz)
        frmRapLstAnp.ProjekteFuellen(cmbVonPro, cmbVonProNr, False)
        frmRapLstAnp.ProjekteFuellen(cmbBisPro, cmbBisProNr, True)
        frmRapLstAnp.MitarbeiterFuellen(cmbVonMit, cmbBisMit)
        ' With bolBereich False neither list gets a preselected entry, so the user has to pick
        ' both the old and the new service code; the two lists hold the same codes in the same
        ' order.
        frmRapLstAnp.LeistungenFuellen(cmbLstAlt, cmbLstNeu, False)
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = Date.Today
    End Sub

    Private Sub frmRapLstCodeAnp_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        frmRapLstAnp.FensterSpeichern(Me, "RapLstCodeAnp")
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' LeistungsCode reads the number before " - " in the shown text, so an entry "120 - ..."
        ' gives 120 and an empty box gives 0.
        Dim intAlt As Integer = frmRapLstAnp.LeistungsCode(cmbLstAlt)
        Dim intNeu As Integer = frmRapLstAnp.LeistungsCode(cmbLstNeu)
        Dim intNeuId As Integer
        Dim Msg As String

        ' Code 0 means nothing was chosen, and IsItemInList also rejects typed text that matches
        ' no list entry.
        If intAlt = 0 Or Not cmbLstAlt.IsItemInList Then
            MsgBox("Bitte alten Leistungscode wählen!", MsgBoxStyle.Critical, "SIEMI")
            cmbLstAlt.Focus()
            Exit Sub
        End If
        ' The new code must be a list entry and must resolve to a database id; a result of 0 from
        ' either check counts as no choice.
        intNeuId = If(cmbLstNeu.IsItemInList, LeistungenIdLesen(intNeu), 0)
        If intNeuId = 0 Then
            MsgBox("Bitte neuen Leistungscode wählen!", MsgBoxStyle.Critical, "SIEMI")
            cmbLstNeu.Focus()
            Exit Sub
        End If
        ' Codes are compared rather than ids, so choosing the same entry twice stops here before
        ' any database change.
        If intAlt = intNeu Then
            MsgBox("Alter und neuer Leistungscode sind gleich!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If
        ' DatumOK shows its own message, so this only returns.
        If Not frmRapLstAnp.DatumOK(dtpVonDat, dtpBisDat) Then Exit Sub

        Msg = "Wollen Sie den Leistungscode " & cmbLstAlt.Text & vbNewLine & "durch " & cmbLstNeu.Text & " der offenen Leistungen" & vbNewLine
        Msg &= gProjektBezeichnungMZ & " " & cmbVonPro.Text & " bis " & cmbBisPro.Text & vbNewLine
        Msg &= "Mitarbeiter  " & cmbVonMit.Text & "  bis  " & cmbBisMit.Text & vbNewLine
        Msg &= "Zeitbereich  " & CStr(dtpVonDat.Value) & "  bis  " & CStr(dtpBisDat.Value) & vbNewLine & "ersetzen?"
        If MsgBox(Msg, MsgBoxStyle.YesNo, "SIEMI Sicherheitsabfrage") <> MsgBoxResult.Yes Then Exit Sub

        Cursor.Current = Cursors.AppStarting
        Dim cmd As New SqlCommand
        Dim strSQL As String = "UPDATE mRapporte Set LeistungenId = @LeistungenIdNeu, UpdatedBy = @UserId, UpdatedDate = @UpdatedDate WHERE "
        ' The old code is passed as both ends of the service range, so with intAlt = 120 the
        ' filter becomes @VonLst = @BisLst = 120 and only that one code is selected, limited to
        ' open entries in the project, employee, date and Rapportzusatz ranges.
        strSQL &= frmRapLstAnp.RapporteAuswahl(cmd, cmbVonPro, cmbBisPro, cmbVonProNr, cmbBisProNr, cmbVonMit, cmbBisMit, intAlt, intAlt, dtpVonDat, dtpBisDat, txtRapZusatz)
        ' The parameters are named, so this one can be added after RapporteAuswahl;
        ' RapporteAendern then adds @UserId and @UpdatedDate.
        cmd.Parameters.AddWithValue("@LeistungenIdNeu", intNeuId)
        ' A result of -1 means the update failed and RapporteAendern has already shown the error,
        ' so neither branch below reports it again.
        Dim intAnzahl As Integer = frmRapLstAnp.RapporteAendern(cmd, strSQL)
        Cursor.Current = Cursors.Default
        If intAnzahl > 0 Then
            MsgBox("Leistungscode bei " & intAnzahl & " Leistungen angepasst!", MsgBoxStyle.Information, "SIEMI")
        ElseIf intAnzahl = 0 Then
            MsgBox("Es wurden keine Leistungscodes angepasst!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub

    ''' <summary>
    ''' A new von project also moves the bis end to it, which keeps the range from running
    ''' backwards.
    ''' </summary>
    Private Sub cmbVonPro_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonPro.SelectionChanged, cmbVonProNr.SelectionChanged
        frmRapLstAnp.ProjektSync(sender, cmbVonPro, cmbVonProNr, cmbBisPro, cmbBisProNr)
    End Sub

    Private Sub cmbBisPro_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisPro.SelectionChanged, cmbBisProNr.SelectionChanged
        ' Passing Nothing keeps a bis change on its own code and number pair only.
        frmRapLstAnp.ProjektSync(sender, cmbBisPro, cmbBisProNr, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The whole text is selected on entering edit mode so typing replaces it; the call is
    ''' late-bound because Option Strict is off.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, cmbVonPro.AfterEnterEditMode, cmbBisPro.AfterEnterEditMode, cmbVonProNr.AfterEnterEditMode, cmbBisProNr.AfterEnterEditMode, cmbLstAlt.AfterEnterEditMode, cmbLstNeu.AfterEnterEditMode, txtRapZusatz.AfterEnterEditMode
        sender.SelectAll()
    End Sub

    Private Sub Hilfe(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, Me.Name & ".htm")
    End Sub
End Class
