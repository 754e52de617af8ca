Partial Public Class clsEnums
  ''' <summary>
  ''' Order used by Load_First, Load_Last, Load_Next and Load_Prev; change it through
  ''' SetSortModus.
  ''' </summary>
  Public Enum eBatBaseSortModus
    Ringnummer = 1
    Beringungsdatum = 2
    Erfassungsdatum = 3
  End Enum

End Class
