' Keeps the two "from" combo boxes and the two "to" combo boxes of the project range in step, so
' that choosing a project in one box selects the entry with the same DataValue in its partner box.
' It also manages the project-group list box. The button handler encodes the list into a
' 40-character position string and hands it to a dialog. When the dialog returns OK, the handler
' rebuilds the list from the database using the returned string. The list rows have the form code,
' tab, description; that shape is what the string encoding and the display text rely on.
Imports Infragistics.Win
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class frmAusRapMit1
    Inherits System.Windows.Forms.Form

#Region " Vannummer - Code "

    ''' <summary>
    ''' Scans cmbVonProNr from index 0 for the item whose DataValue equals the one selected in
    ''' cmbVonPro and selects it; the loop assumes such an item exists. With nothing selected, focus
    ''' goes back to cmbVonPro instead.
    ''' </summary>
    Private Sub setVonProjekteNummerItem()
        If Not IsNothing(cmbVonPro.SelectedItem) Then
            Dim i As Integer = CInt(cmbVonPro.SelectedItem.DataValue)
            Dim intI As Integer = 0
            While Not (cmbVonProNr.Items(intI).DataValue = i)
                intI += 1
            End While
            cmbVonProNr.SelectedItem = cmbVonProNr.Items(intI)
        Else
            cmbVonPro.Focus()
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Mirror of the other sync methods in the opposite direction: the selected number in
    ''' cmbBisProNr picks the matching entry in cmbBisPro.
    ''' </summary>
    Private Sub setbisProjekteCodeItem()
        If Not IsNothing(cmbBisProNr.SelectedItem) Then
            Dim i As Integer = CInt(cmbBisProNr.SelectedItem.DataValue)
            Dim intI As Integer = 0
            While Not (cmbBisPro.Items(intI).DataValue = i)
                intI += 1
            End While
            cmbBisPro.SelectedItem = cmbBisPro.Items(intI)
        Else
            cmbBisProNr.Focus()
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Same linear DataValue match as setVonProjekteNummerItem, copying the selection from
    ''' cmbBisPro into cmbBisProNr.
    ''' </summary>
    Private Sub setBisProjekteNummerItem()
        If Not IsNothing(cmbBisPro.SelectedItem) Then
            Dim i As Integer = CInt(cmbBisPro.SelectedItem.DataValue)
            Dim intI As Integer = 0
            While Not (cmbBisProNr.Items(intI).DataValue = i)
                intI += 1
            End While
            cmbBisProNr.SelectedItem = cmbBisProNr.Items(intI)

        Else
            cmbBisPro.Focus()
            Exit Sub
        End If


    End Sub
#End Region

#Region " Projektgruppen lesen "
    Private Sub btnProGru_Click(sender As Object, e As EventArgs) Handles btnProGru.Click
        Cursor.Current = Cursors.AppStarting
        ' The current list is turned into the position string before the dialog opens, so the
        ' dialog starts from the groups already shown.
        Me.strProGru = ProjektGruppenZuString()
        Dim frmProGru As New frmProjektGruppen
        frmProGru.strPProGru = Me.strProGru
        Cursor.Current = Cursors.Default
        If frmProGru.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.strProGru = frmProGru.strPProGru
            ' On OK the list is rebuilt from the database rather than from the dialog's own rows,
            ' so it holds only codes that exist for gFirma.
            ProjektGruppenLesen(Me.strProGru)
            lbProjektgruppen.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Each list row starts with a three-character code: two digits give a 1-based slot and the
    ''' third character is put into that slot of a 40-dot string. For example, row "05A" followed by
    ''' a tab gives intT=5, and Left(strT,4) &amp; "A" &amp; Right(strT,35) puts A at slot 5 while
    ''' the length stays 40.
    ''' </summary>
    Private Function ProjektGruppenZuString() As String
        Dim I As Integer
        Dim strT As String = "........................................"
        Dim intT As Integer = 0
        Dim strCode As String = ""
        For I = 0 To lbProjektgruppen.Items.Count - 1
            If Not lbProjektgruppen.Items(I) = "" Then

                intT = Strings.Left(lbProjektgruppen.Items(I), 2)
                strCode = Mid(lbProjektgruppen.Items(I), 3, 1)
            End If
            ' Runs for empty rows too, in which case intT and strCode still hold the previous
            ' row's values and that slot is simply written again.
            strT = Strings.Left(strT, intT - 1) & strCode & Strings.Right(strT, 40 - intT)
        Next
        Return strT
    End Function

    Private Sub ProjektGruppenLesen(ByVal strProjektGruppen As String)
        If myDatabase = "MSSQL" Then
            Dim SQLcon As New SqlConnection
            Dim SqlCmd As New SqlCommand
            Dim sqlrdr As SqlDataReader

            Dim strPR As String = ""
            'sonst
            If strProjektGruppen = "" Then strProjektGruppen = "........................................"
            If strProjektGruppen <> "" Then strPR = ProjektGruppenReturn(strProjektGruppen.Trim)

            If Not (strPR = "") Then

                ' strPR, built by ProjektGruppenReturn, is inserted directly as the IN list; rows
                ' come back sorted by Code, which fixes the list order.
                SqlString = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where " &
                      "FirmaID = " & gFirma & " and Code In (" & strPR & ") Order By Code"
                Dim strT As String
                SQLcon.ConnectionString = myConnectionString
                SQLcon.Open()

                Try
                    SqlCmd.Connection = SQLcon
                    SqlCmd.CommandText = SqlString
                    sqlrdr = SqlCmd.ExecuteReader
                    lbProjektgruppen.Items.Clear()
                    Do While sqlrdr.Read
                        strT = sqlrdr.GetString(1)
                        strT = strT + vbTab
                        strT = strT + sqlrdr.GetString(2)
                        lbProjektgruppen.Items.Add(strT)

                    Loop
                    sqlrdr.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                SQLcon.Close()
            Else
                ' No selected codes means an empty list rather than a query.
                lbProjektgruppen.Items.Clear()
            End If
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    Private Function ProjektGruppenAnzeige() As String
        Dim strD As String = ""
        If lbProjektgruppen.Items.Count > 0 Then
            Dim strT As String
            Dim intT As Integer
            For intT = 0 To lbProjektgruppen.Items.Count - 1
                strT = lbProjektgruppen.Items(intT)
                If strD.Length > 0 Then
                    ' Mid from character 5 skips the three-character code and the tab, so "05A"
                    ' followed by a tab and "Bau" contributes "Bau". Only the first entry gets the
                    ' "Projektgruppe(n): " prefix and later ones are joined with " / ". An empty
                    ' list yields "".
                    strD = strD & " / " & Mid(strT, 5, strT.Length - 4)
                Else
                    strD = strD & "Projektgruppe(n): " & Mid(strT, 5, strT.Length - 4)
                End If
            Next
        End If

        Return strD
    End Function
#End Region

End Class
