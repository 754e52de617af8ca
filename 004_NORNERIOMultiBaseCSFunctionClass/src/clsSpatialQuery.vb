' Runs a spatial filter: callers collect search geometries and optional GUIDs, either directly or
' through the assistant dialog. DoSpatialQuery hands them to clsSpatialQuery_Daten and stores the
' count and the matching GUIDs. The geometry list and options persist between calls, so a dialog
' run followed by DoSpatialQuery uses what the user picked. Both entry points need the Application
' passed to the constructor.
Imports DotSpatial.Topology
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents

Public Class clsSpatialQuery
#Region "Declarations"

    Private _App As clsApplication    'Appliation
    Private _GUID_Daten As New clsGUIDCollection
    Private _SpatialQueryType As clsEnums.eSpatialQueryType = clsEnums.eSpatialQueryType.IsIntersects
    Private _SearchGeometries As New List(Of Geometry)
    Private _ClearFilterTable As Boolean = True
    Private _ShowResult As Boolean = True
    Private _InsertToFilterTable As Boolean = True
    Private _NumResult As Integer = 0
    Private _DataSourceMode As clsEnums.eDataSourceMode = clsEnums.eDataSourceMode.DatabaseAndFilterTable
    Private _IsShowDetails As Boolean

#End Region

#Region "Declarations - Results"
    ''' <summary>
    ''' Set only by a successful DoSpatialQuery and Nothing before the first success. A failed run
    ''' leaves the previous list in place while Results drops to 0.
    ''' </summary>
    Private _GUID_Daten_Result As List(Of String)
#End Region

#Region "Properties"

    Public Property InsertToFilterTable As Boolean
        Get
            Return _InsertToFilterTable
        End Get
        Set(value As Boolean)
            _InsertToFilterTable = value
        End Set
    End Property
    Public Property IsShowDetails As Boolean
        Get
            Return _IsShowDetails
        End Get
        Set(value As Boolean)
            _IsShowDetails = value
        End Set
    End Property

    Public Property DataSourceMode As clsEnums.eDataSourceMode
        Get
            Return _DataSourceMode
        End Get
        Set(value As clsEnums.eDataSourceMode)
            _DataSourceMode = value
        End Set
    End Property


    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property
    Public Property Type As clsEnums.eSpatialQueryType
        Get
            Return _SpatialQueryType
        End Get
        Set(value As clsEnums.eSpatialQueryType)
            _SpatialQueryType = value
        End Set
    End Property
    ''' <summary>
    ''' Passed to the query when DataSourceMode reads from the database. The Add, Clear and Remove
    ''' helpers below change this same instance.
    ''' </summary>
    Public Property GUID_Daten As clsGUIDCollection
        Get
            Return _GUID_Daten
        End Get
        Set(value As clsGUIDCollection)
            _GUID_Daten = value
        End Set
    End Property
    Public Property SearchGeometries As List(Of Geometry)
        Get
            Return _SearchGeometries
        End Get
        Set(value As List(Of Geometry))
            _SearchGeometries = value
        End Set
    End Property
    Public ReadOnly Property Results As Integer
        Get
            Return _NumResult
        End Get
    End Property
    Public ReadOnly Property GUID_Daten_Result As List(Of String)
        Get
            Return _GUID_Daten_Result
        End Get
    End Property
    Public Property ClearFilterTable As Boolean
        Get
            Return _ClearFilterTable
        End Get
        Set(value As Boolean)
            _ClearFilterTable = value
        End Set
    End Property
    Public Property ShowResult As Boolean
        Get
            Return _ShowResult
        End Get
        Set(value As Boolean)
            _ShowResult = value
        End Set
    End Property

#End Region

#Region "Constructor"

    Public Sub New(Application As clsApplication)
        _App = Application
    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Returns False without querying when there is no Application or no geometry. Otherwise it
    ''' returns True only if the filter method picked by DataSourceMode succeeds. Results are reset
    ''' to 0 at the start of every run that passes those checks.
    ''' </summary>
    Public Function DoSpatialQuery() As Boolean

        Try
            If _App Is Nothing Then Return False
            If _SearchGeometries.Count = 0 Then Return False

            _NumResult = 0

            Dim oSQ As New clsSpatialQuery_Daten(_App)
            With oSQ
                .ClearGeometrys()

                ' The filter table is emptied only on request, while the helper's previous result
                ' is always cleared.
                If _ClearFilterTable = True Then
                    .ClearFilterTable()
                End If

                .ClearResult()

                For Each oGeom As Geometry In _SearchGeometries
                    ' Each geometry is passed with SRID 4326 (WGS 84), so its coordinates are
                    ' taken as longitude and latitude. The trailing 0 is passed as is.
                    .AddGeometry(oGeom, 4326, 0)
                Next
                ' If the helper took none of the geometries, the run ends with False.
                If .Count_Geometrys = 0 Then Return False

                .InsertToFilterTable = _InsertToFilterTable

                ' OnlyDatabase and DatabaseAndFilterTable both restrict the search to GUID_Daten
                ' through Filter_All_GUID_Daten. OnlyFilterTable calls Filter_Database without the
                ' GUID list, and any other mode returns False.
                Select Case DataSourceMode
                    Case clsEnums.eDataSourceMode.OnlyDatabase, clsEnums.eDataSourceMode.DatabaseAndFilterTable
                        .GUID_Daten = GUID_Daten

                        If .Filter_All_GUID_Daten = True Then
                            _NumResult = .Count_Result
                            _GUID_Daten_Result = .GUID_Daten_Result
                            Return True
                        End If

                    Case clsEnums.eDataSourceMode.OnlyFilterTable
                        If .Filter_Database = True Then
                            _NumResult = .Count_Result
                            _GUID_Daten_Result = .GUID_Daten_Result
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End With
            Return False

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The geometry list is emptied before the dialog opens, so a cancelled dialog leaves no search
    ''' geometries. On OK, the dialog's mode, geometries, ShowResult and ClearFilterTable replace
    ''' the current ones and True is returned.
    ''' </summary>
    Public Function ShowAssistent() As Boolean
        Try
            If _App Is Nothing Then Return False
            _SearchGeometries.Clear()

            Using frmSQ As New frmAssiSpatialQuery(_App)

            With frmSQ
                .FilterType = _SpatialQueryType
                .IsShowDetails = _IsShowDetails

                If .ShowDialog = DialogResult.OK Then
                    _DataSourceMode = .DataSourceModus
                    _SearchGeometries = .FilterGeometries
                    _ShowResult = .ShowResult
                    _ClearFilterTable = .ClearFilterTable
                    Return True
                End If
            End With
            End Using
            Return False

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Delegates to the shared GUID collection and returns its result unchanged.
    ''' </summary>
    Public Function Add_GUID_Daten(GUID_Daten As String) As Boolean
        Return _GUID_Daten.Add(GUID_Daten)
    End Function

    Public Function Clear_GUID_Daten() As Boolean
        Return _GUID_Daten.Clear
    End Function

    Public Function Remove_GUID_Daten(GUID_Daten As String) As Boolean
        Return _GUID_Daten.Remove(GUID_Daten)
    End Function

    ''' <summary>
    ''' A geometry already in the list is not added again, and the method still returns True. It
    ''' returns False only if the list throws, e.g. when SearchGeometries was set to Nothing.
    ''' </summary>
    Public Function Add_Geometrie(Geometry As Geometry) As Boolean
        Try
            If _SearchGeometries.Contains(Geometry) = False Then
                _SearchGeometries.Add(Geometry)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True whether or not the geometry was present.
    ''' </summary>
    Public Function Remove_Geometrie(Geometry As Geometry) As Boolean
        Try
            If _SearchGeometries.Contains(Geometry) = True Then
                _SearchGeometries.Remove(Geometry)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function Clear_Geometries() As Boolean
        Try
            _SearchGeometries.Clear()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Class
