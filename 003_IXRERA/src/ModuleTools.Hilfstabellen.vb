' Helper routines shared across the program. Most of them open their own SqlConnection from
' myConnectionString, run one query or update against a master or lookup table, close the
' connection and return a single value. When nothing matches or the query fails, they fall back to
' 0, an empty string or False, and errors are shown with MsgBox rather than rethrown. The
' remaining routines work without the database: they build fixed-digit date strings and
' ¦-terminated fields, set the Windows default printer through WMI, release a Crystal Reports
' viewer, and turn amounts into effective percentages over graduated brackets.
Imports System.Data.SqlClient
Partial Module ModuleTools

#Region "Hilfstabellen"
    ''' <summary>
    ''' Writes the given id into FAdressenId of one mAdressen row and stamps UpdatedBy with gUserId
    ''' and UpdatedDate with the current time. It returns False only if the command throws, and the
    ''' user has already seen a message by then. The connection is opened before the Try, so a
    ''' failure to open reaches the caller as an exception.
    ''' </summary>
    Public Function SchreibenAdressenIdSage(ByVal intAdrId As Integer, ByVal strAdrSesamId As String) As Boolean
        Dim SqlCnT As New SqlConnection
        Dim strSql As String
        Dim sqlCmd As New SqlCommand
        ' The implicit Date-to-String conversion formats the timestamp with the current culture
        ' before it is embedded in the SQL text.
        Dim dateupdated As String = Date.Now
        Dim bolOK As Boolean = True
        SqlCnT.ConnectionString = myConnectionString
        SqlCnT.Open()


        strSql = "UPDATE mAdressen Set FAdressenId = @FAdressenId, UpdatedBy = " & gUserId & ", UpdatedDate = '" & _
            dateupdated & "' Where AdressenId = " & intAdrId

        Try
            sqlCmd.Connection = SqlCnT
            sqlCmd.CommandText = strSql
            ' If(x, "") turns a Nothing id into an empty string, so the column receives "" rather
            ' than NULL.
            sqlCmd.Parameters.AddWithValue("@FAdressenId", If(strAdrSesamId, ""))
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        Catch ex As Exception
            MsgBox("Fehler beim Schreiben der Sage 50 AdressenId in der Adresse! " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            bolOK = False
        End Try
        ' Runs on both the success and the error path, so the command is released and the
        ' connection closed whatever happened inside the Try.
        sqlCmd.Dispose()
        SqlCnT.Close()
        Return bolOK
    End Function

    ''' <summary>
    ''' Stores the personal account id and a numeric ledger account on one mProjekte row, with the
    ''' same audit stamp as SchreibenAdressenIdSage. A ledger account that CInt rejects falls back
    ''' to 1100: "3200" stores 3200, while "" or "abc" store 1100.
    ''' </summary>
    Public Function SchreibenPKIdsesam(ByVal intProId As Integer, ByVal intPKId As Integer, ByVal strFibuKontoDebi As String) As Boolean
        Dim SqlCnT As New SqlConnection
        Dim strSql As String
        Dim sqlCmd As New SqlCommand
        Dim dateupdated As String = Date.Now
        Dim bolOK As Boolean = True
        Dim intKonto As Integer
        Try
            intKonto = CInt(strFibuKontoDebi)
        Catch ex As Exception
            intKonto = 1100
        End Try

        SqlCnT.ConnectionString = myConnectionString
        SqlCnT.Open()


        strSql = "UPDATE mProjekte Set PersonenKonto = '" & intPKId & "', FibuKonto = " & intKonto & _
            ",  UpdatedBy = " & gUserId & ", UpdatedDate = '" & _
            dateupdated & "' Where ProjekteId = " & intProId

        Try
            sqlCmd.Connection = SqlCnT
            sqlCmd.CommandText = strSql
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        Catch ex As Exception
            MsgBox("Fehler beim Schreiben des PKs in die Projektdefinition! " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            bolOK = False
        End Try
        sqlCmd.Dispose()
        SqlCnT.Close()
        Return bolOK
    End Function

    ''' <summary>
    ''' Returns one amount of invoice intFakNr, looking only at rows whose FakturenArt is 1 or 2. It
    ''' returns FakturenBetragFW when strFW equals "FW" and FakturenBetrag otherwise. The result is
    ''' 0 when the number is not positive, when no row has a non-NULL value in the chosen column, or
    ''' when the query fails.
    ''' </summary>
    Public Function LesenBetragFaktura(ByVal intFakNr As Integer, ByVal strFW As String) As Double
        Dim strSql As String
        Dim dblWert As Double = 0
        Dim dblFW As Double = 0
        If intFakNr > 0 Then
            Dim SqlCnT As New SqlConnection
            Dim cmd As New SqlCommand
            Dim cmd2 As New SqlCommand
            Dim dr As SqlDataReader

            strSql = "SELECT mRechnung.FakturenNummer, mRechnung.FakturenBetrag, mRechnung.FakturenBetragFW "
            strSql += " FROM mRechnung Where "
            strSql += " mRechnung.FakturenNummer = " & intFakNr
            strSql += " AND (mRechnung.FakturenArt = 1 or mRechnung.FakturenArt=2)" 'Abschlagsrechnungen oder Schlussrechnungen!

            SqlCnT.ConnectionString = myConnectionString
            SqlCnT.Open()

            Try
                cmd.Connection = SqlCnT
                cmd.CommandText = strSql
                dr = cmd.ExecuteReader
                While dr.Read()
                    If strFW = "FW" Then
                        ' Continue While moves on to the next row, so a NULL amount on one row
                        ' does not hide a value on a later row; the first non-NULL value ends the
                        ' loop.
                        If dr.IsDBNull(2) = True Then Continue While
                        ' GetDouble requires a SQL float column; any other type throws, the Catch
                        ' shows the message, and the amount stays 0.
                        dblFW = dr.GetDouble(2)
                        Exit While
                    Else
                        If dr.IsDBNull(1) = True Then Continue While
                        dblWert = dr.GetDouble(1)
                        Exit While
                    End If
                End While
                dr.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            SqlCnT.Close()
        End If
        ' The choice is repeated outside the If so that the correct variable, still 0, is returned
        ' even when the query was skipped.
        If strFW = "FW" Then
            LesenBetragFaktura = dblFW
        Else
            LesenBetragFaktura = dblWert
        End If
    End Function

    ''' <summary>
    ''' Walks the Win32_Printer WMI instances and invokes SetDefaultPrinter on the first one whose
    ''' name equals PrinterName. It returns True as soon as the method has been invoked, without
    ''' reading the WMI return value, and False when no name matched.
    ''' </summary>
    Public Function SetDefaultPrinter(ByVal PrinterName As String) As Boolean

        Dim foundPrinter As Boolean = False
        Dim search As _
           New System.Management.ManagementObjectSearcher("Select * from Win32_Printer")
        Dim info As _
           System.Management.ManagementObjectCollection = search.Get()
        Dim printer As System.Management.ManagementObject
        For Each printer In info

            If printer.Item("name").ToString() = PrinterName Then

                'Call the SetDefaultPrinter method
                printer.InvokeMethod("SetDefaultPrinter", Nothing)
                foundPrinter = True
                Exit For
            End If
        Next
        Return foundPrinter
    End Function

    ''' <summary>
    ''' Releases a report window's viewer and the report that it shows; the report windows call
    ''' this when they close.
    ''' </summary>
    Public Sub AuswertungFreigeben(ByVal viewer As CrystalDecisions.Windows.Forms.CrystalReportViewer)
        ' ReportSource is read before the viewer is disposed so the document can still be closed
        ' afterwards; TryCast yields Nothing when the source is not a ReportDocument, and then
        ' only the viewer is released.
        Dim rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument = TryCast(viewer.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
        viewer.Dispose()
        If rpt IsNot Nothing Then
            rpt.Close()
            rpt.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Returns the FunktionenId stored for the label strBez and checks that the label belongs to
    ''' window strFenster. An empty label, or a label with no row, gives 0. A label that is
    ''' registered for a different window triggers a warning and returns 999999, so callers can tell
    ''' a clash apart from "not found". With several rows, the last one read wins. Example: a label
    ''' stored for window "A" and requested from window "B" gives 999999; requested from "A", it
    ''' gives the stored id.
    ''' </summary>
    Public Function FunktionenIdLesen(ByVal strBez As String, ByVal strFenster As String) As Integer
        Dim strSql As String
        Dim intWert As Integer = 0
        Dim strFensterT As String = ""
        If strBez.Length > 0 Then
            Dim SqlCnT As New SqlConnection
            Dim cmd As New SqlCommand
            Dim dr As SqlDataReader

            strSql = "SELECT FunktionenId, Fenster from mFunktionen where  Bezeichnung = @Bezeichnung"

            SqlCnT.ConnectionString = myConnectionString
            SqlCnT.Open()

            Try
                cmd.Connection = SqlCnT
                cmd.CommandText = strSql
                cmd.Parameters.AddWithValue("@Bezeichnung", strBez)
                dr = cmd.ExecuteReader
                While dr.Read()
                    intWert = dr.GetInt32(0)
                    ' A NULL Fenster makes GetString throw after intWert is already set;
                    ' strFensterT then stays empty, so the clash check below is skipped and the id
                    ' is returned.
                    strFensterT = dr.GetString(1)
                End While
                dr.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Lesen der Funktion: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
            End Try
            SqlCnT.Close()
            ' An empty strFensterT means no row was read, so only a real row with another window
            ' counts as a clash.
            If strFenster <> strFensterT And strFensterT <> "" Then
                MsgBox("Bezeichnung für eine andere Funktion bereits vergeben!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                intWert = 999999
            End If
        End If
        Return intWert
    End Function

    ''' <summary>
    ''' Reverse of FunktionenIdLesen: returns the Bezeichnung stored for window strFenster and the
    ''' given Text. The result is an empty string when strText is empty, nothing matches or the
    ''' query fails; with several matches, the last row read wins.
    ''' </summary>
    Public Function FunktionenBezLesen(ByVal strText As String, ByVal strFenster As String) As String
        Dim strSql As String
        Dim strWert As String = ""
        If strText.Length > 0 Then
            Dim SqlCnT As New SqlConnection
            Dim cmd As New SqlCommand
            Dim dr As SqlDataReader

            strSql = "SELECT Bezeichnung from mFunktionen where Fenster=@Fenster"
            strSql = strSql & " AND Text = @Text"

            SqlCnT.ConnectionString = myConnectionString
            SqlCnT.Open()

            Try
                cmd.Connection = SqlCnT
                cmd.CommandText = strSql
                ' A Nothing window is matched as the empty string rather than as NULL.
                cmd.Parameters.AddWithValue("@Fenster", If(strFenster, ""))
                cmd.Parameters.AddWithValue("@Text", strText)
                dr = cmd.ExecuteReader
                While dr.Read()
                    strWert = dr.GetString(0)
                End While
                dr.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Lesen der Funktion: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
            End Try
            SqlCnT.Close()
        End If
        Return strWert
    End Function

    ''' <summary>
    ''' Builds a SqlDataAdapter over mAdressen on the caller's connection; nothing runs here, and
    ''' the commands execute only when the caller calls Fill or Update. The select reads three
    ''' columns, but insert and update write only AdressenID and Suchschluessel, so FirmaId is read
    ''' and never written back.
    ''' </summary>
    Public Function CreateSqlDataAdapterAdressen(ByVal connection As SqlConnection) As SqlDataAdapter
        Dim dataAdapter As SqlDataAdapter = New SqlDataAdapter()

        ' AddWithKey makes Fill load the primary key as well, so filled rows can be found by key
        ' and merged on a later Fill instead of being appended.
        dataAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey

        ' Erstellen Sie einen SqlCommand und setzen Sie dessen Eigenschaften.
        dataAdapter.SelectCommand = New SqlCommand( _
            "SELECT AdressenID, Suchschluessel, FirmaId FROM mAdressen", _
            connection)

        ' Erstellen Sie einen SqlCommand und setzen Sie dessen Eigenschaften.
        dataAdapter.InsertCommand = New SqlCommand( _
            "INSERT INTO mAdressen (AdressenID, Suchschluessel) " & _
            "VALUES (@AdressenID, @Suchschluessel)", connection)

        With dataAdapter.InsertCommand.Parameters
            ' Each parameter is tied to a DataTable column by its source column name, so Update
            ' takes the value from the row being written; size 0 lets the provider use the int
            ' size.
            .Add("@AdressenID", SqlDbType.Int, 0, _
                "AdressenID")
            .Add("@Suchschluessel", SqlDbType.VarChar, 50, _
                "Suchschluessel")

        End With

        ' Erstellen Sie einen SqlCommand und setzen Sie dessen Eigenschaften. 
        dataAdapter.UpdateCommand = New SqlCommand( _
            "UPDATE mAdressen SET AdressenID = @AdressenID, " & _
            "Suchschluessel = @Suchschluessel " & _
            "WHERE AdressenID = @oldAdressenID", connection)
        With dataAdapter.UpdateCommand.Parameters
            .Add("@AdressenID", SqlDbType.Int, 0, _
                "AdressenID")
            .Add("@Suchschluessel", SqlDbType.VarChar, 50, _
                "Suchschluessel")

            ' @oldAdressenID takes the row's Original version, so the WHERE still finds the
            ' database row after AdressenID was edited, while @AdressenID above carries the new
            ' Current value.
            Dim parameter As SqlParameter = _
                .Add("@oldAdressenID", SqlDbType.Int, 0, _
                "AdressenID")
            parameter.SourceVersion = DataRowVersion.Original

        End With

        ' Erstellen Sie einen SqlCommand und setzen Sie dessen Eigenschaften. 
        dataAdapter.DeleteCommand = New SqlCommand( _
            "DELETE FROM mAdressen WHERE AdressenID = @AdressenID", _
            connection)
        With dataAdapter.DeleteCommand.Parameters
            Dim parameter As SqlParameter = _
             .Add("@AdressenID", SqlDbType.Int, 0, _
             "AdressenID")
            ' Deleted rows have no Current version, so the key must come from Original for the
            ' DELETE to locate the row.
            parameter.SourceVersion = DataRowVersion.Original

        End With

        Return dataAdapter
    End Function

    ''' <summary>
    ''' Emits one text field of a ¦-separated line; any ¦ already in the text becomes a space so it
    ''' cannot split the field. For example, "A¦B" becomes "A B¦".
    ''' </summary>
    Public Function fsText(ByVal strText As String) As String
        strText = Replace(strText, "¦", " ")
        fsText = strText & "¦"
    End Function

    ''' <summary>
    ''' Checkbox counterpart of fsText: a ticked box gives "x¦" and an unticked one just "¦", so
    ''' both take exactly one field.
    ''' </summary>
    Public Function fsChkBox(ByVal bolChk As Boolean) As String
        If bolChk = True Then
            fsChkBox = "x¦"
        Else
            fsChkBox = "¦"
        End If
    End Function

    ''' <summary>
    ''' Returns the SteuernId of the m_SteuerDaten row for the given GemeindenId. The result is 0
    ''' for a non-positive id, no row or a query error; with several rows, the last one read wins.
    ''' </summary>
    Public Function GemeindeIdSteuerDaten(ByVal intGemId As Integer) As Integer
        Dim strSql As String
        Dim intValue As Integer = 0
        If intGemId > 0 Then
            Dim SqlCnT As New SqlConnection
            Dim cmd As New SqlCommand
            Dim dr As SqlDataReader

            strSql = "SELECT SteuernId from m_SteuerDaten where GemeindenId = " & intGemId

            SqlCnT.ConnectionString = myConnectionString
            SqlCnT.Open()

            Try
                cmd.Connection = SqlCnT
                cmd.CommandText = strSql
                dr = cmd.ExecuteReader
                While dr.Read()
                    intValue = dr.GetInt32(0)
                End While
                dr.Close()
                cmd.Dispose()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            SqlCnT.Close()
        End If
        Return intValue
    End Function

    ''' <summary>
    ''' Finds a GemeindenId by Suchschluessel, or also by GemeindeNummer when strGemNr is a positive
    ''' number. Because of the OR, a row matching either condition qualifies, and with several
    ''' matches the last one read wins. For example, ("X", "3901") matches a row named X or numbered
    ''' 3901, while ("X", "abc") searches by name only. A blank name skips the lookup entirely, even
    ''' when a number is given.
    ''' </summary>
    Public Function GemeindeIdLesen(ByVal strGem As String, ByVal strGemNr As String) As Integer
        Dim strSql As String
        Dim intValue As Integer
        Dim intVal2 As Integer
        If IsNumeric(strGemNr) = True Then
            intVal2 = CInt(strGemNr)
        Else
            intVal2 = 0
        End If
        intValue = 0
        If strGem.Trim.Length > 0 Then
            Dim SqlCnT As New SqlConnection
            Dim cmd As New SqlCommand
            Dim dr As SqlDataReader
            strSql = "SELECT GemeindenId from m_SteuerGemeinden where Suchschluessel = @Suchschluessel"
            ' The number only reaches the SQL after IsNumeric and CInt have made it an Integer,
            ' and only when it is positive, so 0 never widens the search.
            If intVal2 > 0 Then strSql = strSql & " or GemeindeNummer = " & intVal2
            SqlCnT.ConnectionString = myConnectionString
            SqlCnT.Open()

            Try
                cmd.Connection = SqlCnT
                cmd.CommandText = strSql
                cmd.Parameters.AddWithValue("@Suchschluessel", strGem)
                dr = cmd.ExecuteReader
                While dr.Read()
                    intValue = dr.GetInt32(0)
                End While
                dr.Close()
                cmd.Dispose()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            SqlCnT.Close()
        End If
        Return intValue
    End Function
    ''' <summary>
    ''' Returns the Kanton of the row with the given Suchschluessel, reading only column 1. It is
    ''' empty when there is no match, the value is NULL or the query fails; with several matches,
    ''' the last non-NULL value wins.
    ''' </summary>
    Public Function GemeindeKantonLesen(ByVal strGem As String) As String
        Dim strSql As String
        Dim strValue As String
        strValue = ""
        If strGem.Trim.Length > 0 Then
            Dim SqlCnT As New SqlConnection
            Dim cmd As New SqlCommand
            Dim dr As SqlDataReader
            strSql = "SELECT GemeindenId, Kanton from m_SteuerGemeinden where Suchschluessel = @Suchschluessel"
            SqlCnT.ConnectionString = myConnectionString
            SqlCnT.Open()

            Try
                cmd.Connection = SqlCnT
                cmd.CommandText = strSql
                cmd.Parameters.AddWithValue("@Suchschluessel", strGem)
                dr = cmd.ExecuteReader
                While dr.Read()
                    If dr.IsDBNull(1) = False Then
                        strValue = dr.GetString(1)
                    End If
                End While
                dr.Close()
                cmd.Dispose()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            SqlCnT.Close()
        End If
        Return strValue
    End Function

    ''' <summary>
    ''' Same lookup as GemeindeKantonLesen, but returns GemeindeNummer as text. GetString needs a
    ''' character column; any other type throws into the Catch and the empty string is returned.
    ''' </summary>
    Public Function GemeindeNrLesen(ByVal strGem As String) As String
        Dim strSql As String
        Dim strValue As String
        strValue = ""
        If strGem.Trim.Length > 0 Then
            Dim SqlCnT As New SqlConnection
            Dim cmd As New SqlCommand
            Dim dr As SqlDataReader
            strSql = "SELECT GemeindenId, GemeindeNummer from m_SteuerGemeinden where Suchschluessel = @Suchschluessel"
            SqlCnT.ConnectionString = myConnectionString
            SqlCnT.Open()

            Try
                cmd.Connection = SqlCnT
                cmd.CommandText = strSql
                cmd.Parameters.AddWithValue("@Suchschluessel", strGem)
                dr = cmd.ExecuteReader
                While dr.Read()
                    If dr.IsDBNull(1) = False Then
                        strValue = dr.GetString(1)
                    End If
                End While
                dr.Close()
                cmd.Dispose()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            SqlCnT.Close()
        End If
        Return strValue
    End Function

    ''' <summary>
    ''' Builds a display name for a municipality id: the Suchschluessel, prefixed by GemeindeNummer
    ''' and a space when bolNr is True and the number is not NULL. For example, number "7000" and
    ''' key "Ort" give "7000 Ort" with bolNr True and "Ort" with bolNr False.
    ''' </summary>
    Public Function GemeindeLesen(ByVal intGemId As Integer, ByVal bolNr As Boolean) As String
        Dim strSql As String
        Dim strValue As String
        strValue = ""
        If intGemId > 0 Then
            Dim SqlCnT As New SqlConnection
            Dim cmd As New SqlCommand
            Dim dr As SqlDataReader
            strSql = "SELECT Suchschluessel,GemeindeNummer from m_SteuerGemeinden where GemeindenId = " & intGemId
            SqlCnT.ConnectionString = myConnectionString
            SqlCnT.Open()
            Try
                cmd.Connection = SqlCnT
                cmd.CommandText = strSql
                dr = cmd.ExecuteReader
                While dr.Read()
                    If bolNr = True AndAlso dr.IsDBNull(1) = False Then
                        ' The number is assigned rather than appended, so it always starts the
                        ' string, and the key is appended after it.
                        strValue = dr.GetString(1) & " "
                    End If
                    If dr.IsDBNull(0) = False Then
                        strValue &= dr.GetString(0)
                    End If
                End While
                dr.Close()
                cmd.Dispose()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            SqlCnT.Close()
        End If
        Return strValue
    End Function

    ''' <summary>
    ''' Returns the FristenId of the m_SteuerFristen row whose GemeindenId equals intFristId; the
    ''' parameter is matched against GemeindenId, not FristenId. The result is 0 for a non-positive
    ''' value, no row or a query error, and the last row read wins.
    ''' </summary>
    Public Function GemeindeIdSteuerFristen(ByVal intFristId As Integer) As Integer
        Dim strSql As String
        Dim intValue As Integer = 0
        If intFristId > 0 Then
            Dim SqlCnT As New SqlConnection
            Dim cmd As New SqlCommand
            Dim dr As SqlDataReader

            strSql = "SELECT FristenId from m_SteuerFristen where GemeindenId = " & intFristId

            SqlCnT.ConnectionString = myConnectionString
            SqlCnT.Open()

            Try
                cmd.Connection = SqlCnT
                cmd.CommandText = strSql
                dr = cmd.ExecuteReader
                While dr.Read()
                    intValue = dr.GetInt32(0)
                End While
                dr.Close()
                cmd.Dispose()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            SqlCnT.Close()
        End If
        Return intValue
    End Function

    ''' <summary>
    ''' Formats a municipality's postal address as multi-line text. Each non-blank value among
    ''' Adresse1 to Adresse4 and Strasse ends with a line break, then PLZ and Ort share the last
    ''' line separated by a space. The connection is opened even for a non-positive id, which
    ''' returns an empty string. For example, Adresse1 "Amt", Strasse "Weg 1", PLZ "1000" and Ort
    ''' "Ort" give "Amt", "Weg 1" and "1000 Ort" on three lines.
    ''' </summary>
    Public Function SteuergemeindeLesen(ByVal intGemId As Integer) As String
        Dim strWert As String = ""
        Dim strSql As String
        Dim SqlCnT As New SqlConnection
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader

        SqlCnT.ConnectionString = myConnectionString
        SqlCnT.Open()
        Try
            If intGemId > 0 Then
                strSql = "SELECT Adresse1,Adresse2,Adresse3,Adresse4,Strasse,PLZ,Ort from m_Steuergemeinden "
                strSql += " where GemeindenId = " & intGemId
                cmd.Connection = SqlCnT
                cmd.CommandText = strSql
                dr = cmd.ExecuteReader
                While dr.Read()
                    If dr.IsDBNull(0) = False Then
                        If dr.GetString(0).Trim.Length > 0 Then
                            ' Column 0 assigns instead of appending, so each row read starts a
                            ' fresh address; the later columns append to it.
                            strWert = dr.GetString(0) & vbNewLine
                        End If
                    End If
                    If dr.IsDBNull(1) = False Then
                        If dr.GetString(1).Trim.Length > 0 Then
                            strWert = strWert & dr.GetString(1) & vbNewLine
                        End If
                    End If
                    If dr.IsDBNull(2) = False Then
                        If dr.GetString(2).Trim.Length > 0 Then
                            strWert = strWert & dr.GetString(2) & vbNewLine
                        End If
                    End If
                    If dr.IsDBNull(3) = False Then
                        If dr.GetString(3).Trim.Length > 0 Then
                            strWert = strWert & dr.GetString(3) & vbNewLine
                        End If
                    End If
                    If dr.IsDBNull(4) = False Then
                        If dr.GetString(4).Trim.Length > 0 Then
                            strWert = strWert & dr.GetString(4) & vbNewLine
                        End If
                    End If
                    If dr.IsDBNull(5) = False Then
                        If dr.GetString(5).Trim.Length > 0 Then
                            strWert = strWert & dr.GetString(5) & " "
                        End If
                    End If
                    If dr.IsDBNull(6) = False Then
                        ' Ort is appended even when blank and gets no trailing line break, so it
                        ' always closes the text.
                        strWert = strWert & dr.GetString(6)
                    End If
                End While
                dr.Close()
                cmd.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI/TAX SOFTware")
        End Try
        SqlCnT.Close()
        SteuergemeindeLesen = strWert
    End Function

    ''' <summary>
    ''' Wandelt ein Datum in einen 8-stelligen Datumswert JJJJMMTT um.
    ''' </summary>
    ''' <param name="datum">Das zu wandelnde Datum.</param>
    ''' <returns>JJJJMMTT</returns>
    ''' <remarks>Dies ist ein im Programm verwendetes globales Format für Datumswerte (z.B. mAdressen.Vorgabedatum, etc.)</remarks>
    Public Function DatumString(ByVal datum As DateTime) As String
        'Datenübertrag der Werte
        Dim strDatum As String = ""
        ' The year is written as-is, so years below 1000 give fewer than four digits. Month and
        ' day are padded by hand: month 3 and day 15 append "03" and "15".
        strDatum = datum.Year

        If datum.Month < 10 Then
            strDatum = strDatum & "0" & datum.Month
        Else
            strDatum = strDatum & datum.Month
        End If

        If datum.Day < 10 Then
            strDatum = strDatum & "0" & datum.Day
        Else
            strDatum = strDatum & datum.Day
        End If

        Return strDatum

    End Function

    ''' <summary>
    ''' Returns the first non-NULL PLZ in dPost for the trimmed place name, or an empty string for
    ''' Nothing, blank input or no match.
    ''' </summary>
    Public Function PLZLesen(ByVal strOrt As String) As String
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim strValue As String
        Dim strSql As String

        strValue = ""
        ' Comparing a String with Nothing in VB treats Nothing as empty, so this returns for both
        ' Nothing and ""; the Trim check below covers whitespace-only input.
        If strOrt = Nothing Then Return strValue
        If strOrt.Trim = "" Then Return strValue

        strSql = "SELECT PLZ from dPost "
        strSql = strSql & "WHERE Ort = @Ort"

        Dim SqlCnT As New SqlConnection
        Dim da As New SqlDataAdapter
        Dim ds As DataSet 'Um später das Recordset zu speichern
        SqlCnT.ConnectionString = myConnectionString
        SqlCnT.Open()
        cmd = New SqlCommand
        cmd.Connection = SqlCnT
        cmd.CommandText = strSql
        cmd.Parameters.AddWithValue("@Ort", strOrt.Trim)
        Try
            ' The Catch filter swallows only errors raised after the reader exists. If
            ' ExecuteReader itself fails, dr stays Nothing and the exception passes to the caller
            ' once Finally has disposed the connection.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read()
                    If dr.IsDBNull(0) = False Then
                        strValue = dr.GetString(0)
                        Exit While
                    End If
                End While
            End If

            cmd.Dispose()
        Catch ex As Exception When dr IsNot Nothing

        Finally
            ' Finally closes the reader and disposes the connection on every path through the Try,
            ' including the early Exit While.
            If dr IsNot Nothing Then dr.Close()
            SqlCnT.Dispose()
        End Try

        Return strValue
    End Function

    ''' <summary>
    ''' Inverse of PLZLesen: returns the first non-NULL Ort for the trimmed postal code. Here
    ''' ExecuteReader runs before the Try, so a query error goes straight to the caller. Errors
    ''' while reading are caught silently and return whatever was found so far, usually the empty
    ''' string.
    ''' </summary>
    Public Function OrtLesen(ByVal strPLZ As String) As String
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim strValue As String
        Dim strSql As String

        strValue = ""
        If strPLZ = Nothing Then Return strValue
        If strPLZ.Trim = "" Then Return strValue

        strSql = "SELECT Ort from dPost "
        strSql = strSql & "WHERE PLZ = @PLZ"

        Dim SqlCnT As New SqlConnection
        Dim da As New SqlDataAdapter
        Dim ds As DataSet 'Um später das Recordset zu speichern
        SqlCnT.ConnectionString = myConnectionString
        SqlCnT.Open()
        cmd = New SqlCommand
        cmd.Connection = SqlCnT
        cmd.CommandText = strSql
        cmd.Parameters.AddWithValue("@PLZ", strPLZ.Trim)
        dr = cmd.ExecuteReader
        Try
            If dr.HasRows Then
                While dr.Read()
                    If dr.IsDBNull(0) = False Then
                        strValue = dr.GetString(0)
                        Exit While
                    End If
                End While
            End If

            cmd.Dispose()
        Catch ex As Exception

        Finally
            dr.Close()
            SqlCnT.Dispose()
        End Try

        Return strValue
    End Function

    ''' <summary>
    ''' Turns a date string into DDMMYYYY digits, the reverse field order of DatumString, and
    ''' returns an empty string for anything IsDate rejects. For example, day 7 and month 11 give
    ''' "07" &amp; "11" followed by the year.
    ''' </summary>
    Public Function FormatAbschlussDatum(ByVal strDatum As String) As String
        Dim strWert As String
        If IsDate(strDatum) Then
            Try
                Dim datum As Date = CDate(strDatum)
                If datum.Day < 10 Then
                    strWert = "0" & datum.Day
                Else
                    strWert = datum.Day
                End If
                If datum.Month < 10 Then
                    strWert = strWert & "0" & datum.Month
                Else
                    strWert = strWert & datum.Month
                End If
                strWert = strWert & datum.Year
            Catch ex As Exception
                strWert = ""
            End Try
        Else
            strWert = ""
        End If
        Return strWert
    End Function

#End Region

#Region "Steuern"

    ''' <summary>
    ''' Turns an amount into an effective percentage over graduated brackets. The amount is cut to
    ''' whole hundreds and taxed 3.5% up to 14,000, 6% on the part up to 28,000, 7.5% up to 98,000
    ''' and 9% above that. From 112,000 a flat 7% of the whole amount applies. The tax is then
    ''' divided by the rounded amount. Example: 50,049 becomes 50,000, the tax is 490 + 840 + 22,000
    ''' × 7.5% = 2,980, and the rate is 5.96.
    ''' </summary>
    Public Function SatzEinnkommenGR(ByVal dblEK As Double, ByVal intArtJur As Short) As Double
        Dim dblEffEK As Double
        Dim dblSatzB As Double
        Dim dblSatzZ As Double
        Dim dblSteuerEK As Double
        ' Fix truncates toward zero, so 50,049 becomes 50,000 and -150 becomes -100.
        Dim dblEK100 As Double = Fix(dblEK / 100) * 100
        ' The test is true for every amount up to 28,000 and for negatives, so types 3 and 4 pay
        ' nothing at or below that threshold.
        If (intArtJur = 3 Or intArtJur = 4) AndAlso ((dblEK100 - 28000) < 0.001) Then dblEK100 = 0
        dblSteuerEK = 0
        If dblEK100 > 0.01 Then
            If dblEK100 <= 14000 Then
                dblSteuerEK = dblEK100 * 3.5 / 100
            ElseIf dblEK100 > 112000 Then
                dblSteuerEK = dblEK100 * 7 / 100
            Else
                ' 490 and the later fixed sums 840 and 5,250 are the full tax of each lower
                ' bracket (14,000 × 3.5%, 14,000 × 6%, 70,000 × 7.5%). At 112,000 the graduated
                ' total of 7,840 equals 7%, so the flat rate joins the brackets without a jump.
                dblSteuerEK = 490
                If dblEK100 <= 28000 Then
                    dblSteuerEK = dblSteuerEK + (dblEK100 - 14000) * 6 / 100
                Else
                    dblSteuerEK = dblSteuerEK + 840
                    If dblEK100 <= 98000 Then
                        dblSteuerEK = dblSteuerEK + (dblEK100 - 28000) * 7.5 / 100
                    Else
                        dblSteuerEK = dblSteuerEK + 5250
                        dblSteuerEK = dblSteuerEK + (dblEK100 - 98000) * 9 / 100
                    End If
                End If
            End If
        End If
        ' A zero amount returns 0 instead of dividing by zero; a negative amount kept a tax of 0,
        ' so its rate is 0 as well.
        If Math.Abs(dblEK100) > 0.01 Then
            dblSatzZ = 100 / dblEK100 * dblSteuerEK
        Else
            dblSatzZ = 0
        End If
        SatzEinnkommenGR = dblSatzZ
    End Function

    ''' <summary>
    ''' Applies a flat rate to the profit: 4.25% when intArtJur is 3 or more and 8.5% otherwise,
    ''' rounded with Math.Round's default round-half-to-even. Negative results become 0. Example:
    ''' 10,000 gives 425 for type 3 and 850 for type 1.
    ''' </summary>
    Public Function SteuernCH(ByVal dblErtragCH As Double, ByVal intArtJur As Short) As Double
        Dim dblSteuerCH As Double
        If intArtJur >= 3 Then
            dblSteuerCH = System.Math.Round(dblErtragCH * 0.0425)
        Else
            dblSteuerCH = System.Math.Round(dblErtragCH * 0.085)
        End If
        If dblSteuerCH < 0 Then dblSteuerCH = 0
        SteuernCH = dblSteuerCH
    End Function

    ''' <summary>
    ''' Effective percentage for an unrounded amount. Types 1 and 2 pay 0.23% up to 5,600,000 and
    ''' 0.25% above. All other types run through six brackets at 0.23%, 0.25%, 0.37%, 0.45%, 0.5%
    ''' and 0.57%. Example: 20,000,000 for type 3 gives 6,440 + 28,000 + 6,000,000 × 0.37% = 56,640,
    ''' a rate of 0.2832.
    ''' </summary>
    Public Function SatzKapitalGR(ByVal dblSatzB As Double, ByVal intArtJ As Short, ByVal intartjw As Short) As Double
        Dim dblEffK As Double
        Dim dblSatzB100 As Double = dblSatzB
        Dim dblSatzK As Double
        Dim dblSteuerKap As Double
        If intArtJ = 1 Or intArtJ = 2 Then
            If dblSatzB100 <= 5600000 Then
                dblSteuerKap = dblSatzB100 * 0.0023
            Else
                dblSteuerKap = 12880
                dblSteuerKap = dblSteuerKap + (dblSatzB100 - 5600000) * 0.0025
            End If
        Else
            If dblSatzB100 <= 2800000 Then
                dblSteuerKap = dblSatzB100 * 0.0023
            Else
                dblSteuerKap = 6440
                ' Each fixed sum is the full tax of the brackets below, for example 6,440 =
                ' 2,800,000 × 0.23%, so the tax is continuous and < versus <= at a boundary
                ' changes nothing.
                If dblSatzB100 < 14000000 Then
                    dblSteuerKap = dblSteuerKap + (dblSatzB100 - 2800000) * 0.0025
                Else
                    dblSteuerKap = dblSteuerKap + 28000
                    If dblSatzB100 < 30800000 Then
                        dblSteuerKap = dblSteuerKap + (dblSatzB100 - 14000000) * 0.0037
                    Else
                        dblSteuerKap = dblSteuerKap + 62160.0#
                        If dblSatzB100 < 56000000 Then
                            dblSteuerKap = dblSteuerKap + (dblSatzB100 - 30800000) * 0.0045
                        Else
                            ' This is the floating-point form of 25,200,000 × 0.45% = 113,400, the
                            ' full fourth bracket.
                            dblSteuerKap = dblSteuerKap + 113399.99999999999
                            If dblSatzB100 < 98000000 Then
                                dblSteuerKap = dblSteuerKap + (dblSatzB100 - 56000000) * 0.005
                            Else
                                dblSteuerKap = dblSteuerKap + 210000
                                dblSteuerKap = dblSteuerKap + (dblSatzB100 - 98000000) * 0.0057
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' A zero amount returns 0; a negative amount falls in the lowest bracket, and since tax
        ' and amount are both negative, the rate comes out as 0.23.
        If Math.Abs(dblSatzB100) > 0.01 Then
            dblSatzK = 100 / dblSatzB100 * dblSteuerKap
        Else
            dblSatzK = 0
        End If
        SatzKapitalGR = dblSatzK
    End Function

#End Region

End Module
