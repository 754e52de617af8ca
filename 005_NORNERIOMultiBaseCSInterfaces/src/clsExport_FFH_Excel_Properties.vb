''' <summary>
''' Data class for forwarding the parameters necessary for Excel export
''' related to the FFH and BFN monitoring data analysis
''' </summary>
Public Class clsExport_FFH_Excel_Properties
  Property Modus As BaseClasses.clsEnums.eFFHMode = BaseClasses.clsEnums.eFFHMode.FFHMonitoring
  Property IsExportArten As Boolean = True
  ''' <summary>
  ''' Jahr starts at 0, which is distinct from any real calendar year.
  ''' </summary>
  Property Jahr As Integer = 0

End Class
