' Stand-in for the shared types of the Infragistics.Win namespace (Infragistics NetAdvantage for
' Windows Forms): the enums, Appearance and the ValueList model the program's code names.
' Written from the program's calls; looks-only settings are kept and applied where a Windows Forms
' property matches. Classes are Partial so that other files of this stand-in can add members.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace Infragistics.Win

    ''' <summary>
    ''' Every setter of Appearance and FontData raises Changed, and Appearance passes its FontData's
    ''' Changed on as its own, so an owner that listens to one event sees any change of looks. A
    ''' ValueListItem's Changed reaches its ValueListItemsCollection. The collection also raises
    ''' Changed on insert, replace, remove, clear, and on a sort that moves items. ValueList turns
    ''' that into ItemsChanged, after first setting a SelectedIndex that is now past the end back to
    ''' -1.
    ''' </summary>
    Public Enum DefaultableBoolean
        [Default] = 0
        [True] = 1
        [False] = 2
    End Enum

    Public Enum UIElementBorderStyle
        [Default] = 0
        None
        Solid
        InsetSoft
        Raised
        Underline
    End Enum

    Public Enum UIElementButtonStyle
        [Default] = 0
        Automatic
        Button
        Button3D
        CheckBox3D
        FlatBorderless
        Office2003Button
        Office2007
        Office2007IconToolbarButton
        Office2007RibbonButton
        Office2010Button
        Office2010ButtonSeriesMiddle
        Office2013Button
        Office2013SquareButton
        VisualStudio2005Button
        VisualStudio2005ButtonFlat
        VisualStudio2010Button
        WindowsVista
        WindowsVistaButton
        WindowsXPButton
        WindowsXPCommandButton
    End Enum

    Public Enum AutoCompleteMode
        [Default] = 0
        None
        Append
        Suggest
        SuggestAppend
        SuggestWithTextPrepended
    End Enum

    Public Enum AutoSuggestFilterMode
        [Default] = 0
        Contains
    End Enum

    Public Enum HAlign
        [Default] = 0
        Left
        Center
        Right
    End Enum

    Public Enum VAlign
        [Default] = 0
        Top
        Middle
    End Enum

    Public Enum AlphaBlendMode
        [Default] = 0
        Disabled
        Standard
    End Enum

    Public Enum ValueListSortStyle
        None = 0
        Ascending
    End Enum

    Public Enum ButtonDisplayStyle
        Always = 0
        Never
        OnMouseEnter
    End Enum

    Public Enum TextRenderingMode
        [Default] = 0
        GDI
    End Enum

    Public Enum ScaleImage
        [Default] = 0
        Always
    End Enum

    ''' <summary>Font settings of an Appearance.</summary>
    Public Class FontData
        ''' <summary>
        ''' Only Italic is kept here; the Infragistics FontData also has Bold, Underline, Name and
        ''' SizeInPoints, which this stub lacks.
        ''' </summary>
        Private mItalic As DefaultableBoolean
        Friend Event Changed As EventHandler
        Public Property Italic As DefaultableBoolean
            Get
                Return mItalic
            End Get
            Set(value As DefaultableBoolean)
                mItalic = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        ''' <summary>The font derived from <paramref name="baseFont"/> with these settings.</summary>
        Public Function ApplyTo(baseFont As Font) As Font
            If baseFont Is Nothing Then Return Nothing
            Dim st = baseFont.Style
            If mItalic = DefaultableBoolean.True Then st = st Or FontStyle.Italic
            If mItalic = DefaultableBoolean.False Then st = st And Not FontStyle.Italic
            Return If(st = baseFont.Style, baseFont, New Font(baseFont, st))
        End Function
    End Class

    ''' <summary>Colours, alignment and font of an element. Changed is raised on every change so the
    ''' owner can show it.</summary>
    Partial Public Class Appearance
        ''' <summary>
        ''' Only these colours, the two text alignments and FontData are kept; the Infragistics
        ''' Appearance also has settings such as BackColor2, BorderColor and Image, which this stub
        ''' lacks.
        ''' </summary>
        Private mBackColor, mBackColorDisabled, mForeColor, mForeColorDisabled As Color
        Private mTextHAlign As HAlign
        Private mTextVAlign As VAlign
        Private WithEvents mFontData As New FontData()
        Public Event Changed As EventHandler

        Public Sub New()
        End Sub
        ''' <summary>A named appearance (the designer's key and a number it adds; neither is read).</summary>
        Public Sub New(key As String, hashCode As Integer)
        End Sub

        Protected Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Private Sub mFontData_Changed(sender As Object, e As EventArgs) Handles mFontData.Changed
            OnChanged()
        End Sub

        Public Property BackColor As Color
            Get
                Return mBackColor
            End Get
            Set(value As Color)
                mBackColor = value : OnChanged()
            End Set
        End Property
        Public Property BackColorDisabled As Color
            Get
                Return mBackColorDisabled
            End Get
            Set(value As Color)
                mBackColorDisabled = value : OnChanged()
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return mForeColor
            End Get
            Set(value As Color)
                mForeColor = value : OnChanged()
            End Set
        End Property
        Public Property ForeColorDisabled As Color
            Get
                Return mForeColorDisabled
            End Get
            Set(value As Color)
                mForeColorDisabled = value : OnChanged()
            End Set
        End Property
        Public Property TextHAlign As HAlign
            Get
                Return mTextHAlign
            End Get
            Set(value As HAlign)
                mTextHAlign = value : OnChanged()
            End Set
        End Property
        Public Property TextVAlign As VAlign
            Get
                Return mTextVAlign
            End Get
            Set(value As VAlign)
                mTextVAlign = value : OnChanged()
            End Set
        End Property
        Public ReadOnly Property FontData As FontData
            Get
                Return mFontData
            End Get
        End Property

        ''' <summary>Shows the colours that are set on a Windows Forms control (the disabled colours
        ''' where the control is disabled and a disabled colour is set).</summary>
        Public Sub ApplyTo(c As Control)
            If c Is Nothing Then Exit Sub
            Dim back = If(Not c.Enabled AndAlso Not mBackColorDisabled.IsEmpty, mBackColorDisabled, mBackColor)
            Dim fore = If(Not c.Enabled AndAlso Not mForeColorDisabled.IsEmpty, mForeColorDisabled, mForeColor)
            If Not back.IsEmpty Then c.BackColor = back
            If Not fore.IsEmpty Then c.ForeColor = fore
        End Sub

        ''' <summary>The WinForms alignment for TextHAlign (Left when not set).</summary>
        Public Function HorizontalAlignment() As HorizontalAlignment
            Select Case mTextHAlign
                Case HAlign.Center : Return System.Windows.Forms.HorizontalAlignment.Center
                Case HAlign.Right : Return System.Windows.Forms.HorizontalAlignment.Right
                Case Else : Return System.Windows.Forms.HorizontalAlignment.Left
            End Select
        End Function
    End Class

    ''' <summary>The extra appearances a control holds.</summary>
    Partial Public Class AppearancesCollection
        Inherits Collection(Of Appearance)
    End Class

    ''' <summary>One entry of a value list: the value kept (DataValue) and the text shown
    ''' (DisplayText, the value's text when not set).</summary>
    Partial Public Class ValueListItem
        Private mDataValue As Object
        Private mDisplayText As String
        Public Property CheckState As CheckState

        Public Sub New()
        End Sub
        Public Sub New(dataValue As Object)
            mDataValue = dataValue
        End Sub
        Public Sub New(dataValue As Object, displayText As String)
            mDataValue = dataValue : mDisplayText = displayText
        End Sub

        Friend Event Changed As EventHandler
        Public Property DataValue As Object
            Get
                Return mDataValue
            End Get
            Set(value As Object)
                mDataValue = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property DisplayText As String
            Get
                If mDisplayText Is Nothing Then Return If(mDataValue Is Nothing OrElse IsDBNull(mDataValue), "", mDataValue.ToString())
                Return mDisplayText
            End Get
            Set(value As String)
                mDisplayText = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class

    ''' <summary>The items of a ValueList. Add(value) and Add(value, text) create the item;
    ''' every change raises Changed.</summary>
    Partial Public Class ValueListItemsCollection
        Inherits Collection(Of ValueListItem)
        Private ReadOnly mValueList As ValueList
        Friend Event Changed As EventHandler

        Friend Sub New(owner As ValueList)
            mValueList = owner
        End Sub

        Public ReadOnly Property ValueList As ValueList
            Get
                Return mValueList
            End Get
        End Property

        Public Overloads Function Add(dataValue As Object) As ValueListItem
            Dim it = TryCast(dataValue, ValueListItem)
            If it Is Nothing Then it = New ValueListItem(dataValue)
            MyBase.Add(it)
            Return it
        End Function
        Public Overloads Function Add(dataValue As Object, displayText As String) As ValueListItem
            Dim it As New ValueListItem(dataValue, displayText)
            MyBase.Add(it)
            Return it
        End Function
        Public Sub AddRange(items As IEnumerable(Of ValueListItem))
            For Each it In items
                MyBase.Add(it)
            Next
        End Sub

        ''' <summary>Index of the first item whose DataValue equals <paramref name="dataValue"/>, else -1.</summary>
        Public Function IndexOfDataValue(dataValue As Object) As Integer
            For i = 0 To Count - 1
                If ValuesEqual(Me(i).DataValue, dataValue) Then Return i
            Next
            Return -1
        End Function
        Friend Shared Function ValuesEqual(a As Object, b As Object) As Boolean
            If a Is Nothing OrElse IsDBNull(a) Then Return b Is Nothing OrElse IsDBNull(b)
            If b Is Nothing OrElse IsDBNull(b) Then Return False
            If a.Equals(b) Then Return True
            If IsNumeric(a) AndAlso IsNumeric(b) AndAlso Not TypeOf a Is String AndAlso Not TypeOf b Is String Then Return CDec(a) = CDec(b)
            Return String.Equals(a.ToString(), b.ToString())
        End Function

        Friend Sub RaiseChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Private Sub ItemChanged(sender As Object, e As EventArgs)
            RaiseChanged()
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As ValueListItem)
            MyBase.InsertItem(index, item)
            AddHandler item.Changed, AddressOf ItemChanged
            RaiseChanged()
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As ValueListItem)
            RemoveHandler Me(index).Changed, AddressOf ItemChanged
            MyBase.SetItem(index, item)
            AddHandler item.Changed, AddressOf ItemChanged
            RaiseChanged()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            RemoveHandler Me(index).Changed, AddressOf ItemChanged
            MyBase.RemoveItem(index)
            RaiseChanged()
        End Sub
        Protected Overrides Sub ClearItems()
            For Each it In Me
                RemoveHandler it.Changed, AddressOf ItemChanged
            Next
            MyBase.ClearItems()
            RaiseChanged()
        End Sub
        ''' <summary>Puts the items in the order of their DisplayText (no Changed while sorting; one after).</summary>
        Friend Sub SortBy(style As ValueListSortStyle)
            If style = ValueListSortStyle.None OrElse Count < 2 Then Exit Sub
            Dim sorted = Items.OrderBy(Function(i) i.DisplayText, StringComparer.CurrentCultureIgnoreCase).ToList()
            If sorted.SequenceEqual(Items) Then Exit Sub
            For i = 0 To sorted.Count - 1
                Items(i) = sorted(i)
            Next
            RaiseChanged()
        End Sub
    End Class

    ''' <summary>A list of items with a selected index; editors show it and select in it.</summary>
    Partial Public Class ValueList
        Private ReadOnly mItems As ValueListItemsCollection
        Private mSelectedIndex As Integer = -1
        Private mSortStyle As ValueListSortStyle
        Public Event SelectedIndexChanged As EventHandler
        Public Event ItemsChanged As EventHandler

        Public Sub New()
            mItems = New ValueListItemsCollection(Me)
            AddHandler mItems.Changed, AddressOf OnItemsChanged
        End Sub

        Private Sub OnItemsChanged(sender As Object, e As EventArgs)
            If mSelectedIndex >= mItems.Count Then mSelectedIndex = -1
            RaiseEvent ItemsChanged(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property ValueListItems As ValueListItemsCollection
            Get
                Return mItems
            End Get
        End Property

        Public Property SortStyle As ValueListSortStyle
            Get
                Return mSortStyle
            End Get
            Set(value As ValueListSortStyle)
                mSortStyle = value : Sort()
            End Set
        End Property
        Public Sub Sort()
            mItems.SortBy(mSortStyle)
        End Sub

        Public Property SelectedIndex As Integer
            Get
                Return mSelectedIndex
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= mItems.Count Then value = -1
                If value = mSelectedIndex Then Exit Property
                mSelectedIndex = value
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

End Namespace
