' Reads the contacts from the Outlook contacts folder, or from a subfolder picked in cmbSubfolder,
' and copies each one into the mAdressen table. A contact whose upper-cased FileAs matches an
' existing Suchschluessel is updated; any other contact with a non-empty FileAs is inserted. Phone
' numbers are packed into four Tel slots with a one-letter kind code, the notes body is cut into
' four segments of at most 50 characters, and a missing birthday becomes 01.01.1900. One log line
' per contact and two summary counts go to Outlook_Adressen_Import.txt in strExportVerzeichnis,
' and the finished file is then opened. A single SqlConnection and SqlCommand are reused for every
' contact, opened and closed around each statement, and database work runs only when myDatabase is
' MSSQL.
Imports System.IO
Imports System.Data.SqlClient


Partial Public Class frmOutlookSync
    Inherits Form

    ''' <summary>
    ''' Runs synchronously on the UI thread, so the form only repaints through the Refresh calls and
    ''' message boxes. strExportVerzeichnis must name an existing directory, otherwise the
    ''' FileStream constructor throws before Outlook is touched. Failures to reach Outlook are
    ''' rethrown to the caller, while failures during the contact loop are reported by message box
    ''' and the log is still finished and opened.
    ''' </summary>
    Public Sub KontakteAusOutlookAuslesen()

        ' The busy cursor is set back to Default at the end, and also in the Outlook failure
        ' handler before it rethrows.
        Cursor.Current = Cursors.AppStarting

        ' The log name is fixed, so each run replaces the log of the previous run.
        Dim SavePfad As String = strExportVerzeichnis & "\" & "Outlook_Adressen_Import.txt"

        Try
            ' The delete matters because OpenOrCreate below does not truncate, so an older, longer
            ' file would keep its tail. A failed delete is swallowed and the run continues.
            If System.IO.File.Exists(SavePfad) Then System.IO.File.Delete(SavePfad)
        Catch
        End Try

        Dim myLog As String = ""
        ' The stream and writer stay open for the whole method and are closed either at the very
        ' end or in the Outlook failure handler.
        Dim fs As New FileStream(SavePfad, FileMode.OpenOrCreate, FileAccess.Write)
        Dim sw As StreamWriter = New StreamWriter(fs, System.Text.Encoding.Default)


        Dim FirstName, LastName, AddressAs, AdressTitle, KBemerkung1, KBemerkung2, KBemerkung3, KBemerkung4 As String
        Dim KMail1, KMail2, KMail3 As String
        Dim KStrasse, KPLZ, KOrt, KNotizen As String
        Dim KTelE, KTelP, KTelF, KTelM As String
        Dim KTelBE, KTelBP, KTelBF, KTelBM As String

        ' z is the 1-based item index and is read again after the loop to derive the processed
        ' count. ActCounter counts the items whose processing threw.
        Dim z, ActCounter As Integer
        Dim KTelCounter As Integer = 0

        Dim MITelE, MITelP, MITelM, MITelO As String
        Dim MITelBP, MITelBF, MITelBM, MITelBO As String

        Dim Geburtstag As String
        Dim MAPI As Object
        Dim Kontakte As Object

        Try
        ' Outlook is attached through late binding. If the application cannot be created or the
        ' folder lookup fails, the handler closes the log and rethrows, so the caller gets the
        ' exception and an empty log file remains.
        MAPI = CreateObject("Outlook.Application").GetNamespace("MAPI")
        '--- wenn ein Unterordner spezifiziert wurde
        If cmbSubfolder.Text.Trim = "Kein Unterordner" Or cmbSubfolder.Text.Trim = "" Then
            ' An empty choice or the entry Kein Unterordner selects the default contacts folder
            ' itself.
            Kontakte = MAPI.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderContacts)
        Else
            ' Outlook folder collections start at 1, so the combo's zero-based SelectedIndex is
            ' shifted by one. This relies on the combo listing the subfolders in the same order as
            ' the Folders collection.
            Kontakte = MAPI.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderContacts).Folders.Item(cmbSubfolder.SelectedIndex + 1)
        End If
        Catch
            sw.Close()
            fs.Close()
            Cursor.Current = Cursors.Default
            Throw
        End Try

        '--- bei standard Synchronisation die Kontakte des Default Kontakte Ordner durchsuchen
        Dim objItems As Microsoft.Office.Interop.Outlook.Items
        ' The loop below indexes these items from 1 to Count, and every field is fetched with its
        ' own late-bound Item(z) call.
        objItems = Kontakte.Items

        ' One connection and one command serve both the existence check and the write for every
        ' contact. The command's parameters are cleared at the start of each contact's database
        ' work.
        Dim mySQLcon As New SqlClient.SqlConnection
        Dim mySQLcmd As New SqlClient.SqlCommand
        Dim SQLreader As SqlClient.SqlDataReader

        ' Only the existence check assigns myUpdate: Edit when the key is found and Neu when it is
        ' not. The variable is declared outside the loop, so it carries its last value from one
        ' contact to the next.
        Dim myUpdate As String = ""

        Try

            '-----------------------------
            For z = 1 To objItems.Count

                ' Every field starts empty for each item, so values from the previous contact are
                ' not reused.
                AddressAs = ""
                AdressTitle = ""
                LastName = ""
                FirstName = ""
                KTelBP = ""
                KTelP = ""
                KTelBF = ""
                KTelF = ""
                KTelBM = ""
                KTelM = ""
                KTelBE = ""
                KTelE = ""
                KTelCounter = 0
                ' The birthday starts at the same value that a missing Outlook birthday is mapped
                ' to below.
                Geburtstag = "01.01.1900"
                KStrasse = ""
                KPLZ = ""
                KOrt = ""
                KNotizen = ""
                KMail1 = ""
                KMail2 = ""
                KMail3 = ""
                KBemerkung1 = ""
                KBemerkung2 = ""
                KBemerkung3 = ""
                KBemerkung4 = ""


                Try

                    ' The trimmed, upper-cased FileAs is the key matched against Suchschluessel. A
                    ' FileAs of Nothing makes Trim throw, so the item is skipped and counted in
                    ' ActCounter.
                    AddressAs = objItems.Item(z).FileAs
                    AddressAs = AddressAs.Trim.ToUpper

                    AdressTitle = objItems.Item(z).Title
                    LastName = objItems.Item(z).LastName
                    FirstName = objItems.Item(z).FirstName

                    ' Four of these numbers are the preferred entries for the four Tel slots.
                    ' Business2, CompanyMain and Other serve as fallbacks when the preferred
                    ' number is empty.
                    MITelBP = objItems.Item(z).BusinessTelephoneNumber
                    MITelBF = objItems.Item(z).BusinessFaxNumber
                    MITelBO = objItems.Item(z).Business2TelephoneNumber
                    MITelP = objItems.Item(z).HomeTelephoneNumber
                    MITelE = objItems.Item(z).CompanyMainTelephoneNumber
                    MITelM = objItems.Item(z).MobileTelephoneNumber
                    MITelBM = objItems.Item(z).AssistantTelephoneNumber
                    MITelO = objItems.Item(z).OtherTelephoneNumber

                    '------------------------------ geschäftlich Phone
                    If MITelBP <> "" And KTelCounter < 4 Then
                        ' The counter is 0, 1, 2 and 3 at the four slot checks, so each slot
                        ' depends only on whether its preferred number is empty. A filled slot
                        ' gets its letter (G, F, P, N in slot order). An empty slot gets no letter
                        ' and takes its fallback number, which may itself be empty. Example: an
                        ' empty business phone, an empty fax and a set Business2 give Tel1 empty
                        ' and Tel2 holding the Business2 number with no letter.
                        KTelBP = "G"
                        KTelP = MITelBP
                        KTelCounter = KTelCounter + 1
                    Else
                        KTelBP = ""
                        ' Slot 1 has no fallback, so the else branch just copies the empty
                        ' business number.
                        KTelP = MITelBP
                        KTelCounter = KTelCounter + 1
                    End If

                    '------------------------------ geschäftlich Fax
                    If MITelBF <> "" And KTelCounter < 4 Then
                        KTelBF = "F"
                        KTelF = MITelBF
                        KTelCounter = KTelCounter + 1
                    Else
                        KTelBF = ""
                        ' The fax slot falls back to the Business2 number.
                        KTelF = MITelBO
                        KTelCounter = KTelCounter + 1
                    End If

                    '------------------------------ privat Phone
                    If MITelP <> "" And KTelCounter < 4 Then
                        KTelBM = "P"
                        KTelM = MITelP
                        KTelCounter = KTelCounter + 1
                    Else
                        KTelBM = ""
                        ' The private slot falls back to the CompanyMain number.
                        KTelM = MITelE
                        KTelCounter = KTelCounter + 1
                    End If

                    '------------------------------ privat Mobil
                    If MITelM <> "" And KTelCounter < 4 Then
                        KTelBE = "N"
                        KTelE = MITelM
                        KTelCounter = KTelCounter + 1
                    Else
                        KTelBE = ""
                        ' The mobile slot falls back to the Other number.
                        KTelE = MITelO
                        KTelCounter = KTelCounter + 1
                    End If

                    ' Birthday is a Date assigned to a String, so its text follows the current
                    ' culture's date format.
                    Geburtstag = objItems.Item(z).Birthday
                    ' The comparison is textual, so it matches only where that conversion yields
                    ' this exact day.month.year text. Such a birthday is stored as 01.01.1900.
                    If Geburtstag = "01.01.4501" Then Geburtstag = "01.01.1900" Else Geburtstag = Geburtstag

                    ' The mailing address fields are the ones stored, so the street, postal code
                    ' and city all come from the same address.
                    KStrasse = objItems.Item(z).MailingAddressStreet
                    KPLZ = objItems.Item(z).MailingAddressPostalCode
                    KOrt = objItems.Item(z).MailingAddressCity

                    ' Body holds the contact's free-text notes. It is not stored whole but only
                    ' through the four Bemerkung segments built below.
                    KNotizen = objItems.Item(z).Body
                    KMail1 = objItems.Item(z).Email1Address
                    KMail2 = objItems.Item(z).Email2Address
                    KMail3 = objItems.Item(z).Email3Address

                    ' die Bemerkungen aufteilen auf 4 Textbausteine (maximale Breite je Zeile darf 50 sein, dort kann ein Zeilenumbruch erfolgen (vbcr) und nach spätestens 100 sowie 150 Stellen. Notfalls ist das letzte Byte 200)
                    Dim Umbruch1, Umbruch2, Umbruch3, Umbruch4, Len1, Len2, Len3 As Integer
                    Umbruch1 = 0
                    Umbruch2 = 0
                    Umbruch3 = 0
                    Umbruch4 = 0
                    Len1 = 0
                    Len2 = 0
                    Len3 = 0
                    ' The scan marks up to four cut points. Umbruch1 is the first CR at position
                    ' 50 or earlier, or 50 if none came first. Umbruch2 is the first later CR at
                    ' position 100 or earlier, or 100, and the next two follow with 150 and 200.
                    ' Example: a 60-character note with no CR sets only Umbruch1=50, because k
                    ' never reaches 100.
                    For k = 1 To KNotizen.Length
                        Dim position = Mid(KNotizen, k, 1)

                        ' Bemerkung 1 max 50 Zeichen lang
                        If position = vbCr And k < 51 And Umbruch1 = 0 Then
                            ' The CR that ends a segment stays inside that segment and becomes a
                            ' space in the Replace below.
                            Umbruch1 = k
                        ElseIf k = 50 And Umbruch1 = 0 Then
                            Umbruch1 = k
                        End If

                        ' The condition k > Umbruch1 stops the CR that just set Umbruch1 in this
                        ' same pass from also closing the second segment.
                        If position = vbCr And k > Umbruch1 And k < 101 And Umbruch2 = 0 Then
                            Umbruch2 = k
                        ElseIf k = 100 And Umbruch2 = 0 Then
                            Umbruch2 = k
                        End If

                        ' The same rule applies here: a CR already taken by an earlier cut point
                        ' cannot also end the third segment.
                        If position = vbCr And k > Umbruch1 And k > Umbruch2 And k < 151 And Umbruch3 = 0 Then
                            Umbruch3 = k
                        ElseIf k = 150 And Umbruch3 = 0 Then
                            Umbruch3 = k
                        End If

                        If position = vbCr And k > Umbruch1 And k > Umbruch2 And k > Umbruch3 And k < 201 And Umbruch4 = 0 Then
                            Umbruch4 = k
                        ElseIf k = 200 And Umbruch4 = 0 Then
                            Umbruch4 = k
                        End If

                    Next k

                    ' A note shorter than 50 characters without a CR goes whole into the first segment.
                    If Umbruch1 = 0 Then Umbruch1 = KNotizen.Length

                    ' A negative difference means the later break was never reached because the
                    ' note is shorter, so the segment takes up to 50 remaining characters. A
                    ' longer gap is cut to 50, and the next segment starts where this one ends.
                    ' Example: 120 characters with CRs at 30 and 70 gives Umbruch1=30,
                    ' Umbruch2=70, Umbruch3=0 and Umbruch4=0, so Len1=40, Len2=50 and Len3=50,
                    ' the last segment being empty.
                    If Umbruch2 - Umbruch1 > 0 And Umbruch2 - Umbruch1 <= 50 Then Len1 = Umbruch2 - Umbruch1 Else Len1 = 50
                    ' From here on, each cut point is rebuilt from the previous one plus its
                    ' segment length, so the positions handed to Mid always chain without gaps or
                    ' overlaps.
                    Umbruch2 = Umbruch1 + Len1
                    If Umbruch3 - Umbruch2 > 0 And Umbruch3 - Umbruch2 <= 50 Then Len2 = Umbruch3 - Umbruch2 Else Len2 = 50
                    Umbruch3 = Umbruch2 + Len2
                    ' Each cut point lies at most 50 past the previous one, so segment 4 ends at
                    ' position 200 at the latest. Any text beyond that position is not stored.
                    If Umbruch4 - Umbruch3 > 0 And Umbruch4 - Umbruch3 <= 50 Then Len3 = Umbruch4 - Umbruch3 Else Len3 = 50

                    ' Each segment goes through fncText. CRs then become spaces and LFs are
                    ' dropped, so a CRLF line end turns into one space, and an LF carried to the
                    ' start of the next segment disappears. Mid past the end of the text gives an
                    ' empty string, so short notes leave the later segments empty.
                    KBemerkung1 = Replace(Replace(fncText(Mid(KNotizen, 1, Umbruch1)), vbCr, " ", 1, -1, vbBinaryCompare), vbLf, "", 1, -1, vbBinaryCompare)
                    ' VB string comparison treats Nothing and "" as equal, so this turns a Nothing
                    ' result into an empty string before it is bound as a parameter.
                    If KBemerkung1 = vbNullString Then KBemerkung1 = ""
                    KBemerkung2 = Replace(Replace(fncText(Mid(KNotizen, Umbruch1 + 1, Len1)), vbCr, " ", 1, -1, vbBinaryCompare), vbLf, "", 1, -1, vbBinaryCompare)
                    If KBemerkung2 = vbNullString Then KBemerkung2 = ""
                    KBemerkung3 = Replace(Replace(fncText(Mid(KNotizen, Umbruch2 + 1, Len2)), vbCr, " ", 1, -1, vbBinaryCompare), vbLf, "", 1, -1, vbBinaryCompare)
                    If KBemerkung3 = vbNullString Then KBemerkung3 = ""
                    KBemerkung4 = Replace(Replace(fncText(Mid(KNotizen, Umbruch3 + 1, Len3)), vbCr, " ", 1, -1, vbBinaryCompare), vbLf, "", 1, -1, vbBinaryCompare)
                    If KBemerkung4 = vbNullString Then KBemerkung4 = ""


                    '################################ prüfen ob ein Datensatz mit demselben Namen bereits unter den Adressen steht
                    ' wenn ja -> in Log "wird bearbeitet, sonst "wird neu angelegt."
                    Dim myNewDate As String = CStr(Date.Today)

                    ' Database work runs only for the MSSQL setting. For any other setting myLog
                    ' stays empty, and a blank line is written for the contact.
                    If myDatabase = "MSSQL" Then

                        ' Parameters left over from the previous contact's statement are removed
                        ' before @SuchSelect is bound.
                        mySQLcmd.Parameters.Clear()

                        Try
                            ' Assigning the connection string on every contact is allowed because
                            ' the connection is closed at this point.
                            mySQLcon.ConnectionString = myConnectionString
                            mySQLcon.Open()

                            SQLString = "SELECT Suchschluessel FROM mAdressen "
                            SQLString &= "Where Suchschluessel = @SuchSelect"

                            mySQLcmd.Connection = mySQLcon
                            mySQLcmd.CommandText = SQLString
                            mySQLcmd.Parameters.AddWithValue("@SuchSelect", AddressAs)

                            ' HasRows alone decides between Edit and Neu; no column of the result
                            ' is read.
                            SQLreader = mySQLcmd.ExecuteReader()

                            With SQLreader
                                If SQLreader.HasRows = True Then
                                    ' Refresh repaints the form once per contact while the loop
                                    ' keeps the UI thread busy.
                                    Me.Refresh()
                                    myUpdate = "Edit"
                                Else
                                    Me.Refresh()
                                    myUpdate = "Neu"
                                End If
                            End With


                            mySQLcon.Close()

                        Catch ex As SqlException
                            ' A failing check only shows the message. The Finally closes the
                            ' connection either way, and a second Close on a closed connection
                            ' does nothing.
                            MsgBox(ex.Message)
                        Finally
                            mySQLcon.Close()
                        End Try


                        ' An empty key takes neither branch, so a contact without FileAs is not
                        ' written and its log line is blank.
                        If myUpdate = "Edit" And AddressAs <> "" Then

                            '##########################################################################################################
                            '############################################      Die Funktion      ######################################
                            '##########################################################################################################

                            mySQLcon.ConnectionString = myConnectionString
                            mySQLcon.Open()

                            Dim myGruppenString As String

                            ' The text returned by AdressGruppenZuString is stored in the
                            ' AdressenGruppen column of this contact.
                            myGruppenString = AdressGruppenZuString()

                            ' FirmaId, UpdatedBy, FrauVerwenden, Status and gesperrt are written
                            ' into the SQL text directly, while every other column is bound as a
                            ' parameter. Suchschluessel is both set and matched through the same
                            ' parameter, so the key itself never changes.
                            SQLString = "UPDATE mAdressen Set FirmaId = " & gFirma & ","
                            SQLString &= " Suchschluessel = @Suchschluessel,"
                            SQLString &= " Anrede = @Anrede,"
                            SQLString &= " Name = @Name,"
                            SQLString &= " VorName = @VorName,"

                            SQLString &= " Tel1B = @Tel1B,"
                            SQLString &= " Tel1 = @Tel1,"

                            SQLString &= " Tel2B = @Tel2B,"
                            SQLString &= " Tel2 = @Tel2,"

                            SQLString &= " Tel3B = @Tel3B,"
                            SQLString &= " Tel3 = @Tel3,"

                            SQLString &= " Tel4B = @Tel4B,"
                            SQLString &= " Tel4 = @Tel4,"

                            SQLString &= " Geburtstag = @Geburtstag,"

                            SQLString &= " Strasse = @Strasse,"
                            SQLString &= " PLZ = @PLZ,"
                            SQLString &= " Ort = @Ort,"

                            SQLString &= " Bemerkung1 = @Bemerkung1,"
                            SQLString &= " Bemerkung2 = @Bemerkung2,"
                            SQLString &= " Bemerkung3 = @Bemerkung3,"
                            SQLString &= " Bemerkung4 = @Bemerkung4,"

                            SQLString &= " EMail1 = @EMail1,"
                            SQLString &= " EMail2 = @EMail2,"
                            SQLString &= " EMail3 = @EMail3,"
                            SQLString &= " FrauVerwenden = " & 0 & ","

                            SQLString &= " AdressenGruppen = @AdressenGruppen,"

                            SQLString &= " UpdatedBy = " & gUserId & ","
                            SQLString &= " UpdatedDate = @UpdatedDate,"

                            SQLString &= " Status = 0, "
                            SQLString &= " gesperrt = " & 0 & " "

                            SQLString &= " Where Suchschluessel = @Suchschluessel"

                            ' If(x, "") binds an empty string in place of Nothing, because a
                            ' parameter whose value is Nothing counts as not supplied and the
                            ' command would fail. Here the values are passed at full length, while
                            ' the insert cuts them with Strings.Left.
                            mySQLcmd.Parameters.AddWithValue("@Suchschluessel", If(AddressAs, ""))
                            mySQLcmd.Parameters.AddWithValue("@Anrede", If(AdressTitle, ""))
                            mySQLcmd.Parameters.AddWithValue("@Name", If(LastName, ""))
                            mySQLcmd.Parameters.AddWithValue("@VorName", If(FirstName, ""))
                            mySQLcmd.Parameters.AddWithValue("@Tel1B", If(KTelBP, ""))
                            mySQLcmd.Parameters.AddWithValue("@Tel1", If(KTelP, ""))
                            mySQLcmd.Parameters.AddWithValue("@Tel2B", If(KTelBF, ""))
                            mySQLcmd.Parameters.AddWithValue("@Tel2", If(KTelF, ""))
                            mySQLcmd.Parameters.AddWithValue("@Tel3B", If(KTelBM, ""))
                            mySQLcmd.Parameters.AddWithValue("@Tel3", If(KTelM, ""))
                            mySQLcmd.Parameters.AddWithValue("@Tel4B", If(KTelBE, ""))
                            mySQLcmd.Parameters.AddWithValue("@Tel4", If(KTelE, ""))
                            mySQLcmd.Parameters.AddWithValue("@Geburtstag", If(Geburtstag, ""))
                            mySQLcmd.Parameters.AddWithValue("@Strasse", If(KStrasse, ""))
                            mySQLcmd.Parameters.AddWithValue("@PLZ", If(KPLZ, ""))
                            mySQLcmd.Parameters.AddWithValue("@Ort", If(KOrt, ""))
                            mySQLcmd.Parameters.AddWithValue("@Bemerkung1", If(KBemerkung1, ""))
                            mySQLcmd.Parameters.AddWithValue("@Bemerkung2", If(KBemerkung2, ""))
                            mySQLcmd.Parameters.AddWithValue("@Bemerkung3", If(KBemerkung3, ""))
                            mySQLcmd.Parameters.AddWithValue("@Bemerkung4", If(KBemerkung4, ""))
                            mySQLcmd.Parameters.AddWithValue("@EMail1", If(KMail1, ""))
                            mySQLcmd.Parameters.AddWithValue("@EMail2", If(KMail2, ""))
                            mySQLcmd.Parameters.AddWithValue("@EMail3", If(KMail3, ""))
                            mySQLcmd.Parameters.AddWithValue("@AdressenGruppen", If(myGruppenString, ""))
                            ' UpdatedDate is today's date as text, produced by CStr(Date.Today).
                            mySQLcmd.Parameters.AddWithValue("@UpdatedDate", If(myNewDate, ""))

                            Try
                                mySQLcmd.Connection = mySQLcon
                                mySQLcmd.CommandText = SQLString
                                mySQLcmd.ExecuteNonQuery()

                                ' Appending 50 dots and taking the left 50 characters pads the key
                                ' into a fixed-width column. For example, MEIER becomes MEIER
                                ' followed by 45 dots, and a key longer than 50 characters is cut.
                                myLog = Strings.Left(AddressAs & "..................................................", 50) & " wurde in SIEMI bearbeitet"

                            Catch ex As SqlException
                                myLog = Strings.Left(AddressAs & "..................................................", 50) & " konnte in SIEMI nicht bearbeitet werden"

                                ' Both failure handlers log the contact and show a message box,
                                ' and the loop waits until the box is confirmed.
                                MsgBox(ex.Message)
                            Catch
                                myLog = Strings.Left(AddressAs & "..................................................", 50) & " konnte in SIEMI nicht bearbeitet werden"

                                MsgBox("Fehler beim Ändern einer bestehenden Adresse: " & AddressAs)
                            End Try

                            mySQLcon.Close()

                            '##########################################################################################################
                            '##########################################################################################################

                        ElseIf myUpdate = "Neu" And AddressAs <> "" Then

                            '##########################################################################################################
                            '############################################      Die Funktion      ######################################
                            '##########################################################################################################

                            Dim myFirmenId As String = "@FirmaID" & (z + 10000).ToString
                            ' Every placeholder name gets the item index plus 10000 appended, so z
                            ' = 7 gives @Suchschluessel10007. The INSERT text below is built from
                            ' these same variables, so renaming one here changes both the SQL and
                            ' its binding.
                            Dim mySuchschluessel As String = "@Suchschluessel" & (z + 10000).ToString
                            Dim myAnrede As String = "@Anrede" & (z + 10000).ToString
                            Dim myNachname As String = "@Name" & (z + 10000).ToString
                            Dim myVorname As String = "@VorName" & (z + 10000).ToString
                            Dim myTel1B As String = "@Tel1B" & (z + 10000).ToString
                            Dim myTel1 As String = "@Tel1" & (z + 10000).ToString
                            Dim myTel2B As String = "@Tel2B" & (z + 10000).ToString
                            Dim myTel2 As String = "@Tel2" & (z + 10000).ToString
                            Dim myTel3B As String = "@Tel3B" & (z + 10000).ToString
                            Dim myTel3 As String = "@Tel3" & (z + 10000).ToString
                            Dim myTel4B As String = "@Tel4B" & (z + 10000).ToString
                            Dim myTel4 As String = "@Tel4" & (z + 10000).ToString
                            Dim myGeburtstag As String = "@Geburtstag" & (z + 10000).ToString
                            Dim myStrasse As String = "@Strasse" & (z + 10000).ToString
                            Dim myPLZ As String = "@PLZ" & (z + 10000).ToString
                            Dim myOrt As String = "@Ort" & (z + 10000).ToString
                            Dim mySpracheId As String = "@SpracheId" & (z + 10000).ToString
                            Dim myBemerkung1 As String = "@Bemerkung1" & (z + 10000).ToString
                            Dim myBemerkung2 As String = "@Bemerkung2" & (z + 10000).ToString
                            Dim myBemerkung3 As String = "@Bemerkung3" & (z + 10000).ToString
                            Dim myBemerkung4 As String = "@Bemerkung4" & (z + 10000).ToString
                            Dim myEmail1 As String = "@Email1" & (z + 10000).ToString
                            Dim myEmail2 As String = "@Email2" & (z + 10000).ToString
                            Dim myEmail3 As String = "@Email3" & (z + 10000).ToString
                            Dim myFrauVerwenden As String = "@FrauVerwenden" & (z + 10000).ToString
                            Dim myAdressenGruppen As String = "@AdressenGruppen" & (z + 10000).ToString
                            Dim myUpdatedBy As String = "@UpdatedBy" & (z + 10000).ToString
                            Dim myUpdatedDate As String = "@UpdatedDate" & (z + 10000).ToString
                            Dim myStatus As String = "@Status" & (z + 10000).ToString
                            Dim mygesperrt As String = "@gesperrt" & (z + 10000).ToString


                            mySQLcon.ConnectionString = myConnectionString

                            mySQLcon.Open()

                            Dim myGruppenString As String
                            myGruppenString = AdressGruppenZuString()

                            ' The column list and the VALUES list must stay in the same order,
                            ' since values are matched to columns by position.
                            SQLString = "INSERT INTO mAdressen (FirmaId, Suchschluessel, Anrede, Name, VorName, "
                            SQLString &= " Tel1B, Tel1, Tel2B, Tel2, Tel3B, Tel3, Tel4B, Tel4, "
                            SQLString &= " Geburtstag, Strasse, PLZ, Ort, SpracheId, "
                            SQLString &= " Bemerkung1, Bemerkung2, Bemerkung3, Bemerkung4, "
                            SQLString &= " EMail1, EMail2, EMail3, "
                            SQLString &= " FrauVerwenden, Adressengruppen, UpdatedBy, UpdatedDate, Status, gesperrt) "
                            SQLString &= " Values (" & myFirmenId & ", " & mySuchschluessel & ", " & myAnrede & ", " & myNachname & ", " & myVorname
                            SQLString &= ", " & myTel1B & ", " & myTel1 & ", " & myTel2B & ", " & myTel2 & ", " & myTel3B
                            SQLString &= ", " & myTel3 & ", " & myTel4B & ", " & myTel4 & ", " & myGeburtstag & ", " & myStrasse
                            SQLString &= ", " & myPLZ & ", " & myOrt & ", " & mySpracheId & ", " & myBemerkung1
                            SQLString &= ", " & myBemerkung2 & ", " & myBemerkung3 & ", " & myBemerkung4 & ", " & myEmail1 & ", " & myEmail2
                            SQLString &= ", " & myEmail3 & ", " & myFrauVerwenden & ", " & myAdressenGruppen & ", " & myUpdatedBy & ", " & myUpdatedDate
                            SQLString &= ", " & myStatus & ", " & mygesperrt & ") "

                            ' Each text value is cut with Strings.Left to its parameter size, for
                            ' example Name to 30 and Email1 to 100 characters. The source column
                            ' argument plays no part here, because the command runs directly and
                            ' not through a data adapter.
                            mySQLcmd.Parameters.Add(myFirmenId, SqlDbType.Int, 4, "FirmaID").Value = gFirma
                            mySQLcmd.Parameters.Add(mySuchschluessel, SqlDbType.VarChar, 50, "Suchschluessel").Value = Strings.Left(AddressAs, 50)
                            mySQLcmd.Parameters.Add(myAnrede, SqlDbType.VarChar, 30, "Anrede").Value = Strings.Left(AdressTitle, 30)
                            mySQLcmd.Parameters.Add(myNachname, SqlDbType.VarChar, 30, "Name").Value = Strings.Left(LastName, 30)
                            mySQLcmd.Parameters.Add(myVorname, SqlDbType.VarChar, 30, "VorName").Value = Strings.Left(FirstName, 30)

                            mySQLcmd.Parameters.Add(myTel1B, SqlDbType.VarChar, 1, "Tel1B").Value = Strings.Left(KTelBP, 1)
                            mySQLcmd.Parameters.Add(myTel1, SqlDbType.VarChar, 20, "Tel1").Value = Strings.Left(KTelP, 20)

                            mySQLcmd.Parameters.Add(myTel2B, SqlDbType.VarChar, 1, "Tel2B").Value = Strings.Left(KTelBF, 1)
                            mySQLcmd.Parameters.Add(myTel2, SqlDbType.VarChar, 20, "Tel2").Value = Strings.Left(KTelF, 20)

                            mySQLcmd.Parameters.Add(myTel3B, SqlDbType.VarChar, 1, "Tel3B").Value = Strings.Left(KTelBM, 1)
                            mySQLcmd.Parameters.Add(myTel3, SqlDbType.VarChar, 20, "Tel3").Value = Strings.Left(KTelM, 20)

                            mySQLcmd.Parameters.Add(myTel4B, SqlDbType.VarChar, 1, "Tel4B").Value = Strings.Left(KTelBE, 1)
                            mySQLcmd.Parameters.Add(myTel4, SqlDbType.VarChar, 20, "Tel4").Value = Strings.Left(KTelE, 20)

                            ' The birthday text is bound as SmallDateTime, whose earliest value is
                            ' 01.01.1900. An earlier birthday lies outside that range, so the
                            ' insert ends in one of the failure handlers below.
                            mySQLcmd.Parameters.Add(myGeburtstag, SqlDbType.SmallDateTime, 4, "Geburtstag").Value = Geburtstag

                            mySQLcmd.Parameters.Add(myStrasse, SqlDbType.VarChar, 30, "Strasse").Value = Strings.Left(KStrasse, 30)
                            mySQLcmd.Parameters.Add(myPLZ, SqlDbType.VarChar, 10, "PLZ").Value = Strings.Left(KPLZ, 10)
                            mySQLcmd.Parameters.Add(myOrt, SqlDbType.VarChar, 40, "Ort").Value = Strings.Left(KOrt, 40)
                            ' Every inserted contact gets SpracheId 1.
                            mySQLcmd.Parameters.Add(mySpracheId, SqlDbType.Int, 4, "SpracheId").Value = 1

                            ' The Bemerkung segments are not cut here, because the splitting above
                            ' already keeps each one at most 50 characters before fncText.
                            mySQLcmd.Parameters.Add(myBemerkung1, SqlDbType.VarChar, 50, "Bemerkung1").Value = KBemerkung1
                            mySQLcmd.Parameters.Add(myBemerkung2, SqlDbType.VarChar, 50, "Bemerkung2").Value = KBemerkung2
                            mySQLcmd.Parameters.Add(myBemerkung3, SqlDbType.VarChar, 50, "Bemerkung3").Value = KBemerkung3
                            mySQLcmd.Parameters.Add(myBemerkung4, SqlDbType.VarChar, 50, "Bemerkung4").Value = KBemerkung4

                            mySQLcmd.Parameters.Add(myEmail1, SqlDbType.VarChar, 100, "Email1").Value = Strings.Left(KMail1, 100)
                            mySQLcmd.Parameters.Add(myEmail2, SqlDbType.VarChar, 100, "Email2").Value = Strings.Left(KMail2, 100)
                            mySQLcmd.Parameters.Add(myEmail3, SqlDbType.VarChar, 100, "Email3").Value = Strings.Left(KMail3, 100)

                            mySQLcmd.Parameters.Add(myFrauVerwenden, SqlDbType.VarChar, 1, "FrauVerwenden").Value = "0"
                            mySQLcmd.Parameters.Add(myAdressenGruppen, SqlDbType.VarChar, 40, "AdressenGruppen").Value = myGruppenString

                            ' A size of 0 is harmless because Int has a fixed length.
                            mySQLcmd.Parameters.Add(myUpdatedBy, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                            mySQLcmd.Parameters.Add(myUpdatedDate, SqlDbType.SmallDateTime, 4, "UpdatedDate").Value = myNewDate
                            mySQLcmd.Parameters.Add(myStatus, SqlDbType.VarChar, 1, "Status").Value = "0"
                            mySQLcmd.Parameters.Add(mygesperrt, SqlDbType.VarChar, 1, "gesperrt").Value = "0"

                            Try
                                mySQLcmd.Connection = mySQLcon
                                mySQLcmd.CommandText = SQLString
                                mySQLcmd.ExecuteNonQuery()

                                ' On success the name is padded with .+ instead of plain dots, so
                                ' inserted contacts stand out from edited ones in the log.
                                myLog = Strings.Left(AddressAs & ".+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+.+", 50) & " wurde neu in SIEMI eingefügt"

                            Catch ex As SqlException
                                myLog = Strings.Left(AddressAs & "..................................................", 50) & " konnte nicht in SIEMI eingefügt werden"

                                MsgBox(ex.Message)
                            Catch
                                myLog = Strings.Left(AddressAs & "..................................................", 50) & " konnte nicht in SIEMI eingefügt werden"
                                MsgBox("Fehler beim Einfügen der neuen Adresse: " & AddressAs)
                            End Try

                            ' The connection is closed after every insert, so the next contact's
                            ' existence check can open it again.
                            mySQLcon.Close()

                            '##########################################################################################################
                            '##########################################################################################################

                        End If

                    End If

                    ' One line is written for each item that got past the property reads. It is
                    ' blank when no database branch ran.
                    sw.WriteLine(myLog)
                    myLog = ""

                Catch
                    ' Any exception escaping this item is caught here, for example a missing
                    ' contact property or a failed Open in the update or insert branch. The rest
                    ' of the item, including its log line, is skipped and the item is counted. The
                    ' summary reports these items as Verteilerlisten.
                    ActCounter = ActCounter + 1
                End Try

                '############################################################################## DISPOSEN
                GC.Collect()


            Next z

            ' close the connection
            MAPI.Logoff()
            ' After a complete pass the MAPI session is logged off and both late-bound references
            ' are dropped.
            Kontakte = Nothing
            MAPI = Nothing   'Object 4 Dispose of the Outlook object


        Catch ex As SqlException

            ' A SqlException that reaches this handler ends the loop early and only shows its
            ' message.
            MsgBox(ex.Message)

        Catch
            ' Any other exception that reaches this handler logs off from Outlook, closes the
            ' connection and ends the loop early.
            MAPI.Logoff()
            Kontakte = Nothing
            MAPI = Nothing   'Object 4 Dispose of the Outlook object

            mySQLcon.Close()
            MsgBox("Fehler beim Einlesen der Adressen aus Outlook!")
        End Try

        ' After a complete loop z is Count + 1, so z - ActCounter - 1 is the number of items that
        ' did not throw, including those with an empty key. For example, 10 items with 2 failures
        ' give 11 - 2 - 1 = 8.
        myLog = CStr(z - ActCounter - 1) & " Adressen bearbeitet"

        sw.WriteLine(myLog)

        myLog = CStr(ActCounter) & " Verteilerlisten nicht berücksichtigt"
        sw.WriteLine(myLog)

        myLog = ""
        ' The writer is closed before the stream so its buffered lines are flushed into the file
        ' first.
        sw.Close()
        fs.Close()

        sw = Nothing
        fs = Nothing

        ' Process.Start with a file path opens the log in the program associated with text files.
        Process.Start(SavePfad)

        ' Only after the log has been handed over is the normal cursor restored.
        Cursor.Current = Cursors.Default


    End Sub


End Class
