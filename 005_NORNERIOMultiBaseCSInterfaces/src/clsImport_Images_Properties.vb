' Carries an image import's file list, starting empty, and category.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Public Class clsImport_Images_Properties

  Sub New()

  End Sub

  Public Property Files As New List(Of String)

  Public Property ID_Kategorie As eKategorie = Nothing

End Class
