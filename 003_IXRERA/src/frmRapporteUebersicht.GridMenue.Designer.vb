Partial Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuZeitEinGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZeitAusGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblAnsatzBetrag As System.Windows.Forms.Label
End Class
