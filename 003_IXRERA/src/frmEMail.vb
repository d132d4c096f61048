' Shows a dialog that mails an invoice with up to two file attachments over SMTP, and keeps the
' sender, copy, text and server settings in the current user's registry between uses. The caller
' sets intFakturaNr and the attachment paths before the form loads. Load fills the fields from the
' registry key or from built-in defaults, looks up the recipient for that invoice and shows only
' attachment paths whose files exist. btnOK_Click checks the fields, builds the SmtpClient and
' MailMessage from the text boxes and sends. Closing writes every setting field back to the same
' key, so edits carry over to the next opening.
Imports Microsoft.Win32

Public Class frmEMail

    ''' <summary>
    ''' Invoice number whose address record supplies the recipient; it must be set before the form
    ''' loads, because Load reads it once.
    ''' </summary>
    Public intFakturaNr As Long
    ''' <summary>
    ''' Attachment path proposed by the caller; Load shows it only if the file exists, and a Nothing
    ''' or empty value leaves the field blank.
    ''' </summary>
    Public strAnhang1 As String
    Public strAnhang2 As String
    Public strBetreff As String

    Private Sub frmEMail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim intAdressID As Integer

        ' Registry values are read only when funcRegistry reports True for this key and value
        ' name; otherwise the defaults in the Else branch apply.
        If funcRegistry("CurrentUser", "FakturenBearbeiten", "CC", "IXRERA") = True Then

            With Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenBearbeiten", True)
                ' Any error while reading jumps to rp1 inside the Else branch, so a failed read
                ' falls back to the same defaults as an absent setting.
                On Error GoTo rp1

                txtFrom.Text = .GetValue("From")
                txtCC.Text = .GetValue("CC")
                txtBCC.Text = .GetValue("BCC")

                txtBetreff.Text = .GetValue("Betreff")
                txtMessage.Text = .GetValue("Message")

                txtClientCertificates.Text = .GetValue("ClientCertificates")
                txtCredentials.Text = .GetValue("Credentials")
                txtEnableSsl.Text = .GetValue("EnableSsl")
                txtHost.Text = .GetValue("Host")
                txtPort.Text = .GetValue("Port")
                txtTimeout.Text = .GetValue("Timeout")
                txtUseDefaultCredentials.Text = .GetValue("UseDefaultCredentials")

                .Close()
                On Error GoTo 0
            End With

        Else
' The defaults turn SSL on, use port 587 and turn default credentials on; the mail text is a fixed
' German thank-you whose blank lines are built from CR LF pairs.
rp1:            txtFrom.Text = ""
            txtCC.Text = ""
            txtBCC.Text = ""

            txtBetreff.Text = ""

            txtMessage.Text = "Besten Dank für Ihren Auftrag!" + vbCr + vbLf
            txtMessage.Text = txtMessage.Text + vbCr + vbLf
            txtMessage.Text = txtMessage.Text + "Im Anhang finden Sie die Rechnung für unsere Dienstleistungen." + vbCr + vbLf
            txtMessage.Text = txtMessage.Text + vbCr + vbLf
            txtMessage.Text = txtMessage.Text + vbCr + vbLf
            txtMessage.Text = txtMessage.Text + "Freundliche Grüsse" + vbCr + vbLf
            txtMessage.Text = txtMessage.Text + vbCr + vbLf
            txtMessage.Text = txtMessage.Text + "Max Muster" + vbCr + vbLf

            txtClientCertificates.Text = "Max Muster"
            txtCredentials.Text = ""
            txtEnableSsl.Text = "true"
            txtHost.Text = "smtpauth.bluewin.ch"
            txtPort.Text = "587"
            txtTimeout.Text = ""
            txtUseDefaultCredentials.Text = "true"

        End If

        ' The recipient comes from the EMail1 detail of the address found for the invoice number.
        ' txtTo is never stored in the registry, so it is looked up again on every opening.
        intAdressID = AdressenIdLesen(AdressenLesenZuFakNr(intFakturaNr, "R"))
        txtTo.Text = AdressenDetailLesen(intAdressID, "EMail1")

        txtAnhang1.Text = ""
        txtAnhang2.Text = ""

        ' VB compares a string with Nothing as if Nothing were an empty string, so both "" and
        ' Nothing skip a path. Both branches check strAnhang2 the same way, whatever strAnhang1
        ' holds.
        If strAnhang1 <> Nothing Then
            If System.IO.File.Exists(strAnhang1) = True Then
                txtAnhang1.Text = strAnhang1
            End If
            If strAnhang2 <> Nothing Then
                If System.IO.File.Exists(strAnhang2) = True Then
                    txtAnhang2.Text = strAnhang2
                End If
            End If
        ElseIf strAnhang2 <> Nothing Then
            If System.IO.File.Exists(strAnhang2) = True Then
                txtAnhang2.Text = strAnhang2
            End If
        End If

        ' Makes the settings panel's visibility match the checkbox state at load.
        Anzeige()

    End Sub

    Private Sub frmEMail_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Saves every field except To and the attachments, so the next opening shows the last-used
        ' subject, text and server data. This runs both after a send and after Quit.
        With Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenBearbeiten", True)
            .SetValue("From", txtFrom.Text)
            .SetValue("CC", txtCC.Text)
            .SetValue("BCC", txtBCC.Text)

            .SetValue("Betreff", txtBetreff.Text)
            .SetValue("Message", txtMessage.Text)

            .SetValue("ClientCertificates", txtClientCertificates.Text)
            .SetValue("Credentials", txtCredentials.Text)
            .SetValue("EnableSsl", txtEnableSsl.Text)
            .SetValue("Host", txtHost.Text)
            .SetValue("Port", txtPort.Text)
            .SetValue("Timeout", txtTimeout.Text)
            .SetValue("UseDefaultCredentials", txtUseDefaultCredentials.Text)
            .Close()
        End With

    End Sub

    Private Sub btnQuit_Click(sender As System.Object, e As System.EventArgs) Handles btnQuit.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub uceEinstellungen_CheckedChanged(sender As Object, e As EventArgs) Handles uceEinstellungen.CheckedChanged
        Anzeige()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        ' The checks run in the order To, From, subject, text and stop at the first empty field.
        ' Only a length of zero fails, so a field holding just spaces passes.
        If txtTo.TextLength = 0 Then
            MsgBox("Bitte zuerst eine E-Mail Adresse für An... erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
            Exit Sub
        End If

        If txtFrom.TextLength = 0 Then
            MsgBox("Bitte zuerst eine E-Mail Adresse für Von... erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
            Exit Sub
        End If

        If txtBetreff.TextLength = 0 Then
            MsgBox("Bitte zuerst einen Betreff erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
            Exit Sub
        End If

        If txtMessage.TextLength = 0 Then
            MsgBox("Bitte zuerst einen Text erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
            Exit Sub
        End If

        Dim oSmtpClient As System.Net.Mail.SmtpClient = Nothing
        Dim oMailMsg As System.Net.Mail.MailMessage = Nothing
        Dim attachment1 As System.Net.Mail.Attachment = Nothing
        Dim attachment2 As System.Net.Mail.Attachment = Nothing
        Try
            oSmtpClient = New System.Net.Mail.SmtpClient
            ' The attachments are built before the message, so a missing or unreadable file throws
            ' into the Catch before anything is sent.
            If txtAnhang1.Text.Trim.Length > 0 Then
                attachment1 = New System.Net.Mail.Attachment(txtAnhang1.Text)
            End If
            If txtAnhang2.Text.Trim.Length > 0 Then
                attachment2 = New System.Net.Mail.Attachment(txtAnhang2.Text)
            End If

            ' VB converts the text to Boolean here and to Integer for the port below. "true" gives
            ' True and "587" gives 587, while text that does not convert throws and is reported by
            ' the Catch.
            oSmtpClient.UseDefaultCredentials = txtUseDefaultCredentials.Text

            ' This runs after UseDefaultCredentials is set, so the NetworkCredential built from
            ' the two text boxes replaces whatever credentials that setting installed.
            ' txtClientCertificates serves as the user name and txtCredentials as the password.
            oSmtpClient.Credentials = New System.Net.NetworkCredential(txtClientCertificates.Text, txtCredentials.Text)
            oSmtpClient.Port = txtPort.Text
            oSmtpClient.EnableSsl = txtEnableSsl.Text

            oSmtpClient.Host = txtHost.Text

            oMailMsg = New System.Net.Mail.MailMessage

            oMailMsg.From = New System.Net.Mail.MailAddress(txtFrom.Text)
            ' MailAddressCollection.Add accepts a comma-separated list, so one box can hold
            ' several recipients. CC and BCC are added only when they are not blank.
            oMailMsg.To.Add(txtTo.Text)
            If txtCC.Text.Trim.Length > 0 Then
                oMailMsg.CC.Add(txtCC.Text)
            End If

            If txtBCC.Text.Trim.Length > 0 Then
                oMailMsg.Bcc.Add(txtBCC.Text)
            End If

            oMailMsg.Subject = txtBetreff.Text
            oMailMsg.IsBodyHtml = False
            oMailMsg.Body = txtMessage.Text

            If IsNothing(attachment1) = False Then
                oMailMsg.Attachments.Add(attachment1)
            End If
            If IsNothing(attachment2) = False Then
                oMailMsg.Attachments.Add(attachment2)
            End If

            oSmtpClient.Send(oMailMsg)

            MsgBox("E-Mail gesendet!")
            ' Setting DialogResult closes a form shown modally. On failure the form stays open, so
            ' the user can correct the fields and try again.
            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            MsgBox("Fehler beim Senden der E-Mail: " & ex.ToString, MsgBoxStyle.Exclamation, "SIEMI")
        Finally
            ' The attachments are disposed first to release their file handles, then the message
            ' and the client, on success and failure alike.
            If attachment1 IsNot Nothing Then attachment1.Dispose()
            If attachment2 IsNot Nothing Then attachment2.Dispose()
            If oMailMsg IsNot Nothing Then oMailMsg.Dispose()
            If oSmtpClient IsNot Nothing Then oSmtpClient.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Unchecking uceEinstellungen raises its CheckedChanged event, which calls Anzeige and hides
    ''' the panel.
    ''' </summary>
    Private Sub uce_CheckedChanged(sender As Object, e As EventArgs) Handles uceAusblenden.CheckedChanged
        Me.uceEinstellungen.Checked = False
    End Sub

    Private Sub btnAnhang1_Click(sender As Object, e As EventArgs) Handles btnAnhang1.Click
        Dim myOpenFileDialog As New OpenFileDialog

        With myOpenFileDialog
            .CheckFileExists = True
            ' Both attachment pickers start in gstrHauptPfad and accept only a single existing
            ' file; cancelling keeps the previous path.
            .DefaultExt = "PDF"
            .InitialDirectory = gstrHauptPfad
            .Multiselect = False
            If .ShowDialog() = DialogResult.OK Then
                txtAnhang1.Text = .FileName
            End If
        End With

    End Sub

    Private Sub btnAnhang2_Click(sender As Object, e As EventArgs) Handles btnAnhang2.Click
        Dim myOpenFileDialog As New OpenFileDialog

        With myOpenFileDialog
            .CheckFileExists = True
            .DefaultExt = "PDF"
            .InitialDirectory = gstrHauptPfad
            .Multiselect = False
            If .ShowDialog() = DialogResult.OK Then
                txtAnhang2.Text = .FileName
            End If
        End With

    End Sub

    Private Sub frmEMail_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested
        ' The help topic is the form's Name plus ".htm", opened in HilfeDatei with mdiSIEMI as the
        ' parent.
        Dim strDateiName As String = Me.Name & ".htm"

        System.Windows.Forms.Help.ShowHelp(mdiSIEMI, HilfeDatei, HelpNavigator.Topic, strDateiName)
    End Sub

    Private Sub Anzeige()
        ' The settings panel is visible exactly while uceEinstellungen is checked.
        If uceEinstellungen.Checked = True Then
            UltraPanel.Visible = True
        Else
            UltraPanel.Visible = False
        End If
    End Sub

End Class
