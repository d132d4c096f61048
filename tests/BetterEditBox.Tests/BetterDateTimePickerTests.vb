Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports BetterEditBox

' The picker's rules through the control itself: text typed into its BetterEditBox, then the
' box's Leave or KeyDown as the user would cause them. The culture is set to one whose short
' date has the DateFormat's order, as the picker's CDate and CStr need.
Public Class BetterDateTimePickerTests

    ''' <summary>
    ''' Runs one check against a live picker under the given culture. The Finally block disposes the
    ''' form and restores the thread's culture even when an assertion inside the check throws, so
    ''' later tests see the old culture.
    ''' </summary>
    Private Shared Sub WithPicker(ByVal culture As String, ByVal format As BetterDateTimePicker.DateFormatTypes, ByVal allowNull As Boolean, ByVal test As Action(Of BetterDateTimePicker, BetterEditBox.BetterEditBox))
        Dim oldCulture = Thread.CurrentThread.CurrentCulture
        ' The culture is set before the picker is created, because the picker's date conversions
        ' read the thread's current culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(culture)
        Dim frm As New Form
        Try
            Dim picker As New BetterDateTimePicker
            picker.DateFormat = format
            picker.AllowNull = allowNull
            frm.Controls.Add(picker)
            ' The form is shown so that the child box exists as on screen and its Leave and
            ' KeyDown handlers run as they would for a user.
            frm.Show()
            ' Single fails unless the picker holds exactly one BetterEditBox among its own
            ' controls.
            test(picker, picker.Controls.OfType(Of BetterEditBox.BetterEditBox)().Single())
        Finally
            frm.Dispose()
            Thread.CurrentThread.CurrentCulture = oldCulture
        End Try
    End Sub

    Private Shared Sub Raise(ByVal box As Control, ByVal method As String, ByVal e As EventArgs)
        ' Calls the protected On... method of Control by reflection, so every handler attached to
        ' that event of the box runs. Only instance methods taking one EventArgs argument fit this
        ' call.
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, New Object() {e})
    End Sub

    ' Leaves the box; a message box the picker shows meanwhile is closed and its title returned.
    Private Shared Function Leave(ByVal box As Control) As String
        Dim shown As String = Nothing
        ' The timer ticks inside the message loop of a modal message box raised during OnLeave.
        ' Every open form other than the box's own form is taken to be that message box: its title
        ' is kept and it is closed. With no message box, shown stays Nothing.
        Dim closer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If f IsNot box.FindForm() Then shown = f.Text : f.Close()
                                    Next
                                End Sub
        closer.Start()
        Raise(box, "OnLeave", EventArgs.Empty)
        ' Disposed as soon as OnLeave returns, so the timer cannot fire during a later step.
        closer.Dispose()
        Return shown
    End Function

    <Theory>
    <InlineData("en-GB", BetterDateTimePicker.DateFormatTypes.DMY, "04/03/2006")>
    <InlineData("en-US", BetterDateTimePicker.DateFormatTypes.MDY, "03/04/2006")>
    <InlineData("ja-JP", BetterDateTimePicker.DateFormatTypes.YMD, "2006/03/04")>
    Public Sub TypedDate_GivesValueInDateFormatAndSQLValueYearFirst(ByVal culture As String, ByVal format As BetterDateTimePicker.DateFormatTypes, ByVal typed As String)
        WithPicker(culture, format, True,
            Sub(picker, box)
                box.Text = typed
                Assert.Null(Leave(box))
                Assert.True(picker.isValid)
                Assert.Equal(typed, picker.Value)
                ' SQLValue is year first whatever the DateFormat is: "04/03/2006" in DMY and
                ' "03/04/2006" in MDY both give "2006/03/04".
                Assert.Equal("2006/03/04", picker.SQLValue)
                Assert.Equal({4S, 3S, 2006S}, {picker.Day, picker.Month, picker.Year})
                picker.clear()
                ' Setting Value directly after clear must give the same SQLValue as typing and
                ' leaving, so both paths reach the same date.
                picker.Value = typed
                Assert.Equal("2006/03/04", picker.SQLValue)
            End Sub)
    End Sub

    <Fact>
    Public Sub InvalidDate_IsReportedAndMarksNotValid()
        WithPicker("en-GB", BetterDateTimePicker.DateFormatTypes.DMY, True,
            Sub(picker, box)
                box.Text = "04/03/2006"
                Leave(box)
                box.Text = "31/02/2006"
                ' The 31st of February does not exist. Leaving the box shows a message with this
                ' title, marks the picker invalid and turns the text red. A valid date afterwards
                ' makes the picker valid again.
                Assert.Equal("NORRATIA", Leave(box))
                Assert.False(picker.isValid)
                Assert.Equal(Color.Red, box.ForeColor)
                box.Text = "04/03/2006"
                Assert.Null(Leave(box))
                Assert.True(picker.isValid)
            End Sub)
    End Sub

    <Fact>
    Public Sub EmptyText_IsDBNullWithAllowNull_ClearWithoutAllowNullGivesToday()
        WithPicker("en-GB", BetterDateTimePicker.DateFormatTypes.DMY, True,
            Sub(picker, box)
                ' Leaving an empty box with AllowNull set gives DBNull for both Value and
                ' SQLValue, and 0 for Day.
                Assert.Null(Leave(box))
                Assert.True(picker.isValid)
                Assert.Equal(DBNull.Value, picker.Value)
                Assert.Equal(DBNull.Value, picker.SQLValue)
                Assert.Equal(0S, picker.Day)
                box.Text = "04/03/2006"
                Leave(box)
                picker.clear()
                Assert.Equal(DBNull.Value, picker.Value)
            End Sub)
        WithPicker("en-GB", BetterDateTimePicker.DateFormatTypes.DMY, False,
            Sub(picker, box)
                ' Without AllowNull, clear fills in today's date instead of DBNull.
                picker.clear()
                Assert.Equal(Today.ToString("yyyy/MM/dd"), picker.SQLValue)
            End Sub)
    End Sub

    <Fact>
    Public Sub ArrowKeys_StepDayMonthYearByCaretPosition_EscapeGivesToday()
        WithPicker("en-GB", BetterDateTimePicker.DateFormatTypes.DMY, True,
            Sub(picker, box)
                box.Text = "04/03/2006"
                Leave(box)
                ' Each tuple holds the caret position, the key and the expected text. Position 0
                ' or 1 is the day, 3 the month and 7 the year. Up at 0 turns day 04 into 05, Up at
                ' 3 turns month 03 into 04, Down at 7 turns 2006 into 2005, and Down at 1 turns
                ' day 05 back into 04. The caret must stay where it was.
                For Each stepKey In {Tuple.Create(0, Keys.Up, "05/03/2006"), Tuple.Create(3, Keys.Up, "05/04/2006"),
                                     Tuple.Create(7, Keys.Down, "05/04/2005"), Tuple.Create(1, Keys.Down, "04/04/2005")}
                    box.SelectionStart = stepKey.Item1
                    Raise(box, "OnKeyDown", New KeyEventArgs(stepKey.Item2))
                    Assert.Equal(stepKey.Item3, box.Text)
                    Assert.Equal(stepKey.Item3, picker.Value)
                    Assert.Equal(stepKey.Item1, box.SelectionStart)
                Next
                ' Escape sets today's date, shown as dd/MM/yyyy for the DMY format.
                Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Escape))
                Assert.Equal(Today.ToString("dd/MM/yyyy"), picker.Value)
            End Sub)
    End Sub

End Class
