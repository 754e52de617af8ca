' The bare name clsGlobalFunctions in this part means 002's MultiBaseCS helpers, which inherit 014's general ones
' (files here import both namespaces, NORNERIO.MultiBaseCS.BaseClasses and NORNERIO.Standard.Components).
Friend Class clsGlobalFunctions
    Inherits NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions
End Class
