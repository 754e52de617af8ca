' Supplies the setup and property surface of a list control that shows place records ("Orte") in a
' grouping grid, with a custom SQL filter bar in a second split panel. Setting Application stores
' the app object, clears the cached _Orte table, the column selection and the init flag, then
' calls InitControl. InitControl configures the grid and filter bar once, and rebuilds the visible
' field list from registry settings whenever _Orte is Nothing. Most public properties pass through
' to GridGroupingControl, FilterBar or Orte. CanEdit and CanDelete look up the editing user of a
' place in tblGeometrie before asking CanEditOrt or CanDeleteOrt.
Option Explicit On

Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.WinForms.Controls
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.Tables.Names.tblGeometrie
Imports NORNERIO.MultiBaseCS.Tables.Names
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.Tables.tblGeometrie
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.Dialogs
Imports NORNERIO.Standard.PDF
Imports Syncfusion.Pdf
Imports NORNERIO.MultiBaseCS.PromptBuilder

Partial Public Class Gebiete_List
    Inherits System.Windows.Forms.UserControl

#Region "Konstanten"

    ''' <summary>
    ''' Registry section under which the filter text, the splitter position and the visible columns
    ''' are stored; it is also handed to the grid as its RegistryName.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Gebiete_List"

#End Region

#Region "private Variables"

#End Region

#Region "Properties"

    ''' <summary>
    ''' Prüft ob eine Verknüpfung zum Namen angebunden ist.
    ''' </summary>
    ''' <param name="GUID_Ort">GUID des Namens</param>
    Private ReadOnly Property CanEdit(ByVal GUID_Ort As String,
                              Optional ByVal ShowMessage As Boolean = True) As Boolean
        Get
            Dim ErrorMsg As String = ""
            Dim bRet As Boolean = True
            Dim GUID_User As String = ""

            ' Without database edit rights the check fails at once, and no message is shown even
            ' when ShowMessage is True.
            If Not _App.CanEditFileDataBase Then
                Return False
            Else
                ' For an empty GUID no user lookup runs and CanEditOrt is asked with an empty user
                ' GUID.
                If GUID_Ort.Trim = "" Then
                    bRet = CanEditOrt(_App, GUID_Ort, "", ErrorMsg)
                Else
                    ' The editing user's GUID is read from tblGeometrie using a condition on
                    ' GUID_Ort formatted for the OLE DB connection.
                    GUID_User = _App.NetObjects.Functions.GetGUID_User("tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True),
                                                                      _App)
                    bRet = CanEditOrt(_App, GUID_Ort, GUID_User, ErrorMsg)
                End If

                'Prüfen, ob ein anderer User diesen Ort bearbeitet
                If Not bRet Then
                    ' On refusal the specific ErrorMsg from the check is preferred; the generic
                    ' no-permission text appears only when ErrorMsg is blank.
                    If ShowMessage Then
                        If ErrorMsg.Trim <> "" Then
                            MessageBox.Show(ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If

                Return bRet
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike CanEdit, there is no CanEditFileDataBase check here, and an empty GUID returns False
    ''' without any message.
    ''' </summary>
    Private ReadOnly Property CanDelete(ByVal GUID_Ort As String,
                              Optional ByVal ShowMessage As Boolean = True) As Boolean
        Get
            Dim ErrorMsg As String = ""
            Dim bRet As Boolean = True
            Dim GUID_User As String

            If GUID_Ort.Trim = "" Then
                Return False
            Else
                GUID_User = _App.NetObjects.Functions.GetGUID_User("tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True),
                                                                   _App)
                bRet = CanDeleteOrt(_App, GUID_Ort, GUID_User, ErrorMsg)
            End If

            'Prüfen, ob ein anderer User diesen Ort bearbeitet
            If Not bRet Then
                If ShowMessage Then
                    If ErrorMsg.Trim <> "" Then
                        MessageBox.Show(ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If

            Return bRet
        End Get
    End Property

    Public Property MaxListCount() As Integer
        Get
            Return Orte.MaxListCount
        End Get
        Set(ByVal Value As Integer)
            Orte.MaxListCount = Value
        End Set
    End Property

    Public ReadOnly Property HasFilterBarFilters() As Boolean
        Get
            ' True as soon as the grid's filter bar holds at least one record filter.
            If GridGroupingControl.TableDescriptor.RecordFilters.Count > 0 Then Return True Else Return False
        End Get
    End Property

    Public ReadOnly Property HasFilter() As Boolean
        Get
            ' Refers to the SQL WHERE clause of Orte, not to the filter bar; a whitespace-only
            ' clause counts as no filter.
            If Orte.WhereClause.Trim <> "" Then Return True Else Return False
        End Get
    End Property

    ''' <summary>
    ''' Applikation setzen
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property Application() As clsApplication
        Get
            Application = _App
        End Get
        Set(Value As clsApplication)
            ' Nothing is ignored, so the previous application and its list stay in place.
            If Value Is Nothing Then Exit Property
            _App = Value
            ' Clearing these fields makes InitControl redo the one-time grid setup and rebuild the
            ' field list for the new application.
            _Orte = Nothing
            _ColSelection = Nothing
            _IsInit = False

            InitControl()
        End Set
    End Property

    Public ReadOnly Property Values(FieldName As String) As String
        Get
            Return GridGroupingControl.Values(FieldName)
        End Get
    End Property

    Public ReadOnly Property SelectedValues(FieldName As String) As String
        Get
            Return GridGroupingControl.SelectedValues(FieldName)
        End Get
    End Property

    Public Property FilterText() As String
        Get
            Return FilterBar.FilterText
        End Get
        Set(value As String)
            FilterBar.FilterText = value
        End Set
    End Property

    ''' <summary>
    ''' Mehrfachselektion zulassen
    ''' </summary>
    Public Property AllowMultiSelect() As Boolean
        Get
            Return GridGroupingControl.MultiSelect
        End Get
        Set(Value As Boolean)
            GridGroupingControl.MultiSelect = Value
        End Set
    End Property

    Public Property IsToolTipVisible As Boolean
        Get
            IsToolTipVisible = _IsToolTipVisible
        End Get
        Set(Value As Boolean)
            _IsToolTipVisible = Value
        End Set
    End Property

    ''' <summary>
    ''' Kopfleiste einblenden
    ''' </summary>
    Public Property IsShowFilterBar() As Boolean
        Set(Value As Boolean)
            GridGroupingControl.IsShowFilterBar = Value
            ' Hiding the filter bar also removes its record filters, so rows it had hidden do not
            ' stay hidden with no visible filter.
            If Not GridGroupingControl.IsShowFilterBar Then
                If HasFilterBarFilters Then
                    ClearFilterBarFilters()
                End If
            End If
        End Set
        Get
            IsShowFilterBar = GridGroupingControl.IsShowFilterBar
        End Get
    End Property

    Public Property IsShowSQLFilter As Boolean
        Get
            Return _IsShowSQLFilter
        End Get
        Set(value As Boolean)
            ' An unchanged value exits early; otherwise the second panel of SplitContainer is
            ' collapsed or shown to match.
            If value = _IsShowSQLFilter Then Exit Property

            _IsShowSQLFilter = value

            If _IsShowSQLFilter Then
                SplitContainer.Panel2Collapsed = False
            Else
                SplitContainer.Panel2Collapsed = True
            End If
        End Set
    End Property

    Public ReadOnly Property ColumnName(ColIndex As Integer) As String
        Get
            ' ColIndex counts visible columns only, so once columns are hidden it no longer
            ' matches positions in AllColumns.
            Return GridGroupingControl.TableDescriptor.VisibleColumns(ColIndex).Name
        End Get
    End Property

    Public Property CellValue(RowIndex As Integer, ColIndex As Integer) As String
        Get
            Return GridGroupingControl.CellValue(RowIndex, ColIndex)
        End Get
        Set
            GridGroupingControl.CellValue(RowIndex, ColIndex) = Value
        End Set
    End Property


    Public Property IsContextMenuEnabled() As Boolean
        Get
            Return _IsContextMenuEnabled
        End Get
        Set(Value As Boolean)
            _IsContextMenuEnabled = Value
        End Set
    End Property

    Public ReadOnly Property NumRows() As Integer
        Get
            ' NumRows counts all records of the table, NumFilteredRows only those left after
            ' filtering, and NumSelected only the selected ones.
            Return GridGroupingControl.Table.Records.Count
        End Get
    End Property

    Public ReadOnly Property NumColumns() As Integer
        Get
            Return GridGroupingControl.AllColumns.Count
        End Get
    End Property

    Public ReadOnly Property NumFilteredRows() As Integer
        Get
            Return GridGroupingControl.Table.FilteredRecords.Count
        End Get
    End Property

    Public ReadOnly Property NumSelected() As Integer
        Get
            Return GridGroupingControl.Table.SelectedRecords.Count
        End Get
    End Property

    ''' <value>GUID_Ort</value>
    ''' <returns>GUID_Ort des selektierten Eintrags</returns>
    Public Property GUID_Ort_Selected() As String
        Get
            Dim ID_Text As String

            ' With multi-select on, only the first selected record is used.
            If NumSelected = 0 Then Return ""

            'Wenn wir nicht die Spalte GUID_Ort haben, kann es keine Selektierten Feldnamen geben
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then Return ""

            ' NZ turns a null GUID_Ort into "" before conversion; a non-empty value is normalized
            ' by FormatGUID_Std.
            ID_Text = NZ(GridGroupingControl.Table.SelectedRecords.Item(0).Record.GetData.Item("GUID_Ort"), "").ToString
            If ID_Text.Trim = "" Then Return ""

            'Formatieren
            Return FormatGUID_Std(ID_Text)
        End Get
        Set(Value As String)
            Dim index As Integer

            ' The GUID is looked up among filtered records; when it is not found (-1), selection
            ' and scroll position stay unchanged.
            index = GetFilteredRecordIndex(Value)
            If index > -1 Then
                SelectRow(index)
                ZoomToRow(index)
            End If
        End Set
    End Property
#End Region

    Public Sub InitControl()
        Dim FieldList As New StringBuilder
        Dim sVal As String
        Dim nVal As Integer

        Dim FilterText As String = ""

        If _App Is Nothing Then Exit Sub

        ' The saved filter is read on every call and prefixed with WHERE, e.g. a stored "Name='A'"
        ' becomes "WHERE Name='A'"; it is written to the filter bar at the end.
        FilterText = "WHERE " & _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FilterText", "")

        ' One-time UI setup, guarded by _IsInit, which is set only at the end of this method.
        If Not _IsInit Then
            With FilterBar
                .Dock = DockStyle.Fill

                .HeaderDescription = " "
                .HeaderTitle = "Benutzerdefinierter SQL-Filter"
                .HeaderIcon = Nothing

                .IsUseEditControl = True
            End With


#Region "GridGroupingControl"
            Dim Localizer As New Standard.Controls.Localizer()
            LocalizationProvider.Provider = Localizer

            'Grid Initialisieren 
            With GridGroupingControl
                .AppTitle = _App.Version.AppTitle
                .RegistryName = cRegistryName

                .IsReadOnly = True 'Daten dürfen nicht direkt im Grid geändert werden

                .FixedColumnWidths_Set("MTB", 50)

                .IsUseAutoColumnWidths = True

                .InternContextmenuOnHeaders_Enabled = True
                .InternContextmenuOnHeaders_ShowColumnSelector = True
                .InternContextmenuOnHeaders_ShowRemoveColumn = True

                .SelectionBackColor = _App.System.SelectionColor

                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            End With
#End Region

            ContextMenu_Init()

            GridGroupingControl.TableDescriptor.GroupedColumns.Clear()

            SplitContainer.Panel2MinSize = 140
            ' The saved height of the lower panel is clamped to 140..400 (e.g. 500 becomes 400),
            ' and the splitter distance is the control height minus that value.
            nVal = CInt(_App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName,
                                                                 "SplitterBottom", 140))
            If nVal < 140 Then nVal = 140
            If nVal > 400 Then nVal = 400

            SplitContainer.SplitterDistance = Height - nVal

            FilterBar.BackgroundColor = Color.White
            FilterBar.Dock = DockStyle.Fill
        End If

        '2. Daten hinzufügen
        'Tabelle initialisieren
        If _Orte Is Nothing Then
            ' Builds a pipe-separated default list from StdFields, e.g. "A|B|C", used when the
            ' registry has no Columns entry.
            FieldList = New StringBuilder
            For Each sVal In Orte.StdFields
                If FieldList.ToString = "" Then
                    FieldList.Append(sVal.ToString.Trim)
                Else
                    FieldList.Append("|" & sVal.ToString.Trim)
                End If
            Next sVal
            ' All fields are hidden first, so only those named in the saved or default list end up
            ' visible.
            Orte.SetFieldsVisibleAll(False)
            Orte.SetFieldsVisible(_App.NetObjects.Registry.Get34uFormSetting _
                                                (Application.Version.AppTitle, cRegistryName,
                                                 "Columns", FieldList.ToString), True, "|")

            ' The filter is prepared only when the table was rebuilt, not on every InitControl
            ' call.
            PrepareFilter()
        End If

        RefreshDesign()

        ' The filter bar text is replaced by the saved filter on every call, dropping any unsaved
        ' edit.
        FilterBar.FilterText = FilterText

        _IsInit = True
    End Sub

    Public Sub SetColumnWidthsResizeToFit(ByVal MaxColumnWidth As Integer, OnlyVisibleRows As Boolean)
        If OnlyVisibleRows Then
            ' Only rows from the top visible row to the top row plus the visible row count are
            ' measured, which keeps widths fitted to what is on screen.
            GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, Me.GridGroupingControl.TableControl.TopRowIndex, Me.GridGroupingControl.TableControl.TopRowIndex + Me.GridGroupingControl.TableControl.ViewLayout.VisibleRows)
        Else
            GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
        End If
    End Sub

    Public Overloads Sub Dispose()
        ' The grid is unbound before the Orte dataset is disposed, and clearing _Orte makes the
        ' next InitControl rebuild the field list.
        GridGroupingControl.DataSource = Nothing
        If Not _Orte Is Nothing Then
            If Not _Orte.Dataset Is Nothing Then
                _Orte.Dataset.Dispose()
            End If
        End If

        _Orte = Nothing
    End Sub

    Public Sub ClearFilter()

        ' Only the SQL WHERE clause is cleared before RefreshList is called; filter bar record
        ' filters stay in effect.
        Orte.WhereClause = ""

        RefreshList()

    End Sub

    Public Sub ClearFilterBarFilters()
        ' Removes only the grid's filter bar filters; Orte.WhereClause is not touched.
        GridGroupingControl.TableDescriptor.RecordFilters.Clear()
    End Sub

    Public Sub ClearGrid()
        GridGroupingControl.DataSource = Nothing
        ' The grid is unbound first, then Orte.Reset is called on the table.
        Orte.Reset()
    End Sub

    Public Sub SetFilterText(sFilterText As String)
        ' The check ignores case and surrounding spaces, so "name='A'" becomes "WHERE name='A'"
        ' while "where x=1" is kept as is.
        If (Not sFilterText.ToLower.Trim.StartsWith("where")) Then sFilterText = "WHERE " & sFilterText

        FilterBar.FilterText = sFilterText.Trim
    End Sub

End Class
