Partial Public Class Enums

    ''' <summary>
    ''' Keys of tblHerausgabegenauigkeit (precision at which a record is given out). The repository
    ''' holds no rows for that table, so the numbers are this project's own and a reference
    ''' database must use the same keys.
    ''' </summary>
    Public Enum eHerausgabegenauigkeit
        Sekundenfeld = 1
        Halbminutenfeld = 2
        Minutenfeld = 3
        Kilometerfeld = 4
    End Enum

    ''' <summary>Keys of tblVerwendung (precision at which a record may be used); numbered as eHerausgabegenauigkeit.</summary>
    Public Enum eVerwendungsgenauigkeit
        Sekundenfeld = 1
        Halbminutenfeld = 2
        Minutenfeld = 3
        Kilometerfeld = 4
    End Enum

End Class
