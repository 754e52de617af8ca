''' <summary>
''' Data class for forwarding the parameters necessary for the Batlas Export
''' </summary>
Public Class clsExport_REST_Batlas_Properties
  ''' <summary>
  ''' Username and Password start as empty strings, not Nothing.
  ''' </summary>
  Property Username As String = ""
  Property Password As String = ""
  Property IsDry As Boolean = False
  Property NoRingingData As Boolean = False
End Class
