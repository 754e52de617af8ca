' Holds one export's settings as plain properties: strings start empty, numbers at zero, BioReg at
' Alle and Bundesland at None until a caller sets them.
Imports NORNERIO.Standard.BaseClasses

Public Class clsExport_XML_BFN_Monitoring_LRT_Properties
  Property IsTestExport As Boolean = False
  Property Personenkennzeichen As String = ""
  Property GUID_Ort As String = ""
  Public Property Bundesland As Enums.eBundeslaender
    Get
      Return _Bundesland
    End Get
    Set(value As Enums.eBundeslaender)
      _Bundesland = value
    End Set
  End Property
  Property BioReg As BaseClasses.clsEnums.eBioGeogrRegion = BaseClasses.clsEnums.eBioGeogrRegion.Alle
  ''' <summary>
  ''' Jahr passes values through to _Year without validation.
  ''' </summary>
  Property Jahr As Integer
    Get
      Return _Year
    End Get
    Set(value As Integer)
      _Year = value
    End Set
  End Property

  ''' <summary>
  ''' Backing field for Jahr; it stays 0 until a value is assigned.
  ''' </summary>
  Private _Year As Integer = 0
  Property ID_LRT As Integer = 0
  ''' <summary>
  ''' Backing field for Bundesland, starting at None until a caller sets it.
  ''' </summary>
  Private _Bundesland As Enums.eBundeslaender = Enums.eBundeslaender.None

End Class
