Partial Public Class clsEnums
    ''' <summary>
    ''' Taxon ranks of tblArtenTyp (ID_ArtenTyp) the reference editor names in code: a species and the genus it
    ''' creates above species. The numbers are the IDs of these rows in tblArtenTyp: a species is 140 (the add dialog's
    ''' start, the genus-species codes), the capture depth "Rang Gattung Art" runs from 120 to 140.
    ''' </summary>
    Public Enum eArtenTyp
        Art = 140
        Gattung = 120
    End Enum
End Class
