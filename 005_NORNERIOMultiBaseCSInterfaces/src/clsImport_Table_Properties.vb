' Selects the interface table type, a CSV file by default, and a storage ID.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class clsImport_Table_Properties
    Public Property Table_Type As clsEnums.eInterfaceTableType = clsEnums.eInterfaceTableType.File_CSV
    Public Property Storage_ID_Storage As String = ""
End Class
