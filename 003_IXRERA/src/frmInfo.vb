''' <summary>
''' Info dialog that, when loaded, splits the status bar into three labels sized by sixths of the
''' form width, fills labels from global values and a staff count read from ModuleTools, and closes
''' on the close button.
''' </summary>
Public Class frmInfo

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmInfo_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.ToolStripStatusLabel1.Width = Math.Round(Me.Width / 6)
        ' The middle label gets four sixths minus 18 pixels; a 600-wide form gives widths 100, 382
        ' and 100.
        Me.ToolStripStatusLabel2.Width = Math.Round(Me.Width / 6 * 4) - 18
        ToolStripStatusLabel3.Width = Math.Round(Me.Width / 6)

        Me.ToolStripStatusLabel1.Text = "Branevo AG"
        Me.ToolStripStatusLabel2.Text = gFirmaName
        Me.ToolStripStatusLabel3.Text = Date.Now

        Me.lblVersion.Text = "Version " & gVersionAkutell
        Me.lblLizenz.Text = gFirmaName
        Me.lblDB.Text = myDB
        Me.lblServer.Text = myServer


        ' ***** Anzahl Mitarbeiter 
        AnzMitarbeiterAnzeigen()

    End Sub

#Region " Steuerelemente "

    Private Sub btnSchliessen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

#End Region

    Private Sub AnzMitarbeiterAnzeigen()
        Dim wert() As Double

        wert = ModuleTools.AnzMitarbeiterLesen

        ' Element 0 is shown as a whole number and element 1 as a bracketed percentage, so {12.0,
        ' 40} reads "12 (40%)".
        Me.lblAnzahlMitarbeiter.Text = CInt(wert(0)) & " (" & wert(1) & "%)"
        Me.lblAnzahlTotal.Text = gAnzMit * 100 & "%"

    End Sub

End Class
