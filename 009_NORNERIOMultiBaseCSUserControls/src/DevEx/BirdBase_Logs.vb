' A user control that shows the change log entries of one record in a read-only grid. Assigning
' Application stores the application object, drops the cached log loader and resets the init flag,
' then calls InitControl to set up the grid once. RefreshData needs GUID_Daten to be set and loads
' that record's logs through the lazily created loader.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard

Namespace DevEx
Public Class BirdBase_Logs

    Inherits Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Handed to the grid as its RegistryName in InitControl.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.BirdBase_Logs"

    Private _App As clsApplication = Nothing
    Private _DatenLogs As clsDatenLog = Nothing

    Private _IsInit As Boolean = False
    Private _RegistryType As String = ""
    <ComponentModel.Browsable(False)>
    Public Property GUID_Daten As String = ""
    ''' <summary>
    ''' Columns that the grid shows as memo columns.
    ''' </summary>
    Private Shared ReadOnly cMemoSpalten() As String = {"AlterWert", "NeuerWert", "Beschreibung", "LogText"}

    Private ReadOnly Property DatenLog As clsDatenLog
        Get
            ' Built on first use with the current _App; Application sets it back to Nothing so the
            ' next loader uses the new application.
            If _DatenLogs Is Nothing Then
                _DatenLogs = New clsDatenLog(_App)
            End If
            Return _DatenLogs
        End Get
    End Property

    Public Property RegistryType As String
        Get
            Return _RegistryType
        End Get
        Set(value As String)
            _RegistryType = value
            ' Passed on right away so the grid gets it even after InitControl has run.
            GridLogs.RegistryType = _RegistryType
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing value is ignored, so the previous application and init state stay in
            ' place.
            If value Is Nothing Then Exit Property
            _App = value
            _DatenLogs = Nothing
            _IsInit = False
            InitControl()
        End Set
    End Property

    Public ReadOnly Property Anzahl As Integer
        Get
            Return GridLogs.AnzahlZeilen
        End Get
    End Property

    Public Sub InitControl()
        If _App Is Nothing Then Exit Sub
        ' Grid setup runs only once per assigned application.
        If _IsInit = True Then Exit Sub

        With GridLogs
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .RegistryType = _RegistryType
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .ColumnCaptions_Set("AlterWert", "Alter Wert")
            .ColumnCaptions_Set("NeuerWert", "Neuer Wert")
            .ColumnCaptions_Set("LogText", "Log-Text")
            .ColumnCaptions_Set("Änderungsdatum", "Datum")
        End With
        For Each tmp As String In cMemoSpalten
            GridLogs.SpalteAlsMemo(tmp, True)
        Next

        _IsInit = True
    End Sub

    Public Sub Clear()
        ' Only empties the grid; GUID_Daten stays set, so RefreshData reloads the same record.
        GridLogs.DataSource = Nothing
    End Sub


    Public Sub RefreshData()
        If _App Is Nothing Then Exit Sub

        ' A blank key means no record is selected, and the grid keeps its current rows.
        If GUID_Daten.Trim = "" Then Exit Sub
        With GridLogs
            ' Data and sort changes sit between BeginUpdate and EndUpdate, so the grid redraws
            ' once.
            .BeginUpdate()

            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            .SetDataSource(DatenLog.GetLogsFromDataBase(GUID_Daten), False, True)

            .SortColumn("Änderungsdatum", True)
            .EndUpdate(True)
            .Refresh()
        End With
    End Sub


End Class
End Namespace
