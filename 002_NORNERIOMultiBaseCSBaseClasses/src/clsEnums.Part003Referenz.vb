Partial Public Class clsEnums
    ''' <summary>
    ''' Taxon ranks of tblArtenTyp (ID_ArtenTyp) the reference editor names in code: a species and the genus it
    ''' creates above species. The numbers are the IDs of these rows in tblArtenTyp.
    ''' </summary>
    Public Enum eArtenTyp
        Art = 1
        Gattung = 2
    End Enum
End Class
