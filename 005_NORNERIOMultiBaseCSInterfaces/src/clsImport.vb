' Holds the state and settings for an import run. This covers the source file names, the
' transaction, cancel and done flags, and the start and end times. It also covers one WithEvents
' field per source-specific importer, the events for the wait bar and message boxes, public
' switches for progress display, error handling and overwriting, and one parameter object per
' import source.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls


Partial Public Class clsImport

    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"


    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string operations on it do not hit a null
    ''' reference before a file is assigned.
    ''' </summary>
    Private _FileName As String = ""
    ''' <summary>
    ''' Has no initializer, so the array is Nothing until assigned, and reading its Length before
    ''' then throws.
    ''' </summary>
    Private _FileNames() As String
    Private _UseTransaction As Boolean = False
    Private _IsCanceled As Boolean = False
    Private _IsDone As Boolean = False
    ''' <summary>
    ''' Fully qualified because, inside this class, the bare name clsImport would resolve to the
    ''' containing class itself rather than the base-classes type.
    ''' </summary>
    Private _Import As NORNERIO.MultiBaseCS.BaseClasses.clsImport = Nothing

    ''' <summary>
    ''' Nullable, so a time not yet recorded (HasValue is False) stays distinct from any real date.
    ''' </summary>
    Private _Time_Start As Nullable(Of Date) = Nothing
    Private _Time_Ende As Nullable(Of Date) = Nothing


    ''' <summary>
    ''' WithEvents lets other parts of this partial class handle each importer's events with Handles
    ''' clauses. Each field stays Nothing until an importer is assigned.
    ''' </summary>
    ' set aside: clsImport_Images not in the build: Private WithEvents _Import_Images As clsImport_Images
    Private WithEvents _Import_FlorWin As clsImport_FlorWin
    ' set aside: clsImport_MBFiles not in the build: Private WithEvents _Import_MBFiles As clsImport_MBFiles
    Private WithEvents _Import_Shape_Orte As clsImport_Shape_Orte
    Private WithEvents _Import_FloraMV As clsImport_FloraMV
    Private WithEvents _Import_FFH_Monitoring As clsImport_FFH_Monitoring
    ' set aside: clsImport_FFH_Monitoring_MDB not in the build: Private WithEvents _Import_FFH_Monitoring_MDB As clsImport_FFH_Monitoring_MDB
    Private WithEvents _Import_Excel_Beobachtungen As clsImport_Excel_Beobachtungen
    Private WithEvents _Import_Excel_Orte As clsImport_Excel_Orte
    Private WithEvents _Import_Shape_Orte_Transponiert As clsImport_Shape_Orte_Transponiert

    ''' <summary>
    ''' With no handler attached, RaiseEvent on these events does nothing, so the class can raise
    ''' them whether or not a UI listens.
    ''' </summary>
    Public Event ShowWaitBar As ShowWaitBarEventHandler
    Public Event CloseWaitBar As CloseWaitBarEventHandler

    Public Event ShowMsgBox_Info As ShowMsgBox_InfoEventHandler
    Public Event ShowMsgBox_Error As ShowMsgBox_ErrorEventHandler

    Public Property SkipDataMaintenance As Boolean = False

    Public Property ShowProgress As Boolean = True

    Public Property hWndOwner As Integer = 0

    ''' <summary>
    ''' Has no initializer and so defaults to False, like the switches below that set False
    ''' explicitly.
    ''' </summary>
    Public Property RollBackTransaction As Boolean

    Public Property OverwriteData As Boolean = True

    Public Property ShowImportErrors As Boolean = False

    Public Property ShowImportStat As Boolean = False

    Public Property ShowImportResultMsgBox As Boolean = True

    Public Property FailOnError As Boolean = False


    ' Parameter
    Public Property Properties_Import_Cloud As New clsImport_Cloud_Properties

    Public Property Properties_Import_Werbeo As New clsImport_REST_Werbeo_Properties

    Public Property Properties_Import_Naturgucker As New clsImport_REST_Naturgucker_Properties

    Public Property Properties_Import_Artenfinder As New clsImport_REST_Artenfinder_Properties

    Public Property Properties_Import_InSax As New clsImport_REST_InSax_Properties

    Public Property Properties_Import_Ornitho As New clsImport_REST_Ornitho_Properties

    Public Property Properties_Import_Insectis As New clsImport_Insectis_Properties

    Public Property Properties_Import_WinArt As New clsImport_WinArt_Properties

    Public Property Properties_Import_Images As New clsImport_Images_Properties

    Public Property Properties_Import_MBCS_MultiBaseCS As New clsImport_MBCS_MultiBaseCS_Properties

    Public Property Properties_Import_Shape_Orte As New clsImport_Shape_Orte_Properties

    Public Property Properties_Import_Excel_Orte As New clsImport_Excel_Orte_Properties

    Public Property Properties_Import_Shape_Orte_Transponiert As New clsImport_Shape_Orte_Transponiert_Properties

    Public Property Properties_Import_FischartenKataster As New clsImport_FischartenKataster_Properties

    Public Property Properties_Import_Excel_BatBase As New clsImport_Excel_BatBase_Properties

    Public Property Properties_Import_Excel_Beobachtungen As New clsImport_Excel_Beobachtungen_Properties

    Public Property Properties_Import_Table As New clsImport_Table_Properties

    Public Property Properties_Import_File_Beobachtungen As New clsImport_File_Beobachtungen_Properties

    Public Property Properties_Import_Biofliege As New clsImport_Biofliege_Properties

    Public Property Properties_Import_DarwinCore As New clsImport_DarwinCore_Properties

End Class
