' Dialog that reads, validates and saves one project group of the current company in table
' mProjekteGruppen, whose three-character Code is a two-digit position (Stelle, 1 to 40) followed
' by one letter. DatenLesen looks up the group named by the public strCode, keeps its database key
' and stores the loaded code in strAltCode; a key of zero makes Speichern insert instead of
' update. On update with a changed code, Speichern first rewrites the letter at that position in
' each project's 40-character ProjekteGruppen string of the company, then updates the group row.
' After a save strCode holds the new code and the dialog returns OK; Quit returns Abort.
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class frmProjekteGruppen
    Inherits System.Windows.Forms.Form
    '----------------------------------------------------------
    'Programm:   frmProjekteGruppen
    'Aufgabe:    Projektgruppen bearbeiten
    '----------------------------------------------------------
    Public strCode As String
    '---------------------------------
    'lokale Variable(n):
    '---------------------------------
    Dim intProjekteGruppenId As Integer
    ''' <summary>
    ''' Code as loaded by DatenLesen; Speichern compares it with the entered code to decide whether
    ''' project strings must be rewritten, and takes its last character as the letter to replace.
    ''' </summary>
    Dim strAltCode As String
    Private Sub frmProjekteGruppen_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = gProjektBezeichnungEW & "gruppe bearbeiten" 'Projekt- / Einsatzware
    End Sub
    ''' <summary>
    ''' Empties the three input boxes only; the stored key and strAltCode keep their values, so a
    ''' following save still targets the group last read.
    ''' </summary>
    Sub DatenLoeschen()
        '-------------------------------------------------------
        'Funktion:  Daten im Formular löschen
        '-------------------------------------------------------
        txtStelle.Text = ""
        txtCode.Text = ""
        txtBeschreibung.Text = ""
    End Sub
    Sub DatenLesen()
        '-------------------------------------------------------
        'Funktion:  Daten aus den Projektegruppen-Dateien lesen
        '           und anzeigen
        '-------------------------------------------------------
        Dim strSQL As String
        Dim myConn As New SqlConnection
        Dim mySqlCmd As New SqlCommand
        Dim myRDR As SqlDataReader
        Dim myDA As New SqlDataAdapter

        ' Set before the query, so strAltCode holds the requested code even if no row is found.
        strAltCode = strCode
        ' -------------MSSQL-----------
        If myDatabase = "MSSQL" Then
            strSQL = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
            strSQL = strSQL & " FirmaID = " & gFirma
            strSQL = strSQL & " AND Code = @Code"

            myConn.ConnectionString = myConnectionString
            myConn.Open()
            mySqlCmd.Connection = myConn
            mySqlCmd.CommandText = strSQL
            ' The code goes in as a parameter; a Nothing strCode is sent as an empty string.
            mySqlCmd.Parameters.AddWithValue("@Code", If(strCode, ""))
            'Data reader object is created and command is executed
            myRDR = mySqlCmd.ExecuteReader
            Try
                ' The loop keeps the last matching row; when none matches, intProjekteGruppenId
                ' and the boxes keep their earlier values, so a fresh form stays at key 0 and
                ' Speichern inserts.
                While myRDR.Read()
                    'read the current record and display it in your text boxes
                    If myRDR.IsDBNull(0) Then
                        intProjekteGruppenId = 0
                    Else
                        intProjekteGruppenId = myRDR.GetInt32(0)
                    End If
                    If myRDR.IsDBNull(1) Then
                        txtStelle.Text = ""
                        txtCode.Text = ""
                    Else
                        ' The stored code is split: the first two characters go to Stelle, the
                        ' third to the letter, e.g. "05A" gives Stelle "05" and Code "A".
                        txtStelle.Text = Microsoft.VisualBasic.Left(myRDR.GetString(1), 2)
                        txtCode.Text = Mid(myRDR.GetString(1), 3, 1)
                    End If
                    If myRDR.IsDBNull(2) Then
                        txtBeschreibung.Text = ""
                    Else
                        txtBeschreibung.Text = myRDR.GetString(2)
                    End If
                End While
                myRDR.Close()
                myConn.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
    End Sub
    Private Sub btnSpeichern_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSpeichern.Click
        Dim strSQL, strSQL2 As String
        Dim strJetzt As String

        ' Now is converted to a string here with current culture formatting, dropping fractions of
        ' a second; it is later passed as a SmallDateTime value, which stores whole minutes.
        strJetzt = System.DateTime.Now

        ' DatenUeberpruefung also pads a one-digit Stelle to two digits, so the code strings built
        ' below have the form "05B".
        If DatenUeberpruefung() Then
            ' A key above zero means an existing group was loaded and is updated; zero means
            ' insert.
            If intProjekteGruppenId > 0 Then
                strSQL2 = "SELECT ProjekteGruppenId, Code from mProjekteGruppen where Code = @Code"
                strSQL2 = strSQL2 & " and ProjekteGruppenId <> " & intProjekteGruppenId & " and FirmaId = @FirmaId"
                If myDatabase = "MSSQL" Then
                    Dim myConn As New SqlConnection
                    Dim mySqlCmd As New SqlCommand
                    Dim myCmd As New SqlCommand

                    myConn.ConnectionString = myConnectionString
                    myConn.Open()
                    myCmd.Connection = myConn
                    myCmd.CommandText = strSQL2
                    myCmd.Parameters.AddWithValue("@Code", txtStelle.Text.Trim & UCase(txtCode.Text.Trim))
                    myCmd.Parameters.AddWithValue("@FirmaId", gFirma)
                    ' ExecuteScalar returns the ProjekteGruppenId of another group of the same
                    ' company with the same code; with no such row it returns Nothing, which does
                    ' not compare greater than zero.
                    If myCmd.ExecuteScalar > 0 Then
                        Refresh()
                        MsgBox("Code bereits vorhanden!", MsgBoxStyle.Exclamation)
                        myConn.Close()
                        Exit Sub
                    Else
                        myConn.Close()
                        ' Project strings are rewritten only when the entered code differs from
                        ' the loaded one, and this happens before the group row is updated.
                        If strAltCode.Trim <> txtStelle.Text.Trim & UCase(txtCode.Text.Trim) Then
                            Cursor.Current = Cursors.AppStarting 'Wechsel Cursor
                            ' Projekte entsprechend ändern
                            Dim myDA2 As New SqlDataAdapter
                            Dim intProjekteId As Integer
                            Dim strProjekteGruppen As String
                            Dim strLeft, strMid, strRight As String
                            Dim myRDR As SqlDataReader

                            ' The connection was closed after the duplicate check and is reopened
                            ' for reading all projects of the company.
                            myConn.ConnectionString = myConnectionString
                            myConn.Open()

                            strSQL = "Select ProjekteId, ProjekteGruppen from mProjekte where FirmaId = " & gFirma

                            mySqlCmd.Connection = myConn
                            mySqlCmd.CommandText = strSQL
                            'Data reader object is created and command is executed
                            myRDR = mySqlCmd.ExecuteReader
                            Try
                                While myRDR.Read()
                                    'read the current record and display it in your text boxes
                                    If myRDR.IsDBNull(0) Then
                                        intProjekteId = 0
                                    Else
                                        intProjekteId = myRDR.GetInt32(0)
                                    End If
                                    If myRDR.IsDBNull(1) Then
                                        ' A missing group string is replaced by 40 dots, so the
                                        ' splice below works on a full-length string.
                                        strProjekteGruppen = "........................................"
                                    Else
                                        strProjekteGruppen = myRDR.GetString(1)
                                    End If
                                    ' Worked example with Stelle "05", old code "05A", new letter
                                    ' B: strLeft is characters 1 to 4, strMid character 5,
                                    ' strRight the last 35; the 40-character string is rebuilt
                                    ' with only position 5 possibly changed.
                                    strLeft = Microsoft.VisualBasic.Left(strProjekteGruppen, CInt(txtStelle.Text.Trim) - 1)
                                    strMid = Mid(strProjekteGruppen, CInt(txtStelle.Text.Trim), 1)
                                    strRight = Microsoft.VisualBasic.Right(strProjekteGruppen, 40 - CInt(txtStelle.Text.Trim))
                                    ' Replace acts only on the one-character strMid: if it equals
                                    ' the old letter (last character of strAltCode) it becomes the
                                    ' new letter, any other character stays.
                                    strMid = Replace(strMid, Microsoft.VisualBasic.Right(strAltCode.Trim, 1), UCase(txtCode.Text.Trim))
                                    strProjekteGruppen = strLeft & strMid & strRight

                                    ' Each project is written through its own connection while the
                                    ' reader still holds myConn; an exception from
                                    ' ProjekteGruppenUpdate ends the loop in the Catch below.
                                    ProjekteGruppenUpdate(intProjekteId, strProjekteGruppen)
                                End While
                                myRDR.Close()
                            Catch ex As Exception
                                MsgBox(ex.Message, MsgBoxStyle.Critical)
                                ' The group keeps its old code and the dialog stays open, so
                                ' Speichern can rewrite the projects still holding the old letter.
                                myConn.Close()
                                Cursor.Current = Cursors.Default 'Wechsel Cursor
                                Exit Sub
                            End Try
                            myConn.Close()
                        End If

                        strSQL = "UPDATE mProjekteGruppen Set FirmaId = @FirmaID,"
                        strSQL = strSQL & " Code = @Code,"
                        strSQL = strSQL & " Beschreibung = @Beschreibung,"

                        strSQL = strSQL & " UpdatedBy = @UpdatedBy,"
                        strSQL = strSQL & " UpdatedDate = @UpdatedDate"

                        strSQL = strSQL & " WHERE ProjekteGruppenId = @ProjekteGruppenId"

                        ' The command was last used for the project reader; clearing leaves only
                        ' the parameters of the group update.
                        mySqlCmd.Parameters.Clear()
                        mySqlCmd.Parameters.Add("@FirmaID", SqlDbType.Int, 4, "FirmaID").Value = gFirma
                        ' Covers a Stelle whose trimmed text is one character, e.g. " 7" with a
                        ' leading blank, which DatenUeberpruefung does not pad because it tests
                        ' the untrimmed length; "07" & "C" gives "07C" within the 3-character
                        ' column.
                        If txtStelle.Text.Trim.Length = 1 Then
                            mySqlCmd.Parameters.Add("@Code", SqlDbType.VarChar, 3, "Code").Value = "0" & txtStelle.Text.Trim & fncText(UCase(txtCode.Text.Trim))
                        Else
                            mySqlCmd.Parameters.Add("@Code", SqlDbType.VarChar, 3, "Code").Value = txtStelle.Text.Trim & fncText(UCase(txtCode.Text.Trim))
                        End If
                        mySqlCmd.Parameters.Add("@Beschreibung", SqlDbType.VarChar, 50, "Beschreibung").Value = fncText(txtBeschreibung.Text.Trim)
                        mySqlCmd.Parameters.Add("@UpdatedBy", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                        mySqlCmd.Parameters.Add("@UpdatedDate", SqlDbType.SmallDateTime, 4, "UpdatedDate").Value = strJetzt
                        mySqlCmd.Parameters.Add("@ProjekteGruppenId", SqlDbType.Int, 4, "ProjekteGruppenId").Value = intProjekteGruppenId
                        Try
                            mySqlCmd.Connection = myConn
                            mySqlCmd.CommandText = strSQL
                            ' myConn is closed at this point on both paths, after the duplicate
                            ' check or after the project loop, so it must be opened again here.
                            myConn.Open()
                            mySqlCmd.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical)
                            myConn.Close()
                            Cursor.Current = Cursors.Default 'Wechsel Cursor
                            Exit Sub
                        End Try
                        myConn.Close()
                        Cursor.Current = Cursors.Default 'Wechsel Cursor
                    End If
                End If
            Else
                ' Insert path: the duplicate check covers all groups of the company, since there
                ' is no own row to exclude.
                If myDatabase = "MSSQL" Then
                    strSQL2 = "SELECT ProjekteGruppenId, Code from mProjekteGruppen where Code = @Code"
                    strSQL2 = strSQL2 & " and FirmaId = " & gFirma
                    Dim myConn As New SqlConnection
                    Dim mySqlCmd As New SqlCommand
                    Dim myCmd As New SqlCommand

                    myConn.ConnectionString = myConnectionString
                    myConn.Open()
                    myCmd.Connection = myConn
                    myCmd.CommandText = strSQL2
                    myCmd.Parameters.AddWithValue("@Code", txtStelle.Text.Trim & UCase(txtCode.Text.Trim))
                    ' Here the connection stays open and the same one runs the INSERT.
                    If myCmd.ExecuteScalar > 0 Then
                        Refresh()
                        MsgBox("Code bereits vorhanden!", MsgBoxStyle.Exclamation)
                        myConn.Close()
                        Exit Sub
                    Else
                        ' The new key is not read back into intProjekteGruppenId; the dialog
                        ' closes right after.
                        strSQL = "INSERT INTO mProjekteGruppen (FirmaId, Code, Beschreibung, "
                        strSQL = strSQL & " UpdatedBy, UpdatedDate) "
                        strSQL = strSQL & " VALUES (@FirmaID, @Code, @Beschreibung, @UpdatedBy, @UpdatedDate)"

                        mySqlCmd.Parameters.Add("@FirmaID", SqlDbType.Int, 4, "FirmaID").Value = gFirma
                        If txtStelle.Text.Trim.Length = 1 Then
                            mySqlCmd.Parameters.Add("@Code", SqlDbType.VarChar, 3, "Code").Value = "0" & txtStelle.Text.Trim & fncText(txtCode.Text.Trim.ToUpper)
                        Else
                            mySqlCmd.Parameters.Add("@Code", SqlDbType.VarChar, 3, "Code").Value = txtStelle.Text.Trim & fncText(txtCode.Text.Trim.ToUpper)
                        End If
                        mySqlCmd.Parameters.Add("@Beschreibung", SqlDbType.VarChar, 50, "Beschreibung").Value = fncText(txtBeschreibung.Text.Trim)
                        mySqlCmd.Parameters.Add("@UpdatedBy", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                        mySqlCmd.Parameters.Add("@UpdatedDate", SqlDbType.SmallDateTime, 4, "UpdatedDate").Value = strJetzt

                        Try
                            mySqlCmd.Connection = myConn
                            mySqlCmd.CommandText = strSQL
                            mySqlCmd.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical)
                            myConn.Close()
                            Exit Sub
                        End Try
                        myConn.Close()
                    End If
                End If
            End If
            ' Handing the new code back through strCode lets the opener find the saved group; this
            ' runs after an insert or update, and also when myDatabase is not MSSQL.
            strCode = txtStelle.Text.Trim & UCase(txtCode.Text.Trim)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Writes the complete group string of one project, limited to the current company. A failure
    ''' is passed on, so the save stops before the group's code is changed.
    ''' </summary>
    Private Sub ProjekteGruppenUpdate(ByVal intProjekteId As Integer, ByVal strAdrCode As String)
        Dim strSQL As String
        Dim strJetzt As String

        strJetzt = System.DateTime.Now
        Dim myConn As New SqlConnection
        Dim mySqlCmd As New SqlCommand
        Dim myCmd As New SqlCommand

        myConn.ConnectionString = myConnectionString
        myConn.Open()
        strSQL = "UPDATE mProjekte Set ProjekteGruppen = @ProjekteGruppen,"

        ' UpdatedBy and the key values are numbers joined into the SQL text; the group string and
        ' the date go as parameters.
        strSQL = strSQL & " UpdatedBy = " & gUserId & ","
        strSQL = strSQL & " UpdatedDate = @UpdatedDate"

        ' FirmaId in the WHERE limits the update to the current company, matching the filter of
        ' the project query that supplied the ProjekteId.
        strSQL = strSQL & " Where ProjekteId = " & intProjekteId & " AND FirmaId = " & gFirma

        Try
            mySqlCmd.Connection = myConn
            mySqlCmd.CommandText = strSQL
            mySqlCmd.Parameters.AddWithValue("@ProjekteGruppen", If(strAdrCode, ""))
            ' strJetzt is turned back into a date with CDate, under the same culture that
            ' formatted it.
            mySqlCmd.Parameters.Add("@UpdatedDate", SqlDbType.SmallDateTime).Value = CDate(strJetzt)
            mySqlCmd.ExecuteNonQuery()
        Catch ex As Exception
            ' The connection is closed before rethrowing, and Throw keeps the original stack trace
            ' for the caller's Catch.
            myConn.Close()
            Throw
        End Try
        myConn.Close()
    End Sub
    Private Function DatenUeberpruefung() As Boolean
        '------------------------------------------------------------------
        'Funktion:  Daten auf Plausibilität prüfen bevor sie abgespeichert
        '           werden
        '------------------------------------------------------------------
        Dim bDatenOK As Boolean

        bDatenOK = True
        ' IsNumeric fails on an empty box, so an empty Stelle reaches the Else branch; inside this
        ' branch the length test in effect checks only Code.
        If IsNumeric(txtStelle.Text.Trim) Then
            ' Padding a single digit, e.g. "7" to "07", makes the text match the two-digit prefix
            ' of stored codes.
            If txtStelle.Text.Length = 1 Then
                txtStelle.Text = 0 & txtStelle.Text
            End If
            If txtStelle.Text.Trim.Length = 0 Or txtCode.Text.Trim.Length = 0 Then
                MsgBox("Bitte Stelle und Code erfassen!", MsgBoxStyle.Critical)
                bDatenOK = False
            ElseIf CInt(txtStelle.Text.Trim) < 1 Then
                MsgBox("Stelle muss zwischen 1 und 40 liegen!", MsgBoxStyle.Critical)
                bDatenOK = False
            ElseIf CInt(txtStelle.Text) >= 41 Then
                MsgBox("Stelle muss zwischen 1 und 40 liegen!", MsgBoxStyle.Critical)
                bDatenOK = False
            End If
        Else
            MsgBox("Für Stelle muss eine Zahl zwischen 1 und 40 eingegeben werden!", MsgBoxStyle.Exclamation, "SIEMI")
            bDatenOK = False
        End If
        ' Any failure puts the cursor back on Stelle with its text selected for retyping.
        If Not bDatenOK Then
            txtStelle.SelectAll()
            txtStelle.Focus()
        End If
        DatenUeberpruefung = bDatenOK
    End Function
    Private Sub txtStelle_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Setting Text inside TextChanged raises the event again; the new text has two characters,
        ' so the second call changes nothing.
        If txtStelle.Text.Length = 1 Then
            txtStelle.Text = 0 & txtStelle.Text
        End If
    End Sub
    Private Sub btnQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnQuit.Click
        ' For a dialog shown modally, setting DialogResult closes it; Abort differs from the OK
        ' set after a save.
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort
    End Sub
    Private Sub txtStelle_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStelle.Leave
        ' Stelle mit führender Null auffüllen
        If IsNumeric(txtStelle.Text.Trim) Then
            ' Same padding as in DatenUeberpruefung, applied when focus leaves so "07" shows at
            ' once; non-numeric text is left for the check to reject.
            If txtStelle.Text.Length = 1 Then
                txtStelle.Text = 0 & txtStelle.Text
            End If
        End If
        ' ---------- ENDE txtStelle_Leave
    End Sub

    Private Sub frmProjekteGruppen_HelpRequested(sender As System.Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Dim strHelp As String

        ' The help topic is the form name plus ".htm" inside the file HilfeDatei, shown with
        ' My.Forms.mdiSIEMI as parent.
        strHelp = Me.Name & ".htm"
        Help.ShowHelp(My.Forms.mdiSIEMI, HilfeDatei, HelpNavigator.Topic, strHelp)

    End Sub
End Class
