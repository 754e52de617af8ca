' Exposes the state of the ringing control to its host as properties that mostly read through to
' the loaded observation set in _Beringungen. Edit permission is worked out in layers: CanEdit
' checks the database kind and user rights, and CanEditBeringung adds a check against item locks.
' Two setters drive reloads. Application clears _IsInit and calls Init. Ringnummer first stores
' pending changes, then replaces _Beringungen and refreshes the form and details. Grid helpers
' read the visible columns and selected records of GridGroupingControl, and the declared events
' let hosts react to button, ring, detail and selection changes.
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.Tables
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports ComponentFactory.Krypton.Toolkit
Imports Syncfusion.Pdf
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms
Imports Krypton.Navigator
Imports System.Windows.Forms
Imports NetTopologySuite.Geometries
Imports NORNERIO.MultiBaseCS.BaseClasses.clsMappingFunctions
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.Standard.GIS


Namespace BatBase
Partial Public Class ctlBatBase

    Inherits UserControl

#Region "Felder"
    ''' <summary>
    ''' Declared WithEvents so any Handles clauses for this column-selection form are connected
    ''' whenever the field is assigned.
    ''' </summary>
    Private WithEvents _ColSelection As NORNERIO.MultiBaseCS.UserControls.frmColumnSelection

#End Region
#Region "Events"
    ''' <summary>
    ''' Raised by the IsWriteProtected setter after the control has refreshed its own buttons, so
    ''' hosts can update theirs.
    ''' </summary>
    Public Event MustRefreshButtons()
    Public Event RingnummerChanged()
    Public Event IsShowDetailsChanged()
    Public Event SelectionChanged()

#End Region

#Region "Eigenschaften"
    Public ReadOnly Property IsKorrekturDataValid As Boolean
        Get
            Return _Beringungen.IsKorrekturDataValid
        End Get
    End Property


    Public ReadOnly Property CountErrors As Integer
        Get
            Return _Beringungen.CountErrors
        End Get
    End Property
    Public ReadOnly Property HasBeringung As Boolean
        Get
            Return _Beringungen.HasBeringung
        End Get
    End Property
    Public ReadOnly Property HasWiederfunde As Boolean
        Get
            Return _Beringungen.HasWiederfunde
        End Get
    End Property
    Public ReadOnly Property HasFlugstrecke As Boolean
        Get
            If _Beringungen Is Nothing Then Return False
            ' A flight path counts only if a geometry comes back with a positive length; a
            ' degenerate geometry of length 0 yields False.
            Dim RTemp1 As Geometry = _Beringungen.Flugstrecke(Nothing, Nothing, False)
            If RTemp1 Is Nothing Then Return False
            If Not RTemp1.Length > 0 Then Return False

            Return True

        End Get
    End Property

    Public ReadOnly Property IsFilterActive As Boolean
        Get
            Return FilterEigenschaften
        End Get
    End Property
    Public ReadOnly Property CanEdit As Boolean
        Get
            If _App Is Nothing Then Return False
            ' Access databases never permit editing, whatever rights the user holds.
            If _App.Database.DBMS = eDBMS.eAccess Then Return False
            ' set aside: eDBMS has no Karteileichen (no such database here): If _App.Database.DBMS = eDBMS.Karteileichen Then Return False 'Nur Karteileichen
            If Not Application.User.HasRights(eUserRights.eEdit, "", "", "") Then Return False

            ' Reached only with an application set, a database other than Access and edit rights
            ' granted.
            Return True
        End Get
    End Property

    Public ReadOnly Property CanEditBeringung As Boolean
        Get
            If Not CanEdit Then Return False
            ' A new, unsaved ringing skips the lock check; an existing one is editable only while
            ' its data GUID is not locked in NetObjects.
            If Beringung_IsNew Then Return True
            If Not _App Is Nothing Then If _App.NetObjects.LockItems.Item_Locked(Beringung_GUID_Daten) Then Return False

            Return True
        End Get
    End Property
    Public ReadOnly Property BatBaseKarten As clsBatBaseKarten
        Get
            ' Created once on first access, with the _App current at that moment.
            If _Karten Is Nothing Then
                _Karten = New clsBatBaseKarten
                _Karten.Application = _App
            End If

            Return _Karten
        End Get
    End Property
    Public ReadOnly Property BatBaseFunctions As clsBatBaseFunctions
        Get
            ' Same lazy pattern: built once, passing the _App current at first access.
            If _BatBaseFunctions Is Nothing Then _BatBaseFunctions = New clsBatBaseFunctions(_App)
            Return _BatBaseFunctions
        End Get
    End Property
    Public ReadOnly Property Beringung_GUID_Daten As String
        Get
            ' Returns an empty string when no observation set is loaded.
            If _Beringungen Is Nothing Then Return ""
            Return _Beringungen.Beringung_GUID_Daten
        End Get
    End Property
    Public ReadOnly Property NavigationInProgress As Boolean
        Get
            Return _NavigationInProgress
        End Get
    End Property
    Public ReadOnly Property LoadInProgress As Boolean
        Get
            Return _LoadInProgress
        End Get
    End Property
    Public ReadOnly Property Beringung_IsNew As Boolean
        Get
            Return _IsNewBeringung
        End Get
    End Property

    ''' <summary>
    ''' speichert schreibgeschützt Status
    ''' </summary>
    Public Property IsWriteProtected As Boolean
        Get
            Return _IsLocked
        End Get
        Set(Value As Boolean)
            ' Stores the flag, then refreshes this control's buttons, then notifies the host, in
            ' that order.
            _IsLocked = Value
            RefreshButtons()
            RaiseEvent MustRefreshButtons()
        End Set
    End Property
    ''' <summary>
    ''' Sind Details im Formular sichtbar
    ''' </summary>
    Public Property IsShowDetails As Boolean
        Get
            ' Read from the application settings rather than a field, so the setting persists
            ' through Store in the setter.
            Return Application.Optionen.AppSettings.IsShowBatBaseDetails
        End Get
        Set(Value As Boolean)
            'Hier Bearbeitungsstatus nicht verändern
            Application.Optionen.AppSettings.IsShowBatBaseDetails = Value
            ' Persisted immediately. Collapsing Panel2 then hides the detail area, and the details
            ' are redrawn afterwards.
            Application.Optionen.AppSettings.Store()
            SplitterMain.Panel2Collapsed = Not Value
            RefreshDetails(False)
            RaiseEvent IsShowDetailsChanged()
        End Set
    End Property
#Region "Filter"
    Public Property Filter_Ringnummer As String
        Get
            Return _Filter_Ringnummer
        End Get
        Set(Value As String)
            ' Trimmed on entry, so " A123 " is kept as "A123".
            _Filter_Ringnummer = value.Trim
        End Set
    End Property

    Public Property Filter_Ringnummer_Wildcards As Boolean
        Get
            Return _Filter_Ringnummer_Wildcards
        End Get
        Set(Value As Boolean)
            _Filter_Ringnummer_Wildcards = value
        End Set
    End Property
    Public ReadOnly Property Filter_Ringnummern As String
        Get
            Dim RListe As List(Of String)
            Dim RText As New Text.StringBuilder
            ' Filter_Count returns 0 when no observation set exists, so the list access below is
            ' skipped in that case.
            If Me.Filter_Count() = 0 Then Return ""
            RListe = _Beringungen.Ringnummern
            For Each RTemp1 As String In RListe
                ' Joins the ring numbers with "|". For example, A1, B2 and C3 give "A1|B2|C3".
                If RText.ToString = "" Then RText.Append(RTemp1) Else RText.Append("|" & RTemp1)
            Next
            Return RText.ToString
        End Get
    End Property

    Public ReadOnly Property Filter_Count(Optional ForceCount As Boolean = False) As Integer
        Get
            If _Beringungen Is Nothing Then Return 0
            ' ForceCount is passed straight through to the observation set's own counting.
            Return _Beringungen.CountInFilter(ForceCount)
        End Get
    End Property

#End Region
    Public Overloads Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(Value As clsApplication)
            ' A Nothing assignment is ignored and the previous application stays in place.
            If Value Is Nothing Then Exit Property
            _App = Value

            ' Clearing _IsInit before Init makes Init run in full for the new application.
            _IsInit = False
            Init()
        End Set
    End Property
    Public Property ArtDisplayModus() As eArtDisplayModus
        Get
            Return _ArtDisplayModus
        End Get
        Set(Value As eArtDisplayModus)
            ' Returns early when the value is unchanged. The setter triggers no refresh in either
            ' case.
            If _ArtDisplayModus = Value Then Exit Property
            _ArtDisplayModus = Value
        End Set
    End Property

    Public ReadOnly Property ColumnName(ColIndex As Integer) As String
        Get
            ' ColIndex counts only visible columns, not every column in the table descriptor.
            Return GridGroupingControl.TableDescriptor.VisibleColumns(ColIndex).Name
        End Get
    End Property


    ''' <summary>
    ''' Gibt die Anzahl der Literaturzitate aus Mapping aus
    ''' </summary>
    Public ReadOnly Property Literaturzitate As Integer
        Get
            If _Beringungen Is Nothing Then Return 0
            ' A blank or whitespace-only ring number yields 0 without querying the mapping.
            If _Beringungen.Ringnummer.Trim = "" Then Return 0
            Return _Beringungen.Mapping_Literatur_Items()
        End Get
    End Property

    Public Property Ringnummer As String
        Get
            If _Beringungen Is Nothing Then Return ""
            Return _Beringungen.Ringnummer()
        End Get
        Set(Value As String)
            ' Compares trimmed values, so setting " A1" while A1 is loaded changes nothing.
            If value.Trim = Ringnummer.Trim Then Exit Property
            If Not _Beringungen Is Nothing Then
                ' Pending edits are stored first; if storing fails, the switch is cancelled and
                ' the current ring stays loaded.
                If Not Beringung_Store(False) Then Exit Property
            End If
            _Beringungen = New clsBatBaseBeobachtungen(_App, value)
            ' A ring number with neither a ringing nor recoveries falls back to an empty
            ' observation set created without a ring number.
            If Not _Beringungen.HasBeringung And Not _Beringungen.HasWiederfunde Then _Beringungen = New clsBatBaseBeobachtungen(_App)
            RefreshForm(False)
            RefreshDetails(False)

        End Set
    End Property
    Public ReadOnly Property ColumnIndex(ByVal ColumnName As String) As Integer
        Get
            If _Beringungen Is Nothing Then Return -1
            If _Beringungen.Dataset Is Nothing Then Return -1

            For RCount As Integer = 0 To GridGroupingControl.TableDescriptor.VisibleColumns.Count - 1
                ' Matches the lower-cased visible column name against the DBMS field name mapped
                ' from the lower-cased input. Returns the first matching index, or -1 after the
                ' loop.
                If GridGroupingControl.TableDescriptor.VisibleColumns(RCount).Name.Trim.ToLower = _Beringungen.Dataset.GetDBMSFieldName(ColumnName.Trim.ToLower) Then Return RCount
            Next
            Return -1
        End Get
    End Property

    Public ReadOnly Property NumRows() As Integer
        Get
            If _Beringungen.Dataset Is Nothing Then Return 0
            ' Counts the rows of the dataset's first table, not the rows currently shown in the
            ' grid.
            Return _Beringungen.Dataset.Dataset.Tables(0).Rows.Count
        End Get
    End Property
    Public ReadOnly Property NumSelected() As Integer
        Get
            Return GridGroupingControl.Table.SelectedRecords.Count
        End Get
    End Property
    ''' <summary>
    ''' Gibt alle selektierten Inhalte eines Feldes mit | getrennt aus
    ''' </summary>
    Public ReadOnly Property SelectedValues(FieldName As String) As String
        Get
            If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return ""

            Dim RResults As New Text.StringBuilder
            For Each RTemp1 As Syncfusion.Grouping.SelectedRecord In GridGroupingControl.Table.SelectedRecords
                ' NZ turns a null field into "", and every value is followed by "|".
                RResults.Append(NZ(RTemp1.Record.GetData.Item(FieldName), "").ToString & "|")
            Next
            ' Drops the trailing separator. For example, values 5, null and 7 become "5||7".
            RResults.Remove(RResults.Length - 1, 1)
            Return RResults.ToString
        End Get
    End Property


    Public Function CellValue(ByVal RowIndex As Integer, ByVal ColIndex As Integer) As String
        GridGroupingControl.TableIndex2TableModelIndex(RowIndex, ColIndex)
        ' A null cell value is returned as an empty string.
        Return NZ(GridGroupingControl.TableModel(RowIndex, ColIndex).CellValue, "")
    End Function

#End Region
End Class
End Namespace
