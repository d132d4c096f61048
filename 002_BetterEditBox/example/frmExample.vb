' Example of part 002: a form with a BetterDateTimePicker; the label shows Value and SQLValue.
Public Class frmExample
    Inherits Form

    ''' <summary>
    ''' WithEvents lets the Handles clause on ZeigeWert attach to these controls, and field
    ''' initializers run before New, so the controls already exist when the constructor sets them
    ''' up.
    ''' </summary>
    Private WithEvents dtpDatum As New BetterEditBox.BetterDateTimePicker
    Private WithEvents btnPruefen As New Button
    Private lblWert As New Label

    Public Sub New()
        Me.Text = "BetterDateTimePicker"
        Me.ClientSize = New Size(320, 110)
        dtpDatum.DateFormat = BetterEditBox.BetterDateTimePicker.DateFormatTypes.DMY
        dtpDatum.AllowNull = False
        dtpDatum.Location = New Point(12, 12)
        dtpDatum.Width = 140
        btnPruefen.Text = "Prüfen"
        btnPruefen.Location = New Point(170, 11)
        lblWert.Location = New Point(12, 50)
        lblWert.Size = New Size(300, 40)
        Me.Controls.AddRange(New Control() {dtpDatum, btnPruefen, lblWert})
    End Sub

    ''' <summary>
    ''' One handler serves both the button click and each ValueChanged, so the label follows every
    ''' change and the button can refresh it at will.
    ''' </summary>
    Private Sub ZeigeWert(ByVal sender As Object, ByVal e As EventArgs) Handles btnPruefen.Click, dtpDatum.ValueChanged
        lblWert.Text = "Value: " & dtpDatum.Value.ToString() & vbCrLf & "SQLValue: " & dtpDatum.SQLValue.ToString() & "   isValid: " & dtpDatum.isValid
    End Sub

    Shared Sub Main()
        ' The program runs in Swiss German: day, month, year.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-CH")
        ' Main sets the culture on this thread before the form is built, so the form's code
        ' formats Value.ToString with de-CH.
        Application.Run(New frmExample)
    End Sub

End Class
