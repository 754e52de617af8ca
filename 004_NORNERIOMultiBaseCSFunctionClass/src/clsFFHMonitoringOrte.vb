' Holds an ordered list of location GUID strings read from the database and hands out a
' clsFFHMonitoringOrt for each one by index. The list is read on construction and again whenever
' ID_Art, Year, IsOnlyArtUGs or GUID_Ort_Parent is set, while setting Application only empties it.
' A non-empty parent GUID selects child locations of type 13 under that parent. Otherwise rows of
' tblGeometrie of type 12 are read, narrowed to ID_Art_FFH_BfN when IsOnlyArtUGs is True.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components

Public Class clsFFHMonitoringOrte

    Private _App As New clsApplication
    Private _ID_Art As Integer
    Private _Year As Integer
    Private _IsOnlyArtUGs As Boolean = True
    Private _GUID_Ort_Parent As String = ""
    ''' <summary>
    ''' Only trimmed, non-empty GUIDs are stored, in the order the source returns them.
    ''' </summary>
    Private _GUID_UGs As New List(Of String)

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' The list stays empty until another setter triggers a new read.
            ClearData()
        End Set
    End Property
    Public Property ID_Art() As Integer
        Get
            Return _ID_Art
        End Get
        Set(ByVal value As Integer)
            _ID_Art = value
            ReadFromDatabase()
        End Set
    End Property
    Public Property Year() As Integer
        Get
            Return _Year
        End Get
        Set(ByVal value As Integer)
            _Year = value
            ' The year appears in no query, but changing it still re-reads the list.
            ReadFromDatabase()
        End Set
    End Property
    Public Property IsOnlyArtUGs() As Boolean
        Get
            Return _IsOnlyArtUGs
        End Get
        Set(ByVal value As Boolean)
            _IsOnlyArtUGs = value
            ReadFromDatabase()
        End Set
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            If _GUID_UGs Is Nothing Then Return 0
            Return _GUID_UGs.Count
        End Get
    End Property
    Public Property GUID_Ort_Parent() As String
        Get
            Return _GUID_Ort_Parent
        End Get
        Set(ByVal value As String)
            ' Trim is called on value, so it must not be Nothing.
            _GUID_Ort_Parent = value.Trim
            ReadFromDatabase()
        End Set
    End Property
    Default Public ReadOnly Property Item(ByVal Index As Integer) As clsFFHMonitoringOrt
        Get
            ' Out-of-range indexes return Nothing instead of throwing, e.g. Index 3 with Count 3.
            If Index < 0 Or Index >= Count Then Return Nothing
            Dim GUIDOrt As String = _GUID_UGs(Index)
            If GUIDOrt.Trim <> "" Then
                ' A new object is built on every access, so reading the same index twice yields
                ' two separate instances.
                Return New clsFFHMonitoringOrt(_App, _ID_Art, _Year, GUIDOrt)
            End If
            Return Nothing
        End Get
    End Property

    Public Sub New()
        _ID_Art = 0
        _Year = 0
        _IsOnlyArtUGs = True
        _GUID_Ort_Parent = ""
        ' With ID_Art 0 this read stops early and the list stays empty.
        ReadFromDatabase()
    End Sub


    Public Sub New(ByVal Application As clsApplication, ByVal ID_Art As Integer, ByVal Year As Integer, ByVal IsOnlyArtUGs As Boolean)
        _App = Application
        _ID_Art = ID_Art
        _Year = Year
        _IsOnlyArtUGs = IsOnlyArtUGs
        _GUID_Ort_Parent = ""
        ReadFromDatabase()
    End Sub

    Public Sub New(ByVal Application As clsApplication, ByVal ID_Art As Integer, ByVal Year As Integer, ByVal ParentGUIDOrt As String)
        _App = Application
        _ID_Art = ID_Art
        _Year = Year
        _IsOnlyArtUGs = False
        _GUID_Ort_Parent = ParentGUIDOrt
        ReadFromDatabase()
    End Sub


    ''' <summary>
    ''' Returns False when there is no connection, when ID_Art is 0 or on any exception, and True
    ''' otherwise. An exception part way through leaves the GUIDs added so far in the list.
    ''' </summary>
    Private Function ReadFromDatabase() As Boolean
        Try
            ' Clearing first makes each read replace the list rather than append to it.
            ClearData()

            If _App.Database.OLEDBConnection Is Nothing Then Return False
            If _ID_Art = 0 Then Return False

            ' A parent GUID takes precedence, so IsOnlyArtUGs is ignored on this path.
            If _GUID_Ort_Parent.Trim <> "" Then
                Dim G As New BaseClasses.clsFunctions
                Dim UGStr As String = G.GetChildOrte(_GUID_Ort_Parent, _App, "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (13))", False)
                ' The child GUIDs arrive as one comma-separated string. For example, "A, B,,"
                ' yields A and B after trimming and skipping blanks.
                Dim UGArr() As String = UGStr.Split(","c)
                For Each UG As String In UGArr
                    If UG.Trim <> "" Then
                        _GUID_UGs.Add(UG.Trim)
                    End If
                Next

            Else
                Dim ds As DataSet
                If _IsOnlyArtUGs = True Then
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort FROM tblGeometrie WHERE GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12)) AND ID_Art_FFH_BfN=" & _ID_Art, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
                Else
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort FROM tblGeometrie WHERE GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
                End If

                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    ' NZ turns a database null into "", which the next check then skips.
                    Dim GUID_UG As String = NZ(ds.Tables(0).Rows(i)("GUID_Ort"), "").ToString
                    If GUID_UG.Trim <> "" Then
                        _GUID_UGs.Add(GUID_UG.Trim)
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub ClearData()
        _GUID_UGs.Clear()
    End Sub

End Class
