' Stand-in for GrapeCity.Win.ElTabelle (a grid control): only the type the result view declares.
Namespace GrapeCity.Win.ElTabelle
    Public Enum MKeyAction
        None = 0
    End Enum
End Namespace
