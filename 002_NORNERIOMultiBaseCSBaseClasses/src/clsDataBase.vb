''' <summary>
''' Value types of the species detail fields (ID_ValueTyp of tblArtenDetailReferenz): each picks the
''' column Wert_Bit, Wert_Long, Wert_String, Wert_Memo or Wert_Referenz.
''' </summary>
Public Class clsDataBase
    Public Class clsDBFeldValueTyp
        Public Enum eValueTypen
            [Boolean] = 1
            Int32 = 2
            [String] = 3
            Text = 4
            Referenz = 5
        End Enum
    End Class
End Class
