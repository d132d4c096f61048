' Holds the load, close and button handlers of the Outlook synchronisation form. On load it
' restores the last choices from the current user's registry key (content type, import or export,
' reminder flag and time, error minutes), or falls back to defaults. It then adjusts controls to
' global settings, picks the export folder and fills the selection lists. On closing the same
' registry values are written back with the same codes, so Load and Closing must stay in step. The
' OK button confirms with the user and then calls the export or import routine that matches the
' selected radio buttons.
Imports Microsoft.Win32
Imports System.IO
Imports System.ComponentModel

Partial Public Class frmOutlookSync
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The registry is only read when funcRegistry returns True; otherwise control falls through to
    ''' the defaults at L0.
    ''' </summary>
    Private Sub frmOutlookSync_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        '******************************************************
        '*   Function name : frmOutlookSync_Load
        '*   Description   : Programmaufruf
        '******************************************************

        Const cstrRegSubKey As String = "Software\IXRERA\ExtrasOutlook"

        ' Variablendeklaration
        Dim i As Integer
        Dim regOutlook As RegistryKey

        ' Read the registry key name "Art" in HKCurrentUser
        If funcRegistry("CurrentUser", "ExtrasOutlook", "Art", "IXRERA") = True Then

            ' Get access to the registry key
            regOutlook = Registry.CurrentUser.OpenSubKey(cstrRegSubKey, True)

            ' Error occur if key 'Art' didn't exist yet.

            ' If registry key already exists then we set the checkmark
            On Error GoTo L0

            ' Art der Kontakte welche exportiert werden sollen
            i = CInt(regOutlook.GetValue("Art"))
            ' Codes match those written in frmOutlookSync_Closing, e.g. a stored 3 checks
            ' rbAufgaben; a value outside 1 to 4 leaves the radio buttons as they were.
            Select Case i
                Case 1
                    rbKontakte.Checked = True
                Case 2
                    rbVerteilerliste.Checked = True
                Case 3
                    rbAufgaben.Checked = True
                Case 4
                    rbTermine.Checked = True
            End Select

            ' Art des Imports
            i = CInt(regOutlook.GetValue("Import"))
            ' Import
            Select Case i
                ' 0 means export and 1 means import, the same codes written on closing.
                Case 0
                    rbExport.Checked = True
                Case 1
                    rbImport.Checked = True
            End Select

            ' Erinnerung
            i = CInt(regOutlook.GetValue("Erinnerung"))
            ' Erinnerung deaktivieren
            Select Case i
                Case 0
                    cbErinnerung.Checked = False
                Case 1
                    cbErinnerung.Checked = True
            End Select

            ' Erinnerungszeit
            cmbErinnerungsZeit.Text = CStr(regOutlook.GetValue("Zeit"))

            ' Error-Minutes
            If (IsNumeric(regOutlook.GetValue("ErrMinuten"))) Then
                ' A stored "20" gives 20 minutes; a missing or non-numeric value falls back to 15.
                ' Because On Error GoTo L0 is active, a failing assignment here resets all five
                ' controls to the defaults below.
                uneErrMinuten.Value = CInt(regOutlook.GetValue("ErrMinuten"))
            Else
                uneErrMinuten.Value = 15
            End If

            regOutlook = Nothing

            ' Skips the defaults so the restored values are kept.
            GoTo L1
        End If

' Reached when funcRegistry returns False or when any read above raises an error.
L0:
        ' Set default values
        rbKontakte.Checked = True
        rbExport.Checked = True
        cbErinnerung.Checked = True
        cmbErinnerungsZeit.Text = "08:00"
        uneErrMinuten.Value = 15


L1:
        ' The reminder time can only be edited while the reminder is switched on.
        If cbErinnerung.Checked = True Then
            cmbErinnerungsZeit.Enabled = True
        ElseIf cbErinnerung.Checked = False Then
            cmbErinnerungsZeit.Enabled = False
        End If

        ' Runs after the settings are restored, so it overrides a stored import choice on such a
        ' station.
        If gSIEMIStation Then
            rbImport.Enabled = False
            rbImport.Checked = False
        End If

        ' A report year of zero hides the year field and its label.
        If gRapportJahr = 0 Then
            txtJahr.Visible = False
            lblrappjahr.Visible = False
        Else
            lblrappjahr.Text = gRapportZusatz
        End If


        gstrHauptPfad = LesenPfadDokumente()

        ' Exports go to the Temp subfolder of the documents path when it exists, else to the path
        ' itself.
        If Directory.Exists(gstrHauptPfad & "\Temp") Then
            strExportVerzeichnis = gstrHauptPfad & "\Temp"
        Else
            strExportVerzeichnis = gstrHauptPfad
        End If

        UnterOrdner()
        PopulateVonAdressen()
        PopulateBisAdressen()
        PopulateVonProjekteCode()
        PopulateBisProjekteCode()
        PopulateMitarbeiter()
        PopulateAbteilungen()

        PopulateZeit()

        ' Labels are built from the global project terms; if gProjektBezeichnungEW were "Projekt",
        ' lblvonpronr would read "von Projekt-Nr.".
        lblVonProjekt.Text = "von " & gProjektBezeichnungEZ
        lblvonpronr.Text = "von " & gProjektBezeichnungEW & "-Nr."
        lblBisProjekt.Text = "bis " & gProjektBezeichnungEZ
        lblbispronr.Text = "bis " & gProjektBezeichnungEW & "-Nr."
        lblprogru.Text = gProjektBezeichnungEW & "gruppen"

        ToolTip1.SetToolTip(btnProGru, gProjektBezeichnungEW & "gruppe hinzufügen")


    End Sub

    ''' <summary>
    ''' Writes back the values Load reads, so the next opening restores this state; if neither radio
    ''' of a group is checked, that value stays unchanged.
    ''' </summary>
    Private Sub frmOutlookSync_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing

        Const cstrRegSubKey As String = "Software\IXRERA\ExtrasOutlook"

        Dim regOutlook As RegistryKey

        ' Get access to the registry key
        regOutlook = Registry.CurrentUser.OpenSubKey(cstrRegSubKey, True)

        ' Art des Imports
        If rbExport.Checked Then
            regOutlook.SetValue("Import", 0)
        ElseIf rbImport.Checked Then
            regOutlook.SetValue("Import", 1)
        End If

        ' Art der Kontakte welche exportiert werden sollen
        If rbKontakte.Checked Then
            regOutlook.SetValue("Art", 1)
        ElseIf rbVerteilerliste.Checked Then
            regOutlook.SetValue("Art", 2)
        ElseIf rbAufgaben.Checked Then
            regOutlook.SetValue("Art", 3)
        ElseIf rbTermine.Checked Then
            regOutlook.SetValue("Art", 4)
        End If

        ' Erinnerung
        If cbErinnerung.Checked = True Then
            regOutlook.SetValue("Erinnerung", 1)
        Else
            regOutlook.SetValue("Erinnerung", 0)
        End If

        ' Erinnerungszeit
        regOutlook.SetValue("Zeit", cmbErinnerungsZeit.Text)

        ' Error Minutes
        regOutlook.SetValue("ErrMinuten", uneErrMinuten.Value)

        regOutlook = Nothing

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Nothing happens unless the user confirms with OK.
        If MsgBox("Wollen Sie wirklich die Daten mit Outlook abgleichen?" & vbCr & "Dies kann ein paar Minuten dauern!", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then

            ' Export-Button gedrückt
            If rbExport.Checked Then
                ' Aufgabe
                If rbAufgaben.Checked Then
                    AufgabenInOutlookEinfuegen()
                    ' Kontakt oder Verteilerliste
                ElseIf rbKontakte.Checked Or rbVerteilerliste.Checked Then
                    KontakteInOutlookEinfuegen()
                    ' Termin
                ElseIf rbTermine.Checked Then
                    TermineInOutlookEinfuegen()
                End If

                ' Import-Button gedrückt
            ElseIf rbImport.Checked Then
                ' The import path calls this routine whichever content type radio is checked.
                KontakteAusOutlookAuslesen()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Closing the form raises the Closing event, which saves the current settings.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click

        Me.Close()

    End Sub

End Class
