' Holds the Bundesland, defaulting to Schleswig_Holstein, and Jahr, defaulting to 0.
Imports NORNERIO.Standard.BaseClasses.Enums

Public Class clsExport_MDB_Bundeslandvorkommen_Properties

    Public Property Bundesland As eBundeslaender = eBundeslaender.Schleswig_Holstein
    Public Property Jahr As Integer = 0

End Class
