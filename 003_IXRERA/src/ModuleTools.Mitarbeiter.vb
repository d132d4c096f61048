' Reads master data for employees, users, departments, target times, status rights and services
' from SQL Server, one lookup per function, filtered by the company number Module1.gFirma except
' for the mStatus lookups and the menu-rights query in funkMenuFrei. Each function opens its own
' connection with myConnectionString and runs one SELECT. Most functions keep the value from the
' last row read and return a default (0, -1, 100, empty string or False) when the input is empty,
' nothing matches or an error occurs. Database errors inside the Try are shown in a message box
' instead of being raised, so callers only see the default. The licence check chains three calls:
' AnzMitarbeiterUeberpruefen calls AnzMitarbeiterLesen, which calls
' SollZeitAktiveMitarbeiterAnstellungLesen for every active employee, while funkStatus first
' resolves a status name through StatusIdLesen.
Imports System.Data.SqlClient
Partial Module ModuleTools
    ''' <summary>
    ''' Returns the AbteilungName for the given id within the current company; ids of 0 or below
    ''' skip the query and give an empty string, as do a missing row or a NULL name.
    ''' </summary>
    Public Function AbteilungLesen(ByVal intAbteilungId As Int32) As String
        ' Liest die Abteilungsnummer
        AbteilungLesen = ""
        If intAbteilungId > 0 Then
            Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
            Dim cmdDB As New SqlCommand
            Dim strSQL As String
            ' The company number and numeric ids are concatenated into the SQL text as numbers,
            ' while text inputs in the other functions go through parameters.
            strSQL = "SELECT AbteilungName from mAbteilung where FirmaId = " & Module1.gFirma
            strSQL = strSQL & " AND AbteilungId = " & intAbteilungId
            myConnection.ConnectionString = myConnectionString
            ' Open sits outside the Try, so a failing connection raises to the caller instead of
            ' showing a message box; every function here uses this same layout.
            myConnection.Open()
            Try
                cmdDB.Connection = myConnection
                cmdDB.CommandText = strSQL
                Dim rdrDB As SqlDataReader
                rdrDB = cmdDB.ExecuteReader
                ' If several rows match, each overwrites the result, so the last one read wins.
                While rdrDB.Read()
                    If Not rdrDB.IsDBNull(0) Then AbteilungLesen = rdrDB.GetString(0)
                End While
                rdrDB.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
        End If
    End Function

    ''' <summary>
    ''' Resolves the department of an employee by MitarbeiterId; because of the inner join, an
    ''' employee whose AbteilungId has no row in mAbteilung yields 0, just like an unknown employee.
    ''' </summary>
    Public Function AbteilungIdLesenMitarbeiter(ByVal intUser As Int32) As Int32
        '   leseAbteilungsnummer über den Benutzer bzw. Mitarbeiter
        AbteilungIdLesenMitarbeiter = 0
        If intUser > 0 Then
            Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
            Dim cmdDB As New SqlCommand
            Dim strSQL As String
            strSQL = "SELECT mAbteilung.AbteilungId from mMitarbeiter inner Join mAbteilung on mMitarbeiter.AbteilungId=mAbteilung.AbteilungId where mMitarbeiter.FirmaId = " & Module1.gFirma
            strSQL = strSQL & " AND mMitarbeiter.MitarbeiterId = " & intUser
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                ' Daten lesen
                cmdDB.Connection = myConnection
                cmdDB.CommandText = strSQL
                Dim rdrDB As SqlDataReader
                rdrDB = cmdDB.ExecuteReader
                While rdrDB.Read()
                    AbteilungIdLesenMitarbeiter = rdrDB.GetInt32(0)
                End While
                rdrDB.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
        End If
    End Function

    ''' <summary>
    ''' Looks up SollZeitId by its text code; an empty code, a code with no match and a database
    ''' error all return -1.
    ''' </summary>
    Public Function SollZeitIdLesen(ByVal strSollZeit As String) As Int32
        ' Liest die Sollzeitnummer über den textuellen Wert
        SollZeitIdLesen = -1 ' -1 = = nicht im Stamm, 0 = nicht erfasst, > 0 = erfasster Code im Stamm
        ' Length is tested without Trim, so a code made only of spaces still runs the query.
        If strSollZeit.Length > 0 Then
            Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
            Dim cmdDB As New SqlCommand
            Dim strSQL As String
            strSQL = "SELECT SollZeitId from mSollZeit where FirmaId = " & Module1.gFirma
            strSQL = strSQL & " AND SollZeitCode = @SollZeitCode"
            cmdDB.Parameters.AddWithValue("@SollZeitCode", strSollZeit)
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                ' Daten lesen
                cmdDB.Connection = myConnection
                cmdDB.CommandText = strSQL
                Dim rdrDB As SqlDataReader
                rdrDB = cmdDB.ExecuteReader
                While rdrDB.Read()
                    SollZeitIdLesen = rdrDB.GetInt32(0)
                End While
                rdrDB.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
        End If
    End Function



    ''' <summary>
    ''' Returns the Anstellung value of an active employee (Status '0') for one fiscal year, found
    ''' by Kurzzeichen; if either argument is blank after trimming, the default 100 is returned
    ''' without a query.
    ''' </summary>
    Public Function SollZeitAktiveMitarbeiterAnstellungLesen(ByVal strKurzz As String, ByVal strGJahr As String) As Double
        ' liest die Sollzeit für das Jahr dieses Monats für den gewünschten Mitarbeiter
        ' wenn die Sollzeit nicht gelesen wird, dann immer auf 100 (%) setzen!
        SollZeitAktiveMitarbeiterAnstellungLesen = 100.0   ' Default-Wert
        If strKurzz.Trim.Length > 0 And strGJahr.Trim.Length > 0 Then
            Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
            Dim cmdDB As New SqlCommand
            Dim strSQL As String
            strSQL = "SELECT mMitarbeiter.MitarbeiterId, mMitarbeiter.Status, mMitarbeiterSollIst.Anstellung, mMitarbeiterSollIst.GJahr, mMitarbeiter.Kurzzeichen "
            strSQL = strSQL & "From mMitarbeiter left join mMitarbeiterSollIst on mMitarbeiter.MitarbeiterId = mMitarbeiterSollIst.MitarbeiterId "
            strSQL = strSQL & " where mMitarbeiter.FirmaId = " & Module1.gFirma
            ' The GJahr test is in the WHERE clause, so an employee without a mMitarbeiterSollIst
            ' row for that year returns no row and keeps the 100 default. Example: Kurzzeichen
            ' 'AB' with rows for other years only gives 100.
            strSQL = strSQL & " AND mMitarbeiter.Status = '0' and mMitarbeiter.Kurzzeichen = @Kurzz and mMitarbeiterSollIst.GJahr= @GJahr "
            cmdDB.Parameters.AddWithValue("@Kurzz", strKurzz)
            cmdDB.Parameters.AddWithValue("@GJahr", strGJahr)
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                ' Daten lesen
                cmdDB.Connection = myConnection
                cmdDB.CommandText = strSQL
                Dim rdrDB As SqlDataReader
                rdrDB = cmdDB.ExecuteReader
                While rdrDB.Read()
                    ' GetValue returns an Object that is converted implicitly to Double; a NULL
                    ' Anstellung leaves the value unchanged, so a row holding 80 gives 80 and a
                    ' NULL row leaves 100.
                    If Not rdrDB.IsDBNull(2) Then SollZeitAktiveMitarbeiterAnstellungLesen = rdrDB.GetValue(2) ' Sollzeit lesen
                End While
                rdrDB.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
        End If
    End Function


    ''' <summary>
    ''' Returns BenutzerId for a login name in the current company, or 0 for an empty name or no
    ''' match; errors are shown with a critical-style message box.
    ''' </summary>
    Public Function BenutzerIdLesen(ByVal strBenutzer As String) As Int32
        BenutzerIdLesen = 0
        If strBenutzer.Length > 0 Then
            Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
            Dim cmdDB As New SqlCommand
            Dim strSQL As String
            strSQL = "SELECT BenutzerId from mBenutzer where FirmaId = " & Module1.gFirma
            strSQL = strSQL & " AND BenutzerName = @BenutzerName"
            cmdDB.Parameters.AddWithValue("@BenutzerName", strBenutzer)
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                ' Daten lesen
                cmdDB.Connection = myConnection
                cmdDB.CommandText = strSQL
                Dim rdrDB As SqlDataReader
                rdrDB = cmdDB.ExecuteReader
                While rdrDB.Read()
                    BenutzerIdLesen = rdrDB.GetInt32(0)
                End While
                rdrDB.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
            myConnection.Close()
        End If
    End Function

    Public Function LesenBenutzerMitarbeiter(ByVal intMitarbeiter As Integer) As String
        'LesenBenutzerMitarbeiter = Benutzername aus Tabelle mBenutzer über die Mitarbeiternummer
        'LesenBenutzerMitarbeiter = "" wenn kein Benutzername gefunden oder intMitarbeiter = 0 oder Punkt
        LesenBenutzerMitarbeiter = ""
        ' Holds StatusFlag of the last matched user; it is applied after the connection closes, so
        ' a flag of 1 replaces whatever name was read.
        Dim intAdmin As Integer = 0 ' 1 = Admin, 0 oder sonst = kein Admin
        If intMitarbeiter > 0 Then
            Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
            Dim cmdDB As New SqlCommand
            Dim strSQL As String
            Dim r As SqlDataReader
            strSQL = "SELECT BenutzerName, StatusFlag from mBenutzer where FirmaId = " & Module1.gFirma
            strSQL = strSQL & " AND MitarbeiterId = " & intMitarbeiter
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                ' Daten lesen
                cmdDB.Connection = myConnection
                cmdDB.CommandText = strSQL
                r = cmdDB.ExecuteReader
                ' HasRows only guards the loop; without rows the result stays empty and intAdmin
                ' stays 0.
                If r.HasRows Then
                    While r.Read()
                        If r.IsDBNull(0) Then
                            ' A user row with a NULL name returns this marker text rather than an
                            ' empty string, so callers can tell it apart from no user at all.
                            LesenBenutzerMitarbeiter = "Benutzername leer"
                        Else
                            LesenBenutzerMitarbeiter = r.GetString(0)
                        End If
                        If r.IsDBNull(1) Then
                            intAdmin = 0
                        Else
                            intAdmin = r.GetInt32(1)
                        End If
                    End While
                End If
                r.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
            myConnection.Close()
        End If
        ' Example: a row with BenutzerName 'abc' and StatusFlag 1 returns 'Admin'; with StatusFlag
        ' 0 or NULL it returns 'abc'.
        If intAdmin = 1 Then LesenBenutzerMitarbeiter = "Admin"
    End Function

    Public Function MitarbeiterIdLesen(ByVal strKurzz As String) As Int32
        MitarbeiterIdLesen = -1
        ' The second assignment makes 0 the result for an empty code, no match or an error.
        MitarbeiterIdLesen = 0
        If strKurzz.Length > 0 Then
            Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
            Dim cmdDB As New SqlCommand
            Dim strSQL As String
            strSQL = "SELECT MitarbeiterId from mMitarbeiter where FirmaId = " & Module1.gFirma
            strSQL = strSQL & " AND Kurzzeichen = @Kurzz"
            cmdDB.Parameters.AddWithValue("@Kurzz", strKurzz)
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                ' Daten lesen
                cmdDB.Connection = myConnection
                cmdDB.CommandText = strSQL
                Dim rdrDB As SqlDataReader
                rdrDB = cmdDB.ExecuteReader
                While rdrDB.Read()
                    MitarbeiterIdLesen = rdrDB.GetInt32(0)
                End While
                rdrDB.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
        End If
    End Function

    ''' <summary>
    ''' Counterpart of MitarbeiterIdLesen: returns the Kurzzeichen for a MitarbeiterId, or an empty
    ''' string for ids of 0 or below, no match or a NULL value.
    ''' </summary>
    Public Function MitarbeiterLesen(ByVal intMitarbeiterId As Int32) As String
        ' MitarbeiterLesen = Kurzzeichen zum übergebenen MitarbeiterId
        MitarbeiterLesen = ""
        Dim strSQL As String
        If intMitarbeiterId > 0 Then
            Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
            Dim cmdDB As New SqlCommand
            strSQL = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & Module1.gFirma
            strSQL = strSQL & " AND MitarbeiterId = " & intMitarbeiterId
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                ' Daten lesen
                cmdDB.Connection = myConnection
                cmdDB.CommandText = strSQL
                Dim rdrDB As SqlDataReader
                rdrDB = cmdDB.ExecuteReader
                While rdrDB.Read()
                    If Not rdrDB.IsDBNull(0) Then MitarbeiterLesen = rdrDB.GetString(0)
                End While
                rdrDB.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
            cmdDB.Dispose()
        End If
    End Function

    ''' <summary>
    ''' Checks the licence by comparing element 1 of AnzMitarbeiterLesen, the summed Anstellung
    ''' percentages, against gAnzMit times 100; the head count in element 0 is not used.
    ''' </summary>
    Public Function AnzMitarbeiterUeberpruefen(ByVal bolNeu As Boolean) As Boolean
        ' überprüft, ob die Anzahl vorhandener Mitarbeiter kleiner oder größer als die erlaubte Anzahl aus der Lizenzierung ist
        '       die erlaubte Anzahl der Benutzer wurde am Anfang des Programms festgelegt (Mandat)
        ' Anzahl der Mitarbeiter dahingehend prüfen, ob wir mit dem neuen Mitarbeiter
        '           die zulässige Anzahl nicht überschreiten
        ' wenn NEU = true, dann muss ein neuer Mitarbeiter erfasst werden
        ' wenn false, dann kommen wir vom Lesen und überprüfen die Anzahl
        Dim intAnzMit As Double = CType(AnzMitarbeiterLesen(), Double())(1)
        ' true = Mitarbeiter darf angelegt werden
        If intAnzMit >= gAnzMit * 100.0 And bolNeu = True Then
            ' With bolNeu True the limit counts as reached already at equality. Example: gAnzMit 5
            ' gives a limit of 500; a sum of 500 blocks a new entry but passes a plain check,
            ' while 520 fails both.
            MsgBox("Anzahl Mitarbeiter für Ihre Lizenz erreicht! " & vbCr & "Es können keine weiteren Mitarbeiter erfasst werden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            AnzMitarbeiterUeberpruefen = False
        ElseIf intAnzMit > gAnzMit * 100.0 Then
            MsgBox("Anzahl Mitarbeiter für Ihre Lizenz überschritten! ", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            AnzMitarbeiterUeberpruefen = False
        Else
            AnzMitarbeiterUeberpruefen = True
        End If
    End Function

    ''' <summary>
    ''' Counts active employees (Status '0') other than ADMIN and sums their Anstellung percentages
    ''' for the current year, returning a two-element Double array: index 0 is the head count, index
    ''' 1 is the percentage sum.
    ''' </summary>
    Public Function AnzMitarbeiterLesen() As Array
        ' wir lesen alle aktiven Mitarbeiter und übergeben die Anzahl zurück
        ' das 2. Element, wenn größer 0, zeigt an, dass es am SollZeit-Stamm
        ' einen Fehler gibt!
        Dim strMit(1) As Double   ' das erste Element enthält die Anzahl der aktiven Mitarbeiter und das 2. die Anzahl der nicht berechenbaren SollZeiten 
        Dim intAnzMit As Integer = 0    ' Mitarbeiter zählen
        Dim dblSollZeitAnz As Double = 0    ' Mitarbeiter mit fehlender SollZeit zählen
        Dim strSQL As String
        Dim strKurzz As String

        ' aktiv
        Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
        Dim cmdDB As New SqlCommand
        ' Only Kurzzeichen is needed here; activity uses the same Status '0' test that the
        ' target-time lookup applies.
        strSQL = "SELECT mMitarbeiter.Kurzzeichen " _
               & " FROM mMitarbeiter" _
               & " where mMitarbeiter.FirmaId = " & Module1.gFirma _
               & " AND mMitarbeiter.Status = '0' "
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()
        Try
            ' Daten lesen
            cmdDB.Connection = myConnection
            cmdDB.CommandText = strSQL
            Dim rdrDB As SqlDataReader
            rdrDB = cmdDB.ExecuteReader
            ' Each row triggers a nested SollZeitAktiveMitarbeiterAnstellungLesen call with the
            ' current year converted to text, and that call opens its own second connection while
            ' this reader stays open. Example: one employee with 80, one without a row for the
            ' year, plus ADMIN, give [2, 180].
            While rdrDB.Read()
                If rdrDB.IsDBNull(0) Then
                    ' A NULL Kurzzeichen becomes an empty string, which is not ADMIN and so is
                    ' counted; its lookup skips the query and adds the 100 default.
                    strKurzz = ""
                Else
                    ' The code is upper-cased and trimmed here, so the ADMIN test ignores case and
                    ' spaces, and this form is what the target-time lookup receives.
                    strKurzz = rdrDB.GetString(0).ToUpper.Trim
                End If
                If strKurzz.ToUpper <> "ADMIN" Then intAnzMit = intAnzMit + 1
                ' Sollzeiten zählen
                If strKurzz.ToUpper <> "ADMIN" Then dblSollZeitAnz += SollZeitAktiveMitarbeiterAnstellungLesen(strKurzz, Year(Today))
            End While
            rdrDB.Close()
        Catch ex As Exception
            ' After an error the counts gathered so far are still returned, not zeros.
            MsgBox("Fehler beim Lesen der Mitarbeiter: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
        myConnection.Close()
        ' The Integer count is widened to Double because the array is typed Double.
        strMit(0) = intAnzMit
        strMit(1) = dblSollZeitAnz  ' Achtung: eine unterschiedliche Sollzeitanzahl ist ein Fehler auf der Datenbank!
        Return strMit
    End Function


    ''' <summary>
    ''' Unlike the other lookups, mStatus is queried without FirmaId, so status names are resolved
    ''' across all companies; an empty name or no match gives 0.
    ''' </summary>
    Public Function StatusIdLesen(ByVal strStatus As String) As Int32
        ' liest die Statusnummer anhand des Status-Namens
        StatusIdLesen = 0
        If strStatus.Length > 0 Then
            Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
            Dim cmdDB As New SqlCommand
            Dim strSQL As String
            strSQL = "SELECT StatusId from mStatus"
            strSQL = strSQL & " WHERE StatusName = @StatusName"
            cmdDB.Parameters.AddWithValue("@StatusName", strStatus)
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                cmdDB.Connection = myConnection
                cmdDB.CommandText = strSQL
                Dim rdrDB As SqlDataReader
                rdrDB = cmdDB.ExecuteReader
                While rdrDB.Read()
                    StatusIdLesen = rdrDB.GetInt32(0)
                End While
                rdrDB.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
        End If
    End Function

    ''' <summary>
    ''' Reads the status name by StatusId, also without a company filter; ids of 0 or below return
    ''' an empty string.
    ''' </summary>
    Public Function StatusNameLesen(ByVal intStatusId As Int32) As String
        ' liest den Status-Namen anhand der Statusnummer
        StatusNameLesen = ""
        If intStatusId > 0 Then
            Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
            Dim cmdDB As New SqlCommand
            Dim strSQL As String
            strSQL = "SELECT StatusId,StatusName from mStatus"
            strSQL = strSQL & " WHERE StatusId = " & intStatusId
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                cmdDB.Connection = myConnection
                cmdDB.CommandText = strSQL
                Dim rdrDB As SqlDataReader
                rdrDB = cmdDB.ExecuteReader
                While rdrDB.Read()
                    StatusNameLesen = rdrDB.GetString(1)
                End While
                rdrDB.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
        End If
    End Function

    ''' <summary>
    ''' Returns whether a status has the right for one menu entry: strArt 'jur' reads
    ''' mStatusFunktionTaxJ, 'nat' reads mStatusFunktionTaxN and any other value reads
    ''' mStatusFunktion2.
    ''' </summary>
    Public Function funkStatus(ByVal strStatus As String, ByVal intMenuId As Integer, ByVal strArt As String) As Boolean
        ' Übergeben: Statusname, Menü-Nummer und die Datenbank
        ' Hier: wir übergeben den Status, wir lesen, was fragt die Tabelle als Status ab
        Dim intStatusId As Integer
        Dim intStatusFunktionFlag As Short = 0

        ' An unknown status name yields 0 here, so the query then matches only rows stored with
        ' StatusId 0.
        intStatusId = StatusIdLesen(strStatus)
        ' Lesen und hineinschreiben der Berechtigungen (für entsprechende Geschäftsart)
        Dim strSQL As String
        Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
        Dim cmdDB As New SqlCommand
        ' Abhängig von der gewünschten Datenbank die SQL-Anweisung nehmen
        If strArt = "jur" Then
            ' All three tables are read through the same columns StatusId, MenuId and StatusFlag,
            ' so one reading loop serves every branch.
            strSQL = "SELECT StatusId,MenuId,StatusFlag from mStatusFunktionTaxJ Where FirmaId = " & Module1.gFirma
            strSQL = strSQL & " AND StatusId = " & intStatusId & " AND MenuId = " & intMenuId
        ElseIf strArt = "nat" Then
            strSQL = "SELECT StatusId,MenuId,StatusFlag from mStatusFunktionTaxN Where FirmaId = " & Module1.gFirma
            strSQL = strSQL & " AND StatusId = " & intStatusId & " AND MenuId = " & intMenuId
        Else
            strSQL = "SELECT StatusId,MenuId,StatusFlag from mStatusFunktion2 Where FirmaId = " & Module1.gFirma
            strSQL = strSQL & " AND StatusId = " & intStatusId & " AND MenuId = " & intMenuId
        End If

        myConnection.ConnectionString = myConnectionString
        myConnection.Open()
        Try
            ' Daten lesen
            cmdDB.Connection = myConnection
            cmdDB.CommandText = strSQL
            Dim rdrDB As SqlDataReader
            rdrDB = cmdDB.ExecuteReader

            While rdrDB.Read()
                If rdrDB.IsDBNull(2) Then
                    intStatusFunktionFlag = 0
                Else
                    ' StatusFlag is read as text and converted implicitly to Short, so '1' counts
                    ' as set; a NULL flag is treated as 0.
                    intStatusFunktionFlag = rdrDB.GetString(2)
                End If
            End While
            rdrDB.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        myConnection.Close()

        ' Only the exact flag value 1 grants the right; 0, other numbers, no row or an error all
        ' return False.
        If intStatusFunktionFlag = 1 Then
            funkStatus = True   ' angehakt
        Else
            funkStatus = False  ' nicht angehakt
        End If
    End Function

    ''' <summary>
    ''' Decides by menu name whether the logged-in status (gStatus, gStatusName) may use a rights
    ''' menu: ADMIN and SADMIN pass without a query, and other statuses need a mStatusFunktion2 row
    ''' whose mMenu2 name equals strMenu and whose flag is 1.
    ''' </summary>
    Public Function funkMenuFrei(ByVal strMenu As String) As Boolean
        ' diese Funktion gibt für bestimmte Rechtemenüs frei bzw. unterdrückt sie
        funkMenuFrei = False

        ' gStatusName is upper-cased before comparing, so 'admin' or 'SAdmin' also pass.
        If gStatusName.ToUpper = "ADMIN" Or gStatusName.ToUpper = "SADMIN" Then
            funkMenuFrei = True
        Else
            Dim strSQL As String
            Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
            Dim cmdDB As New SqlCommand
            ' The query returns every menu row for the status; matching on the menu name happens
            ' in the loop rather than in SQL.
            strSQL = "SELECT mStatusFunktion2.MenuId, mMenu2.MenuName, mStatusFunktion2.StatusFlag " _
                & "FROM mStatusFunktion2 INNER JOIN mMenu2 ON mStatusFunktion2.MenuId = mMenu2.MenuId " _
                & " WHERE(mStatusFunktion2.StatusId = " & gStatus & ")"
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                ' Daten lesen
                cmdDB.Connection = myConnection
                cmdDB.CommandText = strSQL
                Dim rdrDB As SqlDataReader
                rdrDB = cmdDB.ExecuteReader
                ' The loop stops as soon as a matching row grants access.
                While rdrDB.Read() And funkMenuFrei = False
                    If Not rdrDB.IsDBNull(1) Then
                        If rdrDB.GetString(1) = strMenu Then
                            If rdrDB.GetString(2) = 1 Then
                                funkMenuFrei = True
                            Else
                                ' The first row with the requested menu name decides: a flag other
                                ' than 1 ends the search with False even if a later row for the
                                ' same name holds 1.
                                Exit While
                            End If
                        End If
                    End If
                End While
                rdrDB.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
        End If
    End Function

    ''' <summary>
    ''' Maps a numeric LeistungenCode to its LeistungenId in the current company; codes of 0 or
    ''' below and unknown codes give 0.
    ''' </summary>
    Public Function LeistungenIdLesen(ByVal intLeistungenCode As Int32) As Int32
        ' Leistungen-Id über den Code liefern
        LeistungenIdLesen = 0
        If intLeistungenCode > 0 Then
            Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
            Dim cmdDB As New SqlCommand
            Dim strSQL As String
            strSQL = "SELECT LeistungenId from mLeistungen where FirmaId = " & Module1.gFirma
            strSQL = strSQL & " AND LeistungenCode = " & intLeistungenCode
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                ' Daten lesen
                cmdDB.Connection = myConnection
                cmdDB.CommandText = strSQL
                Dim rdrDB As SqlDataReader
                rdrDB = cmdDB.ExecuteReader
                While rdrDB.Read()
                    LeistungenIdLesen = rdrDB.GetInt32(0)
                End While
                rdrDB.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
        End If
    End Function

    ''' <summary>
    ''' Counterpart of LeistungenIdLesen, returning 0 for ids of 0 or below or when nothing matches.
    ''' </summary>
    Public Function LeistungenCodeLesen(ByVal intLeistungenId As Int32) As Int32
        ' Leistungencode über die Id liefern
        LeistungenCodeLesen = 0
        If intLeistungenId > 0 Then
            Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
            Dim cmdDB As New SqlCommand
            Dim strSQL As String
            strSQL = "SELECT LeistungenCode from mLeistungen where FirmaId = " & Module1.gFirma
            strSQL = strSQL & " AND LeistungenId = " & intLeistungenId
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                ' Daten lesen
                cmdDB.Connection = myConnection
                cmdDB.CommandText = strSQL
                Dim rdrDB As SqlDataReader
                rdrDB = cmdDB.ExecuteReader
                While rdrDB.Read()
                    LeistungenCodeLesen = rdrDB.GetInt32(0)
                End While
                rdrDB.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
            cmdDB.Dispose()
        End If
    End Function

    ''' <summary>
    ''' Returns True when the proposed service code, or failing that the description, is already
    ''' used in the current company, so True means the value is taken.
    ''' </summary>
    Public Function LeistungenCodeOK(ByVal strLeistungenCode As String, ByVal strLeistungenBez As String) As Boolean
        ' Ist der neue Leistungencode schon vergeben oder die Bez?
        Dim strSQL As String
        Dim intLeistungenCode As Integer
        Dim strLeistungenCodeBez As String
        LeistungenCodeOK = False
        ' A non-blank code string takes priority and the description is ignored; the query runs on
        ' strLeistungenBez only when the code string is blank.
        If strLeistungenCode.Trim.Trim.Length > 0 Then
            ' Only the first six characters are parsed. Example: '123456 - Beratung' gives 123456,
            ' while '12 - Beratung' fails IsNumeric on '12 - B' and becomes 0, so no query runs
            ' and the result is False.
            If IsNumeric(Left(strLeistungenCode, 6)) Then
                intLeistungenCode = CInt(Left(strLeistungenCode, 6))
            Else
                intLeistungenCode = 0
            End If
            strLeistungenCodeBez = ""
        Else
            intLeistungenCode = 0
            strLeistungenCodeBez = strLeistungenBez.Trim
        End If
        ' With neither a positive code nor a description, no query runs and the False default
        ' stands.
        If intLeistungenCode > 0 Or strLeistungenCodeBez.Length > 0 Then
            Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
            Dim cmdDB As New SqlCommand
            If intLeistungenCode > 0 Then
                strSQL = "SELECT LeistungenId from mLeistungen where FirmaId = " & Module1.gFirma
                strSQL = strSQL & " AND LeistungenCode = " & intLeistungenCode
            Else
                strSQL = "SELECT LeistungenId from mLeistungen where FirmaId = " & Module1.gFirma
                strSQL = strSQL & " AND Bezeichnung = @Bezeichnung"
                cmdDB.Parameters.AddWithValue("@Bezeichnung", strLeistungenCodeBez)
            End If
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                ' Daten lesen
                cmdDB.Connection = myConnection
                cmdDB.CommandText = strSQL
                Dim rdrDB As SqlDataReader
                rdrDB = cmdDB.ExecuteReader
                While rdrDB.Read()
                    If Not rdrDB.IsDBNull(0) Then LeistungenCodeOK = True   ' Leistungen-Code bereits vergeben
                    ' oder Leistungen-Bez bereits vergeben
                End While
                rdrDB.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
        End If
    End Function
    ''' <summary>
    ''' Looks up a service by exact description and returns it as 'code - description'. Example:
    ''' code 42 with description 'Beratung' gives '42 - Beratung'; the code is not zero-padded, and
    ''' a NULL code is written as '000000 - '.
    ''' </summary>
    Public Function LeistungenCodeBezLesen(ByVal strBez As String) As String
        ' Code und Bezeichnung der Leistung über die Bezeichnung liefern
        LeistungenCodeBezLesen = ""
        If strBez.Trim.Length > 0 Then
            Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
            Dim cmdDB As New SqlCommand
            Dim strSQL As String
            strSQL = "SELECT LeistungenCode, Bezeichnung from mLeistungen where FirmaId = " & Module1.gFirma
            strSQL = strSQL & " AND Bezeichnung = @Bezeichnung"
            cmdDB.Parameters.AddWithValue("@Bezeichnung", strBez)
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                ' Daten lesen
                cmdDB.Connection = myConnection
                cmdDB.CommandText = strSQL
                Dim rdrDB As SqlDataReader
                rdrDB = cmdDB.ExecuteReader
                While rdrDB.Read()
                    If rdrDB.IsDBNull(0) Then LeistungenCodeBezLesen = "000000 - " _
                        Else LeistungenCodeBezLesen = CStr(rdrDB.GetInt32(0)) & " - "
                    ' Each row resets the text in the statement above before appending, so with
                    ' duplicate descriptions the pair from the last row is returned.
                    If Not rdrDB.IsDBNull(1) Then LeistungenCodeBezLesen &= rdrDB.GetString(1)
                End While
                rdrDB.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
        End If
    End Function

    ''' <summary>
    ''' Returns the description for a service code; because the loop appends with &amp;=, several
    ''' rows with the same code yield their descriptions joined without a separator.
    ''' </summary>
    Public Function LeistungenBezLesen(ByVal intCode As Int32) As String
        ' Über den Code die Bezeichnung lesen
        LeistungenBezLesen = ""
        If intCode > 0 Then
            Dim myConnection As New SqlConnection   ' Verbindung zu DB-Server
            Dim cmdDB As New SqlCommand
            Dim strSQL As String
            strSQL = "SELECT LeistungenCode, Bezeichnung from mLeistungen where FirmaId = " & Module1.gFirma
            strSQL = strSQL & " AND LeistungenCode = " & intCode
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                ' Daten lesen
                cmdDB.Connection = myConnection
                cmdDB.CommandText = strSQL
                Dim rdrDB As SqlDataReader
                rdrDB = cmdDB.ExecuteReader
                While rdrDB.Read()
                    If Not rdrDB.IsDBNull(1) Then LeistungenBezLesen &= rdrDB.GetString(1)
                End While
                rdrDB.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
        End If
    End Function

End Module
