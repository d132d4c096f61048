' Licence dialog for the company held in gFirma: the user enters a company name, a licence key, an
' encrypted employee-count code, option check boxes and four counts. btnSpeichern_Click first
' calls DatenUeberpruefung, which decrypts the code through m_symmetric and compares it with
' uneAnzahl. It then checks the key against fncFirmaSchluesselNeu computed from the same form
' values with "2018". If no version 2018 row exists in mFirma2012, one is inserted, copying
' address and settings from the version 2016 row. Otherwise the existing 2018 row is updated.
' txtKeyCode_Leave fills uneAnzahl from the same decryption, and intLastField is shared by the
' selection handlers.
Imports System
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Public Class frmFirmaBearbeitenName
    ''' <summary>
    ''' A single instance serves both DatenUeberpruefung and txtKeyCode_Leave, so both decrypt the
    ''' key code text with the same fixed "SIEMI" argument.
    ''' </summary>
    Private m_symmetric As New FE_SymmetricNamespace.FE_Symmetric

    Private Sub frmFirmaBearbeitenName_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts from the global count. DatenUeberpruefung later requires the decrypted key code
        ' to equal this value, so it must either already match or be overwritten by
        ' txtKeyCode_Leave.
        uneAnzahl.Value = gAnzMit
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' Cancel lets the caller tell an abort apart from a save, which ends with OK.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Validates, checks the key, then inserts or updates the version 2018 licence row.
    ''' DatenUeberpruefung leaves DialogResult at None, so the form stays open on any path that does
    ''' not later set OK.
    ''' </summary>
    Private Sub btnSpeichern_Click(sender As System.Object, e As System.EventArgs) Handles btnSpeichern.Click

        Dim strDatabase As String
        Dim blnFirstAdd As Boolean = True

        ' The cursor is reset at the end of the handler on every path that returns normally,
        ' including failed validation.
        System.Windows.Forms.Cursor.Current = Cursors.AppStarting
        If DatenUeberpruefung() Then
            Dim blnFristen As Boolean
            Dim blnSpez As Boolean
            Dim blnHaupt As Boolean
            Dim blnVST As Boolean
            Dim blnPend As Boolean
            Dim blnBnA As Boolean
            Dim blnOption4 As Boolean
            ' The check box states are copied into the flags passed to the key function. blnHaupt
            ' and blnBnA are fixed to True, so the expected key is always computed with those two
            ' on, whatever cbBnA shows.
            If cbFristen.Checked Then
                blnFristen = True
            Else
                blnFristen = False
            End If
            If cbSpez.Checked Then
                blnSpez = True
            Else
                blnSpez = False
            End If
            blnHaupt = True
            If cbVST.Checked Then
                blnVST = True
            Else
                blnVST = False
            End If
            If cbPendenzen.Checked Then
                blnPend = True
            Else
                blnPend = False
            End If
            blnBnA = True
            If cbOption4.Checked Then
                blnOption4 = True
            Else
                blnOption4 = False
            End If

            ' The expected key depends on the trimmed name, the flags, the four numeric counts,
            ' uneAnzahl and "2018". Changing any of them after a key was issued makes the
            ' comparison fail and leads to the invalid-key branch. Only the "MSSQL" setting of
            ' myDatabase writes anything; for any other value nothing is saved and the dialog
            ' stays open.
            If fncFirmaSchluesselNeu(txtFirma.Text.Trim, blnFristen, uneGRNA.Value, uneGRJU.Value, blnSpez, uneAnzahl.Value, unePlaetzeNA.Value, unePlaetzeJU.Value, blnHaupt, blnVST, blnPend, blnOption4, "2018") = txtSchluessel.Text.Trim Then
                If myDatabase = "MSSQL" Then
                    Dim mySQLConnection As New SqlConnection
                    Dim myDadapter As New SqlCommand
                    Dim myDadapter1 As New SqlCommand
                    Dim strSQL As String
                    Dim myDReader As SqlDataReader
                    Dim Zeitstempel As String
                    ' Assigning a Date to a String formats it with the current culture. This text
                    ' becomes a DateTime parameter on insert and is quoted literally into the
                    ' UPDATE statement.
                    Zeitstempel = Date.Now
                    mySQLConnection.ConnectionString = myConnectionString
                    mySQLConnection.Open()
                    ' An existence probe: any matching row for gFirma with version 2018 switches
                    ' to the update branch, and no row leads to an insert.
                    strSQL = "Select FirmaId from mFirma2012 where FirmaId = " & gFirma & " and Version = 2018"
                    myDadapter1.Connection = mySQLConnection
                    myDadapter1.CommandText = strSQL
                    myDReader = myDadapter1.ExecuteReader()
                    If myDReader.HasRows = True Then
                        blnFirstAdd = False
                    End If
                    myDReader.Close()
                    myDadapter1.Dispose()
                    If blnFirstAdd Then
                        'Neue Lizenz anlegen
                        ' Aktuelle Geschäftsadresse aus der Datenbank entnehmen
                        Dim dtDatum As Date
                        Dim dtBeginnGeschaeftsJahr As Date
                        Dim strStrasse, strLand, strPLZ, strOrt, strWaehrung As String
                        Dim strZusatz As String
                        Dim strProjektBezMZ, strProjektBezEZ, strProjektBezEW, strRapjahr, strSicherungspfad, strDFMandantBuchhaltung As String
                        Dim blnProjekteSperrenMitOffenenLeistungen As Boolean

                        ' These are the defaults used when the 2016 row is absent or a column is
                        ' null. The date strings are converted to Date through the current
                        ' culture.
                        dtDatum = "01.01.2017"
                        dtBeginnGeschaeftsJahr = "01.01.2017"
                        strStrasse = ""
                        strLand = ""
                        strPLZ = ""
                        strOrt = ""
                        strWaehrung = ""
                        strProjektBezMZ = ""
                        strProjektBezEZ = ""
                        strProjektBezEW = ""
                        strRapjahr = "0"
                        strSicherungspfad = ""
                        strDFMandantBuchhaltung = ""
                        ' Reads the version 2016 row of the same company. If several rows match,
                        ' the loop leaves the values of the last one; if none match, every default
                        ' above is kept.
                        strSQL = "SELECT Strasse, Land, PLZ, Ort, Waehrung, SiemiSperrenBis, BeginnGeschaeftsjahr, ProjektBezeichnungMZ, ProjektBezeichnungEZ, ProjektBezeichnungEW, RapportJahr, "
                        strSQL = strSQL & "PfadDokumente, MandantBuchhaltung, ProjekteSperrenMitOffenenLeistungen "
                        strSQL = strSQL & " from mFirma2012 where FirmaId = " & gFirma & " and Version = 2016"
                        myDadapter.Connection = mySQLConnection
                        myDadapter.CommandText = strSQL
                        myDReader = myDadapter.ExecuteReader()
                        Try
                            ' Each column is guarded by IsDBNull, so a null keeps its default
                            ' instead of raising on GetString, GetDateTime or GetBoolean.
                            Do While myDReader.Read = True
                                If myDReader.IsDBNull(0) = False Then strStrasse = myDReader.GetString(0)
                                If myDReader.IsDBNull(1) = False Then strLand = myDReader.GetString(1)
                                If myDReader.IsDBNull(2) = False Then strPLZ = myDReader.GetString(2)
                                If myDReader.IsDBNull(3) = False Then strOrt = myDReader.GetString(3)
                                If myDReader.IsDBNull(4) = False Then strWaehrung = myDReader.GetString(4)
                                If myDReader.IsDBNull(5) = False Then dtDatum = myDReader.GetDateTime(5)
                                If myDReader.IsDBNull(6) = False Then dtBeginnGeschaeftsJahr = myDReader.GetDateTime(6)
                                If myDReader.IsDBNull(7) = False Then strProjektBezMZ = myDReader.GetString(7)
                                If myDReader.IsDBNull(8) = False Then strProjektBezEZ = myDReader.GetString(8)
                                If myDReader.IsDBNull(9) = False Then strProjektBezEW = myDReader.GetString(9)
                                If myDReader.IsDBNull(10) = False Then strRapjahr = myDReader.GetString(10)
                                If myDReader.IsDBNull(11) = False Then strSicherungspfad = myDReader.GetString(11)
                                If myDReader.IsDBNull(12) = False Then strDFMandantBuchhaltung = myDReader.GetString(12)
                                If myDReader.IsDBNull(13) = False Then
                                    blnProjekteSperrenMitOffenenLeistungen = myDReader.GetBoolean(13)
                                Else
                                    blnProjekteSperrenMitOffenenLeistungen = False
                                End If
                            Loop
                            myDReader.Close()
                        Catch ex As Exception
                            ' A read error is only reported; execution continues to the insert
                            ' with whatever values were read before the failure.
                            MsgBox(ex.Message)
                        End Try

                        ' Every column name here has a matching @ parameter added below. Adding a
                        ' column means adding it to both lists and adding one Parameters.Add call.
                        strSQL = "Insert Into mFirma2012 (FirmaId, Version, FirmaName, Strasse, Land, PLZ, Ort, SIEMI, MaxUsers, Fristenkontrolle, Spezialformulare, Option1, Option2, Option3, Option4, Option5, Option6, Option7, Option8, "
                        strSQL = strSQL & " Waehrung, SiemiSperrenBis, BeginnGeschaeftsJahr, ProjektBezeichnungMZ, ProjektBezeichnungEZ, ProjektBezeichnungEW, "
                        strSQL = strSQL & " RapportJahr, Schluessel, PfadDokumente, MandantBuchhaltung, GRNA, GRJU, PlaetzeNA, PlaetzeJU, "
                        strSQL = strSQL & " RapportZusatz, FibuOderDebi, RapNrVorschlag, Visum1, Visum2, RapProAnzahl, RapRabatt, BudgetProjektdauer,ProjektNrAktiv,ProjekteSperrenMitOffenenLeistungen, "
                        strSQL = strSQL & " Updatedby, UpdatedDate, Status)"
                        strSQL = strSQL & " Values (@FirmaId, @Version, @FirmaName, @Strasse, @Land, @PLZ, @Ort, @SIEMI, @MaxUsers, @Fristenkontrolle, @Spezialformulare, @Option1, @Option2, @Option3, @Option4, @Option5, @Option6, @Option7, @Option8, "
                        strSQL = strSQL & " @Waehrung, @SiemiSperrenBis, @BeginnGeschaeftsJahr, @ProjektBezeichnungMZ, @ProjektBezeichnungEZ, @ProjektBezeichnungEW, "
                        strSQL = strSQL & " @RapportJahr, @Schluessel, @PfadDokumente, @MandantBuchhaltung, @GRNA, @GRJU, @PlaetzeNA, @PlaetzeJU, "
                        strSQL = strSQL & " @RapportZusatz, @FibuOderDebi, @RapNrVorschlag, @Visum1, @Visum2, @RapProAnzahl, @RapRabatt, @BudgetProjektdauer, @ProjektNrAktiv,@ProjekteSperrenMitOffenenLeistungen, "
                        strSQL = strSQL & " @Updatedby, @UpdatedDate, @Status)"
                        Try
                            With myDadapter
                                .Connection = mySQLConnection
                                .CommandText = strSQL
                                ' The command object that ran the 2016 read is reused. Its
                                ' parameter collection is empty at this point because nothing was
                                ' added to it before.
                                .Parameters.Add("@FirmaId", SqlDbType.Int, 8, "FirmaId").Value = gFirma
                                .Parameters.Add("@Version", SqlDbType.Int, 8, "Version").Value = 2018
                                .Parameters.Add("@FirmaName", SqlDbType.VarChar, 50, "FirmaName").Value = fncText(txtFirma.Text.Trim)
                                .Parameters.Add("@Strasse", SqlDbType.VarChar, 30, "Strasse").Value = strStrasse
                                .Parameters.Add("@Land", SqlDbType.VarChar, 5, "Land").Value = strLand
                                .Parameters.Add("@PLZ", SqlDbType.VarChar, 10, "PLZ").Value = strPLZ
                                .Parameters.Add("@Ort", SqlDbType.VarChar, 40, "Ort").Value = strOrt
                                ' Siemi is always stored as 1 on a new licence.
                                .Parameters.Add("@Siemi", SqlDbType.VarChar, 1, "Siemi").Value = 1
                                ' MaxUsers stores the encrypted key code text as typed and
                                ' trimmed, not the decrypted employee count.
                                .Parameters.Add("@MaxUsers", SqlDbType.NVarChar, 50, "MaxUsers").Value = txtKeyCode.Text.Trim
                                'Kontrollkästchen erfassen
                                If cbFristen.Checked Then
                                    .Parameters.Add("@Fristenkontrolle", SqlDbType.Bit, 1, "Fristenkontrolle").Value = 1
                                Else
                                    .Parameters.Add("@Fristenkontrolle", SqlDbType.Bit, 1, "Fristenkontrolle").Value = 0
                                End If
                                If cbSpez.Checked Then
                                    .Parameters.Add("@Spezialformulare", SqlDbType.Bit, 1, "Spezialformulare").Value = 1
                                Else
                                    .Parameters.Add("@Spezialformulare", SqlDbType.Bit, 1, "Spezialformulare").Value = 0
                                End If
                                If cbPendenzen.Checked Then
                                    .Parameters.Add("@Option1", SqlDbType.Bit, 1, "Option1").Value = 1
                                Else
                                    .Parameters.Add("@Option1", SqlDbType.Bit, 1, "Option1").Value = 0
                                End If
                                ' Option2 is fixed to 1 on insert, in line with blnBnA being True
                                ' in the key computation.
                                .Parameters.Add("@Option2", SqlDbType.Bit, 8, "Option2").Value = 1
                                If cbVST.Checked Then
                                    .Parameters.Add("@Option3", SqlDbType.Bit, 8, "Option3").Value = 1
                                Else
                                    .Parameters.Add("@Option3", SqlDbType.Bit, 8, "Option3").Value = 0
                                End If
                                If cbOption4.Checked Then
                                    .Parameters.Add("@Option4", SqlDbType.Bit, 8, "Option4").Value = 1
                                Else
                                    .Parameters.Add("@Option4", SqlDbType.Bit, 8, "Option4").Value = 0
                                End If
                                ' Options 5 to 8 always start at 0 for a new licence.
                                .Parameters.Add("@Option5", SqlDbType.Bit, 8, "Option5").Value = 0
                                .Parameters.Add("@Option6", SqlDbType.Bit, 8, "Option6").Value = 0
                                .Parameters.Add("@Option7", SqlDbType.Bit, 8, "Option7").Value = 0
                                .Parameters.Add("@Option8", SqlDbType.Bit, 8, "Option8").Value = 0

                                .Parameters.Add("@Waehrung", SqlDbType.VarChar, 10, "Waehrung").Value = strWaehrung
                                .Parameters.Add("@SiemiSperrenBis", SqlDbType.DateTime, 0, "SiemiSperrenBis").Value = dtDatum
                                .Parameters.Add("@BeginnGeschaeftsJahr", SqlDbType.DateTime, 0, "BeginnGeschaeftsJahr").Value = dtBeginnGeschaeftsJahr
                                .Parameters.Add("@ProjektBezeichnungMZ", SqlDbType.VarChar, 10, "ProjektBezeichnungMZ").Value = strProjektBezMZ
                                .Parameters.Add("@ProjektBezeichnungEZ", SqlDbType.VarChar, 10, "ProjektBezeichnungEZ").Value = strProjektBezEZ
                                .Parameters.Add("@ProjektBezeichnungEW", SqlDbType.VarChar, 10, "ProjektBezeichnungEW").Value = strProjektBezEW
                                ' RapportJahr comes from the 2016 row, or "0" when it is missing
                                ' or null.
                                .Parameters.Add("@RapportJahr", SqlDbType.VarChar, 1, "RapportJahr").Value = strRapjahr
                                .Parameters.Add("@Schluessel", SqlDbType.VarChar, 100, "Schluessel").Value = txtSchluessel.Text
                                .Parameters.Add("@PfadDokumente", SqlDbType.VarChar, 200, "PfadDokumente").Value = strSicherungspfad
                                .Parameters.Add("@MandantBuchhaltung", SqlDbType.VarChar, 100, "MandantBuchhaltung").Value = strDFMandantBuchhaltung
                                ' The numeric editor values are turned into strings and assigned
                                ' to Int parameters, so the provider converts them back when the
                                ' command runs.
                                .Parameters.Add("@GRNA", SqlDbType.Int, 8, "GRNA").Value = CType(uneGRNA.Value, String)
                                .Parameters.Add("@GRJU", SqlDbType.Int, 8, "GRJU").Value = CType(uneGRJU.Value, String)
                                .Parameters.Add("@PlaetzeNA", SqlDbType.Int, 8, "PlaetzeNA").Value = CType(unePlaetzeNA.Value, String)
                                .Parameters.Add("@PlaetzeJU", SqlDbType.Int, 8, "PlaetzeJU").Value = CType(unePlaetzeJU.Value, String)
                                ' These settings come from global session values, not from the
                                ' 2016 row read above.
                                .Parameters.Add("@RapportZusatz", SqlDbType.VarChar, 14, "RapportZusatz").Value = gRapportZusatz
                                .Parameters.Add("@RapNrVorschlag", SqlDbType.VarChar, 1, "RapNrVorschlag").Value = gRapNrVorschlag
                                .Parameters.Add("@FibuOderDebi", SqlDbType.Bit, 8, "FibuOderDebi").Value = gDebiOderFibu
                                .Parameters.Add("@Visum1", SqlDbType.Bit, 8, "Visum1").Value = gVisum1
                                .Parameters.Add("@Visum2", SqlDbType.Bit, 8, "Visum2").Value = gVisum2
                                .Parameters.Add("@RapProAnzahl", SqlDbType.Bit, 8, "RapProAnzahl").Value = gRapProAnzahl
                                .Parameters.Add("@RapRabatt", SqlDbType.Bit, 8, "RapRabatt").Value = gRapRabatt
                                .Parameters.Add("@BudgetProjektdauer", SqlDbType.Bit, 8, "BudgetProjektdauer").Value = gBudgetProjektdauer
                                .Parameters.Add("@ProjektNrAktiv", SqlDbType.Bit, 8, "ProjektNrAktiv").Value = gProjektNrAktiv
                                .Parameters.Add("@ProjekteSperrenMitOffenenLeistungen", SqlDbType.Bit, 8, "ProjekteSperrenMitOffenenLeistungen").Value = blnProjekteSperrenMitOffenenLeistungen

                                .Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                                .Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = Zeitstempel
                                .Parameters.Add("@Status", SqlDbType.VarChar, 1, "Status").Value = "0"
                                .ExecuteNonQuery()
                                ' The form is closed before gVersionDB is set. The assignment
                                ' still runs and records version 2018 for the rest of the program.
                                DialogResult = DialogResult.OK
                                Close()
                                gVersionDB = "2018"
                            End With
                        Catch ex As Exception
                            ' Reached when any parameter or the ExecuteNonQuery fails. gVersionDB
                            ' is then left unchanged.
                            MsgBox("Neue Lizenz konnte nicht gespeichert werden: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                        End Try
                    Else
                        'Lizenzangaben einer existierenden Firma ändern
                        strSQL = "UPDATE mFirma2012 Set FirmaName = @FirmaName,"
                        strSQL = strSQL & " MaxUsers = @MaxUsers,"
                        strSQL = strSQL & " Schluessel = @Schluessel,"
                        'Kontrollkästchen erfassen
                        If cbFristen.Checked Then
                            strSQL = strSQL & " Fristenkontrolle = 1,"
                        Else
                            strSQL = strSQL & " Fristenkontrolle = 0,"
                        End If
                        If cbSpez.Checked Then
                            strSQL = strSQL & " Spezialformulare = 1,"
                        Else
                            strSQL = strSQL & " Spezialformulare = 0,"
                        End If
                        If cbPendenzen.Checked Then
                            strSQL = strSQL & " Option1 = 1,"
                        Else
                            strSQL = strSQL & " Option1 = 0,"
                        End If
                        ' Unlike the insert, Option2 here follows cbBnA, although the key check
                        ' always used True for it.
                        If cbBnA.Checked Then
                            strSQL = strSQL & " Option2 = 1,"
                        Else
                            strSQL = strSQL & " Option2 = 0,"
                        End If
                        If cbVST.Checked Then
                            strSQL = strSQL & " Option3 = 1,"
                        Else
                            strSQL = strSQL & " Option3 = 0,"
                        End If
                        If cbOption4.Checked Then
                            strSQL = strSQL & " Option4 = 1,"
                        Else
                            strSQL = strSQL & " Option4 = 0,"
                        End If
                        ' Each count is turned into text with CType and placed in the SQL
                        ' unquoted. Example: uneGRNA = 3 gives " GRNA = 3,".
                        strSQL = strSQL & " GRNA = " & CType(uneGRNA.Value, String) & ","
                        strSQL = strSQL & " GRJU = " & CType(uneGRJU.Value, String) & ","
                        strSQL = strSQL & " PlaetzeNA = " & CType(unePlaetzeNA.Value, String) & ","
                        strSQL = strSQL & " PlaetzeJU = " & CType(unePlaetzeJU.Value, String) & ","
                        strSQL = strSQL & " UpdatedBy = " & gUserId & ","
                        ' The client-culture text of Zeitstempel is embedded as a quoted literal,
                        ' so the server has to read that date format.
                        strSQL = strSQL & " UpdatedDate = '" & Zeitstempel & "'"
                        ' Limits the update to the current company's version 2018 row, the same
                        ' row the existence probe found.
                        strSQL = strSQL & " Where FirmaId = " & gFirma
                        strSQL = strSQL & " and Version = 2018"
                        Try
                            With myDadapter
                                .Connection = mySQLConnection
                                .CommandText = strSQL
                                .Parameters.Add("@FirmaName", SqlDbType.VarChar, 50, "FirmaName").Value = fncText(txtFirma.Text.Trim)
                                .Parameters.Add("@MaxUsers", SqlDbType.NVarChar, 50, "MaxUsers").Value = txtKeyCode.Text.Trim
                                .Parameters.Add("@Schluessel", SqlDbType.VarChar, 100, "Schluessel").Value = txtSchluessel.Text.Trim
                                .ExecuteNonQuery()
                                .Dispose()
                            End With
                        Catch ex As Exception
                            MsgBox("Änderung konnten nicht gespeichert werden: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                        End Try
                    End If
                    ' Closes the connection on both branches. OK is set even after a caught
                    ' failure was reported, and that closes the dialog.
                    mySQLConnection.Close()
                    DialogResult = DialogResult.OK
                End If
            Else
                ' For a wrong key the text is focused and selected for retyping, and None keeps
                ' the dialog open.
                MsgBox("Lizenzschlüssel ungültig!", MsgBoxStyle.Critical, "SIEMI Hinweis")
                txtSchluessel.Focus()
                txtSchluessel.SelectAll()
                DialogResult = DialogResult.None
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns False when any check fails, showing one message per failed check. A key code shorter
    ''' than 4 characters reports first; longer codes are decrypted, and a non-numeric result counts
    ''' as 0. The name, key, empty code and count checks then report only the first failure among
    ''' them. So an empty code whose name and key pass shows both the short-code and the fill-in
    ''' message. Example: a code decrypting to "25" passes with uneAnzahl 25 but fails with 24.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim blnResult As Boolean
        Dim strDecOrtyCode As String = "0"

        blnResult = True
        If txtKeyCode.Text.Trim.Length >= 0 And txtKeyCode.Text.Trim.Length < 4 Then
            MsgBox("Die Eingabe - Anzahl Mitarbeiter SIEMI - ist falsch!", MsgBoxStyle.Critical)
            blnResult = False
        Else
            strDecOrtyCode = m_symmetric.DecryptData("SIEMI", txtKeyCode.Text.Trim)
            If IsNumeric(strDecOrtyCode) = False Then strDecOrtyCode = "0"
        End If
        If txtFirma.Text.Trim.Length < 6 Then
            MsgBox("Bitte gültigen Firmanamen eingeben (min. 6 Zeichen)!", MsgBoxStyle.Critical)
            blnResult = False
        ElseIf txtSchluessel.Text.Trim.Length < 6 Then
            MsgBox("Bitte richtigen Lizenzschlüssel eingeben!", MsgBoxStyle.Critical)
            blnResult = False
        ElseIf txtKeyCode.Text.Trim.Length = 0 Then
            MsgBox("Bitte Eingabefeld - Anzahl Mitarbeiter SIEMI - ausfüllen!", MsgBoxStyle.Critical)
            blnResult = False
        ElseIf CInt(strDecOrtyCode) <> uneAnzahl.Value Then
            MsgBox("Anzahl Mitarbeiter ungültig!", MsgBoxStyle.Critical)
            blnResult = False
        End If

        ' The return value is assigned through the function name instead of Return, so the
        ' DialogResult reset below still runs.
        DatenUeberpruefung = blnResult

        ' Cleared on every call so the save button never closes the form by itself;
        ' btnSpeichern_Click sets OK only after a successful check path.
        DialogResult = DialogResult.None
    End Function

    ''' <summary>
    ''' Normalises the name with fncText when focus leaves. The save handler applies fncText again
    ''' to the trimmed name before storing it.
    ''' </summary>
    Private Sub txtFirma_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFirma.LostFocus
        txtFirma.Text = fncText(txtFirma.Text)
    End Sub

    ''' <summary>
    ''' Applies the same fncText normalisation to the key before it is compared and stored.
    ''' </summary>
    Private Sub txtSchluessel_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtSchluessel.LostFocus
        txtSchluessel.Text = fncText(txtSchluessel.Text)
    End Sub

    ''' <summary>
    ''' Selects the whole value when one of the four numeric editors is entered. The call is
    ''' late-bound on an Object sender, so the control must expose a member named selectALL.
    ''' </summary>
    Private Sub on_enter(ByVal sender As Object, ByVal e As EventArgs) _
     Handles uneGRNA.Enter, uneGRJU.Enter, unePlaetzeNA.Enter, unePlaetzeJU.Enter

        sender.selectALL()

    End Sub
    ''' <summary>
    ''' Selects all text when the name, key or key code editor enters edit mode, using the same
    ''' late-bound call.
    ''' </summary>
    Private Sub txtFirma_AfterEnterEditMode(ByVal sender As Object, ByVal e As EventArgs) Handles txtFirma.AfterEnterEditMode, txtSchluessel.AfterEnterEditMode, txtKeyCode.AfterEnterEditMode
        sender.selectall
    End Sub
    Private Sub Betrag_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _
        uneGRNA.MouseClick, uneGRJU.MouseClick, unePlaetzeNA.MouseClick, unePlaetzeJU.MouseClick
        ' Passes the clicked editor on so that a first click in it selects its value.
        TextMarkieren(sender)
    End Sub
    ''' <summary>
    ''' Holds the tab index of the field last handled, letting TextMarkieren tell a first click in a
    ''' field from a repeated one.
    ''' </summary>
    Dim intLastField As Integer
    Private Sub TextMarkieren(ByVal sender As Object)
        'Bringt Text in Textfeldern zur Markierung
        If intLastField <> sender.tabindex Then
            ' Only numeric editors are selected here. Other senders just update intLastField.
            If TypeOf sender Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
                Dim numEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor =
                CType(sender, Infragistics.Win.UltraWinEditors.UltraNumericEditor)
                If Not numEditor Is Nothing Then
                    numEditor.Editor.SelectionStart = 0
                    numEditor.Editor.SelectionLength = numEditor.Editor.TextLength
                End If
            End If
            ' Recording the field is what makes the next click in it skip the selection.
            intLastField = sender.tabindex
        End If
    End Sub
    ''' <summary>
    ''' Records the field being left. When focus comes back, on_enter selects the value and a
    ''' following click does not reselect it.
    ''' </summary>
    Private Sub on_leave(ByVal sender As Object, ByVal e As EventArgs) _
        Handles uneGRNA.Leave, uneGRJU.Leave, unePlaetzeNA.Leave, unePlaetzeJU.Leave, txtFirma.Leave, txtSchluessel.Leave, cbFristen.Leave, cbSpez.Leave
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Runs only when the key code is not empty. It decrypts the untrimmed text, while
    ''' DatenUeberpruefung decrypts the trimmed text.
    ''' </summary>
    Private Sub txtKeyCode_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtKeyCode.Leave
        If txtKeyCode.Text.Trim.Length > 0 Then
            Dim strDecOrtyCode As String
            Dim intAnzahl As Integer
            strDecOrtyCode = m_symmetric.DecryptData("SIEMI", txtKeyCode.Text)
            ' A non-numeric result replaces the field text with "0". That single character is
            ' later rejected by DatenUeberpruefung's length check of at least 4.
            If IsNumeric(strDecOrtyCode) = False Then
                strDecOrtyCode = "0"
                txtKeyCode.Text = "0"
            End If
            intAnzahl = CInt(strDecOrtyCode)
            ' Accepts counts from 1 to 9999 only. Example: "12" sets uneAnzahl to 12, while "0" or
            ' "10000" shows the message and sets it to 0.
            If intAnzahl < 1 Or intAnzahl > 9999 Then
                MsgBox("Anzahl Mitarbeiter nicht möglich!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "SIEMI")
                ' Setting 0 leaves a mismatch with any valid code, so the save check fails until a
                ' valid code is entered again.
                uneAnzahl.Value = 0
                Exit Sub
            Else
                uneAnzahl.Value = intAnzahl
            End If
        End If
    End Sub
End Class
