Imports System.Data.SqlClient
Imports System.IO
Imports Infragistics.Win.UltraWinEditors

Partial Public Class frmAdressen
    Inherits System.Windows.Forms.Form

#Region "Übersicht: Neu, Löschen, Schliessen"

    ''' <summary>
    ''' Pending edits on the detail page are checked first; FunkStop1 returns True when the user
    ''' cancels or saving fails, and then the form stays exactly as it is. Only after that does the
    ''' handler switch to the detail tab and start a blank address.
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UltraButton3.Click
        ' Neue Adresse wird auf der Detailseite erfasst
        If btnNeu1.Text = "&Speichern" Then
            If FunkStop1() Then Exit Sub
        End If
        TabControl1.SelectedTab = TabPage2
        ' With these set, Esc triggers btnClose1 and Enter triggers btnNeu1. In the edit mode
        ' opened by AdresseNeu, those buttons read "&Abbrechen" and "&Speichern", so Esc discards
        ' and Enter saves.
        CancelButton = btnClose1
        AcceptButton = btnNeu1
        AdresseNeu()
    End Sub

    ''' <summary>
    ''' Deletes the address in the marked overview row, reloads the grid and then marks the row just
    ''' above the deleted one.
    ''' </summary>
    Private Sub btnDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDel.Click
        ' -1 means no active row. The index is taken before the delete because the grid is rebuilt
        ' afterwards.
        Dim iPos As Integer = -1

        If DataGridAdressen.Selected.Rows.Count > 0 AndAlso Not IsNothing(DataGridAdressen.ActiveRow) Then
            iPos = DataGridAdressen.ActiveRow.Index
        End If
        ' Löschen über die Übersicht: Adresse aus der markierten Zeile
        strTabWoher = "Seite1"
        btnDelete1_Click(sender, e)
        ' strTabWoher holds "Seite1" only while btnDelete1_Click runs. It is set back before
        ' PopulateAdressen rebuilds the grid.
        strTabWoher = "Seite2"
        PopulateAdressen()

        ' The row count comes from the grid's binding source after the reload, so it already
        ' excludes the deleted address.
        gIntAnzahl = DataGridAdressen.BindingContext(DataGridAdressen.DataSource, DataGridAdressen.DataMember).Count
        ' Example: the active row was index 5, so row 4 is marked and scrolled into view if the
        ' reloaded grid has more than 4 rows. With index 0 or no active row (-1), iPos - 1 is
        ' negative and nothing is marked.
        If iPos - 1 >= 0 And iPos - 1 < gIntAnzahl Then
            gIntRow = iPos - 1
            DataGridAdressen.Rows(gIntRow).Selected = True
            DataGridAdressen.ActiveRowScrollRegion.ScrollRowIntoView(DataGridAdressen.Rows(gIntRow))
        End If
    End Sub

    ''' <summary>
    ''' One handler serves three close buttons. FunkStopAlle asks about at most one page with
    ''' pending edits, and a True result keeps the form open.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click, btnClose4.Click, btnClose6.Click
        If FunkStopAlle() Then Exit Sub
        FensterSchliessen()
    End Sub

    Private Sub btnClose1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose1.Click
        ' The caption doubles as the mode of the detail page. Seite1Oeffnen sets "&Abbrechen"
        ' while editing. Seite1Sperren sets "&Einfügen" when the form runs as a dialog for
        ' Mitarbeiter or Projekte, and "&Schliessen" otherwise.
        If btnClose1.Text = "&Abbrechen" Then
            ' Änderungen verwerfen und die vorherige Adresse wieder anzeigen
            Seite1Sperren()
            FelderNeu()
            ' strSuchschluesselAlt is remembered by AdresseNeu and updated by DatenSpeichern, so
            ' Abbrechen returns to the last shown or saved address.
            DatenLesen(strSuchschluesselAlt)
            ' Called again after the reload, so the buttons, btnAnsprechpersonen (driven by
            ' intAdressenId) and an empty strModeA match the address just read.
            Seite1Sperren()
        ElseIf btnClose1.Text = "&Einfügen" Then
            ' Gewählte Adresse an Mitarbeiter bzw. Projekte übergeben
            intAdressenId = AdressenIdLesen(txtSuchschluessel.Text.Trim)
            If intAdressenId <= 0 Then
                MsgBox("Bitte eine Adresse wählen!", MsgBoxStyle.Exclamation, "SIEMI")
                Exit Sub
            End If
            ' The dialog closes with OK, so the form that opened it can take over the chosen
            ' address.
            Me.DialogResult = DialogResult.OK
            Close()
        Else
            FensterSchliessen()
        End If
    End Sub

    ''' <summary>
    ''' Cancel on the Zusatz page. It clears the fields, re-reads the same address and relabels the
    ''' fields. FelderNeu2 empties arrZusatzDefID, so DatenLesen2 loads the definitions again before
    ''' it maps the rows.
    ''' </summary>
    Private Sub btnClose2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose2.Click
        If btnClose2.Text = "&Abbrechen" Then
            Seite2Sperren()
            FelderNeu2()
            DatenLesen2(lblSuchschluessel2.Text.Trim)
            FelderEinblenden2()
        Else
            FensterSchliessen()
        End If
    End Sub

    ''' <summary>
    ''' DatenLesen3 calls Seite3Sperren itself, so no separate unlock is needed here.
    ''' </summary>
    Private Sub btnClose3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose3.Click
        If btnClose3.Text = "&Abbrechen" Then
            FelderNeu3()
            DatenLesen3(lblSuchschluessel3.Text.Trim)
        Else
            FensterSchliessen()
        End If
    End Sub

    ''' <summary>
    ''' Cancel on the Unteradressen page. It first returns the buttons to display mode, blanks the
    ''' code and the address label, then hands the same sender and arguments to
    ''' DataGridUnterAdressen_Click.
    ''' </summary>
    Private Sub btnClose5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose5.Click
        If btnClose5.Text = "&Abbrechen" Then
            Seite5Sperren()
            txtCode5.Text = ""
            lbAdresse.Text = ""
            DataGridUnterAdressen_Click(sender, e)
        Else
            FensterSchliessen()
        End If
    End Sub

    ''' <summary>
    ''' Aus der Adressenwahl geöffnet: OK zurückgeben, damit die erfasste Adresse übernommen wird.
    ''' </summary>
    Private Sub FensterSchliessen()
        ' Both conditions are checked. A non-modal window, or one opened from somewhere else, just
        ' closes with no DialogResult set here.
        If gWoher = "AdressenWahl" And Me.Modal Then
            Me.DialogResult = DialogResult.OK
        End If
        Close()
    End Sub

    ''' <summary>
    ''' Checks the pages in a fixed order: detail, Zusatz, Bemerkung, Unteradressen. Only the first
    ''' page found in edit mode is asked about, and its answer is returned. False means no page was
    ''' in edit mode or all questions were settled.
    ''' </summary>
    Private Function FunkStopAlle() As Boolean
        ' The detail and Unteradressen pages signal edit mode through a button caption, while the
        ' Zusatz and Bemerkung pages signal it through an enabled save button.
        If btnNeu1.Text = "&Speichern" Then
            Return FunkStop1()
        ElseIf btnSpeichern2.Enabled = True Then
            Return FunkStop2()
        ElseIf btnSpeichern3.Enabled = True Then
            Return FunkStop3()
        ElseIf btnNeu5.Text = "&Speichern" Then
            Return FunkStop5()
        End If
        Return False
    End Function

#End Region

#Region "Seite 1: Detail"

    ''' <summary>
    ''' btnNeu1 has two roles. In display mode it starts a new address; in edit mode
    ''' ("&amp;Speichern") it saves.
    ''' </summary>
    Private Sub btnNeu1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNeu1.Click
        Dim strSuche As String

        If btnNeu1.Text = "&Speichern" Then
            If DatenSpeichern() = True Then
                ' DatenSpeichern has already written the normalized key back into
                ' txtSuchschluessel. That value is captured before the grid is rebuilt and is then
                ' used to reselect the row and reload the detail fields.
                strSuche = txtSuchschluessel.Text.Trim
                Seite1Sperren()
                PopulateAdressen()
                AdresseWaehlen(strSuche)
                DatenLesen(strSuche)
                ' Locked again after DatenLesen, for the same reason as after a cancel: the
                ' buttons follow the freshly loaded address and strModeA ends up empty.
                Seite1Sperren()
            End If
        Else
            AdresseNeu()
        End If
    End Sub

    ''' <summary>
    ''' Starts a new address on the detail page. It clears the fields, sets strModeA to "Neu" and
    ''' opens edit mode directly, without waiting for a change event.
    ''' </summary>
    Private Sub AdresseNeu()
        ' Der gezeigte Suchschlüssel bleibt für Abbrechen gemerkt (strSuchschluesselAlt)
        If txtSuchschluessel.Text.Trim.Length > 0 Then
            ' An empty key does not overwrite the remembered one. Pressing Neu twice in a row
            ' therefore keeps the last real address as the target for Abbrechen.
            strSuchschluesselAlt = txtSuchschluessel.Text.Trim
        End If
        FelderNeu()
        ' "Neu" makes DatenUeberpruefung compare against every existing key and makes
        ' DatenSpeichern use INSERT instead of UPDATE.
        strModeA = "Neu"
        Seite1Oeffnen()
        Me.Text = "Adressen bearbeiten - Neue Adresse"
        txtSuchschluessel.Focus()
    End Sub

    ''' <summary>
    ''' Clears every field of the detail page, including the Frau fields, the groups and the Sperre
    ''' flag.
    ''' </summary>
    Private Sub FelderNeu()
        Dim bolc As Boolean = bolChange
        ' bolChange is switched off while the fields are cleared, so the clearing does not count
        ' as a user edit (Seite1Geaendert requires it). The old value is restored at the end.
        bolChange = False

        strSuchschluessel = ""
        ' -1 marks that no stored address is shown. Seite1Sperren keeps btnAnsprechpersonen
        ' disabled while intAdressenId is 0 or less.
        intAdressenId = -1
        txtSuchschluessel.Text = ""
        txtAnrede.Text = ""
        txtName.Text = ""
        txtVorname.Text = ""
        txtZusatz1.Text = ""
        txtZusatz2.Text = ""
        txtTel1B.Text = ""
        txtTel1.Text = ""
        txtTel2B.Text = ""
        txtTel2.Text = ""
        txtTel3B.Text = ""
        txtTel3.Text = ""
        txtTel4B.Text = ""
        txtTel4.Text = ""
        ' Nothing leaves the date empty. On save, DatumOderNull turns it into a database NULL.
        umeGebDat.Value = Nothing
        txtStrasse.Text = ""
        umeAHV.Text = ""
        txtPostfach.Text = ""
        txtPLZ.Text = ""
        txtLand.Text = ""
        txtOrt.Text = ""
        ' Ohne Sprache kann die Adresse nicht mehr gelesen werden (INNER JOIN mSprache)
        If cmbSprache.Items.Count > 0 Then
            cmbSprache.SelectedIndex = 0
        Else
            cmbSprache.Text = ""
        End If
        txtBriefanrede1.Text = ""
        txtBriefanrede2.Text = ""
        txtKurzadresse.Text = ""
        txtBemerkung1.Text = ""
        txtBemerkung2.Text = ""
        txtBemerkung3.Text = ""
        txtBemerkung4.Text = ""
        txtEmail1.Text = ""
        txtEmail2.Text = ""
        txtEmail3.Text = ""
        txtEmail4.Text = ""
        txtHomepage.Text = ""
        ' With the string and the list box both empty, AdressGruppenZuString would later produce
        ' forty dots, meaning no group.
        strAdressGruppen = ""
        lbAdressgruppen.Items.Clear()
        txtFName.Text = ""
        txtFVorname.Text = ""
        umeGebDatF.Value = Nothing
        cbAnschrift.Checked = False
        txtFAdressId.Text = ""
        umeAHVN.Text = ""
        umeAHVF.Text = ""
        umeAHVFN.Text = ""
        txtUID.Text = ""
        lbUID.Visible = False
        cbAdresseGesperrt.Checked = False
        txtSuchschluessel.BackColor = System.Drawing.Color.FromName("Window")
        lbSTE.Visible = False
        bolSteDaten = False

        bolChange = bolc
    End Sub

    Private Sub Seite1Geaendert()
        ' Nur die erste Änderung im Anzeigemodus schaltet auf Bearbeiten
        If strModeA = "" And bolChange = True And TabControl1.SelectedIndex = 1 Then
            strModeA = "Edit"
            Seite1Oeffnen()
        End If
    End Sub

    Private Sub Seite1Oeffnen()
        ' Edit mode: save and cancel become available, while delete, paging, copy and
        ' Ansprechpersonen are disabled. The only way off this address is then a save or
        ' Abbrechen.
        btnNeu1.Text = "&Speichern"
        btnNeu1.Enabled = True
        btnClose1.Text = "&Abbrechen"
        btnDelete1.Enabled = False
        btnFirst1.Enabled = False
        btnPrev1.Enabled = False
        btnNext1.Enabled = False
        btnLast1.Enabled = False
        btnCopy2.Enabled = False
        btnAnsprechpersonen.Enabled = False
    End Sub

    Private Sub Seite1Sperren()
        ' Back to display mode. The paging, delete and copy buttons are enabled again and strModeA
        ' is reset to "", which lets Seite1Geaendert reopen edit mode on the next change.
        btnNeu1.Text = "&Neu"
        ' Einfügen nur als Dialog von Mitarbeiter/Projekte (gWoher ändert sich auch anderswo, z.B. Zusatzfelder)
        If (gWoher = "Mitarbeiter" Or gWoher = "Projekte") And Me.Modal Then
            btnClose1.Text = "&Einfügen"
        Else
            btnClose1.Text = "&Schliessen"
        End If
        btnDelete1.Enabled = True
        btnFirst1.Enabled = True
        btnPrev1.Enabled = True
        btnNext1.Enabled = True
        btnLast1.Enabled = True
        btnCopy2.Enabled = True
        ' Ansprechpersonen gibt es nur zu einer gespeicherten Adresse
        btnAnsprechpersonen.Enabled = intAdressenId > 0
        strModeA = ""
    End Sub

    ''' <summary>
    ''' Fragt bei offenen Änderungen der Detailseite nach. True: abgebrochen, nichts weiter tun.
    ''' </summary>
    Private Function FunkStop1() As Boolean
        Dim bolStopp As Boolean = False

        If btnNeu1.Text = "&Speichern" Then
            Select Case MsgBox("Änderungen der Adresse speichern?", MsgBoxStyle.YesNoCancel, "SIEMI")
                Case MsgBoxResult.Yes
                    ' If the save fails, the user stays on the detail page with the edits intact,
                    ' and True stops the action that called this.
                    If DatenSpeichern() Then
                        Seite1Sperren()
                    Else
                        ' Setting DialogResult back to None keeps a modally shown form from
                        ' closing with a result set earlier in the same click.
                        Me.DialogResult = DialogResult.None
                        TabControl1.SelectedTab = TabPage2
                        bolStopp = True
                    End If
                Case MsgBoxResult.No
                    ' No discards nothing in the fields; it only ends edit mode. The caller then
                    ' moves on and loads other data.
                    Seite1Sperren()
                Case Else
                    Me.DialogResult = DialogResult.None
                    TabControl1.SelectedTab = TabPage2
                    bolStopp = True
            End Select
        End If

        Return bolStopp
    End Function

    ''' <summary>
    ''' Suchschlüssel, Name und Sprache müssen erfasst sein, und der Suchschlüssel darf in der Firma
    ''' nicht schon von einer anderen Adresse verwendet werden.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim intId As Integer

        If txtSuchschluessel.Text.Trim.Length = 0 Then
            MsgBox("Bitte Suchschlüssel erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
            txtSuchschluessel.Focus()
            Return False
        End If
        If txtName.Text.Trim.Length = 0 Then
            MsgBox("Bitte Name erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
            txtName.Focus()
            Return False
        End If
        ' The language is resolved from the combo text. An id of 0 or less counts as no language
        ' chosen.
        If SpracheIdLesen(cmbSprache.Text) <= 0 Then
            MsgBox("Bitte Sprache wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            cmbSprache.Focus()
            Return False
        End If

        ' The duplicate check runs only for MSSQL. For other settings only the three required
        ' fields are checked here, and DatenSpeichern then declines to write anyway.
        If myDatabase = "MSSQL" Then
            Dim myConn As New SqlConnection
            Dim myCmd As New SqlCommand
            myConn.ConnectionString = myConnectionString
            myConn.Open()
            Try
                myCmd.Connection = myConn
                ' The address's own id is excluded, so editing an address without changing its key
                ' does not find itself as a duplicate.
                myCmd.CommandText = "SELECT AdressenId from mAdressen where Suchschluessel = @Suchschluessel AND FirmaId = @FirmaId AND AdressenId <> @AdressenId"
                ' The key is compared in the same trimmed, upper-cased form passed through fncText
                ' that DatenSpeichern writes. "abc " and "ABC" are therefore the same key.
                myCmd.Parameters.AddWithValue("@Suchschluessel", fncText(txtSuchschluessel.Text.Trim.ToUpper))
                myCmd.Parameters.AddWithValue("@FirmaId", gFirma)
                ' Eine neue Adresse darf keinen vorhandenen Suchschlüssel verwenden
                If strModeA = "Neu" Then
                    ' A new address has no id yet. With 0, every address of the company with this
                    ' key counts as a duplicate, as long as ids are positive.
                    myCmd.Parameters.AddWithValue("@AdressenId", 0)
                Else
                    myCmd.Parameters.AddWithValue("@AdressenId", intAdressenId)
                End If
                Dim objId As Object = myCmd.ExecuteScalar
                ' ExecuteScalar returns Nothing when no row matches, and intId then stays 0, which
                ' means no conflict.
                If Not IsNothing(objId) AndAlso Not IsDBNull(objId) Then intId = CInt(objId)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                myConn.Close()
                Return False
            End Try
            myConn.Close()
            If intId > 0 Then
                MsgBox("Adresse mit diesem Suchschlüssel bereits vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
                txtSuchschluessel.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Schreibt die Detailseite: strModeA "Neu" fügt eine Adresse ein, sonst wird die Adresse
    ''' intAdressenId geändert. False, wenn die Prüfung oder das Schreiben scheitert.
    ''' </summary>
    Private Function DatenSpeichern() As Boolean
        Dim strSQL As String
        Dim strNeuSchluessel As String
        Dim bolOK As Boolean = False

        If DatenUeberpruefung() = False Then Return False
        ' A non-MSSQL setting returns False without a message. FunkStop1 then treats this like a
        ' failed save and keeps the user on the page.
        If myDatabase <> "MSSQL" Then Return False

        ' The key is normalized once. That same value is written, shown in txtSuchschluessel and
        ' remembered for cancel and paging.
        strNeuSchluessel = fncText(txtSuchschluessel.Text.Trim.ToUpper)
        ' The groups are rebuilt from the list box into the fixed 40-character form right before
        ' writing.
        strAdressGruppen = AdressGruppenZuString()

        ' Only INSERT sets FirmaId and Status ("0"). UPDATE leaves both columns unchanged and
        ' identifies the row by intAdressenId.
        If strModeA = "Neu" Then
            strSQL = "INSERT INTO mAdressen (FirmaId, Suchschluessel, Anrede, Name, VorName, Zusatz1, Zusatz2, "
            strSQL &= "Tel1B, Tel1, Tel2B, Tel2, Tel3B, Tel3, Tel4B, Tel4, Geburtstag, Strasse, AHV, PostFach, PLZ, Land, Ort, "
            strSQL &= "SpracheId, Briefanrede1, Briefanrede2, Kurzadresse, Bemerkung1, Bemerkung2, Bemerkung3, Bemerkung4, "
            strSQL &= "EMail1, EMail2, EMail3, EMail4, Homepage, AdressenGruppen, FrauName, FrauVorName, FrauGeburtstag, "
            strSQL &= "FrauVerwenden, FAdressenId, AHVN, AHVF, AHVFN, UID, Gesperrt, UpdatedBy, UpdatedDate, Status) "
            strSQL &= "VALUES (@FirmaId, @Suchschluessel, @Anrede, @Name, @VorName, @Zusatz1, @Zusatz2, "
            strSQL &= "@Tel1B, @Tel1, @Tel2B, @Tel2, @Tel3B, @Tel3, @Tel4B, @Tel4, @Geburtstag, @Strasse, @AHV, @PostFach, @PLZ, @Land, @Ort, "
            strSQL &= "@SpracheId, @Briefanrede1, @Briefanrede2, @Kurzadresse, @Bemerkung1, @Bemerkung2, @Bemerkung3, @Bemerkung4, "
            strSQL &= "@EMail1, @EMail2, @EMail3, @EMail4, @Homepage, @AdressenGruppen, @FrauName, @FrauVorName, @FrauGeburtstag, "
            strSQL &= "@FrauVerwenden, @FAdressenId, @AHVN, @AHVF, @AHVFN, @UID, @Gesperrt, @UpdatedBy, @UpdatedDate, @Status)"
        Else
            strSQL = "UPDATE mAdressen SET Suchschluessel = @Suchschluessel, Anrede = @Anrede, Name = @Name, VorName = @VorName, "
            strSQL &= "Zusatz1 = @Zusatz1, Zusatz2 = @Zusatz2, Tel1B = @Tel1B, Tel1 = @Tel1, Tel2B = @Tel2B, Tel2 = @Tel2, "
            strSQL &= "Tel3B = @Tel3B, Tel3 = @Tel3, Tel4B = @Tel4B, Tel4 = @Tel4, Geburtstag = @Geburtstag, Strasse = @Strasse, "
            strSQL &= "AHV = @AHV, PostFach = @PostFach, PLZ = @PLZ, Land = @Land, Ort = @Ort, SpracheId = @SpracheId, "
            strSQL &= "Briefanrede1 = @Briefanrede1, Briefanrede2 = @Briefanrede2, Kurzadresse = @Kurzadresse, "
            strSQL &= "Bemerkung1 = @Bemerkung1, Bemerkung2 = @Bemerkung2, Bemerkung3 = @Bemerkung3, Bemerkung4 = @Bemerkung4, "
            strSQL &= "EMail1 = @EMail1, EMail2 = @EMail2, EMail3 = @EMail3, EMail4 = @EMail4, Homepage = @Homepage, "
            strSQL &= "AdressenGruppen = @AdressenGruppen, FrauName = @FrauName, FrauVorName = @FrauVorName, "
            strSQL &= "FrauGeburtstag = @FrauGeburtstag, FrauVerwenden = @FrauVerwenden, FAdressenId = @FAdressenId, "
            strSQL &= "AHVN = @AHVN, AHVF = @AHVF, AHVFN = @AHVFN, UID = @UID, Gesperrt = @Gesperrt, "
            strSQL &= "UpdatedBy = @UpdatedBy, UpdatedDate = @UpdatedDate "
            strSQL &= "WHERE AdressenId = @AdressenId"
        End If

        Dim myConn As New SqlConnection
        Dim myCmd As New SqlCommand
        myConn.ConnectionString = myConnectionString
        myConn.Open()
        Try
            myCmd.Connection = myConn
            myCmd.CommandText = strSQL
            With myCmd.Parameters
                ' The parameter set differs by mode. An INSERT needs @FirmaId and @Status, while
                ' an UPDATE needs @AdressenId for its WHERE clause.
                If strModeA = "Neu" Then
                    .Add("@FirmaId", SqlDbType.Int).Value = gFirma
                    .Add("@Status", SqlDbType.VarChar, 1).Value = "0"
                Else
                    .Add("@AdressenId", SqlDbType.Int).Value = intAdressenId
                End If
                ' With an explicit size, SqlClient sends at most that many characters for a
                ' VarChar parameter. A 35-character street, for example, reaches the 30-character
                ' parameter as its first 30 characters.
                .Add("@Suchschluessel", SqlDbType.VarChar, 50).Value = strNeuSchluessel
                .Add("@Anrede", SqlDbType.VarChar, 30).Value = txtAnrede.Text.Trim
                .Add("@Name", SqlDbType.VarChar, 30).Value = txtName.Text.Trim
                .Add("@VorName", SqlDbType.VarChar, 30).Value = txtVorname.Text.Trim
                .Add("@Zusatz1", SqlDbType.VarChar, 30).Value = txtZusatz1.Text.Trim
                .Add("@Zusatz2", SqlDbType.VarChar, 30).Value = txtZusatz2.Text.Trim
                .Add("@Tel1B", SqlDbType.VarChar, 1).Value = txtTel1B.Text.Trim
                .Add("@Tel1", SqlDbType.VarChar, 20).Value = txtTel1.Text.Trim
                .Add("@Tel2B", SqlDbType.VarChar, 1).Value = txtTel2B.Text.Trim
                .Add("@Tel2", SqlDbType.VarChar, 20).Value = txtTel2.Text.Trim
                .Add("@Tel3B", SqlDbType.VarChar, 1).Value = txtTel3B.Text.Trim
                .Add("@Tel3", SqlDbType.VarChar, 20).Value = txtTel3.Text.Trim
                .Add("@Tel4B", SqlDbType.VarChar, 1).Value = txtTel4B.Text.Trim
                .Add("@Tel4", SqlDbType.VarChar, 20).Value = txtTel4.Text.Trim
                .Add("@Geburtstag", SqlDbType.DateTime).Value = DatumOderNull(umeGebDat.Value)
                .Add("@Strasse", SqlDbType.VarChar, 30).Value = txtStrasse.Text.Trim
                .Add("@AHV", SqlDbType.VarChar, 14).Value = umeAHV.Text.Trim
                .Add("@PostFach", SqlDbType.VarChar, 20).Value = txtPostfach.Text.Trim
                .Add("@PLZ", SqlDbType.VarChar, 10).Value = txtPLZ.Text.Trim
                .Add("@Land", SqlDbType.VarChar, 5).Value = txtLand.Text.Trim
                .Add("@Ort", SqlDbType.VarChar, 40).Value = txtOrt.Text.Trim
                .Add("@SpracheId", SqlDbType.Int).Value = SpracheIdLesen(cmbSprache.Text)
                .Add("@Briefanrede1", SqlDbType.VarChar, 50).Value = txtBriefanrede1.Text.Trim
                .Add("@Briefanrede2", SqlDbType.VarChar, 50).Value = txtBriefanrede2.Text.Trim
                .Add("@Kurzadresse", SqlDbType.VarChar, 30).Value = txtKurzadresse.Text.Trim
                .Add("@Bemerkung1", SqlDbType.VarChar, 50).Value = txtBemerkung1.Text.Trim
                .Add("@Bemerkung2", SqlDbType.VarChar, 50).Value = txtBemerkung2.Text.Trim
                .Add("@Bemerkung3", SqlDbType.VarChar, 50).Value = txtBemerkung3.Text.Trim
                .Add("@Bemerkung4", SqlDbType.VarChar, 50).Value = txtBemerkung4.Text.Trim
                .Add("@EMail1", SqlDbType.VarChar, 100).Value = txtEmail1.Text.Trim
                .Add("@EMail2", SqlDbType.VarChar, 100).Value = txtEmail2.Text.Trim
                .Add("@EMail3", SqlDbType.VarChar, 100).Value = txtEmail3.Text.Trim
                .Add("@EMail4", SqlDbType.VarChar, 100).Value = txtEmail4.Text.Trim
                .Add("@Homepage", SqlDbType.VarChar, 100).Value = txtHomepage.Text.Trim
                .Add("@AdressenGruppen", SqlDbType.VarChar, 40).Value = strAdressGruppen
                .Add("@FrauName", SqlDbType.VarChar, 30).Value = txtFName.Text.Trim
                .Add("@FrauVorName", SqlDbType.VarChar, 30).Value = txtFVorname.Text.Trim
                .Add("@FrauGeburtstag", SqlDbType.DateTime).Value = DatumOderNull(umeGebDatF.Value)
                ' Checkboxes are stored as "1" or "0". AdresseBlaettern skips addresses whose
                ' Gesperrt is '1' unless cbMitGesp is checked.
                .Add("@FrauVerwenden", SqlDbType.VarChar, 1).Value = If(cbAnschrift.Checked, "1", "0")
                .Add("@FAdressenId", SqlDbType.VarChar, 13).Value = txtFAdressId.Text.Trim
                .Add("@AHVN", SqlDbType.VarChar, 17).Value = umeAHVN.Text.Trim
                .Add("@AHVF", SqlDbType.VarChar, 14).Value = umeAHVF.Text.Trim
                .Add("@AHVFN", SqlDbType.VarChar, 17).Value = umeAHVFN.Text.Trim
                .Add("@UID", SqlDbType.VarChar, 30).Value = txtUID.Text.Trim
                .Add("@Gesperrt", SqlDbType.VarChar, 1).Value = If(cbAdresseGesperrt.Checked, "1", "0")
                .Add("@UpdatedBy", SqlDbType.Int).Value = gUserId
                ' The local clock of the client is written, not the server time.
                .Add("@UpdatedDate", SqlDbType.DateTime).Value = Date.Now
            End With
            myCmd.ExecuteNonQuery()
            bolOK = True
        Catch ex As Exception
            ' On failure the fields stay as typed and bolOK stays False, so the callers keep edit
            ' mode open.
            MsgBox("Adresse konnte nicht gespeichert werden! " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        ' The connection is closed on both the success path and the error path.
        myConn.Close()
        myConn.Dispose()

        If bolOK Then
            ' Writing the normalized key back into the text box must not look like a new edit, so
            ' bolChange is paused around it.
            Dim bolc As Boolean = bolChange
            bolChange = False
            txtSuchschluessel.Text = strNeuSchluessel
            bolChange = bolc
            strSuchschluessel = strNeuSchluessel
            ' strSuchschluesselAlt is updated so that a later Abbrechen returns to the address
            ' just saved, not the one shown before it.
            strSuchschluesselAlt = strNeuSchluessel
            ' The INSERT does not return the new id, so it is read back by key. The uniqueness
            ' check in DatenUeberpruefung makes the key identify one address per company.
            intAdressenId = AdressenIdLesen(strNeuSchluessel)
            Me.Text = "Adressen bearbeiten - " & strNeuSchluessel
        End If
        Return bolOK
    End Function

    ''' <summary>
    ''' Turns an editor value into something a DateTime parameter accepts. Nothing, DBNull or any
    ''' text that IsDate rejects becomes DBNull.Value (NULL in the column); everything else becomes
    ''' a Date through CDate.
    ''' </summary>
    Private Function DatumOderNull(ByVal objWert As Object) As Object
        If IsNothing(objWert) OrElse IsDBNull(objWert) OrElse Not IsDate(objWert) Then Return DBNull.Value
        Return CDate(objWert)
    End Function

#End Region

#Region "Adressgruppen der Adresse"

    ''' <summary>
    ''' Zeigt die Gruppen der Adresse in lbAdressgruppen ("Code" Tab "Beschreibung"). Jede Stelle
    ''' des 40-stelligen Strings, die keinen Punkt enthält, ist eine Gruppe: Code = Stelle (2-stellig)
    ''' und Zeichen, z.B. "A" an Stelle 3 = "03A".
    ''' </summary>
    Private Sub AdressenGruppenLesen(ByVal strGruppen As String)
        Dim strCode As String
        Dim intStelle As Integer

        lbAdressgruppen.Items.Clear()
        ' A string that is Nothing, or made only of dots and blanks, means no groups. In that case
        ' the list stays empty and no query runs.
        If IsNothing(strGruppen) OrElse strGruppen.Replace(".", "").Trim.Length = 0 Then Exit Sub
        If myDatabase <> "MSSQL" Then Exit Sub

        Dim myConn As New SqlConnection
        Dim myCmd As New SqlCommand
        Dim myReader As SqlDataReader
        myConn.ConnectionString = myConnectionString
        myConn.Open()
        Try
            myCmd.Connection = myConn
            ' All groups of the company are read, and the string decides which of them to show.
            myCmd.CommandText = "SELECT Code, Beschreibung From mAdressenGruppen Where FirmaID = @FirmaId Order By Code"
            myCmd.Parameters.AddWithValue("@FirmaId", gFirma)
            myReader = myCmd.ExecuteReader
            While myReader.Read
                If Not myReader.IsDBNull(0) Then
                    strCode = myReader.GetString(0).Trim
                    ' Only three-character codes whose first two characters are numeric take part.
                    ' "03A" means position 3 with character "A", while "3A" or "ABC" are skipped.
                    If strCode.Length = 3 AndAlso IsNumeric(Strings.Left(strCode, 2)) Then
                        intStelle = CInt(Strings.Left(strCode, 2))
                        ' Positions outside the string are ignored, so a shorter stored string
                        ' simply shows fewer groups.
                        If intStelle >= 1 And intStelle <= strGruppen.Length Then
                            ' Mid counts from 1. Example: for "..A....", position 3 is "A", so
                            ' code "03A" is listed and "03B" is not.
                            If Mid(strGruppen, intStelle, 1) = Mid(strCode, 3, 1) Then
                                ' The list entry starts with the three-character code, which is
                                ' the part AdressGruppenZuString reads back when saving.
                                lbAdressgruppen.Items.Add(strCode & vbTab & If(myReader.IsDBNull(1), "", myReader.GetString(1)))
                            End If
                        End If
                    End If
                End If
            End While
            myReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        myConn.Close()
    End Sub

    ''' <summary>
    ''' Baut aus lbAdressgruppen wieder den 40-stelligen Gruppenstring: jeder Code setzt sein Zeichen
    ''' an seine Stelle, alle übrigen Stellen bleiben ".".
    ''' </summary>
    Private Function AdressGruppenZuString() As String
        ' Forty dots: each position stands for one possible group, and a dot means not assigned.
        Dim strGruppen As String = "........................................"
        Dim strEintrag As String
        Dim intStelle As Integer

        For Each objEintrag As Object In lbAdressgruppen.Items
            strEintrag = CStr(objEintrag)
            ' Entries are parsed the same way as in AdressenGruppenLesen: a two-digit position,
            ' then the group character at index 3.
            If strEintrag.Length >= 3 AndAlso IsNumeric(Strings.Left(strEintrag, 2)) Then
                intStelle = CInt(Strings.Left(strEintrag, 2))
                If intStelle >= 1 And intStelle <= 40 Then
                    ' Example: entry "03A" gives Left(2 dots) & "A" & Right(37 dots), so the
                    ' length stays 40. If two entries share a position, the later one wins, and
                    ' position 40 works because Right(..., 0) is "".
                    strGruppen = Strings.Left(strGruppen, intStelle - 1) & Mid(strEintrag, 3, 1) & Strings.Right(strGruppen, 40 - intStelle)
                End If
            End If
        Next
        Return strGruppen
    End Function

#End Region

#Region "Seite 2: Zusatz"

    ''' <summary>
    ''' The three field arrays must keep the same order and length 20, because index i in each one
    ''' belongs to arrZusatzDefID(i).
    ''' </summary>
    Private Function ZusatzFelder() As UltraTextEditor()
        Return New UltraTextEditor() {txtZus1, txtZus2, txtZus3, txtZus4, txtZus5, txtZus6, txtZus7, txtZus8, txtZus9, txtZus10,
                                      txtZus11, txtZus12, txtZus13, txtZus14, txtZus15, txtZus16, txtZus17, txtZus18, txtZus19, txtZus20}
    End Function

    Private Function ZusatzFelderN() As UltraTextEditor()
        Return New UltraTextEditor() {txtZusN1, txtZusN2, txtZusN3, txtZusN4, txtZusN5, txtZusN6, txtZusN7, txtZusN8, txtZusN9, txtZusN10,
                                      txtZusN11, txtZusN12, txtZusN13, txtZusN14, txtZusN15, txtZusN16, txtZusN17, txtZusN18, txtZusN19, txtZusN20}
    End Function

    Private Function ZusatzLabels() As Label()
        Return New Label() {lblZusatz1, lblZusatz2, lblZusatz3, lblZusatz4, lblZusatz5, lblZusatz6, lblZusatz7, lblZusatz8, lblZusatz9, lblZusatz10,
                            lblZusatz11, lblZusatz12, lblZusatz13, lblZusatz14, lblZusatz15, lblZusatz16, lblZusatz17, lblZusatz18, lblZusatz19, lblZusatz20}
    End Function

    ''' <summary>
    ''' Liest die Zusatzdefinitionen in der Reihenfolge der Zusatzdefinition (nach Bezeichnung):
    ''' Feld i gehört zu arrZusatzDefID(i). Gibt die Bezeichnungen zurück.
    ''' </summary>
    Private Function ZusatzDefinitionenLesen() As ArrayList
        Dim arrBezeichnung As New ArrayList
        ' The list is cleared even when nothing is read, so no ids from an earlier read remain.
        arrZusatzDefID.Clear()
        If myDatabase <> "MSSQL" Then Return arrBezeichnung

        Dim myConn As New SqlConnection
        Dim myCmd As New SqlCommand
        Dim myReader As SqlDataReader
        myConn.ConnectionString = myConnectionString
        myConn.Open()
        Try
            myCmd.Connection = myConn
            myCmd.CommandText = "Select AdressenZusatzId, Bezeichnung From mAdressenZusatz order by Bezeichnung"
            myReader = myCmd.ExecuteReader
            While myReader.Read
                arrZusatzDefID.Add(CInt(myReader.GetValue(0)))
                arrBezeichnung.Add(If(myReader.IsDBNull(1), "", myReader.GetString(1)))
            End While
            myReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        myConn.Close()
        Return arrBezeichnung
    End Function

    Private Sub FelderNeu2()
        Dim bolc As Boolean = bolChange
        bolChange = False
        ' Both text columns are cleared with bolChange paused, so the clearing does not switch the
        ' page into edit mode.
        For Each txt As UltraTextEditor In ZusatzFelder()
            txt.Text = ""
        Next
        For Each txt As UltraTextEditor In ZusatzFelderN()
            txt.Text = ""
        Next
        ' Emptying arrZusatzDefID makes the next DatenLesen2 load the definitions again.
        arrZusatzID.Clear()
        arrZusatzDefID.Clear()
        bolChange = bolc
    End Sub

    ''' <summary>
    ''' Beschriftet die definierten Zusatzfelder und blendet die übrigen aus.
    ''' </summary>
    Private Sub FelderEinblenden2()
        ' The definitions are read again here, which also refills arrZusatzDefID, so labels and
        ' ids come from the same query. Example: with 3 definitions, fields 0 to 2 are labeled and
        ' visible, and fields 3 to 19 are hidden.
        Dim arrBezeichnung As ArrayList = ZusatzDefinitionenLesen()
        Dim lbls() As Label = ZusatzLabels()
        Dim txts() As UltraTextEditor = ZusatzFelder()
        Dim txtsN() As UltraTextEditor = ZusatzFelderN()

        ' The upper bound is fixed at 19. Definitions beyond the twentieth get no field.
        For i As Integer = 0 To 19
            If i < arrBezeichnung.Count Then
                lbls(i).Text = CStr(arrBezeichnung(i))
                lbls(i).Visible = True
                txts(i).Visible = True
                txtsN(i).Visible = True
            Else
                lbls(i).Text = ""
                lbls(i).Visible = False
                txts(i).Visible = False
                txtsN(i).Visible = False
            End If
        Next
        Seite2Sperren()
    End Sub

    Private Sub DatenLesen2(ByVal strSuche As String)
        Dim intIndex As Integer
        Dim intZusatzId As Integer
        Dim txts() As UltraTextEditor = ZusatzFelder()
        Dim txtsN() As UltraTextEditor = ZusatzFelderN()
        Dim bolc As Boolean = bolChange

        bolChange = False
        ' The definitions are loaded only when missing, so the index mapping below uses the same
        ' list that labeled the fields.
        If arrZusatzDefID.Count = 0 Then ZusatzDefinitionenLesen()
        ' arrZusatzID collects the definitions that already have a detail row. DatenSpeichern2
        ' uses it to choose UPDATE or DELETE instead of INSERT.
        arrZusatzID.Clear()
        ' If() turns a Nothing argument into "", so the length check below cannot fail on it.
        lblSuchschluessel2.Text = If(strSuche, "")

        If myDatabase = "MSSQL" And lblSuchschluessel2.Text.Trim.Length > 0 Then
            Dim myConn As New SqlConnection
            Dim myCmd As New SqlCommand
            Dim myReader As SqlDataReader
            myConn.ConnectionString = myConnectionString
            myConn.Open()
            Try
                myCmd.Connection = myConn
                myCmd.CommandText = "SELECT mAdressenDetail.AdressenZusatzId, mAdressenDetail.DetailText, mAdressenDetail.DetailText2 FROM mAdressenDetail " &
                                    "INNER JOIN mAdressen ON mAdressen.AdressenId = mAdressenDetail.AdressenId WHERE mAdressen.Suchschluessel = @Suche"
                myCmd.Parameters.AddWithValue("@Suche", strSuche.Trim)
                myReader = myCmd.ExecuteReader
                While myReader.Read
                    If Not myReader.IsDBNull(0) Then
                        intZusatzId = CInt(myReader.GetValue(0))
                        ' A row is placed by the position of its definition id. Example: if id 17
                        ' is third in arrZusatzDefID, its texts go into the third field pair. Ids
                        ' not in the list, or beyond the twentieth, are skipped.
                        intIndex = arrZusatzDefID.IndexOf(intZusatzId)
                        If intIndex >= 0 And intIndex < 20 Then
                            txts(intIndex).Text = If(myReader.IsDBNull(1), "", myReader.GetString(1))
                            txtsN(intIndex).Text = If(myReader.IsDBNull(2), "", myReader.GetString(2))
                            arrZusatzID.Add(intZusatzId)
                        End If
                    End If
                End While
                myReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            myConn.Close()
        End If

        bolChange = bolc
        ' Reading ends in display mode, whatever state the page was in before.
        Seite2Sperren()
    End Sub

    ''' <summary>
    ''' Schreibt die Zusätze der Adresse lblSuchschluessel2: vorhandene ändern (leer: löschen),
    ''' neue einfügen.
    ''' </summary>
    Private Sub DatenSpeichern2()
        Dim intId As Integer
        Dim strSuche As String = lblSuchschluessel2.Text.Trim
        Dim txts() As UltraTextEditor = ZusatzFelder()
        Dim txtsN() As UltraTextEditor = ZusatzFelderN()
        Dim intZusatzId As Integer
        Dim strText, strText2 As String

        ' The details hang on the numeric id of a saved address. Without one, nothing is written.
        intId = AdressenIdLesen(strSuche)
        If strSuche.Length = 0 Or intId <= 0 Then
            MsgBox("Bitte zuerst Adresse speichern!", MsgBoxStyle.Exclamation, "SIEMI")
            Exit Sub
        End If
        If myDatabase <> "MSSQL" Then Exit Sub

        Dim myConn As New SqlConnection
        myConn.ConnectionString = myConnectionString
        myConn.Open()
        Try
            ' The loop covers at most 20 definitions, the same limit the fields have.
            For i As Integer = 0 To Math.Min(arrZusatzDefID.Count, 20) - 1
                intZusatzId = CInt(arrZusatzDefID(i))
                strText = txts(i).Text.Trim
                strText2 = txtsN(i).Text.Trim
                Dim myCmd As New SqlCommand
                myCmd.Connection = myConn
                ' Decision per field: an existing row with both texts empty is deleted, an
                ' existing row with text is updated, a new field with text is inserted, and a new
                ' field with no text is skipped.
                If arrZusatzID.Contains(intZusatzId) Then
                    If strText.Length = 0 And strText2.Length = 0 Then
                        myCmd.CommandText = "DELETE FROM mAdressenDetail WHERE AdressenId = @AdressenId AND AdressenZusatzId = @AdressenZusatzId"
                    Else
                        myCmd.CommandText = "UPDATE mAdressenDetail SET DetailText = @DetailText, DetailText2 = @DetailText2 WHERE AdressenId = @AdressenId AND AdressenZusatzId = @AdressenZusatzId"
                    End If
                ElseIf strText.Length > 0 Or strText2.Length > 0 Then
                    myCmd.CommandText = "INSERT INTO mAdressenDetail (AdressenId, AdressenZusatzId, DetailText, DetailText2) VALUES (@AdressenId, @AdressenZusatzId, @DetailText, @DetailText2)"
                Else
                    Continue For
                End If
                myCmd.Parameters.Add("@AdressenId", SqlDbType.Int).Value = intId
                myCmd.Parameters.Add("@AdressenZusatzId", SqlDbType.Int).Value = intZusatzId
                ' Both texts go out as VarChar(50), so longer input is cut to 50 characters on the
                ' way to the server.
                myCmd.Parameters.Add("@DetailText", SqlDbType.VarChar, 50).Value = strText
                myCmd.Parameters.Add("@DetailText2", SqlDbType.VarChar, 50).Value = strText2
                myCmd.ExecuteNonQuery()
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        myConn.Close()

        ' Reloading refreshes arrZusatzID from the database, so the next save takes the right path
        ' for each field, and leaves the page locked.
        FelderNeu2()
        DatenLesen2(strSuche)
        FelderEinblenden2()
    End Sub

    Private Sub Seite2Geaendert()
        ' Only an edit while the Zusatz tab (index 2) is shown switches the page to edit mode, and
        ' only once, since afterwards btnSpeichern2 is enabled.
        If bolChange = True And TabControl1.SelectedIndex = 2 And btnSpeichern2.Enabled = False Then
            btnSpeichern2.Enabled = True
            btnClose2.Text = "&Abbrechen"
            btnDelete2.Enabled = False
            btnFirst2.Enabled = False
            btnPrev2.Enabled = False
            btnNext2.Enabled = False
            btnLast2.Enabled = False
        End If
    End Sub

    Private Sub Seite2Sperren()
        btnSpeichern2.Enabled = False
        ' btnClose2_Click compares only against "&Abbrechen", so this caption leads to closing the
        ' window.
        btnClose2.Text = "S&chliessen"
        btnDelete2.Enabled = True
        btnFirst2.Enabled = True
        btnPrev2.Enabled = True
        btnNext2.Enabled = True
        btnLast2.Enabled = True
    End Sub

    ''' <summary>
    ''' Same pattern as FunkStop1, but DatenSpeichern2 reports no result, so Yes always unlocks the
    ''' page and returns False.
    ''' </summary>
    Private Function FunkStop2() As Boolean
        Dim bolStopp As Boolean = False
        If btnSpeichern2.Enabled = True Then
            Select Case MsgBox("Änderungen der Zusätze speichern?", MsgBoxStyle.YesNoCancel, "SIEMI")
                Case MsgBoxResult.Yes
                    DatenSpeichern2()
                    Seite2Sperren()
                Case MsgBoxResult.No
                    Seite2Sperren()
                Case Else
                    Me.DialogResult = DialogResult.None
                    TabControl1.SelectedTab = TabPage3
                    bolStopp = True
            End Select
        End If
        Return bolStopp
    End Function

#End Region

#Region "Seite 3: Bemerkungen"

    Private Sub FelderNeu3()
        Dim bolc As Boolean = bolChange
        bolChange = False
        txtBemerkung.Text = ""
        bolChange = bolc
    End Sub

    ''' <summary>
    ''' Returns "" for an empty key or a non-MSSQL setting. If several rows match, the last one read
    ''' is returned.
    ''' </summary>
    Private Function BemerkungLesen(ByVal strSuche As String) As String
        Dim strBemerkung As String = ""
        ' The filter is applied before any connection is opened.
        If IsNothing(strSuche) OrElse strSuche.Trim.Length = 0 OrElse myDatabase <> "MSSQL" Then Return ""

        Dim myConn As New SqlConnection
        Dim myCmd As New SqlCommand
        Dim myReader As SqlDataReader
        myConn.ConnectionString = myConnectionString
        myConn.Open()
        Try
            myCmd.Connection = myConn
            myCmd.CommandText = "SELECT mAdressenBemerkung.Bemerkung FROM mAdressenBemerkung INNER JOIN mAdressen ON mAdressen.AdressenId = mAdressenBemerkung.AdressenId " &
                                "WHERE mAdressen.Suchschluessel = @Suche AND mAdressenBemerkung.FirmaID = @FirmaId"
            myCmd.Parameters.AddWithValue("@Suche", strSuche.Trim)
            myCmd.Parameters.AddWithValue("@FirmaId", gFirma)
            myReader = myCmd.ExecuteReader
            While myReader.Read
                If Not myReader.IsDBNull(0) Then strBemerkung = myReader.GetString(0)
            End While
            myReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        myConn.Close()
        Return strBemerkung
    End Function

    Private Sub DatenLesen3(ByVal strSuche As String)
        Dim bolc As Boolean = bolChange
        bolChange = False
        ' bolChange is paused around the assignment, so showing the text does not start edit mode
        ' on the Bemerkung page.
        txtBemerkung.Text = BemerkungLesen(strSuche)
        bolChange = bolc
        Seite3Sperren()
    End Sub

    ''' <summary>
    ''' Zeigt die Bemerkung der im Suchgitter gewählten Adresse.
    ''' </summary>
    Private Sub DatenLesen3Suche(ByVal strSuche As String)
        ' Uses the same lookup as DatenLesen3 but touches neither bolChange nor the Bemerkung page
        ' buttons.
        txtBemerkungSuche.Text = BemerkungLesen(strSuche)
    End Sub

    ''' <summary>
    ''' Writes the text of txtBemerkung as the company's remark for the address lblSuchschluessel3,
    ''' with an empty text deleting the remark.
    ''' </summary>
    Private Sub DatenSpeichern3()
        Dim intId As Integer
        Dim intAnzahl As Integer
        Dim strSuche As String = lblSuchschluessel3.Text.Trim

        intId = AdressenIdLesen(strSuche)
        If strSuche.Length = 0 Or intId <= 0 Then
            MsgBox("Bitte zuerst Adresse speichern!", MsgBoxStyle.Exclamation, "SIEMI")
            Exit Sub
        End If
        If myDatabase <> "MSSQL" Then Exit Sub

        Dim myConn As New SqlConnection
        myConn.ConnectionString = myConnectionString
        myConn.Open()
        Try
            Dim myCmd As New SqlCommand
            myCmd.Connection = myConn
            ' The parameters are added once and shared by the count query and the write statement
            ' that follows.
            myCmd.Parameters.Add("@AdressenId", SqlDbType.Int).Value = intId
            myCmd.Parameters.Add("@FirmaId", SqlDbType.Int).Value = gFirma
            ' No size is given, so SqlClient takes the size from the value and long remarks are
            ' not cut here.
            myCmd.Parameters.Add("@Bemerkung", SqlDbType.VarChar).Value = txtBemerkung.Text
            myCmd.CommandText = "SELECT COUNT(*) FROM mAdressenBemerkung WHERE AdressenId = @AdressenId AND FirmaID = @FirmaId"
            ' The count decides between UPDATE and INSERT: 0 rows gives an INSERT, one or more
            ' gives an UPDATE.
            intAnzahl = CInt(myCmd.ExecuteScalar)
            ' Blank text deletes the remark, even if none exists, in which case the statement
            ' affects no row.
            If txtBemerkung.Text.Trim.Length = 0 Then
                myCmd.CommandText = "DELETE FROM mAdressenBemerkung WHERE AdressenId = @AdressenId AND FirmaID = @FirmaId"
            ElseIf intAnzahl > 0 Then
                myCmd.CommandText = "UPDATE mAdressenBemerkung SET Bemerkung = @Bemerkung WHERE AdressenId = @AdressenId AND FirmaID = @FirmaId"
            Else
                myCmd.CommandText = "INSERT INTO mAdressenBemerkung (AdressenId, FirmaID, Bemerkung) VALUES (@AdressenId, @FirmaId, @Bemerkung)"
            End If
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        myConn.Close()

        PopulateBemerkung()
    End Sub

    Private Sub Seite3Geaendert()
        ' Same rule as Seite2Geaendert, here for tab index 3.
        If bolChange = True And TabControl1.SelectedIndex = 3 And btnSpeichern3.Enabled = False Then
            btnSpeichern3.Enabled = True
            btnClose3.Text = "&Abbrechen"
            btnDelete3.Enabled = False
            btnFirst3.Enabled = False
            btnPrev3.Enabled = False
            btnNext3.Enabled = False
            btnLast3.Enabled = False
        End If
    End Sub

    Private Sub Seite3Sperren()
        btnSpeichern3.Enabled = False
        btnClose3.Text = "S&chliessen"
        btnDelete3.Enabled = True
        btnFirst3.Enabled = True
        btnPrev3.Enabled = True
        btnNext3.Enabled = True
        btnLast3.Enabled = True
    End Sub

    ''' <summary>
    ''' Same pattern as FunkStop2. DatenSpeichern3 returns no result, so Yes always unlocks the
    ''' page.
    ''' </summary>
    Private Function FunkStop3() As Boolean
        Dim bolStopp As Boolean = False
        If btnSpeichern3.Enabled = True Then
            Select Case MsgBox("Änderungen der Bemerkung speichern?", MsgBoxStyle.YesNoCancel, "SIEMI")
                Case MsgBoxResult.Yes
                    DatenSpeichern3()
                    Seite3Sperren()
                Case MsgBoxResult.No
                    Seite3Sperren()
                Case Else
                    Me.DialogResult = DialogResult.None
                    TabControl1.SelectedTab = TabPage4
                    bolStopp = True
            End Select
        End If
        Return bolStopp
    End Function

#End Region

#Region "Seite 4: Dokumente"

    ''' <summary>
    ''' Legt einen Ordner an: mit leerem Ordnernamen den Ordner der Adresse (Suchschlüssel) im
    ''' Dokumentepfad, sonst den Ordner txtOrdner im gewählten Verzeichnis.
    ''' </summary>
    Private Sub btnNeu4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNeu4.Click
        Dim strPfad As String
        Dim strAdresse As String = lblSuchschluessel4.Text.Trim

        If txtOrdner.Text.Trim.Length = 0 Then
            If strAdresse.Length = 0 Then
                MsgBox("Bitte Ordnernamen erfassen oder eine Adresse wählen!", MsgBoxStyle.Exclamation, "SIEMI")
                Exit Sub
            End If
            ' gstrHauptPfad is joined directly to the key, so it has to end with a separator.
            ' Example: "C:\Docs\" and "ABC" give "C:\Docs\ABC".
            strPfad = gstrHauptPfad & strAdresse
        Else
            ' A folder selected in the tree wins. If it is missing or no longer exists, the new
            ' folder goes under the address folder.
            If Not IsNothing(ExpTree1.SelectedItem) AndAlso Directory.Exists(ExpTree1.SelectedItem.Path) Then
                strPfad = ExpTree1.SelectedItem.Path & "\" & txtOrdner.Text.Trim
            Else
                strPfad = gstrHauptPfad & strAdresse & "\" & txtOrdner.Text.Trim
            End If
        End If

        ' An existing folder is reported and nothing is created or refreshed.
        If Directory.Exists(strPfad) Then
            MsgBox("Verzeichnis " & strPfad & " bereits vorhanden!", MsgBoxStyle.Information, "SIEMI")
            Exit Sub
        End If
        Try
            Directory.CreateDirectory(strPfad)
        Catch ex As Exception
            MsgBox("Fehler beim Anlegen des Ordners! " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End Try
        txtOrdner.Text = ""

        ' The file view prefers the address folder when it exists. Otherwise it shows the folder
        ' just created.
        If Directory.Exists(gstrHauptPfad & strAdresse) And strAdresse.Length > 0 Then
            DateienInPfadAnzeigen(gstrHauptPfad & strAdresse)
        Else
            DateienInPfadAnzeigen(strPfad)
        End If
        ' The tree is refreshed for its current selection, so the new subfolder appears there.
        If Not IsNothing(ExpTree1.SelectedItem) Then
            AfterNodeSelect(ExpTree1.SelectedItem.Path, LastSelectedCSI)
        End If
    End Sub

#End Region

#Region "Seite 5: Unteradressen"

    ''' <summary>
    ''' intId is the id of a link row in mAdressenUnterAdressen, not of an address.
    ''' </summary>
    Private Sub DatenLesen5(ByVal intId As Integer)
        If myDatabase <> "MSSQL" Then Exit Sub

        Dim myConn As New SqlConnection
        Dim myCmd As New SqlCommand
        Dim myReader As SqlDataReader
        myConn.ConnectionString = myConnectionString
        myConn.Open()
        Try
            myCmd.Connection = myConn
            myCmd.CommandText = "SELECT UnterID, UnterAdressenCode FROM mAdressenUnterAdressen WHERE UnterAdressenId = @UnterAdressenId"
            myCmd.Parameters.AddWithValue("@UnterAdressenId", intId)
            myReader = myCmd.ExecuteReader
            ' When no row is found, intUnterAdressenId, intUnterId and txtCode5 keep their
            ' previous values.
            If myReader.Read Then
                intUnterAdressenId = intId
                intUnterId = If(myReader.IsDBNull(0), 0, CInt(myReader.GetValue(0)))
                txtCode5.Text = If(myReader.IsDBNull(1), "", myReader.GetString(1))
            End If
            myReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        myConn.Close()

        ' The address text is shown only for a positive linked id. Otherwise the label is blanked.
        If intUnterId > 0 Then
            lbAdresse.Text = AdressenLesen(intUnterId, False, False, False)
        Else
            lbAdresse.Text = ""
        End If
    End Sub

    Private Sub btnNeu5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNeu5.Click
        If btnNeu5.Text = "&Speichern" Then
            If DatenSpeichern5() Then
                Seite5Sperren()
                PopulateUnterAdressen()
            End If
        Else
            ' A new link needs a main address shown on this page.
            If lblSuchschluessel5.Text.Trim.Length = 0 Then
                MsgBox("Bitte zuerst eine Adresse wählen!", MsgBoxStyle.Exclamation, "SIEMI")
                Exit Sub
            End If
            strModeA5 = "Neu"
            ' Both ids are reset to 0. DatenSpeichern5 then refuses to save until intUnterId
            ' points to an address.
            intUnterAdressenId = 0
            intUnterId = 0
            txtCode5.Text = ""
            lbAdresse.Text = ""
            ' Edit mode is switched on directly, without waiting for a change event.
            Seite5Geaendert()
            txtCode5.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Verknüpft die gewählte Unteradresse mit der Hauptadresse lblSuchschluessel5 (neu) oder
    ''' ändert die Verknüpfung intUnterAdressenId.
    ''' </summary>
    Private Function DatenSpeichern5() As Boolean
        ' Checks run in order: main address, chosen sub-address, no self-link. The first failure
        ' shows its message and returns False.
        Dim intHauptId As Integer = AdressenIdLesen(lblSuchschluessel5.Text.Trim)
        Dim bolOK As Boolean = False

        If intHauptId <= 0 Then
            MsgBox("Bitte zuerst eine Adresse wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            Return False
        End If
        If intUnterId <= 0 Then
            MsgBox("Bitte Unteradresse wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            Return False
        End If
        If intUnterId = intHauptId Then
            MsgBox("Eine Adresse kann nicht ihre eigene Unteradresse sein!", MsgBoxStyle.Exclamation, "SIEMI")
            Return False
        End If
        If myDatabase <> "MSSQL" Then Return False

        Dim myConn As New SqlConnection
        Dim myCmd As New SqlCommand
        myConn.ConnectionString = myConnectionString
        myConn.Open()
        Try
            myCmd.Connection = myConn
            ' All four parameters are added up front and reused by the count, MAX, INSERT and
            ' UPDATE statements.
            myCmd.Parameters.Add("@HauptID", SqlDbType.Int).Value = intHauptId
            myCmd.Parameters.Add("@UnterID", SqlDbType.Int).Value = intUnterId
            ' The code is stored trimmed and in upper case.
            myCmd.Parameters.Add("@UnterAdressenCode", SqlDbType.VarChar, 50).Value = txtCode5.Text.Trim.ToUpper
            myCmd.Parameters.Add("@UnterAdressenId", SqlDbType.Int).Value = intUnterAdressenId
            ' A link counts as new in "Neu" mode or when no link id is known.
            If strModeA5 = "Neu" Or intUnterAdressenId <= 0 Then
                ' Only new links are checked for an existing pair of main address and sub-address.
                myCmd.CommandText = "SELECT COUNT(*) FROM mAdressenUnterAdressen WHERE HauptID = @HauptID AND UnterID = @UnterID"
                If CInt(myCmd.ExecuteScalar) > 0 Then
                    MsgBox("Unteradresse bereits vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
                    ' The connection is closed before the early return.
                    myConn.Close()
                    Return False
                End If
                ' UnterAdressenId ist keine Identität: nächste freie Nummer
                myCmd.CommandText = "SELECT ISNULL(MAX(UnterAdressenId), 0) + 1 FROM mAdressenUnterAdressen"
                myCmd.Parameters("@UnterAdressenId").Value = CInt(myCmd.ExecuteScalar)
                myCmd.CommandText = "INSERT INTO mAdressenUnterAdressen (UnterAdressenId, HauptID, UnterID, UnterAdressenCode) " &
                                    "VALUES (@UnterAdressenId, @HauptID, @UnterID, @UnterAdressenCode)"
            Else
                ' An update changes the sub-address and the code, but not HauptID.
                myCmd.CommandText = "UPDATE mAdressenUnterAdressen SET UnterID = @UnterID, UnterAdressenCode = @UnterAdressenCode WHERE UnterAdressenId = @UnterAdressenId"
            End If
            myCmd.ExecuteNonQuery()
            bolOK = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        myConn.Close()
        Return bolOK
    End Function

    Private Sub Seite5Geaendert()
        ' Edit mode for the Unteradressen page. btnAdresse5 is enabled only now, for choosing the
        ' sub-address.
        btnNeu5.Text = "&Speichern"
        btnClose5.Text = "&Abbrechen"
        btnChange5.Enabled = False
        btnDelete5.Enabled = False
        btnFirst5.Enabled = False
        btnPrev5.Enabled = False
        btnNext5.Enabled = False
        btnLast5.Enabled = False
        btnAdresse5.Enabled = True
    End Sub

    Private Sub Seite5Sperren()
        btnNeu5.Text = "&Neu"
        btnClose5.Text = "&Schliessen"
        btnChange5.Enabled = True
        btnDelete5.Enabled = True
        btnFirst5.Enabled = True
        btnPrev5.Enabled = True
        btnNext5.Enabled = True
        btnLast5.Enabled = True
        btnAdresse5.Enabled = False
        ' After locking, the next save without Neu updates the link intUnterAdressenId.
        strModeA5 = "Edit"
        ' btnChange5 setzt strModeA auf "Edit"; die Detailseite bleibt davon unberührt
        If btnNeu1.Text <> "&Speichern" Then strModeA = ""
    End Sub

    ''' <summary>
    ''' Same pattern as FunkStop1. A failed DatenSpeichern5 keeps the user on the Unteradressen
    ''' page.
    ''' </summary>
    Private Function FunkStop5() As Boolean
        Dim bolStopp As Boolean = False
        If btnNeu5.Text = "&Speichern" Then
            Select Case MsgBox("Änderungen der Unteradresse speichern?", MsgBoxStyle.YesNoCancel, "SIEMI")
                Case MsgBoxResult.Yes
                    If DatenSpeichern5() Then
                        Seite5Sperren()
                    Else
                        Me.DialogResult = DialogResult.None
                        TabControl1.SelectedTab = TabPage6
                        bolStopp = True
                    End If
                Case MsgBoxResult.No
                    Seite5Sperren()
                Case Else
                    Me.DialogResult = DialogResult.None
                    TabControl1.SelectedTab = TabPage6
                    bolStopp = True
            End Select
        End If
        Return bolStopp
    End Function

#End Region

#Region "Seite 6: Adressgruppen"

    ''' <summary>
    ''' Opens frmAdressenGruppen empty in "Neu" mode. After OK, the group list is reloaded and the
    ''' new code is marked.
    ''' </summary>
    Private Sub btnNeu6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNeu6.Click
        Dim fAdrGruppen As New frmAdressenGruppen

        ' This form's own DialogResult is cleared before and after the child dialog, so a modally
        ' shown frmAdressen is not closed by a result set during the round trip.
        Me.DialogResult = DialogResult.None
        fAdrGruppen.strCode = ""
        fAdrGruppen.DatenLoeschen()
        fAdrGruppen.ToolStripStatusLabel1.Text = "Neu"
        ' Die Stelle ist nur für eine neue Gruppe frei (wie bei den Projektgruppen)
        fAdrGruppen.txtStelle.Enabled = True
        If fAdrGruppen.ShowDialog(Me) = DialogResult.OK Then
            PopulateAdressengruppen()
            ' The dialog's strCode is read only after OK, when it holds the code that was entered.
            ZeileMarkierenAdressenGruppen(fAdrGruppen.strCode)
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        fAdrGruppen.Dispose()
        Me.DialogResult = DialogResult.None
    End Sub

#End Region

#Region "Blättern"

    ''' <summary>
    ''' Nächster Suchschlüssel der Firma in Richtung "Erste", "Vorherige", "Naechste" oder "Letzte",
    ''' gesperrte Adressen nur mit cbMitGesp. "" wenn es keinen gibt.
    ''' </summary>
    Private Function AdresseBlaettern(ByVal strRichtung As String, ByVal strAktuell As String) As String
        Dim strSQL As String
        Dim strNeu As String = ""

        If myDatabase <> "MSSQL" Then Return ""
        ' Only addresses of the current company with an id above 0 are paged through.
        strSQL = "SELECT Suchschluessel From mAdressen Where FirmaId = @FirmaId AND AdressenId > 0"
        If cbMitGesp.Checked = False Then
            ' '1' is the value DatenSpeichern writes for a checked cbAdresseGesperrt.
            strSQL &= " AND Gesperrt <> '1'"
        End If
        Select Case strRichtung
            Case "Erste"
                strSQL &= " ORDER BY Suchschluessel"
            Case "Letzte"
                strSQL &= " ORDER BY Suchschluessel DESC"
            Case "Vorherige"
                strSQL &= " AND Suchschluessel < @Suchschluessel ORDER BY Suchschluessel DESC"
            ' Any direction other than the three named ones behaves like "Naechste".
            Case Else
                strSQL &= " AND Suchschluessel > @Suchschluessel ORDER BY Suchschluessel"
        End Select

        Dim myConn As New SqlConnection
        Dim myCmd As New SqlCommand
        myConn.ConnectionString = myConnectionString
        myConn.Open()
        Try
            myCmd.Connection = myConn
            myCmd.CommandText = strSQL
            myCmd.Parameters.AddWithValue("@FirmaId", gFirma)
            ' The parameter is always added, even for "Erste" and "Letzte", whose SQL does not
            ' reference it. Ordering and comparison follow the column's collation on the server.
            myCmd.Parameters.AddWithValue("@Suchschluessel", If(strAktuell, "").Trim)
            Dim objWert As Object = myCmd.ExecuteScalar
            If Not IsNothing(objWert) AndAlso Not IsDBNull(objWert) Then strNeu = CStr(objWert)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        myConn.Close()
        Return strNeu
    End Function

    ''' <summary>
    ''' Blättert auf der aktuellen Seite zur nächsten Adresse und zeigt deren Daten dieser Seite.
    ''' </summary>
    Private Sub Blaettern(ByVal strRichtung As String)
        Dim strAktuell As String
        Dim strNeu As String

        ' Tab indexes 1 to 5 are the detail, Zusatz, Bemerkung, Dokumente and Unteradressen pages,
        ' and each takes its current key from its own field. Pending edits are settled first; the
        ' Dokumente page has no such check. Any other tab does nothing.
        Select Case TabControl1.SelectedIndex
            Case 1
                If FunkStop1() Then Exit Sub
                strAktuell = txtSuchschluessel.Text.Trim
            Case 2
                If FunkStop2() Then Exit Sub
                strAktuell = lblSuchschluessel2.Text.Trim
            Case 3
                If FunkStop3() Then Exit Sub
                strAktuell = lblSuchschluessel3.Text.Trim
            Case 4
                strAktuell = lblSuchschluessel4.Text.Trim
            Case 5
                If FunkStop5() Then Exit Sub
                strAktuell = lblSuchschluessel5.Text.Trim
            Case Else
                Exit Sub
        End Select

        Cursor.Current = Cursors.AppStarting
        strNeu = AdresseBlaettern(strRichtung, strAktuell)
        ' An empty result means there is no address in that direction: a beep, and the current
        ' address stays.
        If strNeu.Length = 0 Then
            Cursor.Current = Cursors.Default
            Beep()
            Exit Sub
        End If
        ' The new key is passed to AdresseWaehlen before the current page loads its data.
        AdresseWaehlen(strNeu)

        Select Case TabControl1.SelectedIndex
            Case 1
                ' The detail fields are reloaded with bolChange off. Afterwards it is set to True,
                ' whatever its value was before.
                bolChange = False
                FelderNeu()
                DatenLesen(strNeu)
                Seite1Sperren()
                bolChange = True
            Case 2
                FelderNeu2()
                DatenLesen2(strNeu)
                FelderEinblenden2()
            Case 3
                lblSuchschluessel3.Text = strNeu
                DatenLesen3(strNeu)
            Case 4
                lblSuchschluessel4.Text = strNeu
                DateienInPfadAnzeigen(gstrHauptPfad & strNeu)
            Case 5
                lblSuchschluessel5.Text = strNeu
                PopulateUnterAdressen()
                DataGridUnterAdressen_Click(Me, EventArgs.Empty)
                ' Only the Unteradressen branch sets the window title here.
                Me.Text = "Adressen bearbeiten - " & strNeu
        End Select
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' One handler per direction serves the paging buttons of all five pages. Blaettern picks the
    ''' page from the selected tab.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst1.Click, btnFirst2.Click, btnFirst3.Click, btnFirst4.Click, btnFirst5.Click
        Blaettern("Erste")
    End Sub

    Private Sub btnPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrev1.Click, btnPrev2.Click, btnPrev3.Click, btnPrev4.Click, btnPrev5.Click
        Blaettern("Vorherige")
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext1.Click, btnNext2.Click, btnNext3.Click, btnNext4.Click, btnNext5.Click
        Blaettern("Naechste")
    End Sub

    Private Sub btnLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLast1.Click, btnLast2.Click, btnLast3.Click, btnLast4.Click, btnLast5.Click
        Blaettern("Letzte")
    End Sub

#End Region

#Region "TwixTel"

    ''' <summary>
    ''' TwixTel (Telefonverzeichnis) ist hier nicht vorhanden. Stand-in: TwixTel legt die gewählte
    ''' Adresse als Text in die Zwischenablage (Zeilen wie "Herr", "Muster Hans", "Strasse 1",
    ''' "8000 Zürich", "Tel. 044 ..."); daraus werden die Felder gefüllt wie bei btnvCard_Click.
    ''' </summary>
    Private Sub btnTwixTel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTwixTel.Click
        Dim strText As String = ""
        Dim arrZeilen As New List(Of String)
        Dim arrUebrige As New List(Of String)
        Dim bolName As Boolean = False
        Dim intTel As Integer = 0
        Dim strZeile As String
        Dim intPos As Integer

        ' Clipboard access can throw, for example while another process holds the clipboard, so
        ' that case is treated as no text.
        Try
            If Clipboard.ContainsText() Then strText = Clipboard.GetText()
        Catch ex As Exception
            strText = ""
        End Try
        ' CR is dropped and the text is split at LF, so both CRLF and LF text work. Blank lines
        ' are left out.
        For Each strZeile In Split(strText.Replace(vbCr, ""), vbLf)
            If strZeile.Trim.Length > 0 Then arrZeilen.Add(strZeile.Trim)
        Next
        ' Fewer than two non-empty lines cannot hold an address.
        If arrZeilen.Count < 2 Then
            MsgBox("Bitte zuerst in TwixTel eine Adresse kopieren!", MsgBoxStyle.Information, "SIEMI")
            Exit Sub
        End If

        For Each strZeile In arrZeilen
            Dim strKlein As String = strZeile.ToLower
            ' A salutation has to match one of the four words as a whole line, ignoring case.
            If strKlein = "herr" Or strKlein = "frau" Or strKlein = "firma" Or strKlein = "herr und frau" Then
                txtAnrede.Text = strZeile
            ElseIf strKlein.StartsWith("tel") Or strKlein.StartsWith("fax") Or strKlein.StartsWith("mobile") Or strKlein.StartsWith("natel") Then
                ' The number starts after the first colon or space. Example: "Tel. 044 123" has a
                ' space at index 4, which gives "044 123". Without a separator, the whole line is
                ' used.
                intPos = strZeile.IndexOfAny(New Char() {":"c, " "c})
                Dim strNummer As String = If(intPos > 0, strZeile.Substring(intPos + 1).Trim, strZeile)
                ' Fax goes to Tel2 with "F", the first other number to Tel1 with "G", and any
                ' later number to Tel3 with "N", where a later number overwrites the one before.
                If strKlein.StartsWith("fax") Then
                    txtTel2B.Text = "F"
                    txtTel2.Text = strNummer
                ElseIf intTel = 0 Then
                    txtTel1B.Text = "G"
                    txtTel1.Text = strNummer
                    intTel = 1
                Else
                    txtTel3B.Text = "N"
                    txtTel3.Text = strNummer
                End If
            ElseIf strKlein.Contains("@") Then
                ' Keeps the text after the first space. If there is no space, IndexOf gives -1, so
                ' Substring(0) keeps the whole line.
                txtEmail1.Text = strZeile.Substring(strZeile.IndexOf(" ") + 1).Trim
            ElseIf strKlein.StartsWith("www") Or strKlein.StartsWith("http") Then
                txtHomepage.Text = strZeile
            ElseIf strKlein.StartsWith("postfach") Then
                txtPostfach.Text = strZeile
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(strZeile, "^(\w{1,2}-)?\d{4,5}\s") Then
                intPos = strZeile.IndexOf(" ")
                txtPLZ.Text = strZeile.Substring(0, intPos)
                txtOrt.Text = strZeile.Substring(intPos + 1).Trim
            ElseIf Not bolName Then
                ' Name zuerst, dann Vorname (wie in TwixTel aufgeführt)
                intPos = strZeile.IndexOf(" ")
                ' Example: "A B C" gives Name "A" and Vorname "B C". A line without a space
                ' becomes the name alone.
                If intPos > 0 Then
                    txtName.Text = strZeile.Substring(0, intPos)
                    txtVorname.Text = strZeile.Substring(intPos + 1).Trim
                Else
                    txtName.Text = strZeile
                End If
                bolName = True
            Else
                ' Lines that match no rule and come after the name are collected in their order.
                arrUebrige.Add(strZeile)
            End If
        Next
        ' Zwischen Name und PLZ/Ort: die letzte Zeile ist die Strasse, eine Zeile davor der Zusatz
        If arrUebrige.Count > 0 Then txtStrasse.Text = arrUebrige(arrUebrige.Count - 1)
        ' With two or more remaining lines, the first becomes Zusatz1. With three or more, the
        ' ones between the first and the last are dropped.
        If arrUebrige.Count > 1 Then txtZusatz1.Text = arrUebrige(0)

        ' And binds tighter than Or, so a key is generated when the key is empty, or when a new
        ' address is being entered. The key of an address being edited is kept.
        If txtSuchschluessel.Text.Trim.Length = 0 Or btnNeu1.Text = "&Speichern" And strModeA = "Neu" Then
            ' A first name longer than 2 characters gives "NAME VORNAME" in upper case. Otherwise
            ' a name longer than 2 characters gives the name alone. If neither applies, the key
            ' stays unchanged.
            If txtVorname.Text.Trim.Length > 2 Then
                txtSuchschluessel.Text = fncText(txtName.Text.ToUpper & " " & txtVorname.Text.ToUpper)
            ElseIf txtName.Text.Trim.Length > 2 Then
                txtSuchschluessel.Text = fncText(txtName.Text.ToUpper)
            End If
        End If
    End Sub

#End Region

End Class
