' Holds the module's database lookups, file-path helpers, a document append routine and a
' check-digit routine. Each database method opens its own connection from myConnectionString, runs
' one query, reads the last returned row and closes the connection before returning. Most of them
' catch query errors, show a MsgBox and return a default value. RechnungsDetailVorhanden and
' RechnungsDetailLesen instead pass exceptions on to the caller. The globals myConnectionString,
' gBeginnGeschaeftsJahr, gPfadAnwendung and the result of LesenPfadDokumente must be set before
' these methods are called, and the report-path helpers overwrite gstrHauptPfad on every call.
Imports System.Data.SqlClient
Imports System.Windows.Forms.MessageBox
Imports Microsoft.Win32
Imports System.IO
Imports System.Management
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports GemBox.Document
Imports GemBox.Document.Tables
Imports DocumentFormat.OpenXml.Packaging
Imports Microsoft


Partial Module ModuleTools

    ''' <summary>
    ''' Returns one of two rates stored for an MWST code, chosen by comparing dtZeitBis with the
    ''' row's cut-off date. A code of 0 or less skips the database and returns 0.
    ''' </summary>
    Function LesenMWSTSatz(intMWSTCode As Integer, dtZeitBis As Date) As Double
        Dim dblMWST As Double = 0
        Dim strCommand As String
        Dim dblSatzB, dblSatzN As Double
        Dim dtNeueMWSTZeit As Date
        dblSatzB = 0
        dblSatzN = 0
        ' The string is converted to a Date using the current culture. It is the cut-off that
        ' applies when the row has no BisDatumSatz or no row matches.
        dtNeueMWSTZeit = "31.12.2010"
        If intMWSTCode > 0 Then
            Dim connection As New SqlConnection
            Dim command As New SqlCommand
            strCommand = "SELECT BisDatumSatz, Satz, Satz2 from dMWST where MWSTCode = " & intMWSTCode
            connection.ConnectionString = myConnectionString
            connection.Open()
            Try
                command.Connection = connection
                command.CommandText = strCommand
                Dim Reader As SqlDataReader = command.ExecuteReader
                ' If several rows share the code, each row overwrites the previous values, so the
                ' last row read wins. Null columns keep their defaults: the date above and rate 0.
                While Reader.Read()
                    If Not Reader.IsDBNull(0) Then dtNeueMWSTZeit = Reader.GetDateTime(0)
                    If Not Reader.IsDBNull(1) Then dblSatzB = Reader.GetValue(1)
                    If Not Reader.IsDBNull(2) Then dblSatzN = Reader.GetValue(2)
                End While
                Reader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            connection.Close()
            ' The comparison is inclusive. With a cut-off of 31.12.2010, a dtZeitBis of exactly
            ' 31.12.2010 gives Satz, while 01.01.2011 gives Satz2.
            If dtZeitBis <= dtNeueMWSTZeit Then
                dblMWST = dblSatzB
            Else
                dblMWST = dblSatzN
            End If
        End If
        LesenMWSTSatz = dblMWST
    End Function

    ''' <summary>
    ''' Appends the whole source .docx to the end of the target .docx as an altChunk. Word merges
    ''' this embedded chunk into the body when it opens the file, so the target's own XML contains a
    ''' reference rather than the copied paragraphs.
    ''' </summary>
    Public Sub CopyDocxToDocx(fromDocument1 As String, toDocument2 As String)

        'FromDocument1 = phisical path of source document,
        'toDocument2 = phisical path of destination document


        Dim altChunkIdCounter As Int32 = 1

        Using wordProcessingDocumentTarget As WordprocessingDocument = WordprocessingDocument.Open(toDocument2, True)
            Dim targetMainDocumentPart As MainDocumentPart = wordProcessingDocumentTarget.MainDocumentPart

            ' The import part id and the altChunk element's Id must be the same string, because
            ' that shared id is how the reference finds the embedded data.
            Dim altChunkId As String = "AltChunkId" & altChunkIdCounter
            Dim formatImportPart As AlternativeFormatImportPart =
                targetMainDocumentPart.AddAlternativeFormatImportPart(
                    AlternativeFormatImportPartType.WordprocessingML, altChunkId)

            ' Opening with FileMode.Open requires the source file to exist. The stream is closed
            ' once FeedData has copied its content into the target package.
            Using fileStream As FileStream = File.Open(fromDocument1, FileMode.Open)
                formatImportPart.FeedData(fileStream)
            End Using

            Dim altChunk As New DocumentFormat.OpenXml.Wordprocessing.AltChunk
            altChunk.Id = altChunkId

            ' Last() throws if the body contains no Paragraph elements. Inserting after the last
            ' paragraph puts the chunk after the existing text but before any later non-paragraph
            ' elements, such as a trailing section property.
            targetMainDocumentPart.Document.Body.InsertAfter(altChunk, targetMainDocumentPart.Document.Body.Elements(Of DocumentFormat.OpenXml.Wordprocessing.Paragraph).Last())
            targetMainDocumentPart.Document.Save()
            wordProcessingDocumentTarget.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the earliest RapporteDatum of the project's mRapporte rows with FakturenArt '0'. If
    ''' there are no rows it returns gBeginnGeschaeftsJahr, and if the top row's date is null it
    ''' returns today.
    ''' </summary>
    Public Function ErsteLeistungProjektLesen(intProId As Integer) As Date
        Dim dtCutOff As Date = gBeginnGeschaeftsJahr
        Dim connection As New SqlConnection
        Dim command As New SqlCommand
        ' TOP 1 with ascending order returns at most one row, so the loop below runs zero times or
        ' once.
        Dim strCommand As String = "SELECT TOP 1 RapporteDatum FROM mRapporte WHERE  FakturenArt = '0' AND ProjekteId =" & intProId & " Order by RapporteDatum Asc"
        connection.ConnectionString = myConnectionString
        connection.Open()

        Try
            command.Connection = connection
            command.CommandText = strCommand
            Dim Reader As SqlDataReader = command.ExecuteReader
            While Reader.Read()
                If Reader.IsDBNull(0) Then
                    dtCutOff = Date.Today
                Else
                    dtCutOff = Reader.GetDateTime(0)
                End If
            End While
            Reader.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der ältesten offenen Leistung! " & ex.Message)
        End Try
        connection.Close()
        ErsteLeistungProjektLesen = dtCutOff
    End Function

    ''' <summary>
    ''' Works like ErsteLeistungProjektLesen, but selects rows by invoice number and FakturenArt
    ''' '1'. It falls back to gBeginnGeschaeftsJahr when nothing matches and to today for a null
    ''' date.
    ''' </summary>
    Public Function ErsteLeistungRechnung(intFakNr As Long) As Date
        Dim dtCutOff As Date = gBeginnGeschaeftsJahr
        Dim connection As New SqlConnection
        Dim command As New SqlCommand
        Dim strCommand As String = "SELECT TOP 1 RapporteDatum FROM mRapporte WHERE  FakturenArt = '1' AND FakturenNummer =" & intFakNr & " Order by RapporteDatum Asc"
        connection.ConnectionString = myConnectionString
        connection.Open()

        Try
            command.Connection = connection
            command.CommandText = strCommand
            Dim Reader As SqlDataReader = command.ExecuteReader
            While Reader.Read()
                If Reader.IsDBNull(0) Then
                    dtCutOff = Date.Today
                Else
                    dtCutOff = Reader.GetDateTime(0)
                End If
            End While
            Reader.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der ersten fakturierten Leistung! " & ex.Message, vbOKOnly + vbInformation, "NORRATIA")
        End Try
        connection.Close()
        ErsteLeistungRechnung = dtCutOff
    End Function

    ''' <summary>
    ''' Returns the date of the project's newest mRechnung row with FakturenArt 1 or 2. The value
    ''' 01.01.1900 stands for "no invoice", whether because no row exists or because the date is
    ''' null.
    ''' </summary>
    Public Function LetzteRechnungProjektLesen(intProId As Integer) As Date
        Dim dtCutOff As Date = "01.01.1900"
        Dim connection As New SqlConnection
        Dim command As New SqlCommand
        ' Descending order with TOP 1 picks the latest FakturenDatum. FakturenNummer is selected
        ' but is not read.
        Dim strCommand As String = "select top 1 FakturenDatum, FakturenNummer from mRechnung where (FakturenArt=1 or FakturenArt=2) AND ProjekteId =" & intProId & " Order by FakturenDatum DESC"
        LetzteRechnungProjektLesen = dtCutOff
        connection.ConnectionString = myConnectionString
        ' Open is outside the Try, so a connection failure throws to the caller instead of showing
        ' the message below.
        connection.Open()
        Try
            command.Connection = connection
            command.CommandText = strCommand
            Dim Reader As SqlDataReader = command.ExecuteReader
            While Reader.Read()
                If Reader.IsDBNull(0) Then
                    dtCutOff = "01.01.1900"
                Else
                    dtCutOff = Reader.GetDateTime(0)
                End If
            End While
            Reader.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der letzten Rechnung! " & ex.Message)
        End Try
        connection.Close()
        LetzteRechnungProjektLesen = dtCutOff
    End Function

    ''' <summary>
    ''' Finds a report file by name, first in an "Auswertungen" folder derived from the documents
    ''' path and then in the application's CrystalReportsSQL folder. If neither exists it shows a
    ''' message and returns "C:\".
    ''' </summary>
    Public Function GetAuswertung(strAuswertung As String) As String
        Dim strPfad As String = ""
        ' This overwrites the global gstrHauptPfad as a side effect of every call.
        gstrHauptPfad = LesenPfadDokumente()
        Dim teilstrings() As String = Split(gstrHauptPfad, "\")
        ' Keeps all but the last two split parts. "D:\Daten\Dokumente\" splits into 4 parts (the
        ' last one empty), so parts 0..1 give "D:\Daten\". Without the trailing backslash,
        ' "D:\Daten\Dokumente" gives 3 parts and only "D:\" is kept.
        For i As Int16 = 0 To teilstrings.Length - 3
            strPfad &= teilstrings(i) & "\"
        Next
        strPfad = strPfad & "Auswertungen\" & strAuswertung
        If File.Exists(strPfad) Then
            GetAuswertung = strPfad
        Else
            ' gPfadAnwendung is joined without a separator, so it must end with a backslash.
            strPfad = gPfadAnwendung & "CrystalReportsSQL\" & strAuswertung
            If File.Exists(strPfad) Then
                GetAuswertung = strPfad
            Else
                MsgBox("Auswertung " & strPfad & " nicht vorhanden!", vbOKOnly + vbExclamation, "NORRATIA")
                ' "C:\" is a directory, not a report file. Callers receive it whenever neither
                ' location has the file, after the user has already seen the message.
                GetAuswertung = "C:\"
            End If
        End If
    End Function

    ''' <summary>
    ''' Same lookup as GetAuswertung for label reports, using the AuswertungenET folder first and
    ''' the application's CrystalReportET folder as the fallback.
    ''' </summary>
    Public Function GetAuswertungET(strAuswertung As String) As String
        Dim strPfad As String = ""
        gstrHauptPfad = LesenPfadDokumente()
        Dim teilstrings() As String = Split(gstrHauptPfad, "\")
        For i As Int16 = 0 To teilstrings.Length - 3
            strPfad &= teilstrings(i) & "\"
        Next
        strPfad = strPfad & "AuswertungenET\" & strAuswertung
        If File.Exists(strPfad) Then
            GetAuswertungET = strPfad
        Else
            strPfad = gPfadAnwendung & "CrystalReportET\" & strAuswertung
            If File.Exists(strPfad) Then
                GetAuswertungET = strPfad
            Else
                MsgBox("Auswertung Etikette " & strPfad & " nicht vorhanden!", vbOKOnly + vbExclamation, "NORRATIA")
                GetAuswertungET = "C:\"
            End If
        End If
    End Function

    ''' <summary>
    ''' Same lookup as GetAuswertung with the same first folder "Auswertungen", but it falls back to
    ''' the application's LL folder.
    ''' </summary>
    Public Function GetAuswertungLL(strAuswertung As String) As String
        Dim strPfad As String = ""
        gstrHauptPfad = LesenPfadDokumente()
        Dim teilstrings() As String = Split(gstrHauptPfad, "\")
        For i As Int16 = 0 To teilstrings.Length - 3
            strPfad &= teilstrings(i) & "\"
        Next
        strPfad = strPfad & "Auswertungen\" & strAuswertung
        If File.Exists(strPfad) Then
            GetAuswertungLL = strPfad
        Else
            strPfad = gPfadAnwendung & "LL\" & strAuswertung
            If File.Exists(strPfad) Then
                GetAuswertungLL = strPfad
            Else
                MsgBox("Auswertung " & strPfad & " nicht vorhanden!", vbOKOnly + vbExclamation, "NORRATIA")
                GetAuswertungLL = "C:\"
            End If
        End If
    End Function

    ''' <summary>
    ''' Looks up the id of an mPendenzenListe row that matches every given field. It returns the
    ''' largest matching PendenzenListeId, or 0 when nothing matches or the query fails.
    ''' </summary>
    Public Function PendenzIdNeuLesen(intPendArtId As Integer, intMitarbeiterId As Integer, intProjekteId As Integer, strBem As String, strPrioritaet As String, dtEingang As Date, dtErfasst As Date, dtFrist As Date, dtErledigt As Date, dtFristIntern As Date, strKommentar As String, intVerantId As Integer, intUserId As Integer, strUpdatedDate As String) As Integer
        Dim intPendId, intPendIdNeu, intZaehlerGleich As Integer
        Dim strsql As String
        Dim connection As New SqlConnection
        Dim command As New SqlCommand
        intPendId = 0
        intPendIdNeu = 0
        intZaehlerGleich = 0
        connection.ConnectionString = myConnectionString
        connection.Open()
        Try
            strsql = "SELECT PendenzenListeId from mPendenzenListe where PendenzArtenId = " & intPendArtId
            strsql = strsql & " AND MitarbeiterId = " & intMitarbeiterId
            strsql = strsql & " AND ProjekteId = " & intProjekteId
            strsql = strsql & " AND Bemerkung = @Bem"
            strsql = strsql & " AND Prioritaet = @Prioritaet"
            ' A Date equal to Nothing is the default value 01.01.0001. Such dates add no
            ' condition, so unset dates match any stored value. Set dates are inserted as text
            ' using the current culture's date format.
            If dtEingang <> Nothing Then strsql = strsql & " AND DatumEingang = '" & dtEingang & "'"
            If dtErfasst <> Nothing Then strsql = strsql & " AND DatumErfassung = '" & dtErfasst & "'"
            If dtFrist <> Nothing Then strsql = strsql & " AND DatumFrist = '" & dtFrist & "'"
            If dtErledigt <> Nothing Then strsql = strsql & " AND DatumErledigt = '" & dtErledigt & "'"
            If dtFristIntern <> Nothing Then strsql = strsql & " AND FristIntern = '" & dtFristIntern & "'"
            strsql = strsql & " AND Kommentar = @Kommentar"
            strsql = strsql & " AND VerantwortlicherId = " & intVerantId
            strsql = strsql & " AND UpdatedBy = " & intUserId
            strsql = strsql & " AND UpdatedDate = @UpdatedDate"

            command.Connection = connection
            command.CommandText = strsql
            ' Null strings are passed as empty strings. A stored NULL in these columns never
            ' equals '' in SQL, so those rows are not found.
            command.Parameters.AddWithValue("@Bem", If(strBem, ""))
            command.Parameters.AddWithValue("@Prioritaet", If(strPrioritaet, ""))
            command.Parameters.AddWithValue("@Kommentar", If(strKommentar, ""))
            command.Parameters.AddWithValue("@UpdatedDate", If(strUpdatedDate, ""))
            Dim Reader As SqlDataReader = command.ExecuteReader
            intPendIdNeu = 0
            ' Tracks the maximum id rather than the last one read, because the query has no ORDER
            ' BY and rows may come back in any order.
            While Reader.Read()
                intPendId = Reader.GetValue(0)
                If intPendId > intPendIdNeu Then
                    intPendIdNeu = intPendId
                End If
                intZaehlerGleich = intZaehlerGleich + 1
            End While
            Reader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        connection.Close()
        ' The warning appears only for three or more matches. Two identical rows still return the
        ' higher id without any message.
        If intZaehlerGleich > 2 Then
            MsgBox("Leistung nicht eindeutig! " & vbCr & "Bitte Anhänge kontrollieren!", vbOKOnly + vbCritical, "NORRATIA")
        End If
        PendenzIdNeuLesen = intPendIdNeu
    End Function

    ''' <summary>
    ''' Replaces NULLs with defaults in one batch: PersonenKonto and FibuKonto in mProjekte become
    ''' 0, and FAdressenId in mAdressen becomes ''. On failure it shows a message and returns.
    ''' </summary>
    Public Sub DefaultWerteSetzen()
        Dim command As New SqlCommand
        Dim strsql As String
        Dim connection As New SqlConnection
        Cursor.Current = Cursors.AppStarting
        connection.ConnectionString = myConnectionString
        connection.Open()
        ' The three UPDATE statements are separated only by spaces and are sent as one batch. If
        ' one fails, the later ones may not run.
        strsql = "Update mProjekte set PersonenKonto=0 where PersonenKonto is Null "
        strsql = strsql & "Update mProjekte set FibuKonto=0 where FibuKonto is Null "
        strsql = strsql & "update mAdressen set FAdressenId='' where FAdressenId is Null "

        Try
            command.CommandText = strsql
            command.Connection = connection
            command.CommandType = CommandType.Text
            command.ExecuteNonQuery()
            command.Dispose()
        Catch ex As Exception
            MsgBox("Fehler beim Setzen der Defaultwerte! " & ex.Message, vbOKOnly + vbCritical, "NORRATIA Fehlermeldung!")
            command.Dispose()
            connection.Close()
            Exit Sub
        End Try
        connection.Close()
    End Sub

    ''' <summary>
    ''' Returns True when at least one mRechnung row with FakturenArt 1 or 2 has this invoice
    ''' number. There is no Catch, so query errors reach the caller, but the connection is still
    ''' closed.
    ''' </summary>
    Public Function RechnungsDetailVorhanden(intFakturenNumber As Integer) As Boolean
        Dim strsql As String
        Dim bolVorhanden As Boolean = False
        Dim connection As New SqlConnection
        Dim command As New SqlCommand
        connection.ConnectionString = myConnectionString
        connection.Open()

        strsql = "select Count(*) From mRechnung where FakturenNummer = " & intFakturenNumber & "  and ( FakturenArt = '1' or FakturenArt = '2') "

        command.Connection = connection
        command.CommandText = strsql
        Try
            ' ExecuteScalar returns an Object holding the COUNT(*) value. The comparison with 0
            ' relies on late-bound numeric conversion.
            If command.ExecuteScalar > 0 Then
                bolVorhanden = True
            End If
        Finally
            command.Dispose()
            connection.Close()
        End Try
        RechnungsDetailVorhanden = bolVorhanden
    End Function

    ''' <summary>
    ''' Returns "ProjekteId;FakturenBetrag;mwstb1;mwstb2" for the invoice, leaving any null field
    ''' empty. With no matching row it returns ";;;", so callers can always split it into four
    ''' parts.
    ''' </summary>
    Public Function RechnungsDetailLesen(intFakturenNumber As Integer) As String
        Dim strsql As String
        Dim strRueckgabe As String = ""
        Dim connection As New SqlConnection
        Dim command As New SqlCommand
        connection.ConnectionString = myConnectionString
        connection.Open()
        strsql = "Select ProjekteId,FakturenBetrag, mwstb1, mwstb2 From mRechnung where FakturenNummer = " & intFakturenNumber & "  and ( FakturenArt = '1' or FakturenArt = '2') "
        command.Connection = connection
        command.CommandText = strsql
        Dim Reader As SqlDataReader = Nothing
        Try
        ' GetInt32 and GetDouble require the columns to be int and float respectively. Any other
        ' type raises InvalidCastException, which reaches the caller because there is no Catch.
        Reader = command.ExecuteReader
        While Reader.Read()
            If Not Reader.IsDBNull(0) Then
                ' Each row restarts the string, so with several matches only the last row is
                ' returned. Doubles are formatted with the current culture, so the decimal
                ' separator may be a comma.
                strRueckgabe = Reader.GetInt32(0) & ";"
            Else
                strRueckgabe = ";"
            End If
            If Not Reader.IsDBNull(1) Then
                strRueckgabe = strRueckgabe & Reader.GetDouble(1) & ";"
            Else
                strRueckgabe = strRueckgabe & ";"
            End If
            If Not Reader.IsDBNull(2) Then
                strRueckgabe = strRueckgabe & Reader.GetDouble(2) & ";"
            Else
                strRueckgabe = strRueckgabe & ";"
            End If
            ' The fourth field has no trailing separator. A row of 17, 1080.5, 80.5 and NULL gives
            ' "17;1080.5;80.5;".
            If Not Reader.IsDBNull(3) Then
                strRueckgabe = strRueckgabe & Reader.GetDouble(3)
            End If
        End While
        Finally
            If Reader IsNot Nothing Then Reader.Close()
            connection.Close()
            command.Dispose()
        End Try
        ' A read row always yields at least ";;;", so the result is empty only when no row
        ' matched.
        If strRueckgabe.Trim.Length = 0 Then strRueckgabe = ";;;"
        RechnungsDetailLesen = strRueckgabe
    End Function

    ''' <summary>
    ''' Returns the trimmed input with one check digit appended, built by carrying a single-digit
    ''' state through a lookup table and mapping the final state. An empty input gives "0".
    ''' </summary>
    Public Function StringMitPruefziffer(strESR As String) As String
        Dim strPruefWert As String = "0"
        Dim strPZiffer As String = ""
        strESR = strESR.Trim
        ' Each step prefixes the current one-digit state to the next character and looks up the
        ' resulting number from 0 to 99. The state therefore stays a single digit, and every
        ' possible value has a case. A character that is not a digit makes CInt throw.
        For i As Int16 = 1 To strESR.Length
            ' Worked example for "12": "0" & "1" = 1 gives state "9", then "9" & "2" = 92 gives
            ' state "9".
            Select Case CInt(strPruefWert & Mid(strESR, i, 1))
                Case 0
                    strPruefWert = "0"
                Case 1
                    strPruefWert = "9"
                Case 2
                    strPruefWert = "4"
                Case 3
                    strPruefWert = "6"
                Case 4
                    strPruefWert = "8"
                Case 5
                    strPruefWert = "2"
                Case 6
                    strPruefWert = "7"
                Case 7
                    strPruefWert = "1"
                Case 8
                    strPruefWert = "3"
                Case 9
                    strPruefWert = "5"
                Case 10
                    strPruefWert = "9"
                Case 11
                    strPruefWert = "4"
                Case 12
                    strPruefWert = "6"
                Case 13
                    strPruefWert = "8"
                Case 14
                    strPruefWert = "2"
                Case 15
                    strPruefWert = "7"
                Case 16
                    strPruefWert = "1"
                Case 17
                    strPruefWert = "3"
                Case 18
                    strPruefWert = "5"
                Case 19
                    strPruefWert = "0"
                Case 20
                    strPruefWert = "4"
                Case 21
                    strPruefWert = "6"
                Case 22
                    strPruefWert = "8"
                Case 23
                    strPruefWert = "2"
                Case 24
                    strPruefWert = "7"
                Case 25
                    strPruefWert = "1"
                Case 26
                    strPruefWert = "3"
                Case 27
                    strPruefWert = "5"
                Case 28
                    strPruefWert = "0"
                Case 29
                    strPruefWert = "9"
                Case 30
                    strPruefWert = "6"
                Case 31
                    strPruefWert = "8"
                Case 32
                    strPruefWert = "2"
                Case 33
                    strPruefWert = "7"
                Case 34
                    strPruefWert = "1"
                Case 35
                    strPruefWert = "3"
                Case 36
                    strPruefWert = "5"
                Case 37
                    strPruefWert = "0"
                Case 38
                    strPruefWert = "9"
                Case 39
                    strPruefWert = "4"
                Case 40
                    strPruefWert = "8"
                Case 41
                    strPruefWert = "2"
                Case 42
                    strPruefWert = "7"
                Case 43
                    strPruefWert = "1"
                Case 44
                    strPruefWert = "3"
                Case 45
                    strPruefWert = "5"
                Case 46
                    strPruefWert = "0"
                Case 47
                    strPruefWert = "9"
                Case 48
                    strPruefWert = "4"
                Case 49
                    strPruefWert = "6"
                Case 50
                    strPruefWert = "2"
                Case 51
                    strPruefWert = "7"
                Case 52
                    strPruefWert = "1"
                Case 53
                    strPruefWert = "3"
                Case 54
                    strPruefWert = "5"
                Case 55
                    strPruefWert = "0"
                Case 56
                    strPruefWert = "9"
                Case 57
                    strPruefWert = "4"
                Case 58
                    strPruefWert = "6"
                Case 59
                    strPruefWert = "8"
                Case 60
                    strPruefWert = "7"
                Case 61
                    strPruefWert = "1"
                Case 62
                    strPruefWert = "3"
                Case 63
                    strPruefWert = "5"
                Case 64
                    strPruefWert = "0"
                Case 65
                    strPruefWert = "9"
                Case 66
                    strPruefWert = "4"
                Case 67
                    strPruefWert = "6"
                Case 68
                    strPruefWert = "8"
                Case 69
                    strPruefWert = "2"
                Case 70
                    strPruefWert = "1"
                Case 71
                    strPruefWert = "3"
                Case 72
                    strPruefWert = "5"
                Case 73
                    strPruefWert = "0"
                Case 74
                    strPruefWert = "9"
                Case 75
                    strPruefWert = "4"
                Case 76
                    strPruefWert = "6"
                Case 77
                    strPruefWert = "8"
                Case 78
                    strPruefWert = "2"
                Case 79
                    strPruefWert = "7"
                Case 80
                    strPruefWert = "3"
                Case 81
                    strPruefWert = "5"
                Case 82
                    strPruefWert = "0"
                Case 83
                    strPruefWert = "9"
                Case 84
                    strPruefWert = "4"
                Case 85
                    strPruefWert = "6"
                Case 86
                    strPruefWert = "8"
                Case 87
                    strPruefWert = "2"
                Case 88
                    strPruefWert = "7"
                Case 89
                    strPruefWert = "1"
                Case 90
                    strPruefWert = "5"
                Case 91
                    strPruefWert = "0"
                Case 92
                    strPruefWert = "9"
                Case 93
                    strPruefWert = "4"
                Case 94
                    strPruefWert = "6"
                Case 95
                    strPruefWert = "8"
                Case 96
                    strPruefWert = "2"
                Case 97
                    strPruefWert = "7"
                Case 98
                    strPruefWert = "1"
                Case 99
                    strPruefWert = "3"
            End Select
        Next
        ' Maps the final state to the appended digit. Continuing the example, state 9 gives "1",
        ' so "12" returns "121".
        Select Case CInt(strPruefWert)
            Case 0
                strPZiffer = "0"
            Case 1
                strPZiffer = "9"
            Case 2
                strPZiffer = "8"
            Case 3
                strPZiffer = "7"
            Case 4
                strPZiffer = "6"
            Case 5
                strPZiffer = "5"
            Case 6
                strPZiffer = "4"
            Case 7
                strPZiffer = "3"
            Case 8
                strPZiffer = "2"
            Case 9
                strPZiffer = "1"
        End Select
        Return strESR & strPZiffer
    End Function

End Module
