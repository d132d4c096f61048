' Builds a one-line caption from the project groups in lbProjektgruppen, and closes the form from
' its quit button.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms
Imports Symmetric
Imports HashEncryption
Imports System.Math
Imports System.Net.Mail
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports Infragistics.Win.UltraWinToolTip
Imports SiemiDataDLL
Imports Infragistics.Win

Partial Public Class frmAusUms
    Inherits System.Windows.Forms.Form

    Private Function ProjektGruppenAnzeige() As String
        Dim result As String
        Dim eintrag As String
        Dim i As Integer
        result = ""
        ' An empty list leaves the result as an empty string.
        If lbProjektgruppen.Items.Count > 0 Then
            For i = 0 To lbProjektgruppen.Items.Count - 1
                eintrag = CStr(lbProjektgruppen.Items(i))
                If result.Length > 0 Then
                    ' Mid from position 5 drops each entry's first four characters, so "0012Bau"
                    ' contributes "Bau"; entries need at least four characters.
                    result = result + " / " + Mid(eintrag, 5, eintrag.Length - 4)
                Else
                    ' Only the first entry gets the label, because result is still empty then.
                    result = result + "Projektgruppe(n): " + Mid(eintrag, 5, eintrag.Length - 4)
                End If
            Next
        End If
        Return result
    End Function

    Private Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

End Class
