' Loads one address record, chosen by its exact search key, from a SQL Server database into the
' controls and form-level variables of the address form. DatenLesen builds one SELECT that joins
' the address with its language name and, through an outer join, its tax data. It runs the query
' with the key as a parameter and copies each column by ordinal position into a text box, check
' box, date variable or field. A NULL column mostly clears its target, so the previously shown
' address does not bleed through when a row is found. After reading, it passes the group string to
' AdressenGruppenLesen, stores the loaded key in strSuchschluesselAlt, and updates the change
' flag, window title and tax-data label that the rest of the form reads.
Imports System.Data.SqlClient
Imports DocumentFormat.OpenXml.Drawing.Charts
Imports Symmetric.Util


Partial Public Class frmAdressen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Matching on strSuche is by equality, not by pattern. The database is only queried when
    ''' myDatabase is "MSSQL"; for any other value the method goes straight to the flag, title and
    ''' label updates at the end.
    ''' </summary>
    Private Sub DatenLesen(ByVal strSuche As String)
        ' Both flags start False for every load. bolChange stays False while the controls are
        ' filled and is only set True again at the end. bolSteDaten can only be turned on by a row
        ' from this query.
        bolChange = False
        bolSteDaten = False
        ' The column order in this list is the contract for the reader below, which reads ordinals
        ' 0 to 46. Inserting or reordering a column shifts every later index, so the matching
        ' GetString, GetDateTime and GetInt32 calls must be renumbered with it.
        Dim strSelect As String = "SELECT mAdressen.Suchschluessel, mAdressen.Anrede, mAdressen.Name, mAdressen.VorName, "
        strSelect += "mAdressen.Zusatz1, mAdressen.Zusatz2, mAdressen.Tel1B, mAdressen.Tel1, "
        strSelect += "mAdressen.Tel2B, mAdressen.Tel2, mAdressen.Tel3B, mAdressen.Tel3, "
        strSelect += "mAdressen.Tel4B, mAdressen.Tel4, mAdressen.Geburtstag, mAdressen.Strasse, "
        strSelect += "mAdressen.AHV,mAdressen.PostFach, mAdressen.PLZ, mAdressen.Land, mAdressen.Ort, "
        strSelect += "mSprache.SpracheName, mAdressen.Briefanrede1, mAdressen.Briefanrede2, "
        strSelect += "mAdressen.kurzadresse, mAdressen.Bemerkung1, mAdressen.Bemerkung2, mAdressen.Bemerkung3, "
        strSelect += "mAdressen.Bemerkung4, mAdressen.EMail1, mAdressen.EMail2, mAdressen.EMail3, mAdressen.EMail4, mAdressen.Homepage, "
        strSelect += "mAdressen.AdressenGruppen, mAdressen.FrauName, mAdressen.FrauVorName, "
        strSelect += "mAdressen.FrauGeburtstag, mAdressen.FrauVerwenden, mAdressen.FAdressenId, mAdressen.AdressenId, m_SteuerDaten.SteuernId,mAdressen.AHVN,mAdressen.AHVF,mAdressen.AHVFN, mAdressen.UID, mAdressen.Gesperrt "
        ' Because of the INNER JOIN, an address whose SpracheId has no row in mSprache returns no
        ' row at all, and the form is not filled.
        strSelect += "FROM mAdressen INNER JOIN mSprache ON mAdressen.SpracheId = mSprache.SpracheId "
        ' The LEFT JOIN keeps addresses that have no tax data; their SteuernId, ordinal 41, then
        ' comes back NULL.
        strSelect += "Left OUTER JOIN m_SteuerDaten ON mAdressen.AdressenId = m_SteuerDaten.AdressenId "
        ' The key is passed as a parameter instead of being concatenated, so quotes in it reach
        ' the database as data.
        strSelect += "Where mAdressen.Suchschluessel = @Suche"
        If myDatabase = "MSSQL" Then
            'Verbindung zur Datenbank öffnen ---------------------------------------------------------------------------------------
            Dim myConnection As SqlConnection = New SqlConnection
            Dim myDataAdaptermsSQL As New SqlDataAdapter
            Dim myCommandmsSQL As SqlCommand
            Dim myReadermsSQL As SqlDataReader
            myConnection.ConnectionString = myConnectionString
            ' Open runs outside any Try, so a connection failure propagates to the caller without
            ' a message box.
            myConnection.Open()
            myCommandmsSQL = New SqlCommand
            myCommandmsSQL.Connection = myConnection
            myCommandmsSQL.CommandText = strSelect
            ' If(strSuche, "") turns a Nothing argument into an empty string, so the parameter
            ' always carries a string value and the query then looks for an empty key.
            myCommandmsSQL.Parameters.AddWithValue("@Suche", If(strSuche, ""))
            Try
                myReadermsSQL = myCommandmsSQL.ExecuteReader
            Catch
                ' The Finally below is never reached when ExecuteReader fails, so the connection
                ' is disposed here before the error is rethrown to the caller.
                myConnection.Dispose()
                Throw
            End Try
            Try
                ' Every matching row overwrites the same controls, so with duplicate keys, or
                ' several m_SteuerDaten rows for one address, the last row read wins. With no
                ' matching row nothing is assigned, and all controls keep the previously shown
                ' address.
                While (myReadermsSQL.Read())
                    ' Each column follows the same pattern: NULL clears the target, otherwise the
                    ' typed getter copies the value. The getter must match the column's SQL type;
                    ' a mismatch throws InvalidCastException, which the Catch reports, leaving
                    ' earlier columns already filled and later ones unchanged.
                    If myReadermsSQL.IsDBNull(0) = True Then                        'Suchschluessel
                        strSuchschluessel = ""
                        txtSuchschluessel.Text = ""
                    Else
                        ' strSuchschluessel is kept in addition to the text box, because it later
                        ' becomes strSuchschluesselAlt and part of the window title.
                        strSuchschluessel = myReadermsSQL.GetString(0)
                        txtSuchschluessel.Text = myReadermsSQL.GetString(0)
                    End If
                    If myReadermsSQL.IsDBNull(1) = True Then                        'Anrede
                        txtAnrede.Text = ""
                    Else
                        txtAnrede.Text = myReadermsSQL.GetString(1)
                    End If
                    If myReadermsSQL.IsDBNull(2) = True Then                        'Name
                        txtName.Text = ""
                    Else
                        txtName.Text = myReadermsSQL.GetString(2)
                    End If
                    If myReadermsSQL.IsDBNull(3) = True Then                        'Vorname
                        txtVorname.Text = ""
                    Else
                        txtVorname.Text = myReadermsSQL.GetString(3)
                    End If
                    If myReadermsSQL.IsDBNull(4) = True Then                        'Zusatz1
                        txtZusatz1.Text = ""
                    Else
                        txtZusatz1.Text = myReadermsSQL.GetString(4)
                    End If
                    If myReadermsSQL.IsDBNull(5) = True Then                        'Zusatz2
                        txtZusatz2.Text = ""
                    Else
                        txtZusatz2.Text = myReadermsSQL.GetString(5)
                    End If
                    If myReadermsSQL.IsDBNull(6) = True Then                        'Tel1B
                        txtTel1B.Text = ""
                    Else
                        txtTel1B.Text = myReadermsSQL.GetString(6)
                    End If
                    If myReadermsSQL.IsDBNull(7) = True Then                        'Tel1
                        txtTel1.Text = ""
                    Else
                        txtTel1.Text = myReadermsSQL.GetString(7)
                    End If
                    If myReadermsSQL.IsDBNull(8) = True Then                        'Tel2B
                        txtTel2B.Text = ""
                    Else
                        txtTel2B.Text = myReadermsSQL.GetString(8)
                    End If
                    If myReadermsSQL.IsDBNull(9) = True Then                        'Tel2
                        txtTel2.Text = ""
                    Else
                        txtTel2.Text = myReadermsSQL.GetString(9)
                    End If
                    If myReadermsSQL.IsDBNull(10) = True Then                        'Tel3B
                        txtTel3B.Text = ""
                    Else
                        txtTel3B.Text = myReadermsSQL.GetString(10)
                    End If
                    If myReadermsSQL.IsDBNull(11) = True Then                        'Tel3
                        txtTel3.Text = ""
                    Else
                        txtTel3.Text = myReadermsSQL.GetString(11)
                    End If
                    If myReadermsSQL.IsDBNull(12) = True Then                        'Tel4B
                        txtTel4B.Text = ""
                    Else
                        txtTel4B.Text = myReadermsSQL.GetString(12)
                    End If
                    If myReadermsSQL.IsDBNull(13) = True Then                        'Tel4
                        txtTel4.Text = ""
                    Else
                        txtTel4.Text = myReadermsSQL.GetString(13)
                    End If
                    If myReadermsSQL.IsDBNull(14) = True Then                        'Geburtstag
                        ' A NULL birthday is held as the dtpLeer value, which the block after the
                        ' last column turns into an empty date field.
                        dtpGeburi = dtpLeer
                    Else
                        dtpGeburi = myReadermsSQL.GetDateTime(14)
                    End If
                    If myReadermsSQL.IsDBNull(15) = True Then                        'Strasse
                        txtStrasse.Text = ""
                    Else
                        txtStrasse.Text = myReadermsSQL.GetString(15)
                    End If
                    If myReadermsSQL.IsDBNull(16) = True Then                        'AHV
                        umeAHV.Text = ""
                    Else
                        umeAHV.Text = myReadermsSQL.GetString(16)
                    End If

                    If myReadermsSQL.IsDBNull(17) = True Then                        'Postfach
                        txtPostfach.Text = ""
                    Else
                        txtPostfach.Text = myReadermsSQL.GetString(17)
                    End If
                    If myReadermsSQL.IsDBNull(18) = True Then                        'PLZ
                        txtPLZ.Text = ""
                    Else
                        txtPLZ.Text = myReadermsSQL.GetString(18)
                    End If
                    If myReadermsSQL.IsDBNull(19) = True Then                        'Land
                        txtLand.Text = ""
                    Else
                        txtLand.Text = myReadermsSQL.GetString(19)
                    End If
                    If myReadermsSQL.IsDBNull(20) = True Then                        'Ort
                        txtOrt.Text = ""
                    Else
                        txtOrt.Text = myReadermsSQL.GetString(20)
                    End If
                    If myReadermsSQL.IsDBNull(21) = True Then                        'Sprache
                        cmbSprache.Text = ""
                    Else
                        ' The combo box receives the language name taken from mSprache, not the
                        ' SpracheId stored in mAdressen.
                        cmbSprache.Text = myReadermsSQL.GetString(21)
                    End If
                    If myReadermsSQL.IsDBNull(22) = True Then                        'Briefanrede1
                        txtBriefanrede1.Text = ""
                    Else
                        txtBriefanrede1.Text = myReadermsSQL.GetString(22)
                    End If
                    If myReadermsSQL.IsDBNull(23) = True Then                        'Briefanrede2
                        txtBriefanrede2.Text = ""
                    Else
                        txtBriefanrede2.Text = myReadermsSQL.GetString(23)
                    End If
                    If myReadermsSQL.IsDBNull(24) = True Then                        'Kurzadresse
                        txtKurzadresse.Text = ""
                    Else
                        txtKurzadresse.Text = myReadermsSQL.GetString(24)
                    End If
                    If myReadermsSQL.IsDBNull(25) = True Then                        'Bemerkung1
                        txtBemerkung1.Text = ""
                    Else
                        txtBemerkung1.Text = myReadermsSQL.GetString(25)
                    End If
                    If myReadermsSQL.IsDBNull(26) = True Then                        'Bemerkung2
                        txtBemerkung2.Text = ""
                    Else
                        txtBemerkung2.Text = myReadermsSQL.GetString(26)
                    End If
                    If myReadermsSQL.IsDBNull(27) = True Then                        'Bemerkung3
                        txtBemerkung3.Text = ""
                    Else
                        txtBemerkung3.Text = myReadermsSQL.GetString(27)
                    End If
                    If myReadermsSQL.IsDBNull(28) = True Then                        'Bemerkung4
                        txtBemerkung4.Text = ""
                    Else
                        txtBemerkung4.Text = myReadermsSQL.GetString(28)
                    End If
                    If myReadermsSQL.IsDBNull(29) = True Then                        'EMail1
                        txtEmail1.Text = ""
                    Else
                        txtEmail1.Text = myReadermsSQL.GetString(29)
                    End If
                    If myReadermsSQL.IsDBNull(30) = True Then                        'EMail2
                        txtEmail2.Text = ""
                    Else
                        txtEmail2.Text = myReadermsSQL.GetString(30)
                    End If
                    If myReadermsSQL.IsDBNull(31) = True Then                        'EMail3
                        txtEmail3.Text = ""
                    Else
                        txtEmail3.Text = myReadermsSQL.GetString(31)
                    End If
                    If myReadermsSQL.IsDBNull(32) = True Then                        'EMail4
                        txtEmail4.Text = ""
                    Else
                        txtEmail4.Text = myReadermsSQL.GetString(32)
                    End If
                    If myReadermsSQL.IsDBNull(33) = True Then                        'Homepage
                        txtHomepage.Text = ""
                    Else
                        txtHomepage.Text = myReadermsSQL.GetString(33)
                    End If
                    If myReadermsSQL.IsDBNull(34) = True Then                        'AdressenGruppen
                        strAdressGruppen = ""
                    Else
                        ' The group string is not shown in a control here; it is held in
                        ' strAdressGruppen and passed to AdressenGruppenLesen at the end of the
                        ' row.
                        strAdressGruppen = myReadermsSQL.GetString(34)
                    End If
                    If myReadermsSQL.IsDBNull(35) = True Then                        'FrauName
                        txtFName.Text = ""
                    Else
                        txtFName.Text = myReadermsSQL.GetString(35)
                    End If
                    If myReadermsSQL.IsDBNull(36) = True Then                        'FrauVorname
                        txtFVorname.Text = ""
                    Else
                        txtFVorname.Text = myReadermsSQL.GetString(36)
                    End If
                    If myReadermsSQL.IsDBNull(37) = True Then                        'FrauGeburtstag
                        dtpFGeburi = dtpLeer
                    Else
                        dtpFGeburi = myReadermsSQL.GetDateTime(37)
                    End If
                    If myReadermsSQL.IsDBNull(38) = True Then                        'FrauVerwenden
                        cbAnschrift.Checked = False
                    Else
                        ' The column is read as text and compared with the number 0 through VB's
                        ' implicit conversion. "0" unchecks the box and any other numeric text,
                        ' such as "1", checks it. Non-numeric text raises a conversion error that
                        ' ends the loop in the Catch.
                        If myReadermsSQL.GetString(38) = 0 Then
                            cbAnschrift.Checked = False
                        Else
                            cbAnschrift.Checked = True
                        End If
                    End If
                    If myReadermsSQL.IsDBNull(39) = True Then                        'FAdressenId, weil wir brauchen Fadressenid+Adressenid
                        txtFAdressId.Text = ""
                    Else
                        ' FAdressenId is read with GetString, so this column must be a text type
                        ' for the load to succeed.
                        txtFAdressId.Text = myReadermsSQL.GetString(39)
                    End If
                    If myReadermsSQL.IsDBNull(40) = True Then                        'AdressenId
                        ' -1 marks a missing AdressenId for the rest of the form.
                        intAdressenId = -1
                    Else
                        intAdressenId = myReadermsSQL.GetInt32(40)
                    End If
                    ' SteuernId only drives bolSteDaten, and only a value above zero sets it.
                    ' NULL, meaning no tax data through the LEFT JOIN, or 0 leaves it False. Once
                    ' set, it stays True for any later rows.
                    If myReadermsSQL.IsDBNull(41) = False Then
                        If myReadermsSQL.GetInt32(41) > 0 Then
                            bolSteDaten = True
                        End If
                    End If
                    If myReadermsSQL.IsDBNull(42) = True Then                        'AHVN
                        umeAHVN.Text = ""
                    Else
                        umeAHVN.Text = myReadermsSQL.GetString(42)
                    End If
                    If myReadermsSQL.IsDBNull(43) = True Then                        'AHVF
                        umeAHVF.Text = ""
                    Else
                        umeAHVF.Text = myReadermsSQL.GetString(43)
                    End If
                    If myReadermsSQL.IsDBNull(44) = True Then                        'AHVFN
                        umeAHVFN.Text = ""
                    Else
                        umeAHVFN.Text = myReadermsSQL.GetString(44)
                    End If
                    If myReadermsSQL.IsDBNull(45) = True Then                        'UID
                        txtUID.Text = ""
                    Else
                        txtUID.Text = myReadermsSQL.GetString(45)
                    End If
                    If myReadermsSQL.IsDBNull(46) = True Then                        'Adresse gesperrt
                        cbAdresseGesperrt.Checked = False
                    Else
                        ' The same numeric comparison as FrauVerwenden: "0" clears the lock check
                        ' box and other numeric text sets it.
                        If myReadermsSQL.GetString(46) = 0 Then
                            cbAdresseGesperrt.Checked = False
                        Else
                            cbAdresseGesperrt.Checked = True
                        End If
                    End If

                    ' The birthdays are applied only after all columns are read. Comparing with
                    ' dtpLeer maps the empty marker back to Nothing, so a NULL Geburtstag leaves
                    ' umeGebDat empty while a stored date is shown unchanged; umeGebDatF follows
                    ' the same rule.
                    If dtpGeburi <> dtpLeer Then
                        umeGebDat.Value = dtpGeburi
                    Else
                        umeGebDat.Value = Nothing
                    End If
                    If dtpFGeburi <> dtpLeer Then
                        umeGebDatF.Value = dtpFGeburi
                    Else
                        umeGebDatF.Value = Nothing
                    End If
                    ' Called once per row, after that row's group string has been read.
                    AdressenGruppenLesen(strAdressGruppen)
                End While
                ' Runs even when no row matched, so strSuchschluesselAlt then takes whatever
                ' strSuchschluessel held before the call. It is skipped when the Catch handles a
                ' read error.
                strSuchschluesselAlt = strSuchschluessel
            Catch ex As System.Exception
                ' Read errors are shown to the user and not rethrown, so the caller continues as
                ' if the load had finished.
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            Finally
                'Verbindung zur Datenbank schliessen
                myReadermsSQL.Close()
                ' Closing the reader and then disposing the connection releases both, whether the
                ' loop ended normally or through the Catch.
                myConnection.Dispose()
            End Try
        End If
        ' Runs for every database setting and also after a handled read error. When a tab other
        ' than the first is selected, bolChange is set back to True and the second status label is
        ' cleared.
        If TabControl1.SelectedIndex > 0 Then
            bolChange = True
            ToolStripStatusLabel2.Text = ""
        End If
        ' For example, a loaded key "MUELLER" gives the title "Adressen bearbeiten - MUELLER".
        ' With no matching row the title shows the previous key.
        Me.Text = "Adressen bearbeiten" & " - " & strSuchschluessel
        ' lbSTE mirrors bolSteDaten, so it is visible only when the query returned a tax-data row
        ' whose SteuernId is above zero.
        If bolSteDaten = True Then
            lbSTE.Visible = True
        Else
            lbSTE.Visible = False
        End If
    End Sub

End Class
