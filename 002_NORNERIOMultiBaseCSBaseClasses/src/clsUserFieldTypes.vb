''' <summary>
''' The data types of user-defined fields (tblUserFields.ID_DT), numbered as clsDetail reads them:
''' 1 text, 3 number, 5 date, 7 time, 9 yes/no, 11 drop-down (tblUserRefList), 13 GUID, 14 detail history.
''' List and MultiList (a chain of ID_Referenz values) have no number in the files; they get the next free ones.
''' </summary>
Public Class clsUserFieldTypes
    Public Enum eUserFieldType
        Text = 1
        [Integer] = 3
        [Date] = 5
        Time = 7
        [boolean] = 9
        DropDown = 11
        GUID = 13
        DetailVerlauf = 14
        List = 15
        MultiList = 16
    End Enum
End Class
