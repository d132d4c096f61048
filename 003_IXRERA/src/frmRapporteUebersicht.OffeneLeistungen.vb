' Fills the project info label on the report overview form, drives its budget and limit progress
' bars from SQL Server queries, and sets start or end times from the current clock.
' ProjektGruppenLesen appends one line per matching project group. OffeneLeistungenLesen runs two
' aggregate queries on one connection and appends the open totals for one project. Neither method
' clears lblProInfo; both only append to it. Both act only when myDatabase is "MSSQL" and read
' connection, company, financial-year, budget and limit settings kept in members outside these
' methods.
Imports System.Math
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing.Printing

Partial Public Class frmRapporteUebersicht

    ''' <summary>
    ''' Appends one "Code&lt;tab&gt;Beschreibung" line to lblProInfo for each project group of
    ''' company gFirma whose code is in the list built from the argument, sorted by code.
    ''' </summary>
    Private Sub ProjektGruppenLesen(strProjektGruppen As String)

        If myDatabase = "MSSQL" Then

            Dim sqlConnection1 As New SqlClient.SqlConnection
            Dim sqlCommand1 As New SqlClient.SqlCommand
            Dim sqlReader1 As SqlClient.SqlDataReader
            Dim strWhere As String = ""

            Dim strbefehl As String
            Dim strProGruCode As String

            ' An empty argument is replaced by a fixed string of dots, so the next test is always
            ' true and ProjektGruppenReturn never receives an empty string from here.
            If strProjektGruppen = "" Then
                strProjektGruppen = "........................................"
            End If

            If strProjektGruppen <> "" Then
                strWhere = ProjektGruppenReturn(strProjektGruppen.Trim)
            End If

            ' The value returned by ProjektGruppenReturn is pasted verbatim into the IN list; an
            ' empty return skips the query and leaves the label unchanged.
            If strWhere <> "" Then

                strbefehl = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
                strbefehl = strbefehl & "FirmaID = " & gFirma & " and Code In (" & strWhere & ")" & " Order By Code"

                sqlConnection1.ConnectionString = myConnectionString
                ' Open sits outside the Try, so a failure to connect goes to the caller instead of
                ' the message box.
                sqlConnection1.Open()

                Try

                    sqlCommand1.Connection = sqlConnection1
                    sqlCommand1.CommandText = strbefehl

                    sqlReader1 = sqlCommand1.ExecuteReader
                    While sqlReader1.Read()
                        ' Columns are read by position: 1 is Code and 2 is Beschreibung. A NULL in
                        ' either makes GetString throw; the Catch then shows the message, and
                        ' lines already appended stay in the label.
                        strProGruCode = sqlReader1.GetString(1)
                        strProGruCode = strProGruCode & vbTab
                        strProGruCode = strProGruCode & sqlReader1.GetString(2)
                        lblProInfo.Text &= strProGruCode & vbNewLine
                    End While

                    sqlReader1.Close()

                Catch myException As Exception
                    MsgBox(myException.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try

                ' Reached after both success and a caught error, so the connection is closed in
                ' either case.
                sqlConnection1.Close()
                sqlConnection1.Dispose()
            End If

        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub

    ''' <summary>
    ''' Computes open hours and amounts for one project, shows them in lblProInfo, then sizes the
    ''' budget and limit bars. A first query over the budget period yields dblVerfuegbar for the
    ''' budget bar. A second query over reports up to today yields the displayed totals and the
    ''' limit bar. Ids of zero or less do nothing.
    ''' </summary>
    Private Sub OffeneLeistungenLesen(intProjekteId As Integer)

        Dim dblProStundenI As Double = 0
        Dim dblStundenI As Double = 0
        Dim dblStunden As Double = 0
        Dim dblStundenF As Double = 0
        Dim dblSpesen As Double = 0
        Dim dblSpesenF As Double = 0
        Dim dblPausch As Double = 0
        Dim dblPauschF As Double = 0
        Dim dblNStunden As Double = 0
        Dim dblVerfuegbar As Double = 0
        Dim dtStichDatum As DateTime

        If intProjekteId > 0 Then

            If myDatabase = "MSSQL" Then

                Dim sqlConnection1 As New SqlClient.SqlConnection
                Dim sqlCommand1 As New SqlClient.SqlCommand
                Dim sqlDataReader As SqlClient.SqlDataReader
                Dim strbUmsatz As String
                Dim strCommand As String

                'andere Bedingung
                If gBudgetProjektdauer = True Then
                    ' With gBudgetProjektdauer set, the first query covers every report up to
                    ' today. Otherwise it covers the financial year from gBeginnGeschaeftsJahr up
                    ' to the day before its anniversary.
                    dtStichDatum = Date.Today
                    strbUmsatz = " AND  (mRapporte.FakturenArt= 0 or  mRapporte.FakturenArt= 1) AND mRapporte.RapporteDatum <= @StichDatum"
                Else
                    dtStichDatum = gBeginnGeschaeftsJahr.AddYears(1)

                    ' AddYears(1) followed by AddDays(-1) gives the last day of the financial
                    ' year, so the BETWEEN-style filter below includes both the first and the last
                    ' day.
                    dtStichDatum = dtStichDatum.AddDays(-1)
                    strbUmsatz = " AND  (mRapporte.FakturenArt= 0 or  mRapporte.FakturenArt= 1) AND (mRapporte.RapporteDatum>= @BeginnGJ AND mRapporte.RapporteDatum <= @StichDatum)"
                End If

                ' Each subquery sums one LeistungenCode range for this project under the same
                ' period filter. 100000-399999 is a plain quantity; below 400000 is quantity times
                ' rate times factor; 700200-700400, 700100 and 700000 are plain quantities;
                ' 400000-599999, 600000-699999 and 800000-899999 are quantity times factor;
                ' 900000-999999 is a quantity. SUM over no rows yields NULL.
                strCommand = "SELECT mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId,"
                strCommand &= "( Select sum(mRapporte.Anzahl)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode between 100000 and 399999) And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ") as Stunden, "
                strCommand &= "( Select sum(mRapporte.Anzahl * mRapporte.AnsatzBetrag * mRapporte.LeistungenFaktor)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode < 400000) And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ") as StdFranken, "
                strCommand &= "( Select sum(mRapporte.anzahl)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode >= 700200 and  mLeistungen.LeistungenCode <= 700400) And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ")  as AbzuegeFranken, "
                strCommand &= "( Select sum(mRapporte.anzahl)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode = 700100) And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ")  as ZuschlaegeFranken, "
                strCommand &= "( Select sum(mRapporte.anzahl)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode = 700000) And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ")  as SpesenpauschaleFranken, "
                strCommand &= "( Select sum(mRapporte.anzahl  * mRapporte.LeistungenFaktor)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode >= 400000 and mLeistungen.LeistungenCode < 600000)  And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ")  as SpesenFranken,  "
                strCommand &= "( Select sum(mRapporte.anzahl  * mRapporte.LeistungenFaktor)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode >= 600000 and  mLeistungen.LeistungenCode < 700000) And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ")  as PauschFranken,  "
                strCommand &= "( Select sum(mRapporte.anzahl  * mRapporte.LeistungenFaktor)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode >= 800000 and mLeistungen.LeistungenCode < 900000)  And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ")  as AkontoFakturen,  "
                strCommand &= "( Select sum(mRapporte.anzahl)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode between 900000 and 999999)  And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ") as NStunden "
                ' The outer FROM with alias A only decides whether a row comes back. Grouping by
                ' the project columns collapses the matching reports into one row carrying the
                ' subquery sums. With no matching report the reader returns nothing and all totals
                ' stay zero.
                strCommand &= " FROM ((mRapporte A INNER JOIN mProjekte ON A.ProjekteID = mProjekte.ProjekteId) "
                strCommand &= " INNER JOIN mLeistungen ON A.LeistungenId = mLeistungen.LeistungenId) "
                strCommand &= " WHERE A.ProjekteId = " & intProjekteId
                ' The outer filter repeats the period chosen above, written against alias A
                ' instead of mRapporte.
                If gBudgetProjektdauer = True Then
                    strCommand &= " AND  (A.FakturenArt= 0 or A.FakturenArt= 1) AND A.RapporteDatum <= @StichDatum"
                Else
                    strCommand &= " AND  (A.FakturenArt= 0 or A.FakturenArt= 1) AND (A.RapporteDatum>= @BeginnGJ AND A.RapporteDatum <= @StichDatum)"
                End If

                strCommand &= " group by mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.projekteId"

                sqlConnection1.ConnectionString = myConnectionString
                sqlConnection1.Open()

                Try
                    sqlCommand1.Connection = sqlConnection1
                    sqlCommand1.CommandText = strCommand
                    sqlCommand1.Parameters.Clear()
                    sqlCommand1.Parameters.AddWithValue("@StichDatum", dtStichDatum)
                    ' @BeginnGJ is supplied in both cases, but only the financial-year text refers
                    ' to it.
                    sqlCommand1.Parameters.AddWithValue("@BeginnGJ", gBeginnGeschaeftsJahr)
                    sqlDataReader = sqlCommand1.ExecuteReader
                    While sqlDataReader.Read
                        ' Reader positions are 3 Stunden, 4 StdFranken, 5 AbzuegeFranken, 6
                        ' ZuschlaegeFranken, 7 SpesenpauschaleFranken, 8 SpesenFranken, 9
                        ' PauschFranken, 10 AkontoFakturen and 11 NStunden. Each value is rounded
                        ' to two decimals, and a NULL sum leaves the zero in place.
                        If Not sqlDataReader.IsDBNull(4) Then dblStundenI = Round(sqlDataReader.GetDouble(4), 2)
                        If Not sqlDataReader.IsDBNull(5) Then dblStundenF = Round(sqlDataReader.GetDouble(5), 2)
                        If Not sqlDataReader.IsDBNull(6) Then dblPauschF = Round(sqlDataReader.GetDouble(6), 2)
                        If Not sqlDataReader.IsDBNull(7) Then dblSpesen = Round(sqlDataReader.GetDouble(7), 2)
                        If Not sqlDataReader.IsDBNull(8) Then dblSpesenF = Round(sqlDataReader.GetDouble(8), 2)
                        If Not sqlDataReader.IsDBNull(9) Then dblPausch = Round(sqlDataReader.GetDouble(9), 2)
                        If Not sqlDataReader.IsDBNull(10) Then dblNStunden = Round(sqlDataReader.GetDouble(10), 2)
                    End While

                    sqlDataReader.Close()

                    ' Budget usage is StdFranken plus PauschFranken plus ZuschlaegeFranken minus
                    ' AbzuegeFranken; for example, 12000 + 3000 + 500 - 500 = 15000. It survives
                    ' the reset below and feeds only the budget bar.
                    dblVerfuegbar = dblStundenI + dblPausch + dblPauschF - dblStundenF

                Catch myException As Exception
                    MsgBox(myException.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try

                ' Resetting here keeps first-query values out of the second query's totals when
                ' its reader returns no row. dblVerfuegbar is left as computed.
                dblProStundenI = 0
                dblStundenI = 0
                dblStunden = 0
                dblStundenF = 0
                dblSpesen = 0
                dblSpesenF = 0
                dblPausch = 0
                dblPauschF = 0
                dblNStunden = 0

                'andere Bedingung
                dtStichDatum = Date.Today
                ' The second query counts only reports with FakturenArt 0 dated up to today,
                ' whatever gBudgetProjektdauer says.
                strbUmsatz = " AND mRapporte.FakturenArt = 0  AND mRapporte.RapporteDatum <= @StichDatum"     'bis Stichdatum

                strCommand = "SELECT mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId,"
                strCommand &= "( Select sum(mRapporte.Anzahl)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode between 100000 and 399999) And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ") as Stunden, "
                ' Money columns here also multiply by ProAnzahl and by the share left after the
                ' Rabatt percent. For example, 2 hours at 150 with factor 1, ProAnzahl 1 and
                ' Rabatt 10 give 2*150*1*1*90/100 = 270.
                strCommand &= "( Select sum(mRapporte.Anzahl * mRapporte.AnsatzBetrag * mRapporte.LeistungenFaktor * mRapporte.ProAnzahl*(100-mRapporte.Rabatt)/100)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode < 400000) And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ") as StdFranken, "
                strCommand &= "( Select sum(mRapporte.anzahl)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode >= 700200 and  mLeistungen.LeistungenCode <= 700400) And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ")  as AbzuegeFranken, "
                strCommand &= "( Select sum(mRapporte.anzahl)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode = 700100) And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ")  as ZuschlaegeFranken, "
                strCommand &= "( Select sum(mRapporte.anzahl)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode = 700000) And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ")  as SpesenpauschaleFranken, "
                strCommand &= "( Select sum(mRapporte.anzahl  * mRapporte.LeistungenFaktor * mRapporte.ProAnzahl*(100-mRapporte.Rabatt)/100)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode >= 400000 and mLeistungen.LeistungenCode < 600000)  And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ")  as SpesenFranken,  "
                strCommand &= "( Select sum(mRapporte.anzahl  * mRapporte.LeistungenFaktor * mRapporte.ProAnzahl*(100-mRapporte.Rabatt)/100)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode >= 600000 and  mLeistungen.LeistungenCode < 700000) And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ")  as PauschFranken,  "
                strCommand &= "( Select sum(mRapporte.anzahl  * mRapporte.LeistungenFaktor * mRapporte.ProAnzahl*(100-mRapporte.Rabatt)/100)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode >= 800000 and mLeistungen.LeistungenCode < 900000)  And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ")  as AkontoFakturen,  "
                strCommand &= "( Select sum(mRapporte.anzahl)  "
                strCommand &= "From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId  "
                strCommand &= "Where (mLeistungen.LeistungenCode between 900000 and 999999)  And mRapporte.ProjekteId = " & intProjekteId & strbUmsatz & ") as NStunden "
                strCommand &= " FROM ((mRapporte A INNER JOIN mProjekte ON A.ProjekteID = mProjekte.ProjekteId) "
                strCommand &= " INNER JOIN mLeistungen ON A.LeistungenId = mLeistungen.LeistungenId) "
                strCommand &= " WHERE A.ProjekteId = " & intProjekteId
                strCommand &= " AND A.FakturenArt = 0 AND A.RapporteDatum <= @StichDatum"
                strCommand &= " group by mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId "

                ' Runs on the connection still open from the first query, so Close must stay after
                ' this block. An error caught in the first query does not stop this one.
                Try
                    sqlCommand1.Connection = sqlConnection1
                    sqlCommand1.CommandText = strCommand
                    sqlCommand1.Parameters.Clear()
                    sqlCommand1.Parameters.AddWithValue("@StichDatum", dtStichDatum)
                    sqlDataReader = sqlCommand1.ExecuteReader
                    While sqlDataReader.Read
                        ' Same positions as in the first query, plus position 3 (Stunden) into
                        ' dblProStundenI and position 11 (NStunden) into dblStunden.
                        If Not sqlDataReader.IsDBNull(3) Then dblProStundenI = Round(sqlDataReader.GetDouble(3), 2)
                        If Not sqlDataReader.IsDBNull(4) Then dblStundenI = Round(sqlDataReader.GetDouble(4), 2)
                        If Not sqlDataReader.IsDBNull(5) Then dblStundenF = Round(sqlDataReader.GetDouble(5), 2)
                        If Not sqlDataReader.IsDBNull(6) Then dblPauschF = Round(sqlDataReader.GetDouble(6), 2)
                        If Not sqlDataReader.IsDBNull(7) Then dblSpesen = Round(sqlDataReader.GetDouble(7), 2)
                        If Not sqlDataReader.IsDBNull(8) Then dblSpesenF = Round(sqlDataReader.GetDouble(8), 2)
                        If Not sqlDataReader.IsDBNull(9) Then dblPausch = Round(sqlDataReader.GetDouble(9), 2)
                        If Not sqlDataReader.IsDBNull(10) Then dblNStunden = Round(sqlDataReader.GetDouble(10), 2)
                        If Not sqlDataReader.IsDBNull(11) Then dblStunden = Round(sqlDataReader.GetDouble(11), 2)
                    End While

                    sqlDataReader.Close()

                    ' AkontoFakturen is taken off StdFranken before the open amount is built.
                    dblStundenI -= dblNStunden

                Catch myException As Exception
                    MsgBox(myException.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try

                sqlConnection1.Close()
                sqlConnection1.Dispose()

                ' A blank line separates the group lines from three tab-aligned values formatted
                ' by fncSetFormatControl.
                lblProInfo.Text &= vbNewLine

                lblProInfo.Text &= "offene Std.: " & vbTab & fncSetFormatControl(dblProStundenI) & vbNewLine
                lblProInfo.Text &= "offene n. Std.: " & vbTab & fncSetFormatControl(dblStunden) & vbNewLine
                ' Open amount = StdFranken after that deduction + PauschFranken + SpesenFranken +
                ' SpesenpauschaleFranken + ZuschlaegeFranken - AbzuegeFranken.
                lblProInfo.Text &= "offener Betrag: " & vbTab & fncSetFormatControl(dblStundenI + dblPausch + dblSpesenF + dblSpesen + dblPauschF - dblStundenF) & vbNewLine

                Dim dblValue As Double

                If dblBudgetInfo > 0 Then
                    ' Percent of budget used, rounded with Math.Round's default banker's rounding.
                    ' A budget of 20000 with dblVerfuegbar 15000 gives 75, shown as a green bar at
                    ' 75. A dblVerfuegbar of 25000 gives 125, which is capped at 100, turned red
                    ' and signalled with a beep.
                    dblValue = Round(100 / dblBudgetInfo * dblVerfuegbar)

                    If dblValue > 100 Then
                        pbBudget.Value = 100
                        pbBudget.ForeColor = Color.Red
                        pbBudget.Visible = True
                        lblBudget.Visible = True
                        Beep()
                    ElseIf dblValue > 0 Then
                        pbBudget.Value = dblValue
                        pbBudget.ForeColor = Color.Green
                        pbBudget.Visible = True
                        lblBudget.Visible = True
                    Else
                        ' Zero or negative usage shows an empty bar but keeps the bar and its
                        ' label visible.
                        pbBudget.Value = 0
                        pbBudget.Visible = True
                        lblBudget.Visible = True
                    End If
                Else
                    ' Without a positive budget the bar and its label are hidden, which also
                    ' avoids dividing by zero.
                    pbBudget.Value = 0
                    pbBudget.Visible = False
                    lblBudget.Visible = False
                End If

                If dblLimiteInfo > 0 Then
                    ' Limit usage is the open amount shown above minus AkontoFakturen once more.
                    ' For example, an open amount of 9000, AkontoFakturen of 1000 and a limit of
                    ' 10000 give 80.
                    dblValue = Round(100 / dblLimiteInfo * (dblStundenI + dblPausch + dblSpesenF + dblSpesen + dblPauschF - dblStundenF - dblNStunden))

                    ' Capping, colours, beep and hiding follow the same pattern as the budget bar,
                    ' using pbLimite and lblLim.
                    If dblValue > 100 Then
                        pbLimite.Value = 100
                        pbLimite.ForeColor = Color.Red
                        pbLimite.Visible = True
                        lblLim.Visible = True
                        Beep()
                    ElseIf dblValue > 0 Then
                        pbLimite.Value = dblValue
                        pbLimite.ForeColor = Color.Green
                        pbLimite.Visible = True
                        lblLim.Visible = True
                    Else
                        pbLimite.Value = 0
                        pbLimite.Visible = True
                        lblLim.Visible = True
                    End If
                Else
                    pbLimite.Value = 0
                    pbLimite.Visible = False
                    lblLim.Visible = False
                End If

            ElseIf myDatabase = "Pervasive" Then
            End If

        End If

    End Sub

    Private Sub btnvonZeit_Click(sender As Object, e As EventArgs) Handles btnvonZeit.Click
        ' Stamps the current time of day into the start field through implicit conversion to text,
        ' then calls ZeitBerechnen and afterwards SeiteGeaendert.
        txtZeitVon.Text = TimeOfDay
        ZeitBerechnen()
        SeiteGeaendert()
    End Sub

    Private Sub btnBisZeit_Click(sender As Object, e As EventArgs) Handles btnBisZeit.Click
        ' Stamps the current time into the end field, calling SeiteGeaendert before ZeitBerechnen.
        txtZeitBis.Text = TimeOfDay
        SeiteGeaendert()
        ZeitBerechnen()
    End Sub

End Class
