' Loads the admin form's settings from the current user's registry under Software\IXRERA, shows
' them in its controls, and writes them back into the registry and shared globals when the form
' closes. Load fills the path fields, the week correction, DPI, report zoom, dictionary switch and
' the auto-update and password flags. It falls back to fixed defaults when a key is absent or
' reading fails. Closing validates the same values again, stores them, recomputes the current week
' and asks the MDI parent to refresh. The save and close buttons only close the form, so all
' saving runs through Closing. Two maintenance buttons rewrite single code characters in the group
' strings of address or project rows, reading with one connection while updating through a second.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.IO
Imports System.Convert
Imports Microsoft.Win32

Partial Public Class frmAdmin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads three registry areas in a fixed order, each guarded by its own error label. It then
    ''' clamps the numeric values, fills the controls, and enables or hides controls according to
    ''' the station and development flags.
    ''' </summary>
    Private Sub frmAdmin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A run-time error from here on jumps to Fehler, which lies inside the Else branch below,
        ' so a failed read of the ExtrasAdmin values ends up with the same defaults as a missing
        ' key.
        On Error GoTo Fehler

        Dim keySIEMI As RegistryKey
        Dim iAutoUpdateAus As Integer
        Dim iPwSave As Integer

        If funcRegistry("CurrentUser", "ExtrasAdmin", "PfadAlteDokumente", "IXRERA") = True Then
            keySIEMI = Registry.CurrentUser.OpenSubKey("Software\IXRERA\ExtrasAdmin", True)
            txtFileName.Text = keySIEMI.GetValue("PfadAlteDokumente")
            txtVerzExport.Text = keySIEMI.GetValue("PfadExport")
            txtDateiExport.Text = keySIEMI.GetValue("DateiExport")
            txtVerzDateiImport.Text = keySIEMI.GetValue("PfadDateiImport")
            keySIEMI.Close()
            keySIEMI = Nothing
        Else
Fehler:
            txtFileName.Text = System.IO.Directory.GetCurrentDirectory()
            txtVerzExport.Text = "C:\"
            ' The default export file name is built from the database name in myDB, so a database
            ' named X gives X_Rapporte.txt.
            txtDateiExport.Text = myDB & "_Rapporte.txt"
            txtVerzDateiImport.Text = "C:\"
        End If

        If funcRegistry("CurrentUser", "Hauptmenu", "Left", "IXRERA") = True Then
            ' Re-targets error handling so that a failing read in this block resets the four
            ' globals to their defaults at Fehler2.
            On Error GoTo Fehler2
            keySIEMI = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Hauptmenu", True)
            ' The stored settings are used only when a Left value is present. Each GetValue
            ' carries its own default (0, 96, 0, 2) for names that are missing.
            If Not IsNothing(keySIEMI.GetValue("Left")) Then
                gKWKorr = keySIEMI.GetValue("KW", 0)
                gDPI_Faktor = keySIEMI.GetValue("DPI", 96)
                gWoerterbuchAus = keySIEMI.GetValue("WoerterbuchAus", 0)
                gZoomCrystalReports = keySIEMI.GetValue("ZoomAuswertungen", 2)
            Else
                gKWKorr = 0
                gDPI_Faktor = 96
                gWoerterbuchAus = 0
                gZoomCrystalReports = 2
            End If
            keySIEMI.Close()
            keySIEMI = Nothing
        Else
Fehler2:
            gKWKorr = 0
            gDPI_Faktor = 96
            gWoerterbuchAus = 0
            gZoomCrystalReports = 2
        End If

        If funcRegistry("CurrentUser", "Server", "Name", "IXRERA") = True Then
            ' Opened read-only here, because the values are written back by the Closing handler.
            On Error GoTo Fehler4
            keySIEMI = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server", False)
            iAutoUpdateAus = keySIEMI.GetValue("AutoUpdateAus")
            iPwSave = keySIEMI.GetValue("PwSave")
            keySIEMI.Close()
            keySIEMI = Nothing
        Else
Fehler4:
            iAutoUpdateAus = 0
            iPwSave = 0
        End If

        ' Any nonzero AutoUpdateAus checks its box, while PwSave checks its box only when it is
        ' exactly 1. For example, a stored 2 checks cbAutoUpdateAus but leaves cbPW clear.
        If iAutoUpdateAus = 0 Then
            cbAutoUpdateAus.Checked = False
        Else
            cbAutoUpdateAus.Checked = True
        End If

        If iPwSave = 1 Then
            cbPW.Checked = True
        Else
            cbPW.Checked = False
        End If

        ' DPI outside 50 to 150 is replaced by 96, so a stored 40 or 200 shows as 96 while a
        ' stored 50 is kept.
        If gDPI_Faktor < 50 Then
            gDPI_Faktor = 96
        ElseIf gDPI_Faktor > 150 Then
            gDPI_Faktor = 96
        End If

        ' Zoom is limited to 0 to 100, and anything outside that range, such as 150, falls back to
        ' 2.
        If gZoomCrystalReports < 0 Or gZoomCrystalReports > 100 Then
            gZoomCrystalReports = 2
        End If

        ' The controls show the globals after clamping, so the form and the globals agree when it
        ' opens.
        txtKW.Value = gKWKorr
        txtDPI.Value = gDPI_Faktor
        txtZoom.Value = gZoomCrystalReports

        If gWoerterbuchAus = 1 Then
            cbDicAus.Checked = True
        Else
            cbDicAus.Checked = False
        End If


        gstrHauptPfad = LesenPfadDokumente()

        ' StartDatum des Geschäftsjahres einlesen
        If gBeginnGeschaeftsJahr > CDate("01.01.1900") Then
            ' The export start date is the business-year start when that lies after 1 January
            ' 1900, and otherwise 1 January 1900 itself. The end date is always today.
            dtpVonRapDat.Value = gBeginnGeschaeftsJahr
        Else
            dtpVonRapDat.Value = CDate("01.01.1900")
        End If

        dtpBisRapDat.Value = Date.Today

        dtpVonRapDat.Refresh()
        dtpBisRapDat.Refresh()

        ' --- Prüfen ob es eine Entwicklungsmaschine ist
        If gSIEMIStation = False Then
            ' When gSIEMIStation is False, the export buttons, the export file name and both dates
            ' are disabled, so the export cannot be configured from this form.
            btnOKRapExport.Enabled = False
            btnRapExport.Enabled = False
            txtDateiExport.Enabled = False
            dtpVonRapDat.Enabled = False
            dtpBisRapDat.Enabled = False
        End If

        ' Import and backup buttons start disabled on every load, whatever the station flag says.
        btnOKRapImport.Enabled = False
        btnSicherungsDatei.Enabled = False

        ' The accounting client is read again on each load, kept in the global and shown in the
        ' label.
        gMandantBuchhaltung = LesenMandantBuchhaltung()
        lblSage50Mandant.Text = gMandantBuchhaltung

        ' The list import button and its database field appear only when bolEntwicklung is True.
        If bolEntwicklung = True Then
            btnLstEinlesen.Visible = True
            lblImportDB.Visible = True
            txtImportDB.Visible = True
            txtImportDB.Enabled = True
        Else
            btnLstEinlesen.Visible = False
            lblImportDB.Visible = False
            txtImportDB.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Saves every setting shown on the form to the registry and the shared globals. Each number is
    ''' re-validated much as on load, with the DPI edge noted below.
    ''' </summary>
    Private Sub frmAdmin_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim keySIEMI As RegistryKey
        keySIEMI = Registry.CurrentUser.OpenSubKey("Software\IXRERA\ExtrasAdmin", True)
        ' Paths are saved as they stand, including the trailing backslash the folder browser adds.
        keySIEMI.SetValue("PfadAlteDokumente", txtFileName.Text)
        keySIEMI.SetValue("PfadExport", txtVerzExport.Text)
        keySIEMI.SetValue("DateiExport", txtDateiExport.Text)
        keySIEMI.SetValue("PfadDateiImport", txtVerzDateiImport.Text)
        keySIEMI.Close()
        keySIEMI = Nothing

        keySIEMI = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Hauptmenu", True)
        ' Non-numeric entries fall back to the load defaults: 0 for the week correction, 96 for
        ' DPI and 2 for zoom.
        If IsNumeric(txtKW.Value) = True Then
            gKWKorr = CType(txtKW.Value, Int32)
        Else
            gKWKorr = 0
        End If
        keySIEMI.SetValue("KW", gKWKorr)

        If IsNumeric(txtDPI.Value) = True Then
            gDPI_Faktor = CType(txtDPI.Value, Int32)
        Else
            gDPI_Faktor = 96
        End If
        ' Here 50 itself is also reset, so DPI survives closing only in 51 to 150. For example, 50
        ' is saved as 96, while 150 stays 150.
        If gDPI_Faktor <= 50 Then
            gDPI_Faktor = 96
        ElseIf gDPI_Faktor > 150 Then
            gDPI_Faktor = 96
        End If
        keySIEMI.SetValue("DPI", gDPI_Faktor)

        If IsNumeric(txtZoom.Value) = True Then
            gZoomCrystalReports = CType(txtZoom.Value, Int32)
        Else
            gZoomCrystalReports = 2
        End If
        If gZoomCrystalReports < 0 Or gZoomCrystalReports > 100 Then
            gZoomCrystalReports = 2
        End If
        keySIEMI.SetValue("ZoomAuswertungen", gZoomCrystalReports)

        ' The dictionary switch is stored as 1 or 0 and mirrored into gWoerterbuchAus, so other
        ' code sees the change without rereading the registry.
        If cbDicAus.Checked = True Then
            keySIEMI.SetValue("WoerterbuchAus", 1)
            gWoerterbuchAus = 1
        Else
            keySIEMI.SetValue("WoerterbuchAus", 0)
            gWoerterbuchAus = 0
        End If
        keySIEMI.Close()
        keySIEMI = Nothing

        keySIEMI = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server", True)
        If cbAutoUpdateAus.Checked = True Then
            keySIEMI.SetValue("AutoUpdateAus", 1)
        Else
            keySIEMI.SetValue("AutoUpdateAus", 0)
        End If

        ' Turning off password saving also blanks the stored pw value, so a previously saved
        ' password is not kept.
        If cbPW.Checked = True Then
            keySIEMI.SetValue("PwSave", 1)
        Else
            keySIEMI.SetValue("PwSave", 0)
            keySIEMI.SetValue("pw", "")
        End If
        keySIEMI.Close()
        keySIEMI = Nothing

        ' gKW becomes today's week number from DateToWeek plus the user's correction. For example,
        ' week 10 with a correction of -1 gives 9.
        gKW = CType(DateToWeek(DateSerial(Year(Today), Month(Today), Microsoft.VisualBasic.DateAndTime.Day(Today))), Int16)
        gKW = gKW + gKWKorr

        ' The parent refresh is best effort. If the form has no mdiSIEMI parent, the resulting
        ' exception is caught and ignored, so closing still completes.
        Try
            CType(Me.MdiParent, mdiSIEMI).AnzeigeAktuallisieren()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' All four close buttons share this handler. Saving happens in the Closing handler, not here.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click, btnClose2.Click, btnClose3.Click, btnClose4.Click
        Me.Close()
    End Sub

    Private Sub btnImportDatei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportDatei.Click
        ' Picks a single existing file, starting in the temp folder, and stores its full path in
        ' txtFileName, the field saved as PfadAlteDokumente on close.
        Dim MyOpenFileDialog As New OpenFileDialog()
        Dim tmpTempPfad As String = System.IO.Path.GetTempPath

        MyOpenFileDialog.CheckFileExists = True
        MyOpenFileDialog.DefaultExt = "CSV"
        MyOpenFileDialog.InitialDirectory = tmpTempPfad & "\"
        MyOpenFileDialog.Multiselect = False
        If MyOpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtFileName.Text = MyOpenFileDialog.FileName
        End If
    End Sub

    ''' <summary>
    ''' Converts single group-code characters in AdressenGruppen for every address row. Position 7
    ''' maps a, c, d, e, h, k, n, q to 6, 7, 8, 9, G, I, O, S. Then position 5 maps a, b, c, d to V,
    ''' W, X, Y, or, if position 5 matched none of these, a leading g becomes 1.
    ''' </summary>
    Private Sub btnAdrGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrGru.Click
        Dim myGruppen As String, myNeueGruppen As String
        Dim myAkuellId As Int32
        Dim mySQLString As String
        Dim mySQLConnection As New SqlClient.SqlConnection
        Dim mySQLConnection2 As New SqlClient.SqlConnection
        Dim mySQLCommand As New SqlCommand

        ' Verbindung zum SQL-Server herstellen 
        mySQLConnection.ConnectionString = myConnectionString
        mySQLConnection.Open()

        ' A second connection is used because the first stays busy with the open reader while the
        ' updates run. It is opened and closed once per row.
        mySQLConnection2.ConnectionString = myConnectionString

        'Daten searchen 
        strSQL = "SELECT AdressenId, AdressenGruppen FROM mAdressen "
        Try
            mySQLCommand.CommandText = strSQL
            mySQLCommand.Connection = mySQLConnection
            mySQLCommand.CommandType = CommandType.Text
            Dim myReader As SqlDataReader = mySQLCommand.ExecuteReader()

            While myReader.Read()

                myGruppen = ""
                myNeueGruppen = ""

                If Not myReader.IsDBNull(0) Then myAkuellId = myReader.GetInt32(0)
                If Not myReader.IsDBNull(1) Then myGruppen = myReader.GetString(1)

                ' Rows with a non-positive id or blank groups are skipped. All others are written
                ' back, even if no character changed.
                If myAkuellId > 0 And myGruppen.Trim.Length > 0 Then

                    If Mid(myGruppen, 7, 1) = "a" Then
                        ' The rebuilt string keeps at most 33 characters after position 7, so
                        ' results are capped at 40 characters. For example, abcdaXcZ becomes
                        ' abcdaX7Z here, and the a at position 5 then turns it into abcdVX7Z.
                        myNeueGruppen = Mid(myGruppen, 1, 6) & "6" & Mid(myGruppen, 8, 33)
                        myGruppen = myNeueGruppen
                    ElseIf Mid(myGruppen, 7, 1) = "c" Then
                        myNeueGruppen = Mid(myGruppen, 1, 6) & "7" & Mid(myGruppen, 8, 33)
                        myGruppen = myNeueGruppen
                    ElseIf Mid(myGruppen, 7, 1) = "d" Then
                        myNeueGruppen = Mid(myGruppen, 1, 6) & "8" & Mid(myGruppen, 8, 33)
                        myGruppen = myNeueGruppen
                    ElseIf Mid(myGruppen, 7, 1) = "e" Then
                        myNeueGruppen = Mid(myGruppen, 1, 6) & "9" & Mid(myGruppen, 8, 33)
                        myGruppen = myNeueGruppen
                    ElseIf Mid(myGruppen, 7, 1) = "h" Then
                        myNeueGruppen = Mid(myGruppen, 1, 6) & "G" & Mid(myGruppen, 8, 33)
                        myGruppen = myNeueGruppen
                    ElseIf Mid(myGruppen, 7, 1) = "k" Then
                        myNeueGruppen = Mid(myGruppen, 1, 6) & "I" & Mid(myGruppen, 8, 33)
                        myGruppen = myNeueGruppen
                    ElseIf Mid(myGruppen, 7, 1) = "n" Then
                        myNeueGruppen = Mid(myGruppen, 1, 6) & "O" & Mid(myGruppen, 8, 33)
                        myGruppen = myNeueGruppen
                    ElseIf Mid(myGruppen, 7, 1) = "q" Then
                        myNeueGruppen = Mid(myGruppen, 1, 6) & "S" & Mid(myGruppen, 8, 33)
                        myGruppen = myNeueGruppen
                    End If

                    If Mid(myGruppen, 5, 1) = "a" Then
                        myNeueGruppen = Mid(myGruppen, 1, 4) & "V" & Mid(myGruppen, 6, 35)
                        myGruppen = myNeueGruppen
                    ElseIf Mid(myGruppen, 5, 1) = "b" Then
                        myNeueGruppen = Mid(myGruppen, 1, 4) & "W" & Mid(myGruppen, 6, 35)
                        myGruppen = myNeueGruppen
                    ElseIf Mid(myGruppen, 5, 1) = "c" Then
                        myNeueGruppen = Mid(myGruppen, 1, 4) & "X" & Mid(myGruppen, 6, 35)
                        myGruppen = myNeueGruppen
                    ElseIf Mid(myGruppen, 5, 1) = "d" Then
                        myNeueGruppen = Mid(myGruppen, 1, 4) & "Y" & Mid(myGruppen, 6, 35)
                        myGruppen = myNeueGruppen
                    ElseIf Mid(myGruppen, 1, 1) = "g" Then
                        myNeueGruppen = "1" & Mid(myGruppen, 2, 39)
                        myGruppen = myNeueGruppen
                    End If

                    myNeueGruppen = myGruppen

                    mySQLString = "Update mAdressen set AdressenGruppen = @AdressenGruppen "
                    mySQLString = mySQLString & " Where AdressenId = @AdressenId"

                    Try
                        Dim myCommand2 As New SqlCommand
                        mySQLConnection2.Open()
                        myCommand2.CommandText = mySQLString
                        myCommand2.Connection = mySQLConnection2
                        myCommand2.CommandType = CommandType.Text
                        myCommand2.Parameters.AddWithValue("@AdressenGruppen", myNeueGruppen)
                        myCommand2.Parameters.AddWithValue("@AdressenId", myAkuellId)
                        myCommand2.ExecuteNonQuery()
                        myCommand2.Dispose()
                        mySQLConnection2.Close()
                    Catch ex As Exception
                        ' An update failure stops the whole run, and rows already updated stay
                        ' changed since no transaction wraps the loop.
                        MsgBox("Fehler beim Anpassen der Adresse: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                        myReader.Close()
                        mySQLConnection.Close()
                        mySQLConnection2.Close()
                        Exit Sub
                    End Try
                End If
            End While

            mySQLCommand.Dispose()
            myReader.Close()

        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Mitarbeiter: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            mySQLConnection.Close()
            Exit Sub
        End Try

        mySQLCommand.Dispose()
        mySQLConnection.Close()

    End Sub

    ''' <summary>
    ''' Performs the same read-and-update pass as the address conversion, applied to
    ''' ProjekteGruppen. Only the first character changes, b to A and n to I. For example, nXY
    ''' becomes IXY, with the result capped at 40 characters.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton1.Click
        Dim myGruppen As String, myNeueGruppen As String
        Dim myAkuellId As Int32
        Dim mySQLString As String
        Dim mySQLConnection As New SqlClient.SqlConnection
        Dim mySQLConnection2 As New SqlClient.SqlConnection
        Dim mySQLCommand As New SqlCommand

        ' Verbindung zum SQL-Server herstellen 
        mySQLConnection.ConnectionString = myConnectionString
        mySQLConnection.Open()

        mySQLConnection2.ConnectionString = myConnectionString

        'Daten searchen 
        strSQL = "SELECT ProjekteId, ProjekteGruppen FROM mProjekte "
        Try
            mySQLCommand.CommandText = strSQL
            mySQLCommand.Connection = mySQLConnection
            mySQLCommand.CommandType = CommandType.Text
            Dim myReader As SqlDataReader = mySQLCommand.ExecuteReader()

            While myReader.Read()

                myGruppen = ""
                myNeueGruppen = ""

                If Not myReader.IsDBNull(0) Then myAkuellId = myReader.GetInt32(0)
                If Not myReader.IsDBNull(1) Then myGruppen = myReader.GetString(1)

                If myAkuellId > 0 And myGruppen.Trim.Length > 0 Then

                    If Mid(myGruppen, 1, 1) = "b" Then
                        myNeueGruppen = "A" & Mid(myGruppen, 2, 39)
                        myGruppen = myNeueGruppen
                    ElseIf Mid(myGruppen, 1, 1) = "n" Then
                        myNeueGruppen = "I" & Mid(myGruppen, 2, 39)
                        myGruppen = myNeueGruppen
                    End If

                    myNeueGruppen = myGruppen

                    mySQLString = "Update mProjekte set ProjekteGruppen = @ProjekteGruppen "
                    mySQLString = mySQLString & " Where ProjekteId = @ProjekteId"

                    Try
                        Dim myCommand2 As New SqlCommand
                        mySQLConnection2.Open()
                        myCommand2.CommandText = mySQLString
                        myCommand2.Connection = mySQLConnection2
                        myCommand2.CommandType = CommandType.Text
                        myCommand2.Parameters.AddWithValue("@ProjekteGruppen", myNeueGruppen)
                        myCommand2.Parameters.AddWithValue("@ProjekteId", myAkuellId)
                        myCommand2.ExecuteNonQuery()
                        myCommand2.Dispose()
                        mySQLConnection2.Close()
                    Catch ex As Exception
                        MsgBox("Fehler beim Anpassen der Adresse: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                        myReader.Close()
                        mySQLConnection.Close()
                        mySQLConnection2.Close()
                        Exit Sub
                    End Try
                End If
            End While

            mySQLCommand.Dispose()
            myReader.Close()

        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Mitarbeiter: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            mySQLConnection.Close()
            Exit Sub
        End Try

        mySQLCommand.Dispose()
        mySQLConnection.Close()

    End Sub

    ''' <summary>
    ''' Closing the form triggers the Closing handler, which does the actual saving.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the user pick the export folder, starting from the current one, and stores it with a
    ''' trailing backslash. For example, C:\Export becomes C:\Export\.
    ''' </summary>
    Private Sub btnRapExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRapExport.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        Dim OFD As New FolderBrowserDialog
        OFD.SelectedPath = txtVerzExport.Text.Trim

        If OFD.ShowDialog = DialogResult.OK Then
            txtVerzExport.Text = OFD.SelectedPath & "\"
        End If
    End Sub

End Class
