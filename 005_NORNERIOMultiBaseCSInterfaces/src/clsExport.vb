' Holds the state of one export run: the export type, output file name, the selected observation,
' place and parent GUID collections, coordinate system, data-source mode and start and end times.
' It also holds one settings object per export format. Every settings object is created along with
' the instance, so each can be read or filled in before any export is configured, without a null
' check. Seven exporter fields are declared WithEvents so that methods with Handles clauses can
' receive their events, and two public events are exposed for wait-bar handling.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Partial Public Class clsExport

#Region " definition / properties "

    ''' <summary>
    ''' Being Const, this identifier is compiled into each place that uses it and cannot change at
    ''' run time.
    ''' </summary>
    Private Const cRegistryName As String = "Interfaces.clsExport"

    Private _App As BaseClasses.clsApplication
    ''' <summary>
    ''' Defaults to True, so a caller must set it to False explicitly to turn it off.
    ''' </summary>
    Private _ShowProgress As Boolean = True
    Private _Type As BaseClasses.clsEnums.eExportTypes
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string members such as Length or Trim can
    ''' be called on it before a name is assigned.
    ''' </summary>
    Private _FileName As String = ""
    ''' <summary>
    ''' Nothing until assigned, which is distinct from an empty collection; code reading these
    ''' collections has to handle both cases.
    ''' </summary>
    Private _Observations As clsGUIDCollection = Nothing
    ''' <summary>
    ''' Integer IDs kept beside the GUID collection above, and likewise Nothing by default rather
    ''' than an empty list.
    ''' </summary>
    Private _Observations_IDs As List(Of Integer) = Nothing
    Private _Places As clsGUIDCollection = Nothing
    Private _GUID_Parents As clsGUIDCollection = Nothing
    Private _Export As BaseClasses.clsExport = Nothing
    ''' <summary>
    ''' Starts as False.
    ''' </summary>
    Private _IsTestlauf As Boolean = False
    ''' <summary>
    ''' EPSG code 4326 is the WGS 84 geographic latitude and longitude system, used unless a
    ''' different code is assigned.
    ''' </summary>
    Private _EPSG As Integer = 4326
    ''' <summary>
    ''' The qualified enum name works here only because of the Imports of clsEnums at the top.
    ''' </summary>
    Private _DataSourceMode As BaseClasses.clsEnums.eDataSourceMode = eDataSourceMode.DataBase
    ''' <summary>
    ''' Nullable dates: HasValue is False until a time is stored. A duration such as _Time_Ende
    ''' minus _Time_Start can only be computed once both fields have a value.
    ''' </summary>
    Private _Time_Start As Date? = Nothing
    Private _Time_Ende As Date? = Nothing

    ''' <summary>
    ''' Each format's settings object is created when the field is initialised, so it is never
    ''' Nothing unless it is later overwritten. Each clsExport instance also owns its own copies, so
    ''' settings changed on one instance do not affect another.
    ''' </summary>
    Private _Properties_Export_Shape_Orte As clsExport_Shape_Orte_Properties = New clsExport_Shape_Orte_Properties
    Private _Properties_Export_Shape_Beobachtungen As clsExport_Shape_Beobachtungen_Properties = New clsExport_Shape_Beobachtungen_Properties
    Private _Properties_Export_Shape_Raster As clsExport_Shape_Raster_Properties = New clsExport_Shape_Raster_Properties
    Private _Properties_Export_Shape_Orte_Transponiert As clsExport_Shape_Orte_Transponiert_Properties = New clsExport_Shape_Orte_Transponiert_Properties
    Private _Properties_Export_XML_Monitoring_Art As clsExport_XML_BFN_Monitoring_Art_Properties = New clsExport_XML_BFN_Monitoring_Art_Properties
    Private _Properties_Export_XML_Monitoring_LRT As clsExport_XML_BFN_Monitoring_LRT_Properties = New clsExport_XML_BFN_Monitoring_LRT_Properties
    Private _Properties_Export_XML_Monitoring_Art_Bulk As clsExport_XML_BFN_Monitoring_Art_Bulk_Properties = New clsExport_XML_BFN_Monitoring_Art_Bulk_Properties
    Private _Properties_Export_XML_Monitoring_LRT_Bulk As clsExport_XML_BFN_Monitoring_LRT_Bulk_Properties = New clsExport_XML_BFN_Monitoring_LRT_Bulk_Properties
    Private _Properties_Export_Shape_BatBase As clsExport_Shape_BatBase_Properties = New clsExport_Shape_BatBase_Properties
    Private _Properties_Export_Mark_BatBase As clsExport_Mark_BatBase_Properties = New clsExport_Mark_BatBase_Properties
    Private _Properties_Export_CSV_BatBase As clsExport_CSV_BatBase_Properties = New clsExport_CSV_BatBase_Properties
    Private _Properties_Export_Shape_Verbreitungsgebiet As clsExport_Shape_Verbreitungsgebiet_Properties = New clsExport_Shape_Verbreitungsgebiet_Properties
    Private _Properties_Export_XML_Beobachtungen As clsExport_XML_Beobachtungen_Properties = New clsExport_XML_Beobachtungen_Properties
    Private _Properties_Export_MBCS_MultiBaseCS As clsExport_MBCS_MultiBaseCS_Properties = New clsExport_MBCS_MultiBaseCS_Properties
    Private _Properties_Export_XML_Habides As clsExport_XML_Habides_Properties = New clsExport_XML_Habides_Properties
    Private _Properties_Export_XML_Habides_Plus As clsExport_XML_Habides_Plus_Properties = New clsExport_XML_Habides_Plus_Properties
    Private _Properties_Export_Excel_Beobachtungen As clsExport_Excel_Beobachtungen_Properties = New clsExport_Excel_Beobachtungen_Properties
    Private _Properties_Export_MDB_BatBase As clsExport_MDB_BatBase_Properties = New clsExport_MDB_BatBase_Properties
    Private _Properties_Export_XML_Orte As clsExport_XML_Orte_Properties = New clsExport_XML_Orte_Properties
    Private _Properties_Export_XML_Ornitho As clsExport_XML_Ornitho_Properties = New clsExport_XML_Ornitho_Properties
    Private _Properties_Export_XML_FlorWin As clsExport_XML_FlorWin_Properties = New clsExport_XML_FlorWin_Properties
    Private _Properties_Export_MBFiles As clsExport_MBFiles_Properties = New clsExport_MBFiles_Properties
    Private _Properties_Export_BirdBase As clsExport_BirdBase_Properties = New clsExport_BirdBase_Properties
    Private _Properties_Export_REST_Naturgucker As clsExport_REST_Naturgucker_Properties = New clsExport_REST_Naturgucker_Properties
    Private _Properties_Export_REST_Coleoweb As clsExport_REST_Coleoweb_Properties = New clsExport_REST_Coleoweb_Properties
    Private _Properties_Export_Insectis As clsExport_Insectis_Properties = New clsExport_Insectis_Properties
    Private _Properties_Export_MDB_Beobachtungen As clsExport_MDB_Beobachtungen_Properties = New clsExport_MDB_Beobachtungen_Properties
    Private _Properties_Export_REST_Ornitho As clsExport_REST_Ornitho_Properties = New clsExport_REST_Ornitho_Properties
    Private _Properties_Export_MDB_Bundeslandvorkommen As clsExport_MDB_Bundeslandvorkommen_Properties = New clsExport_MDB_Bundeslandvorkommen_Properties
    Private _Properties_Export_Table As clsExport_Table_Properties = New clsExport_Table_Properties
    Private _Properties_Export_REST_InSax As clsExport_REST_InSax_Properties = New clsExport_REST_InSax_Properties
    Private _Properties_Export_Cloud As clsExport_Cloud_Properties = New clsExport_Cloud_Properties
    Private _Properties_Export_REST_Werbeo As clsExport_REST_Werbeo_Properties = New clsExport_REST_Werbeo_Properties
    Private _Properties_Export_CSV_Wolf As clsExport_CSV_Wolf_Properties = New clsExport_CSV_Wolf_Properties
    Private _Properties_Export_Excel_BFN_Monitoring_Art_Verbreitung As clsExport_Excel_BFN_Monitoring_Art_Verbreitung_Properties = New clsExport_Excel_BFN_Monitoring_Art_Verbreitung_Properties
    Private _Properties_Export_REST_Batlas As clsExport_REST_Batlas_Properties = New clsExport_REST_Batlas_Properties
    Private _Properties_Export_Shape_Monitoring As clsExport_Shape_BFN_Monitoring_Properties = New clsExport_Shape_BFN_Monitoring_Properties
    Private _Properties_Export_FFH_Excel As clsExport_FFH_Excel_Properties = New clsExport_FFH_Excel_Properties
    Private _Properties_Export_FFH_PDF As clsExport_FFH_PDF_Properties = New clsExport_FFH_PDF_Properties
    Private _Properties_Export_DarwinCore As clsExport_DarwinCore_Properties = New clsExport_DarwinCore_Properties

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new exporter moves any Handles-bound
    ''' handlers from the old object to the new one. Assigning Nothing detaches those handlers.
    ''' </summary>
    Private WithEvents _Export_FlorWin As clsExport_FlorWin
    Private WithEvents _Export_MBFiles As clsExport_MBFiles
    Private WithEvents _Export_Shape_Beobachtungen As clsExport_Shape_Beobachtungen
    Private WithEvents _Export_Shape_Orte As clsExport_Shape_Orte
    Private WithEvents _Export_Shape_Raster As clsExport_Shape_Raster
    Private WithEvents _Export_FloraMV As clsExport_FloraMV
    Private WithEvents _Export_Shape_Orte_Transponiert As clsExport_Shape_Orte_Transponiert

    ''' <summary>
    ''' The handler signatures come from the two delegate types. A RaiseEvent on either event does
    ''' nothing when no listener has subscribed.
    ''' </summary>
    Public Event ShowWaitBar As ShowWaitBarEventHandler
    Public Event CloseWaitBar As CloseWaitBarEventHandler

    ''' <summary>
    ''' Both auto-implemented properties start as True and keep that value until a caller assigns
    ''' False.
    ''' </summary>
    Public Property IsShowExportResultMsgBox As Boolean = True
    Public Property IsShowExportLogsForm As Boolean = True

#End Region ' definition / properties

End Class
