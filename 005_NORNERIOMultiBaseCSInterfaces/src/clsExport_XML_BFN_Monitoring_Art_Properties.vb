' Gathers species, place, year and region settings; only Bundesland changes its input, and every
' other property stores what it is given.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.Enums

Public Class clsExport_XML_BFN_Monitoring_Art_Properties

    Public Property ID_Art As Integer = 0
    Public Property GUID_Ort As String = ""
    Public Property Jahr As Integer = 0
    Public Property IsTestExport As Boolean = False

    Public Property BioReg As eBioGeogrRegion = eBioGeogrRegion.Kontinental

    ''' <summary>
    ''' Nothing gives this enum field its zero value until Bundesland is first set.
    ''' </summary>
    Private _Bundesland As eBundeslaender = Nothing

    Public Property Bundesland As eBundeslaender
        Set(value As eBundeslaender)
            _Bundesland = value
            ' Setting BLI_Nordseewasser stores Schleswig_Holstein instead, so after a set the
            ' getter never returns BLI_Nordseewasser.
            If _Bundesland = eBundeslaender.BLI_Nordseewasser Then _Bundesland = eBundeslaender.Schleswig_Holstein
        End Set
        Get
            Return _Bundesland
        End Get

    End Property

    Public Property Personenkennzeichen As String = ""

End Class
