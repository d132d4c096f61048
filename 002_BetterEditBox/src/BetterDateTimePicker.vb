''' <summary>
''' Wraps a masked text box (txtDate) and a DateTimePicker (dtpDate) into one date field whose date
''' lives in strValue as a Date, or DBNull when empty. Typing, calendar picks, arrow keys and the
''' Value setter all end up writing both controls and strValue, so the three stay in step.
''' DateFormat picks the mask and picker format, and the Value getter returns a string in that
''' order. The control's own ValueChanged follows dtpDate's, except during a keyboard step, where
''' bKeyStep holds it back so one event is raised after the step.
''' </summary>
Public Class BetterDateTimePicker

    Public Enum DateFormatTypes
        DMY
        MDY
        YMD
    End Enum
    Public Event ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Private strValue As Object = DBNull.Value
    Private innerDateFormat As Short
    Private boptional As Boolean = False
    Private bAllowNull As Boolean = True
    Private ValidInput As Boolean = True
    Private bKeyStep As Boolean = False
    ReadOnly Property isValid() As Boolean
        Get
            Return ValidInput
        End Get
    End Property

    Public Property AllowNull() As Boolean
        Get
            Return bAllowNull
        End Get
        Set(ByVal Value As Boolean)
            bAllowNull = Value
            ' The text is set before Value, because the Value setter leaves the text alone when it
            ' falls back to DBNull.
            Me.txtDate.Text = IIf(bAllowNull, "", Me.getDTPFormatedValue(CStr(Today.Date)))
            ' Value = DBNull.Value clears the date through the setter's Catch, since CDate fails
            ' on DBNull. Turning AllowNull off keeps an existing date and fills in today only when
            ' the field was empty.
            If bAllowNull = True Then Me.Value = DBNull.Value Else If IsDBNull(strValue) Then Me.Value = Date.Today
        End Set
    End Property
    ''' <summary>
    ''' When True, leaving the text box skips parsing, so typed text is not copied into the picker
    ''' or strValue.
    ''' </summary>
    Property Checked() As Boolean
        Get
            Return boptional
        End Get
        Set(ByVal value As Boolean)
            boptional = value
        End Set
    End Property
    Property DateFormat() As DateFormatTypes
        Get
            Return innerDateFormat
        End Get
        Set(ByVal Value As DateFormatTypes)
            innerDateFormat = Value
            ' Keep this mapping the same as in BetterDateTimePicker_Load, which applies it again
            ' when the control loads.
            Select Case Value
                Case DateFormatTypes.DMY

                    Me.txtDate.Mask = "##s##s####"
                    Me.dtpDate.CustomFormat = "dd/MM/yyyy"


                Case DateFormatTypes.MDY

                    Me.txtDate.Mask = "##s##s####"
                    Me.dtpDate.CustomFormat = "MM/dd/yyyy"

                Case DateFormatTypes.YMD

                    Me.txtDate.Mask = "####s##s##"
                    Me.dtpDate.CustomFormat = "yyyy/MM/dd"
            End Select

        End Set
    End Property
    ReadOnly Property Day() As Short
        Get
            ' Returns 0 when empty; otherwise reads the part from the picker, not from strValue.
            Return IIf(IsDBNull(Me.strValue), 0, Me.dtpDate.Value.Day())
        End Get
    End Property

    ReadOnly Property Month() As Short
        Get
            Return IIf(IsDBNull(Me.strValue), 0, Me.dtpDate.Value.Month())
        End Get
    End Property
    ReadOnly Property Year() As Short
        Get
            Return IIf(IsDBNull(Me.strValue), 0, Me.dtpDate.Value.Year())
        End Get
    End Property
    Property Value() As Object
        Get
            ' Returns a string in the order chosen by DateFormat, or DBNull when empty.
            If Not IsDBNull(strValue) Then
                Select Case innerDateFormat
                    Case DateFormatTypes.DMY
                        Value = Format(strValue, "dd/MM/yyyy")
                    Case DateFormatTypes.MDY
                        Value = Format(strValue, "MM/dd/yyyy")
                    Case DateFormatTypes.YMD
                        Value = Format(strValue, "yyyy/MM/dd")
                End Select
            Else
                Value = DBNull.Value
            End If
        End Get
        Set(ByVal Value As Object)
            ' Anything CDate cannot convert (DBNull, Nothing, bad text) leaves strValue as DBNull,
            ' while the picker and text box keep their old contents.
            Try
                strValue = CDate(Value)
                Me.dtpDate.Value = CDate(strValue)
                txtDate.Text = Me.getDTPFormatedValue(strValue)
            Catch ex As Exception
                strValue = DBNull.Value
            End Try
        End Set
    End Property
    ReadOnly Property SQLValue() As Object
        Get
            If IsDBNull(strValue) Then
                Return DBNull.Value
            Else
                ' Always year first, whatever DateFormat is, so stored values do not depend on the
                ' display order.
                Return Format(strValue, "yyyy/MM/dd")
            End If
        End Get
    End Property

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        ' Leaves 22 pixels at the right for the picker's drop-down button and places the picker
        ' just past the text box; the height is capped at 25.
        Me.txtDate.Width = Me.Width - 22
        Me.dtpDate.Left = Me.txtDate.Width
        If Me.Height > 25 Then Me.Height = 25
        MyBase.OnResize(e)
    End Sub

    ''' <summary>
    ''' Pads a one-digit day or month with a leading zero so the text fills the 10-character mask.
    ''' Examples: "1/2/2024" (8 characters) becomes "01/2/2024" and then "01/02/2024"; "5/12/2024"
    ''' becomes "05/12/2024"; "12/5/2024" becomes "12/05/2024".
    ''' </summary>
    Private Function getDTPFormatedValue(ByVal val As String) As String
        If val.ToString.Length = 10 Then
            getDTPFormatedValue = val.ToString
        Else
            If val.ToString.Length < 9 Then
                getDTPFormatedValue = val.ToString.Insert(0, "0").Insert(3, "0")
            ElseIf val.ToString.Length < 10 Then
                If val.ToString.Split("/"c)(0).Length = 1 Then
                    getDTPFormatedValue = val.ToString.Insert(0, "0")
                ElseIf val.ToString.Split("/"c)(1).Length = 1 Then
                    getDTPFormatedValue = val.ToString.Insert(3, "0")
                End If
            End If
        End If
    End Function

    Private Sub BetterDateTimePicker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' innerDateFormat starts at 0, which is DMY, so a mask is set here even if DateFormat is
        ' never assigned.
        Select Case Me.innerDateFormat
            Case DateFormatTypes.DMY

                Me.txtDate.Mask = "##s##s####"
                Me.dtpDate.CustomFormat = "dd/MM/yyyy"


            Case DateFormatTypes.MDY

                Me.txtDate.Mask = "##s##s####"
                Me.dtpDate.CustomFormat = "MM/dd/yyyy"

            Case DateFormatTypes.YMD

                Me.txtDate.Mask = "####s##s##"
                Me.dtpDate.CustomFormat = "yyyy/MM/dd"
        End Select
        Me.dtpDate.Format = DateTimePickerFormat.Custom
        Me.dtpDate.DropDownAlign = System.Windows.Forms.LeftRightAlignment.Right
        If Not bAllowNull Then
            Me.dtpDate.Value = Date.Today.Date
            Me.txtDate.Text = getDTPFormatedValue(CStr(Me.dtpDate.Value))

        End If

    End Sub
    Private Sub txtDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txtDate.Leave
        Try
            ' The literal is what the masked box holds when nothing has been typed, so an empty
            ' field is accepted without parsing.
            If Me.txtDate.Text <> "  /  /" And Not Me.Checked Then
                dtpDate.Value = CDate(txtDate.Text)
                strValue = Me.dtpDate.Value
            End If
            Me.txtDate.ForeColor = Color.Black
            ValidInput = True
        Catch ex As Exception
            ' On bad input the text turns red, focus goes back to the box, and isValid reports
            ' False until a later good entry or calendar pick.
            Me.txtDate.ForeColor = Color.Red
            MsgBox("Datum ungültig!", vbOKOnly + vbExclamation, "NORRATIA")
            Me.txtDate.Focus()
            ValidInput = False
        End Try

    End Sub

    Private Sub dtpDate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDate.TextChanged, dtpDate.ValueChanged
        Try

            ' A date picked from the calendar replaces the text and clears any invalid flag.
            ' Also on ValueChanged: Mono's DateTimePicker raises no TextChanged when Value is set.
            txtDate.Text = getDTPFormatedValue(CStr(Me.dtpDate.Value))
            ' strValue is taken from the picker so that a calendar pick also fills an empty field.
            strValue = Me.dtpDate.Value
            txtDate.ForeColor = Color.Black
            ValidInput = True
        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly + vbExclamation, Me.Text)
        End Try
    End Sub
    Private Sub dtpDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDate.ValueChanged
        ' Suppressed while txtDate_KeyDown sets the picker; that handler raises the event itself.
        If Not bKeyStep Then RaiseEvent ValueChanged(sender, e)
    End Sub
    Sub clear()
        If bAllowNull = True Then
            txtDate.Text = ""
            ' The text is cleared first because the Value setter does not touch the text when it
            ' falls back to DBNull.
            Me.Value = DBNull.Value
            ValidInput = True
        Else
            Me.Value = Date.Today
            ValidInput = True
        End If
        txtDate.ForeColor = Color.Black
    End Sub

    Private Sub txtDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDate.KeyDown
        ' The caret position decides which part is stepped. Before position 3 the day changes, 3
        ' to 5 the month, beyond 5 the year. Example: caret at 4 in "15/03/2024" with Up gives
        ' 15/04/2024.
        Dim selPos As Short = Me.txtDate.SelectionStart
        Dim datDatum As Date
        Dim Tag, Monat, Jahr As Short
        Try
            ' Text that does not parse lands in the Catch, which only restores the caret, so the
            ' key does nothing.
            datDatum = CDate(Me.txtDate.Text)
            Tag = datDatum.Day
            Monat = datDatum.Month
            Jahr = datDatum.Year
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Up
                    If selPos < 3 Then datDatum = datDatum.AddDays(1) _
                    Else If selPos >= 3 And selPos <= 5 Then datDatum = datDatum.AddMonths(1) _
                    Else If selPos > 5 Then datDatum = datDatum.AddYears(1)
                Case System.Windows.Forms.Keys.Down
                    If selPos < 3 Then datDatum = datDatum.AddDays(-1) _
                    Else If selPos >= 3 And selPos <= 5 Then datDatum = datDatum.AddMonths(-1) _
                    Else If selPos > 5 Then datDatum = datDatum.AddYears(-1)
                Case System.Windows.Forms.Keys.Escape
                    datDatum = Date.Today
            End Select

            ' Any other key still writes the parsed text date into the picker, so a typed date
            ' that differs from the picker raises ValueChanged here.
            Dim bChanged As Boolean = (dtpDate.Value <> datDatum)
            bKeyStep = True
            dtpDate.Value = datDatum
            bKeyStep = False
            ' Rewriting the text moves the caret, so selPos is restored afterwards to keep
            ' repeated Up/Down presses on the same part.
            txtDate.Text = getDTPFormatedValue(CStr(Me.dtpDate.Value))
            txtDate.SelectionStart = selPos
            If bChanged Then RaiseEvent ValueChanged(sender, e)
        Catch ex As Exception
            bKeyStep = False
            txtDate.SelectionStart = selPos
        End Try

    End Sub

End Class
