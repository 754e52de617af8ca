Partial Public Class clsEnums

    ''' <summary>IDs of tblNachweistyp that the BatBase records set (Beringung is 83, as in clsBatBaseBeringung).</summary>
    Public Enum eNachweistyp
        Beringung = 83
    End Enum

End Class
