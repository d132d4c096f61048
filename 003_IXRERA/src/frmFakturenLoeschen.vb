' Deletes a chosen range of invoices for the current firm (gFirma), together with their reports,
' attachments and, on request, the invoice documents on disk. On load the form fills the project
' combos and then the invoice-number combos through PopulateFakNr. Choosing a project filters that
' list, and the von/bis helpers show each chosen invoice's project code and date. btnOK gathers
' every listed number inside the range, asks for confirmation, and deletes files first. It then
' deletes attachments, reports and, if cbFakturen is checked, the invoice rows. Each helper opens
' its own SqlConnection from myConnectionString, so no connection is shared between methods.
Imports System.Data.SqlClient

Public Class frmFakturenLoeschen

    ''' <summary>
    ''' Stores the document root in gstrHauptPfad, which btnOK later uses to build invoice file
    ''' paths. Projects are loaded before invoice numbers because PopulateFakNr reads
    ''' cmbProjekteCode.Text, which is blank after PopulateProjekte, so every invoice of the firm is
    ''' listed at first.
    ''' </summary>
    Private Sub frmFakturenLoeschen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        gstrHauptPfad = LesenPfadDokumente()

        ' When project numbers are active, the number combo joins the tab order at position 1.
        ' Otherwise it is hidden and moved to 101, and the code label is highlighted instead.
        If gProjektNrAktiv = True Then
            Me.cmbProjekteNummer.TabIndex = 1
            Me.lblProNummer.Visible = True
            Me.cmbProjekteNummer.Visible = True
            Me.lblProNummer.ForeColor = Color.Blue
        Else
            Me.cmbProjekteNummer.TabIndex = 101
            Me.lblProNummer.Visible = False
            Me.cmbProjekteNummer.Visible = False
            Me.lblProCode.ForeColor = Color.Blue
        End If

        PopulateProjekte()
        PopulateFakNr()

    End Sub

    ''' <summary>
    ''' Loads the firm's projects into DsProjekte1 and binds both project combos to that one
    ''' dataset, so the code list and the number list come from the same rows.
    ''' </summary>
    Private Sub PopulateProjekte()
        Dim strSQL As String
        Try
            strSQL = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            strSQL = strSQL & " FirmaId= " & gFirma

            Me.SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter1.SelectCommand.CommandText = strSQL
            SqlDataAdapter1.SelectCommand.ExecuteReader()
            ' Clearing first keeps rows from an earlier load from piling up in the dataset.
            DsProjekte1.Clear()
            SqlDataAdapter1.SelectCommand.Connection.Close()
            ' The connection is already closed here, so the adapter's Fill opens and closes it by
            ' itself.
            SqlDataAdapter1.Fill(DsProjekte1)
            cmbProjekteCode.DataSource = DsProjekte1
            cmbProjekteNummer.DataSource = DsProjekte1
            ' A selected index of -1 leaves both combos blank, so no project filter applies when
            ' the invoice list is built.
            cmbProjekteCode.SelectedIndex = -1
            cmbProjekteNummer.SelectedIndex = -1

        Catch ex As SqlException
            ' Only SqlException is caught here; a failed load shows a message and leaves the
            ' combos bound to whatever the dataset holds.
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both invoice-number lists in two passes over one connection. The first pass
    ''' resolves a ProjekteId for the typed project code. The second pass lists the firm's distinct
    ''' invoice numbers for that id, newest first. Afterwards it selects the first entry and
    ''' refreshes all four labels.
    ''' </summary>
    Private Sub PopulateFakNr()

        ' Both lists and texts are emptied first, so a failing query leaves empty lists rather
        ' than numbers from a previous project.
        Me.cmbVonFakNr.Items.Clear()
        Me.cmbVonFakNr.Text = ""
        Me.cmbBisFakNr.Items.Clear()
        Me.cmbBisFakNr.Text = ""

        If myDatabase = "MSSQL" Then

            Dim myConnection As New SqlConnection()
            Dim myCommand As New SqlCommand
            Dim myCommand2 As New SqlCommand
            Dim strSQL As String
            Dim intProId As Integer
            strSQL = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteNummer, mProjekte.ProjekteId "
            strSQL &= " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            strSQL &= " mProjekte.FirmaId=" & gFirma

            ' The project filter applies only when the code combo has text; the code is passed as
            ' the parameter @ProjekteCode.
            If Me.cmbProjekteCode.Text.Trim.Length > 0 Then
                strSQL &= " AND mProjekte.ProjekteCode = @ProjekteCode"
                myCommand.Parameters.AddWithValue("@ProjekteCode", Me.cmbProjekteCode.Text)
            End If
            strSQL &= " order by FakturenNummer DESC "
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Dim dr As SqlDataReader

            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                dr = myCommand.ExecuteReader()
                ' Keeps the ProjekteId of the first row that has one. Without a project filter
                ' this is the project of the highest invoice number, which still ends up in the
                ' labels below.
                While dr.Read
                    If Not dr.IsDBNull(2) Then
                        intProId = dr.GetInt32(2)
                        Exit While
                    End If
                End While
                dr.Close()
            Catch excpt As Exception
                MsgBox(excpt.Message, MsgBoxStyle.Critical)
            End Try

            ' This second query filters by the resolved id instead of by code. If the typed code
            ' matched nothing, intProId stays 0, so the filter becomes ProjekteId = 0.
            strSQL = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteNummer, mProjekte.ProjekteId "
            strSQL &= " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            strSQL &= " mProjekte.FirmaId=" & gFirma

            If Me.cmbProjekteCode.Text.Trim.Length > 0 Then
                strSQL &= " AND mProjekte.ProjekteId = " & intProId
            End If
            strSQL &= " order by mRechnung.FakturenNummer DESC "

            Try
                myCommand2.Connection = myConnection
                myCommand2.CommandText = strSQL
                dr = myCommand2.ExecuteReader()
                ' Each non-null number goes into both lists as text, so the von and bis lists
                ' always hold the same entries. For example, invoices 101, 102 and 105 give the
                ' items "105", "102", "101" in that order.
                While dr.Read
                    If Not dr.IsDBNull(0) Then
                        Me.cmbVonFakNr.Items.Add(CStr(dr.GetInt32(0)))
                        Me.cmbBisFakNr.Items.Add(CStr(dr.GetInt32(0)))
                    End If
                End While
                dr.Close()
            Catch excpt As Exception
                MsgBox(excpt.Message, MsgBoxStyle.Critical)
            End Try
            ' The blank item is added in every case, so Count is at least 1. Index 0 is therefore
            ' selected: the highest invoice number when any exist, otherwise the blank entry.
            Me.cmbVonFakNr.Items.Add("")
            Me.cmbBisFakNr.Items.Add("")
            If Me.cmbVonFakNr.Items.Count > 0 Then
                Me.cmbVonFakNr.SelectedIndex = 0
                Me.cmbBisFakNr.SelectedIndex = 0
            End If
            ' A positive id means the first pass found a project; both labels then show its code,
            ' read through ProjekteCodeLesenVonId.
            If intProId > 0 Then
                Me.lblVonProjekt.Text = ProjekteCodeLesenVonId(intProId)
                Me.lblBisProjekt.Text = Me.lblVonProjekt.Text
            End If
            ' These helpers each open their own connection, independent of myConnection, which
            ' stays open until the next line.
            VonProjektAnzeigen()
            BisProjektAnzeigen()
            VonFakturenDatumAnzeigen()
            BisFakturenDatumAnzeigen()
            myConnection.Close()

        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Only changes made by the user react here (Focused), so selections set in code by
    ''' PopulateFakNr do not cascade. Picking a von number also copies it into bis, so a single
    ''' invoice becomes the default range.
    ''' </summary>
    Private Sub cmbVonFakNr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonFakNr.SelectionChanged

        If Me.cmbVonFakNr.Focused Then
            VonProjektAnzeigen()
            VonFakturenDatumAnzeigen()
            Me.cmbBisFakNr.Text = Me.cmbVonFakNr.Text
            BisProjektAnzeigen()
            BisFakturenDatumAnzeigen()
        End If

    End Sub

    ''' <summary>
    ''' A change to the bis number refreshes only the bis labels; the von side is left as it is.
    ''' </summary>
    Private Sub cmbBisFakNr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisFakNr.SelectionChanged

        If Me.cmbBisFakNr.Focused Then
            BisProjektAnzeigen()
            BisFakturenDatumAnzeigen()
        End If

    End Sub

    ''' <summary>
    ''' Looks up the project code of the von invoice within the firm and shows it in lblVonProjekt.
    ''' An empty label after the query is the not-found signal, and VonFakturenDatumAnzeigen reads
    ''' that signal as well. Empty text clears the label and returns without querying.
    ''' </summary>
    Private Sub VonProjektAnzeigen()
        Dim strSql As String
        Dim intFakNr As Integer

        If Me.cmbVonFakNr.Text.Trim.Length = 0 Then
            Me.cmbVonFakNr.Text = ""
            intFakNr = 0
            Me.lblVonProjekt.Text = ""
            Exit Sub
        End If

        ' Trim comes before the conversion, so " 105 " becomes 105.
        intFakNr = CInt(Me.cmbVonFakNr.Text.Trim)
        Me.lblVonProjekt.Text = ""

        If myDatabase = "MSSQL" Then

            Dim myConnection As New SqlConnection()
            Dim myCommand As New SqlCommand
            Dim myCommand2 As New SqlCommand
            strSql = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteId, mProjekte.ProjekteCode "
            strSql &= " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            strSql &= " mProjekte.FirmaId=" & gFirma
            strSql &= " AND mRechnung.FakturenNummer = " & intFakNr

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Dim dr As SqlDataReader

            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = strSql
                dr = myCommand.ExecuteReader()
                ' The code from the first matching row with a non-null code wins.
                While dr.Read
                    If Not dr.IsDBNull(2) Then
                        Me.lblVonProjekt.Text = dr.GetString(2)
                        Exit While
                    End If
                End While
                dr.Close()
            Catch excpt As Exception
                MsgBox(excpt.Message, MsgBoxStyle.Critical)
            End Try
            myConnection.Close()
            ' When the lookup found nothing, both combos are blanked. btnOK then reads 0 for both
            ' and refuses to run until a valid number is chosen.
            If Me.lblVonProjekt.Text.Trim.Length = 0 Then
                MsgBox("Keine Faktura-Nr. " & Me.cmbVonFakNr.Text & " gefunden!", MsgBoxStyle.Information)
                Me.cmbVonFakNr.Text = ""
                Me.cmbBisFakNr.Text = ""
                Exit Sub
            End If

        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Mirrors VonProjektAnzeigen for the bis side. With empty text it resets the selected index to
    ''' -1 instead of setting the text.
    ''' </summary>
    Private Sub BisProjektAnzeigen()
        Dim strSql As String
        Dim intFakNr As Integer

        If Me.cmbBisFakNr.Text.Trim.Length = 0 Then
            Me.cmbBisFakNr.SelectedIndex = -1
            intFakNr = 0
            Me.lblBisProjekt.Text = ""
            Exit Sub
        End If

        intFakNr = CInt(Me.cmbBisFakNr.Text.Trim)
        Me.lblBisProjekt.Text = ""

        If myDatabase = "MSSQL" Then

            Dim myConnection As New SqlConnection()
            Dim myCommand As New SqlCommand
            Dim myCommand2 As New SqlCommand
            strSql = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteId, mProjekte.ProjekteCode "
            strSql &= " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            strSql &= " mProjekte.FirmaId=" & gFirma
            strSql &= " AND mRechnung.FakturenNummer = " & intFakNr

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Dim dr As SqlDataReader

            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = strSql
                dr = myCommand.ExecuteReader()
                While dr.Read
                    If Not dr.IsDBNull(2) Then
                        Me.lblBisProjekt.Text = dr.GetString(2)
                        Exit While
                    End If
                End While
                dr.Close()
            Catch excpt As Exception
                MsgBox(excpt.Message, MsgBoxStyle.Critical)
            End Try
            myConnection.Close()
            ' Here only the bis combo is cleared; the von selection stays.
            If Me.lblBisProjekt.Text.Trim.Length = 0 Then
                MsgBox("Keine Faktura-Nr. " & Me.cmbBisFakNr.Text & " gefunden!", MsgBoxStyle.Information)
                Me.cmbBisFakNr.Text = ""
                Exit Sub
            End If

        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' A user selection of a project code first moves the number combo to the matching project,
    ''' then reloads the invoice list filtered by the new code.
    ''' </summary>
    Private Sub cmbProjekteCode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.SelectionChanged
        If Me.cmbProjekteCode.Focused Then
            Call setProjekteNummerItem()
            PopulateFakNr()
        End If

    End Sub

    ''' <summary>
    ''' A user selection of a project number first moves the code combo to the matching project.
    ''' PopulateFakNr then filters by the code shown there.
    ''' </summary>
    Private Sub cmbProjekteNummer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.SelectionChanged
        If Me.cmbProjekteNummer.Focused Then
            Call setProjekteCodeItem()
            PopulateFakNr()
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks that both ends of the range are set, collects the matching listed numbers, and asks
    ''' for confirmation. It then deletes documents and database rows. Attachments and reports are
    ''' always deleted; invoice rows are deleted only when cbFakturen is checked.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strMessage As String
        Dim strAllFak As String
        Dim VonFakNr As Integer
        Dim BisFakNr As Integer
        Dim AnzFak As Integer
        Dim errFlag1 As Boolean = False
        Dim errFlag2 As Boolean = False

        Try
            ' Empty or non-numeric text becomes 0, which the checks below treat as "nothing
            ' chosen".
            VonFakNr = CInt(Me.cmbVonFakNr.Text)
        Catch
            VonFakNr = 0
        End Try

        Try
            BisFakNr = CInt(Me.cmbBisFakNr.Text)
        Catch
            BisFakNr = 0
        End Try

        If VonFakNr = 0 Then
            MsgBox("Bitte von Faktura wählen!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If

        If BisFakNr = 0 Then
            MsgBox("Bitte bis Faktura wählen!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If

        AnzFak = 0
        strAllFak = ""

        ' The range comes from the bis list, which holds the same numbers as the von list. The
        ' IsNumeric test skips the blank item, and both ends are inclusive. For example, items
        ' 105, 102, 101 and "" with von 101 and bis 105 give "105,102,101," and AnzFak 3. If von
        ' is larger than bis, no item matches and AnzFak stays 0.
        For i As Integer = 0 To Me.cmbBisFakNr.Items.Count - 1
            If IsNumeric(Me.cmbBisFakNr.Items(i).DataValue) = True AndAlso (CInt(Me.cmbBisFakNr.Items(i).DataValue) >= VonFakNr And CInt(Me.cmbBisFakNr.Items(i).DataValue) <= BisFakNr) Then
                strAllFak = strAllFak & Me.cmbBisFakNr.Items(i).DataValue & ","
                AnzFak = AnzFak + 1
            End If
        Next
        If AnzFak = 0 Then
            MsgBox("Keine Faktura im gewählten Bereich!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If
        ' Drops the trailing comma, giving "105,102,101". This string is used both as an SQL IN
        ' list and, after splitting, for the file names.
        strAllFak = Microsoft.VisualBasic.Left(strAllFak, strAllFak.Length - 1)

        ' The wording depends on three things: whether invoices are deleted or only their reports,
        ' whether a single invoice or a range was chosen, and whether a project code narrows the
        ' range.
        If Me.cbFakturen.Checked = True Then
            If VonFakNr = BisFakNr Then
                strMessage = "Wollen Sie die Faktura-Nr. " & VonFakNr & " mit allen Rapporten definitiv löschen?"
            ElseIf Me.cmbProjekteCode.Text.Trim.Length > 0 Then
                strMessage = "Wollen Sie die Faktura-Nr. " & VonFakNr & " bis " & BisFakNr & " vom " & gProjektBezeichnungEZ & " " & Me.cmbProjekteCode.Text & " mit allen Rapporten definitiv löschen? (" & AnzFak & " Fakturen)"
            Else
                strMessage = "Wollen Sie die Faktura-Nr. " & VonFakNr & " bis " & BisFakNr & " mit allen Rapporten definitiv löschen? (" & AnzFak & " Fakturen)"
            End If
        Else
            If VonFakNr = BisFakNr Then
                strMessage = "Wollen Sie alle Rapporte der Faktura-Nr. " & VonFakNr & " definitiv löschen?"
            ElseIf Me.cmbProjekteCode.Text.Trim.Length > 0 Then
                strMessage = "Wollen Sie alle Rapporte der Faktura-Nr. " & VonFakNr & " bis " & BisFakNr & " vom " & gProjektBezeichnungEZ & " " & Me.cmbProjekteCode.Text & " definitiv löschen? (" & AnzFak & " Fakturen)"
            Else
                strMessage = "Wollen Sie alle Rapporte der Faktura-Nr. " & VonFakNr & " bis " & BisFakNr & " definitiv löschen? (" & AnzFak & " Fakturen)"
            End If
        End If

        ' The warning about the evaluation data is appended to every variant of the question.
        strMessage &= vbLf & "Achtung: Die Daten für die Auswertungen (Arbeitszeitkontrolle, Arbeitsstatistiken usw.) werden ebenfalls gelöscht!"

        ' Nothing is touched unless the user answers Yes.
        If MsgBox(strMessage, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Dim i As Integer
            Dim FakArray() As String
            ' The comma list is split back into single numbers for the per-invoice file loop;
            ' strAllFak itself stays as the SQL list.
            FakArray = Split(strAllFak, ",", )

            'Rechnungsdokumente löschen
            '************************************************************************************************

            If Me.cbDoku.Checked = True Then
                ' Documents are removed before any database delete and regardless of how those
                ' deletes turn out. A file that cannot be deleted only shows a message and the
                ' loop goes on. Any other exception stops the file pass for the remaining
                ' invoices.
                Try
                    For i = 0 To FakArray.Length - 1
                        Dim intFakNr As Integer
                        intFakNr = CInt(FakArray(i))

                        Dim strFakFile, strAdressenOrdner, strKurzZeichen As String
                        ' Because this pass comes before the database deletes, the invoice rows
                        ' still exist while the address folder is looked up with the letter "R".
                        strAdressenOrdner = AdressenLesenZuFakNr(intFakNr, "R")
                        strKurzZeichen = "RE"
                        strFakFile = CStr(intFakNr)

                        Dim pfad As String
                        ' For invoice 105 this gives gstrHauptPfad + folder +
                        ' "\Fakturen\RE105.doc".
                        pfad = gstrHauptPfad & strAdressenOrdner & "\Fakturen\" & strKurzZeichen & strFakFile & ".doc"
                        If System.IO.File.Exists(pfad) Then
                            Try
                                ' A delete that fails, typically because another program has the
                                ' file open, is reported and skipped.
                                System.IO.File.Delete(pfad)
                            Catch ex As Exception
                                MsgBox("Die Datei " & pfad & " ist geöffnet und kann nicht überschrieben werden!", MsgBoxStyle.Exclamation, "SIEMI")
                            End Try
                        End If

                        pfad = gstrHauptPfad & strAdressenOrdner & "\Fakturen\" & strKurzZeichen & strFakFile & ".docx"
                        If System.IO.File.Exists(pfad) Then
                            Try
                                System.IO.File.Delete(pfad)
                            Catch ex As Exception
                                MsgBox("Die Datei " & pfad & " ist geöffnet und kann nicht überschrieben werden!", MsgBoxStyle.Exclamation, "SIEMI")
                            End Try
                        End If

                        ' The same number is then checked with the "MA" prefix, in both .doc and
                        ' .docx form.
                        strKurzZeichen = "MA"

                        pfad = gstrHauptPfad & strAdressenOrdner & "\Fakturen\" & strKurzZeichen & strFakFile & ".doc"
                        If System.IO.File.Exists(pfad) Then
                            Try
                                System.IO.File.Delete(pfad)
                            Catch ex As Exception
                                MsgBox("Die Datei " & pfad & " ist geöffnet und kann nicht überschrieben werden!", MsgBoxStyle.Exclamation, "SIEMI")
                            End Try
                        End If

                        pfad = gstrHauptPfad & strAdressenOrdner & "\Fakturen\" & strKurzZeichen & strFakFile & ".docx"
                        If System.IO.File.Exists(pfad) Then
                            Try
                                System.IO.File.Delete(pfad)
                            Catch ex As Exception
                                MsgBox("Die Datei " & pfad & " ist geöffnet und kann nicht überschrieben werden!", MsgBoxStyle.Exclamation, "SIEMI")
                            End Try
                        End If

                        ' Back to the "RE" prefix for the PDF version.
                        strKurzZeichen = "RE"

                        pfad = gstrHauptPfad & strAdressenOrdner & "\Fakturen\" & strKurzZeichen & strFakFile & ".pdf"
                        If System.IO.File.Exists(pfad) Then
                            Try
                                System.IO.File.Delete(pfad)
                            Catch ex As Exception
                                MsgBox("Die Datei " & pfad & " ist geöffnet und kann nicht überschrieben werden!", MsgBoxStyle.Exclamation, "SIEMI")
                            End Try
                        End If

                        ' Under the "PDF" prefix, the docx, pdf and "ES.pdf" variants are checked,
                        ' e.g. "PDF105.docx", "PDF105.pdf" and "PDF105ES.pdf".
                        strKurzZeichen = "PDF"

                        pfad = gstrHauptPfad & strAdressenOrdner & "\Fakturen\" & strKurzZeichen & strFakFile & ".docx"
                        If System.IO.File.Exists(pfad) Then
                            Try
                                System.IO.File.Delete(pfad)
                            Catch ex As Exception
                                MsgBox("Die Datei " & pfad & " ist geöffnet und kann nicht überschrieben werden!", MsgBoxStyle.Exclamation, "SIEMI")
                            End Try
                        End If

                        strKurzZeichen = "PDF"

                        pfad = gstrHauptPfad & strAdressenOrdner & "\Fakturen\" & strKurzZeichen & strFakFile & ".pdf"
                        If System.IO.File.Exists(pfad) Then
                            Try
                                System.IO.File.Delete(pfad)
                            Catch ex As Exception
                                MsgBox("Die Datei " & pfad & " ist geöffnet und kann nicht überschrieben werden!", MsgBoxStyle.Exclamation, "SIEMI")
                            End Try
                        End If

                        pfad = gstrHauptPfad & strAdressenOrdner & "\Fakturen\" & strKurzZeichen & strFakFile & "ES.pdf"
                        If System.IO.File.Exists(pfad) Then
                            Try
                                System.IO.File.Delete(pfad)
                            Catch ex As Exception
                                MsgBox("Die Datei " & pfad & " ist geöffnet und kann nicht überschrieben werden!", MsgBoxStyle.Exclamation, "SIEMI")
                            End Try
                        End If

                    Next
                Catch ex As Exception
                    MsgBox("Fehler beim Löschen der Rechnungsdokumente: " & ex.Message, MsgBoxStyle.Critical)
                End Try
            End If


            ' All deletes run on one connection, dependents first: report attachments, then
            ' reports, then invoice attachments and invoices when cbFakturen is checked.
            If myDatabase = "MSSQL" Then

                Dim myConnection As New SqlConnection()
                Dim myCommand0 As New SqlCommand
                Dim strSql As String
                Dim dr0, dr2 As SqlDataReader
                Dim strRepNr As String = ""

                myConnection.ConnectionString = myConnectionString
                myConnection.Open()

                Try
                    'Anhänge löschen
                    ' Anhänge zu Leistungen zuerst löschen
                    ' ********************************************
                    strSql = "Select AnhangDatenId,RapporteId from mAnhang where RapporteId In (Select RapporteId From mRapporte Where FakturenNummer In (" & strAllFak & ") And FakturenArt In ('1', '2'))"
                    myCommand0.Connection = myConnection
                    myCommand0.CommandText = strSql
                    ' Collects the AnhangDatenId of every attachment that belongs to a report of
                    ' type '1' or '2' on the chosen invoices, as a comma list.
                    dr0 = myCommand0.ExecuteReader()
                    strRepNr = ""
                    While dr0.Read
                        If Not dr0.IsDBNull(0) Then
                            strRepNr = strRepNr & dr0.GetValue(0) & ","
                        End If
                    End While
                    dr0.Close()

                    ' Deletes run only when attachments were found, since an empty IN () list
                    ' would not be valid SQL; the trailing comma is removed first.
                    If strRepNr.Length > 0 Then
                        strRepNr = Microsoft.VisualBasic.Left(strRepNr, strRepNr.Length - 1)

                        strSql = "DELETE FROM mAnhang Where AnhangDatenId in (" & strRepNr & ")"
                        ' Both DELETE statements go to SQL Server as one batch through a single
                        ' ExecuteNonQuery. mAnhang rows go before the mAnhangDaten rows they
                        ' reference.
                        strSql = strSql & "DELETE FROM mAnhangDaten Where AnhangDatenId in (" & strRepNr & ")"

                        ' A failure here is only reported; the report delete below still runs.
                        Try

                            myCommand0.Connection = myConnection
                            myCommand0.CommandText = strSql
                            myCommand0.ExecuteNonQuery()
                            myCommand0.Dispose()

                        Catch excpt As Exception
                            MsgBox("Fehler beim Löschen der Anhänge der Leistungen: " & excpt.Message)
                        End Try
                    End If

                    ' Removes the reports of type '1' and '2' for the chosen invoices. A failure
                    ' jumps to the outer Catch, which sets errFlag1 and skips deleting the
                    ' invoices.
                    strSql = "Delete From mRapporte Where FakturenNummer In (" & strAllFak & ") And FakturenArt In ('1', '2')"
                    myCommand0.Connection = myConnection
                    myCommand0.CommandText = strSql
                    myCommand0.ExecuteNonQuery()
                    myCommand0.Dispose()
                    ' Without cbFakturen the invoice rows remain and only their reports and report
                    ' attachments are gone.
                    If cbFakturen.Checked = True Then

                        Try
                            ' Kopfdaten zu der Faktura-Leistung löschen
                            ' Erst Anhänge zu Fakturen
                            ' ********************************************
                            strSql = "Select AnhangDatenId,FakturenNummer from mAnhang where FakturenNummer In (" & strAllFak & ")"
                            ' These attachments hang directly on the invoice through
                            ' FakturenNummer rather than on a report.
                            myCommand0.Connection = myConnection
                            myCommand0.CommandText = strSql
                            dr2 = myCommand0.ExecuteReader()
                            strRepNr = ""
                            While dr2.Read
                                If Not dr2.IsDBNull(0) Then
                                    strRepNr = strRepNr & dr2.GetValue(0) & ","
                                End If
                            End While
                            dr2.Close()

                            If strRepNr.Length > 0 Then
                                strRepNr = Microsoft.VisualBasic.Left(strRepNr, strRepNr.Length - 1)

                                strSql = "DELETE FROM mAnhang Where AnhangDatenId in (" & strRepNr & ")"
                                strSql = strSql & "DELETE FROM mAnhangDaten Where AnhangDatenId in (" & strRepNr & ")"

                                ' As with the report attachments, a failure here is only reported
                                ' and the invoice delete still runs.
                                Try

                                    myCommand0.Connection = myConnection
                                    myCommand0.CommandText = strSql
                                    myCommand0.ExecuteNonQuery()
                                    myCommand0.Dispose()

                                Catch excpt As Exception
                                    MsgBox("Fehler beim Löschen der Anhänge der Fakturen: " & excpt.Message)
                                End Try
                            End If

                            ' This delete has no FakturenArt condition, so every mRechnung row
                            ' with one of these numbers is removed.
                            strSql = "Delete From mRechnung Where FakturenNummer in (" & strAllFak & ")"
                            myCommand0.Connection = myConnection
                            myCommand0.CommandText = strSql
                            myCommand0.ExecuteNonQuery()
                            myCommand0.Dispose()

                        Catch excpt As Exception
                            MsgBox("Fehler beim Löschen der Fakturen: " & excpt.Message, MsgBoxStyle.Critical)
                            ' errFlag2 suppresses the success message below.
                            errFlag2 = True
                        End Try
                    End If

                Catch excpt As Exception
                    MsgBox("Fehler beim Löschen der Leistungen zu den Fakturen: " & excpt.Message, MsgBoxStyle.Critical)
                    errFlag1 = True
                Finally
                    ' This block always runs, so the connection is closed and the lists are
                    ' reloaded even after an error, and deleted numbers drop out of the combos.
                    myCommand0.Dispose()
                    myConnection.Close()
                    PopulateFakNr()
                End Try

                ' The success message appears only when neither flag is set. Failures in the
                ' attachment steps are reported on their own and do not set either flag.
                If errFlag1 = False And errFlag2 = False Then
                    ' The plural wording is used when more than one invoice number was in the
                    ' range.
                    If FakArray.Length > 1 Then
                        If Me.cbFakturen.Checked = True Then
                            MsgBox("Fakturen und Leistungen wurden erfolgreich gelöscht!", MsgBoxStyle.Information, "SIEMI")
                        Else
                            MsgBox("Leistungen zu Fakturen wurden erfolgreich gelöscht!", MsgBoxStyle.Information, "SIEMI")
                        End If
                    Else
                        If Me.cbFakturen.Checked = True Then
                            MsgBox("Faktura und Leistungen wurden erfolgreich gelöscht!", MsgBoxStyle.Information, "SIEMI")
                        Else
                            MsgBox("Leistungen zu Faktura wurden erfolgreich gelöscht!", MsgBoxStyle.Information, "SIEMI")
                        End If
                    End If
                End If

            ElseIf myDatabase = "Pervasive" Then

            End If

        End If

    End Sub

    ''' <summary>
    ''' Shows the date of the von invoice, limited to FakturenArt 1 or 2. Its not-found check reads
    ''' lblVonProjekt, the result of VonProjektAnzeigen, and every caller runs that method first.
    ''' </summary>
    Private Sub VonFakturenDatumAnzeigen()
        Dim strSql As String
        Dim intFakNr As Integer

        If Me.cmbVonFakNr.Text.Trim.Length = 0 Then
            Me.cmbVonFakNr.Text = ""
            intFakNr = 0
            Me.lblvonDatum.Text = ""
            Exit Sub
        End If

        intFakNr = CInt(Me.cmbVonFakNr.Text.Trim)
        Me.lblvonDatum.Text = ""

        If myDatabase = "MSSQL" Then

            Dim myConnection As New SqlConnection()
            Dim myCommand As New SqlCommand
            Dim myCommand2 As New SqlCommand
            strSql = "SELECT mRechnung.FakturenNummer, mRechnung.FakturenDatum "
            strSql &= " FROM mRechnung Where "
            strSql &= " mRechnung.FakturenNummer = " & intFakNr
            strSql &= " AND (mRechnung.FakturenArt = 1 or mRechnung.FakturenArt=2)"

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Dim dr As SqlDataReader

            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = strSql
                dr = myCommand.ExecuteReader()
                While dr.Read
                    If Not dr.IsDBNull(1) Then
                        ' The DateTime is converted to a string for the label text, in the current
                        ' culture's format.
                        Me.lblvonDatum.Text = dr.GetDateTime(1)
                        Exit While
                    End If
                End While
                dr.Close()
            Catch excpt As Exception
                MsgBox(excpt.Message, MsgBoxStyle.Critical)
            End Try
            myConnection.Close()
            If Me.lblVonProjekt.Text.Trim.Length = 0 Then
                MsgBox("Keine Faktura-Nr. " & Me.cmbVonFakNr.Text & " gefunden!", MsgBoxStyle.Information)
                Me.cmbVonFakNr.Text = ""
                Me.cmbBisFakNr.Text = ""
                Exit Sub
            End If

        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    ''' <summary>
    ''' Mirrors VonFakturenDatumAnzeigen for the bis invoice. Its not-found check reads
    ''' lblBisProjekt from BisProjektAnzeigen and clears only the bis combo.
    ''' </summary>
    Private Sub BisFakturenDatumAnzeigen()
        Dim strSql As String
        Dim intFakNr As Integer

        If Me.cmbBisFakNr.Text.Trim.Length = 0 Then
            Me.cmbBisFakNr.Text = ""
            intFakNr = 0
            Me.lblbisDatum.Text = ""
            Exit Sub
        End If

        intFakNr = CInt(Me.cmbBisFakNr.Text.Trim)
        Me.lblbisDatum.Text = ""

        If myDatabase = "MSSQL" Then

            Dim myConnection As New SqlConnection()
            Dim myCommand As New SqlCommand
            Dim myCommand2 As New SqlCommand
            strSql = "SELECT mRechnung.FakturenNummer, mRechnung.FakturenDatum "
            strSql &= " FROM mRechnung Where "
            strSql &= " mRechnung.FakturenNummer = " & intFakNr
            strSql &= " AND (mRechnung.FakturenArt = 1 or mRechnung.FakturenArt=2)"

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Dim dr As SqlDataReader

            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = strSql
                dr = myCommand.ExecuteReader()
                While dr.Read
                    If Not dr.IsDBNull(1) Then
                        Me.lblbisDatum.Text = dr.GetDateTime(1)
                        Exit While
                    End If
                End While
                dr.Close()
            Catch excpt As Exception
                MsgBox(excpt.Message, MsgBoxStyle.Critical)
            End Try
            myConnection.Close()
            If Me.lblBisProjekt.Text.Trim.Length = 0 Then
                MsgBox("Keine Faktura-Nr. " & Me.cmbBisFakNr.Text & " gefunden!", MsgBoxStyle.Information)
                Me.cmbBisFakNr.Text = ""
                Exit Sub
            End If

        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    ''' <summary>
    ''' On leaving the code combo, an empty code also empties the number combo. A code that is not
    ''' in the list returns focus without reloading. A valid code is normalised to the item's
    ''' display text, and the number combo is synced. Unless an invalid code caused an early return,
    ''' the invoice list is rebuilt, so an empty code lists all invoices again.
    ''' </summary>
    Private Sub cmbProjekteCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.Leave

        If Me.cmbProjekteCode.Text = "" Then
            Me.cmbProjekteNummer.Text = ""
        Else
            If cmbProjekteCode.SelectedIndex < 0 Then
                MsgBox(gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                Me.cmbProjekteCode.Focus()
                Exit Sub
            Else
                Me.cmbProjekteCode.Text = Me.cmbProjekteCode.Items(Me.cmbProjekteCode.SelectedIndex).DisplayText
                Me.cmbProjekteCode.Refresh()
                Call setProjekteNummerItem()
            End If
        End If
        PopulateFakNr()

    End Sub

    ''' <summary>
    ''' Mirrors cmbProjekteCode_Leave for the project-number combo, syncing the code combo instead.
    ''' </summary>
    Private Sub cmbProjekteNummer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.Leave

        If Me.cmbProjekteNummer.Text = "" Then
            Me.cmbProjekteCode.Text = ""
        Else
            If cmbProjekteNummer.SelectedIndex < 0 Then
                MsgBox(gProjektBezeichnungEW & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                Me.cmbProjekteNummer.Focus()
                Exit Sub
            Else
                Me.cmbProjekteNummer.Text = Me.cmbProjekteNummer.Items(Me.cmbProjekteNummer.SelectedIndex).DisplayText
                Me.cmbProjekteNummer.Refresh()
                Call setProjekteCodeItem()
            End If
        End If
        PopulateFakNr()

    End Sub

    ''' <summary>
    ''' Shared by all four combos; the text is fully selected when editing starts, through a
    ''' late-bound call on sender.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As EventArgs) Handles cmbProjekteCode.AfterEnterEditMode, cmbProjekteNummer.AfterEnterEditMode, cmbVonFakNr.AfterEnterEditMode, cmbBisFakNr.AfterEnterEditMode
        sender.selectall()
    End Sub

    ''' <summary>
    ''' An empty von number is accepted. A typed number not in the list triggers a message, snaps
    ''' back to the first item (the highest number), refreshes the von labels and returns focus. A
    ''' listed number is normalised to its display text before the labels are refreshed.
    ''' </summary>
    Private Sub cmbVonFakNr_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonFakNr.Leave

        If Me.cmbVonFakNr.Text = "" Then
            Exit Sub
        Else
            If cmbVonFakNr.SelectedIndex < 0 Then
                MsgBox("Von Faktura-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                If Me.cmbVonFakNr.Items.Count > 0 Then
                    Me.cmbVonFakNr.SelectedIndex = 0
                    VonProjektAnzeigen()
                    VonFakturenDatumAnzeigen()
                    Me.cmbVonFakNr.Focus()
                    Exit Sub
                End If
            Else
                Me.cmbVonFakNr.Text = Me.cmbVonFakNr.Items(Me.cmbVonFakNr.SelectedIndex).DisplayText
                Me.cmbVonFakNr.Refresh()
                VonProjektAnzeigen()
                VonFakturenDatumAnzeigen()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the von handler for the bis combo; only the bis labels are refreshed.
    ''' </summary>
    Private Sub cmbBisFakNr_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisFakNr.Leave

        If Me.cmbBisFakNr.Text = "" Then
            Exit Sub
        Else
            If cmbBisFakNr.SelectedIndex < 0 Then
                MsgBox("Bis Faktura-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                If Me.cmbBisFakNr.Items.Count > 0 Then
                    Me.cmbBisFakNr.SelectedIndex = 0

                    BisProjektAnzeigen()
                    BisFakturenDatumAnzeigen()
                    Me.cmbBisFakNr.Focus()

                    Exit Sub
                End If
            Else
                Me.cmbBisFakNr.Text = Me.cmbBisFakNr.Items(Me.cmbBisFakNr.SelectedIndex).DisplayText
                Me.cmbBisFakNr.Refresh()

                BisProjektAnzeigen()
                BisFakturenDatumAnzeigen()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Selects the code-combo item whose DataValue equals the DataValue of the selected number
    ''' item, using a linear scan. A non-numeric value leaves the code combo unchanged. The scan
    ''' stops only at a match, so the value must be present in cmbProjekteCode.
    ''' </summary>
    Private Sub setProjekteCodeItem()
        If Not IsNothing(cmbProjekteNummer.SelectedItem) Then
            Dim intProjekteNr As Integer
            If IsNumeric(cmbProjekteNummer.SelectedItem.DataValue) Then
                intProjekteNr = cmbProjekteNummer.SelectedItem.DataValue
            Else
                Exit Sub
            End If
            Dim i As Integer = 0
            Do While cmbProjekteCode.Items(i).DataValue <> intProjekteNr
                i = i + 1
            Loop
            cmbProjekteCode.SelectedItem = cmbProjekteCode.Items(i)
        End If
    End Sub

    ''' <summary>
    ''' Mirror of setProjekteCodeItem: selects the number-combo item whose DataValue equals the
    ''' selected code item's DataValue. The same precondition holds, so the value must be present in
    ''' cmbProjekteNummer.
    ''' </summary>
    Private Sub setProjekteNummerItem()
        If Not IsNothing(cmbProjekteCode.SelectedItem) Then
            Dim intProjekteCode As Integer
            If IsNumeric(cmbProjekteCode.SelectedItem.DataValue) Then
                intProjekteCode = cmbProjekteCode.SelectedItem.DataValue
            Else
                Exit Sub
            End If
            Dim i As Integer = 0
            Do While cmbProjekteNummer.Items(i).DataValue <> intProjekteCode
                i = i + 1
            Loop
            cmbProjekteNummer.SelectedItem = cmbProjekteNummer.Items(i)
        End If
    End Sub

End Class
