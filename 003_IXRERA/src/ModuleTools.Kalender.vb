' Holds helper functions that read single values from the SQL database, work out ISO-style
' calendar weeks, name months and prepare a per-user data folder. Each database function opens its
' own connection from myConnectionString, runs one query, closes the connection again and returns
' a default value when its input is blank or zero. Where a query returns several rows, most
' readers keep the value of the last row read. Errors inside the Try blocks are shown in a message
' box, and the default or partly read value is still returned; a failure in Open itself happens
' before the Try and reaches the caller. CalendarWeek is the base the two week functions build on.
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Win32
Imports System.Text
Imports Infragistics.Win.UltraWinGrid

Imports Infragistics.Win
Imports System.Drawing.Printing
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports GemBox.Document.Tables
Imports GemBox.Document

Partial Module ModuleTools

    ''' <summary>
    ''' Looks up the description of a project group code, returning "-" when the code is blank or no
    ''' row with a non-null description exists.
    ''' </summary>
    Function ProjektGruppenText(strGruppen As String) As String
        Dim myProjektGruppenText As String = "-"

        ' A blank or whitespace-only code skips the database round trip and keeps the "-" default.
        If strGruppen.Trim.Length > 0 Then
            Dim myConnection As New SqlConnection
            Dim myCommand As New SqlCommand
            Dim sqlStatement As String

            sqlStatement = "SELECT Beschreibung from mProjekteGruppen"
            sqlStatement &= " where Code = @Code"

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Dim myReader As SqlDataReader
            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = sqlStatement
                ' The code goes in as a parameter, so its text is never spliced into the SQL.
                myCommand.Parameters.AddWithValue("@Code", strGruppen)
                myReader = myCommand.ExecuteReader()
                ' With several matching rows, the last non-null description read is the one
                ' returned.
                Do While myReader.Read()
                    If Not myReader.IsDBNull(0) Then
                        myProjektGruppenText = myReader.GetString(0)
                    End If
                Loop
                myReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
        End If

        Return myProjektGruppenText
    End Function

    ''' <summary>
    ''' Decides whether the service code intLstCode may be booked on project intProjekteId, and
    ''' returns False unless both values are positive and the code is found in the list that
    ''' applies. A first query on the shared connection decides which list that is. The project's
    ''' assigned services are used when any exist; otherwise every unlocked service of the firm
    ''' gFirma is used.
    ''' </summary>
    Function LeistungZugelassen(intLstCode As Integer, intProjekteId As Integer) As Boolean
        Dim myLeistungZugelassen As Boolean = False

        If intLstCode > 0 And intProjekteId > 0 Then
            Dim sqlStatement As String

            ' The group id comes from ProjekteLstGruppenIdLesen, and a value of 0 or less means
            ' only project-specific assignments are considered.
            Dim myProjektLstGruppenId As Integer = ProjekteLstGruppenIdLesen(intProjekteId)

            Dim myConnection As New SqlConnection
            Dim myCmd As New SqlCommand
            Dim myCommand As New SqlCommand

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            ' With a group, the group's services and the project's own services are merged with
            ' UNION, so either source makes a service count as assigned.
            If myProjektLstGruppenId > 0 Then
                sqlStatement = "SELECT LeistungenId from mLeistungenGruppenLeistungen where "
                sqlStatement &= " LeistungenGruppenId = " & myProjektLstGruppenId
                sqlStatement &= "UNION SELECT LeistungenId from mProjekteLeistungen where FirmaId = " & gFirma
                sqlStatement &= " AND ProjekteId = " & intProjekteId
            Else
                sqlStatement = "SELECT LeistungenId from mProjekteLeistungen where FirmaId = " & gFirma
                sqlStatement &= " AND ProjekteId = " & intProjekteId
            End If

            Try
                myCmd.Connection = myConnection
                myCmd.CommandText = sqlStatement
                ' ExecuteScalar yields the first column of the first row, or Nothing when there
                ' are no rows, and Nothing is not greater than 0. The choice therefore depends on
                ' whether at least one assigned LeistungenId exists. For example, assigned ids 12
                ' and 40 give 12 > 0, so only those services' codes are checked.
                If myCmd.ExecuteScalar() > 0 Then
                    'Leistungen Projekt/Leistungen Gruppe
                    If myProjektLstGruppenId > 0 Then
                        sqlStatement = "SELECT mLeistungen.LeistungenCode, mLeistungen.Bezeichnung from mLeistungenGruppenLeistungen"
                        sqlStatement &= " INNER JOIN mLeistungen On mLeistungen.LeistungenId = mLeistungenGruppenLeistungen.LeistungenId"
                        sqlStatement &= " WHERE mLeistungenGruppenLeistungen.LeistungenGruppenId = " & myProjektLstGruppenId
                        sqlStatement &= "UNION SELECT mLeistungen.LeistungenCode, mLeistungen.Bezeichnung from mProjekteLeistungen"
                        sqlStatement &= " INNER JOIN mLeistungen On mLeistungen.LeistungenId = mProjekteLeistungen.LeistungenId"
                        sqlStatement &= " WHERE (mProjekteLeistungen.FirmaId = " & gFirma
                        sqlStatement &= " AND mProjekteLeistungen.ProjekteID = " & intProjekteId & ")"
                        sqlStatement &= " order by mLeistungen.LeistungenCode"
                    Else
                        'Leistungen Projekt
                        sqlStatement = "SELECT mLeistungen.LeistungenCode, mLeistungen.Bezeichnung from mProjekteLeistungen"
                        sqlStatement &= " INNER JOIN mLeistungen On mLeistungen.LeistungenId = mProjekteLeistungen.LeistungenId"
                        sqlStatement &= " WHERE (mProjekteLeistungen.FirmaId = " & gFirma
                        sqlStatement &= " AND mProjekteLeistungen.ProjekteID = " & intProjekteId & ")"
                        sqlStatement &= " order by mLeistungen.LeistungenCode"
                    End If
                Else
                    'Leistungen Klient
                    sqlStatement = "SELECT LeistungenCode, Bezeichnung from mLeistungen where FirmaId = " & gFirma
                    ' This is the client-wide fallback, and Gesperrt='0' leaves out locked
                    ' services.
                    sqlStatement &= " AND Gesperrt='0'"
                    sqlStatement &= " order by LeistungenCode"
                End If

                Dim myReader As SqlDataReader
                ' The inner Try reports read failures with its own message, separate from failures
                ' of the first query.
                Try
                    myCommand.Connection = myConnection
                    myCommand.CommandText = sqlStatement
                    myReader = myCommand.ExecuteReader()
                    Do While myReader.Read()
                        If Not myReader.IsDBNull(0) Then
                            ' The comparison is against LeistungenCode, not LeistungenId, and
                            ' reading stops at the first match. For example, intLstCode 305 is
                            ' allowed only if some listed service has code 305.
                            If myReader.GetInt32(0) = intLstCode Then
                                myLeistungZugelassen = True
                                Exit Do
                            End If
                        End If
                    Loop
                    myReader.Close()
                Catch ex As Exception
                    MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")

                End Try

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen der Leistungen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            ' Both queries share this one connection, so it is closed and disposed only after the
            ' second reader has finished.
            myConnection.Close()
            myConnection.Dispose()
        End If

        Return myLeistungZugelassen
    End Function

    ''' <summary>
    ''' Returns the Monday-to-Sunday span of the week containing dDate, as the first six characters
    ''' of the Monday's date string, " - ", and the full Sunday date. Under a day-first format such
    ''' as dd.MM.yyyy, a date of 20.01.2021 gives "18.01. - 24.01.2021".
    ''' </summary>
    Function DatumZuKW(dDate As DateTime) As String
        Dim firstDay As DateTime
        Dim dKW As DateTime
        Dim n As DateTime

        ' Der Tag und Monat ist für alle Jahre gleich, da der erste Tag der ersten Woche 
        ' immer nach demselben Verfahren ermittelt wird.
        firstDay = CalendarWeek(1, dDate.Year)

        ' n is the Monday of week 1 of the next year, so late-December dates on or after it belong
        ' to that year's week 1.
        n = CalendarWeek(1, dDate.Year + 1)
        If dDate >= n Then
            dKW = CalendarWeek("01", dDate.Year + 1)
        ElseIf dDate < firstDay Then
            ' Dates before this year's week 1 fall in the last week of the previous year. That
            ' week number is taken from 28 December, which always lies in the last ISO week.
            dKW = CalendarWeek(CStr(DateAndTime.DatePart(DateInterval.WeekOfYear, New DateTime(dDate.Year - 1, 12, 28), FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays)), dDate.Year - 1)
        Else
            ' Full weeks since the week-1 Monday, plus one. For 20 Jan 2021, the week-1 Monday is
            ' 4 Jan, so 16 \ 7 + 1 = 3, and week 3 starts on 18 Jan.
            dKW = CalendarWeek(Format$(dDate.Subtract(firstDay).Days \ 7 + 1, "00"), dDate.Year)
        End If

        DatumZuKW = Mid(CStr(dKW), 1, 6) & " - " & CStr(dKW.AddDays(6))
    End Function

    ''' <summary>
    ''' Returns only the week number of dDate, using the same three cases as DatumZuKW. For 31 Dec
    ''' 2024, the week-1 Monday of 2025 is 30 Dec 2024, so the result is 1.
    ''' </summary>
    Function DateToWeek(dDate As DateTime) As Integer
        Dim sKW As String = "1"
        Dim firstDay As DateTime
        Dim n As DateTime

        firstDay = CalendarWeek(1, dDate.Year)

        n = CalendarWeek(1, dDate.Year + 1)
        If dDate >= n Then
            sKW = "01"
        ElseIf dDate < firstDay Then
            ' The week number from 28 December of the previous year, passed through a string
            ' before the final CInt.
            sKW = CStr(DateAndTime.DatePart(DateInterval.WeekOfYear, New DateTime(dDate.Year - 1, 12, 28), FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays))
        Else
            sKW = Format$(dDate.Subtract(firstDay).Days \ 7 + 1, "00")
        End If

        DateToWeek = CInt(sKW)
    End Function

    ''' <summary>
    ''' Returns the Monday that starts week nWeek of nYear. nWeek is not range-checked, so 0 or
    ''' values past the year's last week simply step whole weeks before or after week 1.
    ''' </summary>
    Function CalendarWeek(ByVal nWeek As Integer, ByVal nYear As Integer) As DateTime
        Dim firstDay As DateTime
        Dim weekDay As Integer

        firstDay = New DateTime(nYear, 1, 4)       ' Der 4. Januar liegt immer in der 1. Woche
        ' Maps DayOfWeek (Sunday = 0) to Monday = 1 … Sunday = 7. For 4 Jan 2020, a Saturday, this
        ' gives (6 + 6) Mod 7 + 1 = 6, so the week-1 Monday is 5 days earlier, 30 Dec 2019.
        weekDay = (CInt(firstDay.DayOfWeek) + 6) Mod 7 + 1
        ' Steps back to the Monday and then forward 7 days per week. For example, week 53 of 2020
        ' is 30 Dec 2019 + 364 days = 28 Dec 2020.
        CalendarWeek = firstDay.AddDays(1 - weekDay).AddDays((nWeek - 1) * 7)
    End Function

    ''' <summary>
    ''' Returns the amount stored for an invoice number, or 0 when the number is not positive or no
    ''' non-null amount is found. With several rows, the last non-null amount wins.
    ''' </summary>
    Function FakturenBetragLesen(intFakNr As Integer) As Double
        Dim myFakturenBetrag As Double = 0
        If intFakNr > 0 Then
            Dim myConnection As New SqlConnection
            Dim myCommand As New SqlCommand
            Dim sqlStatement As String

            sqlStatement = "SELECT FakturenBetrag from mRechnung where FakturenNummer = " & intFakNr

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Dim myReader As SqlDataReader
            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = sqlStatement
                myReader = myCommand.ExecuteReader()
                Do While myReader.Read()
                    If Not myReader.IsDBNull(0) Then
                        ' GetValue plus CDbl accepts whatever numeric column type FakturenBetrag
                        ' has, not only float.
                        myFakturenBetrag = CDbl(myReader.GetValue(0))
                    End If
                Loop
                myReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            'Objekte freigeben
            myCommand.Dispose()
            myConnection.Close()
        End If

        FakturenBetragLesen = myFakturenBetrag
    End Function

    ''' <summary>
    ''' Sums all rows that share the invoice number rather than taking a single one. A null amount
    ''' counts as 0. The sum is rounded to cents, so paying the exact rest leaves 0 open.
    ''' </summary>
    Function FakturenBetragLesenOffen(intFakNr As Integer) As Double
        Dim myFakturenBetrag As Double = 0
        Dim myFakturenBetrag2 As Double = 0
        Dim myFakturenArt As String

        If intFakNr > 0 Then
            Dim myConnection As New SqlConnection
            Dim myCommand As New SqlCommand
            Dim sqlStatement As String

            sqlStatement = "SELECT FakturenBetrag, FakturenArt from mRechnung where FakturenNummer = " & intFakNr

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Dim myReader As SqlDataReader
            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = sqlStatement
                myReader = myCommand.ExecuteReader()
                Do While myReader.Read()

                    If Not myReader.IsDBNull(0) Then
                        myFakturenBetrag = CDbl(myReader.GetValue(0))
                    Else
                        ' Resetting to 0 on a null keeps the previous row's amount from being
                        ' counted again.
                        myFakturenBetrag = 0
                    End If

                    If Not myReader.IsDBNull(1) Then
                        myFakturenArt = CStr(myReader.GetString(1))
                    Else
                        ' A null type becomes "", which falls into Case Else and is added.
                        myFakturenArt = ""
                    End If

                    ' Only type "3" subtracts; every other type, known or not, adds. For example,
                    ' rows of 100 with type "1" and 30 with type "3" leave 70 open.
                    Select Case myFakturenArt

                        Case "1" 'Verkaufsrechnung
                            myFakturenBetrag2 = myFakturenBetrag2 + myFakturenBetrag
                        Case "2" 'Zahlungsdokumentation
                            myFakturenBetrag2 = myFakturenBetrag2 + myFakturenBetrag
                        Case "3" 'Gutschrift
                            myFakturenBetrag2 = myFakturenBetrag2 - myFakturenBetrag
                        Case "4" 'Kostenübernahmeanfrage
                            myFakturenBetrag2 = myFakturenBetrag2 + myFakturenBetrag
                        Case Else 'Andere Fakturen Art
                            myFakturenBetrag2 = myFakturenBetrag2 + myFakturenBetrag

                    End Select

                Loop
                myReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            'Objekte freigeben
            myCommand.Dispose()
            myConnection.Close()
        End If

        Return Math.Round(myFakturenBetrag2, 2)

    End Function

    ''' <summary>
    ''' Returns the id of the pending-task type whose Art equals strSuche, or 0 for a blank search
    ''' or no match. With several matches, the last row read wins.
    ''' </summary>
    Function PendenzArtenIdLesen(strSuche As String) As Integer
        Dim myPendenzArtenId As Integer = 0
        If strSuche.Trim.Length > 0 Then
            Dim myConnection As New SqlConnection
            Dim myCommand As New SqlCommand
            Dim sqlStatement As String

            sqlStatement = "SELECT PendenzArtenId from mPendenzArten where Art = @Art"

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Dim myReader As SqlDataReader
            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = sqlStatement
                myCommand.Parameters.AddWithValue("@Art", strSuche)
                myReader = myCommand.ExecuteReader()
                Do While myReader.Read()
                    myPendenzArtenId = myReader.GetInt32(0)
                Loop
                myReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            'Objekte freigeben
            myCommand.Dispose()
            myConnection.Close()
        End If

        PendenzArtenIdLesen = myPendenzArtenId
    End Function

    ''' <summary>
    ''' Returns True when at least one of the comma-separated project ids in strProId has a pending
    ''' task with Status '0' and no completion date. A blank string returns False without a query.
    ''' </summary>
    Function PendenzenOffene(strProId As String) As Boolean
        PendenzenOffene = False
        If strProId.Trim.Length > 0 Then
            Dim myConnection As New SqlConnection
            Dim myCommand As New SqlCommand

            Dim sqlStatement As String
            sqlStatement = "SELECT L.PendenzenListeId, P.ProjekteCode, L.DatumErledigt "
            sqlStatement &= "from mPendenzenListe L "
            sqlStatement &= "left outer join mProjekte P on L.ProjekteId = P.ProjekteId "
            sqlStatement &= "Where P.ProjekteId in ({0}) "
            sqlStatement &= "AND L.Status = '0' "
            sqlStatement &= "AND (L.DatumErledigt Is Null) "

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Dim myReader As SqlDataReader
            Try
                myCommand.Connection = myConnection
                ' Each id becomes its own parameter. For example, "3, 17" becomes @ProId0 = 3 and
                ' @ProId1 = 17. An entry that is not an integer, including an empty entry from a
                ' trailing comma, makes Integer.Parse throw into the Catch, and the result stays
                ' False.
                Dim myIds() As String = strProId.Split(","c)
                Dim myParameterNamen(myIds.Length - 1) As String
                For i As Integer = 0 To myIds.Length - 1
                    myParameterNamen(i) = "@ProId" & i
                    myCommand.Parameters.AddWithValue(myParameterNamen(i), Integer.Parse(myIds(i).Trim()))
                Next
                ' Only the generated parameter names are formatted into the IN list; the values
                ' travel as parameters.
                myCommand.CommandText = String.Format(sqlStatement, String.Join(", ", myParameterNamen))

                myReader = myCommand.ExecuteReader()
                ' Existence is all that is asked, so the rows are never read.
                If myReader.HasRows Then
                    PendenzenOffene = True
                End If
                myReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            'Objekte freigeben
            myCommand.Dispose()
            myConnection.Close()
        End If
    End Function

    ''' <summary>
    ''' Returns the month name for intMonat in the language named by strSprache, and "" for a month
    ''' outside 1 to 12.
    ''' </summary>
    Function fncMonat(intMonat As Integer, strSprache As String) As String
        Dim myMonat As String = ""

        ' The language keys are exact, case-sensitive German words; any other value, including "",
        ' yields German names.
        If strSprache = "englisch" Then
            Select Case intMonat
                Case 1
                    myMonat = "January"
                Case 2
                    myMonat = "February"
                Case 3
                    myMonat = "March"
                Case 4
                    myMonat = "April"
                Case 5
                    myMonat = "May"
                Case 6
                    myMonat = "June"
                Case 7
                    myMonat = "July"
                Case 8
                    myMonat = "August"
                Case 9
                    myMonat = "September"
                Case 10
                    myMonat = "October"
                Case 11
                    myMonat = "November"
                Case 12
                    myMonat = "December"
            End Select
        ElseIf strSprache = "französisch" Then
            Select Case intMonat
                Case 1
                    myMonat = "janvier"
                Case 2
                    myMonat = "février"
                Case 3
                    myMonat = "mars"
                Case 4
                    myMonat = "avril"
                Case 5
                    myMonat = "mai"
                Case 6
                    myMonat = "juin"
                Case 7
                    myMonat = "juillet"
                Case 8
                    myMonat = "août"
                Case 9
                    myMonat = "septembre"
                Case 10
                    myMonat = "octobre"
                Case 11
                    myMonat = "novembre"
                Case 12
                    myMonat = "décembre"
            End Select
        ElseIf strSprache = "italienisch" Then
            Select Case intMonat
                Case 1
                    myMonat = "gennaio"
                Case 2
                    myMonat = "febbraio"
                Case 3
                    myMonat = "marzo"
                Case 4
                    myMonat = "aprile"
                Case 5
                    myMonat = "maggio"
                Case 6
                    myMonat = "giugno"
                Case 7
                    myMonat = "luglio"
                Case 8
                    myMonat = "agosto"
                Case 9
                    myMonat = "settembre"
                Case 10
                    myMonat = "ottobre"
                Case 11
                    myMonat = "novembre"
                Case 12
                    myMonat = "dicembre"
            End Select
        Else
            Select Case intMonat
                Case 1
                    myMonat = "Januar"
                Case 2
                    myMonat = "Februar"
                Case 3
                    myMonat = "März"
                Case 4
                    myMonat = "April"
                Case 5
                    myMonat = "Mai"
                Case 6
                    myMonat = "Juni"
                Case 7
                    myMonat = "Juli"
                Case 8
                    myMonat = "August"
                Case 9
                    myMonat = "September"
                Case 10
                    myMonat = "Oktober"
                Case 11
                    myMonat = "November"
                Case 12
                    myMonat = "Dezember"
            End Select
        End If

        Return myMonat

    End Function

    ''' <summary>
    ''' Returns the application's folder under the user's roaming application data, ending in a
    ''' backslash, and makes sure it and its Temp subfolder exist.
    ''' </summary>
    Function GetUserDataPath() As String
        Dim strUserDataPath As String = ""
        Dim strTmp As String = ""
        strUserDataPath = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        ' The trailing backslash lets callers and the Temp path below append names directly.
        strUserDataPath = strUserDataPath & "\Branevo AG\IXRERA\" 'Anwendungsname


        If Not System.IO.Directory.Exists(strUserDataPath) Then
            Try
                ' If creation fails, a message is shown but the path is still returned, so later
                ' file access may fail.
                System.IO.Directory.CreateDirectory(strUserDataPath)
            Catch ex As Exception
                MsgBox("Fehler beim Erstellen des Verzeichnisses " & strUserDataPath & "!", MsgBoxStyle.Critical, "SIEMI")
            End Try
        End If

        'Temporärer Bereich
        strTmp = strUserDataPath & "Temp\"
        If Not System.IO.Directory.Exists(strTmp) Then
            Try
                System.IO.Directory.CreateDirectory(strTmp)
            Catch ex As Exception
                MsgBox("Fehler beim Erstellen des Verzeichnisses " & strTmp & "!", MsgBoxStyle.Critical, "SIEMI")
            End Try
        End If

        Return strUserDataPath
    End Function

    ''' <summary>
    ''' Returns the attachment's file name and data id joined as "name;id", for example
    ''' "Scan.pdf;42". strArt "F" searches by invoice number and "P" by pending-task list id; any
    ''' other value searches by report id. A non-positive intNr returns "" with no separator.
    ''' </summary>
    Function AnhangDatenLesen(intNr As Integer, strArt As String) As String
        Dim myAnhangDatenId As Integer = 0
        Dim myAnhangDateiName As String = ""

        If intNr > 0 Then
            Dim myConnection As New SqlConnection
            Dim myCommand As New SqlCommand
            Dim sqlStatement As String

            If strArt = "F" Then
                sqlStatement = "SELECT AnhangDatenId, DateiName from mAnhang where FakturenNummer = " & intNr
            ElseIf strArt = "P" Then
                sqlStatement = "SELECT AnhangDatenId, DateiName from mAnhang where PendenzenListeId = " & intNr
            Else
                sqlStatement = "SELECT AnhangDatenId, DateiName from mAnhang where RapporteId = " & intNr
            End If

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Dim myReader As SqlDataReader
            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = sqlStatement
                myReader = myCommand.ExecuteReader()
                Do While myReader.Read()
                    ' With several attachments, the values of the last row read are returned.
                    myAnhangDatenId = myReader.GetInt32(0)
                    If Not myReader.IsDBNull(1) Then
                        myAnhangDateiName = myReader.GetString(1)
                    Else
                        myAnhangDateiName = ""
                    End If
                Loop
                myReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            'Objekte freigeben
            myCommand.Dispose()
            myConnection.Close()

            ' The id is appended even when nothing was found, so no match gives ";0", and a null
            ' file name gives ";" followed by the id.
            myAnhangDateiName = myAnhangDateiName & ";" & myAnhangDatenId
        End If

        Return myAnhangDateiName
    End Function


End Module
