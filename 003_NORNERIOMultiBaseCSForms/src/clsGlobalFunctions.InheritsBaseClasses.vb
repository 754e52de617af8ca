' The files import both NORNERIO.MultiBaseCS.BaseClasses and NORNERIO.Standard.Components (and .Standard.BaseClasses),
' each with a clsGlobalFunctions; the part's own name means 002's, which inherits 014's general helpers.
Friend Class clsGlobalFunctions
    Inherits NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions
End Class
