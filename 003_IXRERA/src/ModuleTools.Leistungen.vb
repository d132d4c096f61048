' Lookup helpers that read single values from the service (mLeistungen), VAT (dMWST), currency
' (mWaehrung), service-group and address tables, plus one helper that works on an in-memory
' DataSet. Each database function opens its own SqlConnection from myConnectionString, runs one
' SELECT and walks the reader. Where a loop has no early exit, each row overwrites the result, so
' the last row read wins. When nothing matches, the function returns the value it was initialized
' with (0, empty string, 1 or a preset date). Most queries are limited to the current company
' through the global gFirma, which must be set before any call. Errors raised inside a Try are
' shown with MsgBox and not rethrown. AdressenLesen is the one function that builds on others
' here: it calls AdressenZusatz2Lesen and LandLesen to assemble a multi-line postal address.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinEditors
Imports GemBox.Document
Imports System.Drawing.Printing
Imports System.Management
Imports System.Text
Imports System.Data.SqlClient, System.Net.Mail
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit

Partial Module ModuleTools


#Region "Leistungen"
    ''' <summary>
    ''' Returns the Faktor of the service with this LeistungenCode in company gFirma. It returns 0
    ''' when the code is not positive, no row matches, the column is NULL or the read fails.
    ''' GetDouble needs a SQL float column; any other column type raises a cast error, which goes to
    ''' the MsgBox and leaves 0.
    ''' </summary>
    Public Function LeistungenFaktorLesen(intLeistungenCode As Integer) As Double
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        Dim dblRetFaktor As Double = 0

        ' A code of 0 or less skips the database entirely, so no connection is opened for an empty
        ' selection.
        If intLeistungenCode > 0 Then
            ' LeistungenId only fills ordinal 0; the value that is used is read at ordinal 1.
            strCmd = "SELECT LeistungenId,Faktor from mLeistungen where FirmaId = " & gFirma
            strCmd = strCmd & " AND LeistungenCode = " & intLeistungenCode
            mCon.ConnectionString = myConnectionString
            mCon.Open()
            Try
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                mReader = mCmd.ExecuteReader
                ' If several rows match, each non-NULL Faktor replaces the previous one. A NULL in
                ' a later row keeps the earlier value.
                Do While mReader.Read
                    If mReader.IsDBNull(1) = False Then
                        dblRetFaktor = mReader.GetDouble(1)
                    End If
                Loop
                mReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            mCon.Close()
        End If
        Return dblRetFaktor
    End Function
    ''' <summary>
    ''' Reads VonDatumSatz2 of the dMWST row whose MWSTCode is 3. There is no FirmaId filter, so if
    ''' rows for several companies exist, the last non-NULL date read is returned.
    ''' </summary>
    Public Function LesenDatumSatz2(intSatz As Integer) As Date
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        ' Fallback returned when no row matches, every value is NULL or the read fails.
        Dim dtmRetVDatum As Date = "01.01.2018"

        strCmd = "SELECT VonDatumSatz2 from dMWST where MWSTCode = 3"

        mCon.ConnectionString = myConnectionString
        mCon.Open()
        Try
            mCmd.Connection = mCon
            mCmd.CommandText = strCmd
            mReader = mCmd.ExecuteReader
            Do While mReader.Read
                If mReader.IsDBNull(0) = False Then
                    dtmRetVDatum = mReader.GetDateTime(0)
                End If
            Loop
            mReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        mCon.Close()

        Return dtmRetVDatum
    End Function

    ''' <summary>
    ''' Same pattern as LeistungenFaktorLesen, but returns the MWSTId that joins a service to its
    ''' dMWST row (see LesenJahrMWST1). A result of 0 means not found, not set, or the code was not
    ''' positive.
    ''' </summary>
    Public Function LeistungenMWSTIdLesen(intLeistungenCode As Integer) As Integer
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        Dim intRetId As Integer = 0

        If intLeistungenCode > 0 Then
            strCmd = "SELECT LeistungenId,MWSTId from mLeistungen where FirmaId = " & gFirma
            strCmd = strCmd & " AND LeistungenCode = " & intLeistungenCode
            mCon.ConnectionString = myConnectionString
            mCon.Open()
            Try
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                mReader = mCmd.ExecuteReader
                Do While mReader.Read
                    If mReader.IsDBNull(1) = False Then
                        intRetId = mReader.GetInt32(1)
                    End If
                Loop
                mReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            mCon.Close()
        End If
        Return intRetId
    End Function
    ''' <summary>
    ''' Returns the Einheit text of the service, or an empty string under the same conditions that
    ''' make LeistungenFaktorLesen return 0.
    ''' </summary>
    Public Function LeistungenEinheitLesen(intLeistungenCode As Integer) As String
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        Dim strRetEinheit As String = ""

        If intLeistungenCode > 0 Then
            strCmd = "SELECT LeistungenId,Einheit from mLeistungen where FirmaId = " & gFirma
            strCmd = strCmd & " AND LeistungenCode = " & intLeistungenCode
            mCon.ConnectionString = myConnectionString
            mCon.Open()
            Try
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                mReader = mCmd.ExecuteReader
                Do While mReader.Read
                    If mReader.IsDBNull(1) = False Then
                        strRetEinheit = mReader.GetString(1)
                    End If
                Loop
                mReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            mCon.Close()
        End If
        Return strRetEinheit
    End Function

    ''' <summary>
    ''' The SELECT holds only Gruppe, so the value is read at ordinal 0 rather than 1 as in the
    ''' neighbouring lookups. An empty string means no group, no match or a non-positive code.
    ''' </summary>
    Public Function LeistungenGruppeLesen(intLstCode As Integer) As String
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        Dim strRet As String = ""

        If intLstCode > 0 Then
            strCmd = "SELECT Gruppe from mLeistungen where FirmaId = " & gFirma
            strCmd = strCmd & " AND LeistungenCode = " & intLstCode
            mCon.ConnectionString = myConnectionString
            mCon.Open()
            Try
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                mReader = mCmd.ExecuteReader
                Do While mReader.Read
                    If mReader.IsDBNull(0) = False Then
                        strRet = mReader.GetString(0)
                    End If
                Loop
                mReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            mCon.Close()
            mCmd.Dispose()
        End If
        Return strRet
    End Function
    ''' <summary>
    ''' Works in two modes. A non-blank code returns the MWSTId of that MWSTCode in the company, and
    ''' the last match wins. A blank code returns the first MWSTId the server delivers for the
    ''' company; with no ORDER BY, which row comes first is not fixed. The connection is opened
    ''' before the check, so both modes query.
    ''' </summary>
    Public Function MWSTIdLesen(ByVal strMWSTCode As String) As Integer
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        Dim intRetId As Integer = 0

        mCon.ConnectionString = myConnectionString
        mCon.Open()
        Try
            ' A Nothing code throws here inside the Try, so it is reported by MsgBox and 0 is
            ' returned.
            If strMWSTCode.Trim.Length > 0 Then
                strCmd = "SELECT MWSTId from dMWST where FirmaId = " & gFirma
                ' The code is passed as a parameter, so its text is never part of the SQL string.
                strCmd = strCmd & " AND MWSTCode = @MWSTCode"
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                mCmd.Parameters.AddWithValue("@MWSTCode", strMWSTCode)
                mReader = mCmd.ExecuteReader
                Do While mReader.Read
                    intRetId = mReader.GetInt32(0)
                Loop
            Else
                strCmd = "SELECT MWSTId from dMWST where FirmaId = " & gFirma
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                mReader = mCmd.ExecuteReader
                Do While mReader.Read
                    intRetId = mReader.GetInt32(0)
                    ' Exit Do stops after the first row, in contrast to the coded branch, where
                    ' the last row wins.
                    Exit Do
                Loop
            End If
            ' Both branches assign mReader, so a single Close serves either path.
            mReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        mCon.Close()
        Return intRetId
    End Function
    ''' <summary>
    ''' Returns the year of BisDatumSatz for the dMWST row joined to service intLstCode whose Satz
    ''' equals dblSatz. Only the first row with a non-NULL end date counts, and 0 comes back when
    ''' there is none. The rate is compared exactly as a Double parameter, so it must match the
    ''' stored value precisely. There is no FirmaId filter.
    ''' </summary>
    Public Function LesenJahrMWST1(intLstCode As Integer, dblSatz As Double) As Integer
        '1 MWST Schweiz ab 2018
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        ' Nothing for a DateTime is DateTime.MinValue, which is used below as the "nothing found
        ' yet" marker.
        Dim dtmDatum As DateTime = Nothing
        Dim intRetJahr As Integer = 0

        mCon.ConnectionString = myConnectionString
        mCon.Open()
        Try
            strCmd = "SELECT mLeistungen.LeistungenCode, dMWST.MWSTCode, dMWST.Satz, dMWST.VonDatumSatz, dMWST.BisDatumSatz FROM mLeistungen " &
                     "INNER JOIN dMWST ON mLeistungen.MWSTId = dMWST.MWSTId " &
                     "Where mLeistungen.LeistungenCode = " & intLstCode & " AND dMWST.Satz = @Satz"
            mCmd.Connection = mCon
            mCmd.CommandText = strCmd
            mCmd.Parameters.AddWithValue("@Satz", dblSatz)
            mReader = mCmd.ExecuteReader
            ' And (not AndAlso) evaluates both sides, so Read runs first on every test. Once a
            ' date is stored, the condition fails and the loop ends, so the first non-NULL end
            ' date wins. The reader still advances one extra row on that final test, which has no
            ' effect.
            Do While mReader.Read And dtmDatum = Nothing
                If mReader.IsDBNull(4) = False Then
                    dtmDatum = mReader.GetDateTime(4)
                End If
            Loop
            ' Still MinValue means no row supplied a date, so the year stays 0.
            If dtmDatum <> Nothing Then
                intRetJahr = dtmDatum.Year
            End If
            mReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        mCon.Close()
        Return intRetJahr
    End Function
    ''' <summary>
    ''' Counterpart for the second rate columns. It joins the same tables for intLstCode without a
    ''' rate condition and reads VonDatumSatz2 at ordinal 3, a start date, where LesenJahrMWST1
    ''' reads the end date at ordinal 4. The first non-NULL date decides the year, and 0 means none
    ''' was found.
    ''' </summary>
    Public Function LesenJahrMWST2(intLstCode As Integer, dblSatz As Double) As Integer
        '2 MWST Schweiz ab 2018
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        Dim dtmDatum As DateTime = Nothing
        Dim intRetJahr As Integer = 0

        dtmDatum = Nothing

        mCon.ConnectionString = myConnectionString
        mCon.Open()
        Try
            strCmd = "SELECT mLeistungen.LeistungenCode, dMWST.MWSTCode, dMWST.Satz2, dMWST.VonDatumSatz2, dMWST.BisDatumSatz2 FROM mLeistungen " &
                     "INNER JOIN dMWST ON mLeistungen.MWSTId = dMWST.MWSTId " &
                     "Where mLeistungen.LeistungenCode = " & intLstCode
            mCmd.Connection = mCon
            mCmd.CommandText = strCmd
            mReader = mCmd.ExecuteReader
            ' Same And loop as in LesenJahrMWST1: Read always runs, and the loop stops after the
            ' first stored date.
            Do While mReader.Read And dtmDatum = Nothing
                If mReader.IsDBNull(3) = False Then
                    dtmDatum = mReader.GetDateTime(3)
                End If
            Loop
            If dtmDatum <> Nothing Then
                intRetJahr = dtmDatum.Year
            End If
            mReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        mCon.Close()
        Return intRetJahr
    End Function
    ''' <summary>
    ''' Works on a DataSet already in memory, not on the database. It applies strfilter as the
    ''' RowFilter of the first table's DefaultView and returns LeistungenCode of the last row in
    ''' that view's current order. If no row passes, it returns 700000. Because DefaultView is
    ''' shared, the filter stays on the view and any control bound to it sees it afterwards.
    ''' </summary>
    Public Function lesenLetzterLstCode(ds As DataSet, strfilter As String) As Integer
        ' Returned unchanged when the filtered view is empty.
        Dim intRet As Integer = 700000
        Dim row As DataRow
        Dim i As Integer
        Dim dv As DataView
        dv = ds.Tables(0).DefaultView
        ' strfilter uses DataView filter syntax; an invalid expression throws here, and this
        ' function does not catch it.
        dv.RowFilter = strfilter
        If dv.Count > 0 Then
            For i = 0 To dv.Count - 1
                row = dv.Item(i).Row
                ' Each visible row overwrites intRet, so only the last one counts. The Object
                ' value is converted implicitly to Integer.
                intRet = row.Item("LeistungenCode")
            Next
        End If
        Return intRet
    End Function
#End Region

#Region "mWaehrung"
    ''' <summary>
    ''' Maps a currency Code to its WaehrungId in company gFirma, and the last match wins. A blank
    ''' code skips the database and returns 0. Here Open sits inside the Try and Close in Finally,
    ''' so a failed Open is also shown by MsgBox, and the connection is closed on every path.
    ''' </summary>
    Public Function WaehrungIdLesen(ByVal strCode As String) As Integer
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        Dim intRetWaehrungId As Integer = 0

        If strCode.Trim.Length > 0 Then
            Try
                mCon.ConnectionString = myConnectionString
                mCon.Open()
                strCmd = "SELECT WaehrungId,Code from mWaehrung where FirmaId = " & gFirma
                strCmd = strCmd & " AND Code = @Code"
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                mCmd.Parameters.AddWithValue("@Code", strCode)
                mReader = mCmd.ExecuteReader
                Do While mReader.Read
                    intRetWaehrungId = mReader.GetInt32(0)
                Loop
                mReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                mCon.Close()
            End Try
        End If
        Return intRetWaehrungId
    End Function
    ''' <summary>
    ''' Inverse of WaehrungIdLesen: returns the Code for a WaehrungId in company gFirma. It returns
    ''' an empty string for a non-positive id, no match, a NULL Code or an error.
    ''' </summary>
    Public Function WaehrungLesen(ByVal intWaehrungId As Integer) As String
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        Dim strRetWaehrung As String = ""

        mCon.ConnectionString = myConnectionString
        mCon.Open()
        Try
            ' The connection is already open at this point. With a non-positive id, no command
            ' runs and it is simply closed again below.
            If intWaehrungId > 0 Then
                strCmd = "SELECT WaehrungId,Code from mWaehrung where FirmaId = " & gFirma
                strCmd = strCmd & " AND WaehrungId = " & intWaehrungId
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                mReader = mCmd.ExecuteReader
                Do While mReader.Read
                    If mReader.IsDBNull(1) = False Then
                        strRetWaehrung = mReader.GetString(1)
                    End If
                Loop
                mReader.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        mCon.Close()
        mCmd.Dispose()
        Return strRetWaehrung
    End Function
    ''' <summary>
    ''' Returns the conversion Faktor of a currency Code in company gFirma. The default of 1 is a
    ''' neutral factor and is returned for a blank code, no match, a NULL Faktor or an error.
    ''' </summary>
    Public Function WaehrungFaktorLesen(ByVal strCode As String) As Double
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        Dim dblRetWaehrungFaktor As Double = 1

        mCon.ConnectionString = myConnectionString
        mCon.Open()
        Try
            If strCode.Trim.Length > 0 Then
                strCmd = "SELECT WaehrungId,Code,Faktor from mWaehrung where FirmaId = " & gFirma
                strCmd = strCmd & " AND Code = @Code"
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                mCmd.Parameters.AddWithValue("@Code", strCode)
                mReader = mCmd.ExecuteReader
                Do While mReader.Read
                    If mReader.IsDBNull(2) = False Then
                        ' GetDecimal requires a decimal-compatible SQL column type. CDbl then
                        ' converts the value to Double, which keeps about 15 to 17 significant
                        ' digits.
                        dblRetWaehrungFaktor = CDbl(mReader.GetDecimal(2))
                    End If
                Loop
                mReader.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        mCon.Close()
        Return dblRetWaehrungFaktor
    End Function
#End Region

#Region "mLstGruppen"
    ''' <summary>
    ''' Finds the LeistungenGruppenId for a group Bezeichnung. There is no FirmaId filter, so the
    ''' name is matched across all companies and the last row read wins. A blank name returns 0
    ''' without a query.
    ''' </summary>
    Public Function LstGruppenIdLesen(ByVal strBez As String) As Integer
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        Dim intRetId As Integer = 0

        If strBez.Trim.Length > 0 Then
            Try
                mCon.ConnectionString = myConnectionString
                mCon.Open()
                strCmd = "SELECT LeistungenGruppenId,Bezeichnung from mLeistungenGruppen where "
                strCmd = strCmd & " Bezeichnung = @Bezeichnung"
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                mCmd.Parameters.AddWithValue("@Bezeichnung", strBez)
                mReader = mCmd.ExecuteReader
                Do While mReader.Read
                    ' GetValue returns an Object that is converted implicitly to Integer; a NULL
                    ' id would raise a conversion error and end in the MsgBox.
                    intRetId = mReader.GetValue(0)
                Loop
                mReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                mCon.Close()
            End Try
        End If
        Return intRetId
    End Function
    ''' <summary>
    ''' Inverse of LstGruppenIdLesen: returns the Bezeichnung of a group id, not limited to a
    ''' company. It returns an empty string for a non-positive id, no match or NULL.
    ''' </summary>
    Public Function LstGruppenLesen(ByVal intLstGruppenId As Integer) As String
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        Dim strRet As String = ""

        mCon.ConnectionString = myConnectionString
        mCon.Open()
        Try
            If intLstGruppenId > 0 Then
                strCmd = "SELECT LeistungenGruppenId,Bezeichnung from mLeistungenGruppen where "
                strCmd = strCmd & " LeistungenGruppenId = " & intLstGruppenId
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                mReader = mCmd.ExecuteReader
                Do While mReader.Read
                    If mReader.IsDBNull(1) = False Then
                        strRet = mReader.GetString(1)
                    End If
                Loop
                mReader.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        mCon.Close()
        mCmd.Dispose()
        Return strRet
    End Function
#End Region

#Region "mAdressen"
    ''' <summary>
    ''' Same two modes as MWSTIdLesen, here for addresses. A non-blank search key (Suchschluessel)
    ''' returns the matching AdressenId in company gFirma, and the last match wins. A blank key
    ''' returns the first AdressenId the server delivers for the company.
    ''' </summary>
    Public Function AdressenIdLesen(ByVal strCode As String) As Integer
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        Dim intRetId As Integer = 0

        mCon.ConnectionString = myConnectionString
        mCon.Open()
        Try
            If strCode.Trim.Length > 0 Then
                strCmd = "SELECT AdressenId from mAdressen where FirmaId = " & gFirma
                strCmd = strCmd & " AND Suchschluessel = @Suchschluessel"
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                mCmd.Parameters.AddWithValue("@Suchschluessel", strCode)
                mReader = mCmd.ExecuteReader
                Do While mReader.Read
                    intRetId = mReader.GetInt32(0)
                Loop
            Else
                strCmd = "SELECT AdressenId from mAdressen where FirmaId = " & gFirma
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                mReader = mCmd.ExecuteReader
                Do While mReader.Read
                    intRetId = mReader.GetInt32(0)
                    ' Only the first row is taken in the blank-key mode.
                    Exit Do
                Loop
            End If
            mReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        mCon.Close()
        Return intRetId
    End Function

    ''' <summary>
    ''' Returns the Geburtstag of the address with this search key as text, with no company filter.
    ''' The value from GetValue is converted implicitly to String, so a date value comes out in the
    ''' current culture's format. A blank key returns an empty string without a query.
    ''' </summary>
    Public Function AdresseGebDatlesen(ByVal strSuche As String) As String
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        Dim strRet As String = ""

        If strSuche.Trim.Length > 0 Then
            mCon.ConnectionString = myConnectionString
            mCon.Open()
            Try
                strCmd = "SELECT Geburtstag from mAdressen where "
                strCmd = strCmd & " Suchschluessel = @Suchschluessel"
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                mCmd.Parameters.AddWithValue("@Suchschluessel", strSuche)
                mReader = mCmd.ExecuteReader
                Do While mReader.Read
                    If mReader.IsDBNull(0) = False Then
                        strRet = mReader.GetValue(0)
                    End If
                Loop
                mReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            mCon.Close()
        End If
        Return strRet
    End Function
    ''' <summary>
    ''' Returns the integer stored in AdresseSTE, read at ordinal 1, for the address with this
    ''' search key in company gFirma; it does not return AdressenId. The result is 0 for a blank
    ''' key, no match, a NULL value or an error.
    ''' </summary>
    Public Function AdressenIdTAXLesen(ByVal strCode As String) As Integer
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        Dim intRetId As Integer = 0

        mCon.ConnectionString = myConnectionString
        mCon.Open()
        Try
            If strCode.Trim.Length > 0 Then
                strCmd = "SELECT AdressenId, AdresseSTE from mAdressen where FirmaId = " & gFirma
                strCmd = strCmd & " AND Suchschluessel = @Suchschluessel"
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                mCmd.Parameters.AddWithValue("@Suchschluessel", strCode)
                mReader = mCmd.ExecuteReader
                Do While mReader.Read
                    If mReader.IsDBNull(1) = False Then
                        intRetId = mReader.GetInt32(1)
                    End If
                Loop
                mReader.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        mCon.Close()
        Return intRetId
    End Function
    ''' <summary>
    ''' Builds a multi-line address block for intAdrId in company gFirma, in this order: name,
    ''' optional second person (bolSte), Zusatz1, Zusatz2 or a contact person (bolRech), street,
    ''' Postfach, "PLZ Ort", country, and optional phone and e-mail lines (bolTelefon). Anrede is
    ''' then placed on top unless bolSte is set. The result is an empty string when the id is not
    ''' positive or no row matches.
    ''' </summary>
    Public Function AdressenLesen(intAdrId As Integer, bolTelefon As Boolean, Optional bolSte As Boolean = False, Optional bolRech As Boolean = False) As String
        Dim strRetAdresse As String = ""
        Dim strCmd, strTel As String
        Dim strLand As String = ""
        Dim intSprache As Integer = 0
        Dim bolFrau As Boolean = False
        Dim strFrau As String = ""
        Dim strZusatz2 As String = ""
        strRetAdresse = ""

        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim mReader As SqlClient.SqlDataReader

        mCon.ConnectionString = myConnectionString
        mCon.Open()
        Try
            If intAdrId > 0 Then
                ' With bolRech, the name of the contact person with Code "R" is fetched first and
                ' later replaces the Zusatz2 text. AdressenZusatz2Lesen opens a second connection
                ' while mCon is already open.
                If bolRech = True Then
                    strZusatz2 = AdressenZusatz2Lesen(intAdrId, "R")
                End If
                strCmd = "SELECT Name, VorName, Zusatz1, Zusatz2, Strasse, Postfach, PLZ, Ort, AdressenId, Anrede, Tel1B, Tel1, Tel2B, Tel2, EMail1, Land, FrauName, FrauVorname, FrauVerwenden, Anrede, SpracheId from mAdressen"
                strCmd = strCmd & " where FirmaId = " & gFirma
                strCmd = strCmd & " AND AdressenId = " & intAdrId
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                mReader = mCmd.ExecuteReader
                Do While mReader.Read
                    ' With bolSte, a second-person line is built when FrauVerwenden is "1". It
                    ' uses FrauName, or the main Name if FrauName is empty or NULL, prefixed by
                    ' FrauVorname. Example: FrauName empty, Name "B", FrauVorname "A" gives "A B".
                    If bolSte = True Then
                        If mReader.IsDBNull(18) = False Then
                            If mReader.GetString(18).Trim = "1" Then
                                bolFrau = True
                            End If
                        End If
                        If bolFrau = True Then
                            strFrau = ""
                            If mReader.IsDBNull(16) = False Then
                                If mReader.GetString(16).Trim.Length > 0 Then
                                    strFrau = mReader.GetString(16).Trim
                                End If
                            End If
                            If strFrau.Trim.Length = 0 Then
                                If mReader.IsDBNull(0) = False Then
                                    strFrau = mReader.GetString(0).Trim
                                End If
                            End If
                            If mReader.IsDBNull(17) = False Then
                                If mReader.GetString(17).Trim.Length > 0 Then
                                    strFrau = mReader.GetString(17).Trim & " " & strFrau
                                End If
                            End If
                        Else
                            strFrau = ""
                        End If
                    End If
                    ' Name line: VorName, a space, then Name. If one of the two is NULL, only the
                    ' other is used; an empty VorName leaves just Name. Both NULL leaves an empty
                    ' string.
                    If mReader.IsDBNull(1) = True Then
                        If mReader.IsDBNull(0) = False Then
                            strRetAdresse = mReader.GetString(0).Trim
                        End If
                    ElseIf mReader.IsDBNull(0) Then
                        strRetAdresse = mReader.GetString(1).Trim
                    Else
                        If mReader.GetString(1).Trim.Length > 0 Then
                            strRetAdresse = mReader.GetString(1) & " " & mReader.GetString(0)
                        Else
                            strRetAdresse = mReader.GetString(0)
                        End If
                    End If
                    If strFrau.Trim.Length > 0 Then
                        strRetAdresse = strRetAdresse & vbNewLine & strFrau
                    End If
                    If mReader.IsDBNull(2) = False Then
                        If mReader.GetString(2).Trim.Length > 0 Then
                            strRetAdresse = strRetAdresse & vbNewLine & mReader.GetString(2)
                        End If
                    End If
                    ' The Zusatz2 slot is only filled when the Zusatz2 column is not NULL. In that
                    ' case the bolRech contact name, if present, takes precedence over the column
                    ' text.
                    If mReader.IsDBNull(3) = False Then
                        If strZusatz2.Trim.Length > 0 Then
                            strRetAdresse = strRetAdresse & vbNewLine & strZusatz2
                        ElseIf mReader.GetString(3).Trim.Length > 0 Then
                            strRetAdresse = strRetAdresse & vbNewLine & mReader.GetString(3)
                        End If
                    End If
                    If mReader.IsDBNull(4) = False Then
                        If mReader.GetString(4).Trim.Length > 0 Then
                            strRetAdresse = strRetAdresse & vbNewLine & mReader.GetString(4)
                        End If
                    End If
                    If mReader.IsDBNull(5) = False Then
                        If mReader.GetString(5).Trim.Length > 0 Then
                            strRetAdresse = strRetAdresse & vbNewLine & mReader.GetString(5)
                        End If
                    End If
                    ' PLZ and Ort share one line. strLand is assigned only further down, so on the
                    ' first row it adds nothing here, and PLZ "1234" with Ort "X" gives "1234 X".
                    ' An empty PLZ still starts a new line for Ort. A NULL PLZ adds no line break,
                    ' so Ort follows the previous text directly.
                    If mReader.IsDBNull(6) = False Then
                        If mReader.GetString(6).Trim.Length > 0 Then
                            strRetAdresse = strRetAdresse & vbNewLine & strLand & mReader.GetString(6) & " "
                        Else
                            strRetAdresse = strRetAdresse & vbNewLine
                        End If
                    End If
                    If mReader.IsDBNull(7) = False Then
                        strRetAdresse = strRetAdresse & mReader.GetString(7)
                    End If
                    ' SpracheId is read before the country because LandLesen receives it together
                    ' with the Land code. A NULL SpracheId is passed as 0.
                    If mReader.IsDBNull(20) = False Then
                        intSprache = mReader.GetInt32(20)
                    End If
                    If mReader.IsDBNull(15) = False Then
                        If mReader.GetString(15).Trim.Length > 0 Then
                            strLand = mReader.GetString(15)
                            strLand = LandLesen(strLand, intSprache)
                            ' A blank result from LandLesen adds no country line.
                            If strLand.Trim.Length > 0 Then
                                strRetAdresse = strRetAdresse & vbNewLine & strLand
                            End If
                        End If
                    End If
                    ' Anrede is prepended as a first line only when bolSte is False, so with
                    ' bolSte the block starts with the name.
                    If bolSte = False Then
                        If mReader.IsDBNull(9) = False Then
                            If mReader.GetString(9).Trim.Length > 0 Then
                                strRetAdresse = mReader.GetString(9) & vbNewLine & strRetAdresse
                            End If
                        End If
                    End If
                    ' Tel1 goes on a new line, prefixed by Tel1B. Tel2 follows on the same line
                    ' after " / ", prefixed by Tel2B, and EMail1 goes on its own line. A prefix
                    ' without its number is dropped. Example: Tel1B "P", Tel1 "111", Tel2 "222"
                    ' gives "P 111 / 222". If Tel1 is empty, " / 222" is appended to the previous
                    ' line.
                    If bolTelefon = True Then
                        strTel = ""
                        If mReader.IsDBNull(10) = False Then
                            If mReader.GetString(10).Trim.Length > 0 Then
                                strTel = mReader.GetString(10) & " "
                            End If
                        End If
                        If mReader.IsDBNull(11) = False Then
                            If mReader.GetString(11).Trim.Length > 0 Then
                                strRetAdresse = strRetAdresse & vbNewLine & strTel & mReader.GetString(11)
                            End If
                        End If
                        strTel = ""
                        If mReader.IsDBNull(12) = False Then
                            If mReader.GetString(12).Trim.Length > 0 Then
                                strTel = mReader.GetString(12) & " "      'Tel 2B
                            End If
                        End If
                        If mReader.IsDBNull(13) = False Then
                            If mReader.GetString(13).Trim.Length > 0 Then
                                strRetAdresse = strRetAdresse & " / " & strTel & mReader.GetString(13)  'Tel 2
                            End If
                        End If
                        If mReader.IsDBNull(14) = False Then
                            If mReader.GetString(14).Trim.Length > 0 Then
                                strRetAdresse = strRetAdresse & vbNewLine & mReader.GetString(14)
                            End If
                        End If
                    End If
                Loop
                mCmd.Dispose()
                mReader.Close()
            End If
        Catch ex As Exception
            ' On any error inside the Try, a critical message box is shown and the function
            ' returns the text built up to that point.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        mCon.Close()
        Return strRetAdresse
    End Function

    ''' <summary>
    ''' Returns the trimmed Name from mAdressenAnsprechpersonen for the given address and Code; if
    ''' several match, the last one wins. It returns an empty string for a non-positive id, no
    ''' match, a NULL name or an error.
    ''' </summary>
    Public Function AdressenZusatz2Lesen(ByVal intAdrId As Integer, ByVal strCode As String) As String
        Dim mCon As New SqlClient.SqlConnection
        Dim mCmd As New SqlClient.SqlCommand
        Dim strCmd As String
        Dim mReader As SqlClient.SqlDataReader
        Dim strRet As String = ""

        mCon.ConnectionString = myConnectionString
        mCon.Open()
        Try
            If intAdrId > 0 Then
                strCmd = "SELECT Name, Code FROM mAdressenAnsprechpersonen where "
                strCmd = strCmd & "AdressenId = " & intAdrId
                strCmd = strCmd & " AND Code = @Code"
                mCmd.Connection = mCon
                mCmd.CommandText = strCmd
                ' If(strCode, "") sends an empty string instead of Nothing; AddWithValue with
                ' Nothing would leave the parameter without a value, and the query would fail.
                mCmd.Parameters.AddWithValue("@Code", If(strCode, ""))
                mReader = mCmd.ExecuteReader
                ' With no rows, the loop is skipped and the empty default is returned.
                If mReader.HasRows Then
                    Do While mReader.Read
                        If mReader.IsDBNull(0) = False Then
                            strRet = mReader.GetString(0).Trim
                        End If
                    Loop
                    mCmd.Dispose()
                    mReader.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        mCon.Close()
        Return strRet
    End Function


#End Region
End Module
