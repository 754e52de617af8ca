''' <summary>
''' Data class for forwarding the parameters necessary for the Werbeo Export
''' </summary>
Public Class clsExport_REST_Werbeo_Properties
  Property EMailAdresse As String = ""
  Property Password As String = ""
  Property ID_Portal As Integer = 0
  Property PortalName As String = ""
  Property SessionToken As String = ""
  Property ID_Survey As Integer = 0
  Property SurveyName As String = ""
  ''' <summary>
  ''' These two have no initializer, so they stay Nothing until a caller assigns them, unlike the
  ''' other properties.
  ''' </summary>
  Property GUID_Daten_Filter As List(Of String)
  Property ArtMapping As Dictionary(Of Integer, Integer)
  Property IsGetTaxonMapping As Boolean = False
  Property UseNoRealObservers As Boolean = False
  Property FailOnError As Boolean = False
  Property SessionTokenValidTo As Long = 0
  ''' <summary>
  ''' Defaults to 30000; nothing in this class relates it to SessionTokenValidTo.
  ''' </summary>
  Property SessionTokenLifetime As Integer = 30000
End Class
