''' <summary>
''' Holds the settings for a BirdBase-type export as plain mutable state: an export type defaulting
''' to eExport_BirdBase_Type.BirdBase, an Export_Stammdaten flag defaulting to False, and two file
''' names, FileName_Beringungen and FileName_Wiederfunde, that start as empty strings rather than
''' Nothing. Every property passes its value straight through to its backing field without
''' validation, so callers must check the names and their combination themselves.
''' </summary>
Public Class clsExport_BirdBase_Properties
    Private _ExportType As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eExport_BirdBase_Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eExport_BirdBase_Type.BirdBase
    Private _Export_Stammdaten As Boolean = False
    Private _FileName_Beringungen As String = ""
    Private _FileName_Wiederfunde As String = ""

#Region "Properties"
    Public Property Export_Type As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eExport_BirdBase_Type
        Get
            Return _ExportType
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eExport_BirdBase_Type)
            _ExportType = value
        End Set
    End Property
    Public Property FileName_Beringungen As String
        Get
            Return _FileName_Beringungen
        End Get
        Set(value As String)
            _FileName_Beringungen = value
        End Set
    End Property
    Public Property FileName_Wiederfunde As String
        Get
            Return _FileName_Wiederfunde
        End Get
        Set(value As String)
            _FileName_Wiederfunde = value
        End Set
    End Property
    Public Property Export_Stammdaten As Boolean
        Get
            Return _Export_Stammdaten
        End Get
        Set(value As Boolean)
            _Export_Stammdaten = value
        End Set
    End Property


#End Region

End Class
