' Keeps, for each entity, a list of loaded item GUIDs and works out which of them the current user
' may edit; it also keeps a cache of file records for search mapping. clsEditableItems holds the
' loaded GUIDs in one table and the computed editable subsets in a second table, which every
' change to the items or to Application clears. Editable_Items fills that cache lazily through
' FillEditableItems, which grants all items, none, or runs batched database queries depending on
' user group and Herkunft mode. No_Editable_Items returns the loaded items missing from that
' subset, and both long loops raise progress events and watch CancelRequested. clsFilesList builds
' a DBMS-specific file query capped at 1000 rows and keeps the DataSet until the clause changes or
' Reset runs.
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums


''' <summary>
''' Class for Handling Locks
''' </summary>
Public Class clsEditableItems
    ''' <summary>
    ''' Supplies the current user, the database connection settings and the query helpers used by
    ''' FillEditableItems.
    ''' </summary>
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    ''' <summary>
    ''' Loaded item GUIDs, keyed by the integer value of the entity, each value a List(Of String) in
    ''' FormatGUID_Std form.
    ''' </summary>
    Private _Hashtable_Items As Hashtable = New Hashtable
    ''' <summary>
    ''' Cache of editable subsets, keyed by the integer value of a lock entity; emptied whenever the
    ''' items or Application change, so it is never read against stale input.
    ''' </summary>
    Private _Hashtable_EditableItems As Hashtable = New Hashtable
    ''' <summary>
    ''' Counts calls to DoEvents so that the message queue is pumped only on every eleventh call.
    ''' </summary>
    Private _DoEventsCounter As Integer = 0

    ''' <summary>
    ''' Raised once per loop pass in FillEditableItems and No_Editable_Items; SetProgressData
    ''' announces the step count beforehand.
    ''' </summary>
    Public Event PerformProgressStep()
    Public Event SetProgressData(ByVal InfoText As String, ByVal MaxValue As Integer)

    ''' <summary>
    ''' Checked inside every loop; FillEditableItems resets it to False on entry, but a cache hit in
    ''' Editable_Items does not, so a True value left from earlier makes No_Editable_Items return an
    ''' empty list.
    ''' </summary>
    Public Property CancelRequested As Boolean = False

    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            Me._App = value
            ' A different application object can mean a different user, so previously computed
            ' editable subsets are dropped.
            _Hashtable_EditableItems.Clear()
        End Set
    End Property

    ''' <summary>
    ''' Both tables are keyed by CInt of the enum, so an eEditableEntity and an eLockEntity with the
    ''' same numeric value share one entry.
    ''' </summary>
    Default Public Property Items(ByVal ID_Entity As eEditableEntity) As List(Of String)
        Get
            If _Hashtable_Items.ContainsKey(CInt(ID_Entity)) Then
                Return DirectCast(_Hashtable_Items(CInt(ID_Entity)), List(Of String))
            Else
                ' The empty list is not stored, so adding to it does not change the items; use
                ' Add_GUID_Item instead.
                Return New List(Of String)
            End If
        End Get
        Set(ByVal value As List(Of String))
            ' Hashtable.Add throws on an existing key, so an old entry is removed first.
            If _Hashtable_Items.ContainsKey(CInt(ID_Entity)) Then
                'Element schon vorhanden
                _Hashtable_Items.Remove(CInt(ID_Entity))
            End If
            'Stringformat der GUIDS anpassen
            For Counter As Integer = 0 To value.Count - 1
                ' Normalises the caller's list in place and then stores that same list object, so
                ' the caller sees the reformatted strings.
                value(Counter) = FormatGUID_Std(value(Counter))
            Next

            _Hashtable_Items.Add(CInt(ID_Entity), value)
            ' Any change to the loaded items invalidates every cached editable subset, not only
            ' the one for this entity.
            _Hashtable_EditableItems.Clear()
        End Set
    End Property

    ''' <summary>
    ''' Returns the cached subset, computing it on first use; if the fill was cancelled nothing is
    ''' cached and an empty list is returned, so the next call runs the fill again.
    ''' </summary>
    Public ReadOnly Property Editable_Items(ByVal ID_Entity As eLockEntity) As List(Of String)
        Get
            If Not _Hashtable_EditableItems.ContainsKey(CInt(ID_Entity)) Then
                FillEditableItems(ID_Entity)
            End If
            ' Reached when FillEditableItems exited because CancelRequested was set and stored no
            ' list.
            If Not _Hashtable_EditableItems.ContainsKey(CInt(ID_Entity)) Then Return New List(Of String)
            Return DirectCast(_Hashtable_EditableItems(CInt(ID_Entity)), List(Of String))
        End Get
    End Property

    ''' <summary>
    ''' Builds the complement: every loaded item of the entity that does not appear in the editable
    ''' subset, in the order of the loaded list.
    ''' </summary>
    Public ReadOnly Property No_Editable_Items(ByVal ID_Entity As eLockEntity) As List(Of String)
        Get
            Dim _List As New List(Of String)
            Dim _List_Editable As List(Of String)

            _List_Editable = Editable_Items(ID_Entity)
            ' A cancelled fill leaves _List_Editable empty, so comparing against it would wrongly
            ' mark every item as not editable; an empty result is returned instead.
            If CancelRequested = True Then Return _List

            RaiseEvent SetProgressData("Prüfe Elemente auf Berechtigung", Items(CType(ID_Entity, eEditableEntity)).Count)

            ' The lock entity is cast to eEditableEntity to read the loaded items, which relies on
            ' both enums using the same numeric values.
            For Each str As String In Items(CType(ID_Entity, eEditableEntity))
                If CancelRequested = True Then Exit For
                DoEvents()
                ' List.Contains is a linear search, so this loop costs loaded count times editable
                ' count comparisons.
                If _List_Editable.Contains(str) = False Then
                    _List.Add(str)
                End If

                RaiseEvent PerformProgressStep()
            Next

            Return _List
        End Get
    End Property

    ''' <summary>
    ''' The cache is already empty here; the Clear mirrors the Application setter.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        _Hashtable_EditableItems.Clear()
    End Sub

    Private Sub DoEvents()
        _DoEventsCounter += 1
        ' The counter goes 1 to 11 before the check passes, so calls 1 to 10 do nothing, call 11
        ' pumps messages and resets to 0.
        If _DoEventsCounter > 10 Then
            ' Lets the UI repaint and process a cancel button, which can set CancelRequested while
            ' a loop is running.
            System.Windows.Forms.Application.DoEvents()
            _DoEventsCounter = 0
        End If
    End Sub

    ''' <summary>
    ''' Computes the editable subset for one entity and stores it in _Hashtable_EditableItems,
    ''' unless the run is cancelled.
    ''' </summary>
    Private Sub FillEditableItems(ByVal ID_Entity As eLockEntity)
        Dim Builder As New System.Text.StringBuilder
        Dim _DS As DataSet = Nothing

        Dim _NewItem As String
        Dim _Liste_Editable As New List(Of String)
        Dim _Liste_temp As List(Of String)
        Dim _WhereClauseHerkunft As String = ""

        ' A new fill starts uncancelled, so a leftover True from an earlier run does not stop it
        ' immediately.
        CancelRequested = False

        'Zunächst alle Objekte eintragen (kein Filter)
        _Liste_temp = Items(CType(ID_Entity, eEditableEntity))

        ' Shortcut cases store a result without querying: guests get an empty list, database
        ' admins and most admins get the full loaded list; other cases fall through to the batched
        ' query below.
        Select Case _App.User.UserGroup
            Case eUserGroup.Gast_1
                ' Bei Gast keine Items
                _Hashtable_EditableItems.Add(CInt(ID_Entity), _Liste_Editable)
                ' Exit Sub skips the progress events and the query loop entirely.
                Exit Sub
            Case eUserGroup.DatenbankAdmin_4
                'Alle editierbar
                _Hashtable_EditableItems.Add(CInt(ID_Entity), _Liste_temp)
                Exit Sub
            Case eUserGroup.Admin_3
                Select Case _App.User.Herkunft_Mode
                    Case eModeHerkunft.DoNotUse, eModeHerkunft.ReduceRightsBasicRole 'Keine Herkunftsauswahl
                        'Alle editierbar
                        _Hashtable_EditableItems.Add(CInt(ID_Entity), _Liste_temp)
                        Exit Sub
                    Case eModeHerkunft.ReduceRights ' Bei Herkunftsauswahl (Alte Methode)
                        ' With ReduceRights and no Herkunft entries assigned, an admin is not
                        ' restricted and gets every item.
                        If _App.User.Herkunft_HasItems = False Then
                            'Alles freigegeben, keine Herkunftsauswahl
                            _Hashtable_EditableItems.Add(CInt(ID_Entity), _Liste_temp)
                            Exit Sub
                        End If
                End Select
        End Select

        ' Progress is counted per loaded item, but the step event below is skipped on iterations
        ' whose query returns no rows.
        RaiseEvent SetProgressData("Ermittle Elemente des aktuellen Benutzers", _Liste_temp.Count)

        'Hier Code für Admin und Erfasser
        For Counter As Integer = 0 To _Liste_temp.Count - 1
            If CancelRequested = True Then Exit For
            DoEvents()
            ' The first GUID is written without a leading comma; each later one is prefixed with a
            ' comma, building a list for an SQL IN clause.
            If Builder.ToString.Trim = "" Then
                ' Ersten Wert eintragen
                Builder.Append(FormatGUID(_Liste_temp(Counter), _App.Database.OLEDBConnection, ",", True))
            Else
                Builder.Append("," & FormatGUID(_Liste_temp(Counter), _App.Database.OLEDBConnection, ",", True))
            End If

            ' A query is sent when the IN list grows past MaxQueryLength or at the last item. For
            ' example, with a limit of 100 and 40-character entries, the lengths run 40, 81, 122,
            ' so the third item triggers a query and the list starts over.
            If Builder.Length > _App.Database.MaxQueryLength Or Counter = _Liste_temp.Count - 1 Then
                'Legt für Beobachtungen fest, ob abzufragende Items auf Gruppen- oder Herkunftsrechte eingeschränkt werden sollen
                Select Case ID_Entity
                    Case eLockEntity.Beobachtungen
                        Select Case _App.User.UserGroup
                            Case eUserGroup.Admin_3
                                Select Case _App.User.Herkunft_Mode
                                    Case eModeHerkunft.DoNotUse, eModeHerkunft.ReduceRightsBasicRole
                                        'Keine Herkunftsauswahl bei Admins 

                                    Case eModeHerkunft.ReduceRights

                                        ' When Herkunft_Contains_Empty is set, rows with a NULL
                                        ' GUID_Herkunft also qualify. SQL Server, Oracle and
                                        ' PostgreSQL map NULL to a placeholder that is itself in
                                        ' the IN list, and other DBMS use an explicit IS NULL
                                        ' test.
                                        If _App.User.Herkunft_Contains_Empty = True Then
                                            'Zusätzlich leere Herkunft anzeigen um neue Beobachtungen schreibgeschützt anzeigen zu können
                                            Select Case _App.Database.DBMS
                                                Case eDBMS.eSQLServer
                                                    _WhereClauseHerkunft = " AND ISNULL(GUID_Herkunft,'{00000000-0000-0000-0000-000000000000}') IN ('{00000000-0000-0000-0000-000000000000}'," & _App.User.Herkunft_GUID_Herkunft_IN_SQL & ")"
                                                Case eDBMS.eOracle
                                                    _WhereClauseHerkunft = " AND NVL(GUID_Herkunft,'{00000000-0000-0000-0000-000000000000}') IN ('{00000000-0000-0000-0000-000000000000}'," & _App.User.Herkunft_GUID_Herkunft_IN_SQL & ")"
                                                Case eDBMS.ePostGreSQL
                                                    _WhereClauseHerkunft = " AND COALESCE(GUID_Herkunft,'{00000000-0000-0000-0000-000000000000}') IN ('{00000000-0000-0000-0000-000000000000}'," & _App.User.Herkunft_GUID_Herkunft_IN_SQL & ")"
                                                Case Else
                                                    _WhereClauseHerkunft = " AND (GUID_Herkunft IN (" & _App.User.Herkunft_GUID_Herkunft_IN_SQL & ") OR GUID_Herkunft IS NULL)"
                                            End Select
                                        Else
                                            ' Without an empty entry only rows whose GUID_Herkunft
                                            ' is in the user's list qualify; NULL never matches
                                            ' IN.
                                            _WhereClauseHerkunft = " AND GUID_Herkunft IN (" & _App.User.Herkunft_GUID_Herkunft_IN_SQL & ")"
                                        End If

                                End Select

                            ' Recording users start with their own rows only; the Herkunft modes
                            ' below may then widen this with OR or narrow it with AND.
                            Case eUserGroup.Erfasser_2
                                'Nur eigene Items editierbar
                                _WhereClauseHerkunft = " AND GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True)

                                'Bei Erfassern keine Herkunftsrechte erweiternd bezüglich Item-Editiermöglichkeit berücksichtigen, 
                                'da Nutzer nur eigene Daten bearbeiten können
                                Select Case _App.User.Herkunft_Mode
                                    ' ExpandRights joins the conditions with OR: a row qualifies
                                    ' if the user created it or its Herkunft is in the user's
                                    ' list.
                                    Case eModeHerkunft.ExpandRights 'Herkunftsrechte zusätzlich eintragen
                                        If _App.User.Herkunft_HasItems = True Then
                                            If _App.User.Herkunft_Contains_Empty = True Then
                                                Select Case _App.Database.DBMS
                                                    Case eDBMS.eSQLServer
                                                        _WhereClauseHerkunft = " AND (GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True) & " OR ISNULL(GUID_Herkunft,'{00000000-0000-0000-0000-000000000000}') IN ('{00000000-0000-0000-0000-000000000000}'," & _App.User.Herkunft_GUID_Herkunft_IN_SQL & "))"
                                                    Case eDBMS.eOracle
                                                        _WhereClauseHerkunft = " AND (GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True) & " OR NVL(GUID_Herkunft,'{00000000-0000-0000-0000-000000000000}') IN ('{00000000-0000-0000-0000-000000000000}'," & _App.User.Herkunft_GUID_Herkunft_IN_SQL & "))"
                                                    Case eDBMS.ePostGreSQL
                                                        _WhereClauseHerkunft = " AND (GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True) & " OR COALESCE(GUID_Herkunft,'{00000000-0000-0000-0000-000000000000}') IN ('{00000000-0000-0000-0000-000000000000}'," & _App.User.Herkunft_GUID_Herkunft_IN_SQL & "))"
                                                    Case Else
                                                        _WhereClauseHerkunft = " AND (GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True) & " OR GUID_Herkunft IN (" & _App.User.Herkunft_GUID_Herkunft_IN_SQL & ") OR GUID_Herkunft IS NULL)"
                                                End Select
                                            Else
                                                _WhereClauseHerkunft = " AND (GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True) & " OR GUID_Herkunft IN (" & _App.User.Herkunft_GUID_Herkunft_IN_SQL & "))"
                                            End If
                                        End If
                                    ' ReduceRights joins the conditions with AND: a row must be
                                    ' the user's own and also have a permitted Herkunft.
                                    Case eModeHerkunft.ReduceRights
                                        If _App.User.Herkunft_HasItems = True Then
                                            If _App.User.Herkunft_HasItems = True Then
                                                If _App.User.Herkunft_Contains_Empty = True Then
                                                    'Zusätzlich leere Herkunft anzeigen um neue Beobachtungen schreibgeschützt anzeigen zu können
                                                    Select Case _App.Database.DBMS
                                                        Case eDBMS.eSQLServer
                                                            _WhereClauseHerkunft = " AND GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True) & " AND ISNULL(GUID_Herkunft,'{00000000-0000-0000-0000-000000000000}') IN ('{00000000-0000-0000-0000-000000000000}'," & _App.User.Herkunft_GUID_Herkunft_IN_SQL & ")"
                                                        Case eDBMS.eOracle
                                                            _WhereClauseHerkunft = " AND GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True) & " AND NVL(GUID_Herkunft,'{00000000-0000-0000-0000-000000000000}') IN ('{00000000-0000-0000-0000-000000000000}'," & _App.User.Herkunft_GUID_Herkunft_IN_SQL & ")"
                                                        Case eDBMS.ePostGreSQL
                                                            _WhereClauseHerkunft = " AND GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True) & " AND COALESCE(GUID_Herkunft,'{00000000-0000-0000-0000-000000000000}') IN ('{00000000-0000-0000-0000-000000000000}'," & _App.User.Herkunft_GUID_Herkunft_IN_SQL & ")"
                                                        Case Else
                                                            _WhereClauseHerkunft = " AND GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True) & " AND (GUID_Herkunft IN (" & _App.User.Herkunft_GUID_Herkunft_IN_SQL & ") OR GUID_Herkunft IS NULL)"
                                                    End Select
                                                Else
                                                    _WhereClauseHerkunft = " AND GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True) & " AND GUID_Herkunft IN (" & _App.User.Herkunft_GUID_Herkunft_IN_SQL & ")"
                                                End If
                                            End If
                                        End If
                                End Select
                        End Select


                        ' Returns the GUIDs of this batch that exist in tblDaten and pass the
                        ' Herkunft or user filter; unmatched GUIDs simply do not come back.
                        _DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                  "SELECT GUID_Daten AS GUID_Item FROM tblDaten " &
                                                                  "WHERE GUID_Daten IN (" & Builder.ToString & ")" & _WhereClauseHerkunft,
                                                                  _App.Database.CommandTimeOut,
                                                                  False,
                                                                  _App.Database.OLEDBTransaction,
                                                                  True,
                                                                  0)

                    ' Places and areas are editable only if not flagged deleted and created by the
                    ' current user; no Herkunft rules apply here.
                    Case eLockEntity.OrteUndGebiete
                        _DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                "SELECT GUID_Ort AS GUID_Item FROM tblGeometrie " &
                                                "WHERE Flag_Deleted=0 AND GUID_Ort IN (" & Builder.ToString & ")" &
                                                " AND GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True),
                                                _App.Database.CommandTimeOut,
                                                False,
                                                _App.Database.OLEDBTransaction,
                                                True,
                                                0)

                End Select

                ' Empties the IN list so the next batch starts fresh, and the first-value check
                ' above again omits the comma.
                Builder.Clear()

                ' Continue For also skips PerformProgressStep for this iteration.
                If _DS.Tables(0) Is Nothing Then Continue For
                If _DS.Tables(0).Rows.Count = 0 Then Continue For

                For Each RowItem As DataRow In _DS.Tables(0).Rows
                    ' Exit For leaves only the row loop; the outer loop sees the flag at its next
                    ' pass and stops there.
                    If CancelRequested = True Then Exit For
                    DoEvents()
                    ' NULL values become an empty string and are skipped, so only non-blank GUIDs
                    ' reach the list.
                    _NewItem = NZ(RowItem("GUID_Item"), "").ToString
                    If _NewItem.Trim = "" Then
                    Else
                        ' Results are brought to the same FormatGUID_Std form as the loaded items,
                        ' so No_Editable_Items can compare strings directly; duplicates across
                        ' batches are added once.
                        _NewItem = FormatGUID_Std(_NewItem)
                        If _Liste_Editable.Contains(_NewItem) = False Then
                            _Liste_Editable.Add(_NewItem)
                        End If
                    End If
                Next

            End If

            RaiseEvent PerformProgressStep()

        Next

        ' A cancelled run stores nothing, so a partial subset is never cached and reused.
        If CancelRequested = True Then Exit Sub
        ' An empty loaded list still reaches this line and caches an empty subset.
        _Hashtable_EditableItems.Add(CInt(ID_Entity), _Liste_Editable)

    End Sub

    ''' <summary>
    ''' Adds one GUID in normalised form if it is not yet present, creating the entity's list if
    ''' needed; always returns True.
    ''' </summary>
    Public Function Add_GUID_Item(ByVal ID_Entity As eEditableEntity, ByVal GUID_Item As String) As Boolean
        Dim Liste As List(Of String)

        If _Hashtable_Items.ContainsKey(CInt(ID_Entity)) = True Then
            Liste = DirectCast(_Hashtable_Items(CInt(ID_Entity)), List(Of String))
            _Hashtable_Items.Remove(CInt(ID_Entity))
        Else
            Liste = New List(Of String)
        End If

        If Liste.Contains(FormatGUID_Std(GUID_Item)) = False Then
            Liste.Add(FormatGUID_Std(GUID_Item))
        End If

        ' The same list object is stored back under its key after the removal above.
        _Hashtable_Items.Add(CInt(ID_Entity), Liste)

        ' Clears every cached subset so the new item is checked on the next Editable_Items call.
        _Hashtable_EditableItems.Clear()

        Return True
    End Function

    ''' <summary>
    ''' Removes one GUID, compared in normalised form; always returns True, whether or not the GUID
    ''' was present.
    ''' </summary>
    Public Function Remove_GUID_Item(ByVal ID_Entity As eEditableEntity, ByVal GUID_Item As String) As Boolean
        Dim Liste As List(Of String)

        If _Hashtable_Items.ContainsKey(CInt(ID_Entity)) = True Then
            Liste = DirectCast(_Hashtable_Items(CInt(ID_Entity)), List(Of String))
            _Hashtable_Items.Remove(CInt(ID_Entity))
        Else
            ' Nothing is loaded for this entity, so the cached subsets are left untouched.
            Return True
        End If

        If Liste.Contains(FormatGUID_Std(GUID_Item)) = True Then
            Liste.Remove(FormatGUID_Std(GUID_Item))
        End If

        _Hashtable_Items.Add(CInt(ID_Entity), Liste)

        ' Cleared even when the GUID was not in the list.
        _Hashtable_EditableItems.Clear()

        Return True
    End Function

    ''' <summary>
    ''' Drops the entity's whole list; the editable cache is cleared only if an entry existed.
    ''' Always returns True.
    ''' </summary>
    Public Function Clear_GUID_Items(ByVal ID_Entity As eEditableEntity) As Boolean

        If _Hashtable_Items.ContainsKey(CInt(ID_Entity)) = True Then
            _Hashtable_Items.Remove(CInt(ID_Entity))

            _Hashtable_EditableItems.Clear()
        Else
            Return True
        End If

        Return True

    End Function

End Class

''' <summary>
''' Class for Filename-Cache (for search mapping)
''' </summary>
Public Class clsFilesList
    ''' <summary>
    ''' Supplies the DBMS type, connection, transaction, timeout and query helpers for FillDataset.
    ''' </summary>
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    ''' <summary>
    ''' Cached query result; Dataset fills it only while it is Nothing.
    ''' </summary>
    Private _Dataset As DataSet = Nothing
    ''' <summary>
    ''' Optional SQL condition on tblFiles and the joined tables, inserted in parentheses into the
    ''' WHERE clause.
    ''' </summary>
    Private _WhereClause As String = ""

    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            _App = value
        End Set
    End Property

    Public Property WhereClause As String
        Get
            Return _WhereClause
        End Get
        Set(Value As String)
            ' Only a change beyond surrounding whitespace drops the cached data. The new
            ' text is stored either way.
            If _WhereClause.Trim <> Value.Trim Then
                Reset()
            End If
            _WhereClause = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills lazily on first access and then returns the same DataSet on later calls.
    ''' </summary>
    Public ReadOnly Property Dataset As DataSet
        Get
            If _Dataset Is Nothing Then
                FillDataset()
            End If
            Return _Dataset
        End Get
    End Property

    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub

    ''' <summary>
    ''' Builds and runs the file query: file columns, Motiv and Freigabe labels, and counts of
    ''' mappings to four parent tables, capped at 1000 rows in a DBMS-specific way.
    ''' </summary>
    Private Sub FillDataset()
        Dim Builder As New StringBuilder
        Dim Query As String
        Dim WhereClauseHerkunft As String = ""
        Dim WhereClauseItems As String = ""

        Builder.Append("SELECT ")

        ' SQL Server limits rows with TOP, Oracle with ROWNUM and PostgreSQL with LIMIT; any other
        ' DBMS has no row limit.
        If _App.Database.DBMS = eDBMS.eSQLServer Then
            Builder.Append("TOP 1000 ")
        End If

        Builder.Append("tblFiles.GUID_File AS GUID_File, tblFiles.FileName AS FileName, tblFiles.FileExtension AS FileExtension, ")
        Builder.Append("tblFiles.FileSize AS FileSize, tblFiles.FileSourcePath AS FileSourcePath, tblFiles.Bemerkung AS Bemerkung, ")
        Builder.Append("tblFiles.Thumb AS Thumb, tblFiles.Date_FileChanged AS Date_FileChanged, tblFiles.Date_FileInserted AS Date_FileInserted, ")
        Builder.Append("tblFiles.Copyright AS Copyright, tblFiles.Autor AS Autor, tblFiles.Titel AS Titel, tblFiles.Date_Recording AS Date_Recording, ")
        Builder.Append("tblFiles.GUID_Import AS GUID_Import, tblFiles.Motiv AS MotivInfo, tblFiles.Auftragnehmer AS Auftragnehmer, tblFiles.AutorOeffentlich AS AutorOeffentlich, ")
        Builder.Append("tabMotiv.ItemValue AS Motiv, tabFreigabe.ItemValue AS Freigabe, ")
        ' Each count subquery counts only mappings whose parent row still exists in that table,
        ' because of the inner join.
        Builder.Append("(SELECT COUNT(*) FROM tblFilesMapping INNER JOIN tblDaten ON ")
        Builder.Append("tblDaten.GUID_Daten = tblFilesMapping.GUID_Parent WHERE GUID_File = tblFiles.GUID_File) AS AnzahlMappingDaten, ")
        Builder.Append("(SELECT COUNT(*) FROM tblFilesMapping INNER JOIN tblGeometrie ON tblGeometrie.GUID_Ort = tblFilesMapping.GUID_Parent ")
        Builder.Append("WHERE GUID_File = tblFiles.GUID_File) AS AnzahlMappingGeometrie, ")
        Builder.Append("(SELECT COUNT(*) FROM tblFilesMapping INNER JOIN tblGeometrieTimeLine ON ")
        Builder.Append("tblGeometrieTimeLine.GUID_GeometrieTimeLine = tblFilesMapping.GUID_Parent WHERE GUID_File = tblFiles.GUID_File) AS AnzahlMappingGeometrieTimeLine, ")
        Builder.Append("(SELECT COUNT(*) FROM tblFilesMapping INNER JOIN tblGeometrieJournal ON ")
        Builder.Append("tblGeometrieJournal.GUID_GeometrieJournal = tblFilesMapping.GUID_Parent WHERE GUID_File = tblFiles.GUID_File) AS AnzahlMappingGeometrieJournal ")
        Builder.Append("FROM tblFiles ")
        ' LEFT OUTER JOIN keeps files that have no Motiv or Freigabe entry; their label columns
        ' come back as NULL.
        Builder.Append("LEFT OUTER JOIN tblUserRefList tabMotiv ON tblFiles.ID_Motiv=tabMotiv.ID_URef ")
        Builder.Append("LEFT OUTER JOIN tblUserRefList tabFreigabe ON tblFiles.ID_Freigabe=tabFreigabe.ID_URef ")

        If _App.Database.DBMS = eDBMS.eOracle Then
            If _WhereClause.Trim() <> "" Then
                ' The parentheses keep an OR in the clause from binding to the ROWNUM test: for
                ' "A=1 OR B=2" the limit applies to both branches, not only to B=2.
                Builder.Append(" WHERE (" & _WhereClause.Trim() & ") AND ROWNUM < 1001")
            Else
                Builder.Append(" WHERE ROWNUM < 1001")
            End If
        Else
            If _WhereClause.Trim <> "" Then
                Builder.Append(" WHERE (" & _WhereClause.Trim & ")")
            End If
        End If

        If _App.Database.DBMS = eDBMS.ePostGreSQL Then
            Builder.Append(" LIMIT 1000")
        End If


        ' Hands the previous DataSet to DisposeDataset before it is replaced by the new result.
        Reset()

        ' Passes the query text and DBMS type to ReplaceFieldAlias before execution.
        Query = _App.NetObjects.Access.ReplaceFieldAlias(Builder.ToString, _App.Database.DBMS)

        _Dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, Query, _App.Database.CommandTimeOut,
                                    False, _App.Database.OLEDBTransaction, False, 0)

        ' Adds an empty Boolean FileExists column to the first result table; nothing in this class
        ' fills it.
        _Dataset.Tables(0).Columns.Add("FileExists", Type.GetType("System.Boolean"))

    End Sub

    ''' <summary>
    ''' Disposes the cached DataSet through DisposeDataset; WhereClause calls this when the trimmed
    ''' clause changes, and FillDataset calls it before each query.
    ''' </summary>
    Public Sub Reset()
        Standard.Components.clsGlobalFunctions.DisposeDataset(_Dataset)
    End Sub

End Class
