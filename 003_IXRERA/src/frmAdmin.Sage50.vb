' Imports debtor accounts and their addresses from a Sage50 client into the SQL Server tables
' mAdressen and mProjekte, and lets the user choose the Sage50 client whose path is kept for the
' firm. KnopfVerz_Click logs in to Sage50, puts the returned client path into gMandantBuchhaltung
' and lblSage50Mandant, and on MSSQL also stores it in mFirma2012. btnSageDebi_Click takes that
' label text as the client, logs in with the password from txtPW, and walks the personal accounts.
' For each debtor it creates the address if it is missing and, unless cbnurAdressen is checked, a
' project linked to that address. Progress and errors are appended to txtInfo2 as a running log,
' and the globals gFirma, gUserId and gLeitWaehrung supply the firm, user and currency for every
' inserted row.
#Region " Imports "

Imports System
Imports System.Data

Imports System.Data.Sql
Imports System.Data.SqlClient

Imports Infragistics.Win.UltraWinGrid

Imports GemBox.Document

Imports SesamFibuSDK

#End Region

Partial Public Class frmAdmin
    Inherits System.Windows.Forms.Form

#Region " Declarations "

#End Region

#Region " btnSageDebi_Click "

    ''' <summary>
    ''' Runs the import for the client named in lblSage50Mandant. Each account is handled on its
    ''' own: a skip or a failed insert affects only that account. An exception that escapes the
    ''' per-account handling stops the remaining accounts.
    ''' </summary>
    Private Sub btnSageDebi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSageDebi.Click

        Dim strInsert As String

        Dim bolOK As Boolean
        Dim intPKNr As Int32
        Dim intKontoNr As Int32
        Dim intAdressID As Int32
        Dim intWKZ As Int32

        Dim strAnrede As String
        Dim strBriefanrede As String
        Dim strKurzadresse As String
        Dim strEMail As String
        Dim strFirma As String
        Dim strHomepage As String
        Dim strLand As String
        Dim strPLZ As String
        Dim strOrt As String
        Dim strSprache As String
        Dim strStrasse As String
        Dim strTelefonNr As String
        Dim strTelefax As String
        Dim strZusatz1 As String
        Dim strZusatz2 As String

        Dim strKundenNr As String
        Dim strAdresse As String
        Dim dblBudget As Double
        Dim dblKreditlimite As Double

        Dim strUpdateDate As String
        Dim DebiContact As New OMandant
        Dim DebiAdresse As Adresse
        Dim DebiPkSet As OPkSet


        ' Taken once per click, so every address and project written in this run carries the same
        ' UpdatedDate. It is kept as text and converted back when it is bound to the date
        ' parameters.
        strUpdateDate = Date.Now


        Windows.Forms.Cursor.Current = Cursors.AppStarting

        ' The label is the input here. After a successful login it is overwritten with the path
        ' that Sage50 reports.
        gMandantBuchhaltung = lblSage50Mandant.Text

        Try
            ' The code treats a return value of 0 as success. Any other value shows the "could not
            ' be opened" message, and nothing is read or written.
            If DebiContact.Login(2, gMandantBuchhaltung, txtPW.Text.Trim) = 0 Then
                gMandantBuchhaltung = DebiContact.Pfad
                lblSage50Mandant.Text = gMandantBuchhaltung

                Try

                    ' Only the header text differs between the two modes. Whether projects are
                    ' created is decided later, per account, by the same checkbox.
                    If cbnurAdressen.Checked = True Then
                        txtInfo2.Text = "Beginn Einlesen Adressen zu Debitoren von Sage50" + ControlChars.CrLf + ControlChars.CrLf
                    Else
                        txtInfo2.Text = "Beginn Einlesen Adressen und Debitoren von Sage50" + ControlChars.CrLf + ControlChars.CrLf
                    End If

                    ' One account set and one address object are created before the loop. They are
                    ' reused for every account, so each iteration overwrites the values of the
                    ' previous one.
                    DebiPkSet = DebiContact.NeuPK
                    DebiAdresse = DebiContact.NeuAdresse

                    ' Runs AnzPK times. With zero accounts, only the header line appears in the
                    ' log.
                    For intCount As Integer = 0 To DebiContact.AnzPK - 1

                        bolOK = True

                        ' The first pass calls LesenRel with 0 and every later pass with 3. The
                        ' record that the following properties return depends on this call.
                        If intCount = 0 Then
                            DebiPkSet.LesenRel(0)
                        Else
                            DebiPkSet.LesenRel(3)
                        End If

                        ' Creditor accounts are skipped silently, with no log line, so only
                        ' debtors reach the address and project steps.
                        If DebiPkSet.IstKredi = False Then

                            txtInfo2.Text = txtInfo2.Text & DebiPkSet.PkNr & ControlChars.CrLf

                            intPKNr = DebiPkSet.PkNr
                            ' CInt throws if KontoNr cannot be converted. That exception is caught
                            ' only by the handler around the whole loop, so the import stops at
                            ' that account.
                            intKontoNr = CInt(DebiPkSet.KontoNr)

                            strAdresse = DebiPkSet.Bezeichnung

                            dblBudget = DebiPkSet.Budget
                            dblKreditlimite = DebiPkSet.Kreditlimite
                            strKundenNr = DebiPkSet.KundenNr


                            ' A missing or non-numeric AdressID becomes 0. Such accounts fall
                            ' through to the "Fehler beim Lesen der Adresse" log entry instead of
                            ' being imported.
                            If IsNumeric(DebiPkSet.AdressID) Then
                                intAdressID = CInt(DebiPkSet.AdressID)
                            Else
                                intAdressID = 0
                            End If


                            ' Project codes are written in upper case by the insert below. The
                            ' description is brought to the same case before it is looked up.
                            strAdresse = strAdresse.ToUpper

                            ' A rerun skips an account completely, including its address, when
                            ' its description matches an existing project code. A project whose
                            ' code (the company name) exists is not inserted again below.
                            If ProjekteIdLesen(strAdresse) > 0 Then
                                txtInfo2.Text = txtInfo2.Text & "- Projekt " & strAdresse & " PK-Nr. " & intPKNr & " bereits vorhanden!" & ControlChars.CrLf
                                bolOK = False

                            ElseIf intAdressID > 0 Then

                                'Adresse vorhanden

                                If DebiAdresse.Lesen(CStr(intAdressID)) = 0 Then
                                    ' These fields are copied from the Sage50 address that was
                                    ' just read. They feed the mAdressen insert only when no
                                    ' address with the same search key exists yet.
                                    strAnrede = DebiAdresse.Briefanrede
                                    strBriefanrede = DebiAdresse.Briefanrede
                                    strKurzadresse = DebiAdresse.Code
                                    strEMail = DebiAdresse.EMail
                                    strFirma = DebiAdresse.Firma
                                    strHomepage = DebiAdresse.Homepage
                                    strLand = DebiAdresse.Land
                                    strPLZ = DebiAdresse.PLZ
                                    strOrt = DebiAdresse.Ort
                                    strSprache = DebiAdresse.Sprache
                                    strStrasse = DebiAdresse.Strasse
                                    strTelefonNr = DebiAdresse.Telefon1
                                    strTelefax = DebiAdresse.Telefon2
                                    strTelefax = DebiAdresse.Telefon3
                                    strTelefax = DebiAdresse.Telefon4
                                    strZusatz1 = DebiAdresse.Zusatz1
                                    strZusatz2 = DebiAdresse.Zusatz2

                                    ' strFirma, first passed through fncText2 and then
                                    ' upper-cased, is the single key of this import. It is used
                                    ' for the address lookup, Suchschluessel, Name and
                                    ' ProjekteCode. For example, a Firma of "Muster AG" that
                                    ' fncText2 leaves unchanged becomes "MUSTER AG" in all four
                                    ' places.
                                    strFirma = fncText2(strFirma)
                                    strFirma = strFirma.ToUpper

                                    Try
                                        Dim scnAdrProj As New SqlConnection
                                        scnAdrProj.ConnectionString = myConnectionString

                                        scnAdrProj.Open()

                                        ' AdressenIdLesen assigns intAdressenId, which is not
                                        ' declared in this method. It is read again after the
                                        ' insert to obtain the new row's id.
                                        intAdressenId = AdressenIdLesen(strFirma)

                                        ' An existing address is reused and bolOK stays True, so a
                                        ' project can still be created and linked to it.
                                        If intAdressenId > 0 Then
                                            txtInfo2.Text = txtInfo2.Text & "- Adresse (Suchschlüssel bereits vorhanden) - " & strFirma & ControlChars.CrLf
                                        Else

                                            txtInfo2.Text = txtInfo2.Text & "- Neue Adresse: " & strFirma & ControlChars.CrLf
                                            Dim cmd As New SqlCommand

                                            Dim AdressenGruppe As String
                                            Dim SpracheID As Integer

                                            ' The same 40-character dot pattern is also written to
                                            ' ProjekteGruppen and fills the 40-character column.
                                            AdressenGruppe = "........................................"
                                            SpracheID = 1

                                            ' The values are bound as parameters, so company names
                                            ' and other texts from Sage50 are not spliced into the
                                            ' SQL text.
                                            strInsert = "INSERT INTO mAdressen (FirmaId, Suchschluessel, Anrede, Name, VorName, "
                                            strInsert = strInsert & " Zusatz1, Zusatz2, Strasse, PostFach, Land, PLZ, Ort, Briefanrede1, Briefanrede2, "
                                            strInsert = strInsert & " Kurzadresse, AdressenGruppen, FrauName, FrauVorName, SpracheId, UpdatedBy, UpdatedDate, Status, Gesperrt) "
                                            strInsert = strInsert & " VALUES (@FirmaID, @Suchschluessel, @Anrede, @Name, @VorName, "
                                            strInsert = strInsert & " @Zusatz1, @Zusatz2, @Strasse, @PostFach, @Land, @PLZ, @Ort, @Briefanrede1, @Briefanrede2, "
                                            strInsert = strInsert & " @Kurzadresse, @AdressenGruppen, @FrauName, @FrauVorName, @SpracheId, @UpdatedBy, @UpdatedDate, @Status, @Gesperrt)"

                                            ' gFirma ties the new address to the current firm. The
                                            ' later AdressenIdLesen and ProjekteIdLesen lookups
                                            ' are expected to find this row by its search key.
                                            cmd.Parameters.Add("@FirmaID", SqlDbType.Int, 4, "FirmaID").Value = gFirma
                                            cmd.Parameters.Add("@Suchschluessel", SqlDbType.VarChar, 50, "Suchschluessel").Value = strFirma.ToUpper
                                            cmd.Parameters.Add("@Anrede", SqlDbType.VarChar, 30, "Anrede").Value = strAnrede
                                            cmd.Parameters.Add("@Name", SqlDbType.VarChar, 30, "Name").Value = strFirma
                                            cmd.Parameters.Add("@VorName", SqlDbType.VarChar, 30, "VorName").Value = ""
                                            cmd.Parameters.Add("@Zusatz1", SqlDbType.VarChar, 30, "Zusatz1").Value = strZusatz1
                                            cmd.Parameters.Add("@Zusatz2", SqlDbType.VarChar, 30, "Zusatz2").Value = strZusatz2
                                            cmd.Parameters.Add("@Strasse", SqlDbType.VarChar, 30, "Strasse").Value = strStrasse
                                            cmd.Parameters.Add("@PostFach", SqlDbType.VarChar, 20, "PostFach").Value = ""
                                            cmd.Parameters.Add("@Land", SqlDbType.VarChar, 5, "Land").Value = strLand
                                            cmd.Parameters.Add("@PLZ", SqlDbType.VarChar, 10, "PLZ").Value = strPLZ
                                            cmd.Parameters.Add("@Ort", SqlDbType.VarChar, 40, "Ort").Value = strOrt
                                            cmd.Parameters.Add("@Briefanrede1", SqlDbType.VarChar, 50, "Briefanrede1").Value = strBriefanrede
                                            cmd.Parameters.Add("@Briefanrede2", SqlDbType.VarChar, 50, "Briefanrede2").Value = ""
                                            cmd.Parameters.Add("@kurzadresse", SqlDbType.VarChar, 30, "kurzadresse").Value = strKurzadresse
                                            cmd.Parameters.Add("@AdressenGruppen", SqlDbType.VarChar, 40, "AdressenGruppen").Value = AdressenGruppe
                                            cmd.Parameters.Add("@FrauName", SqlDbType.VarChar, 30, "FrauName").Value = ""
                                            cmd.Parameters.Add("@FrauVorName", SqlDbType.VarChar, 30, "FrauVorName").Value = ""
                                            cmd.Parameters.Add("@SpracheId", SqlDbType.Int, 4, "SpracheId").Value = SpracheID
                                            cmd.Parameters.Add("@UpdatedBy", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                            ' The text timestamp taken at the start of the click
                                            ' is bound to a SmallDateTime parameter.
                                            cmd.Parameters.Add("@UpdatedDate", SqlDbType.SmallDateTime, 4, "UpdatedDate").Value = strUpdateDate
                                            cmd.Parameters.Add("@Status", SqlDbType.VarChar, 1, "Status").Value = "0"
                                            cmd.Parameters.Add("@Gesperrt", SqlDbType.VarChar, 1, "Gesperrt").Value = "0"

                                            Try
                                                cmd.Connection = scnAdrProj
                                                cmd.CommandText = strInsert
                                                cmd.ExecuteNonQuery()
                                            Catch ex As Exception
                                                MsgBox("Fehler beim Schreiben der Adresse: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                                                txtInfo2.Text = txtInfo2.Text & ">>>> Fehler beim Schreiben der Adresse: " & strFirma & ControlChars.CrLf
                                                ' Clearing bolOK stops the project insert for this
                                                ' account only; the loop moves on to the next
                                                ' account.
                                                bolOK = False
                                            End Try
                                            cmd = Nothing
                                        End If

                                        ' Projects are created only when the address step has not
                                        ' failed and the "addresses only" checkbox is cleared. An
                                        ' address that already existed also leads here.
                                        If bolOK And cbnurAdressen.Checked = False Then
                                            ' The lookup is repeated because a freshly inserted
                                            ' address has an id only after the insert. This read
                                            ' picks it up.
                                            intAdressenId = AdressenIdLesen(strFirma)

                                            ' This check uses the cleaned company name, whereas
                                            ' the earlier skip check used the account description.
                                            ' An account can pass the first check and still be
                                            ' stopped here.
                                            If ProjekteIdLesen(strFirma) > 0 Then
                                                txtInfo2.Text = txtInfo2.Text & "- Projekt " & strFirma & " PK-Nr. " & intPKNr & " bereits vorhanden!" & ControlChars.CrLf
                                            ElseIf intAdressenId > 0 Then

                                                ' Every project gets the currency id of
                                                ' gLeitWaehrung rather than a currency taken from
                                                ' the Sage50 account.
                                                intWKZ = WaehrungIdLesen(gLeitWaehrung)

                                                strInsert = "Insert Into mProjekte (FirmaId,ProjekteCode,AdressenId,ProjekteNummer,PersonenKonto,FibuKonto,Bemerkungen1,Bemerkungen2,Bemerkungen3,Bemerkungen4,ProjekteGruppen,"
                                                strInsert = strInsert & "AnsatzNummer,AnsatzBetrag,Budget,BudgetStd,Limite,LimiteStd,WaehrungId,"
                                                strInsert = strInsert & "MWSTBerechnen,Gesperrt,UpdatedBy,UpdatedDate,Status)"
                                                strInsert = strInsert & " Values (@FirmaId,@ProjekteCode,@AdressenId,@ProjekteNummer,@PersonenKonto,@FibuKonto,@Bemerkungen1,@Bemerkungen2,@Bemerkungen3,@Bemerkungen4,@ProjekteGruppen,"
                                                strInsert = strInsert & "@AnsatzNummer,@AnsatzBetrag,@Budget,@BudgetStd,@Limite,@LimiteStd,@WaehrungId,"
                                                strInsert = strInsert & "@MWSTBerechnen,@Gesperrt,@UpdatedBy,@UpdatedDate,@Status)"

                                                Dim cmd2 As New SqlCommand

                                                cmd2.Parameters.Add("@FirmaId", SqlDbType.Int, 0, "FirmaId").Value = gFirma
                                                ' The project code is the same upper-cased company
                                                ' name as the address search key, so address and
                                                ' project can be found by one value.
                                                cmd2.Parameters.Add("@ProjekteCode", SqlDbType.VarChar, 50, "ProjekteCode").Value = strFirma.ToUpper
                                                cmd2.Parameters.Add("@AdressenId", SqlDbType.Int, 0, "AdressenId").Value = intAdressenId
                                                ' The customer number from Sage50 becomes the
                                                ' project number. The personal account and ledger
                                                ' account numbers follow, so the project keeps its
                                                ' link to the Sage50 account.
                                                cmd2.Parameters.Add("@ProjekteNummer", SqlDbType.VarChar, 10, "ProjekteNummer").Value = strKundenNr
                                                cmd2.Parameters.Add("@PersonenKonto", SqlDbType.Int, 0, "PersonenKonto").Value = intPKNr
                                                cmd2.Parameters.Add("@FibuKonto", SqlDbType.Int, 0, "FibuKonto").Value = intKontoNr
                                                cmd2.Parameters.Add("@Bemerkungen1", SqlDbType.VarChar, 50, "Bemerkungen1").Value = ""
                                                cmd2.Parameters.Add("@Bemerkungen2", SqlDbType.VarChar, 50, "Bemerkungen2").Value = ""
                                                cmd2.Parameters.Add("@Bemerkungen3", SqlDbType.VarChar, 50, "Bemerkungen3").Value = ""
                                                cmd2.Parameters.Add("@Bemerkungen4", SqlDbType.VarChar, 50, "Bemerkungen4").Value = ""
                                                cmd2.Parameters.Add("@ProjekteGruppen", SqlDbType.VarChar, 40, "ProjekteGruppen").Value = "........................................"
                                                cmd2.Parameters.Add("@AnsatzNummer", SqlDbType.Int, 0, "AnsatzNummer").Value = 1
                                                cmd2.Parameters.Add("@AnsatzBetrag", SqlDbType.Float, 0, "AnsatzBetrag").Value = 0
                                                ' Budget and credit limit are copied as amounts.
                                                ' Their hour counterparts, AnsatzBetrag and
                                                ' AnsatzNummer are fixed defaults, not values from
                                                ' Sage50.
                                                cmd2.Parameters.Add("@Budget", SqlDbType.Float, 0, "Budget").Value = dblBudget
                                                cmd2.Parameters.Add("@BudgetStd", SqlDbType.Float, 0, "BudgetStd").Value = 0
                                                cmd2.Parameters.Add("@Limite", SqlDbType.Float, 0, "Limite").Value = dblKreditlimite
                                                cmd2.Parameters.Add("@LimiteStd", SqlDbType.Float, 0, "LimiteStd").Value = 0
                                                cmd2.Parameters.Add("@WaehrungId", SqlDbType.Int, 0, "WaehrungId").Value = intWKZ
                                                cmd2.Parameters.Add("@MWSTberechnen", SqlDbType.VarChar, 1, "MWSTberechnen").Value = "0"
                                                cmd2.Parameters.Add("@Gesperrt", SqlDbType.VarChar, 1, "Gesperrt").Value = "0"
                                                cmd2.Parameters.Add("@Updatedby", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                                                cmd2.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strUpdateDate
                                                cmd2.Parameters.Add("@Status", SqlDbType.VarChar, 1, "Status").Value = "0"

                                                Try
                                                    cmd2.Connection = scnAdrProj
                                                    cmd2.CommandText = strInsert
                                                    cmd2.ExecuteNonQuery()
                                                Catch ex As Exception
                                                    MsgBox("Fehler beim Speichern des Projekts: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                                                    ' A failed project insert is logged but does not
                                                    ' change bolOK, and the loop continues with the next
                                                    ' account.
                                                    txtInfo2.Text = txtInfo2.Text & ">>>> Fehler beim Schreiben des Projekts: " & strAdresse & ControlChars.CrLf
                                                End Try
                                                cmd2 = Nothing
                                            End If
                                        End If

                                        ' This line is reached only when no exception occurs
                                        ' inside the block. Errors from Open or the lookups jump
                                        ' to the handler below, which shows a message and moves on
                                        ' to the next account.
                                        scnAdrProj.Close()
                                    Catch ex As Exception
                                        ' Catches failures of the connection or the lookups for
                                        ' this one account. Unlike the insert handlers, it does
                                        ' not add a line to txtInfo2.
                                        MsgBox("Fehler beim Speichern! " & ex.Message, MsgBoxStyle.Exclamation, "SIEMI")
                                    End Try
                                Else
                                    ' Reached when the Sage50 address read for a positive AdressID
                                    ' does not return 0. The account is reported both in a message
                                    ' box and in the log.
                                    MsgBox("Keine Adresse zum PK " & intPKNr & " vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
                                    txtInfo2.Text = txtInfo2.Text & ">>>> Keine Adresse zum PK " & intPKNr & " vorhanden!" & ControlChars.CrLf
                                End If
                            Else
                                ' The account's upper-cased description is logged because no
                                ' address data has been read for it.
                                txtInfo2.Text = txtInfo2.Text & ">>>> Fehler beim Lesen der Adresse für: " & strAdresse & ControlChars.CrLf
                            End If
                        End If
                    Next intCount

                Catch ex As Exception
                    ' Any exception that is not handled per account ends the loop. Accounts
                    ' processed before it keep their inserted rows.
                    txtInfo2.Text = txtInfo2.Text & ControlChars.CrLf & ">>>Fehler beim Einlesen der Adressen und Debitoren!" & ControlChars.CrLf
                    MsgBox("Fehler beim Einlesen der Adressen und Debitoren: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try

            Else
                ' A non-zero login result leaves the label holding the typed client name, because
                ' it is replaced only on success.
                MsgBox("Sage50 Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "SIEMI")
            End If

        Catch ex As Exception
            ' Exceptions from creating or logging in to OMandant end up here, without the
            ' exception text.
            MsgBox("Fehler beim Öffnen des Sage50 Mandanten!", MsgBoxStyle.Critical, "SIEMI")
        End Try

    End Sub


#End Region

#Region " KnopfVerz_Click "

    ''' <summary>
    ''' Selects the Sage50 client and stores its path. btnSageDebi_Click later reads that path from
    ''' lblSage50Mandant.
    ''' </summary>
    Private Sub KnopfVerz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KnopfVerz.Click

        Dim cmd1 As SqlCommand

        Dim strUpdate As String
        Dim strUpdateDate As Date


        ' For the TAF and Sage200 interfaces, no Sage50 login is attempted. The label text makes
        ' the import button's later login use that text as the client name.
        If mySchnittstelle = "TAF" Or mySchnittstelle = "Sage200" Then
            lblSage50Mandant.Text = "keine Sage50 Schnittstelle"
            Exit Sub
        Else
            Try
                Dim contact As New OMandant

                ' The login is called with an empty client and an empty password, and a return
                ' value of 0 is treated as success. The reported Pfad then supplies the chosen
                ' client.
                If contact.Login(2, "", "") = 0 Then

                    ' An empty path leaves the global, the label and the database unchanged, and
                    ' no message is shown.
                    If contact.Pfad.Trim.Length > 0 Then

                        gMandantBuchhaltung = contact.Pfad

                        lblSage50Mandant.Text = gMandantBuchhaltung

                        strUpdateDate = Date.Now

                        ' For other database settings, only the global and the label are updated,
                        ' so the path is not persisted.
                        If myDatabase = "MSSQL" Then

                            Dim scnMtLesen As New SqlConnection
                            cmd1 = New SqlCommand
                            scnMtLesen.ConnectionString = myConnectionString
                            scnMtLesen.Open()

                            strUpdate = "UPDATE mFirma2012 Set "
                            strUpdate = strUpdate + " MandantBuchhaltung = @MandantBuchhaltung, "
                            strUpdate = strUpdate + " UpdatedBy = @UpdatedBy,"
                            strUpdate = strUpdate + " UpdatedDate = @UpdatedDate "
                            ' Only the firm's row with Version 2018 is updated. If no such row
                            ' exists, the update affects no rows and nothing reports it.
                            strUpdate = strUpdate + " Where FirmaId = @FirmaId AND Version = 2018 "

                            Try
                                ' AddWithValue infers each parameter type from its value.
                                ' UpdatedDate is passed as a date value.
                                cmd1.Parameters.AddWithValue("@MandantBuchhaltung", gMandantBuchhaltung)
                                cmd1.Parameters.AddWithValue("@UpdatedBy", gUserId)
                                cmd1.Parameters.AddWithValue("@UpdatedDate", strUpdateDate)
                                cmd1.Parameters.AddWithValue("@FirmaId", gFirma)
                                cmd1.Connection = scnMtLesen
                                cmd1.CommandText = strUpdate
                                cmd1.ExecuteNonQuery()
                                cmd1.Dispose()
                            Catch ex As Exception
                                MsgBox("Änderungen konnten nicht in Firma gespeichert werden: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                            End Try

                            ' Runs after the inner handler, so the connection is closed even when
                            ' the update fails. An exception from Open is caught by the outer
                            ' handler instead.
                            scnMtLesen.Close()

                        End If
                    End If

                Else
                    ' A non-zero login result leaves the previous path in the global and the label
                    ' unchanged.
                    MsgBox("Sage Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "SIEMI")

                End If

            Catch ex As Exception
                MsgBox("Fehler beim Öffnen des Sage Mandanten!", MsgBoxStyle.Critical, "SIEMI")
            End Try

        End If

    End Sub

#End Region

End Class
