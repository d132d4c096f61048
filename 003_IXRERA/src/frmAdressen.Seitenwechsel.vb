' Manages tab switching on the address form and the grid events that drive it. Every tab click
' first checks whether another page has unsaved edits. If the matching FunkStop function returns
' True, processing stops. Otherwise the chosen page is loaded for the address at gIntRow in
' DataGridAdressen, keyed by that row's cell 1. gIntRow, gIntAnzahl, bolChange and the sort fields
' are form-wide state shared with the rest of the class. The grid handlers write that state, and
' the tab handler reads it to pick the record each page shows.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Security.Permissions
Imports Microsoft.Win32
Imports System.Data.SqlClient

Imports Infragistics.Win.UltraWinSpellChecker
Imports Infragistics.Win.Text
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmAdressen
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each branch handles one SelectedIndex from 0 to 6 and repeats the same pending-edit guard
    ''' before loading its page. Each branch except 4 ends by setting both CancelButton and
    ''' AcceptButton, so Escape and Enter act on that page's close and save or new buttons.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        Dim gIntRowT As Integer
        Dim strSuchThema As String

        ' CreateObject binds late, which compiles only because Option Strict is Off above.
        oFSO = CreateObject("Scripting.FileSystemObject")
        If TabControl1.SelectedIndex = 0 Then
            Cursor.Current = Cursors.AppStarting
            Me.Text = "Adressen bearbeiten"

            ' A "&Speichern" caption on btnNeu1 or btnNeu5, or an enabled btnSpeichern2 or
            ' btnSpeichern3, marks a page being edited. The ElseIf chain calls at most one
            ' FunkStop. If page 1 is in edit mode and btnSpeichern2 is also enabled, only
            ' FunkStop1 is asked.
            If btnNeu1.Text = "&Speichern" Then
                If FunkStop1() Then
                    Exit Sub
                End If
            ElseIf btnSpeichern2.Enabled = True Then
                If FunkStop2() Then
                    Exit Sub
                End If
            ElseIf btnSpeichern3.Enabled = True Then
                If FunkStop3() Then
                    Exit Sub
                End If
            ElseIf btnNeu5.Text = "&Speichern" Then
                If FunkStop5() Then
                    Exit Sub
                End If
            End If
            ' gIntRow is copied before PopulateAdressen and written back afterwards. Whatever the
            ' reload leaves in it, the earlier index is what gets reselected below.
            gIntRowT = gIntRow

            PopulateAdressen()
            gIntRow = gIntRowT

            ' The row count comes from the binding manager of the grid's data source and bounds
            ' gIntRow. With 10 rows and gIntRow = 12, the Else branch selects row 0 instead.
            gIntAnzahl = DataGridAdressen.BindingContext(DataGridAdressen.DataSource, DataGridAdressen.DataMember).Count
            If gIntRow >= 0 And gIntRow < gIntAnzahl Then
                DataGridAdressen.Rows(gIntRow).Selected = True
                DataGridAdressen.ActiveRowScrollRegion.ScrollRowIntoView(DataGridAdressen.Rows(gIntRow))

            Else
                ' On an empty grid nothing is selected or scrolled.
                If gIntAnzahl > 0 Then
                    DataGridAdressen.Rows(0).Selected = True
                    DataGridAdressen.ActiveRowScrollRegion.ScrollRowIntoView(DataGridAdressen.Rows(0))
                End If
            End If
            GitterFormatieren()
            CancelButton = btnClose
            AcceptButton = btnOK
            ' bolChange is False on the list page. The detail pages set it True only after their
            ' fields are filled.
            bolChange = False
        ElseIf TabControl1.SelectedIndex = 1 Then
            If btnNeu1.Text = "&Speichern" Then
                If FunkStop1() Then
                    Exit Sub
                End If
            ElseIf btnSpeichern2.Enabled = True Then
                If FunkStop2() Then
                    Exit Sub
                End If
            ElseIf btnSpeichern3.Enabled = True Then
                If FunkStop3() Then
                    Exit Sub
                End If
            ElseIf btnNeu5.Text = "&Speichern" Then
                If FunkStop5() Then
                    Exit Sub
                End If
            End If
            ' strModeA is cleared and the fields reset by FelderNeu before DatenLesen fills them.
            ' Seite1Sperren then runs on the loaded page.
            strModeA = ""
            FelderNeu()
            gIntAnzahl = DataGridAdressen.BindingContext(DataGridAdressen.DataSource, DataGridAdressen.DataMember).Count
            If gIntRow >= 0 And gIntRow < gIntAnzahl Then
                ' Cell 1 of the selected row is the key each detail page loads by. Without a valid
                ' row, DatenLesen receives an empty key.
                strSuchThema = CType(DataGridAdressen.DisplayLayout.Rows(gIntRow).Cells(1).Value, String)
                DatenLesen(strSuchThema)
            Else
                DatenLesen("")
            End If
            Seite1Sperren()

            GitterFormatieren()
            CancelButton = btnClose1
            AcceptButton = btnNeu1
            bolChange = True
            txtSuchschluessel.Focus()
        ElseIf TabControl1.SelectedIndex = 2 Then
            ' Unlike the other branches, bolChange is cleared before the guard, so it stays False
            ' if a FunkStop ends the handler.
            bolChange = False

            If btnNeu1.Text = "&Speichern" Then
                If FunkStop1() Then
                    Exit Sub
                End If
            ElseIf btnSpeichern2.Enabled = True Then
                If FunkStop2() Then
                    Exit Sub
                End If
            ElseIf btnSpeichern3.Enabled = True Then
                If FunkStop3() Then
                    Exit Sub
                End If
            ElseIf btnNeu5.Text = "&Speichern" Then
                If FunkStop5() Then
                    Exit Sub
                End If
            End If

            gIntAnzahl = DataGridAdressen.BindingContext(DataGridAdressen.DataSource, DataGridAdressen.DataMember).Count
            If gIntRow >= 0 And gIntRow < gIntAnzahl Then
                strSuchThema = CType(DataGridAdressen.DisplayLayout.Rows(gIntRow).Cells(1).Value, String)
            Else
                strSuchThema = ""
            End If

            ' FelderNeu2 resets the fields in both paths. With a valid row, DatenLesen2 then fills
            ' them for the key shown in lblSuchschluessel2. Without one, the page stays blank.
            If gIntRow >= 0 And gIntRow < gIntAnzahl Then
                strSuchThema = CType(DataGridAdressen.DisplayLayout.Rows(gIntRow).Cells(1).Value, String)
                lblSuchschluessel2.Text = strSuchThema
                FelderNeu2()
                DatenLesen2(strSuchThema)
            Else
                FelderNeu2()
            End If
            FelderEinblenden2()

            GitterFormatieren()

            CancelButton = btnClose2
            AcceptButton = btnSpeichern2
            bolChange = True
        ElseIf TabControl1.SelectedIndex = 3 Then
            If btnNeu1.Text = "&Speichern" Then
                If FunkStop1() Then
                    Exit Sub
                End If
            ElseIf btnSpeichern2.Enabled = True Then
                If FunkStop2() Then
                    Exit Sub
                End If
            ElseIf btnSpeichern3.Enabled = True Then
                If FunkStop3() Then
                    Exit Sub
                End If
            ElseIf btnNeu5.Text = "&Speichern" Then
                If FunkStop5() Then
                    Exit Sub
                End If
            End If
            ' The remarks grid is repopulated before the current address key is looked up and
            ' loaded by DatenLesen3.
            PopulateBemerkung()
            gIntAnzahl = DataGridAdressen.BindingContext(DataGridAdressen.DataSource, DataGridAdressen.DataMember).Count
            If gIntRow >= 0 And gIntRow < gIntAnzahl Then
                strSuchThema = CType(DataGridAdressen.DisplayLayout.Rows(gIntRow).Cells(1).Value, String)
            Else
                strSuchThema = ""
            End If
            lblSuchschluessel3.Text = strSuchThema
            DatenLesen3(strSuchThema)

            GitterFormatieren()
            CancelButton = btnClose3
            AcceptButton = btnSpeichern3
            bolChange = True
        ElseIf TabControl1.SelectedIndex = 4 Then

            If btnNeu1.Text = "&Speichern" Then
                If FunkStop1() Then
                    Exit Sub
                End If
            ElseIf btnSpeichern2.Enabled = True Then
                If FunkStop2() Then
                    Exit Sub
                End If
            ElseIf btnSpeichern3.Enabled = True Then
                If FunkStop3() Then
                    Exit Sub
                End If
            ElseIf btnNeu5.Text = "&Speichern" Then
                If FunkStop5() Then
                    Exit Sub
                End If
            End If

            Cursor.Current = Cursors.AppStarting

            SetUpComboBox()

            ' The list view image list is set twice, with True and then False as the second
            ' argument, before switching to details view.
            ExpTreeLib.SystemImageListManager.SetListViewImageList(Me.lv1, True, False)
            ExpTreeLib.SystemImageListManager.SetListViewImageList(Me.lv1, False, False)

            Me.lv1.View = View.Details

            gIntAnzahl = DataGridAdressen.BindingContext(DataGridAdressen.DataSource, DataGridAdressen.DataMember).Count
            If gIntRow >= 0 And gIntRow < gIntAnzahl Then
                strSuchThema = CType(DataGridAdressen.DisplayLayout.Rows(gIntRow).Cells(1).Value, String)
            Else
                ' Without a valid grid row, this page falls back to the search-key text box rather
                ' than an empty key. The folder opened is then the plain concatenation
                ' gstrHauptPfad & key.
                strSuchThema = txtSuchschluessel.Text
            End If
            lblSuchschluessel4.Text = strSuchThema

            ' Any exception from listing the folder shows the same missing-path message, whatever
            ' its actual cause.
            Try
                DateienInPfadAnzeigen(gstrHauptPfad & strSuchThema)
            Catch
                MsgBox("Dokumentepfad nicht vorhanden! Bitte wählen Sie ein gültiges Verzeichnis!", MsgBoxStyle.Critical, "Musterhaus Programme")
            End Try

            GitterFormatieren()
            CancelButton = btnClose4
        ElseIf TabControl1.SelectedIndex = 5 Then

            If btnNeu1.Text = "&Speichern" Then
                If FunkStop1() Then
                    Exit Sub
                End If
            ElseIf btnSpeichern2.Enabled = True Then
                If FunkStop2() Then
                    Exit Sub
                End If
            ElseIf btnSpeichern3.Enabled = True Then
                If FunkStop3() Then
                    Exit Sub
                End If
            ElseIf btnNeu5.Text = "&Speichern" Then
                If FunkStop5() Then
                    Exit Sub
                End If
            End If

            gIntAnzahl = DataGridAdressen.BindingContext(DataGridAdressen.DataSource, DataGridAdressen.DataMember).Count
            If gIntRow >= 0 And gIntRow < gIntAnzahl Then
                strSuchThema = CType(DataGridAdressen.DisplayLayout.Rows(gIntRow).Cells(1).Value, String)
            Else
                strSuchThema = ""
            End If

            lblSuchschluessel5.Text = strSuchThema
            PopulateUnterAdressen()
            ' The sub-address grid's click handler is invoked directly with this event's sender
            ' and e. This fills the page for its current row without a user click.
            DataGridUnterAdressen_Click(sender, e)

            GitterFormatieren()
            CancelButton = btnClose5
            AcceptButton = btnNeu5
            ' The form title carries the current address key on this page only. Tabs 0 and 6 reset
            ' it to the plain title.
            Me.Text = "Adressen bearbeiten - " & strSuchThema
        ElseIf TabControl1.SelectedIndex = 6 Then
            If btnNeu1.Text = "&Speichern" Then
                If FunkStop1() Then
                    Exit Sub
                End If
            ElseIf btnSpeichern2.Enabled = True Then
                If FunkStop2() Then
                    Exit Sub
                End If
            ElseIf btnSpeichern3.Enabled = True Then
                If FunkStop3() Then
                    Exit Sub
                End If
            ElseIf btnNeu5.Text = "&Speichern" Then
                If FunkStop5() Then
                    Exit Sub
                End If
            End If
            PopulateAdressengruppen()

            GitterFormatieren()
            CancelButton = btnClose6
            AcceptButton = btnNeu6
            Me.Text = "Adressen bearbeiten"
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking an address performs the tab-1 load steps itself. It takes the active row
    ''' into gIntRow, reads that record, and then shows TabPage2 with page 1's buttons and lock
    ''' state.
    ''' </summary>
    Private Sub DataGridAdressen_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strSuchThema As String

        bolChange = False

        FelderNeu()
        gIntAnzahl = DataGridAdressen.BindingContext(DataGridAdressen.DataSource, DataGridAdressen.DataMember).Count
        ' gIntRow is only updated when a row is selected and an active row exists. Otherwise its
        ' previous value is used.
        If DataGridAdressen.Selected.Rows.Count > 0 Then
            If Not IsNothing(DataGridAdressen.ActiveRow) Then
                gIntRow = DataGridAdressen.ActiveRow.Index
            End If
        End If
        ' A negative index with rows present becomes 0, so the first address loads.
        If gIntAnzahl > 0 And gIntRow < 0 Then
            gIntRow = 0
        End If
        If gIntRow >= 0 And gIntRow < gIntAnzahl Then
            strSuchThema = CType(DataGridAdressen.DisplayLayout.Rows(gIntRow).Cells(1).Value, String)
            DatenLesen(strSuchThema)
        Else
            ' When no valid row exists, gIntRow is set to 0 and no record is read, so the page
            ' shows the fields as FelderNeu left them.
            gIntRow = 0
        End If
        strModeA = ""
        TabControl1.SelectedTab = TabPage2

        CancelButton = btnClose1
        AcceptButton = btnNeu1

        Seite1Sperren()
        bolChange = True
    End Sub


    ''' <summary>
    ''' On a selection change, the active row's index is stored in gIntRow whenever a row is
    ''' selected. Later tab switches use that value as the current address.
    ''' </summary>
    Private Sub DataGridAdressen_AfterSelectChange(ByVal sender As Object, ByVal e As EventArgs)
        Dim GitterRowIndex As Integer
        Dim intRowcount As Integer
        Dim strSuchThema As String

        GitterRowIndex = 0
        intRowcount = 0

        gIntAnzahl = DataGridAdressen.BindingContext(DataGridAdressen.DataSource, DataGridAdressen.DataMember).Count
        If DataGridAdressen.Selected.Rows.Count > 0 Then
            If Not IsNothing(DataGridAdressen.ActiveRow) Then
                gIntRow = DataGridAdressen.ActiveRow.Index
            End If
        End If

        If GitterRowIndex >= 0 And GitterRowIndex < intRowcount Then
            strSuchThema = CType(DataGridAdressen.DisplayLayout.Rows(gIntRow).Cells(1).Value, String)
            DatenLesen(strSuchThema)
            Seite1Sperren()
        End If

    End Sub

    ''' <summary>
    ''' Only the first sorted column of band 0 is recorded. intSortExpression holds its index as
    ''' Short, and strSortDirection is "1" for ascending and "2" otherwise. If the band has no
    ''' sorted columns, the previous values remain.
    ''' </summary>
    Private Sub DataGridAdressen_AfterSortChange(ByVal sender As Object, ByVal e As EventArgs)
        Dim SortedColumns As SortedColumnsCollection

        If DataGridAdressen.DisplayLayout.Bands(0).HasSortedColumns Then
            SortedColumns = DataGridAdressen.DisplayLayout.Bands(0).SortedColumns
            If SortedColumns.Count > 0 Then
                intSortExpression = CType(SortedColumns(0).Index, Short)
                If DataGridAdressen.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = SortIndicator.Ascending Then
                    strSortDirection = "1"
                Else
                    strSortDirection = "2"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a group behaves exactly like pressing btnChange6.
    ''' </summary>
    Private Sub DataGridAdressenGruppen_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        btnChange6_Click(sender, e)
    End Sub


    ''' <summary>
    ''' The row used is the current cell's row, not necessarily a selected one, and column 1 of that
    ''' row is the key passed to DatenLesen3Suche. Nothing happens unless at least one row is
    ''' selected.
    ''' </summary>
    Private Sub DataGridBemerkung_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strSuchThema As String
        Dim y As Integer

        If DataGridBemerkung.SelectedRows.Count > 0 Then
            gIntAnzahl = DataGridBemerkung.BindingContext(DataGridBemerkung.DataSource, DataGridBemerkung.DataMember).Count
            y = DataGridBemerkung.CurrentCellAddress.Y
            If y >= 0 And y < gIntAnzahl Then
                strSuchThema = CStr(DataGridBemerkung(1, y).Value)
                DatenLesen3Suche(strSuchThema)
                lblSuchschluesselSuche.Text = strSuchThema
            Else
                ' An out-of-range current row resets gIntRow, the address-grid index, rather than
                ' any index of this grid.
                gIntRow = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-click repeats the single-click lookup step for step, so either gesture loads the same
    ''' remark.
    ''' </summary>
    Private Sub DataGridBemerkung_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strSuchThema As String
        Dim y As Integer

        If DataGridBemerkung.SelectedRows.Count > 0 Then
            gIntAnzahl = DataGridBemerkung.BindingContext(DataGridBemerkung.DataSource, DataGridBemerkung.DataMember).Count
            y = DataGridBemerkung.CurrentCellAddress.Y
            If y >= 0 And y < gIntAnzahl Then
                strSuchThema = CStr(DataGridBemerkung(1, y).Value)
                DatenLesen3Suche(strSuchThema)
                lblSuchschluesselSuche.Text = strSuchThema
            Else
                gIntRow = 0
            End If
        End If
    End Sub

End Class
