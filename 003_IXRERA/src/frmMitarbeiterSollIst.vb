' Edits one employee's yearly record in mMitarbeiterSollIst: twelve monthly Anstellung values with
' their average, holidays with prior-year carry-over, a Vorjahr value and a Sollzeit code. The
' caller sets strGJahr and intMitarbeiterId and may call DatenLesen to fill the controls from an
' existing row, while Load fills the Sollzeit combo. Leave handlers keep the derived figures
' (average Anstellung, holiday total) in step as the user types. Saving validates, looks up the
' Sollzeit id, checks for a duplicate year, then updates row intSollIstId when strGJahr is set or
' inserts a new row, and closes with OK; Quit closes with Cancel. intSollIstId ties the load to
' the update, and intLastField ties the Leave handlers to the click-selection logic.
Imports System.Data.SqlClient
''' <summary>
''' The controls are the only copy of the record between load and save; the fields below carry which
''' record it is.
''' </summary>
Public Class frmMitarbeiterSollIst

    ''' <summary>
    ''' Year of the record being edited, set by the caller; non-blank makes the save update the
    ''' loaded row, blank makes it insert, and DatenLesen filters on it, turning Nothing into an
    ''' empty string.
    ''' </summary>
    Public strGJahr As String
    ''' <summary>
    ''' Employee whose row is read, checked and written; it is concatenated into every query, so it
    ''' must be set before DatenLesen or a save.
    ''' </summary>
    Public intMitarbeiterId As Integer
    ''' <summary>
    ''' Holds the Sollzeit code of the last row read until the reader loop ends, so the combo is set
    ''' once after all rows.
    ''' </summary>
    Dim strSollzeitCode As String
    ''' <summary>
    ''' Key of the row DatenLesen loaded, 0 when that column was null; the update targets it, and
    ''' the duplicate check on the update path excludes it so the record does not collide with
    ''' itself.
    ''' </summary>
    Dim intSollIstId As Integer
    ''' <summary>
    ''' Tab index of the field last left or clicked; TextMarkieren compares against it to select
    ''' text only on the first click into a field.
    ''' </summary>
    Public intLastField As Integer

    ''' <summary>
    ''' The combo list is built here, so its entries exist only once the form loads.
    ''' </summary>
    Private Sub frmMitarbeiterSollIst_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateSollZeit()
    End Sub


    ''' <summary>
    ''' Fills the controls from the row matching strGJahr, gFirma and intMitarbeiterId; null columns
    ''' become 0 or an empty string, and the holiday total is recomputed afterwards because it is
    ''' not read from the table.
    ''' </summary>
    Public Sub DatenLesen()
        Dim strSql As String
        strSql = "Select " _
         & "mMitarbeiterSollIst.MitarbeiterSollIstId, " _
         & "mMitarbeiterSollIst.GJahr, " _
         & "mMitarbeiterSollIst.Anstellung1, " _
         & "mMitarbeiterSollIst.Anstellung2, " _
         & "mMitarbeiterSollIst.Anstellung3, " _
         & "mMitarbeiterSollIst.Anstellung4, " _
         & "mMitarbeiterSollIst.Anstellung5, " _
         & "mMitarbeiterSollIst.Anstellung6, " _
         & "mMitarbeiterSollIst.Anstellung7, " _
         & "mMitarbeiterSollIst.Anstellung8, " _
         & "mMitarbeiterSollIst.Anstellung9, " _
         & "mMitarbeiterSollIst.Anstellung10, " _
         & "mMitarbeiterSollIst.Anstellung11, " _
         & "mMitarbeiterSollIst.Anstellung12, " _
         & "mMitarbeiterSollIst.Anstellung, " _
         & " mMitarbeiterSollIst.Ferien, " _
         & "mMitarbeiterSollIst.FerienVJ, " _
         & "mMitarbeiterSollIst.Vorjahr, " _
         & "mSollZeit.SollZeitCode " _
         & " " _
         & "FROM " _
         & "mMitarbeiterSollIst Left Outer Join mSollZeit on mMitarbeiterSollIst.SollZeitId = mSollZeit.SollZeitId  " _
         & " WHERE " _
         & "mMitarbeiterSollIst.GJahr = @GJahr AND " _
         & "mMitarbeiterSollIst.FirmaId = " & gFirma & " AND " _
         & "mMitarbeiterSollIst.MitarbeiterId = " & intMitarbeiterId

        ' Only the MSSQL store is read; for any other myDatabase value the controls stay as they
        ' are.
        If myDatabase = "MSSQL" Then
            Dim con As New SqlConnection()
            con.ConnectionString = myConnectionString
            'definiere die sql command
            Dim cmd As SqlCommand
            cmd = New SqlCommand
            'Oeffne die Connection
            con.Open()
            'Assoziere die sql commend mit unserer Connection
            'und definiere command text
            cmd.Connection = con
            cmd.CommandText = strSql
            ' The year travels as a parameter while firm and employee ids are already in the text;
            ' If keeps a Nothing year from reaching AddWithValue.
            cmd.Parameters.AddWithValue("@GJahr", If(strGJahr, ""))
            'definiere ein datareader
            Dim dataReader As SqlDataReader
            ' The reader is opened before the Try, so an error raised by the query itself is not
            ' handled by the Catch below.
            dataReader = cmd.ExecuteReader()
            Try
                ' If several rows match, each overwrites the controls and the last one read wins;
                ' if none match, the controls keep their values and strSollzeitCode keeps whatever
                ' it held before.
                Do While dataReader.Read()
                    'MitarbeiterSollIstId
                    If dataReader.IsDBNull(0) Then
                        intSollIstId = 0
                    Else
                        ' GetInt32, GetString and GetDouble require the stored column types to
                        ' match; a mismatch throws, and the Catch shows the message in a box.
                        intSollIstId = dataReader.GetInt32(0)
                    End If
                    'GJahr
                    If dataReader.IsDBNull(1) Then
                        txtGJahr.Text = ""
                    Else
                        txtGJahr.Text = dataReader.GetString(1)
                    End If
                    'Anstellung1
                    If dataReader.IsDBNull(2) Then
                        uneAnstellung1.Value = 0
                    Else
                        uneAnstellung1.Value = dataReader.GetDouble(2)
                    End If

                    'Anstellung2
                    If dataReader.IsDBNull(3) Then
                        uneAnstellung2.Value = 0
                    Else
                        uneAnstellung2.Value = dataReader.GetDouble(3)
                    End If

                    'Anstellung3
                    If dataReader.IsDBNull(4) Then
                        uneAnstellung3.Value = 0
                    Else
                        uneAnstellung3.Value = dataReader.GetDouble(4)
                    End If

                    'Anstellung4
                    If dataReader.IsDBNull(5) Then
                        uneAnstellung4.Value = 0
                    Else
                        uneAnstellung4.Value = dataReader.GetDouble(5)
                    End If

                    'Anstellung5
                    If dataReader.IsDBNull(6) Then
                        uneAnstellung5.Value = 0
                    Else
                        uneAnstellung5.Value = dataReader.GetDouble(6)
                    End If

                    'Anstellung6
                    If dataReader.IsDBNull(7) Then
                        uneAnstellung6.Value = 0
                    Else
                        uneAnstellung6.Value = dataReader.GetDouble(7)
                    End If

                    'Anstellung7
                    If dataReader.IsDBNull(8) Then
                        uneAnstellung7.Value = 0
                    Else
                        uneAnstellung7.Value = dataReader.GetDouble(8)
                    End If

                    'Anstellung8
                    If dataReader.IsDBNull(9) Then
                        uneAnstellung8.Value = 0
                    Else
                        uneAnstellung8.Value = dataReader.GetDouble(9)
                    End If

                    'Anstellung9
                    If dataReader.IsDBNull(10) Then
                        uneAnstellung9.Value = 0
                    Else
                        uneAnstellung9.Value = dataReader.GetDouble(10)
                    End If

                    'Anstellung10
                    If dataReader.IsDBNull(11) Then
                        uneAnstellung10.Value = 0
                    Else
                        uneAnstellung10.Value = dataReader.GetDouble(11)
                    End If

                    'Anstellung11
                    If dataReader.IsDBNull(12) Then
                        uneAnstellung11.Value = 0
                    Else
                        uneAnstellung11.Value = dataReader.GetDouble(12)
                    End If

                    'Anstellung12
                    If dataReader.IsDBNull(13) Then
                        uneAnstellung12.Value = 0
                    Else
                        uneAnstellung12.Value = dataReader.GetDouble(13)
                    End If

                    'Anstellung gesamt
                    If dataReader.IsDBNull(14) Then
                        uneAnstellung.Value = 0
                    Else
                        uneAnstellung.Value = dataReader.GetDouble(14)
                    End If

                    'Ferien
                    If dataReader.IsDBNull(15) Then
                        uneFerien.Value = 0
                    Else
                        uneFerien.Value = dataReader.GetDouble(15)
                    End If

                    'FerienVJ
                    If dataReader.IsDBNull(16) Then
                        uneFerienVJ.Value = 0
                    Else
                        uneFerienVJ.Value = dataReader.GetDouble(16)
                    End If

                    'Gleitzeit
                    If dataReader.IsDBNull(17) Then
                        uneGleitzeitVJ.Value = 0
                    Else
                        ' The Vorjahr column lands in uneGleitzeitVJ, the same control the save
                        ' writes back to Vorjahr.
                        uneGleitzeitVJ.Value = dataReader.GetDouble(17)
                    End If

                    'Sollzeit
                    If dataReader.IsDBNull(18) Then
                        strSollzeitCode = ""
                    Else
                        strSollzeitCode = dataReader.GetString(18)
                    End If

                Loop
                dataReader.Close()
                ' The combo is set by its text, matching the code string rather than an item
                ' index; the save turns this text back into an id through SollZeitIdLesen.
                cmbSollZeit.Text = strSollzeitCode
                ' Recomputes uneFerienTotal from the freshly loaded values, e.g. Ferien 20 and
                ' FerienVJ 3.5 show 23.5.
                Call Berechnen()
            Catch myerror As Exception
                MsgBox(myerror.Message, MsgBoxStyle.Critical)
            End Try
            ' Reached after a handled error as well, so the connection is closed in both cases.
            con.Close()
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the Sollzeit combo from the mSollZeit entries of firm gFirma with Status '0',
    ''' sorted by SollZeitCode.
    ''' </summary>
    Private Sub PopulateSollZeit()
        If myDatabase = "MSSQL" Then
            Dim strSQL As String
            Dim con As New SqlConnection()
            Dim cmd As New SqlCommand()
            Dim dataReader As SqlDataReader

            strSQL = "SELECT * from mSollZeit where FirmaId = " & gFirma
            strSQL = strSQL & " AND Status='0'"
            'SQL-Kriterien
            strSQL = strSQL & " ORDER BY SollZeitCode"

            'Define Connection
            con.ConnectionString = myConnectionString
            'Open the connection
            con.Open()
            Try
                'Associate the sql command with our connection
                'and define command text
                cmd.Connection = con
                cmd.CommandText = strSQL
                'create new data reader
                dataReader = cmd.ExecuteReader()

                ' Clearing first keeps a repeated call from duplicating entries; the leading blank
                ' item lets the user pick no Sollzeit, which the save stores as no SollZeitId.
                cmbSollZeit.Items.Clear()
                cmbSollZeit.Items.Add("")
                Do While dataReader.Read()
                    ' Column 1 is taken by position from SELECT *, so this relies on the table's
                    ' column order; GetSqlString yields SqlString values and returns
                    ' SqlString.Null instead of throwing on a null.
                    cmbSollZeit.Items.Add(dataReader.GetSqlString(1))
                Loop
                dataReader.Close()
            Catch myerror As Exception
                MsgBox(myerror.Message, MsgBoxStyle.Critical)
            End Try
            con.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If


    End Sub


    ''' <summary>
    ''' Cancel lets the caller tell a dismissed dialog from a completed save, which sets OK.
    ''' </summary>
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Clears every input and the holiday total for a fresh entry; strGJahr, intSollIstId and
    ''' intMitarbeiterId are left as they are, so whether the next save inserts or updates is still
    ''' decided by strGJahr.
    ''' </summary>
    Public Sub DatenLoeschen()
        txtGJahr.Text = ""
        uneAnstellung.Value = 0
        uneAnstellung1.Value = 0
        uneAnstellung2.Value = 0
        uneAnstellung3.Value = 0
        uneAnstellung4.Value = 0
        uneAnstellung5.Value = 0
        uneAnstellung6.Value = 0
        uneAnstellung7.Value = 0
        uneAnstellung8.Value = 0
        uneAnstellung9.Value = 0
        uneAnstellung10.Value = 0
        uneAnstellung11.Value = 0
        uneAnstellung12.Value = 0
        uneFerien.Value = 0
        uneFerienVJ.Value = 0
        uneFerienTotal.Value = 0
        uneGleitzeitVJ.Value = 0
        cmbSollZeit.Text = ""
    End Sub

    ''' <summary>
    ''' Saves in this order: recompute the average, look up the Sollzeit id, validate, check for the
    ''' same year already stored for this employee and firm, then update or insert; only a completed
    ''' write closes the dialog.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        Dim strSQL As String
        Dim strSQLCheck As String
        Dim todayDate As String
        Dim intSollZeitId As Integer

        ' The timestamp is kept as text, formatted by the current culture; the update and the
        ' insert hand it to a DateTime parameter.
        todayDate = Date.Now
        ' Runs before any value is read so uneAnstellung holds the rounded mean of the months,
        ' overriding a typed total; e.g. six months at 100 and six at 50 save 75, and all months
        ' at 0 save 0.
        Call AnstellungBerechnen()
        ' Looked up from the trimmed combo text; a result of 0 or less is treated below as no
        ' Sollzeit.
        intSollZeitId = SollZeitIdLesen(cmbSollZeit.Text.Trim)

        ' A failed validation stops before any connection is opened and leaves the dialog open
        ' with its values.
        If DatenUeberpruefung() = True Then
            ' A non-blank strGJahr means the form was opened for an existing year, so this branch
            ' updates row intSollIstId; the Else branch inserts.
            If Me.strGJahr.Trim.Length > 0 Then
                strSQLCheck = "SELECT MitarbeiterSollIstId,GJahr from mMitarbeiterSollIst where GJahr = @GJahr AND"
                strSQLCheck = strSQLCheck & " MitarbeiterId = " & intMitarbeiterId
                strSQLCheck = strSQLCheck & " AND FirmaId = " & gFirma
                ' Excluding the loaded row lets the record keep its own year while still catching
                ' a change to a year another row of the same employee already uses.
                strSQLCheck = strSQLCheck & " AND MitarbeiterSollIstId <> " & intSollIstId
                If myDatabase = "MSSQL" Then
                    Dim con As New SqlConnection()
                    Dim cmd As New SqlCommand()
                    Dim cmdCheck As New SqlCommand()

                    con.ConnectionString = myConnectionString
                    'Oeffne die Connection
                    con.Open()
                    'Assoziere die sql commend mit unserer Connection
                    'und definiere command text
                    cmdCheck.Connection = con
                    cmdCheck.CommandText = strSQLCheck
                    cmdCheck.Parameters.AddWithValue("@GJahr", txtGJahr.Text.Trim)
                    ' ExecuteScalar returns the first column of the first matching row, here an
                    ' id, so a match with a positive id counts as a duplicate and ends the save
                    ' with the dialog still open.
                    If cmdCheck.ExecuteScalar() > 0 Then
                        Me.Refresh()
                        MsgBox("Geschäftsjahr für den gewählten Mitarbeiter bereits vorhanden!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                        con.Close()
                        Exit Sub
                    Else
                        ' MitarbeiterId and FirmaId are rewritten with their current values, and
                        ' every update resets Status to 0 and stamps UpdatedBy with gUserId.
                        strSQL = "UPDATE mMitarbeiterSollIst Set GJahr = @GJahr,"
                        strSQL = strSQL & " MitarbeiterId = " & intMitarbeiterId & ","
                        strSQL = strSQL & " FirmaId = " & gFirma & ","
                        ' Without a chosen Sollzeit the column is set to NULL explicitly rather
                        ' than keeping its previous value.
                        If intSollZeitId > 0 Then
                            strSQL = strSQL & " SollZeitId = " & intSollZeitId & ","
                        Else
                            strSQL = strSQL & " SollZeitId = NULL, "
                        End If

                        strSQL = strSQL & " Anstellung = @Anstellung,"
                        strSQL = strSQL & " Anstellung1 = @Anstellung1,"
                        strSQL = strSQL & " Anstellung2 = @Anstellung2,"
                        strSQL = strSQL & " Anstellung3 = @Anstellung3,"
                        strSQL = strSQL & " Anstellung4 = @Anstellung4,"
                        strSQL = strSQL & " Anstellung5 = @Anstellung5,"
                        strSQL = strSQL & " Anstellung6 = @Anstellung6,"
                        strSQL = strSQL & " Anstellung7 = @Anstellung7,"
                        strSQL = strSQL & " Anstellung8 = @Anstellung8,"
                        strSQL = strSQL & " Anstellung9 = @Anstellung9,"
                        strSQL = strSQL & " Anstellung10 = @Anstellung10,"
                        strSQL = strSQL & " Anstellung11 = @Anstellung11,"
                        strSQL = strSQL & " Anstellung12 = @Anstellung12,"
                        strSQL = strSQL & " Ferien = @Ferien,"
                        strSQL = strSQL & " FerienVJ = @FerienVJ,"
                        strSQL = strSQL & " Vorjahr = @Vorjahr,"
                        strSQL = strSQL & " UpdatedBy = " & gUserId & ","
                        strSQL = strSQL & " UpdatedDate = @UpdatedDate,"
                        strSQL = strSQL & " Status = 0"
                        ' Only the loaded key selects the row, so on this path DatenLesen must
                        ' have run for this record before saving.
                        strSQL = strSQL & " Where MitarbeiterSollIstId = " & intSollIstId
                        Try
                            'Assoziere die sql commend mit unserer Connection
                            'und definiere command text
                            cmd.Connection = con
                            cmd.CommandText = strSQL
                            cmd.Parameters.AddWithValue("@GJahr", txtGJahr.Text.ToUpper.Trim)
                            ' Values are sent as Float parameters, matching the GetDouble reads in
                            ' DatenLesen.
                            cmd.Parameters.Add("@Anstellung", SqlDbType.Float).Value = uneAnstellung.Value
                            cmd.Parameters.Add("@Anstellung1", SqlDbType.Float).Value = uneAnstellung1.Value
                            cmd.Parameters.Add("@Anstellung2", SqlDbType.Float).Value = uneAnstellung2.Value
                            cmd.Parameters.Add("@Anstellung3", SqlDbType.Float).Value = uneAnstellung3.Value
                            cmd.Parameters.Add("@Anstellung4", SqlDbType.Float).Value = uneAnstellung4.Value
                            cmd.Parameters.Add("@Anstellung5", SqlDbType.Float).Value = uneAnstellung5.Value
                            cmd.Parameters.Add("@Anstellung6", SqlDbType.Float).Value = uneAnstellung6.Value
                            cmd.Parameters.Add("@Anstellung7", SqlDbType.Float).Value = uneAnstellung7.Value
                            cmd.Parameters.Add("@Anstellung8", SqlDbType.Float).Value = uneAnstellung8.Value
                            cmd.Parameters.Add("@Anstellung9", SqlDbType.Float).Value = uneAnstellung9.Value
                            cmd.Parameters.Add("@Anstellung10", SqlDbType.Float).Value = uneAnstellung10.Value
                            cmd.Parameters.Add("@Anstellung11", SqlDbType.Float).Value = uneAnstellung11.Value
                            cmd.Parameters.Add("@Anstellung12", SqlDbType.Float).Value = uneAnstellung12.Value
                            cmd.Parameters.Add("@Ferien", SqlDbType.Float).Value = uneFerien.Value
                            cmd.Parameters.Add("@FerienVJ", SqlDbType.Float).Value = uneFerienVJ.Value
                            cmd.Parameters.Add("@Vorjahr", SqlDbType.Float).Value = uneGleitzeitVJ.Value
                            cmd.Parameters.Add("@UpdatedDate", SqlDbType.DateTime).Value = CDate(todayDate)
                            cmd.ExecuteNonQuery()


                            ' On success the command is disposed and the connection closed before
                            ' falling through to the OK close at the end.
                            cmd.Dispose()
                            con.Close()

                        Catch myerror As Exception
                            ' On failure the connection is closed, the error is shown and the
                            ' dialog stays open with the entered values.
                            con.Close()
                            MsgBox(myerror.Message, MsgBoxStyle.Critical)
                            Exit Sub
                        End Try
                    End If


                End If

            Else

                ' Insert path: any row for this year, employee and firm blocks the insert, since
                ' there is no loaded row to exclude.
                strSQLCheck = "SELECT MitarbeiterSollIstId, GJahr from mMitarbeiterSollIst where GJahr= @GJahr"
                strSQLCheck = strSQLCheck & " AND MitarbeiterId = " & intMitarbeiterId
                strSQLCheck = strSQLCheck & " AND FirmaId = " & gFirma
                If myDatabase = "MSSQL" Then
                    Dim con As New SqlConnection()
                    Dim cmd As New SqlCommand()
                    Dim cmdCheck As New SqlCommand()

                    con.ConnectionString = myConnectionString
                    'Oeffne die Connection
                    con.Open()
                    'Assoziere die sql commend mit unserer Connection
                    'und definiere command text
                    cmdCheck.Connection = con
                    cmdCheck.CommandText = strSQLCheck
                    cmdCheck.Parameters.AddWithValue("@GJahr", txtGJahr.Text.Trim)
                    If cmdCheck.ExecuteScalar() > 0 Then
                        Me.Refresh()
                        MsgBox("Geschäftsjahr für gewählten Mitarbeiter bereits vorhanden!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                        con.Close()
                        Exit Sub
                    Else
                        ' The two statements differ only in whether SollZeitId appears, so without
                        ' a chosen Sollzeit the column is left out of the insert entirely.
                        If intSollZeitId > 0 Then
                            strSQL = "Insert Into mMitarbeiterSollIst (MitarbeiterId,FirmaId,SollZeitId,GJahr, Anstellung, Anstellung1, Anstellung2, Anstellung3, Anstellung4, Anstellung5, Anstellung6, Anstellung7, Anstellung8, Anstellung9, Anstellung10, Anstellung11, Anstellung12, Ferien, FerienVJ, Vorjahr, Frei1, Frei2 ,UpdatedBy,UpdatedDate,Status)"
                            strSQL = strSQL & " Values (@MitarbeiterId, @FirmaId, @SollZeitId, @GJahr, @Anstellung, @Anstellung1, @Anstellung2, @Anstellung3, @Anstellung4, @Anstellung5, @Anstellung6, @Anstellung7, @Anstellung8, @Anstellung9, @Anstellung10, @Anstellung11, @Anstellung12, @Ferien, @FerienVJ, @Vorjahr, @Frei1, @Frei2, @UpdatedBy, @UpdatedDate, @Status) "
                        Else
                            strSQL = "Insert Into mMitarbeiterSollIst (MitarbeiterId,FirmaId,GJahr, Anstellung, Anstellung1, Anstellung2, Anstellung3, Anstellung4, Anstellung5, Anstellung6, Anstellung7, Anstellung8, Anstellung9, Anstellung10, Anstellung11, Anstellung12, Ferien, FerienVJ, Vorjahr, Frei1, Frei2 ,UpdatedBy,UpdatedDate,Status)"
                            strSQL = strSQL & " Values (@MitarbeiterId, @FirmaId, @GJahr, @Anstellung, @Anstellung1, @Anstellung2, @Anstellung3, @Anstellung4, @Anstellung5, @Anstellung6, @Anstellung7, @Anstellung8, @Anstellung9, @Anstellung10, @Anstellung11, @Anstellung12, @Ferien, @FerienVJ, @Vorjahr, @Frei1, @Frei2, @UpdatedBy, @UpdatedDate, @Status) "
                        End If

                        Try
                            'Assoziere die sql commend mit unserer Connection
                            'und definiere command text
                            cmd.Connection = con
                            cmd.CommandText = strSQL
                            cmd.Parameters.Add("@MitarbeiterId", SqlDbType.Int, 8, "MitarbeiterId").Value = intMitarbeiterId
                            cmd.Parameters.Add("@FirmaId", SqlDbType.Int, 8, "FirmaId").Value = gFirma
                            ' The parameter is added only when the statement names @SollZeitId,
                            ' keeping parameters and placeholders in step.
                            If intSollZeitId > 0 Then
                                cmd.Parameters.Add("@SollZeitId", SqlDbType.Int, 8, "SollZeitId").Value = intSollZeitId
                            End If
                            ' Size 10 bounds the year string sent to the server; the sizes given
                            ' for the Float and Int parameters have no effect on those
                            ' fixed-length types.
                            cmd.Parameters.Add("@GJahr", SqlDbType.VarChar, 10, "GJahr").Value = txtGJahr.Text.Trim.ToUpper
                            cmd.Parameters.Add("@Anstellung", SqlDbType.Float, 6, "Anstellung").Value = uneAnstellung.Value
                            cmd.Parameters.Add("@Anstellung1", SqlDbType.Float, 6, "Anstellung1").Value = uneAnstellung1.Value
                            cmd.Parameters.Add("@Anstellung2", SqlDbType.Float, 6, "Anstellung2").Value = uneAnstellung2.Value
                            cmd.Parameters.Add("@Anstellung3", SqlDbType.Float, 6, "Anstellung3").Value = uneAnstellung3.Value
                            cmd.Parameters.Add("@Anstellung4", SqlDbType.Float, 6, "Anstellung4").Value = uneAnstellung4.Value
                            cmd.Parameters.Add("@Anstellung5", SqlDbType.Float, 6, "Anstellung5").Value = uneAnstellung5.Value
                            cmd.Parameters.Add("@Anstellung6", SqlDbType.Float, 6, "Anstellung6").Value = uneAnstellung6.Value
                            cmd.Parameters.Add("@Anstellung7", SqlDbType.Float, 6, "Anstellung7").Value = uneAnstellung7.Value
                            cmd.Parameters.Add("@Anstellung8", SqlDbType.Float, 6, "Anstellung8").Value = uneAnstellung8.Value
                            cmd.Parameters.Add("@Anstellung9", SqlDbType.Float, 6, "Anstellung9").Value = uneAnstellung9.Value
                            cmd.Parameters.Add("@Anstellung10", SqlDbType.Float, 6, "Anstellung10").Value = uneAnstellung10.Value
                            cmd.Parameters.Add("@Anstellung11", SqlDbType.Float, 6, "Anstellung11").Value = uneAnstellung11.Value
                            cmd.Parameters.Add("@Anstellung12", SqlDbType.Float, 6, "Anstellung12").Value = uneAnstellung12.Value
                            cmd.Parameters.Add("@Ferien", SqlDbType.Float, 6, "Ferien").Value = uneFerien.Value
                            cmd.Parameters.Add("@FerienVJ", SqlDbType.Float, 6, "FerienVJ").Value = uneFerienVJ.Value
                            cmd.Parameters.Add("@Vorjahr", SqlDbType.Float, 6, "Vorjahr").Value = uneGleitzeitVJ.Value
                            ' Frei1 and Frei2 are written as 0 on insert and never touched by the
                            ' update.
                            cmd.Parameters.Add("@Frei1", SqlDbType.Float, 6, "Frei1").Value = 0
                            cmd.Parameters.Add("@Frei2", SqlDbType.Float, 6, "Frei2").Value = 0
                            cmd.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                            cmd.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = todayDate
                            ' Status is given as the string "0" and converted to an int when the
                            ' command runs.
                            cmd.Parameters.Add("@Status", SqlDbType.Int, 0, "Status").Value = "0"
                            cmd.ExecuteNonQuery()

                            cmd.Dispose()
                            con.Close()


                        Catch myerror As Exception
                            ' As on the update path, a failure shows the message, closes the
                            ' connection and keeps the dialog open.
                            MsgBox(myerror.Message, MsgBoxStyle.Critical)
                            con.Close()
                            Exit Sub
                        End Try
                    End If


                End If
            End If
            ' Every successful path past the duplicate check ends here, closing with OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Requires only a non-blank year; it shows its own message, so the caller simply stops on
    ''' False.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim blnOk As Boolean

        blnOk = True
        If txtGJahr.Text.Trim.Length = 0 Then
            MsgBox("Bitte Geschäftsjahr erfassen!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            blnOk = False
        End If


        DatenUeberpruefung = blnOk
    End Function

    ''' <summary>
    ''' F1 opens the topic named after the form, e.g. frmMitarbeiterSollIst.htm, in the help file
    ''' HilfeDatei with mdiNORRATIA as owner.
    ''' </summary>
    Private Sub frmMitarbeiterSollIst_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Dim strKeyWord As String

        strKeyWord = Me.Name & ".htm"

        System.Windows.Forms.Help.ShowHelp(mdiNORRATIA, HilfeDatei, HelpNavigator.Topic, _
        strKeyWord)

    End Sub


    ''' <summary>
    ''' The holiday total is derived only here and shown in uneFerienTotal; no query writes it to
    ''' the table.
    ''' </summary>
    Private Sub Berechnen()
        Dim dblFerienTotal As Double

        dblFerienTotal = uneFerien.Value + uneFerienVJ.Value
        uneFerienTotal.Value = dblFerienTotal
    End Sub

    ''' <summary>
    ''' Shared Leave handler for year, holiday and Sollzeit fields: refreshes the holiday total
    ''' after any of them changes and records the field's tab index for TextMarkieren; sender is
    ''' used late-bound, so each handled control must expose TabIndex.
    ''' </summary>
    Private Sub on_leave(ByVal sender As Object, _
                ByVal e As EventArgs) _
                Handles txtGJahr.Leave, uneFerien.Leave, uneFerienVJ.Leave, cmbSollZeit.Leave
        Call Berechnen()
        intLastField = sender.tabindex
    End Sub

    Private Sub on_AfterEnterEditMode(ByVal sender As Object, _
                ByVal e As EventArgs) _
                Handles txtGJahr.AfterEnterEditMode, uneFerien.AfterEnterEditMode, uneFerienVJ.AfterEnterEditMode, cmbSollZeit.AfterEnterEditMode, uneAnstellung1.AfterEnterEditMode, uneAnstellung2.AfterEnterEditMode, uneAnstellung3.AfterEnterEditMode, uneAnstellung4.AfterEnterEditMode, uneAnstellung6.AfterEnterEditMode, uneAnstellung5.AfterEnterEditMode, uneAnstellung7.AfterEnterEditMode, uneAnstellung8.AfterEnterEditMode, uneAnstellung10.AfterEnterEditMode, uneAnstellung12.AfterEnterEditMode, uneAnstellung11.AfterEnterEditMode, uneAnstellung9.AfterEnterEditMode, uneAnstellung.AfterEnterEditMode, uneGleitzeitVJ.AfterEnterEditMode
        ' Selects the whole content on entering edit mode so typing replaces the old value; the
        ' call is late-bound on whichever control raised the event.
        sender.selectAll()
    End Sub
    ''' <summary>
    ''' Only these editors get the click handler; the others rely on the selection made when
    ''' entering edit mode.
    ''' </summary>
    Private Sub Betrag_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uneAnstellung.MouseClick, uneAnstellung1.MouseClick, uneAnstellung5.MouseClick, uneFerienVJ.MouseClick, uneFerien.MouseClick, uneGleitzeitVJ.MouseClick
        Call TextMarkieren(sender)
    End Sub
    ''' <summary>
    ''' Selects all text of a numeric editor on the first click after coming from another field; if
    ''' intLastField already equals the sender's tab index, the click just places the caret, e.g.
    ''' clicking uneFerien after leaving txtGJahr selects its text, a second click there does not.
    ''' </summary>
    Private Sub TextMarkieren(ByVal sender As Object)

        If intLastField <> sender.tabindex Then
            If TypeOf sender Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
                With CType(sender, Infragistics.Win.UltraWinEditors.UltraNumericEditor)
                    .Editor.SelectionStart = 0
                    .Editor.SelectionLength = .Editor.TextLength
                End With
            End If
            ' Stored for any sender type, so the next click in the same control is treated as a
            ' repeat.
            intLastField = sender.tabindex
        End If
    End Sub

    ''' <summary>
    ''' Spreads a typed total across the months only while all twelve are 0: entering 80 sets each
    ''' month to 80, and the save's recalculation then gives (12 × 80) / 12 = 80 again; with any
    ''' month non-zero the typed total stays here but is replaced by the mean at save.
    ''' </summary>
    Private Sub uneAnstellung_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneAnstellung.Leave
        ' anstellung gesamt wurde geaendert!
        If uneAnstellung1.Value + uneAnstellung2.Value + uneAnstellung3.Value + uneAnstellung4.Value + _
            uneAnstellung5.Value + uneAnstellung6.Value + uneAnstellung7.Value + uneAnstellung8.Value + _
            uneAnstellung9.Value + uneAnstellung10.Value + uneAnstellung11.Value + uneAnstellung12.Value = 0 Then
            ' Zero or negative totals are not spread, so the months stay at 0.
            If uneAnstellung.Value > 0 Then
                uneAnstellung1.Value = uneAnstellung.Value
                uneAnstellung2.Value = uneAnstellung.Value
                uneAnstellung3.Value = uneAnstellung.Value
                uneAnstellung4.Value = uneAnstellung.Value
                uneAnstellung5.Value = uneAnstellung.Value
                uneAnstellung6.Value = uneAnstellung.Value
                uneAnstellung7.Value = uneAnstellung.Value
                uneAnstellung8.Value = uneAnstellung.Value
                uneAnstellung9.Value = uneAnstellung.Value
                uneAnstellung10.Value = uneAnstellung.Value
                uneAnstellung11.Value = uneAnstellung.Value
                uneAnstellung12.Value = uneAnstellung.Value
            End If
        End If
    End Sub
    ''' <summary>
    ''' Any monthly change recomputes the total right away so the displayed average follows the
    ''' months.
    ''' </summary>
    Private Sub Anstellung_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneAnstellung1.Leave, uneAnstellung10.Leave, uneAnstellung11.Leave, uneAnstellung12.Leave, uneAnstellung2.Leave, uneAnstellung3.Leave, uneAnstellung4.Leave, uneAnstellung5.Leave, uneAnstellung6.Leave, uneAnstellung7.Leave, uneAnstellung8.Leave, uneAnstellung9.Leave
        Call AnstellungBerechnen()
    End Sub

    ''' <summary>
    ''' Sets the total to the mean of the twelve monthly values rounded to two decimals with
    ''' Math.Round's default half-to-even rule, e.g. ten months at 100 and two at 0 give 1000 / 12 =
    ''' 83.33.
    ''' </summary>
    Private Sub AnstellungBerechnen()
        Dim dblAnstellung As Double
        dblAnstellung = uneAnstellung1.Value + uneAnstellung2.Value + uneAnstellung3.Value + uneAnstellung4.Value + _
        uneAnstellung5.Value + uneAnstellung6.Value + uneAnstellung7.Value + uneAnstellung8.Value + _
        uneAnstellung9.Value + uneAnstellung10.Value + uneAnstellung11.Value + uneAnstellung12.Value
        uneAnstellung.Value = Math.Round(dblAnstellung / 12, 2)

    End Sub


End Class
