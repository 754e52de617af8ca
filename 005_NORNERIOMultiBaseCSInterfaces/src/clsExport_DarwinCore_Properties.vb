' Holds the options for a DarwinCore export as properties with defaults: boolean switches for what
' the export includes, and metadata strings describing the dataset and a contact, all starting
' empty.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' Data class for forwarding the parameters necessary for the DarwinCore Export
''' </summary>
Public Class clsExport_DarwinCore_Properties
  Property IsExportNegativnachweis As Boolean = False
  Property IsExportNichtKartiert As Boolean = False
  Property IsExportDummyArt As Boolean = False
  Property IsUseVerwendung As Boolean = False
  Property IsUseHerausgabe As Boolean = False
  Property IsExportBehoerdenintern As Boolean = False
  ''' <summary>
  ''' This is the only switch that defaults to True; the others start False.
  ''' </summary>
  Property IsExportBeobachterIDs As Boolean = True
  Property MetaData_Titel As String = ""
  Property MetaData_GeographischeBeschreibung As String = ""
  Property MetaData_Beschreibung As String = ""
  Property MetaData_Vorname As String = ""
  Property MetaData_Nachname As String = ""
  Property MetaData_EMail As String = ""
  Property MetaData_Organisation As String = ""
  Property MetaData_Position As String = ""
  ''' <summary>
  ''' Starts at None until a caller picks a license.
  ''' </summary>
  Property MetaData_License As eCreativeCommonsLicense = eCreativeCommonsLicense.None
End Class
