' Import settings with a single type, set to eTypeInsectis.Insectis by the constructor.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums


Public Class clsImport_Insectis_Properties

  Sub New()

    Type = eTypeInsectis.Insectis

  End Sub

  ''' <summary>
  ''' Typ
  ''' </summary>
  Public Property Type As eTypeInsectis

End Class
