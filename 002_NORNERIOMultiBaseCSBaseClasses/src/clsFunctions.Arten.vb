' Derives placeholder species IDs for a category and passes placeholder checks on to
' clsGlobalFunctions. Each Get_ID_Art_* method adds the category number to its own base constant
' through PlaceholderID. The Is* methods hand the species ID straight to the matching shared
' check.
Partial Public Class clsFunctions

    ' The placeholder species of a category (see clsGlobalFunctions.cID_Art_*_Base): 0 for a value
    ' outside eKategorie 1 to 7.
    Private Shared Function PlaceholderID(Base As Integer, ID_Kategorie As Integer) As Integer
        If ID_Kategorie < clsEnums.eKategorie.Amphibien_Reptilien OrElse ID_Kategorie > clsEnums.eKategorie.Pilze Then Return 0
        ' With ID_Kategorie 3 the result is Base + 3, so each category gets its own ID under each
        ' base.
        Return Base + ID_Kategorie
    End Function

    Public Function Get_ID_Art_DummyArt(ID_Kategorie As Integer) As Integer
        Return PlaceholderID(clsGlobalFunctions.cID_Art_DummyArt_Base, ID_Kategorie)
    End Function

    Public Function Get_ID_Art_NegativNachweis(ID_Kategorie As Integer) As Integer
        Return PlaceholderID(clsGlobalFunctions.cID_Art_Negativnachweis_Base, ID_Kategorie)
    End Function

    Public Function Get_ID_Art_NichtKartiert(ID_Kategorie As Integer) As Integer
        Return PlaceholderID(clsGlobalFunctions.cID_Art_NichtKartiert_Base, ID_Kategorie)
    End Function

    Public Function IsDummyArt(ID_Art As Integer) As Boolean
        Return clsGlobalFunctions.IsDummyArt(ID_Art)
    End Function

    ''' <summary>
    ''' Gives the same result as IsDummyArt, because both call the same shared check.
    ''' </summary>
    Public Function IsDummy(ID_Art As Integer) As Boolean
        Return clsGlobalFunctions.IsDummyArt(ID_Art)
    End Function

    Public Function IsNegativNachweis(ID_Art As Integer) As Boolean
        Return clsGlobalFunctions.IsNegativnachweis(ID_Art)
    End Function

    Public Function IsNichtKartiert(ID_Art As Integer) As Boolean
        Return clsGlobalFunctions.IsNichtKartiert(ID_Art)
    End Function

End Class
