' Holds the single choice of export type for an Orte XML export; GeoSparrow_Population applies
' unless a caller sets another value.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class clsExport_XML_Orte_Properties

    Public Property Export_Type As clsEnums.eExport_XML_Beobachtungen_Type = clsEnums.eExport_XML_Beobachtungen_Type.GeoSparrow_Population

End Class
