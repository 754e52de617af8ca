''' <summary>
''' Plain data holder for one region mapping: its properties default to empty, zero, False or
''' Nothing and are filled by callers, and the constructor only stores the application reference.
''' </summary>
Public Class clsRegionMappingDaten
    Private ReadOnly _App As clsApplication


    Public Property GUID_Zentrale As String = ""
    Public Property GUID_Region As String = ""
    Public Property GUID_Ort As String = ""
    Public Property Region As String = ""


    Public Property Kuerzel As String = ""
    Public Property Zentrale As String = ""

    ''' <summary>
    ''' Defaults to 0, which need not be a named member of eRegionTyp.
    ''' </summary>
    Public Property ID_Regiontyp As clsEnums.eRegionTyp = 0
    Public Property Datum_Start As DateTime? = Nothing
    Public Property Datum_Ende As DateTime? = Nothing


    Public Property IsValid As Boolean = False
    Public Property IsInherit As Boolean = False


    Public Property Region_German As String = ""
    ''' <summary>
    ''' Region, Area
    ''' </summary>
    Public Property Region_English As String = ""

    Public Property Region_French As String = ""

    Public Property Region_Spanish As String = ""

    Public Property Euring As String = ""

    ''' <summary>
    ''' Computed on every read through clsEnums.GetEnumDescription, so it follows later changes to
    ''' ID_Regiontyp.
    ''' </summary>
    Public ReadOnly Property Regiontyp As String
        Get
            Return clsEnums.GetEnumDescription(ID_Regiontyp)
        End Get
    End Property

    Public Sub New(Application As clsApplication)
        _App = Application
    End Sub

End Class
