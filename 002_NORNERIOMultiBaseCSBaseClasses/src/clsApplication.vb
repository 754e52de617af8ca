' Declares the events and private state of this part of the partial application class, and holds
' no methods. The fields keep sub-objects for tags, shape info, options, proxy, maps, user rights,
' version, database, system, parameters, the current user, licences, updates and authentication,
' along with error details, session flags, busy and refresh lists, and per-category export GUID
' lists. Fields declared WithEvents can have their events handled by Handles clauses anywhere in
' the class.
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables.Spalten
Imports System.ComponentModel
Imports System.Threading
Imports NORNERIO.Standard.GIS
Imports System.Text.Encoding
Imports System.Web.HttpUtility
Imports GMap.NET
Imports NORNERIO.Standard.PropertyGrid
Imports System.Net.Http
Imports NORNERIO.Standard.Controls


Partial Public Class clsApplication

  ''' <summary>
  ''' User-facing German message text that asks for the licence to be set up in the licence manager.
  ''' </summary>
  Private Const cMsgConfigLizenzManager = "Bitte konfigurieren Sie die Lizenz mit Hilfe des MultiBaseCS Lizenzmanagers."

#Region "Events"
  ''' <summary>
  ''' RaiseEvent on any of these events does nothing when no handler is attached, so the class can
  ''' raise them without checking for listeners first.
  ''' </summary>
  Public Event DataBaseChanged As DataBaseChangedEventHandler
  Public Event UserChanged As UserChangedEventHandler
  Public Event BundeslandChanged As BundeslandChangedEventHandler
  Public Event BusyChanged As BusyChangedEventHandler
  Public Event HideSplash As HideSplashEventHandler
  Public Event ApplicationConfigApplied As ApplicationConfigAppliedEventHandler
  Public Event PerformProgressStep As PerformProgressStepEventHandler
  Public Event SetProgressData As SetProgressDataEventHandler
  Public Event ShowLicenseMessage As ShowLicenseMessageEventHandler
  Public Event DataBaseUpdated As DataBaseUpdatedEventHandler
  Public Event DataMaintenanceDone As DataMaintenanceDoneEventHandler
  Public Event ImportDone As ImportDoneEventHandler
  Public Event ImportStarted As ImportStartedEventHandler
  Public Event DoCloseApplication As DoCloseApplicationEventHandler
#End Region

#Region "Private Properties"
  Private _Application_Tags As clsApplication_Tags
  Private _Application_ShapeInfo As clsApplication_ShapeInfo
  Private _Application_Optionen As clsOptionen
  ''' <summary>
  ''' Because this field is WithEvents, assigning a new instance moves any Handles-bound handlers to
  ''' it, and setting it to Nothing detaches them.
  ''' </summary>
  Private WithEvents _Application_Proxy As clsApplication_Proxy
  Private WithEvents _Application_NetObjects As clsApplication_NetObjects
  Private _Application_Map As clsApplication_Map
  Private _Application_UserRights As clsApplication_UserRights
  Private _Application_Objects As clsApplication_Objects
  Private WithEvents _Application_Version As clsApplication_Version
  Private WithEvents _Application_Database As clsApplication_Database
  Private WithEvents _Application_System As clsApplication_System
  Private _Application_Parameters As clsApplication_Parameters
  Private WithEvents _User As clsUser
  Private WithEvents _LicenseDataBase As clsDataBaseLicense
  Private WithEvents _LicenseAccount As clsAccountLicense

  ''' <summary>
  ''' Allgemeine Updatefunktionen auf der clsApplication
  ''' </summary>
  ''' <remarks></remarks>
  Private WithEvents _Application_Update As clsUpdate
  Private _AuthService As clsAuthService

  Private _ErrorDebugInfo As String
  Private _ErrorNumber As Integer
  Private _ErrorLine As Integer
  Private _SessionValid As Boolean
  Private _SessionRenewInProgress As Boolean
  ''' <summary>
  ''' Both lists are created at declaration, so they exist before any constructor code runs.
  ''' </summary>
  Private _BusyContainer As New List(Of String)
  Private _RefreshItems As New List(Of eRefreshItems)

  ''' <summary>
  ''' These export lists are not created here and stay Nothing until assigned.
  ''' </summary>
  Private _GUIDs_Regionen_Export As List(Of String)
  Private _GUIDs_Orte_Export As List(Of String)
  Private _GUIDs_Beobachter_Export As List(Of String)
  Private _GUIDs_Beobachter_Etiketten As List(Of String)
  Private _GUIDs_Herkunft_Export As List(Of String)
  Private _GUIDs_Atlas_Export As List(Of String)
  Private _GUIDs_Sammlung_Export As List(Of String)
  Private _GUIDs_Literatur_Export As List(Of String)

  Private _DisableTimer As Boolean
  Private _IsConnectedToInternet As clsEnums.eInternetConnectState
  Private _ExcludeGMapMaps As List(Of String)
  Private _ErrorLogs As New List(Of udtErrorLog)
  Private _DataTable_GeographicItems As DataTable
  Private _Key_GeographicItems As String
  Private _SumIDVersion As Long

  ''' <summary>
  ''' Starts as an empty string, so it is never Nothing before its first assignment.
  ''' </summary>
  Private _LoginGUIDUser As String = ""
  Private _AuthServer_Refreshing As Boolean
  Private _BackWorker_AnzahlDaten As Integer
  ''' <summary>
  ''' A BackgroundWorker runs DoWork on a thread-pool thread, and ProgressChanged and
  ''' RunWorkerCompleted come back on the synchronization context of the thread that started it.
  ''' </summary>
  Private WithEvents _BackWorker_StartLog As BackgroundWorker
  ''' <summary>
  ''' A Windows Forms timer raises Tick through the UI message loop, so its handlers run on the UI
  ''' thread and never overlap one another.
  ''' </summary>
  Private WithEvents _Timer As System.Windows.Forms.Timer

#End Region


End Class
