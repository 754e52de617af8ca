Partial Public Class clsEnums
  ''' <summary>
  ''' Units of tblEinheiten (ID_Einheit) the observation entry checks by name; their row IDs are not in the
  ''' repository, so they take free numbers.
  ''' </summary>
  Public Enum eEinheit
    Nest = 9001
    Zweige_mit_Holzbohrmehl = 9002
    Individuen = 9003
    Paar = 9004
    Rufer = 9005
    JungvogelRufer = 9006
  End Enum
End Class
