' Stand-in for the grid of the Infragistics.Win.UltraWinGrid namespace (UltraGrid and the object
' model the program walks: DisplayLayout, Bands, Columns, Header, Override, Rows, Cells, Selected,
' ActiveRowScrollRegion, SortedColumns, ClickCellEventArgs and the enums it sets).
' UltraGrid hosts a DataGridView that does the binding, display, selection and sorting; the
' object model reads and writes that DataGridView.
Imports System.ComponentModel

Namespace Infragistics.Win.UltraWinGrid

    Public Enum Activation
        AllowEdit = 0
        NoEdit = 2
        Disabled = 3
    End Enum

    Public Enum ColumnStyle
        [Default] = 0
        [Boolean]
        [Date]
        [Double]
        DoubleNonNegative
        FormattedText
        IntegerNonNegative
        MaskedEdit
        Text
    End Enum

    Public Enum SortIndicator
        None = 0
        Ascending = 1
        Descending = 2
    End Enum

    Public Enum CellClickAction
        [Default] = 0
        RowSelect = 1
    End Enum

    Public Enum SelectType
        [Default] = 0
        [Single] = 2
        Extended = 3
    End Enum

    Public Enum AllowAddNew
        [Default] = 0
        Yes = 2
    End Enum

    Public Enum HeaderClickAction
        [Default] = 0
        SortSingle = 1
    End Enum

    Public Enum RowSizing
        [Default] = 0
        AutoFree = 1
    End Enum

    ''' <summary>The grid control. Its DataGridView child fills it.</summary>
    Public Class UltraGrid
        Inherits Control
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Friend ReadOnly View As New DataGridView()
        Private ReadOnly _layout As UltraGridLayout
        Private ReadOnly _rows As RowsCollection
        Private ReadOnly _selected As Selected
        Private ReadOnly _scrollRegion As RowScrollRegion
        Private ReadOnly _columns As New Dictionary(Of DataGridViewColumn, UltraGridColumn)
        Private ReadOnly _rowCache As New Dictionary(Of Object, UltraGridRow)
        Private _sortingByCode As Boolean
        Private _binding As Boolean
        Private _listChanging As Boolean
        Private _boundList As IBindingList

        ''' <summary>
        ''' The column and sort events carry plain EventArgs here, and AfterColPosChanged is raised
        ''' only while the left mouse button is down, for both moving and resizing a column;
        ''' Infragistics passes event args that describe the change.
        ''' </summary>
        Public Event AfterColPosChanged As EventHandler
        Public Event AfterSelectChange As EventHandler
        Public Event AfterSortChange As EventHandler
        Public Event ClickCell As EventHandler(Of ClickCellEventArgs)

        Public Sub New()
            _layout = New UltraGridLayout(Me)
            _rows = New RowsCollection(Me)
            _selected = New Selected(Me)
            _scrollRegion = New RowScrollRegion(Me)
            View.Dock = DockStyle.Fill
            View.AllowUserToAddRows = False
            View.AllowUserToDeleteRows = False
            View.AllowUserToResizeRows = False
            View.RowHeadersVisible = True
            View.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            View.BackgroundColor = SystemColors.Window
            Controls.Add(View)
            AddHandler View.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler View.KeyPress, Sub(s, e) OnKeyPress(e)
            AddHandler View.SelectionChanged, Sub(s, e) If Not _binding AndAlso Not _listChanging Then RaiseEvent AfterSelectChange(Me, EventArgs.Empty)
            AddHandler View.Sorted, Sub(s, e) If Not _sortingByCode Then RaiseEvent AfterSortChange(Me, EventArgs.Empty)
            AddHandler View.ColumnDisplayIndexChanged, Sub(s, e) If MouseButtons = MouseButtons.Left Then RaiseEvent AfterColPosChanged(Me, EventArgs.Empty)
            AddHandler View.ColumnWidthChanged, Sub(s, e) If MouseButtons = MouseButtons.Left Then RaiseEvent AfterColPosChanged(Me, EventArgs.Empty)
            AddHandler View.CellClick, AddressOf View_CellClick
            AddHandler View.CellFormatting, AddressOf View_CellFormatting
            AddHandler View.DataError, Sub(s, e) e.ThrowException = False
        End Sub

        Public Property DataSource As Object
            Get
                Return View.DataSource
            End Get
            Set(value As Object)
                If _boundList IsNot Nothing Then RemoveHandler _boundList.ListChanged, AddressOf BoundList_ListChanged : RemoveHandler _boundList.ListChanged, AddressOf BoundList_ListChanging
                _columns.Clear()
                _rowCache.Clear()
                ' The grid's own rows follow a refilled list before BoundList_ListChanged runs; the selection
                ' they move on the way is no user's select change (BoundList_ListChanging runs first).
                Dim before = TryCast(ListBindingHelper.GetList(value, View.DataMember), IBindingList)
                If before IsNot Nothing Then AddHandler before.ListChanged, AddressOf BoundList_ListChanging
                Rebind(value)
                ' A table bound before it is filled gets its columns later: the grid rebuilds its
                ' columns when the bound list reports a schema change.
                _boundList = TryCast(ListBindingHelper.GetList(value, View.DataMember), IBindingList)
                If _boundList IsNot Nothing Then AddHandler _boundList.ListChanged, AddressOf BoundList_ListChanged
                _layout.ApplyOverride()
            End Set
        End Property

        Public ReadOnly Property DataMember As String
            Get
                Return View.DataMember
            End Get
        End Property

        Public ReadOnly Property DisplayLayout As UltraGridLayout
            Get
                Return _layout
            End Get
        End Property

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return _rows
            End Get
        End Property

        Public ReadOnly Property Selected As Selected
            Get
                Return _selected
            End Get
        End Property

        Public ReadOnly Property ActiveRowScrollRegion As RowScrollRegion
            Get
                Return _scrollRegion
            End Get
        End Property

        ''' <summary>The row holding the current cell; setting it moves the current cell there.</summary>
        Public Property ActiveRow As UltraGridRow
            Get
                If View.CurrentCell Is Nothing Then Return Nothing
                Return RowFor(View.CurrentCell.RowIndex)
            End Get
            Set(value As UltraGridRow)
                If value Is Nothing Then
                    View.CurrentCell = Nothing
                Else
                    value.Activate()
                End If
            End Set
        End Property

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            View.Focus()
        End Sub

        Private Sub BoundList_ListChanging(sender As Object, e As ListChangedEventArgs)
            _listChanging = True
        End Sub

        Private Sub BoundList_ListChanged(sender As Object, e As ListChangedEventArgs)
            _listChanging = False
            Select Case e.ListChangedType
                Case ListChangedType.PropertyDescriptorAdded, ListChangedType.PropertyDescriptorDeleted, ListChangedType.PropertyDescriptorChanged
                    Dim props = ListBindingHelper.GetListItemProperties(_boundList)
                    If props.Count <> View.Columns.Count Then
                        _columns.Clear()
                        Rebind(View.DataSource)
                        _layout.ApplyOverride()
                    End If
                Case ListChangedType.Reset
                    ' Mono's grid may miss rows added to an unfilled table; a count check repairs it.
                    If View.Rows.Count <> _boundList.Count AndAlso View.Columns.Count > 0 Then Rebind(View.DataSource)
            End Select
        End Sub

        ' Binding moves the DataGridView's selection; that is no user's select change.
        Private Sub Rebind(value As Object)
            _binding = True
            Try
                View.DataSource = Nothing
                View.DataSource = value
            Finally
                _binding = False
            End Try
        End Sub

        Friend Function ColumnFor(c As DataGridViewColumn) As UltraGridColumn
            Dim col As UltraGridColumn = Nothing
            If Not _columns.TryGetValue(c, col) Then
                col = New UltraGridColumn(Me, c)
                _columns(c) = col
            End If
            Return col
        End Function

        Private Shared Function RowKey(r As DataGridViewRow) As Object
            Dim item = r.DataBoundItem
            Dim drv = TryCast(item, DataRowView)
            If drv IsNot Nothing Then Return drv.Row
            Return If(item, r)
        End Function

        ''' <summary>The row object at a display position; the same object comes back for the same data row.</summary>
        Friend Function RowFor(index As Integer) As UltraGridRow
            If index < 0 OrElse index >= View.Rows.Count Then Return Nothing
            Dim r = View.Rows(index)
            Dim key = RowKey(r)
            Dim row As UltraGridRow = Nothing
            If Not _rowCache.TryGetValue(key, row) Then
                row = New UltraGridRow(Me)
                _rowCache(key) = row
            End If
            row.GridRow = r
            Return row
        End Function

        Friend Sub SortBy(c As DataGridViewColumn, direction As SortIndicator)
            _sortingByCode = True
            Try
                If direction = SortIndicator.None Then
                    If _boundList IsNot Nothing AndAlso _boundList.SupportsSorting Then _boundList.RemoveSort()
                    c.HeaderCell.SortGlyphDirection = SortOrder.None
                ElseIf _boundList IsNot Nothing AndAlso _boundList.SupportsSorting Then
                    If c.SortMode = DataGridViewColumnSortMode.NotSortable Then c.SortMode = DataGridViewColumnSortMode.Programmatic
                    View.Sort(c, If(direction = SortIndicator.Ascending, ListSortDirection.Ascending, ListSortDirection.Descending))
                End If
            Finally
                _sortingByCode = False
            End Try
        End Sub

        Private Sub View_CellClick(sender As Object, e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            RaiseEvent ClickCell(Me, New ClickCellEventArgs(RowFor(e.RowIndex).Cells(e.ColumnIndex)))
        End Sub

        ' Appearances are plain property bags; they are read here each time a cell is drawn.
        Private Sub View_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim col = ColumnFor(View.Columns(e.ColumnIndex))
            Dim ov = _layout.Override
            Dim alternate = e.RowIndex Mod 2 = 1
            If alternate Then ApplyColors(e.CellStyle, ov.RowAlternateAppearance)
            ApplyColors(e.CellStyle, col.CellAppearance)
            Dim row As UltraGridRow = Nothing
            If _rowCache.TryGetValue(RowKey(View.Rows(e.RowIndex)), row) Then
                ApplyColors(e.CellStyle, row.Appearance)
                ApplyColors(e.CellStyle, row.CellAppearance)
                e.CellStyle.Font = row.CellAppearance.FontData.ApplyTo(If(e.CellStyle.Font, View.Font))
            End If
            ' A column's CellAppearance gives colours and alignment here but not its font; only
            ' the row's CellAppearance font is applied, while Infragistics applies the column's
            ' font as well.
            Dim align = Alignment(col.CellAppearance.TextHAlign, col.CellAppearance.TextVAlign)
            If align <> DataGridViewContentAlignment.NotSet Then e.CellStyle.Alignment = align
            ' Cells of a Disabled column show the disabled fore colour.
            If col.CellActivation = Activation.Disabled Then
                Dim c = If(alternate AndAlso Not ov.RowAlternateAppearance.ForeColorDisabled.IsEmpty,
                           ov.RowAlternateAppearance.ForeColorDisabled, ov.RowAppearance.ForeColorDisabled)
                e.CellStyle.ForeColor = If(c.IsEmpty, SystemColors.GrayText, c)
            End If
        End Sub

        Private Shared Sub ApplyColors(style As DataGridViewCellStyle, a As Appearance)
            If Not a.BackColor.IsEmpty Then style.BackColor = a.BackColor
            If Not a.ForeColor.IsEmpty Then style.ForeColor = a.ForeColor
        End Sub

        Friend Shared Function Alignment(h As HAlign, v As VAlign) As DataGridViewContentAlignment
            If h = HAlign.Default AndAlso v = VAlign.Default Then Return DataGridViewContentAlignment.NotSet
            Dim row = If(v = VAlign.Top, 0, 1)
            Dim col = If(h = HAlign.Center, 1, If(h = HAlign.Right, 2, 0))
            Return CType(1 << (row * 4 + col), DataGridViewContentAlignment)
        End Function
    End Class

    ''' <summary>DisplayLayout: the bands, the layout-wide Override and the rows.</summary>
    Public Class UltraGridLayout
        Private ReadOnly _grid As UltraGrid
        Private ReadOnly _bands As BandsCollection
        Private ReadOnly _override As UltraGridOverride

        Friend Sub New(grid As UltraGrid)
            _grid = grid
            _override = New UltraGridOverride(Me)
            _bands = New BandsCollection(grid, Me)
        End Sub

        Public ReadOnly Property Bands As BandsCollection
            Get
                Return _bands
            End Get
        End Property

        Public ReadOnly Property Override As UltraGridOverride
            Get
                Return _override
            End Get
        End Property

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return _grid.Rows
            End Get
        End Property

        ''' <summary>Resolves layout and band 0 settings (the band wins) onto the DataGridView.</summary>
        Friend Sub ApplyOverride()
            Dim v = _grid.View
            ' Of band 0's Override only SelectTypeRow and MaxSelectedRows are read; its other
            ' settings have no effect here, unlike Infragistics, where a band's Override setting
            ' wins over the layout's for each property.
            Dim band = _bands(0).Override
            Dim ov = _override
            v.RowHeadersVisible = ov.RowSelectors <> DefaultableBoolean.False
            v.ReadOnly = ov.AllowUpdate = DefaultableBoolean.False
            v.AllowUserToDeleteRows = ov.AllowDelete = DefaultableBoolean.True
            v.AllowUserToResizeRows = ov.RowSizing = RowSizing.AutoFree
            v.SelectionMode = If(ov.CellClickAction = CellClickAction.RowSelect, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.RowHeaderSelect)
            Dim sel = If(band.SelectTypeRow <> SelectType.Default, band.SelectTypeRow, ov.SelectTypeRow)
            Dim max = If(band.MaxSelectedRows > 0, band.MaxSelectedRows, ov.MaxSelectedRows)
            v.MultiSelect = sel <> SelectType.Single AndAlso max <> 1
            If Not ov.RowAlternateAppearance.BackColor.IsEmpty Then v.AlternatingRowsDefaultCellStyle.BackColor = ov.RowAlternateAppearance.BackColor
            If Not ov.SelectedRowAppearance.BackColor.IsEmpty Then v.DefaultCellStyle.SelectionBackColor = ov.SelectedRowAppearance.BackColor
            If Not ov.SelectedRowAppearance.ForeColor.IsEmpty Then v.DefaultCellStyle.SelectionForeColor = ov.SelectedRowAppearance.ForeColor
            v.Invalidate()
            For Each c As DataGridViewColumn In v.Columns
                c.SortMode = If(ov.HeaderClickAction = HeaderClickAction.Default OrElse ov.HeaderClickAction = HeaderClickAction.SortSingle,
                                DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.Programmatic)
            Next
        End Sub
    End Class

    ''' <summary>Override settings, for the whole layout or for one band.</summary>
    Public Class UltraGridOverride
        Private ReadOnly _layout As UltraGridLayout
        Private _rowSizing As RowSizing
        Private _rowSelectors As DefaultableBoolean
        Private _selectTypeRow As SelectType
        Private _selectTypeGroupByRow As SelectType
        Private _cellClickAction As CellClickAction
        Private _allowAddNew As AllowAddNew
        Private _allowUpdate As DefaultableBoolean
        Private _allowDelete As DefaultableBoolean
        Private _headerClickAction As HeaderClickAction
        Private _maxSelectedRows As Integer

        Friend Sub New(layout As UltraGridLayout)
            _layout = layout
            For Each a In {RowAppearance, RowAlternateAppearance, SelectedRowAppearance}
                AddHandler a.Changed, Sub(s, e) Changed()
            Next
        End Sub

        ''' <summary>
        ''' Only ForeColorDisabled of RowAppearance is read, for Disabled columns; its colours are
        ''' not applied to rows here, unlike Infragistics, which applies RowAppearance to every row.
        ''' </summary>
        Public ReadOnly Property RowAppearance As New Appearance()
        Public ReadOnly Property RowAlternateAppearance As New Appearance()
        Public ReadOnly Property SelectedRowAppearance As New Appearance()

        Private Sub Changed()
            _layout.ApplyOverride()
        End Sub

        Public Property RowSizing As RowSizing
            Get
                Return _rowSizing
            End Get
            Set(value As RowSizing)
                _rowSizing = value : Changed()
            End Set
        End Property

        Public Property RowSelectors As DefaultableBoolean
            Get
                Return _rowSelectors
            End Get
            Set(value As DefaultableBoolean)
                _rowSelectors = value : Changed()
            End Set
        End Property

        Public Property SelectTypeRow As SelectType
            Get
                Return _selectTypeRow
            End Get
            Set(value As SelectType)
                _selectTypeRow = value : Changed()
            End Set
        End Property

        ''' <summary>Kept only: the stand-in has no group-by rows.</summary>
        Public Property SelectTypeGroupByRow As SelectType
            Get
                Return _selectTypeGroupByRow
            End Get
            Set(value As SelectType)
                _selectTypeGroupByRow = value
            End Set
        End Property

        Public Property CellClickAction As CellClickAction
            Get
                Return _cellClickAction
            End Get
            Set(value As CellClickAction)
                _cellClickAction = value : Changed()
            End Set
        End Property

        ''' <summary>Kept only: rows are added through the data source, the grid shows no add row.</summary>
        Public Property AllowAddNew As AllowAddNew
            Get
                Return _allowAddNew
            End Get
            Set(value As AllowAddNew)
                _allowAddNew = value
            End Set
        End Property

        Public Property AllowUpdate As DefaultableBoolean
            Get
                Return _allowUpdate
            End Get
            Set(value As DefaultableBoolean)
                _allowUpdate = value : Changed()
            End Set
        End Property

        Public Property AllowDelete As DefaultableBoolean
            Get
                Return _allowDelete
            End Get
            Set(value As DefaultableBoolean)
                _allowDelete = value : Changed()
            End Set
        End Property

        Public Property HeaderClickAction As HeaderClickAction
            Get
                Return _headerClickAction
            End Get
            Set(value As HeaderClickAction)
                _headerClickAction = value : Changed()
            End Set
        End Property

        Public Property MaxSelectedRows As Integer
            Get
                Return _maxSelectedRows
            End Get
            Set(value As Integer)
                _maxSelectedRows = value : Changed()
            End Set
        End Property
    End Class

    Public Class BandsCollection
        Private ReadOnly _band As UltraGridBand

        Friend Sub New(grid As UltraGrid, layout As UltraGridLayout)
            _band = New UltraGridBand(grid, layout)
        End Sub

        ''' <summary>The grid shows flat lists, so there is one band, band 0.</summary>
        Default Public ReadOnly Property Item(index As Integer) As UltraGridBand
            Get
                If index <> 0 Then Throw New ArgumentOutOfRangeException(NameOf(index))
                Return _band
            End Get
        End Property
    End Class

    Public Class UltraGridBand
        Private ReadOnly _grid As UltraGrid
        Private ReadOnly _columns As ColumnsCollection
        Private ReadOnly _override As UltraGridOverride

        Friend Sub New(grid As UltraGrid, layout As UltraGridLayout)
            _grid = grid
            _columns = New ColumnsCollection(grid)
            _override = New UltraGridOverride(layout)
        End Sub

        Public ReadOnly Property Columns As ColumnsCollection
            Get
                Return _columns
            End Get
        End Property

        Public ReadOnly Property Override As UltraGridOverride
            Get
                Return _override
            End Get
        End Property

        Public ReadOnly Property HasSortedColumns As Boolean
            Get
                Return _grid.View.SortedColumn IsNot Nothing AndAlso _grid.View.SortOrder <> SortOrder.None
            End Get
        End Property

        Public ReadOnly Property SortedColumns As SortedColumnsCollection
            Get
                Return New SortedColumnsCollection(_grid)
            End Get
        End Property
    End Class

    Public Class ColumnsCollection
        Private ReadOnly _grid As UltraGrid

        Friend Sub New(grid As UltraGrid)
            _grid = grid
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As UltraGridColumn
            Get
                Return _grid.ColumnFor(_grid.View.Columns(index))
            End Get
        End Property

        Default Public ReadOnly Property Item(key As String) As UltraGridColumn
            Get
                For Each c As DataGridViewColumn In _grid.View.Columns
                    If String.Equals(c.DataPropertyName, key, StringComparison.OrdinalIgnoreCase) OrElse
                       String.Equals(c.Name, key, StringComparison.OrdinalIgnoreCase) Then Return _grid.ColumnFor(c)
                Next
                Throw New ArgumentException("Key not found: " & key, NameOf(key))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _grid.View.Columns.Count
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Holds at most one column, the DataGridView's sorted column, unlike Infragistics, where
    ''' several columns can be sorted at once.
    ''' </summary>
    Public Class SortedColumnsCollection
        Private ReadOnly _grid As UltraGrid

        Friend Sub New(grid As UltraGrid)
            _grid = grid
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return If(_grid.View.SortedColumn IsNot Nothing AndAlso _grid.View.SortOrder <> SortOrder.None, 1, 0)
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraGridColumn
            Get
                If index < 0 OrElse index >= Count Then Throw New ArgumentOutOfRangeException(NameOf(index))
                Return _grid.ColumnFor(_grid.View.SortedColumn)
            End Get
        End Property
    End Class

    Public Class UltraGridColumn
        Private ReadOnly _grid As UltraGrid
        Private ReadOnly _col As DataGridViewColumn
        Private ReadOnly _header As ColumnHeader
        Private _activation As Activation
        Private _multiLine As DefaultableBoolean

        Friend Sub New(grid As UltraGrid, col As DataGridViewColumn)
            _grid = grid
            _col = col
            _header = New ColumnHeader(col)
            AddHandler CellAppearance.Changed, Sub(s, e) grid.View.InvalidateColumn(col.Index)
            ' Only the text alignment of the header appearance reaches the DataGridView; its
            ' colours and font are ignored here, unlike Infragistics, which draws the header with
            ' them.
            AddHandler _header.Appearance.Changed,
                Sub(s, e) col.HeaderCell.Style.Alignment = UltraGrid.Alignment(_header.Appearance.TextHAlign, _header.Appearance.TextVAlign)
        End Sub

        ''' <summary>The data field the column shows, e.g. "gelesen".</summary>
        Public ReadOnly Property Key As String
            Get
                Return If(String.IsNullOrEmpty(_col.DataPropertyName), _col.Name, _col.DataPropertyName)
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Key
        End Function

        Public ReadOnly Property Index As Integer
            Get
                Return _col.Index
            End Get
        End Property

        Public ReadOnly Property Header As ColumnHeader
            Get
                Return _header
            End Get
        End Property

        Public ReadOnly Property CellAppearance As New Appearance()

        ''' <summary>Kept only; the cell's value type decides how it is edited.</summary>
        Public Property Style As ColumnStyle

        Public Property Hidden As Boolean
            Get
                Return Not _col.Visible
            End Get
            Set(value As Boolean)
                _col.Visible = Not value
            End Set
        End Property

        ''' <summary>Widths below the DataGridView minimum (2 pixels) give the minimum.</summary>
        Public Property Width As Integer
            Get
                Return _col.Width
            End Get
            Set(value As Integer)
                _col.Width = Math.Max(value, _col.MinimumWidth)
            End Set
        End Property

        ''' <summary>
        ''' Disabled and NoEdit only make the column read-only here, and Disabled also greys its
        ''' text; the cells can still be clicked, selected and made current, unlike Infragistics,
        ''' where Disabled cells cannot be activated.
        ''' </summary>
        Public Property CellActivation As Activation
            Get
                Return _activation
            End Get
            Set(value As Activation)
                _activation = value
                _col.ReadOnly = value <> Activation.AllowEdit
            End Set
        End Property

        Public Property CellMultiLine As DefaultableBoolean
            Get
                Return _multiLine
            End Get
            Set(value As DefaultableBoolean)
                _multiLine = value
                _col.DefaultCellStyle.WrapMode = If(value = DefaultableBoolean.True, DataGridViewTriState.True, DataGridViewTriState.NotSet)
            End Set
        End Property

        ''' <summary>Setting it sorts the grid by this column.</summary>
        Public Property SortIndicator As SortIndicator
            Get
                If _grid.View.SortedColumn IsNot _col Then Return SortIndicator.None
                Select Case _grid.View.SortOrder
                    Case SortOrder.Ascending : Return SortIndicator.Ascending
                    Case SortOrder.Descending : Return SortIndicator.Descending
                End Select
                Return SortIndicator.None
            End Get
            Set(value As SortIndicator)
                _grid.SortBy(_col, value)
            End Set
        End Property
    End Class

    Public Class ColumnHeader
        Private ReadOnly _col As DataGridViewColumn

        Friend Sub New(col As DataGridViewColumn)
            _col = col
        End Sub

        Public Property Caption As String
            Get
                Return _col.HeaderText
            End Get
            Set(value As String)
                _col.HeaderText = value
            End Set
        End Property

        Public ReadOnly Property Appearance As New Appearance()
    End Class

    Public Class RowsCollection
        Private ReadOnly _grid As UltraGrid

        Friend Sub New(grid As UltraGrid)
            _grid = grid
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _grid.View.Rows.Count
            End Get
        End Property

        ''' <summary>Rows in display order, as sorted.</summary>
        Default Public ReadOnly Property Item(index As Integer) As UltraGridRow
            Get
                If index < 0 OrElse index >= Count Then Throw New ArgumentOutOfRangeException(NameOf(index))
                Return _grid.RowFor(index)
            End Get
        End Property
    End Class

    Public Class UltraGridRow
        Private ReadOnly _grid As UltraGrid
        Friend GridRow As DataGridViewRow

        Friend Sub New(grid As UltraGrid)
            _grid = grid
            AddHandler Appearance.Changed, AddressOf AppearanceChanged
            AddHandler CellAppearance.Changed, AddressOf AppearanceChanged
        End Sub

        Private Sub AppearanceChanged(sender As Object, e As EventArgs)
            If GridRow IsNot Nothing AndAlso GridRow.Index >= 0 Then _grid.View.InvalidateRow(GridRow.Index)
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return GridRow.Index
            End Get
        End Property

        Public ReadOnly Property Cells As CellsCollection
            Get
                Return New CellsCollection(_grid, Me)
            End Get
        End Property

        Public ReadOnly Property Appearance As New Appearance()
        Public ReadOnly Property CellAppearance As New Appearance()

        Public Property Selected As Boolean
            Get
                Return GridRow.Selected
            End Get
            Set(value As Boolean)
                GridRow.Selected = value
            End Set
        End Property

        ''' <summary>Makes this the active row: the current cell moves to its first visible cell.</summary>
        Public Sub Activate()
            For Each c As DataGridViewCell In GridRow.Cells
                If c.Visible Then
                    _grid.View.CurrentCell = c
                    Return
                End If
            Next
        End Sub
    End Class

    Public Class CellsCollection
        Private ReadOnly _grid As UltraGrid
        Private ReadOnly _row As UltraGridRow

        Friend Sub New(grid As UltraGrid, row As UltraGridRow)
            _grid = grid
            _row = row
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As UltraGridCell
            Get
                Return New UltraGridCell(_row, _grid.ColumnFor(_grid.View.Columns(index)))
            End Get
        End Property

        Default Public ReadOnly Property Item(key As String) As UltraGridCell
            Get
                Return New UltraGridCell(_row, _grid.DisplayLayout.Bands(0).Columns(key))
            End Get
        End Property
    End Class

    Public Class UltraGridCell
        Private ReadOnly _row As UltraGridRow
        Private ReadOnly _column As UltraGridColumn

        Friend Sub New(row As UltraGridRow, column As UltraGridColumn)
            _row = row
            _column = column
        End Sub

        Public ReadOnly Property Row As UltraGridRow
            Get
                Return _row
            End Get
        End Property

        Public ReadOnly Property Column As UltraGridColumn
            Get
                Return _column
            End Get
        End Property

        ''' <summary>The value of the bound field (DBNull for a null); setting it writes the data row.</summary>
        Public Property Value As Object
            Get
                Dim drv = TryCast(_row.GridRow.DataBoundItem, DataRowView)
                If drv IsNot Nothing Then Return drv.Row(_column.Key)
                Return _row.GridRow.Cells(_column.Index).Value
            End Get
            Set(value As Object)
                Dim drv = TryCast(_row.GridRow.DataBoundItem, DataRowView)
                If drv IsNot Nothing Then
                    drv.Row(_column.Key) = If(value, DBNull.Value)
                Else
                    _row.GridRow.Cells(_column.Index).Value = value
                End If
            End Set
        End Property
    End Class

    ''' <summary>The grid's Selected: the selected rows, and the cells selected outside them.</summary>
    Public Class Selected
        Private ReadOnly _rows As SelectedRowsCollection
        Private ReadOnly _cells As SelectedCellsCollection

        Friend Sub New(grid As UltraGrid)
            _rows = New SelectedRowsCollection(grid)
            _cells = New SelectedCellsCollection(grid)
        End Sub

        Public ReadOnly Property Cells As SelectedCellsCollection
            Get
                Return _cells
            End Get
        End Property

        Public ReadOnly Property Rows As SelectedRowsCollection
            Get
                Return _rows
            End Get
        End Property
    End Class

    Public Class SelectedRowsCollection
        Private ReadOnly _grid As UltraGrid

        Friend Sub New(grid As UltraGrid)
            _grid = grid
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _grid.View.SelectedRows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraGridRow
            Get
                Return _grid.RowFor(_grid.View.SelectedRows(index).Index)
            End Get
        End Property

        Public Sub Clear()
            _grid.View.ClearSelection()
        End Sub
    End Class

    ''' <summary>
    ''' Only a count is given here; unlike Infragistics, the selected cells themselves cannot be
    ''' read.
    ''' </summary>
    Public Class SelectedCellsCollection
        Private ReadOnly _grid As UltraGrid

        Friend Sub New(grid As UltraGrid)
            _grid = grid
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _grid.View.SelectedCells.Cast(Of DataGridViewCell)().Count(Function(c) Not c.OwningRow.Selected)
            End Get
        End Property
    End Class

    ''' <summary>ActiveRowScrollRegion: which rows the grid shows.</summary>
    Public Class RowScrollRegion
        Private ReadOnly _grid As UltraGrid

        Friend Sub New(grid As UltraGrid)
            _grid = grid
        End Sub

        Public ReadOnly Property FirstRow As UltraGridRow
            Get
                Return _grid.RowFor(_grid.View.FirstDisplayedScrollingRowIndex)
            End Get
        End Property

        ''' <summary>The index of the first shown row.</summary>
        Public Property ScrollPosition As Integer
            Get
                Return Math.Max(_grid.View.FirstDisplayedScrollingRowIndex, 0)
            End Get
            Set(value As Integer)
                If value >= 0 AndAlso value < _grid.View.Rows.Count Then _grid.View.FirstDisplayedScrollingRowIndex = value
            End Set
        End Property

        Public Sub ScrollRowIntoView(row As UltraGridRow)
            If row Is Nothing OrElse row.Index < 0 Then Return
            Dim v = _grid.View
            If row.GridRow.Displayed Then Return
            If v.Rows.GetRowCount(DataGridViewElementStates.Visible) > 0 Then v.FirstDisplayedScrollingRowIndex = row.Index
        End Sub
    End Class

    Public Class ClickCellEventArgs
        Inherits EventArgs
        Private ReadOnly _cell As UltraGridCell

        Public Sub New(cell As UltraGridCell)
            _cell = cell
        End Sub

        Public ReadOnly Property Cell As UltraGridCell
            Get
                Return _cell
            End Get
        End Property
    End Class
End Namespace
