' Holds the settings, per-table GUID sets and run state for checking MultiBaseCS data, plus
' helpers that report progress to an optional form. The constructor stores the application object
' and resets the check statistics through ClearCheckData. The GUID indexers, the Storage property
' and the dictionaries behind them are created lazily from Application, so Application must be set
' before any of them is read. SetProgressText and SetProgressValues write to the progress form
' only when one is attached.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.PDF
Imports NetTopologySuite
Imports NetTopologySuite.IO
Imports NetTopologySuite.Geometries

Partial Public Class clsCheck_MBCS
    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

#Region "Private Constants"

#End Region

#Region "Private Properties"
    Private _Storage As clsStorage = Nothing
    Private _Dataset As DataSet = Nothing

    Private _GUIDs_Daten As clsGUIDCollection = Nothing
    Private _Bundesland_Geom As Geometry = Nothing
    Private _Bundesland_PROJ4 As String = ""

    Private _Counter As Integer = 0
    Private _ErrorsTable As DataTable = Nothing
    Private _ErrorsTableJoined As DataTable = Nothing

    ''' <summary>
    ''' Starts at NoWork until a run changes it.
    ''' </summary>
    Private _WorkState As eExportState = eExportState.NoWork
    Private _WorkTables As List(Of clsTables.eTables) = Nothing

    ''' <summary>
    ''' Created empty with the object, unlike _GUIDs_Replace below, which stays Nothing until
    ''' something assigns it.
    ''' </summary>
    Private _ValidValues As Dictionary(Of String, List(Of Integer)) = New Dictionary(Of String, List(Of Integer))
    Private _GUIDs As Dictionary(Of clsTables.eTables, clsGUIDCollection) = New Dictionary(Of clsTables.eTables, clsGUIDCollection)

    Private _GUIDs_Replace As Dictionary(Of String, String)

    Private _GUIDs_Update As Dictionary(Of clsTables.eTables, clsGUIDCollection) = New Dictionary(Of clsTables.eTables, clsGUIDCollection)
    Private _GUIDs_Insert As Dictionary(Of clsTables.eTables, clsGUIDCollection) = New Dictionary(Of clsTables.eTables, clsGUIDCollection)
    Private _GUIDs_Locked As Dictionary(Of clsTables.eTables, clsGUIDCollection) = New Dictionary(Of clsTables.eTables, clsGUIDCollection)
    ''' <summary>
    ''' Declared WithEvents so Handles clauses can bind to the form's events. It may be Nothing,
    ''' which both progress helpers test before use.
    ''' </summary>
    Private WithEvents _Progress As frmProgress

    Private _IDs_Art_Stoerungsempfindlich As List(Of Integer) = New List(Of Integer)
    Private _CheckData As udtCheckData
#End Region

#Region "Public Properties"
    Public ReadOnly Property CheckData() As udtCheckData
        Get
            Return _CheckData
        End Get
    End Property

    Public ReadOnly Property ErrorsTable() As DataTable
        Get
            Return _ErrorsTable
        End Get
    End Property
    Public ReadOnly Property ErrorsTableJoined() As DataTable
        Get
            Return _ErrorsTableJoined
        End Get
    End Property

    Public Property Application As clsApplication

    Public Property DatasourceModus_Intern As eDataSourceMode

    Public Property Check_RequiredFields As Boolean = True
    Public Property Check_InvalidRefListValues As Boolean = True
    Public Property Check_UserChecks As Boolean = True
    Public Property Check_InvalidOrSynonymSpecies As Boolean = True
    Public Property Check_LocationInBundesland As Boolean = True
    Public Property Check_LocationInBundesland_Puffer As Integer = 1000
    Public Property Check_UpdatedItems As Boolean = True
    Public Property Check_InvalidBiometricData As Boolean = True
    Public Property Check_CompareDBArten As Boolean = False
    Public Property Check_CompareDBBeobachter As Boolean = False
    Public Property Check_CompareDBBeobachtungen As Boolean = False
    Public Property Check_CompareDBExtern As Boolean = False
    Public Property Check_Files As Boolean = False

    Public Property UpdateData_Verwendung As Boolean = False
    Public Property UpdateData_VerwendungSensibleArten As Boolean = False

    Public Property Check_CompareDBExternConnectionString As String = ""
    Public Property Check_FilesFolder As String = ""

    Public Property QueryString As String = ""
    Public Property Datasource_UseAllAdditionalData As Boolean = True
    Public Property Datasource_DataSourceMode As eDataSourceMode = eDataSourceMode.DataBase
    ''' <summary>
    ''' Starts as an empty list, so it can be iterated without a Nothing check. IDs_Daten below has
    ''' no initializer and is Nothing until assigned.
    ''' </summary>
    Public Property User_Checks As List(Of clsUserCheck) = New List(Of clsUserCheck)
    Public Property IsCheckInternDataBase As Boolean = False
    Public Property MBCSStorage_ID_Storage As String = ""
    Public Property MBCSStorage_StoragePassword As String = ""
    Public Property FileName As String = ""
    Public Property Errors As List(Of clsCheck_MBCS_Item) = New List(Of clsCheck_MBCS_Item)
    Public Property IDs_Daten As List(Of Integer)
#End Region

#Region "Events"
    Public Event WorkDone As WorkDoneEventHandler
    Public Event WorkCanceled As WorkCanceledEventHandler
#End Region

#Region "Private Properties"
    ''' <summary>
    ''' Default indexer, so the object itself can be indexed by table. Reading a table that has no
    ''' entry adds an empty collection built with Application and returns it. A read therefore never
    ''' yields Nothing, and later changes land in the stored instance: reading table X twice returns
    ''' the same collection. Setting a value replaces any existing entry.
    ''' </summary>
    Default Friend Property GUIDs(Table As clsTables.eTables) As clsGUIDCollection
        Get
            If _GUIDs.ContainsKey(Table) = False Then
                Dim oGUIDs As New clsGUIDCollection(Application)

                _GUIDs.Add(Table, oGUIDs)
            End If
            Return _GUIDs(Table)
        End Get
        Set(ByVal value As clsGUIDCollection)
            If _GUIDs.ContainsKey(Table) = True Then
                _GUIDs.Remove(Table)
            End If
            _GUIDs.Add(Table, value)
        End Set
    End Property

    ''' <summary>
    ''' Same get-or-create and replace pattern as the default indexer, kept in its own dictionary so
    ''' locked rows stay separate from the general per-table set.
    ''' </summary>
    Private Property GUIDs_Locked(Table As clsTables.eTables) As clsGUIDCollection
        Get
            If _GUIDs_Locked.ContainsKey(Table) = False Then
                Dim oGUIDs As New clsGUIDCollection(Application)

                _GUIDs_Locked.Add(Table, oGUIDs)
            End If
            Return _GUIDs_Locked(Table)
        End Get
        Set(ByVal value As clsGUIDCollection)
            If _GUIDs_Locked.ContainsKey(Table) = True Then
                _GUIDs_Locked.Remove(Table)
            End If
            _GUIDs_Locked.Add(Table, value)
        End Set
    End Property

    ''' <summary>
    ''' Same lazy pattern for the rows marked for insert. The collection created on the first read
    ''' is the one kept.
    ''' </summary>
    Private Property GUIDs_Insert(Table As clsTables.eTables) As clsGUIDCollection
        Get
            If _GUIDs_Insert.ContainsKey(Table) = False Then
                Dim oGUIDs As New clsGUIDCollection(Application)

                _GUIDs_Insert.Add(Table, oGUIDs)
            End If
            Return _GUIDs_Insert(Table)
        End Get
        Set(ByVal value As clsGUIDCollection)
            If _GUIDs_Insert.ContainsKey(Table) = True Then
                _GUIDs_Insert.Remove(Table)
            End If
            _GUIDs_Insert.Add(Table, value)
        End Set
    End Property

    ''' <summary>
    ''' Same lazy pattern for the rows marked for update, separate from the insert and locked sets.
    ''' </summary>
    Private Property GUIDs_Update(Table As clsTables.eTables) As clsGUIDCollection
        Get
            If _GUIDs_Update.ContainsKey(Table) = False Then
                Dim oGUIDs As New clsGUIDCollection(Application)

                _GUIDs_Update.Add(Table, oGUIDs)
            End If
            Return _GUIDs_Update(Table)
        End Get
        Set(ByVal value As clsGUIDCollection)
            If _GUIDs_Update.ContainsKey(Table) = True Then
                _GUIDs_Update.Remove(Table)
            End If
            _GUIDs_Update.Add(Table, value)
        End Set
    End Property

    ''' <summary>
    ''' Built on first access and given the application's proxy at that moment. Application and its
    ''' Proxy must therefore be set by then, and a proxy changed afterwards is not copied to the
    ''' existing instance.
    ''' </summary>
    Private ReadOnly Property Storage() As clsStorage
        Get
            If _Storage Is Nothing Then
                _Storage = New clsStorage

                _Storage.Proxy = Application.Proxy.Proxy
            End If

            Return _Storage
        End Get
    End Property
#End Region

#Region "New()"
    ''' <summary>
    ''' Application is assigned first because every lazy getter reads it. ClearCheckData then gives
    ''' each statistic a defined starting value.
    ''' </summary>
    Public Sub New(oApplication As clsApplication)
        Application = oApplication
        ClearCheckData()
    End Sub

    ''' <summary>
    ''' Resets the statistics record to zero counts and fresh empty dictionaries, so nothing from an
    ''' earlier run is carried into the next one.
    ''' </summary>
    Private Sub ClearCheckData()
        _CheckData = Nothing

        With _CheckData
            .DataBaseName = ""
            ' Stamped with the local time of the reset, not the time the check ends.
            .Datum = Now
            .QueryString = ""

            .Count_Beobachtungen = 0
            .Count_Orte = 0
            .Count_Files = 0
            .Count_Files_Exists = 0

            ' Defaults to True here, while the public IsCheckInternDataBase property defaults to
            ' False. The two are set independently.
            .IsCheckInternDataBase = True
            .DataSourceMode = eDataSourceMode.DataBase

            ' Each dictionary is new, so a caller still holding one from an earlier run does not
            ' see the new counts.
            .Beobachtungen_DataVerwendungHerausgabe = New Dictionary(Of String, Integer)
            .Beobachtungen_DataQualitaet = New Dictionary(Of Integer, Integer)
            .Beobachtungen_DataStoerungsempfindlicheArten = New Dictionary(Of Integer, Integer)
            .Beobachtungen_DataNichtEingepflegteArten = New Dictionary(Of String, Integer)
            .Beobachtungen_DataNichtKartierteArten = New Dictionary(Of Integer, Integer)
            .Beobachtungen_DataNegativnachweisArten = New Dictionary(Of Integer, Integer)

            ' The observer dictionaries are keyed by string, whereas most of the observation
            ' dictionaries above are keyed by integer.
            .Beobachter_CountData = New Dictionary(Of String, Integer)
            .Beobachter_Name = New Dictionary(Of String, String)
            .Beobachter_GUID_Beobachter_CompareDB = New Dictionary(Of String, String)
        End With
    End Sub
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' DoEvents runs even when no form is attached, so pending window messages are processed on
    ''' every call during long loops.
    ''' </summary>
    Private Sub SetProgressText(Text As String)
        If _Progress IsNot Nothing Then
            _Progress.InfoText = Text
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sets the maximum before the value so the value is never checked against an old, smaller
    ''' maximum. Unlike SetProgressText, it does not call DoEvents, so the bar may only redraw when
    ''' messages are next processed.
    ''' </summary>
    Private Sub SetProgressValues(MaxValue As Integer, Value As Integer)
        If _Progress IsNot Nothing Then
            _Progress.MaxValue = MaxValue
            _Progress.Value = Value
        End If
    End Sub
#End Region

End Class
