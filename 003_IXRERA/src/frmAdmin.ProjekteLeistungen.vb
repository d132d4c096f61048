' Imports project and service-code data for the admin form. DatenSpeichernProjekt makes sure a
' project exists for a search key: it looks the key up in mProjekte and, when no positive id comes
' back, inserts a default record using the lead currency, company and user taken from globals.
' btnLeistungen_Click reads a semicolon-separated text file named in txtFileName, passes each
' complete 19-column row to DatenSpeichernLstCode, and writes the import and error totals to
' txtInfo. Each method opens its own connection from myConnectionString and reports failures
' through message boxes or its return value, not by throwing.
Imports Infragistics.Win.UltraWinGrid
Imports System.Text
Imports System.IO
Imports System.Data
Imports System.Data.Common

Partial Public Class frmAdmin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when a project with the key already exists or the insert succeeds. Returns
    ''' False when the insert fails, or silently when the connection or lookup fails. The address id
    ''' also serves as the person id and as a suffix for parameter names.
    ''' </summary>
    Private Function DatenSpeichernProjekt(ByVal intAdressenId As Integer, strSuchschluessel As String) As Boolean

        Dim cmdLookup As New SqlClient.SqlCommand

        Dim cmdNeu As New SqlClient.SqlCommand
        Dim conNeu As New SqlClient.SqlConnection
        Dim conLookup As New SqlClient.SqlConnection

        Dim strSql As String
        Dim strSqlLookup As String

        Dim bolOK As Boolean

        Dim intmWaehrungId As Integer
        Dim intPersonId As Integer

        Dim datDatum As String

        bolOK = True

        ' The current local time is kept as text, and the DateTime parameter for UpdatedDate
        ' receives this string.
        datDatum = CStr(Date.Now())
        ' The new project's currency comes from the global lead currency.
        intmWaehrungId = WaehrungIdLesen(gLeitWaehrung)
        intPersonId = intAdressenId

        Try
            conLookup.ConnectionString = myConnectionString
            conLookup.Open()

            strSqlLookup = "SELECT ProjekteId, ProjekteCode from mProjekte " &
                       "where ProjekteCode = @ProjekteCode "
            cmdLookup.Connection = conLookup
            cmdLookup.CommandText = strSqlLookup
            cmdLookup.Parameters.Add("@ProjekteCode", SqlDbType.VarChar, 50).Value = strSuchschluessel.ToUpper().Trim()

            ' ExecuteScalar yields the ProjekteId of the first matching row, and the insert runs
            ' only when that is not above zero, as when no row matches. Because the key is
            ' uppercased and trimmed, "ab12 " is looked up as "AB12".
            If Not cmdLookup.ExecuteScalar() > 0 Then
                ' projekte
                conNeu.ConnectionString = myConnectionString
                conNeu.Open()

                strSql = "Insert Into mProjekte " &
                      "(FirmaId,ProjekteCode,AdressenId,ProjekteNummer,PersonenKonto,FibuKonto," &
                      "Bemerkungen1,Bemerkungen2,Bemerkungen3,Bemerkungen4,Bemerkungen5,Bemerkungen6,ProjekteGruppen,"
                strSql = strSql & "AnsatzNummer,AnsatzBetrag,Budget,BudgetStd,Limite,LimiteStd,WaehrungId,"
                strSql = strSql & "MWSTBerechnen,Gesperrt,UpdatedBy,UpdatedDate,Status)"
                ' Every placeholder carries the address id as a suffix, so for id 42 they read
                ' @FirmaId42, @ProjekteCode42 and so on. The Add calls below must build exactly
                ' the same names.
                strSql = strSql & " Values (@FirmaId" & intPersonId & ",@ProjekteCode" & intPersonId & ",@AdressenId" & intPersonId & ",@ProjekteNummer" & intPersonId & ",@PersonenKonto" & intPersonId & ",@FibuKonto" & intPersonId & ",@Bemerkungen1" & intPersonId & ",@Bemerkungen2" & intPersonId & ",@Bemerkungen3" & intPersonId & ",@Bemerkungen4" & intPersonId & ",@Bemerkungen5" & intPersonId & ",@Bemerkungen6" & intPersonId & ",@ProjekteGruppen" & intPersonId & ","

                strSql = strSql & "@AnsatzNummer" & intPersonId & ",@AnsatzBetrag" & intPersonId & ",@Budget" & intPersonId & ",@BudgetStd" & intPersonId & ",@Limite" & intPersonId & ",@LimiteStd" & intPersonId & ",@WaehrungId" & intPersonId & ","
                strSql = strSql & "@MWSTBerechnen" & intPersonId & ",@Gesperrt" & intPersonId & ",@UpdatedBy" & intPersonId & ",@UpdatedDate" & intPersonId & ",@Status" & intPersonId & ")"
                Try
                    cmdNeu.Connection = conNeu
                    cmdNeu.CommandText = strSql

                    ' Only company, code, address, currency, user and date vary. Every other
                    ' column gets a fixed default: empty texts, zero accounts and amounts, rate
                    ' number 1, and "0" for the one-character flags.
                    cmdNeu.Parameters.Add("@FirmaId" & intPersonId, SqlDbType.Int, 0, "FirmaId").Value = gFirma
                    cmdNeu.Parameters.Add("@ProjekteCode" & intPersonId, SqlDbType.VarChar, 50, "ProjekteCode").Value = fncText(strSuchschluessel.ToUpper())
                    cmdNeu.Parameters.Add("@AdressenId" & intPersonId, SqlDbType.Int, 0, "AdressenId").Value = intAdressenId
                    cmdNeu.Parameters.Add("@ProjekteNummer" & intPersonId, SqlDbType.VarChar, 10, "ProjekteNummer").Value = CObj("")
                    cmdNeu.Parameters.Add("@PersonenKonto" & intPersonId, SqlDbType.Int, 0, "PersonenKonto").Value = CObj(0)
                    cmdNeu.Parameters.Add("@FibuKonto" & intPersonId, SqlDbType.Int, 0, "FibuKonto").Value = CObj(0)
                    cmdNeu.Parameters.Add("@Bemerkungen1" & intPersonId, SqlDbType.VarChar, 50, "Bemerkungen1").Value = CObj("")
                    cmdNeu.Parameters.Add("@Bemerkungen2" & intPersonId, SqlDbType.VarChar, 50, "Bemerkungen2").Value = CObj("")
                    cmdNeu.Parameters.Add("@Bemerkungen3" & intPersonId, SqlDbType.VarChar, 50, "Bemerkungen3").Value = CObj("")
                    cmdNeu.Parameters.Add("@Bemerkungen4" & intPersonId, SqlDbType.VarChar, 50, "Bemerkungen4").Value = CObj("")
                    cmdNeu.Parameters.Add("@Bemerkungen5" & intPersonId, SqlDbType.VarChar, 50, "Bemerkungen5").Value = CObj("")
                    cmdNeu.Parameters.Add("@Bemerkungen6" & intPersonId, SqlDbType.VarChar, 50, "Bemerkungen6").Value = CObj("")
                    ' Forty dots fill the whole 40-character group field.
                    cmdNeu.Parameters.Add("@ProjekteGruppen" & intPersonId, SqlDbType.VarChar, 40, "ProjekteGruppen").Value = CObj("........................................")
                    cmdNeu.Parameters.Add("@AnsatzNummer" & intPersonId, SqlDbType.Int, 0, "AnsatzNummer").Value = CObj(1)
                    cmdNeu.Parameters.Add("@AnsatzBetrag" & intPersonId, SqlDbType.Float, 0, "AnsatzBetrag").Value = CObj(0)
                    cmdNeu.Parameters.Add("@Budget" & intPersonId, SqlDbType.Float, 0, "Budget").Value = CObj(0)
                    cmdNeu.Parameters.Add("@BudgetStd" & intPersonId, SqlDbType.Float, 0, "BudgetStd").Value = CObj(0)
                    cmdNeu.Parameters.Add("@Limite" & intPersonId, SqlDbType.Float, 0, "Limite").Value = CObj(0.0)
                    cmdNeu.Parameters.Add("@LimiteStd" & intPersonId, SqlDbType.Float, 0, "LimiteStd").Value = CObj(0)
                    cmdNeu.Parameters.Add("@WaehrungId" & intPersonId, SqlDbType.Int, 0, "WaehrungId").Value = CObj(intmWaehrungId)
                    cmdNeu.Parameters.Add("@MWSTberechnen" & intPersonId, SqlDbType.VarChar, 1, "MWSTberechnen").Value = CObj("0")
                    cmdNeu.Parameters.Add("@Gesperrt" & intPersonId, SqlDbType.VarChar, 1, "Gesperrt").Value = CObj("0")
                    cmdNeu.Parameters.Add("@Updatedby" & intPersonId, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                    cmdNeu.Parameters.Add("@UpdatedDate" & intPersonId, SqlDbType.DateTime, 0, "UpdatedDate").Value = datDatum
                    cmdNeu.Parameters.Add("@Status" & intPersonId, SqlDbType.VarChar, 1, "Status").Value = CObj("0")

                    cmdNeu.ExecuteNonQuery()
                Catch ex As Exception
                    ' An insert failure is shown to the user in two boxes, and the method then
                    ' returns False.
                    MsgBox("Fehler beim Erstellen des Projekts " & strSuchschluessel & " :" & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                    MsgBox("Erstellung wird abgebrochen!", MsgBoxStyle.Critical, "SIEMI")
                    bolOK = False
                End Try
                ' Disposal and closing follow the inner Try, so they run whether or not the insert
                ' threw.
                cmdNeu.Dispose()

                conNeu.Close()

            End If

            cmdLookup.Dispose()
            conLookup.Close()
        Catch ex As Exception
            ' A failure while opening a connection or running the lookup ends here without any
            ' message; only the False result signals it.
            bolOK = False
            cmdLookup.Dispose()
            conLookup.Close()
        End Try

        DatenSpeichernProjekt = bolOK

    End Function

    ''' <summary>
    ''' Imports service codes from a text file, one record per line after a header, counting saved
    ''' and rejected rows.
    ''' </summary>
    Private Sub btnLeistungen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLeistungen.Click
        Dim strFile As String
        Dim oStreamReader As StreamReader
        Dim oEncoding As Encoding

        Dim nImp As Integer = 0
        Dim nError As Integer = 0
        Dim strLine As String

        Dim strItem() As String
        ' The expected column count, also used as the Split limit.
        Dim nSpalten As Integer = 19

        txtInfo.Text = "Start Leistungscode importieren!" & vbNewLine
        strFile = txtFileName.Text.Trim
        If Not File.Exists(strFile) Then
            MsgBox("Datei " & strFile & " nicht vorhanden! Weiter?", MsgBoxStyle.Critical, "SIEMI")
        Else
            ' Encoding.Default is the platform's default encoding, so the file must be saved in
            ' that encoding for its characters to read correctly.
            oEncoding = Encoding.Default
            oStreamReader = New StreamReader(strFile, oEncoding)
            strLine = oStreamReader.ReadLine()
            ' The first line is a header that must start with "Leistungencode". It is consumed
            ' here and never imported.
            If Mid(strLine, 1, 14) <> "Leistungencode" Then
                MsgBox("Datei " & strFile & " hat das falsche Format und kann nicht gelesen werden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Else
                Do
                    strLine = oStreamReader.ReadLine()

                    ' With a limit of 19, Split returns at most 19 fields, and the last field
                    ' keeps any further semicolons. A line with 25 fields therefore still passes
                    ' the length check below.
                    strItem = Split(strLine, ";", nSpalten)
                    ' Lines with fewer than three fields, or with an empty first or second field,
                    ' are skipped silently. This also covers blank lines and the final read at end
                    ' of file, where Split of Nothing gives one empty field and the loop then
                    ' stops.
                    If strItem.Length > 2 AndAlso (strItem(0).Trim.Length > 0 And strItem(1).Trim.Length > 0) Then
                        ' A row with 3 to 18 fields stops the whole import, and rows saved before
                        ' it stay saved and counted.
                        If strItem.Length = nSpalten Then
                            ' DatenSpeichernLstCode reports success per row, and a failed row is
                            ' only counted, so the import continues.
                            If DatenSpeichernLstCode(strItem, CShort(nSpalten)) Then
                                nImp += 1
                            Else
                                nError += 1
                            End If
                        Else
                            MsgBox("Datei " & strFile & " hat das falsche Format (müssten " & nSpalten & " Spalten sein) und kann nicht gelesen werden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                            Exit Do
                        End If
                    End If
                Loop Until strLine Is Nothing
            End If
            ' The reader is closed only in this branch, because the missing-file branch never
            ' opens one.
            oStreamReader.Close()
        End If
        ' The totals are written even when the file was missing or had a wrong header, and in
        ' those cases they show 0.
        txtInfo.Text += "Total " & nImp & " Leistungscode importiert!" & vbNewLine
        If nError > 0 Then
            txtInfo.Text += ">> " & nError & " Leistungscode fehlerhaft, nicht importiert!" & vbNewLine
        End If
    End Sub

End Class
