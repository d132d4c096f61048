Imports System.Reflection
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

' The grid rules the forms rely on: binding before Fill, cell values by row/column, hidden columns
' and captions, the events raised on user actions, sorting.
Public Class UltraGridTests
    Implements IDisposable

    Private ReadOnly form As New Form()
    Private ReadOnly grid As New UltraGrid()
    Private ReadOnly table As New DataTable()

    Public Sub New()
        form.Controls.Add(grid)
        grid.Size = New Size(400, 200)
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    ' Like the forms: bind the empty table, then let "Fill" create the columns and rows.
    Private Sub Fill()
        grid.DataSource = table
        table.Columns.Add("Id", GetType(Integer))
        table.Columns.Add("Art", GetType(String))
        table.Rows.Add(1, "Frist")
        table.Rows.Add(3, "Anruf")
        table.Rows.Add(2, "Brief")
        Application.DoEvents()
    End Sub

    Private ReadOnly Property View As DataGridView
        Get
            Return grid.Controls.OfType(Of DataGridView)().Single()
        End Get
    End Property

    ' Simulates what the DataGridView does on a user's mouse action.
    Private Sub UserAction(name As String, e As EventArgs)
        GetType(DataGridView).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(View, {e})
    End Sub

    <Fact>
    Public Sub BoundBeforeFill_ShowsTheTableAndWritesCellValues()
        Fill()
        Assert.Equal(2, grid.DisplayLayout.Bands(0).Columns.Count)
        Assert.Equal(3, grid.Rows.Count)
        Assert.Equal(3, grid.BindingContext(grid.DataSource, grid.DataMember).Count)
        Assert.Equal("Anruf", grid.DisplayLayout.Rows(1).Cells(1).Value)
        Assert.Equal(2, grid.Rows(2).Cells("Id").Value)
        grid.Rows(0).Cells("Art").Value = "Termin"
        Assert.Equal("Termin", table.Rows(0)("Art"))
        table.Rows(0)("Art") = DBNull.Value
        Assert.Equal(DBNull.Value, grid.Rows(0).Cells(1).Value)
    End Sub

    <Fact>
    Public Sub BindsADataView()
        Fill()
        grid.DataSource = New DataView(table, "Id > 1", "Id", DataViewRowState.CurrentRows)
        Assert.Equal(2, grid.Rows.Count)
        Assert.Equal("Brief", grid.Rows(0).Cells(1).Value)
    End Sub

    <Fact>
    Public Sub HiddenColumnAndCaptionReachTheView()
        Fill()
        With grid.DisplayLayout.Bands(0)
            .Columns(0).Hidden = True
            .Columns(1).Header.Caption = "Pendenz-Art"
            .Columns(1).Header.Appearance.TextHAlign = HAlign.Center
        End With
        Assert.False(View.Columns(0).Visible)
        Assert.Equal("Pendenz-Art", View.Columns(1).HeaderText)
        Assert.Equal(DataGridViewContentAlignment.MiddleCenter, View.Columns(1).HeaderCell.Style.Alignment)
    End Sub

    <Fact>
    Public Sub UserClicks_RaiseClickCellSelectChangeAndDoubleClick()
        Dim clicked As ClickCellEventArgs = Nothing, selectChanges = 0, doubleClicks = 0
        AddHandler grid.AfterSelectChange, Sub(s, e) selectChanges += 1
        UltraGridFormatieren()
        Fill()
        Assert.Equal(0, selectChanges)
        AddHandler grid.ClickCell, Sub(s, e) clicked = e
        AddHandler grid.DoubleClick, Sub(s, e) doubleClicks += 1
        View.CurrentCell = View.Rows(2).Cells(1)
        UserAction("OnCellClick", New DataGridViewCellEventArgs(1, 2))
        UserAction("OnDoubleClick", EventArgs.Empty)
        Assert.Equal(2, clicked.Cell.Row.Index)
        Assert.Equal("Art", clicked.Cell.Column.ToString)
        Assert.True(selectChanges > 0)
        Assert.Equal(1, doubleClicks)
        ' What the double-click handlers read.
        Assert.Equal(1, grid.Selected.Rows.Count)
        Assert.Equal(2, grid.ActiveRow.Index)
        grid.Rows(0).Activate()
        Assert.Equal(0, grid.ActiveRow.Index)
        grid.Selected.Rows.Clear()
        Assert.Equal(0, grid.Selected.Rows.Count)
    End Sub

    <Fact>
    Public Sub SortIndicator_SortsTheRows_HeaderClickRaisesAfterSortChange()
        Fill()
        UltraGridFormatieren()
        Dim sortChanges = 0
        AddHandler grid.AfterSortChange, Sub(s, e) sortChanges += 1
        grid.DisplayLayout.Bands(0).Columns(0).SortIndicator = SortIndicator.Descending
        Assert.Equal({3, 2, 1}, Enumerable.Range(0, 3).Select(Function(i) CInt(grid.Rows(i).Cells(0).Value)))
        Assert.Equal(0, sortChanges)
        Dim header = View.GetCellDisplayRectangle(1, -1, False)
        UserAction("OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(1, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, header.X + 5, header.Y + 5, 0)))
        Assert.Equal(1, sortChanges)
        Dim band = grid.DisplayLayout.Bands(0)
        Assert.True(band.HasSortedColumns)
        Assert.Equal(1, band.SortedColumns(0).Index)
        Assert.Equal(SortIndicator.Ascending, band.Columns(1).SortIndicator)
        Assert.Equal("Anruf", grid.Rows(0).Cells(1).Value)
    End Sub

    ' The settings of ModuleTools.UltraGridFormatieren for a single-row selection.
    Private Sub UltraGridFormatieren()
        With grid.DisplayLayout
            .Override.CellClickAction = CellClickAction.RowSelect
            .Override.AllowUpdate = DefaultableBoolean.False
            .Override.HeaderClickAction = HeaderClickAction.SortSingle
            .Override.SelectTypeRow = SelectType.Single
            .Bands(0).Override.SelectTypeRow = SelectType.Extended
            .Bands(0).Override.MaxSelectedRows = 1
        End With
    End Sub
End Class
