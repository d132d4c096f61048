' Restores and saves the options of the invoice editing form and fills its selection lists. On
' Load, the checkbox flags, the template name and the EZ printer are read from the current user's
' registry. The language, project, invoice-number and template lists are then filled from the
' database and the document folder, and the saved template is selected again. On Closing, the same
' flags and names are written back as 1/0 integers and strings. A change in either project combo
' repopulates the invoice numbers, and PopulateFakNr then refreshes the project label, comment,
' amount, attachments, billing address and EZ split for the newest invoice.
Imports System.IO
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinGrid
Imports GemBox.Document
Imports GemBox.Document.Tables
Imports Infragistics.Win.UltraWinSpellChecker

Partial Public Class frmFakturenBearbeiten
    Inherits System.Windows.Forms.Form

    '************************************************************
    '************************************************************

    Private Sub frmFakturenBearbeiten_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Carries the template name read from the registry down to the template selection at the
        ' end of Load; it stays empty when nothing was read.
        Dim strVorlage As String = ""
        Dim strProduktName As String = "IXRERA"
        ' If the check fails for the IXRERA key, the same check runs for SIEMI2016 and those
        ' values are loaded instead. Closing always writes under IXRERA, so values read from
        ' the older key are saved there on close.
        If funcRegistry("CurrentUser", "FakturenBearbeiten", "mitKommentar", strProduktName) = False Then
            strProduktName = "SIEMI2016"
        End If
        ' This tests whichever key strProduktName names after the fallback; if this check also
        ' fails, the Else branch clears every option.
        If funcRegistry("CurrentUser", "FakturenBearbeiten", "mitKommentar", strProduktName) = True Then
            'Systemregistry für Formularcheckbox
            Dim regSiemi As Microsoft.Win32.RegistryKey
            Dim strPfad As String = "Software\" & strProduktName & "\FakturenBearbeiten"
            regSiemi = Registry.CurrentUser.OpenSubKey(strPfad, True)
            ' From here any runtime error jumps to ExitRegRead, for example a call on regSiemi
            ' when OpenSubKey returned Nothing because the subkey is absent.
            On Error GoTo ExitRegRead
            ' GetValue returns an Object that is compared late-bound with 1; a missing value is
            ' Nothing, which compares as 0, so a box is checked only when its value is stored as
            ' 1.
            If regSiemi.GetValue("mitKommentar") = 1 Then
                cbMitKommentar.Checked = True
            Else
                cbMitKommentar.Checked = False
            End If
            If regSiemi.GetValue("HonorarSpesen") = 1 Then
                cbHonorarSpesen.Checked = True
            Else
                cbHonorarSpesen.Checked = False
            End If
            If regSiemi.GetValue("mitLstProTag") = 1 Then
                cbMitLstProTag.Checked = True
            Else
                cbMitLstProTag.Checked = False
            End If
            If regSiemi.GetValue("MitNichtVerrLst") = 1 Then
                cbMitNichtVerrLst.Checked = True
            Else
                cbMitNichtVerrLst.Checked = False
            End If
            If regSiemi.GetValue("ZuAbAusweisen") = 1 Then
                cbZuAb.Checked = True
            Else
                cbZuAb.Checked = False
            End If
            If regSiemi.GetValue("ohneLst") = 1 Then
                cbOhneLst.Checked = True
            Else
                cbOhneLst.Checked = False
            End If
            If regSiemi.GetValue("EZ") = 1 Then
                cbEZ.Checked = True
            Else
                cbEZ.Checked = False
            End If
            If regSiemi.GetValue("direktDrucken") = 1 Then
                cbDirekt.Checked = True
            Else
                cbDirekt.Checked = False
            End If
            If regSiemi.GetValue("E-Rechnung") = 1 Then
                cbERechnung.Checked = True
            Else
                cbERechnung.Checked = False
            End If
            If regSiemi.GetValue("ohneEZ") = 1 Then
                cbOhneEZ.Checked = True
            Else
                cbOhneEZ.Checked = False
            End If
            ' cbReplace is neither read here nor written on close, so it always starts unchecked.
            cbReplace.Checked = False
            ' Vorlage and DruckerEZ are taken only when present; otherwise strVorlage stays empty
            ' and strDruckerEZ keeps whatever it held before.
            If Not (IsNothing(regSiemi.GetValue("Vorlage"))) Then
                strVorlage = regSiemi.GetValue("Vorlage")
            End If
            If Not (IsNothing(regSiemi.GetValue("DruckerEZ"))) Then
                strDruckerEZ = regSiemi.GetValue("DruckerEZ")
            End If
            regSiemi.Close()
            regSiemi = Nothing
        Else
' This is both the Else branch and the On Error target, so a failed read part-way through still
' leaves every option off and the template and EZ printer blank.
ExitRegRead:
            cbMitKommentar.Checked = False
            cbHonorarSpesen.Checked = False
            cbMitLstProTag.Checked = False
            cbReplace.Checked = False
            cbZuAb.Checked = False
            cbMitNichtVerrLst.Checked = False
            cbOhneLst.Checked = False
            cbEZ.Checked = False
            cbDirekt.Checked = False
            cbERechnung.Checked = False
            cbOhneEZ.Checked = False
            strVorlage = ""
            strDruckerEZ = ""
        End If
        ' Must run before PopulateVorlagen, which builds the template folder path from
        ' gstrHauptPfad.
        gstrHauptPfad = LesenPfadDokumente()
        '------------------------------------------------------------------------------------
        lbEZ.Text = "à " & gLeitWaehrung
        lbEZ99.Text = "letzter Betrag " & gLeitWaehrung
        PopulateInstalledPrintersCombo()
        ' Forced off for one specific firm name, whatever value was saved in the registry.
        If gFirmaName = "SIEMI Branevo AG" Then cbHonorarSpesen.Checked = False
        lbProjekt.Text = gProjektBezeichnungEZ
        lbProjektNr.Text = gProjektBezeichnungEW & "-Nr."
        ' Without active project numbers, the number combo and its label are hidden and the combo
        ' is moved late in the tab order; the blue highlight then goes to the project code label
        ' instead of the number label.
        If Not gProjektNrAktiv Then
            cmbProjekteNummer.TabIndex = 101
            lbProjektNr.Visible = False
            cmbProjekteNummer.Visible = False
            lbProjekt.ForeColor = Color.Blue
        Else
            cmbProjekteNummer.TabIndex = 1
            lbProjektNr.Visible = True
            cmbProjekteNummer.Visible = True
            lbProjektNr.ForeColor = Color.Blue
        End If
        ' PopulateProjekte selects the first project, and the two combos are then reset to -1, so
        ' PopulateFakNr runs before any project is chosen; it filters by project only when
        ' cmbProjekteCode.Text is non-empty.
        PopulateSprache()
        PopulateProjekte()
        cmbProjekteCode.SelectedIndex = -1
        cmbProjekteNummer.SelectedIndex = -1
        PopulateFakNr()
        ' For a preset invoice number, both range fields get it and their Leave handlers are
        ' called directly, so the same follow-up runs as when the user leaves the fields.
        If gFakturenNummer > 0 Then
            uneVonFakNr.Focus()
            uneVonFakNr.Text = gFakturenNummer
            uneBisFakNr.Text = gFakturenNummer
            uneVonFakNr_Leave(sender, e)
            uneBisFakNr_Leave(sender, e)
        End If
        uneAnzahl.Value = 1
        dblBetragEZ = 0
        PopulateVorlagen()
        ' The saved name is compared with each item's DataValue after trimming. If it matches
        ' none, or none was saved, index 0 is taken; because PopulateVorlagen appends the empty
        ' item last, that is the first .ini file when any exist.
        If strVorlage.Trim.Length > 0 Then
            For i As Int16 = 0 To uneVorlage.Items.Count - 1
                If uneVorlage.Items(i).DataValue = strVorlage.Trim Then
                    uneVorlage.SelectedIndex = i
                    Exit For
                End If
            Next
            If uneVorlage.SelectedIndex < 0 Then
                If uneVorlage.Items.Count > 0 Then uneVorlage.SelectedIndex = 0
            End If
        Else
            If uneVorlage.Items.Count > 0 Then uneVorlage.SelectedIndex = 0
        End If
        '------------------------------------------------------------------------------------
    End Sub
    ''' <summary>
    ''' Always writes to the IXRERA key. OpenSubKey does not create a key, so that key must
    ''' already exist when the form closes.
    ''' </summary>
    Private Sub frmFakturenBearbeiten_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim strProduktName As String = "IXRERA"
        Dim regSiemi As Microsoft.Win32.RegistryKey
        ' strProduktName is reused here for the full subkey path.
        strProduktName = "Software\IXRERA\FakturenBearbeiten"
        regSiemi = Registry.CurrentUser.OpenSubKey(strProduktName, True)
        ' Each flag is stored as the integer 1 or 0, which is what the "= 1" tests in Load expect.
        If cbMitKommentar.Checked = True Then
            regSiemi.SetValue("mitKommentar", 1)
        Else
            regSiemi.SetValue("mitKommentar", 0)
        End If
        If cbHonorarSpesen.Checked = True Then
            regSiemi.SetValue("HonorarSpesen", 1)
        Else
            regSiemi.SetValue("HonorarSpesen", 0)
        End If
        If cbMitLstProTag.Checked = True Then
            regSiemi.SetValue("mitLstProTag", 1)
        Else
            regSiemi.SetValue("mitLstProTag", 0)
        End If
        If cbZuAb.Checked = True Then
            regSiemi.SetValue("ZuAbAusweisen", 1)
        Else
            regSiemi.SetValue("ZuAbAusweisen", 0)
        End If
        If cbOhneLst.Checked = True Then
            regSiemi.SetValue("ohneLst", 1)
        Else
            regSiemi.SetValue("ohneLst", 0)
        End If
        If cbMitNichtVerrLst.Checked = True Then
            regSiemi.SetValue("MitNichtVerrLst", 1)
        Else
            regSiemi.SetValue("MitNichtVerrLst", 0)
        End If
        If cbEZ.Checked = True Then
            regSiemi.SetValue("EZ", 1)
        Else
            regSiemi.SetValue("EZ", 0)
        End If
        If cbDirekt.Checked = True Then
            regSiemi.SetValue("direktDrucken", 1)
        Else
            regSiemi.SetValue("direktDrucken", 0)
        End If
        If cbERechnung.Checked = True Then
            regSiemi.SetValue("E-Rechnung", 1)
        Else
            regSiemi.SetValue("E-Rechnung", 0)
        End If
        If cbOhneEZ.Checked = True Then
            regSiemi.SetValue("ohneEZ", 1)
        Else
            regSiemi.SetValue("ohneEZ", 0)
        End If
        ' The template is stored as the trimmed display text; Load compares it with each item's
        ' DataValue.
        regSiemi.SetValue("Vorlage", uneVorlage.Text.Trim)
        ' Written even when empty, so a blank printer overwrites any earlier value.
        regSiemi.SetValue("DruckerEZ", strDruckerEZ)
        regSiemi.Close()
        regSiemi = Nothing
    End Sub
    ''' <summary>
    ''' Binds both project combos to the same data set DsProjekte1, so one index refers to the same
    ''' project in each; only SqlException is caught and shown.
    ''' </summary>
    Private Sub PopulateProjekte()
        Try
            Dim cmdString As String = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            cmdString = cmdString & " FirmaId= " & gFirma
            If SqlConnection1.State = ConnectionState.Closed Then
                SqlConnection1.ConnectionString = myConnectionString
                SqlConnection1.Open()
            End If
            SqlDataAdapter1.SelectCommand.CommandText = cmdString
            SqlDataAdapter1.SelectCommand.Connection = SqlConnection1
            SqlDataAdapter1.SelectCommand.ExecuteReader()
            ' Cleared before Fill so that a repeated call does not append the rows a second time.
            DsProjekte1.Clear()
            SqlDataAdapter1.SelectCommand.Connection.Close()
            ' Fill opens and closes the connection itself when it is closed.
            SqlDataAdapter1.Fill(DsProjekte1)
            cmbProjekteCode.DataSource = DsProjekte1
            cmbProjekteNummer.DataSource = DsProjekte1
            If cmbProjekteCode.Items.Count > 0 Then
                cmbProjekteCode.SelectedIndex = 0
                cmbProjekteNummer.SelectedIndex = 0
            End If
        Catch eSqlError As SqlClient.SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & eSqlError.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
    End Sub
    Private Sub PopulateFakNr()
        ' Each list starts with an empty item at index 0, so index 1 is the highest invoice number
        ' after the descending sort.
        uneVonFakNr.Items.Clear()
        uneVonFakNr.Text = ""
        uneVonFakNr.Items.Add("")
        uneBisFakNr.Items.Clear()
        uneBisFakNr.Text = ""
        uneBisFakNr.Items.Add("")
        Dim strSQL As String
        Dim intProjektId As Integer
        If myDatabase = "MSSQL" Then
            Dim intFakId As Integer
            Dim cnDatabase As New SqlClient.SqlConnection
            Dim cmdDatabase As New SqlClient.SqlCommand
            Dim cmdDatabase2 As New SqlClient.SqlCommand
            Dim drDatabase As SqlClient.SqlDataReader
            ' This first query only finds a ProjekteId: the id of the first row with a non-null id
            ' among the rows sorted by FakturenNummer descending. The project code goes in as a
            ' parameter. With no rows, intProjektId stays 0.
            strSQL = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteNummer, mProjekte.ProjekteId "
            strSQL = strSQL & " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            strSQL = strSQL & " mProjekte.FirmaId=" & gFirma
            If cmbProjekteCode.Text.Trim.Length > 0 Then
                strSQL = strSQL & " AND mProjekte.ProjekteCode = @ProjekteCode"
                cmdDatabase.Parameters.AddWithValue("@ProjekteCode", cmbProjekteCode.Text)
            End If
            strSQL = strSQL & " order by FakturenNummer DESC "
            cnDatabase.ConnectionString = myConnectionString
            cnDatabase.Open()
            Try
                cmdDatabase.Connection = cnDatabase
                cmdDatabase.CommandText = strSQL
                drDatabase = cmdDatabase.ExecuteReader
                Do While drDatabase.Read
                    If Not drDatabase.IsDBNull(2) Then
                        intProjektId = drDatabase.GetInt32(2)
                        Exit Do
                    End If
                Loop
                drDatabase.Close()
            Catch myException As Exception
                MsgBox(myException.Message)
            End Try

            strSQL = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteNummer, mProjekte.ProjekteId "
            strSQL = strSQL & " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            strSQL = strSQL & " mProjekte.FirmaId=" & gFirma
            ' The project filter is added only when a code is chosen. For example, code ABC
            ' resolves to id 17, and the lists become "", 1042, 1039 for that project. Without a
            ' code, all of the firm's invoice numbers are listed.
            If cmbProjekteCode.Text.Trim.Length > 0 Then strSQL = strSQL & " AND mProjekte.ProjekteId = " & intProjektId
            strSQL = strSQL & " order by mRechnung.FakturenNummer DESC "
            Try
                cmdDatabase2.Connection = cnDatabase
                cmdDatabase2.CommandText = strSQL
                drDatabase = cmdDatabase2.ExecuteReader
                Do While drDatabase.Read
                    If Not drDatabase.IsDBNull(0) Then
                        uneVonFakNr.Items.Add(CStr(drDatabase.GetInt32(0)))
                        uneBisFakNr.Items.Add(CStr(drDatabase.GetInt32(0)))
                    End If
                Loop
                drDatabase.Close()
            Catch myException As Exception
                MsgBox(myException.Message)
            End Try
            ' Selects the newest invoice number rather than the empty item.
            If uneVonFakNr.Items.Count > 1 Then
                uneVonFakNr.SelectedIndex = 1
            End If
            If uneBisFakNr.Items.Count > 1 Then
                uneBisFakNr.SelectedIndex = 1
            End If
            ' Without a chosen code, intProjektId is still the project of the firm's highest
            ' invoice, so its code is shown in the label.
            If (intProjektId > 0) Then
                lblProjekt.Text = ProjekteCodeLesenVonId(intProjektId)
                If IsNumeric(uneVonFakNr.Value) Then
                    lblProjektKomm.Text = LesenKommentarZuFakNr(CInt(uneVonFakNr.Value))
                Else
                    lblProjektKomm.Text = ""
                End If
            Else
                lblProjekt.Text = ""
                lblProjektKomm.Text = ""
            End If

            ' The count is at least 1 because of the empty item. When only that item exists, CInt
            ' of the empty text throws and the catch sets intFakId to 0.
            If uneVonFakNr.Items.Count > 0 Then
                Try
                    intFakId = CInt(uneVonFakNr.Text)
                    dblBetragEZ = FakturenBetragLesen(intFakId)
                    AnzeigeAnhang(intFakId)
                Catch eA As Exception
                    intFakId = 0
                End Try
            Else
                intFakId = 0
                dblBetragEZ = 0
            End If
            ' The flag is False only while ReAdresseAktualisieren runs and is set back to True
            ' afterwards, also when intFakId is 0.
            bolReAdrSelChange = False
            ReAdresseAktualisieren(intFakId)
            bolReAdrSelChange = True
            BerechnenAufteilungEZ(dblBetragEZ)
            cnDatabase.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub
    ''' <summary>
    ''' Lists a language when its Status is NULL or the string "0"; GetString(1) expects Status to
    ''' be a text column.
    ''' </summary>
    Private Sub PopulateSprache()
        uneSprache.Items.Clear()
        If myDatabase = "MSSQL" Then
            Dim cnDatabase As New SqlClient.SqlConnection
            Dim cmdDatabase As New SqlClient.SqlCommand
            Dim drDatabase As SqlClient.SqlDataReader
            Dim strSQL As String
            strSQL = "SELECT SpracheName,Status from mSprache"
            cnDatabase.ConnectionString = myConnectionString
            cnDatabase.Open()
            Try
                cmdDatabase.Connection = cnDatabase
                cmdDatabase.CommandText = strSQL
                drDatabase = cmdDatabase.ExecuteReader
                Do While drDatabase.Read
                    If Not drDatabase.IsDBNull(0) Then
                        If Not drDatabase.IsDBNull(1) Then
                            If drDatabase.GetString(1) = "0" Then uneSprache.Items.Add(drDatabase.GetString(0))
                        Else
                            uneSprache.Items.Add(drDatabase.GetString(0))
                        End If
                    End If
                Loop
                drDatabase.Close()
            Catch myException As Exception
                MsgBox(myException.Message)
            End Try
            cnDatabase.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub
    ''' <summary>
    ''' Templates are the .ini files of a Vorlagen folder. That folder is under gstrHauptPfad when
    ''' the expected .DOCX file exists there, and under gPfadAnwendung otherwise. Both paths must
    ''' end with a backslash, for example "D:\Docs\" gives "D:\Docs\Vorlagen\".
    ''' </summary>
    Private Sub PopulateVorlagen()
        uneVorlage.Items.Clear()
        txtOrdner.Text = gstrHauptPfad
        Dim strVorlagenPfad As String = gstrHauptPfad & "Vorlagen\"
        If Not IO.File.Exists(strVorlagenPfad & "SIEMI.DOCX") Then strVorlagenPfad = gPfadAnwendung & "Vorlagen\"
        If IO.Directory.Exists(strVorlagenPfad) Then
            Dim files As String()
            files = Directory.GetFiles(strVorlagenPfad)
            ' When the folder holds no files, GetFiles returns an empty array; UBound is then -1
            ' and the loop does not run.
            For i As Integer = LBound(files) To UBound(files)
                ' The extension is lower-cased first, so ".INI" matches as well; only the file
                ' name is stored, not the full path.
                If LCase(Path.GetExtension(files(i))) = ".ini" Then
                    uneVorlage.Items.Add(Path.GetFileName(files(i)))
                End If
            Next
        End If
        ' Added after the files and also when the folder is missing, so the list always has at
        ' least this empty entry.
        uneVorlage.Items.Add("")
    End Sub
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub cmbProjekteCode_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.SelectionChanged
        ' Reacting only while the combo has focus keeps programmatic changes, such as the resets
        ' to -1 in Load or the index sync below, from repopulating the lists again.
        If cmbProjekteCode.Focused = True Then
            Call setProjekteNummerItem()
            ' Both combos are bound to DsProjekte1, so the same index selects the matching project
            ' number.
            cmbProjekteNummer.SelectedIndex = cmbProjekteCode.SelectedIndex
            PopulateFakNr()
            VonProjektAnzeigen()
            BisProjektAnzeigen()

        End If
    End Sub
    Private Sub cmbProjekteNummer_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.SelectionChanged
        If cmbProjekteNummer.Focused = True Then
            Call setProjekteCodeItem()
            ' PopulateFakNr filters by cmbProjekteCode.Text, so the code combo must be synced by
            ' setProjekteCodeItem before this call.
            PopulateFakNr()
            VonProjektAnzeigen()
            BisProjektAnzeigen()
        End If

    End Sub
End Class
