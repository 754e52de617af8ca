''' <summary>
''' Holds settings for the LRT bulk XML export; Jahr is a plain wrapper over _Year, whose default is
''' 0.
''' </summary>
Public Class clsExport_XML_BFN_Monitoring_LRT_Bulk_Properties
  Property FolderPath As String = ""
  Property Jahr As Integer
    Get
      Return _Year
    End Get
    Set(value As Integer)
      _Year = value
    End Set
  End Property
  Property OnlyBundesmonitoring As Boolean = False
  Property Personenkennzeichen As String = ""

  Private _Year As Integer = 0

End Class
