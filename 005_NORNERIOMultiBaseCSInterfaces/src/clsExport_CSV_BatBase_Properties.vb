' Holds the settings for a CSV export of bat data as properties with defaults, so a caller changes
' only what it needs before passing the object on. No member checks or links values: StartJahr and
' EndJahr start at 0, and the winter dates start unset.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' Data class for forwarding the parameters necessary for CSV export
''' related to the Fledermaus datenbank
''' </summary>
Public Class clsExport_CSV_BatBase_Properties
  Property StartJahr As Integer = 0
  Property EndJahr As Integer = 0
  Property ModusCSVAusgabe As eBatBaseModusCSVAusgabe = eBatBaseModusCSVAusgabe.Winterquartiere
  Property ModusZeitraumWinterquartier As eBatBaseZeitraumModusWinterquartier = eBatBaseZeitraumModusWinterquartier.Winter
  Property Zeitraum_Beringung As eBatBaseZeitraum = eBatBaseZeitraum.Jahr
  Property Zeitraum_Wiederfund As eBatBaseZeitraum = eBatBaseZeitraum.Jahr
  Property Zeitraum_ModusBeriWF As eBatBaseZeitraumModusBeriWF = eBatBaseZeitraumModusBeriWF.Datum
  Property UseArtensteckbrief As Boolean = True
  Property UseAllDataFromRingnummer As Boolean = True
  Property WinterStart As Date? = Nothing
  Property WinterEnde As Date? = Nothing
  Property Trennzeichen As String = "|"
  Property MetaUntersuchungsgebiet As String = ""
  Property MetaArt As String = ""
  Property MetaBemerkung As String = ""
  Property MetaSQLSyntax As String = ""
  ''' <summary>
  ''' Each instance starts with its own empty list rather than Nothing, so callers can add items
  ''' without creating one.
  ''' </summary>
  Property CoFaktoren_UserItem As New List(Of String)
  Property CoFaktoren_ID_UF As New List(Of Integer)
End Class
