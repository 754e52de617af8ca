''' <summary>
''' Data types (ID_DT) of user detail fields (tblUserFields), as clsDetail and clsDetailField read them:
''' 1 text, 3 number, 5 date, 7 time, 9 yes/no, 11 selection box (tblUserRefList).
''' </summary>
Partial Public Class clsEnums
    Public Enum eDetailtyp
        Text = 1
        Zahl = 3
        DatumOhneZeit = 5
        Uhrzeit = 7
        JaNein = 9
        SchluesselZeile = 11
    End Enum
End Class
