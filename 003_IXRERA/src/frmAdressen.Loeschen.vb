' Handles the delete buttons of the address form, one per tab: the address itself, its details,
' its remarks, a document folder, a sub-address link and an address group code. The database
' handlers act only when myDatabase is "MSSQL" and open their own connection from
' myConnectionString. The tab is then reloaded through the form's refill routines, such as
' FelderNeu/DatenLesen, FelderNeu2/DatenLesen2, FelderNeu3/DatenLesen3, PopulateUnterAdressen and
' PopulateAdressengruppen. The address delete and the group delete first run usage queries and
' stop with a message as soon as a dependent row is found. Errors from the delete statements are
' shown in a message box rather than raised, and the refresh steps still run after them. The
' folder delete works on the file system through DelTree and then refreshes the explorer tree.
Imports System.Data.SqlClient
Imports Symmetric.WebServices
Imports System.IO
Imports INIFileInteropVB
Imports ExpTreeLib
Imports HashEncryption
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging

Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Infragistics

Partial Public Class frmAdressen
    Inherits System.Windows.Forms.Form



#Region " Delete Button 1 "

    ''' <summary>
    ''' Deletes one address after a confirmation. It first checks TAX data and then seven tables
    ''' that may still point at the address, and it stops on the first hit. After the delete it
    ''' shows the nearest remaining address by search key.
    ''' </summary>
    Private Sub btnDelete1_Click(sender As Object, e As EventArgs) Handles btnDelete1.Click
        Dim SqlString, strAdresse As String
        Dim intzeile, intAdrressenId As Integer

        ' Abbrechen muss explizit unterdrückt werden, global editierte Daten in Mitarbeiter etc. werden sonst gelöscht !!!!

        Me.DialogResult = DialogResult.None
        ' On the list tab the key comes from the grid, and on the other tabs it comes from the
        ' search key text box.
        If strTabWoher = "Seite1" Then
            gIntAnzahl = DataGridAdressen.BindingContext(DataGridAdressen.DataSource, DataGridAdressen.DataMember).Count
            ' intzeile keeps its default of 0 when nothing is selected, so with a non-empty grid
            ' the first row's key is used. For example, with 5 rows and no active row, the key of
            ' row 0 is used.
            If DataGridAdressen.Selected.Rows.Count > 0 Then
                If Not IsNothing(DataGridAdressen.ActiveRow) Then
                    intzeile = DataGridAdressen.ActiveRow.Index
                End If
            End If
            If intzeile >= 0 And intzeile < gIntAnzahl Then
                ' Cell 1 of the grid row holds the search key that is used for the id lookup and
                ' the neighbour search.
                strAdresse = DataGridAdressen.DisplayLayout.Rows(intzeile).Cells(1).Value
            Else
                strAdresse = ""
            End If
        Else
            strAdresse = txtSuchschluessel.Text.Trim.ToUpper
        End If
        ' An empty key covers both an empty grid and an empty text box, and ends the handler
        ' before any database access.
        If strAdresse.Trim.Length() = 0 Then
            MsgBox("Bitte eine Adresse wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            Exit Sub
        End If
        If MsgBox("Soll die Adresse '" & strAdresse & "' definitiv gelöscht werden?", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then
            ' The TAX check, the usage checks and the delete below all use the id of strAdresse,
            ' which comes from the grid when strTabWoher is "Seite1".
            intAdrressenId = AdressenIdLesen(strAdresse)
            ' The TAX check only runs for an id above 0. A key that AdressenIdLesen cannot resolve
            ' skips it and still goes on to the usage checks below.
            If intAdrressenId > 0 Then
                ' in TAX Steuern prüfen 
                If TaxDatenVorhanden(intAdrressenId) Then
                    MsgBox("Die Adresse wird noch in TAX SOFTware benötigt!" & vbCr & "Bitte zuerst Steuerdaten bzw. Vertreteradressen löschen!", MsgBoxStyle.Exclamation, "SIEMI")
                    Exit Sub
                End If
            End If

            Me.DialogResult = DialogResult.None
            System.Windows.Forms.Cursor.Current = Cursors.AppStarting
            intAdressenId = AdressenIdLesen(strAdresse)

            ' With any other database setting, nothing is checked or deleted after the
            ' confirmation.
            If myDatabase = "MSSQL" Then

                Dim SQLConnection1 As New SqlConnection()
                Dim SQLDataAdapter1 As New SqlDataAdapter()
                Dim SQLCommand1 As New SqlCommand()
                Dim CheckCommand As New SqlCommand()

                SQLConnection1.ConnectionString = myConnectionString
                SQLConnection1.Open()
                ' Mitarbeiter prüfen 
                SqlString = "SELECT MitarbeiterId, AdressenId from mMitarbeiter where AdressenId  = " & intAdressenId
                SqlString = SqlString & " AND FirmaId = " & gFirma
                CheckCommand.Connection = SQLConnection1
                CheckCommand.CommandText = SqlString
                ' ExecuteScalar returns the first column of the first matching row. Here that is
                ' the MitarbeiterId, so a positive id counts as a use. Each check closes the
                ' connection itself before leaving, because the handler exits at that point.
                If CheckCommand.ExecuteScalar > 0 Then
                    Me.Refresh()
                    MsgBox("Adresse wird in den Mitarbeitern noch verwendet und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation, "SIEMI")
                    CheckCommand.Dispose()
                    SQLConnection1.Close()
                    Exit Sub
                Else
                    CheckCommand.Dispose()
                End If
                ' Proj prüfen 
                SqlString = "SELECT ProjekteId, AdressenId from mProjekte where AdressenId  = " & intAdressenId
                SqlString = SqlString & " AND FirmaId = " & gFirma
                CheckCommand.Connection = SQLConnection1
                CheckCommand.CommandText = SqlString
                ' The message uses gProjektBezeichnungMZ, so the user sees the configured plural
                ' name for projects rather than a fixed word.
                If CheckCommand.ExecuteScalar > 0 Then
                    Me.Refresh()
                    MsgBox("Adresse wird in den " & gProjektBezeichnungMZ & " noch verwendet und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation, "SIEMI")
                    CheckCommand.Dispose()
                    SQLConnection1.Close()
                    Exit Sub
                Else
                    CheckCommand.Dispose()
                End If
                ' Bemerkungen prüfen 
                SqlString = "SELECT AdressenId from mAdressenBemerkung where AdressenId  = " & intAdressenId
                SqlString = SqlString & " AND FirmaId = " & gFirma
                CheckCommand.Connection = SQLConnection1
                CheckCommand.CommandText = SqlString
                If CheckCommand.ExecuteScalar > 0 Then
                    Me.Refresh()
                    MsgBox("Adresse hat noch Bemerkungen und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation, "SIEMI")
                    CheckCommand.Dispose()
                    SQLConnection1.Close()
                    Exit Sub
                Else
                    CheckCommand.Dispose()
                End If
                ' Details prüfen 
                SqlString = "SELECT AdressenId from mAdressenDetail where AdressenId  = " & intAdressenId
                ' The details, documents, sub-address and contact person checks match on the id
                ' alone, without the FirmaId filter that the first three checks use.
                CheckCommand.Connection = SQLConnection1
                CheckCommand.CommandText = SqlString
                If CheckCommand.ExecuteScalar > 0 Then
                    Me.Refresh()
                    MsgBox("Adresse hat noch Details und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation, "SIEMI")
                    CheckCommand.Dispose()
                    SQLConnection1.Close()
                    Exit Sub
                Else
                    CheckCommand.Dispose()
                End If
                ' Dokumente prüfen
                SqlString = "SELECT AdressenId from mAdressenDokumente where AdressenId  = " & intAdressenId
                CheckCommand.Connection = SQLConnection1
                CheckCommand.CommandText = SqlString
                If CheckCommand.ExecuteScalar > 0 Then
                    Me.Refresh()
                    MsgBox("Adresse hat noch Dokumente und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation, "SIEMI")
                    CheckCommand.Dispose()
                    SQLConnection1.Close()
                    Exit Sub
                Else
                    CheckCommand.Dispose()
                End If
                ' Unteradressen prüfen
                SqlString = "SELECT UnterAdressenId from mAdressenUnterAdressen where HauptId  = " & intAdressenId
                ' The address blocks the delete whether it is the parent (HauptId) or the child
                ' (UnterId) of a sub-address link.
                SqlString = SqlString & " Or UnterId = " & intAdressenId
                CheckCommand.Connection = SQLConnection1
                CheckCommand.CommandText = SqlString
                If CheckCommand.ExecuteScalar > 0 Then
                    Me.Refresh()
                    MsgBox("Adresse hat noch Unteradressen und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation, "SIEMI")
                    CheckCommand.Dispose()
                    SQLConnection1.Close()
                    Exit Sub
                Else
                    CheckCommand.Dispose()
                End If
                ' Ansprechpersonen prüfen
                SqlString = "SELECT AdressenId from mAdressenAnsprechpersonen where AdressenId  = " & intAdressenId
                CheckCommand.Connection = SQLConnection1
                CheckCommand.CommandText = SqlString
                If CheckCommand.ExecuteScalar > 0 Then
                    Me.Refresh()
                    MsgBox("Adresse hat noch Ansprechperson(en) und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation, "SIEMI")
                    CheckCommand.Dispose()
                    SQLConnection1.Close()
                    Exit Sub
                Else
                    CheckCommand.Dispose()
                End If

                ' The delete is restricted to the current company through gFirma as well as to the
                ' id. A failure is only shown to the user, and the refresh below runs anyway.
                SqlString = "DELETE FROM mAdressen Where AdressenId = " & intAdressenId
                SqlString = SqlString & " AND FirmaId = " & gFirma
                Dim myReader2 As SqlDataReader
                Dim boolSuchen As Boolean
                Try
                    SQLCommand1.Connection = SQLConnection1
                    SQLCommand1.CommandText = SqlString
                    SQLCommand1.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
                SQLCommand1.Dispose()

                ' Anzeige aktualisieren
                FelderNeu()
                ' Picks the address to show next. This is the largest key below the deleted one
                ' or, failing that, the smallest key above it. strAdresse still holds the deleted
                ' key, which is used as the parameter.
                Try
                    ' kleinere suchen 
                    SqlString = "SELECT Suchschluessel From mAdressen Where Suchschluessel < @Suchschluessel"
                    SqlString = SqlString & " AND FirmaId = " & gFirma & " order by Suchschluessel desc"
                    SQLCommand1.Connection = SQLConnection1
                    SQLCommand1.CommandText = SqlString
                    SQLCommand1.Parameters.AddWithValue("@Suchschluessel", strAdresse)
                    myReader2 = SQLCommand1.ExecuteReader()
                    ' The descending order puts the nearest smaller key first, so only one row is
                    ' read. For example, deleting BETA from ALPHA, BETA, GAMMA shows ALPHA.
                    If myReader2.HasRows Then
                        boolSuchen = False
                        While myReader2.Read()
                            strAdresse = myReader2.GetString(0)
                            boolSuchen = True
                            Exit While
                        End While
                        If boolSuchen Then
                            ' anzeigen 
                            DatenLesen(strAdresse)
                        End If
                    Else
                        ' No smaller key exists, so the reader is closed before the second query
                        ' runs on the same connection. For example, deleting ALPHA from ALPHA,
                        ' BETA, GAMMA shows BETA.
                        myReader2.Close()
                        Dim cmd = New SqlCommand
                        SqlString = "SELECT Suchschluessel From mAdressen Where Suchschluessel > @Suchschluessel"
                        SqlString = SqlString & " AND FirmaId = " & gFirma & " order by Suchschluessel asc"
                        cmd.Connection = SQLConnection1
                        cmd.CommandText = SqlString
                        cmd.Parameters.AddWithValue("@Suchschluessel", strAdresse)
                        myReader2 = cmd.ExecuteReader()
                        boolSuchen = False
                        ' The loop stops after the first row because boolSuchen becomes True. With
                        ' no larger key either, no address is loaded and the fields stay as
                        ' FelderNeu left them.
                        While Not boolSuchen And myReader2.Read()
                            strAdresse = myReader2.GetString(0)
                            boolSuchen = True
                        End While
                        If boolSuchen Then
                            ' anzeigen 
                            DatenLesen(strAdresse)
                        End If
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
                SQLConnection1.Close()
                SQLConnection1.Dispose()
                ' Aktiven oder Passiven sperren
                Seite1Sperren()

            ElseIf myDatabase = "Pervasive" Then
            End If
        End If

    End Sub

#End Region

#Region " Delete Button 2 "

    ''' <summary>
    ''' Deletes every detail row of the address shown on the details tab, after a Yes/No
    ''' confirmation, and then reloads that tab.
    ''' </summary>
    Private Sub btnDelete2_Click(sender As Object, e As EventArgs) Handles btnDelete2.Click
        Dim SqlString As String
        Dim strAdresse As String
        strAdresse = lblSuchschluessel2.Text.Trim.ToUpper
        If MsgBox("Sollen alle Zusätze der Adresse '" & strAdresse & "' gelöscht werden?", MsgBoxStyle.YesNo, "SIEMI") <> MsgBoxResult.Yes Then Exit Sub

        ' The key is resolved to an id inside the statement. If the key matches more than one
        ' mAdressen row, SQL Server rejects the scalar subquery and the error appears in the
        ' message box.
        SqlString = "Delete From mAdressenDetail"
        SqlString = SqlString & " Where mAdressenDetail.AdressenId = ("
        SqlString = SqlString & " Select AdressenId From mAdressen where Suchschluessel = @Suchschluessel)"

        If myDatabase = "MSSQL" Then

            Dim SQLConnection1 As New SqlConnection()
            Dim SQLDataAdapter1 As New SqlDataAdapter()
            Dim SQLCommand1 As New SqlCommand()

            SQLConnection1.ConnectionString = myConnectionString
            SQLConnection1.Open()
            Try
                SQLCommand1.Connection = SQLConnection1
                SQLCommand1.CommandText = SqlString
                SQLCommand1.Parameters.AddWithValue("@Suchschluessel", strAdresse)
                SQLCommand1.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            SQLConnection1.Close()
            SQLConnection1.Dispose()
            ' Anzeige aktualisieren
            FelderNeu2()
            ' The tab is reloaded with the same key, so the now empty detail list is shown for the
            ' same address.
            DatenLesen2(strAdresse)

        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub

#End Region

#Region " Delete Button 3 "

    ''' <summary>
    ''' Deletes every remark row of the address shown on the remarks tab and reloads that tab.
    ''' Unlike the details delete, it asks for no confirmation.
    ''' </summary>
    Private Sub btnDelete3_Click(sender As Object, e As EventArgs) Handles btnDelete3.Click
        Dim SqlString As String
        Dim strAdresse As String
        strAdresse = lblSuchschluessel3.Text.Trim.ToUpper

        ' The id is looked up by search key in the same way as for the details, so the same rule
        ' about keys that match more than one row applies.
        SqlString = "Delete From mAdressenBemerkung"
        SqlString = SqlString & " Where mAdressenBemerkung.AdressenId = ("
        SqlString = SqlString & " Select AdressenId From mAdressen where Suchschluessel = @Suchschluessel)"

        If myDatabase = "MSSQL" Then

            Dim SQLConnection1 As New SqlConnection()
            Dim SQLDataAdapter1 As New SqlDataAdapter()
            Dim SQLCommand1 As New SqlCommand()

            SQLConnection1.ConnectionString = myConnectionString
            SQLConnection1.Open()
            Try
                SQLCommand1.Connection = SQLConnection1
                SQLCommand1.CommandText = SqlString
                SQLCommand1.Parameters.AddWithValue("@Suchschluessel", strAdresse)
                SQLCommand1.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            SQLConnection1.Close()
            SQLConnection1.Dispose()
            ' Anzeige aktualisieren
            FelderNeu3()
            DatenLesen3(strAdresse)

        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub

#End Region

#Region " Delete Button 4 "

    ''' <summary>
    ''' Deletes a folder together with its contents. The folder is the one selected in the list
    ''' view, or else the folder selected in the explorer tree. The main folder gstrHauptPfad is
    ''' refused in both cases.
    ''' </summary>
    Private Sub btnDelete4_Click(sender As Object, e As EventArgs) Handles btnDelete4.Click
        ' Verzeichnis löschen
        Dim Pfad As String
        Dim CSI As CShItem
        Try
            If lv1.SelectedItems.Count > 0 Then
                CSI = lv1.SelectedItems(0).Tag
                ' A trailing backslash is added before the main folder comparison. That comparison
                ' is an exact string match, so it only catches the main folder when gstrHauptPfad
                ' is stored in the same form.
                Pfad = CSI.Path & "\"
                ' Files are rejected here because DelTree works on a folder path.
                If Not CSI.IsFolder Then
                    MsgBox("Bitte zuerst ein Verzeichnis wählen!", MsgBoxStyle.Exclamation, "SIEMI")
                    Return
                End If
                If MsgBox("Verzeichnis " & Pfad & " löschen?" & vbLf _
                        & "Verzeichnis mit allen Unterverzeichnissen und Dateien wird gelöscht!", _
                            MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then
                    ' This guard is checked after the confirmation, so the user answers Yes before
                    ' being told that the main folder cannot be deleted.
                    If Pfad = gstrHauptPfad Then
                        MsgBox("Hauptordner kann nicht über SIEMI gelöscht werden!!!", MsgBoxStyle.Exclamation, "SIEMI")
                        Return
                    End If
                    DelTree(Pfad)
                End If
            Else
                ' With nothing selected in the list, the tree's current node is the target, which
                ' may be the node whose contents the list shows.
                Pfad = ExpTree1.SelectedItem.Path & "\"
                If MsgBox("Verzeichnis " & Pfad & " löschen?" & vbLf _
                        & "Verzeichnis mit allen Unterverzeichnissen und Dateien wird gelöscht!", _
                            MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then
                    If Pfad = gstrHauptPfad Then
                        MsgBox("Hauptordner kann nicht über SIEMI gelöscht werden!!!", MsgBoxStyle.Exclamation, "SIEMI")
                        Return
                    End If
                    DelTree(Pfad)
                End If
            End If

        Catch ex As Exception
            MsgBox("Fehler in Explorer! Fehler: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try

        ' This refresh is outside the Try block, so it runs after a cancel, a refusal or an error
        ' as well. It reloads the list for the tree's selected path.
        AfterNodeSelect(ExpTree1.SelectedItem.Path, LastSelectedCSI)

        ExpTree1.Refresh()

    End Sub

#End Region

#Region " Delete Button 5 "

    ''' <summary>
    ''' Deletes the sub-address link in the current grid row by its UnterAdressenId, then reloads
    ''' the grid and moves the selection one row up.
    ''' </summary>
    Private Sub btnDelete5_Click(sender As Object, e As EventArgs) Handles btnDelete5.Click
        Dim intzeile, intAnzahl As Integer
        Dim strId As String

        intAnzahl = DataGridUnterAdressen.BindingContext(DataGridUnterAdressen.DataSource, DataGridUnterAdressen.DataMember).Count
        ' The row comes from the current cell, so a grid with no current cell gives -1 and ends in
        ' the prompt to choose an address.
        intzeile = DataGridUnterAdressen.CurrentCellAddress.Y
        If intzeile >= 0 And intzeile < intAnzahl Then

            ' Column 2 holds the UnterAdressenId, which is passed as a parameter and not
            ' concatenated into the statement.
            strId = DataGridUnterAdressen(2, intzeile).Value()

            SqlString = "Delete From mAdressenUnterAdressen"
            SqlString += " Where mAdressenUnterAdressen.UnterAdressenId = @UnterAdressenId"

            If myDatabase = "MSSQL" Then

                Dim SQLConnection1 As New SqlConnection()
                Dim SQLDataAdapter1 As New SqlDataAdapter()
                Dim SQLCommand1 As New SqlCommand()

                SQLConnection1.ConnectionString = myConnectionString
                SQLConnection1.Open()
                Try
                    SQLCommand1.Connection = SQLConnection1
                    SQLCommand1.CommandText = SqlString
                    SQLCommand1.Parameters.AddWithValue("@UnterAdressenId", strId)
                    SQLCommand1.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
                SQLConnection1.Close()
                SQLConnection1.Dispose()

            ElseIf myDatabase = "Pervasive" Then
            End If
            ' Grid aktualisieren

            PopulateUnterAdressen()
            ' After the reload, the selection moves to the row above the deleted one. For example,
            ' deleting row 3 selects row 2. When row 0 is deleted, the grid's own default
            ' selection is kept.
            If intzeile > 0 Then
                DataGridUnterAdressen.CurrentCell = DataGridUnterAdressen.Rows(intzeile - 1).Cells(1)
                DataGridUnterAdressen.Rows(intzeile - 1).Selected = True

            End If
        Else
            MsgBox("Bitte Adresse wählen!", MsgBoxStyle.Exclamation, "SIEMI")
        End If
    End Sub

#End Region

#Region " Delete Button 6 "

    ''' <summary>
    ''' Deletes an address group code, but only if no address of the current company still lists it
    ''' in its AdressenGruppen field.
    ''' </summary>
    Private Sub btnDelete6_Click(sender As Object, e As EventArgs) Handles btnDelete6.Click
        Dim intzeile, intAnzahl As Integer
        Dim strCode As String

        intAnzahl = DataGridAdressenGruppen.BindingContext(DataGridAdressenGruppen.DataSource, DataGridAdressenGruppen.DataMember).Count
        intzeile = DataGridAdressenGruppen.CurrentCellAddress.Y
        ' Without a current cell (Y = -1) but with rows present, the first group is taken. For
        ' example, with 4 groups and no current cell, the code in row 0 is used. An empty grid
        ' ends in the message.
        If Not (intzeile >= 0 And intzeile < intAnzahl) Then
            If intzeile < 0 And intAnzahl > 0 Then
                intzeile = 0
            Else
                MsgBox("Bitte eine Adressgruppe wählen!", MsgBoxStyle.Exclamation, "SIEMI")
                Exit Sub
            End If
        End If

        If intzeile >= 0 And intzeile < intAnzahl Then
            ' Column 1 holds the group code that is compared with the addresses and then deleted.
            strCode = DataGridAdressenGruppen(1, intzeile).Value()
            If myDatabase = "MSSQL" Then

                Dim SQLConnection1 As New SqlConnection()
                Dim SQLDataAdapter1 As New SqlDataAdapter()
                Dim resultstring As String
                Dim SQLstringList() As String
                Dim myReader As SqlDataReader
                Dim i As Integer
                Dim delOK As Boolean = True
                Dim strInhalt As String
                ' Every address of the company is scanned, because group codes are stored as a
                ' list inside one text field and cannot be matched with a simple WHERE clause.
                SqlString = "Select AdressenGruppen From mAdressen where FirmaID = " & gFirma
                SQLConnection1.ConnectionString = myConnectionString
                SQLConnection1.Open()
                Dim SQLCommand As New SqlCommand()
                SQLCommand.Connection = SQLConnection1
                SQLCommand.CommandText = SqlString
                myReader = SQLCommand.ExecuteReader()
                While myReader.Read()
                    ' The stored value is passed through AdressGruppenReturn first. Its result is
                    ' split on comma plus space, and each item is expected to wrap a code in one
                    ' delimiter character on each side.
                    strInhalt = AdressGruppenReturn(myReader(0).Trim)
                    If strInhalt <> "" Then
                        SQLstringList = Split(strInhalt.Trim, ", ")
                        For i = 0 To SQLstringList.Length - 1
                            ' The first and last character are stripped from each item. For
                            ' example, a four-character item yields its middle two characters,
                            ' which are then compared with the code.
                            resultstring = Microsoft.VisualBasic.Right(SQLstringList(i).Trim, Len(SQLstringList(i).Trim) - 1)
                            resultstring = Microsoft.VisualBasic.Left(resultstring.Trim, Len(resultstring.Trim) - 1)
                            ' String.Compare here is case-sensitive, so a stored code that differs
                            ' only in letter case does not block the delete.
                            If String.Compare(resultstring.Trim, strCode.Trim) = 0 Then
                                delOK = False
                                MsgBox("Code wird noch verwendet und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation, "SIEMI")
                                myReader.Close()
                                SQLConnection1.Close()
                                Exit Sub
                            End If
                        Next
                    End If
                End While
                myReader.Close()
                ' delOK is only set to False on the path that exits, so the delete runs whenever
                ' the scan finishes without a match.
                SqlString = "Delete from mAdressenGruppen Where FirmaId = " & gFirma
                SqlString = SqlString & " and Code = @Code"
                If delOK Then
                    Try
                        SQLCommand.Connection = SQLConnection1
                        SQLCommand.CommandText = SqlString
                        SQLCommand.Parameters.AddWithValue("@Code", strCode.Trim())
                        SQLCommand.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                    End Try
                    SQLConnection1.Close()
                End If

            End If
            ' Grid aktualisieren

            PopulateAdressengruppen()
            ' As with sub-addresses, the selection moves to the row above the deleted group, and a
            ' delete of row 0 keeps the grid's default selection.
            If intzeile > 0 Then
                DataGridAdressenGruppen.CurrentCell = DataGridAdressenGruppen.Rows(intzeile - 1).Cells(1)
                DataGridAdressenGruppen.Rows(intzeile - 1).Selected = True
            End If
        Else
            MsgBox("Bitte zuerst eine Gruppe wählen!", MsgBoxStyle.Exclamation, "SIEMI")
        End If

    End Sub

#End Region

End Class
