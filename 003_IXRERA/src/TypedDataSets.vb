' The designer's typed DataSets: plain DataSets holding the tables and columns that the forms'
' adapters fill (TableMappings) and their combo boxes bind to (DataMember/DisplayMember/ValueMember).

Partial Public Class dsProjekte
    Inherits DataSet
    Public Sub New()
        MyBase.New("dsProjekte")
        ProjekteTabelle(Me)
    End Sub
    ' mProjekte as the adapters map it: SELECT ProjekteId, FirmaId, ProjekteCode, ProjekteNummer FROM mProjekte
    Friend Shared Sub ProjekteTabelle(ds As DataSet)
        Dim t = ds.Tables.Add("mProjekte")
        t.Columns.Add("ProjekteId", GetType(Integer))
        t.Columns.Add("FirmaId", GetType(Integer))
        t.Columns.Add("ProjekteCode", GetType(String))
        t.Columns.Add("ProjekteNummer", GetType(String))
    End Sub
    ' mAdressen as the adapters map it: SELECT AdressenId, Suchschluessel FROM mAdressen
    Friend Shared Sub AdressenTabelle(ds As DataSet)
        Dim t = ds.Tables.Add("mAdressen")
        t.Columns.Add("AdressenId", GetType(Integer))
        t.Columns.Add("Suchschluessel", GetType(String))
    End Sub
End Class

Partial Public Class dsVonProjekt
    Inherits DataSet
    Public Sub New()
        MyBase.New("dsVonProjekt")
        dsProjekte.ProjekteTabelle(Me)
    End Sub
End Class

Partial Public Class dsBisProjekt
    Inherits DataSet
    Public Sub New()
        MyBase.New("dsBisProjekt")
        dsProjekte.ProjekteTabelle(Me)
    End Sub
End Class

Partial Public Class DsVonAdressen
    Inherits DataSet
    Public Sub New()
        MyBase.New("DsVonAdressen")
        dsProjekte.AdressenTabelle(Me)
    End Sub
End Class

Partial Public Class DsBisAdressen
    Inherits DataSet
    Public Sub New()
        MyBase.New("DsBisAdressen")
        dsProjekte.AdressenTabelle(Me)
    End Sub
End Class

' Bound to nothing and filled by no adapter: the forms only create them.
Partial Public Class dsAdressen
    Inherits DataSet
End Class

Partial Public Class dsAbteilung
    Inherits DataSet
End Class

Partial Public Class dsFunktionen
    Inherits DataSet
End Class

Partial Public Class dsRapport
    Inherits DataSet
End Class
