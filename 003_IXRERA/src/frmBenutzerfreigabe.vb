Imports System.Data.SqlClient

Public Class frmBenutzerfreigabe

    ''' <summary>
    ''' Fills the form from the shared values gBenutzerName, myDB and myServer, and fixes the
    ''' product to IXRERA so that the lookup below only matches this product's login entries.
    ''' </summary>
    Private Sub frmBenutzerfreigabe_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        txtBenutzerName.Text = gBenutzerName
        txtDBName.Text = myDB
        txtServer.Text = myServer
        txtProdukt.Text = "IXRERA"
    End Sub

    ''' <summary>
    ''' Closing with this button reports OK whether or not an entry was removed.
    ''' </summary>
    Private Sub btnQuit_Click(sender As System.Object, e As System.EventArgs) Handles btnQuit.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Dim sql As String
        ' LoginOk turns False only when the user confirms deletion for a matching row, and
        ' BenutzerNok turns False only when the user declines. If both stay True, no matching row
        ' was found.
        Dim LoginOk As Boolean = True
        Dim BenutzerNok As Boolean = True
        Dim i As System.Int16
        Dim myConnection As New SqlConnection()
        Dim myCommand As New SqlCommand

        ' The release code is recomputed from today's date as (year+month+day)*(year+month)*3, so
        ' the valid code changes every day.
        If txtPW.Text = CStr((Year(Today) + Month(Today) + DateAndTime.Day(Today)) * ((Year(Today) + Month(Today))) * 3) Then
            ' StartDBSQL must succeed before myConnectionString is used, and if it fails the whole
            ' application exits.
            If Not StartDBSQL() Then
                MsgBox("Datenbank konnte nicht gestartet werden!", MsgBoxStyle.Critical)
                Application.Exit()
                Exit Sub
            End If
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            sql = "SELECT MitarbeiterId, BenutzerName, Produkt, StartZeit from mLogin "
            sql = sql & " Where BenutzerName = @BenutzerName AND "
            sql = sql & " Produkt = @Produkt"

            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = sql
                myCommand.Parameters.AddWithValue("@BenutzerName", txtBenutzerName.Text.Trim)
                myCommand.Parameters.AddWithValue("@Produkt", txtProdukt.Text.Trim)
                ' Each matching row gets its own prompt. With several rows, one confirmation is
                ' enough for the deletion to happen, even if other prompts were declined.
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()
                If myReader.HasRows Then
                    While myReader.Read
                        ' The name is checked again on the client with an exact string comparison,
                        ' which is stricter than the SQL filter under a case-insensitive
                        ' collation.
                        If myReader.GetString(1) = txtBenutzerName.Text.Trim Then
                            ' A NULL StartZeit means no login time is stored, so this prompt
                            ' leaves the time out.
                            If myReader.IsDBNull(3) Then
                                If MsgBox("Soll der Benutzer " + txtBenutzerName.Text + " aus der Loginliste gelöscht werden?", MsgBoxStyle.OkCancel, "Branevo AG") = MsgBoxResult.Ok Then
                                    LoginOk = False
                                Else
                                    BenutzerNok = False
                                End If
                            Else
                                If MsgBox("Soll der Benutzer " + txtBenutzerName.Text + ", eingeloggt am " + myReader.GetDateTime(3) + ", aus der Loginliste gelöscht werden?", MsgBoxStyle.OkCancel, "Branevo AG") = MsgBoxResult.Ok Then
                                    LoginOk = False
                                Else
                                    BenutzerNok = False
                                End If
                            End If
                        End If
                    End While
                End If
                myCommand.Dispose()
                myReader.Close()
                If LoginOk Then
                    If BenutzerNok Then
                        MsgBox("Benutzer " & txtBenutzerName.Text & " nicht eingeloggt!", MsgBoxStyle.Critical, "Branevo AG")
                    End If
                Else
                    btnOK.Enabled = True
                    btnQuit.Enabled = True
                    ' The loop runs 101 steps of 250 ms, about 25 seconds, on the UI thread, so
                    ' Refresh is needed for the bar to repaint.
                    For i = 0 To 100
                        ProgressBar1.Value = i
                        Threading.Thread.Sleep(250)
                        Refresh()
                    Next
                    Me.DialogResult = Windows.Forms.DialogResult.None
                    ' Passes the trimmed product and user name, the same values the query used.
                    Call BenutzerLoginListeAus(txtProdukt.Text.Trim, txtBenutzerName.Text.Trim)
                    MsgBox("Benutzer gelöscht!", MsgBoxStyle.Critical, "Branevo AG")
                    ProgressBar1.Value = 0
                    ' Setting OK closes the form when it is shown modally.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            Catch ex As Exception
                ' Errors from reading or removing are only reported, so the code still reaches the
                ' connection close below.
                MsgBox("Fehler beim Lesen/Speichern in Login-Liste: " + ex.Message, MsgBoxStyle.Critical, "Branevo AG")
            End Try
            myConnection.Close()
        Else
            MsgBox("Der Code für die Freigabe ist falsch!", MsgBoxStyle.Critical, "Branevo AG")
        End If

    End Sub

End Class
