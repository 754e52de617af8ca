''' <summary>
''' Data class for forwarding the parameters necessary for CSV export
''' related to the Wolfsdatenbank
''' </summary>
Public Class clsExport_CSV_Wolf_Properties
  Property IsUseVerwendung As Boolean = True
  Property IsExportBehoerdenintern As Boolean = False
  Property OnlyQualityChecked As Boolean = True
  Property ExportFolder As String = ""
  Property Trennzeichen As String = ","
  ''' <summary>
  ''' This literal is a single double-quote character, used as the text qualifier.
  ''' </summary>
  Property Textbegrenzung As String = """"
End Class
