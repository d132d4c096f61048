' Handles the postcode (PLZ) and town (Ort) lookup against the dPost table, the search,
' change-tracking and copy buttons of the address form, the link to external accounting address
' numbers, and two ODBC existence checks for an address number. When either the PLZ or Ort box is
' left, its Leave handler first asks whether the exact pair already exists; only if not does it
' call PLZ() or Ort(), which either fills the other box or opens frmPLZOrtWahl to choose. These
' paths share the form-level fields myDatabase, myConnectionString and SqlString, and the last
' query built is handed to the choice dialog. Every database branch acts only when myDatabase is
' "MSSQL".
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports System.Runtime
Partial Public Class frmAdressen
    Inherits System.Windows.Forms.Form

    Private Sub txtPLZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPLZ.Leave
        'Aufruf PLZ Dialog, falls PLZ eingegeben wurde aber nicht eindeutig zuzuordnen ist
        Select Case myDatabase
            Case "MSSQL"
                ' Both boxes must be filled for the pair check; if either is empty the lookup in
                ' PLZ() runs straight away.
                If txtOrt.Text.Trim <> "" And txtPLZ.Text.Trim <> "" Then
                    SqlString = "SELECT * from dPost "
                    SqlString = SqlString + "WHERE PLZ = @PLZ"
                    SqlString = SqlString + " AND Ort = @Ort"
                    Dim n As New SqlConnection
                    Dim da As New SqlDataAdapter
                    n.ConnectionString = myConnectionString
                    n.Open()
                    ' ExecuteScalar returns the first column of the first matching row of SELECT
                    ' *. A value above zero counts as proof that the pair already exists, and the
                    ' handler leaves without any dialog.
                    Dim test = New SqlCommand With {
                        .Connection = n,
                        .CommandText = SqlString
                    }
                    test.Parameters.AddWithValue("@PLZ", txtPLZ.Text.Trim)
                    test.Parameters.AddWithValue("@Ort", txtOrt.Text.Trim)
                    Try
                    If test.ExecuteScalar > 0 Then
                        Exit Sub
                    End If
                    ' This runs while the check connection is still open; PLZ() opens its own
                    ' connection, and the Finally below closes this one on every path, including
                    ' the early Exit Sub.
                    PLZ()
                    Finally
                        n.Dispose()
                    End Try
                Else
                    PLZ()
                End If

            Case "Pervasive"

        End Select

    End Sub

    ''' <summary>
    ''' Looks up every dPost row for the typed PLZ and counts the rows whose Ort is not null. If
    ''' there is more than one, the user picks from a dialog. If there is exactly one, that Ort goes
    ''' into txtOrt only when txtOrt is empty. With zero rows strZiel stays "" and an empty txtOrt
    ''' is left empty. Example: PLZ "8000" with three towns gives intZaehler = 3 and opens the
    ''' dialog.
    ''' </summary>
    Private Sub PLZ()
        Dim strZiel As String = ""
        Dim intZaehler As Integer = 0
        Select Case myDatabase
            Case "MSSQL"
                If txtPLZ.Text.Trim <> "" Then
                    Dim PLZConnection As New SqlConnection
                    Dim PLZcmd As New SqlCommand
                    Dim PLZreader As SqlDataReader
                    SqlString = "SELECT ID,PLZ,Ort from dPost "
                    ' Single quotes in the PLZ are doubled, so O'x becomes O''x, which keeps the
                    ' SQL string literal closed. SqlString is also kept in the shared field so the
                    ' dialog can run the same query.
                    SqlString = SqlString + "WHERE PLZ = '" + txtPLZ.Text.Trim.Replace("'", "''") + "'"
                    PLZConnection.ConnectionString = myConnectionString
                    PLZConnection.Open()

                    With PLZcmd
                        .Connection = PLZConnection
                        .CommandText = SqlString
                    End With
                    Try
                        PLZreader = PLZcmd.ExecuteReader
                        While PLZreader.Read
                            If Not PLZreader.IsDBNull(2) Then
                                ' Only the last non-null Ort is kept; it is used only when the
                                ' count ends at exactly one.
                                strZiel = PLZreader.GetString(2)
                                intZaehler = intZaehler + 1
                            End If
                        End While

                        ' The reader and connection are released before the modal dialog opens, so
                        ' no connection stays open while the user chooses.
                        PLZreader.Close()
                        PLZConnection.Close()
                        PLZConnection.Dispose()
                        If intZaehler > 1 Then
                            Cursor.Current = Cursors.AppStarting
                            ' The dialog receives the SQL text in strSQL and returns the chosen
                            ' town in strOrt. The Ort box is changed only when the result is OK.
                            Dim frmPLZOrtWahl As frmPLZOrtWahl = New frmPLZOrtWahl
                            frmPLZOrtWahl.strSQL = SqlString
                            frmPLZOrtWahl.Refresh()
                            frmPLZOrtWahl.DataGridPLZOrt.Focus()
                            Dim result As DialogResult = frmPLZOrtWahl.ShowDialog(Me)
                            If (result = DialogResult.OK) Then
                                txtOrt.Text = frmPLZOrtWahl.strOrt
                            End If
                            frmPLZOrtWahl.Dispose()

                        Else
                            If txtOrt.Text.Trim.Length = 0 Then
                                ' Setting the text raises txtOrt.TextChanged, which on_change1
                                ' turns into a page-1 change mark.
                                txtOrt.Text = strZiel
                            End If
                        End If
                    Catch ex As Exception
                        ' The reader may still be unset if ExecuteReader itself failed, hence the
                        ' Nothing check before closing it.
                        If PLZreader IsNot Nothing Then PLZreader.Close()
                        PLZConnection.Dispose()
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                        Exit Sub
                    End Try
                End If
            Case "Pervasive"

        End Select
    End Sub

    ''' <summary>
    ''' Mirrors txtPLZ_Leave for the town box. The same exact-pair check runs, and Ort() is used
    ''' instead of PLZ() when the pair is not found or a box is empty.
    ''' </summary>
    Private Sub txtOrt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOrt.Leave
        'Aufruf Ort Dialog, falls Ort eingegeben wurde aber nicht eindeutig zuzuordnen ist

        Select Case myDatabase
            Case "MSSQL"
                If txtOrt.Text.Trim <> "" And txtPLZ.Text.Trim <> "" Then
                    SqlString = "SELECT * from dPost "
                    SqlString = SqlString + "WHERE PLZ = @PLZ"
                    SqlString = SqlString + " AND Ort = @Ort"
                    Dim n As New SqlConnection
                    Dim da As New SqlDataAdapter
                    n.ConnectionString = myConnectionString
                    n.Open()
                    Dim test = New SqlCommand With {
                        .Connection = n,
                        .CommandText = SqlString
                    }
                    test.Parameters.AddWithValue("@PLZ", txtPLZ.Text.Trim)
                    test.Parameters.AddWithValue("@Ort", txtOrt.Text.Trim)
                    Try
                    If test.ExecuteScalar > 0 Then
                        Exit Sub
                    End If

                    Ort()

                    Finally
                        n.Dispose()
                    End Try
                Else
                    Ort()
                End If
            Case "Pervasive"

        End Select

    End Sub

    ''' <summary>
    ''' Reverse of PLZ(). It looks up dPost rows by town and counts the non-null PLZ values in
    ''' column 1. With several hits the choice dialog sets txtPLZ from strPLZ. With a single hit the
    ''' PLZ is filled only if txtPLZ is empty.
    ''' </summary>
    Private Sub Ort()
        Dim strZiel As String = ""
        Dim intZaehler As Integer = 0
        Select Case myDatabase
            Case "MSSQL"
                If txtOrt.Text.Trim <> "" Then
                    Dim PLZConnection As New SqlConnection
                    Dim PLZcmd As New SqlCommand
                    Dim PLZreader As SqlDataReader
                    SqlString = "SELECT ID,PLZ,Ort from dPost "
                    SqlString = SqlString + "WHERE Ort = '" + txtOrt.Text.Trim.Replace("'", "''") + "'"
                    PLZConnection.ConnectionString = myConnectionString
                    PLZConnection.Open()
                    With PLZcmd
                        .Connection = PLZConnection
                        .CommandText = SqlString
                    End With
                    Try
                        PLZreader = PLZcmd.ExecuteReader
                        While PLZreader.Read
                            If Not PLZreader.IsDBNull(1) Then
                                strZiel = PLZreader.GetString(1)
                                intZaehler = intZaehler + 1
                            End If
                        End While

                        PLZreader.Close()
                        PLZConnection.Close()
                        PLZConnection.Dispose()
                        If intZaehler > 1 Then
                            Cursor.Current = Cursors.AppStarting
                            Dim frmPLZOrtWahl As frmPLZOrtWahl = New frmPLZOrtWahl
                            frmPLZOrtWahl.strSQL = SqlString
                            frmPLZOrtWahl.Refresh()
                            frmPLZOrtWahl.DataGridPLZOrt.Focus()
                            Dim result As DialogResult = frmPLZOrtWahl.ShowDialog(Me)
                            If (result = DialogResult.OK) Then
                                txtPLZ.Text = frmPLZOrtWahl.strPLZ
                            End If
                            frmPLZOrtWahl.Dispose()

                        Else
                            If txtPLZ.Text.Trim.Length = 0 Then
                                txtPLZ.Text = strZiel
                            End If
                        End If
                    Catch ex As Exception
                        If PLZreader IsNot Nothing Then PLZreader.Close()
                        PLZConnection.Dispose()
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                        Exit Sub
                    End Try
                End If
            Case "Pervasive"

        End Select
    End Sub

    ''' <summary>
    ''' Clears the three comment-search inputs, then rebuilds the comment list with no filter.
    ''' </summary>
    Private Sub btnDelSucheBem_Click(sender As Object, e As EventArgs) Handles btnDelSucheBem.Click
        txtSuchBem.Text = ""
        lblSuchschluesselSuche.Text = ""
        txtBemerkungSuche.Text = ""
        PopulateBemerkung()
    End Sub

    Private Sub btnZusatzfelderDefinieren_Click(sender As Object, e As EventArgs) Handles btnZusatzfelderDefinieren.Click
        Cursor.Current = Cursors.AppStarting

        ' The search key is read before the definition dialog opens, so the same address is
        ' reloaded afterwards.
        Dim strWert As String = lblSuchschluessel2.Text.Trim

        Dim frmNeu As New frmAdressenZusatzdefinition
        Cursor.Current = Cursors.Default
        ' gWoher is a global read elsewhere; it is set to "Mitarbeiter" just before the definition
        ' dialog is shown.
        gWoher = "Mitarbeiter"
        Dim result As DialogResult = frmNeu.ShowDialog(Me)
        If (result = DialogResult.OK) Then
            ' After an OK, the extra fields are rebuilt, the address data are read for the saved
            ' key, and the fields are shown, in that order.
            FelderNeu2()
            DatenLesen2(strWert)
            FelderEinblenden2()
        End If
        frmNeu.Dispose()
    End Sub

    ''' <summary>
    ''' Resets the caption and reloads the address list, but only while the first tab is selected.
    ''' </summary>
    Private Sub txtSucheSuchschluessel_TextChanged(sender As Object, e As EventArgs) Handles txtSucheSuchschluessel.ValueChanged
        Me.Text = "Adressen bearbeiten"
        If Me.TabControl1.SelectedIndex = 0 Then
            PopulateAdressen()
        End If
    End Sub

    ''' <summary>
    ''' Any of the other search boxes reloads the address list whatever tab is active.
    ''' </summary>
    Private Sub txtSuche_TextChanged(sender As Object, e As EventArgs) Handles txtSucheOrt.ValueChanged, txtSucheZusatz.ValueChanged, txtSuchePLZ.ValueChanged, txtSucheEmail.ValueChanged, txtSucheTel.ValueChanged
        Me.Text = "Adressen bearbeiten"
        PopulateAdressen()
    End Sub

    ''' <summary>
    ''' Marks page 1 as changed, then shows the lock state: a blocked address gets a salmon key
    ''' field and the label "Adresse gesperrt", and unlocking restores the system Window colour.
    ''' </summary>
    Private Sub cbAdresseGesperrt_CheckedChanged(sender As Object, e As EventArgs) Handles cbAdresseGesperrt.CheckedChanged
        Seite1Geaendert()
        If cbAdresseGesperrt.Checked = True Then
            cbAdresseGesperrt.Text = "Adresse gesperrt"
            txtSuchschluessel.BackColor = Color.LightSalmon
        Else
            cbAdresseGesperrt.Text = "Adresse sperren"
            txtSuchschluessel.BackColor = System.Drawing.Color.FromName("Window")
        End If
    End Sub

    ''' <summary>
    ''' One handler for all page-1 inputs, including PLZ and Ort, so lookups that write into those
    ''' boxes also mark the page as changed.
    ''' </summary>
    Private Sub on_change1(sender As Object, e As EventArgs) Handles cmbSprache.SelectionChanged, txtVorname.TextChanged, txtFVorname.TextChanged, txtFName.TextChanged, txtZusatz2.TextChanged, txtZusatz1.TextChanged, txtTel3.TextChanged, txtTel2B.TextChanged, txtTel2.TextChanged, txtTel1B.TextChanged, txtTel1.TextChanged, txtSuchschluessel.TextChanged, txtStrasse.TextChanged, txtPostfach.TextChanged, txtPLZ.TextChanged, txtOrt.TextChanged, txtName.TextChanged, txtLand.TextChanged, txtKurzadresse.TextChanged, txtHomepage.TextChanged, txtFAdressId.TextChanged, txtEmail4.TextChanged, txtEmail3.TextChanged, txtEmail2.TextChanged, txtEmail1.TextChanged, txtBriefanrede2.TextChanged, txtBriefanrede1.TextChanged, txtBemerkung4.TextChanged, txtBemerkung3.TextChanged, txtBemerkung2.TextChanged, txtBemerkung1.TextChanged, txtAnrede.TextChanged, cbAnschrift.CheckedChanged
        Seite1Geaendert()
    End Sub

    ''' <summary>
    ''' Edits in the extra fields page (Zus/ZusN 1–20) only mark page 2 as changed.
    ''' </summary>
    Private Sub on_change2(sender As Object, e As EventArgs) Handles txtZusN9.TextChanged, txtZusN8.TextChanged, txtZusN7.TextChanged, txtZusN6.TextChanged, txtZusN5.TextChanged, txtZusN4.TextChanged, txtZusN3.TextChanged, txtZusN2.TextChanged, txtZusN1.TextChanged, txtZus9.TextChanged, txtZus8.TextChanged, txtZus7.TextChanged, txtZus6.TextChanged, txtZus5.TextChanged, txtZus4.TextChanged, txtZus3.TextChanged, txtZus2.TextChanged, txtZus1.TextChanged, txtZusN20.ValueChanged, txtZusN19.ValueChanged, txtZusN18.ValueChanged, txtZusN17.ValueChanged, txtZusN16.ValueChanged, txtZusN15.ValueChanged, txtZusN14.ValueChanged, txtZusN13.ValueChanged, txtZusN12.ValueChanged, txtZusN11.ValueChanged, txtZusN10.ValueChanged, txtZus20.ValueChanged, txtZus19.ValueChanged, txtZus18.ValueChanged, txtZus17.ValueChanged, txtZus16.ValueChanged, txtZus15.ValueChanged, txtZus14.ValueChanged, txtZus13.ValueChanged, txtZus12.ValueChanged, txtZus11.ValueChanged, txtZus10.ValueChanged
        Seite2Geaendert()
    End Sub

    Private Sub txtBemerkung_TextChanged(sender As Object, e As EventArgs) Handles txtBemerkung.ValueChanged
        Seite3Geaendert()
    End Sub


    ''' <summary>
    ''' A new comment search text re-queries the list and then reapplies the grid formatting, since
    ''' repopulating comes first.
    ''' </summary>
    Private Sub txtSuchBem_TextChanged(sender As Object, e As EventArgs) Handles txtSuchBem.ValueChanged
        PopulateBemerkung()
        FormatDataGridBemerkung()
    End Sub

    Private Sub txtCode_TextChanged(sender As Object, e As EventArgs) Handles txtSucheCode.ValueChanged, txtSucheText.ValueChanged
        PopulateAdressengruppen()
    End Sub

    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        ' The id is looked up from the current key and stored in the form field intAdressenId. The
        ' address text from AdressenLesen goes to the clipboard, and the True argument keeps it
        ' there after the program exits.
        intAdressenId = AdressenIdLesen(txtSuchschluessel.Text.Trim)
        System.Windows.Forms.Clipboard.SetDataObject(AdressenLesen(intAdressenId, False, False, False), True)
    End Sub

    ''' <summary>
    ''' Duplicates the current address under a derived key and saves it as a new record. strModeA =
    ''' "Neu" makes the save treat the record as new.
    ''' </summary>
    Private Sub btnCopy2_Click(sender As Object, e As EventArgs) Handles btnCopy2.Click
        strModeA = "Neu"
        Dim strSuchschluessel As String = txtSuchschluessel.Text.Trim
        Dim strNeuSuchschluessel As String
        ' The key is padded with spaces, cut to 29 characters and given a "Z", always 30
        ' characters long. Example: "MUSTER" becomes "MUSTER" plus 23 spaces plus "Z". A
        ' 30-character key ending in Z maps to itself, which the next check catches.
        strNeuSuchschluessel = Mid(strSuchschluessel & "                              ", 1, 29) & "Z"
        txtSuchschluessel.Text = strNeuSuchschluessel
        If strNeuSuchschluessel = strSuchschluessel Then
            MsgBox("Adresse bereits vorhanden!", MsgBoxStyle.Information, "SIEMI")
            Seite1Sperren()
            ' When the derived key equals the original, nothing is saved; the page is locked and
            ' the existing address is reloaded.
            DatenLesen(strNeuSuchschluessel)
            Exit Sub
        End If
        ' On a failed save the view switches to TabPage2 and reloads the data for the new key;
        ' strModeA is cleared only on success.
        If DatenSpeichern() = True Then
            Seite1Sperren()
            AdresseWaehlen(txtSuchschluessel.Text.Trim)
            strModeA = ""
        Else
            TabControl1.SelectedTab = TabPage2
            Seite1Sperren()
            DatenLesen(strNeuSuchschluessel)
        End If

    End Sub
    ''' <summary>
    ''' Pads a slash-separated date so that both the first and second parts have two digits. Ten
    ''' characters are returned unchanged. Fewer than nine get a zero at position 0 and at position
    ''' 3, so "1/2/2020" becomes "01/02/2020". Nine characters get one zero in front of whichever
    ''' part has a single digit: "1/12/2020" becomes "01/12/2020" and "12/3/2020" becomes
    ''' "12/03/2020". Any other length, or nine characters with no single-digit part, gives "".
    ''' </summary>
    Private Function getDTPFormatedValue(val As String) As String
        If val.ToString().Length = 10 Then
            Return val.ToString()
        ElseIf val.ToString().Length < 9 Then
            Return val.ToString().Insert(0, "0").Insert(3, "0")
        ElseIf val.ToString().Length < 10 Then
            If val.ToString().Split("/"c)(0).Length = 1 Then
                Return val.ToString().Insert(0, "0")
            ElseIf (val.ToString().Split("/"c)(1).Length = 1) Then
                Return val.ToString().Insert(3, "0")
            Else
                Return ""
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Fills txtFAdressId with an accounting address number, chosen by the interface named in
    ''' mySchnittstelle.
    ''' </summary>
    Private Sub KnopfSesamAdr_Click(sender As Object, e As EventArgs) Handles KnopfSesamAdr.Click
        Dim intAdrlauf As Integer

        ' TAF and Abacus take the next free number from LesenNaechsteAdressId; zero or less clears
        ' the field.
        If mySchnittstelle = "TAF" Or mySchnittstelle = "Abacus" Then
            intAdrlauf = LesenNaechsteAdressId()
            If intAdrlauf > 0 Then
                txtFAdressId.Text = intAdrlauf.ToString
            Else
                txtFAdressId.Text = ""
            End If
            Exit Sub

        ElseIf mySchnittstelle = "Topal" Then
            MsgBox("Für Topal Schnittstelle nicht relevant!", MsgBoxStyle.Critical, "SIEMI")
            txtFAdressId.Text = ""
            Exit Sub
        ElseIf mySchnittstelle = "Sage200" Then
            MsgBox("Für Sage 200 Fibu Schnittstelle nicht relevant!", MsgBoxStyle.Critical, "SIEMI")
            txtFAdressId.Text = ""
            Exit Sub
        Else
            ' Starten SAGE FibuNT
            Dim oauth As Object
            Try
                ' Implicit conversion of the current text; an empty or non-numeric value falls
                ' back to 0.
                intAdrlauf = txtFAdressId.Text
            Catch ex As Exception
                intAdrlauf = 0
            End Try

            Dim oauth2 As Boolean
            Dim oApp As Object
            Dim oAdressenNr As Object
            Try
                ' FibuNT is reached by late-bound COM. Login returning 0 counts as success, and
                ' the mandate's Pfad is then written back into the global gMandantBuchhaltung.
                oApp = CreateObject("FibuNT.Mandant")
                oauth = oApp.Login(2, gMandantBuchhaltung)
                If oauth = 0 Then
                    oauth2 = True
                    gMandantBuchhaltung = oApp.Pfad
                Else
                    MsgBox("Sage Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "SIEMI")
                    oauth2 = False
                End If

                If oauth2 = True Then

                    oAdressenNr = oApp.NeuAdresse

                    ' The current number is passed to the address object's browser method; Info(0)
                    ' is then read as the resulting number. If reading it fails, the field keeps
                    ' its old text.
                    oAdressenNr.browser(intAdrlauf)

                    Try
                        intAdrlauf = oAdressenNr.Info(0)
                        txtFAdressId.Text = intAdrlauf
                    Catch ex As Exception

                    End Try

                End If

            Catch ex As Exception
                oauth2 = False
                MsgBox("Fehler beim Öffnen des Sage Mandanten!", MsgBoxStyle.Critical, "SIEMI")
            End Try

        End If

    End Sub


    ''' <summary>
    ''' Opens the address printout form as a non-modal MDI child. From and to are both set to the
    ''' current key after Show, so the report range covers this one address.
    ''' </summary>
    Private Sub btnDrucken_Click(sender As Object, e As EventArgs) Handles btnDrucken.Click
        Cursor.Current = Cursors.AppStarting
        Dim frmNeu As New frmAusStaAdr
        frmNeu.MdiParent = Me.MdiParent
        frmNeu.Show()
        frmNeu.cmbVonAdr.Text = txtSuchschluessel.Text
        frmNeu.cmbBisAdr.Text = txtSuchschluessel.Text
        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Returns True when an ADRESSEN row with the given ADRLAUF has a non-null value in column
    ''' index 1. The connection is opened before the Try, so an open failure reaches the caller. A
    ''' query failure shows a message and returns False.
    ''' </summary>
    Private Function TaxAdresseLesen(ByVal intAdrlauf As Integer) As Boolean
        Dim bolAdresse As Boolean = False
        Dim strSQL As String
        strSQL = "SELECT * FROM ADRESSEN WHERE ADRLAUF=" & CStr(intAdrlauf)
        Dim ConnectionA As New OdbcConnection(myConnectionStringODBC)
        Dim CommandA As New OdbcCommand(strSQL, ConnectionA)
        Dim readerA As OdbcDataReader
        ConnectionA.Open()
        Try
            readerA = CommandA.ExecuteReader()
            If readerA.HasRows = True Then
                While readerA.Read
                    ' The first qualifying row is enough; the loop stops there.
                    If Not (readerA.IsDBNull(1)) Then
                        bolAdresse = True
                        Exit While
                    End If
                End While
            End If
            readerA.Close()
            readerA = Nothing

        Catch ex As Exception
            MsgBox("Fehler beim Lesen der Adresse: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
        Finally
            ConnectionA.Close()
            ConnectionA.Dispose()
            CommandA.Dispose()
        End Try
        TaxAdresseLesen = bolAdresse
    End Function
    ''' <summary>
    ''' Returns True when KUST still holds a row for the ADRLAUF with a non-null first column, and
    ''' tells the user so at the same moment. If column 6 is filled, the message includes that value
    ''' as Register-Nr. Only the first such row is reported. Read errors show a message and return
    ''' False.
    ''' </summary>
    Private Function TaxKustLesen(ByVal intAdrlauf As Integer) As Boolean

        Dim bolAdresse As Boolean = False
        Dim strSQL As String
        strSQL = "SELECT * FROM KUST WHERE ADRLAUF = " & intAdrlauf
        Dim ConnectionA As New OdbcConnection(myConnectionStringODBC)
        Dim CommandA As New OdbcCommand(strSQL, ConnectionA)
        Dim readerA As OdbcDataReader
        ConnectionA.Open()
        Try
            readerA = CommandA.ExecuteReader()
            If readerA.HasRows = True Then
                While readerA.Read
                    If Not (readerA.IsDBNull(0)) Then
                        bolAdresse = True
                        If Not (readerA.IsDBNull(6)) Then
                            MsgBox("Daten im Kundenstamm Register-Nr. " + readerA.GetString(6) + " noch vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                        Else
                            MsgBox("Daten im Kundenstamm noch vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                        End If

                        Exit While
                    End If
                End While
            End If
            readerA.Close()
            readerA = Nothing

        Catch ex As Exception
            MsgBox("Fehler beim Lesen der Adresse: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")

        Finally
            ConnectionA.Close()
            ConnectionA.Dispose()
            CommandA.Dispose()
        End Try
        TaxKustLesen = bolAdresse
    End Function
End Class
