' Builds and launches a per-project work-statistics report from the filter controls on this form.
' The OK handler resolves each filter into a comma-separated ID list by running successive queries
' over one shared SqlConnection: employee code range, project number or code range with optional
' department, the billing-type/date sub-selection with project and address groups, and the service
' code range. It then joins those lists into two parallel WHERE fragments. It runs a grouped
' totals query per project and a detail query. It hands the dataset, the '#'-joined totals and a
' readable criteria text to the report form.
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class frmAusArbPro1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The steps must run in this order, because each later query embeds the ID lists produced
    ''' earlier. Every failure or empty result shows a message box, closes the connection and leaves
    ''' with Exit Sub, so no report form is created in those cases.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' The wait cursor is reset to Default only in the non-direct branch near the end, just
        ' before the report form is shown.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        Dim strSelect As String

        ' The adapter and dataset are used only at the end, to fill the "ProSta" table that the
        ' report form receives.
        Dim pro_sta_datadapter As SqlClient.SqlDataAdapter
        pro_sta_datadapter = New SqlClient.SqlDataAdapter()

        Dim pro_sta_dataset As DataSet
        pro_sta_dataset = New DataSet()

        ' This single connection serves every command in the handler, so each early exit below
        ' closes it explicitly.
        Dim pro_sta_Connection As New SqlClient.SqlConnection
        pro_sta_Connection.ConnectionString = myConnectionString

        pro_sta_Connection.Open()

        ' Collects the human-readable criteria passed to the report as strKriterien. The first
        ' entry is prefixed with "Auswahl: " and later ones with ", ". For example, a restricted
        ' employee range plus invoice-date mode gives "Auswahl: Mitarbeiterauswahl eingeschränkt,
        ' Zeitbereich nach Fakturadatum".
        Dim strWhereClause As String

        strWhereClause = ""

        ' Later holds the full WHERE fragment for the outer query alias A, built after all ID
        ' lists are known.
        Dim strProjektId As String


        ' Daten einlesen
        Dim pro_sta_Command As New SqlClient.SqlCommand

        Dim pro_sta_DataReader As SqlClient.SqlDataReader

        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'Selektion "Von- bis" Mitarbeiter
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        Dim strMitarbeiterIds As String

        ' Both bounds are inclusive and are compared as text against Kurzzeichen, so the order
        ' follows the server's string collation, not numeric order.
        strSelect = "SELECT MitarbeiterId FROM mMitarbeiter "
        strSelect = strSelect & " WHERE Kurzzeichen >= @VonMit AND "
        strSelect = strSelect & " Kurzzeichen <= @BisMit"

        Try
            pro_sta_Command.CommandText = strSelect
            pro_sta_Command.Connection = pro_sta_Connection
            pro_sta_Command.CommandType = CommandType.Text
            ' These two parameters stay in the collection when pro_sta_Command is reused for the
            ' service and totals queries, and @Jahr is added to the same collection later.
            pro_sta_Command.Parameters.AddWithValue("@VonMit", cmbVonMit.Text.Trim)
            pro_sta_Command.Parameters.AddWithValue("@BisMit", cmbBisMit.Text.Trim)

            pro_sta_DataReader = pro_sta_Command.ExecuteReader()

            ' Each ID is followed by a comma and the last comma is cut off. IDs 3 and 7 give
            ' "3,7," and then "3,7". No match leaves "", which the check before the WHERE
            ' fragments are built rejects.
            strMitarbeiterIds = ""
            Do While pro_sta_DataReader.Read
                If Not pro_sta_DataReader.IsDBNull(0) Then
                    strMitarbeiterIds = strMitarbeiterIds & pro_sta_DataReader.GetInt32(0) & ","
                End If
            Loop
            If strMitarbeiterIds.Length > 0 Then
                strMitarbeiterIds = Strings.Left(strMitarbeiterIds, strMitarbeiterIds.Length - 1)
            End If
            pro_sta_Command.Dispose()
            ' The reader must be closed before the next ExecuteReader on the same connection,
            ' because a SqlConnection allows only one open reader unless multiple active result
            ' sets are enabled.
            pro_sta_DataReader.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Mitarbeiter: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            pro_sta_Connection.Close()
            Exit Sub
        End Try

        ' Records a restriction only when the range does not cover the whole list. With 5 entries,
        ' a from-index of 0 and a to-index of 4 add nothing, while a from-index of 1 adds the
        ' note.
        If cmbVonMit.SelectedIndex <> 0 Or Not cmbBisMit.SelectedIndex = cmbBisMit.Items.Count - 1 Then
            If strWhereClause.Length > 0 Then
                strWhereClause = strWhereClause & ", Mitarbeiterauswahl eingeschränkt"
            Else
                strWhereClause = strWhereClause & "Auswahl: Mitarbeiterauswahl eingeschränkt"
            End If
        End If

        '=======================================================================================================
        ' Selektion  Projekte
        '=======================================================================================================

        Dim strProjektIds As String

        ' Daten einlesen
        Dim pro_Command As New SqlClient.SqlCommand
        ' pro_Command and pro_Reader are reused for every project-related query below.
        Dim pro_Reader As SqlClient.SqlDataReader

        ' The WHERE clause is always present after this branch, which lets the department filter
        ' simply append " AND ...".
        strSelect = "SELECT ProjekteId FROM mProjekte "

        ' Selection by project number applies only when project numbers are active globally, the
        ' label is blue and both number boxes are filled. Otherwise the project code range is
        ' used. The same condition later decides the report's strSort.
        If gProjektNrAktiv = True And lblvonProNr.ForeColor = Color.Blue And cmbVonProNr.Text.Trim.Length > 0 And
                cmbBisProNr.Text.Trim.Length > 0 Then
            strSelect = strSelect & " WHERE ProjekteNummer >= @VonPro AND "
            strSelect = strSelect & " ProjekteNummer <= @BisPro"
            pro_Command.Parameters.AddWithValue("@VonPro", cmbVonProNr.Text.Trim)
            pro_Command.Parameters.AddWithValue("@BisPro", cmbBisProNr.Text.Trim)
        Else
            strSelect = strSelect & " WHERE ProjekteCode >= @VonPro AND "
            strSelect = strSelect & " ProjekteCode <= @BisPro"
            pro_Command.Parameters.AddWithValue("@VonPro", cmbVonPro.Text.Trim)
            pro_Command.Parameters.AddWithValue("@BisPro", cmbBisPro.Text.Trim)
        End If

        ' The department name is resolved to its ID by AbteilungIdLesen, and the integer is
        ' appended directly to the SQL text.
        If Me.cmbAbteilung.Text.Trim.Length > 0 Then
            Dim intAbteilungId As Integer = AbteilungIdLesen(Me.cmbAbteilung.Text)
            strSelect = strSelect & " AND AbteilungId =" & intAbteilungId

            If strWhereClause.Length > 0 Then
                strWhereClause = strWhereClause & ", Abteilung = " & Me.cmbAbteilung.Text
            Else
                strWhereClause = "Auswahl: Abteilung = " & Me.cmbAbteilung.Text
            End If
        End If

        Try
            pro_Command.CommandText = strSelect
            pro_Command.Connection = pro_sta_Connection
            pro_Command.CommandType = CommandType.Text

            pro_Reader = pro_Command.ExecuteReader()

            strProjektIds = ""
            Do While pro_Reader.Read
                If Not pro_Reader.IsDBNull(0) Then
                    strProjektIds = strProjektIds & pro_Reader.GetInt32(0) & ","
                End If
            Loop
            ' An empty project list stops the evaluation here, because every later query needs a
            ' non-empty IN list.
            If strProjektIds.Length > 0 Then
                strProjektIds = Strings.Left(strProjektIds, strProjektIds.Length - 1)
            Else
                MsgBox("Keine Projekte vorhanden")
                pro_Reader.Close()
                pro_sta_Connection.Close()
                Exit Sub
            End If

            pro_Command.Dispose()
            pro_Reader.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            pro_sta_Connection.Close()
            Exit Sub
        End Try
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'Unterselektion FakturenArt
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'Es wird zuerst aus der Projektauswahl gemmäss Selektionskriterien eine zweite Auswahl getroffen.

        If lbProjektgruppen.Items.Count > 0 Or lbAdressgruppen.Items.Count > 0 Then

            Dim strProjektIdsArs As String

            strProjektIdsArs = ""
            ' Radio button to billing-type mapping: Alle gives '0' or '1', Offene gives '0',
            ' Fakturierte gives '1', Aufgaben gives '8' and Budget gives '9'.
            If rbAlle.Checked = True Then
                strProjektIdsArs = "Select Distinct ProjekteId from mRapporte Where (FakturenArt = '0' or FakturenArt = '1')"
            ElseIf rbOffene.Checked = True Then
                strProjektIdsArs = "Select Distinct ProjekteId from mRapporte Where (FakturenArt = '0')"
            ElseIf rbFakturierte.Checked = True Then
                strProjektIdsArs = "Select Distinct ProjekteId from mRapporte Where (FakturenArt = '1')"
            ElseIf rbAufgaben.Checked = True Then
                strProjektIdsArs = "Select Distinct ProjekteId from mRapporte Where (FakturenArt = '8')"
            ElseIf rbBudget.Checked = True Then
                strProjektIdsArs = "Select Distinct ProjekteId from mRapporte Where (FakturenArt = '9')"
            End If
            ' Dates are filtered by invoice date when cbFakDat is checked and by report date
            ' otherwise. The picker values are inserted as text literals using their default
            ' string form.
            If cbFakDat.Checked = True Then
                strProjektIdsArs = strProjektIdsArs & " and (FakturenDatum >= '" & dtpVonDat.Value & "' and FakturenDatum <= '" & dtpBisDat.Value & "') "
            Else
                strProjektIdsArs = strProjektIdsArs & " and (RapporteDatum >= '" & dtpVonDat.Value & "' and RapporteDatum <= '" & dtpBisDat.Value & "') "
            End If
            ' Limits the sub-selection to the projects already found by range and department.
            strProjektIdsArs = strProjektIdsArs & " and ProjekteId in (" & strProjektIds & ")"
            '==================================================================================
            ' Schritt I: Zwischenresultat erzeugen
            ' hier wird die in der Auswahl Fakturenart gemäss selektierten Art die Projekte-Ids
            ' als Zwischenresultat erzeugt.
            '=====================================================================
            Try
                pro_Command.CommandText = strProjektIdsArs
                pro_Command.Connection = pro_sta_Connection
                pro_Command.CommandType = CommandType.Text

                pro_Reader = pro_Command.ExecuteReader()

                ' strProjektIds is overwritten here and can become "". In that case both group
                ' blocks are skipped and the empty check after them stops the evaluation.
                strProjektIds = ""
                Do While pro_Reader.Read
                    If Not pro_Reader.IsDBNull(0) Then
                        strProjektIds = strProjektIds & pro_Reader.GetInt32(0) & ","
                    End If
                Loop
                If strProjektIds.Length > 0 Then
                    strProjektIds = Strings.Left(strProjektIds, strProjektIds.Length - 1)
                End If

                pro_Command.Dispose()
                pro_Reader.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Projekteauswahl: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                pro_sta_Connection.Close()
                Exit Sub
            End Try
            '######################################################################################
            'Erzeugen Array ProjekteIds,Gruppentexte
            ' Falls Projektgruppen gewählt.
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            If lbProjektgruppen.Items.Count > 0 And strProjektIds.Length > 0 Then

                strProjektIdsArs = "Select distinct ProjekteId,ProjekteGruppen From mProjekte where ProjekteId in ( " & strProjektIds & ")"

                pro_Command.CommandText = strProjektIdsArs
                pro_Command.Connection = pro_sta_Connection
                pro_Command.CommandType = CommandType.Text

                pro_Reader = pro_Command.ExecuteReader()

                ' The two arrays are filled in parallel, so index x pairs a project ID with its
                ' group text.
                Dim intProIdsArray() As Integer
                Dim strProGrup As String
                Dim strProGrpsArr() As String

                Dim x As Integer

                ' Each row fills slot x and then grows both arrays by one, so they always end with
                ' one extra empty slot. Two rows give length 3, where index 2 holds 0 and Nothing.
                ReDim Preserve intProIdsArray(0)
                ReDim Preserve strProGrpsArr(0)

                Do While pro_Reader.Read
                    intProIdsArray(x) = pro_Reader("ProjekteId")
                    ' Convert.ToString turns a DBNull group value into an empty string instead of
                    ' throwing.
                    strProGrpsArr(x) = Convert.ToString(pro_Reader("ProjekteGruppen"))
                    x = x + 1
                    ReDim Preserve intProIdsArray(x)
                    ReDim Preserve strProGrpsArr(x)
                Loop

                pro_Command.Dispose()
                pro_Reader.Close()

                ' Builds the group string from the listed project groups. GruppenText then returns
                ' the ID list that replaces strProjektIds.
                strProGrup = ProjektGruppenZuString()

                ' In VB, comparing a String with Nothing treats Nothing as "", so this part is
                ' true only for a non-empty group string. The arrays are never Nothing here
                ' because of the ReDim above.
                If Not intProIdsArray Is Nothing And
                        Not strProGrpsArr Is Nothing And
                                    strProGrup <> Nothing Then
                    strProjektIds = GruppenText(intProIdsArray, strProGrpsArr, strProGrup)
                End If

            End If

            ' The address-group filter works on whatever project list survived the billing-type
            ' and project-group steps.
            If strProjektIds.Trim.Length > 0 And lbAdressgruppen.Items.Count > 0 Then

                ' Finds the distinct addresses linked to the remaining projects through
                ' mProjekte.AdressenId, together with each address's group text.
                strProjektIdsArs = "Select distinct mAdressen.AdressenId,mAdressen.AdressenGruppen" &
                    " From mAdressen,mProjekte where mAdressen.AdressenId = mProjekte.AdressenId and mProjekte.ProjekteId in ( " & strProjektIds & ")"

                pro_Command.CommandText = strProjektIdsArs
                pro_Command.Connection = pro_sta_Connection
                pro_Command.CommandType = CommandType.Text

                pro_Reader = pro_Command.ExecuteReader()

                Dim IntAdrIdsArray() As Integer
                Dim strAdrGrup As String
                Dim strAdrGrpsArr() As String

                Dim i As Integer

                ' Grows the arrays the same way as the project arrays, so they also end with one
                ' trailing empty slot.
                ReDim Preserve IntAdrIdsArray(0)
                ReDim Preserve strAdrGrpsArr(0)

                Do While pro_Reader.Read
                    IntAdrIdsArray(i) = pro_Reader.GetInt32(0)
                    strAdrGrpsArr(i) = pro_Reader.GetString(1)
                    i = i + 1
                    ReDim Preserve IntAdrIdsArray(i)
                    ReDim Preserve strAdrGrpsArr(i)
                Loop

                pro_Command.Dispose()
                pro_Reader.Close()

                ' GruppenText is used here to produce address IDs, not project IDs, and the result
                ' feeds the AdressenId IN list below.
                strAdrGrup = AdressGruppenZuString()

                Dim strAdrGrupText As String = ""
                If Not IntAdrIdsArray Is Nothing And
                        Not strAdrGrpsArr Is Nothing And
                                    strAdrGrup <> Nothing Then
                    strAdrGrupText = GruppenText(IntAdrIdsArray, strAdrGrpsArr, strAdrGrup)

                End If

                ' When no address matches the chosen address groups, the evaluation stops with a
                ' message instead of running a query with an empty IN list.
                If strAdrGrupText.Trim.Length > 0 Then

                    Dim strAdrProjekteIds As String = ""

                    ' Keeps only the remaining projects whose address is among the matched
                    ' addresses.
                    strProjektIdsArs = "Select distinct ProjekteId From mProjekte where ProjekteId in ( " & strProjektIds & ") and AdressenId in (" & strAdrGrupText & ")"

                    pro_Command.CommandText = strProjektIdsArs
                    pro_Command.Connection = pro_sta_Connection
                    pro_Command.CommandType = CommandType.Text

                    pro_Reader = pro_Command.ExecuteReader()

                    Do While pro_Reader.Read
                        strAdrProjekteIds = strAdrProjekteIds & pro_Reader.GetInt32(0) & ","
                    Loop

                    If strAdrProjekteIds.Length > 0 Then
                        strAdrProjekteIds = Strings.Left(strAdrProjekteIds, strAdrProjekteIds.Length - 1)
                    End If

                    pro_Command.Dispose()
                    pro_Reader.Close()
                    ' The result can be "" when no project matches, which the following empty
                    ' check catches.
                    strProjektIds = strAdrProjekteIds
                Else
                    MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "SIEMI Hinweis!")
                    pro_sta_Connection.Close()
                    Exit Sub
                End If
            End If
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            'Ende Unterselektion nach Projekte- Adressengruppen
        End If

        ' Final guard covering every path: no project IDs means no report.
        If strProjektIds.Trim = "" Or IsNothing(strProjektIds) Then
            MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "SIEMI Hinweis!")
            pro_sta_Connection.Close()
            Exit Sub
        End If


        Dim i_from As Integer
        Dim i_to As Integer

        ' Only the first six characters of each service combobox text are parsed. A text such as
        ' "100000 Beratung" yields 100000, and text that does not start with a number makes CInt
        ' throw.
        i_from = CInt(Strings.Left(Me.cmbVonLst.Text.Trim, 6))
        i_to = CInt(Strings.Left(Me.cmbBisLst.Text.Trim, 6))

        Dim strLeistungenIds As String
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' Leistungsauswahl
        '-----------------------------------------------------------------------------------------------------------------


        ' Daten einlesen
        strSelect = "SELECT LeistungenId FROM mLeistungen "
        ' The numeric codes are concatenated directly, so the comparison is numeric, unlike the
        ' text comparison used for the employee range.
        strSelect = strSelect & " WHERE LeistungenCode >= " & i_from & " AND "
        strSelect = strSelect & " LeistungenCode <= " & i_to

        Try
            pro_sta_Command.CommandText = strSelect
            pro_sta_Command.Connection = pro_sta_Connection
            pro_sta_Command.CommandType = CommandType.Text

            pro_Reader = pro_sta_Command.ExecuteReader()

            strLeistungenIds = ""
            Do While pro_Reader.Read
                If Not pro_Reader.IsDBNull(0) Then
                    strLeistungenIds = strLeistungenIds & pro_Reader.GetInt32(0) & ","
                End If
            Loop
            If strLeistungenIds.Length > 0 Then
                strLeistungenIds = Strings.Left(strLeistungenIds, strLeistungenIds.Length - 1)
            End If
            pro_sta_Command.Dispose()
            pro_Reader.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            pro_sta_Connection.Close()
            Exit Sub
        End Try

        ' Same full-range test as for employees, using the service comboboxes.
        If cmbVonLst.SelectedIndex <> 0 Or Not cmbBisLst.SelectedIndex = cmbBisLst.Items.Count - 1 Then
            If strWhereClause.Length > 0 Then
                strWhereClause = strWhereClause & ", Leistungenauswahl eingeschränkt"
            Else
                strWhereClause = strWhereClause & "Auswahl: Leistungenauswahl eingeschränkt"
            End If
        End If


        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' Selektions-Strings vervollständigen
        '------------------------------------------------------------------------------------------------------------------
        If strMitarbeiterIds = "" Or strLeistungenIds = "" Then
            MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "SIEMI Hinweis!")
            pro_sta_Connection.Close()
            Exit Sub
        End If
        ' Two parallel fragments carry the same filters. strProjektId uses alias A for the outer
        ' rows, and strProjektIdR uses mRapporte for the correlated subqueries, so each subtotal
        ' obeys the same selection as the rows.
        strProjektId = "A.ProjekteId in (" & strProjektIds & ") "
        Dim strProjektIdR As String
        strProjektIdR = "mRapporte.ProjekteId in (" & strProjektIds & ") "

        strProjektId = strProjektId & " and A.MitarbeiterId in (" & strMitarbeiterIds & ") "
        strProjektIdR = strProjektIdR & " and mRapporte.MitarbeiterId in (" & strMitarbeiterIds & ") "

        strProjektId = strProjektId & " and A.LeistungenId in (" & strLeistungenIds & ") "
        strProjektIdR = strProjektIdR & " and mRapporte.LeistungenId in (" & strLeistungenIds & ") "

        Dim strFakA As String

        ' strFakA is appended to the first title line. If no billing-type button is checked, the
        ' filter falls back to the "Alle" filter with no suffix.
        If rbAlle.Checked = True Then
            strProjektId = strProjektId & " and (A.FakturenArt = '0' or A.FakturenArt = '1')"
            strProjektIdR = strProjektIdR & " And (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
            strFakA = ""
        ElseIf rbOffene.Checked = True Then
            strProjektId = strProjektId & " and A.FakturenArt = '0'"
            strProjektIdR = strProjektIdR & " and mRapporte.FakturenArt = '0'"
            strFakA = " (offene Leistungen Rapporte)"
        ElseIf rbFakturierte.Checked = True Then
            strProjektId = strProjektId & " and A.FakturenArt = '1'"
            strProjektIdR = strProjektIdR & " and mRapporte.FakturenArt = '1'"
            strFakA = " (fakturierte Leistungen Rapporte)"
        ElseIf rbAufgaben.Checked = True Then
            strProjektId = strProjektId & " and A.FakturenArt = '8'"
            strProjektIdR = strProjektIdR & " and mRapporte.FakturenArt = '8'"
            strFakA = " (Aufgaben)"
        ElseIf rbBudget.Checked = True Then
            strProjektId = strProjektId & " and A.FakturenArt = '9'"
            strProjektIdR = strProjektIdR & " and mRapporte.FakturenArt = '9'"
            strFakA = " (Budget)"
        Else
            strProjektId = strProjektId & " and (A.FakturenArt = '0' or A.FakturenArt = '1')"
            strProjektIdR = strProjektIdR & " and (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
            strFakA = ""
        End If

        If cbFakDat.Checked = True Then
            strProjektId = strProjektId & " and (A.FakturenDatum >= '" & dtpVonDat.Value & "' and A.FakturenDatum <= '" & dtpBisDat.Value & "') "
            strProjektIdR = strProjektIdR & " and (mRapporte.FakturenDatum >= '" & dtpVonDat.Value & "' and mRapporte.FakturenDatum <= '" & dtpBisDat.Value & "') "
            '==============================================================================================================
            If strWhereClause.Length > 0 Then
                strWhereClause = strWhereClause & ", Zeitbereich nach Fakturadatum"
            Else
                strWhereClause = strWhereClause & "Auswahl: Zeitbereich nach Fakturadatum"
            End If
        Else
            strProjektId = strProjektId & " and (A.RapporteDatum >= '" & dtpVonDat.Value & "' and A.RapporteDatum <= '" & dtpBisDat.Value & "') "
            strProjektIdR = strProjektIdR & " and (mRapporte.RapporteDatum >= '" & dtpVonDat.Value & "' and mRapporte.RapporteDatum <= '" & dtpBisDat.Value & "') "
        End If

        ' The year filter is referenced only when the extra field has text. Each command still
        ' receives @Jahr regardless, so the parameter is always defined.
        If Me.txtRapZusatz.Text.Trim.Length > 0 Then
            strProjektId = strProjektId & " and A.Jahr = @Jahr"
            strProjektIdR = strProjektIdR & " and mRapporte.Jahr = @Jahr "
            If strWhereClause.Length > 0 Then
                strWhereClause = strWhereClause & ", " & Me.lblRapZusatz.Text & " = " & Me.txtRapZusatz.Text
            Else
                strWhereClause = strWhereClause & "Auswahl: " & Me.lblRapZusatz.Text & " = " & Me.txtRapZusatz.Text
            End If
        End If


        '----------------------------------------------------------------------------------------------------------------
        Dim strFakDat As String

        ' Date-only condition for the detail query's totals. It begins with " and" because it is
        ' appended right after the join's ON condition and so extends that ON clause. For an inner
        ' join, this filters the same way a WHERE clause would.
        If cbFakDat.Checked = True Then
            strFakDat = " and (mRapporte.FakturenDatum >= '" & dtpVonDat.Value & "' and mRapporte.FakturenDatum <= '" & dtpBisDat.Value & "') "
        Else
            strFakDat = " and (mRapporte.RapporteDatum >= '" & dtpVonDat.Value & "' and mRapporte.RapporteDatum <= '" & dtpBisDat.Value & "') "
        End If

        '----------------------------------------------------------------------------------------------------------------
        Dim dblTotBetrag As Double

        Dim strTotAnzStd As String
        Dim strTotBetrag As String
        Dim strProIds As String

        'Anzahl Total und Betrag Sub
        '-----------------------------------------------------------------------------
        strSelect = "SELECT mProjekte.ProjekteId, "
        'Tot Anz Std
        strSelect = strSelect & "( Select sum(mRapporte.Anzahl) " & " "
        strSelect = strSelect & "From mRapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId "
        strSelect = strSelect & " where (mRapporte.ProjekteId=mProjekte.ProjekteId) AND " & strProjektIdR

        strSelect = strSelect & "and (mLeistungen.LeistungenCode < 400000 or " &
                                " mLeistungen.LeistungenCode >= 900000)) as TotAnzStd, "

        'TotBetrag
        strSelect = strSelect & "( Select sum(mRapporte.Anzahl * mRapporte.AnsatzBetrag * mRapporte.LeistungenFaktor * mRapporte.ProAnzahl * (100-mRapporte.Rabatt)/100) " & " "
        strSelect = strSelect & "From mRapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  "
        strSelect = strSelect & " where (mRapporte.ProjekteId=mProjekte.ProjekteId) AND " & strProjektIdR
        strSelect = strSelect & "and (mLeistungen.LeistungenCode < 400000)) as Bet1, "
        'Abzüge
        strSelect = strSelect & "( Select sum(mRapporte.anzahl) " & " "
        strSelect = strSelect & "From mrapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  "
        strSelect = strSelect & " where (mRapporte.ProjekteId=mProjekte.ProjekteId) AND " & strProjektIdR
        strSelect = strSelect & "and (mLeistungen.LeistungenCode >= 700200 and " &
                                " mLeistungen.LeistungenCode <= 700400)) as Bet2, "

        'Spesen
        strSelect = strSelect & "( Select sum(mRapporte.anzahl  * mRapporte.LeistungenFaktor * mRapporte.ProAnzahl * (100-mRapporte.Rabatt)/100) " & " "
        strSelect = strSelect & "From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId  "
        strSelect = strSelect & " where (mRapporte.ProjekteId=mProjekte.ProjekteId) AND " & strProjektIdR
        strSelect = strSelect & "and (mLeistungen.LeistungenCode >= 400000 and " &
                                " mLeistungen.LeistungenCode < 700000)) as Bet3, "

        'SpesenpauschalenPauschalen
        strSelect = strSelect & "( Select sum(mRapporte.anzahl) " & " "
        strSelect = strSelect & "From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId  "
        strSelect = strSelect & " where (mRapporte.ProjekteId=mProjekte.ProjekteId) AND " & strProjektIdR
        strSelect = strSelect & " and (mLeistungen.LeistungenCode >= 700000 and " &
                                " mLeistungen.LeistungenCode < 700200)) as Bet4 "

        'FROM-Teil
        strSelect = strSelect & "FROM (((mProjekte INNER JOIN mRapporte A ON A.ProjekteId = mProjekte.ProjekteId) "
        strSelect = strSelect & "INNER JOIN mMitarbeiter ON A.MitarbeiterID = mMitarbeiter.MitarbeiterId) "
        strSelect = strSelect & "INNER JOIN mLeistungen ON A.LeistungenId = mLeistungen.LeistungenId) "
        strSelect = strSelect & "INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId Where "

        strSelect = strSelect & strProjektId

        ' Grouping and ordering by ProjekteId fixes the order of the positions in the '#'-joined
        ' strings.
        strSelect = strSelect & " Group by mProjekte.ProjekteId "
        strSelect = strSelect & " Order By mProjekte.ProjekteId"

        strProIds = ""
        strTotAnzStd = ""
        strTotBetrag = ""

        pro_sta_Command.CommandText = strSelect
        pro_sta_Command.Connection = pro_sta_Connection
        pro_sta_Command.CommandType = CommandType.Text
        ' At this point pro_sta_Command also still carries @VonMit and @BisMit from the employee
        ' query.
        pro_sta_Command.Parameters.AddWithValue("@Jahr", Me.txtRapZusatz.Text.Trim)

        Dim dtReader As SqlDataReader
        dtReader = pro_sta_Command.ExecuteReader()


        Do While dtReader.Read
            ' The total is rebuilt for each project as Bet1 - Bet2 + Bet3 + Bet4, with a missing
            ' sum counting as 0. For example, 270 - 20 + 35.5 + 10 = 295.5.
            dblTotBetrag = 0.0
            If Not dtReader("ProjekteId") Is DBNull.Value Then
                strProIds = strProIds & dtReader("ProjekteId") & "#"
            End If
            If Not dtReader("TotAnzStd") Is DBNull.Value Then
                ' Rounds to two decimals: 7.456 becomes 745.6, then 746, then 7.46. Math.Round
                ' defaults to round-half-to-even, so 0.125 becomes 0.12. The number is turned into
                ' text in the current culture's format.
                strTotAnzStd = strTotAnzStd & Math.Round(100 * dtReader("TotAnzStd"), 0) / 100 & "#"
            Else
                strTotAnzStd = strTotAnzStd & "0" & "#"
            End If
            If Not dtReader("bet1") Is DBNull.Value Then
                dblTotBetrag = dtReader("bet1")
            End If
            If Not dtReader("bet2") Is DBNull.Value Then
                dblTotBetrag = dblTotBetrag - dtReader("bet2")
            End If
            If Not dtReader("bet3") Is DBNull.Value Then
                dblTotBetrag = dblTotBetrag + dtReader("bet3")
            End If
            If Not dtReader("bet4") Is DBNull.Value Then
                dblTotBetrag = dblTotBetrag + dtReader("bet4")
            End If
            strTotBetrag = strTotBetrag & Math.Round(100 * dblTotBetrag, 0) / 100 & "#"
        Loop

        dtReader.Close()

        ' The connection is closed here. The Fill call further down opens a closed connection
        ' itself and closes it again.
        pro_sta_Connection.Close()

        ' Each list loses its trailing '#', so "12#15#" becomes "12#15".
        If Not strTotBetrag = "" Then
            strTotBetrag = Strings.Left(strTotBetrag, Len(strTotBetrag) - 1)
        End If
        If Not strTotAnzStd = "" Then
            strTotAnzStd = Strings.Left(strTotAnzStd, Len(strTotAnzStd) - 1)
        End If
        If Not strProIds = "" Then
            strProIds = Strings.Left(strProIds, Len(strProIds) - 1)
        End If
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        strSelect = ""

        ' Daten einlesen
        '-----------------------------------------------------------------------------
        strSelect = "SELECT mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mLeistungen.Gruppe, mLeistungen.Einheit, "
        strSelect = strSelect & "mProjekte.ProjekteCode, mProjekte.ProjekteNummer, A.MitarbeiterId, A.AnsatzBetrag, "
        strSelect = strSelect & "A.Anzahl, A.ProAnzahl, A.Rabatt, A.LeistungenFaktor, mAdressen.AdressenId, A.ProjekteId,"
        'Tot Anz Std
        strSelect = strSelect &
                  "( Select sum(mRapporte.Anzahl)  " &
                  "From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId   " &
                  strFakDat
        strSelect = strSelect & "and (mLeistungen.LeistungenCode < 400000 or  mLeistungen.LeistungenCode >= 900000) "
        strSelect = strSelect & " and mRapporte.ProjekteId in (" & strProjektIds & ")) as TotAnzStd , "

        'TotBetrag
        strSelect = strSelect & "( Select sum(mRapporte.Anzahl * mRapporte.AnsatzBetrag * mRapporte.LeistungenFaktor * mRapporte.ProAnzahl * (100-mRapporte.Rabatt)/100)  "
        strSelect = strSelect & "From mrapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  "
        strSelect = strSelect & strFakDat
        strSelect = strSelect & "and (mLeistungen.LeistungenCode < 400000) "
        strSelect = strSelect & " and mRapporte.ProjekteId in (" & strProjektIds & ")) as StdFranken, "
        'Abzüge
        strSelect = strSelect &
                "( Select sum(mRapporte.anzahl)  " &
                "From mrapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  " &
                strFakDat & "and (mLeistungen.LeistungenCode >= 700200 and " &
                " mLeistungen.LeistungenCode <= 700400) "
        strSelect = strSelect & " and mRapporte.ProjekteId in (" & strProjektIds & "))  as AbzuegeFranken, "

        'Spesen
        strSelect = strSelect & "( Select sum(mRapporte.anzahl  * mRapporte.LeistungenFaktor * mRapporte.ProAnzahl * (100-mRapporte.Rabatt)/100)  "
        strSelect = strSelect & "From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId  "
        strSelect = strSelect & strFakDat
        strSelect = strSelect & "and (mLeistungen.LeistungenCode >= 400000 and " &
                                " mLeistungen.LeistungenCode < 700000) "
        strSelect = strSelect & " and mRapporte.ProjekteId in (" & strProjektIds & "))  as SpesenFranken,  "

        'SpesenpauschalenPauschalen
        strSelect = strSelect & "( Select sum(mRapporte.anzahl)  "
        strSelect = strSelect & "From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId  "
        strSelect = strSelect & strFakDat
        strSelect = strSelect & "and (mLeistungen.LeistungenCode >= 700000 and " &
                                " mLeistungen.LeistungenCode < 700200) "
        strSelect = strSelect & " and mRapporte.ProjekteId in (" & strProjektIds & "))  as SpesenPauschFranken  "

        'FROM-Teil
        strSelect = strSelect & "FROM (((mMitarbeiter INNER JOIN mRapporte A ON A.MitarbeiterId = mMitarbeiter.MitarbeiterId) "
        strSelect = strSelect & "INNER JOIN mProjekte ON A.ProjekteID = mProjekte.ProjekteId) "
        strSelect = strSelect & "INNER JOIN mLeistungen ON A.LeistungenId = mLeistungen.LeistungenId) "
        strSelect = strSelect & "INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId Where "

        strSelect = strSelect & strProjektId

        ' Detail rows are ordered by ProjekteCode, while the totals strings follow ProjekteId
        ' order.
        strSelect = strSelect & " Order By mProjekte.ProjekteCode"

        ' A separate command with its own @Jahr parameter, used as the adapter's SelectCommand.
        Dim pro_sta_Datacom As New SqlClient.SqlCommand
        pro_sta_Datacom.CommandText = strSelect
        pro_sta_Datacom.Connection = pro_sta_Connection
        pro_sta_Datacom.CommandType = CommandType.Text
        pro_sta_Datacom.Parameters.AddWithValue("@Jahr", Me.txtRapZusatz.Text.Trim)

        Try
            pro_sta_datadapter.SelectCommand = pro_sta_Datacom

            'Select-Anweisung ausführen und im Datadapter ablegen
            pro_sta_datadapter.Fill(pro_sta_dataset, "ProSta")
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Rapporte :" & ex.Message)
            Exit Sub
        End Try

        pro_sta_Connection.Close()

        Dim strZeile1 As String
        Dim strZeile2 As String
        Dim strZeile3 As String


        ' Three title lines for the report: company name with the billing-type suffix, a fixed
        ' title, and the date range.
        strZeile1 = Module1.gFirmaName & strFakA
        strZeile2 = "Auswertungen-Arbeitsstatistik-Projekte"

        strZeile3 = "Zeitbereich: " & dtpVonDat.Value & " - " & dtpBisDat.Value

        Dim strAuswertungsdatei As String

        ' The report layout file depends on cbmitGruppen and is resolved through GetAuswertung.
        If cbmitGruppen.Checked = False Then
            strAuswertungsdatei = GetAuswertung("aus_ar1p.rpt")
        Else
            strAuswertungsdatei = GetAuswertung("aus_ar11p.rpt")
        End If

        ' Tables(0) is the "ProSta" table filled above. An empty table ends the evaluation without
        ' opening a report form.
        If pro_sta_dataset.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        Else
            'Formularinstanz auslösen
            strProGru = ProjektGruppenAnzeige()
            strAdrGru = AdressGruppenAnzeige()

            Dim arreporte As New frmAusArbPro1Rpt()

            arreporte.Text = "Auswertung: " & strAuswertungsdatei
            arreporte.DsAuswertung = pro_sta_dataset
            arreporte.strBericht = strAuswertungsdatei
            arreporte.strZeile1 = strZeile1
            arreporte.strZeile2 = strZeile2
            arreporte.strZeile3 = strZeile3
            arreporte.strAdressGruppenText = strAdrGru
            arreporte.strProjektGruppenText = strProGru

            ' These three strings must keep matching positions, and the report form receives them
            ' unchanged.
            arreporte.TotalAnzahl = strTotAnzStd
            arreporte.TotalBetrag = strTotBetrag
            arreporte.ArrProjects = strProIds

            arreporte.strKriterien = strWhereClause

            If cbkomprimiert.Checked = True Then
                arreporte.bolKomprimiert = True
            Else
                arreporte.bolKomprimiert = False
            End If

            ' Same condition as the project selection branch. "1" tells the report that selection
            ' was by project number, and "0" means by project code.
            If gProjektNrAktiv = True And lblvonProNr.ForeColor = Color.Blue And cmbVonProNr.Text.Trim.Length > 0 And
            cmbBisProNr.Text.Trim.Length > 0 Then
                arreporte.strSort = "1"
            Else
                arreporte.strSort = "0"
            End If

            ' Both branches call Drucken. Only the non-direct branch resets the cursor and shows
            ' the report form afterwards.
            If cbDirekt.Checked = True Then
                arreporte.bolDirekt = True
                arreporte.Drucken()
            Else
                arreporte.bolDirekt = False
                arreporte.Drucken()
                System.Windows.Forms.Cursor.Current = Cursors.Default
                arreporte.Show()
            End If

        End If

        ' Cleanup is reached only on the path where a report form was created.
        pro_sta_datadapter.Dispose()
        pro_sta_Datacom.Dispose()
        pro_sta_Connection.Close()
    End Sub

End Class
