' Collects the place, observation and parent identifiers an export works from, and reacts to
' events from the export workers. Callers clear the lists and then fill them one by one, or fill
' the parent list in bulk from an Access database file. A worker error stops the run: the elapsed
' time is logged, and the user sees a warning. Wait-bar events from the REST worker are passed
' straight on through this class's own events.
Imports System.IO
Imports System.Data.SqlServerCe
Imports System.Data.OleDb
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Linq
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Threading

Partial Public Class clsExport

#Region "Private Attribute"

#End Region

#Region "Events"

    ''' <summary>
    ''' Signatures for the wait-bar events, with no arguments for closing and the status text for
    ''' showing.
    ''' </summary>
    Public Delegate Sub CloseWaitBarEventHandler()
    Public Delegate Sub ShowWaitBarEventHandler(sText As String)

#End Region

#Region "Public Functions"

#Region "Clear"

    Public Sub ClearPlaces()

        _Places.Clear()

    End Sub

    Public Sub ClearObservations()

        _Observations.Clear()

    End Sub

    Public Sub ClearParents()

        _GUID_Parents.Clear()

    End Sub

#End Region

#Region "Add"

    Public Sub AddParent(GUID_Parent As String)

        _GUID_Parents.Add(GUID_Parent)

    End Sub


    Public Sub AddPlace(GUID_Ort As String)

        _Places.Add(GUID_Ort)

    End Sub

    ''' <summary>
    ''' Integer IDs go into the same list as GUID strings, in decimal text form, so 42 is stored as
    ''' "42".
    ''' </summary>
    Public Sub AddPlace(ID_Ort As Integer)

        _Places.Add(CStr(ID_Ort))

    End Sub

    Public Sub AddObservation(GUID_Daten As String)

        _Observations.Add(GUID_Daten)

    End Sub

    ''' <summary>
    ''' Appends to the parent list without clearing it first. Returns False without reading if the
    ''' file is missing or no connection opens. A query that fails throws to the caller, and Finally
    ''' still disposes the connection.
    ''' </summary>
    Public Function AddGUID_Parents_MBFiles(DataBasePath As String) As Boolean

        Dim DBConn As OleDbConnection
        Dim rst As DataSet

        If Not File.Exists(DataBasePath) Then

            Return False

        End If

        DBConn = _App.NetObjects.Access.ConnectDataBase_File(DataBasePath, "", False, False)

        If DBConn Is Nothing Then

            Return False

        End If

        Try

        rst = _App.NetObjects.Access.GetDataSet(DBConn, "SELECT GUID_Daten FROM tblDaten", 0, False, Nothing, True, 0)

        ' Null or blank cells are skipped, and the rest are trimmed and normalised with
        ' FormatGUID_Std before they are added. The three loops below follow the same rule.
        For Each row As DataRow In rst.Tables(0).Rows

            If NZ(row("GUID_Daten"), "").ToString.Trim <> "" Then

                _GUID_Parents.Add(FormatGUID_Std(NZ(row("GUID_Daten"), "").ToString.Trim))

            End If

        Next

        rst = _App.NetObjects.Access.GetDataSet(DBConn, "SELECT GUID_Ort FROM tblGeometrie", 0, False, Nothing, True, 0)

        For Each row As DataRow In rst.Tables(0).Rows

            If NZ(row("GUID_Ort"), "").ToString.Trim <> "" Then

                _GUID_Parents.Add(FormatGUID_Std(NZ(row("GUID_Ort"), "").ToString.Trim))

            End If

        Next

        rst = _App.NetObjects.Access.GetDataSet(DBConn, "SELECT GUID_GeometrieTimeLine FROM tblGeometrieTimeLine", 0, False, Nothing, True, 0)

        For Each row As DataRow In rst.Tables(0).Rows

            If NZ(row("GUID_GeometrieTimeLine"), "").ToString.Trim <> "" Then

                _GUID_Parents.Add(FormatGUID_Std(NZ(row("GUID_GeometrieTimeLine"), "").ToString.Trim))

            End If

        Next

        rst = _App.NetObjects.Access.GetDataSet(DBConn, "SELECT GUID_GeometrieJournal FROM tblGeometrieJournal", 0, False, Nothing, True, 0)

        For Each row As DataRow In rst.Tables(0).Rows

            If NZ(row("GUID_GeometrieJournal"), "").ToString.Trim <> "" Then

                _GUID_Parents.Add(FormatGUID_Std(NZ(row("GUID_GeometrieJournal"), "").ToString.Trim))

            End If

        Next

        Return True

        Finally

            DBConn.Dispose()

        End Try

    End Function


#End Region


#End Region


#Region "Private Functions"


#Region "Event-Functions"

    Private Sub _Export_MBCS_MultiBaseCS_WorkError() Handles _Export_MBCS_MultiBaseCS.WorkError

        Dim Sekunden As Integer
        Dim AdditionalErrorMessage As String = ""

        ' The run time is logged only when both timestamps are set; a start of 10:00:00 and an end
        ' of 10:01:05 give 65 seconds.
        _Time_Ende = Now

        If _Time_Start IsNot Nothing AndAlso _Time_Ende IsNot Nothing Then

            Sekunden = CInt(DateDiff(DateInterval.Second, _Time_Start.Value, _Time_Ende.Value))

            _App.AddLog(LogAction, "Export mit Fehler abgebrochen, Verarbeitungszeit: " & Sekunden & " Sekunden", "", -1, -1)

        Else

            _App.AddLog(LogAction, "Export mit Fehler abgebrochen", "", -1, -1)

        End If

        ' Only the MBCS worker adds its own error text; for other export types the plain warning
        ' is shown.
        Select Case Type

            Case eExportTypes.MBCS_MultiBaseCS

                If _Export_MBCS_MultiBaseCS IsNot Nothing Then AdditionalErrorMessage = _Export_MBCS_MultiBaseCS.WorkErrorMessage

        End Select

        ' Waits 300 ms on the calling thread before the dialog opens.
        Thread.Sleep(300)

        If AdditionalErrorMessage.Trim <> "" Then

            MessageBox.Show("Der Export wurde mit einem Fehler abgebrochen." & vbNewLine & vbNewLine & AdditionalErrorMessage, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Else

            MessageBox.Show("Der Export wurde mit einem Fehler abgebrochen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End If

    End Sub

    ''' <summary>
    ''' Relays the REST worker's wait-bar events unchanged to this class's subscribers.
    ''' </summary>
    Private Sub _Export_REST_InSax_CloseWaitBar() Handles _Export_REST_InSax.CloseWaitBar

        RaiseEvent CloseWaitBar()

    End Sub

    Private Sub _Export_REST_InSax_ShowWaitBar(InfoText As String) Handles _Export_REST_InSax.ShowWaitBar

        RaiseEvent ShowWaitBar(InfoText)

    End Sub

#End Region


#End Region

End Class
