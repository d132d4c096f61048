Partial Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblProInfo As Windows.Forms.Label

End Class
