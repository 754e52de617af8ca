' Holds one geographic item (group ID, name, deleted flag and a NetTopologySuite geometry) loaded
' by its ID from tblGeographicItems. Both constructors and the ID_GeographicItem setter call
' ReadFromDatabase, which clears every field and then fills them from the matching row, converting
' its WKT column to a Geometry. SetData fills the same fields directly, without any database
' access. Application must be set before a load runs, because the connection, data access and WKT
' conversion are all reached through it.
Imports NetTopologySuite
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.Components

Public Class clsGeographicItem

    Private _ID_GeographicItem As Integer = 0
    Private _ID_GeographicItemGroup As Integer = 0
    Private _Geometry As Geometry = Nothing
    Private _GeographicItem As String = ""
    Private _Flag_Deleted As Boolean = False

    Public Property Application As clsApplication

    Public Property ID_GeographicItem() As Integer
        Get
            Return _ID_GeographicItem
        End Get
        Set(value As Integer)
            ' Every assignment reloads, even with the same ID, so values put in through SetData
            ' are replaced by the stored row.
            _ID_GeographicItem = value
            Me.ReadFromDatabase()
        End Set
    End Property

    Public ReadOnly Property Flag_Deleted() As Boolean
        Get
            Return _Flag_Deleted
        End Get
    End Property

    Public ReadOnly Property ID_GeographicItemGroup As Integer
        Get
            Return _ID_GeographicItemGroup
        End Get
    End Property

    Public ReadOnly Property GeographicItemGroup As String
        Get
            ' The group name is not kept here; it is looked up each time by the group ID, as text,
            ' in the in-memory user reference list, always in German.
            Return Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CStr(ID_GeographicItemGroup), clsEnums.eSprache.German)
        End Get
    End Property
    Public ReadOnly Property GeographicItem As String
        Get
            Return _GeographicItem
        End Get
    End Property
    Public ReadOnly Property Geometry As Geometry
        Get
            Return _Geometry
        End Get
    End Property

    Public Sub New(Application As clsApplication)
        Me.Application = Application
        ' ID 0 makes ReadFromDatabase stop right after clearing, giving an empty item.
        _ID_GeographicItem = 0
        Me.ReadFromDatabase()
    End Sub

    Public Sub New(Application As clsApplication, ID_GeographicItem As Integer)
        Me.Application = Application
        _ID_GeographicItem = ID_GeographicItem
        Me.ReadFromDatabase()
    End Sub

    ''' <summary>
    ''' Overwrites all fields, including the ID, without reloading, and always returns True.
    ''' </summary>
    Public Function SetData(ID_GeographicItem As Integer, ID_GeographicItemGroup As Integer, Geometry As Geometry, GeographicItem As String, Flag_Deleted As Boolean) As Boolean

        _ID_GeographicItem = ID_GeographicItem
        _ID_GeographicItemGroup = ID_GeographicItemGroup
        _Geometry = Geometry
        _GeographicItem = GeographicItem
        _Flag_Deleted = Flag_Deleted

        Return True
    End Function

    Private Sub ClearData()
        _Geometry = Nothing
        _ID_GeographicItemGroup = 0
        _GeographicItem = ""
        _Flag_Deleted = False
    End Sub

    Private Sub ReadFromDatabase()

        Dim Dataset As Data.DataSet
        Dim WKT As String = ""

        ' Clearing first means each early exit below leaves defaults rather than a previously
        ' loaded item's values.
        ClearData()

        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _ID_GeographicItem = 0 Then Exit Sub

        ' The query runs on the application's current transaction, so rows it has not yet
        ' committed are visible.
        Dataset = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeographicItems WHERE ID_GeographicItem=" & _ID_GeographicItem, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
        If Dataset Is Nothing Then
            ClearData()
            Exit Sub
        End If

        If Dataset.Tables(0).Rows.Count = 0 Then
            ClearData()
            Exit Sub
        End If

        ' Only the first returned row is used.
        With Dataset.Tables(0).Rows(0)
            _ID_GeographicItemGroup = NZ(.Item("ID_GeographicItemGroup"), 0)
            _GeographicItem = NZ(.Item("GeographicItem"), "")
            _Flag_Deleted = NZ(.Item("Flag_Deleted"), False)
            WKT = NZ(.Item("WKT"), "")
            _Geometry = Application.NetObjects.GISFunctions.WKTToGeometry(WKT)
        End With

    End Sub

End Class
