' Sends queued URLs as HTTP requests on a background thread and discards the responses. AddURL
' appends entries under a lock on the list. DoWork starts a BackgroundWorker unless a pass is
' already running, and the worker walks a snapshot of the list, marking each answered URL as done
' so later passes skip it. The first failing request ends the pass, leaving it and later entries
' pending for the next DoWork call.
Imports System.ComponentModel
Imports System.Net
Imports System.IO
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles

Namespace Components
    ''' <summary>
    ''' Fragt URLs ab
    ''' </summary>
    ''' <remarks></remarks>
    Public Class clsURLQuerys
        ''' <summary>
        ''' Ruft ab ob Hintergrundprozess im prozess ist
        ''' </summary>
        ''' <value></value>
        ''' <returns>True wenn Hintergrundprozess im Prozess ist</returns>
        ''' <remarks></remarks>
        Public ReadOnly Property IsDoWork() As Boolean
            Get
                Return _IsDoWork
            End Get
        End Property
        ''' <summary>
        ''' Set by DoWork and cleared by the worker when its pass ends, whether it completes or
        ''' fails.
        ''' </summary>
        Private _IsDoWork As Boolean = False
        ''' <summary>
        ''' Entries are only appended, never removed, so indexes stay stable between the snapshot
        ''' and the write-back.
        ''' </summary>
        Private _Querys As New List(Of Query)
        Private WithEvents _BackWorker As BackgroundWorker

        ''' <summary>
        ''' A structure, so the loop changes a copy and must store it back into the list.
        ''' </summary>
        Private Structure Query
            Dim URL As String
            Dim IsDone As Boolean
        End Structure

        ''' <summary>
        ''' Fügt eine URL hinzu
        ''' </summary>
        ''' <param name="URL">Die hinzuzufügende URL</param>
        ''' <returns>True wenn alles ok ist</returns>
        ''' <remarks></remarks>
        Public Function AddURL(ByVal URL As String) As Boolean
            ' On an exception the function ends without Return and yields the default False.
            Try
                Dim oInfo As New Query
                oInfo.IsDone = False
                oInfo.URL = URL
                SyncLock _Querys
                    _Querys.Add(oInfo)
                End SyncLock
                Return True
            Catch ex As Exception
            End Try
        End Function

        ''' <summary>
        ''' Startet den Vorgang
        ''' </summary>
        ''' <returns>True wenn Alles ok ist</returns>
        ''' <remarks></remarks>
        Public Function DoWork() As Boolean
            Try
                ' While a pass runs, a second call starts nothing; URLs added after the running
                ' pass took its snapshot wait for a later DoWork.
                If _IsDoWork Then Return True
                Me._IsDoWork = True
                _BackWorker = New BackgroundWorker
                With _BackWorker
                    .WorkerReportsProgress = False
                    .WorkerSupportsCancellation = False
                    .RunWorkerAsync()
                End With
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Sub _BackWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles _BackWorker.DoWork
            Try
                Dim aQuerys As Query()
                SyncLock _Querys
                    ' Copying under the lock keeps the lock free during network calls, and index i
                    ' of the copy matches _Querys(i) because the list only grows.
                    aQuerys = _Querys.ToArray
                End SyncLock
                For i As Integer = 0 To aQuerys.Length - 1
                    Dim oQuery As Query = aQuerys(i)
                    If oQuery.IsDone = True Then
                    Else
                        Dim _WebRequest As HttpWebRequest
                        _WebRequest = WebRequest.Create(oQuery.URL)
                        _WebRequest.Proxy = Me.Proxy.Proxy
                        _WebRequest.PreAuthenticate = True
                        ' 1000 ms timeout per request.
                        _WebRequest.Timeout = 1000
                        Dim oResponse As HttpWebResponse
                        ' GetResponse throws on failure or error status, which jumps to the Catch
                        ' and ends the whole pass; on success only the response is closed.
                        oResponse = _WebRequest.GetResponse
                        oResponse.Close()
                        oQuery.IsDone = True
                        SyncLock _Querys
                            _Querys(i) = oQuery
                        End SyncLock
                    End If
                Next
                _IsDoWork = False
            Catch ex As Exception
                _IsDoWork = False
            End Try
        End Sub

        ''' <summary>
        ''' Its Proxy member is assigned to every request in the worker.
        ''' </summary>
        Public Property Proxy() As clsProxyProperties = New clsProxyProperties

    End Class
End Namespace
