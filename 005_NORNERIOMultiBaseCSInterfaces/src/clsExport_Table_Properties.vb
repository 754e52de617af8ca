''' <summary>
''' Holds the table type, defaulting to Beringer, and four Storage_ strings that each start empty.
''' </summary>
Public Class clsExport_Table_Properties

    Public Property Table_Type As BaseClasses.clsEnums.eInterfaceTableType = BaseClasses.clsEnums.eInterfaceTableType.Beringer
    Public Property Storage_ID_Storage As String = ""
    Public Property Storage_Description As String = ""
    Public Property Storage_EMail As String = ""
    Public Property Storage_UserName As String = ""

End Class
