' Event handlers and helpers for the address form. A vCard file is read line by line into the
' form's name, address, phone, homepage and note fields, and a search key is then built from the
' imported name. AdresseWaehlen finds and selects a grid row by search key. CreateSqlDataAdapter
' builds a four-command adapter for the id and search key of mAdressen. The remaining handlers
' share intLastField, the tab index of the last field left or entered, so that a field's text is
' selected in full only when the user arrives from another field; the birth-date editors are also
' handled as day, month and year segments.
Partial Public Class frmAdressen
    Inherits System.Windows.Forms.Form

    Private Sub btnvCard_Click(sender As Object, e As EventArgs) Handles btnvCard.Click
        Dim ofd As New OpenFileDialog()
        Dim ts() As String
        Dim ts2() As String
        Dim tz As String
        System.Windows.Forms.Cursor.Current = Cursors.AppStarting
        ofd.CheckFileExists = True
        ofd.DefaultExt = "VCF"
        ' No Filter is set, so every file is listed; DefaultExt only supplies the extension when
        ' the user types a name without one.
        ofd.InitialDirectory = gstrHauptPfad
        ofd.Multiselect = False


        If ofd.ShowDialog() = DialogResult.OK Then
            Dim readText As String = System.IO.File.ReadAllText(ofd.FileName, System.Text.Encoding.Default)
            ' An empty file is the only case that reaches the error message; a non-empty file
            ' whose lines match no prefix leaves the form unchanged.
            If readText.Length > 0 Then
                ts = Split(readText, vbCrLf)
                ' Indices run from 2 to Length-2, so the first two lines (in a vCard usually BEGIN
                ' and VERSION) and the last element are never examined; a trailing CRLF makes that
                ' last element empty.
                For i As Int16 = 2 To ts.Length - 2
                    If i >= 2 Then
                        If Mid(ts(i), 1, 3) = "URL" Then
                            ' Text from the fifth character onward skips "URL" and its following
                            ' separator. The homepage is taken only if there is a part after "//"
                            ' and that part contains "www", so the scheme is dropped.
                            tz = Mid(ts(i), 5, ts(i).Length - 4)
                            If InStr(tz, "//") <> 0 Then
                                ts2 = Split(tz, "//")
                                If ts2.Length > 1 Then If ts2(1).Length > 0 Then If InStr(ts2(1), "www") <> 0 Then txtHomepage.Text = ts2(1)
                            End If
                        ElseIf Mid(ts(i), 1, 3) = "TEL" Then
                            ' For "TEL:" the colon is kept, so splitting on ":" gives an empty
                            ' ts2(0) and the number in ts2(1). For "TEL;WORK;FAX:123", tz is
                            ' "WORK;FAX:123", giving ts2(0)="WORK;FAX" and ts2(1)="123".
                            tz = If(Mid(ts(i), 4, 1) = ":", Mid(ts(i), 4), Mid(ts(i), 5, ts(i).Length - 4))
                            If InStr(tz, ":") <> 0 Then
                                ts2 = Split(tz, ":")
                            Else
                                ts2 = Split(tz, ";")
                            End If
                            'Sorgen udn alle anderer ausfiltern
                            If InStr(ts2(0).ToUpper, "HOME") > 0 Then
                                txtTel1B.Text = "P"
                            ElseIf InStr(ts2(0).ToUpper, "WORK") > 0 Then
                                If InStr(ts2(0).ToUpper, "FAX") > 0 Then
                                    txtTel2B.Text = "F"
                                Else
                                    txtTel1B.Text = "G"
                                End If
                            End If
                            If ts2.Length > 1 Then
                                'Faxt
                                If InStr(ts2(0).ToUpper, "FAX") > 0 Then
                                    txtTel2.Text = ts2(1)
                                Else
                                    txtTel1.Text = ts2(1)
                                End If

                            End If
                        ElseIf (Mid(ts(i), 1, 5) = "TITLE") Or (Mid(ts(i), 1, 4) = "NOTE") Then
                            ' NOTE text starts after "NOTE" plus one separator (char 6), TITLE
                            ' text after "TITLE" plus one (char 7). After any colon, only the text
                            ' before the first backslash is kept.
                            tz = If(Mid(ts(i), 1, 4) = "NOTE", Mid(ts(i), 6), Mid(ts(i), 7))
                            If InStr(tz, ":") <> 0 Then
                                ts2 = Split(tz, ":")
                                If ts2.Length > 1 Then ts2 = Split(ts2(1), "\")
                            ElseIf InStr(tz, "\") <> 0 Then
                                ts2 = Split(tz, "\")
                            Else
                                ts2 = Split(tz, ";")
                            End If
                            ' Only an empty txtZusatz1 is filled, so the first TITLE or NOTE line
                            ' in the file wins.
                            If ts2.Length > 0 Then If txtZusatz1.Text.Trim.Length = 0 Then txtZusatz1.Text = ts2(0)
                        ElseIf Mid(ts(i), 1, 3) = "ADR" Then
                            ' The separator after "ADR" is kept in tz. For
                            ' "ADR;TYPE=WORK:;;Street;City;;Zip" the part after the colon splits
                            ' into ";"-fields 1=extended, 2=street, 3=city, 5=postal code. These
                            ' go to Postfach, Strasse, Ort and PLZ.
                            tz = Mid(ts(i), 4, ts(i).Length - 3)
                            If InStr(tz, ":") <> 0 Then
                                ts2 = Split(tz, ":")
                                If ts2.Length > 1 Then ts2 = Split(ts2(1), ";")
                                If ts2.Length > 1 Then txtPostfach.Text = ts2(1)
                                If ts2.Length > 2 Then txtStrasse.Text = ts2(2)
                                If ts2.Length > 3 Then txtOrt.Text = ts2(3)
                                If ts2.Length > 5 Then txtPLZ.Text = ts2(5)
                            Else
                                ' Without a colon, tz starts with ";", so an empty ts2(0) shifts
                                ' every field one index up compared with the colon case.
                                ts2 = Split(tz, ";")
                                If ts2.Length > 2 Then txtPostfach.Text = ts2(2)
                                If ts2.Length > 3 Then txtStrasse.Text = ts2(3)
                                If ts2.Length > 4 Then txtOrt.Text = ts2(4)
                                If ts2.Length > 6 Then txtPLZ.Text = ts2(6)
                            End If
                        ElseIf Mid(ts(i), 1, 3) = "FN:" Or Mid(ts(i), 1, 3) = "FN;" Then
                            ' Starting at char 3 keeps the ":" of "FN:Hans Muster", so the part
                            ' after the colon becomes ts2(0). The whole formatted name lands in
                            ' txtName.
                            tz = Mid(ts(i), 3, ts(i).Length - 2)
                            If InStr(tz, ":") <> 0 Then
                                ts2 = Split(tz, ":")
                                If ts2.Length > 1 Then ts2 = Split(ts2(1), ";")
                            Else
                                ts2 = Split(tz, ";")
                            End If
                            If ts2(0).Length > 0 Then txtName.Text = ts2(0)
                            If ts2.Length > 1 Then If ts2(1).Length > 0 Then txtVorname.Text = ts2(1)
                        ElseIf Mid(ts(i), 1, 2) = "N:" Or Mid(ts(i), 1, 2) = "N;" Then
                            ' "N:Muster;Hans;;;" gives ts2(0)="Muster" into txtName and
                            ' ts2(1)="Hans" into txtVorname. Whichever of FN and N comes later
                            ' overwrites txtName, provided its first field is not empty.
                            tz = Mid(ts(i), 3, ts(i).Length - 2)
                            If InStr(tz, ":") <> 0 Then
                                ts2 = Split(tz, ":")
                                If ts2.Length > 1 Then ts2 = Split(ts2(1), ";")
                            Else
                                ts2 = Split(tz, ";")
                            End If
                            If ts2(0).Length > 0 Then txtName.Text = ts2(0)
                            If ts2.Length > 1 Then If ts2(1).Length > 0 Then txtVorname.Text = ts2(1)
                        End If
                    End If
                Next
                ' Name "Muster" and first name "Hans" pass "MUSTER HANS" to fncText. A first name
                ' of up to two characters after trimming uses the name alone. If both are that
                ' short, the search key is left untouched.
                If txtVorname.Text.Trim.Length > 2 Then
                    txtSuchschluessel.Text = fncText(txtName.Text.ToUpper & " " & txtVorname.Text.ToUpper)
                ElseIf txtName.Text.Trim.Length > 2 Then
                    txtSuchschluessel.Text = fncText(txtName.Text.ToUpper)
                End If
            Else
                MsgBox("vCard konnte nicht gelesen werden!", MsgBoxStyle.Exclamation, "NORRATIA")
            End If
        End If
    End Sub

    Private Sub AdresseWaehlen(ByVal strSuche As String)
        Dim intzaehler As Integer
        ' gIntRow stays -1 when no row matches; gIntAnzahl keeps the bound row count for other
        ' code of the form.
        gIntRow = -1
        Cursor.Current = Cursors.AppStarting
        ' Row count comes from the binding manager of the grid's data source and member, and
        ' drives a linear scan that stops at the first row whose column 1 equals strSuche exactly.
        gIntAnzahl = DataGridAdressen.BindingContext(DataGridAdressen.DataSource, DataGridAdressen.DataMember).Count
        For intzaehler = 0 To (gIntAnzahl - 1)
            If CStr(DataGridAdressen.DisplayLayout.Rows(intzaehler).Cells(1).Value) = strSuche Then
                gIntRow = intzaehler
                Exit For
            End If
        Next
        ' Scrolling, activating and selecting happen only on a hit; otherwise the grid's current
        ' row is left as it was.
        If gIntRow >= 0 Then
            DataGridAdressen.ActiveRowScrollRegion.ScrollRowIntoView(DataGridAdressen.Rows(gIntRow))
            DataGridAdressen.ActiveRow = DataGridAdressen.Rows(gIntRow)
            DataGridAdressen.Rows(gIntRow).Selected = True
        End If
    End Sub

    Public Function CreateSqlDataAdapter(ByVal connection As SqlClient.SqlConnection) As SqlClient.SqlDataAdapter
        ' Only AdressenID and Suchschluessel are read and written. The connection is not opened
        ' here; Fill and Update open and close it themselves when it is closed.
        Dim selectcommand As New SqlClient.SqlCommand("SELECT AdressenID, Suchschluessel FROM mAdressen", connection)

        Dim insertcommand As New SqlClient.SqlCommand("INSERT INTO mAdressen " &
                                                      "(AdressenID, Suchschluessel) " &
                                                      "VALUES (@AdressenID, @Suchschluessel)", connection)

        Dim updatecommand As New SqlClient.SqlCommand("UPDATE mAdressen " &
                                                      "SET AdressenID = @AdressenID, Suchschluessel = @Suchschluessel " &
                                                      "WHERE AdressenID = @oldAdressenID", connection)

        Dim deletecommand As New SqlClient.SqlCommand("DELETE FROM mAdressen " &
                                                      "WHERE AdressenID = @AdressenID", connection)

        insertcommand.Parameters.Add("@AdressenID", SqlDbType.Int, 0, "AdressenID")
        insertcommand.Parameters.Add("@Suchschluessel", SqlDbType.VarChar, 50, "Suchschluessel")

        updatecommand.Parameters.Add("@AdressenID", SqlDbType.Int, 0, "AdressenID")
        updatecommand.Parameters.Add("@Suchschluessel", SqlDbType.VarChar, 50, "Suchschluessel")
        ' @oldAdressenID is bound to the row's original version, so an update that changes
        ' AdressenID still finds the stored row by its old key.
        updatecommand.Parameters.Add("@oldAdressenID", SqlDbType.Int, 0, "AdressenID").SourceVersion = DataRowVersion.Original

        ' Delete also uses the original key, since a deleted row's current values can no longer be
        ' read.
        deletecommand.Parameters.Add("@AdressenID", SqlDbType.Int, 0, "AdressenID").SourceVersion = DataRowVersion.Original


        Dim dataadapter As New SqlClient.SqlDataAdapter
        ' AddWithKey makes Fill copy the table's primary key into the DataTable, which lets the
        ' adapter's generated row matching and the update commands identify rows.
        dataadapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
        dataadapter.SelectCommand = selectcommand
        dataadapter.InsertCommand = insertcommand
        dataadapter.UpdateCommand = updatecommand
        dataadapter.DeleteCommand = deletecommand

        Return dataadapter

    End Function

    Private Sub on_Enter(sender As Object, e As EventArgs) Handles umeAHVN.Enter, umeAHV.Enter, umeAHVFN.Enter, umeAHVF.Enter, txtLand.Enter, umeGebDat.Enter, umeGebDatF.Enter
        'SelectAll
        sender.SelectAll()
    End Sub

    Private Sub on1_leave(sender As Object, e As EventArgs) Handles txtSucheOrt.Leave, txtSuchePLZ.Leave, txtAnrede.Leave, txtKurzadresse.Leave, txtBriefanrede2.Leave, txtBriefanrede1.Leave, txtOrt.Leave, txtPLZ.Leave, txtLand.Leave, txtPostfach.Leave, txtStrasse.Leave, txtZusatz2.Leave, txtZusatz1.Leave, txtVorname.Leave, txtName.Leave, txtTel4.Leave, txtTel4B.Leave, txtTel3.Leave, txtTel3B.Leave, txtTel2.Leave, txtTel2B.Leave, txtTel1.Leave, txtTel1B.Leave, txtSucheCode.Leave, txtUID.Leave
        ' Records the tab index of the field being left; the AfterEnterEditMode and MouseClick
        ' handlers compare against it. This comparison relies on tab indices being distinct among
        ' these controls.
        intLastField = sender.tabindex
    End Sub

    Private Sub on2_Leave(sender As Object, e As EventArgs) Handles txtHomepage.Leave, txtEmail4.Leave, txtEmail3.Leave, txtEmail2.Leave, txtEmail1.Leave, txtBemerkung4.Leave, txtBemerkung3.Leave, txtBemerkung2.Leave, txtBemerkung1.Leave, txtFAdressId.Leave, cmbSprache.Leave, txtFVorname.Leave, txtFName.Leave, txtBemerkung.Leave
        intLastField = sender.tabindex
    End Sub

    Private Sub on_valuechanged1(sender As Object, e As EventArgs) Handles umeAHVN.ValueChanged, umeAHV.ValueChanged, umeAHVFN.ValueChanged, umeAHVF.ValueChanged, txtTel4.ValueChanged, txtTel4B.ValueChanged, txtTel3.ValueChanged, txtTel3B.ValueChanged, umeGebDat.ValueChanged, umeGebDatF.ValueChanged, txtUID.ValueChanged
        ' Any value change in these editors is reported to Seite1Geaendert.
        Seite1Geaendert()
    End Sub


    Private Sub txtSuchschluessel_Leave(sender As Object, e As EventArgs) Handles txtSuchschluessel.Leave
        ' Runs only while btnNeu1 shows "&Speichern". An empty name is then filled from the search
        ' key: a key of up to 30 characters becomes the name. For a 40-character key, characters
        ' 1–30 go to the first name and 31–40 to the name.
        If btnNeu1.Text = "&Speichern" Then
            If txtName.Text.Trim.Length = 0 Then
                If txtSuchschluessel.Text.Trim.Length <= 30 Then
                    txtName.Text = Mid(txtSuchschluessel.Text.Trim, 1, 30)
                Else
                    txtVorname.Text = Mid(txtSuchschluessel.Text.Trim, 1, 30)
                    txtName.Text = Mid(txtSuchschluessel.Text.Trim, 31, 20)
                End If
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub frmAdressen_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If gWoher = "AdressenWahl" Then
            ' Opened from the address choice, the form runs btnNeu_Click right after it first
            ' appears, as if the button had been clicked.
            btnNeu_Click(sender, e)
        End If
    End Sub

    Private Sub on1_AfterEnterEditMode(sender As Object, e As EventArgs) Handles txtSucheOrt.AfterEnterEditMode, txtSuchePLZ.AfterEnterEditMode, txtAnrede.AfterEnterEditMode, txtKurzadresse.AfterEnterEditMode, txtBriefanrede2.AfterEnterEditMode, txtBriefanrede1.AfterEnterEditMode, txtOrt.AfterEnterEditMode, txtPLZ.AfterEnterEditMode, txtLand.AfterEnterEditMode, txtPostfach.AfterEnterEditMode, txtStrasse.AfterEnterEditMode, txtZusatz2.AfterEnterEditMode, txtZusatz1.AfterEnterEditMode, txtVorname.AfterEnterEditMode, txtName.AfterEnterEditMode, txtTel4.AfterEnterEditMode, txtTel4B.AfterEnterEditMode, txtTel3.AfterEnterEditMode, txtTel3B.AfterEnterEditMode, txtTel2.AfterEnterEditMode, txtTel2B.AfterEnterEditMode, txtTel1.AfterEnterEditMode, txtTel1B.AfterEnterEditMode, txtSucheCode.AfterEnterEditMode, txtUID.AfterEnterEditMode, txtSuchschluessel.AfterEnterEditMode
        ' Select-all runs only when edit mode is entered in a field other than the last one
        ' recorded. A repeated edit-mode entry in the same field therefore keeps the caret where
        ' the user put it.
        If intLastField <> sender.tabindex Then
            sender.selectAll()
            intLastField = sender.tabindex
        End If
    End Sub
    Private Sub on2_AfterEnterEditMode(sender As Object, e As EventArgs) Handles txtHomepage.AfterEnterEditMode, txtEmail4.AfterEnterEditMode, txtEmail3.AfterEnterEditMode, txtEmail2.AfterEnterEditMode, txtEmail1.AfterEnterEditMode, txtBemerkung4.AfterEnterEditMode, txtBemerkung3.AfterEnterEditMode, txtBemerkung2.AfterEnterEditMode, txtBemerkung1.AfterEnterEditMode, txtFAdressId.AfterEnterEditMode, cmbSprache.AfterEnterEditMode, txtFVorname.AfterEnterEditMode, txtFName.AfterEnterEditMode, txtBemerkung.AfterEnterEditMode
        If intLastField <> sender.tabindex Then
            sender.selectAll()
            intLastField = sender.tabindex
        End If
    End Sub

    Private Sub umeGebDat_Enter(sender As Object, e As EventArgs) Handles umeGebDat.Enter
        ' The day part is selected first; the segment positions assume a dd.mm.yyyy layout with
        ' separators at positions 2 and 5.
        umeGebDat.SelectionStart = 0
        umeGebDat.SelectionLength = 2
    End Sub
    Private Sub umeGebDat_Leave(sender As Object, e As EventArgs) Handles umeGebDat.Leave
        ' An input that is not a valid date is cleared rather than kept as partial text.
        If Not IsDate(umeGebDat.Value) Then umeGebDat.Value = Nothing
        intLastField = sender.tabindex
    End Sub

    Private Sub umeGebDat_KeyUp(sender As Object, e As KeyEventArgs) Handles umeGebDat.KeyUp
        If e.KeyCode = Keys.Left Then
            ' Left at the start wraps to the year segment. Right at the end (position 10) wraps
            ' back to the day, and Right landing on 3 or 6 selects the month or the year.
            If umeGebDat.SelectionStart = 0 Then
                umeGebDat.SelectionStart = 6
                umeGebDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If umeGebDat.SelectionStart = 10 Then
                umeGebDat.SelectionStart = 0
                umeGebDat.SelectionLength = 2
            ElseIf umeGebDat.SelectionStart = 3 Then
                umeGebDat.SelectionLength = 2
            ElseIf umeGebDat.SelectionStart = 6 Then
                umeGebDat.SelectionLength = 4
            End If
        Else
            ' After typing, the caret position decides the segment. For example, typing "1" and
            ' "5" moves the caret to 2; because the first character is a digit, the month is then
            ' selected and typing continues there.
            If umeGebDat.SelectionStart = 0 Then
                'Tag
                umeGebDat.SelectionLength = 2
            ElseIf umeGebDat.SelectionStart = 2 Then
                'Tag
                If IsNumeric(Mid(umeGebDat.Text, 1, 1)) Then
                    umeGebDat.SelectionStart = 3
                    umeGebDat.SelectionLength = 2
                End If
            ElseIf umeGebDat.SelectionStart = 3 Then
                'Monat
                umeGebDat.SelectionLength = 2
            ElseIf umeGebDat.SelectionStart = 5 Then
                'Monat
                If IsNumeric(Mid(umeGebDat.Text, 4, 1)) Then
                    umeGebDat.SelectionStart = 6
                    umeGebDat.SelectionLength = 4
                End If
            ElseIf umeGebDat.SelectionStart = 6 Then
                'Jahr
                umeGebDat.SelectionStart = 6
                umeGebDat.SelectionLength = 4
            End If
        End If
    End Sub

    Private Sub umeGebDat_MouseClick(sender As Object, e As MouseEventArgs) Handles umeGebDat.MouseClick
        ' Segment snapping happens only on the first click after arriving from another field.
        ' Caret positions 0 to 2 select the day, 3 to 4 the month, and 5 or more the year.
        ' Recording the tab index lets later clicks place the caret freely.
        If intLastField <> umeGebDat.TabIndex Then
            If umeGebDat.SelectionStart = 0 Or umeGebDat.SelectionStart = 1 Or umeGebDat.SelectionStart = 2 Then
                umeGebDat.SelectionStart = 0
                umeGebDat.SelectionLength = 2
            ElseIf umeGebDat.SelectionStart = 2 Or umeGebDat.SelectionStart = 3 Or umeGebDat.SelectionStart = 4 Then
                umeGebDat.SelectionStart = 3
                umeGebDat.SelectionLength = 2
            ElseIf umeGebDat.SelectionStart >= 5 Then
                umeGebDat.SelectionStart = 6
                umeGebDat.SelectionLength = 4
            End If
            intLastField = umeGebDat.TabIndex
        End If
    End Sub

    Private Sub umeGebDatF_Enter(sender As Object, e As EventArgs) Handles umeGebDatF.Enter
        ' The second birth-date editor starts on the day part like umeGebDat, and on leaving, an
        ' invalid value is cleared in the same way.
        umeGebDatF.SelectionStart = 0
        umeGebDatF.SelectionLength = 2
    End Sub
    Private Sub umeGebDatF_Leave(sender As Object, e As EventArgs) Handles umeGebDatF.Leave
        If Not IsDate(umeGebDatF.Value) Then umeGebDatF.Value = Nothing
        intLastField = sender.tabindex
    End Sub

End Class
