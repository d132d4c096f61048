Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc

Partial Public Class frmAusRapMit1
    Inherits System.Windows.Forms.Form

End Class
