' Holds the settings for a shape export of monitoring data; its ExportType uses the enumeration
' declared on frmAssiExportFFHShape.
Imports NORNERIO.MultiBaseCS.Assistents

Public Class clsExport_Shape_BFN_Monitoring_Properties
  Property Jahr As Integer = 0
  Property OnlyBundesmonitoring As Boolean = True
  Property CheckFFHData As Boolean = True
  Property ExportType As Assistents.DevEx.frmAssiExportFFHShape.eType = Assistents.DevEx.frmAssiExportFFHShape.eType.Arten
  Property LayerName As String = ""
End Class
