Imports System.Data.SqlClient
''' <summary>
''' Lists the text templates (mTextkonserven) of the company for choosing one. The caller sets
''' gLstCode (first six characters of the service code, "0" for free wording) and reads the
''' chosen code from strTextKonserve after OK. New and changed templates go through frmTextKons.
''' </summary>
Public Class frmTextKonsWahl
    ''' <summary>
    ''' Written only by btnOK_Click, trimmed, just before DialogResult is set to OK; a click on OK
    ''' with no row selected leaves it as "" and keeps the dialog open.
    ''' </summary>
    Public strTextKonserve As String = ""

    ''' <summary>
    ''' True only while Load sets txtCode, so txtCode_ValueChanged does not fill the grid a second
    ''' time in between.
    ''' </summary>
    Dim bolLaden As Boolean

    Private Sub frmTextKonsWahl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rkTest As Microsoft.Win32.RegistryKey

        ' Saved bounds are used only when funcRegistry returns True; any exception while reading
        ' them, including a missing key that leaves rkTest as Nothing, falls back to centring on
        ' the parent.
        If funcRegistry("CurrentUser", "TextKonsWahl", "Left", "IXRERA") Then
            rkTest = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\TextKonsWahl", True)
            Try
                Me.StartPosition = FormStartPosition.Manual
                Me.Left = rkTest.GetValue("Left")
                Me.Top = rkTest.GetValue("Top")
                Me.Width = rkTest.GetValue("Width")
                Me.Height = rkTest.GetValue("Height")
            Catch ex As Exception
                Me.StartPosition = FormStartPosition.CenterParent
            End Try
            rkTest = Nothing
        End If

        DataGridFormatieren(DataGridTextKons)

        ' A service code preselects its templates; when it has none, all templates are listed.
        bolLaden = True
        ' Example: gLstCode "AB1234" puts "AB1234" in txtCode and lists codes starting with it; if
        ' that finds 0 rows, the filter is cleared and every template of the company is loaded
        ' instead.
        If gLstCode IsNot Nothing AndAlso gLstCode.Trim.Length > 0 AndAlso gLstCode <> "0" Then
            txtCode.Text = gLstCode.Trim
            If PopulateDataGridTextKons() = 0 Then
                txtCode.Text = ""
                PopulateDataGridTextKons()
            End If
        Else
            txtCode.Text = ""
            PopulateDataGridTextKons()
        End If
        bolLaden = False
        txtCode.Focus()
    End Sub

    Private Sub frmTextKonsWahl_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim rkTextKons As Microsoft.Win32.RegistryKey
        ' The key was created by funcRegistry in Load.
        rkTextKons = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\TextKonsWahl", True)
        ' Bounds are saved only in the normal window state, so minimised or maximised bounds never
        ' replace the stored size; with no key, nothing is written.
        If rkTextKons IsNot Nothing AndAlso Me.WindowState = FormWindowState.Normal Then
            rkTextKons.SetValue("Left", Me.Left)
            rkTextKons.SetValue("Top", Me.Top)
            rkTextKons.SetValue("Width", Me.Width)
            rkTextKons.SetValue("Height", Me.Height)
        End If
    End Sub

    ''' <summary>
    ''' Fills the grid with the templates whose code starts with txtCode and returns their number.
    ''' </summary>
    Private Function PopulateDataGridTextKons() As Integer
        Dim dtTextKons As New DataTable
        Dim iCount As Integer = 0
        Dim strSQL As String

        strSQL = "SELECT TextKonservenId, Code, Text, Anzahl FROM mTextkonserven WHERE FirmaId = @FirmaId"
        ' The filter is a prefix match: txtCode "AB" becomes "AB%" and matches "AB" and "AB12". A
        ' "%" or "_" typed into txtCode also acts as a LIKE wildcard.
        If txtCode.Text.Trim.Length > 0 Then strSQL &= " AND Code like @Code"
        strSQL &= " ORDER BY Code ASC"

        If myDatabase = "MSSQL" Then
            Dim sqlConn As New SqlConnection(myConnectionString)
            Try
                Dim myAdapter As New SqlDataAdapter(strSQL, sqlConn)
                myAdapter.SelectCommand.Parameters.AddWithValue("@FirmaId", gFirma)
                ' @Code is passed on every call but is referenced only when the LIKE clause was
                ' appended.
                myAdapter.SelectCommand.Parameters.AddWithValue("@Code", txtCode.Text.Trim & "%")
                ' Fill opens and closes the connection itself and returns the number of rows
                ' added. On error, iCount stays 0 and the grid is bound to an empty table.
                iCount = myAdapter.Fill(dtTextKons)
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Textkonserven: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            sqlConn.Close()
        End If

        ' For any database other than MSSQL the table has no columns, so the layout below is
        ' skipped and 0 entries are reported.
        DataGridTextKons.DataSource = dtTextKons
        ' Column indexes follow the SELECT order: id (hidden), Code, Text, Anzahl.
        If DataGridTextKons.ColumnCount > 3 Then
            DataGridTextKons.Columns(0).Visible = False
            DataGridTextKons.Columns(1).HeaderText = "Code"
            DataGridTextKons.Columns(1).Width = 80
            DataGridTextKons.Columns(2).HeaderText = "Bezeichnung"
            DataGridTextKons.Columns(2).Width = 520
            DataGridTextKons.Columns(3).HeaderText = "Anzahl"
            DataGridTextKons.Columns(3).Width = 70
        End If

        ' Example: 1 row gives "1 Eintrag gefunden" and 5 rows give "5 Einträge gefunden".
        If iCount = 0 Then
            ToolStripStatusLabel1.Text = "Keine Einträge gefunden"
        ElseIf iCount > 1 Then
            ToolStripStatusLabel1.Text = iCount & " Einträge gefunden"
        Else
            ToolStripStatusLabel1.Text = iCount & " Eintrag gefunden"
        End If
        Return iCount
    End Function

    ''' <summary>Code of the selected row, "" when none is selected.</summary>
    Private Function GewaehlterCode() As String
        If DataGridTextKons.CurrentRow Is Nothing Then Return ""
        ' Cell 1 holds Code; a DBNull or empty cell counts as no selection.
        Dim objCode As Object = DataGridTextKons.CurrentRow.Cells(1).Value
        If objCode Is Nothing OrElse IsDBNull(objCode) Then Return ""
        Return CStr(objCode).Trim
    End Function

    Private Sub txtCode_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCode.ValueChanged
        ' Each change to txtCode queries the database again with the new prefix.
        If Not bolLaden Then PopulateDataGridTextKons()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        strTextKonserve = GewaehlterCode()
        If strTextKonserve.Length = 0 Then
            MsgBox("Bitte zuerst eine Textkonserve wählen!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If
        ' Setting DialogResult closes the modal dialog, and the caller then reads strTextKonserve.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub DataGridTextKons_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridTextKons.CellDoubleClick
        ' RowIndex is -1 for the header row, so double clicks there are ignored.
        If e.RowIndex >= 0 Then btnOK_Click(sender, EventArgs.Empty)
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        Dim frmForm As New frmTextKons
        frmForm.DatenLoeschen()
        ' The list is reloaded with the current filter only when frmTextKons returns OK.
        If frmForm.ShowDialog(Me) = DialogResult.OK Then PopulateDataGridTextKons()
        frmForm.Dispose()
    End Sub

    Private Sub btnAendern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAendern.Click
        Dim strCode As String = GewaehlterCode()
        If strCode.Length = 0 Then
            MsgBox("Bitte zuerst eine Textkonserve wählen!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If
        Dim frmForm As New frmTextKons
        ' The code must be set before DatenLesen runs, and both happen before the dialog is shown.
        frmForm.strSuche = strCode
        frmForm.DatenLesen()
        If frmForm.ShowDialog(Me) = DialogResult.OK Then PopulateDataGridTextKons()
        frmForm.Dispose()
    End Sub

    Private Sub Hilfe(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ' The help topic is the form's Name followed by ".htm".
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, Me.Name & ".htm")
    End Sub
End Class
