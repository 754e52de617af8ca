' Exposes the state of the bat ringing control through properties, most of which pass through to
' the observation set held in _Beringungen and fall back to False, 0, "" or -1 while none is
' loaded. Setting Application stores the runtime and reruns Init. Setting Ringnummer first saves
' pending changes, then loads a new observation set and refreshes the form and the details area.
' Edit permissions combine the database type, user rights, write protection and item locks. Grid
' queries read column names, selections and cell values from GridGroupingControl, while the map
' and function helpers are built on first access and dropped by the reset methods.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.Assistents.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.Mapping
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraVerticalGrid
Imports NetTopologySuite.Geometries

Namespace BatBase.DevEx
    Partial Public Class ctlBatBase
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

        ''' <summary>
        ''' Declared WithEvents so that Handles clauses can subscribe to the popup menu and to the
        ''' column selection form.
        ''' </summary>
        Private WithEvents _ContextMenu_Beringung As DXPopupMenu
        Private WithEvents _ColSelection As NORNERIO.MultiBaseCS.UserControls.DevEx.frmColumnSelection

#Region "Events"

#End Region

#Region "Properties: Boolean"

        Private ReadOnly Property HatDatum As Boolean
            Get
                ' True only when the date editor holds a value that is not Date.MinValue, so an
                ' empty or cleared editor counts as having no date.
                Return (Not txtBeringungsdatum.EditValue Is Nothing) AndAlso (txtBeringungsdatum.DateTime <> Date.MinValue)
#Disable Warning BC42105 ' Die Funktion gibt für nicht alle Codepfade einen Wert zurück.
            End Get
#Enable Warning BC42105 ' Die Funktion gibt für nicht alle Codepfade einen Wert zurück.
        End Property

        ''' <summary>
        ''' Gives the filter box's value as text, returning "" for a missing box or a null value, so
        ''' callers can compare strings without checking for Nothing.
        ''' </summary>
        Private Shared Function Wert(Feld As FilterTextBox) As String
            If Feld Is Nothing Then Return ""
            Return If(Feld.Value?.ToString(), "")
#Disable Warning BC42105 ' Die Funktion gibt für nicht alle Codepfade einen Wert zurück.
        End Function
#Enable Warning BC42105 ' Die Funktion gibt für nicht alle Codepfade einen Wert zurück.
#End Region

#Region "Properties: Boolean (Read Only)"

        Public ReadOnly Property IsKorrekturDataValid As Boolean
            Get
                ' With no observation set loaded, the correction data counts as invalid.
                If _Beringungen Is Nothing Then Return False
                Return _Beringungen.IsKorrekturDataValid
            End Get
        End Property

        Public ReadOnly Property CountErrors As Integer
            Get
                If _Beringungen Is Nothing Then Return 0
                Return _Beringungen.CountErrors
            End Get
        End Property

        Public ReadOnly Property HasBeringung As Boolean
            Get
                If _Beringungen Is Nothing Then Return False
                Return _Beringungen.HasBeringung
            End Get
        End Property

        Public ReadOnly Property HasWiederfunde As Boolean
            Get
                If _Beringungen Is Nothing Then Return False
                Return _Beringungen.HasWiederfunde
            End Get
        End Property

        ''' <summary>
        ''' A flight route counts only when a geometry exists and its length is positive, so a
        ''' single point or a zero-length line yields False.
        ''' </summary>
        Public ReadOnly Property HasFlugstrecke As Boolean
            Get
                If _Beringungen Is Nothing Then Return False
                Dim Flugstrecke As Geometry = _Beringungen.Flugstrecke
                If Flugstrecke Is Nothing Then Return False
                If Flugstrecke.Length > 0.0 Then Return True
                Return False
            End Get
        End Property

        Public ReadOnly Property IsFilterActive() As Boolean
            Get
                Return FilterEigenschaften
            End Get
        End Property

        ''' <summary>
        ''' Checks run in order and the first failure returns False: JET and Access databases, users
        ''' without write rights, and write-protected data. Write protection is ignored for a new
        ''' record, so a new ringing stays editable even while IsWriteProtected is set.
        ''' </summary>
        Public ReadOnly Property CanEdit As Boolean
            Get
                If _App Is Nothing Then Return False
                If _App.Database.DBMS = Standard.BaseClasses.Enums.eDBMS.JET Then Return False
                If _App.Database.DBMS = Standard.BaseClasses.Enums.eDBMS.Access Then Return False
                If Not Application.User.HasRights(BaseClasses.clsEnums.eUserRights.Schreiben) Then Return False
                If IsWriteProtected AndAlso Not Beringung_IsNew Then Return False
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Adds a lock check on top of CanEdit. New records skip the lock lookup, while existing
        ''' records are refused while the lock list reports their data GUID as locked.
        ''' </summary>
        Public ReadOnly Property CanEditBeringung As Boolean
            Get
                If Not CanEdit Then Return False
                If Beringung_IsNew Then Return True
                If Not _App Is Nothing Then
                    If _App.NetObjects.LockItems.Item_Locked(Beringung_GUID_Daten) Then Return False
                End If
                Return True
            End Get
        End Property

#End Region

#Region "Properties: Config / Definition (Add-In)"

#End Region

#Region "Properties: Dokument"

        ''' <summary>
        ''' Created on first access and bound to the runtime current at that moment.
        ''' ResetBatBaseKarten discards it, so the next access builds a fresh instance.
        ''' </summary>
        Public ReadOnly Property BatBaseKarten As clsBatBaseKarten
            Get
                If _Karten Is Nothing Then
                    _Karten = New clsBatBaseKarten()
                    _Karten.Application = _App
                End If
                Return _Karten
            End Get
        End Property

        ''' <summary>
        ''' Built on first access with the current runtime passed to its constructor.
        ''' ResetRingNummernFunctions clears it so the next access creates it again.
        ''' </summary>
        Public ReadOnly Property BatBaseFunctions As clsBatBaseFunctions
            Get
                If _BatBaseFunctions Is Nothing Then _BatBaseFunctions = New clsBatBaseFunctions(_App)
                Return _BatBaseFunctions
            End Get
        End Property

        ''' <summary>
        ''' Returns "" while nothing is loaded. CanEditBeringung uses this value as the lock key.
        ''' </summary>
        Public ReadOnly Property Beringung_GUID_Daten As String
            Get
                If _Beringungen Is Nothing Then Return ""
                Return _Beringungen.Beringung_GUID_Daten
            End Get
        End Property

#End Region

#Region "Properties: Boolean (intern)"

        Public ReadOnly Property NavigationInProgress() As Boolean
            Get
                Return _NavigationInProgress
            End Get
        End Property

        Public ReadOnly Property LoadInProgress() As Boolean
            Get
                Return _LoadInProgress
            End Get
        End Property

#End Region

#Region "Properties: Boolean (intern) - IsNew"

        ''' <summary>
        ''' CanEdit and CanEditBeringung relax write protection and lock checks when this is True.
        ''' </summary>
        Public ReadOnly Property Beringung_IsNew As Boolean
            Get
                Return _IsNewBeringung
            End Get
        End Property

#End Region

#Region "Properties: Boolean (options)"
        ''' <summary>
        ''' Backed by _IsLocked. The setter refreshes this control's buttons and then raises
        ''' MustRefreshButtons so that hosts can update their own controls.
        ''' </summary>
        Public Property IsWriteProtected As Boolean
            Get
                Return _IsLocked
            End Get
            Set(value As Boolean)
                _IsLocked = value
                RefreshButtons()

                RaiseEvent MustRefreshButtons()
            End Set
        End Property

        ''' <summary>
        ''' Kept in the application settings rather than in a field. The setter saves the settings
        ''' at once, collapses the main splitter when the value is False, refreshes the details and
        ''' raises IsShowDetailsChanged.
        ''' </summary>
        Public Property IsShowDetails As Boolean
            Get
                Return Application.Optionen.AppSettings.IsShowBatBaseDetails()
            End Get
            Set(value As Boolean)
                Application.Optionen.AppSettings.IsShowBatBaseDetails = value
                Application.Optionen.AppSettings.Store()
                SplitterMain.Collapsed = (Not value)
                RefreshDetails(False)

                RaiseEvent IsShowDetailsChanged()
            End Set
        End Property

#End Region

#Region "Properties: Boolean (CtlBatBaseDetails)"

        ''' <summary>
        ''' This property and the three after it pass straight through to the details control and
        ''' keep no state here.
        ''' </summary>
        Public Property Detailbereich_IsShowFilter As Boolean
            Get
                Return CtlBatBaseDetails.IsShowFilter
            End Get
            Set(value As Boolean)
                CtlBatBaseDetails.IsShowFilter = value
            End Set
        End Property

        Public Property Detailbereich_IsShowDetails As Boolean
            Get
                Return CtlBatBaseDetails.IsShowDetails
            End Get
            Set(value As Boolean)
                CtlBatBaseDetails.IsShowDetails = value
            End Set
        End Property

        Public Property Detailbereich_IsShowErrors As Boolean
            Get
                Return CtlBatBaseDetails.IsShowErrors
            End Get
            Set(value As Boolean)
                CtlBatBaseDetails.IsShowErrors = value
            End Set
        End Property

        Public Property Detailbereich_IsShowMap As Boolean
            Get
                Return CtlBatBaseDetails.IsShowMap
            End Get
            Set(value As Boolean)
                CtlBatBaseDetails.IsShowMap = value
            End Set
        End Property

#End Region

#Region "Properties: Filter"

        Public Property Filter_Ringnummer As String
            Get
                Return _Filter_Ringnummer
            End Get
            Set(value As String)
                ' Stored trimmed, so "  A123 " is kept as "A123".
                _Filter_Ringnummer = value.Trim()
            End Set
        End Property

        Public Property Filter_Ringnummer_Wildcards As Boolean

        ''' <summary>
        ''' Joins the ring numbers of the loaded observations with "|", so A1, B2 and C3 give
        ''' "A1|B2|C3". Returns "" when the filter count is zero, which also covers having no
        ''' observation set.
        ''' </summary>
        Public ReadOnly Property Filter_Ringnummern As String
            Get
                If Filter_Count() = 0 Then Return ""
                Dim RNs As List(Of String) = _Beringungen.Ringnummern
                Dim SB As Text.StringBuilder = New Text.StringBuilder()
                For Each RN As String In RNs
                    If SB.ToString() = "" Then
                        SB.Append(RN)
                    Else
                        SB.Append("|" + RN)
                    End If
                Next
                Return SB.ToString()
            End Get
        End Property
        ''' <summary>
        ''' ForceCount is passed through unchanged to CountInFilter.
        ''' </summary>
        Public ReadOnly Property Filter_Count(Optional ForceCount As Boolean = False) As Integer
            Get
                If _Beringungen Is Nothing Then Return 0
                Return _Beringungen.CountInFilter(ForceCount)
            End Get
        End Property

#End Region

#Region "Properties: Enums"

        ''' <summary>
        ''' The setter only assigns on a change and redraws nothing itself. ToggleArt reloads the
        ''' species combo after changing the mode.
        ''' </summary>
        Public Property ArtDisplayModus() As BaseClasses.clsEnums.eArtDisplayModus
            Get
                Return _ArtDisplayModus
            End Get
            Set(ByVal Modus As BaseClasses.clsEnums.eArtDisplayModus)
                If _ArtDisplayModus <> Modus Then
                    _ArtDisplayModus = Modus
                End If
            End Set
        End Property

#End Region

#Region "Properties: Integer"

        Public ReadOnly Property ColumnName(ByVal ColIndex As Integer) As String
            Get
                ' ColIndex is a position in the grid's list of column names.
                Return GridGroupingControl.SpaltenNamen.Item(ColIndex)
            End Get
        End Property

        Public ReadOnly Property Literaturzitate As Integer
            Get
                ' A literature count is returned only when a ring number is loaded. A blank or
                ' whitespace-only ring number gives 0.
                If _Beringungen Is Nothing Then Return 0
                If _Beringungen.Ringnummer.Trim() = "" Then Return 0
                Return _Beringungen.Mapping_Literatur_Items
            End Get
        End Property

#End Region

#Region "Properties: Object (Special Applications)"

        ''' <summary>
        ''' Diese Eigenschaft setzt die Laufzeitumgebung, die für das Dokument erforderlich sind
        ''' </summary>
        Public Property Application As clsApplication
            Get
                Return _App
            End Get
            Set(value As clsApplication)
                ' Nothing is ignored and the previous runtime is kept. Otherwise _IsInit is
                ' cleared before Init so that initialisation runs again for the new runtime.
                If value Is Nothing Then Exit Property
                _App = value
                _IsInit = False
                Init()
            End Set
        End Property

#End Region

#Region "Properties: String"

        Public Property Ringnummer As String
            Get
                If _Beringungen Is Nothing Then Return ""
                Return _Beringungen.Ringnummer
            End Get
            Set(value As String)
                ' The comparison is trimmed, so setting " A1" while "A1" is loaded changes
                ' nothing.
                If value.Trim() <> Ringnummer.Trim() Then
                    If Not _Beringungen Is Nothing Then
                        ' Pending changes to the current record are stored first. If storing
                        ' fails, the switch is abandoned and the current record stays loaded.
                        If Not Beringung_Store(False) Then Exit Property
                    End If
                    _Beringungen = New clsBatBaseBeobachtungen(_App, value)
                    ' If the number has neither a ringing nor any recoveries, the result is
                    ' replaced by an empty observation set built without a ring number.
                    If Not _Beringungen.HasBeringung And Not _Beringungen.HasWiederfunde Then
                        _Beringungen = New clsBatBaseBeobachtungen(_App)
                    End If
                    RefreshForm(False)
                    RefreshDetails(False)
                End If
            End Set
        End Property

        Public ReadOnly Property ColumnIndex(ByVal ColumnName As String) As Integer
            Get
                If _Beringungen Is Nothing Then Return -1
                If _Beringungen.Dataset Is Nothing Then Return -1
                For I As Integer = 0 To GridGroupingControl.SpaltenNamen.Count - 1
                    ' Each grid column name is trimmed and lowercased, then compared with the DBMS
                    ' field name that the dataset maps the requested name to. Returns the first
                    ' matching position, or -1 when nothing matches or no data is loaded.
                    If GridGroupingControl.SpaltenNamen.Item(I).Trim().ToLower() = _Beringungen.Dataset.GetDBMSFieldName(ColumnName.Trim().ToLower()) Then Return I
                Next
                Return -1
            End Get
        End Property

        Public ReadOnly Property NumRows As Integer
            Get
                If _Beringungen Is Nothing Then Return 0
                If _Beringungen.Dataset Is Nothing Then Return 0
                ' Counts the rows of the first table in the underlying DataSet, regardless of the
                ' grid's filtering or selection.
                Return _Beringungen.Dataset.Dataset.Tables(0).Rows.Count
            End Get
        End Property
#End Region
#Region "Properties: Object"


        Public ReadOnly Property NumSelected As Integer
            Get
                Return GridGroupingControl.AnzahlAusgewaehlt
            End Get
        End Property

        Public ReadOnly Property SelectedValues(ByVal FieldName As String) As String
            Get
                ' Returns "" when no rows are selected. Otherwise the given field is read from
                ' each selected row, with "" as the NZ fallback, and the values are joined with
                ' "|", so rows holding 4, 7 and 9 give "4|7|9".
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Return ""
                Dim ErgebnisListe As List(Of String) = New List(Of String)

                For Each dv As DataRowView In GridGroupingControl.AusgewaehlteZeilen()
                    ErgebnisListe.Add(NZ(dv.Item(FieldName), "").ToString())
                Next

                Return String.Join("|", ErgebnisListe)
            End Get
        End Property

#End Region

#Region "Functions: Get-Properties (String)"

        Public Function CellValue(ByVal RowIndex As Integer, ByVal ColIndex As Integer) As String
            ' Returns the grid cell's value with "" as the NZ fallback.
            Return NZ(GridGroupingControl.CellValue(RowIndex, ColIndex), "")
        End Function

#End Region

#Region "Functions: Miscellaneous"

        Public Sub ToggleArt()
            ' Switches between German and scientific names. Any other mode is left unchanged, but
            ' the combo is still reloaded.
            Select Case ArtDisplayModus
                Case BaseClasses.clsEnums.eArtDisplayModus.Deutsch
                    ArtDisplayModus = BaseClasses.clsEnums.eArtDisplayModus.Wissenschaftlich
                Case BaseClasses.clsEnums.eArtDisplayModus.Wissenschaftlich
                    ArtDisplayModus = BaseClasses.clsEnums.eArtDisplayModus.Deutsch
            End Select
            ' Clearing DataTable before CheckCombo discards the list built for the previous
            ' display mode.
            txtArt.DataTable = Nothing
            CheckCombo(txtArt)
        End Sub


        Public Sub ResetRingNummernFunctions()
            _BatBaseFunctions = Nothing
        End Sub

        Public Sub ResetBatBaseKarten()
            _Karten = Nothing
        End Sub
        Public Sub ClearFilterBarFilters()
            GridGroupingControl.ClearFilterBarValues()
        End Sub
        Public Sub SetColumnWidthsResizeToFit()
            ' The resize is capped by the maximum column width set in the view settings.
            GridGroupingControl.SetColumnWidthsResizeToFit(Application.Optionen.ViewSettings.MaxColumnWidthResizeToFit, True)
        End Sub

#End Region

    End Class
End Namespace
