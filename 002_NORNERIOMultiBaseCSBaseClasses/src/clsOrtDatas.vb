' Caches tblGeometrie records as clsOrtData, keyed by the GUID in the form FormatGUID_Std gives
' it. OrtData loads a missing record on demand through AddOrtData, and callers can also use
' AddOrtData to preload many rows with their own WHERE clause. Later loads never replace cached
' records; ClearData, or assigning Application, empties the cache.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsOrtDatas
    Private _App As clsApplication
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(Value As clsApplication)
            _App = Value
            ' The cached rows came from the previous application's database, so they are dropped.
            _Data.Clear()
        End Set
    End Property

    Private _Data As New Dictionary(Of String, clsOrtData)
    ''' <summary>
    ''' As the default property, Me(guid) answers whether the standardized GUID is cached, without
    ''' touching the database.
    ''' </summary>
    Default Public ReadOnly Property Contains(GUID_Ort As String) As Boolean
        Get
            Return _Data.ContainsKey(clsGlobalFunctions.FormatGUID_Std(GUID_Ort))
        End Get
    End Property
    Public ReadOnly Property OrtData(GUID_Ort As String) As clsOrtData
        Get
            GUID_Ort = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
            ' The key is standardized for the cache lookup but formatted for the OLEDB connection
            ' inside the SQL condition.
            If Me.Contains(GUID_Ort) = False Then AddOrtData("tblGeometrie.GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True))
            If Me.Contains(GUID_Ort) = True Then Return _Data(GUID_Ort)
            Return Nothing


        End Get

    End Property

    Public Sub New(Application As clsApplication)

        _App = Application
    End Sub
    Public Sub ClearData()
        _Data.Clear()

    End Sub
    ''' <summary>
    ''' WhereClause is appended after WHERE exactly as given, so it must be valid SQL for
    ''' tblGeometrie. A connection and transaction passed in take precedence over the application's
    ''' OLEDB connection and transaction.
    ''' </summary>
    Public Sub AddOrtData(WhereClause As String, Optional SqlConnection As Object = Nothing, Optional SqlTransaction As Object = Nothing)
        Dim Sql As New StringBuilder
        If _App.Database.OLEDBConnection Is Nothing And SqlConnection Is Nothing Then Exit Sub
        If WhereClause.Trim = "" Then Exit Sub
        Sql.Append("SELECT GUID_Ort AS GUID_Ort,Ortsbezeichnung AS Ortsbezeichnung,xWGS84 AS xWGS84,yWGS84 AS yWGS84,Raster AS Raster,MTB AS MTB,")
        Sql.Append("MTBQ AS MTBQ,Biotop AS Biotop,Region AS Region,Hoehe AS Hoehe,ID_Toleranz AS ID_Toleranz ")
        Sql.Append("FROM tblGeometrie WHERE " & WhereClause)


        Dim ds As DataSet
        If SqlConnection IsNot Nothing Then
            ds = _App.NetObjects.Access.GetDataSet(SqlConnection, Sql.ToString, _App.Database.CommandTimeOut, False, SqlTransaction, True, 0)
        Else
            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, Sql.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        End If

        If ds Is Nothing Then Exit Sub

        Dim GUID_Ort As String
        Dim OrtData As clsOrtData
        For Each r As DataRow In ds.Tables(0).Rows
            GUID_Ort = NZ(r("GUID_Ort"), "").ToString
            GUID_Ort = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
            ' Skipping GUIDs that are already cached keeps the existing objects and stops
            ' Dictionary.Add from throwing on a key seen earlier in the same result.
            If Me.Contains(GUID_Ort) = True Then
                Continue For
            End If

            OrtData = New clsOrtData
            With OrtData
                .GUID_Ort = GUID_Ort
                .Ortsbezeichnung = NZ(r("Ortsbezeichnung"), "")
                .Raster = NZ(r("Raster"), "")
                .Biotop = NZ(r("Biotop"), "")
                .Region = NZ(r("Region"), "")
                .Hoehe = NZ(r("Hoehe"), Nothing)
                ' Unlike the other numeric fields, ID_Toleranz gets 0 rather than Nothing as its
                ' NZ fallback.
                .ID_Toleranz = NZ(r("ID_Toleranz"), 0)
                .MTB = NZ(r("MTB"), Nothing)
                .xWGS84 = NZ(r("xWGS84"), Nothing)
                .yWGS84 = NZ(r("yWGS84"), Nothing)
                .MTBQ = NZ(r("MTBQ"), Nothing)
            End With
            _Data.Add(GUID_Ort, OrtData)
        Next


    End Sub
End Class
