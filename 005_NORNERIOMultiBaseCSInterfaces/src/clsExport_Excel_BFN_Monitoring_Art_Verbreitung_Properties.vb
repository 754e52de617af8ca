Imports NORNERIO.Standard.BaseClasses

''' <summary>
''' Data class for forwarding the parameters necessary for Excel export
''' related to the FFH and BFN monitoring data analysis
''' </summary>
Public Class clsExport_Excel_BFN_Monitoring_Art_Verbreitung_Properties
  Property MinJahr As Integer = 0
  Public Property Bundesland As Enums.eBundeslaender
    Get
      Return _Bundesland
    End Get
    Set(value As Enums.eBundeslaender)
      _Bundesland = value
    End Set
  End Property

  Private _Bundesland As Enums.eBundeslaender = Enums.eBundeslaender.None

End Class
