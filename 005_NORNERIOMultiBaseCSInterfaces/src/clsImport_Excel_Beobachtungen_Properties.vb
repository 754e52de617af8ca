' Holds option sets for Excel-based imports of Beobachtungen, Orte and BatBase. Each text property
' trims on assignment over a private field that starts empty. Because of this, its getter never
' returns Nothing.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class clsImport_Excel_Beobachtungen_Properties

    Public Property ImportMode As eImportMode = eImportMode.Excel
    Public Property CreateOrtszuordnung As clsEnums.eCreateOrtszuordnung = clsEnums.eCreateOrtszuordnung.KeinePruefung
    Public Property DataTable As String
        Get
            Return _DataTable
        End Get
        Set(ByVal value As String)
            ' Trim runs on every assignment, so assigning Nothing throws instead of being stored.
            _DataTable = value.Trim
        End Set
    End Property
    Private _DataTable As String = ""

    ''' <summary>
    ''' The explicit values 1 and 2 fix the number each mode maps to.
    ''' </summary>
    Enum eImportMode As Integer

        Excel = 1
        MDB = 2

    End Enum

End Class

Public Class clsImport_Excel_Orte_Properties

    Public Property GUID_Parent As String
        Get
            Return _GUID_Parent
        End Get
        Set(ByVal value As String)
            _GUID_Parent = value.Trim
        End Set
    End Property
    Private _GUID_Parent As String = ""

End Class

Public Class clsImport_Excel_BatBase_Properties

    Public Property GUID_Parent As String
        Get
            Return _GUID_Parent
        End Get
        Set(ByVal value As String)
            _GUID_Parent = value.Trim
        End Set
    End Property
    Private _GUID_Parent As String = ""

End Class
