' Lets the user pick a template file and enter a file name, then hands both back to the caller
' through public fields. The list is only filled when VorlagenEinlesen is called. The caller reads
' strVorlage and strDateiName after the dialog closes with OK.
Imports DocumentFormat.OpenXml
Imports System.IO
Imports System.Management
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Wordprocessing

Public Class frmWordvorlagen
    Public strFilter As String = "*.DOTX"

    Public strVorlage As String = ""
    Public strDateiName As String = ""

    Public Sub New()
        InitializeComponent()
        txtOrdner.Text = gstrHauptPfad
    End Sub

    Public Sub VorlagenEinlesen()
        Dim strarrVorlagen() As String, strPfadVorlage As String, intIndex As Integer
        lbVorlagen.Items.Clear()
        strPfadVorlage = gstrHauptPfad & "Vorlagen\"
        ' The main path's Vorlagen folder is used only if it contains SIEMI.DOCX; otherwise the
        ' application's own Vorlagen folder is used.
        If Not System.IO.File.Exists(strPfadVorlage & "SIEMI.DOCX") Then
            strPfadVorlage = gPfadAnwendung & "Vorlagen\"
        End If
        If Directory.Exists(strPfadVorlage) Then
            strarrVorlagen = Directory.GetFiles(strPfadVorlage)
            For intIndex = LBound(strarrVorlagen) To UBound(strarrVorlagen)
                ' The filter "*.DOTX" becomes ".DOTX" and is compared with the upper-cased
                ' extension, so "brief.dotx" matches and "brief.docx" does not.
                If UCase(Path.GetExtension(strarrVorlagen(intIndex))) = strFilter.TrimStart("*"c).ToUpper Then
                    lbVorlagen.Items.Add(Path.GetFileName(strarrVorlagen(intIndex)))
                End If
            Next
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        'Prüfung auf letzte Eingaben
        If lbVorlagen.SelectedIndex >= 0 Then
            strVorlage = lbVorlagen.Text.Trim
        Else
            MsgBox("Bitte zuerst eine Vorlage wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            'Abbruch des schliessens durch den User...
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If

        If txtDateiName.Text.Trim.Length > 0 Then
            strDateiName = txtDateiName.Text.Trim
        Else
            MsgBox("Bitte zuerst einen Dateinamen eingeben!", MsgBoxStyle.Exclamation, "SIEMI")
            'Abbruch des schliessens durch den User...
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If

        ' OK is set only after both checks pass. Each failed check resets DialogResult to None,
        ' which keeps the dialog open.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnQuit.Click
        ' The caller can tell cancelling apart from OK by the Abort result.
        Me.DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

End Class
