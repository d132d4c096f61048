' Turns the report form's time and quantity entries into each other and fills the comment box from
' stored text templates. Leaving the end-time box runs ZeitBerechnen, which converts the entered
' span into hours in 3-minute steps. Before that it subtracts the seconds of other reports by the
' same employee on the same day that lie wholly inside the span. When gZeitStdMin is set, the
' quantity is kept in step with separate hour and minute fields, in both directions, by the Leave
' handlers. Each Leave handler stores the tab index of the control just left in intLastField,
' Ctrl+W restores the last comment, quantity or service code, and the quit button discards edits
' and reloads the marked row.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Public Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

#Region "Deklarierungen"

#End Region

#Region "Regelsätze"


    ''' <summary>
    ''' Diff is in seconds throughout, and dblTSGes collects the seconds of other reports already
    ''' booked inside the entered span; the result goes into uneAnzahl as hours.
    ''' </summary>
    Private Sub ZeitBerechnen()
        'Zeitdifferenz berechnen, Stunden und Minuten ins Datenfeld einsetzen
        Dim Diff As Long
        Dim dblSt As Double
        Dim intZm As Integer
        Dim bolWeiter As Boolean
        Dim i As Integer

        ' The quantity is found in whole minutes, starting at 3 and growing by 3, so every result
        ' is a multiple of 0.05 hours and 0.05 is the smallest possible value.
        intZm = 3
        bolWeiter = True
        If txtZeitVon.Text.Trim <> ":" And txtZeitBis.Text.Trim <> ":" And txtZeitVon.Text.Trim <> "" And txtZeitBis.Text.Trim <> "" Then
            Dim dblTSGes As Double = 0
            Dim Datum As Date
            Dim strZt As String
            Dim strZb As String
            ' Alle Tagestotals summieren
            Datum = CDate(dtpRapDat.Value)
            ' Only dates after gdtpLeer and before 2099 take part in the lookup; otherwise
            ' dblTSGes stays 0 and nothing is subtracted.
            If Datum > gdtpLeer And Datum < "01.01.2099" Then
                Dim StrSql As String
                StrSql = "SELECT AnsatzBetrag, ZeitIn, ZeitOut from mRapporte "
                StrSql = StrSql & " inner join mLeistungen on mRapporte.LeistungenId=mLeistungen.LeistungenId"
                StrSql = StrSql & " where mRapporte.MitarbeiterId = " & intMitarbeiterId
                ' The date is embedded as the text CStr(Datum) produces under the current culture.
                StrSql = StrSql & " and mRapporte.RapporteDatum = '" & CStr(Datum) & "'"
                ' A gFakturenArt of "0" takes rows of kinds 0 and 1; any other value filters on
                ' that kind alone.
                If gFakturenArt = "0" Then
                    StrSql = StrSql & " and (mRapporte.FakturenArt = 0 or mRapporte.FakturenArt = 1)"
                Else
                    StrSql = StrSql & " and mRapporte.FakturenArt = " & gFakturenArt
                End If
                ' Only services with codes in 100000–399999 or 900000–999999 count as time entries
                ' to subtract.
                StrSql = StrSql & " and ((mLeistungen.LeistungenCode between 100000 and 399999) or (mLeistungen.LeistungenCode between 900000 and 999999))"
                ' When an existing report is being edited, its own row is excluded so it is not
                ' subtracted from itself.
                If gRapporteId > 0 Then StrSql = StrSql & " and RapporteId <> " & gRapporteId

                ' Only the MSSQL branch reads other reports; the Pervasive branch is empty, so
                ' dblTSGes remains 0 there.
                If myDatabase = "MSSQL" Then        ' if myDatabase  
                    Dim sqlConn As New SqlClient.SqlConnection  ' New connection object.
                    Dim sqlCmd As New SqlClient.SqlCommand      ' New command object.
                    Dim sqlRead As SqlClient.SqlDataReader      ' New datareader.

                    sqlConn.ConnectionString = myConnectionString
                    sqlConn.Open()
                    Try
                        dblTSGes = 0
                        sqlCmd.Connection = sqlConn
                        sqlCmd.CommandText = StrSql
                        sqlRead = sqlCmd.ExecuteReader()

                        While sqlRead.Read = True
                            If Not sqlRead.IsDBNull(0) Then
                                dblSt = sqlRead.GetDouble(0)
                            End If
                            If Not sqlRead.IsDBNull(1) Then
                                strZt = sqlRead.GetString(1).Trim
                            Else
                                strZt = ""
                            End If
                            If Not sqlRead.IsDBNull(2) Then
                                strZb = sqlRead.GetString(2).Trim
                            Else
                                strZb = ""
                            End If
                            If strZt <> ":" And strZb <> ":" And strZt <> "" And strZb <> "" Then
                                Diff = 0
                                Try
                                    ' A stored entry counts only when both spans run forwards and
                                    ' it lies completely inside the entered span; partial overlaps
                                    ' and spans over midnight add 0. Example: entered 08:00–12:00
                                    ' and stored 09:00–10:00 adds 3600 seconds.
                                    If CDate(txtZeitVon.Text) < CDate(txtZeitBis.Text) And CDate(strZt) < CDate(strZb) Then
                                        If CDate(strZt) >= CDate(txtZeitVon.Text) And CDate(strZb) <= CDate(txtZeitBis.Text) Then
                                            Diff = DateDiff(DateInterval.Second, CDate(strZt), CDate(strZb))
                                        End If
                                    End If
                                Catch ex As Exception
                                    ' An unparsable stored time counts as 0 seconds instead of
                                    ' ending the loop.
                                    Diff = 0
                                End Try
                                dblTSGes += Diff
                            End If
                        End While

                        sqlRead.Close()     'Close Datareader

                    Catch ex As Exception       ' Emergency error handler.
                        MsgBox("Fehler bei der Berechnung des Tagestotales: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                    End Try
                    ' The connection is closed after the Try block, so it is also closed when
                    ' reading failed and the message was shown.
                    sqlConn.Close()             ' Close connection object.
                    sqlConn.Dispose()
                Else
                    If myDatabase = "Pervasive" Then ' if myDatabase

                    End If      ' if myDatabase
                End If      ' if myDatabase
            End If      ' if (Datum > gdtpLeer) and (Datum < #1/1/2099#)

            ' When the end is not after the start, the span is taken to cross midnight and is
            ' added up as two pieces, one before midnight and one after.
            Try
                If CDate(txtZeitVon.Text) < CDate(txtZeitBis.Text) Then
                    Diff = DateDiff(DateInterval.Second, CDate(txtZeitVon.Text), CDate(txtZeitBis.Text))
                Else
                    ' Beispiel: ZeitVon = 0:00:00 und ZeitBis = 1:30:00 
                    '       - Differenzberechnung zwischen xx:xx:59 und xx:xx:00 in ZeitVon/ZeitBis
                    '         liefert Resultat 1 Sekunde zu wenig. DatediffSec = 5399,00 Sec. statt 5400,00 Sec.
                    '         daher die zusätzliche Zeitberechnung von 00:00:59 bis ZeitBis
                    Diff = DateDiff(DateInterval.Second, CDate(txtZeitVon.Text), CDate("23:59:59"))
                    Diff = Diff + DateDiff(DateInterval.Second, CDate("00:00:59"), CDate(txtZeitBis.Text))
                End If
            Catch ex As Exception
                ' On an unparsable time the user is sent back to the end field and the method
                ' stops before the quantity is changed.
                Diff = 0
                MsgBox("Bitte gültige Zeit erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
                Me.txtZeitBis.SelectAll()
                Me.txtZeitBis.Focus()
                Exit Sub
            End Try
            ' Subtracting contained reports can leave Diff at or below zero; the loop below then
            ' gives the minimum of 0.05.
            If dblTSGes > 0 Then
                Diff = Diff - dblTSGes
                MsgBox("Teilzeit(en) im gleichen Zeitraum abgezogen!", MsgBoxStyle.Exclamation, "SIEMI")
            End If

            ' Example: Diff 5400 seconds stops at intZm 90, giving 1.5; Diff 5401 goes on to 93,
            ' giving 1.55.
            Do While bolWeiter
                i = intZm * 60
                If Diff <= i Then
                    ' / is floating-point division in VB, so 90 / 60 gives 1.5 and not 1.
                    uneAnzahl.Value = intZm / 60
                    bolWeiter = False
                    ' Recalculations made while neither time box has focus do not mark the page as
                    ' changed.
                    If txtZeitVon.Focused = True Or txtZeitBis.Focused = True Then          ' Zeitwerte geändert - ohne Error 993
                        SeiteGeaendert()
                    End If
                Else
                    intZm = intZm + 3
                End If
            Loop

            ' Splits the quantity into whole hours and rounded minutes; for a negative value both
            ' parts get the minus sign. Example: 1.55 gives 1 hour and 33 minutes, and -1.5 gives
            ' -1 and -30.
            If gZeitStdMin = True Then                 ' Stunden- und Minutenfelder
                dblSt = CDbl(uneAnzahl.Value)
                If dblSt < 0 Then
                    dblSt = Math.Abs(dblSt)
                    uneStunden.Value = -Math.Floor(dblSt)
                    uneMinuten.Value = -Math.Round((dblSt - Math.Abs(uneStunden.Value)) * 60, 0)
                Else
                    uneStunden.Value = Math.Floor(dblSt)
                    uneMinuten.Value = Math.Round((dblSt - uneStunden.Value) * 60, 0)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the quantity from the hour and minute fields and rounds the minutes to the nearest
    ''' twentieth of an hour. Example: 1 hour 10 minutes gives 10/60*20 = 3.33, rounded to 3, so
    ''' 1.15. Math.Round rounds halves to even, so 7.5 minutes (2.5 twentieths) becomes 0.1.
    ''' </summary>
    Private Sub uneStunden_Leave(sender As Object, e As EventArgs) Handles uneStunden.Leave
        Dim dblAnzahl As Double

        Try
            ' Stunden eingegeben - Minuten berechnen oder leer
            dblAnzahl = uneStunden.Value + (Math.Round(((uneMinuten.Value / 60) * 20)) / 20)
            uneAnzahl.Value = dblAnzahl
        Catch ex As Exception
            MsgBox("Bitte eine gültige Zahl eingeben!", MsgBoxStyle.Exclamation, "SIEMI")
            Me.uneStunden.SelectAll()
            Me.uneStunden.Focus()
        End Try
        ' sender is late-bound here; the tab index of the control just left is kept in the
        ' form-level intLastField.
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Uses the same conversion as uneStunden_Leave; only the field that gets focus back after an
    ''' error differs.
    ''' </summary>
    Private Sub uneMinuten_Leave(sender As Object, e As EventArgs) Handles uneMinuten.Leave
        ' Minuten zu den Stunden addieren
        Dim dblAnzahl As Double

        Try
            dblAnzahl = uneStunden.Value + (Math.Round(((uneMinuten.Value / 60) * 20)) / 20)
            uneAnzahl.Value = dblAnzahl
        Catch ex As Exception
            MsgBox("Bitte eine gültige Zahl eingeben!", MsgBoxStyle.Exclamation, "SIEMI")
            Me.uneMinuten.SelectAll()
            Me.uneMinuten.Focus()
        End Try
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Converts the quantity back into hours and minutes, but only when the service code lies
    ''' outside 400000–899999. With no valid code intLei is 0, which is also outside that range, so
    ''' the split still happens.
    ''' </summary>
    Private Sub uneAnzahl_Leave(sender As Object, e As EventArgs) Handles uneAnzahl.Leave
        Dim sngSt As Double
        Dim intLei As Integer

        Try
            If cmbLeistungscode.Text.Trim.Length > 0 AndAlso LeistungenCodeOK(cmbLeistungscode.Text, "") Then
                ' The first six characters of the combo text are read as the numeric code once
                ' LeistungenCodeOK accepts the text.
                intLei = CInt(Strings.Left(cmbLeistungscode.Text, 6))
            Else
                intLei = 0
            End If

            ' An empty quantity is set to 0 before the split.
            If uneAnzahl.Value = Nothing Then
                uneAnzahl.Value = 0
                sngSt = 0
            ElseIf IsNumeric(uneAnzahl.Value) Then
                sngSt = uneAnzahl.Value
            Else
                MsgBox("Bitte eine gültige Zahl eingeben!", MsgBoxStyle.Exclamation, "SIEMI")
                Me.uneAnzahl.SelectAll()
                Me.uneAnzahl.Focus()
            End If

            If gZeitStdMin = True AndAlso (intLei < 400000 Or intLei > 899999) Then
                sngSt = uneAnzahl.Value
                If sngSt < 0 Then
                    sngSt = Math.Abs(sngSt)
                    uneStunden.Value = -Math.Floor(sngSt)
                    uneMinuten.Value = -Math.Round((sngSt - Math.Abs(uneStunden.Value)) * 60, 0)
                Else
                    uneStunden.Value = Math.Floor(sngSt)
                    uneMinuten.Value = Math.Round((sngSt - uneStunden.Value) * 60, 0)
                End If
            End If
        Catch ex As Exception
            MsgBox("Bitte eine gültige Zahl eingeben!", MsgBoxStyle.Exclamation, "SIEMI")
            Me.uneAnzahl.SelectAll()
            Me.uneAnzahl.Focus()
        End Try
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Text of 1 to 9 characters is taken as the key of a stored text template, and
    ''' TextKonserveLesen returns its text; an empty result leaves the typed key as it is.
    ''' Placeholders become the current year with the given offset, e.g. &lt;Jahr-1&gt; becomes last
    ''' year's number.
    ''' </summary>
    Private Sub txtKommentar_Leave(sender As Object, e As EventArgs) Handles txtKommentar.Leave
        Dim strText As String
        Dim strKom As String

        strKom = txtKommentar.Text.Trim
        If strKom.Length > 0 And strKom.Length < 10 Then            ' Kommentar = Textkonserve
            strText = TextKonserveLesen(strKom)
            If strText.Length > 0 Then
                strText = Replace(strText, "<Jahr+2>", Year(Today) + 2)
                strText = Replace(strText, "<Jahr+1>", Year(Today) + 1)
                strText = Replace(strText, "<Jahr-1>", Year(Today) - 1)
                strText = Replace(strText, "<Jahr-2>", Year(Today) - 2)
                strText = Replace(strText, "<Jahr>", Year(Today))
                txtKommentar.Clear()
                txtKommentar.Text = strText
                txtKommentar.SelectAll()
                ' Focus returns to the comment box with the inserted text selected.
                txtKommentar.Focus()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Ctrl+W replaces the comment with strKommentarLast, the last comment kept by the form.
    ''' </summary>
    Private Sub txtKommentar_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKommentar.KeyDown
        If e.KeyCode = Keys.W AndAlso e.Control = True Then
            txtKommentar.Clear()
            txtKommentar.Text = strKommentarLast
        End If
    End Sub

    Private Sub uneAnzahl_KeyDown(sender As Object, e As KeyEventArgs) Handles uneAnzahl.KeyDown
        If e.KeyCode = Keys.W AndAlso e.Control = True Then
            ' Ctrl+W restores dblAnzahlLast and then selects up to 14 characters from the start of
            ' the editor text.
            uneAnzahl.Value = dblAnzahlLast
            uneAnzahl.Editor.SelectionStart = 0
            uneAnzahl.Editor.SelectionLength = 14
        End If
    End Sub

    ''' <summary>
    ''' This method carries no Handles clause, so it runs only when attached with AddHandler.
    ''' </summary>
    Private Sub cmbLeistungscode_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.W AndAlso e.Control = True Then
            cmbLeistungscode.Text = strLeistungLast
        End If
    End Sub

    Private Sub txtZeitBis_Leave(sender As Object, e As EventArgs) Handles txtZeitBis.Leave
        ' Leaving the end time triggers the conversion of the span into a quantity.
        ZeitBerechnen()
        intLastField = sender.tabindex
    End Sub

    Private Sub btnTextKons_Click(sender As Object, e As EventArgs) Handles btnTextKons.Click
        Cursor.Current = Cursors.AppStarting
        ' gLstCode gets the first six characters of the service code when the description is
        ' longer than four characters, and "0" otherwise; it is set before frmTextKonsWahl is
        ' created.
        If cmbLeistungsbezeichnung.Text.Trim.Length > 4 Then
            gLstCode = Mid(cmbLeistungscode.Text, 1, 6)
        Else
            gLstCode = "0"
        End If
        Dim strText As String
        Dim strRef As String
        Dim obj As New frmTextKonsWahl
        obj.txtCode.Focus()
        obj.Refresh()
        Cursor.Current = Cursors.Default

        ' On OK, the chosen template key fills the comment in the same way as txtKommentar_Leave
        ' does, and a quantity of 0 is replaced by funkAnzahl for that key; every OK marks the
        ' page as changed, even when the template text is empty.
        If obj.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            strRef = obj.strTextKonserve
            strText = TextKonserveLesen(strRef)
            If strText.Length > 0 Then
                strText = Replace(strText, "<Jahr+2>", Year(Today) + 2)
                strText = Replace(strText, "<Jahr+1>", Year(Today) + 1)
                strText = Replace(strText, "<Jahr-1>", Year(Today) - 1)
                strText = Replace(strText, "<Jahr-2>", Year(Today) - 2)
                strText = Replace(strText, "<Jahr>", Year(Today))
                txtKommentar.Clear()
                txtKommentar.Text = strText
                txtKommentar.SelectAll()
                txtKommentar.Focus()
            End If
            If uneAnzahl.Value = 0 Then
                uneAnzahl.Value = funkAnzahl(strRef)
            End If
            SeiteGeaendert()
        End If
        ' The dialog is disposed whether or not it returned OK.
        obj.Dispose()

    End Sub

    ''' <summary>
    ''' Discards pending edits: bolChange is cleared while the display is emptied and reloaded, then
    ''' set back to its earlier value.
    ''' </summary>
    Public Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnQuit.Click
        ' nimmt keine Änderungen auf
        Dim intCount As Integer
        Dim bolCh As Boolean

        Cursor.Current = Cursors.AppStarting
        bolCh = bolChange
        bolChange = False
        DatenAnzeigeLoeschen()
        ' Gets the row count of the grid's current binding; reloading needs both a selected report
        ' (gRapporteId > -1) and at least one row.
        intCount = DataGridRapport.BindingContext(DataGridRapport.DataSource, DataGridRapport.DataMember).Count
        If gRapporteId > -1 And intCount > 0 Then
            ZeileMarkieren(gRapporteId)                ' Anzeigen in ursprünglichem Zustand und Zeile markiert
            DatenLesen()
        End If
        ' An empty strMode leaves edit mode before the controls are adjusted and SeiteFrei
        ' releases the page.
        strMode = ""
        AnzeigeBearbeitenAnpassen()
        Me.DataGridRapport.Focus()
        SeiteFrei()
        bolChange = bolCh
        Cursor.Current = Cursors.Default
    End Sub
#End Region

End Class
