Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses

'''<summary>
''' Data class for forwarding the parameters necessary for PDF (standard note) export related 
''' to the FFH ad BFN monitoring data.
'''</summary> 
Public Class clsExport_FFH_PDF_Properties
  Property ExportModus As eFFHMode = eFFHMode.FFHMonitoring
  Property ExportPDFType As eFFHExportPDFType = eFFHExportPDFType.BeobachterUndArt
  Property ExportType As eFFHExportType = eFFHExportType.alle
  Property Jahr As Integer = 0
  Property ID_Art As Integer = 0
  Property ID_LRT As Integer = 0
  Property FolderPath As String = ""
  ''' <summary>
  ''' Unlike the Excel and LRT property classes, this Bundesland has no setter mapping, so
  ''' Sachsen_Anhalt is kept as given.
  ''' </summary>
  Property Bundesland As Enums.eBundeslaender = Enums.eBundeslaender.None
End Class
