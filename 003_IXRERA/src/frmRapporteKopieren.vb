' Copies rows of mRapporte that belong to one Mitarbeiter and report number over to another
' Mitarbeiter and report number, and can remove the source rows afterwards. On load, both
' Mitarbeiter combos are filled from mMitarbeiter for the current firm and the source number is
' pre-filled. On OK, DatenUeberpruefung validates the inputs and asks to confirm any deletion.
' Then the matching source Ids are collected, and each row is read, re-dated into the chosen year
' plus a day offset, inserted under the target Mitarbeiter, number and FakturenArt, and its
' attachments are copied or moved. If the delete box is checked, one DELETE after the loop removes
' the copied source rows, and the remaining handlers manage text selection using the TabIndex of
' the control last left.
Imports System.Data.SqlClient
Public Class frmRapporteKopieren
    ''' <summary>
    ''' Class-level query text used by PopulateMitarbeiter; btnOK_Click declares a local of the same
    ''' name, which shadows this field there.
    ''' </summary>
    Dim SqlString As String
    ''' <summary>
    ''' TabIndex of the control that last lost focus, written by the Leave handlers and read by
    ''' on_MouseClick to decide whether a click should select the whole content.
    ''' </summary>
    Private intLastField As Integer

    Private Sub frmRapporteKopieren_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The combos must be filled first, because the source report number below is looked up
        ' from cmbVonMit.Text, which PopulateMitarbeiter sets to gKurzz.
        Call PopulateMitarbeiter()

        ' Pre-fills the source number through RapporteNrLesen with the codes "0" and "1", the same
        ' pair the OK handler matches when neither the "8" nor the "9" source radio button is
        ' checked.
        uneVonRapNr.Value = RapporteNrLesen(cmbVonMit.Text, "0"c, "1"c)
        ' The target number starts at 0, which DatenUeberpruefung rejects, so it must be entered
        ' before OK succeeds; the year defaults to the current year and the day offset to 0, which
        ' keeps day and month of each copied row.
        uneNachRapNr.Value = 0
        uneJahr.Value = Year(Today)
        uneTage.Value = 0

    End Sub

    ''' <summary>
    ''' Fills both Mitarbeiter combos with the same sorted Kurzzeichen list of the current firm
    ''' (gFirma) and preselects gKurzz in both. Only the MSSQL branch queries; for any other
    ''' myDatabase value the lists stay as they are and only the texts are set.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        Dim sqlconn As New SqlClient.SqlConnection
        Dim sqlArtComm As New SqlClient.SqlCommand
        Dim sqlDatRead As SqlClient.SqlDataReader

        If myDatabase = "MSSQL" Then

            SqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = @FirmaId"
            SqlString &= " ORDER BY Kurzzeichen"
            sqlconn.ConnectionString = myConnectionString
            sqlconn.Open()

            Try
                sqlArtComm.Connection = sqlconn
                sqlArtComm.CommandText = SqlString
                sqlArtComm.Parameters.AddWithValue("@FirmaId", gFirma)
                sqlDatRead = sqlArtComm.ExecuteReader
                ' Both lists are cleared before the loop, so a repeated call does not add
                ' duplicates.
                cmbVonMit.Items.Clear()
                cmbNachMit.Items.Clear()
                Do While sqlDatRead.Read
                    ' With gEigeneDaten set, only a Kurzzeichen equal to gKurzz after trimming is
                    ' offered, so both combos then hold just the current user's entry; the
                    ' untrimmed stored value is what gets added.
                    If gEigeneDaten Then
                        If sqlDatRead.GetString(0).Trim = gKurzz Then
                            cmbVonMit.Items.Add(sqlDatRead.GetString(0))
                            cmbNachMit.Items.Add(sqlDatRead.GetString(0))
                        End If

                    Else
                        cmbVonMit.Items.Add(sqlDatRead.GetString(0))
                        cmbNachMit.Items.Add(sqlDatRead.GetString(0))
                    End If
                Loop
                sqlDatRead.Close()
            Catch ex As Exception
                ' A failed read is reported and the combos keep whatever items were added so far;
                ' the connection is still closed below.
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            sqlconn.Close()

        ElseIf myDatabase = "Pervasive" Then

        End If

        ' Both combos start on the current user's Kurzzeichen, whichever branch ran.
        cmbVonMit.Text = gKurzz
        cmbNachMit.Text = gKurzz
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Copies every matching source row one at a time. It does nothing unless DatenUeberpruefung
    ''' passes, and it closes the form at the end of a full run, also when no row matched.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim SqlString As String

        Dim VonKurz As Char
        Dim VonFaktArt As Char
        Dim NachFaktArt As Char

        Dim VonMitId As Integer
        Dim NachMitId As Integer
        Dim NachTage As Integer
        Dim RapporteId As Integer
        Dim intRapCounter As Integer
        Dim strListe As String
        Dim strRap() As Integer

        Dim strDatum As String
        Dim dtDate As Date
        Dim intProjektId As Integer
        Dim intLeistungenId As Integer
        Dim intWaehrungId As Integer
        Dim dblAnsatzBetrag As Double
        Dim dblLeistungenFaktor As Double
        Dim dblAnzahl As Double
        Dim dblAnzahlFW As Double
        Dim dblWaehrungFaktor As Double
        Dim strJahr As String
        Dim strKommentar As String
        Dim strZeitIn As String
        Dim strZeitOut As String

        Dim intAnsatzNr As Integer
        Dim charLeistungenFlag As Char
        Dim X1 As Integer
        Dim strDauDatenDatei As String

        Dim sqlconn As New SqlClient.SqlConnection
        Dim sqlleiscomm As New SqlClient.SqlCommand
        Dim sqlleisread As SqlClient.SqlDataReader
        Dim SqlString1 As String
        Dim sqlDataReadAnhang As SqlClient.SqlDataReader

        Dim SqlInsertString As String
        Dim DatExistResult As Boolean
        Dim Sql As String
        Dim strTime As String
        Dim intNewRapId As Integer
        Dim dblProAnzahl As Double
        Dim dblRabatt As Double

        If DatenUeberpruefung() Then
            Dim intResult As Integer

            Cursor.Current = Cursors.AppStarting

            ' strRap collects the source RapporteIds; it starts with one zero slot and grows one
            ' slot ahead of intRapCounter, so only indexes 0 to intRapCounter - 1 hold Ids.
            ReDim strRap(0)
            strRap(0) = 0

            ' Captured once, so every row inserted in this run carries the same UpdatedDate.
            strTime = System.DateTime.Now

            ' Maps the radio buttons to FakturenArt codes: the source query matches VonKurz or
            ' VonFaktArt, so the "8" and "9" choices match one code, while the default choice
            ' matches both "0" and "1". NachFaktArt is the single code written into every copy.
            If rbVonAufgaben.Checked Then
                VonKurz = "8"
                VonFaktArt = "8"
            ElseIf rbVonBudget.Checked Then
                VonKurz = "9"
                VonFaktArt = "9"
            Else
                VonKurz = "0"
                VonFaktArt = "1"
            End If
            If rbNachAufgaben.Checked Then
                NachFaktArt = "8"
            ElseIf rbNachBudget.Checked Then
                NachFaktArt = "9"
            Else
                NachFaktArt = "0"
            End If
            If myDatabase = "MSSQL" Then

                sqlconn.ConnectionString = myConnectionString
                sqlconn.Open()

                ' Both Ids come from the Kurzzeichen in the combos; DatenUeberpruefung has already
                ' checked that each resolves to at least 1.
                VonMitId = MitarbeiterIdLesen(cmbVonMit.Text)
                NachMitId = MitarbeiterIdLesen(cmbNachMit.Text)

                ' Selects the source Ids ordered by RapporteDatum, so the copies are inserted in
                ' date order. The Mitarbeiter and the number go in as parameters, with the number
                ' passed as text, while the two codes are digits taken from the branch above.
                SqlString = "SELECT RapporteId FROM mRapporte " & _
                            " WHERE MitarbeiterId = @VonMitId" & _
                            " AND mRapporte.RapporteNummer = @VonRapNr" & _
                            " AND (mRapporte.FakturenArt = " & VonKurz & " or mRapporte.FakturenArt = " & VonFaktArt & ")" & _
                            " ORDER BY RapporteDatum"

                sqlleiscomm.Connection = sqlconn
                sqlleiscomm.CommandText = SqlString
                sqlleiscomm.Parameters.AddWithValue("@VonMitId", VonMitId)
                sqlleiscomm.Parameters.AddWithValue("@VonRapNr", CStr(uneVonRapNr.Value))
                intRapCounter = 0
                strListe = ""
                ' A read error is reported and ends the loop; any Ids collected up to that point
                ' are still copied.
                sqlleisread = sqlleiscomm.ExecuteReader
                Try
                    Do While sqlleisread.Read
                        If Not sqlleisread.IsDBNull(0) Then
                            ' Example: after Ids 12 and 15, the array has three slots (12, 15, 0),
                            ' intRapCounter is 2 and strListe is "12,15," until the trailing comma
                            ' is cut below.
                            ReDim Preserve strRap(0 To intRapCounter + 1)
                            strRap(intRapCounter) = sqlleisread.GetValue(0)
                            strListe &= CStr(sqlleisread.GetValue(0)) & ","
                            intRapCounter += 1
                        End If
                    Loop

                    ' Drops the trailing comma so that strListe can go straight into the IN clause
                    ' of the later DELETE.
                    If strListe.Trim.Length > 0 Then
                        strListe = Strings.Left(strListe, strListe.Length - 1)
                    End If

                Catch ex As Exception
                    MsgBox("Fehler beim Lesen der Leistungen (RapporteId): " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
                sqlleisread.Close()

                sqlleiscomm.Dispose()

                ' With no matching Id, nothing is written and only the message in the Else branch
                ' appears.
                If intRapCounter > 0 Then
                    For X1 = 0 To intRapCounter - 1

                        SqlString = "SELECT RapporteDatum, ProjekteId, AnsatzNummer, AnsatzBetrag, LeistungenId, LeistungenFlag," &
                                    " LeistungenFaktor, Jahr, Anzahl, AnzahlFW, WaehrungId, WaehrungFaktor, Kommentar, ZeitIn, ZeitOut, MWSTId, FakturenArt, MitarbeiterId, ProAnzahl, Rabatt " &
                                    " FROM mRapporte " &
                                    " WHERE RapporteId = @RapporteId"


                        sqlleiscomm.Connection = sqlconn
                        sqlleiscomm.CommandText = SqlString
                        ' The same command object is reused for every query in the loop, so the
                        ' parameters left from the previous query are cleared first.
                        sqlleiscomm.Parameters.Clear()
                        sqlleiscomm.Parameters.AddWithValue("@RapporteId", strRap(X1))

                        sqlleisread = sqlleiscomm.ExecuteReader
                        ' The text columns are reset for each Id; the other values are overwritten
                        ' when the row is read.
                        strJahr = ""
                        strKommentar = ""
                        strZeitIn = ""
                        strZeitOut = ""
                        Try

                            Do While sqlleisread.Read()

                                ' Null columns get defaults instead: today's date, AnsatzNummer 1,
                                ' LeistungenFlag "1", zero for numbers and an empty string for
                                ' text. One row is expected per Id; if more came back, the last
                                ' one would win.
                                If sqlleisread.IsDBNull(0) Then
                                    dtDate = Today
                                Else
                                    dtDate = sqlleisread.GetDateTime(0)
                                End If
                                If sqlleisread.IsDBNull(1) Then
                                    intProjektId = 0
                                Else
                                    intProjektId = sqlleisread.GetInt32(1)
                                End If
                                If sqlleisread.IsDBNull(2) Then
                                    intAnsatzNr = 1
                                Else
                                    intAnsatzNr = sqlleisread.GetInt32(2)
                                End If
                                If sqlleisread.IsDBNull(3) Then
                                    dblAnsatzBetrag = 0.0
                                Else
                                    dblAnsatzBetrag = sqlleisread.GetDouble(3)
                                End If
                                If sqlleisread.IsDBNull(4) Then
                                    intLeistungenId = 0
                                Else
                                    intLeistungenId = sqlleisread.GetInt32(4)
                                End If
                                If sqlleisread.IsDBNull(5) Then
                                    charLeistungenFlag = "1"
                                Else
                                    charLeistungenFlag = sqlleisread.GetString(5)
                                End If
                                If sqlleisread.IsDBNull(6) Then
                                    dblLeistungenFaktor = 0.0
                                Else
                                    dblLeistungenFaktor = sqlleisread.GetDouble(6)
                                End If
                                If sqlleisread.IsDBNull(7) Then
                                    strJahr = ""
                                Else
                                    strJahr = sqlleisread.GetString(7)
                                End If
                                If sqlleisread.IsDBNull(8) Then
                                    dblAnzahl = 0.0
                                Else
                                    dblAnzahl = sqlleisread.GetDouble(8)
                                End If
                                If sqlleisread.IsDBNull(9) Then
                                    dblAnzahlFW = 0.0
                                Else
                                    dblAnzahlFW = sqlleisread.GetDouble(9)
                                End If
                                If sqlleisread.IsDBNull(10) Then
                                    intWaehrungId = 0
                                Else
                                    intWaehrungId = sqlleisread.GetInt32(10)
                                End If
                                If sqlleisread.IsDBNull(11) Then
                                    dblWaehrungFaktor = 0.0
                                Else
                                    dblWaehrungFaktor = sqlleisread.GetDouble(11)
                                End If
                                If sqlleisread.IsDBNull(12) Then
                                    strKommentar = ""
                                Else
                                    strKommentar = sqlleisread.GetString(12)
                                End If
                                If sqlleisread.IsDBNull(13) Then
                                    strZeitIn = ""
                                Else
                                    strZeitIn = sqlleisread.GetString(13)
                                End If
                                If sqlleisread.IsDBNull(14) Then
                                    strZeitOut = ""
                                Else
                                    strZeitOut = sqlleisread.GetString(14)
                                End If
                                If sqlleisread.IsDBNull(17) Then
                                Else
                                    sqlleisread.GetInt32(17)
                                End If
                                If sqlleisread.IsDBNull(18) Then
                                    dblProAnzahl = 0.0
                                Else
                                    dblProAnzahl = sqlleisread.GetDouble(18)
                                End If
                                If sqlleisread.IsDBNull(19) Then
                                    dblRabatt = 0.0
                                Else
                                    dblRabatt = sqlleisread.GetDouble(19)
                                End If
                            Loop

                        Catch ex As Exception
                            MsgBox("Fehler beim Lesen der Leistung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                        End Try
                        sqlleisread.Close()

                        ' Keeps the day and month of the source row, replaces its year with
                        ' uneJahr and then adds uneTage days. Example: day 14, month 3 and a year
                        ' field of 2024 give "14.3.2024", and an offset of 2 moves it to the 16th.
                        ' CDate parses the text under the current culture.
                        strDatum = DateAndTime.Day(dtDate) & "." & Month(dtDate) & "." & uneJahr.Value
                        Try
                            dtDate = CDate(strDatum)
                            NachTage = uneTage.Value
                            dtDate = dtDate.AddDays(NachTage)
                        Catch ex As Exception
                            MsgBox("Fehler beim Bestimmen des neuen Rapportdatums: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                            Return
                        End Try

                        SqlString = "Select AnhangDatenId,RapporteId from mAnhang where RapporteId = @RapporteId"

                        sqlleiscomm.Connection = sqlconn
                        sqlleiscomm.CommandText = SqlString
                        sqlleiscomm.Parameters.Clear()
                        sqlleiscomm.Parameters.AddWithValue("@RapporteId", strRap(X1))
                        sqlDataReadAnhang = sqlleiscomm.ExecuteReader
                        Do While sqlDataReadAnhang.Read()
                            If Not sqlDataReadAnhang.IsDBNull(0) Then
                                strDauDatenDatei = CStr(sqlDataReadAnhang.GetValue(0))
                            End If
                        Loop
                        sqlDataReadAnhang.Close()

                        ' A fresh command is used for each row, so the insert parameters never mix
                        ' with those of the reused read command.
                        Dim cmdInsert As New SqlClient.SqlCommand
                        SqlString = "Insert Into mRapporte (RapporteNummer,MitarbeiterId,RapporteDatum,ProjekteId,AnsatzNummer," &
                                            "AnsatzBetrag,LeistungenId,LeistungenFlag,LeistungenFaktor,Jahr,Anzahl,ProAnzahl,Rabatt,AnzahlFW,WaehrungId," &
                                            "WaehrungFaktor,Kommentar,ZeitIn,ZeitOut,FixSpesen,FakturenArt,SternFak,SessionId,Visum1,Visum2,Completed,UpdatedBy,UpdatedDate)"
                        SqlString &= " Values (@RapporteNummer,@MitarbeiterId,@RapporteDatum,@ProjekteId,@AnsatzNummer,@AnsatzBetrag,@LeistungenId,@LeistungenFlag,@LeistungenFaktor,@Jahr,@Anzahl,@ProAnzahl,@Rabatt,@AnzahlFW,@WaehrungId,@WaehrungFaktor,@Kommentar,@ZeitIn,@ZeitOut,@FixSpesen,@FakturenArt,@SternFak,@SessionId,@Visum1,@Visum2,@Completed,@UpdatedBy,@UpdatedDate) "

                        Try

                            cmdInsert.Connection = sqlconn
                            cmdInsert.CommandText = SqlString

                            With cmdInsert
                                ' The new row takes the target number and Mitarbeiter, the shifted
                                ' date and NachFaktArt; the other business values are copied from
                                ' the source row.
                                .Parameters.Add("@RapporteNummer", SqlDbType.VarChar, 8, "RapporteNummer").Value = uneNachRapNr.Value
                                .Parameters.Add("@MitarbeiterId", SqlDbType.Int, 8, "MitarbeiterId").Value = NachMitId
                                .Parameters.Add("@RapporteDatum", SqlDbType.DateTime, 0, "RapporteDatum").Value = dtDate
                                .Parameters.Add("@ProjekteId", SqlDbType.Int, 8, "ProjekteId").Value = intProjektId
                                .Parameters.Add("@AnsatzNummer", SqlDbType.Int, 0, "AnsatzNummer").Value = intAnsatzNr
                                .Parameters.Add("@AnsatzBetrag", SqlDbType.Float, 6, "AnsatzBetrag").Value = dblAnsatzBetrag
                                .Parameters.Add("@LeistungenId", SqlDbType.Int, 8, "intLeistungenId").Value = intLeistungenId
                                .Parameters.Add("@LeistungenFlag", SqlDbType.VarChar, 1, "LeistungenFlag").Value = charLeistungenFlag
                                .Parameters.Add("@LeistungenFaktor", SqlDbType.Float, 6, "LeistungenFaktor").Value = dblLeistungenFaktor
                                .Parameters.Add("@Jahr", SqlDbType.VarChar, 6, "Jahr").Value = strJahr
                                .Parameters.Add("@Anzahl", SqlDbType.Float, 6, "Anzahl").Value = dblAnzahl
                                .Parameters.Add("@ProAnzahl", SqlDbType.Float, 6, "ProAnzahl").Value = dblProAnzahl
                                .Parameters.Add("@Rabatt", SqlDbType.Float, 6, "Rabatt").Value = dblRabatt
                                .Parameters.Add("@AnzahlFW", SqlDbType.Float, 6, "AnzahlFW").Value = dblAnzahlFW
                                .Parameters.Add("@WaehrungId", SqlDbType.Int, 8, "WaehrungId").Value = intWaehrungId
                                .Parameters.Add("@WaehrungFaktor", SqlDbType.Float, 6, "WaehrungFaktor").Value = dblWaehrungFaktor
                                .Parameters.Add("@Kommentar", SqlDbType.VarChar, 3000, "RapporteNummer").Value = strKommentar
                                .Parameters.Add("@ZeitIn", SqlDbType.VarChar, 8, "ZeitIn").Value = strZeitIn
                                .Parameters.Add("@ZeitOut", SqlDbType.VarChar, 8, "ZeitOut").Value = strZeitOut
                                ' These columns are reset rather than copied: FixSpesen "0",
                                ' SternFak, Visum1 and Visum2 off, Completed on, an empty
                                ' SessionId, and gUserId with the run's timestamp as the updater.
                                .Parameters.Add("@FixSpesen", SqlDbType.VarChar, 1, "FixSpesen").Value = "0"
                                .Parameters.Add("@FakturenArt", SqlDbType.VarChar, 1, "FakturenArt").Value = NachFaktArt
                                .Parameters.Add("@SternFak", SqlDbType.Bit, 1, "SternFak").Value = 0
                                .Parameters.Add("@SessionId", SqlDbType.VarChar, 100, "SessionId").Value = ""
                                .Parameters.Add("@Visum1", SqlDbType.Bit, 1, "Visum1").Value = 0
                                .Parameters.Add("@Visum2", SqlDbType.Bit, 1, "Visum2").Value = 0
                                .Parameters.Add("@Completed", SqlDbType.Bit, 1, "Completed").Value = 1
                                .Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                                .Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strTime

                                .ExecuteNonQuery()
                            End With

                            ' The insert does not return the new Id, so the new row is found again
                            ' through RapporteIdLesen using the values just written.
                            intNewRapId = RapporteIdLesen(uneNachRapNr.Value, NachMitId, dtDate, intProjektId, intLeistungenId, dblAnzahl, strKommentar)
                            ' When the source is to be deleted, its attachments are moved to the
                            ' new row, and only if a new Id was found; otherwise they are copied,
                            ' whatever Id came back.
                            If cbRapVonDel.Checked Then
                                If intNewRapId > 0 Then
                                    AnhangVerschieben(strRap(X1), intNewRapId, "R")
                                End If
                            Else
                                AnhangKopieren(strRap(X1), intNewRapId, "R")
                            End If


                        Catch ex As Exception
                            ' Example of the replace below: with strListe "12,15" and a failure on
                            ' 15, ",12,15," becomes ",12,0," and then "12,0", so the DELETE can no
                            ' longer match 15.
                            MsgBox("Fehler beim Speichern der neuen Leistung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                            ' The uncopied source row stays: its Id in the delete list becomes 0.
                            strListe = Replace("," & strListe & ",", "," & strRap(X1) & ",", ",0,").Trim(","c)
                        End Try

                        sqlleisread.Close()
                        cmdInsert.Dispose()
                        sqlleiscomm.Dispose()

                    Next X1

                    ' Shown after the loop whenever at least one source Id was found.
                    Call MsgBox("Die Rapporte wurden erfolgreich kopiert!", MsgBoxStyle.Information, "SIEMI")

                    ' The delete runs only after every Id has been copied, and it removes only
                    ' copied rows whose FakturenArt equals VonKurz. With "Rapporte" as the source,
                    ' VonKurz is "0", so rows with FakturenArt "1" are copied but stay in place.
                    ' Example: Ids 12 (art 0) and 15 (art 1) are both copied, and only 12 is
                    ' deleted.
                    If cbRapVonDel.Checked Then
                        ' Runs once on the same open connection after all copies; a failure here
                        ' is reported, but the form still closes.
                        SqlString = "DELETE FROM mRapporte " &
                                    " WHERE RapporteId in (" & strListe & ")" &
                                    " AND  mRapporte.FakturenArt = '" & VonKurz & "'"

                        Try
                            sqlleiscomm.Connection = sqlconn
                            sqlleiscomm.CommandText = SqlString
                            sqlleiscomm.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox("Fehler beim Löschen der Leistungen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                        End Try
                        sqlleiscomm.Dispose()
                    End If
                Else
                    MsgBox("Keine Leistungen mit diesen Kriterien zum Kopieren vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                End If

                ' Closes the connection opened at the start of the MSSQL branch, after both the
                ' copy loop and the delete.
                sqlconn.Close()

            ElseIf myDatabase = "Pervasive" Then
            End If

            Cursor.Current = Cursors.Default

            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Checks the inputs in a fixed order and stops at the first failure, so at most one error
    ''' message appears. Both Kurzzeichen must be given, both report numbers must be at least 1, the
    ''' year at least 1900, and each Kurzzeichen must resolve to an Id of at least 1. Returns True
    ''' only when all of these pass and, if deletion is requested, the user answers Yes.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim mDatok As Boolean

        mDatok = True

        If cmbVonMit.Text.Trim.Length = 0 Then
            Call MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
            mDatok = False
        Else
            If cmbNachMit.Text.Trim.Length = 0 Then
                Call MsgBox("Bitte nach Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                mDatok = False
            Else
                If uneVonRapNr.Value < 1 Then
                    Call MsgBox("Von Rapport-Nr. nicht zugelassen!", MsgBoxStyle.Critical, "SIEMI")
                    mDatok = False
                Else
                    If uneNachRapNr.Value < 1 Then
                        Call MsgBox("Neue Rapport-Nr. nicht zugelassen!", MsgBoxStyle.Critical, "SIEMI")
                        mDatok = False
                    Else
                        If uneJahr.Value < 1900 Then
                            Call MsgBox("Bitte ein gültiges Jahr eingeben!", MsgBoxStyle.Critical, "SIEMI")
                            mDatok = False
                        Else
                            ' MitarbeiterIdLesen runs here and again in btnOK_Click, so each
                            ' Kurzzeichen is looked up twice on a successful OK.
                            If MitarbeiterIdLesen(cmbVonMit.Text) < 1 Then
                                Call MsgBox("Von Mitarbeiter nicht zugelassen!", MsgBoxStyle.Critical, "SIEMI")
                                mDatok = False
                            Else
                                If MitarbeiterIdLesen(cmbNachMit.Text) < 1 Then
                                    Call MsgBox("Nach Mitarbeiter nicht zugelassen!", MsgBoxStyle.Critical, "SIEMI")
                                    mDatok = False
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' The confirmation is asked only after every field check has passed; any answer other than
        ' Yes cancels the whole copy, not just the deletion.
        If mDatok And cbRapVonDel.Checked Then
            If MsgBox("Sollen alle Leistungen von " & cmbVonMit.Text & " der Rapport-Nr. " & uneVonRapNr.Value & " definitiv gelöscht werden?", MsgBoxStyle.YesNo, "SIEMI") <> MsgBoxResult.Yes Then
                mDatok = False
                MsgBox("Kopiervorgang abgebrochen!", MsgBoxStyle.Critical, "SIEMI")
            End If

        End If

        Return mDatok

    End Function

    ''' <summary>
    ''' Selects the whole content when one of the numeric fields gets focus, so typing replaces the
    ''' value; the call is late-bound on Object.
    ''' </summary>
    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneVonRapNr.Enter, uneNachRapNr.Enter, uneJahr.Enter, uneTage.Enter

        sender.selectall()

    End Sub

    ''' <summary>
    ''' Records which control was left; cmbVonMit and cmbNachMit also set this in their own Leave
    ''' handlers.
    ''' </summary>
    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.Leave, cmbNachMit.Leave, uneVonRapNr.Leave, uneNachRapNr.Leave, uneJahr.Leave, uneTage.Leave, cbRapVonDel.Leave

        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' An empty source entry is reported and the first list item is chosen. A typed Kurzzeichen
    ''' that matches no item is only reported and left as typed. A selected item rewrites the text
    ''' to its DisplayText.
    ''' </summary>
    Private Sub cmbVonMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.Leave
        If cmbVonMit.Text = "" Then
            If cmbVonMit.Items.Count > 0 Then
                MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonMit.SelectedIndex = 0
            End If
        Else
            If cmbVonMit.SelectedIndex < 0 Then
                MsgBox("Von Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonMit.Text = cmbVonMit.Items.Item(cmbVonMit.SelectedIndex).DisplayText
                cmbVonMit.Refresh()
            End If
        End If

        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' Works like cmbVonMit_Leave, except that an empty target entry falls back to the item
    ''' selected in cmbVonMit instead of the first one.
    ''' </summary>
    Private Sub cmbNachMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNachMit.Leave
        If cmbNachMit.Text = "" Then
            If cmbNachMit.Items.Count > 0 Then
                MsgBox("Bitte nach Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbNachMit.SelectedIndex = cmbVonMit.SelectedIndex
            End If
        Else
            If cmbNachMit.SelectedIndex < 0 Then
                MsgBox("Nach Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbNachMit.Text = cmbNachMit.Items.Item(cmbNachMit.SelectedIndex).DisplayText
                cmbNachMit.Refresh()
            End If
        End If

        intLastField = sender.tabindex

    End Sub
    ''' <summary>
    ''' Selects all text when a Mitarbeiter combo enters edit mode, as the numeric fields do on
    ''' entry; the call is late-bound.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.AfterEnterEditMode, cmbNachMit.AfterEnterEditMode
        sender.selectall()
    End Sub

    ''' <summary>
    ''' Selects the whole content only on the first click after coming from another control. That
    ''' click sets intLastField to the field's own TabIndex, so a further click in the same field
    ''' leaves the caret where the user clicked.
    ''' </summary>
    Private Sub on_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uneVonRapNr.MouseClick, uneNachRapNr.MouseClick, uneJahr.MouseClick, uneTage.MouseClick

        If intLastField <> sender.tabindex Then
            sender.selectall()
            intLastField = sender.tabindex
        End If

    End Sub


End Class
