' Turns open time-report rows into invoices. The OK handler checks the input, looks up the five
' special service codes, and resolves project, service and staff ranges into comma-separated id
' lists that are spliced into an IN query on mRapporte. If the from and to project resolve to the
' same id, the collected report ids go to a single-project dialog; otherwise they go to a
' multi-project dialog, which takes over from there. The project-group list box is the shared
' state: ProjektGruppenLesen fills it from a 40-character group string, ProjektGruppenZuString
' folds it back into that string, and the OK handler uses it to drop projects outside the chosen
' groups. The other handlers open related forms preset with this form's invoice number, projects
' and dates.
Imports System.Data.SqlClient
Imports System.Text
Imports CrystalDecisions.CrystalReports.Engine
Imports IXRERA.Module1
Imports IXRERA.ModuleTools

Partial Public Class frmFakturenFakturieren
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the invoice creation. Every failed check shows a message and leaves the handler, so
    ''' nothing is invoiced. FehlerIn records a cancelled dialog so that the optional follow-up
    ''' steps at the end are skipped. gFaknr keeps the invoice number that was used so the editing
    ''' form can be preset with it.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' mLeistungen Lesen... für die Detailinformation unten in Text umwandeln...
        ' mMitarbeiter Lesen...
        ' verschiedene Leistungen haben Info mehrere Stunden an mehreren Tagen

        Dim gFaknr As Integer = 0
        Dim FehlerIn As Boolean = False
        ' An invoice number of zero counts as not entered.
        If uneFakNr.Value = 0 Then
            MsgBox("Bitte Faktura-Nr. eingeben!", vbInformation, "SIEMI")
            uneFakNr.Focus()
            Exit Sub
        End If

        ' Only the order of the range is checked; equal values pass and give a one-day range.
        If dtpVonDat.Value > dtpBisDat.Value Then
            MsgBox("Von Datum im Zeitbereich ist grösser als bis Datum! Bitte korrigieren.", vbInformation, "SIEMI")
            dtpBisDat.Focus()
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        Dim Leistungen As String
        Dim intLeistung As Integer


        ' Each of the five special service codes 700000 to 700400 must exist. LeistungenIdLesen
        ' returning 0 stops the run, and that check comes after the id was appended. Leistungen
        ' ends up as five ids joined by commas with no trailing comma, e.g. 11,12,13,14,15, ready
        ' for an IN list.
        intLeistung = LeistungenIdLesen(700000)
        Leistungen = intLeistung & ","
        If intLeistung = 0 Then
            MsgBox("Bitte zuerst Leistungscode 700000 für Spesenpauschale erfassen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End If

        intLeistung = LeistungenIdLesen(700100)
        Leistungen = Leistungen & intLeistung & ","
        If intLeistung = 0 Then
            MsgBox("Bitte zuerst Leistungscode 700100 für Zuschläge erfassen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End If

        intLeistung = LeistungenIdLesen(700200)
        Leistungen = Leistungen & intLeistung & ","
        If intLeistung = 0 Then
            MsgBox("Bitte zuerst Leistungscode 700200 für Abschläge erfassen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End If

        intLeistung = LeistungenIdLesen(700300)
        Leistungen = Leistungen & intLeistung & ","
        If intLeistung = 0 Then
            MsgBox("Bitte zuerst Leistungscode 700300 für Rabatte erfassen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End If

        intLeistung = LeistungenIdLesen(700400)
        Leistungen = Leistungen & intLeistung
        If intLeistung = 0 Then
            MsgBox("Bitte zuerst Leistungscode 700400 für Skonti erfassen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        Dim SqlString As String
        Dim SqlCommand As New SqlClient.SqlCommand
        Dim RowsReader As SqlClient.SqlDataReader
        Dim SqlConnection As New SqlClient.SqlConnection
        Dim strProjekte As String
        ' One connection serves every query of this handler, and the single SqlCommand is reused
        ' for each of them with only its text replaced.
        SqlConnection.ConnectionString = myConnectionString
        SqlConnection.Open()

        ' The from and to project texts are turned into ids. Equal ids mean one project and pick
        ' the single-project path; anything else takes the range path further down.
        intProjekteId = ProjekteIdLesen(cmbVonPro.Text)
        intBisProjekteId = ProjekteIdLesen(cmbBisPro.Text)

        If intProjekteId = intBisProjekteId Then
            'Code bis Code
            strProjekte = CStr(intProjekteId)

            Dim ProjektGruppe As String
            ' The project is checked against the 40-character group string built from the list
            ' box; with no groups listed, that string is all dots.
            ProjektGruppe = ProjektGruppenZuString()
            If Not ProjektInGruppe(cmbVonPro.Text, ProjektGruppe) Then
                MsgBox("Projekt nicht in gewählter Projektgruppe!", MsgBoxStyle.Critical, "SIEMI Hinweis")
                SqlConnection.Close()
                Exit Sub
            End If

            ' LeistungenId - verschiedene Leistungen 700000 bis 700400 für Spesen und Zuschläge.. zählen

            Dim LeistungIn, LeistungBis As Integer
            Dim Leistungsliste As String
            Dim Leistungenlesen As SqlClient.SqlDataReader
            ' The first six characters of each service combo text are read as the numeric service
            ' code, so a text starting with 700000 yields 700000; the text must therefore begin
            ' with six digits.
            LeistungIn = CInt(Microsoft.VisualBasic.Left(cmbVonLst.Text.Trim, 6))
            LeistungBis = CInt(Microsoft.VisualBasic.Left(cmbBisLst.Text.Trim, 6))

            ' The codes are integers and go into the query as literal numbers; the range is
            ' inclusive at both ends.
            SqlString = "SELECT LeistungenId FROM mLeistungen "
            SqlString = SqlString & " WHERE LeistungenCode >= " & LeistungIn & " AND "
            SqlString = SqlString & " LeistungenCode <= " & LeistungBis

            Try
                SqlCommand.CommandText = SqlString
                SqlCommand.Connection = SqlConnection
                SqlCommand.CommandType = CommandType.Text
                Leistungenlesen = SqlCommand.ExecuteReader
                Leistungsliste = ""
                Do While Leistungenlesen.Read()
                    If Not Leistungenlesen.IsDBNull(0) Then
                        Leistungsliste = Leistungsliste & CStr(Leistungenlesen.GetInt32(0)) & ","
                    End If
                Loop
                ' Drops the trailing comma that the loop leaves behind.
                Leistungsliste = Microsoft.VisualBasic.Left(Leistungsliste, Leistungsliste.Length - 1)
                SqlCommand.Dispose()
                Leistungenlesen.Close()

            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message, vbCritical, "SIEMI Fehlermeldung!")
                Exit Sub
            End Try

            ' The special service ids are always added, so expense flat rates, surcharges,
            ' deductions, rebates and cash discounts are picked up even when their codes lie
            ' outside the chosen range.
            Leistungsliste = Leistungsliste & "," & Leistungen ' alle Sonderleistungen hinzufügen!

            ' Anpassen auf Mitarbeiter Kurzzeichen

            Dim Mitarbeiterlesen As SqlClient.SqlDataReader
            Dim MitarbeiterIn As String
            Dim MitarbeiterBis As String
            Dim Mitarbeiterliste As String
            MitarbeiterIn = cmbVonMit.Text.Trim
            MitarbeiterBis = cmbBisMit.Text.Trim

            ' Staff are selected by an inclusive text range on their short code, compared with SQL
            ' Server's string ordering for that column.
            SqlString = "SELECT MitarbeiterId FROM mMitarbeiter "
            SqlString = SqlString & " WHERE Kurzzeichen >= @VonMit AND "
            SqlString = SqlString & " Kurzzeichen <= @BisMit"

            Try
                SqlCommand.CommandText = SqlString
                SqlCommand.Connection = SqlConnection
                SqlCommand.CommandType = CommandType.Text
                SqlCommand.Parameters.AddWithValue("@VonMit", MitarbeiterIn)
                SqlCommand.Parameters.AddWithValue("@BisMit", MitarbeiterBis)
                Mitarbeiterlesen = SqlCommand.ExecuteReader
                Mitarbeiterliste = ""
                Do While Mitarbeiterlesen.Read()
                    If Not Mitarbeiterlesen.IsDBNull(0) Then
                        Mitarbeiterliste = Mitarbeiterliste & CStr(Mitarbeiterlesen.GetInt32(0)) & ","
                    End If
                Loop

                Mitarbeiterliste = Microsoft.VisualBasic.Left(Mitarbeiterliste, Mitarbeiterliste.Length - 1)

                SqlCommand.Dispose()
                Mitarbeiterlesen.Close()

            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Mitarbeiter: " & ex.Message, vbCritical, "SIEMI Fehlermeldung!")
                Exit Sub
            End Try

            ' Collects the report rows that match the service, staff and project lists and have
            ' FakturenArt '0', which the message below calls open services. Only the first column,
            ' RapporteId, is used afterwards.
            SqlString = "SELECT mRapporte.RapporteId, mRapporte.RapporteDatum, mRapporte.LeistungenId, mRapporte.ProjekteId, " & _
            " mRapporte.Jahr FROM mRapporte Where mRapporte.LeistungenId in (" & Leistungsliste & ") AND mRapporte.MitarbeiterId in (" & Mitarbeiterliste & ")" & _
            " AND mRapporte.ProjekteId = " & intProjekteId & " AND mRapporte.FakturenArt = '0'"

            ' When the year field is filled, it further narrows the rows to reports with that Jahr
            ' value, and it is sent as a parameter.
            If txtRapZusatz.Text.Length > 0 Then
                SqlString = SqlString & " and mRapporte.Jahr = @Jahr"
                SqlCommand.Parameters.AddWithValue("@Jahr", txtRapZusatz.Text.Trim)
            End If

            ' The dates are written into the query as quoted text by VB string concatenation, so
            ' their format follows the current culture and must be one that SQL Server can parse;
            ' both ends are inclusive.
            SqlString = SqlString & " and (mRapporte.RapporteDatum >= '" & dtpVonDat.Value & "' and mRapporte.RapporteDatum <= '" & dtpBisDat.Value & "') "

            Dim RapporteIds As String
            RapporteIds = ""
            Dim Zaehler As Integer = 0

            Try
                SqlCommand.Connection = SqlConnection
                SqlCommand.CommandText = SqlString

                RowsReader = SqlCommand.ExecuteReader
                ' No matching rows ends the handler with a message, and nothing is invoiced.
                If RowsReader.HasRows Then

                    RapporteIds = ""
                    Do While RowsReader.Read()
                        If Not RowsReader.IsDBNull(0) Then
                            ' Ids are joined as text. Zaehler counts them so that the dialog opens
                            ' only when at least one id was found.
                            RapporteIds = RapporteIds & CStr(RowsReader.GetValue(0)) & ","
                            Zaehler = Zaehler + 1
                        End If
                    Loop
                    RapporteIds = Microsoft.VisualBasic.Left(RapporteIds, RapporteIds.Length - 1)

                Else

                    MsgBox("Keine offenen Leistungen für " & cmbVonPro.Text.Trim & " vorhanden!", MsgBoxStyle.Critical, "SIEMI Hinweis")
                    Zaehler = 0
                    RowsReader.Close()
                    SqlConnection.Close()
                    Exit Sub
                End If
                RowsReader.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der RapporteIds: " & ex.Message)
                Exit Sub
            End Try

            SqlConnection.Close()

            If Zaehler > 0 Then
                ' gFaknr remembers the invoice number from before the dialog runs; the editing
                ' form at the end is preset with it.
                gFaknr = CInt(uneFakNr.Value)

                ' The single-project dialog receives all id lists and filters, so it works on
                ' exactly the reports gathered here.
                Dim frmFF As New frmFakturenFakturierenUeLst
                frmFF.strRapporteId = RapporteIds
                frmFF.intProjekteId = intProjekteId
                frmFF.strMitarbeiter = Mitarbeiterliste
                frmFF.strRapJahr = txtRapZusatz.Text
                frmFF.strLeistungen = Leistungsliste
                frmFF.intFakNr = uneFakNr.Value
                frmFF.dteVonDatum = dtpVonDat.Value
                frmFF.dteBisDatum = dtpBisDat.Value
                frmFF.dteFakDatum = dtpFakDat.Value
                frmFF.strKommentar = txtKommRech.Text.Trim

                ' Only OK advances the invoice number by one for the next run. Cancelling sets
                ' FehlerIn, which skips the year write-back and the editing form below.
                If frmFF.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    intLetzteFakturaNr = intLetzteFakturaNr + 1
                    uneFakNr.Value = intLetzteFakturaNr
                Else
                    FehlerIn = True
                End If

                frmFF.Dispose()
            End If

        Else

            'Code bis Code
            SqlString = "SELECT ProjekteId FROM mProjekte "

            ' A blue label on the project-number field switches to filtering by ProjekteNummer,
            ' but only when both number fields are filled; otherwise the range uses ProjekteCode
            ' from the project combos.
            If lblVonProNr.ForeColor = Color.Blue And cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then
                SqlString = SqlString & " WHERE ProjekteNummer >= @VonPro AND "
                SqlString = SqlString & " ProjekteNummer <= @BisPro"
                SqlCommand.Parameters.AddWithValue("@VonPro", cmbVonProNr.Text.Trim)
                SqlCommand.Parameters.AddWithValue("@BisPro", cmbBisProNr.Text.Trim)
            Else
                SqlString = SqlString & " WHERE ProjekteCode >= @VonPro AND "
                SqlString = SqlString & " ProjekteCode <= @BisPro"
                SqlCommand.Parameters.AddWithValue("@VonPro", cmbVonPro.Text.Trim)
                SqlCommand.Parameters.AddWithValue("@BisPro", cmbBisPro.Text.Trim)
            End If

            Try
                SqlCommand.CommandText = SqlString
                SqlCommand.Connection = SqlConnection
                SqlCommand.CommandType = CommandType.Text
                RowsReader = SqlCommand.ExecuteReader
                strProjekte = ""
                Do While RowsReader.Read()
                    If Not RowsReader.IsDBNull(0) Then
                        strProjekte = strProjekte & CStr(RowsReader.GetValue(0)) & ","
                    End If
                Loop
                ' An empty result stays empty text, and the check further down stops the run in
                ' that case.
                If strProjekte.Trim.Length > 0 Then
                    strProjekte = Microsoft.VisualBasic.Left(strProjekte, strProjekte.Length - 1)
                End If

                SqlCommand.Dispose()
                RowsReader.Close()

            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, vbCritical, "SIEMI Fehlermeldung!")
                Exit Sub
            End Try

            ' The group filter runs only when groups are listed and projects were found. Its result
            ' replaces strProjekte, so an empty result ends the run with the "no projects" message.
            If lbProjektgruppen.Items.Count > 0 AndAlso strProjekte.Trim.Length > 0 Then

                ' Programm muss abgleichen, ob die ProjektId in der Projektgruppe enthalten ist! - wenn nicht kicken!

                Dim SqlProjekte As String
                ' Reads the group text of each found project so that the projects can be compared
                ' with the selected groups.
                SqlProjekte = "Select distinct ProjekteId,ProjekteGruppen From mProjekte where ProjekteId in ( " & strProjekte & ")"

                SqlCommand.CommandText = SqlProjekte
                SqlCommand.Connection = SqlConnection
                SqlCommand.CommandType = CommandType.Text
                RowsReader = SqlCommand.ExecuteReader

                ' ap and ag are parallel arrays in which index i holds one project id and its
                ' group text. Each row fills the current slot and then grows both arrays by one,
                ' so after n rows they have n+1 slots and the last one keeps its default.
                Dim ap() As Integer
                ReDim Preserve ap(0)
                Dim ag() As String
                ReDim Preserve ag(0)
                Dim ip As Integer


                Do While RowsReader.Read()
                    ap(ip) = RowsReader.Item("ProjekteId")
                    ag(ip) = Convert.ToString(RowsReader.Item("ProjekteGruppen"))

                    ip = ip + 1
                    ReDim Preserve ap(ip)
                    ReDim Preserve ag(ip)

                Loop
                SqlCommand.Dispose()
                RowsReader.Close()

                Dim Gruppen As String
                ' The selected groups as the 40-character string. GruppenText receives it together
                ' with the arrays, and its result replaces the project id list.
                Gruppen = ProjektGruppenZuString()

                Dim strProjekte2 As String
                strProjekte2 = ""
                ' When GruppenText does not run, strProjekte becomes empty and the run stops at
                ' the check below.
                If Not ap Is Nothing And Not ag Is Nothing And Gruppen <> vbNullString Then
                    strProjekte2 = GruppenText(ap, ag, Gruppen)
                End If
                strProjekte = strProjekte2

            End If

            ' Reached with an empty list when no project matched the range or none passed the
            ' group filter.
            If strProjekte.Trim.Length < 1 Then
                MsgBox("Keine Projekte mit diesen Kriterien vorhanden!", MsgBoxStyle.Critical, "SIEMI Hinweis")
                SqlConnection.Close()
                Exit Sub
            End If

            ' These are the same range lookups as in the single-project path, except that each
            ' list is trimmed only when it is not empty, and the five special service ids are not
            ' appended here.
            Dim LeistungIn, LeistungBis As Integer
            Dim Leistungsliste As String
            Dim Leistungenlesen As SqlClient.SqlDataReader
            LeistungIn = CInt(Microsoft.VisualBasic.Left(cmbVonLst.Text.Trim, 6))
            LeistungBis = CInt(Microsoft.VisualBasic.Left(cmbBisLst.Text.Trim, 6))

            SqlString = "SELECT LeistungenId FROM mLeistungen "
            SqlString = SqlString & " WHERE LeistungenCode >= " & LeistungIn & " AND "
            SqlString = SqlString & " LeistungenCode <= " & LeistungBis

            Try
                SqlCommand.CommandText = SqlString
                SqlCommand.Connection = SqlConnection
                SqlCommand.CommandType = CommandType.Text
                Leistungenlesen = SqlCommand.ExecuteReader
                Leistungsliste = ""
                Do While Leistungenlesen.Read()
                    If Not Leistungenlesen.IsDBNull(0) Then
                        Leistungsliste = Leistungsliste & CStr(Leistungenlesen.GetInt32(0)) & ","
                    End If
                Loop
                If Leistungsliste.Trim.Length > 0 Then
                    Leistungsliste = Microsoft.VisualBasic.Left(Leistungsliste, Leistungsliste.Length - 1)
                End If
                SqlCommand.Dispose()
                Leistungenlesen.Close()

            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message, vbCritical, "SIEMI Fehlermeldung!")
                Exit Sub
            End Try

            ' Anpassen auf Mitarbeiter Kurzzeichen

            Dim Mitarbeiterlesen As SqlClient.SqlDataReader
            Dim MitarbeiterIn As String
            Dim MitarbeiterBis As String
            Dim Mitarbeiterliste As String
            MitarbeiterIn = cmbVonMit.Text.Trim
            MitarbeiterBis = cmbBisMit.Text.Trim

            SqlString = "SELECT MitarbeiterId FROM mMitarbeiter "
            SqlString = SqlString & " WHERE Kurzzeichen >= @VonMit AND "
            SqlString = SqlString & " Kurzzeichen <= @BisMit"

            Try
                SqlCommand.CommandText = SqlString
                SqlCommand.Connection = SqlConnection
                SqlCommand.CommandType = CommandType.Text
                SqlCommand.Parameters.AddWithValue("@VonMit", MitarbeiterIn)
                SqlCommand.Parameters.AddWithValue("@BisMit", MitarbeiterBis)
                Mitarbeiterlesen = SqlCommand.ExecuteReader
                Mitarbeiterliste = ""
                Do While Mitarbeiterlesen.Read()
                    If Not Mitarbeiterlesen.IsDBNull(0) Then
                        Mitarbeiterliste = Mitarbeiterliste & CStr(Mitarbeiterlesen.GetInt32(0)) & ","
                    End If
                Loop
                If Mitarbeiterliste.Trim.Length > 0 Then
                    Mitarbeiterliste = Microsoft.VisualBasic.Left(Mitarbeiterliste, Mitarbeiterliste.Length - 1)
                End If

                SqlCommand.Dispose()
                Mitarbeiterlesen.Close()

            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Mitarbeiter: " & ex.Message, vbCritical, "SIEMI Fehlermeldung!")
                Exit Sub
            End Try

            ' The same report query as above, but over the whole project list instead of one id.
            SqlString = "SELECT mRapporte.RapporteId, mRapporte.RapporteDatum, mRapporte.LeistungenId, mRapporte.ProjekteId, " & _
            " mRapporte.Jahr FROM mRapporte Where mRapporte.LeistungenId in (" & Leistungsliste & ") AND mRapporte.MitarbeiterId in (" & Mitarbeiterliste & ")" & _
            " AND mRapporte.ProjekteId in (" & strProjekte & ") AND mRapporte.FakturenArt = '0'"

            If txtRapZusatz.Text.Length > 0 Then
                SqlString = SqlString & " and mRapporte.Jahr = @Jahr"
                SqlCommand.Parameters.AddWithValue("@Jahr", txtRapZusatz.Text.Trim)
            End If

            SqlString = SqlString & " and (mRapporte.RapporteDatum >= '" & dtpVonDat.Value & "' and mRapporte.RapporteDatum <= '" & dtpBisDat.Value & "') "

            Dim RapporteIds As String
            RapporteIds = ""
            Dim Zaehler As Integer = 0


            Try
                SqlCommand.Connection = SqlConnection
                SqlCommand.CommandText = SqlString

                RowsReader = SqlCommand.ExecuteReader
                If RowsReader.HasRows Then

                    RapporteIds = ""
                    Do While RowsReader.Read()
                        ' Unlike the single-project path, null ids are not skipped here.
                        RapporteIds = RapporteIds & CStr(RowsReader.GetValue(0)) & ","
                        Zaehler = Zaehler + 1
                    Loop
                    If RapporteIds.Trim.Length > 0 Then
                        RapporteIds = Microsoft.VisualBasic.Left(RapporteIds, RapporteIds.Length - 1)
                    End If

                Else

                    MsgBox("Keine offenen Leistungen mit diesen Kriterien vorhanden!", MsgBoxStyle.Critical, "SIEMI Hinweis")
                    Zaehler = 0
                    RowsReader.Close()
                    SqlConnection.Close()
                    Exit Sub
                End If
                RowsReader.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der RapporteIds: " & ex.Message)
                Exit Sub
            End Try

            SqlConnection.Close()

            If RapporteIds.Trim.Length < 1 Then
                Exit Sub
            End If

            If Zaehler > 0 Then
                gFaknr = CInt(uneFakNr.Value)
                ' The multi-project dialog gets the report and project lists, the dates and the
                ' texts. TopMost keeps it above other windows while it runs.
                Dim frmFP As New frmFakturenFakturierenProjekte
                frmFP.TopMost = True
                frmFP.strRapporteId = RapporteIds
                frmFP.strProjekteId = strProjekte
                frmFP.intFakNr = uneFakNr.Value
                frmFP.dtVonDatum = dtpVonDat.Value
                frmFP.dtBisDatum = dtpBisDat.Value
                frmFP.dtFakDatum = dtpFakDat.Value
                ' strJahr einsetzen

                frmFP.strJahr = fncText(txtRapZusatz.Text.Trim)
                ' Year and comment text pass through fncText before being handed over, which the
                ' single-project path does not do.
                frmFP.strKommentar = fncText(txtKommRech.Text.Trim)
                ' Carries over whether all projects should go onto one invoice.
                If cbAlleZuEinerFaktura.Checked Then
                    frmFP.cbAlleZuEinerFaktura.Checked = True
                Else
                    frmFP.cbAlleZuEinerFaktura.Checked = False
                End If

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                ' Resetting this form's own result to None keeps it open if it is itself shown as
                ' a dialog, because any other value closes a modal form.
                Me.DialogResult = DialogResult.None
                If frmFP.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then

                    FehlerIn = True
                End If
                ' The number field is refreshed from LetzteFakturaLesenNeu whatever the dialog
                ' returned.
                uneFakNr.Value = LetzteFakturaLesenNeu()

                frmFP.Dispose()
            End If
        End If

        ' Optional follow-up that runs when the box is checked and no dialog was cancelled. The
        ' year text is written into the projects in strProjekte, which holds one id in the
        ' single-project path and the group-filtered list otherwise.
        If cbRapZusatzSchreiben.Checked And FehlerIn = False Then
            If txtRapZusatz.Text.Trim.Length > 0 Then
                SchreibenRapportJahrInProjekt(txtRapZusatz.Text, strProjekte)
            End If
        End If

        ' Opens the invoice editing form as a sibling MDI child, preset with gFaknr through the
        ' global gFakturenNummer; a value of 0 presets nothing. The number field is then refreshed
        ' from LetzteFakturaLesenNeu.
        If cbWordBearbeiten.Checked And FehlerIn = False Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
            gFakturenNummer = gFaknr
            Dim frmFB As New frmFakturenBearbeiten
            frmFB.MdiParent = Me.MdiParent
            frmFB.Show()
            With frmFB
                If gFakturenNummer > 0 Then
                    .uneVonFakNr.Focus()
                    .uneVonFakNr.Text = gFakturenNummer
                    .uneBisFakNr.Text = gFakturenNummer
                End If
            End With
            uneFakNr.Value = LetzteFakturaLesenNeu()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Builds the group selection as a fixed 40-character string of dots, one position per group.
    ''' Each list item starts with a two-digit position, and its third character is written at that
    ''' position: an item beginning 05A turns the fifth dot into A through Left(s, 4) &amp; "A"
    ''' &amp; Right(s, 35). An empty list returns all dots, and an empty item reuses the position
    ''' and character of the item before it.
    ''' </summary>
    Private Function ProjektGruppenZuString() As String
        ' auf 40  Zeichen Länge erstellen 
        Dim strProjektgruppen As String = "........................................"
        Dim intStelle As Integer
        Dim strStelle As String

        intStelle = 0
        strStelle = ""
        For i = 0 To lbProjektgruppen.Items.Count - 1
            If Not lbProjektgruppen.Items(i) = "" Then
                intStelle = CInt(Microsoft.VisualBasic.Left(lbProjektgruppen.Items(i), 2))
                strStelle = Microsoft.VisualBasic.Mid(lbProjektgruppen.Items(i), 3, 1)
            End If

            strProjektgruppen = Microsoft.VisualBasic.Left(strProjektgruppen, intStelle - 1) & strStelle & Microsoft.VisualBasic.Right(strProjektgruppen, 40 - intStelle)

        Next
        Return strProjektgruppen
    End Function

    ''' <summary>
    ''' Hands the current group string to the selection dialog. On OK, the list box is rebuilt from
    ''' the string that comes back, so the list box and the string stay in the same format.
    ''' </summary>
    Private Sub btnProGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProGru.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        ' Aufstellung aller Projektgruppen erstellen
        ' Übergabe, aus dem Projekt entnehmen

        Dim Prog As String
        Prog = ProjektGruppenZuString()

        Dim frmPG As New frmProjektGruppen
        frmPG.strPProGru = Prog

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' bei OK Job ProGru in Eingabefeld diesen eintragen und Aufstellung erstellen!
        If frmPG.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' hier die Aktion durchführen 
            Prog = frmPG.strPProGru
            ProjektGruppenLesen(Prog)
            lbProjektgruppen.Refresh()
        End If


    End Sub

    ''' <summary>
    ''' Fills the group list box from mProjekteGruppen for the current firm. Only the MSSQL setting
    ''' has an implementation; any other value leaves the list unchanged.
    ''' </summary>
    Private Sub ProjektGruppenLesen(ByVal strProjektGruppen As String)

        If myDatabase = "MSSQL" Then

            Dim SqlConnection As New SqlClient.SqlConnection
            Dim SqlCommand As New SqlClient.SqlCommand
            Dim RowsReader As SqlClient.SqlDataReader
            Dim strGruppen As String = ""
            Dim ProjektGruppe, strBez As String
            ' "........................................" als gleich!

            If strProjektGruppen = "" Then
                ' Empty input is treated as the all-dots string, meaning no group is chosen.
                strProjektGruppen = "........................................"
            End If
            If strProjektGruppen <> "" Then
                ' ProjektGruppenReturn turns the position string into text that is spliced into
                ' the IN list below. An empty result clears the list box instead of running a
                ' query.
                strGruppen = ProjektGruppenReturn(strProjektGruppen.Trim())
            End If

            If strGruppen <> "" Then

                SqlString = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
                SqlString = SqlString & "FirmaID = " & gFirma & " and Code In (" & strGruppen & ") Order By Code"

                SqlConnection.ConnectionString = myConnectionString
                SqlConnection.Open()
                Try
                    SqlCommand.Connection = SqlConnection
                    SqlCommand.CommandText = SqlString

                    RowsReader = SqlCommand.ExecuteReader

                    ' The list is cleared only after the query has run, so a failing query leaves
                    ' the old entries in place.
                    lbProjektgruppen.Items.Clear()
                    Do While RowsReader.Read()
                        ' Each item is Code, a tab and Beschreibung; ProjektGruppenZuString later
                        ' reads the position and the character from the start of this text.
                        ProjektGruppe = RowsReader.GetString(1) ' Code der Projektgruppe
                        ProjektGruppe = ProjektGruppe & vbTab
                        strBez = RowsReader.GetString(2) ' Bezeichnung der Projektgruppe
                        ProjektGruppe = ProjektGruppe & strBez

                        lbProjektgruppen.Items.Add(ProjektGruppe)
                    Loop

                    RowsReader.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                ' The close sits outside the Try, so it also runs after a failed query.
                SqlConnection.Close()
            Else
                lbProjektgruppen.Items.Clear()
            End If

        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Opens invoice editing for the number one below the field value: 1043 in the field gives 1042
    ''' as both range ends. Nothing is preset when the result is zero or less.
    ''' </summary>
    Private Sub btnFakBea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFakBea.Click
        ' Fakturen bearbeiten
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        gFakturenNummer = uneFakNr.Value - 1
        Dim frmFB As New frmFakturenBearbeiten
        frmFB.MdiParent = Me.MdiParent
        ' The form is shown before its range fields are set, so its own load code has already run
        ' by then.
        frmFB.Show()
        With frmFB
            If gFakturenNummer > 0 Then
                .uneVonFakNr.Focus()
                .uneVonFakNr.Text = gFakturenNummer
                .uneBisFakNr.Text = gFakturenNummer
            End If
        End With

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the open-services detail form with this form's project range, dates and year filter
    ''' copied in.
    ''' </summary>
    Private Sub btnDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDetail.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        Dim frmAK As New frmAusFakDetOffeneLeistungen
        frmAK.MdiParent = Me.MdiParent
        frmAK.Show()

        frmAK.cmbVonPro.Text = Me.cmbVonPro.Text
        frmAK.cmbBisPro.Text = Me.cmbBisPro.Text
        frmAK.dtpVonDat.Value = Me.dtpVonDat.Value
        frmAK.dtpBisDat.Value = Me.dtpBisDat.Value

        ' Focus moves through both date pickers and ends on the OK button of the new form.
        frmAK.dtpVonDat.Focus()
        frmAK.dtpBisDat.Focus()
        frmAK.btnOK.Focus()

        frmAK.txtRapZusatz.Text = txtRapZusatz.Text

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

End Class
