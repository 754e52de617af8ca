' Holds the state and settings of a Windows Forms user control that shows and edits assessments
' for one location, one LRT id and one year. The location GUID is resolved lazily into a
' survey-area (UG) GUID and a sub-area (TF) GUID, and each of these is turned into a cached
' clsOrt. Together with the id and the year, the location GUID forms DataKey. Changing any of the
' three key setters first calls Store(False) if data was loaded, then clears _Last_DataKey.
' Display toggles are saved through the application's Registry helper under cRegistryName, and
' most members, including ContextMenu_Init, need Application to be set first.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Data.OleDb
Imports System.Windows.Forms

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses

Imports ComponentFactory.Krypton.Toolkit

Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class FFHLRT_Bewertungen
    Inherits System.Windows.Forms.UserControl

#Region " Context-Menues "

#End Region

#Region " Felder "
    '==========================================
    '--- UserControl interne Informationen
    Private Const cRegistryName As String = "UserControls.FFHLRT_Bewertungen"

    '==========================================
    '--- Allgemein / Basis-Objekte ---

    '==========================================
    '--- Datenfelder ---

    '==========================================
    ' Context-Menu-Ids

#End Region

#Region " Events "
#End Region

#Region " Properties "

#Region " 'Nicht für Anwender' "

    Private ReadOnly Property IDs_LRTArten As Dictionary(Of Integer, List(Of Integer))
        Get
            Return _IDs_LRTArten
        End Get
    End Property

    ''' <summary>
    ''' Built on first access from the current Application. The Application setter sets the field to
    ''' Nothing, so the next read rebuilds it for the new application object.
    ''' </summary>
    Private ReadOnly Property FFHKBSLRTItems As clsFFHKBSLRTItems
        Get
            If _FFHKBSLRTItems Is Nothing Then _FFHKBSLRTItems = New clsFFHKBSLRTItems(Application)
            Return _FFHKBSLRTItems
        End Get
    End Property

#End Region

#Region " 'Für Anwender' "

    ''' <summary>
    ''' Storing needs a resolvable survey area in addition to every condition of CanEdit. No survey
    ''' area means nothing can be stored, even for a user who may edit.
    ''' </summary>
    Public ReadOnly Property CanStore() As Boolean
        Get
            If Not Ort_UG Is Nothing Then Return CanEdit
            Return False
        End Get
    End Property

    ''' <summary>
    ''' True exactly when Ort_UG resolves, which requires a non-empty GUID_Ort_UG and therefore an
    ''' Application to look it up.
    ''' </summary>
    Public ReadOnly Property CanShowOtherData() As Boolean
        Get
            Dim Result As Boolean = False
            If Not Ort_UG Is Nothing Then
                Result = True
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The checks run in order. IsWriteProtected already returns True when _APP is Nothing, so the
    ''' two _App accesses after it are only reached once an application is set.
    ''' </summary>
    Public ReadOnly Property CanEdit() As Boolean
        Get
            If IsWriteProtected Then Return False
            If Not _App.CanEditFileDataBase Then Return False
            If Not _App.User.FFHMonitoring Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Returns "" when any part of the key is missing: year 0, id 0, a blank GUID, or a GUID equal
    ''' to the empty GUID. Example: GUID_Ort "ab-cd", ID_LRT 7 and Jahr J give the upper-cased key
    ''' "AB-CD-7-J".
    ''' </summary>
    Public ReadOnly Property DataKey() As String
        Get
            If Jahr = 0 Then Return ""
            If ID_LRT = 0 Then Return ""
            If GUID_Ort.Trim = "" Then Return ""
            If GUID_Equal(GUID_Ort, Guid.Empty.ToString) Then Return ""
            Return (GUID_Ort & "-" & ID_LRT & "-" & Jahr).Trim.ToUpper
        End Get
    End Property

    ''' <summary>
    ''' The cached object is kept while its GUID_Ort still matches GUID_Ort_UG and is replaced when
    ''' they differ. A change of GUID_Ort therefore leads to a fresh object, even though the
    ''' GUID_Ort setter does not clear _Ort_UG itself.
    ''' </summary>
    Public ReadOnly Property Ort_UG() As clsOrt
        Get
            If GUID_Ort_UG.Trim = "" Then Return Nothing
            If _Ort_UG Is Nothing Then
                _Ort_UG = New clsOrt(_App, GUID_Ort_UG, False)
            Else
                If Not GUID_Equal(_Ort_UG.GUID_Ort, GUID_Ort_UG) Then
                    _Ort_UG = New clsOrt(_App, GUID_Ort_UG, False)
                End If
            End If
            Return _Ort_UG
        End Get
    End Property

    ''' <summary>
    ''' Same caching rule as Ort_UG, applied to the sub-area GUID.
    ''' </summary>
    Public ReadOnly Property Ort_TF() As clsOrt
        Get
            If GUID_Ort_TF.Trim = "" Then Return Nothing
            If _Ort_TF Is Nothing Then
                _Ort_TF = New clsOrt(_App, GUID_Ort_TF, False)
            Else
                If Not GUID_Equal(_Ort_TF.GUID_Ort, GUID_Ort_TF) Then
                    _Ort_TF = New clsOrt(_App, GUID_Ort_TF, False)
                End If
            End If
            Return _Ort_TF
        End Get
    End Property

    ''' <summary>
    ''' Reuses the cached sub-area or survey-area object when the location is itself that area; the
    ''' sub-area is checked first. For any other location a new clsOrt is created on every read, and
    ''' that object is not cached.
    ''' </summary>
    Public ReadOnly Property Ort() As clsOrt
        Get
            If GUID_Ort.Trim = "" Then Return Nothing
            If GUID_Equal(GUID_Ort, GUID_Ort_TF) Then Return Ort_TF
            If GUID_Equal(GUID_Ort, GUID_Ort_UG) Then Return Ort_UG
            Return New clsOrt(_App, GUID_Ort, False)
        End Get
    End Property

    ''' <summary>
    ''' Looked up from _GUID_Ort on first read and kept until the GUID_Ort setter clears it. If the
    ''' lookup yields "", the lookup runs again on every read. The value is returned in the standard
    ''' GUID format.
    ''' </summary>
    Public ReadOnly Property GUID_Ort_UG() As String
        Get
            If _App Is Nothing Then Return ""
            If _GUID_Ort_UG = "" Then _GUID_Ort_UG = _App.NetObjects.Functions.GetGUID_Ort_UG(_App, _GUID_Ort)
            Return FormatGUID_Std(_GUID_Ort_UG)
        End Get
    End Property

    ''' <summary>
    ''' Same lazy lookup and caching as GUID_Ort_UG, using the sub-area lookup function.
    ''' </summary>
    Public ReadOnly Property GUID_Ort_TF() As String
        Get
            If _App Is Nothing Then Return ""
            If _GUID_Ort_TF = "" Then _GUID_Ort_TF = _App.NetObjects.Functions.GetGUID_Ort_TF(_App, _GUID_Ort)
            Return FormatGUID_Std(_GUID_Ort_TF)
        End Get
    End Property

    ''' <summary>
    ''' A Nothing value is ignored and leaves the current application in place. _IsInit is cleared
    ''' before InitControl runs. The cached items and area objects are cleared only after
    ''' InitControl, so anything InitControl cached in them is dropped too.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _APP
        End Get
        Set(ByVal Value As clsApplication)
            If Value Is Nothing Then Exit Property

            _IsInit = False

            _App = Value
            InitControl()

            _FFHKBSLRTItems = Nothing
            _Ort_UG = Nothing
            _Ort_TF = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Without an application this reports True; otherwise it reads the stored flag with "1" as
    ''' default. The setter does nothing when the value is unchanged. On a change it saves "1" or
    ''' "0", refreshes the buttons and raises BewertungenLoaded so that listeners reload.
    ''' </summary>
    Public Property IsShowOrtsdaten() As Boolean
        Get
            If _APP Is Nothing Then Return True
            Return _APP.NetObjects.Registry.Get34uFormSetting(_APP.Version.AppTitle, cRegistryName, "IsShowOrtsdaten", "1")
        End Get
        Set(ByVal Value As Boolean)
            If _APP Is Nothing Then Exit Property
            If Value = IsShowOrtsdaten Then Exit Property
            _APP.NetObjects.Registry.Save34uFormSetting(_APP.Version.AppTitle, cRegistryName, "IsShowOrtsdaten", CStr(IIf(Value, "1", "0")))

            RefreshButtons()

            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    ''' <summary>
    ''' Same persist, refresh and notify pattern as IsShowOrtsdaten, under its own setting name.
    ''' </summary>
    Public Property IsShowParameterInfos() As Boolean
        Get
            If _APP Is Nothing Then Return True
            Return _APP.NetObjects.Registry.Get34uFormSetting(_APP.Version.AppTitle, cRegistryName, "IsShowParameterInfos", "1")
        End Get
        Set(ByVal Value As Boolean)
            If _APP Is Nothing Then Exit Property
            If Value = IsShowParameterInfos Then Exit Property
            _APP.NetObjects.Registry.Save34uFormSetting(_APP.Version.AppTitle, cRegistryName, "IsShowParameterInfos", CStr(IIf(Value, "1", "0")))

            RefreshButtons()

            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    ''' <summary>
    ''' The getter combines the explicit flag with the data period of Jahr. When there is no survey
    ''' area, or the survey area is an FFH area, the control is protected unless that period is
    ''' enabled. A non-FFH survey area is never protected by the period. Setting False therefore
    ''' does not guarantee that the getter returns False.
    ''' </summary>
    Public Property IsWriteProtected() As Boolean
        Get
            If _APP Is Nothing Then Return True
            If _IsWriteProtected Then Return True
            If Ort_UG Is Nothing Then Return Not _App.NetObjects.Functions.IsFFHDataPeriodEnabled(_App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr), _App)
            If Ort_UG.IsFFHUG Then Return Not _App.NetObjects.Functions.IsFFHDataPeriodEnabled(_App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr), _App)
            Return False
        End Get
        Set(ByVal Value As Boolean)
            '--- writeprotected ---
            _IsWriteProtected = Value
            ' Cancelling before EndEdit discards a value still being typed in the current cell, so
            ' it is not committed into a grid that is now protected.
            If Me.DataGrid_Bewertungen.IsCurrentCellInEditMode Then Me.DataGrid_Bewertungen.CancelEdit()
            If Me.DataGrid_Gesamtbewertung.IsCurrentCellInEditMode Then Me.DataGrid_Gesamtbewertung.CancelEdit()
            Me.DataGrid_Bewertungen.EndEdit()
            Me.DataGrid_Gesamtbewertung.EndEdit()

            ' Buttons are refreshed before the event, so listeners that reload already see the new
            ' protection state.
            RefreshButtons()

            '--- Neue Daten laden ---
            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    ''' <summary>
    ''' Unlike the Ortsdaten and ParameterInfos toggles, a change here also calls Store(True) before
    ''' BewertungenLoaded is raised.
    ''' </summary>
    Public Property IsShowEmptyParameters() As Boolean
        Get
            If _APP Is Nothing Then Return True
            Return _APP.NetObjects.Registry.Get34uFormSetting(_APP.Version.AppTitle, cRegistryName, "IsShowEmptyParameters", "1")
        End Get
        Set(ByVal Value As Boolean)
            If _APP Is Nothing Then Exit Property
            If Value = IsShowEmptyParameters Then Exit Property
            _APP.NetObjects.Registry.Save34uFormSetting(_APP.Version.AppTitle, cRegistryName, "IsShowEmptyParameters", CStr(IIf(Value, "1", "0")))

            RefreshButtons()

            Me.Store(True)
            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as IsShowEmptyParameters: saves the flag, refreshes the buttons, calls
    ''' Store(True), then raises BewertungenLoaded.
    ''' </summary>
    Public Property IsShowZusatzinfos() As Boolean
        Get
            If _APP Is Nothing Then Return True
            Return _APP.NetObjects.Registry.Get34uFormSetting(_APP.Version.AppTitle, cRegistryName, "IsShowZusatzinfos", "1")
        End Get
        Set(ByVal Value As Boolean)
            If _APP Is Nothing Then Exit Property
            If Value = IsShowZusatzinfos Then Exit Property
            _APP.NetObjects.Registry.Save34uFormSetting(_APP.Version.AppTitle, cRegistryName, "IsShowZusatzinfos", CStr(IIf(Value, "1", "0")))

            RefreshButtons()

            Me.Store(True)
            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as IsShowOrtsdaten, with no Store call before the event.
    ''' </summary>
    Public Property IsShowGesamtbewertungen() As Boolean
        Get
            If _APP Is Nothing Then Return True
            Return _APP.NetObjects.Registry.Get34uFormSetting(_APP.Version.AppTitle, cRegistryName, "IsShowGesamtbewertungen", "1")
        End Get
        Set(ByVal Value As Boolean)
            If _APP Is Nothing Then Exit Property
            If Value = IsShowGesamtbewertungen Then Exit Property
            _APP.NetObjects.Registry.Save34uFormSetting(_APP.Version.AppTitle, cRegistryName, "IsShowGesamtbewertungen", CStr(IIf(Value, "1", "0")))

            RefreshButtons()

            RaiseEvent BewertungenLoaded()
        End Set
    End Property

    ''' <summary>
    ''' The setter silently ignores the value when CanEdit is False, so the stored observer stays
    ''' unchanged.
    ''' </summary>
    Public Property GUID_Beobachter() As String
        Get
            Return FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(ByVal Value As String)
            If CanEdit Then _GUID_Beobachter = Value
        End Set
    End Property

    ''' <summary>
    ''' Values are compared with GUID_Equal rather than as plain text. When data was loaded under
    ''' the old key, Store(False) writes it before the key changes. The UG and TF GUIDs are cleared
    ''' so that they are looked up again for the new location.
    ''' </summary>
    Public Property GUID_Ort() As String
        Get
            Return FormatGUID_Std(_GUID_Ort)
        End Get
        Set(ByVal Value As String)
            If GUID_Equal(Value, _GUID_Ort) Then Exit Property
            If Not _Last_DataKey.Trim = "" Then Store(False)

            _GUID_Ort = Value
            _GUID_Ort_TF = ""
            _GUID_Ort_UG = ""

            ' An empty _Last_DataKey marks that nothing is loaded for the new key. A later key
            ' change then skips Store until data has been loaded again.
            _Last_DataKey = ""

        End Set
    End Property

    ''' <summary>
    ''' Same store-then-switch rule as GUID_Ort, applied to the LRT id.
    ''' </summary>
    Public Property ID_LRT() As Integer
        Get
            Return _ID_LRT
        End Get
        Set(ByVal Value As Integer)
            If _ID_LRT = Value Then Exit Property
            If Not _Last_DataKey.Trim = "" Then Store(False)

            _ID_LRT = Value
            _Last_DataKey = ""

        End Set
    End Property

    ''' <summary>
    ''' With an application set, the incoming year is first mapped to the end year of its data
    ''' period. Two years in the same period then count as unchanged and trigger no Store. Without
    ''' an application the raw value is kept.
    ''' </summary>
    Public Property Jahr() As Integer
        Get
            Return _Jahr
        End Get
        Set(ByVal Value As Integer)
            If Not Application Is Nothing Then Value = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Value)
            If _Jahr = Value Then Exit Property
            If Not _Last_DataKey.Trim = "" Then Store(False)

            _Jahr = Value
            _Last_DataKey = ""

        End Set
    End Property

#End Region

#End Region

#Region " Context-Menus "

    ''' <summary>
    ''' Builds four context menus whose items all route through Menu_Clicked, each identified by its
    ''' cCMenu constant. Only the two list menus are attached to grids here; the map and edit menus
    ''' are just kept in their fields. The method needs _App for the item factory and the icons.
    ''' </summary>
    Private Sub ContextMenu_Init()

        ' Map
        _ContextMenu_Map = New ContextMenuStrip
        With _ContextMenu_Map
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' The map menu offers display of the survey area and of the sub-area.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Map, cCMenu_Map_UG.ToString, "Untersuchungsgebiet anzeigen", cCMenu_Map_UG, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Information_Blue_framed), "Untersuchungsgebiet anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Map, cCMenu_Map_TG.ToString, "Teilgebiet anzeigen", cCMenu_Map_TG, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Information_Blue_framed), "Teilgebiet anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' Edit
        _ContextMenu_Edit = New ContextMenuStrip
        With _ContextMenu_Edit
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' The edit menu offers editing of the survey area and of the sub-area.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Edit, cCMenu_Edit_UG.ToString, "Untersuchungsgebiet bearbeiten", cCMenu_Edit_UG, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Edit_Blue), "Untersuchungsgebiet bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Edit, cCMenu_Edit_TG.ToString, "Teilgebiet bearbeiten", cCMenu_Edit_TG, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Edit_Blue), "Teilgebiet bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' List
        _ContextMenu_List = New ContextMenuStrip
        With _ContextMenu_List
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' Bewertungen
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Edit_Arten.ToString, "Arten bearbeiten", cCMenu_List_Edit_Arten, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Pick_Apple), "Arten bearbeiten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Edit_Group.ToString, "Gruppenbeobachtung bearbeiten", cCMenu_List_Edit_Group, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Data_2), "Gruppenbeobachtung bearbeiten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Edit_Gutachterlich_Begruendung.ToString, "Begründung bearbeiten", cCMenu_List_Edit_Gutachterlich_Begruendung, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Book), "Begründung für gutachterliche Bewertung bearbeiten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Edit_Bemerkung.ToString, "Bemerkung bearbeiten", cCMenu_List_Edit_Bemerkung, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Sticky_Note_Yellow), "Bemerkung bearbeiten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        ' Parameter
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Show_ParameterInfos.ToString, "Merkmalsinformationen anzeigen", cCMenu_List_Show_ParameterInfos, Nothing, "Merkmalsinformationen anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Show_ParameterBewertungsInfo.ToString, "Bewertungsinformationen anzeigen", cCMenu_List_Show_ParameterBewertungsInfo, Nothing, "Bewertungsinformationen anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        ' Shows the change log for the selected characteristic.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Show_Logs.ToString, "Änderungsprotokoll für das Merkmal anzeigen", cCMenu_List_Show_Logs, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Paper), "Änderungsprotokoll für das Merkmal anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        ' Löschen
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Delete_Bewertung.ToString, "Daten zum Merkmal löschen", cCMenu_List_Delete_Bewertung, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Delete_Red), "Daten zum Merkmal löschen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        ' The assessment grid shows the list menu on right-click.
        DataGrid_Bewertungen.ContextMenuStrip = _ContextMenu_List

        ' List Gesamtbewertung
        _ContextMenu_List_Gesamtbewertung = New ContextMenuStrip
        With _ContextMenu_List_Gesamtbewertung
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' The overall-assessment grid has a single item, for editing the expert-rating
        ' justification.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List_Gesamtbewertung, cCMenu_List_Gesamtbewertung_Edit_Gutachterlich_Begruendung.ToString, "Begründung bearbeiten", cCMenu_List_Gesamtbewertung_Edit_Gutachterlich_Begruendung, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Book), "Begründung für gutachterliche Bewertung bearbeiten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        DataGrid_Gesamtbewertung.ContextMenuStrip = _ContextMenu_List_Gesamtbewertung

    End Sub

#End Region

End Class
