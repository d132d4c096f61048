' Lets the user pick an invoice number, optionally narrowed by project, and revert it: each
' rapport row billed on it is either deleted or detached from the invoice, its attachments and
' mRechnung rows are deleted, and its document files on disk can be removed. Load sets up the
' project combos and fills the invoice list. The project code and project number combos are bound
' to the same dataset and kept in step through their DataValue, and leaving either one refills the
' invoice list through PopulateFakNr. Selecting an invoice runs ProjektAnzeigen and then
' FakturenDatumAnzeigen, which fill lblProjekt and lblDatum. Database work happens only when
' myDatabase is "MSSQL", using myConnectionString and the company filter gFirma.
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinMaskedEdit

Public Class frmFakturenZurueckstellen

    ''' <summary>
    ''' gstrHauptPfad is read first because btnOK_Click builds every file path it deletes from it.
    ''' The later order matters too: the project texts are cleared after binding so that
    ''' PopulateFakNr lists invoices of all projects, and FakturenDatumAnzeigen then uses the
    ''' invoice that PopulateFakNr preselected.
    ''' </summary>
    Private Sub frmFakturenZurueckstellen_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        gstrHauptPfad = ModuleTools.LesenPfadDokumente()

        '========================================================================
        'Konfiguration Projektnummer 
        '========================================================================
        If gProjektNrAktiv = False Then
            cmbProjekteNummer.TabIndex = 102
            lblProNummer.Visible = False
            cmbProjekteNummer.Visible = False

            'FarbigeLabels aktivieren
            lblProCode.ForeColor = Color.Blue

        Else
            cmbProjekteNummer.TabIndex = 2
            lblProNummer.Visible = True
            cmbProjekteNummer.Visible = True

            'FarbigeLabels aktivieren
            lblProNummer.ForeColor = Color.Blue

        End If

        ' Binding both combos to DsProjekte1 here makes their items match up by DataValue, which
        ' setProjekteCodeItem and setProjekteNummerItem rely on.
        PopulateProjekte()

        ' Clearing both texts after binding leaves no project filter, so the following
        ' PopulateFakNr lists invoices of every project of gFirma.
        cmbProjekteCode.Text = ""
        cmbProjekteNummer.Text = ""

        PopulateFakNr()
        FakturenDatumAnzeigen()

        ' All four options start checked. The first three decide which rapport rows btnOK_Click
        ' deletes instead of resetting, and cbDelRechnung turns on deleting the invoice's files
        ' from disk.
        cbZuAbDel.Checked = True
        cbSpeDel.Checked = True
        cbRabSkoDel.Checked = True

        cbDelRechnung.Checked = True
    End Sub

    ''' <summary>
    ''' Loads all projects of the current company gFirma into DsProjekte1 and binds both project
    ''' combos to it. Only a SqlException is caught and shown; any other exception reaches the
    ''' caller.
    ''' </summary>
    Private Sub PopulateProjekte()

        Try
            'SELECT statement
            Dim strSelect As String
            strSelect = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            ' gFirma is concatenated into the SQL text, so it must be a plain number.
            strSelect = strSelect & " FirmaId= " & gFirma

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()

            '   Set the properties of the select command
            SqlDataAdapter1.SelectCommand.CommandText = strSelect

            '   Execute the command.
            SqlDataAdapter1.SelectCommand.ExecuteReader()

            '   Close the database connection.
            DsProjekte1.Clear()

            SqlDataAdapter1.SelectCommand.Connection.Close()
            ' The combos get their rows from this Fill. When the command's connection is closed, a
            ' data adapter opens it for the load and closes it again, so closing it on the line
            ' before does not stop the load.
            SqlDataAdapter1.Fill(DsProjekte1)

            cmbProjekteCode.DataSource = DsProjekte1
            cmbProjekteNummer.DataSource = DsProjekte1

        Catch sqlExc As System.Data.SqlClient.SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & sqlExc.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")

        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds cmbFakNr with a blank entry at index 0 followed by invoice numbers, newest first.
    ''' It runs two queries on one connection: the first uses the project code filter to find a
    ''' ProjekteId, and the second lists the invoice numbers for that id. With no code entered,
    ''' neither query is filtered by project, and myProjekteId becomes the project of the highest
    ''' invoice number.
    ''' </summary>
    Private Sub PopulateFakNr()
        cmbFakNr.Items.Clear()
        ' The blank item at index 0 stands for "nothing chosen"; the other methods treat index 1
        ' as the newest invoice.
        cmbFakNr.Items.Add("")
        cmbFakNr.Text = ""

        If myDatabase = "MSSQL" Then
            Dim myConn As New SqlClient.SqlConnection
            Dim myCmd1 As New SqlClient.SqlCommand
            Dim myCmd2 As New SqlClient.SqlCommand
            Dim mySQLst As String
            Dim myProjekteId As Integer
            mySQLst = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteNummer, mProjekte.ProjekteId "
            mySQLst = mySQLst & " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            mySQLst = mySQLst & " mProjekte.FirmaId=" & gFirma
            ' The project code is passed as the parameter @ProjekteCode, but gFirma is
            ' concatenated like in the other queries.
            If cmbProjekteCode.Text.Trim.Length > 0 Then
                mySQLst = mySQLst & " AND mProjekte.ProjekteCode = @ProjekteCode"
            End If
            mySQLst = mySQLst & " order by FakturenNummer DESC "

            myConn.ConnectionString = myConnectionString
            myConn.Open()

            'Projekteld ermitteln
            Try
                myCmd1.Connection = myConn
                myCmd1.CommandText = mySQLst
                myCmd1.Parameters.AddWithValue("@ProjekteCode", cmbProjekteCode.Text)
                Dim myReader1 As SqlClient.SqlDataReader = myCmd1.ExecuteReader()
                ' Only the first row with a non-null ProjekteId is used, and the loop stops there;
                ' the invoice numbers of this first query are not used.
                While myReader1.Read()
                    If Not myReader1.IsDBNull(2) Then
                        myProjekteId = myReader1.GetInt32(2)
                        Exit While
                    End If
                End While
                myReader1.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            mySQLst = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteNummer, mProjekte.ProjekteId "
            mySQLst = mySQLst & " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            mySQLst = mySQLst & " mProjekte.FirmaId=" & gFirma

            ' If the code matched no rows, myProjekteId is still 0 here, so the filter becomes
            ' ProjekteId = 0.
            If cmbProjekteCode.Text.Trim.Length > 0 Then
                mySQLst = mySQLst & " AND mProjekte.ProjekteId = " & myProjekteId
            End If
            mySQLst = mySQLst & " order by mRechnung.FakturenNummer DESC "

            Try
                myCmd2.Connection = myConn
                myCmd2.CommandText = mySQLst
                Dim myReader2 As SqlClient.SqlDataReader = myCmd2.ExecuteReader()
                While myReader2.Read()
                    If Not myReader2.IsDBNull(0) Then
                        ' FakturenNummer is read as Int32 and stored as text, which is why other
                        ' methods turn the selected text back into a number with CInt.
                        cmbFakNr.Items.Add(CStr(myReader2.GetInt32(0)))
                    End If
                End While
                myReader2.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            ' Preselects the newest invoice at index 1 when there is one, otherwise the blank
            ' entry.
            If cmbFakNr.Items.Count > 1 Then
                cmbFakNr.SelectedIndex = 1
            Else
                cmbFakNr.SelectedIndex = 0
            End If

            ' lblProjekt is only overwritten when an id was found; otherwise it keeps its previous
            ' text.
            If myProjekteId > 0 Then
                lblProjekt.Text = ProjekteCodeLesenVonId(myProjekteId)
            End If

            myConn.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If


    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reverts one invoice in fixed steps: check and confirm, read the mRechnung rows, ask again if
    ''' they were handed to accounting, collect the rapports, delete or reset each rapport, delete
    ''' the invoice attachment, delete the mRechnung rows, then delete files and refresh the list.
    ''' Each SQL statement runs on its own, so when a step fails and the method exits, the changes
    ''' of earlier steps remain in the database.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim i As Integer
        Dim j As Integer
        Dim mErrZA As Boolean = False
        Dim mErrRE As Boolean = False
        Dim k As Integer

        Dim intDruck As Integer = 0
        Dim ArrRapporteId() As Integer
        Dim ArrLeistungenCode() As Integer
        Dim sFakturenArt As Char
        Dim sFakNr As Integer

        Dim intFakNr As Integer
        Dim strZeit As String
        Dim strAdrCode As String
        Dim myArr() As String
        Dim intAnhangId As Integer

        If cmbFakNr.Text.Trim.Length > 0 Then
            ' An empty selection is rejected before any database access; the text must parse as an
            ' integer for CInt.
            sFakNr = CInt(cmbFakNr.Text)
        Else
            sFakNr = 0
            MsgBox("Bitte Fakturen-Nr. wählen!", vbOKOnly + vbCritical, "SIEMI Fehlermeldung!")
            Exit Sub
        End If

        Dim MyMessage1 As String
        MyMessage1 = "Wollen Sie die Faktura-Nr. " & cmbFakNr.Text & " wirklich zurückstellen?"
        Dim response1 As MsgBoxResult = MsgBox(MyMessage1, MsgBoxStyle.YesNo, "SIEMI Sicherheitsabfrage")
        If response1 = MsgBoxResult.Yes Then

            Cursor.Current = Cursors.AppStarting

            ' The address code is read before any row is deleted and is used at the end as the
            ' folder part of every file path.
            strAdrCode = AdressenLesenZuFakNr(sFakNr, "R")

            If myDatabase = "MSSQL" Then
                Using myConn As New SqlClient.SqlConnection
                Dim myCmd As New SqlClient.SqlCommand
                Dim mySQLst As String

                myConn.ConnectionString = myConnectionString
                myConn.Open()

                ' sFakturenArt starts as "0" and is overwritten for each row with a non-null
                ' FakturenArt, so afterwards it holds the value of the last such row; the reset
                ' step later uses it to decide whether Anzahl is negated.
                sFakturenArt = "0"
                mySQLst = "Select FakturenNummer, FakturenArt, BuchungFibu, ZahlungFibu From mRechnung where "
                mySQLst = mySQLst & " FakturenNummer= " & sFakNr

                Try
                    myCmd.Connection = myConn
                    myCmd.CommandText = mySQLst
                    Dim myReader As SqlClient.SqlDataReader = myCmd.ExecuteReader()

                    i = 0
                    j = 0
                    ' i counts rows whose FakturenArt is neither "1" nor "2"; j counts each
                    ' BuchungFibu and ZahlungFibu field equal to "1". Example: one row with
                    ' FakturenArt "1", BuchungFibu "1" and ZahlungFibu "1" gives i = 0, j = 2, so
                    ' the reset goes on after a second question. An extra row with FakturenArt "3"
                    ' gives i = 1 and stops it. Rows with a null FakturenArt are skipped entirely.
                    If myReader.HasRows Then
                        While myReader.Read()
                            If Not myReader.IsDBNull(1) Then
                                sFakturenArt = CChar(myReader.GetString(1))
                                If Not (sFakturenArt = "1" Or sFakturenArt = "2") Then
                                    'Faktura, keine Zahlung
                                    i = i + 1
                                End If

                                If Not myReader.IsDBNull(2) Then
                                    If myReader.GetString(2) = "1" Then
                                        j = j + 1
                                    End If
                                End If

                                If Not myReader.IsDBNull(3) Then
                                    If myReader.GetString(3) = "1" Then
                                        j = j + 1
                                    End If
                                End If
                            End If
                        End While
                    Else
                        MsgBox("Faktura nicht gefunden!", vbOKOnly + vbCritical, "SIEMI Fehlermeldung!")
                        ' No row with this number means nothing to revert; leaving the Using block
                        ' disposes the connection.
                        Exit Sub
                    End If

                    myCmd.Dispose()
                    myReader.Close()
                Catch ex As Exception
                    MsgBox("Fehler beim Lesen der Fakturen-Art: " & ex.Message)
                    Exit Sub
                End Try

                ' Any counted row blocks the reset, and the user is told to delete the invoice's
                ' payments first.
                If i > 0 Then
                    MsgBox("Bitte zuerst alle Zahlungen dieser Faktura löschen!", vbOKOnly + vbInformation, "SIEMI")
                    Exit Sub
                End If

                ' Rows flagged as handed to accounting only need a second confirmation; answering
                ' No leaves everything unchanged.
                If j > 0 Then
                    Dim MyMessageE1 As String
                    ' vbCr puts the question on a new line.
                    MyMessageE1 = "Die Daten zu dieser Faktura wurden an eine Finanz- oder Debitorenbuchhaltung übergeben!" & vbCr
                    MyMessageE1 = MyMessageE1 & "Soll sie trotzdem zurückstellt werden?"

                    Dim responseR As MsgBoxResult = MsgBox(MyMessageE1, MsgBoxStyle.YesNo, "SIEMI Sicherheitsabfrage")
                    If responseR = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

                ' Collects every rapport billed on this invoice together with its LeistungenCode.
                ' Because of the inner join, rapports without a matching mLeistungen row are not
                ' collected and stay untouched.
                mySQLst = "Select A.RapporteId,B.LeistungenCode From mRapporte A Inner Join mLeistungen  B On A.LeistungenId = B.LeistungenId"
                mySQLst = mySQLst & "  Where A.FakturenNummer = " & sFakNr

                Try
                    myCmd.Connection = myConn
                    myCmd.CommandText = mySQLst
                    Dim myReader As SqlClient.SqlDataReader = myCmd.ExecuteReader()

                    Dim AnzRap As Integer = 0
                    ' Each array grows by one slot after every row, so one unused slot always
                    ' remains at the end and UBound equals the row count. Example: 3 rapports give
                    ' UBound 3, and the loop below runs k = 0 to 2. With no rapports UBound is 0
                    ' and the loop does not run.
                    ReDim Preserve ArrRapporteId(0)
                    ReDim Preserve ArrLeistungenCode(0)
                    While myReader.Read()
                        ArrRapporteId(AnzRap) = myReader("RapporteId")
                        ArrLeistungenCode(AnzRap) = myReader("LeistungenCode")

                        AnzRap = AnzRap + 1
                        ReDim Preserve ArrRapporteId(AnzRap)
                        ReDim Preserve ArrLeistungenCode(AnzRap)
                    End While

                    myReader.Close()
                    myCmd.Dispose()
                Catch ex As Exception
                    MsgBox("Fehler beim Lesen der RapporteId: " & ex.Message)
                    Exit Sub
                End Try

                Dim strDeleteQu As String = ""
                Dim strDeleteAnhangQu As String = ""
                Dim strUpdateQu As String = ""
                Dim boLeistung As Boolean = True
                ' Despite their names, intDruck holds the RapporteId and intFakNr holds the
                ' LeistungenCode of the current rapport.
                For k = 0 To UBound(ArrRapporteId) - 1
                    intDruck = ArrRapporteId(k)
                    intFakNr = ArrLeistungenCode(k)

                    'lösch Flag
                    If cbZuAbDel.Checked = True And (intFakNr = 700100 Or intFakNr = 700200) Then
                        strDeleteQu = "Delete From mRapporte where RapporteId = " & intDruck & " "
                        boLeistung = False
                    End If
                    If cbSpeDel.Checked = True And (intFakNr = 700000) Then
                        strDeleteQu = "Delete From mRapporte where RapporteId = " & intDruck & " "
                        boLeistung = False
                    End If
                    If cbRabSkoDel.Checked = True And (intFakNr = 700300 Or intFakNr = 700400) Then
                        strDeleteQu = "Delete From mRapporte where RapporteId = " & intDruck & " "
                        boLeistung = False
                    End If

                    ' Before a rapport row is deleted, its attachment is removed. AnhangDatenLesen
                    ' is keyed here by RapporteId and "R". A result of three characters or fewer
                    ' is taken as "no attachment"; otherwise it is split on ";" and the second
                    ' field is the AnhangDatenId.
                    If boLeistung = False Then
                        'PDF-Löschen
                        intAnhangId = 0
                        strZeit = ModuleTools.AnhangDatenLesen(intDruck, "R")
                        If strZeit.Trim.Length > 3 Then
                            myArr = Split(strZeit, ";")
                            If myArr.Length > 0 Then
                                intAnhangId = CInt(myArr(1))

                            End If
                        End If

                        If intAnhangId > 0 Then
                            ' Both DELETE statements go in one batch, separated by a space: the
                            ' mAnhang rows first, then the mAnhangDaten row with the same id.
                            strDeleteAnhangQu = "DELETE FROM mAnhang Where AnhangDatenId = " & intAnhangId & " "
                            strDeleteAnhangQu = strDeleteAnhangQu & "DELETE FROM mAnhangDaten Where AnhangDatenId = " & intAnhangId

                            Try
                                myCmd.Connection = myConn
                                myCmd.CommandText = strDeleteAnhangQu
                                myCmd.ExecuteNonQuery()
                                myCmd.Dispose()
                            Catch ex As Exception
                                MsgBox("Fehler beim Löschen des Anhngs der Rechnung: " & ex.Message)
                                mErrRE = True
                                Exit Sub
                            End Try
                        End If
                        '----------------------------------------------------------------

                        Try
                            myCmd.Connection = myConn
                            myCmd.CommandText = strDeleteQu
                            myCmd.ExecuteNonQuery()
                            myCmd.Dispose()

                        Catch ex As Exception
                            MsgBox("Fehler beim Löschen der Leistung: " & ex.Message)
                            mErrZA = True
                            Exit Sub
                        End Try
                        ' Resetting the flag makes the next rapport default to the reset path
                        ' again. strDeleteQu keeps its old text but is only run after a new match
                        ' sets it.
                        boLeistung = True
                    Else
                        'update-satement
                        If sFakturenArt = "2" Then
                            strUpdateQu = " Update mRapporte set " & " LeistungenFlag = '1' , FakturenArt = '0' , FakturenNummer = null, " & "FakturenDatum = null, mwstid = null, WaehrungFaktor = null ,Anzahl = -1 * Anzahl " & " where RapporteId = " & intDruck
                        Else
                            strUpdateQu = " Update mRapporte set " & " LeistungenFlag = '1' , FakturenArt = '0' , FakturenNummer = null" & ", FakturenDatum = null, mwstid = null, WaehrungFaktor = null where RapporteId = " & intDruck

                        End If

                        Try
                            myCmd.Connection = myConn
                            myCmd.CommandText = strUpdateQu
                            myCmd.ExecuteNonQuery()
                            myCmd.Dispose()
                        Catch ex As Exception
                            MsgBox("Fehler beim Zurücksetzen der Leistung: " & ex.Message)
                            mErrZA = True
                            Exit Sub
                        End Try

                    End If
                Next

                'PDF-Löschen
                intAnhangId = 0
                ' The invoice's own attachment is looked up by invoice number and "F", unlike the
                ' rapport attachments above, which use RapporteId and "R"; the result is parsed
                ' the same way.
                strZeit = ModuleTools.AnhangDatenLesen(sFakNr, "F")
                If strZeit.Trim.Length > 3 Then
                    myArr = Split(strZeit, ";")
                    If myArr.Length > 0 Then
                        intAnhangId = CInt(myArr(1))

                    End If
                End If

                If intAnhangId > 0 Then
                    strDeleteAnhangQu = "DELETE FROM mAnhang Where AnhangDatenId = " & intAnhangId & " "
                    strDeleteAnhangQu = strDeleteAnhangQu & "DELETE FROM mAnhangDaten Where AnhangDatenId = " & intAnhangId

                    Try
                        myCmd.Connection = myConn
                        myCmd.CommandText = strDeleteAnhangQu
                        myCmd.ExecuteNonQuery()
                        myCmd.Dispose()
                    Catch ex As Exception
                        MsgBox("Fehler beim Löschen des Anhngs der Rechnung: " & ex.Message)
                        mErrRE = True
                        Exit Sub
                    End Try
                End If
                '----------------------------------------------------------------

                'Faktura löschen
                strDeleteQu = "Delete from mRechnung where FakturenNummer = " & sFakNr
                Try
                    myCmd.Connection = myConn
                    myCmd.CommandText = strDeleteQu
                    myCmd.ExecuteNonQuery()
                    myCmd.Dispose()
                Catch ex As Exception
                    MsgBox("Fehler beim Löschen der Rechnung: " & ex.Message)
                    mErrRE = True
                    Exit Sub
                End Try
                '--------------------------------------------------------------------------------------
                If mErrZA = False And mErrRE = False Then
                    If UBound(ArrRapporteId) > 1 Then
                        MsgBox("Faktura wurde erfolgreich zurückgestellt!", vbOKOnly + vbInformation, "SIEMI")
                    Else
                        MsgBox("Fakturen wurden erfolgreich zurückgestellt!", vbOKOnly + vbInformation, "SIEMI")
                    End If
                End If
                'Ordner-Files der Faktura löschen
                If cbDelRechnung.Checked = True Then
                    Dim strDelPdf As String ' enthält gesamten Pfad der PDF-Datei
                    Dim strBez As String
                    Dim strFakNr As String = CStr(sFakNr)

                    '......Stichworte..............................................
                    strBez = "RE"
                    strDelPdf = gstrHauptPfad & strAdrCode & "\Fakturen\" & strBez & strFakNr & ".doc"
                    If System.IO.File.Exists(strDelPdf) Then
                        Try
                            System.IO.File.Delete(strDelPdf)
                        Catch ex As Exception
                            MsgBox("Die Datei " & strDelPdf & " ist geöffnet und kann nicht überschrieben werden!", vbOKOnly + vbExclamation, "SIEMI")
                        End Try

                    End If
                    strDelPdf = gstrHauptPfad & strAdrCode & "\Fakturen\" & strBez & strFakNr & ".docx"
                    If System.IO.File.Exists(strDelPdf) Then
                        Try
                            System.IO.File.Delete(strDelPdf)
                        Catch ex As Exception
                            MsgBox("Die Datei " & strDelPdf & " ist geöffnet und kann nicht überschrieben werden!", vbOKOnly + vbExclamation, "SIEMI")
                        End Try

                    End If
                    strBez = "MA"
                    strDelPdf = gstrHauptPfad & strAdrCode & "\Fakturen\" & strBez & strFakNr & ".doc"
                    If System.IO.File.Exists(strDelPdf) Then
                        Try
                            System.IO.File.Delete(strDelPdf)
                        Catch ex As Exception
                            MsgBox("Die Datei " & strDelPdf & " ist geöffnet und kann nicht überschrieben werden!", vbOKOnly + vbExclamation, "SIEMI")
                        End Try

                    End If
                    strDelPdf = gstrHauptPfad & strAdrCode & "\Fakturen\" & strBez & strFakNr & ".docx"
                    If System.IO.File.Exists(strDelPdf) Then
                        Try
                            System.IO.File.Delete(strDelPdf)
                        Catch ex As Exception
                            MsgBox("Die Datei " & strDelPdf & " ist geöffnet und kann nicht überschrieben werden!", vbOKOnly + vbExclamation, "SIEMI")
                        End Try

                    End If
                    strBez = "RE"
                    strDelPdf = gstrHauptPfad & strAdrCode & "\Fakturen\" & strBez & strFakNr & ".pdf"
                    If System.IO.File.Exists(strDelPdf) Then
                        Try
                            System.IO.File.Delete(strDelPdf)
                        Catch ex As Exception
                            MsgBox("Die Datei " & strDelPdf & " ist geöffnet und kann nicht überschrieben werden!", vbOKOnly + vbExclamation, "SIEMI")
                        End Try

                    End If
                    strBez = "PDF"
                    strDelPdf = gstrHauptPfad & strAdrCode & "\Fakturen\" & strBez & strFakNr & ".docx"
                    If System.IO.File.Exists(strDelPdf) Then
                        Try
                            System.IO.File.Delete(strDelPdf)
                        Catch ex As Exception
                            MsgBox("Die Datei " & strDelPdf & " ist geöffnet und kann nicht überschrieben werden!", vbOKOnly + vbExclamation, "SIEMI")
                        End Try

                    End If
                    strBez = "PDF"
                    strDelPdf = gstrHauptPfad & strAdrCode & "\Fakturen\" & strBez & strFakNr & ".pdf"
                    If System.IO.File.Exists(strDelPdf) Then
                        Try
                            System.IO.File.Delete(strDelPdf)
                        Catch ex As Exception
                            MsgBox("Die Datei " & strDelPdf & " ist geöffnet und kann nicht überschrieben werden!", vbOKOnly + vbExclamation, "SIEMI")
                        End Try

                    End If

                    ' strBez is still "PDF" here, so this path ends in PDF plus the number plus
                    ' ES.pdf.
                    strDelPdf = gstrHauptPfad & strAdrCode & "\Fakturen\" & strBez & strFakNr & "ES.pdf"
                    If System.IO.File.Exists(strDelPdf) Then
                        Try
                            System.IO.File.Delete(strDelPdf)
                        Catch ex As Exception
                            MsgBox("Die Datei " & strDelPdf & " ist geöffnet und kann nicht überschrieben werden!", vbOKOnly + vbExclamation, "SIEMI")
                        End Try

                    End If


                End If

                ' Refilling the list removes the reverted number and preselects the newest
                ' remaining invoice; PopulateFakNr opens its own connection.
                PopulateFakNr()
                End Using
            ElseIf myDatabase = "Pervasive" Then

            End If
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' cmbProjekteCode_SelectionChanged below handles the same SelectionChanged event, so both run
    ''' on one project code change.
    ''' </summary>
    Private Sub cmbProjekteCode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbProjekteCode.SelectionChanged
        PopulateFakNr()
        ProjektAnzeigen()
        FakturenDatumAnzeigen()
    End Sub

    ''' <summary>
    ''' ProjektAnzeigen must run before FakturenDatumAnzeigen, because the latter decides from
    ''' lblProjekt whether the invoice was found.
    ''' </summary>
    Private Sub cmbFakNr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFakNr.SelectionChanged
        ProjektAnzeigen()
        FakturenDatumAnzeigen()
    End Sub

    ''' <summary>
    ''' Shows the project code of the chosen invoice in lblProjekt. With an empty text it first
    ''' selects the newest invoice at index 1, or returns if the list holds only the blank entry.
    ''' lblProjekt is cleared before the lookup, so an empty label afterwards means the number has
    ''' no invoice within gFirma.
    ''' </summary>
    Private Sub ProjektAnzeigen()
        Dim mySQLst As String
        Dim myFakNr As Integer

        If cmbFakNr.Text.Trim.Length = 0 Then
            If cmbFakNr.Items.Count > 1 Then
                cmbFakNr.SelectedIndex = 1
                myFakNr = CInt(cmbFakNr.Text.Trim)
                lblProjekt.Text = ""
            Else
                cmbFakNr.SelectedIndex = 0
                cmbFakNr.Text = ""
                myFakNr = 0
                lblProjekt.Text = ""
                Exit Sub
            End If
        Else
            myFakNr = CInt(cmbFakNr.Text.Trim)
            lblProjekt.Text = ""
        End If

        If myDatabase = "MSSQL" Then
            Dim myConn As New SqlClient.SqlConnection
            Dim myCmd1 As New SqlClient.SqlCommand
            Dim myCmd2 As New SqlClient.SqlCommand

            mySQLst = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteId, mProjekte.ProjekteCode "
            mySQLst = mySQLst & " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            mySQLst = mySQLst & " mProjekte.FirmaId=" & gFirma
            ' The invoice number is limited to the current company through the join with
            ' mProjekte.
            mySQLst = mySQLst & " AND mRechnung.FakturenNummer = " & myFakNr

            myConn.ConnectionString = myConnectionString
            myConn.Open()

            Try
                myCmd1.Connection = myConn
                myCmd1.CommandText = mySQLst
                Dim myReader1 As SqlClient.SqlDataReader = myCmd1.ExecuteReader()
                While myReader1.Read()
                    If Not myReader1.IsDBNull(2) Then
                        lblProjekt.Text = myReader1.GetString(2)
                        Exit While
                    End If
                End While

                myReader1.Close()

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            myConn.Close()

            ' An invoice not found for this company clears the text, which then makes
            ' FakturenDatumAnzeigen return early.
            If lblProjekt.Text.Trim.Length = 0 Then
                cmbFakNr.Text = ""
                Exit Sub
            End If
        ElseIf myDatabase = "Pervasive" Then


        End If

    End Sub

    ''' <summary>
    ''' Shows the date of the chosen invoice in lblDatum, taken from the first of its rows with
    ''' FakturenArt 1 or 2 that has a non-null date. With an empty text the label is cleared and
    ''' nothing is queried. The "not found" message depends on lblProjekt, so ProjektAnzeigen has to
    ''' run first.
    ''' </summary>
    Private Sub FakturenDatumAnzeigen()

        Dim mySQLst As String
        Dim myFakNr As Integer

        If cmbFakNr.Text.Trim.Length = 0 Then
            cmbFakNr.Text = ""
            myFakNr = 0
            lblDatum.Text = ""
            Exit Sub

        Else
            myFakNr = CInt(cmbFakNr.Text.Trim)
            lblDatum.Text = ""

        End If

        If myDatabase = "MSSQL" Then

            Dim myConn1 As New SqlClient.SqlConnection
            Dim myCmd1 As New SqlClient.SqlCommand
            Dim myCmd2 As New SqlClient.SqlCommand

            mySQLst = "SELECT mRechnung.FakturenNummer, mRechnung.FakturenDatum "
            mySQLst = mySQLst & " FROM mRechnung Where "
            mySQLst = mySQLst & " mRechnung.FakturenNummer = " & myFakNr
            ' Rows with any other FakturenArt are ignored, so an invoice made only of such rows
            ' leaves lblDatum empty.
            mySQLst = mySQLst & " AND (mRechnung.FakturenArt = 1 or mRechnung.FakturenArt=2)"


            myConn1.ConnectionString = myConnectionString
            myConn1.Open()

            Try
                myCmd1.Connection = myConn1
                myCmd1.CommandText = mySQLst
                Dim myReader1 As SqlClient.SqlDataReader = myCmd1.ExecuteReader()
                While myReader1.Read()
                    If Not myReader1.IsDBNull(1) Then
                        ' The DateTime is converted implicitly to text in the current culture's
                        ' format.
                        lblDatum.Text = myReader1.GetDateTime(1)
                        Exit While
                    End If
                End While

                myReader1.Close()

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try

            myConn1.Close()

            If lblProjekt.Text.Trim.Length = 0 Then
                MsgBox("Keine Faktura-Nr. " & cmbFakNr.Text & " gefunden!", MsgBoxStyle.Information)
                cmbFakNr.Text = ""
                Exit Sub
            End If

        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub
    ''' <summary>
    ''' Syncing only while the combo has focus keeps the two combos from updating each other in a
    ''' loop: setting the other combo's SelectedItem raises its SelectionChanged, but that combo is
    ''' not focused, so it does not sync back.
    ''' </summary>
    Private Sub cmbProjekteCode_SelectionChanged(sender As Object, e As EventArgs) Handles cmbProjekteCode.SelectionChanged
        If cmbProjekteCode.Focused Then
            setProjekteNummerItem()
        End If
    End Sub

    Private Sub cmbProjekteNummer_SelectionChanged(sender As Object, e As EventArgs) Handles cmbProjekteNummer.SelectionChanged
        If cmbProjekteNummer.Focused Then
            setProjekteCodeItem()
        End If
    End Sub

    ''' <summary>
    ''' Deleting the project code text deselects both combos, so neither keeps a stale project.
    ''' </summary>
    Private Sub cmbProjekteCode_ValueChanged(sender As Object, e As EventArgs) Handles cmbProjekteCode.ValueChanged
        If cmbProjekteCode.Text.Trim.Length = 0 Then
            cmbProjekteCode.SelectedIndex = -1
            cmbProjekteNummer.SelectedIndex = -1
        End If
    End Sub

    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.AfterEnterEditMode, cmbProjekteCode.AfterEnterEditMode, cmbFakNr.AfterEnterEditMode

        ' selectAll is called late-bound on the sender, so the whole text of any of the three
        ' combos is selected when editing starts.
        sender.selectAll()
    End Sub
    ''' <summary>
    ''' With an empty code, the invoice index is remembered, the number is cleared, the list is
    ''' refilled unfiltered and the same index is selected again, which may now hold a different
    ''' invoice number. With unknown text, the user gets an error and focus stays in the combo
    ''' without a refill. With a valid code, the text takes the item's display text and the number
    ''' combo follows it.
    ''' </summary>
    Private Sub cmbProjekteCode_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.Leave
        Dim mySel As Integer = 0
        If cmbProjekteCode.Text = "" Then
            mySel = cmbFakNr.SelectedIndex
            cmbProjekteNummer.Text = ""
        Else
            ' if the item no longer exist, show an error message.
            If cmbProjekteCode.SelectedIndex < 0 Then
                MsgBox(gProjektBezeichnungEZ & " nicht vorhanden!", vbOKOnly + vbCritical, "SIEMI")
                cmbProjekteCode.Focus()
                Return
            End If
            cmbProjekteCode.Text = cmbProjekteCode.Items.Item(cmbProjekteCode.SelectedIndex).DisplayText
            cmbProjekteCode.Refresh()

            setProjekteNummerItem()
        End If

        PopulateFakNr()
        ' mySel is only set when the code was empty, so after choosing a project the newest
        ' invoice preselected by PopulateFakNr stays selected.
        If mySel > 0 Then
            cmbFakNr.SelectedIndex = mySel
        End If

    End Sub
    ''' <summary>
    ''' Mirrors cmbProjekteCode_Leave for the project number combo: keep the index when emptied,
    ''' report unknown numbers, otherwise normalise the text and sync the code combo before
    ''' refilling the invoice list.
    ''' </summary>
    Private Sub cmbProjekteNummer_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.Leave
        Dim mySel As Integer = 0

        If cmbProjekteNummer.Text = "" Then
            mySel = cmbFakNr.SelectedIndex

            cmbProjekteCode.Text = ""
        Else
            ' if the item no longer exist, show an error message.
            If cmbProjekteNummer.SelectedIndex < 0 Then
                MsgBox(gProjektBezeichnungEW & "-Nr. nicht vorhanden!", vbOKOnly + vbCritical, "SIEMI")
                cmbProjekteNummer.Focus()
                Return
            End If
            cmbProjekteNummer.Text = cmbProjekteNummer.Items.Item(cmbProjekteNummer.SelectedIndex).DisplayText
            cmbProjekteNummer.Refresh()
            setProjekteCodeItem()
        End If

        PopulateFakNr()
        If mySel > 0 Then
            cmbFakNr.SelectedIndex = mySel
        End If
    End Sub

    ''' <summary>
    ''' On leaving the invoice combo, empty or unknown text is reset to the blank entry, and
    ''' ProjektAnzeigen then moves to the newest invoice. Example: with items "", "1050", "1049",
    ''' index 0 is selected, ProjektAnzeigen sees an empty text and selects index 1, so "1050" is
    ''' shown with its project and date. Valid text is normalised to the item's display text.
    ''' </summary>
    Private Sub cmbFakNr_LostFocus(sender As Object, e As EventArgs) Handles cmbFakNr.Leave
        If cmbFakNr.Text = "" Then
            If cmbFakNr.Items.Count > 0 Then
                MsgBox("Bitte Faktura-Nr. wählen!", vbOKOnly + vbCritical, "SIEMI")
                cmbFakNr.SelectedIndex = 0
                ProjektAnzeigen()
                FakturenDatumAnzeigen()
            End If
        ElseIf cmbFakNr.SelectedIndex < 0 Then
            MsgBox("Faktura-Nr. nicht vorhanden!", vbOKOnly + vbCritical, "SIEMI")
            If cmbFakNr.Items.Count > 0 Then
                cmbFakNr.SelectedIndex = 0
                ProjektAnzeigen()
                FakturenDatumAnzeigen()
            End If
        Else
            cmbFakNr.Text = cmbFakNr.Items.Item(cmbFakNr.SelectedIndex).DisplayText
            cmbFakNr.Refresh()
            ProjektAnzeigen()
            FakturenDatumAnzeigen()
        End If
    End Sub

    '
    ' set the UltraComboEditor's SelectedItem to the Item which has the same DataValue as that of the selected Item in other UltraComboEditor control
    Private Sub setProjekteCodeItem()
        ' Searches the code combo for the item with the same DataValue as the selected project
        ' number and selects it. The loop only stops on a match, so such an item must exist; both
        ' combos being bound to DsProjekte1 provides it.
        If Not IsNothing(cmbProjekteNummer.SelectedItem) AndAlso IsNumeric(cmbProjekteNummer.SelectedItem.DataValue) Then
            Dim dataValue As Integer = CInt(cmbProjekteNummer.SelectedItem.DataValue)
            Dim i As Integer = 0
            Do Until cmbProjekteCode.Items.Item(i).DataValue = dataValue
                i += 1
            Loop
            cmbProjekteCode.SelectedItem = cmbProjekteCode.Items.Item(i)
        End If
    End Sub
    Private Sub setProjekteNummerItem()
        ' Same search in the other direction: finds the project number item whose DataValue equals
        ' the selected code's DataValue and selects it; again a matching item must exist.
        If Not IsNothing(cmbProjekteCode.SelectedItem) AndAlso IsNumeric(cmbProjekteCode.SelectedItem.DataValue) Then
            Dim dataValue As Integer = CInt(cmbProjekteCode.SelectedItem.DataValue)
            Dim i As Integer = 0
            Do Until cmbProjekteNummer.Items.Item(i).DataValue = dataValue
                i += 1
            Loop
            cmbProjekteNummer.SelectedItem = cmbProjekteNummer.Items.Item(i)
        End If
    End Sub
End Class
