Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit

' The editor rules the forms rely on, one group per control family. German Swiss culture, as the
' forms expect (dates dd.MM.yyyy).
Public MustInherit Class EditorTestBase
    Implements IDisposable

    Protected ReadOnly form As New Form()
    Private ReadOnly oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture

    Protected Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-CH")
    End Sub

    Protected Function Shown(Of T As Control)(c As T) As T
        form.Controls.Add(c)
        If Not form.Visible Then form.Show()
        Application.DoEvents()
        Return c
    End Function

    ' Calls the protected On... method that Windows Forms calls when the user does that thing.
    Protected Shared Sub UserAction(c As Control, name As String, e As EventArgs)
        Dim t = c.GetType()
        Dim m As MethodInfo = Nothing
        Do While m Is Nothing AndAlso t IsNot Nothing
            m = t.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly, Nothing, {e.GetType()}, Nothing)
            t = t.BaseType
        Loop
        m.Invoke(c, {e})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Thread.CurrentThread.CurrentCulture = oldCulture
    End Sub
End Class

Public Class ComboEditorTests
    Inherits EditorTestBase

    Private Function Combo() As UltraComboEditor
        Dim c = Shown(New UltraComboEditor())
        c.Items.AddRange({New ValueListItem(1, "Eins"), New ValueListItem(2, "Zwei")})
        c.Items.Add(3, "Drei")
        Return c
    End Function

    <Fact>
    Public Sub ValueListSelection_ValueAndTextFollowEachOther()
        Dim c = Combo()
        c.Value = 2
        Assert.Equal(1, c.SelectedIndex)
        Assert.Equal("Zwei", c.Text)
        Assert.Equal(2, c.SelectedItem.DataValue)
        c.Text = "Drei"
        Assert.Equal(2, c.SelectedIndex)
        Assert.Equal(3, c.Value)
        c.SelectedItem = c.Items(0)
        Assert.Equal("Eins", c.Text)
        c.Value = Nothing
        Assert.Equal(-1, c.SelectedIndex)
        Assert.Equal("", c.Text)
        Assert.Null(c.Value)
        c.Text = "Vier"
        Assert.Equal("Vier", c.Value)
        Assert.False(c.IsItemInList())
    End Sub

    <Fact>
    Public Sub DataSourceBoundBeforeFill_ItemsCarryValueAndDisplayMember()
        Dim ds As New DataSet()
        Dim t = ds.Tables.Add("mProjekte")
        Dim c = Shown(New UltraComboEditor())
        c.DataMember = "mProjekte"
        c.DataSource = ds
        c.DisplayMember = "ProjekteNummer"
        c.ValueMember = "ProjekteId"
        t.Columns.Add("ProjekteId", GetType(Integer))
        t.Columns.Add("ProjekteNummer", GetType(String))
        t.Rows.Add(7, "P-7")
        t.Rows.Add(9, "P-9")
        Assert.Equal(2, c.Items.Count)
        Assert.Equal("P-9", c.Items(1).DisplayText)
        c.Value = 9
        Assert.Equal("P-9", c.Text)
        t.Rows(0).Delete()
        Assert.Equal(1, c.Items.Count)
        Assert.Equal(9, c.Value)
    End Sub

    <Fact>
    Public Sub SortStyleAscending_OrdersItemsByText()
        Dim c = Combo()
        c.SortStyle = ValueListSortStyle.Ascending
        Assert.Equal({"Drei", "Eins", "Zwei"}, c.Items.Select(Function(i) i.DisplayText).ToArray())
        c.Items.Add(0, "Anfang")
        Assert.Equal("Anfang", c.Items(0).DisplayText)
    End Sub

    <Fact>
    Public Sub UserActions_RaiseTheEditorEvents()
        Dim c = Combo()
        Dim seen As New List(Of String)
        AddHandler c.SelectionChanged, Sub() seen.Add("SelectionChanged " & c.Value)
        AddHandler c.ValueChanged, Sub() seen.Add("ValueChanged")
        AddHandler c.AfterCloseUp, Sub() seen.Add("AfterCloseUp")
        AddHandler c.AfterEnterEditMode, Sub() seen.Add("AfterEnterEditMode")
        UserAction(c, "OnEnter", EventArgs.Empty)
        c.SelectedIndex = 1
        UserAction(c, "OnDropDownClosed", EventArgs.Empty)
        Assert.Equal({"AfterCloseUp", "AfterEnterEditMode", "SelectionChanged 2", "ValueChanged"}, seen.OrderBy(Function(x) x).ToArray())
        seen.Clear()
        c.Text = "Zwei"
        Assert.Empty(seen)
    End Sub
End Class

Public Class DateAndNumericEditorTests
    Inherits EditorTestBase

    <Fact>
    Public Sub DateEditor_ValueIsTheDateOrNothing()
        Dim d = Shown(New UltraDateTimeEditor())
        d.PromptChar = " "c
        Dim changes = 0
        AddHandler d.ValueChanged, Sub() changes += 1
        d.Value = New Date(2024, 3, 15)
        Assert.Equal("15.03.2024", d.Text)
        Assert.Equal(New Date(2024, 3, 15), d.Value)
        Assert.Equal(1, changes)
        d.Value = DBNull.Value
        Assert.Null(d.Value)
        Assert.False(IsDate(d.Value))
        d.Text = "3103"
        Assert.Null(d.Value)
        d.Text = "31032024"
        Assert.Equal(New Date(2024, 3, 31), d.Value)
        Assert.Equal(3, changes)
    End Sub

    <Fact>
    Public Sub NumericEditor_ValueIsANumberOfItsTypeWithinItsBounds()
        Dim n = Shown(New UltraNumericEditor())
        n.NumericType = NumericType.Double
        n.MaskInput = "{LOC}-nnn,nnn.nn"
        n.MinValue = -100
        n.MaxValue = 5000
        n.Value = 1234.567
        Assert.Equal(1234.57, n.Value)
        Assert.IsType(Of Double)(n.Value)
        Assert.Equal(1234.57.ToString("#,##0.00"), n.Text)
        n.Value = 9999
        Assert.Equal(5000.0, n.Value)
        n.Value = DBNull.Value
        Assert.Equal("", n.Text)
        Assert.Equal(0.0, n.Value)
        Dim i = Shown(New UltraNumericEditor())
        i.Value = 42
        Assert.Equal(42, i.Value)
        Assert.IsType(Of Integer)(i.Value)
    End Sub

    <Fact>
    Public Sub NumericEditor_TypingAcceptsOnlyWhatTheMaskAllows()
        Dim n = Shown(New UltraNumericEditor())
        n.NumericType = NumericType.Double
        n.MaskInput = "{LOC}nnnn.nn"
        For Each ch In "-1x2,5"
            Dim e As New KeyPressEventArgs(ch)
            UserAction(n, "OnKeyPress", e)
            If Not e.Handled Then n.SelectedText = e.KeyChar
        Next
        Assert.Equal(12.5, n.Value)
    End Sub
End Class

Public Class TextMaskAndOptionEditorTests
    Inherits EditorTestBase

    <Fact>
    Public Sub TextEditor_ValueIsTheTextAndNothingEmptiesIt()
        Dim t = Shown(New UltraTextEditor())
        Dim changes = 0
        AddHandler t.ValueChanged, Sub() changes += 1
        t.Value = "Bern"
        Assert.Equal("Bern", t.Text)
        t.Editor.SelectionStart = 1
        t.Editor.SelectionLength = 2
        Assert.Equal("er", t.SelectedText)
        t.Value = Nothing
        Assert.Equal("", t.Value)
        Assert.Equal(2, changes)
    End Sub

    <Fact>
    Public Sub MaskedEdit_TextKeepsLiteralsAndLeavesOutEmptyPlaces()
        Dim m = Shown(New UltraMaskedEdit())
        m.EditAs = EditAsType.TimeOfDay
        m.InputMask = "{LOC}hh:mm"
        m.PromptChar = " "c
        m.Text = ":"
        Assert.Equal(":", m.Text)
        m.Text = "0830"
        Assert.Equal("08:30", m.Text)
        Assert.Equal(New TimeSpan(8, 30, 0), m.Value)
        Dim k = Shown(New UltraMaskedEdit())
        k.InputMask = "nnn.nnnn.nnnn.nn"
        k.Text = "7561234567897"
        Assert.Equal("756.1234.5678.97", k.Text)
    End Sub

    <Fact>
    Public Sub OptionSet_CheckedButtonAndSelectedIndexFollowEachOther()
        Dim o = Shown(New UltraOptionSet())
        o.Items.AddRange({New ValueListItem(0, "Debitoren"), New ValueListItem(1, "Fibu")})
        o.CheckedIndex = 0
        o.Items.ValueList.SelectedIndex = 1
        Dim buttons = o.Controls.OfType(Of RadioButton)().ToList()
        Assert.True(buttons(1).Checked)
        Assert.False(buttons(0).Checked)
        buttons(0).PerformClick()
        Assert.Equal(0, o.Items.ValueList.SelectedIndex)
    End Sub
End Class
