' Provides a cascading selector in which the user picks a habitat type (txtLRT), then a reporting
' period (txtJahr), then a study area (txtUG), and optionally a subarea (txtTG, mirrored in
' ListBox) and an editor (txtBearbeiter). Each choice narrows the next one. The period list counts
' ratings for the chosen type, the area list is loaded with a WHERE clause built from the period
' flag, the type and an optional Bundesland filter, and subareas are read as children of the
' chosen area. The ValueChanged handlers cascade through CheckCombo, RefreshTeilgebiete and
' RefreshEnabled and then raise SelectionChanged. Application must be set first because it runs
' the one-time InitControl. Two filter flags are kept in the registry and toggled from context
' menus on the group box header buttons.
Imports System.Text
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.Utils.Menu
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.MultiBaseCS.UserControls.DevEx.clsGlobalFunctionsUserControlsDevEx
Imports DevExpress.XtraEditors
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NetTopologySuite
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports System.ComponentModel

Namespace DevEx
''' <summary>
''' Control, zur Auswahl von FFH-Monitoring Bewertungsgebieten
''' </summary>
Public Class FFHLRT_Selector
    Inherits ctlBase

    ''' <summary>
    ''' Registry section under which both filter flags (FilterBerichtszeitraum,
    ''' FilterOrteBundesland) are stored per application title.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.FFHLRT_Selector"

    ''' <summary>
    ''' Raised after any change that can alter the LRT/year/area/subarea combination; some paths
    ''' raise it only when SelectionValid is true.
    ''' </summary>
    Public Event SelectionChanged()
    ''' <summary>
    ''' Raised only from the context menu, after the area, the user right and CanEditOrt checks have
    ''' passed; the host is expected to create the subarea.
    ''' </summary>
    Public Event AddTeilgebiet()
    Public Event BearbeiterChanged()

    ''' <summary>
    ''' Every combo and query goes through this; most members exit early or return defaults while it
    ''' is Nothing.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Cache for Ort_UG, rebuilt whenever the selected area GUID differs from the one it was loaded
    ''' for.
    ''' </summary>
    Private _Ort_UG As clsOrt = Nothing
    ''' <summary>
    ''' Set at the end of InitControl so setting Application again does not add event handlers or
    ''' menus a second time.
    ''' </summary>
    Private _IsInit As Boolean = False
    ''' <summary>
    ''' True while RefreshTeilgebiete refills ListBox, so ListBox_DoubleClick (also wired to
    ''' SelectedIndexChanged) ignores the index changes caused by filling.
    ''' </summary>
    Private _ListeWirdGefuellt As Boolean = False
    ''' <summary>
    ''' Flag, ob im Control Werte geändert werden dürfen
    ''' </summary>
    Private _CanEdit As Boolean = False ' Durch Propertiy steuerbar

#Region "Properties"

    ''' <summary>
    ''' Helper for the subarea group menu; _ContextMenu holds the popup it creates.
    ''' </summary>
    Private ReadOnly _MenuHelfer As New clsContextMenu()
    Private _ContextMenu As DXPopupMenu = Nothing
    ''' <summary>
    ''' Helper for the selection group menu (reload and both filters); SetMenuCheck looks its check
    ''' items up by command id.
    ''' </summary>
    Private ReadOnly _MenuHelferLRT As New clsContextMenu()
    Private _ContextMenuLRT As DXPopupMenu = Nothing

    ''' <summary>
    ''' Header buttons created once in CreateHeaderButtons; HeaderButton_Click tells them apart by
    ''' reference.
    ''' </summary>
    Private _cmdMenu As GroupBoxButton = Nothing
    Private _cmdMenuLRT As GroupBoxButton = Nothing
    ''' <summary>
    ''' Command ids stored as menu item tags and dispatched in Menu_Clicked; they must stay distinct
    ''' across both menus.
    ''' </summary>
    Private Const cMenu_AddTeilgebiet As Integer = 200004
    Private Const cMenu_ReloadList As Integer = 200005
    Private Const cMenu_FilterOrteBundesland As Integer = 200006
    Private Const cMenu_FilterBerichtszeitraum As Integer = 200007

    ''' <summary>
    ''' True when a following area exists in the loaded area list, i.e. GUID_Ort_Next is not empty.
    ''' </summary>
    Public ReadOnly Property CanNavigatePrev As Boolean
        Get
            Dim sGUIDOrt As String = ""

            sGUIDOrt = GUID_Ort_Prev

            If GUID_Empty(sGUIDOrt) = True Then Return False
            Return True

        End Get
    End Property

    ''' <summary>
    ''' True when a preceding area exists in the loaded area list, i.e. GUID_Ort_Prev is not empty.
    ''' </summary>
    Public ReadOnly Property CanNavigateNext As Boolean
        Get
            Dim sGUIDOrt As String = ""

            sGUIDOrt = GUID_Ort_Next

            If GUID_Empty(sGUIDOrt) = True Then Return False
            Return True

        End Get
    End Property

    Public ReadOnly Property GUID_Ort_Next As String
        Get
            Dim sGUIDOrtSelected As String = ""
            Dim sGUIDOrtNext As String = ""

            ' Raw combo value, compared against each row's GUID_Ort with GUID_Equal so formatting
            ' differences do not matter.
            sGUIDOrtSelected = NZ(txtUG.Value, "")

            If txtUG.DataTable Is Nothing Then Return ""
            If txtUG.DataTable.Rows.Count = 0 Then Return ""

            ' Walks backwards, keeping the last GUID seen before reaching the selection, which is
            ' the row right after it. For rows A,B,C with B selected: i=2 stores C, i=1 matches B
            ' and exits, so C is returned. With C selected the loop exits at once and "" is
            ' returned; if nothing matches, the walk reaches row 0 and A is returned.
            For i As Integer = txtUG.DataTable.Rows.Count - 1 To 0 Step -1

                If GUID_Equal(sGUIDOrtSelected, NZ(txtUG.DataTable.Rows(i)("GUID_Ort"), "").ToString) Then Exit For

                sGUIDOrtNext = NZ(txtUG.DataTable.Rows(i)("GUID_Ort"), "").ToString

            Next

            If GUID_Empty(sGUIDOrtNext) Then Return ""

            Return sGUIDOrtNext

        End Get
    End Property

    Public ReadOnly Property GUID_Ort_Prev As String
        Get
            ' Mirror of GUID_Ort_Next: walks forwards and returns the row just before the
            ' selection, "" when the first row is selected, or the last row when nothing matches.
            Dim sGUIDOrtSelected As String = ""
            Dim sGUIDOrtNext As String = ""

            sGUIDOrtSelected = NZ(txtUG.Value, "")

            If txtUG.DataTable Is Nothing Then Return ""
            If txtUG.DataTable.Rows.Count = 0 Then Return ""

            For i As Integer = 0 To txtUG.DataTable.Rows.Count - 1

                If GUID_Equal(sGUIDOrtSelected, NZ(txtUG.DataTable.Rows(i)("GUID_Ort"), "").ToString) Then Exit For

                sGUIDOrtNext = NZ(txtUG.DataTable.Rows(i)("GUID_Ort"), "").ToString

            Next

            If GUID_Empty(sGUIDOrtNext) Then Return ""

            Return sGUIDOrtNext

        End Get
    End Property


    ''' <summary>
    ''' Filter, um Berichtszeitraum zu filtern
    ''' </summary>
    Public Property FilterBerichtszeitraum As Boolean
        Get
            If _App Is Nothing Then Return False
            ' The stored "0"/"1" string is converted by VB's string-to-Boolean conversion, which
            ' accepts numeric text; the default "0" gives False.
            Return CType(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterBerichtszeitraum", CStr(0)), Boolean)
        End Get
        Set

            If _App Is Nothing Then Exit Property
            ' Persist first so RefreshCombos_Jahre, which reads this property, already sees the
            ' new value.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterBerichtszeitraum", IIf(Value, "1", "0"))

            RefreshCombos_Jahre()

            ' Jahr is 0 when the previously chosen period is not in the rebuilt list; the area
            ' list depends on the period, so it is reset as well.
            If Me.Jahr = 0 Then
                RefreshCombos_Orte()
            End If

            RaiseEvent SelectionChanged()

        End Set
    End Property

    ''' <summary>
    ''' Filter, um Ortsliste nach Bundesland zu filtern
    ''' </summary>
    Public Property FilterOrteBundesland As Boolean
        Get
            If _App Is Nothing Then Return False
            ' Read on every WhereClause_UG build, so toggling it changes the next area list load.
            Return CType(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterOrteBundesland", CStr(0)), Boolean)
        End Get
        Set

            If _App Is Nothing Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterOrteBundesland", IIf(Value, "1", "0"))

            ' The area list must be reloaded because this flag adds the Bundesland condition to
            ' WhereClause_UG.
            RefreshCombos_Orte()

            RaiseEvent SelectionChanged()

        End Set
    End Property

    ''' <summary>
    ''' Only affects whether txtBearbeiter can be edited (see RefreshEnabled); the other combos
    ''' follow the selection cascade alone.
    ''' </summary>
    Public Property CanEdit As Boolean
        Get
            Return _CanEdit
        End Get
        Set(value As Boolean)
            _CanEdit = value
            RefreshEnabled()
        End Set
    End Property

    Private ReadOnly Property WhereClause_Empty() As String
        Get
            ' Fallback clause comparing GUID_Ort with a fixed GUID formatted for the current
            ' connection; used when no period is chosen or a clause cannot be built.
            Return "GUID_Ort=" & FormatGUID("{11111111-1111-1111-1111-111111111111}", _App.Database.OLEDBConnection, ",", False)
        End Get
    End Property

    Private ReadOnly Property WhereClause_TG() As String
        Get

            ' Builds the filter for subareas of the chosen area, for example period 5 and area
            ' "{ABC}" gives "Flag_FFHZeitraum_5 = 1 AND GUID_Parent='ABC' ".
            Dim sb As New StringBuilder

            Try
                If Me.Jahr = 0 Then
                    Return WhereClause_Empty
                End If

                ' Only period numbers 3 to 7 add a flag condition; any other number leaves only
                ' the GUID_Parent condition.
                Select Case _App.NetObjects.Functions.GetFFHDataPeriodNumber(Me.Jahr)
                    Case 3
                        sb.Append("Flag_FFHZeitraum_3 = 1")
                    Case 4
                        sb.Append("Flag_FFHZeitraum_4 = 1")
                    Case 5
                        sb.Append("Flag_FFHZeitraum_5 = 1")
                    Case 6
                        sb.Append("Flag_FFHZeitraum_6 = 1")
                    Case 7
                        sb.Append("Flag_FFHZeitraum_7 = 1")
                End Select

                If sb.ToString.Trim <> "" Then sb.Append(" AND ")
                ' The GUID is stripped of braces and quoted here, so no DBMS-specific brace
                ' replacement is needed for this part.
                sb.Append("GUID_Parent='" & Me.GUID_Ort_UG.Replace("{", "").Replace("}", "").Trim & "' ")

                Return sb.ToString

            Catch ex As Exception
                ' Any failure (for example a missing _App) yields the fallback clause instead of
                ' throwing into the UI.
                Return WhereClause_Empty
            End Try

        End Get
    End Property

    Private ReadOnly Property WhereClause_UG() As String
        Get

            ' Builds the area filter, for example "Flag_FFHZeitraum_6=1 AND (ID_LRT_FFH_BfN=9110
            ' OR ID_LRT_FFH_BfN=-9999)", plus a Bundesland LIKE condition when that filter is on.
            Dim sb As New StringBuilder
            Dim sBundeslandCode As String = ""

            Try
                If Me.Jahr = 0 Then
                    Return WhereClause_Empty
                End If

                Select Case _App.NetObjects.Functions.GetFFHDataPeriodNumber(Me.Jahr)
                    Case 3
                        sb.Append("Flag_FFHZeitraum_3=1")
                    Case 4
                        sb.Append("Flag_FFHZeitraum_4=1")
                    Case 5
                        sb.Append("Flag_FFHZeitraum_5=1")
                    Case 6
                        sb.Append("Flag_FFHZeitraum_6=1")
                    Case 7
                        sb.Append("Flag_FFHZeitraum_7=1")
                End Select

                If sb.ToString.Trim <> "" Then sb.Append(" AND ")
                ' Rows with ID_LRT_FFH_BfN -9999 are kept for every habitat type.
                sb.Append("(ID_LRT_FFH_BfN=" & Me.ID_LRT & " OR ID_LRT_FFH_BfN=-9999)")

                'SQL zum Filtern auf das Bundesland
                If Me.FilterOrteBundesland = True Then
                    If sb.ToString.Trim <> "" Then sb.Append(" AND ")
                    ' The Bundesland comes from _App.System.Bundesland, which CheckBundesland
                    ' updates from the chosen area, so the filter follows the last selected area.
                    sBundeslandCode = _App.NetObjects.Functions.GetFFHBundeslandCode(_App.System.Bundesland)
                    sb.Append("ID_Ort_FFH_BfN LIKE '%-" & sBundeslandCode & "-%'")
                End If

                Return sb.ToString

            Catch ex As Exception
                Return WhereClause_Empty
            End Try

        End Get
    End Property

    ''' <summary>
    ''' A usable selection needs type, area and period; the subarea and editor are optional.
    ''' </summary>
    Public ReadOnly Property SelectionValid As Boolean
        Get

            If Me.ID_LRT = 0 Then Return False
            If Me.GUID_Ort_UG = "" Then Return False
            If Me.Jahr = 0 Then Return False

            Return True

        End Get
    End Property

    Public ReadOnly Property Ort_UG As clsOrt
        Get

            ' No area selected means no object; the empty GUID is treated the same way.
            If Me.GUID_Ort_UG.Trim = "" Then Return Nothing

            If GUID_Equal(Me.GUID_Ort_UG, Guid.Empty.ToString) Then Return Nothing

            ' Reuse the cached object while it still belongs to the selected area, otherwise load
            ' a new one.
            If _Ort_UG Is Nothing Then
                _Ort_UG = New clsOrt(_App, Me.GUID_Ort_UG, False)
            Else

                If GUID_Equal(_Ort_UG.GUID_Ort, Me.GUID_Ort_UG) = False Then
                    _Ort_UG = New clsOrt(_App, Me.GUID_Ort_UG, False)
                End If

            End If

            Return _Ort_UG

        End Get
    End Property

    ''' <summary>
    ''' Property für Anwendung
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(Value As clsApplication)

            ' Nothing is ignored so an already set application is not lost; InitControl only does
            ' work the first time.
            If Value Is Nothing Then Exit Property
            _App = Value

            InitControl()
        End Set
    End Property

    ''' <summary>
    ''' ID des ausgewählten LRTs
    ''' </summary>
    Public ReadOnly Property ID_LRT() As Integer
        Get
            ' Any non-numeric or empty combo value counts as 0, which the rest of the control
            ' treats as "no type chosen".
            If IsNumber(NZ(txtLRT.Value, "")) = True Then
                Return CInt(NZ(txtLRT.Value, ""))
            Else
                Return 0
            End If

        End Get
    End Property

    Public ReadOnly Property Jahr() As Integer
        Get
            ' Same rule as ID_LRT: values are period end years and "0" is the "- keine Auswahl -"
            ' row.
            If IsNumber(NZ(txtJahr.Value, "")) = True Then
                Return CInt(NZ(txtJahr.Value, ""))
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property GUID_Ort_UG() As String
        Get

            ' Both the empty GUID and an empty value map to "", so callers only need to test for
            ' "".
            If GUID_Equal(NZ(txtUG.Value, ""), Guid.Empty.ToString) Then Return ""

            If NZ(txtUG.Value, "").Trim = "" Then Return ""

            ' Normalised through FormatGUID_Std so comparisons and lookups use one GUID format.
            Return FormatGUID_Std(NZ(txtUG.Value, "").Trim)

        End Get
    End Property

    Public ReadOnly Property GUID_Ort_TG() As String
        Get

            ' A subarea only counts while an area is selected; otherwise "" is returned even if
            ' txtTG still holds a value.
            If GUID_Equal(NZ(txtUG.Value, ""), Guid.Empty.ToString) Then Return ""
            If GUID_Equal(NZ(txtTG.Value, ""), Guid.Empty.ToString) Then Return ""

            If NZ(txtTG.Value, "").Trim = "" Then Return ""

            Return FormatGUID_Std(NZ(txtTG.Value, "").Trim)

        End Get
    End Property

    Public Property GUID_Beobachter() As String
        Get

            If GUID_Equal(NZ(txtBearbeiter.Value, ""), Guid.Empty.ToString) Then Return ""
            Return NZ(txtBearbeiter.Value, "")

        End Get
        Set

            ' An empty or empty-GUID value clears the editor; CheckCombo then stores the empty
            ' GUID.
            If GUID_Empty(Value.Trim) Then
                CheckCombo(txtBearbeiter, "")
            Else
                CheckCombo(txtBearbeiter, Value)
            End If

        End Set
    End Property

    Public Sub NavigateNext()

        Dim sGUIDOrt As String = ""

        sGUIDOrt = GUID_Ort_Next

        ' At the end of the list there is no next area and nothing changes.
        If GUID_Empty(sGUIDOrt) = True Then Exit Sub
        SetGUID_Ort_UG(sGUIDOrt)

    End Sub

    Public Sub NavigatePrev()

        Dim sGUIDOrt As String = ""

        sGUIDOrt = GUID_Ort_Prev

        ' At the start of the list there is no previous area and nothing changes.
        If GUID_Empty(sGUIDOrt) = True Then Exit Sub
        SetGUID_Ort_UG(sGUIDOrt)

    End Sub

#End Region

#Region "Initialisierungen"
    ''' <summary>
    ''' Legt Kontextmenüs an
    ''' </summary>
    Private Sub CreateContextMenu()

        ' Both menus are attached to LayoutMain but are opened only through the header buttons;
        ' every item routes to Menu_Clicked with its command id as tag.
        _ContextMenu = _MenuHelfer.AddContextMenu(Me.LayoutMain)
        _MenuHelfer.AddContextMenuItem("Neues Teilgebiet hinzufügen", cMenu_AddTeilgebiet, 0, (eIcons16.icoOrtAddTG), "Legt ein neues Teilgebiet im Untersuchungsgebiet an.", Keys.None, True, True, False, False, AddressOf Menu_Clicked)

        _ContextMenuLRT = _MenuHelferLRT.AddContextMenu(Me.LayoutMain)
        _MenuHelferLRT.AddContextMenuItem("Auswahllisten neu laden", cMenu_ReloadList, 0, (eIcons16.icoRefresh), "Lädt die Auswahllisten neu aus der Datenbank.", Keys.None, True, True, False, False, AddressOf Menu_Clicked)
        ' Check items start from the stored registry flags; RefreshMenuChecks syncs them again
        ' before each display.
        _MenuHelferLRT.AddContextMenuCheckItem("nur aktuellen Berichtszeitraum verwenden", cMenu_FilterBerichtszeitraum, FilterBerichtszeitraum, "Jahresbereich auf den aktuellen Berichtszeitraum filtern", False, AddressOf Menu_Clicked)
        _MenuHelferLRT.AddContextMenuCheckItem("Ortsliste nach Bundesland filtern", cMenu_FilterOrteBundesland, FilterOrteBundesland, "Ortsliste nach BfN-Ortskennung für das ausgewählte Bundesland filtern", False, AddressOf Menu_Clicked)

    End Sub

    ''' <summary>
    ''' Legt die Kopfknöpfe in den Groupboxen an
    ''' </summary>
    Private Sub CreateHeaderButtons()

        ' Guards against creating and wiring the header buttons twice.
        If _cmdMenu IsNot Nothing Then Exit Sub

        _cmdMenu = NeuerKopfknopf("Menü der Teilgebiete")
        _cmdMenuLRT = NeuerKopfknopf("Menü der Auswahl")

        grpTeilgebiete.CustomHeaderButtons.Clear()
        grpTeilgebiete.CustomHeaderButtons.Add(_cmdMenu)
        ' The same handler serves both group boxes and distinguishes the pressed button by
        ' reference.
        AddHandler grpTeilgebiete.CustomButtonClick, AddressOf HeaderButton_Click

        grpAuswahl.CustomHeaderButtons.Clear()
        grpAuswahl.CustomHeaderButtons.Add(_cmdMenuLRT)
        AddHandler grpAuswahl.CustomButtonClick, AddressOf HeaderButton_Click

    End Sub

    ''' <summary>
    ''' Builds an image-only header button; the text is only used as caption and tooltip.
    ''' </summary>
    Private Function NeuerKopfknopf(sToolTip As String) As GroupBoxButton

        Dim cmd As New GroupBoxButton

        With cmd
            .Caption = sToolTip
            .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.icoOrteMenu)
            .ToolTip = sToolTip
            .UseCaption = False
            .UseImage = True
            .Visible = True
        End With

        Return cmd

    End Function

    Private Sub InitControl()

        ' Runs once and only after _App is set, because every step below queries the application.
        If _IsInit = True Then Exit Sub
        If _App Is Nothing Then Exit Sub

        ' Combos are filled before RefreshEnabled so the enabled states reflect the loaded values.
        RefreshCombos()
        RefreshEnabled()

        AddHandler Me.ListBox.MouseDoubleClick, AddressOf ListBox_DoubleClick
        ' Selection by click or keyboard is handled the same way as a double-click.
        AddHandler Me.ListBox.SelectedIndexChanged, AddressOf ListBox_DoubleClick

        ZeigeTeilgebietsstand("")

        ' Menus are created after the combos because their check items read the registry through
        ' _App.
        CreateContextMenu()
        CreateHeaderButtons()

        _IsInit = True

    End Sub

#End Region

#Region "Userdefinierte Methoden"

    ''' <summary>
    ''' Takes the command id from the clicked item's Tag, or from sTag when called directly;
    ''' anything non-numeric is ignored.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")

        Dim oTag As Object = Nothing
        Dim m As DXMenuItem = Nothing
        Dim sMapName As String = ""

        If sTag.Trim = "" Then

            m = TryCast(sender, DXMenuItem)
            If m IsNot Nothing Then oTag = m.Tag
            If IsNumber(oTag) = False Then Exit Sub

        Else

            If IsNumber(sTag) = False Then Exit Sub
            oTag = sTag

        End If

        Select Case CInt(oTag)

            Case cMenu_AddTeilgebiet

                ' A subarea can only be added under a selected area.
                If GUID_Empty(Me.GUID_Ort_UG) Then Exit Sub

                ' Both the user right and CanEditOrt must pass; on failure sMapName is shown as
                ' the text of the error box and no event is raised.
                If _App.User.HasRights(clsEnums.eUserRights.eCanMaintainFFHGebiete, "", sMapName, "") = False Then
                    _App.ShowMsgBox_Error("Keine Berechtigung", sMapName)
                    Exit Select
                End If

                If CanEditOrt(_App, Me.GUID_Ort_UG, _App.User.GUID_User, sMapName, False, Nothing, -1) = False Then
                    _App.ShowMsgBox_Error("Bearbeitung nicht möglich", sMapName)
                    Exit Select
                End If

                RaiseEvent AddTeilgebiet()

            Case cMenu_ReloadList

                RefreshCombos()

            Case cMenu_FilterOrteBundesland

                ' Toggling goes through the property setters, which save, rebuild lists and raise
                ' SelectionChanged.
                FilterOrteBundesland = Not FilterOrteBundesland

            Case cMenu_FilterBerichtszeitraum

                FilterBerichtszeitraum = Not FilterBerichtszeitraum

        End Select

    End Sub

    ''' <summary>
    ''' Loads or refreshes one of txtBearbeiter, txtLRT or txtUG, identified by reference, and
    ''' selects sValue in it; any other control passed in does nothing.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)

        Dim sColList As New List(Of String)
        Dim oData As System.Data.DataTable
        Dim sDisplayMember As String = ""
        Dim sWhereClause As String = ""
        Dim sWhereClause_Filtered As String = ""

        If _App Is Nothing Then Exit Sub

        If Control Is txtBearbeiter Then

            ' An empty editor value is stored as the formatted empty GUID.
            If sValue.Trim = "" Then sValue = FormatGUID_Std(Guid.Empty.ToString)

            ' Rebuild the list when there is none yet or when its cached dataset was refreshed;
            ' otherwise only the extra values added earlier are cleared.
            If txtBearbeiter.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eBenutzer) = False Then

                sColList.Clear()
                sColList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eBenutzer))

                With txtBearbeiter
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = MyBase.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eBenutzer, True, 0, clsEnums.eAddInType.eNone, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eBenutzer), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eBenutzer), sColList)
                End With

            Else
                With txtBearbeiter
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, eComboDatasetTyp.eBenutzer)
                End With
            End If

            ' A value not in the list is appended so it can still be shown and selected.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBearbeiter.DataTable, eComboDatasetTyp.eBenutzer, sValue) = False Then
                With txtBearbeiter
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.eBenutzer, sValue)
                End With
            End If

            If Me.txtBearbeiter.MustRefresh Then Me.txtBearbeiter.Refresh()
            Me.txtBearbeiter.Value = sValue

        End If

        If Control Is txtLRT Then

            sDisplayMember = _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eFFHLRT_Selector_LRT)

            ' An empty type value becomes "0", the "no type" row.
            If sValue.Trim = "" Then sValue = "0"

            If txtLRT.DataTable Is Nothing OrElse _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eFFHLRT_Selector_LRT) = False Then

                sColList.Clear()
                sColList.Add(sDisplayMember)

                ' Restricts the type list to the IDs returned by GetFFHIDsLRTInSQL; an empty
                ' result means no restriction.
                sWhereClause_Filtered = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Me.Application)
                If sWhereClause_Filtered.Trim <> "" Then sWhereClause_Filtered = "ID_LRT IN (" & sWhereClause_Filtered & ")"

                With txtLRT
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = MyBase.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eFFHLRT_Selector_LRT, True, 0, clsEnums.eAddInType.eNone, sWhereClause_Filtered, ""), sDisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eFFHLRT_Selector_LRT), sColList)
                End With

            Else

                sColList.Clear()
                sColList.Add(sDisplayMember)
                ' When reusing the cached list the visible column is set again, since the display
                ' member may have changed.
                txtLRT.VisibleColumns = sColList

                With txtLRT
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, eComboDatasetTyp.eFFHLRT_Selector_LRT)
                End With

            End If

            If txtLRT.DisplayMember <> sDisplayMember Then txtLRT.DisplayMember = sDisplayMember

            With txtLRT
                ' Rows whose HasBewertungen is 0 are drawn dark grey, marking types without
                ' ratings.
                .AddStyle("HasBewertungen", "0", Drawing.Color.DarkGray, FontStyle.Regular)
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If

        If Control Is txtUG Then

            ' The area list depends on type, period and Bundesland filter, so the clause is
            ' rebuilt on every call.
            sWhereClause = Me.WhereClause_UG

            Select Case _App.Database.DBMS
                Case eDBMS.eAccess
                Case eDBMS.eSQLServer
                    ' SQL Server does not accept brace-quoted GUIDs, so braces become single
                    ' quotes; Access keeps them.
                    sWhereClause = sWhereClause.Replace("{", "'").Replace("}", "'")
            End Select

            If txtUG.DataTable IsNot Nothing Then
                ' The last clause is kept in Tag; if the filter changed, the table is dropped so
                ' it is rebuilt below with the new clause.
                If Me.txtUG.Tag.ToString <> sWhereClause Then txtUG.ClearDataTable()
            End If

            If sValue.Trim = "" Then sValue = FormatGUID_Std(Guid.Empty.ToString)

            If txtUG.DataTable Is Nothing OrElse _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.eFFHLRT_Selector_UG) = False Then

                sColList.Clear()
                sColList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eFFHLRT_Selector_UG))

                oData = _App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.eFFHLRT_Selector_UG, True, 0, clsEnums.eAddInType.eNone, sWhereClause, "")

                ' The loaded table is updated for the current type and year before binding, and
                ' again in the reuse branch, so the area rows reflect the current selection.
                Application.NetObjects.Functions.UpdateFFHSelectorUGTable(Application, oData, 0, Me.ID_LRT, Me.Jahr)

                With txtUG
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = MyBase.ParentForm
                    .AddDataTable(oData, _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.eFFHLRT_Selector_UG), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.eFFHLRT_Selector_UG), sColList)
                End With

            Else

                With txtUG
                    Application.NetObjects.Functions.UpdateFFHSelectorUGTable(Application, .DataTable, 0, Me.ID_LRT, Me.Jahr)
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, eComboDatasetTyp.eFFHLRT_Selector_UG)
                End With

            End If

            ' A previous area that no longer matches the filter falls back to the empty GUID
            ' instead of keeping a stale value.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtUG.DataTable, eComboDatasetTyp.eFFHLRT_Selector_UG, sValue) = False Then
                sValue = FormatGUID_Std(Guid.Empty.ToString)
            End If

            With txtUG
                .AddStyle("HasBewertungen", "0", Drawing.Color.DarkGray, FontStyle.Regular)
                .Tag = sWhereClause
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If

    End Sub

    ''' <summary>
    ''' Sets the whole selection from outside in cascade order: type, period, area lists, area,
    ''' subareas, editor.
    ''' </summary>
    Public Sub SetData(ID_LRT As Integer, Jahr As Integer, GUID_Ort As String)

        Me.txtLRT.Value = CStr(ID_LRT)

        ' The given year is turned into its period end year, the form in which the period combo
        ' stores values.
        Jahr = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr)

        ' VB reads this as (Jahr = currentEnd) = False, so it is true for any period other than
        ' the current one; the period filter is then switched off, because the filtered list only
        ' holds the current period.
        If Jahr = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Now.Year) = False Then
            If FilterBerichtszeitraum = True Then FilterBerichtszeitraum = False
        End If

        ' The period list must exist before its value is set, otherwise the value would not be
        ' found.
        RefreshCombos_Jahre()
        Me.txtJahr.Value = CStr(Jahr)

        RefreshCombos_Orte()

        Me.txtUG.Value = FormatGUID_Std(GUID_Ort)
        CheckBundesland()
        RefreshTeilgebiete()
        RefreshEnabled()

        CheckCombo(Me.txtBearbeiter, "")

        RaiseEvent SelectionChanged()

    End Sub

    ''' <summary>
    ''' Clears the caches of all five datasets and reloads them while keeping the current
    ''' selections.
    ''' </summary>
    Public Sub RefreshCombos()

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor show before the blocking reload and be reset afterwards.
        Windows.Forms.Application.DoEvents()

        ' Cache löschen
        _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.eFFHLRT_Selector_LRT)
        _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.eFFHLRT_Selector_Jahr)
        _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.eFFHLRT_Selector_UG)
        _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.eFFHLRT_Selector_TG)
        _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.eBenutzer)

        ' The integer ID is converted to a string; 0 becomes "0", the "no type" row.
        CheckCombo(Me.txtLRT, Me.ID_LRT)
        CheckCombo(Me.txtUG, Me.GUID_Ort_UG)
        CheckCombo(Me.txtBearbeiter, Me.GUID_Beobachter)

        RefreshCombos_Jahre()
        RefreshTeilgebiete()
        RefreshEnabled()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub RefreshEnabled()

        ' The type combo is always editable; every other field unlocks only when the fields before
        ' it hold a value.
        Me.txtLRT.IsReadOnly = False
        Me.txtLRT.IsButtonEnabled = True

        ' Without a type, area, subarea, editor and period are all locked.
        If Me.ID_LRT = 0 Then

            Me.txtUG.IsReadOnly = True
            Me.txtUG.IsButtonEnabled = False
            Me.txtTG.IsReadOnly = True
            Me.txtTG.IsButtonEnabled = False
            Me.txtBearbeiter.IsReadOnly = True
            Me.txtBearbeiter.IsButtonEnabled = False
            Me.txtJahr.IsReadOnly = True

        Else

            Me.txtJahr.IsReadOnly = False

            ' With a type but no period, the period can be chosen but everything below it stays
            ' locked.
            If Me.Jahr = 0 Then

                Me.txtUG.IsReadOnly = True
                Me.txtUG.IsButtonEnabled = False
                Me.txtTG.IsReadOnly = True
                Me.txtTG.IsButtonEnabled = False
                Me.txtBearbeiter.IsReadOnly = True
                Me.txtBearbeiter.IsButtonEnabled = False

            Else

                Me.txtUG.IsReadOnly = False
                Me.txtUG.IsButtonEnabled = True


                ' Subarea and editor need a selected area; the editor also needs CanEdit.
                If GUID_Ort_UG = "" Then
                    Me.txtTG.IsReadOnly = True
                    Me.txtTG.IsButtonEnabled = False
                    Me.txtBearbeiter.IsReadOnly = True
                    Me.txtBearbeiter.IsButtonEnabled = False
                Else
                    Me.txtTG.IsReadOnly = False
                    Me.txtTG.IsButtonEnabled = True
                    Me.txtBearbeiter.IsReadOnly = Not Me.CanEdit
                    Me.txtBearbeiter.IsButtonEnabled = Me.CanEdit
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds the period list in memory; each value is a period end year and HasBewertungen marks
    ''' whether the chosen type has ratings in that period.
    ''' </summary>
    Private Sub RefreshCombos_Jahre()

        If _App Is Nothing Then Exit Sub

        Dim iDefaultJahr As Integer = 0
        Dim oData As DataTable
        Dim oRow As DataRow
        Dim oSort As New List(Of String)
        Dim sSelectedValue As String = ""
        Dim bSelectedValueFound As Boolean = False
        Dim sb As New StringBuilder
        Dim iDefaultJahrMin As Integer = 0   'kleinster möglicher Default (Ältestes Jahr der Bewertungen)
        Dim iPeriodeMin As Integer = 0
        Dim iPeriodeMax As Integer = 0


        'Alten ausgewählten Wert umspeichern
        sSelectedValue = NZ(txtJahr.Value, "")
        ' The previous choice is kept only if it appears in the rebuilt list; otherwise it falls
        ' back to "0".
        If sSelectedValue.Trim = "" Then sSelectedValue = "0"

        'Datatable aufbauen
        oData = New DataTable
        oData.Columns.Add(New DataColumn("ValueColumn", Type.GetType("System.String")))
        oData.Columns.Add(New DataColumn("DisplayColumn", Type.GetType("System.String")))
        oData.Columns.Add(New DataColumn("HasBewertungen", Type.GetType("System.Int32")))

        oRow = oData.NewRow
        With oRow
            .Item("ValueColumn") = "0"
            .Item("DisplayColumn") = "- keine Auswahl -"
            ' The "no selection" row gets 1 so the grey style for HasBewertungen=0 never applies
            ' to it.
            .Item("HasBewertungen") = 1
        End With
        oData.Rows.Add(oRow)

        sb.Clear()
        ' FROM clause for the rating counts; the join lets the count check the geometry's period
        ' flag.
        sb.Append("tblFFHLRTBewertung ")
        sb.Append("INNER JOIN tblGeometrie ON tblFFHLRTBewertung.GUID_Ort=tblGeometrie.GUID_Ort")

        ' Filtered mode lists only the current period; otherwise every period from the oldest
        ' relevant one up to the current one is listed.
        If FilterBerichtszeitraum = True Then
            'Neues Bewertungsjahr
            'im Modus Berichtszeitraum-Filter wird das Endjahr des Bewertungszeitraumes als Jahr verwendet
            iDefaultJahr = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Now.Year)

            oRow = oData.NewRow
            With oRow
                .Item("ValueColumn") = iDefaultJahr.ToString
                ' Because + binds tighter than &, start and end year are each increased by 1
                ' before joining, so a start S and end E show as "Zeitraum S+1 - E+1".
                .Item("DisplayColumn") = "Zeitraum " & Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(Now.Year) + 1 & " - " & iDefaultJahr + 1
            End With

            'Anzahl der Bewertungen bestimmen -> Flag setzen
            If _App.Database.DCount("*", sb.ToString, "ID_LRT=" & Me.ID_LRT & " AND Jahr IN (" & Application.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(iDefaultJahr) & ") AND tblGeometrie.Flag_FFHZeitraum_" & _App.NetObjects.Functions.GetFFHDataPeriodNumber(iDefaultJahr) & "=1") > 0 Then
                oRow.Item("HasBewertungen") = 1
            Else
                oRow.Item("HasBewertungen") = 0
            End If

            oData.Rows.Add(oRow)

            'ist ausgewähltes Jahr auch der neue Default
            If sSelectedValue.Trim <> "0" Then
                If sSelectedValue.Trim = iDefaultJahr.ToString Then
                    bSelectedValueFound = True
                End If
            End If

        Else

            'Ältester Bewertungszeitraum vom ausgewählten LRT
            If ID_LRT > 0 Then
                ' Oldest rating year for the type (or for all types when none is chosen), leaving
                ' out the ID_KBSLRT values from GetIDKBSLRTInSQLGesamtbewertung; no rows yields
                ' the current year.
                iDefaultJahrMin = NZ(_App.NetObjects.Access.DMin(_App.Database.OLEDBConnection, "Jahr", "tblFFHLRTBewertung", "ID_LRT=" & Me.ID_LRT & " AND NOT ID_KBSLRT IN (" & Application.NetObjects.Functions.GetIDKBSLRTInSQLGesamtbewertung() & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), Now.Year)
            Else
                iDefaultJahrMin = NZ(_App.NetObjects.Access.DMin(_App.Database.OLEDBConnection, "Jahr", "tblFFHLRTBewertung", "NOT ID_KBSLRT IN (" & Application.NetObjects.Functions.GetIDKBSLRTInSQLGesamtbewertung() & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), Now.Year)
            End If

            'Defaultjahre fest legen
            iPeriodeMin = 3
            ' After this loop the value is the smallest of the found year and the start years of
            ' periods 3 to 7; a 0 is replaced by the smallest of those start years.
            Do While iPeriodeMin < 8
                If iDefaultJahrMin > _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(iPeriodeMin) OrElse iDefaultJahrMin = 0 Then
                    iDefaultJahrMin = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(iPeriodeMin)
                End If
                iPeriodeMin += 1
            Loop

            'Vegleichsjahr
            'Untere Grenze des Bewertungszeitraumes auf 2006 begrenzen
            If iDefaultJahrMin < 2006 Then iDefaultJahrMin = 2006

            'Ermitteln der Periode
            If iDefaultJahrMin > 0 Then
                ' The period containing the lower bound is the first one listed; the last one is
                ' the period of the current year.
                iPeriodeMin = Application.NetObjects.Functions.GetFFHDataPeriodNumber(iDefaultJahrMin)
            Else
                iPeriodeMin = Application.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
            End If

            iPeriodeMax = Application.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)


            For i As Integer = iPeriodeMin To iPeriodeMax

                iDefaultJahr = Application.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
                ' Periods starting after the current year are not offered.
                If iDefaultJahr > Now.Year Then Exit For

                ' The end year becomes the row value, matching SetData and the filtered mode.
                iDefaultJahr = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(iDefaultJahr)

                oRow = oData.NewRow
                With oRow
                    .Item("ValueColumn") = iDefaultJahr.ToString
                    .Item("DisplayColumn") = "Zeitraum " & Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(iDefaultJahr) + 1 & " - " & iDefaultJahr + 1
                End With

                'Anzahl der Bewertungen bestimmen -> Flag setzen
                If _App.Database.DCount("*", sb.ToString, "ID_LRT=" & Me.ID_LRT & " AND Jahr IN (" & Application.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(iDefaultJahr) & ") AND tblGeometrie.Flag_FFHZeitraum_" & _App.NetObjects.Functions.GetFFHDataPeriodNumber(iDefaultJahr) & "=1") > 0 Then
                    oRow.Item("HasBewertungen") = 1
                Else
                    oRow.Item("HasBewertungen") = 0
                End If

                oData.Rows.Add(oRow)

                'ist ausgewähltes Jahr auch der neue Default
                If sSelectedValue.Trim <> "0" Then
                    If sSelectedValue.Trim = iDefaultJahr.ToString Then
                        bSelectedValueFound = True
                    End If
                End If

            Next

        End If

        ' A former choice missing from the new list is reset so the combo does not hold a value it
        ' cannot show.
        If bSelectedValueFound = False Then sSelectedValue = "0"

        'Sortieren
        oSort.Add("DisplayColumn")

        'Combobox aufbauen
        With Me.txtJahr
            .AddStyle("HasBewertungen", "0", Drawing.Color.DarkGray, FontStyle.Regular)
            ' The table is replaced on every call; the rows are sorted by display text.
            .AddDataTable(oData, "DisplayColumn", "ValueColumn", oSort)
            .Value = sSelectedValue
            .Refresh()
        End With

    End Sub

    ''' <summary>
    ''' Resets the area to empty and cascades the reset to subareas, enabled states and editor
    ''' before notifying listeners.
    ''' </summary>
    Private Sub RefreshCombos_Orte()

        CheckCombo(Me.txtUG, "")

        RefreshTeilgebiete()
        RefreshEnabled()

        CheckCombo(Me.txtBearbeiter, "")
        RaiseEvent SelectionChanged()

    End Sub

    ''' <summary>
    ''' The type drives both the rating flags in the period list and the area filter, so both lists
    ''' are rebuilt; the editor is cleared.
    ''' </summary>
    Private Sub txtLRT_ValueChanged(Sender As Object, Optional FireEvent As Boolean = True) Handles txtLRT.ValueChanged

        RefreshCombos_Jahre()
        RefreshCombos_Orte()
        CheckCombo(Me.txtBearbeiter, "")

        If (SelectionValid = True) AndAlso (FireEvent = True) Then RaiseEvent SelectionChanged()

    End Sub

    ''' <summary>
    ''' Schließt alle Kombinationsfelder im Control
    ''' </summary>
    Public Sub CloseCombos()

        ' Closes all open dropdowns without applying a value, so no popup stays open over a
        ' context menu.
        Me.txtLRT.ClosePopup(False)
        Me.txtBearbeiter.ClosePopup(False)
        Me.txtTG.ClosePopup(False)
        Me.txtUG.ClosePopup(False)

    End Sub

    ''' <summary>
    ''' A new subarea changes the enabled states and clears the editor.
    ''' </summary>
    Private Sub txtTG_ValueChanged(Sender As Object) Handles txtTG.ValueChanged

        RefreshEnabled()
        CheckCombo(Me.txtBearbeiter, "")
        RaiseEvent SelectionChanged()

    End Sub

    ''' <summary>
    ''' Event abarbeiten, wenn das Untersuchungsgebiet gewechselt wurde
    ''' </summary>
    ''' <param name="Sender"></param>
    Private Sub txtUG_ValueChanged(Sender As Object) Handles txtUG.ValueChanged

        ' Bundesland is updated from the new area first so later area list loads filter on it.
        CheckBundesland()

        RefreshTeilgebiete()
        RefreshEnabled()
        CheckCombo(Me.txtBearbeiter, "")
        RaiseEvent SelectionChanged()

    End Sub

    Private Sub CheckBundesland()

        ' Only areas with a nonzero Bundesland change the application setting.
        If Ort_UG Is Nothing Then Exit Sub

        If Ort_UG.Bundesland_ID_Ort_FFH_BfN = 0 Then Exit Sub

        If Not _App.System.Bundesland = Ort_UG.Bundesland_ID_Ort_FFH_BfN Then
            _App.System.Bundesland = Ort_UG.Bundesland_ID_Ort_FFH_BfN
        End If

    End Sub

    ''' <summary>
    ''' Reloads the subareas of the chosen area into ListBox and txtTG and keeps the current subarea
    ''' when it is still present.
    ''' </summary>
    Public Sub RefreshTeilgebiete()

        Dim oData As DataTable = Nothing
        Dim oRow As DataRow
        Dim oItem As ListItem
        Dim sWhereClause As String = Me.WhereClause_TG
        Dim sSelectedGUIDOrt_TG As String = ""
        Dim oSort As New List(Of String)
        Dim bHitFound As Boolean = False

        If sWhereClause.Trim <> "" Then
            ' Children are further restricted to places with ID_Ortstyp 13 in
            ' tblGeometrieOrtstypen.
            sWhereClause = sWhereClause.Trim & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (13))"
        End If

        'Teilgebiete verfügbar?
        If Ort_UG IsNot Nothing Then

            ' Without an area or without matching children, the empty branch below runs.
            oData = Ort_UG.Child_Datatable(sWhereClause, False, False, True)
            If oData.Rows.Count > 0 Then bHitFound = True

        End If

        ' No subareas: the list is emptied, txtTG gets an empty placeholder table with the empty
        ' GUID selected and the header shows no count.
        If bHitFound = False Then

            'Listbox leeren
            ListBox.Items.Clear()

            'Einen leeren Datensatz erstellen
            oData = _App.NetObjects.Functions.GetEmptyComboBoxDataTable(True)

            'Handling
            oSort.Clear()
            oSort.Add("DisplayMember")

            'Das Combo leeren und wieder befüllen
            With txtTG
                .ClearDataTable()
                .Type = FilterTextBox.eType.DropDown
                .OwnerForm = MyBase.ParentForm
                .AddDataTable(oData, "DisplayMember", "ValueMember", oSort)
                .Refresh()
                .Value = FormatGUID_Std(Guid.Empty.ToString)
            End With

            'Stand aktualisieren
            ZeigeTeilgebietsstand("")

        Else

            'Eine leere Datenzeile einfügen
            oRow = oData.NewRow
            oRow.Item("Ortsbezeichnung") = "- keine Auswahl -"
            oRow.Item("GUID_Ort") = FormatGUID_Std(Guid.Empty.ToString)
            oData.Rows.Add(oRow)

            'Combobox aufbauen
            _ListeWirdGefuellt = True
            With ListBox
                .Items.Clear()

                For Each oRow In oData.Rows
                    ' Rows without a name are left out of ListBox but still stay in the txtTG
                    ' table.
                    If NZ(oRow.Item("Ortsbezeichnung"), "").ToString.Trim <> "" Then
                        oItem = New ListItem(NZ(oRow.Item("Ortsbezeichnung"), ""))
                        oItem.Tag = NZ(oRow.Item("GUID_Ort"), "").ToString.Trim
                        .Items.Add(oItem)
                    End If
                Next

                ' No item is preselected, so filling does not pick a subarea.
                .SelectedIndex = -1
            End With
            _ListeWirdGefuellt = False

            'Wenn ausgewählter Wert nicht mehr in der Liste, dann leerer Wert
            Select Case _App.Database.DBMS
                Case eDBMS.eAccess
                Case eDBMS.eSQLServer
                    sWhereClause = sWhereClause.Replace("{", "'").Replace("}", "'")
            End Select

            sSelectedGUIDOrt_TG = NZ(txtTG.Value, "")
            If sSelectedGUIDOrt_TG.Trim = "" Then sSelectedGUIDOrt_TG = FormatGUID_Std(Guid.Empty.ToString)

            bHitFound = False
            ' A subarea no longer among the children falls back to the empty GUID.
            For Each oRow In oData.Rows
                If GUID_Equal(NZ(oRow.Item("GUID_Ort"), "").ToString, sSelectedGUIDOrt_TG) Then
                    bHitFound = True
                End If
            Next

            If bHitFound = False Then
                sSelectedGUIDOrt_TG = FormatGUID_Std(Guid.Empty.ToString)
            End If

            oSort.Clear()
            oSort.Add("Ortsbezeichnung")

            With txtTG
                .ClearDataTable()
                .Type = FilterTextBox.eType.DropDown
                .OwnerForm = MyBase.ParentForm
                .AddDataTable(oData, "Ortsbezeichnung", "GUID_Ort", oSort)
                .Refresh()
                .Value = sSelectedGUIDOrt_TG
            End With

            'Stand aktualisieren
            Select Case ListBox.Items.Count - 1
                Case 0
                    ZeigeTeilgebietsstand("")
                Case 1
                    ZeigeTeilgebietsstand("1")
                Case Else
                    ZeigeTeilgebietsstand(CStr(ListBox.Items.Count - 1))
            End Select

            ' Only this branch updates enabled states, clears the editor and raises
            ' SelectionChanged; the empty branch does not.
            RefreshEnabled()
            CheckCombo(Me.txtBearbeiter, "")
            RaiseEvent SelectionChanged()

        End If

    End Sub

    Public Sub ClearSelectionTeilgebiete()

        ' Clears only the list highlight; txtTG keeps its value.
        ListBox.SelectedIndex = -1

    End Sub

    Private Sub SetGUID_Ort_UG(sGUID_Ort_UG As String, Optional FireEvent As Boolean = True)

        ' Selecting the same area again does nothing, so no reload or event happens.
        If GUID_Equal(Me.GUID_Ort_UG, sGUID_Ort_UG) Then Exit Sub

        Me.txtUG.Value = sGUID_Ort_UG

        CheckBundesland()
        RefreshTeilgebiete()
        RefreshEnabled()

        CheckCombo(Me.txtBearbeiter, "")

        ' FireEvent False lets a caller that changes more than the area raise the event itself,
        ' once.
        If (SelectionValid = True) AndAlso (FireEvent = True) Then RaiseEvent SelectionChanged()

    End Sub

    Private Sub SetGUID_Ort_TG(sGUID_Ort_TG As String, Optional FireEvent As Boolean = True)

        Dim sGUID_OrtUG As String = ""

        ' Looks up the parent area of the subarea and switches to it first, without an event, so
        ' the subarea list contains the new value.
        sGUID_OrtUG = _App.NetObjects.Functions.GetGUID_Ort_UG(_App, sGUID_Ort_TG)

        If GUID_Equal(sGUID_OrtUG, Me.GUID_Ort_UG) = False Then
            SetGUID_Ort_UG(sGUID_OrtUG, False)
        End If

        Me.txtTG.Value = sGUID_Ort_TG

        RefreshEnabled()
        CheckCombo(Me.txtBearbeiter, "")

        If (SelectionValid = True) AndAlso (FireEvent = True) Then RaiseEvent SelectionChanged()

    End Sub

    Private Sub txtJahr_ValueChanged(Sender As Object, Optional FireEvent As Boolean = True) Handles txtJahr.ValueChanged

        ' The period changes the period flag in WhereClause_UG, so the area list is reloaded,
        ' keeping the current area if it still matches.
        CheckCombo(Me.txtUG, Me.GUID_Ort_UG)
        RefreshTeilgebiete()
        RefreshEnabled()
        CheckCombo(Me.txtBearbeiter, "")

        If (SelectionValid = True) AndAlso (FireEvent = True) Then RaiseEvent SelectionChanged()

    End Sub

    ''' <summary>
    ''' Handles both double-click and SelectedIndexChanged; copies the item's GUID tag into txtTG.
    ''' </summary>
    Private Sub ListBox_DoubleClick(sender As Object, e As EventArgs)

        Dim oItem As ListItem
        Dim sTag As String

        If _ListeWirdGefuellt = True Then Exit Sub
        ' No selection (for example after ClearSelectionTeilgebiete) does nothing.
        If ListBox.SelectedItems.Count = 0 Then Exit Sub

        oItem = CType(ListBox.SelectedItem, ListItem)
        sTag = CStr(oItem.Tag)

        ' An empty tag, as on the "keine Auswahl" item, sets the empty GUID.
        If GUID_Empty(sTag) = True Then
            txtTG.Value = FormatGUID_Std(Guid.Empty.ToString)
        Else
            txtTG.Value = sTag
        End If

        ' Only a valid selection refreshes the dependent parts and notifies listeners.
        If SelectionValid = True Then

            RefreshEnabled()
            CheckCombo(Me.txtBearbeiter, "")
            RaiseEvent SelectionChanged()

        End If

    End Sub

    Private Sub txtBearbeiter_ValueChanged(Sender As Object) Handles txtBearbeiter.ValueChanged
        ' Passed straight through; the editor value does not take part in the selection cascade.
        RaiseEvent BearbeiterChanged()
    End Sub

    Private Sub HeaderButton_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)

        ' Ignores clicks without a button.
        If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub


        ' Open dropdowns are closed first so they do not overlap the context menu.
        CloseCombos()

        If e.Button Is _cmdMenu Then
            If _ContextMenu Is Nothing Then Exit Sub
            ' The menu opens at the mouse position, converted into LayoutMain coordinates.
            _ContextMenu.ShowPopup(LayoutMain, LayoutMain.PointToClient(Control.MousePosition))

        ElseIf e.Button Is _cmdMenuLRT Then
            If _ContextMenuLRT Is Nothing Then Exit Sub
            ' The flags can also be changed through the public properties, so the check marks are
            ' synced right before showing.
            RefreshMenuChecks()
            _ContextMenuLRT.ShowPopup(LayoutMain, LayoutMain.PointToClient(Control.MousePosition))
        End If


    End Sub

    Private Sub RefreshMenuChecks()

        SetMenuCheck(cMenu_FilterOrteBundesland, FilterOrteBundesland)
        SetMenuCheck(cMenu_FilterBerichtszeitraum, FilterBerichtszeitraum)

    End Sub


    Private Sub SetMenuCheck(nMenu As Integer, bChecked As Boolean)

        Dim m As DevExpress.Utils.Menu.DXMenuCheckItem

        ' Looks up the check item by command id; if it is not found, nothing happens.
        m = _MenuHelferLRT.GetMenuCheckItem(_ContextMenuLRT, nMenu)
        If m Is Nothing Then Exit Sub

        m.Checked = bChecked

    End Sub

    Private Sub ZeigeTeilgebietsstand(sStand As String)

        ' An empty value shows the plain title; otherwise the count is added in parentheses.
        If sStand.Trim = "" Then
            Me.grpTeilgebiete.Text = "Zugehörige Teilgebiete"
        Else
            Me.grpTeilgebiete.Text = "Zugehörige Teilgebiete (" & sStand & ")"
        End If

    End Sub

#End Region

End Class
End Namespace
