' Checks IBANs with the mod-97 test, formats a compact date-time stamp, and reads single values
' from SQL Server for invoices, rapports, customer accounts, address ids, VAT export codes and
' address groups. Each data function opens its own SqlConnection from myConnectionString, runs one
' query through a SqlDataReader and closes the connection before returning. Query errors are shown
' in a MsgBox and the function returns whatever value it holds at that point, usually its initial
' default. A failure in Open happens before the Try and reaches the caller. PruefenIBAN relies on
' modDecimal for the remainder.
Imports System.Net.Mail
Imports System.Management
Imports Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinEditors
Imports System.Security.Cryptography.MD5CryptoServiceProvider
Imports System.Text
Imports System.Security.Cryptography
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Reflection
Imports System.Drawing.Text
Imports System.Drawing.Printing

Partial Module ModuleTools

#Region "Prüfung - und Umwandlungs- Funktionen"

    ''' <summary>
    ''' Returns True for a blank IBAN and False above 42 characters. Otherwise the first four
    ''' characters move to the end, letters A to Z become 10 to 35 and digits stay, and the
    ''' resulting digit string must leave remainder 1 when divided by 97. Any exception, including a
    ''' digit string that is empty or too long to convert to Decimal, shows a message and returns
    ''' False.
    ''' </summary>
    Public Function PruefenIBAN(ByVal strIban As String) As Boolean
        Dim blnIbanOK As Boolean = True
        Dim strKey As String = ""
        Dim strNeu As String = ""
        Dim strZeichen As String
        Try
            If strIban.Trim.Length = 0 Then
                blnIbanOK = True
            ElseIf strIban.Trim.Length > 42 Then
                blnIbanOK = False
            Else
                ' Example: for "CH12345", Mid(...,5,3) gives "345" and Mid(...,1,4) gives "CH12",
                ' so the key is "345CH12", which the loop turns into "345121712".
                strKey = Mid(strIban, 5, strIban.Trim.Length - 4) & Mid(strIban, 1, 4)
                ' Runs one step past the end; Mid there returns an empty string, which is neither
                ' numeric nor matched below, so it adds nothing.
                For x As Short = 1 To strKey.Trim.Length + 1
                    strZeichen = Mid(strKey, x, 1)
                    If IsNumeric(strZeichen) Then
                        strNeu &= strZeichen
                    Else
                        ' Only upper-case letters are mapped; lower-case letters, spaces and other
                        ' characters match no case and are dropped from the digit string.
                        Select Case strZeichen
                            Case "A"
                                strNeu &= "10"
                            Case "B"
                                strNeu &= "11"
                            Case "C"
                                strNeu &= "12"
                            Case "D"
                                strNeu &= "13"
                            Case "E"
                                strNeu &= "14"
                            Case "F"
                                strNeu &= "15"
                            Case "G"
                                strNeu &= "16"
                            Case "H"
                                strNeu &= "17"
                            Case "I"
                                strNeu &= "18"
                            Case "J"
                                strNeu &= "19"
                            Case "K"
                                strNeu &= "20"
                            Case "L"
                                strNeu &= "21"
                            Case "M"
                                strNeu &= "22"
                            Case "N"
                                strNeu &= "23"
                            Case "O"
                                strNeu &= "24"
                            Case "P"
                                strNeu &= "25"
                            Case "Q"
                                strNeu &= "26"
                            Case "R"
                                strNeu &= "27"
                            Case "S"
                                strNeu &= "28"
                            Case "T"
                                strNeu &= "29"
                            Case "U"
                                strNeu &= "30"
                            Case "V"
                                strNeu &= "31"
                            Case "W"
                                strNeu &= "32"
                            Case "X"
                                strNeu &= "33"
                            Case "Y"
                                strNeu &= "34"
                            Case "Z"
                                strNeu &= "35"
                        End Select
                    End If
                Next
                ' strNeu is converted implicitly to Decimal here, so the digit string must fit in
                ' Decimal, about 29 digits.
                If modDecimal(strNeu, 97) = 1 Then
                    blnIbanOK = True
                Else
                    blnIbanOK = False
                End If
            End If
            Return blnIbanOK
        Catch ex As Exception
            MsgBox("Fehler in der IBAN-Nr.!", MsgBoxStyle.Critical, "TAX SOFTware")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Gets the remainder by subtracting Divisor times the rounded quotient. Because Math.Round
    ''' goes to the nearest integer, the raw result can be negative, down to about -Divisor/2, and
    ''' is then raised by adding Divisor.
    ''' </summary>
    Public Function modDecimal(ByVal Dividend As Decimal, ByVal Divisor As Integer) As Decimal
        'Funktion:
        '   Teilt eine Fließkommazahl durch eine Ganzzahl und erzeugt den Rest der Division.
        'Eingabe:
        '   Dividend    Fließkommazahl, die als Dividend benutzt wird.
        '   Divisor     Ganzzahl, die als Divisor benutzt wird.
        'Ausgabe des Funktionswertes:
        '   Den Rest der Division, der im Intervall "[0..Divisor[" (exklusive Divisor) liegt.
        'Bemerkungen:
        '   Wird modDecimal() mit einem Divisor von Null (Null) aufgerufen, wird -1 zurückgegeben,
        '   was einen Fehler bedeutet.

        'Ist der Divisor Null, wird ein Fehler bemerkt.
        If Divisor = 0 Then
            ' PruefenIBAN treats any result other than 1 as invalid, so this -1 would read as a
            ' failed check there.
            modDecimal = -1 'Fehler
            Exit Function
        End If

        'Rechne Modulo aus.
        modDecimal = Dividend - (Divisor * System.Math.Round((Dividend / Divisor)))

        'Sicherstellung, dass der Wert nicht negativ ist.
        If modDecimal < 0 Then
            ' Example: for 150 and 97, the quotient is about 1.55 and rounds to 2, so 150 - 194 =
            ' -44 and -44 + 97 = 53. For 196, round(2.02) = 2 and 196 - 194 = 2 needs no
            ' correction.
            modDecimal = Divisor + modDecimal
        End If
    End Function

#End Region

#Region "Saldo Fakturen"

    ''' <summary>
    ''' Sums FakturenBetrag over all invoices of one project with a sign per FakturenArt. Types 3, 5
    ''' and 6 subtract, while 1, 2, 4, a missing type (read as "0") and any other value add.
    ''' Example: an Art 1 invoice of 100 and an Art 3 invoice of 30 give 70. On a read error the
    ''' message appears and the total accumulated so far is returned.
    ''' </summary>
    Public Function SaldoFakturen(ByVal intProId As Integer) As Double
        Dim strSQL, strArt As String
        Dim dblBetrag, dblTotal As Double

        Dim cmd As New SqlClient.SqlCommand
        Dim dtr As SqlClient.SqlDataReader = Nothing
        Dim cn As New SqlClient.SqlConnection
        cn.ConnectionString = myConnectionString
        cn.Open()
        strSQL = "SELECT A.FakturenId, A.FakturenDatum, A.FakturenNummer, A.FakturenText, A.FakturenBetrag as Betrag, 0 as Zahlung, 0 as Saldo, B.Code, A.FakturenBetragFW as BetragFW,"
        strSQL &= " A.MWSTB1,A.MWSTB2,A.MWSTB3, A.Kommentar, A.WaehrungId, A.FakturenArt "
        strSQL &= " From  ( mRechnung A left outer Join mWaehrung B on A.WaehrungId = B.WaehrungId ) "
        ' intProId is an Integer, so only a number is concatenated into the WHERE clause.
        strSQL &= " Where A.ProjekteId = " & intProId
        strSQL &= " Order by A.FakturenNummer "
        Try
            dblTotal = 0
            cmd.Connection = cn
            cmd.CommandText = strSQL
            dtr = cmd.ExecuteReader

            While dtr.Read
                ' Index 14 is A.FakturenArt and index 4 is the Betrag alias in the SELECT list, so
                ' reordering the columns breaks these positions. GetString and GetDouble also
                ' require a character column and a float column.
                If dtr.IsDBNull(14) Then
                    strArt = "0"
                Else
                    strArt = dtr.GetString(14)
                End If
                dblBetrag = dtr.GetDouble(4)
                If strArt = "1" Or strArt = "2" Then
                    dblTotal += dblBetrag
                ElseIf strArt = "3" Then
                    dblTotal -= dblBetrag
                ElseIf strArt = "4" Then
                    dblTotal += dblBetrag
                ElseIf strArt = "5" Then
                    dblTotal -= dblBetrag
                ElseIf strArt = "6" Then
                    dblTotal -= dblBetrag
                Else
                    dblTotal += dblBetrag
                End If
            End While

        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der offenen Rechnungen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
        Finally
            ' Finally runs on success and error alike, so the command, reader and connection are
            ' released before the total is returned.
            cmd.Dispose()
            If dtr IsNot Nothing Then dtr.Close()
            cn.Close()
        End Try
        Return dblTotal
    End Function

    ''' <summary>
    ''' Datum Zeit Stamp mit Monate und Stunden mit führender Null
    ''' </summary>
    ''' <param name="datum"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DatumZeitStamp(ByVal datum As Date) As String
        ' Builds a yyyyMMddHHmm stamp without seconds by padding month, day, hour and minute to
        ' two digits; for example month 3 and hour 9 become "03" and "09". The year is not padded,
        ' so years below 1000 give a shorter stamp.
        Dim strStamp As String = ""
        strStamp = datum.Year
        If datum.Month < 10 Then
            strStamp &= "0" & datum.Month
        Else
            strStamp &= datum.Month
        End If
        If datum.Day < 10 Then
            strStamp &= "0" & datum.Day
        Else
            strStamp &= datum.Day
        End If
        If datum.Hour < 10 Then
            strStamp &= "0" & datum.Hour
        Else
            strStamp &= datum.Hour
        End If
        If datum.Minute < 10 Then
            strStamp &= "0" & datum.Minute
        Else
            strStamp &= datum.Minute
        End If
        DatumZeitStamp = strStamp
    End Function

#End Region

#Region "Fortschreibungs - Funktionen"

    ''' <summary>
    ''' lesen der FakturenId zu einer Fakturennummer
    ''' </summary>
    ''' <returns>intFakturenID als Integer</returns>
    ''' <remarks></remarks>
    Public Function LesenFakturenID(ByVal intFakNr As Integer) As Integer
        ' Looks up the id of an invoice of type 1 or 2 with the given number. With no match the
        ' initial 1 is returned, and if several rows match, the last one read wins.
        Dim strSQL As String
        Dim intFakturenID As Integer = 1

        strSQL = "select FakturenId from mRechnung where ((FakturenArt = '1' or FakturenArt='2') and FakturenNummer = " & intFakNr & ")"
        Dim cnReadFaktureId As New SqlClient.SqlConnection
        Dim cmdFaktureId As New SqlClient.SqlCommand
        cnReadFaktureId.ConnectionString = myConnectionString
        cnReadFaktureId.Open()
        Try
            cmdFaktureId.Connection = cnReadFaktureId
            cmdFaktureId.CommandText = strSQL
            Dim rdrFaktureId As SqlClient.SqlDataReader

            rdrFaktureId = cmdFaktureId.ExecuteReader
            While rdrFaktureId.Read()
                If Not rdrFaktureId.IsDBNull(0) Then
                    intFakturenID = CInt(rdrFaktureId.GetValue(0))
                End If
            End While
            rdrFaktureId.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der letzten RapporteId! " & ex.Message)
        End Try

        cnReadFaktureId.Close()
        Return intFakturenID
    End Function

    ''' <summary>
    ''' lesen der letzten RapportId
    ''' </summary>
    ''' <returns>intRapportId als Integer</returns>
    ''' <remarks></remarks>
    Public Function LesenLetzteRapporteID() As Integer
        Dim strSQL As String
        ' Stays 1 when the table has no positive RapporteId or the query fails before a row is
        ' read; otherwise the top-1 descending query yields the highest id.
        Dim intRapportId As Integer = 1

        strSQL = "select top 1 RapporteId from mRapporte where RapporteId > 0 Order by RapporteId DESC"
        Dim cnReadRapportId As New SqlClient.SqlConnection
        Dim cmdRapportId As New SqlClient.SqlCommand
        cnReadRapportId.ConnectionString = myConnectionString
        cnReadRapportId.Open()
        Try
            cmdRapportId.Connection = cnReadRapportId
            cmdRapportId.CommandText = strSQL
            Dim rdrRapportId As SqlClient.SqlDataReader

            rdrRapportId = cmdRapportId.ExecuteReader
            While rdrRapportId.Read()
                If Not rdrRapportId.IsDBNull(0) Then
                    intRapportId = CInt(rdrRapportId.GetValue(0))
                End If
            End While
            rdrRapportId.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der letzten RapporteId! " & ex.Message)
        End Try

        cnReadRapportId.Close()
        Return intRapportId
    End Function

    ''' <summary>
    ''' Returns one more than the company's highest PersonenKonto: with no rows it returns 1, and a
    ''' query that fails before the increment returns 0.
    ''' </summary>
    Public Function LesenNaechstePKNr() As Integer
        Dim cn2 As New SqlClient.SqlConnection
        Dim dtr2 As SqlClient.SqlDataReader
        Dim cmd2 As New SqlClient.SqlCommand
        Dim strSQL As String
        Dim intNummer As Integer = 0
        strSQL = "Select PersonenKonto From mProjekte where "
        strSQL &= "FirmaID = " & gFirma & " Order By PersonenKonto DESC"
        cn2.ConnectionString = myConnectionString
        cn2.Open()
        Try
            cmd2.Connection = cn2
            cmd2.CommandText = strSQL
            dtr2 = cmd2.ExecuteReader
            ' The DESC order puts the largest account first; null rows are skipped, the loop stops
            ' at the first value, and GetInt32 requires an int column.
            While dtr2.Read
                If Not dtr2.IsDBNull(0) Then
                    intNummer = dtr2.GetInt32(0)
                    Exit While
                End If
            End While
            If intNummer = 9999999999 Then
                MsgBox("Höchste Kunden-Nr. erreicht!", MsgBoxStyle.Exclamation, "SIEMI")
            Else
                intNummer += 1
            End If
            dtr2.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        cn2.Close()
        Return intNummer
    End Function

    ''' <summary>
    ''' Returns, as text, one more than the company's highest numeric FAdressenId. If no rows exist
    ''' or the top-sorted id is not numeric, the result is "1". A query that fails before the
    ''' increment gives "0".
    ''' </summary>
    Public Function LesenNaechsteAdressId() As String
        Dim cn2 As New SqlClient.SqlConnection
        Dim dtr2 As SqlClient.SqlDataReader
        Dim cmd2 As New SqlClient.SqlCommand
        Dim strSQL As String
        Dim intId As Integer = 0
        strSQL = "Select FAdressenId From mAdressen where "
        ' Sorting by length first makes numeric ids compare by value, so "100" comes before "99".
        ' A non-numeric id that sorts first makes the next id 1.
        strSQL &= "FirmaID = " & gFirma & " Order By LEN(FAdressenId) DESC, FAdressenId DESC"
        cn2.ConnectionString = myConnectionString
        cn2.Open()
        Try
            cmd2.Connection = cn2
            cmd2.CommandText = strSQL
            dtr2 = cmd2.ExecuteReader
            While dtr2.Read
                If Not dtr2.IsDBNull(0) Then
                    If IsNumeric(dtr2.GetString(0)) Then
                        intId = dtr2.GetString(0)
                        Exit While
                    Else
                        intId = 0
                        Exit While
                    End If
                End If
            End While
            If intId = 9999999999 Then
                MsgBox("Höchste Adress-ID erreicht!", MsgBoxStyle.Exclamation, "SIEMI")
            Else
                intId += 1
            End If
            dtr2.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        cn2.Close()
        ' intId is at least 1 after the increment, so the 0 branch is reached only after a
        ' failure; the Integer is converted to String on return.
        If intId > 0 Then
            Return intId
        Else
            Return 0
        End If
    End Function

#End Region

#Region "ESTV MWST Spezial Module"

    ''' <summary>
    ''' Returns the VAT export code for a code and booking date. For each dMWST row with that code,
    ''' ExportCode is taken when the date lies within VonDatumSatz to BisDatumSatz inclusive,
    ''' otherwise ExportCode2. The last row read decides. No rows give an empty string, and a
    ''' Nothing code is sent as an empty string.
    ''' </summary>
    Public Function LesenMWSTExportCode(ByVal dtBuchung As Date, ByVal strMWSTCode As String) As String
        Dim strMwstexportCode As String = ""
        Dim strSQL As String
        Dim cn2 As New SqlClient.SqlConnection
        Dim dtr2 As SqlClient.SqlDataReader
        Dim cmd2 As New SqlClient.SqlCommand
        cn2.ConnectionString = myConnectionString
        cn2.Open()
        Try
            strSQL = "SELECT VonDatumSatz, BisDatumSatz, ExportCode, ExportCode2 from dMWST where MWSTCode = @MWSTCode"
            cmd2.Connection = cn2
            cmd2.CommandText = strSQL
            cmd2.Parameters.AddWithValue("@MWSTCode", If(strMWSTCode, ""))
            dtr2 = cmd2.ExecuteReader
            While dtr2.Read
                ' And evaluates both comparisons; a null date or export code makes the Get call
                ' throw, which shows the message and returns the value held so far.
                If dtBuchung >= dtr2.GetDateTime(0) And dtBuchung <= dtr2.GetDateTime(1) Then
                    strMwstexportCode = dtr2.GetString(2)
                Else
                    strMwstexportCode = dtr2.GetString(3)
                End If
            End While
            dtr2.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        cn2.Close()
        Return strMwstexportCode
    End Function

#End Region

#Region "Adressen"

    ''' <summary>
    ''' Returns the Beschreibung of the company's address group with the given code. A blank code
    ''' skips the query but still opens the connection. No match gives an empty string, and a
    ''' Nothing code makes Trim throw, which the Catch turns into the empty result.
    ''' </summary>
    Public Function AdressenGruppenBezLesen(ByVal strCode As String) As String
        Dim strBezeichnung As String = ""
        Dim strSQL As String
        Dim cn2 As New SqlClient.SqlConnection
        Dim cmd2 As New SqlClient.SqlCommand
        cn2.ConnectionString = myConnectionString
        cn2.Open()
        Try
            If strCode.Trim.Length > 0 Then
                strSQL = "SELECT Beschreibung from mAdressenGruppen where FirmaId = " & gFirma
                strSQL &= " AND Code = @Code"
                cmd2.Connection = cn2
                cmd2.CommandText = strSQL
                cmd2.Parameters.AddWithValue("@Code", strCode)
                Dim dtr2 As SqlClient.SqlDataReader = cmd2.ExecuteReader
                While dtr2.Read
                    strBezeichnung = dtr2.GetString(0)
                End While
                dtr2.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        cn2.Close()
        Return strBezeichnung
    End Function

#End Region

End Module
