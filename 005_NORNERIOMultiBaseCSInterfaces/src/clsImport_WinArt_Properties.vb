' Bundles a list of WinArt files with an import mode, an origin name and GUID, and a category, as
' plain read/write properties with no checks or side effects.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
'''<summary>
'''Klasse zur Speicherung der aus den Einstellungen benötigten Parameter zum Import des Webaktuals.
'''</summary>
Public Class clsImport_WinArt_Properties
    ''' <summary>
    ''' Starts as an empty list, so Files is not Nothing unless a caller assigns Nothing.
    ''' </summary>
    Private _Files As New List(Of BaseClasses.clsWinArtFile)
    ''' <summary>
    ''' Defaults to the enum value 0 until a category is set.
    ''' </summary>
    Private _ID_Kategorie As eKategorie = 0
    ''' <summary>
    ''' Empty strings rather than Nothing, so the origin values can be read without a null check.
    ''' </summary>
    Private _GUID_Herkunft As String = ""
    Private _Herkunft As String = ""
    ''' <summary>
    ''' Datensätze is the mode used when none is set.
    ''' </summary>
    Private _ImportMode As eImport_WinArt_Modus = eImport_WinArt_Modus.Datensätze

    Property Files As List(Of BaseClasses.clsWinArtFile)
        Get
            Return _Files
        End Get
        Set(value As List(Of BaseClasses.clsWinArtFile))
            ' Stores the caller's list reference, so later changes to that list show up here too.
            _Files = value
        End Set
    End Property

    Property ImportMode As eImport_WinArt_Modus
        Get
            Return _ImportMode
        End Get
        Set(value As eImport_WinArt_Modus)
            _ImportMode = value
        End Set
    End Property
    Property Herkunft As String
        Get
            Return _Herkunft
        End Get
        Set(value As String)
            _Herkunft = value
        End Set
    End Property
    Property GUID_Herkunft As String
        Get
            Return _GUID_Herkunft
        End Get
        Set(value As String)
            _GUID_Herkunft = value
        End Set
    End Property
    Property ID_Kategorie As eKategorie
        Get
            Return _ID_Kategorie
        End Get
        Set(value As eKategorie)
            _ID_Kategorie = value
        End Set
    End Property
End Class
