' Imports service codes and employees into the database for the admin form. DatenSpeichernLstCode
' takes one service record as an array of text fields, validates it, and either updates or inserts
' a row in mLeistungen; it can also create a service group and link the service to it.
' btnMitErstellen_Click reads every address that has an FAdressenId and passes each one to
' DatenSpeichernMitarbeiter, which inserts an mMitarbeiter row unless the short code already
' exists. All three use the shared myConnectionString, gFirma and gUserId, and open their own
' connections. They write progress lines to txtInfo and report errors in message boxes.
Imports INIFileInteropVB
Imports DocumentFormat.OpenXml.Bibliography
Imports DocumentFormat.OpenXml.Vml.Office
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

Partial Public Class frmAdmin
    Inherits System.Windows.Forms.Form
#Region "Declarations"
#End Region

    ''' <summary>
    ''' Validates one service-code record given as text fields and saves it to mLeistungen, then
    ''' optionally links it to a service group. The array layout is: 0 code, 1 description, 2 VAT
    ''' id, 3 group letter, 4 unit, 5 ledger account, 6 factor, 7 internal value, 8 German text, 9
    ''' to 16 the eight hourly rates, and 18 the group name. The function returns True only when
    ''' validation passes and the update or insert succeeds.
    ''' </summary>
    Private Function DatenSpeichernLstCode(ByVal arrLstCode() As String, ByVal intFelder As Short) As Boolean
        Dim strSQL As String
        Dim strDate As String
        Dim flgOK As Boolean
        Dim lstId As Integer
        Dim intMWSTId As Integer
        Dim intLstCode As Integer
        Dim intFibuKonto As Integer
        Dim intSatzNr As Integer
        Dim intLstGrpId As Integer
        Dim ii As Integer
        Dim strLstGrpBez As String
        Dim strLstCodeBez As String
        Dim strBez As String
        Dim strEinheit As String
        Dim strGruppe As String
        Dim strDeutsch As String
        Dim dblFaktor As Double
        Dim dblIntern As Double
        ' Holds the values for StundenAnsatz1 to StundenAnsatz8; the upper bound of 7 gives eight
        ' slots, indexes 0 to 7.
        Dim dblAnsatz(7) As Double

        Dim sqlCon1 As SqlConnection
        Dim sqlCmd1 As SqlCommand
        Dim sqlCmd2 As SqlCommand

        ' The current time is stored as text through implicit conversion, and the SmallDateTime
        ' parameters convert it back. SQL Server then rounds the stored value to the minute.
        strDate = System.DateTime.Now
        flgOK = True
        ' These defaults stay in place for any field that is not numeric. A numeric column left
        ' that way is saved as 0, and the VAT id as 1 or 4 (see below).
        intMWSTId = 1
        intLstCode = 0
        intFibuKonto = 0
        intLstGrpId = 0
        strBez = ""
        strGruppe = ""
        strEinheit = ""
        strDeutsch = ""
        strLstGrpBez = ""
        dblFaktor = 0
        dblIntern = 0
        For ii = 0 To 7
            dblAnsatz(ii) = 0
        Next ii

        Cursor.Current = Cursors.AppStarting

        ' Any exception raised while reading the array goes to the Catch below and aborts the
        ' whole save. Examples are an array with fewer than 19 elements or a code too large for
        ' Integer.
        Try
            ' Numeric fields are assigned only when IsNumeric accepts the text; otherwise the
            ' default stays. For example, an empty code stays 0 and then fails the range check.
            If IsNumeric(arrLstCode(0)) Then
                intLstCode = arrLstCode(0)
            End If
            ' Mid cuts each text to the size of its parameter below: 50 for Bezeichnung, 1 for
            ' Gruppe, 4 for Einheit and 100 for Deutsch.
            strBez = Mid(arrLstCode(1), 1, 50)
            ' A VAT field that is not numeric falls back to id 4, while a numeric 0 becomes 1 a
            ' few lines down. So "" gives 4, "0" gives 1, and "12" fails the 1 to 10 check.
            If IsNumeric(arrLstCode(2)) Then
                intMWSTId = arrLstCode(2)
            Else
                intMWSTId = 4
            End If
            strGruppe = Mid(arrLstCode(3), 1, 1)
            strEinheit = Mid(arrLstCode(4), 1, 4)
            If IsNumeric(arrLstCode(5)) Then
                intFibuKonto = arrLstCode(5)
            End If
            If IsNumeric(arrLstCode(6)) Then
                dblFaktor = arrLstCode(6)
            End If
            If IsNumeric(arrLstCode(7)) Then
                dblIntern = arrLstCode(7)
            End If
            strDeutsch = Mid(arrLstCode(8), 1, 100)
            If IsNumeric(arrLstCode(9)) Then
                dblAnsatz(0) = arrLstCode(9)
            End If
            If IsNumeric(arrLstCode(10)) Then
                dblAnsatz(1) = arrLstCode(10)
            End If
            If IsNumeric(arrLstCode(11)) Then
                dblAnsatz(2) = arrLstCode(11)
            End If
            If IsNumeric(arrLstCode(12)) Then
                dblAnsatz(3) = arrLstCode(12)
            End If
            If IsNumeric(arrLstCode(13)) Then
                dblAnsatz(4) = arrLstCode(13)
            End If
            If IsNumeric(arrLstCode(14)) Then
                dblAnsatz(5) = arrLstCode(14)
            End If
            If IsNumeric(arrLstCode(15)) Then
                dblAnsatz(6) = arrLstCode(15)
            End If
            If IsNumeric(arrLstCode(16)) Then
                dblAnsatz(7) = arrLstCode(16)
            End If
            ' The group name comes from index 18; if it is blank, no group is created or linked.
            strLstGrpBez = Mid(arrLstCode(18), 1, 50)

            If intMWSTId = 0 Then
                intMWSTId = 1
            End If
            ' The checks run in order and only the first failure is reported: the code must be 1
            ' to 999999, the description must not be blank, and the VAT id must be 1 to 10. A
            ' blank description shows the same message as a bad code.
            If intLstCode = 0 Or intLstCode > 999999 Then
                MsgBox("LeistungenCode " & intLstCode & " ungültig!", MsgBoxStyle.Critical, "SIEMI")
                flgOK = False
            ElseIf strBez.Trim.Length = 0 Then
                MsgBox("LeistungenCode " & intLstCode & " ungültig!", MsgBoxStyle.Critical, "SIEMI")
                flgOK = False
            ElseIf intMWSTId < 1 Or intMWSTId > 10 Then
                MsgBox("MWSTId " & intMWSTId & " ungültig!", MsgBoxStyle.Critical, "SIEMI")
                flgOK = False
            End If
        Catch ex As Exception
            ' A conversion or index error is reported without naming the field, and the record is
            ' not saved.
            MsgBox("Fehler beim Einlesen der Leistungen! ", MsgBoxStyle.Critical, "SIEMI")
            flgOK = False
        End Try

        If flgOK Then
            ' The group is handled only after validation succeeds. If LeistungsgruppeErstellen
            ' returns 0, this is logged, the service is still saved, and only the group link at
            ' the end is skipped.
            If strLstGrpBez.Trim.Length > 0 Then
                intLstGrpId = LeistungsgruppeErstellen(strLstGrpBez)
                If intLstGrpId = 0 Then
                    txtInfo.Text &= "Leistungsgruppe " & strLstGrpBez & " wurde nicht erstellt!" & vbNewLine
                End If
            End If
        End If

        If flgOK Then
            sqlCon1 = New SqlClient.SqlConnection
            sqlCmd1 = New SqlClient.SqlCommand
            sqlCmd2 = New SqlClient.SqlCommand

            ' Two lookups decide between update and insert. lstId is the row found by code.
            ' intSatzNr is the row found via LeistungenCodeBezLesen on the description, whose
            ' result is used as a code only when it is numeric.
            lstId = LeistungenIdLesen(intLstCode)
            strLstCodeBez = LeistungenCodeBezLesen(strBez)
            If IsNumeric(strLstCodeBez) Then
                intSatzNr = LeistungenIdLesen(CInt(strLstCodeBez))
            Else
                intSatzNr = 0
            End If
            ' The third term implies the first two, so the row found by description replaces lstId
            ' only when no row has this code but a row has this description. For example, lstId 0
            ' and intSatzNr 17 update row 17 and give it the new code, while lstId 5 stays 5
            ' whatever intSatzNr is.
            If Not (lstId > 0 And intSatzNr = lstId) AndAlso Not (lstId > 0 And intSatzNr = 0) AndAlso (lstId = 0 And intSatzNr > 0) Then
                lstId = intSatzNr
            End If
            ' A positive id means update. The update also resets Status and Gesperrt to '0' and
            ' leaves StundenAnsatzNr unchanged.
            If lstId > 0 Then
                strSQL = "UPDATE mLeistungen Set "
                strSQL = strSQL & " LeistungenCode = @LeistungenCode,"
                strSQL = strSQL & " FirmaId = @FirmaId,"
                strSQL = strSQL & " MWSTId = @MWSTId,"
                strSQL = strSQL & " Bezeichnung = @Bezeichnung,"
                strSQL = strSQL & " Einheit = @Einheit,"
                strSQL = strSQL & " Gruppe = @Gruppe,"
                strSQL = strSQL & " FibuKonto = @FibuKonto,"
                strSQL = strSQL & " Faktor = @Faktor,"
                strSQL = strSQL & " Intern = @Intern,"
                strSQL = strSQL & " Deutsch = @Deutsch,"
                strSQL = strSQL & " StundenAnsatz1 = @StundenAnsatz1,"
                strSQL = strSQL & " StundenAnsatz2 = @StundenAnsatz2,"
                strSQL = strSQL & " StundenAnsatz3 = @StundenAnsatz3,"
                strSQL = strSQL & " StundenAnsatz4 = @StundenAnsatz4,"
                strSQL = strSQL & " StundenAnsatz5 = @StundenAnsatz5,"
                strSQL = strSQL & " StundenAnsatz6 = @StundenAnsatz6,"
                strSQL = strSQL & " StundenAnsatz7 = @StundenAnsatz7,"
                strSQL = strSQL & " StundenAnsatz8 = @StundenAnsatz8,"
                strSQL = strSQL & " UpdatedBy = @UpdatedBy,"
                strSQL = strSQL & " UpdatedDate = @UpdatedDate,"
                strSQL = strSQL & " Status = '0', "
                strSQL = strSQL & " Gesperrt = '0' "
                strSQL = strSQL & " Where LeistungenId = @LeistungenId"
                ' Parameter types and sizes match the columns, and the VarChar sizes match the Mid
                ' truncation above.
                sqlCmd1.Parameters.Add("@LeistungenCode", SqlDbType.Int, 4, "LeistungenCode").Value = intLstCode
                sqlCmd1.Parameters.Add("@FirmaId", SqlDbType.Int, 4, "FirmaId").Value = gFirma
                sqlCmd1.Parameters.Add("@MWSTId", SqlDbType.Int, 4, "MWSTId").Value = intMWSTId
                sqlCmd1.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 50, "Bezeichnung").Value = strBez
                sqlCmd1.Parameters.Add("@Einheit", SqlDbType.VarChar, 4, "Einheit").Value = strEinheit
                sqlCmd1.Parameters.Add("@Gruppe", SqlDbType.VarChar, 1, "Gruppe").Value = strGruppe
                sqlCmd1.Parameters.Add("@FibuKonto", SqlDbType.Int, 4, "Fibukonto").Value = intFibuKonto
                sqlCmd1.Parameters.Add("@Faktor", SqlDbType.Float, 0, "Faktor").Value = dblFaktor
                sqlCmd1.Parameters.Add("@Intern", SqlDbType.Float, 0, "Intern").Value = dblIntern
                sqlCmd1.Parameters.Add("@Deutsch", SqlDbType.VarChar, 100, "Deutsch").Value = strDeutsch
                sqlCmd1.Parameters.Add("@StundenAnsatz1", SqlDbType.Float, 0, "StundenAnsatz1").Value = dblAnsatz(0)
                sqlCmd1.Parameters.Add("@StundenAnsatz2", SqlDbType.Float, 0, "StundenAnsatz2").Value = dblAnsatz(1)
                sqlCmd1.Parameters.Add("@StundenAnsatz3", SqlDbType.Float, 0, "StundenAnsatz3").Value = dblAnsatz(2)
                sqlCmd1.Parameters.Add("@StundenAnsatz4", SqlDbType.Float, 0, "StundenAnsatz4").Value = dblAnsatz(3)
                sqlCmd1.Parameters.Add("@StundenAnsatz5", SqlDbType.Float, 0, "StundenAnsatz5").Value = dblAnsatz(4)
                sqlCmd1.Parameters.Add("@StundenAnsatz6", SqlDbType.Float, 0, "StundenAnsatz6").Value = dblAnsatz(5)
                sqlCmd1.Parameters.Add("@StundenAnsatz7", SqlDbType.Float, 0, "StundenAnsatz7").Value = dblAnsatz(6)
                sqlCmd1.Parameters.Add("@StundenAnsatz8", SqlDbType.Float, 0, "StundenAnsatz8").Value = dblAnsatz(7)
                sqlCmd1.Parameters.Add("@UpdatedBy", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                sqlCmd1.Parameters.Add("@UpdatedDate", SqlDbType.SmallDateTime, 4, "UpdatedDate").Value = strDate
                sqlCmd1.Parameters.Add("@LeistungenId", SqlDbType.Int, 4, "LeistungenId").Value = lstId
                Try
                    ' The connection is opened for this one statement and closed in both the
                    ' success and the error path.
                    sqlCon1.ConnectionString = myConnectionString
                    sqlCon1.Open()
                    sqlCmd1.Connection = sqlCon1
                    sqlCmd1.CommandText = strSQL
                    sqlCmd1.ExecuteNonQuery()
                    flgOK = True
                    sqlCon1.Close()
                    txtInfo.Text &= "- Leistungscode " & intLstCode & " mutiert" & vbNewLine
                Catch exp As Exception
                    sqlCon1.Close()
                    MsgBox("Fehler beim Updaten der Leistungen! " & exp.Message, MsgBoxStyle.Critical, "SIEMI")
                    ' The log line records both the row id and the code, because the id may have
                    ' come from the description lookup rather than from the code.
                    txtInfo.Text &= ">> Fehler beim Updaten der LeistungenId " & lstId & " LeistungsCode " & intLstCode & " Bezeichnung " & strBez & "!" & vbNewLine
                    flgOK = False
                End Try
            Else
                ' On the insert path, a new row starts with Gesperrt and Status set to '0' and
                ' StundenAnsatzNr set to 0. The generated LeistungenId is not read back here.
                strSQL = "INSERT INTO mLeistungen (LeistungenCode, FirmaId, MWSTId, Bezeichnung, Gruppe, Einheit, FibuKonto, Faktor, Intern, Deutsch, Gesperrt, "
                strSQL = strSQL & " StundenAnsatz1, StundenAnsatz2, StundenAnsatz3, StundenAnsatz4, StundenAnsatz5, StundenAnsatz6, StundenAnsatz7, StundenAnsatz8, StundenAnsatzNr, "
                strSQL = strSQL & " UpdatedBy, UpdatedDate, Status) "
                strSQL = strSQL & " VALUES (@LeistungenCode, @FirmaId, @MWSTId, @Bezeichnung, @Gruppe, @Einheit, @FibuKonto, @Faktor, @Intern, @Deutsch, @Gesperrt, "
                strSQL = strSQL & " @StundenAnsatz1, @StundenAnsatz2, @StundenAnsatz3, @StundenAnsatz4, @StundenAnsatz5, @StundenAnsatz6, @StundenAnsatz7, @StundenAnsatz8, @StundenAnsatzNr, "
                strSQL = strSQL & " @UpdatedBy, @UpdatedDate, @Status)"
                sqlCmd1.Parameters.Add("@LeistungenCode", SqlDbType.Int, 4, "LeistungenCode").Value = intLstCode
                sqlCmd1.Parameters.Add("@FirmaId", SqlDbType.Int, 4, "FirmaId").Value = gFirma
                sqlCmd1.Parameters.Add("@MWSTId", SqlDbType.Int, 4, "MWSTId").Value = intMWSTId
                sqlCmd1.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 50, "Bezeichnung").Value = strBez
                sqlCmd1.Parameters.Add("@Gruppe", SqlDbType.VarChar, 1, "Gruppe").Value = strGruppe
                sqlCmd1.Parameters.Add("@Einheit", SqlDbType.VarChar, 4, "Einheit").Value = strEinheit
                sqlCmd1.Parameters.Add("@FibuKonto", SqlDbType.Int, 4, "Fibukonto").Value = intFibuKonto
                sqlCmd1.Parameters.Add("@Faktor", SqlDbType.Float, 0, "Faktor").Value = dblFaktor
                sqlCmd1.Parameters.Add("@Intern", SqlDbType.Float, 0, "Intern").Value = dblIntern
                sqlCmd1.Parameters.Add("@Deutsch", SqlDbType.VarChar, 100, "Deutsch").Value = strDeutsch
                sqlCmd1.Parameters.Add("@Gesperrt", SqlDbType.VarChar, 1, "Gesperrt").Value = "0"
                sqlCmd1.Parameters.Add("@StundenAnsatz1", SqlDbType.Float, 0, "StundenAnsatz1").Value = dblAnsatz(0)
                sqlCmd1.Parameters.Add("@StundenAnsatz2", SqlDbType.Float, 0, "StundenAnsatz2").Value = dblAnsatz(1)
                sqlCmd1.Parameters.Add("@StundenAnsatz3", SqlDbType.Float, 0, "StundenAnsatz3").Value = dblAnsatz(2)
                sqlCmd1.Parameters.Add("@StundenAnsatz4", SqlDbType.Float, 0, "StundenAnsatz4").Value = dblAnsatz(3)
                sqlCmd1.Parameters.Add("@StundenAnsatz5", SqlDbType.Float, 0, "StundenAnsatz5").Value = dblAnsatz(4)
                sqlCmd1.Parameters.Add("@StundenAnsatz6", SqlDbType.Float, 0, "StundenAnsatz6").Value = dblAnsatz(5)
                sqlCmd1.Parameters.Add("@StundenAnsatz7", SqlDbType.Float, 0, "StundenAnsatz7").Value = dblAnsatz(6)
                sqlCmd1.Parameters.Add("@StundenAnsatz8", SqlDbType.Float, 0, "StundenAnsatz8").Value = dblAnsatz(7)
                sqlCmd1.Parameters.Add("@StundenAnsatzNr", SqlDbType.Int, 4, "StundenAnsatzNr").Value = 0
                sqlCmd1.Parameters.Add("@UpdatedBy", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                sqlCmd1.Parameters.Add("@UpdatedDate", SqlDbType.SmallDateTime, 4, "UpdatedDate").Value = strDate
                sqlCmd1.Parameters.Add("@Status", SqlDbType.VarChar, 1, "Status").Value = "0"
                Try
                    sqlCon1.ConnectionString = myConnectionString
                    sqlCon1.Open()
                    sqlCmd1.Connection = sqlCon1
                    sqlCmd1.CommandText = strSQL
                    sqlCmd1.ExecuteNonQuery()
                    flgOK = True
                    sqlCon1.Close()
                    txtInfo.Text &= "- Leistung " & intLstCode & " " & strBez & " erstellt" & vbNewLine
                Catch exp As Exception
                    sqlCon1.Close()
                    MsgBox(exp.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung 1!")
                    txtInfo.Text &= ">> Fehler beim Erstellen der Leistung " & intLstCode & vbNewLine
                    flgOK = False
                End Try
            End If

            'Leistungscode in LeistungsGruppe einfügen
            If intLstGrpId > 0 And intLstCode > 0 Then
                ' The id is read again by code. The insert never returns the new LeistungenId, and
                ' an update through the description row has just given that row this code.
                lstId = LeistungenIdLesen(intLstCode)
                LeistungenInLeistungsgruppeEinfuegen(intLstGrpId, lstId)
            End If
        End If

        ' This returns False for a validation failure or a failed write, and True otherwise.
        DatenSpeichernLstCode = flgOK

    End Function

    ''' <summary>
    ''' Creates employee records from every address that has an FAdressenId, using it as the short
    ''' code and Bemerkung1 as the department name. Rows are processed in Suchschluessel order. The
    ''' loop stops at the first row that DatenSpeichernMitarbeiter rejects, and that includes a row
    ''' whose short code already exists.
    ''' </summary>
    Private Sub btnMitErstellen_Click(sender As System.Object, e As System.EventArgs) Handles btnMitErstellen.Click
        Dim intAbtId As Integer
        Dim strAbtBez As String
        Dim iTel As Integer = 0
        Dim strSQL As String

        Dim sqlCon As New SqlConnection
        Dim sqlCmd As New SqlCommand

        Dim intAdressId As Integer
        Dim strSuchschluessel As String
        Dim strKurzz As String

        intAdressId = 0
        Try

            sqlCon.ConnectionString = myConnectionString
            sqlCon.Open()
            ' The filter on FAdressenId selects the addresses treated as employees; the sort by
            ' Suchschluessel fixes the processing order.
            strSQL = "SELECT AdressenId, Suchschluessel, FAdressenId, Bemerkung1 FROM mAdressen where not (FAdressenId is NULL) Order by Suchschluessel"
            sqlCmd.Connection = sqlCon
            sqlCmd.CommandText = strSQL
            Dim readerRs As SqlClient.SqlDataReader
            ' The open reader keeps sqlCon busy until it is closed. A connection with an active
            ' reader cannot run other commands unless MARS is enabled, so each save opens its own
            ' connections.
            readerRs = sqlCmd.ExecuteReader()

            Dim flgOK As Boolean

            If readerRs.HasRows Then
                While readerRs.Read()
                    intAdressId = 0
                    strKurzz = ""
                    strAbtBez = ""
                    strSuchschluessel = ""
                    ' Each column is checked for null before it is read. A null leaves the value
                    ' reset at the top of the loop, so every row starts from 0 and empty strings.
                    If readerRs.IsDBNull(0) = False Then
                        intAdressId = readerRs.GetValue(0)
                    End If
                    If readerRs.IsDBNull(1) = False Then
                        strSuchschluessel = readerRs.GetString(1)
                    End If
                    If readerRs.IsDBNull(2) = False Then
                        ' FAdressenId is read with GetString and becomes the short code
                        ' (Kurzzeichen) passed to the save.
                        strKurzz = readerRs.GetString(2)
                    End If
                    If readerRs.IsDBNull(3) = False Then
                        strAbtBez = readerRs.GetString(3)
                    End If

                    ' Rows with no address id or a blank short code are skipped silently and do
                    ' not count toward the total.
                    If intAdressId > 0 And strKurzz.Trim.Length > 0 Then
                        ' The department id is looked up from the Bemerkung1 text and passed to
                        ' the insert unchanged.
                        intAbtId = AbteilungIdLesen(strAbtBez)

                        flgOK = DatenSpeichernMitarbeiter(intAdressId, strSuchschluessel, strKurzz, intAbtId)
                        If flgOK Then
                            iTel = iTel + 1
                        Else
                            ' Exit While ends the import at the first failure, so rows after it
                            ' are never read. The total shown below then counts only the employees
                            ' created before that point.
                            Exit While
                        End If
                    End If
                End While
            Else
                MsgBox("Keine Mitarbeiteradressen vorhanden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            End If

            ' The reader has to be closed before its connection is closed.
            readerRs.Close()
            sqlCon.Close()

            txtInfo.Text &= "Total " & iTel & " Mitarbetier übernommen!" & vbNewLine

        Catch ex As SqlException
            ' On a database error, the connection is closed and the message is shown, but the
            ' total line is never written.
            sqlCon.Close()
            MsgBox("Fehler beim Einlesen der Mitarbeiter: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one mMitarbeiter row for an address unless an employee with the same short code
    ''' already exists. It returns False when the code exists or any step fails, and True otherwise.
    ''' A new employee gets all eight hourly rates set to 1, Status '0', and the current company and
    ''' user.
    ''' </summary>
    Private Function DatenSpeichernMitarbeiter(ByVal intAdressenId As Integer, ByVal strSuchschluessel As String, ByVal strKurzz As String, ByVal intAbtId As Integer) As Boolean
        Dim strSQL As String
        Dim strSQLM As String
        Dim sqlCon As New SqlConnection
        Dim sqlCon1 As New SqlConnection
        Dim sqlCmd As New SqlCommand
        Dim sqlCmdM As New SqlCommand
        Dim flgOK As Boolean = True
        Dim strDate As String = DateTime.Now
        Dim intMitId As Integer

        Try

            sqlCon.ConnectionString = myConnectionString
            sqlCon.Open()
            ' The lookup compares against the trimmed, upper-cased code, while the insert stores
            ' the upper-cased code cut to six characters without trimming. For example, " ab" is
            ' looked up as "AB" but stored as " AB".
            strSQLM = "SELECT MitarbeiterId, Kurzzeichen from mMitarbeiter where Kurzzeichen = @Kurzzeichen "
            sqlCmdM.Connection = sqlCon
            sqlCmdM.CommandText = strSQLM
            sqlCmdM.Parameters.Add("@Kurzzeichen", SqlDbType.VarChar).Value = strKurzz.ToUpper.Trim
            ' ExecuteScalar returns the first MitarbeiterId, or Nothing when no row matches. The
            ' late-bound comparison treats Nothing as 0, so a missing employee falls through to
            ' the insert.
            If sqlCmdM.ExecuteScalar > 0 Then
                ' An existing employee is logged and reported as False, which the caller treats as
                ' a failure.
                txtInfo.Text &= ">> Mitarbeiter " & strKurzz & " mit Adresse " & strSuchschluessel & " bereits vorhanden!" & vbNewLine
                flgOK = False
            Else
                ' A second connection is opened for the insert while sqlCon stays open for the
                ' lookup command.
                sqlCon1.ConnectionString = myConnectionString
                sqlCon1.Open()

                strSQL = "Insert Into mMitarbeiter (AdressenId, Kurzzeichen, FirmaId, AbteilungId, StundenAnsatz1, StundenAnsatz2, StundenAnsatz3, StundenAnsatz4, StundenAnsatz5, StundenAnsatz6, StundenAnsatz7, StundenAnsatz8, "
                strSQL = strSQL & "UpdatedBy, UpdatedDate, Status)"
                ' intMitId is never assigned and is therefore 0, so every placeholder ends in 0,
                ' such as @AdressenId0. The parameter names added below must be built the same way
                ' to match.
                strSQL = strSQL & " Values (@AdressenId" & intMitId & ", @Kurzzeichen" & intMitId & " ,@FirmaId" & intMitId & ",@AbteilungId" & intMitId & ","
                strSQL = strSQL & " @StundenAnsatz1" & intMitId & ", @StundenAnsatz2" & intMitId & ", @StundenAnsatz3" & intMitId & ", @StundenAnsatz4" & intMitId & ", @StundenAnsatz5" & intMitId & ", @StundenAnsatz6" & intMitId & ", @StundenAnsatz7" & intMitId & ", @StundenAnsatz8" & intMitId & ", "
                strSQL = strSQL & " @UpdatedBy" & intMitId & ",@UpdatedDate" & intMitId & ",@Status" & intMitId & ")"
                Try
                    sqlCmd.Connection = sqlCon1
                    sqlCmd.CommandText = strSQL
                    sqlCmd.Parameters.Add("@AdressenId" & intMitId, SqlDbType.Int, 0, "AdressenId").Value = intAdressenId
                    ' The stored short code is cut to the six characters allowed by the parameter
                    ' size.
                    sqlCmd.Parameters.Add("@Kurzzeichen" & intMitId, SqlDbType.VarChar, 6, "Kurzzeichen").Value = Mid(strKurzz.ToUpper, 1, 6)
                    sqlCmd.Parameters.Add("@FirmaId" & intMitId, SqlDbType.Int, 0, "FirmaId").Value = gFirma
                    sqlCmd.Parameters.Add("@AbteilungId" & intMitId, SqlDbType.Int, 0, "AbteilungId").Value = intAbtId
                    ' Each of the eight hourly rates starts at 1 for a new employee.
                    sqlCmd.Parameters.Add("@StundenAnsatz1" & intMitId, SqlDbType.Float, 0, "StundenAnsatz1").Value = 1
                    sqlCmd.Parameters.Add("@StundenAnsatz2" & intMitId, SqlDbType.Float, 0, "StundenAnsatz2").Value = 1
                    sqlCmd.Parameters.Add("@StundenAnsatz3" & intMitId, SqlDbType.Float, 0, "StundenAnsatz3").Value = 1
                    sqlCmd.Parameters.Add("@StundenAnsatz4" & intMitId, SqlDbType.Float, 0, "StundenAnsatz4").Value = 1
                    sqlCmd.Parameters.Add("@StundenAnsatz5" & intMitId, SqlDbType.Float, 0, "Stun    denAnsatz5").Value = 1
                    sqlCmd.Parameters.Add("@StundenAnsatz6" & intMitId, SqlDbType.Float, 0, "StundenAnsatz6").Value = 1
                    sqlCmd.Parameters.Add("@StundenAnsatz7" & intMitId, SqlDbType.Float, 0, "StundenAnsatz7").Value = 1
                    sqlCmd.Parameters.Add("@StundenAnsatz8" & intMitId, SqlDbType.Float, 0, "StundenAnsatz8").Value = 1
                    sqlCmd.Parameters.Add("@Updatedby" & intMitId, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                    ' The text timestamp is converted back to DateTime by the parameter, so the
                    ' full time is kept here rather than rounded to the minute.
                    sqlCmd.Parameters.Add("@UpdatedDate" & intMitId, SqlDbType.DateTime, 0, "UpdatedDate").Value = strDate
                    sqlCmd.Parameters.Add("@Status" & intMitId, SqlDbType.VarChar, 1, "Status").Value = "0"
                    sqlCmd.ExecuteNonQuery()
                Catch exp As Exception
                    ' An insert failure shows two messages and sets the result to False. The
                    ' dispose and close steps after the Try block still run.
                    MsgBox("Fehler beim Erstellen des Mitarbeiters " & strSuchschluessel & " :" & exp.Message, MsgBoxStyle.Critical, "SIEMI")
                    MsgBox("Erstellung wird abgebrochen!", MsgBoxStyle.Critical, "SIEMI")
                    flgOK = False
                End Try

                ' The insert command and its connection are released before the lookup connection,
                ' within the same call.
                sqlCmd.Dispose()
                sqlCon1.Close()

            End If

            sqlCmdM.Dispose()

            sqlCon.Close()

        Catch exp As Exception
            ' Closing a connection that was never opened does nothing, so this one handler covers
            ' failures both before and after sqlCon1 exists.
            sqlCon1.Close()
            sqlCon.Close()
            MsgBox("Fehler beim Erstellen des Mitarbeiters " & strSuchschluessel & " :" & exp.Message, MsgBoxStyle.Critical, "SIEMI")
            flgOK = False
        End Try

        ' The result is False after an existing short code, an insert error or a lookup error, and
        ' True only after a successful insert.
        DatenSpeichernMitarbeiter = flgOK
    End Function
End Class
