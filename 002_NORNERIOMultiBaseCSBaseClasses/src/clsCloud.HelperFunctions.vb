' Provides the lookup, update and error-logging helpers used by clsCloud's sync code, plus the
' enumeration of sync states. The database helpers open the application's OleDb connection if it
' is closed and attach its active transaction when there is one. On failure they store the message
' and source in the _SyncError fields, raise SyncErrorIntern and return 0 or False.
' clsCloud_SyncErrorIntern handles that event and writes the stored error to the log, so callers
' only see the neutral return value. Errors raised by _DataMaintenance are logged through the same
' LogError.
Imports NORNERIO.Standard.Components
Imports iTextSharp
Imports NORNERIO.Standard.TourExplorer
Imports NORNERIO.Standard.GIS
Imports ICSharpCode.SharpZipLib.Zip
Imports DotSpatial.Data
Imports DotSpatial.Topology
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Xml.Schema
Imports NORNERIO.Standard.PDF.clsResources
Imports NORNERIO.Standard.GIS.clsUserSettings

Partial Public Class clsCloud
    Implements IDisposable


#Region "Eigenständige Klasse (keine geerbte Klasse)"


#End Region

#Region "Subclasses and enumerations"


    Public Enum eSyncStatus As Integer
        NoAction = 0
        IsStarted = 1
        Upload_Deleted = 2
        Upload = 3
        Download = 4
    End Enum

#End Region

#Region "Helper functions"

#Region "Get MaxID to a table"
    ''' <summary>
    ''' Returns the highest value of IDFieldName in TableName, for example 12 for IDs 3, 7 and 12.
    ''' The table and field names go into the SQL text as given. An opened connection is left open.
    ''' </summary>
    Private Function GetMaxID(ByVal TableName As String, ByVal IDFieldName As String) As Integer
        Dim CMD As OleDb.OleDbCommand
        Dim TmpDA As OleDb.OleDbDataAdapter
        Dim ds As DataSet

        Dim SQL As String

        Try
            If _App.Database.IsConnectionOpen = False Then _App.Database.OLEDBConnection.Open()

            SQL = "SELECT MAX(" & IDFieldName & ") AS " & IDFieldName & " FROM " & TableName
            ds = New DataSet

            ' If a local transaction is pending on the connection, ADO.NET refuses to run a
            ' command that is not enlisted in it, so the transaction has to be passed along.
            If _App.Database.HasTransaction = False Then
                CMD = New OleDb.OleDbCommand(SQL, _App.Database.OLEDBConnection)
            Else
                CMD = New OleDb.OleDbCommand(SQL, _App.Database.OLEDBConnection, _App.Database.OLEDBTransaction)
            End If
            TmpDA = New OleDb.OleDbDataAdapter()
            TmpDA.SelectCommand = CMD
            TmpDA.Fill(ds)

            If ds Is Nothing = False Then

                If ds.Tables(0).Rows.Count > 0 Then
                    ' MAX over an empty table still returns one row, holding DBNull. That case
                    ' maps to 0, the same as no row at all.
                    If ds.Tables(0).Rows(0).Item(0) Is System.DBNull.Value Then
                        Return 0

                    Else
                        Return CInt(Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows(0).Item(0), 0))

                    End If
                Else
                    Return 0

                End If

            Else
                Return 0
            End If

        Catch ex As Exception
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = 0
            _SyncErrorSource = "GetMaxID"
            RaiseEvent SyncErrorIntern()

            Return 0

        End Try

    End Function

#End Region

    ''' <summary>
    ''' A blank GUID returns 0 without a query. The first row's ID is returned, so duplicate GUIDs
    ''' give whichever row the database returns first. A NULL ID makes CInt throw, which is logged
    ''' and returns 0.
    ''' </summary>
    Private Function GetIDFromGUID(ByVal TableName As String, ByVal GUIDFieldName As String, ByVal GUID As String, ByVal IDFieldName As String) As Integer
        Dim CMD As OleDb.OleDbCommand
        Dim TmpDA As OleDb.OleDbDataAdapter
        Dim ds As DataSet

        Dim SQL As String

        Try
            If GUID.Trim = "" Then Return 0

            If _App.Database.IsConnectionOpen = False Then _App.Database.OLEDBConnection.Open()

            SQL = "SELECT " & IDFieldName & " FROM " & TableName & " WHERE " & GUIDFieldName & " = " & Standard.Components.clsGlobalFunctions.FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True)
            ds = New DataSet

            If _App.Database.HasTransaction = False Then
                CMD = New OleDb.OleDbCommand(SQL, _App.Database.OLEDBConnection)
            Else
                CMD = New OleDb.OleDbCommand(SQL, _App.Database.OLEDBConnection, _App.Database.OLEDBTransaction)
            End If
            TmpDA = New OleDb.OleDbDataAdapter()
            TmpDA.SelectCommand = CMD
            TmpDA.Fill(ds)

            If ds Is Nothing = False Then

                If ds.Tables(0).Rows.Count > 0 Then
                    Return CInt(ds.Tables(0).Rows(0).Item(0))
                Else
                    Return 0
                End If

            Else
                Return 0

            End If

        Catch ex As Exception
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = 0
            _SyncErrorSource = "GetIDFromGUID"
            RaiseEvent SyncErrorIntern()

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' An empty GUID returns False. A Nothing WKB returns True without writing anything. Otherwise
    ''' the result is True only if at least one row changed, so a location that has no tblGeometrie
    ''' row gives False without logging an error.
    ''' </summary>
    Private Function UpdateGeometry(ByVal GUID_Ort As String, ByVal WKB As Byte()) As Boolean
        Dim CMD As OleDb.OleDbCommand
        Dim DS As DataSet

        Dim SQL As String = ""

        Try
            If GUID_Ort = "" Then Return False
            If WKB Is Nothing Then Return True

            If _App.Database.IsConnectionOpen = False Then _App.Database.OLEDBConnection.Open()

            SQL = "UPDATE tblGeometrie SET WKB=? WHERE GUID_Ort= " & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)

            If SQL = "" Then Return False

            DS = New DataSet
            CMD = New OleDb.OleDbCommand(SQL, _App.Database.OLEDBConnection)

            If WKB Is Nothing Then
                CMD.Parameters.Add("@WKB", OleDb.OleDbType.Binary, 2147483646).Value = System.DBNull.Value
            Else
                ' OleDb binds the ? placeholder by position, not by name. The size near
                ' Int32.MaxValue lets large geometries pass.
                CMD.Parameters.Add("@WKB", OleDb.OleDbType.Binary, 2147483646).Value = WKB
            End If

            If _App.Database.HasTransaction = True Then CMD.Transaction = _App.Database.OLEDBTransaction
            If CMD.ExecuteNonQuery > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = 0
            _SyncErrorSource = "UpdateGeometry"
            RaiseEvent SyncErrorIntern()

            Return False

        End Try

    End Function

    Private Sub clsCloud_SyncErrorIntern() Handles Me.SyncErrorIntern
        ' An error number of 0 is logged as -99. Every helper in this file sets 0, so their errors
        ' are all logged with -99.
        If _SyncErrorNumber <> 0 Then
            LogError(_SyncErrorMessage, _SyncErrorSource, _SyncErrorNumber)
        Else
            LogError(_SyncErrorMessage, _SyncErrorSource, -99)
        End If
    End Sub

    Private Sub _DataMaintenance_LogError(ErrMsg As String) Handles _DataMaintenance.LogError
        LogError("Error (DataMaintenance): " & ErrMsg, "", -99)
    End Sub

#End Region


End Class
