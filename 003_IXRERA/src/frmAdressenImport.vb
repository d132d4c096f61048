' Imports address records from a semicolon-separated text file into the mAdressen table for the
' firm in gFirma, either as a short address list or as a longer detail list. The load and closing
' handlers keep the chosen file and the two option pairs under the current user's registry key, so
' each session starts where the last one ended. The OK button reads the file line by line, splits
' each line into fields and hands every usable row to DatenSpeichern. DatenSpeichern looks up the
' search key and then inserts a new row, or updates the existing one when cbMutieren is checked.
' The address groups chosen through frmAdressgruppen live in lbAdressgruppen:
' AdressGruppenZuString turns the list into a 40-character positional string that is stored with
' every imported row, and AdressGruppenLesen rebuilds the list from the database.
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports Microsoft.Win32
Imports System.IO

Imports System.Text.Encoding

''' <summary>
''' The list box lbAdressgruppen is the lasting state shared by the group methods. Each save reads
''' it again, so a group change made between two imports applies to every row of the next import.
''' </summary>
Public Class frmAdressenImport
    ''' <summary>
    ''' Holds the 40-character group string exchanged with frmAdressgruppen. It is rebuilt from the
    ''' list box on each click of btnAdrGru, so the list box, not this field, carries the selection
    ''' between calls.
    ''' </summary>
    Dim strAdrGru As String
    ''' <summary>
    ''' Only AdressGruppenLesen uses this field. DatenSpeichern declares a local of the same name
    ''' that hides it.
    ''' </summary>
    Dim strSQL As String
    ''' <summary>
    ''' Holds the fields of the current line. Split replaces the whole array for each line, so its
    ''' length is the number of fields actually found (at most 19 or 47), not the 47 elements
    ''' declared here.
    ''' </summary>
    Dim arrAdresse(46) As String


    ''' <summary>
    ''' Restores the file name and both option pairs saved by the closing handler. Any error while
    ''' reading the key jumps to L0, so a missing key or value leaves the current directory in the
    ''' text box.
    ''' </summary>
    Private Sub frmAdressenImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo L0

        If funcRegistry("CurrentUser", "ExtrasAdressenImport", "Datei", "IXRERA") Then
            Dim L_regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\ExtrasAdressenImport", True)

            txtFileName.Text = CStr(L_regKey.GetValue("Datei"))

            ' A stored 1 selects the address list. Any other value, including a missing one,
            ' selects the detail list. The Excel/ASCII pair below follows the same rule.
            If L_regKey.GetValue("Adresse") = 1 Then
                rbAdresse.Checked = True
            Else
                rbDetail.Checked = True
            End If
            If L_regKey.GetValue("Excel") = 1 Then
                rbExcel.Checked = True
            Else
                rbAscii.Checked = True
            End If
            ' Needed so that a successful restore does not fall through into L0, which would
            ' overwrite the file name just read.
            L_regKey = Nothing
            Exit Sub
        End If

' Reached both through On Error and by falling through when funcRegistry returns False.
L0:
        txtFileName.Text = Directory.GetCurrentDirectory
    End Sub

    ''' <summary>
    ''' Writes back the three values the load handler reads: Datei as text, and Adresse and Excel as
    ''' 1 or 0. The key is opened with write access at the same path Load uses, so the next session
    ''' reopens with the same file and options.
    ''' </summary>
    Private Sub frmAdressenImport_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim L_regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\ExtrasAdressenImport", True)

        L_regKey.SetValue("Datei", txtFileName.Text)

        If rbAdresse.Checked Then
            L_regKey.SetValue("Adresse", 1)
        Else
            L_regKey.SetValue("Adresse", 0)
        End If
        If rbExcel.Checked Then
            L_regKey.SetValue("Excel", 1)
        Else
            L_regKey.SetValue("Excel", 0)
        End If
        L_regKey = Nothing
    End Sub

    Private Sub btnDatei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatei.Click
        ' Lets the user pick one existing file, starting in the temporary directory, with CSV as
        ' the default extension.
        Dim objOpenDialog As OpenFileDialog = New OpenFileDialog

        Dim strInitPath As String = Path.GetTempPath()

        objOpenDialog.CheckFileExists = True
        objOpenDialog.DefaultExt = "CSV"
        objOpenDialog.InitialDirectory = strInitPath & "\"
        objOpenDialog.Multiselect = False

        ' Cancelling the dialog leaves the text box as it was.
        If objOpenDialog.ShowDialog() = DialogResult.OK Then
            txtFileName.Text = objOpenDialog.FileName
        End If
    End Sub

    ''' <summary>
    ''' Runs the import. Each line after the header becomes one call to DatenSpeichern, and the
    ''' final message reports only the rows that call saved successfully.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim intAnzahl As Integer = 0
        Dim byFelder As Short
        Dim strFileName As String
        Dim strLine As String

        ' Caps the number of pieces Split may return. For example, a line with 25 values in
        ' address mode gives 19 elements, and the last element holds values 19 to 25 still joined
        ' by their semicolons.
        If rbAdresse.Checked Then
            byFelder = 19
        Else
            byFelder = 47
        End If

        ' Trimmed before the existence check, so spaces typed around the path do not matter.
        strFileName = txtFileName.Text.Trim

        If System.IO.File.Exists(strFileName) = False Then
            MsgBox("Datei " & strFileName & " kann nicht gelesen werden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        Else
            If Not rbExcel.Checked Then
                Dim file As IO.StreamReader
                Dim objEncoding As System.Text.Encoding = System.Text.Encoding.Default

                ' This constructor still detects a byte order mark, so a marked file overrides
                ' Encoding.Default.
                file = New IO.StreamReader(strFileName, objEncoding)

                strLine = file.ReadLine

                ' The first line must begin with the header text Suchschluessel. It is only
                ' checked and never imported, so data starts on the second line.
                If Mid$(strLine, 1, 14) <> "Suchschluessel" Then
                    file.Close()
                    MsgBox("Datei " & strFileName & " hat das falsche Format und kann nicht gelesen werden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                    Exit Sub
                End If

                ' At end of file ReadLine returns Nothing. Split then yields a single empty field,
                ' which the length test below skips, and the Until test ends the loop.
                Do
                    strLine = file.ReadLine
                    arrAdresse = Split(strLine, ";", byFelder)
                    ' Lines with fewer than three fields, or with an empty field 0 (the search
                    ' key) or field 2 (the name, as DatenSpeichern maps it), are skipped without a
                    ' message. Blank lines are skipped this way too.
                    If arrAdresse.Length > 2 Then
                        If arrAdresse(0).Trim.Length > 0 And arrAdresse(2).Trim.Length > 0 Then
                            ' Detail rows need at least 20 fields. A 19-field address-list line
                            ' read in detail mode stops the whole loop, but rows already saved
                            ' stay saved and the count message still appears.
                            If rbDetail.Checked And arrAdresse.Length < 20 Then
                                MsgBox("Datei " & strFileName & " hat das falsche Format für Detailliste und kann nicht gelesen werden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                                Exit Do
                            End If
                            ' Only rows that DatenSpeichern reports as inserted or updated are
                            ' counted. Duplicates that are skipped and failed saves are not.
                            If DatenSpeichern(arrAdresse, byFelder) Then intAnzahl += 1
                        End If
                    End If
                Loop Until strLine Is Nothing

                file.Close()
                MsgBox("Total " & intAnzahl & " Adressen importiert.", MsgBoxStyle.Information, "SIEMI")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes the current selection, as a 40-character string, to frmAdressgruppen. After OK it
    ''' reloads the list box from the database using the string the dialog returns.
    ''' </summary>
    Private Sub btnAdrGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrGru.Click
        Cursor.Current = Cursors.AppStarting

        strAdrGru = AdressGruppenZuString()

        Dim frm As New frmAdressgruppen

        frm.strPAdrgru = strAdrGru
        ' The search key is left empty because this selection applies to the whole import, not to
        ' a single address.
        frm.strPSuchschluessel = ""

        Cursor.Current = Cursors.Default
        If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            strAdrGru = frm.strPAdrgru
            AdressGruppenLesen(strAdrGru)
            lbAdressgruppen.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Builds a one-line description of the selected groups, such as "Adressgruppe(n): A / B". It
    ''' returns an empty string when the list box is empty.
    ''' </summary>
    Private Function AdressGruppenAnzeige() As String
        Dim strGruppen As String = ""
        Dim strValue As String
        Dim intCounter As Integer

        If lbAdressgruppen.Items.Count > 0 Then
            For intCounter = 0 To lbAdressgruppen.Items.Count - 1
                strValue = CStr(lbAdressgruppen.Items(intCounter))
                If strGruppen.Length > 0 Then
                    ' Drops the first four characters of each item. An item of 12 characters
                    ' contributes characters 5 to 12.
                    strGruppen += " / " & Mid$(strValue, 5, strValue.Length - 4)
                Else
                    strGruppen += "Adressgruppe(n): " & Mid$(strValue, 5, strValue.Length - 4)
                End If
            Next
        End If

        Return strGruppen

    End Function

    ''' <summary>
    ''' Refills the list box with the groups encoded in the 40-character string, limited to the
    ''' current firm. Each item has the form Code, tab, Beschreibung.
    ''' </summary>
    Private Sub AdressGruppenLesen(ByVal strAdressGruppen As String)
        If myDatabase = "MSSQL" Then
            Dim con As New SqlConnection
            Dim cmd As New SqlCommand
            Dim dtrAdresse As SqlDataReader
            Dim strWhere As String = ""
            Dim strTmp As String

            If strAdressGruppen = "" Then
                ' An empty string is replaced by the blank 40-character form, so
                ' AdressGruppenReturn always receives a string of the same shape that
                ' AdressGruppenZuString produces.
                strAdressGruppen = "........................................"
            End If

            If strAdressGruppen <> "" Then
                strWhere = AdressGruppenReturn(strAdressGruppen.Trim)
            End If

            ' An empty result means no group is selected. The list is cleared without a query, so
            ' an empty In () list is never sent.
            If strWhere <> "" Then
                strSQL = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                ' Order By Code only affects the display order. AdressGruppenZuString does not
                ' depend on it, because each item carries its own position in its first
                ' characters.
                strSQL += "FirmaID = " & gFirma & " and Code In (" & strWhere & ") Order By Code"

                con.ConnectionString = myConnectionString
                con.Open()
                Try
                    cmd.Connection = con
                    cmd.CommandText = strSQL

                    dtrAdresse = cmd.ExecuteReader
                    ' The list is cleared only after the reader has opened, so a failing query
                    ' leaves the previous list in place.
                    lbAdressgruppen.Items.Clear()

                    While dtrAdresse.Read
                        ' Code comes first in the item text because AdressGruppenZuString reads
                        ' the position and the letter from characters 1 to 3. A NULL in either
                        ' column raises into the Catch and keeps only the rows read so far.
                        strTmp = dtrAdresse.GetString(1)
                        strTmp += vbTab
                        strTmp += dtrAdresse.GetString(2)
                        lbAdressgruppen.Items.Add(strTmp)
                    End While
                    dtrAdresse.Close()
                Catch exc As Exception
                    MsgBox(exc.Message)
                End Try
                ' Runs whether or not the query failed, because the Catch handles the exception.
                con.Close()
            Else
                lbAdressgruppen.Items.Clear()
            End If
        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub

    ''' <summary>
    ''' Encodes the list box as a 40-character string in which each selected group puts one letter
    ''' at its own position and every other position stays a dot. Each save calls this method, so
    ''' every imported row gets the groups shown at that moment.
    ''' </summary>
    Private Function AdressGruppenZuString() As String
        Dim strTotal As String
        Dim intCounter As Integer
        Dim intGruId As Integer
        Dim strGruId As String

        strTotal = "........................................"
        intGruId = 0
        strGruId = ""

        For intCounter = 0 To lbAdressgruppen.Items.Count - 1
            If Not (lbAdressgruppen.Items(intCounter) = "") Then
                ' The first two characters of the item give the position, and the third character
                ' is the letter stored there. An item that is not numeric in its first two
                ' characters makes CInt throw.
                intGruId = CInt(Strings.Left(CStr(lbAdressgruppen.Items(intCounter)), 2))
                strGruId = Mid(CStr(lbAdressgruppen.Items(intCounter)), 3, 1)
            End If
            ' Replaces exactly one character. For an item starting with "05K", this is Left(total,
            ' 4) & "K" & Right(total, 35), which keeps 40 characters for any position from 1 to
            ' 40. An empty item after a filled one rewrites the previous letter at its own
            ' position, which changes nothing.
            strTotal = Strings.Left(strTotal, intGruId - 1) & strGruId & Strings.Right(strTotal, 40 - intGruId)
        Next

        Return strTotal
    End Function

    ''' <summary>
    ''' Closing the form raises the Closing handler, which saves the file name and options to the
    ''' registry.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves one split row and returns True only when its insert or update ran. The row type is
    ''' chosen twice: by the number of fields for the language and date fields, and by rbAdresse for
    ''' the SQL. For a database other than MSSQL nothing runs and the function returns its default
    ''' False, so no row is counted.
    ''' </summary>
    Private Function DatenSpeichern(ByVal arrAdr() As String, ByVal intFelder As Short) As Boolean
        Dim strSQL As String
        Dim strSQLCheck As String
        Dim intSpracheId As Short
        ' Taken once per row as text in the current culture. The updates convert it back to a date
        ' before passing it to the server.
        Dim strToday As String = CStr(Date.Now)
        Dim gemischt As Boolean = False
        Dim datGeburtstag As Date
        Dim datFrauGeburtstag As Date

        Cursor.Current = Cursors.AppStarting

        If myDatabase = "MSSQL" Then
            Dim con As New SqlConnection
            Try
                Dim cmd As New SqlCommand
                Dim cmd2 As New SqlCommand
                con.ConnectionString = myConnectionString
                con.Open()

                'Check ob Adresse bereits vorhanden
                gemischt = False
                ' Looks up the row by search key within the current firm. The update statements
                ' use the same key expression in their Where clause, so the row found here is the
                ' row that gets updated.
                strSQLCheck = "SELECT AdressenId, Suchschluessel from mAdressen where Suchschluessel = @Suchschluessel and FirmaID = " & gFirma

                cmd2.Connection = con
                cmd2.CommandText = strSQLCheck
                ' The key is trimmed, upper-cased, cut to 50 characters and then passed through
                ' fncText2. The comparison only matches keys stored in that same form.
                cmd2.Parameters.AddWithValue("@Suchschluessel", fncText2(Mid$(arrAdr(0).Trim.ToUpper, 1, 50)))
                ' ExecuteScalar returns the AdressenId of the first matching row. When no row
                ' matches it returns Nothing, which does not compare greater than zero, so the row
                ' is treated as new.
                If cmd2.ExecuteScalar > 0 Then
                    ' With the checkbox set, the existing row is updated in place, matched by
                    ' Suchschluessel within gFirma. Without it, each duplicate shows a message and
                    ' is not counted.
                    If cbMutieren.Checked Then
                        gemischt = True
                    Else
                        Me.Refresh()
                        MsgBox("Suchschlüssel <" & fncText2(arrAdr(0)) & "> bereits vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
                        con.Close()
                        Return False
                    End If
                End If

                ' Taken from the list box on every row. Changing the groups therefore needs no
                ' other step before the next import.
                Dim strGruInStr As String = AdressGruppenZuString()
                Dim strFrauVerwenden As String = ""

                ' Detail rows reach this branch because btnOK rejects detail lines with fewer than
                ' 20 fields. This branch reads fields up to index 43, so a detail row with 20 to
                ' 43 fields raises an index error, which the outer Catch reports as not saved.
                If arrAdr.Length > 19 Then
                    ' Only a value of exactly "1" gives "1". An empty field, "0", " 1" or any
                    ' other text gives "0", because the field is not trimmed here.
                    If arrAdr(42) = "" Then
                        strFrauVerwenden = "0"
                    ElseIf arrAdr(42) = "1" Then
                        strFrauVerwenden = "1"
                    Else
                        strFrauVerwenden = "0"
                    End If

                    ' Field 14 is the birthday in the detail list. Text that CDate cannot read,
                    ' including an empty field, falls back to the sentinel date. Later code treats
                    ' the sentinel and anything not after it as no birthday.
                    Try
                        datGeburtstag = CDate(arrAdr(14))
                    Catch excp As Exception
                        datGeburtstag = CDate("01.01.1900")
                    End Try

                    Try
                        datFrauGeburtstag = CDate(arrAdr(41))
                    Catch excp As Exception
                        datFrauGeburtstag = CDate("01.01.1900")
                    End Try

                    ' The language code comes from field 24 in detail rows and from field 16 in
                    ' address rows. An empty field gives language 1.
                    If arrAdr(24) <> "" Then
                        intSpracheId = CShort(SpracheIdLesen(arrAdr(24)))
                    Else
                        intSpracheId = 1
                    End If
                Else
                    ' Address rows therefore need at least 17 fields. Shorter rows raise an index
                    ' error that the outer Catch reports.
                    If arrAdr(16) <> "" Then
                        intSpracheId = CShort(SpracheIdLesen(arrAdr(16)))
                    Else
                        intSpracheId = 1
                    End If
                End If

                ' A 0 returned by SpracheIdLesen also falls back to 1, so SpracheId is never
                ' stored as 0.
                If intSpracheId = 0 Then intSpracheId = 1

                ' The address-list branches write only the name, address, salutation, group and
                ' language columns. An update leaves every other column of the existing row as it
                ' was.
                If rbAdresse.Checked Then
                    If gemischt Then

                        Dim strZusatz1 As String
                        Dim strZusatz2 As String

                        ' Zusatz1 and Zusatz2 are cut to 30 characters after fncText, on both the
                        ' update and the insert paths.
                        strZusatz1 = Mid$(fncText(arrAdr(4).Trim), 1, 30)
                        strZusatz2 = Mid$(fncText(arrAdr(5).Trim), 1, 30)

                        ' Resets Status and gesperrt to 0 and stamps UpdatedBy and UpdatedDate.
                        ' Suchschluessel and FirmaID only select the row and are never changed.
                        strSQL = "UPDATE mAdressen Set "
                        strSQL += " Anrede = @Anrede,"
                        strSQL += " Name = @Name,"
                        strSQL += " VorName = @VorName,"
                        strSQL += " Zusatz1 = @Zusatz1,"
                        strSQL += " Zusatz2 = @Zusatz2,"
                        strSQL += " Strasse = @Strasse,"
                        strSQL += " PostFach = @PostFach,"
                        strSQL += " Land = @Land,"
                        strSQL += " PLZ = @PLZ,"
                        strSQL += " Ort = @Ort,"
                        strSQL += " Briefanrede1 = @Briefanrede1,"
                        strSQL += " Briefanrede2 = @Briefanrede2,"
                        strSQL += " kurzadresse = @kurzadresse,"
                        strSQL += " AdressenGruppen = @AdressenGruppen,"
                        strSQL += " FrauName = @FrauName,"
                        strSQL += " FrauVorName = @FrauVorName,"
                        strSQL += " SpracheId = @SpracheId,"
                        strSQL += " UpdatedBy = " & gUserId & ","
                        strSQL += " UpdatedDate = @UpdatedDate,"
                        strSQL += " Status = 0, "
                        strSQL += " gesperrt = 0 "
                        strSQL += " Where Suchschluessel = @Suchschluessel and FirmaID = " & gFirma

                        cmd.Parameters.AddWithValue("@Anrede", fncText(arrAdr(1).Trim))
                        cmd.Parameters.AddWithValue("@Name", fncText(arrAdr(2).Trim))
                        cmd.Parameters.AddWithValue("@VorName", fncText(arrAdr(3).Trim))
                        cmd.Parameters.AddWithValue("@Zusatz1", strZusatz1)
                        cmd.Parameters.AddWithValue("@Zusatz2", strZusatz2)
                        cmd.Parameters.AddWithValue("@Strasse", fncText(arrAdr(6).Trim))
                        cmd.Parameters.AddWithValue("@PostFach", fncText(arrAdr(7).Trim))
                        cmd.Parameters.AddWithValue("@Land", fncText(arrAdr(8).Trim))
                        cmd.Parameters.AddWithValue("@PLZ", fncText(arrAdr(9).Trim))
                        cmd.Parameters.AddWithValue("@Ort", fncText(arrAdr(10).Trim))
                        cmd.Parameters.AddWithValue("@Briefanrede1", fncText(arrAdr(11).Trim))
                        cmd.Parameters.AddWithValue("@Briefanrede2", fncText(arrAdr(12).Trim))
                        cmd.Parameters.AddWithValue("@kurzadresse", fncText(arrAdr(13).Trim))
                        cmd.Parameters.AddWithValue("@AdressenGruppen", strGruInStr)
                        cmd.Parameters.AddWithValue("@FrauName", fncText(arrAdr(14)))
                        cmd.Parameters.AddWithValue("@FrauVorName", fncText(arrAdr(15)))
                        cmd.Parameters.AddWithValue("@SpracheId", CStr(intSpracheId))
                        cmd.Parameters.AddWithValue("@UpdatedDate", CDate(strToday))
                        cmd.Parameters.AddWithValue("@Suchschluessel", fncText2(Mid$(arrAdr(0).Trim.ToUpper, 1, 50)))

                        Try
                            cmd.Connection = con
                            cmd.CommandText = strSQL

                            cmd.ExecuteNonQuery()
                            ' Assigning to the function name sets the return value, because the
                            ' function ends without an explicit Return on this path.
                            DatenSpeichern = True
                        Catch exc As Exception
                            MsgBox("Fehler beim Updaten der Adressen! " & exc.Message, MsgBoxStyle.Critical, "SIEMI")
                            DatenSpeichern = False
                        End Try
                        ' Each branch closes the connection itself, because none of them returns
                        ' through a shared exit.
                        con.Close()
                    Else
                        Dim strZusatz1 As String
                        Dim strZusatz2 As String

                        strZusatz1 = Mid$(fncText(arrAdr(4).Trim), 1, 30)
                        strZusatz2 = Mid$(fncText(arrAdr(5).Trim), 1, 30)

                        ' FirmaId and the upper-cased search key are written only on insert.
                        ' Status and Gesperrt start as "0", the same values the updates reset them
                        ' to.
                        strSQL = "INSERT INTO mAdressen (FirmaId, Suchschluessel, Anrede, Name, VorName, "
                        strSQL += " Zusatz1, Zusatz2, Strasse, PostFach, Land, PLZ, Ort, Briefanrede1, Briefanrede2, "
                        strSQL += " Kurzadresse, AdressenGruppen, FrauName, FrauVorName, SpracheId, UpdatedBy, UpdatedDate, Status, Gesperrt) "
                        strSQL += " VALUES (@FirmaID, @Suchschluessel, @Anrede, @Name, @VorName, "
                        strSQL += " @Zusatz1, @Zusatz2, @Strasse, @PostFach, @Land, @PLZ, @Ort, @Briefanrede1, @Briefanrede2, "
                        strSQL += " @Kurzadresse, @AdressenGruppen, @FrauName, @FrauVorName, @SpracheId, @UpdatedBy, @UpdatedDate, @Status, @Gesperrt)"

                        ' The fourth argument only names a source column for data adapters.
                        ' ExecuteNonQuery uses the value alone.
                        cmd.Parameters.Add("@FirmaID", System.Data.SqlDbType.Int, 4, "FirmaID").Value = gFirma
                        cmd.Parameters.Add("@Suchschluessel", System.Data.SqlDbType.VarChar, 50, "Suchschluessel").Value = fncText2(arrAdr(0).Trim.ToUpper)
                        cmd.Parameters.Add("@Anrede", System.Data.SqlDbType.VarChar, 30, "Anrede").Value = fncText(arrAdr(1).Trim)
                        cmd.Parameters.Add("@Name", System.Data.SqlDbType.VarChar, 30, "Name").Value = fncText(arrAdr(2).Trim)
                        cmd.Parameters.Add("@VorName", System.Data.SqlDbType.VarChar, 30, "VorName").Value = fncText(arrAdr(3).Trim)
                        cmd.Parameters.Add("@Zusatz1", System.Data.SqlDbType.VarChar, 30, "Zusatz1").Value = strZusatz1
                        cmd.Parameters.Add("@Zusatz2", System.Data.SqlDbType.VarChar, 30, "Zusatz2").Value = strZusatz2
                        cmd.Parameters.Add("@Strasse", System.Data.SqlDbType.VarChar, 30, "Strasse").Value = fncText(arrAdr(6).Trim)
                        cmd.Parameters.Add("@PostFach", System.Data.SqlDbType.VarChar, 20, "PostFach").Value = fncText(arrAdr(7).Trim)
                        cmd.Parameters.Add("@Land", System.Data.SqlDbType.VarChar, 5, "Land").Value = fncText(arrAdr(8).Trim)
                        cmd.Parameters.Add("@PLZ", System.Data.SqlDbType.VarChar, 10, "PLZ").Value = fncText(arrAdr(9).Trim)
                        cmd.Parameters.Add("@Ort", System.Data.SqlDbType.VarChar, 40, "Ort").Value = fncText(arrAdr(10).Trim)
                        cmd.Parameters.Add("@Briefanrede1", System.Data.SqlDbType.VarChar, 50, "Briefanrede1").Value = fncText(arrAdr(11).Trim)
                        cmd.Parameters.Add("@Briefanrede2", System.Data.SqlDbType.VarChar, 50, "Briefanrede2").Value = fncText(arrAdr(12).Trim)
                        cmd.Parameters.Add("@kurzadresse", System.Data.SqlDbType.VarChar, 30, "kurzadresse").Value = fncText(arrAdr(13).Trim)
                        cmd.Parameters.Add("@AdressenGruppen", System.Data.SqlDbType.VarChar, 40, "AdressenGruppen").Value = strGruInStr
                        cmd.Parameters.Add("@FrauName", System.Data.SqlDbType.VarChar, 30, "FrauName").Value = fncText(arrAdr(14).Trim)
                        cmd.Parameters.Add("@FrauVorName", System.Data.SqlDbType.VarChar, 30, "FrauVorName").Value = fncText(arrAdr(15).Trim)
                        cmd.Parameters.Add("@SpracheId", System.Data.SqlDbType.Int, 4, "SpracheId").Value = intSpracheId
                        cmd.Parameters.Add("@UpdatedBy", System.Data.SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                        cmd.Parameters.Add("@UpdatedDate", System.Data.SqlDbType.SmallDateTime, 4, "UpdatedDate").Value = strToday
                        cmd.Parameters.Add("@Status", System.Data.SqlDbType.VarChar, 1, "Status").Value = "0"
                        cmd.Parameters.Add("@Gesperrt", System.Data.SqlDbType.VarChar, 1, "Gesperrt").Value = "0"

                        Try
                            cmd.Connection = con
                            cmd.CommandText = strSQL

                            cmd.ExecuteNonQuery()
                            DatenSpeichern = True
                        Catch exc As Exception
                            MsgBox(exc.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung 1!")
                            DatenSpeichern = False
                        End Try
                        con.Close()
                    End If
                Else
                    ' The detail-list update writes the phone, social insurance, remark, e-mail,
                    ' homepage and partner columns in addition to the address columns.
                    If gemischt Then
                        Dim strZusatz1 As String
                        Dim strZusatz2 As String
                        Dim strBemerkung1 As String
                        Dim strBemerkung2 As String
                        Dim strBemerkung3 As String
                        Dim strBemerkung4 As String

                        strZusatz1 = Mid$(fncText(arrAdr(4).Trim), 1, 30)
                        strZusatz2 = Mid$(fncText(arrAdr(5).Trim), 1, 30)
                        ' Remarks are cut to 50 characters, and Zusatz1 and Zusatz2 to 30.
                        strBemerkung1 = Mid$(fncText(arrAdr(28).Trim), 1, 50)
                        strBemerkung2 = Mid$(fncText(arrAdr(29).Trim), 1, 50)
                        strBemerkung3 = Mid$(fncText(arrAdr(30).Trim), 1, 50)
                        strBemerkung4 = Mid$(fncText(arrAdr(31).Trim), 1, 50)

                        strSQL = "UPDATE mAdressen Set "
                        strSQL += " Anrede = @Anrede,"
                        strSQL += " Name = @Name,"
                        strSQL += " VorName = @VorName,"
                        strSQL += " Zusatz1 = @Zusatz1,"
                        strSQL += " Zusatz2 = @Zusatz2,"
                        strSQL += " Tel1B = @Tel1B,"
                        strSQL += " Tel1 = @Tel1,"
                        strSQL += " Tel2B = @Tel2B,"
                        strSQL += " Tel2 = @Tel2,"
                        strSQL += " Tel3B = @Tel3B,"
                        strSQL += " Tel3 = @Tel3,"
                        strSQL += " Tel4B = @Tel4B,"
                        strSQL += " Tel4 = @Tel4,"
                        ' A birthday after the sentinel is bound as a parameter. Otherwise the
                        ' column is set to NULL, so an empty field in the file clears a birthday
                        ' already stored. SqlClient binds parameters by name, so adding
                        ' @Geburtstag before the others is fine.
                        If IsDate(datGeburtstag) = True And datGeburtstag > CDate("01.01.1900") Then
                            strSQL += " Geburtstag = @Geburtstag,"
                            cmd.Parameters.AddWithValue("@Geburtstag", datGeburtstag)
                        Else
                            strSQL += " Geburtstag = NULL,"
                        End If
                        strSQL += " Strasse = @Strasse,"
                        strSQL += " AHV = @AHV,"                    'AHV
                        strSQL += " AHVN = @AHVN,"                  'AHVN
                        strSQL += " AHVF = @AHVF,"                  'AHVF
                        strSQL += " AHVFN = @AHVFN,"                'AHVFN
                        strSQL += " PostFach = @PostFach,"
                        strSQL += " Land = @Land,"
                        strSQL += " PLZ = @PLZ,"
                        strSQL += " Ort = @Ort,"
                        strSQL += " SpracheId = @SpracheId,"
                        strSQL += " Briefanrede1 = @Briefanrede1,"
                        strSQL += " Briefanrede2 = @Briefanrede2,"
                        strSQL += " kurzadresse = @kurzadresse,"
                        strSQL += " Bemerkung1 = @Bemerkung1,"
                        strSQL += " Bemerkung2 = @Bemerkung2,"
                        strSQL += " Bemerkung3 = @Bemerkung3,"
                        strSQL += " Bemerkung4 = @Bemerkung4,"
                        strSQL += " EMail1 = @EMail1,"
                        strSQL += " EMail2 = @EMail2,"
                        strSQL += " EMail3 = @EMail3,"
                        strSQL += " EMail4 = @EMail4,"
                        strSQL += " Homepage = @Homepage,"
                        strSQL += " AdressenGruppen = @AdressenGruppen,"
                        strSQL += " FAdressenId = @FAdressenId,"
                        strSQL += " FrauName = @FrauName,"
                        strSQL += " FrauVorName = @FrauVorName,"
                        ' Same rule for the partner's birthday taken from field 41: a blank or
                        ' unreadable value clears the stored date.
                        If IsDate(datFrauGeburtstag) = True And datFrauGeburtstag > CDate("01.01.1900") Then
                            strSQL += " FrauGeburtstag = @FrauGeburtstag,"
                            cmd.Parameters.AddWithValue("@FrauGeburtstag", datFrauGeburtstag)
                        Else
                            strSQL += " FrauGeburtstag = NULL,"
                        End If
                        strSQL += " FrauVerwenden = @FrauVerwenden,"
                        strSQL += " UID = @UID,"
                        strSQL += " UpdatedBy = " & gUserId & ","
                        strSQL += " UpdatedDate = @UpdatedDate,"
                        strSQL += " Status = 0, "
                        strSQL += " gesperrt = 0 "
                        strSQL += " Where Suchschluessel = @Suchschluessel and FirmaID = " & gFirma

                        cmd.Parameters.AddWithValue("@Anrede", fncText(arrAdr(1).Trim))
                        cmd.Parameters.AddWithValue("@Name", Mid$(fncText(arrAdr(2).Trim), 1, 30))
                        cmd.Parameters.AddWithValue("@VorName", Mid$(fncText(arrAdr(3).Trim), 1, 30))
                        cmd.Parameters.AddWithValue("@Zusatz1", Mid$(strZusatz1, 1, 30))
                        cmd.Parameters.AddWithValue("@Zusatz2", Mid$(strZusatz2, 1, 30))
                        cmd.Parameters.AddWithValue("@Tel1B", fncText(arrAdr(6).Trim))
                        cmd.Parameters.AddWithValue("@Tel1", fncText(arrAdr(7).Trim))
                        cmd.Parameters.AddWithValue("@Tel2B", fncText(arrAdr(8).Trim))
                        cmd.Parameters.AddWithValue("@Tel2", fncText(arrAdr(9).Trim))
                        cmd.Parameters.AddWithValue("@Tel3B", fncText(arrAdr(10).Trim))
                        cmd.Parameters.AddWithValue("@Tel3", fncText(arrAdr(11).Trim))
                        cmd.Parameters.AddWithValue("@Tel4B", fncText(arrAdr(12).Trim))
                        cmd.Parameters.AddWithValue("@Tel4", fncText(arrAdr(13).Trim))
                        ' Field 14 is the birthday handled above, so the street is read from field
                        ' 15 and the later fields shift by one compared with the address list.
                        cmd.Parameters.AddWithValue("@Strasse", fncText(arrAdr(15).Trim))
                        cmd.Parameters.AddWithValue("@AHV", fncText(arrAdr(16).Trim))
                        cmd.Parameters.AddWithValue("@AHVN", fncText(arrAdr(17).Trim))
                        cmd.Parameters.AddWithValue("@AHVF", fncText(arrAdr(18).Trim))
                        cmd.Parameters.AddWithValue("@AHVFN", fncText(arrAdr(19).Trim))
                        cmd.Parameters.AddWithValue("@PostFach", fncText(arrAdr(20).Trim))
                        cmd.Parameters.AddWithValue("@Land", fncText(arrAdr(21).Trim))
                        cmd.Parameters.AddWithValue("@PLZ", fncText(arrAdr(22).Trim))
                        cmd.Parameters.AddWithValue("@Ort", fncText(arrAdr(23).Trim))
                        cmd.Parameters.AddWithValue("@SpracheId", CStr(intSpracheId))
                        cmd.Parameters.AddWithValue("@Briefanrede1", fncText(arrAdr(25).Trim))
                        cmd.Parameters.AddWithValue("@Briefanrede2", fncText(arrAdr(26).Trim))
                        cmd.Parameters.AddWithValue("@kurzadresse", fncText(arrAdr(27).Trim))
                        cmd.Parameters.AddWithValue("@Bemerkung1", strBemerkung1)
                        cmd.Parameters.AddWithValue("@Bemerkung2", strBemerkung2)
                        cmd.Parameters.AddWithValue("@Bemerkung3", strBemerkung3)
                        cmd.Parameters.AddWithValue("@Bemerkung4", strBemerkung4)
                        cmd.Parameters.AddWithValue("@EMail1", fncText(arrAdr(32).Trim))
                        cmd.Parameters.AddWithValue("@EMail2", fncText(arrAdr(33).Trim))
                        cmd.Parameters.AddWithValue("@EMail3", fncText(arrAdr(34).Trim))
                        cmd.Parameters.AddWithValue("@EMail4", fncText(arrAdr(35).Trim))
                        cmd.Parameters.AddWithValue("@Homepage", fncText(arrAdr(36).Trim))
                        cmd.Parameters.AddWithValue("@AdressenGruppen", strGruInStr)
                        ' Field 37 is skipped. FAdressenId comes from field 38 and is passed as
                        ' text.
                        cmd.Parameters.AddWithValue("@FAdressenId", fncText(arrAdr(38).Trim))
                        cmd.Parameters.AddWithValue("@FrauName", fncText(arrAdr(39)))
                        cmd.Parameters.AddWithValue("@FrauVorName", fncText(arrAdr(40)))
                        cmd.Parameters.AddWithValue("@FrauVerwenden", strFrauVerwenden)
                        cmd.Parameters.AddWithValue("@UID", fncText(arrAdr(43)))
                        ' UpdatedDate carries the time of this row's save, to the precision that
                        ' survives the text round trip of strToday.
                        cmd.Parameters.AddWithValue("@UpdatedDate", CDate(strToday))
                        cmd.Parameters.AddWithValue("@Suchschluessel", fncText2(Mid$(arrAdr(0).Trim.ToUpper, 1, 50)))

                        Try
                            cmd.Connection = con
                            cmd.CommandText = strSQL

                            cmd.ExecuteNonQuery()
                            DatenSpeichern = True
                        Catch exc As Exception
                            MsgBox("Fehler beim Updaten der Adressen! " & arrAdr(2) & " " & exc.Message, MsgBoxStyle.Critical, "SIEMI")
                            DatenSpeichern = False
                        End Try
                        con.Close()
                    Else
                        Dim strZusatz1 As String
                        Dim strZusatz2 As String
                        Dim strBemerkung1 As String
                        Dim strBemerkung2 As String
                        Dim strBemerkung3 As String
                        Dim strBemerkung4 As String

                        strZusatz1 = Mid$(fncText(arrAdr(4).Trim), 1, 30)
                        strZusatz2 = Mid$(fncText(arrAdr(5).Trim), 1, 30)
                        strBemerkung1 = Mid$(fncText(arrAdr(28).Trim), 1, 50)
                        strBemerkung2 = Mid$(fncText(arrAdr(29).Trim), 1, 50)
                        strBemerkung3 = Mid$(fncText(arrAdr(30).Trim), 1, 50)
                        strBemerkung4 = Mid$(fncText(arrAdr(31).Trim), 1, 50)

                        strSQL = "INSERT INTO mAdressen (FirmaId, Suchschluessel, Anrede, Name, VorName, "
                        strSQL += " Zusatz1, Zusatz2, Tel1B, Tel1, Tel2B, Tel2, Tel3B, Tel3, Tel4B, Tel4, "
                        ' The three birthday conditions in the column list, the VALUES list and
                        ' the parameters must stay identical. With a blank birthday, the column,
                        ' its placeholder and its parameter are all left out, so the insert does
                        ' not set that column.
                        If datGeburtstag > CDate("01.01.1900") Then          'Geburtstag leer
                            strSQL += " Geburtstag, "
                        End If
                        strSQL += " Strasse, AHV, AHVN, AHVF, AHVFN, PostFach, Land, PLZ, Ort, SpracheId, Briefanrede1,"
                        strSQL += " Briefanrede2, kurzadresse, Bemerkung1, Bemerkung2, Bemerkung3, Bemerkung4, "
                        strSQL += " EMail1, EMail2, EMail3, EMail4, Homepage, FrauName, FrauVorName, "
                        ' The same pairing applies to FrauGeburtstag. Changing one of its three
                        ' conditions alone makes the column and value counts differ.
                        If datFrauGeburtstag > CDate("01.01.1900") Then          'Geburtstag leer
                            strSQL += " FrauGeburtstag, "
                        End If
                        strSQL += " FrauVerwenden, Adressengruppen, FAdressenId, UID, UpdatedBy, UpdatedDate, Status, Gesperrt) "
                        strSQL += " VALUES (@FirmaID, @Suchschluessel, @Anrede, @Name, @VorName, @Zusatz1, @Zusatz2, @Tel1B, "
                        strSQL += " @Tel1, @Tel2B, @Tel2, @Tel3B, @Tel3, @Tel4B, @Tel4, "
                        If datGeburtstag > CDate("01.01.1900") Then         'Geburtstag leer
                            strSQL += "@Geburtstag, "
                        End If
                        strSQL += " @Strasse, @AHV, @AHVN, @AHVF, @AHVFN, @PostFach, "
                        strSQL += " @Land, @PLZ, @Ort, @SpracheId, @Briefanrede1, @Briefanrede2, @kurzadresse, "
                        strSQL += " @Bemerkung1, @Bemerkung2, @Bemerkung3, @Bemerkung4, @Email1, @Email2, @Email3, @Email4, @Homepage, "
                        strSQL += " @FrauName, @FrauVorName, "
                        If datFrauGeburtstag > CDate("01.01.1900") Then         'Geburtstag leer
                            strSQL += " @FrauGeburtstag, "
                        End If
                        strSQL += " @FrauVerwenden, @AdressenGruppen, @FAdressenId, @UID, "
                        strSQL += " @UpdatedBy, @UpdatedDate, @Status, @Gesperrt)"

                        'Parameters
                        cmd.Parameters.Add("@FirmaID", System.Data.SqlDbType.Int, 4, "FirmaID").Value = gFirma
                        ' The search key is trimmed and upper-cased like the existence check, so a
                        ' later import of the same file finds this row.
                        cmd.Parameters.Add("@Suchschluessel", System.Data.SqlDbType.VarChar, 50, "Suchschluessel").Value = fncText2(arrAdr(0).Trim.ToUpper)
                        cmd.Parameters.Add("@Anrede", System.Data.SqlDbType.VarChar, 30, "Anrede").Value = fncText(arrAdr(1).Trim)
                        cmd.Parameters.Add("@Name", System.Data.SqlDbType.VarChar, 30, "Name").Value = fncText(arrAdr(2).Trim)
                        cmd.Parameters.Add("@VorName", System.Data.SqlDbType.VarChar, 30, "VorName").Value = fncText(arrAdr(3).Trim)
                        cmd.Parameters.Add("@Zusatz1", System.Data.SqlDbType.VarChar, 30, "Zusatz1").Value = strZusatz1
                        cmd.Parameters.Add("@Zusatz2", System.Data.SqlDbType.VarChar, 30, "Zusatz2").Value = strZusatz2
                        cmd.Parameters.Add("@Tel1B", System.Data.SqlDbType.VarChar, 1, "Tel1B").Value = fncText(arrAdr(6).Trim)
                        cmd.Parameters.Add("@Tel1", System.Data.SqlDbType.VarChar, 20, "Tel1").Value = fncText(arrAdr(7).Trim)
                        cmd.Parameters.Add("@Tel2B", System.Data.SqlDbType.VarChar, 1, "Tel2B").Value = fncText(arrAdr(8).Trim)
                        cmd.Parameters.Add("@Tel2", System.Data.SqlDbType.VarChar, 20, "Tel2").Value = fncText(arrAdr(9).Trim)
                        cmd.Parameters.Add("@Tel3B", System.Data.SqlDbType.VarChar, 1, "Tel3B").Value = fncText(arrAdr(10).Trim)
                        cmd.Parameters.Add("@Tel3", System.Data.SqlDbType.VarChar, 20, "Tel3").Value = fncText(arrAdr(11).Trim)
                        cmd.Parameters.Add("@Tel4B", System.Data.SqlDbType.VarChar, 1, "Tel4B").Value = fncText(arrAdr(12).Trim)
                        cmd.Parameters.Add("@Tel4", System.Data.SqlDbType.VarChar, 20, "Tel4").Value = fncText(arrAdr(13).Trim)
                        ' Added under the same condition as the column and placeholder above, so
                        ' the parameter exists exactly when the SQL names it.
                        If datGeburtstag > CDate("01.01.1900") Then         'Geburtstag leer
                            cmd.Parameters.Add("@Geburtstag", System.Data.SqlDbType.SmallDateTime, 4, "Geburtstag").Value = datGeburtstag
                        End If
                        cmd.Parameters.Add("@Strasse", System.Data.SqlDbType.VarChar, 30, "Strasse").Value = fncText(arrAdr(15).Trim)
                        cmd.Parameters.Add("@AHV", System.Data.SqlDbType.VarChar, 14, "AHV").Value = fncText(arrAdr(16).Trim)
                        cmd.Parameters.Add("@AHVN", System.Data.SqlDbType.VarChar, 17, "AHVN").Value = fncText(arrAdr(17).Trim)
                        cmd.Parameters.Add("@AHVF", System.Data.SqlDbType.VarChar, 14, "AHVF").Value = fncText(arrAdr(18).Trim)
                        cmd.Parameters.Add("@AHVFN", System.Data.SqlDbType.VarChar, 17, "AHVFN").Value = fncText(arrAdr(19).Trim)
                        cmd.Parameters.Add("@PostFach", System.Data.SqlDbType.VarChar, 20, "PostFach").Value = fncText(arrAdr(20).Trim)
                        cmd.Parameters.Add("@Land", System.Data.SqlDbType.VarChar, 5, "Land").Value = fncText(arrAdr(21).Trim)
                        cmd.Parameters.Add("@PLZ", System.Data.SqlDbType.VarChar, 10, "PLZ").Value = fncText(arrAdr(22).Trim)
                        cmd.Parameters.Add("@Ort", System.Data.SqlDbType.VarChar, 40, "Ort").Value = fncText(arrAdr(23).Trim)
                        cmd.Parameters.Add("@SpracheId", System.Data.SqlDbType.Int, 4, "SpracheId").Value = intSpracheId
                        cmd.Parameters.Add("@Briefanrede1", System.Data.SqlDbType.VarChar, 50, "Briefanrede1").Value = fncText(arrAdr(25).Trim)
                        cmd.Parameters.Add("@Briefanrede2", System.Data.SqlDbType.VarChar, 50, "Briefanrede2").Value = fncText(arrAdr(26).Trim)
                        cmd.Parameters.Add("@kurzadresse", System.Data.SqlDbType.VarChar, 30, "kurzadresse").Value = fncText(arrAdr(27).Trim)
                        cmd.Parameters.Add("@Bemerkung1", System.Data.SqlDbType.VarChar, 50, "Bemerkung1").Value = strBemerkung1
                        cmd.Parameters.Add("@Bemerkung2", System.Data.SqlDbType.VarChar, 50, "Bemerkung2").Value = strBemerkung2
                        cmd.Parameters.Add("@Bemerkung3", System.Data.SqlDbType.VarChar, 50, "Bemerkung3").Value = strBemerkung3
                        cmd.Parameters.Add("@Bemerkung4", System.Data.SqlDbType.VarChar, 50, "Bemerkung4").Value = strBemerkung4
                        cmd.Parameters.Add("@Email1", System.Data.SqlDbType.VarChar, 100, "Email1").Value = fncText(arrAdr(32).Trim)
                        cmd.Parameters.Add("@Email2", System.Data.SqlDbType.VarChar, 100, "Email2").Value = fncText(arrAdr(33).Trim)
                        cmd.Parameters.Add("@Email3", System.Data.SqlDbType.VarChar, 100, "Email3").Value = fncText(arrAdr(34).Trim)
                        cmd.Parameters.Add("@Email4", System.Data.SqlDbType.VarChar, 100, "Email4").Value = fncText(arrAdr(35).Trim)
                        cmd.Parameters.Add("@Homepage", System.Data.SqlDbType.VarChar, 100, "Homepage").Value = fncText(arrAdr(36).Trim)
                        cmd.Parameters.Add("@AdressenGruppen", System.Data.SqlDbType.VarChar, 40, "AdressenGruppen").Value = strGruInStr
                        cmd.Parameters.Add("@FAdressenId", System.Data.SqlDbType.VarChar, 13, "FAdressenId").Value = fncText(arrAdr(38))
                        cmd.Parameters.Add("@FrauName", System.Data.SqlDbType.VarChar, 30, "FrauName").Value = fncText(arrAdr(39).Trim)
                        cmd.Parameters.Add("@FrauVorName", System.Data.SqlDbType.VarChar, 30, "FrauVorName").Value = fncText(arrAdr(40).Trim)
                        If datFrauGeburtstag > CDate("01.01.1900") Then        'Geburtstag leer
                            cmd.Parameters.Add("@FrauGeburtstag", System.Data.SqlDbType.SmallDateTime, 4, "FrauGeburtstag").Value = datFrauGeburtstag
                        End If
                        ' Holds "1" or "0" as decided from field 42.
                        cmd.Parameters.Add("@FrauVerwenden", System.Data.SqlDbType.VarChar, 1, "FrauVerwenden").Value = strFrauVerwenden
                        cmd.Parameters.Add("@UID", System.Data.SqlDbType.VarChar, 30, "UID").Value = fncText(arrAdr(43).Trim)
                        cmd.Parameters.Add("@UpdatedBy", System.Data.SqlDbType.Int, 1, "UpdatedBy").Value = gUserId
                        ' Converted back from the text taken once at the start of this call, so
                        ' all timestamps written for the row come from the same moment.
                        cmd.Parameters.Add("@UpdatedDate", System.Data.SqlDbType.SmallDateTime, 4, "UpdatedDate").Value = CDate(strToday)
                        cmd.Parameters.Add("@Status", System.Data.SqlDbType.VarChar, 1, "Status").Value = "0"
                        cmd.Parameters.Add("@Gesperrt", System.Data.SqlDbType.VarChar, 1, "Gesperrt").Value = "0"

                        Try
                            cmd.Connection = con
                            cmd.CommandText = strSQL

                            cmd.ExecuteNonQuery()
                            DatenSpeichern = True
                        Catch exc As Exception
                            MsgBox("Fehler beim Speichern der Adresse " & arrAdr(2) & " " & exc.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung 2!")
                            DatenSpeichern = False
                        End Try
                        con.Close()
                    End If
                End If
            Catch exc As Exception
                MsgBox("Suchschlüssel <" & fncText2(arrAdr(0)) & " > konnte nicht gespeichert werden! " & exc.Message, MsgBoxStyle.Exclamation, "SIEMI")
                con.Close()
                Return False
            End Try
        End If
    End Function

End Class
