' Looks up single values for addresses and projects in SQL Server tables: names, search keys,
' sub-addresses, contact-person fields, country names, project ids, numbers, groups and
' currencies, and a bank IBAN. Each function opens its own SqlConnection from the module-level
' myConnectionString, runs one query (or two in AdressenLesenZuFakNr), keeps the value from the
' last row read, closes the connection and returns a default when nothing matches. Most queries
' filter on the module-level gFirma, so it and myConnectionString must be set before any call.
' Query errors are caught and shown in a message box, and the default is returned. Every function
' except RechnungsAdresseLesen opens the connection outside its Try, so a failure to open reaches
' the caller.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DocumentFormat.OpenXml.Bibliography
Imports GemBox.Document
Imports GemBox.Document.Tables
Imports epmergepdf

Partial Module ModuleTools

#Region "Funktion : AdressenBetreffLesen >> Doppelte Adressen"
    ''' <summary>
    ''' Builds a display text from the sub-addresses linked to main address intAdrId with the given
    ''' sub-address code. For one row with Vorname "Anna", Name "Muster" and Ort "Bern" the result
    ''' is "Anna Muster, Bern". With a NULL Vorname it is "Muster, Bern", and with a NULL Ort there
    ''' is no comma. A non-positive intAdrId, or no matching row, gives "".
    ''' </summary>
    Public Function AdressenBetreffLesen(intAdrId As Integer, strCode As String) As String
        Dim strSQL As String
        Dim strRtn As String = ""
        Dim myConnection As New SqlConnection()
        Dim myCommand As New SqlCommand()

        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        Try
            If intAdrId > 0 Then
                ' The join runs from the link table's UnterId to mAdressen, so the selected names
                ' belong to the sub-addresses, not to the main address given by HauptId.
                strSQL = "SELECT a.Vorname, a.Name, a.Ort FROM mAdressen AS a inner join mAdressenUnterAdressen As b On b.UnterId = a.AdressenId WHERE "
                strSQL = strSQL & "b.HauptId = " & intAdrId
                strSQL = strSQL & " AND b.UnterAdressenCode = @Code"

                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                ' If() turns a Nothing code into an empty string, so the parameter always carries
                ' a value. An empty code then matches only rows whose code is empty.
                myCommand.Parameters.AddWithValue("@Code", If(strCode, ""))
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()

                strRtn = ""
                ' Each field is appended to strRtn in turn. The space before Name is added only
                ' when something is already there, which avoids a leading blank when Vorname is
                ' NULL.
                If myReader.HasRows Then
                    While myReader.Read()
                        If Not myReader.IsDBNull(0) Then
                            strRtn = strRtn & myReader.GetString(0).Trim
                        End If
                        If Not myReader.IsDBNull(1) Then
                            If strRtn.Length > 0 Then strRtn = strRtn & " "
                            strRtn = strRtn & myReader.GetString(1).Trim
                        End If
                        If Not myReader.IsDBNull(2) Then
                            strRtn = strRtn & ", "
                            strRtn = strRtn & myReader.GetString(2).Trim
                        End If

                    End While

                    myCommand.Dispose()
                    myReader.Close()

                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
        End Try

        myConnection.Close()

        Return strRtn

    End Function
#End Region

#Region "Funktion : Land lesen"
    ''' <summary>
    ''' Returns the country name from dLand for a country code in the language intSpracheId. It
    ''' returns "" when the language id is not positive, the code is blank, or no row matches.
    ''' </summary>
    Public Function LandLesen(strCode As String, intSpracheId As Integer) As String
        Dim strRtn As String = ""
        Dim strSQL As String
        Dim myConnection As New SqlConnection()
        Dim myCommand As New SqlCommand()

        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        Try
            ' And does not short-circuit, so strCode.Trim is evaluated even when intSpracheId is
            ' not positive. A Nothing code throws inside the Try, so the message box appears and
            ' "" is returned.
            If intSpracheId > 0 And strCode.Trim.Length > 0 Then
                strSQL = "SELECT Name from dLand where Code = @Code AND SpracheId = " & intSpracheId
                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                myCommand.Parameters.AddWithValue("@Code", strCode)
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()

                ' If several rows match, the last non-NULL name read is the one returned.
                While myReader.Read()
                    If Not myReader.IsDBNull(0) Then
                        strRtn = myReader.GetString(0)
                    End If
                End While

                myReader.Close()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        myConnection.Close()

        Return strRtn
    End Function

    ''' <summary>
    ''' Returns the dLand.LandId for a code and language. Unlike LandLesen, the language id is not
    ''' checked, and the Integer default of 0 comes back when no row matches.
    ''' </summary>
    Public Function LandIdLesen(strCode As String, intSpracheId As Integer) As Integer
        Dim intRtn As Integer
        Dim strSQL As String
        Dim myConnection As New SqlConnection()
        Dim myCommand As New SqlCommand()
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()
        Try
            If strCode.Trim.Length > 0 Then
                ' Only the first column, LandId, is taken from the result.
                strSQL = "SELECT LandId, Name from dLand where Code = @Code and SpracheId = " & intSpracheId
                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                myCommand.Parameters.AddWithValue("@Code", strCode)
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()
                While myReader.Read()
                    If Not myReader.IsDBNull(0) Then
                        intRtn = myReader.GetInt32(0)
                    End If
                End While
                myReader.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        myConnection.Close()
        Return intRtn
    End Function

#End Region

    ''' <summary>
    ''' Returns the search key (Suchschluessel) of address intAdrId within the current gFirma. A
    ''' non-positive id, an address of another firm or a NULL key gives "".
    ''' </summary>
    Public Function AdressenCodeLesen(intAdrId As Integer) As String
        Dim strSQL As String
        Dim strRtn As String = ""
        Dim myConnection As New SqlConnection()
        Dim myCommand As New SqlCommand()

        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        Try
            If intAdrId > 0 Then
                strSQL = "SELECT Suchschluessel from mAdressen"
                strSQL = strSQL & " where FirmaId = " & gFirma
                strSQL = strSQL & " AND AdressenId = " & intAdrId

                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()

                While myReader.Read()
                    If Not myReader.IsDBNull(0) Then
                        strRtn = myReader.GetString(0)
                    End If
                End While

                myCommand.Dispose()
                myReader.Close()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
        End Try

        myConnection.Close()

        Return strRtn
    End Function

    ''' <summary>
    ''' Formats the address as "Vorname Name" from column 1 (VorName) and column 0 (Name). For Name
    ''' "Muster" and VorName "Anna" the result is "Anna Muster". A NULL or blank VorName gives just
    ''' "Muster", and a NULL Name gives the VorName alone.
    ''' </summary>
    Public Function VornameNameLesen(intAdrId As Integer) As String
        Dim strSQL As String
        Dim strRtn As String = ""
        Dim myConnection As New SqlConnection()
        Dim myCommand As New SqlCommand()

        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        Try
            If intAdrId > 0 Then
                strSQL = "SELECT Name, VorName, AdressenId from mAdressen"
                strSQL = strSQL & " where FirmaId = " & gFirma
                strSQL = strSQL & " AND AdressenId = " & intAdrId

                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()

                While myReader.Read()
                    If myReader.IsDBNull(0) Then
                        If Not myReader.IsDBNull(1) Then
                            strRtn = myReader.GetString(1)
                        End If
                    Else
                        If myReader.IsDBNull(1) Then
                            strRtn = myReader.GetString(0)
                        Else
                            ' A VorName made only of spaces counts as empty, so no leading blank
                            ' appears before the name.
                            If myReader.GetString(1).Trim.Length > 0 Then
                                strRtn = myReader.GetString(1) & " " & myReader.GetString(0)
                            Else
                                strRtn = myReader.GetString(0)
                            End If
                        End If
                    End If
                End While

                myCommand.Dispose()
                myReader.Close()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
        End Try

        myConnection.Close()

        Return strRtn
    End Function

#Region "Funktion : AdressenLesenZuFakNr >> Liest die Adressdaten zur Fakturanummer"
    ''' <summary>
    ''' Finds the address search key for invoice number intFakNr through mRechnung, then mProjekte,
    ''' then mAdressen, and then optionally widens it through the sub-address table. With strCode
    ''' "R" the invoice address key replaces it when one exists. With "alle" all sub-addresses are
    ''' appended. Any other code returns the main key unchanged.
    ''' </summary>
    Public Function AdressenLesenZuFakNr(intFakNr As Integer, strCode As String) As String
        Dim strRtn As String = ""
        Dim strSQL As String
        Dim myConnection As New SqlConnection()
        Dim myCommand As New SqlCommand()

        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        Try
            If intFakNr > 0 Then
                strSQL = "select mRechnung.FakturenNummer, mAdressen.Suchschluessel, mAdressen.AdressenId from mRechnung"
                strSQL = strSQL & " inner join mProjekte on mRechnung.ProjekteId = mProjekte.ProjekteId"
                strSQL = strSQL & " inner join mAdressen on mProjekte.AdressenId = mAdressen.Adressenid"
                ' intFakNr is an Integer, so concatenating it always yields a plain number in the
                ' SQL text.
                strSQL = strSQL & " where mRechnung.FakturenNummer = " & intFakNr
                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()

                ' The key of the last row read is kept. An invoice that matches no row leaves
                ' strRtn as "", and the follow-up queries then search for an empty key.
                While myReader.Read()
                    If myReader.IsDBNull(1) Then
                        strRtn = ""
                    Else
                        strRtn = myReader.GetString(1)
                    End If

                End While

                myCommand.Dispose()
                myReader.Close()


                ' The main key found above is passed as @Suchschluessel. The command is reused
                ' after Dispose, and this is the first parameter added to it, so it does not clash
                ' with the first query.
                If strCode = "R" Then
                    strSQL = "Select mAdressen.Suchschluessel, mAdressenUnterAdressen.UnterAdressenCode from mAdressen inner Join mAdressenUnterAdressen on mAdressen.AdressenId = mAdressenUnterAdressen.UnterId where mAdressenUnterAdressen.HauptID = (Select AdressenId from mAdressen Where Suchschluessel = @Suchschluessel and mAdressen.FirmaId = " & gFirma & ") and mAdressenUnterAdressen.UnterAdressenCode = 'R'"

                    myCommand.Connection = myConnection
                    myCommand.CommandText = strSQL
                    myCommand.Parameters.AddWithValue("@Suchschluessel", strRtn)
                    myReader = myCommand.ExecuteReader()

                    ' When the main address has no 'R' sub-address, HasRows is false and strRtn
                    ' keeps the main key, which then serves as the invoice address.
                    If myReader.HasRows Then
                        While myReader.Read()
                            If myReader.IsDBNull(0) Then
                                strRtn = ""
                            Else
                                strRtn = myReader.GetString(0)
                            End If
                        End While
                    End If

                    myCommand.Dispose()
                    myReader.Close()
                ElseIf strCode = "alle" Then
                    ' Lists every sub-address of the main key, whatever its code.
                    strSQL = "Select mAdressen.Suchschluessel, mAdressenUnterAdressen.UnterAdressenCode from mAdressen inner Join mAdressenUnterAdressen on mAdressen.AdressenId = mAdressenUnterAdressen.UnterId where mAdressenUnterAdressen.HauptID = (Select AdressenId from mAdressen Where Suchschluessel = @Suchschluessel)"

                    myCommand.Connection = myConnection
                    myCommand.CommandText = strSQL
                    myCommand.Parameters.AddWithValue("@Suchschluessel", strRtn)
                    myReader = myCommand.ExecuteReader()

                    If myReader.HasRows Then
                        While myReader.Read()
                            ' Rows are appended as "Code >> Key" separated by ";". strRtn still
                            ' holds the main key at this point, so for main "MUSTER" with
                            ' sub-addresses R "MUSTER-R" and L "LIEF" the result is "MUSTER;R >>
                            ' MUSTER-R;L >> LIEF". Rows with a NULL key or code are skipped.
                            If Not myReader.IsDBNull(0) And Not myReader.IsDBNull(1) Then
                                If strRtn.Trim.Length = 0 Then
                                    strRtn = strRtn & myReader.GetString(1) & " >> " & myReader.GetString(0)
                                Else
                                    strRtn = strRtn & ";" & myReader.GetString(1) & " >> " & myReader.GetString(0)
                                End If
                            End If
                        End While
                    End If

                    myCommand.Dispose()
                    myReader.Close()
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        myConnection.Close()

        Return strRtn

    End Function
#End Region

    ''' <summary>
    ''' Returns the search key of the address that owns the project with code strProjekteCode, or ""
    ''' when the code is blank or unknown.
    ''' </summary>
    Public Function AdresseZuProjektLesen(strProjekteCode As String) As String
        Dim strRtn As String = ""

        ' The code is trimmed before the Try, so a Nothing code throws to the caller. The
        ' connection is created only for a non-blank code.
        If strProjekteCode.Trim.Length > 0 Then
            Dim strSQL As String
            Dim myConnection As New SqlConnection()
            Dim myCommand As New SqlCommand()

            strSQL = "SELECT A.Suchschluessel from mProjekte inner join mAdressen as A on mProjekte.AdressenId = A.AdressenId "
            strSQL = strSQL & " Where mProjekte.ProjekteCode = @ProjekteCode "

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                myCommand.Parameters.AddWithValue("@ProjekteCode", strProjekteCode)
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()

                While myReader.Read()
                    If Not myReader.IsDBNull(0) Then
                        strRtn = myReader.GetString(0)
                    End If
                End While
                myReader.Close()

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            myConnection.Close()
        End If

        Return strRtn
    End Function

    ''' <summary>
    ''' Reads one column, named by strFeld, of address intAdrId within the current gFirma, and
    ''' returns it trimmed. The column name is placed directly into the SQL text, so it must be a
    ''' real column of mAdressen.
    ''' </summary>
    Public Function LesenAdressdaten(intAdrId As Integer, strFeld As String) As String
        Dim strRtn As String = ""
        Dim strSQL As String
        Dim myConnection As New SqlConnection()
        Dim myCommand As New SqlCommand()

        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        Try
            If intAdrId > 0 Then
                strSQL = "SELECT " & strFeld & " from mAdressen"
                strSQL = strSQL & " where FirmaId = " & gFirma
                strSQL = strSQL & " AND AdressenId = " & intAdrId

                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()

                ' Only "Geburtstag" is read as a DateTime, and CStr formats it with the current
                ' culture. Any other column is read with GetString, so a non-text column throws an
                ' InvalidCastException, which ends in the message box and an empty result.
                While myReader.Read()
                    If myReader.IsDBNull(0) Then
                        strRtn = ""
                    ElseIf strFeld = "Geburtstag" Then
                        strRtn = CStr(myReader.GetDateTime(0))
                    Else
                        strRtn = myReader.GetString(0).Trim
                    End If
                End While

                myCommand.Dispose()
                myReader.Close()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
        End Try

        myConnection.Close()

        Return strRtn
    End Function

    ''' <summary>
    ''' Reads the column strFeld from mAdressenAnsprechpersonen for address intAdrId, firm gFirma
    ''' and contact code strCode. As in LesenAdressdaten, the column must be a text column and the
    ''' result is trimmed.
    ''' </summary>
    Public Function LesenAnsprechPerson(intAdrId As Integer, strFeld As String, strCode As String) As String
        Dim strRtn As String = ""
        Dim strSQL As String
        Dim myConnection As New SqlConnection()
        Dim myCommand As New SqlCommand()

        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        Try
            If intAdrId > 0 Then
                strSQL = "SELECT " & strFeld & " from mAdressenAnsprechpersonen "
                strSQL = strSQL & " where FirmaId = " & gFirma
                strSQL = strSQL & " AND AdressenId = " & intAdrId
                strSQL = strSQL & " AND Code = @Code"

                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                myCommand.Parameters.AddWithValue("@Code", If(strCode, ""))
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()

                ' If several contact persons share the code, the value from the last row read is
                ' returned, and NULL values do not overwrite an earlier one.
                While myReader.Read()
                    If Not myReader.IsDBNull(0) Then
                        strRtn = myReader.GetString(0).Trim
                    End If
                End While

                myCommand.Dispose()
                myReader.Close()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
        End Try

        myConnection.Close()

        Return strRtn
    End Function

#Region "Funktion : Rechnungsadresse lesen"
    ''' <summary>
    ''' Maps an address search key to the key of its invoice sub-address, which is the
    ''' mAdressenUnterAdressen entry with code 'R' under that main address in gFirma. For "MUSTER"
    ''' with an 'R' sub-address "MUSTER-R" it returns "MUSTER-R". Without one it returns "MUSTER"
    ''' unchanged, because strRtn starts as the input.
    ''' </summary>
    Public Function RechnungsAdresseLesen(strCode As String) As String
        Dim strRtn As String = strCode
        Dim strSQL As String

        Dim myConnection As New SqlConnection()
        ' The connection is opened inside the Try here, so an open failure is also shown in a
        ' message box. The Catch closes the connection itself because no Close follows the Try.
        Try
            Dim myCommand As New SqlCommand()

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            ' The subquery must return at most one AdressenId for the key within the firm. More
            ' than one raises an SQL error, which ends in the message box and returns the input
            ' key.
            strSQL = "Select mAdressen.Suchschluessel, mAdressenUnterAdressen.UnterAdressenCode from mAdressen inner Join mAdressenUnterAdressen on mAdressen.AdressenId = mAdressenUnterAdressen.UnterId where mAdressenUnterAdressen.HauptID = (Select AdressenId from mAdressen Where Suchschluessel = @Suchschluessel and mAdressen.FirmaId = " & gFirma & ") and mAdressenUnterAdressen.UnterAdressenCode = 'R'"

            myCommand.Connection = myConnection
            myCommand.CommandText = strSQL
            myCommand.Parameters.AddWithValue("@Suchschluessel", If(strRtn, ""))
            Dim myReader As SqlDataReader = myCommand.ExecuteReader()

            If myReader.HasRows Then
                While myReader.Read()
                    ' A NULL sub-address key turns the result into "", not the input key.
                    If myReader.IsDBNull(0) Then
                        strRtn = ""
                    Else
                        strRtn = myReader.GetString(0)
                    End If
                End While
            End If

            myCommand.Dispose()
            myReader.Close()

            myConnection.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            myConnection.Close()
        End Try

        Return strRtn

    End Function
#End Region

    ''' <summary>
    ''' Returns the ProjekteId for a project code in gFirma, or 0 when none matches. A blank code
    ''' instead picks the first project of the firm.
    ''' </summary>
    Public Function ProjekteIdLesen(strCode As String) As Integer
        Dim strSQL As String
        Dim intRtn As Integer = 0
        Dim myConnection As New SqlConnection()
        Dim myCommand As New SqlCommand()

        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        Try
            Dim myReader As SqlDataReader
            If strCode.Trim.Length > 0 Then
                strSQL = "SELECT ProjekteId from mProjekte where FirmaId = " & gFirma
                strSQL = strSQL & " AND ProjekteCode = @ProjekteCode"

                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                myCommand.Parameters.AddWithValue("@ProjekteCode", strCode)
                myReader = myCommand.ExecuteReader()

                While myReader.Read()
                    ' GetInt32 is called with no NULL check, so it relies on ProjekteId being
                    ' filled. With several matches the last one wins.
                    intRtn = myReader.GetInt32(0)
                End While
            Else
                ' There is no ORDER BY, so the "first" project is whichever row the server returns
                ' first.
                strSQL = "SELECT ProjekteId from mProjekte where FirmaId = " & gFirma

                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                myReader = myCommand.ExecuteReader()

                While myReader.Read()
                    intRtn = myReader.GetInt32(0)
                    ' Exit While stops after one row, so only the first project id is taken.
                    Exit While
                End While
            End If
            myReader.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        myConnection.Close()

        Return intRtn
    End Function

    ''' <summary>
    ''' Returns mProjekte.LeistungenGruppenId for a project id. It returns 0 for a non-positive id,
    ''' a missing project or a NULL value.
    ''' </summary>
    Public Function ProjekteLstGruppenIdLesen(intProjekteId As Integer) As Integer
        Dim strSQL As String
        Dim intRtn As Integer = 0

        If intProjekteId > 0 Then
            Dim myConnection As New SqlConnection()
            Dim myCommand As New SqlCommand()

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                strSQL = "SELECT LeistungenGruppenId from mProjekte where ProjekteId = " & intProjekteId

                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()

                While myReader.Read()
                    If Not myReader.IsDBNull(0) Then
                        ' GetValue with CInt accepts any numeric column type, not just int, and
                        ' converts it to Integer.
                        intRtn = CInt(myReader.GetValue(0))
                    End If
                End While
                myReader.Close()

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            myConnection.Close()
        End If

        Return intRtn
    End Function

    ''' <summary>
    ''' Tells whether a project exists in gFirma, looked up by code or, when the code is blank, by
    ''' project number. A non-blank code wins even if a number is also given.
    ''' </summary>
    Public Function ProjekteCodeOK(strCode As String, strNummer As String) As Boolean
        Dim strSQL As String
        Dim bRtn As Boolean = False
        ' Or evaluates both Trim calls outside the Try, so a Nothing argument throws to the
        ' caller. When both values are blank the result is False and the database is not touched.
        If strCode.Trim.Length > 0 Or strNummer.Trim.Length > 0 Then
            Dim myConnection As New SqlConnection()
            Dim myCommand As New SqlCommand()

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                If strCode.Trim.Length > 0 Then
                    strSQL = "SELECT ProjekteId from mProjekte where FirmaId = " & gFirma
                    strSQL = strSQL & " AND ProjekteCode = @ProjekteCode"
                    ' The parameter is added before CommandText and Connection are set. This order
                    ' is fine because they are only used together at ExecuteReader.
                    myCommand.Parameters.AddWithValue("@ProjekteCode", strCode)
                Else
                    strSQL = "SELECT ProjekteId from mProjekte where FirmaId = " & gFirma
                    strSQL = strSQL & " AND ProjekteNummer = @ProjekteNummer"
                    myCommand.Parameters.AddWithValue("@ProjekteNummer", strNummer)
                End If

                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()

                ' Any row with a non-NULL id makes the result True, and duplicates change nothing.
                While myReader.Read()
                    If Not myReader.IsDBNull(0) Then
                        bRtn = True
                    End If
                End While
                myReader.Close()

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            myConnection.Close()
        End If

        Return bRtn
    End Function

    ''' <summary>
    ''' Returns the currency id (WaehrungId) of a project code in gFirma, falling back to the lead
    ''' currency. When the code is blank, unknown, NULL or 0, or the query fails, intRtn stays 0.
    ''' </summary>
    Public Function ProjekteWaehrungIdLesen(strCode As String) As Integer
        Dim strSQL As String
        Dim intRtn As Integer = 0

        If strCode.Trim.Length > 0 Then
            Dim myConnection As New SqlConnection()
            Dim myCommand As New SqlCommand()

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                strSQL = "SELECT ProjekteId, WaehrungId from mProjekte where FirmaId = " & gFirma
                strSQL = strSQL & " AND ProjekteCode = @ProjekteCode"

                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                myCommand.Parameters.AddWithValue("@ProjekteCode", strCode)
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()

                While myReader.Read()
                    If Not myReader.IsDBNull(1) Then
                        intRtn = myReader.GetInt32(1)
                    End If
                End While
                myReader.Close()

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            myConnection.Close()
        End If

        ' Every zero result, from any of those causes, is replaced by
        ' WaehrungIdLesen(gLeitWaehrung). A caller therefore receives the lead currency's id
        ' rather than 0 unless that lookup also yields 0.
        If intRtn = 0 Then
            intRtn = WaehrungIdLesen(gLeitWaehrung)
        End If

        Return intRtn
    End Function

    ''' <summary>
    ''' Returns the IBAN stored in dBank for an ESR value, or "" when none matches.
    ''' </summary>
    Public Function IBANlesen(strESR As String) As String
        Dim strSQL As String
        Dim strRtn As String

        strRtn = ""
        ' The check uses Length without Trim, so a value of only spaces is still queried, while a
        ' Nothing value throws to the caller.
        If strESR.Length > 0 Then
            Dim myConnection As New SqlConnection()
            Dim myCommand As New SqlCommand()

            strSQL = "SELECT IBAN from dBank Where ESR = @ESR"

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                myCommand.Parameters.AddWithValue("@ESR", strESR)
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()

                While myReader.Read()
                    ' GetString has no NULL check, so a NULL IBAN raises an exception inside the
                    ' Try. The message box then appears and the value read so far is returned.
                    strRtn = myReader.GetString(0)
                End While
                myReader.Close()

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            myConnection.Close()
        End If

        Return strRtn
    End Function

    ''' <summary>
    ''' Returns the ProjekteNummer of the project with the given code in gFirma, or "" for a blank
    ''' or unknown code or a NULL number. ProjekteCodeLesen performs the reverse lookup.
    ''' </summary>
    Public Function ProjekteNummerLesen(strCode As String) As String
        Dim strSQL As String
        Dim strRtn As String = ""

        If strCode.Trim.Length > 0 Then
            Dim myConnection As New SqlConnection()
            Dim myCommand As New SqlCommand()

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                If strCode.Trim.Length > 0 Then
                    strSQL = "SELECT ProjekteCode,ProjekteNummer from mProjekte where FirmaId = " & gFirma
                    strSQL = strSQL & " AND ProjekteCode = @ProjekteCode"

                    myCommand.Connection = myConnection
                    myCommand.CommandText = strSQL
                    myCommand.Parameters.AddWithValue("@ProjekteCode", strCode)
                    Dim myReader As SqlDataReader = myCommand.ExecuteReader()

                    While myReader.Read()
                        If Not myReader.IsDBNull(1) Then
                            strRtn = myReader.GetString(1)
                        End If
                    End While
                    myReader.Close()
                End If

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            myConnection.Close()
        End If

        Return strRtn
    End Function

    ''' <summary>
    ''' Returns the ProjekteGruppen text of a project code in gFirma.
    ''' </summary>
    Public Function ProjekteGruppeLesen(strCode As String) As String
        Dim strSQL As String
        ' The string of dots is the result whenever the code is blank, no project matches or the
        ' group is NULL, so callers see dots rather than "".
        Dim strRtn As String = "........................................"

        If strCode.Trim.Length > 0 Then
            Dim myConnection As New SqlConnection()
            Dim myCommand As New SqlCommand()

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                If strCode.Trim.Length > 0 Then
                    strSQL = "SELECT ProjekteCode,ProjekteGruppen from mProjekte where FirmaId = " & gFirma
                    strSQL = strSQL & " AND ProjekteCode = @ProjekteCode"

                    myCommand.Connection = myConnection
                    myCommand.CommandText = strSQL
                    myCommand.Parameters.AddWithValue("@ProjekteCode", strCode)
                    Dim myReader As SqlDataReader = myCommand.ExecuteReader()

                    While myReader.Read()
                        If Not myReader.IsDBNull(1) Then
                            strRtn = myReader.GetString(1)
                        End If
                    End While
                    myReader.Close()
                End If

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            myConnection.Close()
        End If

        Return strRtn
    End Function

    ''' <summary>
    ''' Returns the AdressenGruppen text of the address whose search key is strCode in gFirma. Like
    ''' ProjekteGruppeLesen, it falls back to the string of dots for a blank or unknown key or a
    ''' NULL group.
    ''' </summary>
    Public Function AdressenGruppeLesen(strCode As String) As String
        Dim strSQL As String
        Dim strrtn As String = "........................................"

        If strCode.Trim.Length > 0 Then
            Dim myConnection As New SqlConnection()
            Dim myCommand As New SqlCommand()

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                If strCode.Trim.Length > 0 Then
                    strSQL = "SELECT Suchschluessel,AdressenGruppen from mAdressen where FirmaId = " & gFirma
                    strSQL = strSQL & " AND Suchschluessel = @Suchschluessel"

                    myCommand.Connection = myConnection
                    myCommand.CommandText = strSQL
                    myCommand.Parameters.AddWithValue("@Suchschluessel", strCode)
                    Dim myReader As SqlDataReader = myCommand.ExecuteReader()

                    While myReader.Read()
                        If Not myReader.IsDBNull(1) Then
                            strrtn = myReader.GetString(1)
                        End If
                    End While
                    myReader.Close()
                End If

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            myConnection.Close()
        End If

        Return strrtn
    End Function

    ''' <summary>
    ''' Returns the ProjekteCode for a project number in gFirma, or "" for a blank or unknown
    ''' number. If several projects share the number, the code from the last row read is returned.
    ''' </summary>
    Public Function ProjekteCodeLesen(strNummer As String) As String
        Dim strSQL As String
        Dim strRTn As String = ""

        If strNummer.Trim.Length > 0 Then
            Dim myConnection As New SqlConnection()
            Dim myCommand As New SqlCommand()

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                If strNummer.Trim.Length > 0 Then
                    strSQL = "SELECT ProjekteCode,ProjekteNummer from mProjekte where FirmaId = " & gFirma
                    strSQL = strSQL & " AND ProjekteNummer = @ProjekteNummer"

                    myCommand.Connection = myConnection
                    myCommand.CommandText = strSQL
                    myCommand.Parameters.AddWithValue("@ProjekteNummer", strNummer)
                    Dim myReader As SqlDataReader = myCommand.ExecuteReader()

                    While myReader.Read()
                        If Not myReader.IsDBNull(0) Then
                            strRTn = myReader.GetString(0)
                        End If
                    End While
                    myReader.Close()
                End If

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            myConnection.Close()
        End If

        Return strRTn
    End Function
End Module
