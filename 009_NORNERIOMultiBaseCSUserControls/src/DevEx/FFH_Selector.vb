' Implements a DevExpress-based selector that narrows a choice step by step: species (txtArt),
' then year (txtJahr), then study area (txtUG), then sub-area (txtTG, mirrored in ListBox), plus
' an editor (txtBearbeiter). Assigning Application runs InitControl once. After that, each
' value-change handler rebuilds the dependent lists through CheckCombo, RefreshCombos_Jahre and
' RefreshTeilgebiete, recomputes which editors are unlocked in RefreshEnabled, and raises
' SelectionChanged. The study-area and sub-area lists are filtered by SQL where clauses built from
' the current species, the reporting period of the selected year and, optionally, the
' application's Bundesland. Two filter switches are persisted through the application's settings
' store and toggled from popup menus opened by the group header buttons.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu
Imports System.Text

Namespace DevEx
Public Class FFH_Selector
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase
#Region "CONST"

    '+++ 14.09.2011, NEU: Registry-Name!
    Private Const cRegistryName As String = "UserControls.FFH_Selector"

#End Region

#Region "Variablen"
    ''' <summary>
    ''' Assigned through the Application property. Almost every method dereferences it, so only
    ''' members that check for Nothing, such as the filter properties and CheckCombo, work before it
    ''' is set.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Cache for Ort_UG. It is rebuilt only when the selected study-area GUID differs from the
    ''' cached object's GUID, so repeated reads during one refresh load the place once.
    ''' </summary>
    Private _Ort_UG As clsOrt = Nothing
    ''' <summary>
    ''' Makes InitControl run only once, even if Application is assigned again.
    ''' </summary>
    Private _IsInit As Boolean = False
    ''' <summary>
    ''' True while RefreshTeilgebiete refills ListBox. ListBox_DoubleClick checks it, so the
    ''' SelectedIndexChanged events caused by refilling do not write into txtTG.
    ''' </summary>
    Private _ListeWirdGefuellt As Boolean = False
    ''' <summary>
    ''' Backing field for CanEdit; RefreshEnabled reads it to decide whether txtBearbeiter is
    ''' writable.
    ''' </summary>
    Private _CanEdit As Boolean = False
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised after changes of species, year, study area, sub-area or filter settings; several
    ''' paths raise it only when SelectionValid is True.
    ''' </summary>
    Public Event SelectionChanged()
    ''' <summary>
    ''' Raised by the new-sub-area menu item only after the rights and editability checks in
    ''' Menu_Clicked pass; the listener does the actual creation.
    ''' </summary>
    Public Event AddTeilgebiet()
    ''' <summary>
    ''' Raised on every change of txtBearbeiter, including the resets that CheckCombo makes whenever
    ''' another selector changes.
    ''' </summary>
    Public Event BearbeiterChanged()
#End Region

#Region "Menü"
    ''' <summary>
    ''' Helper and popup for the sub-area group header button (_cmdMenu).
    ''' </summary>
    Private ReadOnly _MenuHelfer As New clsContextMenu()
    Private _ContextMenu As DXPopupMenu = Nothing
    ''' <summary>
    ''' Helper and popup for the selection group header button (_cmdMenuArt), holding the reload
    ''' item and both filter check items.
    ''' </summary>
    Private ReadOnly _MenuHelferArt As New clsContextMenu()
    Private _ContextMenuArt As DXPopupMenu = Nothing
    Private _cmdMenu As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    Private _cmdMenuArt As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    ''' <summary>
    ''' These IDs are stored as the tag of each menu item and matched again in Menu_Clicked and
    ''' SetMenuCheck, so they must stay distinct across both menus.
    ''' </summary>
    Private Const cMenu_AddTeilgebiet As Integer = 200004
    Private Const cMenu_ReloadList As Integer = 200005
    Private Const cMenu_FilterOrteBundesland As Integer = 200006
    Private Const cMenu_FilterBerichtszeitraum As Integer = 200007
#End Region

#Region "Eigenschaften"


    ''' <summary>
    ''' Gibt an, ob zurück navigiert werden kann.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CanNavigatePrev As Boolean
        Get
            ' True when GUID_Ort_Prev finds a non-empty GUID; each read repeats that property's
            ' scan over the study-area table.
            Dim sGUID_Ort As String = ""

            sGUID_Ort = GUID_Ort_Prev
            If GUID_Empty(sGUID_Ort) Then Return False

            Return True

        End Get
    End Property
    ''' <summary>
    ''' Gibt an, ob vorwärts navigiert werden kann.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CanNavigateNext As Boolean
        Get
            ' True when GUID_Ort_Next finds a non-empty GUID; each read repeats the backward scan
            ' over the study-area table.
            Dim sGUID_Ort As String = ""

            sGUID_Ort = GUID_Ort_Next
            If GUID_Empty(sGUID_Ort) Then Return False

            Return True

        End Get
    End Property
    ''' <summary>
    ''' Gibt den GUID_Ort des nächsten Ortes {Untersuchungsgebiet} zurück
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GUID_Ort_Next As String
        Get
            ' Scans the study-area table from its last row backwards. Each row passed before
            ' reaching the current one overwrites sGUID_Rev, so the value left over is the row
            ' directly after the current one.
            Dim sGUID_Now As String = ""
            Dim sGUID_Rev As String = ""

            sGUID_Now = CStr(NZ(txtUG.Value, ""))

            ' Without a table or rows there is nothing to navigate to, so "" is returned.
            If txtUG.DataTable Is Nothing Then Return ""
            If txtUG.DataTable.Rows.Count = 0 Then Return ""

            ' Example: with rows A, B, C and B selected, C is stored, then B stops the loop and C
            ' is returned. With C selected the loop stops at once and "". If the current GUID is
            ' not in the table, the loop runs to row 0 and returns A.
            For i As Integer = (txtUG.DataTable.Rows.Count - 1) To 0 Step -1

                If GUID_Equal(sGUID_Now, NZ(txtUG.DataTable.Rows(i)("GUID_Ort"), "").ToString()) Then Exit For

                sGUID_Rev = NZ(txtUG.DataTable.Rows(i)("GUID_Ort"), "").ToString()
            Next
            If GUID_Empty(sGUID_Rev) Then Return ""

            Return sGUID_Rev
        End Get
    End Property
    ''' <summary>
    ''' Gibt den GUID_Ort des vorherigen Ortes {Untersuchungsgebiet} zurück
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GUID_Ort_Prev As String
        Get
            ' Forward counterpart of GUID_Ort_Next: the value left in sGUID_Rev is the row
            ' directly before the current one.
            Dim sGUID_Now As String = ""
            Dim sGUID_Rev As String = ""

            sGUID_Now = CStr(NZ(txtUG.Value, ""))

            If txtUG.DataTable Is Nothing Then Return ""
            If txtUG.DataTable.Rows.Count = 0 Then Return ""

            ' Example: with rows A, B, C and B selected, A is returned; with A selected, "". If
            ' the current GUID is not found, the loop runs to the end and returns C.
            For i As Integer = 0 To (txtUG.DataTable.Rows.Count - 1)

                If GUID_Equal(sGUID_Now, NZ(txtUG.DataTable.Rows(i)("GUID_Ort"), "").ToString()) Then Exit For

                sGUID_Rev = NZ(txtUG.DataTable.Rows(i)("GUID_Ort"), "").ToString()
            Next
            If GUID_Empty(sGUID_Rev) Then Return ""

            Return sGUID_Rev

        End Get
    End Property
    ''' <summary>
    ''' Legt fest, ob die Steuerelemente editierbar sind.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CanEdit As Boolean
        Get
            Return _CanEdit

        End Get
        Set(value As Boolean)
            ' Enabled states are re-evaluated immediately, so txtBearbeiter follows the new
            ' setting without a reselection.
            _CanEdit = value
            RefreshEnabled()
        End Set
    End Property

    Private ReadOnly Property WhereClause_Empty As String
        Get
            ' Fixed GUID formatted for the OLE DB connection. Both where-clause properties return
            ' this clause when no year is selected or when building the clause throws.
            Return "GUID_Ort=" & FormatGUID("{11111111-1111-1111-1111-111111111111}", _App.Database.OLEDBConnection, ",", False)
        End Get
    End Property

    Private ReadOnly Property WhereClause_TG As String
        Get
            ' Builds the sub-area filter from a reporting-period flag chosen from the year,
            ' followed by the parent study-area GUID. Example: a year in period 4 with study area
            ' "{AB-12}" gives "Flag_FFHZeitraum_4 = 1 AND GUID_Parent='AB-12' ".
            Dim sReturn As String
            Dim sb As New System.Text.StringBuilder

            Try
                'Leerer Filter
                If Me.Jahr = 0 Then
                    Return WhereClause_Empty
                End If

                'BUGFIX: 17.08.2012: KEIN Filter nach dem ID_Ort_FFH_BfN
                ' --> Im Setup_FFHMonitoringDaten werden neuerdings auch Teilflächen IN NIEDERSACHSEN aufgenommen.

                Select Case _App.NetObjects.Functions.GetFFHDataPeriodNumber(Me.Jahr)

                    Case 3
                        '+++ VOLL
                        sb.Append("Flag_FFHZeitraum_3 = 1")

                    Case 4
                        '+++ VOLL
                        sb.Append("Flag_FFHZeitraum_4 = 1")

                    Case 5
                        '+++ VOLL
                        sb.Append("Flag_FFHZeitraum_5 = 1")

                    Case 6
                        '+++ VOLL
                        sb.Append("Flag_FFHZeitraum_6 = 1")

                    Case 7
                        '+++ VOLL
                        sb.Append("Flag_FFHZeitraum_7 = 1")
                End Select

                If sb.ToString().Trim() <> "" Then sb.Append(" AND ")

                ' Braces are stripped and the rest is wrapped in single quotes. An empty
                ' GUID_Ort_UG yields GUID_Parent=''.
                sb.Append("GUID_Parent='" + Me.GUID_Ort_UG.Replace("{", "").Replace("}", "").Trim() + "' ")

                sReturn = sb.ToString()

            Catch ex As Exception
                ' Any exception falls back to the fixed clause instead of propagating to the list
                ' refresh.
                sReturn = Me.WhereClause_Empty
            End Try

            Return sReturn
        End Get
    End Property

    Private ReadOnly Property WhereClause_UG As String
        Get
            ' Builds the study-area filter from the period flag, the species condition and, when
            ' FilterOrteBundesland is on, a Bundesland condition on the BfN place ID.
            Dim sReturn As String
            Dim sb As New System.Text.StringBuilder
            Dim sBundeslandCode As String = ""

            Try
                'Leerer Filter
                If Me.Jahr = 0 Then
                    Return WhereClause_Empty
                End If

                Select Case _App.NetObjects.Functions.GetFFHDataPeriodNumber(Me.Jahr)

                    Case 3
                        '+++ VOLL
                        sb.Append("Flag_FFHZeitraum_3=1")

                    Case 4
                        '+++ VOLL
                        sb.Append("Flag_FFHZeitraum_4=1")

                    Case 5
                        '+++ VOLL
                        sb.Append("Flag_FFHZeitraum_5=1")

                    Case 6
                        '+++ VOLL
                        sb.Append("Flag_FFHZeitraum_6=1")

                    Case 7
                        '+++ VOLL
                        sb.Append("Flag_FFHZeitraum_7=1")
                End Select

                If sb.ToString().Trim() <> "" Then sb.Append(" AND ")

                ' Rows with ID_Art_FFH_BfN -9999 always pass alongside the selected species.
                ' Because this condition is appended unconditionally, the following AND check
                ' always succeeds. Example: species 42 in period 5, filter on, code "X" gives
                ' "Flag_FFHZeitraum_5=1 AND ID_Art_FFH_BfN IN (42,-9999) AND ID_Ort_FFH_BfN LIKE
                ' '%-X-%'".
                sb.Append("ID_Art_FFH_BfN IN (" + CStr(Me.ID_Art) + ",-9999)")

                If Me.FilterOrteBundesland Then
                    If sb.ToString().Trim() <> "" Then sb.Append(" AND ")

                    ' The code comes from the application's current Bundesland, which
                    ' CheckBundesland switches when a study area is selected. The LIKE matches it
                    ' as a dash-delimited segment of the BfN place ID.
                    sBundeslandCode = _App.NetObjects.Functions.GetFFHBundeslandCode(_App.System.Bundesland)
                    'BUGFIX: 09.12.2010
                    'UG aus ANDEREN BUNDESLÄNDERN müssen auch angezeigt werden!
                    sb.Append("ID_Ort_FFH_BfN LIKE '%-" + sBundeslandCode + "-%'")
                End If

                sReturn = sb.ToString()

            Catch ex As Exception
                sReturn = Me.WhereClause_Empty
            End Try

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Gibt an, ob eine gültige Auswahl getroffen wurde.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectionValid As Boolean
        Get
            ' A sub-area is not required; species, study area and year must all be set.
            If Me.ID_Art = 0 Then Return False
            If Me.GUID_Ort_UG = "" Then Return False
            If Me.Jahr = 0 Then Return False

            Return True

        End Get
    End Property

    ''' <summary>
    ''' Gibt das ausgewählte Untersuchungsgebiet zurück
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Ort_UG() As clsOrt
        Get
            ' Returns Nothing for blank or empty-GUID selections, so CheckBundesland and
            ' RefreshTeilgebiete can simply test for Nothing.
            If (Me.GUID_Ort_UG.Trim() = "") Then Return Nothing

            If GUID_Equal(Me.GUID_Ort_UG, New Guid().Empty.ToString()) Then Return Nothing

            ' A new clsOrt is loaded only when none is cached or the cached one belongs to a
            ' different GUID.
            If _Ort_UG Is Nothing Then
                _Ort_UG = New clsOrt(_App, Me.GUID_Ort_UG, False)
            Else
                If Not GUID_Equal(_Ort_UG.GUID_Ort, Me.GUID_Ort_UG) Then _
                    _Ort_UG = New clsOrt(_App, Me.GUID_Ort_UG, False)
            End If

            Return _Ort_UG

        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            ' Nothing is ignored, so an existing application reference is never cleared.
            If Value Is Nothing Then Return
            _App = Value

            ' The first assignment fills lists and builds menus. Later assignments only replace
            ' _App, because InitControl returns once _IsInit is set.
            Me.InitControl()
        End Set
    End Property

    Public ReadOnly Property ID_Art() As Integer
        Get
            ' Non-numeric values, including the empty string when nothing is chosen, yield 0. The
            ' rest of the control treats 0 as no species.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(NZ(txtArt.Value, ""))) Then
                Return CType(CStr(NZ(txtArt.Value, "")), Integer)
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property Jahr() As Integer
        Get
            ' Accepts a plain number, or a value that becomes numeric after removing "ZR"; for
            ' example "ZR5" yields 5. Anything else yields 0, as does the "0" row of the year
            ' list, which keeps the study area and sub-area locked in RefreshEnabled.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(NZ(txtJahr.Value, ""))) Then
                Return CType(CStr(NZ(txtJahr.Value, "")), Integer)
            ElseIf NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(NZ(txtJahr.Value, "")).ToString().Replace("ZR", "")) Then
                Return CType(CStr(NZ(txtJahr.Value, "")).ToString().Replace("ZR", ""), Integer)
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property GUID_Ort_UG() As String
        Get
            ' An unselected combo holds a formatted empty GUID. Both that and a blank value map to
            ' "", the form that SelectionValid and RefreshEnabled test for.
            If (GUID_Equal(CStr(NZ(txtUG.Value, "")), New Guid().Empty.ToString())) Then Return ""

            If (CStr(NZ(txtUG.Value, "")).Trim() = "") Then Return ""

            Return FormatGUID_Std(CStr(NZ(txtUG.Value, "")).Trim())
        End Get
    End Property

    Public ReadOnly Property GUID_Ort_TG() As String
        Get
            ' Returns "" whenever no study area is selected, even if txtTG still holds a value.
            If (GUID_Equal(CStr(NZ(txtUG.Value, "")), New Guid().Empty.ToString())) Then Return ""
            If (GUID_Equal(CStr(NZ(txtTG.Value, "")), New Guid().Empty.ToString())) Then Return ""

            If (CStr(NZ(txtTG.Value, "")).Trim() = "") Then Return ""

            Return FormatGUID_Std(CStr(NZ(txtTG.Value, "")).Trim())
        End Get
    End Property

    Public Property GUID_Beobachter() As String
        Get
            ' Only the empty GUID is mapped to ""; any other value is returned as stored, without
            ' FormatGUID_Std.
            If (GUID_Equal(CStr(NZ(txtBearbeiter.Value, "")), New Guid().Empty.ToString())) Then Return ""

            Return CStr(NZ(txtBearbeiter.Value, ""))
        End Get
        Set(ByVal Value As String)
            ' Value is trimmed, so it must not be Nothing. An empty GUID is passed on as "", which
            ' CheckCombo then stores as the formatted empty GUID.
            If GUID_Empty(Value.Trim()) Then
                Me.CheckCombo(txtBearbeiter, "")
            Else
                Me.CheckCombo(txtBearbeiter, Value)
            End If

        End Set
    End Property

    Public Property FilterBerichtszeitraum() As Boolean
        Get
            ' Without an application the filter reads as off. The stored "0" or "1" text is
            ' converted to Boolean on return.
            If _App Is Nothing Then Return False
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterBerichtszeitraum", CStr(0))
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Return
            ' The year list is rebuilt after saving, so a selected year outside the new range
            ' falls back to "0". Only in that case is the study-area list rebuilt, because its
            ' filter depends on the year.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterBerichtszeitraum", CStr(IIf(value, "1", "0")))

            Me.RefreshCombos_Jahre()

            If Me.Jahr = 0 Then
                Me.RefreshCombos_Orte()
            End If

            RaiseEvent SelectionChanged()

        End Set
    End Property

    Public Property FilterOrteBundesland() As Boolean
        Get
            If _App Is Nothing Then Return False
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterOrteBundesland", CStr(0))
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Return
            ' WhereClause_UG reads this setting, so the study-area list is rebuilt right after
            ' saving. RefreshCombos_Orte raises SelectionChanged itself, and the setter raises it
            ' once more.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterOrteBundesland", CStr(IIf(value, "1", "0")))

            Me.RefreshCombos_Orte()

            RaiseEvent SelectionChanged()

        End Set
    End Property

#End Region


#Region "Methoden"

    ''' <summary>
    ''' Moves to the following study area in table order. It does nothing at the end of the list and
    ''' raises SelectionChanged only if the resulting selection is valid.
    ''' </summary>
    Public Sub NavigateNext()
        Dim sGUID_Ort As String = ""

        sGUID_Ort = GUID_Ort_Next
        If GUID_Empty(sGUID_Ort) Then Return

        SetGUID_Ort_UG(sGUID_Ort, True)
    End Sub
    ''' <summary>
    ''' Moves to the preceding study area in table order. It does nothing at the start of the list
    ''' and raises SelectionChanged only if the resulting selection is valid.
    ''' </summary>
    Public Sub NavigatePrev()
        Dim sGUID_Ort As String = ""

        sGUID_Ort = GUID_Ort_Prev
        If GUID_Empty(sGUID_Ort) Then Return

        SetGUID_Ort_UG(sGUID_Ort, True)
    End Sub

    ''' <summary>
    ''' Creates both popups on LayoutMain. Every item routes to Menu_Clicked with its ID as tag, and
    ''' the two check items start from the stored filter settings.
    ''' </summary>
    Private Sub CreateContextMenu()
        _ContextMenu = _MenuHelfer.AddContextMenu(Me.LayoutMain)

        '// Neues Teilgebiet
        _MenuHelfer.AddContextMenuItem("Neues Teilgebiet hinzufügen", _
                                       cMenu_AddTeilgebiet, 0, eIcons16.Icon_AccessSubformTable, _
                                       "Legt ein neues Teilgebiet im Untersuchungsgebiet an.", Keys.None, True, True, _
                                       False, False, AddressOf Menu_Clicked)

        _ContextMenuArt = _MenuHelferArt.AddContextMenu(Me.LayoutMain)
        '// Orte/Softwaredaten neu laden
        _MenuHelferArt.AddContextMenuItem("Auswahllisten neu laden", _
                                       cMenu_ReloadList, 0, eIcons16.Icon_Undo, _
                                       "Lädt die Auswahllisten neu aus der Datenbank.", Keys.None, True, True, _
                                       False, False, AddressOf Menu_Clicked)


        _MenuHelferArt.AddContextMenuCheckItem("nur aktuellen Berichtszeitraum verwenden", _
                                               cMenu_FilterBerichtszeitraum, Me.FilterBerichtszeitraum, _
                                               "Jahresbereich auf den aktuellen Berichtszeitraum filtern", _
                                               False, AddressOf Menu_Clicked)

        _MenuHelferArt.AddContextMenuCheckItem("Ortsliste nach Bundesland filtern", _
                                               cMenu_FilterOrteBundesland, Me.FilterOrteBundesland, _
                                               "Ortsliste nach BfN-Ortskennung für das ausgewählte Bundesland filtern", _
                                               False, AddressOf Menu_Clicked)

    End Sub

    Private Sub CreateHeaderButtons()
        ' Keeps the header buttons and click handlers from being added twice.
        If _cmdMenu Is Nothing = False Then Exit Sub
        _cmdMenu = Me.NeuerKopfknopf("Menü der Teilgebiete")
        _cmdMenuArt = Me.NeuerKopfknopf("Menü der Auswahl")

        Me.grpTeilgebiete.CustomHeaderButtons.Clear()
        Me.grpTeilgebiete.CustomHeaderButtons.Add(_cmdMenu)
        ' Both group boxes share HeaderButton_Click, which tells the two buttons apart by
        ' reference.
        AddHandler Me.grpTeilgebiete.CustomButtonClick, AddressOf HeaderButton_Click

        Me.grpAuswahl.CustomHeaderButtons.Clear()
        Me.grpAuswahl.CustomHeaderButtons.Add(_cmdMenuArt)
        AddHandler Me.grpAuswahl.CustomButtonClick, AddressOf HeaderButton_Click

    End Sub

    ''' <summary>
    ''' Builds an image-only header button whose text serves as caption and tooltip. The image is
    ''' read through _App, so _App must be set.
    ''' </summary>
    Private Function NeuerKopfknopf(ByVal sToolTip As String) As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
        Dim ret As New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton

        With ret
            .Caption = sToolTip
            .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_MultiSelectMenu)
            .ToolTip = sToolTip

            .UseCaption = False
            .UseImage = True
            .Visible = True
        End With

        Return ret
    End Function

    ''' <summary>
    ''' Runs only once and only after _App is available. RefreshCombos fills the lists before
    ''' RefreshEnabled evaluates them; menus and header buttons come last because they read settings
    ''' and images through _App.
    ''' </summary>
    Private Sub InitControl()
        If _IsInit Then Exit Sub
        If _App Is Nothing Then Exit Sub

        '// Comboboxen initialisieren
        Me.RefreshCombos()

        '// Controls sperren, falls noch nix passt
        Me.RefreshEnabled()

        '+++ Aufklappen in Listbox -> Event für Klick in Listenelement
        '// 20.06.2013 scheint nicht zu reichen - auch zusätzliches Event für IndexChanged - besser für klappens!
        AddHandler ListBox.MouseDoubleClick, AddressOf ListBox_DoubleClick
        ' Both events share one handler, so a single click or keyboard selection sets the sub-area
        ' just as a double click does.
        AddHandler ListBox.SelectedIndexChanged, AddressOf ListBox_DoubleClick

        '+++ Ausgabe-Stand
        Me.ZeigeTeilgebietsstand("")

        Me.CreateContextMenu()
        Me.CreateHeaderButtons()

        _IsInit = True
    End Sub

    ''' <summary>
    ''' sTag lets callers outside the popup pass a menu ID directly. When it is empty, the ID is
    ''' read from the tag of the clicked DXMenuItem. Non-numeric IDs are ignored.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs, Optional ByVal sTag As String = "")
        Dim oMID As Object = Nothing
        Dim olMID As DXMenuItem
        Dim sError As String = ""

        If sTag.Trim() = "" Then
            'Click aus Kontext-Menü
            olMID = TryCast(sender, DXMenuItem)
            If olMID Is Nothing = False Then oMID = olMID.Tag
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oMID) = False Then Exit Sub
        Else
            'Click aus anderem Menü
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) = False Then Exit Sub
            oMID = sTag
        End If

        Select Case CType(oMID, Integer)

            ' Needs a selected study area, update rights and permission to edit that study area.
            ' Each failed check shows a message and returns before the event is raised.
            Case cMenu_AddTeilgebiet
                'Anlegen eines neuen Teilgebietes
                If GUID_Empty(Me.GUID_Ort_UG) Then Exit Sub

                ' Berechtigung prüfen
                If _App.User.HasRights(clsEnums.eUserRights.UPDATE_Data, "", sError, "") = False Then
                    _App.ShowMsgBox_Error("Keine Berechtigung", sError)
                    Exit Sub
                Else
                    ' Prüfen, ob UG bearbeitbar ist
                    If clsGlobalFunctions.CanEditOrt(_App, Me.GUID_Ort_UG, _App.User.GUID_User, sError) = False Then
                        _App.ShowMsgBox_Error("Bearbeitung nicht möglich", sError)
                        Exit Sub
                    End If
                End If

                RaiseEvent AddTeilgebiet()

            Case cMenu_ReloadList
                ' Reloads all cached datasets and rebuilds every list, keeping current selections
                ' where they are still present.
                Me.RefreshCombos()

            ' Toggling goes through the property setters, which persist the new value and rebuild
            ' the affected lists.
            Case cMenu_FilterOrteBundesland
                'Settings
                Me.FilterOrteBundesland = Not (Me.FilterOrteBundesland)

            Case cMenu_FilterBerichtszeitraum
                Me.FilterBerichtszeitraum = Not (Me.FilterBerichtszeitraum)

        End Select

    End Sub

    ''' <summary>
    ''' Überprüft den Inhalt einer Combobox gegen eine bestimmte Wertebasis
    ''' </summary>
    ''' <param name="Control"></param>
    ''' <remarks></remarks>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        ' Rebuilds the list behind txtBearbeiter, txtArt or txtUG, chosen by reference comparison,
        ' then assigns sValue; other controls pass through unchanged. Each branch builds a new
        ' data table when the control has none or the dataset is no longer cached; otherwise it
        ' only clears values in the existing table.
        Dim oListColumns As New Generic.List(Of String)

        Dim oDatatable As DataTable
        Dim sDisplayValue As String = ""
        Dim sSQLWhere As String = ""

        If _App Is Nothing Then Exit Sub

        If Control Is txtBearbeiter Then
            '+++ VOLL

            If sValue.Trim() = "" Then sValue = FormatGUID_Std(New Guid().Empty.ToString())

            ' An empty sValue has already been replaced by the formatted empty GUID. The Users_All
            ' table is built when missing or uncached; otherwise it is only cleared of values.
            If txtBearbeiter.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Users_All) = False Then
                '// Inititalisieren
                oListColumns.Clear()
                oListColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Users_All))
                With txtBearbeiter
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Users_All, True), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Users_All), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Users_All), oListColumns)
                End With
            Else
                '// Bereits initialisiert - nur leeren
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBearbeiter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Users_All)
            End If

            'Datensatz eintragen
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBearbeiter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Users_All, sValue) = False Then
                ' A value missing from the list is added, so the requested editor can still be
                ' shown and selected.
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBearbeiter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Users_All, sValue)
            End If

            If txtBearbeiter.MustRefresh Then txtBearbeiter.Refresh()
            ' Assigned after the refresh, so the value is matched against the updated list.
            txtBearbeiter.Value = CObj(sValue)
        End If

        If Control Is txtArt Then
            '+++ VOLL
            sDisplayValue = "Art_User_Display"

            ' "0" stands for no species; ID_Art later turns it into 0.
            If sValue.Trim() = "" Then sValue = "0"

            If txtArt.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Arten_FFH) = False Then
                '// Inititalisieren
                oListColumns.Clear()

                oListColumns.Add(sDisplayValue)

                'Filter auf Monitoring (immer voll) oder Kartierung (letzte Ergebnisse)
                sSQLWhere = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Me.Application)
                ' The ID list from GetFFHIDsArtInSQL is wrapped as ID_Art IN (...). An empty
                ' result leaves the species list unfiltered.
                If sSQLWhere.Trim() <> "" Then
                    sSQLWhere = "ID_Art IN (" + sSQLWhere + ")"
                End If

                With txtArt
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Arten_FFH, True, , , sSQLWhere), _
                                  sDisplayValue, _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Arten_FFH), oListColumns)
                End With
            Else
                '++Spezialangabe CC Sichtbare Spalte anpassen
                oListColumns.Clear()
                oListColumns.Add(sDisplayValue)

                ' On reuse only the visible column is reset and values cleared, so the list keeps
                ' the filter it was built with until its dataset leaves the cache.
                txtArt.VisibleColumns = oListColumns

                '// Bereits initialisiert - nur den Inhalt leeren
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Arten_FFH)
            End If

            ' Ensures Art_User_Display is the shown column even if the table was first bound with
            ' another display member.
            If txtArt.DisplayMember <> sDisplayValue Then txtArt.DisplayMember = sDisplayValue

            With txtArt
                '////////////////////////
                '+++ Umbau 26.07.2011: GRAUMARKIERUNG entfernen
                .AddStyle("HasBewertungen", "0", Color.DarkGray, FontStyle.Regular)
                ' Species rows whose HasBewertungen is "0" get the dark grey style before the
                ' refresh and the value assignment.
                If .MustRefresh Then .Refresh()
                .Value = CObj(sValue)
            End With
        End If

        If Control Is txtUG Then
            '+++ VOLL
            sSQLWhere = Me.WhereClause_UG

            ' On SQL Server the braces around GUIDs in the clause are turned into single quotes.
            If _App.Database.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer Then
                sSQLWhere = sSQLWhere.Replace("{", "'").Replace("}", "'")
            End If

            If txtUG.DataTable Is Nothing = False Then
                ' Tag holds the clause the current table was built with. When species, year or the
                ' Bundesland filter change the clause, the table is dropped and rebuilt below.
                If txtUG.Tag.ToString() <> sSQLWhere Then txtUG.ClearDataTable()
            End If

            If sValue.Trim() = "" Then sValue = FormatGUID_Std(New Guid().Empty.ToString())

            If txtUG.DataTable Is Nothing = True Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Orte_FFH) = False Then
                oListColumns.Clear()
                oListColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Orte_FFH))
                'CC NEU: Datatable
                oDatatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Orte_FFH, True, , , sSQLWhere)
                ' UpdateFFHSelectorUGTable adjusts the freshly loaded table for the current
                ' species and year before binding; the reuse branch applies it to the existing
                ' table too.
                Application.NetObjects.Functions.UpdateFFHSelectorUGTable(Application, oDatatable, Me.ID_Art, 0, Me.Jahr)

                With txtUG
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(oDatatable, _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Orte_FFH), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Orte_FFH), oListColumns)
                End With
            Else
                '// Bereits initialisiert - Tabelle aktualisieren und den Inhalt leeren
                Application.NetObjects.Functions.UpdateFFHSelectorUGTable(Application, txtUG.DataTable, Me.ID_Art, 0, Me.Jahr)

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtUG.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Orte_FFH)
            End If

            ' A value that is no longer in the filtered list is replaced by the empty GUID.
            ' GUID_Ort_UG then returns "", and the dependent editors get locked.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtUG.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Orte_FFH, sValue) = False Then
                sValue = FormatGUID_Std(New Guid().Empty.ToString())
            End If

            With txtUG
                '//////////////////////////////////////////////////////////////
                '//++ Umbau 26.07.2011: GRAUMARKIERUNG des TEXTES löschen
                .AddStyle("HasBewertungen", "0", Color.DarkGray, FontStyle.Regular)
                ' Stores the clause for the comparison on the next call.
                .Tag = sSQLWhere
                If .MustRefresh = True Then .Refresh()
                .Value = CObj(sValue)
            End With
        End If

    End Sub

    Public Sub RefreshCombos()
        '+++ VOLL

        Me.UseWaitCursor = True
        ' The wait cursor is set and messages are pumped so the cursor is painted before the slow
        ' dataset reloads.
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        '// Listen aktualisieren
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Arten_FFH)
        ' All five cached datasets are reloaded before any combo is rebuilt, so the InCache checks
        ' in CheckCombo see fresh data.
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Orte_FFH)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Bundeslaender)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Bundeslaender_with_Ausland)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Users_All)

        'Reihenfolge WICHTIG!!!!!!!
        Me.CheckCombo(txtArt, CStr(Me.ID_Art))
        ' WhereClause_UG reads ID_Art, so txtArt is rebuilt before txtUG, and RefreshTeilgebiete
        ' reads the study area just set. Each call passes the current value, so a selection that
        ' is still valid survives the reload.
        Me.CheckCombo(txtUG, Me.GUID_Ort_UG)
        Me.CheckCombo(txtBearbeiter, Me.GUID_Beobachter)
        Me.RefreshCombos_Jahre()
        Me.RefreshTeilgebiete()

        '// Controls sperren, falls noch nix passt
        Me.RefreshEnabled()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

        ' Pumps messages again so the restored cursor and refreshed lists are painted.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Unlocks the selectors in order: species always, year once a species is set, study area once
    ''' a year is set, sub-area and editor once a study area is set, and the editor is writable only
    ''' with CanEdit. Example: species set but year "0" leaves the year editable and the other three
    ''' locked.
    ''' </summary>
    Private Sub RefreshEnabled()
        '+++ VOLL
        txtArt.IsReadOnly = False
        txtArt.IsButtonEnabled = True
        '25.07.2011: Art wird immer sichtbar!!!!!!

        If Me.ID_Art = 0 Then
            '+++ VOR AUSWAHL ART
            '// UG sperren
            txtUG.IsReadOnly = True
            txtUG.IsButtonEnabled = False
            '// TG sperren
            txtTG.IsReadOnly = True
            txtTG.IsButtonEnabled = False
            '// Bearbeiter sperren
            txtBearbeiter.IsReadOnly = True
            txtBearbeiter.IsButtonEnabled = False

            'jahr sperren
            txtJahr.IsReadOnly = True

        Else
            'Jahr sichtbar und aktiv machen
            txtJahr.IsReadOnly = False

            If Me.Jahr = 0 Then
                '+++ VOR AUSWAHL JAHR
                '// UG sperren
                txtUG.IsReadOnly = True
                txtUG.IsButtonEnabled = False
                '// TG sperren
                txtTG.IsReadOnly = True
                txtTG.IsButtonEnabled = False
                '// Bearbeiter sperren
                txtBearbeiter.IsReadOnly = True
                txtBearbeiter.IsButtonEnabled = False

            Else
                '+++ NACH AUSWAHL JAHR
                '// UG
                txtUG.IsReadOnly = False
                txtUG.IsButtonEnabled = True

                '20.06.2013: nur reagieren, wenn UG noch nicht ausgewählt
                If Me.GUID_Ort_UG = "" Then
                    '// TG sperren
                    txtTG.IsReadOnly = True
                    txtTG.IsButtonEnabled = False
                    '// Bearbeiter sperren
                    txtBearbeiter.IsReadOnly = True
                    txtBearbeiter.IsButtonEnabled = False
                Else
                    '// TG
                    txtTG.IsReadOnly = False
                    txtTG.IsButtonEnabled = True
                    '// Bearbeiter - Hier Leserechte auf ReadOnly
                    txtBearbeiter.IsReadOnly = Not (Me.CanEdit)
                    txtBearbeiter.IsButtonEnabled = Me.CanEdit
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the year list from scratch on each call. It holds a "- keine Auswahl -" row with
    ''' value "0", then one row per year from a computed start year to the current year, each
    ''' flagged by whether assessment data exist for the species.
    ''' </summary>
    Private Sub RefreshCombos_Jahre()

        Dim lMax As Integer = 0
        Dim lStandAnzeigen As Integer = 0
        Dim oDatatable As DataTable = Nothing
        Dim oRow As DataRow

        Dim oListColumns As New Generic.List(Of String)
        Dim sNowJahr As String = ""
        Dim bLoadedOK As Boolean = False

        Dim sb As New StringBuilder

        If _App Is Nothing Then Exit Sub

        'aktuelle Auswahl übernehmen
        sNowJahr = CStr(NZ(txtJahr.Value, ""))
        ' A blank selection is treated as "0" so the CInt comparison in the loop gets a number.
        If sNowJahr.Trim() = "" Then sNowJahr = "0"

        '+++ Jahres-Datatable vorbereiten
        oDatatable = New DataTable
        oDatatable.Columns.Add(New DataColumn("ValueColumn", Type.GetType("System.String")))
        oDatatable.Columns.Add(New DataColumn("DisplayColumn", Type.GetType("System.String")))
        oDatatable.Columns.Add(New DataColumn("HasBewertungen", Type.GetType("System.Int32")))

        oRow = oDatatable.NewRow()
        With oRow
            .Item("ValueColumn") = "0"
            .Item("DisplayColumn") = "- keine Auswahl -"
            ' The no-selection row gets HasBewertungen 1, so it is never greyed.
            .Item("HasBewertungen") = 1
        End With
        oDatatable.Rows.Add(oRow)

        '+++ aktuelles Jahr feststellen
        If Me.FilterBerichtszeitraum Then
            'Nur den Beginn des aktuellen Berichtszeitraumes einstellen -
            'Anfangsjahre oder 2008?
            lStandAnzeigen = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Now.Year)
        Else
            'volle Liste - ermittelt wird das erste Jahr der vorhandenen Bewertungen
            If Me.ID_Art > 0 Then
                'Das Jahr, aus dem schon Daten vorhanden sind
                lStandAnzeigen = NZ(_App.NetObjects.Access.DMin(_App.Database.OLEDBConnection, "Jahr", _
                                                                "tblFFHBewertung", "Flag_Zeitraum=0 AND ID_Art=" + CStr(Me.ID_Art) + _
                                                                " AND NOT ID_KBS IN (" + Me.Application.NetObjects.Functions.GetIDKBSInSQLGesamtbewertung() + ")", _
                                                                _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), Now.Year)
            Else
                'Das erste jahr aller ffh-Gebiete
                lStandAnzeigen = NZ(_App.NetObjects.Access.DMin(_App.Database.OLEDBConnection, "Jahr", _
                                                                "tblFFHBewertung", "Flag_Zeitraum=0 AND NOT ID_KBS IN (" + Me.Application.NetObjects.Functions.GetIDKBSInSQLGesamtbewertung() + ")", _
                                                                _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), Now.Year)
            End If

            ' Lowers the start to the earliest start year of periods 3 to 7, which also replaces a
            ' 0. Example: if DMin returns 2012 and the earliest of those period starts is 2007,
            ' the list starts at 2007. With the period filter on, this step is skipped and only
            ' the current period's start is used.
            For lZR As Integer = 3 To 7
                If lStandAnzeigen > _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(lZR) OrElse lStandAnzeigen = 0 Then _
                    lStandAnzeigen = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(lZR)
            Next
        End If

        'Beginnjahr festlegen...
        If lStandAnzeigen < 2006 Then lStandAnzeigen = 2006

        'Datensätze anhängen
        sb.Clear()
        ' This join text is passed as the domain of DCount for each year. tblFFHKBS supplies
        ' ID_Projekt and tblGeometrie the period flag used in the criteria.
        sb.Append("tblFFHBewertung INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS=tblFFHKBS.ID_KBS ")
        sb.Append("INNER JOIN tblGeometrie ON tblFFHBewertung.GUID_Ort=tblGeometrie.GUID_Ort")
        ' After the clamp the start is at least 2006. Example: a computed start of 2004 becomes
        ' 2006, and the loop lists each year up to the current year.
        For i As Integer = lStandAnzeigen To Now.Year

            '+++ Höchste und Niedrigste zuweisen
            If lMax = 0 Then
                lMax = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(i)
            Else
                If _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(i) > lMax Then lMax = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(i)
            End If

            oRow = oDatatable.NewRow()
            With oRow
                .Item("ValueColumn") = i.ToString()
                .Item("DisplayColumn") = i.ToString()
            End With

            '////////////////////////////////////////
            '+++ 26.07.2011: NEU!!!!!!!!!!!!!
            'wenn kein Datensatz in ProFFH für Art UND Jahr --> GRAU
            If _App.Database.DCount("*", sb.ToString(), "tblFFHBewertung.Flag_Zeitraum=0 AND tblFFHBewertung.ID_Art=" + _
                                                        CStr(Me.ID_Art) + " AND tblFFHBewertung.Jahr=" + i.ToString() + " AND tblFFHKBS.ID_Projekt=1 AND " + _
                                                        "tblGeometrie.Flag_FFHZeitraum_" + _App.NetObjects.Functions.GetFFHDataPeriodNumber(i).ToString() + "=1") > 0 Then
                ' One DCount per listed year. A year gets 1 only if tblFFHBewertung has a row with
                ' Flag_Zeitraum 0 for this species and year, in project 1, on a geometry flagged
                ' for that year's period; otherwise it gets 0 and is greyed. With no species
                ' selected, the query uses ID_Art 0.
                oRow.Item("HasBewertungen") = 1
            Else
                oRow.Item("HasBewertungen") = 0
            End If
            '////////////////////////////////////////

            oDatatable.Rows.Add(oRow)

            ' Tracks whether the previous selection is among the listed years. If not, the value
            ' is reset to "0" after the loop, so a year dropped by the filter or range is cleared.
            If i = CInt(sNowJahr) Then bLoadedOK = True
        Next
        If bLoadedOK = False Then sNowJahr = "0"

        oListColumns.Add("DisplayColumn")
        With txtJahr
            '////////////////////////
            '+++ Umbau 26.07.2011: GRAUMARKIERUNG entfernen
            .AddStyle("HasBewertungen", "0", Color.DarkGray, FontStyle.Regular)
            ' Bound with DisplayColumn shown and ValueColumn as value, after the grey style for
            ' HasBewertungen 0 is registered.
            .AddDataTable(oDatatable, "DisplayColumn", "ValueColumn", oListColumns)

            .Value = CObj(sNowJahr)
            .Refresh()
        End With

    End Sub

    ''' <summary>
    ''' Applies a complete selection from outside, in dependency order: species, year list, year,
    ''' study-area list, study area, then Bundesland, sub-areas, enabled states and editor. It ends
    ''' with one SelectionChanged.
    ''' </summary>
    Public Sub SetData(ByVal ID_Art As Integer, ByVal Jahr As Integer, ByVal GUID_Ort As String)

        txtArt.Value = CStr(ID_Art)

        Dim JahrFormUebergabe As Integer

        ' Maps the year to the end of its reporting period. If that differs from the current
        ' period's end, the period filter is switched off so the year is present in the rebuilt
        ' list.
        JahrFormUebergabe = Me.Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr)

        If JahrFormUebergabe <> Me.Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Now.Year) Then
            If Me.FilterBerichtszeitraum Then Me.FilterBerichtszeitraum = False
        End If

        ' Rebuilt after the species is set, so the year assigned next comes from a list built for
        ' that species. The study-area list is then built with species and year both set.
        Me.RefreshCombos_Jahre()
        txtJahr.Value = CStr(Jahr)
        Me.RefreshCombos_Orte()

        'Zentrale Zuweisung der Werte 08.10.2013
        txtUG.Value = FormatGUID_Std(GUID_Ort)

        ' Aligns the application's Bundesland with the newly assigned study area before its
        ' sub-areas are loaded.
        Me.CheckBundesland()

        '----------------------23.10.2015
        Me.RefreshTeilgebiete()

        Me.RefreshEnabled()

        ' The editor is reset to the empty GUID for the new selection.
        Me.CheckCombo(txtBearbeiter, "")

        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' Rebuilds the study-area list and clears its selection, because CheckCombo with "" stores the
    ''' empty GUID. It then rebuilds sub-areas, enabled states and the editor, and always raises
    ''' SelectionChanged.
    ''' </summary>
    Private Sub RefreshCombos_Orte()

        CheckCombo(txtUG, "")

        Me.RefreshTeilgebiete()

        Me.RefreshEnabled()

        Me.CheckCombo(txtBearbeiter, "")

        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' A species change alters both the year flags and the study-area filter, so both lists are
    ''' rebuilt. RefreshCombos_Orte clears the study area and raises SelectionChanged itself; the
    ''' guarded raise here fires only if SelectionValid still holds.
    ''' </summary>
    Private Sub txtArt_ValueChanged(ByVal Sender As Object, Optional ByVal FireEvent As Boolean = True) Handles txtArt.ValueChanged

        Me.RefreshCombos_Jahre()

        Me.RefreshCombos_Orte()

        Me.CheckCombo(Me.txtBearbeiter, "")

        If Me.SelectionValid Then
            If FireEvent Then RaiseEvent SelectionChanged()
        End If
    End Sub

    ''' <summary>
    ''' Called before a header menu opens so that no dropdown stays open over the popup.
    ''' </summary>
    Public Sub CloseCombos()
        Me.txtArt.ClosePopup(False)
        Me.txtBearbeiter.ClosePopup(False)
        Me.txtTG.ClosePopup(False)
        Me.txtUG.ClosePopup(False)
    End Sub
    ''' <summary>
    ''' A sub-area change resets the editor and always raises SelectionChanged, even when the
    ''' selection is not valid.
    ''' </summary>
    Private Sub txtTG_ValueChanged(ByVal Sender As Object) Handles txtTG.ValueChanged
        Me.CheckCombo(Me.txtBearbeiter, "")
        RaiseEvent SelectionChanged()
    End Sub
    ''' <summary>
    ''' The Bundesland is synchronized first, so the sub-area list and later study-area rebuilds use
    ''' the new study area's Bundesland.
    ''' </summary>
    Private Sub txtUG_ValueChanged(ByVal Sender As Object) Handles txtUG.ValueChanged
        Me.CheckBundesland()
        Me.RefreshTeilgebiete()
        Me.RefreshEnabled()
        Me.CheckCombo(Me.txtBearbeiter, "")
        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' Switches the application-wide Bundesland to the one derived from the study area's BfN ID,
    ''' leaving it alone when that is Unknown or already current. WhereClause_UG reads this value,
    ''' so the next filtered study-area rebuild follows it.
    ''' </summary>
    Private Sub CheckBundesland()
        If Me.Ort_UG Is Nothing Then Exit Sub
        If Me.Ort_UG.Bundesland_ID_Ort_FFH_BfN = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Unknown Then Exit Sub
        If _App.System.Bundesland = Me.Ort_UG.Bundesland_ID_Ort_FFH_BfN Then Exit Sub

        _App.System.Bundesland = Me.Ort_UG.Bundesland_ID_Ort_FFH_BfN
    End Sub

    ''' <summary>
    ''' Rebuilds ListBox and txtTG from the child places of the selected study area. Without
    ''' children both are emptied. With children, a no-selection row is appended, the list is
    ''' filled, the current sub-area is kept if still present, and the group caption shows the
    ''' count.
    ''' </summary>
    Public Sub RefreshTeilgebiete()

        '+++ 10.10.2010
        Dim oDatatable As DataTable = Nothing
        Dim sWhere As String = Me.WhereClause_TG
        Dim sGUID_Ort_TG As String = ""

        Dim oRow As DataRow
        Dim oItem As NORNERIO.Standard.Controls.DevEx.ListItem
        Dim oListColumns As New List(Of String)
        Dim bHasTeilflaechen As Boolean = False

        ' Children are further restricted to places with ID_Ortstyp 13 in tblGeometrieOrtstypen.
        ' WhereClause_TG never returns an empty string, so this is always appended.
        If sWhere.Trim() <> "" Then sWhere = sWhere.Trim() + " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (13))"

        If Me.Ort_UG Is Nothing Then
            oDatatable = Nothing
        Else
            oDatatable = Me.Ort_UG.Child_Datatable(sWhere, False, False, True)
            If oDatatable.Rows.Count > 0 Then bHasTeilflaechen = True
        End If

        If bHasTeilflaechen = False Then
            '// Alles zurücksetzen
            Me.ListBox.Items.Clear()

            '+++Umbau 23.02.2012: immer neue DT
            ''Force leere Datensätze
            oDatatable = _App.NetObjects.Functions.GetEmptyComboBoxDataTable(True)

            ' A new empty combo table is bound each time, so no rows from a previous study area
            ' remain; the value becomes the empty GUID.
            oListColumns.Clear()
            oListColumns.Add("DisplayMember")
            With Me.txtTG
                .ClearDataTable()
                .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                .OwnerForm = Me.ParentForm
                .AddDataTable(oDatatable, "DisplayMember", "ValueMember", oListColumns)
                .Refresh()
                .Value = CObj(FormatGUID_Std(New Guid().Empty.ToString()))
            End With

            'Beschriftung:
            Me.ZeigeTeilgebietsstand("")

        Else
            '+++ In Datatable

            '// ListBox initialisieren
            oRow = oDatatable.NewRow()
            ' The no-selection row is added at the end of the table, so it appears last in ListBox
            ' and txtTG. Its empty GUID lets ListBox_DoubleClick clear the sub-area.
            oRow("Ortsbezeichnung") = "- keine Auswahl -"
            oRow("GUID_Ort") = FormatGUID_Std(New Guid().Empty.ToString())
            oDatatable.Rows.Add(oRow)

            '++ Variable setzen, dass die Liste gefüllt wird!
            'Auszulösendes Event aus ändertext unterdrücken!!!!
            _ListeWirdGefuellt = True
            With Me.ListBox
                '// ListBox mit Flächen füllen
                .Items.Clear()
                For Each rowData As DataRow In oDatatable.Rows
                    ' Rows with a blank Ortsbezeichnung are skipped; each item keeps its GUID in
                    ' Tag for ListBox_DoubleClick.
                    If NZ(rowData("Ortsbezeichnung"), "").ToString().Trim() <> "" Then
                        oItem = New NORNERIO.Standard.Controls.DevEx.ListItem(CStr(NZ(rowData("Ortsbezeichnung"), "")))
                        oItem.Tag = NZ(rowData("GUID_Ort"), "").ToString().Trim()

                        .Items.Add(oItem)
                    End If
                Next

                '// Falls Liste gefüllt, -1 als SelectedIndex setzen
                .SelectedIndex = -1
            End With

            '++ Liste wird nicht mehr gefüllt
            _ListeWirdGefuellt = False

            If _App.Database.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer Then
                sWhere = sWhere.Replace("{", "'").Replace("}", "'")
            End If

            sGUID_Ort_TG = CStr(NZ(txtTG.Value, ""))
            If sGUID_Ort_TG.Trim() = "" Then sGUID_Ort_TG = FormatGUID_Std(New Guid().Empty.ToString())

            '// Abgleichen des Textfeldes mit Datatable - CC kann keine Referenz auf SubTables bestimmen
            bHasTeilflaechen = False
            ' bHasTeilflaechen is reused as a found flag. The sub-area in txtTG is kept only if it
            ' still appears in the new table; otherwise the empty GUID is assigned.
            For Each oR2 As DataRow In oDatatable.Rows
                If GUID_Equal(NZ(oR2("GUID_Ort"), "").ToString(), sGUID_Ort_TG) Then bHasTeilflaechen = True
            Next
            If bHasTeilflaechen = False Then sGUID_Ort_TG = FormatGUID_Std(New Guid().Empty.ToString())

            oListColumns.Clear()
            oListColumns.Add("Ortsbezeichnung")
            With txtTG
                .ClearDataTable()
                .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                .OwnerForm = Me.ParentForm
                .AddDataTable(oDatatable, "Ortsbezeichnung", "GUID_Ort", oListColumns)
                .Refresh()

                .Value = CObj(sGUID_Ort_TG)
            End With

            ' ListBox holds the children plus the no-selection row, so one is subtracted. Example:
            ' three named children give four items and the caption "Zugehörige Teilgebiete (3)";
            ' with only the no-selection row, the plain caption is shown.
            Select Case ListBox.Items.Count - 1
                Case 0
                    ZeigeTeilgebietsstand("")
                Case 1
                    ZeigeTeilgebietsstand("1")
                Case Else
                    ZeigeTeilgebietsstand(CStr(ListBox.Items.Count - 1))
            End Select


            Me.RefreshEnabled()
            Me.CheckCombo(txtBearbeiter, "")

            ' Only this branch refreshes enabled states and raises SelectionChanged; after the
            ' empty branch, the callers do that themselves.
            RaiseEvent SelectionChanged()
        End If


    End Sub
    Public Sub ClearSelectionTeilgebiete()
        ' Setting -1 fires SelectedIndexChanged, but ListBox_DoubleClick returns because no item
        ' is selected, so txtTG keeps its value.
        Me.ListBox.SelectedIndex = -1
    End Sub
    Private Sub SetGUID_Ort_UG(ByVal sGUID_Ort_UG As String, Optional ByVal FireEvent As Boolean = True)
        ' No-op when this study area is already selected, so nothing is rebuilt and no event is
        ' raised. FireEvent False lets callers change it silently.
        If GUID_Equal(Me.GUID_Ort_UG, sGUID_Ort_UG) Then Exit Sub

        '// Werte setzen
        txtUG.Value = CObj(sGUID_Ort_UG)

        '+++ Bundesland feststellen
        CheckBundesland()

        'TGEbs neu aufbauen und checken
        Me.RefreshTeilgebiete()
        Me.RefreshEnabled()
        Me.CheckCombo(Me.txtBearbeiter, "")

        If Me.SelectionValid Then
            If FireEvent Then RaiseEvent SelectionChanged()
        End If
    End Sub

    Private Sub SetGUID_Ort_TG(ByVal sGUID_Ort_TG As String, Optional ByVal FireEvent As Boolean = True)
        'GUID_UG feststellen
        Dim sGUID_Ort_UG As String = _App.NetObjects.Functions.GetGUID_Ort_UG(_App, sGUID_Ort_TG)

        ' The owning study area comes from GetGUID_Ort_UG. It is switched without an event first,
        ' so the sub-area list is rebuilt for that parent before txtTG is assigned.
        If GUID_Equal(sGUID_Ort_UG, Me.GUID_Ort_UG) = False Then Me.SetGUID_Ort_UG(sGUID_Ort_UG, False)

        'TG setzen
        txtTG.Value = CObj(sGUID_Ort_TG)

        ' Enabled states and the editor are refreshed for the new sub-area; the event is raised
        ' only for a valid selection.
        RefreshEnabled()
        Me.CheckCombo(Me.txtBearbeiter, "")

        If Me.SelectionValid Then
            If FireEvent Then RaiseEvent SelectionChanged()
        End If
    End Sub
    ''' <summary>
    ''' A year change alters the period flag in the study-area filter, so the list is rebuilt while
    ''' passing the current study area. CheckCombo resets it to empty if it drops out of the new
    ''' list.
    ''' </summary>
    Private Sub txtJahr_ValueChanged(ByVal Sender As Object, Optional ByVal FireEvent As Boolean = True) Handles txtJahr.ValueChanged
        '+++ VOLL
        CheckCombo(txtUG, Me.GUID_Ort_UG)

        Me.RefreshTeilgebiete()

        Me.RefreshEnabled()
        Me.CheckCombo(Me.txtBearbeiter, "")

        If Me.SelectionValid Then
            If FireEvent Then RaiseEvent SelectionChanged()
        End If
    End Sub
    ''' <summary>
    ''' Handles both double clicks and index changes. It copies the GUID stored in the selected
    ''' item's Tag into txtTG.
    ''' </summary>
    Private Sub ListBox_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim oItem As NORNERIO.Standard.Controls.DevEx.ListItem
        Dim sGUID_Ort_TG As String

        '++ Setzen der SelectedList wurde ausgelöst
        If _ListeWirdGefuellt Then Exit Sub

        If ListBox.SelectedItems.Count = 0 Then Exit Sub

        oItem = CType(ListBox.SelectedItem, NORNERIO.Standard.Controls.DevEx.ListItem)

        sGUID_Ort_TG = CStr(oItem.Tag)

        ' The no-selection item carries the empty GUID, which is stored in formatted form like the
        ' other empty values.
        If GUID_Empty(sGUID_Ort_TG) Then
            txtTG.Value = FormatGUID_Std(New Guid().Empty.ToString())
        Else
            txtTG.Value = sGUID_Ort_TG
        End If

        ' Enabled states, the editor reset and the event happen only when species, year and study
        ' area are set.
        If Me.SelectionValid Then
            Me.RefreshEnabled()
            Me.CheckCombo(txtBearbeiter, "")
            RaiseEvent SelectionChanged()
        End If

    End Sub
    Private Sub txtBearbeiter_ValueChanged(ByVal Sender As Object) Handles txtBearbeiter.ValueChanged
        RaiseEvent BearbeiterChanged()
    End Sub

    Private Sub HeaderButton_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
        ' Clicks without an event argument or button are ignored.
        If e Is Nothing = True OrElse e.Button Is Nothing = True Then Exit Sub

        '+++ Kombos zu machen
        Me.CloseCombos()

        If e.Button Is _cmdMenu Then
            If _ContextMenu Is Nothing Then Exit Sub

            ' The popup appears at the mouse position, converted into LayoutMain client
            ' coordinates.
            Me._ContextMenu.ShowPopup(Me.LayoutMain, Me.LayoutMain.PointToClient(System.Windows.Forms.Control.MousePosition))

            Exit Sub
        ElseIf e.Button Is _cmdMenuArt Then
            If _ContextMenuArt Is Nothing Then Exit Sub
            ' Check marks are set from the stored settings before showing, because the settings
            ' can change after the menu is built, for example when SetData switches off the period
            ' filter.
            Me.RefreshMenuChecks()
            Me._ContextMenuArt.ShowPopup(Me.LayoutMain, Me.LayoutMain.PointToClient(System.Windows.Forms.Control.MousePosition))

            Exit Sub
        End If

    End Sub

    Private Sub RefreshMenuChecks()
        SetMenuCheck(cMenu_FilterOrteBundesland, Me.FilterOrteBundesland)
        SetMenuCheck(cMenu_FilterBerichtszeitraum, Me.FilterBerichtszeitraum)
    End Sub

    Private Sub SetMenuCheck(ByVal nMenu As Integer, ByVal bChecked As Boolean)
        ' IDs not found in the selection menu are ignored.
        Dim oMI As DXMenuCheckItem = _MenuHelferArt.GetMenuCheckItem(_ContextMenuArt, nMenu)
        If oMI Is Nothing Then Exit Sub

        oMI.Checked = bChecked
    End Sub

    Private Sub ZeigeTeilgebietsstand(ByVal sStand As String)
        ' An empty sStand gives the caption without a count.
        If sStand.Trim() = "" Then
            grpTeilgebiete.Text = "Zugehörige Teilgebiete"
        Else
            grpTeilgebiete.Text = "Zugehörige Teilgebiete (" + sStand + ")"
        End If
    End Sub

#End Region

End Class
End Namespace
