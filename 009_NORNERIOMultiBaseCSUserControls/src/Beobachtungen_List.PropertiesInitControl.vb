' Observation list control logic, built around a grid: it checks whether the current user may add,
' edit or delete observation and location records, and it forwards selection, count and layout
' queries to GridGroupingControl. Each permission check runs in a fixed order: a blank GUID means
' a new entry and only a user right is tested, a locked item is refused, Access and SQL Server
' Compact databases are allowed from there on, and only other DBMS types look up the owning user.
' Assigning Application clears the cached list, column selection and init flag, then calls
' InitControl and RefreshDesign. InitControl builds image lists, grid options, context menu and
' visible columns, sets the filter text from the registry, and sets _IsInit only at the end.
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles

Partial Public Class Beobachtungen_List
    Inherits UserControl

#Region "Konstanten"
#End Region

#Region "Events"
#End Region

#Region "Controls"
#End Region

#Region "Private Variablen"

#End Region

#Region "Private Eigenschaften"
    ''' <summary>
    ''' Shared across all instances of the control: the first read creates the IconPaint, and every
    ''' later read returns that same object.
    ''' </summary>
    Private Shared ReadOnly Property IconPainter As Syncfusion.Drawing.IconPaint
        Get
            Const IconBase As String = "LockStatusProvider"

            If _IconPainter Is Nothing Then
                ' The constant plus a trailing dot is passed as the name prefix, together with the
                ' assembly that contains this class.
                _IconPainter = New Syncfusion.Drawing.IconPaint(IconBase & ".", GetType(Beobachtungen_List).Assembly)
            End If

            Return _IconPainter
        End Get
    End Property

    'Statuswerte bei Editierbefehlen prüfen
    Private Function CanEdit(ByVal GUID_Daten As String, Optional ByVal ShowMessage As Boolean = True) As Boolean
        ' Decides whether an observation record may be edited. The checks run in order: blank GUID
        ' means a new entry and needs eAddNew; a locked item is refused; Access and SQL Server
        ' Compact then allow it; any other DBMS needs eEdit checked against the owner read from
        ' tblDaten. ErrorText is handed to HasRights and is what the dialog shows when a right is
        ' refused.
        Dim ErrorText As String = ""
        ' Used only in the final owner lookup; the earlier return paths never touch it.
        Dim Functions As New BaseClasses.clsFunctions

        'Wenn es sich um einen NEUEINTRAG handelt, nur Benutzerrechte beachten
        If GUID_Daten.Trim = "" Then
            ' A GUID of spaces trims to "" and also counts as a new entry. GUID_Daten must not be
            ' Nothing, because Trim is called on it. Lock and owner checks are skipped here
            ' because there is no stored row to look up.
            If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", ErrorText, "") Then
                Return True
            Else
                ' With ShowMessage set to False the same result comes back without any dialog.
                If ShowMessage Then MessageBox.Show(ErrorText, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If


        'Item gesperrt?
        If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) = True Then
            ' This test comes before the DBMS special cases, so a locked item is refused even on
            ' Access or SQL Server Compact.
            If ShowMessage Then MessageBox.Show("Diese Beobachtung besitzt einen Änderungsschutz." & vbNewLine & "Sie können die gewählte Aktion daher nicht ausführen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return False
        End If

        'Sonderfälle:
        Select Case _App.Database.DBMS
            ' For both special cases the method returns True once the lock test has passed, so the
            ' eEdit right is never checked on these databases.
            Case Standard.BaseClasses.Enums.eDBMS.eAccess
                'Bei Access wird aus Zeitgründen nicht der Datenbesitzer geprüft
                Return True

            Case Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
                'AdoCE hat nicht den Funktionsumfang von MultiBase und speichert immer einen gesetzten LOCK-User
                Return True
        End Select


        'Status 3: Datenbesitzer?
        If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eEdit, Functions.GetGUID_User("tblDaten", "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App), ErrorText, "") Then
            ' GetGUID_User gets a where clause of "GUID_Daten=" plus the GUID formatted for the
            ' current OLEDB connection. The owner it returns is passed to HasRights, so the answer
            ' can depend on who owns the row.
            Return True
        Else
            If ShowMessage Then MessageBox.Show(ErrorText, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
    End Function

    'Statuswerte bei Editierbefehlen prüfen
    Private Function CanEditOrt(ByVal GUID_Ort As String, Optional ByVal ShowMessage As Boolean = True) As Boolean
        ' Same sequence as CanEdit, applied to a location: a blank GUID needs eAddNewOrt, a lock
        ' refuses, Access and SQL Server Compact allow, and otherwise eEditOrt is checked against
        ' the owner read from tblGeometrie by GUID_Ort.
        Dim ErrorText As String = ""
        Dim Functions As New BaseClasses.clsFunctions

        'Wenn es sich um einen NEUEINTRAG handelt, nur Benutzerrechte beachten
        If GUID_Ort.Trim = "" Then
            ' A blank location GUID is a new location, so only the add right matters. GUID_Ort
            ' must not be Nothing, because it is trimmed.
            If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNewOrt, "", ErrorText, "") Then
                Return True
            Else
                If ShowMessage Then MessageBox.Show(ErrorText, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If


        'Item gesperrt?
        If _App.NetObjects.LockItems.Item_Locked(GUID_Ort) = True Then
            ' The lock is tested on the location GUID itself, before any DBMS shortcut.
            If ShowMessage Then MessageBox.Show("Dieser Ort besitzt einen Änderungsschutz." & vbNewLine & "Sie können die gewählte Aktion daher nicht ausführen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return False
        End If

        'Sonderfälle:
        Select Case _App.Database.DBMS
            ' As in CanEdit, these two DBMS types return True without the owner-based eEditOrt
            ' check.
            Case Standard.BaseClasses.Enums.eDBMS.eAccess
                'Bei Access wird aus Zeitgründen nicht der Datenbesitzer geprüft
                Return True

            Case Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
                'AdoCE hat nicht den Funktionsumfang von MultiBase und speichert immer einen gesetzten LOCK-User
                Return True
        End Select


        'Status 3: Datenbesitzer?
        If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eEditOrt, Functions.GetGUID_User("tblGeometrie", "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App), ErrorText, "") Then
            ' The owner lookup uses tblGeometrie and the GUID_Ort column instead of tblDaten.
            Return True
        Else
            If ShowMessage Then MessageBox.Show(ErrorText, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
    End Function
#End Region

#Region "Public Schnittstelle"
    Public Function CanDelete(ByVal GUID_Daten As String, Optional ByVal ShowMessage As Boolean = True) As Boolean
        ' Delete check for an observation. It follows CanEdit's order, except that a blank GUID is
        ' accepted without any rights check and the final right tested is eDelete.
        Dim ErrorText As String = ""
        Dim Functions As New BaseClasses.clsFunctions

        ' Nothing stored means nothing to delete, so a blank or all-space GUID returns True with
        ' no dialog.
        If GUID_Daten.Trim = "" Then Return True


        'Item gesperrt?
        If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) = True Then
            ' A locked observation cannot be deleted on any DBMS, because this runs before the
            ' special cases.
            If ShowMessage Then MessageBox.Show("Diese Beobachtung besitzt einen Änderungsschutz." & vbNewLine & "Sie können die gewählte Aktion daher nicht ausführen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return False
        End If

        'Sonderfälle:
        Select Case _App.Database.DBMS
            ' On Access and SQL Server Compact, delete is allowed once the lock test has passed.
            Case Standard.BaseClasses.Enums.eDBMS.eAccess
                'Bei Access wird aus Zeitgründen nicht der Datenbesitzer gleich mitgeprüft
                Return True

            Case Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
                'AdoCE hat nicht den Funktionsumfang von MultiBase und speichert immer einen gesetzten LOCK-User
                Return True
        End Select


        'Status 3: Datenbesitzer?
        If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eDelete, Functions.GetGUID_User("tblDaten", "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App), ErrorText, "") Then
            ' The owner read from tblDaten is passed to HasRights together with eDelete.
            Return True
        Else
            If ShowMessage Then MessageBox.Show(ErrorText, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Both accessors go through the Beobachtungen property, so reading or writing this creates the
    ''' list and sets up the grid columns if that has not happened yet.
    ''' </summary>
    Public Property MaxListCount() As Integer
        Get
            Return Beobachtungen.MaxListCount
        End Get
        Set(ByVal value As Integer)
            Beobachtungen.MaxListCount = value
        End Set
    End Property

    Public ReadOnly Property Beobachtungen As BaseClasses.clsBeobachtungenList
        Get
            ' Lazy creation. The grid's standard columns, full column set and captions are set
            ' from the list only when a new list is built. The Application setter clears
            ' _Beobachtungen, so the next access rebuilds them for the new application.
            If _Beobachtungen Is Nothing Then
                _Beobachtungen = New BaseClasses.clsBeobachtungenList(_App)

                GridGroupingControl.SetStdColumns(_Beobachtungen.StdFields)
                GridGroupingControl.SetAllColumns(_Beobachtungen.AllFields)
                GridGroupingControl.ColumnCaptions = _Beobachtungen.ColumnCaptions
            End If

            Return _Beobachtungen
        End Get
    End Property

    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal NewApp As BaseClasses.clsApplication)
            ' Assigning Nothing leaves the current application and all state unchanged.
            If NewApp Is Nothing Then Return

            _App = NewApp
            ' All three resets must come before InitControl; with _IsInit still True, InitControl
            ' would return at once and nothing would be rebuilt.
            _Beobachtungen = Nothing
            _ColSelection = Nothing
            _IsInit = False

            ' Passing True makes SetVisibleFieldsFromRegistry call Beobachtungen.Reset after the
            ' columns are set.
            InitControl(True)
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Default property, so an indexer call on the control with a field name returns the grid's
    ''' Values for that field.
    ''' </summary>
    Default Public ReadOnly Property Values(ByVal FieldName As String) As String
        Get
            Return GridGroupingControl.Values(FieldName)
        End Get
    End Property

    Public ReadOnly Property SelectedValues(ByVal FieldName As String) As String
        Get
            Return GridGroupingControl.SelectedValues(FieldName)
        End Get
    End Property

    Public ReadOnly Property SelectedValuesList(FieldName As String) As List(Of String)
        Get
            Return GridGroupingControl.SelectedValuesList(FieldName)
        End Get
    End Property

    ''' <summary>
    ''' Reads one field from the first selected record only, even when several rows are selected
    ''' with multi-select.
    ''' </summary>
    Public ReadOnly Property SelectedValue(ByVal FieldName As String) As String
        Get
            Dim Result As New Text.StringBuilder

            'Über keine selektierte Zeile (Datensatz) müssen wir gesondert behandeln
            If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return ""


            ' An unknown field name returns "" instead of failing on the record lookup below.
            If Not GridGroupingControl.Column_Contains(FieldName) Then Return ""

            ' The match ignores case and surrounding spaces, so " guid_daten " takes the GUID
            ' branch.
            Select Case FieldName.Trim.ToUpper
                ' The name is mapped to its database field name before the record lookup. A null
                ' value becomes "" through NZ, and GUIDs are then passed through FormatGUID_Std.
                Case "GUID_DATEN", "GUID_GROUP"
                    'Bei GUIDs: Immer als Standard GUID zurückgeben
                    Result.Append(Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item(GridGroupingControl.Column_DataBaseFieldName(FieldName)), "").ToString))
                Case Else
                    ' Same lookup without GUID formatting; a null value yields "".
                    Result.Append(Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item(GridGroupingControl.Column_DataBaseFieldName(FieldName)), "").ToString)
            End Select

            Return Result.ToString
        End Get
    End Property

    ''' <summary>
    ''' With no filter bar the getter returns "" and the setter does nothing. The setter trims the
    ''' text, so assigning Nothing raises an error.
    ''' </summary>
    Public Property FilterText As String
        Get
            If _FilterBar Is Nothing Then
                Return ""
            Else
                Return _FilterBar.FilterText
            End If
        End Get
        Set(ByVal NewText As String)
            If _FilterBar IsNot Nothing Then _FilterBar.FilterText = NewText.Trim
        End Set
    End Property

    Public ReadOnly Property LastQueryString As String
        Get
            If Beobachtungen Is Nothing Then Return ""
            ' Reading this goes through the Beobachtungen property, so it creates the list if
            ' needed.
            Return Beobachtungen.LastQueryString
        End Get
    End Property

    Public Property AllowMultiSelect As Boolean
        Get
            Return GridGroupingControl.MultiSelect
        End Get
        Set(ByVal NewValue As Boolean)
            GridGroupingControl.MultiSelect = NewValue
        End Set
    End Property

    Public Property IsToolTipVisible As Boolean
        Get
            Return _IsToolTipVisible
        End Get
        Set(ByVal bActivate As Boolean)
            _IsToolTipVisible = bActivate
        End Set
    End Property

    ''' <summary>
    ''' The setter calls RefreshShowFilterBar right away, so the new value takes effect without
    ''' another call.
    ''' </summary>
    Public Property CanShowFilterBar As Boolean
        Get
            Return _CanShowFilterBar
        End Get
        Set(ByVal NewValue As Boolean)
            _CanShowFilterBar = NewValue

            RefreshShowFilterBar()
        End Set
    End Property

    Public ReadOnly Property IsShowFilterBar As Boolean
        Get
            Return GridGroupingControl.IsShowFilterBar
        End Get
    End Property

    ''' <summary>
    ''' Returns False without an application or in the Home app type. Otherwise the registry setting
    ''' "IsShowSQLFilter" is read once, with default "0", and kept in the cache.
    ''' </summary>
    Public Property IsShowSQLFilter As Boolean
        Get
            If _App Is Nothing Then Return False

            'Globale Einstellung nicht anzeigen
            If _App.Version.AppType = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAppType.Home Then Return False

            If Not _IsShowSQLFilterLoaded Then
                _IsShowSQLFilterCache = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowSQLFilter", "0")
                _IsShowSQLFilterLoaded = True
            End If

            Return _IsShowSQLFilterCache
        End Get
        Set(ByVal NewValue As Boolean)
            If _App Is Nothing Then Return

            ' The cache is marked as loaded so the next read does not go back to the registry. The
            ' value is saved as "1" or "0", which matches the getter's "0" default.
            _IsShowSQLFilterCache = NewValue
            _IsShowSQLFilterLoaded = True
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowSQLFilter", IIf(NewValue, "1", "0"))

            'Optische Aktualisierung
            RefreshDesign()
        End Set
    End Property

    Public ReadOnly Property ColumnName(ByVal ColIndex As Integer) As String
        Get
            ' The index counts visible columns only, so hidden columns shift the mapping.
            Return GridGroupingControl.TableDescriptor.VisibleColumns(ColIndex).Name
        End Get
    End Property

    Public Property CellValue(ByVal RowIndex As Integer, ByVal ColIndex As Integer) As String
        Get
            Return GridGroupingControl.CellValue(RowIndex, ColIndex)
        End Get
        Set(ByVal Value As String)
            GridGroupingControl.CellValue(RowIndex, ColIndex) = Value
        End Set
    End Property

    Public Property IsContextMenuEnabled As Boolean
        Get
            Return _IsContextMenuEnabled
        End Get
        Set(ByVal bEnabled As Boolean)
            _IsContextMenuEnabled = bEnabled
        End Set
    End Property

    Public ReadOnly Property NumColumns As Integer
        Get
            ' Counts all columns of the grid, not only the visible ones.
            Return GridGroupingControl.AllColumns.Count
        End Get
    End Property

    Public ReadOnly Property NumRows As Integer
        Get
            ' NumRows counts every record in the grid's table, NumFilteredRows only those passing
            ' the current filters, and NumSelected the selected ones.
            Return GridGroupingControl.Table.Records.Count
        End Get
    End Property

    Public ReadOnly Property NumFilteredRows As Integer
        Get
            Return GridGroupingControl.Table.FilteredRecords.Count
        End Get
    End Property

    Public ReadOnly Property NumSelected As Integer
        Get
            Return GridGroupingControl.Table.SelectedRecords.Count
        End Get
    End Property

    Public ReadOnly Property NumRecordsAll As Integer
        Get
            ' ClearCount is called on the list right before RecordsAll on every read of this
            ' property.
            Beobachtungen.ClearCount()
            Return Beobachtungen.RecordsAll(15, False)
        End Get
    End Property

    ''' <summary>
    ''' These four methods only forward to the grid.
    ''' </summary>
    Public Sub ColumnSchemaDelete()
        GridGroupingControl.ColumnSchemaDelete()
    End Sub

    Public Sub ColumnSchemaLoad()
        GridGroupingControl.ColumnSchemaLoad()
    End Sub

    Public Sub ColumnSchemaSave()
        GridGroupingControl.ColumnSchemaSave()
    End Sub

    Public Sub ClearFilterBarFilters()
        GridGroupingControl.ClearFilterBarValues()
    End Sub
#End Region

#Region "Private Funktionen"
    Private Sub SetTrefferText(ByVal NewTrefferText As String)
        ' The field is assigned first; the filter bar header and the SetDescription event both
        ' read it back through TrefferText.
        _TrefferText = NewTrefferText

        'Anzeige in der Filterbar aktualisieren
        If _FilterBar IsNot Nothing Then _FilterBar.HeaderDescription = TrefferText

        'Trefferanzahl oberer Teil
        RaiseEvent SetDescription(TrefferText)

        ' DoEvents processes pending window messages so the new text can paint during long work on
        ' the UI thread. Other queued input can also run here.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Public Sub InitControl(ByVal bReset As Boolean)
        ' Without an application nothing can be loaded. The Application setter calls this again
        ' once one is assigned.
        If _App Is Nothing Then Return
        ' Initialisation runs at most once per assigned application. _IsInit is set only at the very end, so if
        ' a step throws, the next call starts again from the top.
        If _IsInit Then Return

        ' In the Home app type the second panel of the split container is hidden.
        If _App.Version.AppType = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAppType.Home Then SplitContainer.Panel2Collapsed = True

        '****************************************************************
        '*** 16x19 Bilder für Kategorie1 festlegen
        '****************************************************************
        _ImageList_KategorieIcons = New ImageList
        ' Size(19, 16) means 19 pixels wide and 16 high. Images get their list index from the
        ' order they are added, so reordering these lines changes which index shows which image.
        With _ImageList_KategorieIcons
            .ImageSize = New Size(19, 16)
            .ColorDepth = ColorDepth.Depth32Bit

            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7631, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7632, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7633, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7634, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7635, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7636, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7637, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7630, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7674, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7675, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7676, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7677, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7678, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7679, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7680, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7688, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7681, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7682, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7683, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7684, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7685, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7686, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7687, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7689, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7693, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7694, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7695, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7696, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7697, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7698, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7699, eIcons19)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7692, eIcons19)))
        End With


        '****************************************************************
        '*** 16x19 Bilder für Symbolliste
        '****************************************************************
        _ImageList_Liste = New ImageList
        ' A second image list with the same size and colour depth, holding three images.
        With _ImageList_Liste
            .ImageSize = New Size(19, 16)
            .ColorDepth = ColorDepth.Depth32Bit

            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7639, eIcons19)))
            ' This image comes from the eIcons16 set; the ImageList scales it to the 19x16 size
            ' set above.
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7170, eIcons16)))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(CType(7638, eIcons19)))
        End With

        ' The hit text starts empty on every initialisation.
        _TrefferText = ""
        Dim GridLocalizer As New Localizer
        ' LocalizationProvider.Provider is static, so this localizer applies to all Syncfusion
        ' controls in the process, not only this grid.
        Syncfusion.Windows.Forms.LocalizationProvider.Provider = GridLocalizer

        '****************************************************************
        'Grid initialisieren
        '****************************************************************
        With GridGroupingControl
            ' The app title and registry name are set here, before any column schema or layout
            ' work on the grid.
            .AppTitle = _App.Version.AppTitle
            .RegistryName = Beobachtungen_List.cRegistryName

            ' The grid is read-only, sizes its columns automatically and does not let the user
            ' resize rows.
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False

            'Kontextmenüdefinitionen beim Start erzeugen FÜR KEINE funktion gewählt
            .InternContextmenuOnHeaders_Enabled = True
            ' Header context menu options: column selector, remove column, column schema and
            ' rename column.
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_ShowColumnSchema = True
            .InternContextmenuOnHeaders_ShowRenameColumn = True

            ' Selection and alternating row colours come from the application's system settings.
            .SelectionBackColor = _App.System.SelectionColor
            .AlternatingRowColor = _App.System.AlternatingRowColor

            ' Per-type minimum widths are cleared first, and then every column gets a single
            ' minimum width of 40.
            .MinimumColumnWidthsType_Clear()
            .ColumnMinWidth = 40

            ' Add-new rows are turned off for both top-level and child groups, which matches the
            ' read-only grid.
            .ChildGroupOptions.ShowAddNewRecordAfterDetails = False
            .ChildGroupOptions.ShowAddNewRecordBeforeDetails = False
            .TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False
            .TopLevelGroupOptions.ShowAddNewRecordAfterDetails = False
        End With


        '****************************************************************
        '*** Notizenfeld initialisieren 
        '****************************************************************
        InitEditControl()

        '****************************************************************
        '*** ContextMenu auf GridGroupingEx initialisieren
        '****************************************************************
        ContextMenu_Init()

        '****************************************************************
        '*** Initialen Satz an Spalten definieren, die in jedem Fall
        '*** sichtbar sind und als verfügbare zur Auswahl stehen
        '****************************************************************
        SetVisibleFieldsFromRegistry(bReset)


        '****************************************************************
        '*** FilterBar laden ALS LETZTES!!!
        '****************************************************************
        If _App.Version.AppType > NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAppType.Home Then
            ' Only app types ordered after Home in the enum restore the saved filter text. The
            ' text is read from the "FilterText" registry setting, and without a filter bar this
            ' step is skipped.
            If _FilterBar IsNot Nothing Then _FilterBar.FilterText = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, Beobachtungen_List.cRegistryName, "FilterText", "")
        End If

        '****************************************************************
        '*** Ladevorgang abgeschlossen
        '****************************************************************
        _IsInit = True
    End Sub

    '********************************************************************************
    '*** Spalteneinstellungen aus Registry lesen
    '********************************************************************************
    Private Sub SetVisibleFieldsFromRegistry(ByVal bReset As Boolean)
        ' Builds the default column list by joining the standard fields with "|"; for example,
        ' standard fields Datum and Art give "Datum|Art". This string is used only when no
        ' "Columns" setting exists in the registry.
        Dim ColumnListType2 As New Text.StringBuilder

        '*************************************************************************
        '*** Standardauswahl an Spalten treffen, sobald noch keine vorhanden sind
        '*************************************************************************
        For Each FieldName As String In Beobachtungen.StdFields
            ' An empty builder means this is the first field, so no separator goes in front of it.
            If ColumnListType2.ToString = "" Then
                ColumnListType2.Append(FieldName.ToString.Trim)
            Else
                ColumnListType2.Append("|" & FieldName.ToString.Trim)
            End If
        Next

        'Momentan sichtbare Column aussetzen
        Beobachtungen.SetFieldsVisibleAll(False, False)

        '*************************************************************************
        '*** Gespeicherte Spaltenanordnung aus Registry lesen
        '*************************************************************************
        Beobachtungen.SetFieldsVisible(_App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", ColumnListType2.ToString), True, "|", False)

        ' The reset runs after the visible fields are set, and only on request; the Application
        ' setter always requests it through InitControl(True).
        If bReset Then Beobachtungen.Reset()
    End Sub

    Public Overloads Sub Dispose()
        ' The grid is unbound first, so it no longer refers to the dataset that is disposed next.
        ' The field is used directly instead of the property, so Dispose never creates a new list
        ' just to discard it.
        GridGroupingControl.DataSource = Nothing

        _Beobachtungen?.Dataset?.Dispose()
        ' After this, the next Beobachtungen access builds a new list and sets up the grid columns
        ' again.
        _Beobachtungen = Nothing
    End Sub

    Public Sub ClearGrid()
        ' Unbinds the grid and resets the list. Unlike Dispose, this goes through the property, so
        ' it creates the list if none exists.
        GridGroupingControl.DataSource = Nothing

        Beobachtungen.Reset()
    End Sub
#End Region
End Class
