' Holds the query state and lookup data behind a filtered list of observation records, and loads
' each piece only when it is first needed. The lookup datasets (monitoring parameters, recording
' fields, user filter fields, detail items, count values) are each read once from the
' application's OLE DB connection. They are kept until ResetFields runs or a new Application is
' assigned. Result rows come from Dataset, which calls FillDataset only while _Dataset is Nothing.
' The filter flags, UserWhereClause, OrderClause and MaxListCount setters drop that cache so the
' next read queries again. Reset is the common invalidation path: it disposes the result set and
' the lookup sets and discards the filter item list.
Imports System.Text
Imports NORNERIO.Standard.BaseClasses.basApplication
Imports NORNERIO.Standard.BaseClasses.clsMapGIS
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Partial Public Class clsBeobachtungenList

#Region "Declarations"
    ''' <summary>
    ''' Cached result of the current search, filled on demand by the Dataset property. Setters set
    ''' it to Nothing to force a new query.
    ''' </summary>
    Private _Dataset As DataSet
    Private _DatasetDetailFields As DataSet
    Private _DatasetDetailFieldsUser As DataSet
    Private _DatasetMonitoringFields As DataSet
    Private _DatasetAufnahmeFields As DataSet
    ''' <summary>
    ''' Built by FillDatasetFilterItems. FilterItems treats both Nothing and an empty list as "not
    ''' loaded".
    ''' </summary>
    Private _DatasetFilterItems As List(Of clsBeobachtungData)
    Private _DatasetAnzahlFields As DataSet
    Private _App As clsApplication
    ''' <summary>
    ''' Exposed read-only through LastServerResponseTime.
    ''' </summary>
    Private _LastServerResponseTime As Double
    ''' <summary>
    ''' Nullable count caches: HasValue False means the count has not been computed yet.
    ''' </summary>
    Private _RecordsDataset As Integer?
    Private _RecordsAll As Integer?

#End Region

#Region "Events"

    Public Event FilterChanged As FilterChangedEventHandler
    Public Event RecordCountFinished As RecordCountFinishedEventHandler

#End Region

#Region "Properties"

    ''' <summary>
    ''' wenn Änderungen vorgenommen werden (in den Einstellungen), muss die datasets aktualisiert werden. Dann können nicht autorisierte Spalten wieder vorkommen
    ''' </summary>
    Public Property DisableUserSQL As Boolean
        Get
            ' The stored flag counts only when the user holds the CanDisableUserSQL right. Without
            ' it, or without an application, the getter returns False whatever was stored.
            If _App Is Nothing Then Return False
            If Not _App.User.CanDisableUserSQL Then Return False
            Return _DisableUserSQL
        End Get
        Set(value As Boolean)
            ' Assignments are ignored without an application or the right. An unchanged value
            ' exits before Reset, so the datasets are not rebuilt needlessly.
            If _App Is Nothing Then Exit Property
            If Not _App.User.CanDisableUserSQL Then Exit Property
            If _DisableUserSQL = value Then Exit Property
            _DisableUserSQL = value
            Reset()
        End Set
    End Property

    Public Property NoFalse As Boolean
        Get
            ' A user-level NoFalse forces True. The instance flag matters only when the user does
            ' not force it.
            If _App Is Nothing Then Return False
            If _App.User.NoFalse Then Return True
            Return _NoFalse
        End Get
        Set(value As Boolean)
            ' While the user forces the flag, the setter changes nothing. A real change calls
            ' Reset so every cached dataset is reloaded.
            If _App Is Nothing Then Exit Property
            If _App.User.NoFalse Then Exit Property
            If _NoFalse = value Then Exit Property
            _NoFalse = value
            Reset()
        End Set
    End Property

    Public Property NoIntern As Boolean
        Get
            ' Same pattern as NoFalse, driven by User.NoIntern.
            If _App Is Nothing Then Return False
            If _App.User.NoIntern Then Return True
            Return _NoIntern
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            If _App.User.NoIntern Then Exit Property
            If _NoIntern = value Then Exit Property
            _NoIntern = value
            Reset()
        End Set
    End Property

    Public Property OnlyProtected As Boolean
        Get
            ' Same pattern as NoFalse, driven by User.OnlyProtect.
            If _App Is Nothing Then Return False
            If _App.User.OnlyProtect Then Return True
            Return _OnlyProtected
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            If _App.User.OnlyProtect Then Exit Property
            If _OnlyProtected = value Then Exit Property
            _OnlyProtected = value
            Reset()
        End Set
    End Property

    ReadOnly Property LastServerResponseTime As Double
        Get
            Return _LastServerResponseTime
        End Get
    End Property

#Region "Monitoring"

    Private ReadOnly Property DatasetMonitoringFields As DataSet
        Get
            ' Loaded once. Deleted parameters and those whose ID_MonitoringTyp is 0 or less are
            ' excluded. _App is dereferenced without a check, so Application must be set first.
            If _DatasetMonitoringFields Is Nothing Then

                _DatasetMonitoringFields = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                           "SELECT * FROM tblMonitoringParameter " &
                                                           "WHERE Flag_Deleted=0 AND ID_MonitoringTyp > 0", _App.Database.CommandTimeOut, False,
                                                           _App.Database.OLEDBTransaction)
            End If

            Return _DatasetMonitoringFields
        End Get
    End Property

#End Region

#Region "Aufnahmen"

    Private ReadOnly Property DatasetAufnahmeFields As DataSet
        Get
            ' Only non-deleted user fields flagged as recording details are loaded. Each column is
            ' aliased to its own name.
            If _DatasetAufnahmeFields Is Nothing Then

                _DatasetAufnahmeFields = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                           "SELECT ID_UF AS ID_UF, UserField AS UserField, ID_DT AS ID_DT, ID_Datentyp AS ID_Datentyp " &
                                                           "FROM tblUserFields WHERE Flag_Deleted=0 AND Flag_AufnahmeDetails=1", _App.Database.CommandTimeOut, False,
                                                           _App.Database.OLEDBTransaction)
            End If
            Return _DatasetAufnahmeFields
        End Get
    End Property

#End Region
    Private ReadOnly Property DatasetDetailFieldsUser As DataSet
        Get
            If _DatasetDetailFieldsUser Is Nothing Then

                ' Selects every column of the user fields that carry Flag_FilterField=1; no
                ' Flag_Deleted condition is applied here.
                _DatasetDetailFieldsUser = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                           "SELECT * FROM tblUserFields WHERE Flag_FilterField=1", _App.Database.CommandTimeOut, False,
                                                           _App.Database.OLEDBTransaction)
            End If
            Return _DatasetDetailFieldsUser
        End Get
    End Property

    Private ReadOnly Property DatasetDetailFields As DataSet
        Get
            If _DatasetDetailFields Is Nothing Then

                ' Distinct UserItem values taken from detail rows whose ID_UF is 0.
                _DatasetDetailFields = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                           "SELECT DISTINCT(UserItem) AS UserItem FROM tblDetails WHERE ID_UF=0",
                                                           _App.Database.CommandTimeOut, False,
                                                           _App.Database.OLEDBTransaction)
            End If
            Return _DatasetDetailFields
        End Get
    End Property

    Private ReadOnly Property DatasetAnzahlFields As DataSet
        Get
            If _DatasetAnzahlFields Is Nothing Then

                ' Entries of tblUserRefList for the fixed field ID 119, with ID, value and
                ' description.
                _DatasetAnzahlFields = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                           "SELECT ID_URef AS ID_URef, ItemValue AS ItemValue, Description AS Description FROM tblUserRefList WHERE ID_UF=119", _App.Database.CommandTimeOut, False,
                                                           _App.Database.OLEDBTransaction)
            End If
            Return _DatasetAnzahlFields
        End Get
    End Property


    Public ReadOnly Property FilterItems As List(Of clsBeobachtungData)
        Get
            ' Refills when the list is Nothing or empty, so a fill that yields no items repeats on
            ' every read.
            If _DatasetFilterItems Is Nothing Then
                FillDatasetFilterItems()
            ElseIf _DatasetFilterItems.Count = 0 Then
                FillDatasetFilterItems()
            End If

            Return _DatasetFilterItems
        End Get
    End Property


    ''' <summary>
    ''' liefert eine Spaltenliste 
    ''' </summary>
    Public ReadOnly Property ColumnCaptions As Dictionary(Of String, String)
        Get
            Return _ColumnCaption
        End Get
    End Property


    ''' <summary>
    ''' Liefert die Anzahl der Datensätze im Datensatz
    ''' </summary>
    Public ReadOnly Property RecordsDataset() As Integer
        Get
            ' Counted once from the first table. It reads _Dataset directly rather than through
            ' Dataset, so the result set must already be filled.
            If Not _RecordsDataset.HasValue Then
                _RecordsDataset = _Dataset.Tables(0).Rows.Count
            End If
            Return _RecordsDataset.Value
        End Get
    End Property

    ''' <summary>
    ''' Counts the records matching the current filter. With no usable where clause it counts the
    ''' whole data or trash table. Otherwise it runs SELECT COUNT(*) over the join SQL with the
    ''' filter's ORDER BY part removed, and caches the number in _RecordsAll.
    ''' </summary>
    Function RecordsAll(Optional CommandTimeOut As Integer = 30, Optional bCountAllRecords As Boolean = False) As Integer
        Dim sbSql As New System.Text.StringBuilder()
        Dim sWhere As String
        Dim sFilterWhere As String = ""
        If Not _RecordsAll.HasValue Then
            sWhere = GetSQLWhereClause(Me.WhereClause, Me.FilterModus)
            ' A blank where clause forces the full-table count even when the caller passed False.
            If sWhere.Trim = "" Then bCountAllRecords = True
            If bCountAllRecords Then
                ' The full-count path returns directly without storing into _RecordsAll, so each
                ' such call queries the database again.
                If _FilterModus = eFilterModus.Papierkorb Then
                    Return _App.NetObjects.Access.TableRecordCount(_App.Database.OLEDBConnection, "tblTrash", Nothing)
                Else
                    Return _App.NetObjects.Access.TableRecordCount(_App.Database.OLEDBConnection, "tblDaten", Nothing)
                End If
            Else

                sbSql.Append("SELECT COUNT(*) AS Anzahl")
                sbSql.Append(GetJoinSQL(Me.FilterModus))
                'der Filter kann auch order enthalten
                Dim iOrderPos As Integer
                Dim sWhere2 As String = GetSQLWhereClause(Me.WhereClause, Me.FilterModus)
                Dim sWhereUpper As String = sWhere2.ToUpper
                If sWhereUpper.Contains("ORDER BY") Then
                    ' Worked example: for "Art=1 ORDER BY Datum", iOrderPos is 6 and Substring(0,
                    ' 5) yields "Art=1", dropping the space before ORDER. If ORDER BY starts at
                    ' position 0, sFilterWhere stays empty and no WHERE is appended.
                    iOrderPos = sWhereUpper.IndexOf("ORDER BY", StringComparison.OrdinalIgnoreCase)
                    If iOrderPos > 0 Then
                        sFilterWhere = sWhere2.Substring(0, iOrderPos - 1)
                    End If
                Else
                    sFilterWhere = sWhere2
                End If
                If sFilterWhere.Trim() <> "" Then
                    sbSql.Append(" WHERE " & sFilterWhere)
                End If

                ' In trash mode the generated SQL is rewritten as text, so every "tblDaten."
                ' reference and the FROM target point to tblTrash instead.
                If _FilterModus = eFilterModus.Papierkorb Then
                    sbSql.Replace("tblDaten.", "tblTrash.")
                    sbSql.Replace("FROM tblDaten", "FROM tblTrash")
                End If


                ' iOrderPos is reused to hold the count. The scalar result passes through NZ with
                ' -1 as the fallback value, and the cached value is what later calls return.
                iOrderPos = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, sbSql.ToString, CommandTimeOut, _App.Database.OLEDBTransaction, True), -1)
                _RecordsAll = iOrderPos
            End If
        End If
        Return _RecordsAll.Value
    End Function

    ReadOnly Property LastQueryString As String
        Get
            Return _LastQueryString
        End Get
    End Property

    Default ReadOnly Property IsFieldVisible(Fieldname As String) As Boolean
        Get
            ' Default indexer, so list("Field") reports whether the field is among the visible
            ' fields.
            Return Contains(_VisibleFields, Fieldname, True)
        End Get
    End Property

    ReadOnly Property AllFields As Collection
        Get
            Return _AllFields.SortedCollection
        End Get
    End Property

    ReadOnly Property StdFields As Collection
        Get
            Return _StdFields.SortedCollection
        End Get
    End Property

    ''' <summary> 
    '''  Liefert bzw. setzt die aktuelle Applicationinstanz
    ''' </summary>
    Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Clears the lookup caches so user-defined fields are fetched again for the new
            ' application. Reset then also clears the result set and the filter items and rebuilds
            ' the standard fields.
            _App = value


            'Datasets zurücksetzen, damit auch neue benutzerdefinierte neu geholt werden
            _DatasetDetailFields = Nothing
            _DatasetDetailFieldsUser = Nothing
            _DatasetAnzahlFields = Nothing
            _DatasetMonitoringFields = Nothing
            _DatasetAufnahmeFields = Nothing

            Me.Reset()
        End Set
    End Property

    ''' <summary>
    ''' Liefert die Anzahl der Datensätze, die das Ergbnis der Suche ist
    ''' </summary>
    ReadOnly Property ListCount As Integer
        Get
            'Aufrufparam. 25.06.2015
            If _MaxListCount = 0 Then
                ' Example: with _MaxListCount 500 and User.MaxListe 200 the result is 200. If
                ' MaxListe is 0 the result is 500. If _MaxListCount is 0 the result is 0
                ' regardless of the user limit.
                Return 0
            ElseIf _App.User.MaxListe > 0 Then
                If _MaxListCount <= _App.User.MaxListe Then
                    Return _MaxListCount
                Else
                    Return _App.User.MaxListe
                End If
            Else
                Return _MaxListCount
            End If
        End Get
    End Property

    ''' <summary>
    ''' Liefert bzw setzt die Anzahl der Datensätze, die das Ergbnis der Suche ist
    ''' </summary>
    Property MaxListCount As Integer
        Get
            Return _MaxListCount
        End Get
        Set(value As Integer)
            'Aufrufparam. 25.06.2015
            If value <> _MaxListCount Then
                ' Only a real change discards _Dataset, so the next Dataset read queries with the
                ' new limit.
                _MaxListCount = value
                _Dataset = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Liefert die WHERE - Bedingung
    ''' </summary>
    ReadOnly Property WhereClause As String
        Get
            Return _WhereClause
        End Get
    End Property

    ''' <summary>
    ''' Liefert die WHERE - Bedingung mit oder ohne optionale Filter
    ''' </summary>
    Property UserWhereClause As String
        Get
            Return _UserWhereClause
        End Get
        Set(value As String)
            ' The comparison ignores case and surrounding spaces, so "a=1 " after "A=1" triggers
            ' no Reset. The new value is stored untrimmed. Both the old and new values must be
            ' non-Nothing because Trim is called on them.
            If _UserWhereClause.Trim.ToLower() = value.Trim.ToLower Then Exit Property
            _UserWhereClause = value
            Me.Reset()
        End Set
    End Property

    ''' <summary>
    ''' Liefert bzw setzt die ORDER (ORDER BY) - Bedingung
    ''' </summary>
    Property OrderClause As String
        Get
            Return _OrderClause
        End Get
        Set(value As String)
            ' The new value is trimmed before it is compared and stored, so the stored clause is
            ' always trimmed. Spacing-only changes do not discard the result set.
            If value.Trim = _OrderClause Then Exit Property
            _OrderClause = value.Trim
            _Dataset = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Liefert den Datensatz, der das Ergebnis der Suche ist
    ''' </summary>
    ReadOnly Property Dataset As DataSet
        Get
            ' After an on-demand fill, DoEvents processes pending window messages. UI event
            ' handlers can therefore run before the dataset is returned.
            If _Dataset Is Nothing Then
                FillDataset()
                Windows.Forms.Application.DoEvents()
            End If
            Return _Dataset
        End Get
    End Property

    ''' <summary>
    ''' Liefert den internen Filtermodus
    ''' </summary>
    ReadOnly Property FilterModus As eFilterModus
        Get
            Return _FilterModus
        End Get
    End Property

    ''' <summary>
    ''' Liefert eine Beschreibung der Filterbedingungen als Text
    ''' </summary>
    ReadOnly Property FilterDescription As String
        Get
            Return _FilterDescription
        End Get
    End Property

    ''' <summary>
    ''' Prüft, ob Feld eingeschlossen werden muss
    ''' </summary>
    Private ReadOnly Property IsFieldInclude(FieldName As String) As Object
        Get
            ' Basis fields are always included. If no visible fields are chosen, membership in the
            ' standard fields decides; otherwise membership in the visible fields decides. The
            ' Boolean is returned boxed as Object.
            If Contains(_BasisFields, FieldName, True) Then
                Return True
            Else
                If _VisibleFields.Count = 0 Then
                    If Contains(_StdFields, FieldName, True) Then Return True
                Else
                    If Contains(_VisibleFields, FieldName, True) Then Return True
                End If
                Return False
            End If
        End Get
    End Property

    ReadOnly Property SQLFilterItems As SortedList
        Get
            ' Builds a fresh clsFilterFields of the standard observation type on every read, keyed
            ' by caption. SortedList.Add throws if two filter fields share a caption.
            Dim FilterFields As clsFilterFields
            FilterFields = New clsFilterFields(_App)
            Dim slReturn As New SortedList
            FilterFields.FilterType = clsFilterFields.eFilterType.Beobachtungen_Standard

            For i = 0 To FilterFields.FilterFields().Count - 1
                slReturn.Add(FilterFields.FilterFields()(i).Caption, FilterFields.FilterFields()(i))
            Next
            Return slReturn
        End Get
    End Property

    Sub ResetFields()
        '_DatasetDetailFields crashed manchmal
        _DatasetDetailFields?.Dispose()
        _DatasetDetailFields = Nothing

        _DatasetDetailFieldsUser?.Dispose()
        _DatasetDetailFieldsUser = Nothing

        _DatasetAnzahlFields?.Dispose()
        _DatasetAnzahlFields = Nothing

        _DatasetMonitoringFields?.Dispose()
        _DatasetMonitoringFields = Nothing

        _DatasetAufnahmeFields?.Dispose()
        _DatasetAufnahmeFields = Nothing

        SetStdFields()

    End Sub

    Sub Reset()
        ' The result tables are cleared before the dataset is disposed and the reference dropped,
        ' so Dataset refills on the next read.
        _Dataset?.Tables?.Clear()
        _Dataset?.Dispose()
        _Dataset = Nothing
        ResetFields()
        ResetDatasetFilterItems()
    End Sub

    Public Sub ResetDatasetFilterItems()
        ' Clearing and dropping the list makes the next FilterItems read call
        ' FillDatasetFilterItems.
        _DatasetFilterItems?.Clear()
        _DatasetFilterItems = Nothing
    End Sub

#End Region

End Class
