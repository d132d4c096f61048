' Lets the user pick a range of Kurzzeichen values, up to five Abteilung names and a few options,
' then loads matching rows from SQL Server and passes them to frmAusStaMitRpt. On load it fills
' the printer list, restores the list type and Gesperrt choice from the current user's registry,
' and then fills the combos. On close it writes those choices back to the same key. The OK handler
' builds one FROM/WHERE part and uses it twice: once to count distinct Kurzzeichen and once to
' fill the DataSet, so the count and the data always use the same filter. Globals such as gFirma,
' myConnectionString, myDatabase and gDruckerSIEMI are shared state that these methods read and
' write.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports Infragistics
Imports Infragistics.Win.Misc

Public Class frmAusStaMit
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Scratch query text shared by PopulateMitarbeiter and PopulateAbteilungen; each overwrites it
    ''' before use, and btnOK_Click builds its SQL in locals instead.
    ''' </summary>
    Dim SqlString As String
	''' <summary>
	''' Fills the printers first, restores options only when funcRegistry returns True, then fills
	''' the combos, so the registry step never depends on the lists being loaded.
	''' </summary>
	Private Sub frmAusStaMit_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        PopulateInstalledPrintersCombo()

        If funcRegistry("CurrentUser", "AuswertungenStammdatenMitarbeiter", "Liste", "IXRERA") Then

            Dim regkey, newkey As RegistryKey
            Dim intListe As Short
            Dim intGesperrt As Short

            ' The key is opened writable, but On Error is set only after this line, so only the
            ' reads and conversions below fall through to ErrHandler.
            regkey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenStammdatenMitarbeiter", True)
            On Error GoTo ErrHandler

            ' A missing value comes back as Nothing and CShort turns it into 0, which matches no
            ' Case and leaves the radio buttons as designed; a non-numeric value raises an error
            ' and jumps to ErrHandler.
            intListe = CShort(regkey.GetValue("Liste"))

            ' Mirrors frmAusStaMit_Closing: 1 means rbUeber, 2 means rbDetail.
            Select Case intListe
                Case 1
                    Me.rbUeber.Checked = True
                Case 2
                    Me.rbDetail.Checked = True
            End Select

            intGesperrt = CShort(regkey.GetValue("Gesperrt"))

            ' Only a stored 1 checks the box; 0, a missing value or any other number leaves it
            ' unchecked.
            If intGesperrt = 1 Then
                Me.cbGesperrt.Checked = True
            Else
                Me.cbGesperrt.Checked = False
            End If

            newkey = Nothing
            ' Jumps past the defaults so that values read successfully are not overwritten.
            GoTo EventExitSub

' Any error while reading or converting resets both controls to the defaults, rbUeber and
' unchecked.
ErrHandler:
            Me.rbUeber.Checked = True
            Me.cbGesperrt.Checked = False
EventExitSub:
            ' Both paths reach this label, so the key is closed after either a success or an
            ' error.
            If Not regkey Is Nothing Then regkey.Close()

        End If

        PopulateMitarbeiter()
        PopulateAbteilungen()

        ' Focus goes to the lower range bound, the first choice the user usually changes.
        Me.cmbVonMit.Focus()

	End Sub

    ''' <summary>
    ''' Saves the options for the next load. For example, rbDetail and cbGesperrt both checked store
    ''' Liste=2 and Gesperrt=1, and Load then restores them. If neither radio is checked, intRadio
    ''' stays 0, and Load ignores that value.
    ''' </summary>
    Private Sub frmAusStaMit_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim regkey As RegistryKey
        Dim intRadio As Integer

        If Me.rbUeber.Checked = True Then
            intRadio = 1
        ElseIf Me.rbDetail.Checked = True Then
            intRadio = 2
        End If

        ' Relies on the key already existing, because OpenSubKey does not create it and the
        ' SetValue calls below need a non-Nothing key.
        regkey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenStammdatenMitarbeiter", True)
        regkey.SetValue("Liste", intRadio)

        If Me.cbGesperrt.Checked = True Then
            regkey.SetValue("Gesperrt", 1)
        Else
            regkey.SetValue("Gesperrt", 0)
        End If

        regkey.Close()
        regkey = Nothing

    End Sub


    ''' <summary>
    ''' Fills cmbVonMit and cmbBisMit with the same sorted Kurzzeichen list for gFirma. When
    ''' gEigeneDaten is True, only the entry equal to gKurzz is kept. Only the MSSQL branch loads
    ''' anything.
    ''' </summary>
    Private Sub PopulateMitarbeiter()

        If myDatabase = "MSSQL" Then

            Dim myPervasiveConnection As New SqlConnection()
            Dim myPervasiveCommand As New SqlCommand()
            Dim myPervasiveReader As SqlDataReader

            SqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma

            SqlString = SqlString & " ORDER BY Kurzzeichen"

            myPervasiveConnection.ConnectionString = myConnectionString
            ' Open is outside the Try, so a connection failure is not caught here and goes back to
            ' the caller.
            myPervasiveConnection.Open()

            Try

                myPervasiveCommand.Connection = myPervasiveConnection
                myPervasiveCommand.CommandText = SqlString

                myPervasiveReader = myPervasiveCommand.ExecuteReader()

                ' Both lists are cleared first so that a repeated call does not add duplicates.
                Me.cmbVonMit.Items.Clear()
                Me.cmbBisMit.Items.Clear()

                Do While myPervasiveReader.Read()

                    If gEigeneDaten = True Then

                        ' The comparison uses the trimmed value, but the untrimmed string is what
                        ' gets added to the combos.
                        If myPervasiveReader.GetString(0).Trim = gKurzz Then
                            Me.cmbVonMit.Items.Add(myPervasiveReader.GetString(0))
                            Me.cmbBisMit.Items.Add(myPervasiveReader.GetString(0))
                        End If

                    Else
                        Me.cmbVonMit.Items.Add(myPervasiveReader.GetString(0))
                        Me.cmbBisMit.Items.Add(myPervasiveReader.GetString(0))
                    End If

                Loop
                myPervasiveReader.Close()
            Catch myException As Exception
                MsgBox(myException.Message)
            End Try

            ' Reached after both success and a caught error, because the Catch only shows the
            ' message.
            myPervasiveConnection.Close()

        ElseIf myDatabase = "Pervasive" Then
        End If

        ' The default range runs from the first to the last entry, so nothing is excluded. With
        ' items A, B, C, Von is A (index 0) and Bis is C (index 2). btnOK_Click compares against
        ' exactly these indexes to decide whether the selection was narrowed.
        Me.cmbVonMit.SelectedIndex = 0
        Me.cmbBisMit.SelectedIndex = Me.cmbBisMit.Items.Count - 1

    End Sub

    ''' <summary>
    ''' Fills the five Abteilung combos with "Alle" followed by the sorted AbteilungName values of
    ''' gFirma, then selects "Alle" in each. Only cmbAbteilung is cleared before filling; the other
    ''' four are only added to.
    ''' </summary>
    Private Sub PopulateAbteilungen()

        If myDatabase = "MSSQL" Then

            Dim myPervasiveConnection As New SqlConnection()
            Dim myPervasiveCommand As New SqlCommand()
            Dim myPervasiveReader As SqlDataReader

            SqlString = "SELECT AbteilungName from mAbteilung where FirmaId = " & gFirma & " Order BY AbteilungName"

            myPervasiveConnection.ConnectionString = myConnectionString
            myPervasiveConnection.Open()

            Try

                myPervasiveCommand.Connection = myPervasiveConnection
                myPervasiveCommand.CommandText = SqlString

                myPervasiveReader = myPervasiveCommand.ExecuteReader()

                Me.cmbAbteilung.Items.Clear()
                ' "Alle" at index 0 is the value that btnOK_Click treats as no filter, and the
                ' Leave handlers fall back to index 0.
                Me.cmbAbteilung.Items.Add("Alle")
                Me.cmbAbteilung2.Items.Add("Alle")
                Me.cmbAbteilung3.Items.Add("Alle")

                Me.cmbAbteilung4.Items.Add("Alle")
                Me.cmbAbteilung5.Items.Add("Alle")

                Do While myPervasiveReader.Read()

                    ' NULL names are skipped because GetString cannot read a DBNull.
                    If Not myPervasiveReader.IsDBNull(0) Then

                        Me.cmbAbteilung.Items.Add(myPervasiveReader.GetString(0))
                        Me.cmbAbteilung2.Items.Add(myPervasiveReader.GetString(0))
                        Me.cmbAbteilung3.Items.Add(myPervasiveReader.GetString(0))

                        Me.cmbAbteilung4.Items.Add(myPervasiveReader.GetString(0))
                        Me.cmbAbteilung5.Items.Add(myPervasiveReader.GetString(0))

                    End If

                Loop
                myPervasiveReader.Close()
            Catch myException As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & myException.Message)
            End Try

            myPervasiveConnection.Close()

            ' Index 0 ("Alle") is selected in all five combos after the connection is closed, and
            ' only in the MSSQL branch.
            Me.cmbAbteilung.SelectedIndex = 0
            Me.cmbAbteilung2.SelectedIndex = 0
            Me.cmbAbteilung3.SelectedIndex = 0

            Me.cmbAbteilung4.SelectedIndex = 0
            Me.cmbAbteilung5.SelectedIndex = 0

        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub

    Private Sub btnQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnQuit.Click
        ' Closing the form raises Closing, which saves the options to the registry.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Collects the filters and the selection text, counts the matching Kurzzeichen, fills
    ''' "MitDrucken", chooses a report file and hands everything to frmAusStaMitRpt, which either
    ''' prints directly or is also shown.
    ''' </summary>
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click

        Cursor.Current = Cursors.AppStarting

        Dim strZeile1 As String = ""
        Dim strZeile2, strSQL_Mit, strFromWhere As String
        Dim strKriterien As String

        Dim daMitarbeiter As New SqlDataAdapter
        Dim dsMitarbeiter As New DataSet
        Dim cmdMitarbeiter As SqlCommand
        Dim cnMitarbeiter As New SqlConnection

        Dim RptName As String
        Dim frmAusStaMitRptObject As frmAusStaMitRpt
        Dim AnzahlMitarbeiter As String

        strKriterien = ""

        cnMitarbeiter.ConnectionString = myConnectionString
        cnMitarbeiter.Open()

        Dim intAbteilungId, intAbteilungId2, intAbteilungId3 As Integer
        Dim intAbteilungId4, intAbteilungId5 As Integer

        ' The same pattern repeats for all five combos: a value other than "Alle" is looked up
        ' through AbteilungIdLesen and its text is added to strKriterien, separated by commas;
        ' "Alle" gives id 0.
        If Me.cmbAbteilung.Text.Trim <> "Alle" Then
            intAbteilungId = AbteilungIdLesen(Me.cmbAbteilung.Text.Trim)
            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", " & Me.cmbAbteilung.Text
            Else
                strKriterien = Me.cmbAbteilung.Text
            End If
        Else
            intAbteilungId = 0
        End If

        If Me.cmbAbteilung2.Text.Trim <> "Alle" Then
            intAbteilungId2 = AbteilungIdLesen(Me.cmbAbteilung2.Text.Trim)
            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", " & Me.cmbAbteilung2.Text
            Else
                strKriterien = Me.cmbAbteilung2.Text
            End If
        Else
            intAbteilungId2 = 0
        End If

        If Me.cmbAbteilung3.Text.Trim <> "Alle" Then
            intAbteilungId3 = AbteilungIdLesen(Me.cmbAbteilung3.Text.Trim)
            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", " & Me.cmbAbteilung3.Text
            Else
                strKriterien = Me.cmbAbteilung3.Text
            End If
        Else
            intAbteilungId3 = 0
        End If

        If Me.cmbAbteilung4.Text.Trim <> "Alle" Then
            intAbteilungId4 = AbteilungIdLesen(Me.cmbAbteilung4.Text.Trim)
            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", " & Me.cmbAbteilung4.Text
            Else
                strKriterien = Me.cmbAbteilung4.Text
            End If
        Else
            intAbteilungId4 = 0
        End If

        If Me.cmbAbteilung5.Text.Trim <> "Alle" Then
            intAbteilungId5 = AbteilungIdLesen(Me.cmbAbteilung5.Text.Trim)
            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", " & Me.cmbAbteilung5.Text
            Else
                strKriterien = Me.cmbAbteilung5.Text
            End If
        Else
            intAbteilungId5 = 0
        End If

        ' Adds the heading only if at least one Abteilung was chosen.
        If strKriterien.Length > 0 Then
            strKriterien = "Auswahl: Abteilung(en): " & strKriterien
        End If

        If Me.cmbAbteilung.Text <> "Alle" Or Me.cmbAbteilung2.Text <> "Alle" Or Me.cmbAbteilung3.Text <> "Alle" Or Me.cmbAbteilung4.Text <> "Alle" Or Me.cmbAbteilung5.Text <> "Alle" Then
            ' This text starts right after "m.AbteilungId = " and carries the closing parenthesis;
            ' the opening part is added where strSQL2 is built. Example: id 7 in the first combo
            ' and "Alle" elsewhere gives " AND (m.AbteilungId = 7 or m.AbteilungId = 0 or
            ' m.AbteilungId = 0 or m.AbteilungId = 0 or m.AbteilungId = 0 )".
            strFromWhere = intAbteilungId & " or m.AbteilungId = " & intAbteilungId2 & " or m.AbteilungId = " & intAbteilungId3 & " or m.AbteilungId = " & intAbteilungId4 & " or m.AbteilungId = " & intAbteilungId5 & " )"
        Else
            strFromWhere = ""
        End If

        ' Only changes the text of the criteria; the SQL always applies @VonMit and @BisMit,
        ' whether or not the range was narrowed.
        If Me.cmbVonMit.SelectedIndex <> 0 Or Me.cmbBisMit.SelectedIndex <> Me.cmbBisMit.Items.Count - 1 Then
            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", Mitarbeiterauswahl eingeschränkt"
            Else
                strKriterien = "Auswahl: Mitarbeiterauswahl eingeschränkt"
            End If
        End If

        ' Column list for the report data; it is joined with strSQL2 later so that it shares the
        ' filter with the count query.
        strSQL_Mit = "SELECT m.Kurzzeichen,m.Funktion,m.Status,sz.Anstellung,m.Bemerkungen1,m.Bemerkungen2,m.Bemerkungen3,m.Bemerkungen4,m.Status,"
        strSQL_Mit = strSQL_Mit & " m.Stundenansatz1,m.Stundenansatz2,m.Stundenansatz3,m.Stundenansatz4,m.Stundenansatz5,m.Stundenansatz6,m.Stundenansatz7,m.Stundenansatz8,sz.Ferien,sz.FerienVJ,sz.Vorjahr,sz.Frei1,sz.Frei2,"
        strSQL_Mit = strSQL_Mit & " a.Suchschluessel,a.Strasse,a.PLZ,a.Ort,a.Geburtstag,a.AHV,a.AdressenGruppen,"
        strSQL_Mit = strSQL_Mit & " s.SpracheName,mSollZeit.SollZeitCode,f1.AbteilungName,sz.GJahr "

        Dim strSQL_Anz As String
        Dim strSQL1 As String
        Dim strSQL2 As String
        ' DISTINCT is needed because the join to mMitarbeiterSollIst can return one row per GJahr
        ' for the same Kurzzeichen, and the count must be per Kurzzeichen.
        strSQL1 = "SELECT distinct(m.Kurzzeichen) "
        ' The parenthesis opened here around the join chain is closed at the end of the mSollZeit
        ' join; vbTab only separates the clauses.
        strSQL2 = " FROM (mMitarbeiter m inner join mAdressen a on m.AdressenId = a.AdressenId "
        strSQL2 = strSQL2 & " INNER JOIN mSprache s on a.SpracheId = s.SpracheId" & vbTab
        strSQL2 = strSQL2 & " LEFT OUTER JOIN mAbteilung f1 ON f1.AbteilungId = m.AbteilungId" & vbTab
        strSQL2 = strSQL2 & " LEFT OUTER JOIN mMitarbeiterSollIst sz ON sz.MitarbeiterId = m.MitarbeiterId "
        strSQL2 = strSQL2 & " LEFT OUTER JOIN mSollZeit ON sz.SollZeitId = mSollZeit.SollZeitId)"

        strSQL2 = strSQL2 & " WHERE m.FirmaID = " & gFirma
        ' Both bounds are inclusive. They are bound as parameters on both commands, the count
        ' command and cmdMitarbeiter.
        strSQL2 = strSQL2 & " AND ((m.Kurzzeichen >= @VonMit) AND (m.Kurzzeichen <= @BisMit)) "
        If strFromWhere <> "" Then strSQL2 = strSQL2 & " AND (m.AbteilungId = " & strFromWhere

        ' Checked adds the m.Status = 0 filter. Either branch adds a marker, so strKriterien is
        ' never empty after this block.
        If Me.cbGesperrt.Checked = True Then
            strSQL2 = strSQL2 & " and m.Status = 0"
            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", ohne gesperrte Mitarbeiter"
            Else
                strKriterien = "Auswahl: ohne gesperrte Mitarbeiter"
            End If
        Else
            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", inkl. gesperrte Mitarbeiter"
            Else
                strKriterien = "Auswahl: inkl. gesperrte Mitarbeiter"
            End If
        End If

        ' Sorting by GJahr descending inside each Kurzzeichen puts the newest year first for each
        ' one.
        strSQL_Mit = strSQL_Mit & strSQL2 & " ORDER BY m.Kurzzeichen, sz.GJahr Desc"
        strSQL_Anz = strSQL1 & strSQL2 & " ORDER BY m.Kurzzeichen Desc"

        ' The count runs on its own connection with the same two bound values, before the main
        ' fill uses cnMitarbeiter.
        AnzahlMitarbeiter = AnzahlMitarbeiterLesen(strSQL_Anz, Me.cmbVonMit.Text, Me.cmbBisMit.Text)

        cmdMitarbeiter = New SqlClient.SqlCommand
        cmdMitarbeiter.CommandText = strSQL_Mit
        cmdMitarbeiter.Connection = cnMitarbeiter
        cmdMitarbeiter.CommandType = CommandType.Text
        cmdMitarbeiter.Parameters.AddWithValue("@VonMit", Me.cmbVonMit.Text)
        cmdMitarbeiter.Parameters.AddWithValue("@BisMit", Me.cmbBisMit.Text)

        Try
            daMitarbeiter.SelectCommand = cmdMitarbeiter
            ' Fill uses the open cnMitarbeiter and creates the table "MitDrucken", which the
            ' Tables(0) check below reads.
            daMitarbeiter.Fill(dsMitarbeiter, "MitDrucken")
        Catch myException As Exception
            MsgBox("Fehler beim Einlesen der Mitarbeiter :" & myException.Message)
            ' On error the connection is closed and the handler ends before any report is chosen.
            cnMitarbeiter.Close()
            Exit Sub
        End Try

        cnMitarbeiter.Close()

        ' strZeile1 is still empty at this point, so the first header line is just gFirmaName.
        strZeile1 = gFirmaName & strZeile1
        strZeile2 = ""
        RptName = ""

        ' rbUeber selects MitDrucken1.rpt and rbDetail selects MitDrucken2.rpt, both through
        ' GetAuswertung; the second header line takes the radio button's caption.
        If rbUeber.Checked = True Then
            RptName = GetAuswertung("MitDrucken1.rpt")
            strZeile2 = "Auswertungen-Stammdaten-Mitarbeiter-" & rbUeber.Text
        ElseIf rbDetail.Checked = True Then
            RptName = GetAuswertung("MitDrucken2.rpt")
            strZeile2 = "Auswertungen-Stammdaten-Mitarbeiter-" & rbDetail.Text
        End If

        ' An empty result ends the handler with a message, so no report form is created.
        If dsMitarbeiter.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If

        ' Everything the report needs is passed through public members of frmAusStaMitRpt,
        ' including all five Abteilung texts as the user sees them.
        frmAusStaMitRptObject = New frmAusStaMitRpt
        frmAusStaMitRptObject.Text = "Auswertung: " & RptName
        frmAusStaMitRptObject.DsAuswertung = dsMitarbeiter
        frmAusStaMitRptObject.strBericht = RptName
        frmAusStaMitRptObject.strZeile1 = strZeile1
        frmAusStaMitRptObject.strZeile2 = strZeile2
        frmAusStaMitRptObject.strKriterien = strKriterien
        frmAusStaMitRptObject.strAnzahlMitarbeiter = AnzahlMitarbeiter
        frmAusStaMitRptObject.Abteilung = Me.cmbAbteilung.Text
        frmAusStaMitRptObject.Abt2 = Me.cmbAbteilung2.Text
        frmAusStaMitRptObject.Abt3 = Me.cmbAbteilung3.Text

        frmAusStaMitRptObject.Abt4 = Me.cmbAbteilung4.Text
        frmAusStaMitRptObject.Abt5 = Me.cmbAbteilung5.Text

        ' bolDirekt is set before Drucken in both branches; only the non-direct branch resets the
        ' cursor and also shows the form.
        If Me.cbDirekt.Checked = True Then
            frmAusStaMitRptObject.bolDirekt = True
            frmAusStaMitRptObject.Drucken()
        Else
            frmAusStaMitRptObject.bolDirekt = False
            frmAusStaMitRptObject.Drucken()
            Cursor.Current = Cursors.Default
            frmAusStaMitRptObject.Show()
        End If

        ' The adapter and command are released once the form has its own reference to
        ' dsMitarbeiter.
        daMitarbeiter.Dispose()
        cmdMitarbeiter.Dispose()
        cnMitarbeiter.Close()

    End Sub

    ''' <summary>
    ''' Lists every installed printer and selects the one named in gDruckerSIEMI. If that name is
    ''' empty or not installed, it is reset to the default printer of a new PrintDocument and
    ''' searched for again. If there is still no match, the first printer is selected.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()

        Dim PrinterName As String
        Dim i As Integer
        Dim prtdoc As New System.Drawing.Printing.PrintDocument

        If gDruckerSIEMI = "" Then
            ' A new PrintDocument's PrinterSettings start out pointing at the system default
            ' printer.
            gDruckerSIEMI = prtdoc.PrinterSettings.PrinterName
        End If

        For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            PrinterName = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
            Me.ComboInstalledPrinters.Items.Add(PrinterName)
            'If printer name is the default, let it be the selected item
            If PrinterName = gDruckerSIEMI Then Me.ComboInstalledPrinters.SelectedIndex = i
        Next

        If Me.ComboInstalledPrinters.SelectedIndex < 0 Then
            gDruckerSIEMI = prtdoc.PrinterSettings.PrinterName
            ' The second pass only searches the list already built; it adds nothing.
            For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
                PrinterName = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
                'If printer name is the default, let it be the selected item
                If PrinterName = gDruckerSIEMI Then Me.ComboInstalledPrinters.SelectedIndex = i
            Next
            If Me.ComboInstalledPrinters.SelectedIndex < 0 Then
                Me.ComboInstalledPrinters.SelectedIndex = 0
            End If
        End If

    End Sub

    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        ' Keeps gDruckerSIEMI equal to the printer currently shown on every selection change.
        gDruckerSIEMI = Me.ComboInstalledPrinters.Text.Trim
    End Sub

    ''' <summary>
    ''' A blank entry falls back to "Alle". Text that matches no item shows a message and returns
    ''' focus. Otherwise the text is reset to the selected item's DisplayText, so the later
    ''' comparisons with "Alle" and the AbteilungIdLesen lookup see the exact list value.
    ''' </summary>
    Private Sub cmbAbteilung_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAbteilung.Leave
        If Me.cmbAbteilung.Text.Trim = "" Then
            Me.cmbAbteilung.SelectedIndex = 0
        Else
            If Me.cmbAbteilung.SelectedIndex < 0 Then
                MsgBox("Abteilung nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                Me.cmbAbteilung.Focus()
            Else
                Me.cmbAbteilung.Text = Me.cmbAbteilung.Items(Me.cmbAbteilung.SelectedIndex).DisplayText
                Me.cmbAbteilung.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as cmbAbteilung_Leave, with a message naming combo 2.
    ''' </summary>
    Private Sub cmbAbteilung2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAbteilung2.Leave
        If Me.cmbAbteilung2.Text.Trim = "" Then
            Me.cmbAbteilung2.SelectedIndex = 0
        Else
            If Me.cmbAbteilung2.SelectedIndex < 0 Then
                MsgBox("Abteilung 2 nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                Me.cmbAbteilung2.Focus()
            Else
                Me.cmbAbteilung2.Text = Me.cmbAbteilung2.Items(Me.cmbAbteilung2.SelectedIndex).DisplayText
                Me.cmbAbteilung2.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as cmbAbteilung_Leave, with a message naming combo 3.
    ''' </summary>
    Private Sub cmbAbteilung3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAbteilung3.Leave
        If Me.cmbAbteilung3.Text.Trim = "" Then
            Me.cmbAbteilung3.SelectedIndex = 0
        Else
            If Me.cmbAbteilung3.SelectedIndex < 0 Then
                MsgBox("Abteilung 3 nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                Me.cmbAbteilung3.Focus()
            Else
                Me.cmbAbteilung3.Text = Me.cmbAbteilung3.Items(Me.cmbAbteilung3.SelectedIndex).DisplayText
                Me.cmbAbteilung3.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as cmbAbteilung_Leave, with a message naming combo 4.
    ''' </summary>
    Private Sub cmbAbteilung4_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAbteilung4.Leave
        If Me.cmbAbteilung4.Text.Trim = "" Then
            Me.cmbAbteilung4.SelectedIndex = 0
        Else
            If Me.cmbAbteilung4.SelectedIndex < 0 Then
                MsgBox("Abteilung 4 nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                Me.cmbAbteilung4.Focus()
            Else
                Me.cmbAbteilung4.Text = Me.cmbAbteilung4.Items(Me.cmbAbteilung4.SelectedIndex).DisplayText
                Me.cmbAbteilung4.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as cmbAbteilung_Leave, with a message naming combo 5.
    ''' </summary>
    Private Sub cmbAbteilung5_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAbteilung5.Leave
        If Me.cmbAbteilung5.Text.Trim = "" Then
            Me.cmbAbteilung5.SelectedIndex = 0
        Else
            If Me.cmbAbteilung5.SelectedIndex < 0 Then
                MsgBox("Abteilung 5 nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                Me.cmbAbteilung5.Focus()
            Else
                Me.cmbAbteilung5.Text = Me.cmbAbteilung5.Items(Me.cmbAbteilung5.SelectedIndex).DisplayText
                Me.cmbAbteilung5.Refresh()
            End If
        End If
    End Sub

    Private Sub cmbVonMit_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVonMit.Leave
        If Me.cmbVonMit.Text = "" Then
            If Me.cmbVonMit.Items.Count > 0 Then
                MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                Me.cmbVonMit.SelectedIndex = 0
            End If
        Else
            If Me.cmbVonMit.SelectedIndex < 0 Then
                MsgBox("Von Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
            Else
                Me.cmbVonMit.Text = Me.cmbVonMit.Items(Me.cmbVonMit.SelectedIndex).DisplayText
                Me.cmbVonMit.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A blank entry takes cmbVonMit's index, which collapses the range to one entry; for example,
    ''' Von at index 3 makes Bis index 3 as well.
    ''' </summary>
    Private Sub cmbBisMit_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBisMit.Leave
        If Me.cmbBisMit.Text = "" Then
            If Me.cmbBisMit.Items.Count > 0 Then
                MsgBox("Bitte bis Mitarbeiter wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                Me.cmbBisMit.SelectedIndex = Me.cmbVonMit.SelectedIndex
            End If
        Else
            If Me.cmbBisMit.SelectedIndex < 0 Then
                MsgBox("Bis Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
            Else
                Me.cmbBisMit.Text = Me.cmbBisMit.Items(Me.cmbBisMit.SelectedIndex).DisplayText
                Me.cmbBisMit.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A blank entry rebuilds the list from gDruckerSIEMI. The value is saved and restored around
    ''' Clear because clearing may raise SelectionChanged, whose handler writes the combo's text
    ''' into gDruckerSIEMI.
    ''' </summary>
    Private Sub ComboInstalledPrinters_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.Leave
        If Me.ComboInstalledPrinters.Text.Trim.Length = 0 Then
            Dim strDrucker As String = gDruckerSIEMI
            Me.ComboInstalledPrinters.Items.Clear()
            gDruckerSIEMI = strDrucker
            PopulateInstalledPrintersCombo()
            Exit Sub
        End If
        If Me.ComboInstalledPrinters.SelectedIndex < 0 Then
            If Me.ComboInstalledPrinters.Items.Count >= 0 Then
                MsgBox("Drucker nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                Beep()
                Me.ComboInstalledPrinters.Focus()
            End If
        Else
            ' Resets the text to the exact printer name of the selected item.
            Me.ComboInstalledPrinters.Text = Me.ComboInstalledPrinters.Items(Me.ComboInstalledPrinters.SelectedIndex).DisplayText
        End If
    End Sub
    ''' <summary>
    ''' Selects the whole text when editing starts, so typing replaces it; the members of sender are
    ''' reached by late binding, which Option Strict Off allows.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.AfterEnterEditMode, ComboInstalledPrinters.AfterEnterEditMode, cmbAbteilung.AfterEnterEditMode, cmbAbteilung2.AfterEnterEditMode, cmbAbteilung3.AfterEnterEditMode, cmbAbteilung4.AfterEnterEditMode, cmbAbteilung5.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub
    Private Function AnzahlMitarbeiterLesen(ByVal strSQL As String, ByVal strVonMit As String, ByVal strBisMit As String) As String

        Dim dblAnzahl As Integer = 0
        Dim myConnection As New SqlConnection
        Dim myCommand As New SqlCommand

        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        Try
            Dim myReader As SqlDataReader

            myCommand.Connection = myConnection
            myCommand.CommandText = strSQL
            myCommand.Parameters.AddWithValue("@VonMit", strVonMit)
            myCommand.Parameters.AddWithValue("@BisMit", strBisMit)
            myReader = myCommand.ExecuteReader()

            Do While myReader.Read()
                dblAnzahl = dblAnzahl + 1
            Loop
            myReader.Close()

        Catch myException As Exception
            MsgBox(myException.Message)
        End Try

        myConnection.Close()

        AnzahlMitarbeiterLesen = CStr(dblAnzahl)

    End Function

End Class
