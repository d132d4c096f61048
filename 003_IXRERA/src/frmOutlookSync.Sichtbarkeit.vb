' Shows or hides the options of a form that moves addresses, contacts, tasks and appointments
' between a SQL Server database and Outlook, depending on which direction and which item type are
' selected. The same file keeps the address-group and project-group list boxes in step with the
' form-level strings strAdressGruppen and strProGru. Each group button turns its list box into a
' 40-character slot string, hands that string to a selection dialog and, on OK, reloads the list
' box from the returned string through a database query. A separate button creates a named
' subfolder under the default Outlook contacts folder unless one with that name already exists.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid
Imports Outlook = Microsoft.Office.Interop.Outlook

Partial Public Class frmOutlookSync
    Inherits System.Windows.Forms.Form

    'sektionsübergreifende Variablen 


#Region "Designer"

#End Region


    ''' <summary>
    ''' Sets every option control for the current radio-button combination. When neither rbImport
    ''' nor rbExport is checked, nothing changes. Under Export, the project-group controls are shown
    ''' and the subfolder caption is set before the item type is checked, so if no item-type radio
    ''' button is checked, only those changes apply and all other controls keep their previous
    ''' visibility.
    ''' </summary>
    Private Sub Sichtbar()


        'Gruppe Optionen Sichtbar oder nicht
        'Import aus Outlook
        If rbImport.Checked = True Then
            ' Import shows only the subfolder picker and the address-group controls. All range,
            ' date, reminder, project-group and new-folder controls are hidden.
            lblUO.Visible = True

            lblUO.Text = "Import von Unterordner"
            cmbSubfolder.Visible = True

            lblvA.Visible = False
            lblba.Visible = False
            cmbVonAdr.Visible = False
            cmbBisAdr.Visible = False

            lblAdrGru.Visible = True
            lbAdressgruppen.Visible = True
            btnAdresse.Visible = True

            lblVonProjekt.Visible = False
            lblBisProjekt.Visible = False
            cmbVonPro.Visible = False
            cmbBisPro.Visible = False

            lblvonpronr.Visible = False
            lblbispronr.Visible = False
            cmbVonProNr.Visible = False
            cmbBisProNr.Visible = False

            lblzeit.Visible = False
            lblbis.Visible = False
            dtpVonDat.Visible = False
            dtpBisDat.Visible = False
            cbErinnerung.Visible = False
            cmbErinnerungsZeit.Visible = False
            uneErrMinuten.Visible = False
            lblErrMinuten.Visible = False

            lblrappjahr.Visible = False
            txtJahr.Visible = False
            lblKurzz.Visible = False
            lblkurzz2.Visible = False
            cmbVonMit.Visible = False
            cmbBisMit.Visible = False
            lblabt.Visible = False
            cmbAbteilung.Visible = False

            GroupBox2.Visible = False
            lblprogru.Visible = False
            lbProjektgruppen.Visible = False
            btnProGru.Visible = False

            btnNeu.Visible = False
            lblOrdner.Visible = False
            txtOrdner.Visible = False
            cbmitGeburi.Visible = False
            cbmitFax.Visible = False
            cbMitGesp.Visible = False


            'Export nach Outlook
        ElseIf rbExport.Checked = True Then
            GroupBox2.Visible = True
            lblprogru.Visible = True
            lbProjektgruppen.Visible = True
            btnProGru.Visible = True
            ' The caption is set here for every export type, even though the distribution-list
            ' branch hides this label again.
            lblUO.Text = "Export in Unterordner"

            ' A distribution list uses the address range and address groups but no target
            ' subfolder.
            If rbVerteilerliste.Checked = True Then
                lblUO.Visible = False
                cmbSubfolder.Visible = False

                lblvA.Visible = True
                lblba.Visible = True
                cmbVonAdr.Visible = True
                cmbBisAdr.Visible = True

                lblAdrGru.Visible = True
                lbAdressgruppen.Visible = True
                btnAdresse.Visible = True

                lblVonProjekt.Visible = False
                lblBisProjekt.Visible = False
                cmbVonPro.Visible = False
                cmbBisPro.Visible = False

                lblvonpronr.Visible = False
                lblbispronr.Visible = False
                cmbVonProNr.Visible = False
                cmbBisProNr.Visible = False

                lblzeit.Visible = False
                lblbis.Visible = False
                dtpVonDat.Visible = False
                dtpBisDat.Visible = False
                cbErinnerung.Visible = False
                cmbErinnerungsZeit.Visible = False
                uneErrMinuten.Visible = False
                lblErrMinuten.Visible = False

                lblrappjahr.Visible = False
                txtJahr.Visible = False
                lblKurzz.Visible = False
                lblkurzz2.Visible = False
                cmbVonMit.Visible = False
                cmbBisMit.Visible = False
                lblabt.Visible = False
                cmbAbteilung.Visible = False

                btnNeu.Visible = False
                lblOrdner.Visible = False
                txtOrdner.Visible = False
                cbmitGeburi.Visible = False
                cbmitFax.Visible = False
                cbMitGesp.Visible = False


            ElseIf rbKontakte.Checked = True Then

                ' Contacts add the subfolder picker, the extra content check boxes and the
                ' new-folder entry (btnNeu, txtOrdner) to the address range and groups.
                lblUO.Visible = True
                cmbSubfolder.Visible = True

                lblvA.Visible = True
                lblba.Visible = True
                cmbVonAdr.Visible = True
                cmbBisAdr.Visible = True

                lblAdrGru.Visible = True
                lbAdressgruppen.Visible = True
                btnAdresse.Visible = True

                lblVonProjekt.Visible = False
                lblBisProjekt.Visible = False
                cmbVonPro.Visible = False
                cmbBisPro.Visible = False

                lblvonpronr.Visible = False
                lblbispronr.Visible = False
                cmbVonProNr.Visible = False
                cmbBisProNr.Visible = False

                lblzeit.Visible = False
                lblbis.Visible = False
                dtpVonDat.Visible = False
                dtpBisDat.Visible = False
                cbErinnerung.Visible = False
                cmbErinnerungsZeit.Visible = False
                uneErrMinuten.Visible = False
                lblErrMinuten.Visible = False

                lblrappjahr.Visible = False
                txtJahr.Visible = False
                lblKurzz.Visible = False
                lblkurzz2.Visible = False
                cmbVonMit.Visible = False
                cmbBisMit.Visible = False
                lblabt.Visible = False
                cmbAbteilung.Visible = False

                cbmitGeburi.Visible = True
                cbmitFax.Visible = True
                cbMitGesp.Visible = True
                btnNeu.Visible = True
                lblOrdner.Visible = True
                txtOrdner.Visible = True


            ElseIf rbAufgaben.Checked = True Then
                ' Tasks swap the address controls for project, project-number, date, year,
                ' employee and department filters. The reminder is given as a time picked from
                ' cmbErinnerungsZeit, so the minute field stays hidden.
                lblUO.Visible = False
                cmbSubfolder.Visible = False

                lblvA.Visible = False
                lblba.Visible = False
                cmbVonAdr.Visible = False
                cmbBisAdr.Visible = False

                lblAdrGru.Visible = False
                lbAdressgruppen.Visible = False
                btnAdresse.Visible = False

                lblVonProjekt.Visible = True
                lblBisProjekt.Visible = True
                cmbVonPro.Visible = True
                cmbBisPro.Visible = True

                lblvonpronr.Visible = True
                lblbispronr.Visible = True
                cmbVonProNr.Visible = True
                cmbBisProNr.Visible = True

                lblzeit.Visible = True
                lblbis.Visible = True
                dtpVonDat.Visible = True
                dtpBisDat.Visible = True
                cbErinnerung.Visible = True
                ' The trailing "um " reads as a lead-in to the time combo box shown next to the
                ' check box.
                cbErinnerung.Text = "mit Erinnerung um "
                cmbErinnerungsZeit.Visible = True

                uneErrMinuten.Visible = False
                lblErrMinuten.Visible = False

                lblrappjahr.Visible = True
                txtJahr.Visible = True
                lblKurzz.Visible = True
                lblkurzz2.Visible = True
                cmbVonMit.Visible = True
                cmbBisMit.Visible = True
                lblabt.Visible = True
                cmbAbteilung.Visible = True

                btnNeu.Visible = False
                lblOrdner.Visible = False
                txtOrdner.Visible = False
                cbmitGeburi.Visible = False
                cbmitFax.Visible = False
                cbMitGesp.Visible = False


                '**************Termine****************
            ElseIf rbTermine.Checked = True Then
                ' Appointments use the same filters as tasks, except that the reminder is given in
                ' minutes (uneErrMinuten) instead of a clock time, so the caption loses its "um".
                lblUO.Visible = False
                cmbSubfolder.Visible = False

                lblvA.Visible = False
                lblba.Visible = False
                cmbVonAdr.Visible = False
                cmbBisAdr.Visible = False

                lblAdrGru.Visible = False
                lbAdressgruppen.Visible = False
                btnAdresse.Visible = False

                lblVonProjekt.Visible = True
                lblBisProjekt.Visible = True
                cmbVonPro.Visible = True
                cmbBisPro.Visible = True

                lblvonpronr.Visible = True
                lblbispronr.Visible = True
                cmbVonProNr.Visible = True
                cmbBisProNr.Visible = True

                lblzeit.Visible = True
                lblbis.Visible = True
                dtpVonDat.Visible = True
                dtpBisDat.Visible = True
                cbErinnerung.Visible = True
                cbErinnerung.Text = "mit Erinnerung"
                cmbErinnerungsZeit.Visible = False

                uneErrMinuten.Visible = True
                lblErrMinuten.Visible = True

                lblrappjahr.Visible = True
                txtJahr.Visible = True
                lblKurzz.Visible = True
                lblkurzz2.Visible = True
                cmbVonMit.Visible = True
                cmbBisMit.Visible = True
                lblabt.Visible = True
                cmbAbteilung.Visible = True

                btnNeu.Visible = False
                lblOrdner.Visible = False
                txtOrdner.Visible = False
                cbmitGeburi.Visible = False
                cbmitFax.Visible = False
                cbMitGesp.Visible = False

            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the start employee's index to the end combo box so the range starts as a single
    ''' entry. This only selects the same person if both combo boxes list their items in the same
    ''' order.
    ''' </summary>
    Private Sub cmbVonMit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
    End Sub

    ''' <summary>
    ''' Enables or disables both reminder inputs together, whether the current item type shows one
    ''' of them or the other. Sichtbar only changes visibility, so the enabled state carries over
    ''' when the user switches between tasks and appointments.
    ''' </summary>
    Private Sub cbErinnerung_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbErinnerung.CheckedChanged
        If cbErinnerung.Checked = True Then
            cmbErinnerungsZeit.Enabled = True
            uneErrMinuten.Enabled = True
        ElseIf cbErinnerung.Checked = False Then
            cmbErinnerungsZeit.Enabled = False
            uneErrMinuten.Enabled = False
        End If
    End Sub

    'Adressgruppen Button Klick
    Private Sub btnAdresse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdresse.Click
        ' AppStarting only covers building the string and creating the dialog. The cursor is reset
        ' before the modal dialog opens.
        Cursor.Current = Cursors.AppStarting

        ' Encodes what the list box currently shows, so the dialog opens with the existing
        ' selection.
        strAdressGruppen = AdressGruppenZuString()

        Dim AdressGruppen As New frmAdressgruppen
        AdressGruppen.strPAdrgru = strAdressGruppen
        AdressGruppen.strPSuchschluessel = ""

        Cursor.Current = Cursors.Default

        ' On cancel, neither strAdressGruppen nor the list box changes. On OK, the list is rebuilt
        ' from the returned slot string.
        If AdressGruppen.ShowDialog(Me) = DialogResult.OK Then
            strAdressGruppen = AdressGruppen.strPAdrgru
            Call AdressenGruppenLesen(strAdressGruppen)
            Call lbAdressgruppen.Refresh()
        End If

        ' The dialog is disposed after it has been read, whatever the user chose.
        AdressGruppen.Dispose()
    End Sub

#Region "Adressen Gruppen"

    ''' <summary>
    ''' Fills lbAdressgruppen with "Code&lt;Tab&gt;Beschreibung" lines for the groups encoded in the
    ''' slot string, using the company gFirma. Only the "MSSQL" setting does anything. For
    ''' "Pervasive" or any other value, the list box is left as it is.
    ''' </summary>
    Private Sub AdressenGruppenLesen(ByVal strAdressGruppen As String)
        '11-17-04 Angepasst  an Design und neu Programmierung neue Var
        Dim strInhalt As String

        If myDatabase = "MSSQL" Then
            Dim con As SqlConnection = New SqlConnection()

            Dim com As SqlCommand = New SqlCommand()
            Dim read As SqlDataReader

            Dim strsuch As String
            strsuch = ""

            ' An empty argument is replaced by the all-dots string, so the check below is always
            ' true and AdressGruppenReturn is called in every case.
            If strAdressGruppen = "" Then
                strAdressGruppen = "........................................"
            End If
            If strAdressGruppen <> "" Then
                strsuch = AdressGruppenReturn(strAdressGruppen.Trim())
            End If

            ' Whatever AdressGruppenReturn produces is put directly into the IN list of the query.
            ' An empty result clears the list box without querying the database.
            If strsuch <> "" Then
                SQLString = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                SQLString &= "FirmaID = " & gFirma & " and Code In (" & strsuch & ") Order By Code"

                con.ConnectionString = myConnectionString
                con.Open()

                Try
                    com.Connection = con
                    com.CommandText = SQLString
                    read = com.ExecuteReader

                    ' The list is cleared only once the reader is open. A failing query leaves the
                    ' old entries in place and only shows the message.
                    lbAdressgruppen.Items.Clear()

                    While read.Read
                        ' Columns 1 and 2 are Code and Beschreibung. The Id in column 0 is
                        ' selected but not used. GetString throws on a NULL value, and that
                        ' exception also lands in the Catch.
                        strInhalt = read.GetString(1)

                        strInhalt &= vbTab
                        strInhalt &= read.GetString(2)

                        lbAdressgruppen.Items.Add(strInhalt)

                    End While
                    read.Close()

                Catch
                    MsgBox("Fehler beim AdressGruppen lesen")
                End Try
                ' Closed after the Try block rather than in a Finally, so this line runs only
                ' because the bare Catch handles every exception.
                con.Close()
            Else
                'hier wird ein string übergeben er ist aber leer, so kann man auch die Gruppen NULL setzen in der ListBox
                lbAdressgruppen.Items.Clear()

            End If
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Builds a 40-slot string with one marker character per list entry. The first two characters
    ''' of an entry are read as the slot number (1 to 40) and the third character is the marker.
    ''' Example: "05A&lt;Tab&gt;…" gives slot 5 and marker "A", so the result is Left(s, 4) &amp;
    ''' "A" &amp; Right(s, 35), which is still 40 characters long. An empty list returns the 40 dots
    ''' unchanged.
    ''' </summary>
    Private Function AdressGruppenZuString() As String
        Dim strAdressGru As String           'enhält die Zeichen der Adressen
        Dim intAdress_temp As Integer        'adressen der Gruppen
        Dim strsuch As String                'suchstring für die Gruppe

        strAdressGru = "........................................"
        strsuch = ""

        Dim intZei As Integer
        For intZei = 0 To lbAdressgruppen.Items.Count - 1
            If Not lbAdressgruppen.Items(intZei) = "" Then

                ' The two-character string is converted to Integer implicitly. Text that is not
                ' numeric raises InvalidCastException.
                intAdress_temp = Strings.Left(lbAdressgruppen.Items(intZei), 2)

                strsuch = Mid(lbAdressgruppen.Items(intZei), 3, 1)
            End If
            ' This runs for every entry, including empty ones. An empty entry writes the previous
            ' entry's marker into the previous slot again.
            strAdressGru = Strings.Left(strAdressGru, intAdress_temp - 1) & strsuch & Strings.Right(strAdressGru, 40 - intAdress_temp)
        Next

        AdressGruppenZuString = strAdressGru
    End Function
#End Region


#Region "Projekt Gruppen"

    ''' <summary>
    ''' Works like the address-group button, for project groups: it encodes lbProjektgruppen into
    ''' strProGru, opens the dialog and, on OK, reloads the list from the returned string.
    ''' </summary>
    Private Sub btnProGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProGru.Click
        Cursor.Current = Cursors.AppStarting

        strProGru = ProjektGruppenZuString()

        Dim ProjektGruppen As New frmProjektGruppen
        ProjektGruppen.strPProGru = strProGru

        Cursor.Current = Cursors.Default

        If ProjektGruppen.ShowDialog(Me) = DialogResult.OK Then
            strProGru = ProjektGruppen.strPProGru
            Call ProjektGruppenLesen(strProGru)
            Call lbProjektgruppen.Refresh()
        End If

        ProjektGruppen.Dispose()
    End Sub

    ''' <summary>
    ''' Builds a caption such as "Projektgruppe(n): Bau / Tief" from the list entries, taking each
    ''' entry from its fifth character onward. For the entry "01A&lt;Tab&gt;Bau", the code takes
    ''' three characters and the tab, and keeps "Bau". An empty list gives an empty string.
    ''' </summary>
    Private Function ProjektGruppenAnzeige() As String
        Dim ipos As Integer
        Dim strRueckgabe As String
        Dim strAnzeige As String

        strRueckgabe = ""
        If lbProjektgruppen.Items.Count > 0 Then
            For ipos = 0 To lbProjektgruppen.Items.Count - 1
                strAnzeige = lbProjektgruppen.Items(ipos)
                If strRueckgabe.Length > 0 Then
                    ' The first entry gets the prefix and each later entry is joined with " / ".
                    ' The length of the result so far decides which of the two applies.
                    strRueckgabe = strRueckgabe & " / " & Mid(strAnzeige, 5, strAnzeige.Length - 4)
                Else
                    strRueckgabe = strRueckgabe & "Projektgruppe(n): " & Mid(strAnzeige, 5, strAnzeige.Length - 4)
                End If
            Next
        End If

        ProjektGruppenAnzeige = strRueckgabe
    End Function

    ''' <summary>
    ''' Does the same as AdressenGruppenLesen, against mProjekteGruppen and lbProjektgruppen. It
    ''' differs in its error handling: only SqlException is caught and shown, while the Finally
    ''' block closes the connection on every path.
    ''' </summary>
    Private Sub ProjektGruppenLesen(ByVal strProjektGruppen As String)
        '11-17-04 Angepasst  an Design und neu Programmierung neue Var
        Dim strInhalt As String

        If myDatabase = "MSSQL" Then
            Dim con As SqlConnection = New SqlConnection()
            Dim com As SqlCommand = New SqlCommand()
            Dim read As SqlDataReader

            Dim strsuch As String
            strsuch = ""

            ' Same normalisation as for address groups: an empty argument becomes the dots string,
            ' so ProjektGruppenReturn is always called.
            If strProjektGruppen = "" Then
                strProjektGruppen = "........................................"
            End If
            If strProjektGruppen <> "" Then
                strsuch = ProjektGruppenReturn(strProjektGruppen.Trim())
            End If

            If strsuch <> "" Then
                SQLString = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
                SQLString &= "FirmaID = " & gFirma & " and Code In (" & strsuch & ") Order By Code"

                con.ConnectionString = myConnectionString
                con.Open()

                Try
                    com.Connection = con
                    com.CommandText = SQLString
                    read = com.ExecuteReader
                    '11-17-04 hinzugefügt 
                    lbProjektgruppen.Items.Clear()

                    While read.Read
                        ' Each entry is "Code<Tab>Beschreibung". ProjektGruppenZuString reads the
                        ' first three characters of the entry and ProjektGruppenAnzeige reads from
                        ' the fifth character onward, so this format has to stay the same.
                        strInhalt = read.GetString(1)

                        strInhalt &= vbTab
                        strInhalt &= read.GetString(2)

                        lbProjektgruppen.Items.Add(strInhalt)
                    End While

                    read.Close()

                Catch ex As SqlException
                    MsgBox(ex.Message)
                Finally
                    ' A non-SQL exception, such as a NULL column seen by GetString, is not caught
                    ' here. It propagates to the caller after the connection has been closed.
                    con.Close()
                End Try
            Else
                lbProjektgruppen.Items.Clear()

            End If
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Uses the same 40-slot encoding as AdressGruppenZuString: the first two characters of each
    ''' entry give the position and the third gives the marker. Example: "12B…" puts "B" at position
    ''' 12.
    ''' </summary>
    Private Function ProjektGruppenZuString() As String
        Dim strProjektGru As String           'enhält die Zeichen der Projekte
        Dim intPro_temp As Integer        'projekte der Gruppen
        Dim strsuch As String                'suchstring für die Gruppe

        strProjektGru = "........................................"
        strsuch = ""

        Dim intZei As Integer
        For intZei = 0 To lbProjektgruppen.Items.Count - 1
            If Not lbProjektgruppen.Items(intZei) = "" Then

                intPro_temp = Strings.Left(lbProjektgruppen.Items(intZei), 2)

                strsuch = Mid(lbProjektgruppen.Items(intZei), 3, 1)
            End If
            ' The string stays 40 characters long because the left part takes pos - 1 characters
            ' and the right part takes 40 - pos characters around the single marker.
            strProjektGru = Strings.Left(strProjektGru, intPro_temp - 1) & strsuch & Strings.Right(strProjektGru, 40 - intPro_temp)
        Next

        Return strProjektGru
    End Function

#End Region

#Region "Supressed"

    ''' <summary>
    ''' Creates a contacts subfolder named in txtOrdner through late-bound Outlook automation. A
    ''' blank name stops with an error message before Outlook is touched.
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        Dim myoutlookns As Object
        Dim myoutlookfolders As Object
        Dim myoutlookitems As Object

        Dim inti As Integer
        Dim intj As Integer


        If txtOrdner.Text.Trim = "" Then
            MsgBox("Bitte Ordnername eingeben!", MsgBoxStyle.Critical, "SIEMI Fehler")
            Exit Sub
        End If
        ' CreateObject starts or attaches to Outlook and binds at run time. The interop enum is
        ' only used here for the constant that selects the default contacts folder.
        myoutlookns = CreateObject("Outlook.Application").GetNamespace("MAPI")
        myoutlookfolders = myoutlookns.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)

        ' Outlook collections start at 1. Count is turned into a string and back into an Integer
        ' implicitly for the loop bound. If there are no subfolders, the loop does not run at all.
        For inti = 1 To myoutlookfolders.Folders.Count.ToString
            myoutlookitems = myoutlookfolders.Folders.Item(inti)
            ' Folder names are compared trimmed and without regard to case, so "Kunden " matches
            ' an existing "kunden".
            If myoutlookitems.Name.ToUpper.Trim = txtOrdner.Text.ToUpper.Trim Then
                MsgBox("Ordner " & txtOrdner.Text.Trim & " bereits vorhanden!", MsgBoxStyle.Critical, "SIEMI Fehler")
                ' When the folder already exists, the matching entry in the subfolder combo box is
                ' selected instead, by comparing each item's DataValue the same way. The method
                ' returns whether or not a match is found.
                For intj = 0 To cmbSubfolder.Items.Count - 1
                    If CStr(cmbSubfolder.Items(intj).DataValue).ToUpper.Trim = txtOrdner.Text.ToUpper.Trim Then
                        cmbSubfolder.SelectedIndex = intj
                        Exit Sub
                    End If
                Next

                Exit Sub
            End If
            ' The result of GetNext is discarded. The loop reads each folder by its index.
            myoutlookfolders.Folders.GetNext()
        Next
        ' The folder is created with the text as typed, untrimmed, even though the duplicate check
        ' used the trimmed value.
        myoutlookfolders.Folders.Add(txtOrdner.Text)

        ' UnterOrdner is called after the new folder exists. The text box is then emptied and the
        ' MAPI session is logged off.
        Call UnterOrdner()

        txtOrdner.Text = ""

        myoutlookns.Logoff()
        myoutlookns = Nothing
    End Sub
#End Region


End Class
