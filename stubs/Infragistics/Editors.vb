' Stand-in for the editor controls of Infragistics.Win.UltraWinEditors (Infragistics NetAdvantage for
' Windows Forms), each built on the nearest Windows Forms control: UltraComboEditor on ComboBox,
' UltraTextEditor and UltraNumericEditor on TextBox, UltraDateTimeEditor on MaskedTextBox,
' UltraCheckEditor on CheckBox, UltraOptionSet on a panel of RadioButtons, UltraPictureBox on
' PictureBox, UltraTrackBar on TrackBar. Written from the program's calls; looks-only settings are
' kept and applied where a Windows Forms property matches.
Imports System.ComponentModel
Imports System.Globalization
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinEditors

    Public Enum NumericType
        [Integer] = 0
        [Double]
        [Single]
    End Enum

    ''' <summary>The text part of an editor (Editor property): caret and selection of its text box.</summary>
    Public Class TextEditorPart
        Private ReadOnly mBox As TextBoxBase
        Friend Sub New(box As TextBoxBase)
            mBox = box
        End Sub
        Public Property SelectionStart As Integer
            Get
                Return mBox.SelectionStart
            End Get
            Set(value As Integer)
                mBox.SelectionStart = value
            End Set
        End Property
        Public Property SelectionLength As Integer
            Get
                Return mBox.SelectionLength
            End Get
            Set(value As Integer)
                mBox.SelectionLength = value
            End Set
        End Property
        Public ReadOnly Property TextLength As Integer
            Get
                Return mBox.TextLength
            End Get
        End Property
    End Class

    Friend Module EditorShared
        Function ToWinBorder(style As UIElementBorderStyle) As BorderStyle
            Return If(style = UIElementBorderStyle.None, BorderStyle.None, If(style = UIElementBorderStyle.InsetSoft OrElse style = UIElementBorderStyle.Raised, BorderStyle.Fixed3D, BorderStyle.FixedSingle))
        End Function
        Function IsNull(v As Object) As Boolean
            Return v Is Nothing OrElse IsDBNull(v)
        End Function
        Function CaseChar(c As Char, casing As CharacterCasing) As Char
            If casing = CharacterCasing.Upper Then Return Char.ToUpper(c)
            If casing = CharacterCasing.Lower Then Return Char.ToLower(c)
            Return c
        End Function
    End Module

    ''' <summary>Combo box over a ValueList: items carry DataValue and DisplayText; filled from Items or
    ''' from DataSource/DataMember with ValueMember/DisplayMember. Value is the selected item's
    ''' DataValue (the typed text when no item matches).</summary>
    Partial Public Class UltraComboEditor
        Inherits ComboBox
        Implements ISupportInitialize

        Private ReadOnly mValueList As New ValueList()
        Private mDataSource As Object
        Private mDataMember As String = ""
        Private mDisplayMember As String = ""
        Private mValueMember As String = ""
        Private mBoundList As IBindingList
        Private mUpdating As Integer
        Private mLastValue As Object
        Private WithEvents mAppearance As Appearance
        Private mAutoCompleteMode As Infragistics.Win.AutoCompleteMode

        Public Event SelectionChanged As EventHandler
        Public Event ValueChanged As EventHandler
        Public Event AfterEnterEditMode As EventHandler

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDown
            AddHandler mValueList.ItemsChanged, AddressOf ValueListItemsChanged
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Property LimitToList As Boolean
        Public Property Nullable As Boolean = True
        ''' <summary>
        ''' NullText is only stored and never drawn, while Infragistics' combo editor shows it in
        ''' place of a null value.
        ''' </summary>
        Public Property NullText As String = ""
        ''' <summary>
        ''' HasMRUList and MaxMRUItems are only stored and no recently used items are kept, whereas
        ''' Infragistics' combo editor lists the most recently chosen items, up to MaxMRUItems, at
        ''' the top of its drop-down.
        ''' </summary>
        Public Property HasMRUList As Boolean
        Public Property MaxMRUItems As Integer = 10
        ''' <summary>
        ''' UseFlatMode and AlphaBlendMode are only stored, so the ComboBox keeps the standard
        ''' Windows drawing; Infragistics uses them to draw a flat look and to blend translucent
        ''' images.
        ''' </summary>
        Public Property UseFlatMode As DefaultableBoolean
        Public Property AlphaBlendMode As AlphaBlendMode
        ''' <summary>
        ''' AutoSuggestFilterMode is only stored: suggestions come from the Windows Forms list
        ''' autocomplete, which matches items by their start, so a Contains filter as in
        ''' Infragistics finds nothing extra here.
        ''' </summary>
        Public Property AutoSuggestFilterMode As AutoSuggestFilterMode
        Public Property CharacterCasing As CharacterCasing
        ''' <summary>
        ''' BorderStyle is only stored, since a ComboBox has no border setting; Infragistics draws
        ''' the chosen border around the editor.
        ''' </summary>
        Public Shadows Property BorderStyle As UIElementBorderStyle

        Public Shadows ReadOnly Property Items As ValueListItemsCollection
            Get
                Return mValueList.ValueListItems
            End Get
        End Property
        Public Property SortStyle As ValueListSortStyle
            Get
                Return mValueList.SortStyle
            End Get
            Set(value As ValueListSortStyle)
                mValueList.SortStyle = value
            End Set
        End Property

        Public Property Appearance As Appearance
            Get
                If mAppearance Is Nothing Then mAppearance = New Appearance()
                Return mAppearance
            End Get
            Set(value As Appearance)
                mAppearance = value
                If value IsNot Nothing Then value.ApplyTo(Me)
            End Set
        End Property
        Private Sub mAppearance_Changed(sender As Object, e As EventArgs) Handles mAppearance.Changed
            mAppearance.ApplyTo(Me)
        End Sub

        Public Shadows Property AutoCompleteMode As Infragistics.Win.AutoCompleteMode
            Get
                Return mAutoCompleteMode
            End Get
            Set(value As Infragistics.Win.AutoCompleteMode)
                mAutoCompleteMode = value
                Select Case value
                    Case Infragistics.Win.AutoCompleteMode.Append : MyBase.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
                    Case Infragistics.Win.AutoCompleteMode.Suggest, Infragistics.Win.AutoCompleteMode.SuggestWithTextPrepended : MyBase.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
                    Case Infragistics.Win.AutoCompleteMode.SuggestAppend : MyBase.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
                    Case Else : MyBase.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
                End Select
                MyBase.AutoCompleteSource = If(MyBase.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None, AutoCompleteSource.None, AutoCompleteSource.ListItems)
            End Set
        End Property

        ' ---- data binding ----
        Public Shadows Property DataSource As Object
            Get
                Return mDataSource
            End Get
            Set(value As Object)
                mDataSource = value : Bind()
            End Set
        End Property
        Public Property DataMember As String
            Get
                Return mDataMember
            End Get
            Set(value As String)
                mDataMember = If(value, "") : Bind()
            End Set
        End Property
        Public Shadows Property DisplayMember As String
            Get
                Return mDisplayMember
            End Get
            Set(value As String)
                mDisplayMember = If(value, "") : Bind()
            End Set
        End Property
        Public Shadows Property ValueMember As String
            Get
                Return mValueMember
            End Get
            Set(value As String)
                mValueMember = If(value, "") : Bind()
            End Set
        End Property

        Private Sub Bind()
            If mBoundList IsNot Nothing Then RemoveHandler mBoundList.ListChanged, AddressOf BoundListChanged
            mBoundList = Nothing
            If mDataSource Is Nothing Then Exit Sub
            mBoundList = TryCast(ListBindingHelper.GetList(mDataSource, mDataMember), IBindingList)
            If mBoundList IsNot Nothing Then AddHandler mBoundList.ListChanged, AddressOf BoundListChanged
            FillFromList()
        End Sub

        Private Function Member(props As PropertyDescriptorCollection, name As String) As PropertyDescriptor
            If String.IsNullOrEmpty(name) OrElse props Is Nothing Then Return Nothing
            Dim p = props.Find(name, True)
            If p Is Nothing AndAlso name.Contains(".") Then p = props.Find(name.Substring(name.LastIndexOf("."c) + 1), True)
            Return p
        End Function

        Private Function ItemFor(row As Object, props As PropertyDescriptorCollection) As ValueListItem
            Dim vp = Member(props, mValueMember), dp = Member(props, mDisplayMember)
            Dim v = If(vp IsNot Nothing, vp.GetValue(row), If(dp IsNot Nothing, dp.GetValue(row), row))
            Dim d = If(dp IsNot Nothing, dp.GetValue(row), v)
            Return New ValueListItem(v, If(IsNull(d), "", d.ToString()))
        End Function

        Private Sub FillFromList()
            Dim list = TryCast(ListBindingHelper.GetList(mDataSource, mDataMember), IList)
            If list Is Nothing Then Exit Sub
            Dim props = ListBindingHelper.GetListItemProperties(list)
            Dim newItems As New List(Of ValueListItem)
            For Each row In list
                newItems.Add(ItemFor(row, props))
            Next
            mUpdating += 1
            Try
                Items.Clear()
                Items.AddRange(newItems)
            Finally
                mUpdating -= 1
            End Try
            Rebuild()
        End Sub

        Private Sub BoundListChanged(sender As Object, e As ListChangedEventArgs)
            Dim list = TryCast(sender, IList)
            If e.ListChangedType = ListChangedType.ItemAdded AndAlso list IsNot Nothing AndAlso e.NewIndex = list.Count - 1 AndAlso Items.Count = list.Count - 1 AndAlso SortStyle = ValueListSortStyle.None Then
                Dim it = ItemFor(list(e.NewIndex), ListBindingHelper.GetListItemProperties(list))
                mUpdating += 1
                Try
                    Items.Add(it)
                    MyBase.Items.Add(it)
                Finally
                    mUpdating -= 1
                End Try
            Else
                FillFromList()
            End If
        End Sub

        ' ---- items shown by the ComboBox ----
        Private Sub ValueListItemsChanged(sender As Object, e As EventArgs)
            If mUpdating = 0 Then Rebuild()
        End Sub

        Private Sub Rebuild()
            Dim sel = If(MyBase.SelectedIndex >= 0 AndAlso MyBase.SelectedIndex < MyBase.Items.Count, TryCast(MyBase.Items(MyBase.SelectedIndex), ValueListItem), Nothing)
            Dim txt = MyBase.Text
            mUpdating += 1
            Try
                If mValueList.SortStyle <> ValueListSortStyle.None Then mValueList.Sort()
                BeginUpdate()
                MyBase.Items.Clear()
                MyBase.Items.AddRange(Items.ToArray())
                EndUpdate()
                Dim idx = If(sel IsNot Nothing, Items.IndexOf(sel), -1)
                If idx < 0 AndAlso sel IsNot Nothing Then idx = Items.IndexOfDataValue(sel.DataValue) ' rebuilt from the data source
                ' A selected item that left the list takes its text with it; a typed text stays.
                If idx >= 0 Then MyBase.SelectedIndex = idx Else If sel IsNot Nothing Then MyBase.Text = "" Else If MyBase.Text <> txt Then MyBase.Text = txt
            Finally
                mUpdating -= 1
            End Try
            If MyBase.SelectedIndex < 0 AndAlso sel IsNot Nothing Then OnSelectionChanged()
            CheckValueChanged()
        End Sub

        ' ---- selection and value ----
        Public Shadows Property SelectedItem As ValueListItem
            Get
                Dim i = MyBase.SelectedIndex
                Return If(i >= 0 AndAlso i < Items.Count, Items(i), Nothing)
            End Get
            Set(value As ValueListItem)
                Dim i = If(value Is Nothing, -1, Items.IndexOf(value))
                If i < 0 AndAlso value IsNot Nothing Then i = Items.IndexOfDataValue(value.DataValue)
                SelectedIndex = i
            End Set
        End Property

        Public Overrides Property SelectedIndex As Integer
            Get
                Return MyBase.SelectedIndex
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= MyBase.Items.Count Then value = -1
                If value = -1 AndAlso MyBase.SelectedIndex = -1 Then
                    If MyBase.Text <> "" Then MyBase.Text = ""
                    Exit Property
                End If
                MyBase.SelectedIndex = value
                If value = -1 Then MyBase.Text = ""
            End Set
        End Property

        ''' <summary>The selected item's DataValue; with no item selected the item whose text is typed,
        ''' else the typed text (Nothing when empty).</summary>
        Public Property Value As Object
            Get
                Dim it = SelectedItem
                If it IsNot Nothing AndAlso it.DisplayText = MyBase.Text Then Return it.DataValue
                Dim i = FindStringExact(MyBase.Text)
                If i >= 0 Then Return Items(i).DataValue
                If it IsNot Nothing AndAlso MyBase.Text = "" Then Return it.DataValue
                If MyBase.Text = "" Then Return Nothing
                Return MyBase.Text
            End Get
            Set(value As Object)
                Dim i = Items.IndexOfDataValue(value)
                If i >= 0 Then
                    SelectedIndex = i
                ElseIf IsNull(value) Then
                    SelectedIndex = -1
                Else
                    If MyBase.SelectedIndex >= 0 Then MyBase.SelectedIndex = -1
                    MyBase.Text = value.ToString()
                End If
                CheckValueChanged()
            End Set
        End Property

        ''' <summary>Setting the text selects the item with that text, if there is one.</summary>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                If value Is Nothing Then value = ""
                If value = MyBase.Text Then Exit Property ' the same text changes nothing
                Dim i = If(value = "", -1, FindStringExact(value))
                If i >= 0 Then
                    MyBase.SelectedIndex = i
                Else
                    If MyBase.SelectedIndex >= 0 Then MyBase.SelectedIndex = -1
                    MyBase.Text = value
                End If
            End Set
        End Property

        Public Overloads Function IsItemInList() As Boolean
            Return IsItemInList(MyBase.Text)
        End Function
        Public Overloads Function IsItemInList(text As String) As Boolean
            Return FindStringExact(text) >= 0
        End Function

        Private Sub OnSelectionChanged()
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub
        Private Sub CheckValueChanged()
            If mUpdating > 0 Then Exit Sub
            Dim v = Value
            If ValueListItemsCollection.ValuesEqual(v, mLastValue) AndAlso (v Is Nothing) = (mLastValue Is Nothing) Then Exit Sub
            mLastValue = v
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If mUpdating > 0 Then Exit Sub
            OnSelectionChanged()
            CheckValueChanged()
        End Sub
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            CheckValueChanged()
        End Sub
        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            RaiseEvent AfterEnterEditMode(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            e.KeyChar = CaseChar(e.KeyChar, CharacterCasing)
            MyBase.OnKeyPress(e)
        End Sub
        ''' <summary>Typed text that is an item's text selects that item.</summary>
        Private Sub SelectTypedItem()
            Dim i = If(MyBase.Text = "", -1, FindStringExact(MyBase.Text))
            If i >= 0 AndAlso i <> MyBase.SelectedIndex Then MyBase.SelectedIndex = i
        End Sub
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then SelectTypedItem()
            MyBase.OnKeyDown(e)
        End Sub
        Protected Overrides Sub OnLeave(e As EventArgs)
            SelectTypedItem()
            If LimitToList AndAlso MyBase.Text <> "" AndAlso Not IsItemInList() Then
                Dim it = SelectedItem
                Text = If(it Is Nothing, "", it.DisplayText)
            End If
            MyBase.OnLeave(e)
        End Sub
        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            If mAppearance IsNot Nothing Then mAppearance.ApplyTo(Me)
        End Sub
    End Class

    ''' <summary>Text box whose Value is its text.</summary>
    Partial Public Class UltraTextEditor
        Inherits TextBox
        Implements ISupportInitialize

        Private WithEvents mAppearance As Appearance
        Private ReadOnly mAppearances As New AppearancesCollection()
        Private mEditor As TextEditorPart
        Public Event ValueChanged As EventHandler
        Public Event AfterEnterEditMode As EventHandler

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Property Nullable As Boolean = True
        ''' <summary>
        ''' AlphaBlendMode and TextRenderingMode are only stored; Infragistics uses them for
        ''' translucent images and to choose GDI or GDI+ text output.
        ''' </summary>
        Public Property AlphaBlendMode As AlphaBlendMode
        Public Property TextRenderingMode As TextRenderingMode

        Public Shadows Property BorderStyle As UIElementBorderStyle
            Get
                Return mBorder
            End Get
            Set(value As UIElementBorderStyle)
                mBorder = value : MyBase.BorderStyle = ToWinBorder(value)
            End Set
        End Property
        Private mBorder As UIElementBorderStyle

        Public Property Appearance As Appearance
            Get
                If mAppearance Is Nothing Then mAppearance = New Appearance()
                Return mAppearance
            End Get
            Set(value As Appearance)
                mAppearance = value
                If value IsNot Nothing Then value.ApplyTo(Me) : TextAlign = value.HorizontalAlignment()
            End Set
        End Property
        Private Sub mAppearance_Changed(sender As Object, e As EventArgs) Handles mAppearance.Changed
            mAppearance.ApplyTo(Me) : TextAlign = mAppearance.HorizontalAlignment()
        End Sub
        Public ReadOnly Property Appearances As AppearancesCollection
            Get
                Return mAppearances
            End Get
        End Property

        Public ReadOnly Property Editor As TextEditorPart
            Get
                If mEditor Is Nothing Then mEditor = New TextEditorPart(Me)
                Return mEditor
            End Get
        End Property

        ''' <summary>The text; setting Nothing or DBNull empties it.</summary>
        Public Property Value As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(IsNull(value), "", value.ToString())
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            RaiseEvent AfterEnterEditMode(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            If mAppearance IsNot Nothing Then mAppearance.ApplyTo(Me)
        End Sub
    End Class

    ''' <summary>Number box. MaskInput ("{LOC}-nnn,nnn.nn": sign, digits, group separator, decimals)
    ''' sets what can be typed and the format shown; Value is a number of NumericType within
    ''' MinValue/MaxValue, 0 when the box is empty; setting Nothing or DBNull empties it.</summary>
    Partial Public Class UltraNumericEditor
        Inherits TextBox
        Implements ISupportInitialize

        Private WithEvents mAppearance As Appearance
        Private mEditor As TextEditorPart
        Private mNumericType As NumericType = NumericType.Integer
        Private mMaskInput As String = ""
        Private mDecimals As Integer = 0
        Private mSigned As Boolean = False
        Private mGroup As Boolean = False
        Private mLastValue As Object
        Private mBorder As UIElementBorderStyle
        Public Event ValueChanged As EventHandler
        Public Event AfterEnterEditMode As EventHandler

        Public Sub New()
            TextAlign = HorizontalAlignment.Right
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Property MinValue As Object
        Public Property MaxValue As Object
        ''' <summary>
        ''' NullText, PromptChar and the mask settings down to TabNavigation are only stored: the
        ''' box is a plain TextBox that shows no null text, prompt characters or mask literals, and
        ''' Tab always leaves it, while Infragistics' numeric editor draws these and can move
        ''' between mask sections with Tab.
        ''' </summary>
        Public Property NullText As String = ""
        Public Property PromptChar As Char = "_"c
        Public Property AlphaBlendMode As AlphaBlendMode
        Public Property UseFlatMode As DefaultableBoolean
        ''' <summary>
        ''' SpinButtonDisplayStyle is only stored and no spin buttons are drawn, unlike
        ''' Infragistics' numeric editor, which shows up and down buttons to step the value
        ''' according to this setting.
        ''' </summary>
        Public Property SpinButtonDisplayStyle As ButtonDisplayStyle
        Public Property MaskClipMode As UltraWinMaskedEdit.MaskMode
        Public Property MaskDisplayMode As UltraWinMaskedEdit.MaskMode
        Public Property TabNavigation As UltraWinMaskedEdit.MaskedEditTabNavigation

        Public Shadows Property BorderStyle As UIElementBorderStyle
            Get
                Return mBorder
            End Get
            Set(value As UIElementBorderStyle)
                mBorder = value : MyBase.BorderStyle = ToWinBorder(value)
            End Set
        End Property

        Public Property Appearance As Appearance
            Get
                If mAppearance Is Nothing Then mAppearance = New Appearance()
                Return mAppearance
            End Get
            Set(value As Appearance)
                mAppearance = value
                If value IsNot Nothing Then value.ApplyTo(Me)
            End Set
        End Property
        Private Sub mAppearance_Changed(sender As Object, e As EventArgs) Handles mAppearance.Changed
            mAppearance.ApplyTo(Me)
        End Sub

        Public ReadOnly Property Editor As TextEditorPart
            Get
                If mEditor Is Nothing Then mEditor = New TextEditorPart(Me)
                Return mEditor
            End Get
        End Property

        Public Property NumericType As NumericType
            Get
                Return mNumericType
            End Get
            Set(value As NumericType)
                mNumericType = value : Reformat()
            End Set
        End Property

        Public Property MaskInput As String
            Get
                Return mMaskInput
            End Get
            Set(value As String)
                mMaskInput = If(value, "")
                Dim m = mMaskInput.Replace("{LOC}", "")
                mSigned = m.Contains("-")
                mGroup = m.Contains(",")
                Dim dot = m.IndexOf("."c)
                mDecimals = If(dot >= 0, m.Substring(dot + 1).Count(Function(c) c = "n"c), 0)
                Reformat()
            End Set
        End Property

        Private ReadOnly Property Decimals As Integer
            Get
                Return If(mNumericType = NumericType.Integer, 0, If(mMaskInput = "", 2, mDecimals))
            End Get
        End Property

        Private Function Nfi() As NumberFormatInfo
            Return CultureInfo.CurrentCulture.NumberFormat
        End Function

        ''' <summary>The number in the text, Nothing when empty or not a number.</summary>
        Private Function ParseText(t As String) As Decimal?
            t = If(t, "").Trim()
            If t = "" OrElse t = "-" Then Return Nothing
            Dim d As Decimal
            If Decimal.TryParse(t, NumberStyles.Number, CultureInfo.CurrentCulture, d) Then Return d
            Return Nothing
        End Function

        Private Function Clamp(d As Decimal) As Decimal
            If Not IsNull(MinValue) AndAlso IsNumeric(MinValue) AndAlso d < CDec(MinValue) Then d = CDec(MinValue)
            If Not IsNull(MaxValue) AndAlso IsNumeric(MaxValue) AndAlso d > CDec(MaxValue) Then d = CDec(MaxValue)
            Return d
        End Function

        Private Function Typed(d As Decimal) As Object
            Select Case mNumericType
                Case NumericType.Double : Return CDbl(d)
                Case NumericType.Single : Return CSng(d)
                Case Else : Return CInt(Math.Round(d))
            End Select
        End Function

        Private Function Format(d As Decimal) As String
            Dim f = If(mGroup, "#,##0", "0") & If(Decimals > 0, "." & New String("0"c, Decimals), "")
            Return d.ToString(f, CultureInfo.CurrentCulture)
        End Function

        Private Sub Reformat()
            Dim d = ParseText(Text)
            If d.HasValue Then MyBase.Text = Format(Clamp(Math.Round(d.Value, Decimals)))
        End Sub

        ''' <summary>The number shown (rounded to the mask's decimals, within Min/MaxValue);
        ''' 0 when empty.</summary>
        Public Property Value As Object
            Get
                Dim d = ParseText(Text)
                Return Typed(If(d.HasValue, Clamp(Math.Round(d.Value, Decimals)), 0D))
            End Get
            Set(value As Object)
                If IsNull(value) OrElse (TypeOf value Is String AndAlso CStr(value).Trim() = "") Then
                    MyBase.Text = ""
                Else
                    MyBase.Text = Format(Clamp(Math.Round(CDec(value), Decimals)))
                End If
            End Set
        End Property

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            Dim c = e.KeyChar
            Dim sep = Nfi().NumberDecimalSeparator
            If Char.IsControl(c) OrElse Char.IsDigit(c) Then
            ElseIf c = "-"c AndAlso mSigned AndAlso SelectionStart = 0 Then
            ElseIf Decimals > 0 AndAlso (c.ToString() = sep OrElse c = "."c OrElse c = ","c) AndAlso Not Text.Contains(sep) Then
                If c.ToString() <> sep Then
                    e.Handled = True
                    SelectedText = sep
                End If
            Else
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Dim v = Value
            If mLastValue IsNot Nothing AndAlso v.Equals(mLastValue) Then Exit Sub
            mLastValue = v
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            RaiseEvent AfterEnterEditMode(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub OnLeave(e As EventArgs)
            Reformat()
            MyBase.OnLeave(e)
        End Sub
        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            If mAppearance IsNot Nothing Then mAppearance.ApplyTo(Me)
        End Sub
    End Class

    ''' <summary>Date box on a MaskedTextBox laid out as the culture's day, month and 4-digit year
    ''' (dd.MM.yyyy in German); a button drops down a calendar. Value is the Date typed, Nothing
    ''' while the date is empty or incomplete; setting Nothing or DBNull empties it.</summary>
    Partial Public Class UltraDateTimeEditor
        Inherits MaskedTextBox
        Implements ISupportInitialize

        Private WithEvents mAppearance As Appearance
        Private mPattern As String
        Private mMaskInput As String = ""
        Private mLastValue As Object
        Private WithEvents mButton As New DropButton()
        Private WithEvents mCalendar As New MonthCalendar()
        Private WithEvents mDrop As Form
        Public Event ValueChanged As EventHandler
        Public Event AfterCloseUp As EventHandler
        Public Event AfterEnterEditMode As EventHandler

        Public Sub New()
            SetPattern("")
            Value = Date.Today
            mButton.Dock = DockStyle.Right
            mButton.Width = 16
            mButton.Cursor = Cursors.Default
            Controls.Add(mButton)
            mCalendar.MaxSelectionCount = 1
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' AlphaBlendMode and UseFlatMode are only stored, so the MaskedTextBox keeps the standard
        ''' Windows look; Infragistics draws the flat look and translucent images they ask for.
        ''' </summary>
        Public Property AlphaBlendMode As AlphaBlendMode
        Public Property UseFlatMode As DefaultableBoolean

        Public Property DropDownButtonDisplayStyle As ButtonDisplayStyle
            Get
                Return mButtonStyle
            End Get
            Set(value As ButtonDisplayStyle)
                mButtonStyle = value : mButton.Visible = value <> ButtonDisplayStyle.Never
            End Set
        End Property
        Private mButtonStyle As ButtonDisplayStyle

        ''' <summary>Date mask such as "{LOC}mm/dd/yyyy": with {LOC} (or empty) the culture's date order
        ''' and separator are used.</summary>
        Public Property MaskInput As String
            Get
                Return mMaskInput
            End Get
            Set(value As String)
                mMaskInput = If(value, "") : SetPattern(mMaskInput)
            End Set
        End Property

        Private Sub SetPattern(maskInput As String)
            Dim v = Value
            Dim dtf = CultureInfo.CurrentCulture.DateTimeFormat
            Dim p = dtf.ShortDatePattern
            ' Only "hh" and "ss" are read from maskInput: the date part always takes the culture's
            ' short-date order and separator, so "mm/dd/yyyy" without {LOC} still gives dd.MM.yyyy
            ' in a German culture, whereas Infragistics keeps the order and separators written in
            ' a mask without {LOC}.
            Dim order = New String(p.ToLowerInvariant().Where(Function(c) "dmy".Contains(c)).Distinct().ToArray())
            Dim parts = order.Select(Function(c) If(c = "d"c, "dd", If(c = "m"c, "MM", "yyyy")))
            mPattern = String.Join(dtf.DateSeparator, parts)
            If maskInput.Contains("hh") Then mPattern &= " HH:mm" & If(maskInput.Contains("ss"), ":ss", "")
            Dim m = New String(mPattern.Select(Function(c) If(Char.IsLetter(c), "0"c, c)).ToArray())
            Mask = m.Replace(dtf.DateSeparator, "/")
            Value = v
        End Sub

        Public Property Appearance As Appearance
            Get
                If mAppearance Is Nothing Then mAppearance = New Appearance()
                Return mAppearance
            End Get
            Set(value As Appearance)
                mAppearance = value
                If value IsNot Nothing Then value.ApplyTo(Me)
            End Set
        End Property
        Private Sub mAppearance_Changed(sender As Object, e As EventArgs) Handles mAppearance.Changed
            mAppearance.ApplyTo(Me)
        End Sub

        Public Property Value As Object
            Get
                If mPattern Is Nothing Then Return Nothing
                Dim d As Date
                If DateTime.TryParseExact(MyBase.Text, mPattern, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return d
                Return Nothing
            End Get
            Set(value As Object)
                If IsNull(value) OrElse (TypeOf value Is String AndAlso Not IsDate(value)) Then
                    MyBase.Text = ""
                Else
                    MyBase.Text = CDate(value).ToString(mPattern, CultureInfo.CurrentCulture)
                End If
            End Set
        End Property

        ''' <summary>The text; an editor with no digit entered (no date) reads "" rather than the mask's
        ''' literals and prompts.</summary>
        Public Overrides Property Text As String
            Get
                Dim p = MaskedTextProvider
                If p IsNot Nothing AndAlso mPattern IsNot Nothing AndAlso p.AssignedEditPositionCount = 0 Then Return ""
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property

        Private Sub mButton_Click(sender As Object, e As EventArgs) Handles mButton.Click
            If Not Enabled OrElse Me.ReadOnly Then Exit Sub
            If mDrop Is Nothing Then
                mDrop = New Form() With {.FormBorderStyle = FormBorderStyle.None, .ShowInTaskbar = False, .StartPosition = FormStartPosition.Manual, .TopMost = True}
                mDrop.Controls.Add(mCalendar)
            End If
            Dim v = Value
            mCalendar.SetDate(If(v Is Nothing, Date.Today, CDate(v)))
            mDrop.ClientSize = mCalendar.Size
            mDrop.Location = PointToScreen(New Point(0, Height))
            mDrop.Show(FindForm())
            mCalendar.Focus()
        End Sub
        Private Sub mCalendar_DateSelected(sender As Object, e As DateRangeEventArgs) Handles mCalendar.DateSelected
            Value = e.Start
            CloseUp()
        End Sub
        Private Sub mCalendar_KeyDown(sender As Object, e As KeyEventArgs) Handles mCalendar.KeyDown
            If e.KeyCode = Keys.Escape Then CloseUp()
        End Sub
        Private Sub mDrop_Deactivate(sender As Object, e As EventArgs) Handles mDrop.Deactivate
            CloseUp()
        End Sub
        Private Sub CloseUp()
            If mDrop Is Nothing OrElse Not mDrop.Visible Then Exit Sub
            mDrop.Hide()
            Focus()
            RaiseEvent AfterCloseUp(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso mDrop IsNot Nothing Then mDrop.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>The drop-down arrow at the right of the box.</summary>
        Private Class DropButton
            Inherits Control
            Protected Overrides Sub OnPaint(e As PaintEventArgs)
                ControlPaint.DrawComboButton(e.Graphics, ClientRectangle, If(Enabled, ButtonState.Normal, ButtonState.Inactive))
            End Sub
        End Class

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Dim v = Value
            If Object.Equals(v, mLastValue) Then Exit Sub
            mLastValue = v
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            RaiseEvent AfterEnterEditMode(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            If mAppearance IsNot Nothing Then mAppearance.ApplyTo(Me)
        End Sub
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If e.Alt AndAlso e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.F4 Then mButton_Click(Me, EventArgs.Empty) : e.Handled = True
            MyBase.OnKeyDown(e)
        End Sub
    End Class

    ''' <summary>Check box.</summary>
    Partial Public Class UltraCheckEditor
        Inherits CheckBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        ''' <summary>
        ''' UseFlatMode and ButtonStyle are only stored, so the box keeps the standard Windows check
        ''' glyph; Infragistics draws the glyph in the chosen button style.
        ''' </summary>
        Public Property UseFlatMode As DefaultableBoolean
        Public Property ButtonStyle As UIElementButtonStyle
    End Class

    ''' <summary>Group of option buttons, one per ValueListItem (Items); CheckedIndex and
    ''' Items.ValueList.SelectedIndex are the checked one.</summary>
    Partial Public Class UltraOptionSet
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly mValueList As New ValueList()
        Private ReadOnly mButtons As New List(Of RadioButton)
        Private mItemOrigin As Point
        Private mSpacingH, mSpacingV As Integer
        Private mSyncing As Boolean
        Private mBorder As UIElementBorderStyle

        Public Sub New()
            AddHandler mValueList.ItemsChanged, Sub() Relayout()
            AddHandler mValueList.SelectedIndexChanged, AddressOf ValueListSelectedIndexChanged
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Property UseFlatMode As DefaultableBoolean
        Public Shadows Property BorderStyle As UIElementBorderStyle
            Get
                Return mBorder
            End Get
            Set(value As UIElementBorderStyle)
                mBorder = value : MyBase.BorderStyle = ToWinBorder(value)
            End Set
        End Property

        Public ReadOnly Property Items As ValueListItemsCollection
            Get
                Return mValueList.ValueListItems
            End Get
        End Property
        Public Property CheckedIndex As Integer
            Get
                Return mValueList.SelectedIndex
            End Get
            Set(value As Integer)
                mValueList.SelectedIndex = value
            End Set
        End Property
        Public Property ItemOrigin As Point
            Get
                Return mItemOrigin
            End Get
            Set(value As Point)
                mItemOrigin = value : Relayout()
            End Set
        End Property
        Public Property ItemSpacingHorizontal As Integer
            Get
                Return mSpacingH
            End Get
            Set(value As Integer)
                mSpacingH = value : Relayout()
            End Set
        End Property
        Public Property ItemSpacingVertical As Integer
            Get
                Return mSpacingV
            End Get
            Set(value As Integer)
                mSpacingV = value : Relayout()
            End Set
        End Property

        Private Sub Relayout()
            For Each b In mButtons
                Controls.Remove(b) : b.Dispose()
            Next
            mButtons.Clear()
            Dim x = mItemOrigin.X, y = mItemOrigin.Y, columnWidth = 0
            For i = 0 To Items.Count - 1
                Dim b As New RadioButton() With {.Text = Items(i).DisplayText, .AutoSize = True, .Tag = i, .Checked = (i = CheckedIndex)}
                ' Items go down a column while they fit the height, then begin the next column.
                If y > mItemOrigin.Y AndAlso y + b.PreferredSize.Height > Height Then x += columnWidth + mSpacingH : y = mItemOrigin.Y : columnWidth = 0
                b.Location = New Point(x, y)
                AddHandler b.CheckedChanged, AddressOf ButtonCheckedChanged
                AddHandler b.Click, Sub(s, e) OnClick(e)
                mButtons.Add(b) : Controls.Add(b)
                columnWidth = Math.Max(columnWidth, b.PreferredSize.Width)
                y += b.PreferredSize.Height + mSpacingV
            Next
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            Relayout()
        End Sub

        Private Sub ButtonCheckedChanged(sender As Object, e As EventArgs)
            Dim b = DirectCast(sender, RadioButton)
            If b.Checked AndAlso Not mSyncing Then CheckedIndex = CInt(b.Tag)
        End Sub
        Private Sub ValueListSelectedIndexChanged(sender As Object, e As EventArgs)
            mSyncing = True
            For i = 0 To mButtons.Count - 1
                mButtons(i).Checked = (i = CheckedIndex)
            Next
            mSyncing = False
        End Sub
    End Class

    ''' <summary>Picture box.</summary>
    Partial Public Class UltraPictureBox
        Inherits PictureBox

        Private mScale As ScaleImage
        ''' <summary>
        ''' BorderShadowColor is only stored and no shadow is drawn, while Infragistics' picture box
        ''' draws its border shadow in this colour.
        ''' </summary>
        Public Property BorderShadowColor As Color
        Public Property ScaleImage As ScaleImage
            Get
                Return mScale
            End Get
            Set(value As ScaleImage)
                mScale = value
                ' Any value but Always leaves the image unscaled here, so OnlyWhenNeeded does not
                ' shrink an image larger than the box as Infragistics does.
                SizeMode = If(value = ScaleImage.Always, PictureBoxSizeMode.Zoom, PictureBoxSizeMode.Normal)
            End Set
        End Property
    End Class

    ''' <summary>Track bar; MinValue bounds Value; ValueObject sets Value.</summary>
    Partial Public Class UltraTrackBar
        Inherits TrackBar

        Public Sub New()
            AddHandler MyBase.ValueChanged, Sub(s, e) RaiseEvent ValueChanged(Me, e)
        End Sub
        Public Shadows Event ValueChanged As EventHandler
        Public Property MinValue As Integer
            Get
                Return Minimum
            End Get
            Set(value As Integer)
                Minimum = value
            End Set
        End Property
        Public Property ValueObject As Object
            Get
                Return Value
            End Get
            Set(value As Object)
                Me.Value = Math.Max(Minimum, Math.Min(Maximum, CInt(value)))
            End Set
        End Property
    End Class

End Namespace
