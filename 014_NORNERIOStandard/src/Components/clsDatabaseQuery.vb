' Queues SQL statements in numbered transaction groups and executes them on a background thread
' against the connection opened by ConnectDatabase, which must be called before DoWork. AddQuery
' and the worker share a SortedList of groups, guarded by SyncLock on that list. The worker
' snapshots the groups and runs them in ascending id order. Each group's pending statements share
' one transaction object from clsAccess, which is then committed, and the done flags are copied
' back. Statements that fail stay pending for a later DoWork, and IsDoWork tells whether a run is
' active.
Imports System.Data.Common
Imports System.ComponentModel

Namespace Components
    Public Class clsDataBaseQuery

#Region "Variablen/Properties"

        ''' <summary>
        ''' As a Structure, each Query is copied when read from a list, so a change to IsDone only
        ''' sticks once the copy is written back.
        ''' </summary>
        Private Structure Query
            Public v As String
            Public ID_TransactionGroup As Integer
            Public IsDone As Boolean
        End Structure
        Private _Acc As clsAccess = Nothing
        ''' <summary>
        ''' Keyed by group id. The lists only grow and entries keep their index, which the worker
        ''' relies on when copying results back.
        ''' </summary>
        Private _TransactionGroups As New SortedList(Of Integer, List(Of Query))
        Private _ID_TransactionGroup As Integer
        Private _Connection As Object = Nothing

        Private WithEvents _BackWorker As BackgroundWorker
        Private _IsDoWork As Boolean = False

        ''' <summary>
        ''' Created on first use and then shared by ConnectDatabase and the worker.
        ''' </summary>
        Private ReadOnly Property Access As clsAccess
            Get
                If _Acc Is Nothing Then
                    _Acc = New clsAccess
                End If
                Return _Acc
            End Get
        End Property

#End Region

#Region "Methodes"

        Public Function ConnectDatabase(ByVal FileName As String) As Boolean
            _Connection = Access.ConnectDataBase_File(FileName, "", False, False)

            If _Connection Is Nothing Then Return False
            Return True
        End Function

        Public ReadOnly Property ID_TransactionGroup As Integer
            Get
                Return _ID_TransactionGroup
            End Get
        End Property

        Public ReadOnly Property IsDoWork As Boolean
            Get
                Return _IsDoWork
            End Get
        End Property

        ''' <summary>
        ''' Group 0 is used when no id is given, and the id is not checked against
        ''' NewTransactionGroup. The function returns False only if an exception reaches the Catch,
        ''' because it then ends without a Return.
        ''' </summary>
        Public Function AddQuery(ByVal Query As String, Optional ByVal ID_TransactionGroup As Integer = 0) As Boolean
            Try
                SyncLock _TransactionGroups
                Dim TmpQueryList As List(Of Query)
                If _TransactionGroups.ContainsKey(ID_TransactionGroup) Then
                    TmpQueryList = _TransactionGroups(ID_TransactionGroup)
                Else
                    TmpQueryList = New List(Of Query)
                End If

                Dim TmpQuery As New Query
                TmpQuery.ID_TransactionGroup = ID_TransactionGroup
                TmpQuery.IsDone = False
                TmpQuery.v = Query


                TmpQueryList.Add(TmpQuery)

                ' Storing back matters only for a new list, since an existing list was already
                ' changed in place.
                _TransactionGroups(ID_TransactionGroup) = TmpQueryList
                Return True
                End SyncLock
            Catch ex As Exception

            End Try
        End Function

        ''' <summary>
        ''' Ids start at 1 and rise by one per call.
        ''' </summary>
        Public Function NewTransactionGroup() As Integer
            _ID_TransactionGroup += 1
            Return _ID_TransactionGroup
        End Function

        ''' <summary>
        ''' A call made while a run is in progress returns True without starting another one. Groups
        ''' are never removed, but statements already executed successfully are skipped on later runs.
        ''' </summary>
        Public Function DoWork() As Boolean
            Try
                If _IsDoWork Then Return True
                _IsDoWork = True
                _BackWorker = New BackgroundWorker()
                With _BackWorker
                    .WorkerReportsProgress = False
                    .WorkerSupportsCancellation = False

                    ' Start the asynchronous operation.
                    .RunWorkerAsync()
                End With

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

#End Region

#Region "Events"

        Private Sub _BackWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles _BackWorker.DoWork
            Try
                Dim Transaction As Object
                Dim TmpQueryList As List(Of Query)

                Dim Keys As List(Of Integer)
                SyncLock _TransactionGroups
                    Keys = _TransactionGroups.Keys.ToList()
                End SyncLock
                ' Keys were copied under the lock, so groups added during the run are left for the
                ' next run.
                For Each TransactionGroup As Integer In Keys
                    SyncLock _TransactionGroups
                        ' ToList copies the group so the statements can execute without holding
                        ' the lock while AddQuery keeps appending.
                        TmpQueryList = _TransactionGroups(TransactionGroup).ToList()
                    End SyncLock
                    Transaction = Access.BeginTransaction(_Connection)
                    For i As Integer = 0 To TmpQueryList.Count - 1
                        Dim Quer As Query = TmpQueryList(i)
                        If Quer.ID_TransactionGroup = TransactionGroup AndAlso Not Quer.IsDone Then
                            ' Only a result above -1 marks a statement done. A failing statement
                            ' stays pending but does not stop its group, which is committed
                            ' anyway.
                            If Access.Execute(_Connection, Quer.v, 0, Transaction, True) > -1 Then
                                Quer.IsDone = True
                                TmpQueryList(i) = Quer
                            End If
                        End If
                    Next
                    Access.Commit(Transaction)

                    SyncLock _TransactionGroups
                        Dim LiveList As List(Of Query) = _TransactionGroups(TransactionGroup)
                        ' Only the first Count entries are copied back, so statements appended
                        ' during execution keep IsDone False for the next run.
                        For i As Integer = 0 To TmpQueryList.Count - 1
                            LiveList(i) = TmpQueryList(i)
                        Next
                    End SyncLock
                Next

                _IsDoWork = False
            Catch ex As Exception
                ' Clearing the flag on failure lets a later DoWork start a new run.
                _IsDoWork = False
            End Try
        End Sub

#End Region

        Public Sub New()

        End Sub

    End Class

End Namespace
