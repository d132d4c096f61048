Imports System.Data.SqlClient
Partial Module ModuleTools

    'Drucker für die Auswertungen (wird beim ersten Drucken vorbelegt)
    Public gDruckerNORRATIA As String = ""
    'Pfad der TAX-Daten (dBase), aus der Registry
    Public myTAXSOFTwareDaten As String = ""

#Region "Hilfsfunktion"
    ''' <summary>
    ''' Reads the first column of the first row, or Nothing for no row or NULL. The parameters come
    ''' in pairs of name and value.
    ''' </summary>
    Friend Function LesenWert(ByVal strSQL As String, ByVal ParamArray arrParameter() As Object) As Object
        Dim myConnection As New SqlConnection
        Dim myCommand As New SqlCommand
        Dim objRtn As Object = Nothing
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()
        Try
            myCommand.Connection = myConnection
            myCommand.CommandText = strSQL
            For i As Integer = 0 To arrParameter.Length - 2 Step 2
                myCommand.Parameters.AddWithValue(CStr(arrParameter(i)), arrParameter(i + 1))
            Next
            Dim myReader As SqlDataReader = myCommand.ExecuteReader()
            If myReader.Read() AndAlso Not myReader.IsDBNull(0) Then objRtn = myReader.GetValue(0)
            myReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        myConnection.Close()
        Return objRtn
    End Function
#End Region

#Region "Gruppen"
    ''' <summary>
    ''' Turns a 40-character group string into the SQL list of its group codes: each non-dot
    ''' character gives its 1-based position as two digits plus the character, e.g. "..A" gives
    ''' '03A'. Returns "" when every position is a dot.
    ''' </summary>
    Public Function AdressGruppenReturn(ByVal AdressGruppen As String) As String
        Dim strRueckgabe As String = ""
        For intANZ As Integer = 0 To AdressGruppen.Length - 1
            Dim HilfsString As String = AdressGruppen.Substring(intANZ, 1)
            If HilfsString <> "." Then
                strRueckgabe &= "'" & Strings.Right(CStr(intANZ + 1 + 100), 2) & HilfsString.Replace("'", "''") & "', "
            End If
        Next
        If strRueckgabe.Trim <> "" Then
            Return Strings.Left(strRueckgabe.Trim, Len(strRueckgabe.Trim) - 1)
        End If
        Return ""
    End Function

    ''' <summary>Same code list for project groups (mProjekteGruppen.Code).</summary>
    Public Function ProjektGruppenReturn(ByVal ProjektGruppen As String) As String
        Return AdressGruppenReturn(ProjektGruppen)
    End Function

    ''' <summary>
    ''' True when the group string has every chosen group of strGruppen: each non-dot position of
    ''' strGruppen must hold the same character. A choice of only dots fits every string.
    ''' </summary>
    Public Function GruppeErfuellt(ByVal strGruppe As String, ByVal strGruppen As String) As Boolean
        If strGruppe Is Nothing Then Return False
        For i As Integer = 0 To strGruppen.Length - 1
            If strGruppen.Substring(i, 1) <> "." Then
                If i >= strGruppe.Length OrElse strGruppe.Substring(i, 1) <> strGruppen.Substring(i, 1) Then Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns the ids (comma-separated, for an IN list) whose group string fulfils the chosen
    ''' groups. The arrays run in parallel; slots with a Nothing group string are skipped, and each
    ''' id appears once. Returns "" when none fits.
    ''' </summary>
    Public Function GruppenText(ByVal arrId() As Integer, ByVal arrGruppen() As String, ByVal strGruppen As String) As String
        Dim lstIds As New List(Of Integer)
        For i As Integer = 0 To Math.Min(arrId.Length, arrGruppen.Length) - 1
            If GruppeErfuellt(arrGruppen(i), strGruppen) AndAlso Not lstIds.Contains(arrId(i)) Then lstIds.Add(arrId(i))
        Next
        Return String.Join(",", lstIds)
    End Function
#End Region

#Region "Lesen"
    ''' <summary>Id of the bank (dBank) with this bank code, 0 when there is none.</summary>
    Public Function BankIdLesen(ByVal intBankCode As Integer) As Integer
        Dim objWert As Object = LesenWert("SELECT BankId from dBank where BankCode = @BankCode", "@BankCode", intBankCode)
        If objWert Is Nothing Then Return 0
        Return CInt(objWert)
    End Function

    ''' <summary>The date part as day-first text (TT.MM.JJJJ), as the server reads it (GERMAN).</summary>
    Public Function DatumInTTMMJJ(ByVal dtDatum As Date) As String
        Return dtDatum.ToString("dd.MM.yyyy", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Project code of the invoice with this number in gFirma, "" when there is none.</summary>
    Public Function LesenProjektZuFakturaNr(ByVal strFakNr As String) As String
        If Not IsNumeric(strFakNr) Then Return ""
        Dim objWert As Object = LesenWert("SELECT mProjekte.ProjekteCode from mRechnung INNER JOIN mProjekte ON mRechnung.ProjekteId = mProjekte.ProjekteId where mProjekte.FirmaId = @FirmaId AND mRechnung.FakturenNummer = @FakNr", "@FirmaId", gFirma, "@FakNr", CInt(strFakNr))
        If objWert Is Nothing Then Return ""
        Return CStr(objWert)
    End Function

    ''' <summary>Project code for the id, "" when there is none (the reverse of ProjekteIdLesen).</summary>
    Public Function ProjekteCodeLesenVonId(ByVal intProjekteId As Integer) As String
        Dim objWert As Object = LesenWert("SELECT ProjekteCode from mProjekte where ProjekteId = @ProjekteId", "@ProjekteId", intProjekteId)
        If objWert Is Nothing Then Return ""
        Return CStr(objWert)
    End Function

    ''' <summary>Discount in % on services (RabattLeistungen) of the project, 0 when not set.</summary>
    Public Function ProjekteLeistungsrabattLesen(ByVal strCode As String) As Double
        Dim objWert As Object = LesenWert("SELECT RabattLeistungen from mProjekte where FirmaId = @FirmaId AND ProjekteCode = @ProjekteCode", "@FirmaId", gFirma, "@ProjekteCode", strCode)
        If objWert Is Nothing Then Return 0
        Return CDbl(objWert)
    End Function

    ''' <summary>
    ''' True for a foreign customer: the project is marked "keine MWST berechnen (Ausland)",
    ''' MWSTBerechnen = "1".
    ''' </summary>
    Public Function ProjekteLesenAusland(ByVal intProjekteId As Integer) As Boolean
        Dim objWert As Object = LesenWert("SELECT MWSTBerechnen from mProjekte where ProjekteId = @ProjekteId", "@ProjekteId", intProjekteId)
        Return objWert IsNot Nothing AndAlso CStr(objWert).Trim = "1"
    End Function

    ''' <summary>
    ''' The employee's highest report number among his reports of the two report kinds
    ''' (FakturenArt), 0 when he has none.
    ''' </summary>
    Public Function RapporteNrLesen(ByVal strKurzz As String, ByVal strArt1 As String, ByVal strArt2 As String) As Integer
        Dim intRtn As Integer = 0
        Dim myConnection As New SqlConnection
        Dim myCommand As New SqlCommand
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()
        Try
            myCommand.Connection = myConnection
            myCommand.CommandText = "SELECT mRapporte.RapporteNummer from mRapporte INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId" _
                & " where mMitarbeiter.FirmaId = @FirmaId AND mMitarbeiter.Kurzzeichen = @Kurzzeichen AND (mRapporte.FakturenArt = @Art1 or mRapporte.FakturenArt = @Art2)"
            myCommand.Parameters.AddWithValue("@FirmaId", gFirma)
            myCommand.Parameters.AddWithValue("@Kurzzeichen", strKurzz.Trim)
            myCommand.Parameters.AddWithValue("@Art1", strArt1)
            myCommand.Parameters.AddWithValue("@Art2", strArt2)
            Dim myReader As SqlDataReader = myCommand.ExecuteReader()
            Do While myReader.Read()
                If Not myReader.IsDBNull(0) AndAlso IsNumeric(myReader.GetString(0)) Then
                    intRtn = Math.Max(intRtn, CInt(myReader.GetString(0)))
                End If
            Loop
            myReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        myConnection.Close()
        Return intRtn
    End Function

    ''' <summary>Language name (mSprache) of the address with this search key, "" when unknown.</summary>
    Public Function SpracheAdresseLesen(ByVal strSuche As String) As String
        Dim objWert As Object = LesenWert("SELECT mSprache.SpracheName from mAdressen INNER JOIN mSprache ON mAdressen.SpracheId = mSprache.SpracheId where mAdressen.FirmaId = @FirmaId AND mAdressen.Suchschluessel = @Suchschluessel", "@FirmaId", gFirma, "@Suchschluessel", strSuche)
        If objWert Is Nothing Then Return ""
        Return CStr(objWert)
    End Function

    ''' <summary>Id of the language with this name, 0 when unknown.</summary>
    Public Function SpracheIdLesen(ByVal strSprache As String) As Integer
        If strSprache Is Nothing OrElse strSprache.Trim.Length = 0 Then Return 0
        Dim objWert As Object = LesenWert("SELECT SpracheId from mSprache where SpracheName = @SpracheName", "@SpracheName", strSprache.Trim)
        If objWert Is Nothing Then Return 0
        Return CInt(objWert)
    End Function

    ''' <summary>Text of the text template (mTextkonserven) with this code in gFirma, "" when none.</summary>
    Public Function TextKonserveLesen(ByVal strCode As String) As String
        If strCode Is Nothing OrElse strCode.Trim.Length = 0 Then Return ""
        Dim objWert As Object = LesenWert("SELECT Text from mTextkonserven where FirmaId = @FirmaId AND Code = @Code", "@FirmaId", gFirma, "@Code", strCode.Trim)
        If objWert Is Nothing Then Return ""
        Return CStr(objWert)
    End Function

    ''' <summary>
    ''' True when services not yet invoiced (FakturenArt '0') exist: for the project with this id,
    ''' or for any project of gFirma when the id is 0.
    ''' </summary>
    Public Function OffeneLeistungenVorhanden(ByVal intProjekteId As Integer) As Boolean
        Dim strSQL As String = "SELECT COUNT(*) from mRapporte INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId where mProjekte.FirmaId = @FirmaId AND mRapporte.FakturenArt = '0'"
        If intProjekteId > 0 Then strSQL &= " AND mRapporte.ProjekteId = @ProjekteId"
        Dim objWert As Object = LesenWert(strSQL, "@FirmaId", gFirma, "@ProjekteId", intProjekteId)
        Return objWert IsNot Nothing AndAlso CInt(objWert) > 0
    End Function
#End Region

#Region "Loginliste"
    ''' <summary>
    ''' Enters the signed-in user (gBenutzerName, gUserId, gFirma) in the login list mLogin for the
    ''' product. A user who is still in the list for the product is not entered again: the
    ''' function then answers False, and frmBenutzerfreigabe can remove the entry.
    ''' </summary>
    Public Function BenutzerLoginListeEin(ByVal strProdukt As String) As Boolean
        Dim objWert As Object = LesenWert("SELECT StartZeit from mLogin where BenutzerName = @BenutzerName AND Produkt = @Produkt", "@BenutzerName", gBenutzerName, "@Produkt", strProdukt)
        If objWert IsNot Nothing Then
            MsgBox("Benutzer " & gBenutzerName & " ist bereits eingeloggt (seit " & CStr(objWert) & ")!", MsgBoxStyle.Critical, "SIEMI")
            Return False
        End If
        Dim myConnection As New SqlConnection
        Dim myCommand As New SqlCommand
        Dim bolOk As Boolean = False
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()
        Try
            myCommand.Connection = myConnection
            myCommand.CommandText = "INSERT INTO mLogin (BenutzerName, MitarbeiterId, FirmaId, Produkt, StartZeit) Values (@BenutzerName, @MitarbeiterId, @FirmaId, @Produkt, @StartZeit)"
            myCommand.Parameters.AddWithValue("@BenutzerName", gBenutzerName)
            myCommand.Parameters.AddWithValue("@MitarbeiterId", gUserId)
            myCommand.Parameters.AddWithValue("@FirmaId", gFirma)
            myCommand.Parameters.AddWithValue("@Produkt", strProdukt)
            myCommand.Parameters.Add("@StartZeit", SqlDbType.DateTime).Value = Date.Now
            myCommand.ExecuteNonQuery()
            bolOk = True
        Catch ex As Exception
            MsgBox("Fehler beim Speichern in Login-Liste: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        myConnection.Close()
        Return bolOk
    End Function

    ''' <summary>Removes the user's entries for the product from the login list mLogin.</summary>
    Public Sub BenutzerLoginListeAus(ByVal strProdukt As String, ByVal strBenutzerName As String)
        If strBenutzerName Is Nothing OrElse strBenutzerName.Trim.Length = 0 Then Exit Sub
        Dim myConnection As New SqlConnection
        Dim myCommand As New SqlCommand
        myConnection.ConnectionString = myConnectionString
        Try
            myConnection.Open()
            myCommand.Connection = myConnection
            myCommand.CommandText = "DELETE FROM mLogin where BenutzerName = @BenutzerName AND Produkt = @Produkt"
            myCommand.Parameters.AddWithValue("@BenutzerName", strBenutzerName.Trim)
            myCommand.Parameters.AddWithValue("@Produkt", strProdukt)
            myCommand.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Fehler beim Löschen in Login-Liste: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        myConnection.Close()
    End Sub
#End Region

End Module
