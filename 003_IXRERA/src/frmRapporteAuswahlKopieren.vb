' Copies the rows of the mRapporte table whose ids the caller puts in strRapporteIds to a target
' number and employee chosen on the form, and can shift each copy's date by a number of years and
' days. The caller sets strRapporteIds and intArt and must call PopulateDaten; Load only fills the
' employee combo box. On OK, DatenUeberpruefung validates the input, then btnOK_Click reads each
' source row, inserts a copy, copies or moves its attachments and, when moving, deletes the
' original. Only the MSSQL branches contain code, and the globals gRapporteNr, gRapporteKurzz and
' gFakturenArt are overwritten along the way. Option Strict Off permits the late-bound selectAll
' and tabindex calls on sender in the editor handlers.
Option Strict Off
Imports System
Imports System.Convert
Imports System.Security.Cryptography
Imports System.Text
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win

''' <summary>
''' Modal dialog: the DialogResult it sets (OK after the copy loop, Cancel on Quit) tells the caller
''' whether copying ran.
''' </summary>
Public Class frmRapporteAuswahlKopieren
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comma-separated mRapporte ids, for example "12,15,20"; PopulateDaten splits it into arrRows.
    ''' </summary>
    Public strRapporteIds As String
    ''' <summary>
    ''' Compared by DatenUeberpruefung against the chosen radio button (1, 2 or 3); that comparison
    ''' does not change the validation result.
    ''' </summary>
    Public intArt As Integer

    ''' <summary>
    ''' Filled only by PopulateDaten, so btnOK_Click depends on PopulateDaten having run first; each
    ''' element is used as a row id.
    ''' </summary>
    Dim arrRows() As String
    ''' <summary>
    ''' Tab index of the last field clicked or left, so onr_MouseClick selects all text only on the
    ''' first click into a field.
    ''' </summary>
    Dim intLastField As Integer = 0

    ''' <summary>
    ''' Splits the status strip 1:4:1 by form width; for a width of 600 the labels get 100, 382 (400
    ''' minus 18) and 100.
    ''' </summary>
    Private Sub frmRapporteAuswahlKopieren_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ToolStripStatusLabel1.Width = System.Math.Round(Me.Width / 6)
        ToolStripStatusLabel2.Width = System.Math.Round(Me.Width / 6 * 4) - 18
        ToolStripStatusLabel3.Width = System.Math.Round(Me.Width / 6)

        'Populate Collections
        PopulateMitarbeiter()

    End Sub

    ''' <summary>
    ''' Presets source and target number to gRapporteNr, zero year and day shifts, and the radio
    ''' button that matches gFakturenArt.
    ''' </summary>
    Public Sub PopulateDaten()

        ' Source and target start equal, so the user only needs to change what differs.
        uneVonRapNr.Value = gRapporteNr
        uneNachRapNr.Value = gRapporteNr
        uneJahr.Value = 0
        uneTage.Value = 0
        ' "8" and "9" select rbAufgaben and rbBudget; any other value, including "0", falls back
        ' to rbRapport.
        If gFakturenArt = "8" Then
            rbAufgaben.Checked = True
        ElseIf gFakturenArt = "9" Then
            rbBudget.Checked = True
        Else
            rbRapport.Checked = True
        End If

        cbVerschieben.Checked = False

        'Lese Anzahl gewählte Einträge
        arrRows = Split(strRapporteIds, ",")
        ' The count comes from the split array, so "12,15,20" gives 3 and shows "3 Leistungen
        ' gewählt"; exactly one id gives the singular text.
        Dim intCount As Integer = arrRows.Length

        If intCount = 1 Then
            ToolStripStatusLabel2.Text = "eine Leistung gewählt"
        Else
            ToolStripStatusLabel2.Text = intCount & " Leistungen gewählt"
        End If

    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' ********************************************************
        ' Klick auf Button "Quit"
        ' ********************************************************

        Me.Close()
        ' Marks the dialog as cancelled so the caller does not treat a Quit as a completed copy.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' For each id in arrRows: read the source row, derive the target date, check it against
    ''' gSIEMISperrenBis, insert the copy with the target number and employee, handle attachments,
    ''' and on a move delete the source unless its FakturenArt column holds "1".
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim strSQl As String
        Dim strNow As String
        Dim intProjekt As Integer
        Dim dtDatum As Date
        Dim strJahr As String
        Dim intMitarbeiterId As Integer
        Dim intAnsatzNr As Integer
        Dim intLeistungenId As Integer
        Dim cLeistungenFlag As Char
        Dim dblAnsatzBetrag As Double
        Dim dblLeistungenFaktor As Double
        Dim dblAnzahl As Double
        Dim dblAnzahlFW As Double
        Dim dblWaehrungFaktor As Double
        Dim intWaehrungId As Integer
        Dim dblProAnzahl As Double
        Dim dblRabatt As Double
        Dim strKommentar As String
        Dim strZeitIn As String
        Dim strZeitOut As String
        Dim strFaktArt As String
        Dim strFakturiert As String
        Dim intNewRapporteId As Integer
        Dim strHasAnhang As String
        Dim success As Boolean
        Dim MoveImpossible As Boolean

        ' *****************************************************************************************************
        ' Ueberpruefe Daten vor dem Abspeichern
        ' *****************************************************************************************************

        If DatenUeberpruefung() = False Then
            Exit Sub
        End If

        'Kopiere Rapporte
        '****************

        Cursor.Current = Cursors.AppStarting

        ' success is cleared just before each insert and set again only after it and the
        ' attachment handling finish, so the delete step runs only for rows that were really
        ' copied.
        success = True
        ' Taken once per click, so every copy made in one run gets the same UpdatedDate.
        strNow = Now

        ' Superseded inside the MSSQL branch, where the id is looked up again for the target
        ' employee.
        intMitarbeiterId = MitarbeiterIdLesen(gRapporteKurzz)

        ' strFaktArt is what is written to the FakturenArt column of every copy, regardless of the
        ' source row's value.
        If rbAufgaben.Checked Then
            strFaktArt = "8"
        ElseIf rbBudget.Checked Then
            strFaktArt = "9"
        Else
            strFaktArt = "0"
        End If

        ' Only MSSQL has an implementation; for "Pervasive" nothing is copied, yet the dialog
        ' still closes with OK.
        If myDatabase = "MSSQL" Then

            If arrRows.Length > 0 Then
                'Lese Daten der Leistung

                gRapporteNr = uneNachRapNr.Value
                ' The globals are overwritten with the target values, so after the dialog they
                ' describe the target, not the source.
                gRapporteKurzz = cmbNachMit.Text.Trim

                ' All copies get this employee id, whatever employee the source rows carried.
                intMitarbeiterId = MitarbeiterIdLesen(gRapporteKurzz)

                ' Collects across the whole loop whether any invoiced row was copied but not
                ' deleted; reported once after the loop.
                MoveImpossible = False

                ' Each iteration uses its own connection, opened here and closed at the end of the
                ' iteration.
                For x As Integer = 0 To arrRows.Length - 1

                    gRapporteId = arrRows(x)

                    ' These text fields are reset per row so a NULL column in one row does not
                    ' inherit text from the previous row.
                    strJahr = ""
                    strKommentar = ""
                    strZeitIn = ""
                    strZeitOut = ""
                    strFakturiert = ""

                    'Read all Values from selected record and save as Variables.
                    strSQl = "SELECT RapporteDatum, ProjekteId, AnsatzNummer, AnsatzBetrag, LeistungenId, LeistungenFlag, LeistungenFaktor, "
                    strSQl &= "Jahr, Anzahl, AnzahlFW, WaehrungId, WaehrungFaktor, Kommentar, ZeitIn, ZeitOut, MWSTId, FakturenArt, ProAnzahl, Rabatt "
                    strSQl &= " FROM mRapporte "
                    ' The id comes from the split string and is concatenated into the SQL as is,
                    ' so each element of strRapporteIds must be a plain numeric id.
                    strSQl &= " WHERE mRapporte.RapporteId = " & gRapporteId

                    If myDatabase = "MSSQL" Then

                        ' ************************************************************
                        ' *** MSSQL ***
                        ' ************************************************************

                        Dim cnMitarbeiter As New SqlClient.SqlConnection
                        Dim readerFindMitarb As SqlClient.SqlDataReader
                        Dim cmdFindMitarb As New SqlClient.SqlCommand

                        ' The same connection is reused for the insert and the delete of this row
                        ' after the reader is closed.
                        cnMitarbeiter.ConnectionString = myConnectionString
                        cnMitarbeiter.Open()

                        With cmdFindMitarb
                            .Connection = cnMitarbeiter
                            .CommandText = strSQl
                        End With
                        readerFindMitarb = cmdFindMitarb.ExecuteReader()
                        Try

                            ' The id is the primary key, so at most one row is expected; a second
                            ' row would simply overwrite the variables.
                            While readerFindMitarb.Read()

                                ' Each column defaults when NULL: a missing date becomes Today, so
                                ' a copy with a year shift of 1 would be dated one year from
                                ' today.
                                If readerFindMitarb.IsDBNull(0) Then
                                    dtDatum = Today
                                Else
                                    dtDatum = readerFindMitarb.GetDateTime(0)
                                End If
                                If readerFindMitarb.IsDBNull(1) Then
                                    intProjekt = 0
                                Else
                                    intProjekt = readerFindMitarb.GetInt32(1)
                                End If
                                ' A NULL AnsatzNummer becomes 1, not 0, unlike the other numeric
                                ' columns.
                                If readerFindMitarb.IsDBNull(2) Then
                                    intAnsatzNr = 1
                                Else
                                    intAnsatzNr = readerFindMitarb.GetInt32(2)
                                End If
                                If readerFindMitarb.IsDBNull(3) Then
                                    dblAnsatzBetrag = 0
                                Else
                                    dblAnsatzBetrag = readerFindMitarb.GetDouble(3)
                                End If
                                If readerFindMitarb.IsDBNull(4) Then
                                    intLeistungenId = 0
                                Else
                                    intLeistungenId = readerFindMitarb.GetInt32(4)
                                End If
                                ' A NULL LeistungenFlag becomes "1"; a non-null value is converted
                                ' to Char, so only its first character is kept.
                                If readerFindMitarb.IsDBNull(5) Then
                                    cLeistungenFlag = "1"c
                                Else
                                    cLeistungenFlag = readerFindMitarb.GetString(5)
                                End If
                                If readerFindMitarb.IsDBNull(6) Then
                                    dblLeistungenFaktor = 0
                                Else
                                    dblLeistungenFaktor = readerFindMitarb.GetDouble(6)
                                End If
                                If readerFindMitarb.IsDBNull(7) Then
                                    strJahr = ""
                                Else
                                    strJahr = readerFindMitarb.GetString(7)
                                End If
                                If readerFindMitarb.IsDBNull(8) Then
                                    dblAnzahl = 0
                                Else
                                    dblAnzahl = readerFindMitarb.GetDouble(8)
                                End If
                                If readerFindMitarb.IsDBNull(9) Then
                                    dblAnzahlFW = 0
                                Else
                                    dblAnzahlFW = readerFindMitarb.GetDouble(9)
                                End If
                                If readerFindMitarb.IsDBNull(10) Then
                                    intWaehrungId = 0
                                Else
                                    intWaehrungId = readerFindMitarb.GetInt32(10)
                                End If
                                If readerFindMitarb.IsDBNull(11) Then
                                    dblWaehrungFaktor = 0
                                Else
                                    dblWaehrungFaktor = readerFindMitarb.GetDouble(11)
                                End If
                                If readerFindMitarb.IsDBNull(12) Then
                                    strKommentar = ""
                                Else
                                    strKommentar = readerFindMitarb.GetString(12)
                                End If
                                If readerFindMitarb.IsDBNull(13) Then
                                    strZeitIn = ""
                                Else
                                    strZeitIn = readerFindMitarb.GetString(13)
                                End If
                                If readerFindMitarb.IsDBNull(14) Then
                                    strZeitOut = ""
                                Else
                                    strZeitOut = readerFindMitarb.GetString(14)
                                End If
                                If readerFindMitarb.IsDBNull(15) = False Then
                                    readerFindMitarb.GetInt32(15)
                                End If
                                If readerFindMitarb.IsDBNull(16) Then
                                    strFakturiert = ""
                                Else
                                    strFakturiert = readerFindMitarb.GetString(16)
                                End If
                                If readerFindMitarb.IsDBNull(17) Then
                                    dblProAnzahl = 0
                                Else
                                    dblProAnzahl = readerFindMitarb.GetDouble(17)
                                End If
                                If readerFindMitarb.IsDBNull(18) Then
                                    dblRabatt = 0
                                Else
                                    dblRabatt = readerFindMitarb.GetDouble(18)
                                End If

                            End While

                        Catch ex As Exception
                            MsgBox("Fehler beim Lesen der Leistung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                            readerFindMitarb.Close()
                            cmdFindMitarb.Dispose()
                            cnMitarbeiter.Close()
                            cnMitarbeiter.Dispose()
                            ' A read error skips only this id after closing its connection; the
                            ' remaining ids are still processed.
                            Continue For
                        End Try

                        cmdFindMitarb.Dispose()
                        readerFindMitarb.Close()

                        ' ***************************************************************************
                        ' Determine Input Date
                        ' ***************************************************************************

                        If Math.Abs(uneJahr.Value) > 0 Then
                            ' Builds day.month.year with the year already shifted, because + binds
                            ' tighter than &; 15.3.2023 with a shift of 1 gives "15.3.2024". A
                            ' negative shift moves back in the same way.
                            Dim strHelp As String = DateAndTime.Day(dtDatum) & "." & Microsoft.VisualBasic.Month(dtDatum) & "." & Year(dtDatum) + uneJahr.Value
                            Try
                                ' CType parses with the current culture, so this relies on
                                ' day-first order; an invalid result such as 29.2 moved into a
                                ' non-leap year throws, and the date then keeps its original year.
                                dtDatum = CType(strHelp, Date)
                            Catch ex As Exception
                                MsgBox("Fehler beim Bestimmen des neuen Rapportdatums, Jahr nicht angepasst! " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                            End Try
                        End If

                        ' Days are added after any year shift, so a year shift of 1 and a day
                        ' shift of -1 moves 15.3.2023 to 14.3.2024.
                        If Math.Abs(uneTage.Value) > 0 Then
                            Try
                                dtDatum = dtDatum.AddDays(uneTage.Value)
                            Catch ex As Exception
                                MsgBox("Fehler beim Bestimmen des neuen Rapportdatums, Tage nicht angepasst! " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                                ' Unlike the year case, a failure here ends the whole run: later
                                ' ids are not processed and the dialog stays open.
                                Exit Sub
                            End Try
                        End If

                        ' gFakturenArt is set from the radio buttons for every row, so it keeps
                        ' the chosen type after the dialog closes.
                        If rbRapport.Checked Then
                            gFakturenArt = "0"c
                        ElseIf rbAufgaben.Checked Then
                            gFakturenArt = "8"c
                        Else
                            gFakturenArt = "9"c
                        End If
                        ' Read before the insert, using the source id, so it describes the source
                        ' row's attachments.
                        strHasAnhang = AnhangDatenLesen(gRapporteId, "R")

                        ' With gStatus above 2, a target date before gSIEMISperrenBis is refused:
                        ' the row is neither copied nor deleted, and success stays true from
                        ' earlier.
                        If dtDatum < gSIEMISperrenBis And gStatus > 2 Then
                            MsgBox("Zieldatum der Leistung vom " & dtDatum & " ist ausserhalb des gültigen Zeitbereichs und wird nicht kopiert! ", MsgBoxStyle.Critical, "SIEMI")
                        Else

                            ' Cleared here so that a failed insert blocks the delete below even
                            ' though success was true before.
                            success = False

                            Dim cmdInsertRap As New SqlClient.SqlCommand

                            strSQl = "Insert Into mRapporte (RapporteNummer,MitarbeiterId,RapporteDatum,ProjekteId,AnsatzNummer,AnsatzBetrag," & _
                                "LeistungenId,LeistungenFlag,LeistungenFaktor,Jahr,Anzahl,ProAnzahl,Rabatt,AnzahlFW,WaehrungId,WaehrungFaktor,Kommentar,ZeitIn,ZeitOut," & _
                                "FixSpesen,FakturenArt,SternFak,SessionId,Visum1,Visum2,Completed,UpdatedBy,UpdatedDate)"
                            strSQl += " Values (" & "@RapporteNummer,@MitarbeiterId,@RapporteDatum,@ProjekteId,@AnsatzNummer,@AnsatzBetrag," & _
                                "@LeistungenId,@LeistungenFlag,@LeistungenFaktor,@Jahr,@Anzahl,@ProAnzahl,@Rabatt,@AnzahlFW,@WaehrungId,@WaehrungFaktor,@Kommentar,@ZeitIn,@ZeitOut," & _
                                "@FixSpesen,@FakturenArt,@SternFak,@SessionId,@Visum1,@Visum2,@Completed,@UpdatedBy,@UpdatedDate) "

                            Try
                                With cmdInsertRap
                                    .Connection = cnMitarbeiter
                                    .CommandText = strSQl

                                    ' RapporteNummer and MitarbeiterId come from the form; every
                                    ' other business value is copied from the source row, with the
                                    ' date possibly shifted.
                                    .Parameters.Add("@RapporteNummer", SqlDbType.VarChar, 8, "RapporteNummer").Value = gRapporteNr
                                    .Parameters.Add("@MitarbeiterId", SqlDbType.Int, 8, "MitarbeiterId").Value = intMitarbeiterId
                                    .Parameters.Add("@RapporteDatum", SqlDbType.DateTime, 0, "RapporteDatum").Value = dtDatum
                                    .Parameters.Add("@ProjekteId", SqlDbType.Int, 8, "ProjekteId").Value = intProjekt
                                    .Parameters.Add("@AnsatzNummer", SqlDbType.Int, 0, "AnsatzNummer").Value = intAnsatzNr
                                    .Parameters.Add("@AnsatzBetrag", SqlDbType.Float, 6, "AnsatzBetrag").Value = dblAnsatzBetrag
                                    .Parameters.Add("@LeistungenId", SqlDbType.Int, 8, "intLeistungenId").Value = intLeistungenId
                                    .Parameters.Add("@LeistungenFlag", SqlDbType.VarChar, 1, "LeistungenFlag").Value = cLeistungenFlag
                                    .Parameters.Add("@LeistungenFaktor", SqlDbType.Float, 6, "LeistungenFaktor").Value = dblLeistungenFaktor
                                    .Parameters.Add("@Jahr", SqlDbType.VarChar, 6, "Jahr").Value = strJahr
                                    .Parameters.Add("@Anzahl", SqlDbType.Float, 6, "Anzahl").Value = dblAnzahl
                                    .Parameters.Add("@ProAnzahl", SqlDbType.Float, 6, "ProAnzahl").Value = dblProAnzahl
                                    .Parameters.Add("@Rabatt", SqlDbType.Float, 6, "Rabatt").Value = dblRabatt
                                    .Parameters.Add("@AnzahlFW", SqlDbType.Float, 6, "AnzahlFW").Value = dblAnzahlFW
                                    .Parameters.Add("@WaehrungId", SqlDbType.Int, 8, "WaehrungId").Value = intWaehrungId
                                    .Parameters.Add("@WaehrungFaktor", SqlDbType.Float, 6, "WaehrungFaktor").Value = dblWaehrungFaktor
                                    ' Stored trimmed, while RapporteIdLesen below is given the
                                    ' untrimmed comment.
                                    .Parameters.Add("@Kommentar", SqlDbType.VarChar, 3000, "RapporteNummer").Value = strKommentar.Trim
                                    .Parameters.Add("@ZeitIn", SqlDbType.VarChar, 8, "ZeitIn").Value = strZeitIn
                                    .Parameters.Add("@ZeitOut", SqlDbType.VarChar, 8, "ZeitOut").Value = strZeitOut
                                    ' Copies always start with FixSpesen "0", SternFak, Visum1 and
                                    ' Visum2 cleared, Completed set, and the current user and
                                    ' click time as update stamp.
                                    .Parameters.Add("@FixSpesen", SqlDbType.VarChar, 1, "FixSpesen").Value = "0"
                                    .Parameters.Add("@FakturenArt", SqlDbType.VarChar, 1, "FakturenArt").Value = strFaktArt
                                    .Parameters.Add("@SternFak", SqlDbType.Bit, 1, "SternFak").Value = 0
                                    .Parameters.Add("@SessionId", SqlDbType.VarChar, 100, "SessionId").Value = ""
                                    .Parameters.Add("@Visum1", SqlDbType.Bit, 1, "Visum1").Value = 0
                                    .Parameters.Add("@Visum2", SqlDbType.Bit, 1, "Visum2").Value = 0
                                    .Parameters.Add("@Completed", SqlDbType.Bit, 1, "Completed").Value = 1
                                    .Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                                    .Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strNow
                                    .ExecuteNonQuery()

                                    ' Attachment handling runs whenever AnhangDatenLesen returns
                                    ' anything other than ";0".
                                    If strHasAnhang <> ";0" Then

                                        'Lese die neue RapporteId
                                        intNewRapporteId = RapporteIdLesen(gRapporteNr, intMitarbeiterId, dtDatum, intProjekt, intLeistungenId, dblAnzahl, strKommentar)

                                        ' Moving passes the attachment to the new row only when a
                                        ' positive new id was found; copying calls AnhangKopieren
                                        ' with whatever id RapporteIdLesen returned.
                                        If cbVerschieben.Checked Then

                                            If intNewRapporteId > 0 Then AnhangVerschieben(gRapporteId, intNewRapporteId, "R")

                                        Else
                                            ' *** Kopieren des Anhanges ***
                                            ' ******************************

                                            AnhangKopieren(gRapporteId, intNewRapporteId, "R")

                                        End If

                                    End If
                                    ' Reached only when the insert and the attachment calls raised
                                    ' no exception.
                                    success = True

                                End With
                            Catch ex As Exception
                                MsgBox("Fehler beim Speichern der neuen Leistung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                                success = False
                            End Try

                            ' *****************************************************************************************************
                            ' Lösche Leistungen
                            ' *****************************************************************************************************
                            If strFakturiert <> "1" And success And cbVerschieben.Checked Then
                                ' Deleting the source turns the copy into a move; the source id
                                ' goes straight into the SQL.
                                strSQl = "DELETE FROM mRapporte WHERE RapporteId = " & gRapporteId
                                Try
                                    With cmdFindMitarb
                                        .Connection = cnMitarbeiter
                                        .CommandText = strSQl
                                        .ExecuteNonQuery()
                                    End With
                                Catch ex As Exception
                                    MsgBox("Fehler beim Löschen der Leistungen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                                End Try
                                cmdFindMitarb.Dispose()
                            ElseIf strFakturiert = "1" And success And cbVerschieben.Checked() Then
                                ' An invoiced row cannot be moved: the copy stays, the source
                                ' stays, and the user is told once after the loop.
                                MoveImpossible = True
                            End If

                        End If

                        ' Closed for every row, including rows refused by the date check.
                        cnMitarbeiter.Close()
                        cnMitarbeiter.Dispose()

                    ElseIf myDatabase = "Pervasive" Then

                        ' ************************************************************
                        ' *** Pervasive ***
                        ' ************************************************************


                    End If
                Next

            End If

        ElseIf myDatabase = "Pervasive" Then

            ' ************************************************************
            ' *** Pervasive ***
            ' ************************************************************
        End If

        ' One summary message, however many invoiced rows were affected.
        If MoveImpossible = True Then
            MsgBox("Fakturierte Leistungen wurden kopiert aber nicht gelöscht!", MsgBoxStyle.Critical, "SIEMI")
        End If

        Cursor.Current = Cursors.Default
        ' OK is returned even when single rows failed; those failures were reported row by row in
        ' message boxes.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns False and focuses the field when the target number is not positive or no target
    ''' employee is given; otherwise returns True.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        ' *****************************************************************************************************
        ' Ueberpruefe Daten vor dem Abspeichern
        ' *****************************************************************************************************

        Dim blnOK As Boolean = True

        ' Checked in order, so only the first problem found is reported.
        If uneNachRapNr.Value <= 0 Then
            MsgBox("Bitte neu Rapport-Nr. wählen!", MsgBoxStyle.Critical, "Fehlermeldung!")
            uneNachRapNr.Focus()
            blnOK = False

        ElseIf cmbNachMit.Text.Trim.Length = 0 Then
            MsgBox("Bitte neuen Mitarbeiter wählen!", MsgBoxStyle.Critical, "Fehlermeldung!")
            cmbNachMit.Focus()
            blnOK = False

        ElseIf txtVonMit.Text = cmbNachMit.Text And uneVonRapNr.Value = uneNachRapNr.Value And _
                    uneJahr.Value = 0 And uneTage.Value = 0 Then

            If (rbRapport.Checked And intArt = 1) Or (rbAufgaben.Checked And intArt = 2) Or _
                (rbBudget.Checked And intArt = 3) Then
                blnOK = blnOK
            Else

                blnOK = blnOK
            End If

        End If

        DatenUeberpruefung = blnOK

    End Function

    ''' <summary>
    ''' Fills cmbNachMit with the Kurzzeichen of employees of firm gFirma whose Status is '0',
    ''' sorted; when gEigeneDaten is set, only the entry equal to gKurzz is added, so the user can
    ''' copy only to themselves.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        ' ***********************************************************************
        ' ** PopulateMitarbeiter
        ' **
        ' ** Purpose : Auffüllen der ComboBox "Mitarbeiter" 
        ' **            - Database read
        ' ***********************************************************************

        Dim strSQl As String
        Dim i As Integer = 0

        If myDatabase = "MSSQL" Then

            ' ************************************************************
            ' *** MSSQL ***
            ' ************************************************************

            ' ************************************************************
            ' *** ComboBox "Mitarbeiter" auffüllen ***
            ' ************************************************************

            ' Create the connection and command objects.
            Dim cnMitarbeiter As New SqlClient.SqlConnection
            Dim cmdFindMitarb As New SqlClient.SqlCommand

            ' gFirma is concatenated into the SQL, so it must be a numeric value.
            strSQl = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma
            strSQl &= " AND Status='0'"
            strSQl &= " ORDER BY Kurzzeichen"

            cnMitarbeiter.ConnectionString = myConnectionString
            cnMitarbeiter.Open()

            Try
                With cmdFindMitarb
                    .Connection = cnMitarbeiter
                    .CommandText = strSQl
                End With
                Dim readerFindMitarb As SqlClient.SqlDataReader
                readerFindMitarb = cmdFindMitarb.ExecuteReader()
                cmbNachMit.Items.Clear()
                While readerFindMitarb.Read()
                    ' Trim is applied only for the comparison; the untrimmed value is what gets
                    ' added to the list.
                    If gEigeneDaten = True Then
                        If readerFindMitarb.GetString(0).Trim = gKurzz Then
                            cmbNachMit.Items.Add(readerFindMitarb.GetString(0))
                        End If
                    Else
                        cmbNachMit.Items.Add(readerFindMitarb.GetString(0))
                    End If
                    i += 1
                End While
                readerFindMitarb.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try

            cnMitarbeiter.Close()
            cnMitarbeiter.Dispose()

        ElseIf myDatabase = "Pervasive" Then

            ' ************************************************************
            ' *** Pervasive ***
            ' ************************************************************
        End If

    End Sub

    ''' <summary>
    ''' Selecting all text on entry lets a typed value replace the whole number instead of being
    ''' inserted into it.
    ''' </summary>
    Private Sub on_Enter(sender As Object, e As EventArgs) Handles uneTage.AfterEnterEditMode, uneJahr.AfterEnterEditMode,
        uneNachRapNr.AfterEnterEditMode, uneVonRapNr.AfterEnterEditMode
        sender.selectAll()
    End Sub

    ''' <summary>
    ''' Only the first click into a field selects all; further clicks in the same field leave the
    ''' caret where clicked. Clicking field 3, then 3 again, selects only on the first click.
    ''' </summary>
    Private Sub onr_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneTage.MouseClick, uneJahr.MouseClick, uneNachRapNr.MouseClick, uneVonRapNr.MouseClick
        If intLastField <> sender.tabindex Then
            sender.selectall()
            intLastField = sender.tabindex
        End If
    End Sub

    ''' <summary>
    ''' Recording the combo box's tab index means that the next click into any numeric field, even
    ''' the one used last, counts as a new field and selects all again.
    ''' </summary>
    Private Sub on_Leave(sender As Object, e As EventArgs) Handles cmbNachMit.Leave
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Opens the help topic named after the form, for example "frmRapporteAuswahlKopieren.htm", in
    ''' HilfeDatei with mdiSIEMI as owner.
    ''' </summary>
    Private Sub frmRapporteAuswahlKopieren_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested
        Dim strTopic As String
        strTopic = Me.Name + ".htm"
        Help.ShowHelp(mdiSIEMI, HilfeDatei, HelpNavigator.Topic, strTopic)
    End Sub
End Class
