' Holds shared helpers: connection tests, a registry check, rounding to 0.05 steps, culture-aware
' number and date parsing and formatting, text filters and a department id lookup. Each connection
' test writes its connection string to a module-level variable (myConnectionString,
' myConnectionString2, myConnectionStringODBC, myConnectionStringOLE), then opens and closes one
' connection to report success. These tests must run before code that relies on the stored
' strings. AbteilungIdLesen, for example, connects through myConnectionString, which StartDBSQL
' fills. Most parsing helpers first strip the current culture's group separator and fall back to
' zero or a fixed date instead of throwing; several show a message box on bad input.
Imports System.Data.SqlClient

Partial Module ModuleTools

    ''' <summary>
    ''' Picks a login by matching the upper-cased myDB against fixed catalog names, writes the full
    ''' string to myConnectionString, then proves it by opening and closing a throwaway connection.
    ''' Returns True only when the open succeeds; an exception shows a message and returns False.
    ''' The string is stored before the test, so it is set even when the connection fails.
    ''' </summary>
    Function StartDBSQL() As Boolean

        Dim strUserDB As String
        Dim strUserIDDB As String


        ' Upper-casing myDB makes the match case-insensitive; a name that matches none of the
        ' branches falls through to the login in the Else branch.
        If myDB.ToUpper = "SIEMI_BRANEVO_AG" Then
            strUserDB = "SIEMI"
            strUserIDDB = "PASSWORD_PLACEHOLDER_1"
        ElseIf myDB.ToUpper = "SIEMI_VERKAUF_EBI" Or myDB.ToUpper = "SIEMI_LANLERA_PRIVAT" Then
            strUserDB = "SIEMISPEZ"
            strUserIDDB = "PASSWORD_PLACEHOLDER_2"
        ElseIf myDB.ToUpper = "SIEMI_GALRANIA_GR" Then
            strUserDB = "db_user_gr"
            strUserIDDB = "PASSWORD_PLACEHOLDER_3"
        ElseIf myDB.ToUpper = "SIEMI_EVVOLIA_TR" Then
            strUserDB = "db_user_tr"
            strUserIDDB = "PASSWORD_PLACEHOLDER_4"
        ElseIf myDB.ToUpper = "SIEMI_VALTARIX" Then
            strUserDB = "sa"
            strUserIDDB = "PASSWORD_PLACEHOLDER_5"
        Else
            strUserDB = "SIEMI"
            strUserIDDB = "PASSWORD_PLACEHOLDER_6"
        End If


        myConnectionString = "data source=" & myServer & ";"
        myConnectionString += "initial catalog=" & myDB & ";"
        ' Current Language sets the session language on the server, which governs how SQL Server
        ' reads date strings and words its messages on this connection.
        myConnectionString += "Current Language=GERMAN;"
        myConnectionString += "User ID=" & strUserDB & ";"
        myConnectionString += "Password=" & strUserIDDB

        Try

            Dim cn1 As New SqlConnection

            cn1.ConnectionString = myConnectionString
            cn1.Open()

            ' Open throws on failure, so this Else is reached only if Open returns without
            ' reaching the Open state.
            If cn1.State = ConnectionState.Open Then
                StartDBSQL = True
                cn1.Close()
                cn1 = Nothing
                Exit Function

            Else

                StartDBSQL = False

            End If

        Catch ex As Exception

            MsgBox("Fehler DBSQL " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Same test as StartDBSQL, but for a catalog and server given by the caller. The result goes
    ''' to myConnectionString2, leaving myConnectionString untouched. The user name is fixed, and
    ''' the password branch tests the global myDB, not strDB, so the login follows the main database
    ''' selection.
    ''' </summary>
    Function StartDBSQL2(strDB As String, strServerInstanz As String) As Boolean

        Dim strUserDB As String = "SIEMI"
        Dim strUserIDDB As String


        If myDB.ToUpper = "SIEMI_BRANEVO_AG" Then

            strUserIDDB = "PASSWORD_PLACEHOLDER_1"
        Else
            strUserIDDB = "PASSWORD_PLACEHOLDER_6"
        End If


        myConnectionString2 = "data source=" & strServerInstanz & ";"
        myConnectionString2 += "initial catalog=" & strDB & ";"
        myConnectionString2 += "Current Language=GERMAN;"
        myConnectionString2 += "User ID=" & strUserDB & ";"
        myConnectionString2 += "Password=" & strUserIDDB

        Try

            Dim cn2 As New SqlConnection

            cn2.ConnectionString = myConnectionString2
            cn2.Open()

            If cn2.State = ConnectionState.Open Then
                StartDBSQL2 = True
                cn2.Close()
                cn2 = Nothing
                Exit Function

            Else

                StartDBSQL2 = False

            End If

        Catch ex As Exception

            MsgBox("Fehler DBSQL " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            Return False

        End Try


    End Function


    ''' <summary>
    ''' Builds an ODBC string for the dBASE driver, with Dbq set to the folder in
    ''' myTAXSOFTwareDaten, and stores it in myConnectionStringODBC. Then it test-opens the
    ''' connection: True on a successful open, False with a message on any exception.
    ''' </summary>
    Function StartDBODBC() As Boolean


        ' Exclusive=False opens the dBASE tables in shared rather than exclusive mode.
        myConnectionStringODBC = "Driver={Microsoft dBASE Driver (*.dbf)};DriverID=277;Dbq=" & myTAXSOFTwareDaten & ";Exclusive=False"

        Try

            Dim cn2 As New Odbc.OdbcConnection

            cn2.ConnectionString = myConnectionStringODBC
            cn2.Open()

            If cn2.State = ConnectionState.Open Then
                StartDBODBC = True
                cn2.Close()
                cn2 = Nothing
                Exit Function
            Else

                StartDBODBC = False

            End If

        Catch ex As Exception

            MsgBox("Fehler ODBC " & ex.Message, MsgBoxStyle.Critical, "SIEMI/TAX SOFTware")
            Return False

        End Try

    End Function

    ''' <summary>
    ''' OLE DB counterpart of StartDBODBC over the same myTAXSOFTwareDaten folder. It uses the Jet
    ''' provider with the dBASE IV format and stores the string in myConnectionStringOLE.
    ''' </summary>
    Function StartDBOLE() As Boolean

        myConnectionStringOLE = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & myTAXSOFTwareDaten & ";Extended Properties=dBASE IV;"

        Try

            Dim cn2 As New OleDb.OleDbConnection

            cn2.ConnectionString = myConnectionStringOLE
            cn2.Open()

            If cn2.State = ConnectionState.Open Then
                StartDBOLE = True
                cn2.Close()
                cn2 = Nothing
                Exit Function
            Else

                StartDBOLE = False

            End If

        Catch ex As Exception

            MsgBox("Fehler OLE " & ex.Message, MsgBoxStyle.Critical, "TAX SOFTware")
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Makes sure HKCU\Software\IXRERA\strSchluessel exists, creating each level as needed. Then it
    ''' reports whether a value named strWert exists under Software\strVersion\strSchluessel. With
    ''' the default strVersion, both paths are the same key.
    ''' </summary>
    Function funcRegistry(ByVal strArt As String, ByVal strSchluessel As String, ByVal strWert As String, Optional ByVal strVersion As String = "IXRERA") As Boolean
        'strSchluesels eintragen

        Dim k As Microsoft.Win32.RegistryKey
        Dim key As String()
        Dim i As Integer
        Dim blnKeyExist As Boolean

        On Error GoTo Fehler
        blnKeyExist = False


        ' Any registry error, including a missing key, jumps to Fehler and yields False.
        k = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software")
        key = k.GetSubKeyNames()

        ' On an empty array LBound and UBound give 0 and -1, so the loop body is skipped when
        ' Software has no subkeys.
        For i = LBound(key) To UBound(key)

            ' This comparison is exact and case-sensitive. If the key exists under another casing,
            ' CreateSubKey below simply opens it.
            If key(i) = "IXRERA" Then

                blnKeyExist = True
                Exit For

            End If

        Next i

        k = Nothing

        ' Software\IXRERA and the subkey below it are created even when strVersion names
        ' another root.
        If blnKeyExist = False Then

            k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\IXRERA")
            k = Nothing

        End If


        ' Read-only access is enough here, since only subkey names are listed.
        k = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA")
        key = k.GetSubKeyNames()

        blnKeyExist = False

        ' No Exit For here, so the whole list is scanned; the outcome is the same.
        For i = LBound(key) To UBound(key)

            If key(i) = strSchluessel Then

                blnKeyExist = True

            End If

        Next i

        k = Nothing

        If blnKeyExist = False Then

            k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\IXRERA\" & strSchluessel)
            k = Nothing

        End If

        If strVersion = "IXRERA" Then
            k = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\" & strSchluessel, True)
        Else

            k = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\" & strVersion & "\" & strSchluessel, True)
        End If


        ' A missing key under strVersion leaves k as Nothing, so this call fails and control moves
        ' to Fehler.
        key = k.GetValueNames()
        blnKeyExist = False

        For i = LBound(key) To UBound(key)

            If key(i) = strWert Then

                blnKeyExist = True
                Exit For

            End If

        Next i

        ' True means a value with exactly that name exists; its data is neither read nor changed.
        funcRegistry = blnKeyExist

        k = Nothing

        Exit Function

Fehler:

        k = Nothing
        funcRegistry = False

    End Function

    ''' <summary>
    ''' Rounds to a multiple of 0.05 by working on decimal digits. The third decimal decides whether
    ''' the second rounds up, then the second decimal moves down to 0, to 5, or up to the next ten.
    ''' The sign is removed first and restored at the end, so negative values mirror positive ones.
    ''' Example: 2.375 gives 2.40, and 1.125 gives 1.15.
    ''' </summary>
    Function fncConvertToDec05(ByVal dblNumb As Double) As Double

        Dim intMOD As Short
        Dim que As Short
        Dim rest As Short
        Dim Z2 As Short
        Dim ganz As Long
        Dim strGanz As String
        Dim vZeichen As Integer


        If dblNumb = 0 Then
            dblNumb = 0
        End If


        If dblNumb < 0 Then
            dblNumb = System.Math.Abs(dblNumb)
            vZeichen = -1
        Else
            vZeichen = +1
        End If

        ' Rounding to three places first keeps floating-point noise out of the digits read next.
        dblNumb = System.Math.Round(dblNumb, 3)
        ' Z2 is the third decimal digit. For 2.375, Int(2375) gives "2375", so Z2 is 5.
        Z2 = CShort(CInt(Right(CStr(Int(dblNumb * 1000)), 1)))
        ' strGanz is the value in truncated hundredths ("237" for 2.375). Its last digit, intMOD,
        ' is the second decimal (7).
        strGanz = CStr(Int(dblNumb * 100))
        intMOD = CShort(CInt(Right(strGanz, 1)))
        ganz = CLng(strGanz)

        If Z2 >= 5 Then
            Z2 = 1
        Else
            Z2 = 0
        End If

        ' intMOD is 0 to 9 and Z2 is 0 or 1, so the sum is 0 to 10. For 2.375: 7 + 1 = 8 selects
        ' Case Else, rest = 3, and (237 + 3) / 100 = 2.40. For 1.125: 2 + 1 = 3 selects the 5
        ' case, rest = 3, giving 1.15.
        Select Case CShort(intMOD + Z2)
            Case 0, 1, 2
                rest = -intMOD
            Case 3, 4, 5, 6, 7
                rest = 5 - intMOD
            Case Else
                rest = 10 - intMOD
        End Select

        dblNumb = (ganz + rest) / 100
        dblNumb = dblNumb * vZeichen

        fncConvertToDec05 = dblNumb

    End Function

    ''' <summary>
    ''' Turns a numeric string into display form with the current culture's separators. Group
    ''' separators are stripped, the integer part is regrouped in threes, and at least two decimals
    ''' are shown. With de-DE, "1234,5" becomes "1.234,50" and "-0,5" becomes "-0,50". Non-numeric
    ''' input shows a message and yields zero with two decimals.
    ''' </summary>
    Function fncSetFormatControl(ByVal strVal As String) As String

        Dim nfi As System.Globalization.NumberFormatInfo = System.Globalization.NumberFormatInfo.CurrentInfo
        Dim sDecimalSep As Char
        Dim sCommaSep As Char
        Dim sGroupSep As Char
        Dim sBeforeComma As String
        Dim sBehindComma As String
        Dim intPos As Integer
        Dim sOut As String
        Dim i As Integer
        Dim NegValue As Boolean

        ' Assigning these separator strings to Char keeps only their first character.
        sDecimalSep = nfi.NumberDecimalSeparator
        sGroupSep = nfi.NumberGroupSeparator

        If IsNumeric(strVal) Then
            strVal = Replace(strVal, sGroupSep, "", , , CompareMethod.Binary)

            If Mid(strVal, 1, 1) = "-" Then
                NegValue = True
                strVal = Mid(strVal, 2)
            End If

            intPos = InStr(strVal, sDecimalSep, CompareMethod.Binary)

            If intPos > 0 Then

                sBeforeComma = Mid(strVal, 1, intPos - 1)
                sBehindComma = Mid(strVal, intPos + 1)
                ' A single decimal digit is padded, so ",5" shows as ",50"; three or more decimals
                ' are kept unchanged.
                If Len(Trim(sBehindComma)) = 1 Then sBehindComma = sBehindComma & "0"
            Else
                sBeforeComma = strVal
                sBehindComma = "00"
            End If

            ' An empty integer part, as in ",5", and zero-valued forms such as "000" both become a
            ' single 0.
            If sBeforeComma.Trim.Length = 0 Then
                sBeforeComma = "0"
            ElseIf Math.Abs(CDbl(sBeforeComma)) = 0 Then
                sBeforeComma = "0"
            End If

            strVal = sBeforeComma
            sOut = ""
            ' The counter only bounds the number of passes to about Len/3. The length check
            ' decides each split, so the leftmost group keeps one to three digits; "1234" gives
            ' ".234" and then "1".
            For i = 3 To Len(sBeforeComma) Step 3

                If Len(strVal) > 3 Then
                    sOut = sGroupSep & Right(strVal, 3) & sOut
                    strVal = Mid(strVal, 1, Len(strVal) - 3)
                End If

            Next

            sOut = strVal & sOut
            sOut = sOut & sDecimalSep & sBehindComma

            If NegValue Then
                sOut = "-" & sOut
            End If

            fncSetFormatControl = sOut

        Else
            MsgBox("Nur Zahlen zugelassen!", MsgBoxStyle.Exclamation)

            fncSetFormatControl = "0" & sDecimalSep & "00"
        End If

    End Function

    ''' <summary>
    ''' Removes every current-culture group separator and trims the result; empty input gives "0".
    ''' The decimal separator stays, so the result still converts in the current culture, as
    ''' fncStr_Dbl relies on.
    ''' </summary>
    Function fncRemoveFormatControl(ByVal strVal As String) As String

        Dim nfi As System.Globalization.NumberFormatInfo = System.Globalization.NumberFormatInfo.CurrentInfo
        Dim sDecimalSep As Char = CChar(nfi.NumberDecimalSeparator)
        Dim sGroupSep As Char = CChar(nfi.NumberGroupSeparator)
        Dim strReturn As String

        ' In VB string comparison Nothing equals "", so a Nothing argument also yields "0".
        If strVal = "" Then
            strReturn = "0"
        Else
            strReturn = Replace(strVal, sGroupSep, "", , , CompareMethod.Binary)
        End If

        fncRemoveFormatControl = Trim(strReturn)

    End Function

    ''' <summary>
    ''' Converts grouped text to Double through fncRemoveFormatControl and CDbl. Nothing, empty and
    ''' unconvertible text all give 0, so a bad entry and a real zero return the same value.
    ''' </summary>
    Function fncStr_Dbl(ByVal strVal As String) As Double

        Dim retValue As Double

        Try

            If strVal = Nothing Then

                retValue = 0
            Else

                retValue = CDbl(fncRemoveFormatControl(strVal))

            End If

        Catch ex As Exception


            retValue = 0

        End Try

        fncStr_Dbl = retValue


    End Function


    ''' <summary>
    ''' Right-aligns an amount with two decimals. intAnz spaces are prepended, then Mid starts at
    ''' Len - intAnz, keeping the last intAnz + 1 characters. Example with de-DE: 12.5 and intAnz 8
    ''' give 13 characters, and the last 9 are "    12,50". Wider numbers are cut from the left.
    ''' </summary>
    Function FormatBetrag(ByVal dblBetrag As Double, ByVal intAnz As Short) As String

        Dim I As Short
        Dim strBetrag As String

        strBetrag = ""
        For I = 1 To intAnz
            strBetrag = strBetrag & " "
        Next

        strBetrag = strBetrag & FormatNumber(dblBetrag, 2)
        strBetrag = Mid(strBetrag, Len(strBetrag) - intAnz, Len(strBetrag))

        FormatBetrag = strBetrag

    End Function

    ''' <summary>
    ''' Converts text with CDate in the current culture. Nothing, empty or unconvertible text yields
    ''' 01.01.1900, which IstDatum and IstDaten treat as no date.
    ''' </summary>
    Function fncStr_Date(ByVal strVal As String) As Date

        Dim retValue As Date

        Try

            If strVal = Nothing Then

                retValue = CDate("01.01.1900")
            Else
                retValue = CDate(strVal)
            End If

        Catch ex As Exception


            retValue = CDate("01.01.1900")

        End Try

        fncStr_Date = retValue

    End Function


    ''' <summary>
    ''' True only for text that IsDate accepts and that is not the text 01.01.1900. The check
    ''' compares text, so another spelling of that date, such as 1.1.1900, still counts as a date.
    ''' </summary>
    Function IstDatum(ByVal strVal As String) As Boolean

        Try

            If strVal = Nothing Then

                IstDatum = False

            ElseIf strVal.Trim = "01.01.1900" Then
                IstDatum = False

            ElseIf IsDate(strVal) = True Then

                IstDatum = True
            Else

                IstDatum = False
            End If

        Catch ex As Exception

            IstDatum = False

        End Try

    End Function

    ''' <summary>
    ''' Tells whether a field holds an entry. Nothing, blank and 01.01.1900 count as empty. Numeric
    ''' text counts only if CInt gives a nonzero value, so 0,4 or 0,5 round to 0 and give False, and
    ''' values beyond Integer range end in the Catch. Any other text counts as present.
    ''' </summary>
    Function IstDaten(ByVal strVal As String) As Boolean

        Try

            If strVal = Nothing Then

                IstDaten = False

            ElseIf strVal.Trim = "01.01.1900" Or strVal.Trim = "" Then

                IstDaten = False
            ElseIf IsNumeric(strVal) Then
                If CInt(strVal) <> 0 Then
                    IstDaten = True
                Else
                    IstDaten = False
                End If

            Else

                IstDaten = True
            End If

        Catch ex As Exception

            IstDaten = False

        End Try

    End Function

    ''' <summary>
    ''' Converts grouped text to Integer; zero and non-numeric text give 0. CInt rounds ties to
    ''' even, so 2,5 gives 2 and 3,5 gives 4. Empty text, unconvertible text and values beyond
    ''' Integer range reach the Catch and also give 0.
    ''' </summary>
    Function fncInteger(ByVal strVal As String) As Integer

        Dim nfi As System.Globalization.NumberFormatInfo = System.Globalization.NumberFormatInfo.CurrentInfo
        Dim sGroupSep As Char
        Dim strErg As String
        Dim sDecimalSep As Char
        sDecimalSep = CChar(nfi.NumberDecimalSeparator)

        sGroupSep = CChar(nfi.NumberGroupSeparator)

        strErg = Replace(strVal, sGroupSep, "", , , CompareMethod.Binary)


        Try

            ' CDbl throws on empty or non-numeric text, so the IsNumeric branch below is reached
            ' only for text CDbl already accepted.
            If CDbl(strErg.Trim) = 0 Then


                fncInteger = 0
            ElseIf IsNumeric(strErg) Then
                fncInteger = CInt(Trim(strErg))
            Else

                fncInteger = 0
            End If

        Catch ex As Exception

            fncInteger = 0

        End Try

    End Function
    ''' <summary>
    ''' Long counterpart of fncInteger with the same rules; CLng also rounds ties to even.
    ''' </summary>
    Function fncLongInteger(ByVal strVal As String) As Long

        Dim nfi As System.Globalization.NumberFormatInfo = System.Globalization.NumberFormatInfo.CurrentInfo
        Dim sGroupSep As Char
        Dim strErg As String
        Dim sDecimalSep As Char
        sDecimalSep = CChar(nfi.NumberDecimalSeparator)

        sGroupSep = CChar(nfi.NumberGroupSeparator)

        strErg = Replace(strVal, sGroupSep, "", , , CompareMethod.Binary)


        Try

            If CDbl(strErg.Trim) = 0 Then


                fncLongInteger = 0
            ElseIf IsNumeric(strErg) Then
                fncLongInteger = CLng(Trim(strErg))
            Else

                fncLongInteger = 0
            End If

        Catch ex As Exception

            fncLongInteger = 0

        End Try

    End Function

    ''' <summary>
    ''' Validates rather than converts. Numeric text, fractions included, returns True. Anything
    ''' else shows an error box and returns False. Blank text also ends in the Catch, since CDbl
    ''' rejects it, and is reported as invalid.
    ''' </summary>
    Function fncLongIntegerOK(ByVal strVal As String) As Boolean

        Dim nfi As System.Globalization.NumberFormatInfo = System.Globalization.NumberFormatInfo.CurrentInfo
        Dim sGroupSep As Char
        Dim strErg As String
        Dim sDecimalSep As Char
        sDecimalSep = CChar(nfi.NumberDecimalSeparator)

        sGroupSep = CChar(nfi.NumberGroupSeparator)

        strErg = Replace(strVal, sGroupSep, "", , , CompareMethod.Binary)


        Try

            If IsNothing(strErg) Then
                fncLongIntegerOK = True
            ElseIf CDbl(strErg.Trim) = 0 Or strErg.Trim = "" Then


                fncLongIntegerOK = True

            ElseIf IsNumeric(strErg) Then
                fncLongIntegerOK = True
            Else

                fncLongIntegerOK = False
            End If

        Catch ex As Exception

            fncLongIntegerOK = False

        End Try

        ' Placed after the Try so that the Else path and the Catch path each produce exactly one
        ' message.
        If fncLongIntegerOK = False Then

            MsgBox("Nur Zahlen zugelassen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")

        End If


    End Function

    ''' <summary>
    ''' Checks that grouped text converts to Double in the current culture. Any value CDbl accepts
    ''' returns True; anything else, blank text included, shows a message and returns False.
    ''' </summary>
    Function fncDoubleTest(ByVal strVal As String) As Boolean

        Dim nfi As System.Globalization.NumberFormatInfo = System.Globalization.NumberFormatInfo.CurrentInfo
        Dim sGroupSep As Char
        Dim strErg As String
        Dim sDecimalSep As Char
        sDecimalSep = CChar(nfi.NumberDecimalSeparator)

        sGroupSep = CChar(nfi.NumberGroupSeparator)

        strErg = Replace(strVal, sGroupSep, "", , , CompareMethod.Binary)


        Try

            If CDbl(strErg.Trim) = 0 Then


                fncDoubleTest = True
            ElseIf IsNumeric(strErg) Then
                Dim A As Double
                A = CDbl(Trim(strErg))
                A = Nothing
                fncDoubleTest = True
            Else

                fncDoubleTest = False
                MsgBox("Zahl nicht zugelassen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
            End If

        Catch ex As Exception

            fncDoubleTest = False
            MsgBox("Zahl nicht zugelassen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")

        End Try

    End Function

    ''' <summary>
    ''' Normalizes input for an integer field. Blank gives "0", numeric text comes back trimmed and
    ''' without group separators, and anything else gives "0" plus a message. Only IsNumeric is
    ''' checked, so text with decimals passes through unchanged.
    ''' </summary>
    Function fncIntegerFormat(ByVal strVal As String) As String


        Dim nfi As System.Globalization.NumberFormatInfo = System.Globalization.NumberFormatInfo.CurrentInfo
        Dim sGroupSep As Char
        Dim strErg As String
        Dim sDecimalSep As Char
        sDecimalSep = CChar(nfi.NumberDecimalSeparator)

        sGroupSep = CChar(nfi.NumberGroupSeparator)

        strErg = Replace(strVal, sGroupSep, "", , , CompareMethod.Binary)

        Try

            If strErg.Trim.Length = 0 Then

                fncIntegerFormat = "0"
            ElseIf IsNumeric(strErg) Then
                fncIntegerFormat = Trim(strErg)
            Else

                fncIntegerFormat = "0"
                MsgBox("Nur ganze Zahlen zugelassen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            End If

        Catch ex As Exception

            fncIntegerFormat = "0"
            MsgBox("Nur ganze Zahlen zugelassen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")

        End Try

    End Function

    ''' <summary>
    ''' Replaces each current-culture group separator in non-blank text with a space and returns ""
    ''' for blank text; with de-DE, "1.2.3" becomes "1 2 3".
    ''' </summary>
    Function fncText(ByVal strVal As String) As String

        'Wenn ein Text nicht mehrere Zahlen sein soll
        'Pruefe es auf Sonderzeichen

        Dim nfi As System.Globalization.NumberFormatInfo = System.Globalization.NumberFormatInfo.CurrentInfo
        Dim sDecimalSep As Char
        Dim sGroupSep As Char
        Dim strReturn As String

        sDecimalSep = CChar(nfi.NumberDecimalSeparator)
        sGroupSep = CChar(nfi.NumberGroupSeparator)


        'Replace(expression, find, replace[, start[, count[, compare]]])
        'Returns a string in which a specified substring has been replaced with another substring a specified number of times.

        'Group Separator

        If strVal.Trim.Length > 0 Then

            strVal = Replace(strVal, sGroupSep, " ", , , CompareMethod.Binary)
            strReturn = strVal

        Else
            strReturn = ""
        End If

        fncText = strReturn

        'Zwingend sind kein Fehlermeldung

    End Function

    ''' <summary>
    ''' In non-blank text the apostrophe becomes a space, and / \ * : &lt; &gt; ; each become a
    ''' hyphen, so "A/B:C" gives "A-B-C". Blank text yields "", which is the only case where
    ''' whitespace is dropped.
    ''' </summary>
    Function fncText2(ByVal strVal As String) As String

        'Wenn ein Text nicht mehrere Zahlen sein soll
        'Pruefe es auf Sonderzeichen

        'Replace(expression, find, replace[, start[, count[, compare]]])
        'Returns a string in which a specified substring has been replaced with another substring a specified number of times.

        Dim strReturn As String


        If strVal.Trim.Length > 0 Then

            strVal = Replace(strVal, "'", " ", , , CompareMethod.Binary)
            strVal = Replace(strVal, "/", "-", , , CompareMethod.Binary)
            strVal = Replace(strVal, "\", "-", , , CompareMethod.Binary)
            strVal = Replace(strVal, "*", "-", , , CompareMethod.Binary)
            strVal = Replace(strVal, ":", "-", , , CompareMethod.Binary)
            strVal = Replace(strVal, "<", "-", , , CompareMethod.Binary)
            strVal = Replace(strVal, ">", "-", , , CompareMethod.Binary)
            strVal = Replace(strVal, ";", "-", , , CompareMethod.Binary)
            strReturn = strVal

        Else
            strReturn = ""
        End If

        fncText2 = strReturn

        'Zwingend sind kein Fehlermeldung

    End Function

    ''' <summary>
    ''' Deletes apostrophes, &lt;, &gt; and = from non-blank text instead of replacing them, so
    ''' "a&lt;=b" becomes "ab"; blank text yields "".
    ''' </summary>
    Function fncText3(ByVal strVal As String) As String

        'Wenn ein Text nicht mehrere Zahlen sein soll
        'Pruefe es auf Sonderzeichen

        'Replace(expression, find, replace[, start[, count[, compare]]])
        'Returns a string in which a specified substring has been replaced with another substring a specified number of times.

        Dim strReturn As String


        If strVal.Trim.Length > 0 Then

            strVal = Replace(strVal, "'", "", , , CompareMethod.Binary)
            strVal = Replace(strVal, "<", "", , , CompareMethod.Binary)
            strVal = Replace(strVal, ">", "", , , CompareMethod.Binary)
            strVal = Replace(strVal, "=", "", , , CompareMethod.Binary)
            strReturn = strVal

        Else
            strReturn = ""
        End If

        fncText3 = strReturn


    End Function

    ''' <summary>
    ''' Looks in mAbteilung for the AbteilungId whose name matches strAbteilung within the current
    ''' gFirma, using parameters. It connects through myConnectionString, so StartDBSQL must have
    ''' set that first. Returns 0 for an empty name or no match. When several rows match, the last
    ''' one read wins.
    ''' </summary>
    Function AbteilungIdLesen(ByVal strAbteilung As String) As Integer

        'Arbeitergruppe-Id der Abteilung aus Datenbank lesen

        Dim intTemp As Integer = -1
        intTemp = 0

        If strAbteilung.Length > 0 Then

            Dim strSQL As String
            Dim cn1 As New SqlConnection
            Dim SQLCmd1 As New SqlCommand
            Dim sqlreader As SqlDataReader

            strSQL = "SELECT AbteilungId from mAbteilung where FirmaId = @FirmaId"
            strSQL = strSQL & " AND AbteilungName = @AbteilungName"

            ' set up connection

            cn1.ConnectionString = myConnectionString
            ' Open sits outside the Try, so a connection failure goes to the caller instead of the
            ' message box.
            cn1.Open()
            Try

                SQLCmd1.Connection = cn1
                SQLCmd1.CommandText = strSQL
                SQLCmd1.Parameters.AddWithValue("@FirmaId", gFirma)
                SQLCmd1.Parameters.AddWithValue("@AbteilungName", strAbteilung)

                sqlreader = SQLCmd1.ExecuteReader()

                ' Each row overwrites intTemp; GetInt32 expects the first column to be an int.
                Do While sqlreader.Read()
                    'Get Id
                    intTemp = sqlreader.GetInt32(0)

                Loop

                sqlreader.Close()

            Catch ex As Exception

                MsgBox(ex.Message)

            End Try

            ' Reached after success or a caught query error, since the Catch does not leave the
            ' function.
            cn1.Close()

        End If

        AbteilungIdLesen = intTemp

    End Function


End Module
