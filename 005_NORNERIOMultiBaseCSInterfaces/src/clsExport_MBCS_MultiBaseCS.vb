' Holds the state for exporting into a target file. The export kind (SQL Server Compact database,
' XML or online) is chosen from the file extension, and the class also keeps per-table ID and
' row-count bookkeeping. Setting FileName first picks the export type and, for network paths or
' packed extensions, a local temporary database path that DataBaseFileName then prefers.
' CE_Cnn_Target lazily opens a connection to that path, and ResultSet_Target_Table_MBCE opens one
' updatable table-direct result set on it at a time. MaxID caches the highest ID per normalised
' table name, seeded by export type on first request and overwritten through SetMaxID.
' ClearResultSets releases the database objects, and Dispose additionally clears and drops every
' collection, after which the instance cannot be used again.
Partial Friend Class clsExport_MBCS_MultiBaseCS
    ''' <summary>
    ''' Created on first use by the Storage property, which gives it the application's proxy; it
    ''' stays Nothing until then.
    ''' </summary>
    Private _Storage As BaseClasses.clsStorage = Nothing

    Public Event WorkDone As WorkDoneEventHandler
    Public Event WorkCanceled As WorkCanceledEventHandler
    Public Event WorkError As WorkErrorEventHandler

    ''' <summary>
    ''' Declared WithEvents so the form's events can be handled here; while it is Nothing,
    ''' ShowProgressExtraText returns without doing anything.
    ''' </summary>
    Private WithEvents _Progress As Standard.Components.Forms.frmProgress

    Public ReadOnly Property WorkErrorMessage As String
        Get
            Return _WorkErrorMessage
        End Get
    End Property
    Public ReadOnly Property ExportLogs As List(Of Standard.Components.clsLogItem)
        Get
            Return _ExportLogs
        End Get
    End Property
    Property GUID_Export As String
        Get
            Return _GUID_Export
        End Get
        Set(value As String)
            ' The value is trimmed before storing, so the setter must not receive Nothing, since
            ' Trim is called on it directly.
            _GUID_Export = value.Trim
        End Set
    End Property
    Private ReadOnly Property Storage As BaseClasses.clsStorage
        Get
            If _Storage Is Nothing Then
                _Storage = New BaseClasses.clsStorage With {.Proxy = _App.Proxy.Proxy}
            End If
            Return _Storage
        End Get
    End Property
    Property ExportType As eExportType
        Get
            Return _ExportType
        End Get
        Set(value As eExportType)
            _ExportType = value
        End Set
    End Property

    ''' <summary>
    ''' This is the default property, so callers can write instance(TableName, IDFieldName). It
    ''' dispatches on ExportType, and an unmatched type returns Nothing, which as an Integer is 0.
    ''' </summary>
    Default Friend ReadOnly Property MaxID(ByVal TableName As String, ByVal IDFieldName As String) As Integer
        Get
            Select Case Me.ExportType
                Case eExportType.MBCE
                    Return Me.MaxID_MBCE(TableName, IDFieldName)
                Case eExportType.MBCEX
                    Return Me.MaxID_MBCS(TableName, IDFieldName)
                Case eExportType.ONLINE
                    Return Me.MaxID_Online(TableName, IDFieldName)
                Case eExportType.XML
                    Return Me.MaxID_XML(TableName, IDFieldName)
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    Private ReadOnly Property MaxID_XML(ByVal TableName As String, ByVal IDFieldName As String) As Integer
        Get
            ' Keys are the trimmed, upper-cased table name, so " artdaten" and "ARTDATEN" share
            ' one entry. Only the first call per table reads DMax from _XMLDatasets, and later
            ' calls return the cached value even if IDFieldName differs; _XMLDatasets must be
            ' assigned before the first call.
            If _MaxID_Table.ContainsKey(TableName.Trim.ToUpper) = False Then
                _MaxID_Table.Add(TableName.Trim.ToUpper, _XMLDatasets.DMax(TableName, IDFieldName))
            End If

            Return _MaxID_Table.Item(TableName.Trim.ToUpper)
        End Get
    End Property

    Private ReadOnly Property MaxID_Online(ByVal TableName As String, ByVal IDFieldName As String) As Integer
        Get
            ' Online export starts every table at 0; the value only changes through SetMaxID.
            If _MaxID_Table.ContainsKey(TableName.Trim.ToUpper) = False Then
                _MaxID_Table.Add(TableName.Trim.ToUpper, 0)
            End If
            Return _MaxID_Table.Item(TableName.Trim.ToUpper)

        End Get
    End Property

    Private ReadOnly Property MaxID_MBCE(ByVal TableName As String, ByVal IDFieldName As String) As Integer
        Get
            If _MaxID_Table.ContainsKey(TableName.Trim.ToUpper) = False Then
                ' On the first request for a table, the maximum of IDFieldName is read from the
                ' target database through CE_Cnn_Target with an empty filter, converted with CInt
                ' and cached under the normalised table name.
                _MaxID_Table.Add(TableName.Trim.ToUpper, CInt(_App.NetObjects.Access.DMax(CE_Cnn_Target, IDFieldName, TableName, "", _App.Database.CommandTimeOut, Nothing, True)))
            End If
            Return _MaxID_Table.Item(TableName.Trim.ToUpper)

        End Get
    End Property

    Private ReadOnly Property MaxID_MBCS(ByVal TableName As String, ByVal IDFieldName As String) As Integer
        Get
            ' MBCEX export also starts each table at 0 rather than reading the target file.
            If _MaxID_Table.ContainsKey(TableName.Trim.ToUpper) = False Then
                _MaxID_Table.Add(TableName.Trim.ToUpper, 0)
            End If
            Return _MaxID_Table.Item(TableName.Trim.ToUpper)
        End Get
    End Property

    ''' <summary>
    ''' Only one target result set and command are kept. Each call closes and disposes the previous
    ''' pair before opening the new table, so a result set obtained earlier becomes unusable once
    ''' another table is requested. Callers must finish writing one table before asking for the
    ''' next.
    ''' </summary>
    Private ReadOnly Property ResultSet_Target_Table_MBCE(ByVal TableName As String) As System.Data.SqlServerCe.SqlCeResultSet
        Get

            If Not _CE_Target_ResultSet Is Nothing Then
                If Not _CE_Target_ResultSet.IsClosed Then
                    _CE_Target_ResultSet?.Close()                       'Fix that the resultset gets closed before reopening. Otherwise the try to open a table twice raise an exception.
                End If
                _CE_Target_ResultSet?.Dispose()                         'immer löschen, wegen Zuordnung.
                Me._CE_Target_ResultSet = Nothing                       'Löschen
            End If
            _CE_Target_Command?.Dispose()
            ' A fresh command is created on the shared connection for every table opened.
            _CE_Target_Command = CE_Cnn_Target.CreateCommand

            With _CE_Target_Command
                ' With TableDirect, CommandText is the bare table name, not a SQL statement, and
                ' the Updatable option lets rows be inserted and changed through the returned
                ' result set.
                .CommandType = System.Data.CommandType.TableDirect
                .CommandText = TableName

                'zuweisung
                Me._CE_Target_ResultSet = .ExecuteResultSet(System.Data.SqlServerCe.ResultSetOptions.Updatable)
            End With
            Return Me._CE_Target_ResultSet
        End Get
    End Property

    Private ReadOnly Property CE_Cnn_Target As System.Data.SqlServerCe.SqlCeConnection
        Get
            ' The connection is opened only when the file at DataBaseFileName exists. Otherwise
            ' the field stays Nothing, Nothing is returned, and the next access tries again.
            If _CE_Cnn_Target Is Nothing Then
                If System.IO.File.Exists(Me.DataBaseFileName) Then
                    _CE_Cnn_Target = _App.NetObjects.Access.GetConnection_SqlServerCe(Me.DataBaseFileName, "")
                    _CE_Cnn_Target.Open()
                End If
            End If
            Return _CE_Cnn_Target
        End Get
    End Property
    ''' <summary>
    ''' Created empty on first access so callers never receive Nothing.
    ''' </summary>
    Private ReadOnly Property IDs_Art As List(Of Integer)
        Get
            If _IDs_Art Is Nothing Then
                _IDs_Art = New List(Of Integer)
            End If
            Return _IDs_Art
        End Get
    End Property

    Private ReadOnly Property GUIDs_Beobachter As clsGUIDCollection
        Get
            ' Each GUID collection below follows the same pattern: it is built with _App on first
            ' access and kept until Dispose sets it back to Nothing.
            If _GUIDs_Beobachter Is Nothing Then
                _GUIDs_Beobachter = New clsGUIDCollection(_App)
            End If
            Return _GUIDs_Beobachter
        End Get
    End Property
    Private ReadOnly Property GUIDs_Herkunft As clsGUIDCollection
        Get
            If _GUIDs_Herkunft Is Nothing Then
                _GUIDs_Herkunft = New clsGUIDCollection(_App)
            End If
            Return _GUIDs_Herkunft
        End Get
    End Property
    Private ReadOnly Property GUIDs_Aufnahme As clsGUIDCollection
        Get
            If _GUIDs_Aufnahme Is Nothing Then
                _GUIDs_Aufnahme = New clsGUIDCollection(_App)
            End If
            Return _GUIDs_Aufnahme
        End Get
    End Property
    Private ReadOnly Property GUIDs_FilesParents As clsGUIDCollection
        Get
            If _GUIDs_FilesParents Is Nothing Then
                _GUIDs_FilesParents = New clsGUIDCollection(_App)
            End If
            Return _GUIDs_FilesParents
        End Get
    End Property
    Private ReadOnly Property GUIDs_File As clsGUIDCollection
        Get
            If _GUIDs_File Is Nothing Then
                _GUIDs_File = New clsGUIDCollection(_App)
            End If
            Return _GUIDs_File
        End Get
    End Property
    Private ReadOnly Property GUIDs_Literatur As clsGUIDCollection
        Get
            If _GUIDs_Literatur Is Nothing Then
                _GUIDs_Literatur = New clsGUIDCollection(_App)
            End If
            Return _GUIDs_Literatur
        End Get
    End Property

    Private ReadOnly Property GUIDs_Sammlung As clsGUIDCollection
        Get
            If _GUIDs_Sammlung Is Nothing Then
                _GUIDs_Sammlung = New clsGUIDCollection(_App)
            End If
            Return _GUIDs_Sammlung
        End Get
    End Property

    Private ReadOnly Property GUIDs_Atlas As clsGUIDCollection
        Get
            If _GUIDs_Atlas Is Nothing Then
                _GUIDs_Atlas = New clsGUIDCollection(_App)
            End If
            Return _GUIDs_Atlas
        End Get
    End Property
    Private ReadOnly Property GUIDs_Regionen As clsGUIDCollection
        Get
            If _GUIDs_Regionen Is Nothing Then
                _GUIDs_Regionen = New clsGUIDCollection(_App)
            End If
            Return _GUIDs_Regionen
        End Get
    End Property
    Private ReadOnly Property GUIDs_OrteUndGebiete As clsGUIDCollection
        Get
            If _GUIDs_OrteUndGebiete Is Nothing Then
                _GUIDs_OrteUndGebiete = New clsGUIDCollection(_App)
            End If
            Return _GUIDs_OrteUndGebiete
        End Get
    End Property
    ''' <summary>
    ''' Not cached here; every access goes through the application's shared Functions object.
    ''' </summary>
    Private ReadOnly Property Functions As BaseClasses.clsFunctions
        Get
            Return _App.NetObjects.Functions
        End Get
    End Property
    Public Property ShowProgress As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(value As Boolean)
            _ShowProgress = value
        End Set
    End Property
    Private Const cMasterSteps As Integer = 18


    ''' <summary>
    ''' Declared without a type, so the property returns Object. The temporary path wins whenever
    ''' one was computed. For example, "C:\data\x.mbce" on a local disk leaves _TempFileName empty
    ''' and returns the file itself, while a network path returns the local temporary path.
    ''' </summary>
    Private ReadOnly Property DataBaseFileName
        Get
            If _TempFileName.Trim = "" Then
                Return _FileName
            Else
                Return _TempFileName
            End If
        End Get
    End Property
    Property FileName As String
        Get
            Return _FileName

        End Get
        Set(value As String)
            ' Every assignment discards the previous temporary path, so a new FileName never
            ' reuses a temporary path computed for an earlier one.
            _FileName = value.Trim
            _TempFileName = ""
            'Dateityp überprüfen und entsprechende Exportart wählen
            Select Case System.IO.Path.GetExtension(_FileName).Trim.ToLower
                Case ".mbce"

                    _ExportType = eExportType.MBCE
                Case ".xml"

                    _ExportType = eExportType.XML
                Case ".mbcex"
                    _ExportType = eExportType.MBCEX
            End Select

            'Wenn die MBCE Datei auf einem Netzwerklaufwerk liegt, ist es nicht möglich darauf zu navigieren.
            'Daher hier eine Kopie auf die Lokale Festplatte erstellen.
            Select Case System.IO.Path.GetExtension(_FileName).Trim.ToLower
                ' Only the local temporary path is computed here, and only when the file is on a
                ' network drive. Local files of these extensions keep _TempFileName empty.
                Case ".sdf", ".mbce", ".mbcs"
                    If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(_FileName) Then
                        Dim IO As New Standard.BaseClasses.clsFileFunctions
                        Dim oTempDir As String = ""
                        ' The returned value is the bare file name, while the directory comes back
                        ' through oTempDir. That is why a backslash is ensured on the directory
                        ' before the two are joined.
                        _TempFileName = IO.GetTempFileName(System.IO.Path.GetExtension(_FileName), oTempDir, False)
                        If oTempDir.EndsWith("\") = False Then
                            oTempDir = oTempDir & "\"
                        End If
                        _TempFileName = oTempDir & _TempFileName

                    End If
                ' Here the return value is discarded and only the directory returned through
                ' _TempFileName is used. A fixed file name MultiBaseCS.mbcs is appended, so every
                ' such export uses the same name inside that directory.
                Case ".mbcx"
                    Dim IO As New Standard.BaseClasses.clsFileFunctions
                    IO.GetTempFileName(".mbcs", _TempFileName, False)
                    If _TempFileName.EndsWith("\") = False Then
                        _TempFileName = _TempFileName & "\"
                    End If
                    _TempFileName = _TempFileName & "MultiBaseCS.mbcs"
                ' Same as the .mbcx case, but the fixed name is MultiBaseCS.mbce.
                Case ".mbcxe", ".mbcex"
                    Dim IO As New Standard.BaseClasses.clsFileFunctions
                    IO.GetTempFileName(".mbce", _TempFileName, False)
                    If _TempFileName.EndsWith("\") = False Then
                        _TempFileName = _TempFileName & "\"
                    End If
                    _TempFileName = _TempFileName & "MultiBaseCS.mbce"
            End Select
        End Set
    End Property

    Public ReadOnly Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
    End Property
    ''' <summary>
    ''' Callers may replace the collection; assigning Nothing makes the next read create a fresh
    ''' empty one.
    ''' </summary>
    Public Property GUIDs_Daten As clsGUIDCollection
        Get
            If _GUIDs_Daten Is Nothing Then
                _GUIDs_Daten = New clsGUIDCollection(_App)
            End If
            Return _GUIDs_Daten
        End Get
        Set(value As clsGUIDCollection)
            _GUIDs_Daten = value
        End Set
    End Property
    ''' <summary>
    ''' Same lazy behaviour as GUIDs_Daten: assigning Nothing makes the next read return a new empty
    ''' list.
    ''' </summary>
    Public Property IDs_Daten As List(Of Integer)
        Get
            If _IDs_Daten Is Nothing Then
                _IDs_Daten = New List(Of Integer)
            End If
            Return _IDs_Daten
        End Get
        Set(value As List(Of Integer))
            _IDs_Daten = value
        End Set
    End Property
    Public Property WorkState As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(value As clsEnums.eExportState)
            _WorkState = value
        End Set
    End Property
    Public Property Properties As clsExport_MBCS_MultiBaseCS_Properties
        Get
            Return _Properties
        End Get
        Set(value As clsExport_MBCS_MultiBaseCS_Properties)
            _Properties = value
        End Set
    End Property
    Private _FileName As String = ""
    Private _TempFileName As String = ""
    Private _App As BaseClasses.clsApplication
    Private _CE_Cnn_Target As SqlServerCe.SqlCeConnection = Nothing
    Private _CE_Target_ResultSet As SqlServerCe.SqlCeResultSet = Nothing
    Private _CE_Target_Command As SqlServerCe.SqlCeCommand = Nothing
    Private _XMLDatasets As BaseClasses.clsDataBaseDataset
    ''' <summary>
    ''' Maps a trimmed, upper-cased table name to the cached highest ID; MaxID and SetMaxID both use
    ''' this key form.
    ''' </summary>
    Private _MaxID_Table As New Dictionary(Of String, Integer)
    Private _Properties As clsExport_MBCS_MultiBaseCS_Properties = Nothing
    Private _GUID_Export As String = ""
    Private _WorkErrorMessage As String = ""
    Private _ExportLogs As New List(Of Standard.Components.clsLogItem)
    Private _HasWorkError As Boolean = False
    Private _GUIDs_Daten As clsGUIDCollection = Nothing
    Private _GUIDs_Beobachter As clsGUIDCollection = Nothing
    Private _GUIDs_Herkunft As clsGUIDCollection = Nothing
    Private _GUIDs_Sammlung As clsGUIDCollection = Nothing
    Private _GUIDs_Atlas As clsGUIDCollection = Nothing
    Private _GUIDs_OrteUndGebiete As clsGUIDCollection = Nothing
    Private _GUIDs_Aufnahme As clsGUIDCollection = Nothing
    Private _GUIDs_Literatur As clsGUIDCollection = Nothing
    Private _GUIDs_Regionen As clsGUIDCollection = Nothing
    Private _GUIDs_FilesParents As clsGUIDCollection = Nothing
    Private _GUIDs_File As clsGUIDCollection = Nothing
    Private _GUIDs_OrteUndGebieteFFH As clsGUIDCollection = Nothing
    Private _GUIDs_RingnummerAliasExported As List(Of String)
    Private _GUIDs_RingeExported As List(Of String)
    Private _GUIDs_Daten_Exclude_Verwendung As List(Of String)
    Private _IDs_Art As List(Of Integer)
    Private _IDs_Daten As List(Of Integer)

    Private _ExportType As eExportType = eExportType.MBCE
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork

    ''' <summary>
    ''' Running number of rows written per table. It is read through Counter and increased through
    ''' Counter_Add.
    ''' </summary>
    Private _Counter As New Dictionary(Of NORNERIO.MultiBaseCS.Tables.clsTables.eTables, Integer)
    Private _ShowProgress As Boolean = True

    ''' <summary>
    ''' Reading an unknown table inserts a 0 entry, so even a plain lookup grows the dictionary.
    ''' </summary>
    ReadOnly Property Counter(ByVal Table As NORNERIO.MultiBaseCS.Tables.clsTables.eTables) As Integer
        Get
            If _Counter.ContainsKey(Table) = False Then
                _Counter.Add(Table, 0)
            End If

            Return _Counter.Item(Table)

        End Get
    End Property
    ''' <summary>
    ''' Counts below 1 are ignored. For example, two calls with the default Number of 1 and one call
    ''' with 3 leave the table at 5, while a call with 0 or -2 changes nothing.
    ''' </summary>
    Sub Counter_Add(ByVal oTable As NORNERIO.MultiBaseCS.Tables.clsTables.eTables, Optional ByVal Number As Integer = 1)
        'Nichts tun
        If Number < 1 Then Exit Sub

        If _Counter.ContainsKey(oTable) = False Then
            _Counter.Add(oTable, 0)
        End If

        _Counter.Item(oTable) = _Counter.Item(oTable) + Number
    End Sub
    Public Sub New(Application As BaseClasses.clsApplication)
        _App = Application

    End Sub
    Private Sub ClearResultSets()
        ' Released in the order result set, command, connection, so nothing is still open on the
        ' connection when it is closed. Each field is set to Nothing so that the lazy properties
        ' rebuild it on the next use.
        _CE_Target_ResultSet?.Close()
        _CE_Target_ResultSet?.Dispose()
        _CE_Target_ResultSet = Nothing
        _CE_Target_Command?.Dispose()
        _CE_Target_Command = Nothing

        _CE_Cnn_Target?.Close()
        _CE_Cnn_Target?.Dispose()
        _CE_Cnn_Target = Nothing

        ' These exported-GUID lists are emptied but stay allocated, unlike the collections Dispose
        ' drops.
        If Not _GUIDs_RingeExported Is Nothing Then
            _GUIDs_RingeExported.Clear()
        End If

        If Not _GUIDs_RingnummerAliasExported Is Nothing Then
            _GUIDs_RingnummerAliasExported.Clear()
        End If


        If Not _GUIDs_Daten_Exclude_Verwendung Is Nothing Then
            _GUIDs_Daten_Exclude_Verwendung.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Clear all allocated resources
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Dispose()
        ' ClearResultSets runs first so the database connection is closed before the collections
        ' go. Afterwards _Counter and _MaxID_Table are Nothing, so Counter, Counter_Add, MaxID and
        ' SetMaxID would raise NullReferenceException; the instance must not be reused after this
        ' call.
        Call ClearResultSets()
        _Counter?.Clear()
        _Counter = Nothing
        _MaxID_Table?.Clear()
        _MaxID_Table = Nothing
        _ExportLogs?.Clear()
        _ExportLogs = Nothing
        _IDs_Art?.Clear()
        _IDs_Art = Nothing
        _GUIDs_Daten?.Clear()
        _GUIDs_Daten = Nothing
        _GUIDs_Beobachter?.Clear()
        _GUIDs_Beobachter = Nothing
        _GUIDs_Herkunft?.Clear()
        _GUIDs_Herkunft = Nothing
        _GUIDs_Sammlung?.Clear()
        _GUIDs_Sammlung = Nothing
        _GUIDs_Atlas?.Clear()
        _GUIDs_Atlas = Nothing
        _GUIDs_OrteUndGebiete?.Clear()
        _GUIDs_OrteUndGebiete = Nothing
        _GUIDs_Aufnahme?.Clear()
        _GUIDs_Aufnahme = Nothing
        _GUIDs_Literatur?.Clear()
        _GUIDs_Literatur = Nothing
        _GUIDs_Regionen?.Clear()
        _GUIDs_Regionen = Nothing
        _GUIDs_FilesParents?.Clear()
        _GUIDs_FilesParents = Nothing
        _GUIDs_File?.Clear()
        _GUIDs_File = Nothing
        _GUIDs_OrteUndGebieteFFH?.Clear()
        _GUIDs_OrteUndGebieteFFH = Nothing

    End Sub
    Private Sub SetMaxID(ByVal MaxID As Integer, ByVal TableName As String)
        ' Inserts or overwrites the cached maximum under the same normalised key MaxID uses. After
        ' rows are added, the next MaxID call for that table then returns this value instead of
        ' the value seeded on first read.
        If _MaxID_Table.ContainsKey(TableName.Trim.ToUpper) Then
            _MaxID_Table.Item(TableName.Trim.ToUpper) = MaxID
        Else
            _MaxID_Table.Add(TableName.Trim.ToUpper, MaxID)
        End If
    End Sub
    Private Sub ShowProgressExtraText(ByVal ProgressExtraText As String)
        If _Progress Is Nothing Then Exit Sub
        ' Empty or whitespace-only text hides the footer rather than showing a blank one. DoEvents
        ' lets the form repaint immediately even while the export runs on the UI thread.
        If ProgressExtraText.Trim = "" Then
            _Progress.IsShowFooterText = False
            System.Windows.Forms.Application.DoEvents()
        Else
            _Progress.IsShowFooterText = True
            _Progress.FooterText = ProgressExtraText
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub
End Class
