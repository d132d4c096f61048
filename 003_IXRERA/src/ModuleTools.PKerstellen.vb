' Provides shared helpers for projects, addresses and company settings. They check project codes
' and numbers for duplicates, read address details and company settings, map a day number to a
' German weekday name, run incremental type-ahead in a ComboBox, and sync a project's address and
' personal account into a SesamFibuSDK mandant (PKerstellen). Every database function opens its
' own SqlConnection from myConnectionString, and most of them filter by the global gFirma. Many
' failures end in a message box rather than a thrown exception, and the function then returns its
' default or partly filled value. Call order matters for shared globals: LesenPfadDokumente sets
' gstrHauptPfad, which LesenMandantBuchhaltung uses as its fallback, and PKerstellen overwrites
' gMandantBuchhaltung after logging in.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Text
Imports System.Runtime.InteropServices.COMException


Partial Module ModuleTools

    ''' <summary>
    ''' Returns True when no other project has the code strProCode, and False when one does. A
    ''' message box is shown on a duplicate only if bolMeldung is True.
    ''' </summary>
    Public Function TestObProjektVorhanden(strProCode As String, intProId As Integer, Optional bolMeldung As Boolean = True) As Boolean

        TestObProjektVorhanden = True
        Dim strSql As String

        strSql = "SELECT ProjekteId, ProjekteCode, ProjekteNummer from mProjekte where ProjekteCode = @ProCode"
        ' A positive intProId leaves that project's own row out of the search, so editing a
        ' project does not report its own code as a duplicate. Pass 0 or less for a new project.
        If intProId > 0 Then
            strSql = strSql & " AND ProjekteId <> " & intProId
        End If
        Dim myConnection As New SqlConnection
        Dim mysqlCommand As New SqlCommand
        Dim mySqlCommand2 As New SqlCommand

        myConnection.ConnectionString = myConnectionString
        myConnection.Open()
        mySqlCommand2.Connection = myConnection
        mySqlCommand2.CommandText = strSql
        ' A Nothing code is sent as an empty string, so the query only matches projects whose code
        ' is empty.
        mySqlCommand2.Parameters.AddWithValue("@ProCode", If(strProCode, ""))

        ' ExecuteScalar returns the ProjekteId of the first matching row. With no match it returns
        ' Nothing, which does not compare greater than 0, so the result stays True.
        If mySqlCommand2.ExecuteScalar > 0 Then
            If bolMeldung = True Then
                MsgBox(gProjektBezeichnungEZ & " bereits vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
            End If
            myConnection.Close()
            TestObProjektVorhanden = False
        End If

        mySqlCommand2.Dispose()
        myConnection.Close()

    End Function

    ''' <summary>
    ''' Works like TestObProjektVorhanden but checks ProjekteNummer and always shows the message on
    ''' a duplicate. The result is True when the number is free.
    ''' </summary>
    Public Function TestObProjektNummerVorhanden(strProNr As String, intProId As Integer) As Boolean

        Dim strSql As String
        TestObProjektNummerVorhanden = True

        ' A blank or whitespace-only number never counts as a duplicate: the query is skipped and
        ' True is returned.
        If strProNr.Trim.Length > 0 Then
            strSql = "SELECT ProjekteId, ProjekteCode, ProjekteNummer from mProjekte where ProjekteNummer = @ProNr"
            If intProId > 0 Then
                strSql = strSql & " AND ProjekteId <> " & intProId
            End If
            Dim myConnection As New SqlConnection
            Dim mysqlCommand As New SqlCommand
            Dim mySqlCommand2 As New SqlCommand

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            mySqlCommand2.Connection = myConnection
            mySqlCommand2.CommandText = strSql
            mySqlCommand2.Parameters.AddWithValue("@ProNr", strProNr)

            If mySqlCommand2.ExecuteScalar > 0 Then
                MsgBox(gProjektBezeichnungEW & "-Nr. bereits vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
                myConnection.Close()
                TestObProjektNummerVorhanden = False
            End If

            mySqlCommand2.Dispose()
            myConnection.Close()
        End If

    End Function

    ''' <summary>
    ''' Maps 0 to Sunday through 6 to Saturday. Any other value returns an empty string.
    ''' </summary>
    Public Function WochenTag(intTag As Int16) As String
        Select Case intTag
            Case 0
                WochenTag = "Sonntag"
            Case 1
                WochenTag = "Montag"
            Case 2
                WochenTag = "Dienstag"
            Case 3
                WochenTag = "Mittwoch"
            Case 4
                WochenTag = "Donnerstag"
            Case 5
                WochenTag = "Freitag"
            Case 6
                WochenTag = "Samstag"
            Case Else
                WochenTag = ""
        End Select
    End Function

    ''' <summary>
    ''' Looks up the address whose Suchschluessel equals strSuche and returns its DetailText and
    ''' DetailText2 for detail type intDetailNr, joined by strTZ. When nothing is found, or
    ''' intDetailNr is 0 or less, only strTZ is returned.
    ''' </summary>
    Public Function DetailAdressenLesen(strSuche As String, intDetailNr As Integer, strTZ As String) As String

        Dim strDetail As String = ""
        Dim strDetail2 As String = ""
        DetailAdressenLesen = ""
        Dim strSQL As String

        Dim myConnection As New SqlConnection
        Dim mySqlCommand As New SqlCommand
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        Try
            ' Detail type ids are expected to be positive. Otherwise no query runs and both parts
            ' stay empty.
            If intDetailNr > 0 Then
                strSQL = "select mAdressen.Suchschluessel,mAdressenDetail.DetailText, mAdressenDetail.DetailText2 from mAdressen"
                strSQL = strSQL & " inner join mAdressenDetail on mAdressen.AdressenId = mAdressenDetail.AdressenId "
                strSQL = strSQL & " where mAdressen.Suchschluessel = @Suche"
                strSQL = strSQL & " AND mAdressenDetail.AdressenZusatzId = " & intDetailNr

                mySqlCommand.Connection = myConnection
                mySqlCommand.CommandText = strSQL
                mySqlCommand.Parameters.AddWithValue("@Suche", If(strSuche, ""))

                Dim myReader As SqlDataReader
                myReader = mySqlCommand.ExecuteReader()
                ' Every matching row is read, and a later row's non-NULL value overwrites an
                ' earlier one, so the last row wins for each column separately.
                Do While myReader.Read()
                    If Not myReader.IsDBNull(1) Then
                        strDetail = myReader.GetString(1)
                    End If
                    If Not myReader.IsDBNull(2) Then
                        strDetail2 = myReader.GetString(2)
                    End If
                Loop
                mySqlCommand.Dispose()
                myReader.Close()
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        myConnection.Close()
        ' Example: DetailText "Zürich", DetailText2 "Nord" and strTZ " / " give "Zürich / Nord". A
        ' NULL DetailText2 gives "Zürich / ".
        DetailAdressenLesen = strDetail & strTZ & strDetail2

    End Function

    ''' <summary>
    ''' Returns the Bezeichnung of the address detail type intDetailNr. It returns an empty string
    ''' when the row is missing or NULL, or the query fails.
    ''' </summary>
    Public Function AdressenZusatzLesen(intDetailNr As Integer) As String

        Dim strDetail As String = ""
        AdressenZusatzLesen = ""
        Dim strSQL As String
        Dim myConnection As New SqlConnection
        Dim mySqlCommand As New SqlCommand

        strSQL = "Select Bezeichnung from mAdressenZusatz where AdressenZusatzId = " & intDetailNr
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        Try
            mySqlCommand.Connection = myConnection
            mySqlCommand.CommandText = strSQL

            Dim myReader As SqlDataReader
            myReader = mySqlCommand.ExecuteReader()
            Do While myReader.Read()
                If Not myReader.IsDBNull(0) Then
                    strDetail = myReader.GetString(0)
                End If
            Loop
            mySqlCommand.Dispose()
            myReader.Close()


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        myConnection.Close()
        AdressenZusatzLesen = strDetail

    End Function

    ''' <summary>
    ''' Call from a KeyUp-style handler. It first applies the key's own edit, then selects the first
    ''' item that starts with the current text and highlights the rest of that item after the typed
    ''' prefix.
    ''' </summary>
    Public Sub AutoCompleteCombo(ByVal combo As ComboBox, ByVal e As KeyEventArgs)

        ' Any runtime error jumps to Err_Exit and is shown to the user. One example is setting
        ' SelectedIndex to 0 on a combo with no items.
        On Error GoTo Err_Exit


        Dim strCurrentText As String, CurrentFoundIndex As Int32
        Dim currentNewText As String, ReturnValue As Boolean

        ' Delete, Back and the arrow keys change the text or the caret before matching. All other
        ' keys are matched against the text as it already stands.
        Select Case e.KeyCode

            Case Keys.Delete
                combo.Text = ""

            Case Keys.Back
                If combo.Text.Length > 0 Then
                    ' Backspace removes the last character of the trimmed text, so trailing spaces
                    ' are dropped as well.
                    combo.Text = Mid(combo.Text.Trim, 1, Len(combo.Text.Trim) - 1)
                End If


            Case Keys.Right
                If combo.SelectionStart < combo.Text.Length Then combo.SelectionStart += 1


            Case Keys.Left
                If combo.SelectionStart > 0 Then combo.SelectionStart -= 1

        End Select


        ' Keeps removing the last character until a prefix matches an item, or the text is down to
        ' one character or empty. The loop always ends because the text shrinks by one each time
        ' round.
        Do
            strCurrentText = combo.Text
            ' FindString finds the first item that begins with the text, ignoring case, and
            ' returns -1 if there is none.
            CurrentFoundIndex = combo.FindString(strCurrentText)

            If CurrentFoundIndex > -1 Then
                currentNewText = combo.Items.Item(CurrentFoundIndex).ToString()

                combo.SelectedIndex = CurrentFoundIndex

                ' The caret stays after the typed characters and the rest of the matched item is
                ' selected, so the next keystroke replaces the suggested part.
                combo.SelectionStart = strCurrentText.Length
                combo.SelectionLength = currentNewText.Length

                ReturnValue = True
            ElseIf strCurrentText.Length = 1 Or strCurrentText.Length = 0 Then
                combo.SelectedIndex = 0
                combo.SelectionStart = 0
                combo.SelectionLength = Len(combo.Text)


                ReturnValue = True
            Else
                ' Example: items "Bern" and "Basel" with typed text "Bex". There is no match, so
                ' the text becomes "Be" and the next pass selects "Bern", highlighting "rn".
                combo.SelectionStart = strCurrentText.Length - 1
                combo.SelectionLength = strCurrentText.Length - 1
                combo.Text = Mid(combo.Text, 1, Len(combo.Text) - 1)

            End If
        Loop While ReturnValue = False
        Exit Sub

Err_Exit:
        MessageBox.Show(Err.Description.ToString, "SIEMI")

    End Sub

    ''' <summary>
    ''' Counts the rows of table strDB for company gFirma where column strSuche is not NULL. Errors
    ''' are shown and the count reached so far is returned.
    ''' </summary>
    Public Function LesenAnzDatensaetze(strSuche As String, strDB As String) As Integer
        LesenAnzDatensaetze = 0
        Dim strSQL As String
        Dim myConnection As New SqlConnection
        Dim mySqlCommand As New SqlCommand
        ' The column and table names go into the SQL text as given, so they must be valid
        ' identifiers in this database.
        strSQL = "SELECT " & strSuche & " from " & strDB & " where FirmaId = " & gFirma
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()
        Try
            mySqlCommand.Connection = myConnection
            mySqlCommand.CommandText = strSQL

            Dim myReader As SqlDataReader
            myReader = mySqlCommand.ExecuteReader()
            ' Rows whose first column is NULL are read but not counted.
            Do While myReader.Read()
                If Not myReader.IsDBNull(0) Then
                    LesenAnzDatensaetze += 1
                End If
            Loop
            myReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        myConnection.Close()
        mySqlCommand.Dispose()

    End Function


    ''' <summary>
    ''' Reads the document folder of company gFirma from mFirma2012 and makes sure the result ends
    ''' with a backslash.
    ''' </summary>
    Public Function LesenPfadDokumente() As String

        LesenPfadDokumente = ""
        Dim strSQL As String
        Dim myConnection As New SqlConnection
        Dim mySqlCommand As New SqlCommand
        strSQL = "SELECT PfadDokumente from mFirma2012 where FirmaId = " & gFirma & " AND Version=2018"
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()
        Try
            mySqlCommand.Connection = myConnection
            mySqlCommand.CommandText = strSQL

            Dim myReader As SqlDataReader
            myReader = mySqlCommand.ExecuteReader()
            ' If several rows match, the last non-NULL path is kept.
            Do While myReader.Read()
                If Not myReader.IsDBNull(0) Then
                    LesenPfadDokumente = myReader.GetString(0)
                End If
            Loop
            myReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        myConnection.Close()
        mySqlCommand.Dispose()

        ' With no stored path, gstrHauptPfad becomes the startup folder minus its last four
        ' characters, plus "\Dokumente\". This sets only the global, not the return value.
        If LesenPfadDokumente = "" Then
            gstrHauptPfad = Application.StartupPath
            gstrHauptPfad = Left(gstrHauptPfad, gstrHauptPfad.Trim.Length - 4)
            gstrHauptPfad = gstrHauptPfad & "\Dokumente\"
        End If

        ' An empty result also gets the backslash, so with no stored path the function returns "\"
        ' and the fallback folder is found only in gstrHauptPfad.
        If Right(LesenPfadDokumente, 1) <> "\" Then
            LesenPfadDokumente = LesenPfadDokumente & "\"
        End If

    End Function
    ''' <summary>
    ''' Returns the stored accounting mandant of company gFirma. If none is stored, it returns
    ''' gstrHauptPfad instead.
    ''' </summary>
    Public Function LesenMandantBuchhaltung() As String

        LesenMandantBuchhaltung = ""
        Dim strSQL As String
        Dim myConnection As New SqlConnection
        Dim mySqlCommand As New SqlCommand
        strSQL = "SELECT MandantBuchhaltung from mFirma2012 where FirmaId = " & gFirma & " AND Version = 2018 "
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()
        Try
            mySqlCommand.Connection = myConnection
            mySqlCommand.CommandText = strSQL

            Dim myReader As SqlDataReader
            myReader = mySqlCommand.ExecuteReader()
            Do While myReader.Read()
                If Not myReader.IsDBNull(0) Then
                    LesenMandantBuchhaltung = myReader.GetString(0)
                End If
            Loop
            myReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        myConnection.Close()
        mySqlCommand.Dispose()

        ' In this module gstrHauptPfad is only assigned by LesenPfadDokumente, so the fallback
        ' holds a value only if that function has already run and found no stored path.
        If LesenMandantBuchhaltung = "" Then
            LesenMandantBuchhaltung = gstrHauptPfad
        End If

    End Function

    ''' <summary>
    ''' Reads one bit column named strFeld from the company's mFirma2012 row. It returns False when
    ''' the row is missing, the value is NULL, or the read fails.
    ''' </summary>
    Public Function LesenFirmadaten(strFeld As String) As Boolean

        LesenFirmadaten = False
        Dim strSQL As String
        Dim myConnection As New SqlConnection
        Dim mySqlCommand As New SqlCommand
        strSQL = "SELECT " & strFeld & " from mFirma2012 where FirmaId = " & gFirma & " AND Version = 2018 "
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()
        Try
            mySqlCommand.Connection = myConnection
            mySqlCommand.CommandText = strSQL

            Dim myReader As SqlDataReader
            myReader = mySqlCommand.ExecuteReader()
            Do While myReader.Read()
                If Not myReader.IsDBNull(0) Then
                    ' GetBoolean needs a bit column. Any other type throws InvalidCastException,
                    ' which the Catch reports, and the result stays False.
                    LesenFirmadaten = myReader.GetBoolean(0)
                End If
            Loop
            myReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        myConnection.Close()
        mySqlCommand.Dispose()

    End Function

    ''' <summary>
    ''' Logs in to the SesamFibuSDK mandant, loads the project's address, then creates or updates
    ''' the matching address and personal account (PK) there. Missing address and PK numbers are
    ''' first assigned from the highest existing value plus one. Returns True on success or when
    ''' intProjekteId is 0 or less, and False after any failure.
    ''' </summary>
    Public Function PKerstellen(intProjekteId As Integer, strFibuKontoDebi As String, strPW As String) As Boolean
        Dim myMandant As New SesamFibuSDK.OMandant
        Dim myPK As SesamFibuSDK.OPkSet
        Dim myAdRes As SesamFibuSDK.OAdres
        Dim intAdressenId As Integer
        Dim intMAdressenId As Integer
        Dim intPKId As Integer
        Dim strAdressenId As String
        Dim strSql As String
        Dim strFibuKonto As String
        Dim strFirma As String

        Dim bolErfolg As Boolean = True
        Dim strAnrede, strBriefanrede, strCode, strName1, strLand, strPLZ, strOrt, strStrasse, strTelefon1, strTelefon2, strTelefon3, strTelefon4 As String
        Dim strZusatz1, strZusatz2, strSprache, strHomepage, strEMail As String
        Dim bolOeffnen As Boolean

        Dim strProjektBezeich As String

        '####################################################
        '### Lesen 
        Try
            ' A return value of 0 means the login worked. The mandant's resolved Pfad then
            ' replaces gMandantBuchhaltung for later calls.
            If myMandant.Login(2, gMandantBuchhaltung, strPW) = 0 Then
                bolOeffnen = True
                gMandantBuchhaltung = myMandant.Pfad

            Else
                MsgBox("Sage Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "SIEMI")
                ' Leaving here without assigning PKerstellen makes the function return False.
                Exit Function
            End If
        Catch ex As Exception
            bolOeffnen = False
            MsgBox("Fehler beim Öffnen des Sage Mandanten!", MsgBoxStyle.Critical, "SIEMI")
            Exit Function
        End Try
        '##########################################
        '###### Suchen freien Konto-Nr.
        If bolOeffnen = True Then

            Dim myConnection As New SqlConnection
            Dim mySqlCommand2 As New SqlCommand

            strAdressenId = ""
            strFibuKonto = ""
            strAnrede = ""
            strBriefanrede = ""
            strName1 = ""
            strFirma = ""
            strLand = ""
            strPLZ = ""
            strOrt = ""
            strStrasse = ""
            strTelefon1 = ""
            strTelefon2 = ""
            strTelefon3 = ""
            strTelefon4 = ""
            strZusatz1 = ""
            strZusatz2 = ""
            strSprache = ""
            strHomepage = ""
            strEMail = ""
            strProjektBezeich = ""

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                ' For a project id of 0 or less, nothing is read or written and bolErfolg stays
                ' True.
                If intProjekteId > 0 Then

                    strSql = "Select mAdressen.FAdressenId, mAdressen.Suchschluessel, "
                    strSql = strSql & " mAdressen.Anrede, mAdressen.Briefanrede1, mAdressen.Name, mAdressen.Vorname, "
                    strSql = strSql & " mAdressen.Land, mAdressen.PLZ, mAdressen.Ort, mAdressen.Strasse, "
                    strSql = strSql & " mAdressen.Tel1, mAdressen.Tel2, mAdressen.Tel3, mAdressen.Tel4, mAdressen.Zusatz1, mAdressen.Zusatz2, "
                    strSql = strSql & " mAdressen.Homepage, mAdressen.Email1, "
                    strSql = strSql & " mSprache.SpracheName, mProjekte.PersonenKonto, mProjekte.FibuKonto, "
                    strSql = strSql & " mAdressen.AdressenId, mProjekte.ProjekteId, mProjekte.ProjekteCode "
                    strSql = strSql & " from mProjekte"
                    strSql = strSql & " INNER JOIN mAdressen on mAdressen.AdressenId = mProjekte.AdressenId "
                    strSql = strSql & " INNER JOIN mSprache on mAdressen.SpracheId = mSprache.SpracheId "
                    ' Project, address and language are joined, so a project without an address or
                    ' without a valid SpracheId returns no row.
                    strSql = strSql & " where mProjekte.ProjekteId = " & intProjekteId
                    strSql = strSql & " AND mProjekte.FirmaId = " & gFirma

                    mySqlCommand2.Connection = myConnection
                    mySqlCommand2.CommandText = strSql
                    Dim myReader2 As SqlDataReader
                    myReader2 = mySqlCommand2.ExecuteReader()
                    ' If no row matches, every variable keeps its empty default and the steps
                    ' below still run with those values.
                    Do While myReader2.Read()
                        If Not myReader2.IsDBNull(0) Then
                            strAdressenId = myReader2.GetString(0)
                        Else
                            strAdressenId = ""
                        End If
                        If Not myReader2.IsDBNull(1) Then
                            strName1 = myReader2.GetString(1)
                        End If
                        If Not myReader2.IsDBNull(2) Then
                            strAnrede = myReader2.GetString(2)
                        End If
                        If Not myReader2.IsDBNull(3) Then
                            strBriefanrede = myReader2.GetString(3)
                        End If
                        ' Name and Vorname are combined into the company line, for example
                        ' "Muster" and "Hans" give "Muster Hans". A blank Vorname leaves just the
                        ' Name.
                        If Not myReader2.IsDBNull(4) Then
                            strFirma = myReader2.GetString(4)
                        Else
                            strFirma = ""
                        End If
                        If Not myReader2.IsDBNull(5) Then
                            If myReader2.GetString(5).Trim.Length > 0 Then
                                strFirma = strFirma & " " & myReader2.GetString(5)
                            End If
                        End If
                        If Not myReader2.IsDBNull(6) Then
                            strLand = myReader2.GetString(6)
                        End If
                        If Not myReader2.IsDBNull(7) Then
                            strPLZ = myReader2.GetString(7)
                        End If
                        If Not myReader2.IsDBNull(8) Then
                            strOrt = myReader2.GetString(8)
                        End If
                        If Not myReader2.IsDBNull(9) Then
                            strStrasse = myReader2.GetString(9)
                        End If
                        If Not myReader2.IsDBNull(10) Then
                            strTelefon1 = myReader2.GetString(10)
                        End If
                        If Not myReader2.IsDBNull(11) Then
                            strTelefon2 = myReader2.GetString(11)
                        End If
                        If Not myReader2.IsDBNull(12) Then
                            strTelefon3 = myReader2.GetString(12)
                        End If
                        If Not myReader2.IsDBNull(13) Then
                            strTelefon4 = myReader2.GetString(13)
                        End If
                        If Not myReader2.IsDBNull(14) Then
                            strZusatz1 = myReader2.GetString(14)
                        End If
                        If Not myReader2.IsDBNull(15) Then
                            strZusatz2 = myReader2.GetString(15)
                        End If
                        If Not myReader2.IsDBNull(16) Then
                            strHomepage = myReader2.GetString(16)
                        End If
                        If Not myReader2.IsDBNull(17) Then
                            strEMail = myReader2.GetString(17)
                        End If
                        If Not myReader2.IsDBNull(18) Then
                            ' Only the first letter of the language name is kept, in upper case.
                            ' For example "deutsch" gives "D".
                            strSprache = Mid(myReader2.GetString(18).ToUpper, 1, 1)
                        End If
                        If Not myReader2.IsDBNull(19) Then
                            intPKId = myReader2.GetInt32(19)
                        Else
                            intPKId = 0
                        End If
                        If Not myReader2.IsDBNull(20) Then
                            ' FibuKonto is an integer column and is converted to text. A NULL
                            ' value uses the default account passed in as strFibuKontoDebi.
                            strFibuKonto = myReader2.GetInt32(20)
                        Else
                            strFibuKonto = strFibuKontoDebi
                        End If

                        If Not myReader2.IsDBNull(21) Then
                            intMAdressenId = myReader2.GetInt32(21)
                        Else
                            intMAdressenId = 0
                        End If

                        ' intProjekteId is replaced by the id from the row. That id is the one
                        ' later passed to SchreibenPKIdsesam.
                        If Not myReader2.IsDBNull(22) Then
                            intProjekteId = myReader2.GetInt32(22)
                        Else
                            intProjekteId = 0
                        End If

                        If Not myReader2.IsDBNull(23) Then
                            strProjektBezeich = myReader2.GetString(23)
                        End If

                    Loop
                    mySqlCommand2.Dispose()
                    myReader2.Close()

                    Dim myReader As SqlDataReader
                    '########## Suche Adressen Nummer
                    Try
                        ' FAdressenId is text. A blank value, "0" or any non-numeric value all
                        ' mean the address has no number yet.
                        If strAdressenId.Trim = "" Or strAdressenId.Trim = "0" Then
                            intAdressenId = 0
                        Else
                            intAdressenId = CInt(strAdressenId)
                        End If
                    Catch ex As Exception
                        intAdressenId = 0
                    End Try

                    ' The address code is the first nine characters of the search key. Mid returns
                    ' shorter strings whole.
                    strCode = Mid(strName1, 1, 9)

                    ' An address with no country is sent as "CH".
                    If strLand.Trim.Length = 0 Then
                        strLand = "CH"
                    End If

                    ' Without an address number, the next one is the highest FAdressenId of this
                    ' company plus one.
                    If intAdressenId = 0 Then

                        strSql = "Select AdressenId, FAdressenId from mAdressen "
                        strSql = strSql & " where FirmaId = " & gFirma
                        ' Sorting by length first makes numeric strings sort by value. For example
                        ' "10000" comes before "9999", which a plain text sort would put first.
                        strSql = strSql & " order by LEN(FAdressenId) DESC, FAdressenId DESC "
                        mySqlCommand2.Connection = myConnection
                        mySqlCommand2.CommandText = strSql
                        myReader = mySqlCommand2.ExecuteReader()
                        Do While myReader.Read()
                            If Not myReader.IsDBNull(1) Then
                                strAdressenId = myReader.GetString(1)
                                If strAdressenId <> "" Then
                                    Exit Do
                                Else
                                    strAdressenId = "10000"
                                    Exit Do
                                End If
                            Else
                                ' A NULL or empty top value falls back to "10000", so the first
                                ' number assigned is 10001. If the company has no addresses at
                                ' all, strAdressenId stays as it was.
                                strAdressenId = "10000"
                                Exit Do
                            End If
                        Loop
                        mySqlCommand2.Dispose()
                        myReader.Close()

                        Try
                            ' An empty or non-numeric string makes CInt throw, and then no number
                            ' is assigned (0).
                            intAdressenId = CInt(strAdressenId) + 1
                        Catch ex As Exception
                            intAdressenId = 0
                        End Try


                        ' Only a positive new number is passed to SchreibenAdressenIdSage,
                        ' together with the internal address id read above.
                        If intAdressenId > 0 Then
                            SchreibenAdressenIdSage(intMAdressenId, intAdressenId)
                        End If
                    End If

                    ' An account text shorter than two characters, including the empty text left
                    ' when no project row was found, is replaced by strFibuKontoDebi.
                    If strFibuKonto.Trim.Length < 2 Then
                        strFibuKonto = strFibuKontoDebi
                    End If

                    '########## Suche PK Nummer
                    If intPKId = 0 Then
                        ' Without a PK number, the next one is the company's highest PersonenKonto
                        ' plus one.
                        strSql = "Select ProjekteId, PersonenKonto from mProjekte "
                        strSql = strSql & " where FirmaId = " & gFirma
                        ' SQL Server sorts NULLs last in DESC order, so the top row is NULL only
                        ' when no project has a PersonenKonto. That case leaves intPKId at 0.
                        strSql = strSql & " order by PersonenKonto DESC "
                        mySqlCommand2.Connection = myConnection
                        mySqlCommand2.CommandText = strSql
                        myReader = mySqlCommand2.ExecuteReader()
                        Do While myReader.Read()
                            If Not myReader.IsDBNull(1) Then
                                intPKId = myReader.GetInt32(1) + 1
                                Exit Do
                            Else
                                intPKId = 0
                                Exit Do
                            End If
                        Loop
                        mySqlCommand2.Dispose()
                        myReader.Close()


                        ' A positive new number is stored for the project through
                        ' SchreibenPKIdsesam, with strFibuKontoDebi as the account argument.
                        If intPKId > 0 Then

                            SchreibenPKIdsesam(intProjekteId, intPKId, strFibuKontoDebi)
                        End If
                    End If

                    '### Adresse verbuchen
                    myAdRes = myMandant.NeuAdresse
                    ' A non-zero result from Lesen means the address number was not found in the
                    ' mandant, so a new address is inserted. Otherwise the loaded address is
                    ' overwritten below.
                    If myAdRes.Lesen(intAdressenId) <> 0 Then
                        myAdRes.ID = intAdressenId
                        myAdRes.Anrede = strAnrede
                        myAdRes.Briefanrede = strBriefanrede
                        myAdRes.Code = strCode
                        myAdRes.EMail = strEMail
                        myAdRes.Firma = strFirma
                        myAdRes.Homepage = strHomepage
                        ' Sort key, country, postcode and town are cut to 13, 3, 7 and 25
                        ' characters.
                        myAdRes.SortID = Mid(strName1, 1, 13)
                        myAdRes.Land = Mid(strLand, 1, 3)
                        myAdRes.PLZ = Mid(strPLZ, 1, 7)
                        myAdRes.Ort = Mid(strOrt, 1, 25)
                        myAdRes.Sprache = strSprache
                        myAdRes.Strasse = strStrasse
                        myAdRes.Telefon1 = strTelefon1
                        myAdRes.Telefon2 = strTelefon2
                        myAdRes.Telefon3 = strTelefon3
                        myAdRes.Telefon4 = strTelefon4
                        myAdRes.Zusatz1 = strZusatz1
                        myAdRes.Zusatz2 = strZusatz2

                        ' Einfügen is called late-bound through CObj. A non-zero result is treated
                        ' as failure and stops the PK step.
                        If CObj(myAdRes).Einfügen <> 0 Then
                            MsgBox("Adresse " & strName1 & " konnte in Sage 50 nicht erstellt werden!", MsgBoxStyle.Critical, "SIEMI")
                            myAdRes = Nothing
                            bolErfolg = False
                        End If

                    Else
                        ' The update branch sets the same fields as the insert branch, so any
                        ' field change must be made in both.
                        myAdRes.ID = intAdressenId
                        myAdRes.Anrede = strAnrede
                        myAdRes.Briefanrede = strBriefanrede
                        myAdRes.Code = strCode
                        myAdRes.EMail = strEMail
                        myAdRes.Firma = strFirma
                        myAdRes.Homepage = strHomepage
                        myAdRes.SortID = Mid(strName1, 1, 13)
                        myAdRes.Land = Mid(strLand, 1, 3)
                        myAdRes.PLZ = Mid(strPLZ, 1, 7)
                        myAdRes.Ort = Mid(strOrt, 1, 25)
                        myAdRes.Sprache = strSprache
                        myAdRes.Strasse = strStrasse
                        myAdRes.Telefon1 = strTelefon1
                        myAdRes.Telefon2 = strTelefon2
                        myAdRes.Telefon3 = strTelefon3
                        myAdRes.Telefon4 = strTelefon4
                        myAdRes.Zusatz1 = strZusatz1
                        myAdRes.Zusatz2 = strZusatz2

                        If myAdRes.Schreiben <> 0 Then
                            MsgBox("Adresse " & strName1 & " konnte in Sage 50 nicht mutiert werden!", MsgBoxStyle.Critical, "SIEMI")
                            myAdRes = Nothing
                            bolErfolg = False
                        End If
                    End If

                    ' The PK is only touched after the address was inserted or updated without
                    ' error.
                    If bolErfolg = True Then
                        Dim bolErstellen As Boolean = True
                        '### PK anlegen
                        myPK = myMandant.NeuPK
                        ' Lesen returning 0 means this PK number already exists, so it is updated
                        ' instead of created.
                        If myPK.Lesen(intPKId) = 0 Then
                            bolErstellen = False
                        End If

                        ' The address is linked before the account. Either call returning non-zero
                        ' stops the PK step with a message.
                        If myPK.SetAdressID(intAdressenId) <> 0 Then
                            MsgBox("Adresse kann keinem PK zugewiesen werden!", MsgBoxStyle.Critical, "SIEMI")
                            myPK = Nothing
                            bolErfolg = False
                        ElseIf myPK.SetKontoNr(strFibuKonto) <> 0 Then
                            MsgBox("Fibukonto kann keinem PK zugewiesen werden!", MsgBoxStyle.Critical, "SIEMI")
                            myPK = Nothing
                            bolErfolg = False
                        Else
                            ' A new PK gets the project code as its name, its first nine
                            ' characters as code, today as BereinigtPer, and zero or empty values
                            ' for all other fields.
                            If bolErfolg = True And bolErstellen = True Then
                                myPK.PkNr = intPKId
                                myPK.BankId = ""
                                myPK.BankKto = ""
                                myPK.BankNr = ""
                                myPK.BereinigtPer = Date.Now
                                myPK.Bezeichnung = strProjektBezeich
                                myPK.Code = Mid(strProjektBezeich, 1, 9)
                                myPK.Budget = 0
                                myPK.DruckInfo = 0
                                myPK.EgIdent = ""
                                myPK.GKontoNr = ""
                                myPK.KontaktPerson = ""
                                myPK.KontaktTelefon = ""
                                myPK.Kreditlimite = 0
                                myPK.KundenNr = ""
                                myPK.Mahnlock = 0
                                myPK.PkIndex = ""
                                myPK.Umsatz = 0
                                myPK.Umsatz1 = 0
                                myPK.Umsatz2 = 0
                                myPK.Vortrag = 0
                                myPK.VortragFW = 0
                                myPK.Zahlungsart = 0
                                myPK.Zahlungsbedingung = ""
                                If CObj(myPK).Einfügen <> 0 Then
                                    MsgBox("PK " & strName1 & " konnte in Sage 50 nicht erstellt werden!", MsgBoxStyle.Critical, "SIEMI")
                                    myPK = Nothing
                                    bolErfolg = False
                                End If
                            Else
                                ' An existing PK only has its number, BereinigtPer, name and code
                                ' refreshed. Balances, bank data and limits are kept.
                                myPK.PkNr = intPKId
                                myPK.BereinigtPer = Date.Now
                                myPK.Bezeichnung = strProjektBezeich
                                myPK.Code = Mid(strProjektBezeich, 1, 9)
                                If myPK.Schreiben <> 0 Then
                                    MsgBox("PK " & strName1 & " konnte in Sage 50 nicht mutiert werden!", MsgBoxStyle.Critical, "SIEMI")
                                    myPK = Nothing
                                    bolErfolg = False
                                End If
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any exception while reading the database or calling the SDK ends the work with a
                ' message and a False result.
                MsgBox("Fehler beim Erstellen des PKs " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                bolErfolg = False
            End Try
            myConnection.Close()
        End If
        ' bolErfolg is True only if no step above reported a failure.
        PKerstellen = bolErfolg
    End Function

End Module
