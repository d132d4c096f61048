' Checks the status combo box when focus leaves it, forcing an empty entry back to the first item
' and showing an error when no item is selected.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Partial Public Class frmBenutzer

    Private Sub cmbStatus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStatus.Leave

        If cmbStatus.Text = "" Then
            ' With no items, an empty status is accepted silently.
            If cmbStatus.Items.Count > 0 Then
                MsgBox("Bitte Status wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbStatus.SelectedIndex = 0
                Exit Sub
            End If
        Else
            If cmbStatus.SelectedIndex < 0 Then
                MsgBox("Status nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                Exit Sub
            End If
            ' Replaces the typed text with the selected item's exact display text.
            cmbStatus.Text = cmbStatus.Items(cmbStatus.SelectedIndex).DisplayText
            cmbStatus.Refresh()
        End If
    End Sub

End Class
