' Holds the GUIDs of all timeline rows in tblGeometrieTimeLine for one place and hands out a
' record object for each by index. The constructor stores the application, clears the fields,
' stores the place GUID in standard format and then calls ReadFromDatabase to fill the GUID list.
' Item builds a clsOrtTimeLineData for the requested GUID and keeps it in one cache slot, reusing
' it while the GUID and database path still match. Dataset is separate from the list: it queries
' the full rows for whatever place GUID it is given.
Imports NORNERIO.Standard.Components

''' <summary>
''' Klasse zur Verwaltung mehrerer TimeLineDaten eines Ortes aus der Tabelle tblGeometrieTimeLine.
''' </summary>
Public Class clsOrtTimeLineDatas

    Private _App As BaseClasses.clsApplication
    Private _GUID_Ort As String
    ''' <summary>
    ''' Standard-format GUIDs in query order; Count and Item both index into this list.
    ''' </summary>
    Private _GUIDs_TimeLineData As New List(Of String)
    ''' <summary>
    ''' Single cached record object, shared by all indices and reset to Nothing by ReadFromDatabase.
    ''' </summary>
    Private _TimeLineData As clsOrtTimeLineData = Nothing

    ''' <summary>Referenz auf die Base-Application</summary>
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>Die GUID des Ortes in dem sich die TimeLineDaten befinden</summary>
    Public ReadOnly Property GUID_Ort As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
    End Property


    ''' <summary>Anzahl der Objekte</summary>
    Public ReadOnly Property Count As Integer
        Get
            Return _GUIDs_TimeLineData.Count
        End Get
    End Property

    ''' <summary>Liefert das Objekt mit dem Index Index. Null-based</summary>
    ''' <param name="Index">Index des Objekts</param>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As BaseClasses.clsOrtTimeLineData
        Get
            Dim GUID_TimeLineData As String = ""

            ' With no connection, Item returns Nothing before the index is even checked.
            If _App.Database.OLEDBConnection Is Nothing Then
                Return Nothing
            End If

            ' Valid indices are 0 to Count-1; with Count 3, Index 3 or -1 gives Nothing.
            If Index < 0 Or Index >= Me.Count Then
                Return Nothing
            Else
                GUID_TimeLineData = clsGlobalFunctions.FormatGUID_Std(_GUIDs_TimeLineData.Item(Index))

                If _TimeLineData Is Nothing Then
                    _TimeLineData = New clsOrtTimeLineData(_App, clsGlobalFunctions.FormatGUID_Std(GUID_TimeLineData))
                Else
                    ' The cached object is rebuilt when its GUID differs or the application now
                    ' points at another database path. Asking for the same index twice returns the
                    ' same instance, while alternating between two indices creates a new object on
                    ' every call.
                    If (Not (clsGlobalFunctions.FormatGUID_Std(_TimeLineData.GUID_GeometrieTimeLine) = clsGlobalFunctions.FormatGUID_Std(GUID_TimeLineData))) Or (Not (_App.Database.DataBasePath = _TimeLineData.Application.Database.DataBasePath)) Then
                        _TimeLineData = New clsOrtTimeLineData(_App, clsGlobalFunctions.FormatGUID_Std(GUID_TimeLineData))
                    End If
                End If

                Return _TimeLineData
            End If
        End Get
    End Property

    ''' <summary>
    ''' Liefert einen Dataset aus der Tabel tblGeometrieTimeLine
    ''' </summary>
    ''' <param name="GUID_Ort">GUID des Ortes für den die TimeLineDaten zurückgegeben werden sollen.</param>
    Public ReadOnly Property Dataset(ByVal GUID_Ort As String) As DataSet
        Get
            Dim strSQL As New System.Text.StringBuilder
            Dim strWHERE As String = ""

            If _App.Database.OLEDBConnection Is Nothing Then
                Return Nothing
            End If

            If GUID_Ort.Trim = "" Then
                Return Nothing
            End If

            ' Uses the GUID_Ort parameter, not the stored _GUID_Ort, so any place can be queried
            ' through this instance.
            strWHERE = "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)

            strSQL.Append("SELECT * FROM tblGeometrieTimeLine")
            If Not strWHERE = "" Then
                strSQL.Append(" WHERE " & strWHERE)
            End If

            Return _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
        End Get
    End Property

    Public Sub New(ByVal Application As BaseClasses.clsApplication, ByVal GUID_Ort As String)
        _App = Application

        ' Clear resets _GUID_Ort, so it must run before the place GUID is assigned.
        Clear()

        _GUID_Ort = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)

        ReadFromDatabase()
    End Sub

    ''' <summary>
    ''' Liest die GUIDs der vorhandenen TimeLineDaten zum Ort _GUID_Ort aus der Datenbank
    ''' </summary>
    Public Sub ReadFromDatabase()
        Dim dstData As New DataSet
        Dim strSQL As New System.Text.StringBuilder
        Dim lngAnz As Integer = 0

        Try
            ' List and cache are emptied first, so every early exit below leaves Count at 0.
            _GUIDs_TimeLineData.Clear()
            _TimeLineData = Nothing

            If _App.Database.OLEDBConnection Is Nothing Then
                Exit Sub
            End If

            If _GUID_Ort.Trim = "" Then
                Exit Sub
            End If

            ' A missing table yields an empty list rather than an error.
            If Not _App.NetObjects.Access.ExistTable(_App.Database.OLEDBConnection, "tblGeometrieTimeLine", _App.Database.OLEDBTransaction) Then
                Exit Sub
            End If

            'alle GUIDs von tblGeometrieTimeLine für den Ort lesen
            dstData = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_GeometrieTimeLine AS GUID_GeometrieTimeLine FROM tblGeometrieTimeLine WHERE GUID_Ort = " & clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

            For Each drData As DataRow In dstData.Tables(0).Rows
                ' NZ turns a DBNull GUID into an empty string before formatting.
                _GUIDs_TimeLineData.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(drData("GUID_GeometrieTimeLine"), "").ToString))
            Next
        Catch ex As Exception
            ' Any failure during reading leaves an empty list instead of a partial one.
            _GUIDs_TimeLineData.Clear()
        End Try
    End Sub

    ''' <summary>Reinitialisierung der Datenfelder</summary>
    Public Sub Clear()
        ' After Clear the place GUID is empty, so ReadFromDatabase exits early and Count stays 0
        ' until a new instance is created.
        _GUID_Ort = ""
        _GUIDs_TimeLineData.Clear()
    End Sub

End Class
