''' <summary>
''' Holds one child taxon built by GetChildTaxa. Its strings start empty, and ID_ArtenTyp defaults
''' to 140, the code GetParentTaxa assigns to species.
''' </summary>
Public Class clsREST_EOL_DataItem

#Region "Constructors"
    Public Sub New()

    End Sub
#End Region

#Region "Public Properties"
    Public Property TaxonID As Integer
    Public Property TaxonConceptID As Integer
    Public Property Art_Wissenschaftlich As String = ""
    Public Property Art_Deutsch As String = ""
    Public Property Autor As String = ""
    Public Property ID_ArtenTyp As Integer = 140
#End Region

End Class
