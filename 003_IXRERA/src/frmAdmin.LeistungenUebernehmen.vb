' Copies the mLeistungen rows of firm gFirma from an import database into the database behind
' myConnectionString, with one INSERT per row. A reader on the first connection streams the source
' rows joined to their VAT codes. For each row, the columns are pulled into local variables with
' NULLs turned into 0 or empty text, the VAT code is mapped to a target MWSTId, and a
' parameterized INSERT is run over a second connection. Progress and per-row errors are appended
' to txtInfo, and the reader and both connections are closed in the Finally block.
Imports System.Data.SqlClient
Partial Public Class frmAdmin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole copy synchronously on the UI thread. A failing insert is reported and
    ''' skipped, while an error in opening or reading ends the loop and escapes the handler once the
    ''' Finally cleanup has run.
    ''' </summary>
    Private Sub btnLstEinlesen_Click(sender As System.Object, e As System.EventArgs) Handles btnLstEinlesen.Click
        Dim strSQL As String
        Dim MyRead As SqlClient.SqlDataReader
        Dim datdate As String

        ' Taken once before the loop, so every row inserted in one run gets the same UpdatedDate;
        ' it is kept as text and handed to the SmallDateTime parameter, which converts it when the
        ' command is sent.
        datdate = CStr(Date.Now)
        Cursor.Current = Cursors.AppStarting
        ' The column order of this SELECT fixes the reader indexes used below: 0 is LeistungenId
        ' and is never read, 14 is dMWST.MWSTCode, 24 Gesperrt, 25 FuerSpesenpauschale and 26
        ' Status. The firm filter sits in the join condition, which for an INNER JOIN limits rows
        ' just as a WHERE would; rows without a matching dMWST entry are left out.
        strSQL = "SELECT mLeistungen.LeistungenId, mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mLeistungen.Gruppe, " &
                 "mLeistungen.Einheit, mLeistungen.FibuKonto, mLeistungen.Faktor, mLeistungen.Intern, mLeistungen.Kostenart, " &
                 "mLeistungen.Kostenstelle, mLeistungen.deutsch, mLeistungen.Franzoesisch,  mLeistungen.Italienisch, mLeistungen.Englisch, " &
                 " dMWST.MWSTCode,  mLeistungen.StundenAnsatz1, mLeistungen.StundenAnsatz2, mLeistungen.StundenAnsatz3,  mLeistungen.StundenAnsatz4, " &
                 "mLeistungen.StundenAnsatz5, mLeistungen.StundenAnsatz6,  mLeistungen.StundenAnsatz7, mLeistungen.StundenAnsatz8, " &
                 "mLeistungen.StundenAnsatzNr, mLeistungen.Gesperrt, mLeistungen.FuerSpesenpauschale, mLeistungen.Status  " &
                 "FROM mLeistungen INNER JOIN dMWST ON mLeistungen.MWSTId = dMWST.MWSTId  AND mLeistungen.FirmaId = " & gFirma

        Dim lngCode, lngFibuKonto, lngNr, lngMWSTId, lngSteuer, lngKSt, lngKoArt As Integer
        Dim dblFaktor, dblIntern, dbSA1, dbSA2, dbSA3, dbSA4, dbSA5, dbSA6, dbSA7, dbSA8 As Double
        Dim strBez, strGruppe, strEinheit, strDeu, strFra, strIta, strEng As String
        Dim lngSaNr, lngPauschale, lngStatus As Integer
        Dim lngCount As Integer

        Dim myCon1 As New SqlConnection
        Dim myCon2 As New SqlConnection
        ' Called before myConnectionString2 is read, with the import database name typed into
        ' txtImportDB.
        StartDBSQL2(txtImportDB.Text, myServer)


        ' myCon1 reads from the import source and myCon2 writes to the target; two connections are
        ' needed because a connection with an open data reader cannot run another command unless
        ' MARS is enabled.
        myCon1.ConnectionString = myConnectionString2
        Try
        myCon1.Open()
        myCon2.ConnectionString = myConnectionString
        myCon2.Open()
        lngCount = 0

        ' The same command object first runs the SELECT on myCon1, then is pointed at myCon2 and
        ' refilled with the INSERT text and parameters for every row.
        Dim MyCon As New SqlClient.SqlCommand
        MyCon.Connection = myCon1
        MyCon.CommandText = strSQL
        MyRead = MyCon.ExecuteReader()

        ' Runs once per source row until Read returns False; if no rows match, nothing is inserted
        ' and txtInfo stays unchanged.
        Do Until MyRead.Read = False

            ' Each column is tested for NULL first, since the typed getters throw on DBNull; NULL
            ' numbers become 0 and NULL text becomes an empty string.
            If MyRead.IsDBNull(1) Then lngCode = 0 Else lngCode = MyRead.GetInt32(1)
            If MyRead.IsDBNull(2) Then strBez = "" Else strBez = MyRead.GetString(2)
            If MyRead.IsDBNull(3) Then strGruppe = "" Else strGruppe = MyRead.GetString(3)
            If MyRead.IsDBNull(4) Then strEinheit = "" Else strEinheit = MyRead.GetString(4)
            If MyRead.IsDBNull(5) Then lngFibuKonto = 0 Else lngFibuKonto = MyRead.GetInt32(5)
            If MyRead.IsDBNull(6) Then dblFaktor = 0 Else dblFaktor = MyRead.GetDouble(6)
            If MyRead.IsDBNull(7) Then dblIntern = 0 Else dblIntern = MyRead.GetDouble(7)
            If MyRead.IsDBNull(8) Then lngKoArt = 0 Else lngKoArt = MyRead.GetInt32(8)
            If MyRead.IsDBNull(9) Then lngKSt = 0 Else lngKSt = MyRead.GetInt32(9)
            If MyRead.IsDBNull(10) Then strDeu = "" Else strDeu = MyRead.GetString(10)
            If MyRead.IsDBNull(11) Then strFra = "" Else strFra = MyRead.GetString(11)
            If MyRead.IsDBNull(12) Then strIta = "" Else strIta = MyRead.GetString(12)
            If MyRead.IsDBNull(13) Then strEng = "" Else strEng = MyRead.GetString(13)
            ' Column 14 is the VAT code from dMWST, not an Id; it is turned back into an MWSTId
            ' further down.
            If MyRead.IsDBNull(14) Then lngSteuer = 0 Else lngSteuer = MyRead.GetInt32(14)
            If MyRead.IsDBNull(15) Then dbSA1 = 0 Else dbSA1 = MyRead.GetDouble(15)
            If MyRead.IsDBNull(16) Then dbSA2 = 0 Else dbSA2 = MyRead.GetDouble(16)
            If MyRead.IsDBNull(17) Then dbSA3 = 0 Else dbSA3 = MyRead.GetDouble(17)
            If MyRead.IsDBNull(18) Then dbSA4 = 0 Else dbSA4 = MyRead.GetDouble(18)
            If MyRead.IsDBNull(19) Then dbSA5 = 0 Else dbSA5 = MyRead.GetDouble(19)
            If MyRead.IsDBNull(20) Then dbSA6 = 0 Else dbSA6 = MyRead.GetDouble(20)
            If MyRead.IsDBNull(21) Then dbSA7 = 0 Else dbSA7 = MyRead.GetDouble(21)
            If MyRead.IsDBNull(22) Then dbSA8 = 0 Else dbSA8 = MyRead.GetDouble(22)
            If MyRead.IsDBNull(23) Then lngSaNr = 0 Else lngSaNr = MyRead.GetInt32(23)
            ' Columns 24 to 26 are read with GetValue and converted to Integer on assignment.
            ' Despite their names, lngPauschale holds Gesperrt, lngStatus holds
            ' FuerSpesenpauschale and lngNr holds Status, and each is written back to the
            ' same-named column below.
            If MyRead.IsDBNull(24) Then lngPauschale = 0 Else lngPauschale = MyRead.GetValue(24)
            If MyRead.IsDBNull(25) Then lngStatus = 0 Else lngStatus = MyRead.GetValue(25)
            If MyRead.IsDBNull(26) Then lngNr = 0 Else lngNr = MyRead.GetValue(26)

            ' The source MWSTId is not copied: MWSTIdLesen is given the VAT code as text, and its
            ' result becomes the new row's MWSTId.
            lngMWSTId = MWSTIdLesen(CStr(lngSteuer))

            ' Counts rows read, whether or not their insert later succeeds; it is used only as the
            ' suffix of the parameter names.
            lngCount = lngCount + 1
            strSQL = "INSERT INTO mLeistungen (LeistungenCode, FirmaId, MWSTId, Bezeichnung, Gruppe, Einheit, FibuKonto, " &
                     "Kostenstelle, Kostenart, Faktor, Intern, Deutsch, Franzoesisch, Italienisch, Englisch, Gesperrt, "
            strSQL = strSQL + " StundenAnsatz1, StundenAnsatz2, StundenAnsatz3, StundenAnsatz4, StundenAnsatz5, StundenAnsatz6, " &
                              "StundenAnsatz7, StundenAnsatz8, StundenAnsatzNr, "
            strSQL = strSQL + " FuerSpesenpauschale, UpdatedBy, UpdatedDate, Status) "
            ' Every placeholder carries the row counter as a suffix, e.g. the third row uses
            ' @LeistungenCode3 and @Status3; these names must match the ones added below character
            ' for character.
            strSQL = strSQL + " VALUES (@LeistungenCode" & CStr(lngCount) & ", @FirmaId" & CStr(lngCount) & ", @MWSTId" & CStr(lngCount) & ", " &
                              "@Bezeichnung" & CStr(lngCount) & ", @Gruppe" & CStr(lngCount) & ", @Einheit" & CStr(lngCount) & ", " &
                              "@FibuKonto" & CStr(lngCount) & ", @KST" & CStr(lngCount) & ", @KOAR" & CStr(lngCount) & ", " &
                              "@Faktor" & CStr(lngCount) & ", @Intern" & CStr(lngCount) & ", @Deutsch" & CStr(lngCount) & ", " &
                              "@Franzoesisch" & CStr(lngCount) & ", @Italienisch" & CStr(lngCount) & ", @Englisch" & CStr(lngCount) & ", " &
                              "@Gesperrt" & CStr(lngCount) & ", "
            strSQL = strSQL + " @StundenAnsatz1" & CStr(lngCount) & ", @StundenAnsatz2" & CStr(lngCount) & ", @StundenAnsatz3" & CStr(lngCount) & "," &
                              "@StundenAnsatz4" & CStr(lngCount) & ", @StundenAnsatz5" & CStr(lngCount) & ", @StundenAnsatz6" & CStr(lngCount) & ", " &
                              "@StundenAnsatz7" & CStr(lngCount) & ", @StundenAnsatz8" & CStr(lngCount) & ", @StundenAnsatzNr" & CStr(lngCount) & ", "
            strSQL = strSQL + " @FuerSpesenpauschale" & CStr(lngCount) & ", @UpdatedBy" & CStr(lngCount) & ", @UpdatedDate" & CStr(lngCount) & ", @Status" & CStr(lngCount) & ")"

            ' Removes the previous row's parameters, so the command holds only the ones named in
            ' the current INSERT.
            MyCon.Parameters.Clear()
            MyCon.Parameters.Add("@LeistungenCode" & CStr(lngCount), SqlDbType.Int, 4, "LeistungenCode").Value = lngCode
            MyCon.Parameters.Add("@FirmaId" & CStr(lngCount), SqlDbType.Int, 4, "FirmaId").Value = gFirma
            MyCon.Parameters.Add("@MWSTId" & CStr(lngCount), SqlDbType.Int, 4, "MWSTId").Value = lngMWSTId
            MyCon.Parameters.Add("@Bezeichnung" & CStr(lngCount), SqlDbType.VarChar, 50, "Bezeichnung").Value = strBez
            MyCon.Parameters.Add("@Gruppe" & CStr(lngCount), SqlDbType.VarChar, 1, "Gruppe").Value = strGruppe
            MyCon.Parameters.Add("@Einheit" & CStr(lngCount), SqlDbType.VarChar, 4, "Einheit").Value = strEinheit
            MyCon.Parameters.Add("@FibuKonto" & CStr(lngCount), SqlDbType.Int, 4, "Fibukonto").Value = lngFibuKonto
            MyCon.Parameters.Add("@Faktor" & CStr(lngCount), SqlDbType.Float, 0, "Faktor").Value = dblFaktor
            MyCon.Parameters.Add("@Intern" & CStr(lngCount), SqlDbType.Float, 0, "Intern").Value = dblIntern
            ' The KST and KOAR placeholders feed Kostenstelle and Kostenart, in the column order
            ' listed in the INSERT.
            MyCon.Parameters.Add("@KST" & CStr(lngCount), SqlDbType.Int, 4, "Kostenstelle").Value = lngKSt
            MyCon.Parameters.Add("@KOAR" & CStr(lngCount), SqlDbType.Int, 4, "Kostenart").Value = lngKoArt
            MyCon.Parameters.Add("@Deutsch" & CStr(lngCount), SqlDbType.VarChar, 100, "Deutsch").Value = strDeu
            MyCon.Parameters.Add("@Franzoesisch" & CStr(lngCount), SqlDbType.VarChar, 100, "Franzoesisch").Value = strFra
            MyCon.Parameters.Add("@Italienisch" & CStr(lngCount), SqlDbType.VarChar, 100, "Italienisch").Value = strIta
            MyCon.Parameters.Add("@Englisch" & CStr(lngCount), SqlDbType.VarChar, 100, "Englisch").Value = strEng
            MyCon.Parameters.Add("@Gesperrt" & CStr(lngCount), SqlDbType.VarChar, 1, "Gesperrt").Value = lngPauschale

            MyCon.Parameters.Add("@StundenAnsatz1" & CStr(lngCount), SqlDbType.Float, 0, "StundenAnsatz1").Value = dbSA1
            MyCon.Parameters.Add("@StundenAnsatz2" & CStr(lngCount), SqlDbType.Float, 0, "StundenAnsatz2").Value = dbSA2
            MyCon.Parameters.Add("@StundenAnsatz3" & CStr(lngCount), SqlDbType.Float, 0, "StundenAnsatz3").Value = dbSA3
            MyCon.Parameters.Add("@StundenAnsatz4" & CStr(lngCount), SqlDbType.Float, 0, "StundenAnsatz4").Value = dbSA4
            MyCon.Parameters.Add("@StundenAnsatz5" & CStr(lngCount), SqlDbType.Float, 0, "StundenAnsatz5").Value = dbSA5
            MyCon.Parameters.Add("@StundenAnsatz6" & CStr(lngCount), SqlDbType.Float, 0, "StundenAnsatz6").Value = dbSA6
            MyCon.Parameters.Add("@StundenAnsatz7" & CStr(lngCount), SqlDbType.Float, 0, "StundenAnsatz7").Value = dbSA7
            MyCon.Parameters.Add("@StundenAnsatz8" & CStr(lngCount), SqlDbType.Float, 0, "StundenAnsatz8").Value = dbSA8
            MyCon.Parameters.Add("@StundenAnsatzNr" & CStr(lngCount), SqlDbType.Int, 4, "StundenAnsatzNr").Value = lngSaNr
            MyCon.Parameters.Add("@FuerSpesenpauschale" & CStr(lngCount), SqlDbType.VarChar, 1, "FuerSpesenpauschale").Value = lngStatus
            MyCon.Parameters.Add("@Status" & CStr(lngCount), SqlDbType.VarChar, 1, "Status").Value = lngNr

            MyCon.Parameters.Add("@UpdatedBy" & CStr(lngCount), SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
            MyCon.Parameters.Add("@UpdatedDate" & CStr(lngCount), SqlDbType.SmallDateTime, 4, "UpdatedDate").Value = datdate
            ' Errors are caught per row, so a failed insert, e.g. a constraint violation in the
            ' target, shows a message box and logs a line in txtInfo, and the loop moves on to the
            ' next row.
            Try
                MyCon.Connection = myCon2
                MyCon.CommandText = strSQL
                MyCon.ExecuteNonQuery()
                ' The log line names the code and description of the row just written.
                txtInfo.Text = txtInfo.Text & "- Leistung " & CStr(lngCode) & " " & strBez & " erstellt" & vbNewLine
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                txtInfo.Text = txtInfo.Text & ">> Fehler beim Erstellen der Leistung " & CStr(lngCode) & vbNewLine
            End Try
        Loop

        Finally
        ' Runs after a completed loop and after an aborted one. MyRead is still Nothing if opening
        ' a connection or ExecuteReader threw, hence the check, and Close on a connection that
        ' never opened does nothing.
        myCon2.Close()
        If MyRead IsNot Nothing Then MyRead.Close()
        myCon1.Close()
        End Try

    End Sub
End Class
