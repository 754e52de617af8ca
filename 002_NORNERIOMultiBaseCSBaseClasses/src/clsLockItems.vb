' Keeps, per lock entity, a working list of item GUIDs and applies lock-status operations to them
' in tblLockStatus through the application's database access object. Callers first fill the lists
' with the Add_ methods, the Items setter or Add_GUIDs_By_Parent. DataTable, Locked_Items and the
' Items_ methods then read those lists, while the List_ methods take a list directly. GUIDs are
' joined into comma-separated IN clauses, and a query runs whenever the clause grows past
' MaxQueryLength or the last GUID is reached. A lock lives in ID_LockType, with ID_LockType_Tmp
' keeping a saved type so that a disable can later be reverted by an enable. Most write methods
' first require AllowLockItems and the eEditLockStatus right, and return False otherwise.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms

''' <summary>
''' One instance is bound to a clsApplication, whose Database supplies the connection, transaction,
''' timeout and MaxQueryLength used by every query here.
''' </summary>
Public Class clsLockItems

#Region "EVENTS"

    ''' <summary>
    ''' Raised once for each GUID that Locked_Items processes, so a listener can step a progress bar
    ''' up to Items(entity).Count; a handler may also set CancelRequested.
    ''' </summary>
    Public Event PerformProgressStep()

#End Region

#Region "Properties"

    ''' <summary>
    ''' Source of connection, transaction, user rights, current user and logging; replaced through
    ''' the Application property.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Maps each eLockEntity key to its List(Of String) of GUIDs in FormatGUID_Std form. The Add_
    ''' and Remove_ methods take the list out, change it and put the same list object back. Entities
    ''' never added have no key.
    ''' </summary>
    Private _Hashtable_Items As New Hashtable
    ''' <summary>
    ''' Shared clsLockItem for Store and Delete calls. It is created with the first GUID, only
    ''' retargeted through GUID_Item afterwards, and dropped when Application changes.
    ''' </summary>
    Private _LockItem As clsLockItem = Nothing
    ''' <summary>
    ''' Counts calls to the private DoEvents so that the real message pump runs only on every
    ''' eleventh call.
    ''' </summary>
    Private _DoEventsCounter As Integer = 0
    ''' <summary>
    ''' Checked between GUIDs and between rows in Locked_Items, which clears it on entry. It
    ''' therefore has to be set while that call runs, for example from a PerformProgressStep
    ''' handler.
    ''' </summary>
    Public Property CancelRequested As Boolean = False

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Returns the stored list itself, so changes to it act on the working set. For an entity with
    ''' no key, a new empty list is returned and not stored, so anything added to that list is lost.
    ''' </summary>
    Default Public Property Items(ByVal ID_Entity As clsEnums.eLockEntity) As List(Of String)
        Get
            If (_Hashtable_Items.ContainsKey(ID_Entity)) Then
                Return _Hashtable_Items(ID_Entity)
            Else
                Return New List(Of String)
            End If
        End Get
        Set(value As List(Of String))
            ' Replaces any existing list. The passed list is normalized in place with
            ' FormatGUID_Std and then stored as is, so it stays shared with the caller and keeps
            ' any duplicates.
            If (_Hashtable_Items.ContainsKey(ID_Entity)) Then
                _Hashtable_Items.Remove(ID_Entity)
            End If
            For i = 0 To value.Count - 1
                value(i) = Standard.Components.clsGlobalFunctions.FormatGUID_Std(value(i))
            Next
            ' Hashtable.Add throws on an existing key, which is why the key is removed first.
            _Hashtable_Items.Add(ID_Entity, value)
        End Set
    End Property

    ''' <summary>
    ''' Looks up the lock rows for the entity's GUIDs, joined to the entity's own table, the reason
    ''' text and the user name, and returns them in one DataTable whose columns match AllFields.
    ''' GUIDs are sent in batches, and rows from all batches (and, for Beobachtungen, from both
    ''' queries) go into one table cloned from the first result. Returns Nothing when no query
    ''' yields a DataSet or when the entity matches none of the four cases.
    ''' </summary>
    Public ReadOnly Property DataTable(ByVal ID_Entity As clsEnums.eLockEntity) As DataTable
        Get
            Dim TabDaten As DataTable = Nothing
            Dim sql As String
            Dim daten As DataSet
            Dim sqlString As New Text.StringBuilder
            Dim lists As List(Of String) = Items(ID_Entity)
            ' With no GUIDs, Guid.Empty still gets one query run, so the caller receives a table
            ' with columns and no rows rather than Nothing whenever that query returns a DataSet.
            If (lists.Count = 0) Then
                lists.Add(Guid.Empty.ToString)
            End If
            For j = 0 To lists.Count - 1
                ' The first GUID of a batch goes in without a leading comma; later ones are
                ' prefixed with one.
                If (sqlString.ToString.Trim = "") Then
                    sqlString.Append(Standard.Components.clsGlobalFunctions.FormatGUID(lists(j), _App.Database.OLEDBConnection, ",", True))
                Else
                    sqlString.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(lists(j), _App.Database.OLEDBConnection, ",", True))
                End If

                ' The length check runs after appending, so a batch may pass MaxQueryLength by one
                ' GUID. Example: with a limit of 100 and 38-character entries, the length grows
                ' 38, 77, 116; the third append exceeds 100 and all three GUIDs go out in one
                ' query. The last index always flushes whatever remains.
                If (sqlString.Length > _App.Database.MaxQueryLength Or j = lists.Count - 1) Then
                    Select Case ID_Entity

                        ' Observations are looked up in two passes with the same IN list, first in
                        ' tblDaten and then in tblTrash; the literal Tabelle column tells the
                        ' caller which table a row came from.
                        Case clsEnums.eLockEntity.Beobachtungen
                            sql = "SELECT tblLockStatus.GUID_Item AS GUID_Item, tblLockStatus.Date_Locked AS Sperrdatum, tblLockStatus.ID_Locktype AS ID_Locktype, tblLockStatus.Beschreibung AS Beschreibung, 'Beobachtungen' AS Tabelle, "
                            sql &= "tblUser.UserName AS Benutzer, tblDaten.Datum AS Datum, tblDaten.ID_Daten AS ID_Daten, tblDaten.Ortsbezeichnung AS Ortsbezeichnung, tblDaten.Anzahl_Min AS Anzahl, tblUserRefList.ItemValue AS Sperrgrund, "
                            sql &= "tblArten.Art_deutsch AS Art_Deutsch, tblArten.Art_wissenschaftlich AS Art_Wissenschaftlich, tblArten.Autor AS Autor "
                            sql &= "FROM tblLockStatus "
                            sql &= "INNER JOIN tblDaten ON tblLockStatus.GUID_Item = tblDaten.GUID_Daten "
                            sql &= "INNER JOIN tblArten ON tblDaten.ID_Art = tblArten.ID_Art "
                            sql &= "INNER JOIN tblUserRefList ON tblLockStatus.ID_Locktype = tblUserRefList.ID_URef "
                            ' The LEFT JOIN keeps lock rows whose user is missing, leaving
                            ' Benutzer null. The INNER JOINs drop lock rows that have no matching
                            ' data, species or reason row.
                            sql &= "LEFT OUTER JOIN tblUser ON tblLockStatus.GUID_User = tblUser.GUID_User "
                            ' Only active locks are returned: ID_Locktype above 0 and Flag_Deleted
                            ' equal to 0. Here a null Flag_Deleted does not match, unlike in
                            ' Locked_Items.
                            sql &= "WHERE tblLockStatus.ID_Locktype > 0 AND tblLockStatus.Flag_Deleted=0 AND tblLockStatus.GUID_Item IN (" & sqlString.ToString & ")"
                            daten = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                            If (Not daten Is Nothing) Then
                                ' The schema is cloned from the first non-null result only, and
                                ' ImportRow copies each row into it, so all batches and both
                                ' passes share one column layout.
                                If (TabDaten Is Nothing) Then TabDaten = daten.Tables(0).Clone
                                For Each dr As DataRow In daten.Tables(0).Rows
                                    TabDaten.ImportRow(dr)
                                Next
                            End If

                            ' Same columns and IN list as the pass above, read from tblTrash and
                            ' tagged 'Papierkorb' in Tabelle.
                            sql = "SELECT tblLockStatus.GUID_Item AS GUID_Item, tblLockStatus.Date_Locked AS Sperrdatum, tblLockStatus.ID_Locktype AS ID_Locktype, tblLockStatus.Beschreibung AS Beschreibung, 'Papierkorb' AS Tabelle, "
                            sql &= "tblUser.UserName AS Benutzer, tblTrash.Datum AS Datum, tblTrash.ID_Daten AS ID_Daten, tblTrash.Ortsbezeichnung AS Ortsbezeichnung, tblTrash.Anzahl_Min AS Anzahl, tblUserRefList.ItemValue AS Sperrgrund, "
                            sql &= "tblArten.Art_deutsch AS Art_Deutsch, tblArten.Art_wissenschaftlich AS Art_Wissenschaftlich, tblArten.Autor AS Autor "
                            sql &= "FROM tblLockStatus "
                            sql &= "INNER JOIN tblTrash ON tblLockStatus.GUID_Item = tblTrash.GUID_Daten "
                            sql &= "INNER JOIN tblArten ON tblTrash.ID_Art = tblArten.ID_Art "
                            sql &= "INNER JOIN tblUserRefList ON tblLockStatus.ID_Locktype = tblUserRefList.ID_URef "
                            sql &= "LEFT OUTER JOIN tblUser ON tblLockStatus.GUID_User = tblUser.GUID_User "
                            sql &= "WHERE tblLockStatus.ID_Locktype > 0 AND tblLockStatus.Flag_Deleted=0 AND tblLockStatus.GUID_Item IN (" & sqlString.ToString & ")"
                            daten = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                            If (Not daten Is Nothing) Then
                                If (TabDaten Is Nothing) Then TabDaten = daten.Tables(0).Clone
                                For Each dr As DataRow In daten.Tables(0).Rows
                                    TabDaten.ImportRow(dr)
                                Next
                            End If

                            ' Cleared only after both passes, so they query the same batch.
                            sqlString.Clear()

                        Case clsEnums.eLockEntity.OrteUndGebiete
                            sql = "SELECT tblLockStatus.GUID_Item AS GUID_Item, tblLockStatus.Date_Locked AS Sperrdatum, tblLockStatus.ID_Locktype AS ID_Locktype, tblLockStatus.Beschreibung AS Beschreibung, "
                            sql &= "tblUser.UserName AS Benutzer, tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung, tblUserRefList.ItemValue AS Sperrgrund "
                            sql &= "FROM tblLockStatus "
                            ' Unlike the observation queries, the joined place row must itself be
                            ' undeleted.
                            sql &= "INNER JOIN tblGeometrie ON tblLockStatus.GUID_Item = tblGeometrie.GUID_Ort AND tblGeometrie.Flag_Deleted=0 "
                            sql &= "INNER JOIN tblUserRefList ON tblLockStatus.ID_Locktype = tblUserRefList.ID_URef "
                            sql &= "LEFT OUTER JOIN tblUser ON tblLockStatus.GUID_User = tblUser.GUID_User "
                            sql &= "WHERE tblLockStatus.ID_Locktype > 0 AND tblLockStatus.Flag_Deleted=0 AND tblLockStatus.GUID_Item IN (" & sqlString.ToString & ")"
                            daten = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                            If (Not daten Is Nothing) Then
                                If (TabDaten Is Nothing) Then TabDaten = daten.Tables(0).Clone
                                For Each dr As DataRow In daten.Tables(0).Rows
                                    TabDaten.ImportRow(dr)
                                Next
                            End If

                            sqlString.Clear()

                        ' Same pattern as OrteUndGebiete, with the lock joined to an undeleted
                        ' tblHerkunft row and an Herkunft column.
                        Case clsEnums.eLockEntity.Herkunft
                            sql = "SELECT tblLockStatus.GUID_Item AS GUID_Item, tblLockStatus.Date_Locked AS Sperrdatum, tblLockStatus.ID_Locktype AS ID_Locktype, tblLockStatus.Beschreibung AS Beschreibung, "
                            sql &= "tblUser.UserName AS Benutzer, tblHerkunft.Herkunft AS Herkunft, tblUserRefList.ItemValue AS Sperrgrund "
                            sql &= "FROM tblLockStatus "
                            sql &= "INNER JOIN tblHerkunft ON tblLockStatus.GUID_Item = tblHerkunft.GUID_Herkunft AND tblHerkunft.Flag_Deleted=0 "
                            sql &= "INNER JOIN tblUserRefList ON tblLockStatus.ID_Locktype = tblUserRefList.ID_URef "
                            sql &= "LEFT OUTER JOIN tblUser ON tblLockStatus.GUID_User = tblUser.GUID_User "
                            sql &= "WHERE tblLockStatus.ID_Locktype > 0 AND tblLockStatus.Flag_Deleted=0 AND tblLockStatus.GUID_Item IN (" & sqlString.ToString & ")"
                            daten = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                            If (Not daten Is Nothing) Then
                                If (TabDaten Is Nothing) Then TabDaten = daten.Tables(0).Clone
                                For Each dr As DataRow In daten.Tables(0).Rows
                                    TabDaten.ImportRow(dr)
                                Next
                            End If

                            sqlString.Clear()

                        ' Same pattern again, joined to an undeleted tblBeobachter row and
                        ' returning a Beobachter column.
                        Case clsEnums.eLockEntity.Beobachter
                            sql = "SELECT tblLockStatus.GUID_Item AS GUID_Item, tblLockStatus.Date_Locked AS Sperrdatum, tblLockStatus.ID_Locktype AS ID_Locktype, tblLockStatus.Beschreibung AS Beschreibung, "
                            sql &= "tblUser.UserName AS Benutzer, tblBeobachter.Beobachter AS Beobachter, tblUserRefList.ItemValue AS Sperrgrund "
                            sql &= "FROM tblLockStatus "
                            sql &= "INNER JOIN tblBeobachter ON tblLockStatus.GUID_Item = tblBeobachter.GUID_Beobachter AND tblBeobachter.Flag_Deleted=0 "
                            sql &= "INNER JOIN tblUserRefList ON tblLockStatus.ID_Locktype = tblUserRefList.ID_URef "
                            sql &= "LEFT OUTER JOIN tblUser ON tblLockStatus.GUID_User = tblUser.GUID_User "
                            sql &= "WHERE tblLockStatus.ID_Locktype > 0 AND tblLockStatus.Flag_Deleted=0 AND tblLockStatus.GUID_Item IN (" & sqlString.ToString & ")"
                            daten = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                            If (Not daten Is Nothing) Then
                                If (TabDaten Is Nothing) Then TabDaten = daten.Tables(0).Clone
                                For Each dr As DataRow In daten.Tables(0).Rows
                                    TabDaten.ImportRow(dr)
                                Next
                            End If

                            sqlString.Clear()

                    End Select
                End If
            Next
            Return TabDaten
        End Get
    End Property

    ''' <summary>
    ''' Column names a caller can offer for the entity, matching the aliases produced by the
    ''' DataTable query. Each string is split on commas into separate entries, and the result is
    ''' read from SortedCollection.
    ''' </summary>
    Public ReadOnly Property AllFields(ByVal ID_Entity As clsEnums.eLockEntity) As Collection
        Get
            Dim col As New clsCollection

            Select Case ID_Entity
                Case clsEnums.eLockEntity.Beobachtungen
                    col.AddItemsToCollection("GUID_Item,Sperrgrund,Sperrdatum,ID_Locktype,Beschreibung,Benutzer,Datum,ID_Daten", ",")
                    col.AddItemsToCollection("Ortsbezeichnung,Anzahl,Art_Deutsch,Art_Wissenschaftlich,Autor,Tabelle", ",")
                Case clsEnums.eLockEntity.OrteUndGebiete
                    col.AddItemsToCollection("GUID_Item,Sperrgrund,Sperrdatum,ID_Locktype,Beschreibung,Benutzer", ",")
                    col.AddItemsToCollection("Ortsbezeichnung", ",")
                Case clsEnums.eLockEntity.Herkunft
                    col.AddItemsToCollection("GUID_Item,Sperrgrund,Sperrdatum,ID_Locktype,Beschreibung,Benutzer", ",")
                    col.AddItemsToCollection("Herkunft", ",")
                Case clsEnums.eLockEntity.Beobachter
                    col.AddItemsToCollection("GUID_Item,Sperrgrund,Sperrdatum,ID_Locktype,Beschreibung,Benutzer", ",")
                    col.AddItemsToCollection("Beobachter", ",")
            End Select
            Return col.SortedCollection
        End Get
    End Property

    ''' <summary>
    ''' Smaller default set of the same column names; each one is an alias that DataTable returns
    ''' for that entity.
    ''' </summary>
    Public ReadOnly Property StdFields(ByVal ID_Entity As clsEnums.eLockEntity) As Collection
        Get
            Dim col As New clsCollection
            Select Case ID_Entity
                Case clsEnums.eLockEntity.Beobachtungen
                    col.AddItemsToCollection("Sperrgrund,Sperrdatum,Beschreibung,Tabelle,ID_Daten", ",")
                Case clsEnums.eLockEntity.OrteUndGebiete
                    col.AddItemsToCollection("Sperrgrund,Sperrdatum,Beschreibung,Ortsbezeichnung", ",")
                Case clsEnums.eLockEntity.Beobachter
                    col.AddItemsToCollection("Sperrgrund,Sperrdatum,Beschreibung,Beobachter", ",")
                Case clsEnums.eLockEntity.Herkunft
                    col.AddItemsToCollection("Sperrgrund,Sperrdatum,Beschreibung,Herkunft", ",")
            End Select
            Return col.SortedCollection
        End Get
    End Property

    ''' <summary>
    ''' Returns the GUIDs in Items(entity) that have an active lock, in FormatGUID_Std form, without
    ''' duplicates and in the order the database returns them. Works in the same batches as
    ''' DataTable but pumps messages and checks CancelRequested between GUIDs and rows. After a
    ''' cancel, the list holds only what was found so far.
    ''' </summary>
    Public ReadOnly Property Locked_Items(ByVal ID_Entity As clsEnums.eLockEntity) As List(Of String)
        Get
            Dim sqlString As New Text.StringBuilder
            Dim Locked As New List(Of String)
            Dim temp As String
            Dim d As DataSet
            ' Reset on entry, so a cancel left over from an earlier run does not stop this one.
            CancelRequested = False
            Dim lisItems As List(Of String) = Items(ID_Entity)
            For Each lID As String In lisItems
                If (CancelRequested = True) Then Exit For
                ' Throttled pump: the UI gets a chance to run, and to set CancelRequested, once
                ' every eleven calls across both loops.
                DoEvents()
                If (sqlString.ToString.Trim = "") Then
                    sqlString.Append(Standard.Components.clsGlobalFunctions.FormatGUID(lID, _App.Database.OLEDBConnection, ",", True))
                Else
                    sqlString.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(lID, _App.Database.OLEDBConnection, ",", True))
                End If

                ' The final batch is flushed when the current GUID equals the list's last entry by
                ' value. A duplicate of that value earlier in the list flushes its batch early,
                ' which only splits the query. An empty list never enters the loop and gives an
                ' empty result.
                If (sqlString.Length > _App.Database.MaxQueryLength Or lID.Equals(lisItems.Last)) Then
                    ' In this query a null Flag_Deleted counts as undeleted.
                    d = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Item FROM tblLockStatus WHERE GUID_Item IN (" & sqlString.ToString & ") AND ID_LockType>0 AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    For Each dr As DataRow In d.Tables(0).Rows
                        ' Exit For leaves only this row loop; the outer loop sees the flag at its
                        ' next GUID.
                        If (CancelRequested = True) Then Exit For
                        DoEvents()
                        temp = Standard.Components.clsGlobalFunctions.NZ(dr.Item("GUID_Item"), "").ToString
                        ' Empty GUID_Item values are skipped. The rest are normalized so they
                        ' compare equal to the stored entries in Items_Remove_GUIDs_Locked and
                        ' Items_Remove_GUIDs_UnLocked.
                        If (temp.Trim = "") Then Continue For
                        temp = Standard.Components.clsGlobalFunctions.FormatGUID_Std(temp)
                        If (Not Locked.Contains(temp)) Then
                            Locked.Add(temp)
                        End If
                    Next
                    sqlString.Clear()
                End If
                ' Raised once per input GUID, whether or not that GUID closed a batch.
                RaiseEvent PerformProgressStep()
            Next
            Return Locked
        End Get
    End Property

    ''' <summary>
    ''' Joins the result of Locked_Items with the separator, which defaults to "|"; if nothing is
    ''' locked, the result is an empty string. The call to Locked_Items resets CancelRequested and
    ''' raises PerformProgressStep as usual.
    ''' </summary>
    Public ReadOnly Property Locked_Items_String(ByVal ID_Entity As clsEnums.eLockEntity, Optional ByVal Seperator As String = "|") As String
        Get
            Dim sqlString As New Text.StringBuilder
            Dim lisItems As List(Of String) = Locked_Items(ID_Entity)
            For Each lID As String In lisItems
                If (sqlString.ToString.Trim = "") Then
                    sqlString.Append(lID)
                Else
                    sqlString.Append(Seperator & lID)
                End If
            Next
            Return sqlString.ToString
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            ' Dropping _LockItem makes the next Store or Delete build a new clsLockItem with the
            ' new application.
            _App = Value
            _LockItem = Nothing
        End Set
    End Property

    ''' <summary>
    ''' _LockItem is not built here; Item_Add, Items_Add_Lock and Item_Delete create it on first
    ''' use.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub

    ''' <summary>
    ''' Verursacht bei standard .DoEvents einen resourcenintensives Event,
    ''' daher kann man an vorgesehen Stellen mit dieser Methode eigene DoEvents
    ''' verwenden die seltener aufgerufen werden und somit weniger Performance verbrauchen.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DoEvents()
        ' Example: calls 1 to 10 only count up; the 11th call runs Application.DoEvents and resets
        ' the counter. The counter belongs to the instance and carries over between calls of
        ' Locked_Items.
        _DoEventsCounter += 1
        If (_DoEventsCounter > 10) Then
            System.Windows.Forms.Application.DoEvents()
            _DoEventsCounter = 0
        End If
    End Sub

    ''' <summary>
    ''' Hands the entity, not a GUID list, to the NetObjects helper with the connection, 30 and
    ''' Nothing. No rights check happens here and no transaction is passed, unlike the other lock
    ''' methods.
    ''' </summary>
    Public Function Enable_Lock(ByVal ID_Entity As clsEnums.eLockEntity, Optional SetDateChanged As Boolean = True) As Boolean
        Return _App.NetObjects.Functions.Enable_Lock(_App.Database.OLEDBConnection, ID_Entity, 30, Nothing, SetDateChanged)
    End Function

    ''' <summary>
    ''' Counterpart of Enable_Lock, with the same arguments and the same lack of a rights check.
    ''' </summary>
    Public Function Disable_Lock(ByVal ID_Entity As clsEnums.eLockEntity, Optional SetDateChanged As Boolean = True) As Boolean
        Return _App.NetObjects.Functions.Disable_Lock(_App.Database.OLEDBConnection, ID_Entity, 30, Nothing, SetDateChanged)
    End Function

    ''' <summary>
    ''' For OrteUndGebiete, collects the observations of the place GUID_Parent from tblDaten and
    ''' tblTrash and adds them to the Beobachtungen list, not to OrteUndGebiete. Beobachtungen and
    ''' every other entity add nothing. Always returns True, and a null DataSet just skips that
    ''' table.
    ''' </summary>
    Public Function Add_GUIDs_By_Parent(ByVal ID_Entity As clsEnums.eLockEntity, ByVal GUID_Parent As String) As Boolean
        Dim Daten As DataSet
        Select Case ID_Entity
            Case clsEnums.eLockEntity.Beobachtungen
            Case clsEnums.eLockEntity.OrteUndGebiete
                Daten = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Parent, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If (Not Daten Is Nothing) Then
                    For Each dr As DataRow In Daten.Tables(0).Rows
                        ' Add_GUID_Item normalizes each GUID and skips ones already present, so a
                        ' GUID found in both tables is kept once.
                        Add_GUID_Item(clsEnums.eLockEntity.Beobachtungen, Standard.Components.clsGlobalFunctions.NZ(dr("GUID_Daten"), "").ToString)
                    Next
                End If
                Daten = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblTrash WHERE GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Parent, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If (Not Daten Is Nothing) Then
                    For Each dr As DataRow In Daten.Tables(0).Rows
                        Add_GUID_Item(clsEnums.eLockEntity.Beobachtungen, Standard.Components.clsGlobalFunctions.NZ(dr("GUID_Daten"), "").ToString)
                    Next
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Adds one GUID in FormatGUID_Std form unless it is already present, creating the entity's
    ''' list on first use. Always returns True.
    ''' </summary>
    Public Function Add_GUID_Item(ByVal ID_Entity As clsEnums.eLockEntity, ByVal GUID_Item As String) As Boolean
        Dim list As List(Of String)
        If (_Hashtable_Items.ContainsKey(ID_Entity)) Then
            list = _Hashtable_Items(ID_Entity)
            ' Removing and re-adding the key keeps the same list object, so the net effect is the
            ' same as changing it in place.
            _Hashtable_Items.Remove(ID_Entity)
        Else
            list = New List(Of String)
        End If
        If (list.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Item)) = False) Then list.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Item))
        _Hashtable_Items.Add(ID_Entity, list)
        Return True
    End Function

    ''' <summary>
    ''' Same as Add_GUID_Item for a whole list. Duplicates inside GUIDs_Item collapse too, because
    ''' each one is tested against the growing list.
    ''' </summary>
    Public Function Add_GUIDs_Item(ByVal ID_Entity As clsEnums.eLockEntity, ByVal GUIDs_Item As List(Of String)) As Boolean
        Dim list As List(Of String)
        If (_Hashtable_Items.ContainsKey(ID_Entity)) Then
            list = _Hashtable_Items(ID_Entity)
            _Hashtable_Items.Remove(ID_Entity)
        Else
            list = New List(Of String)
        End If
        For Each GUID_Item In GUIDs_Item
            If (list.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Item)) = False) Then list.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Item))
        Next
        _Hashtable_Items.Add(ID_Entity, list)
        Return True
    End Function

    ''' <summary>
    ''' Overload for a clsGUIDCollection, read by index from 0 to Count - 1.
    ''' </summary>
    Public Function Add_GUIDs_Item(ByVal ID_Entity As clsEnums.eLockEntity, ByVal GUIDs_Item As clsGUIDCollection) As Boolean
        Dim list As List(Of String)
        If (_Hashtable_Items.ContainsKey(ID_Entity)) Then
            list = _Hashtable_Items(ID_Entity)
            _Hashtable_Items.Remove(ID_Entity)
        Else
            list = New List(Of String)
        End If
        For i = 0 To GUIDs_Item.Count - 1
            If (list.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUIDs_Item.Item(i))) = False) Then list.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUIDs_Item.Item(i)))
        Next
        _Hashtable_Items.Add(ID_Entity, list)
        Return True
    End Function

    ''' <summary>
    ''' Removes the normalized GUID if present; List.Remove drops the first match, and the Add_
    ''' methods keep one entry per value. An entity without a list, or a GUID not in it, leaves
    ''' everything unchanged and still returns True.
    ''' </summary>
    Public Function Remove_GUID_Item(ByVal ID_Entity As clsEnums.eLockEntity, ByVal GUID_Item As String) As Boolean
        Dim list As List(Of String)
        If (_Hashtable_Items.ContainsKey(ID_Entity)) Then
            list = _Hashtable_Items(ID_Entity)
            _Hashtable_Items.Remove(ID_Entity)
        Else
            Return True
        End If
        If (list.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Item))) Then list.Remove(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Item))
        _Hashtable_Items.Add(ID_Entity, list)
        Return True
    End Function

    ''' <summary>
    ''' Drops the entity's list entirely, so Items then hands out a fresh empty list; returns True
    ''' either way.
    ''' </summary>
    Public Function Clear_GUID_Items(ByVal ID_Entity As clsEnums.eLockEntity) As Boolean
        If (_Hashtable_Items.ContainsKey(ID_Entity)) Then
            _Hashtable_Items.Remove(ID_Entity)
        Else
            Return True
        End If
        Return True
    End Function

    ''' <summary>
    ''' Replaces the entity's list with a new one that holds only the GUIDs Locked_Items does not
    ''' report as locked. Matching is by exact string, which works because both sides are in
    ''' FormatGUID_Std form. If Locked_Items was cancelled, the GUIDs it never checked stay in the
    ''' list.
    ''' </summary>
    Public Sub Items_Remove_GUIDs_Locked(ByVal ID_Entity As clsEnums.eLockEntity)
        Dim liste_Unlocked As New List(Of String)
        Dim liste As List(Of String) = Items(ID_Entity)
        Dim l As List(Of String) = Locked_Items(ID_Entity)
        For Each i As String In liste
            If (Not l.Contains(i)) Then liste_Unlocked.Add(i)
        Next
        If (_Hashtable_Items.ContainsKey(ID_Entity)) Then
            _Hashtable_Items.Remove(ID_Entity)
        End If
        _Hashtable_Items.Add(ID_Entity, liste_Unlocked)
    End Sub

    ''' <summary>
    ''' Replaces the entity's list with only the GUIDs that Locked_Items reports as locked. After a
    ''' cancel, the GUIDs it never checked are dropped. Returns True as an Object, since no return
    ''' type is declared.
    ''' </summary>
    Public Function Items_Remove_GUIDs_UnLocked(ByVal ID_Entity As clsEnums.eLockEntity)
        Dim liste_Unlocked As New List(Of String)
        Dim liste As List(Of String) = Items(ID_Entity)
        Dim l As List(Of String) = Locked_Items(ID_Entity)
        For Each i As String In liste
            If (l.Contains(i)) Then liste_Unlocked.Add(i)
        Next
        If (_Hashtable_Items.ContainsKey(ID_Entity)) Then
            _Hashtable_Items.Remove(ID_Entity)
        End If
        _Hashtable_Items.Add(ID_Entity, liste_Unlocked)
        Return True
    End Function

    ''' <summary>
    ''' Turns saved locks back on for the GUIDs in oList by restoring ID_Locktype from
    ''' ID_LockType_Tmp in each batch. AllowLockItems is always required, while the user-right check
    ''' can be skipped with IgnoreUserRights. An empty list runs no query, writes no log and returns
    ''' True.
    ''' </summary>
    Public Function List_Enable_Lock(ByVal oList As List(Of String), Optional ByVal IgnoreUserRights As Boolean = False) As Boolean
        Dim sqlString As New Text.StringBuilder
        If (_App.UserRights.AllowLockItems = False) Then Return False
        If (IgnoreUserRights = False) Then
            If (Not _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "")) Then Return False
        End If
        For i = 0 To oList.Count - 1
            If (sqlString.ToString.Trim = "") Then
                sqlString.Append(Standard.Components.clsGlobalFunctions.FormatGUID(oList(i), _App.Database.OLEDBConnection, ",", True))
            Else
                sqlString.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(oList(i), _App.Database.OLEDBConnection, ",", True))
            End If

            If (sqlString.Length > _App.Database.MaxQueryLength Or i = oList.Count - 1) Then
                ' In each batch the tblDaten and tblTrash updates run before the tblLockStatus
                ' update. Their NOT IN subquery excludes GUIDs that are already locked, so GUIDs
                ' whose lock is still off at this point get Flag_LastImport reset and Date_Changed
                ' set. After the restore below, those GUIDs would be excluded.
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblDaten SET Flag_LastImport=0,Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE GUID_Daten IN (" & sqlString.ToString & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_LockType>0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblTrash SET Flag_LastImport=0,Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE GUID_Daten IN (" & sqlString.ToString & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_LockType>0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Example: a row left by List_Disable_Lock with ID_Locktype 0 and ID_LockType_Tmp
                ' 3 goes back to 3, while a row cleared by List_Clear_Lock has both at 0 and stays
                ' unlocked. No Flag_Deleted filter applies here.
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_Locktype=ID_LockType_Tmp,Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE GUID_Item IN (" & sqlString.ToString & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                sqlString.Clear()
            End If
        Next
        ' The count goes in the last AddLog argument, with -1 before it. Items_Add_Lock,
        ' Items_Delete_Lock and the single-item methods pass their count in the fourth position
        ' instead.
        If (oList.Count > 0) Then _App.AddLog(clsEnums.eAction.eLockStatusChanged, "Änderungsschutz aktiviert", "", -1, oList.Count)
        Return True
    End Function

    ''' <summary>
    ''' Applies List_Enable_Lock to Items(entity); the rights are checked here and again inside that
    ''' call.
    ''' </summary>
    Public Function Items_Enable_Lock(ByVal ID_Entity As clsEnums.eLockEntity, Optional ByVal IgnoreUserRights As Boolean = False) As Boolean
        Dim sqlString As New Text.StringBuilder
        If (_App.UserRights.AllowLockItems = False) Then Return False
        If (IgnoreUserRights = False) Then
            If (Not _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "")) Then Return False
        End If
        Dim oList As List(Of String) = Items(ID_Entity)
        Return List_Enable_Lock(oList, IgnoreUserRights)
    End Function

    ''' <summary>
    ''' Sets both ID_Locktype and ID_Locktype_Tmp to 0 for each listed GUID, so a later enable has
    ''' nothing to restore; Flag_Deleted is left as it was. Unlike the enable and disable variants,
    ''' the user-right check cannot be skipped.
    ''' </summary>
    Public Function List_Clear_Lock(ByVal oList As List(Of String)) As Boolean
        Dim sqlString As New Text.StringBuilder
        If (_App.UserRights.AllowLockItems = False) Then Return False
        If (Not _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "")) Then Return False
        For i = 0 To oList.Count - 1
            If (sqlString.ToString.Trim = "") Then
                sqlString.Append(Standard.Components.clsGlobalFunctions.FormatGUID(oList(i), _App.Database.OLEDBConnection, ",", True))
            Else
                sqlString.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(oList(i), _App.Database.OLEDBConnection, ",", True))
            End If
            If (sqlString.Length > _App.Database.MaxQueryLength Or i = oList.Count - 1) Then
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_Locktype=0, ID_Locktype_Tmp=0, Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE GUID_Item IN (" & sqlString.ToString & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                sqlString.Clear()
            End If
        Next
        If (oList.Count > 0) Then _App.AddLog(clsEnums.eAction.eLockStatusChanged, "Änderungsschutz ausgeschaltet", "", -1, oList.Count)
        Return True
    End Function

    ''' <summary>
    ''' Turns locks off for the listed GUIDs while keeping their type so that a later
    ''' List_Enable_Lock can bring it back.
    ''' </summary>
    Public Function List_Disable_Lock(ByVal oList As List(Of String), Optional ByVal IgnoreUserRights As Boolean = False) As Boolean
        Dim sqlString As New Text.StringBuilder
        If (_App.UserRights.AllowLockItems = False) Then Return False
        If (IgnoreUserRights = False) Then
            If (Not _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "")) Then Return False
        End If
        ' Runs once before the batches and covers the whole table, not only oList. Every active,
        ' undeleted lock whose saved type differs gets ID_LockType copied into ID_LockType_Tmp.
        ' Example: a row with ID_LockType 3 and Tmp 0 gets Tmp 3; the batch update then sets
        ' ID_Locktype to 0, and List_Enable_Lock later restores 3.
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType_Tmp=ID_LockType,Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE ID_LockType_Tmp <> ID_LockType AND ID_LockType > 0 AND Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        For i = 0 To oList.Count - 1
            If (sqlString.ToString.Trim = "") Then
                sqlString.Append(Standard.Components.clsGlobalFunctions.FormatGUID(oList(i), _App.Database.OLEDBConnection, ",", True))
            Else
                sqlString.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(oList(i), _App.Database.OLEDBConnection, ",", True))
            End If
            If (sqlString.Length > _App.Database.MaxQueryLength Or i = oList.Count - 1) Then
                ' Only ID_Locktype is zeroed, so the saved Tmp value survives; no Flag_Deleted
                ' filter applies.
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_Locktype=0,Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE GUID_Item IN (" & sqlString.ToString & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                sqlString.Clear()
            End If
        Next
        If (oList.Count > 0) Then _App.AddLog(clsEnums.eAction.eLockStatusChanged, "Änderungsschutz deaktiviert", "", -1, oList.Count)
        Return True
    End Function

    ''' <summary>
    ''' Applies List_Disable_Lock to Items(entity), checking the rights here and again inside that
    ''' call.
    ''' </summary>
    Public Function Items_Disable_Lock(ByVal ID_Entity As clsEnums.eLockEntity, Optional ByVal IgnoreUserRights As Boolean = False) As Boolean
        Dim sqlString As New Text.StringBuilder
        If (_App.UserRights.AllowLockItems = False) Then Return False
        If (IgnoreUserRights = False) Then
            If (Not _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "")) Then Return False
        End If
        Dim oList As List(Of String) = Items(ID_Entity)
        Return List_Disable_Lock(oList, IgnoreUserRights)
    End Function

    ''' <summary>
    ''' Applies List_Clear_Lock to Items(entity); the user-right check cannot be skipped.
    ''' </summary>
    Public Function Items_Clear_Lock(ByVal ID_Entity As clsEnums.eLockEntity) As Boolean
        Dim sqlString As New Text.StringBuilder
        If (_App.UserRights.AllowLockItems = False) Then Return False
        If (Not _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "")) Then Return False
        Dim oList As List(Of String) = Items(ID_Entity)
        Return List_Clear_Lock(oList)
    End Function

    ''' <summary>
    ''' Writes a lock of ID_LockType with Beschreibung for every GUID of the entity through the
    ''' shared _LockItem. Returns True after the rights checks, even when no Store succeeded.
    ''' </summary>
    Public Function Items_Add_Lock(ID_Entity As clsEnums.eLockEntity, ID_LockType As Integer, Beschreibung As String) As Boolean
        Dim prg As frmProgress = Nothing
        If (_App.UserRights.AllowLockItems = False) Then Return False
        If (Not _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "")) Then Return False
        Dim oList As List(Of String) = Items(ID_Entity)
        Dim i As Integer = 0

        ' A progress window opens only for more than 25 GUIDs, owned by the main window and
        ' without a cancel button. For smaller lists prg stays Nothing and the ?. calls below do
        ' nothing.
        If oList.Count > 25 Then
            prg = New frmProgress(False)
            With prg
                .MinValue = 0
                .MaxValue = oList.Count
                .Value = 0
                .Increment = 1
                .AllowCancel = False
                .InfoText = "Änderungsschutz wird gesetzt... Bitte warten..."
                .Text = $"{_App.Version.AppTitle}"
                .Show(_App.System.MainWindow)
            End With
        End If

        For Each glob_id In oList
            ' Only the GUID changes on the reused item; the entity, type, text and deleted flag
            ' are set again for each GUID.
            If _LockItem Is Nothing Then
                _LockItem = New clsLockItem(_App, glob_id)
            Else
                _LockItem.GUID_Item = glob_id
            End If
            With _LockItem
                .ID_Entity = ID_Entity
                .ID_Locktype = ID_LockType
                .Beschreibung = Beschreibung
                .Flag_Deleted = False

                ' Only Stores that return True are counted, and that count feeds the log entry.
                If (.Store()) Then i += 1
            End With

            prg?.PerformStep()
        Next

        ' Closing and disposing happen only when the window was created.
        prg?.CloseProgress()
        prg?.Dispose()
        prg = Nothing

        ' The number of successful Stores goes in the fourth AddLog argument, and the log is
        ' written only if there was at least one.
        If (i > 0) Then _App.AddLog(clsEnums.eAction.eLockStatusChanged, "Änderungsschutz eingeschaltet", "", i, -1)

        Return True
    End Function

    ''' <summary>
    ''' Marks the lock rows of all the entity's GUIDs as deleted and zeroes both the active and the
    ''' saved type, using the same batches as the other list updates. As a result, neither an enable
    ''' nor Locked_Items will see these rows as locks again.
    ''' </summary>
    Public Function Items_Delete_Lock(ByVal ID_Entity As clsEnums.eLockEntity) As Boolean
        Dim sqlString As New Text.StringBuilder
        If (_App.UserRights.AllowLockItems = False) Then Return False
        If (Not _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "")) Then Return False
        Dim oList As List(Of String) = Items(ID_Entity)
        For i = 0 To oList.Count - 1
            If (sqlString.ToString.Trim = "") Then
                sqlString.Append(Standard.Components.clsGlobalFunctions.FormatGUID(oList(i), _App.Database.OLEDBConnection, ",", True))
            Else
                sqlString.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(oList(i), _App.Database.OLEDBConnection, ",", True))
            End If
            If (sqlString.Length > _App.Database.MaxQueryLength Or i = oList.Count - 1) Then
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET Flag_Deleted=1,ID_LockType=0,ID_LockType_Tmp=0,Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE GUID_Item IN (" & sqlString.ToString & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                sqlString.Clear()
            End If
        Next
        If oList.Count > 0 Then _App.AddLog(clsEnums.eAction.eLockStatusChanged, "Änderungsschutz ausgeschaltet", "", oList.Count, -1)
        Return True
    End Function

    ''' <summary>
    ''' Single-GUID form of List_Enable_Lock: resets Flag_LastImport in tblDaten and tblTrash, then
    ''' restores ID_LockType from ID_LockType_Tmp. Unlike the list form, the data updates are not
    ''' limited to unlocked GUIDs. The lock update skips rows flagged deleted, while a null flag
    ''' counts as undeleted. Returns True whatever the updates affected.
    ''' </summary>
    Public Function Item_Enable_Lock(ByVal GUID_Item As String) As Boolean
        If (_App.UserRights.AllowLockItems = False) Then Return False
        If (Not _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "")) Then Return False
        Dim sql As String = "UPDATE tblDaten SET Flag_LastImport=0, Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Item, _App.Database.OLEDBConnection, ",", True)
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        sql = "UPDATE tblTrash SET Flag_LastImport=0, Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Item, _App.Database.OLEDBConnection, ",", True)
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        sql = "UPDATE tblLockStatus SET ID_LockType=ID_LockType_Tmp, Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Item, _App.Database.OLEDBConnection, ",", True) & " AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        Return True
    End Function

    ''' <summary>
    ''' For one undeleted row, the UPDATE copies ID_LockType into ID_LockType_Tmp and sets
    ''' ID_LockType to 0; Item_Enable_Lock reads the type back from ID_LockType_Tmp. Unlike
    ''' List_Disable_Lock, no other rows are touched.
    ''' </summary>
    Public Function Item_Disable_Lock(ByVal GUID_Item As String) As Boolean
        If (_App.UserRights.AllowLockItems = False) Then Return False
        If (Not _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "")) Then Return False
        Dim sql As String = "UPDATE tblLockStatus SET ID_LockType_Tmp=ID_LockType, ID_LockType=0, Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Item, _App.Database.OLEDBConnection, ",", True) & " AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        Return True
    End Function

    ''' <summary>
    ''' True when DCount finds at least one active lock row for the GUID; a null Flag_Deleted counts
    ''' as undeleted.
    ''' </summary>
    Public Function Item_Locked(ByVal GUID_Item As String) As Boolean
        If (_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Item, _App.Database.OLEDBConnection, ",", True) & " AND ID_LockType > 0 AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' True when any tblDaten row with this GUID_Group has an active, undeleted lock; rows that
    ''' exist only in tblTrash are not looked at.
    ''' </summary>
    Public Function Group_Locked(ByVal GUID_Group As String) As Boolean
        If (_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Group=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, _App.Database.OLEDBConnection, ",", True) & ") AND ID_LockType > 0 AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Stores one lock through the shared _LockItem. Logs only when Store succeeds, but returns
    ''' True in every case once the rights checks pass.
    ''' </summary>
    Public Function Item_Add(ByVal GUID_Item As String, ByVal ID_Entity As clsEnums.eLockEntity, ID_LockType As Integer, ByVal Beschreibung As String) As Boolean
        If (_App.UserRights.AllowLockItems = False) Then Return False
        If (Not _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "")) Then Return False
        If (_LockItem Is Nothing) Then
            _LockItem = New clsLockItem(_App, GUID_Item)
        Else
            _LockItem.GUID_Item = GUID_Item
        End If
        With _LockItem
            .ID_Entity = ID_Entity
            .ID_Locktype = ID_LockType
            .Beschreibung = Beschreibung
            .Flag_Deleted = False
            If (.Store()) Then
                _App.AddLog(clsEnums.eAction.eLockStatusChanged, "Änderungsschutz eingeschaltet", "GUID_Item: " & GUID_Item, 1, -1)
            End If
        End With
        Return True
    End Function

    ''' <summary>
    ''' Zeroes both the active and the saved type of one undeleted row, so Item_Enable_Lock cannot
    ''' bring the lock back; the row is not flagged as deleted.
    ''' </summary>
    Public Function Item_Clear_Lock(ByVal GUID_Item As String) As Boolean
        If (_App.UserRights.AllowLockItems = False) Then Return False
        If (Not _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "")) Then Return False
        Dim sql As String = "UPDATE tblLockStatus SET ID_LockType_Tmp=0, ID_LockType=0, Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Item, _App.Database.OLEDBConnection, ",", True) & " AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        Return True
    End Function

    ''' <summary>
    ''' Unlike the other single-item methods, returns the result of the clsLockItem Delete call, and
    ''' logs only when that result is True.
    ''' </summary>
    Public Function Item_Delete(ByVal GUID_Item As String) As Boolean
        If (_App.UserRights.AllowLockItems = False) Then Return False
        If (Not _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "")) Then Return False
        If (_LockItem Is Nothing) Then
            _LockItem = New clsLockItem(_App, GUID_Item)
        Else
            _LockItem.GUID_Item = GUID_Item
        End If
        Dim deleted As Boolean = _LockItem.Delete
        If (deleted) Then
            _App.AddLog(clsEnums.eAction.eLockStatusChanged, "Änderungsschutz ausgeschaltet", "GUID_Item: " & GUID_Item, 1, -1)
        End If
        Return deleted
    End Function

    ''' <summary>
    ''' Checks whether any active lock sits on a record linked to GUID_Item. First it checks
    ''' observations in tblDaten or tblTrash and undeleted tblHerkunft rows with this GUID_Ort. Then
    ''' it checks undeleted tblGeometrie rows that hold it as GUID_Betreuer, GUID_Paechter,
    ''' GUID_Bearbeiter or GUID_Eigentuemer. The checks stop at the first hit, so their order
    ''' changes only the cost, not the result.
    ''' </summary>
    Public Function Item_Childs_Locked(ByVal GUID_Item As String) As Boolean
        Dim i As Integer
        Dim s As String
        ' A first count over the whole table returns False at once when no active lock exists
        ' anywhere, which spares the seven linked queries.
        i = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        If (i = 0) Then Return False
        s = "GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Item, _App.Database.OLEDBConnection, ",", True) & ") AND ID_Locktype > 0 AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)"
        i = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", s, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        If (i > 0) Then Return True
        s = "GUID_Item IN (SELECT GUID_Daten FROM tblTrash WHERE GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Item, _App.Database.OLEDBConnection, ",", True) & ") AND ID_Locktype > 0 AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)"
        i = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", s, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        If (i > 0) Then Return True
        s = "GUID_Item IN (SELECT GUID_Herkunft FROM tblHerkunft WHERE Flag_Deleted=0 AND GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Item, _App.Database.OLEDBConnection, ",", True) & ") AND ID_Locktype > 0 AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)"
        i = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", s, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        If (i > 0) Then Return True
        s = "GUID_Item IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Betreuer=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Item, _App.Database.OLEDBConnection, ",", True) & ") AND ID_Locktype > 0 AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)"
        i = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", s, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        If (i > 0) Then Return True
        s = "GUID_Item IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Paechter=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Item, _App.Database.OLEDBConnection, ",", True) & ") AND ID_Locktype > 0 AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)"
        i = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", s, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        If (i > 0) Then Return True
        s = "GUID_Item IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Bearbeiter=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Item, _App.Database.OLEDBConnection, ",", True) & ") AND ID_Locktype > 0 AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)"
        i = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", s, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        If (i > 0) Then Return True
        s = "GUID_Item IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Eigentuemer=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Item, _App.Database.OLEDBConnection, ",", True) & ") AND ID_Locktype > 0 AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)"
        i = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", s, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        If (i > 0) Then Return True
        Return False
    End Function

#End Region

End Class
