' Reads, counts and deletes per-address tax records in a SQL Server database, works out how long
' an address's tax liability lasts within the tax year, and formats two kinds of grids. Each
' database helper opens its own connection from the shared myConnectionString and builds its
' query, mostly by joining integer ids, the global company id gFirma and the global tax period
' gSteuerperiode into the SQL text. Each helper reads into local defaults and shows any error
' raised inside its Try block in a message box instead of passing it on. TaxDauerSteuerpflicht
' uses Datum1Kleiner to compare dates and hands its result back through three globals rather than
' a return value.
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports DocumentFormat.OpenXml.Packaging
Imports Microsoft.SqlServer.Server
Imports System.Runtime.CompilerServices

Partial Module ModuleTools


    ''' <summary>
    ''' Counts address rows in canton GR whose tax-data Art falls into the group picked by strArt,
    ''' then checks the count against a global limit. "j" means Art 3 and is checked against
    ''' gAnzGRJU. "n" means Art 1, 2 or 5 and up and is checked against gAnzGRNA. The limit is
    ''' inclusive: with a limit of 5, five matching rows give True and six give False.
    ''' </summary>
    Function AnzahlSTEPruefen(strArt As String) As Boolean
        Dim shtAnzahl As Short = 0
        Dim strSQL As String

        strSQL = "SELECT mAdressen.AdressenId,  m_SteuerGemeinden.Suchschluessel, m_SteuerGemeinden.Kanton "
        strSQL = strSQL & "FROM mAdressen INNER JOIN m_Steuerdaten ON mAdressen.AdressenId = m_Steuerdaten.AdressenId "
        strSQL = strSQL & " INNER JOIN m_SteuerGemeinden ON m_SteuerDaten.GemeindenId = m_SteuerGemeinden.GemeindenId "
        If strArt = "j" Then
            strSQL = strSQL & "where m_Steuerdaten.Art = 3 AND m_SteuerGemeinden.Kanton= 'GR'"
        ElseIf strArt = "n" Then
            strSQL = strSQL & "where (m_Steuerdaten.Art = 1 or m_Steuerdaten.Art = 2 or m_Steuerdaten.Art > = 5)  AND m_SteuerGemeinden.Kanton= 'GR'"
        Else
            ' Any other strArt still runs a query, but the result is forced to False further down
            ' no matter what it finds.
            strSQL = strSQL & "where m_Steuerdaten.Art = 9999"
        End If

        Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim dr As SqlClient.SqlDataReader
        Dim cm As SqlClient.SqlCommand = New SqlClient.SqlCommand

        cn.ConnectionString = myConnectionString
        cn.Open()

        cm.Connection = cn
        cm.CommandText = strSQL
        dr = cm.ExecuteReader

        Try
            If dr.HasRows = True Then
                While dr.Read
                    ' Only rows whose first column, AdressenId, is not null are counted.
                    If dr.IsDBNull(0) = False Then
                        shtAnzahl = shtAnzahl + 1
                    End If
                End While
            End If
            dr.Close()
            cm.Dispose()
            cn.Close()
            cn.Dispose()

        Catch e1 As Exception
            ' If reading fails partway, the count so far is still compared with the limit below.
            MsgBox("Fehler beim Bestimmen der Anzahl gleicher Formulare! " & e1.Message, MsgBoxStyle.Critical, "TAX SOFTware")
        End Try

        If strArt = "j" Then
            If shtAnzahl <= gAnzGRJU Then
                AnzahlSTEPruefen = True
            Else
                AnzahlSTEPruefen = False
            End If
        ElseIf strArt = "n" Then
            If shtAnzahl <= gAnzGRNA Then
                AnzahlSTEPruefen = True
            Else
                AnzahlSTEPruefen = False
            End If
        Else
            AnzahlSTEPruefen = False
        End If
    End Function

    ''' <summary>
    ''' Returns True when at least one m_Steuerdaten row has the given id as its own AdressenId or
    ''' as its VertreterId. The value kept is the AdressenId of the last row read. So a match
    ''' through VertreterId also counts, provided that row's own AdressenId is positive.
    ''' </summary>
    Function TaxDatenVorhanden(intAdrlauf As Integer) As Boolean
        'ist ein Datensatz mit dieser AdressenId in m_Steuerdaten vorhanden
        Dim myText As String
        Dim intAdrId As Integer = 0

        Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cm As SqlClient.SqlCommand = New SqlClient.SqlCommand

        cn.ConnectionString = myConnectionString
        cn.Open()

        Try
            myText = "SELECT AdressenId from m_Steuerdaten where AdressenId = " & intAdrlauf & " or VertreterId = " & intAdrlauf
            cm.Connection = cn
            cm.CommandText = myText
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader
            While dr.Read
                intAdrId = dr.GetInt32(0)
            End While
            dr.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        cn.Close()

        If intAdrId > 0 Then
            TaxDatenVorhanden = True
        Else
            TaxDatenVorhanden = False
        End If
    End Function

    ''' <summary>
    ''' Works out how many days the tax liability lasts, counting every month as 30 days, so a full
    ''' year is 360. It writes the day count and the start and end dates into gDauerSteuerpflicht,
    ''' gDauerSteuerpflichtVon and gDauerSteuerpflichtBis. A date left at its 01.01.1900 default
    ''' means that period was not recorded.
    ''' </summary>
    Sub TaxDauerSteuerpflicht(intAdrId As Integer)
        'Steuerpflichtdauer je nach Kanton bestimmen
        Dim strText As String
        Dim dtmD1Von As Date = "01.01.1900"
        Dim dtmD1Bis As Date = "01.01.1900"
        Dim dtmD2Von As Date = "01.01.1900"
        Dim dtmD2Bis As Date = "01.01.1900"
        Dim dtmDauerVon As Date
        Dim dtmDauerBis As Date
        Dim shtD As Short = 12

        ' When no valid period is stored, the default span is the whole tax year given by
        ' gSteuerperiode. These strings are turned into dates using the current culture's date
        ' format.
        dtmDauerVon = "01.01." & gSteuerperiode
        dtmDauerBis = "31.12." & gSteuerperiode

        Dim vonTag As Short
        Dim bisTag As Short
        Dim vonMonat As Short
        Dim bisMonat As Short

        Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cm As SqlClient.SqlCommand = New SqlClient.SqlCommand

        cn.ConnectionString = myConnectionString
        cn.Open()

        Try
            ' If more than one row matches, each non-null column of a later row overwrites the
            ' value taken from an earlier row.
            strText = "SELECT Dauer1_von, Dauer1_bis, Dauer2_von, Dauer2_bis from m_SteuerDauer where AdressenId = " & intAdrId
            cm.Connection = cn
            cm.CommandText = strText
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader
            While dr.Read
                If dr.IsDBNull(0) = False Then dtmD1Von = dr.GetDateTime(0)
                If dr.IsDBNull(1) = False Then dtmD1Bis = dr.GetDateTime(1)
                If dr.IsDBNull(2) = False Then dtmD2Von = dr.GetDateTime(2)
                If dr.IsDBNull(3) = False Then dtmD2Bis = dr.GetDateTime(3)
            End While
            dr.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        cn.Close()

        'alle 4 Werte sollten grösser sein als 2000
        If dtmD1Von.Year > 2000 And dtmD1Bis.Year > 2000 Then
            ' This is reached only when the first period has both dates after 2000. If the second
            ' period is also complete, the two are merged into one span from the earlier start to
            ' the later end. Otherwise only the first period is used.
            If dtmD2Von.Year > 2000 And dtmD2Bis.Year > 2000 Then
                'alle 4 Werte vorhanden, zuerst die anfänge, dann die enden
                If Datum1Kleiner(dtmD1Von, dtmD2Von) = True Then
                    ' Datum1Kleiner is strict, so when both starts are equal the second one is
                    ' taken, which is the same date.
                    dtmDauerVon = CDate(CStr(dtmD1Von))
                Else
                    dtmDauerVon = CDate(CStr(dtmD2Von))
                End If
                If Datum1Kleiner(dtmD1Bis, dtmD2Bis) = True Then
                    ' The later end wins: if D1Bis is before D2Bis, D2Bis is used; otherwise
                    ' D1Bis, which also covers equal ends.
                    dtmDauerBis = CDate(CStr(dtmD2Bis))
                Else
                    dtmDauerBis = CDate(CStr(dtmD1Bis))
                End If
            Else
                ' The second period is incomplete, so the first period alone sets the span.
                dtmDauerVon = CDate(CStr(dtmD1Von))
                dtmDauerBis = CDate(CStr(dtmD1Bis))
            End If
            'Days 
            vonTag = dtmDauerVon.Day
            bisTag = dtmDauerBis.Day
            'Months
            vonMonat = dtmDauerVon.Month
            bisMonat = dtmDauerBis.Month

            ' Only the month and day are compared, not the year. For example, 05.03 to 20.03 gives
            ' 15, and a period that starts and ends on the same day gives 0, which the range check
            ' below turns into 360.
            If vonMonat = bisMonat Then
                'gleicher Monat
                shtD = bisTag - vonTag
            Else
                ' The partial first month, the days of the last month and the whole months in
                ' between are all counted at 30 days each. For example, 15.03 to 10.06 gives 30 -
                ' 15 + 10 + (6 - 3 - 1) * 30 = 85.
                shtD = 30 - vonTag + bisTag + ((bisMonat - vonMonat) - 1) * 30
                ' Starting on the 1st counts only 29 days for January, so one day is added back.
                ' For example, 01.01 to 30.06 gives 179 + 1 = 180, and 01.01 to 31.12 gives 361,
                ' which the range check below caps.
                If vonTag = 1 And vonMonat = 1 Then shtD = shtD + 1

            End If
        Else
            'Steuerpflicht gilt Jahr um Jahr
            shtD = 360
        End If

        ' Results outside 1..360 fall back to a full year. These include 0 from a same-day period,
        ' negative values when the end month comes before the start month, and 361.
        If shtD < 1 Or shtD > 360 Then
            shtD = 360
        End If

        ' The start and end dates are stored as strings in the current culture's date format.
        gDauerSteuerpflicht = shtD
        gDauerSteuerpflichtVon = CStr(dtmDauerVon)
        gDauerSteuerpflichtBis = CStr(dtmDauerBis)

    End Sub

    ''' <summary>
    ''' Deletes every form row of the address for the current tax period gSteuerperiode. It returns
    ''' False only when the DELETE raises an error, so deleting zero rows still counts as success.
    ''' </summary>
    Function TaxSteuerFormulareLoeschen(intAdrlauf As Integer) As Boolean
        Dim strSQL As String
        Dim bolOK As Boolean = True

        Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cm As SqlClient.SqlCommand = New SqlClient.SqlCommand

        cn.ConnectionString = myConnectionString
        cn.Open()

        strSQL = "DELETE FROM m_SteuerFormulare Where AdressenId = " & intAdrlauf
        strSQL = strSQL & " AND Jahr = " & gSteuerperiode
        Try
            cm.Connection = cn
            cm.CommandText = strSQL
            cm.ExecuteNonQuery()

        Catch e1 As Exception
            MsgBox("Steuerdaten löschen: " & e1.Message, MsgBoxStyle.Critical, "TAX SOFTware")
            bolOK = False
        End Try

        cm.Dispose()
        cn.Close()

        TaxSteuerFormulareLoeschen = bolOK
    End Function

    ''' <summary>
    ''' Returns the stored Passwort of the address, untrimmed. It returns the default "keinpw" when
    ''' there is no row, the column is null, or the value is blank. If several rows match, the last
    ''' non-blank value wins.
    ''' </summary>
    Function PasswortLesen(intAdrlauf As Integer) As String
        Dim strSQL As String
        Dim strPw As String = "keinpw"

        Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cm As SqlClient.SqlCommand = New SqlClient.SqlCommand

        cn.ConnectionString = myConnectionString
        cn.Open()

        Try
            strSQL = "SELECT Passwort from m_Steuerdaten where AdressenId = " & intAdrlauf
            cm.Connection = cn
            cm.CommandText = strSQL
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader
            While dr.Read
                If dr.IsDBNull(0) = False Then
                    If dr.GetString(0).Trim.Length > 0 Then strPw = dr.GetString(0)
                End If
            End While
            dr.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        cn.Close()

        PasswortLesen = strPw

    End Function


    ''' <summary>
    ''' Returns the SteuernId of the address, with the last row winning. It returns 0 when there is
    ''' no row, and ids of 0 or less return 0 without touching the database.
    ''' </summary>
    Function SteuernIdLesen(intAdrId As Integer) As Integer
        Dim strSQL As String
        Dim intSTID As Integer = 0

        If intAdrId > 0 Then
            Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection
            Dim cm As SqlClient.SqlCommand = New SqlClient.SqlCommand
            strSQL = "SELECT SteuernId from m_SteuerDaten where AdressenId = " & intAdrId

            cn.ConnectionString = myConnectionString
            cn.Open()

            Try
                cm.Connection = cn
                cm.CommandText = strSQL
                Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader
                While dr.Read
                    intSTID = dr.GetInt32(0)
                End While
                dr.Close()

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            cm.Dispose()
            cn.Close()

        End If

        SteuernIdLesen = intSTID

    End Function

    ''' <summary>
    ''' Builds a string of intAnz carriage returns (vbCr only, with no line feed). A count of 0 or
    ''' less gives an empty string.
    ''' </summary>
    Function ZeilenUmbruch(intAnz As Short) As String
        Dim i As Short
        Dim strR As String

        strR = ""
        For i = 1 To intAnz
            strR = strR & vbCr
        Next i

        ZeilenUmbruch = strR
    End Function

    ''' <summary>
    ''' Compares two dates by their calendar day only, ignoring the time of day. Each date becomes a
    ''' yyyymmdd string with the month and day padded to two digits, for example 05.03.2023 becomes
    ''' "20230305". Strings of equal length then sort in date order. The test is strict, so equal
    ''' dates return False.
    ''' </summary>
    Function Datum1Kleiner(dt1 As Date, dt2 As Date) As Boolean
        Dim d1, d2 As String
        d1 = dt1.Year
        If dt1.Month < 10 Then
            d1 = d1 & "0" & dt1.Month
        Else
            d1 = d1 & dt1.Month
        End If
        If dt1.Day < 10 Then
            d1 = d1 & "0" & dt1.Day
        Else
            d1 = d1 & dt1.Day
        End If
        d2 = dt2.Year
        If dt2.Month < 10 Then
            d2 = d2 & "0" & dt2.Month
        Else
            d2 = d2 & dt2.Month
        End If
        ' The Day text is compared with 10 as a number, so this works like the dt1 branch above.
        If CStr(dt2.Day) < 10 Then
            d2 = d2 & "0" & dt2.Day
        Else
            d2 = d2 & dt2.Day
        End If
        ' Example: "20230105" < "20231201" returns True, because the strings first differ at the
        ' month digit, where 0 is less than 1.
        If d1 < d2 Then
            Datum1Kleiner = True
        Else
            Datum1Kleiner = False
        End If
    End Function

    ''' <summary>
    ''' Turns a DataGridView into a read-only list where a click selects whole rows. It hides row
    ''' headers, stops users from adding, deleting or resizing rows, and turns off automatic row and
    ''' column sizing.
    ''' </summary>
    Public Sub DataGridFormatieren(ByVal DataGrid As DataGridView)
        'DiV Grid formatieren
        DataGrid.ReadOnly = True
        DataGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGrid.BackgroundColor = System.Drawing.Color.FromName("Window")
        DataGrid.GridColor = Color.Black
        DataGrid.RowHeadersVisible = False
        DataGrid.AllowUserToAddRows = False
        DataGrid.AllowUserToDeleteRows = False
        DataGrid.AllowUserToResizeRows = False
        DataGrid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        DataGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        DataGrid.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        DataGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
    End Sub

    ''' <summary>
    ''' Sets up an UltraGrid: alternate rows are light yellow, selected rows light gray with black
    ''' text. A click on a cell selects its row and a click on a header sorts by that single column.
    ''' Editing and deleting are off, while AllowAddNew is set to Yes.
    ''' </summary>
    Sub UltraGridFormatieren(DataGrid As Infragistics.Win.UltraWinGrid.UltraGrid, Optional bolMehrereZeilen As Boolean = False)
        With DataGrid
            .DisplayLayout.Override.RowAppearance.ForeColorDisabled = Color.Black
            .DisplayLayout.Override.RowAlternateAppearance.BackColor = Color.LightYellow
            .DisplayLayout.Override.RowAlternateAppearance.ForeColorDisabled = Color.Black
            .DisplayLayout.Override.SelectedRowAppearance.BackColor = Color.LightGray
            .DisplayLayout.Override.SelectedRowAppearance.ForeColor = Color.Black
            .DisplayLayout.Override.SelectedRowAppearance.ForeColorDisabled = Color.Black
            .DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.AutoFree
            .DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            .DisplayLayout.Override.SelectTypeGroupByRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            .DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            .DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
            .DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
            .DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            .DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
            ' With the default False, band 0 is capped at one selected row even though its select
            ' type is Extended. Passing True leaves the grid-wide settings above as they are.
            If bolMehrereZeilen = False Then
                .DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                .DisplayLayout.Bands(0).Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
                .DisplayLayout.Bands(0).Override.MaxSelectedRows = 1
            End If
        End With
    End Sub


    ''' <summary>
    ''' Finds who is responsible for a project in two steps. First it reads the Zustaendig employee
    ''' id for the project code within gFirma, passing the code as a SQL parameter. Then it joins
    ''' mMitarbeiter to mAdressen to get that employee's name. An empty code, or a missing, null or
    ''' non-positive id, returns an empty string.
    ''' </summary>
    Function ProjektZustaendigLesen(strProjektecode As String) As String
        Dim strText As String
        Dim intCode As Integer
        Dim strBez As String = ""

        Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cm As SqlClient.SqlCommand = New SqlClient.SqlCommand

        cn.ConnectionString = myConnectionString
        cn.Open()

        Try
            If strProjektecode.Trim.Length > 0 Then
                'Projekt-Berater holen
                strText = "SELECT ProjekteCode, Zustaendig from mProjekte where FirmaId = " & gFirma
                strText = strText & " AND ProjekteCode  = @ProjekteCode"
                cm.Connection = cn
                cm.CommandText = strText
                cm.Parameters.AddWithValue("@ProjekteCode", strProjektecode)
                Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader
                While dr.Read
                    If dr.IsDBNull(1) = True Then
                        intCode = 0
                    Else
                        ' The value from GetValue is converted to Integer when it is assigned; the
                        ' last matching row wins.
                        intCode = dr.GetValue(1)
                    End If
                End While
                cm.Dispose()
                dr.Close()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' The second query runs on the same still-open connection and command object as the first.
        If intCode > 0 Then
            strBez = ""
            strText = "SELECT mAdressen.Name, mAdressen.Vorname from mMitarbeiter inner join mAdressen on mMitarbeiter.AdressenId=mAdressen.AdressenId where mMitarbeiter.FirmaId = " & gFirma
            strText = strText & " AND mMitarbeiter.MitarbeiterId = " & intCode
            cm.Connection = cn
            cm.CommandText = strText
            Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader
            While dr.Read
                If dr.IsDBNull(1) = False Then
                    ' The result is "Vorname Name"; without a first name it is just the last name.
                    ' If several rows match, the last one replaces the earlier ones.
                    strBez = dr.GetString(1)
                    If strBez.Trim.Length > 0 Then
                        strBez = strBez & " "
                    End If
                End If
                If dr.IsDBNull(0) = False Then strBez = strBez & dr.GetString(0)
            End While
            cm.Dispose()
            dr.Close()
        End If

        cn.Close()

        ProjektZustaendigLesen = strBez
    End Function

    ''' <summary>
    ''' Returns one column of an address, picked by field name, within gFirma. Only the field names
    ''' listed below are handled. Any other name, a missing row, null, or a blank value returns an
    ''' empty string, and ids of 0 or less skip the query.
    ''' </summary>
    Function AdressenDetailLesen(ByVal intAdrId As Integer, ByVal strFeld As String) As String
        Dim strText As String
        Dim strRet As String = ""
        Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cm As SqlClient.SqlCommand = New SqlClient.SqlCommand

        cn.ConnectionString = myConnectionString
        cn.Open()

        Try
            If intAdrId > 0 Then
                strText = "SELECT Name, VorName, Zusatz1, Zusatz2, Strasse, Postfach, PLZ, Ort, AdressenId, Anrede, Tel1B, Tel1, Tel2B, Tel2, EMail1, Bemerkung1, Bemerkung2, Bemerkung3, Bemerkung4, FAdressenId, Geburtstag, EMail2, EMail3, EMail4 from mAdressen"
                strText = strText & " where FirmaId = " & gFirma
                strText = strText & " AND AdressenId = " & intAdrId
                cm.Connection = cn
                cm.CommandText = strText
                Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader
                While dr.Read
                    ' Matching is case-sensitive, so "Vorname" is handled but "VorName" is not.
                    Select Case strFeld
                        Case "Name"
                            If dr.IsDBNull(0) = False Then
                                If dr.GetString(0).Trim.Length > 0 Then strRet = dr.GetString(0)
                            End If
                        Case "Vorname"
                            If dr.IsDBNull(1) = False Then
                                If dr.GetString(1).Trim.Length > 0 Then strRet = dr.GetString(1)
                            End If
                        Case "PLZ"
                            If dr.IsDBNull(6) = False Then
                                If dr.GetString(6).Trim.Length > 0 Then strRet = dr.GetString(6)
                            End If
                        Case "EMail1"
                            If dr.IsDBNull(14) = False Then
                                If dr.GetString(14).Trim.Length > 0 Then strRet = dr.GetString(14)
                            End If
                        Case "Bemerkung1"
                            If dr.IsDBNull(15) = False Then
                                If dr.GetString(15).Trim.Length > 0 Then strRet = dr.GetString(15)
                            End If
                        Case "Bemerkung2"
                            If dr.IsDBNull(16) = False Then
                                If dr.GetString(16).Trim.Length > 0 Then strRet = dr.GetString(16)
                            End If
                        Case "Bemerkung3"
                            If dr.IsDBNull(17) = False Then
                                If dr.GetString(17).Trim.Length > 0 Then strRet = dr.GetString(17)
                            End If
                        Case "Bemerkung4"
                            If dr.IsDBNull(18) = False Then
                                If dr.GetString(18).Trim.Length > 0 Then strRet = dr.GetString(18)
                            End If
                        Case "FAdressenId"
                            If dr.IsDBNull(19) = False Then
                                If dr.GetString(19).Trim.Length > 0 Then strRet = dr.GetString(19)
                            End If
                        Case "Geburtstag"
                            If dr.IsDBNull(20) = False Then
                                ' The birthday is returned as a date string only when it is later
                                ' than 01.01.1900; earlier dates give an empty string.
                                If dr.GetDateTime(20) > "01.01.1900" Then strRet = dr.GetDateTime(20)
                            End If
                        Case "EMail2"
                            If dr.IsDBNull(21) = False Then
                                If dr.GetString(21).Trim.Length > 0 Then strRet = dr.GetString(21)
                            End If
                        Case "EMail3"
                            If dr.IsDBNull(22) = False Then
                                If dr.GetString(22).Trim.Length > 0 Then strRet = dr.GetString(22)
                            End If
                        Case "EMail4"
                            If dr.IsDBNull(23) = False Then
                                If dr.GetString(23).Trim.Length > 0 Then strRet = dr.GetString(23)
                            End If
                    End Select
                End While
                cm.Dispose()
                dr.Close()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try

        cn.Close()

        AdressenDetailLesen = strRet

    End Function

    ''' <summary>
    ''' Looks through the four Tel label/number pairs of an address and returns the number whose
    ''' label, trimmed, matches strFeld without regard to case. strFeld itself is not trimmed. If
    ''' several labels match, the later pair wins, so Tel4 beats Tel1. For example, Tel2B "Mobil "
    ''' with strFeld "mobil" returns Tel2.
    ''' </summary>
    Function AdressenDetailLesenTel(ByVal intAdrId As Integer, ByVal strFeld As String) As String
        Dim strText As String
        Dim strRet As String = ""
        Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cm As SqlClient.SqlCommand = New SqlClient.SqlCommand

        cn.ConnectionString = myConnectionString
        cn.Open()

        Try
            If intAdrId > 0 Then
                strText = "SELECT Tel1B, Tel1, Tel2B, Tel2, Tel3B, Tel3, Tel4B, Tel4 from mAdressen"
                strText = strText & " where FirmaId = " & gFirma
                strText = strText & " AND AdressenId = " & intAdrId
                cm.Connection = cn
                cm.CommandText = strText
                Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader
                While dr.Read
                    If dr.IsDBNull(0) = False Then
                        If dr.GetString(0).Trim.ToUpper = strFeld.ToUpper Then strRet = dr.GetString(1)
                    End If
                    If dr.IsDBNull(2) = False Then
                        If dr.GetString(2).Trim.ToUpper = strFeld.ToUpper Then strRet = dr.GetString(3)
                    End If
                    If dr.IsDBNull(4) = False Then
                        If dr.GetString(4).Trim.ToUpper = strFeld.ToUpper Then strRet = dr.GetString(5)
                    End If
                    If dr.IsDBNull(6) = False Then
                        If dr.GetString(6).Trim.ToUpper = strFeld.ToUpper Then strRet = dr.GetString(7)
                    End If
                End While
                cm.Dispose()
                dr.Close()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try

        cn.Close()

        AdressenDetailLesenTel = strRet

    End Function

End Module
