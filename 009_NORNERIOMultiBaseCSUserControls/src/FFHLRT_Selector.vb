' Cascading selector user control. The user picks an LRT in txtLRT, then a reporting period in
' txtJahr, then a UG in txtUG filtered by both, then optionally a Teilgebiet through txtTG or the
' ListBox, plus a Bearbeiter in txtBearbeiter. Each ValueChanged handler rebuilds the lists below
' it through RefreshCombos_Jahre, CheckCombo and RefreshTeilgebiete, calls RefreshEnabled so that
' a level unlocks only when the level above holds a value, and raises SelectionChanged for the
' host. Nearly every lookup goes through _App, so Application must be assigned first; that
' assignment runs InitControl once. Two registry-backed filter flags narrow the period list and
' the UG list.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Text
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls

Public Class FFHLRT_Selector

    ''' <summary>
    ''' Section name for the registry form settings that hold the two filter flags; the application
    ''' title is passed alongside it, so each application keeps its own flags.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.FFHLRT_Selector"

    ''' <summary>
    ''' Assigned only through the Application setter. The filter getters fall back to False while it
    ''' is Nothing, but most other members dereference it directly.
    ''' </summary>
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Cache for Ort_UG; it is rebuilt whenever the GUID in txtUG differs from the one it was
    ''' loaded for.
    ''' </summary>
    Private _Ort_UG As clsOrt = Nothing
    ''' <summary>
    ''' Set at the end of InitControl so that handlers are added and menus are built only once.
    ''' </summary>
    Private _IsInit As Boolean = False
    ''' <summary>
    ''' Only affects txtBearbeiter, and only when a UG is selected (see RefreshEnabled).
    ''' </summary>
    Private _CanEdit As Boolean = False
    ''' <summary>
    ''' Raised after most selection changes. Several raises are conditional on SelectionValid, so
    ''' hosts should check SelectionValid themselves.
    ''' </summary>
    Public Event SelectionChanged()
    ''' <summary>
    ''' Raised only after Menu_Clicked has checked the UG selection, the edit right and CanEditOrt;
    ''' the host performs the actual add.
    ''' </summary>
    Public Event AddTeilgebiet()
    Public Event BearbeiterChanged()
    ''' <summary>
    ''' Menu shown by cmdMenu next to the Teilgebiete header group; holds only the add-Teilgebiet
    ''' item.
    ''' </summary>
    Private WithEvents _ContextMenu As New ContextMenuStrip
    ''' <summary>
    ''' Menu shown by cmdMenuLRT next to Header; holds the reload item and the two filter toggles,
    ''' whose check marks are set each time it opens.
    ''' </summary>
    Private WithEvents _ContextMenuLRT As New ContextMenuStrip

    ''' <summary>
    ''' Each id serves as the item key, in string form, and is passed with the item when it is
    ''' created. Menu_Clicked reads the item's Tag back as a number to dispatch.
    ''' </summary>
    Private Const cMenu_AddTeilgebiet As Integer = 200004
    Private Const cMenu_ReloadList As Integer = 200005
    Private Const cMenu_FilterOrteBundesland As Integer = 200006
    Private Const cMenu_FilterBerichtszeitraum As Integer = 200007

    ''' <summary>
    ''' True when the UG list has an entry before the current one (see GUID_Ort_Prev).
    ''' </summary>
    Public ReadOnly Property CanNavigatePrev() As Boolean
        Get
            Dim sGUID_Ort As String = ""
            sGUID_Ort = GUID_Ort_Prev

            If GUID_Empty(sGUID_Ort) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    Public ReadOnly Property CanNavigateNext() As Boolean
        Get
            Dim sGUID_Ort As String = ""
            sGUID_Ort = GUID_Ort_Next

            If GUID_Empty(sGUID_Ort) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the UG row that follows the current one in txtUG's table. The loop runs from the
    ''' last row upward and remembers each GUID until it meets the current one. Example: with rows
    ''' A, B, C and B selected, i=2 stores C, i=1 matches, and C is returned. If C is selected the
    ''' first row checked matches, so "" is returned. If the current value is not in the table, the
    ''' loop ends at row 0 and that first row is returned.
    ''' </summary>
    Public ReadOnly Property GUID_Ort_Next() As String
        Get
            Dim sVal As String = ""
            Dim sNextItem As String = ""

            Dim i As Integer

            sVal = txtUG.Value

            If txtUG.DataTable Is Nothing Then
                Return ""
            End If

            If txtUG.DataTable.Rows.Count = 0 Then
                Return ""
            End If

            For i = txtUG.DataTable.Rows.Count - 1 To 0 Step -1
                If GUID_Equal(sVal, NZ(txtUG.DataTable.Rows(i)("GUID_Ort"), "").ToString()) Then
                    Exit For
                End If

                sNextItem = NZ(txtUG.DataTable.Rows(i)("GUID_Ort"), "").ToString()
            Next

            ' An empty GUID in the neighbouring row, such as a placeholder entry, is treated as no
            ' next item.
            If GUID_Empty(sNextItem) Then
                Return ""
            Else
                Return sNextItem
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mirror of GUID_Ort_Next, walking from the first row downward. It returns the row just before
    ''' the current one, "" at the top, or the last row when the current value is not found.
    ''' </summary>
    Public ReadOnly Property GUID_Ort_Prev() As String
        Get
            Dim sVal As String = ""
            Dim sPrevItem As String = ""

            Dim i As Integer

            sVal = txtUG.Value

            If txtUG.DataTable Is Nothing Then
                Return ""
            End If

            If txtUG.DataTable.Rows.Count = 0 Then
                Return ""
            End If

            For i = 0 To txtUG.DataTable.Rows.Count - 1
                If GUID_Equal(sVal, NZ(txtUG.DataTable.Rows(i)("GUID_Ort"), "").ToString()) Then
                    Exit For
                End If

                sPrevItem = NZ(txtUG.DataTable.Rows(i)("GUID_Ort"), "").ToString()
            Next

            If GUID_Empty(sPrevItem) Then
                Return ""
            Else
                Return sPrevItem
            End If
        End Get
    End Property

    ''' <summary>
    ''' Persisted as "1"/"0"; CBool converts the stored string. When it is on, RefreshCombos_Jahre
    ''' lists only the period containing the current year.
    ''' </summary>
    Public Property FilterBerichtszeitraum As Boolean
        Get
            If _App Is Nothing Then
                Return False
            Else
                Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterBerichtszeitraum", "0"))
            End If
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then
                Exit Property
            End If

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterBerichtszeitraum", IIf(value, "1", "0"))

            ' Rebuilding the period list resets Jahr to 0 when the previous choice is no longer
            ' listed. Only in that case is the UG list reloaded, because WhereClause_UG then
            ' reduces to WhereClause_Empty.
            RefreshCombos_Jahre()
            If Jahr = 0 Then
                RefreshCombos_Orte()
            End If

            RaiseEvent SelectionChanged()
        End Set
    End Property
    ''' <summary>
    ''' Persisted like FilterBerichtszeitraum. When on, WhereClause_UG adds a LIKE filter on
    ''' ID_Ort_FFH_BfN using the code of _App.System.Bundesland.
    ''' </summary>
    Public Property FilterOrteBundesland As Boolean
        Get
            If _App Is Nothing Then
                Return False
            Else
                Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterOrteBundesland", "0"))
            End If
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then
                Exit Property
            End If

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterOrteBundesland", IIf(value, "1", "0"))

            ' Reloading the UG list also resets the UG selection to the empty GUID (see
            ' RefreshCombos_Orte).
            RefreshCombos_Orte()

            RaiseEvent SelectionChanged()
        End Set
    End Property

    Public Property CanEdit As Boolean
        Get
            Return Me._CanEdit
        End Get
        Set(value As Boolean)
            Me._CanEdit = value
            RefreshEnabled()
        End Set
    End Property


    ''' <summary>
    ''' Fallback filter that restricts GUID_Ort to one fixed constant GUID. It is used when no
    ''' period is chosen or when building a real filter throws. FormatGUID renders it in the syntax
    ''' of the open connection.
    ''' </summary>
    Private ReadOnly Property WhereClause_Empty As String
        Get
            Dim sWhere As String = ""

            sWhere = "GUID_Ort=" + FormatGUID("{11111111-1111-1111-1111-111111111111}", _App.Database.OLEDBConnection, ",", False)

            Return sWhere
        End Get
    End Property

    ''' <summary>
    ''' WHERE text for the children of the selected UG. Example: a Jahr in period 5 with UG "{abc}"
    ''' yields "Flag_FFHZeitraum_5 = 1 AND GUID_Parent='abc' ". Period numbers outside 3 to 7 add no
    ''' flag, leaving only the parent condition.
    ''' </summary>
    Private ReadOnly Property WhereClause_TG As String
        Get
            Dim sWhere As StringBuilder = New StringBuilder()

            Try
                If Jahr = 0 Then
                    Return WhereClause_Empty
                End If

                Select Case _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr)
                    Case 3
                        sWhere.Append("Flag_FFHZeitraum_3 = 1")
                    Case 4
                        sWhere.Append("Flag_FFHZeitraum_4 = 1")
                    Case 5
                        sWhere.Append("Flag_FFHZeitraum_5 = 1")
                    Case 6
                        sWhere.Append("Flag_FFHZeitraum_6 = 1")
                    Case 7
                        sWhere.Append("Flag_FFHZeitraum_7 = 1")
                End Select

                If sWhere.ToString().Trim() <> "" Then
                    sWhere.Append(" AND ")
                End If

                ' GUID_Parent is compared as a quoted string without braces, unlike
                ' WhereClause_Empty, which goes through FormatGUID.
                sWhere.Append("GUID_Parent='" + GUID_Ort_UG.Replace("{", "").Replace("}", "").Trim() + "' ")

                Return sWhere.ToString()

            Catch ex As Exception
                Return WhereClause_Empty
            End Try
        End Get
    End Property

    ''' <summary>
    ''' WHERE text for the UG list. It combines the period flag, the LRT match and, optionally, the
    ''' Bundesland code. Example: period 4, ID_LRT 12 and no Bundesland filter give
    ''' "Flag_FFHZeitraum_4=1 AND (ID_LRT_FFH_BfN=12 OR ID_LRT_FFH_BfN=-9999)".
    ''' </summary>
    Private ReadOnly Property WhereClause_UG As String
        Get
            Dim sWhere As StringBuilder = New StringBuilder()
            Dim sID_Ort_FFH_BfN As String = ""

            Try
                If Jahr = 0 Then
                    Return WhereClause_Empty
                End If

                Select Case _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr)
                    Case 3
                        sWhere.Append("Flag_FFHZeitraum_3=1")
                    Case 4
                        sWhere.Append("Flag_FFHZeitraum_4=1")
                    Case 5
                        sWhere.Append("Flag_FFHZeitraum_5=1")
                    Case 6
                        sWhere.Append("Flag_FFHZeitraum_6=1")
                    Case 7
                        sWhere.Append("Flag_FFHZeitraum_7=1")
                End Select

                If sWhere.ToString().Trim() <> "" Then
                    sWhere.Append(" AND ")
                End If

                ' Rows whose ID_LRT_FFH_BfN is -9999 are accepted for every LRT.
                sWhere.Append("(ID_LRT_FFH_BfN=" & ID_LRT & " OR ID_LRT_FFH_BfN=-9999)")

                If FilterOrteBundesland Then
                    If sWhere.ToString().Trim() <> "" Then
                        sWhere.Append(" AND ")
                    End If

                    sID_Ort_FFH_BfN = _App.NetObjects.Functions.GetFFHBundeslandCode(_App.System.Bundesland)

                    ' Matches the code only between hyphens inside ID_Ort_FFH_BfN, e.g. code XY
                    ' matches any value containing "-XY-".
                    sWhere.Append("ID_Ort_FFH_BfN LIKE '%-" & sID_Ort_FFH_BfN & "-%'")
                End If

                Return sWhere.ToString()

            Catch ex As Exception
                Return WhereClause_Empty
            End Try
        End Get
    End Property

    ''' <summary>
    ''' A selection counts as complete once LRT, UG and period are all set; a Teilgebiet is
    ''' optional.
    ''' </summary>
    Public ReadOnly Property SelectionValid As Boolean
        Get

            If ID_LRT = 0 Then
                Return False
            ElseIf GUID_Ort_UG = "" Then
                Return False
            ElseIf Jahr = 0 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing for a blank or empty-GUID UG. Otherwise it loads a clsOrt lazily and reuses
    ''' it until the selected GUID changes.
    ''' </summary>
    Public ReadOnly Property Ort_UG As clsOrt
        Get
            If GUID_Ort_UG.Trim() = "" Then
                Return Nothing
            End If

            If GUID_Equal(GUID_Ort_UG, Guid.Empty.ToString()) Then
                Return Nothing
            End If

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
    ''' Nothing is ignored, so a previously set application is kept. InitControl runs only on the
    ''' first non-Nothing assignment because of _IsInit.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            If value Is Nothing Then
                Exit Property
            End If

            _App = value

            InitControl()
        End Set
    End Property
    ''' <summary>
    ''' Non-numeric content, including blank, maps to 0, which every caller treats as no LRT chosen.
    ''' </summary>
    Public ReadOnly Property ID_LRT() As Integer
        Get
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtLRT.Value) Then
                Return CInt(txtLRT.Value)
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Holds the end year of a period, taken from ValueColumn in RefreshCombos_Jahre; 0 is the "-
    ''' keine Auswahl -" row.
    ''' </summary>
    Public ReadOnly Property Jahr() As Integer
        Get
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtJahr.Value) Then
                Return CInt(txtJahr.Value)
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Normalises both a blank value and the empty GUID to "", so callers only need to test for "".
    ''' Any other value is returned in FormatGUID_Std form.
    ''' </summary>
    Public ReadOnly Property GUID_Ort_UG() As String
        Get
            If GUID_Equal(txtUG.Value, Guid.Empty.ToString()) Then
                Return ""
            End If

            If txtUG.Value.Trim() = "" Then
                Return ""
            End If

            Return FormatGUID_Std(txtUG.Value.Trim())
        End Get
    End Property
    ''' <summary>
    ''' Returns "" when txtUG holds the empty GUID, so a Teilgebiet is never reported without a UG.
    ''' </summary>
    Public ReadOnly Property GUID_Ort_TG() As String
        Get
            If GUID_Equal(txtUG.Value, Guid.Empty.ToString()) Then
                Return ""
            End If

            If GUID_Equal(txtTG.Value, Guid.Empty.ToString()) Then
                Return ""
            End If

            If txtTG.Value.Trim() = "" Then
                Return ""
            End If

            Return FormatGUID_Std(txtTG.Value.Trim())
        End Get
    End Property
    ''' <summary>
    ''' The getter maps the empty GUID to "". The setter routes through CheckCombo, which adds the
    ''' value to the list if it is missing so it can be displayed.
    ''' </summary>
    Public Property GUID_Beobachter() As String
        Get
            If GUID_Equal(txtBearbeiter.Value, Guid.Empty.ToString()) Then
                Return ""
            End If

            Return txtBearbeiter.Value
        End Get
        Set(sGUID_User As String)

            If GUID_Empty(sGUID_User.Trim()) Then
                CheckCombo(txtBearbeiter, "")
            Else
                CheckCombo(txtBearbeiter, sGUID_User)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Does nothing at the end of the list. Otherwise it moves through SetGUID_Ort_UG, which raises
    ''' SelectionChanged only for a complete selection.
    ''' </summary>
    Public Sub NavigateNext()
        Dim sGUID_Ort As String = ""
        sGUID_Ort = GUID_Ort_Next

        If GUID_Empty(sGUID_Ort) Then
            Exit Sub
        End If

        SetGUID_Ort_UG(sGUID_Ort)
    End Sub
    Public Sub NavigatePrev()
        Dim sGUID_Ort As String = ""
        sGUID_Ort = GUID_Ort_Prev

        If GUID_Empty(sGUID_Ort) Then
            Exit Sub
        End If

        SetGUID_Ort_UG(sGUID_Ort)
    End Sub
    ''' <summary>
    ''' Clears and repopulates both menus. All items share Menu_Clicked, and their string keys let
    ''' SetMenuItemChecked find the filter items later.
    ''' </summary>
    Private Sub CreateContextMenu()
        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cMenu_AddTeilgebiet.ToString(), _
                                                  "Neues Teilgebiet hinzufügen", cMenu_AddTeilgebiet, Nothing, _
                                                  "Neues Teilgebiet hinzufügen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        With _ContextMenuLRT
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuLRT, cMenu_ReloadList.ToString(), _
                                                  "Auswahllisten neu laden", cMenu_ReloadList, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ListeNeuLaden), _
                                                  "Auswahllisten neu laden", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuLRT, cMenu_FilterBerichtszeitraum.ToString(), _
                                              "nur aktuellen Berichtszeitraum verwenden", cMenu_FilterBerichtszeitraum, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Siegel_check), _
                                              "Jahresbereich auf den aktuellen Berichtszeitraum filtern", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenuLRT, cMenu_FilterOrteBundesland.ToString(), _
                                      "Ortsliste nach Bundesland filtern", cMenu_FilterOrteBundesland, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Siegel_check), _
                                      "Ortsliste nach BfN-Ortskennung für das ausgewählte Bundesland filtern", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
    End Sub

    ''' <summary>
    ''' Lists are loaded before the menus are built. _IsInit is set last, so an early exit because
    ''' _App is Nothing lets a later call retry.
    ''' </summary>
    Private Sub InitControl()
        If _IsInit = True Then
            Exit Sub
        End If

        If _App Is Nothing Then
            Exit Sub
        End If

        RefreshCombos()
        RefreshEnabled()

        ' Both double-click and a plain selection change go to the same handler, so selecting a
        ' list entry picks the Teilgebiet.
        AddHandler ListBox.ListBox.MouseDoubleClick, AddressOf ListBox_DoubleClick
        AddHandler ListBox.ListBox.SelectedValueChanged, AddressOf ListBox_DoubleClick
        HeaderGroupTeilgebiete.ValuesSecondary.Heading = "kein Untersuchungsgebiet ausgewählt"

        cmdMenu.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.MenueAnzeige)
        cmdMenuLRT.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.MenueAnzeige)

        CreateContextMenu()

        txtJahr.Label = "Zeitraum"

        _IsInit = True
    End Sub
    ''' <summary>
    ''' The menu id comes from the clicked item's Tag, or from sTag when a caller passes one. A
    ''' non-numeric id ends the call silently.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs, Optional ByVal sTag As String = "")
        Dim mTag As Object = Nothing
        Dim mMenuItem As ToolStripMenuItem
        Dim sErrmsg As String = ""

        If sTag.Trim = "" Then
            mMenuItem = TryCast(sender, ToolStripMenuItem)
            If mMenuItem IsNot Nothing Then
                mTag = mMenuItem.Tag
            End If

            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(mTag) Then Exit Sub
        Else
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) Then Exit Sub
            mTag = sTag
        End If

        Select Case CInt(mTag)
            Case cMenu_AddTeilgebiet
                ' Adding a Teilgebiet needs a selected UG, the general edit right and permission
                ' on that UG; each failed check shows its error message and stops.
                If GUID_Empty(GUID_Ort_UG) Then
                    Exit Sub
                End If

                'Rechte prüfen
                If Not _App.User.HasRights(clsEnums.eUserRights.eEdit, "", sErrmsg, "") Then
                    _App.ShowMsgBox_Error(sErrmsg)
                    Exit Sub
                End If

                If Not clsGlobalFunctions.CanEditOrt(_App, GUID_Ort_UG, _App.User.GUID_User, sErrmsg) Then
                    _App.ShowMsgBox_Error(sErrmsg)
                    Exit Sub
                End If

                RaiseEvent AddTeilgebiet()

            Case cMenu_ReloadList
                RefreshCombos()
            ' Toggling goes through the property setters, which persist the flag, reload the
            ' affected lists and raise SelectionChanged.
            Case cMenu_FilterOrteBundesland
                FilterOrteBundesland = Not FilterOrteBundesland
            Case cMenu_FilterBerichtszeitraum
                FilterBerichtszeitraum = Not FilterBerichtszeitraum
        End Select
    End Sub
    ''' <summary>
    ''' Fills or refreshes the combo identified by reference and sets its value. When the combo has
    ''' no table, or the shared dataset cache is not valid, it loads a fresh table; otherwise it
    ''' only clears values added earlier. The three branches are independent and are selected by
    ''' object identity.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, sValue As String)
        Dim wCol As New List(Of String)
        Dim dtB As DataTable
        Dim sDisplayMemberLRT As String = ""
        Dim sWhereClauseUG As String = ""
        Dim sWhereClauseBundesland As String = ""

        If _App Is Nothing Then
            Exit Sub
        End If

        If Control Is txtBearbeiter Then

            ' The Bearbeiter list keys on GUIDs, so "no Bearbeiter" is stored as the standard
            ' empty GUID.
            If sValue.Trim() = "" Then
                sValue = FormatGUID_Std(Guid.Empty.ToString())
            End If

            If txtBearbeiter.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beobachter) Then
                wCol.Clear()
                wCol.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

                With txtBearbeiter
                    .Type = FilterTextBox.eType.DropdownList
                    .OwnerForm = ParentForm


                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _
                        _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _
                        _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), wCol)

                    .IsShowAllIfOnlyOneLeft = True

                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBearbeiter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            End If

            ' Adds the requested value when the list lacks it, so that setting it below always has
            ' a row to show.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBearbeiter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBearbeiter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
            End If

            If txtBearbeiter.MustRefresh Then txtBearbeiter.Refresh()

            txtBearbeiter.Value = sValue
        End If

        If Control Is txtLRT Then
            sDisplayMemberLRT = _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)

            ' "0" stands for no LRT, matching ID_LRT's fallback.
            If sValue.Trim() = "" Then
                sValue = "0"
            End If

            If txtLRT.DataTable Is Nothing OrElse Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) Then
                wCol.Clear()
                wCol.Add(sDisplayMemberLRT)

                ' When the returned ID list is empty, no IN filter is applied and the full LRT
                ' dataset is loaded.
                sWhereClauseUG = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Application)
                If sWhereClauseUG.Trim <> "" Then
                    sWhereClauseUG = "ID_LRT IN (" + sWhereClauseUG + ")"
                End If

                With txtLRT
                    .Type = FilterTextBox.eType.DropdownList
                    .OwnerForm = ParentForm


                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, , , , sWhereClauseUG), _
                        sDisplayMemberLRT, _
                        _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT), wCol)

                    .IsShowAllIfOnlyOneLeft = True

                End With
            Else
                wCol.Clear()
                wCol.Add(sDisplayMemberLRT)
                txtLRT.VisibleColumns = wCol

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtLRT.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
            End If

            If txtLRT.DisplayMember <> sDisplayMemberLRT Then txtLRT.DisplayMember = sDisplayMemberLRT

            With txtLRT
                ' Rows whose HasBewertungen column is 0 are drawn dark gray; the same style is
                ' applied to the UG and period combos.
                .AddStyle("HasBewertungen", "0", Drawing.Color.DarkGray, FontStyle.Regular)

                If .MustRefresh Then .Refresh()

                .Value = sValue
            End With

        End If

        If Control Is txtUG Then

            sWhereClauseUG = WhereClause_UG

            ' On SQL Server, braces around GUIDs in the filter text are replaced by quotes.
            Select Case _App.Database.DBMS
                Case eDBMS.eSQLServer
                    sWhereClauseUG = sWhereClauseUG.Replace("{", "'").Replace("}", "'")
                Case Else
            End Select

            ' Tag holds the filter text of the last fill. A different filter, for example after a
            ' period or LRT change, clears the table before refilling.
            If Not txtUG.DataTable Is Nothing AndAlso txtUG.Tag.ToString() <> sWhereClauseUG Then
                txtUG.ClearDataTable()
            End If

            If sValue.Trim() = "" Then
                sValue = FormatGUID_Std(Guid.Empty.ToString())
            End If

            If txtUG.DataTable Is Nothing OrElse Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHUGs) Then
                wCol.Clear()
                wCol.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FFHUGs))

                dtB = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHUGs, True, 0, clsEnums.eAddInType.Unbekannt, sWhereClauseUG)
                ' The UG table is passed to UpdateFFHSelectorUGTable with the current LRT and Jahr
                ' on both the load path and the cached path.
                Application.NetObjects.Functions.UpdateFFHSelectorUGTable(Application, dtB, 0, ID_LRT, Jahr)

                With txtUG
                    .Type = FilterTextBox.eType.DropdownList
                    .OwnerForm = ParentForm


                    .AddDataTable(dtB, _
                        _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FFHUGs), _
                        _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHUGs), wCol)

                    .IsShowAllIfOnlyOneLeft = True

                End With
            Else
                Application.NetObjects.Functions.UpdateFFHSelectorUGTable(Application, txtUG.DataTable, 0, ID_LRT, Jahr)
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtUG.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHUGs)
            End If


            ' A UG that is not in the filtered list is replaced by the empty GUID, so a selection
            ' outside the current filter is dropped.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtUG.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHUGs, sValue) Then
                sValue = FormatGUID_Std(Guid.Empty.ToString())
            End If

            With txtUG
                .AddStyle("HasBewertungen", "0", Drawing.Color.DarkGray, FontStyle.Regular)
                .Tag = sWhereClauseUG

                If .MustRefresh Then .Refresh()

                .Value = sValue
            End With
        End If
    End Sub
    ''' <summary>
    ''' The Jahr parameter shadows the property and is converted to its period's end year first.
    ''' Order matters: the LRT comes first because both lists depend on it, the period list is built
    ''' before its value is set, and the UG is set only after RefreshCombos_Orte, because that call
    ''' resets it.
    ''' </summary>
    Public Sub SetData(ID_LRT As Integer, Jahr As Integer, GUID_Ort As String)
        txtLRT.Value = ID_LRT
        Jahr = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr)

        ' With the Berichtszeitraum filter on, only the current period is listed, so the filter is
        ' switched off for any other period. Otherwise the requested period would not be found.
        If Jahr <> Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Now.Year) Then
            If FilterBerichtszeitraum Then
                FilterBerichtszeitraum = False
            End If
        End If

        RefreshCombos_Jahre()

        txtJahr.Value = Jahr

        RefreshCombos_Orte()

        txtUG.Value = FormatGUID_Std(GUID_Ort)

        RefreshTeilgebiete()

        RefreshEnabled()

        CheckCombo(txtBearbeiter, "")

        RaiseEvent SelectionChanged()
    End Sub
    ''' <summary>
    ''' Reloads every dataset cache and then re-applies the current values. Arguments such as ID_LRT
    ''' and GUID_Ort_UG are read before each CheckCombo call, so the selections survive the reload.
    ''' The LRT goes first because the UG filter uses ID_LRT.
    ''' </summary>
    Public Sub RefreshCombos()

        UseWaitCursor = True

        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the blocking reloads.
        System.Windows.Forms.Application.DoEvents()

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHTGs)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHUGs)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)


        CheckCombo(txtLRT, ID_LRT)
        CheckCombo(txtUG, GUID_Ort_UG)
        CheckCombo(txtBearbeiter, GUID_Beobachter)
        RefreshCombos_Jahre()
        RefreshTeilgebiete()
        RefreshEnabled()


        Me.UseWaitCursor = False

        Me.Cursor = Cursors.Default

        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Enforces the cascade: the LRT is always editable, the period needs an LRT, the UG needs an
    ''' LRT and a period, and the Teilgebiet and Bearbeiter need a UG. The Bearbeiter is editable
    ''' only when CanEdit is also set.
    ''' </summary>
    Private Sub RefreshEnabled()
        txtLRT.IsReadOnly = False
        txtLRT.IsButtonEnabled = True

        If ID_LRT = 0 Then
            txtUG.IsReadOnly = True
            txtUG.IsButtonEnabled = False
            txtTG.IsReadOnly = True
            txtTG.IsButtonEnabled = False
            txtBearbeiter.IsReadOnly = True
            txtBearbeiter.IsButtonEnabled = False

            txtJahr.IsReadOnly = True
        Else
            txtJahr.IsReadOnly = False

            If Jahr = 0 Then
                txtUG.IsReadOnly = True
                txtUG.IsButtonEnabled = False
                txtTG.IsReadOnly = True
                txtTG.IsButtonEnabled = False
                txtBearbeiter.IsReadOnly = True
                txtBearbeiter.IsButtonEnabled = False
            Else
                txtUG.IsReadOnly = False
                txtUG.IsButtonEnabled = True

                If GUID_Ort_UG = "" Then
                    txtTG.IsReadOnly = True
                    txtTG.IsButtonEnabled = False

                    txtBearbeiter.IsReadOnly = True
                    txtBearbeiter.IsButtonEnabled = False
                Else

                    txtTG.IsReadOnly = False
                    txtTG.IsButtonEnabled = True

                    txtBearbeiter.IsReadOnly = Not CanEdit
                    txtBearbeiter.IsButtonEnabled = CanEdit
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the period list as a local table with columns ValueColumn, DisplayColumn and
    ''' HasBewertungen. The selected value is kept only if it appears in the new list; otherwise it
    ''' becomes "0".
    ''' </summary>
    Private Sub RefreshCombos_Jahre()
        Dim mJahr, mJahrMin As Integer
        Dim dtB As DataTable
        Dim dtR As DataRow
        Dim wCol As New List(Of String)
        Dim sJahr As String
        Dim bJahrFound As Boolean
        Dim sWhereClauseUG As New StringBuilder()

        Dim iPeriodMin As Integer
        Dim iPeriodMax, iPeriodAct As Integer

        'Aktuelles Jahr merken
        sJahr = txtJahr.Value

        If sJahr.Trim() = "" Then
            sJahr = "0"
        End If

        dtB = New DataTable()

        dtB.Columns.Add(New DataColumn("ValueColumn", Type.GetType("System.String")))
        dtB.Columns.Add(New DataColumn("DisplayColumn", Type.GetType("System.String")))
        dtB.Columns.Add(New DataColumn("HasBewertungen", Type.GetType("System.Int32")))

        dtR = dtB.NewRow()

        ' HasBewertungen is 1 here so the "- keine Auswahl -" row is never grayed.
        With dtR
            .Item("ValueColumn") = "0"
            .Item("DisplayColumn") = "- keine Auswahl -"
            .Item("HasBewertungen") = 1
        End With

        dtB.Rows.Add(dtR)

        ' Table-source text for DCount: ratings joined to geometry, so the period flag on
        ' tblGeometrie can be tested.
        sWhereClauseUG.Clear()
        sWhereClauseUG.Append("tblFFHLRTBewertung ")
        sWhereClauseUG.Append("INNER JOIN tblGeometrie ON tblFFHLRTBewertung.GUID_Ort=tblGeometrie.GUID_Ort")

        If FilterBerichtszeitraum Then
            mJahr = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Now.Year)

            dtR = dtB.NewRow()

            With dtR
                .Item("ValueColumn") = mJahr.ToString()
                ' The label adds 1 to both the period's start year and end year. For example, a
                ' start of 2000 and an end of 2005 would read "Zeitraum 2001 - 2006".
                .Item("DisplayColumn") = "Zeitraum " + (Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(Now.Year) + 1).ToString() + " - " + (mJahr + 1).ToString()
                ' HasBewertungen is 1 when at least one rating row exists for the current LRT, in
                ' a year of that period, on a geometry flagged for it.
                If _App.Database.DCount("*", sWhereClauseUG.ToString(), "ID_LRT=" & ID_LRT.ToString() & " AND Jahr IN (" + Application.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(mJahr) + ") AND tblGeometrie.Flag_FFHZeitraum_" + _App.NetObjects.Functions.GetFFHDataPeriodNumber(mJahr).ToString() + "=1") > 0 Then
                    .Item("HasBewertungen") = 1
                Else
                    .Item("HasBewertungen") = 0
                End If
            End With

            dtB.Rows.Add(dtR)

            If sJahr.Trim() <> "0" Then
                If sJahr.Trim() = mJahr.ToString() Then
                    bJahrFound = True
                End If
            End If
        Else
            'Jahre ermitteln
            iPeriodMin = 0

            If ID_LRT > 0 Then
                ' Earliest rating year, excluding the ids returned by
                ' GetIDKBSLRTInSQLGesamtbewertung; it falls back to the current year when there
                ' are none.
                mJahrMin = CInt(NZ(_App.NetObjects.Access.DMin(_App.Database.OLEDBConnection, "Jahr", "tblFFHLRTBewertung", "ID_LRT=" & ID_LRT.ToString() & " AND NOT ID_KBSLRT IN (" + Application.NetObjects.Functions.GetIDKBSLRTInSQLGesamtbewertung() + ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), Now.Year))
            Else
                mJahrMin = CInt(NZ(_App.NetObjects.Access.DMin(_App.Database.OLEDBConnection, "Jahr", "tblFFHLRTBewertung", "NOT ID_KBSLRT IN (" + Application.NetObjects.Functions.GetIDKBSLRTInSQLGesamtbewertung() + ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), Now.Year))
            End If

            ' Each pass sets mJahrMin to the smaller of itself and the start year of period i. The
            ' result is therefore no later than the earliest start among periods 3 to 7, whatever
            ' the data held.
            For i As Integer = 3 To 7
                If mJahrMin > _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i) OrElse mJahrMin = 0 Then mJahrMin = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            Next

            ' Lower bound for the first listed period.
            If mJahrMin < 2006 Then mJahrMin = 2006

            If mJahrMin > 0 Then
                iPeriodMin = _App.NetObjects.Functions.GetFFHDataPeriodNumber(mJahrMin)
            Else
                iPeriodMin = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
            End If
            iPeriodMax = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)


            For iPeriodAct = iPeriodMin To iPeriodMax
                mJahr = Application.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(iPeriodAct)

                ' Periods that begin after the current year are not listed.
                If mJahr > Now.Year Then
                    Exit For
                End If

                mJahr = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(mJahr)

                dtR = dtB.NewRow()

                With dtR
                    .Item("ValueColumn") = mJahr.ToString()
                    .Item("DisplayColumn") = "Zeitraum " + (Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(mJahr) + 1).ToString() + " - " + (mJahr + 1).ToString()
                    If _App.Database.DCount("*", sWhereClauseUG.ToString(), "ID_LRT=" & ID_LRT.ToString() & " AND Jahr IN (" + Application.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(mJahr) + ") AND tblGeometrie.Flag_FFHZeitraum_" + _App.NetObjects.Functions.GetFFHDataPeriodNumber(mJahr).ToString() + "=1") > 0 Then
                        .Item("HasBewertungen") = 1
                    Else
                        .Item("HasBewertungen") = 0
                    End If
                End With

                dtB.Rows.Add(dtR)

                If sJahr.Trim() <> "0" Then
                    If sJahr.Trim() = mJahr.ToString() Then
                        bJahrFound = True
                    End If
                End If
            Next


        End If

        If Not bJahrFound Then
            sJahr = "0"
        End If

        wCol.Add("DisplayColumn")

        txtJahr.AddStyle("HasBewertungen", "0", Drawing.Color.DarkGray, FontStyle.Regular)
        txtJahr.AddDataTable(dtB, "DisplayColumn", "ValueColumn", wCol)

        txtJahr.Value = sJahr
        txtJahr.Refresh()

    End Sub
    ''' <summary>
    ''' Reloads the UG list with an empty value, which deselects the UG. It then rebuilds the
    ''' Teilgebiete and resets the Bearbeiter, and it always raises SelectionChanged.
    ''' </summary>
    Private Sub RefreshCombos_Orte()


        CheckCombo(txtUG, "")
        RefreshTeilgebiete()
        RefreshEnabled()

        CheckCombo(txtBearbeiter, "")

        RaiseEvent SelectionChanged()
    End Sub
    ''' <summary>
    ''' An LRT change rebuilds the period list first, because its grayed rows and first period
    ''' depend on the LRT, and then the UG list. RefreshCombos_Orte has already raised
    ''' SelectionChanged; the second raise here needs a complete selection.
    ''' </summary>
    Private Sub txtLRT_ValueChanged(Sender As Object, Optional FireEvent As Boolean = True) Handles txtLRT.ValueChanged
        RefreshCombos_Jahre()
        RefreshCombos_Orte()
        CheckCombo(txtBearbeiter, "")

        If SelectionValid Then
            If FireEvent Then RaiseEvent SelectionChanged()
        End If
    End Sub
    ''' <summary>
    ''' Called when either context menu opens, so no dropdown popup stays open over the menu.
    ''' </summary>
    Public Sub CloseCombos()
        txtLRT.ClosePopup(False)
        txtBearbeiter.ClosePopup(False)
        txtTG.ClosePopup(False)
        txtUG.ClosePopup(False)
    End Sub
    ''' <summary>
    ''' Any Teilgebiet change resets the Bearbeiter and raises SelectionChanged without checking
    ''' SelectionValid.
    ''' </summary>
    Private Sub txtTG_ValueChanged(Sender As Object) Handles txtTG.ValueChanged
        RefreshEnabled()

        CheckCombo(txtBearbeiter, "")

        RaiseEvent SelectionChanged()
    End Sub
    ''' <summary>
    ''' CheckBundesland runs first, so the application's Bundesland follows the chosen UG before
    ''' dependent lists are rebuilt.
    ''' </summary>
    Private Sub txtUG_ValueChanged(Sender As Object) Handles txtUG.ValueChanged
        CheckBundesland()
        RefreshTeilgebiete()
        RefreshEnabled()

        CheckCombo(txtBearbeiter, "")

        RaiseEvent SelectionChanged()
    End Sub
    ''' <summary>
    ''' Copies the UG's Bundesland into _App.System.Bundesland unless it is Uninitialized or already
    ''' equal. With FilterOrteBundesland on, this changes the filter the next time the UG list is
    ''' built.
    ''' </summary>
    Private Sub CheckBundesland()
        If Ort_UG Is Nothing Then Exit Sub

        If Ort_UG.Bundesland_ID_Ort_FFH_BfN = eBundeslaender.Uninitialized Then
            Exit Sub
        End If

        If _App.System.Bundesland = Ort_UG.Bundesland_ID_Ort_FFH_BfN Then
            Exit Sub
        End If

        _App.System.Bundesland = Ort_UG.Bundesland_ID_Ort_FFH_BfN
    End Sub
    ''' <summary>
    ''' Loads the UG's child places and fills both txtTG and the ListBox from them. The children are
    ''' filtered by WhereClause_TG and limited to places with Ortstyp 13.
    ''' </summary>
    Public Sub RefreshTeilgebiete()
        Dim dtB As DataTable = Nothing
        Dim dtR As DataRow
        Dim LItem As ComponentFactory.Krypton.Toolkit.KryptonListItem
        Dim sWhere As String = ""
        Dim sGUID_Ort_TG As String = ""
        Dim wCol As New List(Of String)
        Dim bHasTeilgebiete As Boolean = False

        sWhere = WhereClause_TG

        If sWhere.Trim <> "" Then
            sWhere = sWhere.Trim + " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (13))"
        End If

        ' Without a UG, Child_Datatable is not called, so the empty branch below runs.
        If Ort_UG IsNot Nothing Then
            dtB = Ort_UG.Child_Datatable(sWhere, False, False, True)

            If dtB.Rows.Count > 0 Then bHasTeilgebiete = True
        End If


        ' This branch sets txtTG to the empty GUID and does not raise SelectionChanged.
        If bHasTeilgebiete = False Then
            ListBox.Items.Clear()
            dtB = _App.NetObjects.Functions.GetEmptyComboBoxDataTable(True)
            wCol.Clear()
            wCol.Add("DisplayMember")

            With txtTG
                .ClearDataTable()
                .Type = FilterTextBox.eType.DropdownList
                .OwnerForm = ParentForm

                .AddDataTable(dtB, _
                               "DisplayMember", _
                               "ValueMember", wCol)

                .IsShowAllIfOnlyOneLeft = True
                .Refresh()
                .Value = FormatGUID_Std(Guid.Empty.ToString())

            End With

            HeaderGroupTeilgebiete.ValuesSecondary.Heading = "keine Teilgebiete vorhanden"
        Else
            Dim i As Integer
            ' The "- keine Auswahl -" row carries the empty GUID, so choosing it clears the
            ' Teilgebiet through the same path as a real entry.
            dtR = dtB.NewRow()

            dtR("Ortsbezeichnung") = "- keine Auswahl -"
            dtR("GUID_Ort") = FormatGUID_Std(Guid.Empty.ToString())
            dtB.Rows.Add(dtR)

            With ListBox
                .Items.Clear()
                .Sorted = True

                For Each dtR In dtB.Rows
                    ' Rows with a blank Ortsbezeichnung are left out of the ListBox but stay in
                    ' the combo table.
                    If NZ(dtR("Ortsbezeichnung"), "").ToString().Trim() <> "" Then
                        LItem = New ComponentFactory.Krypton.Toolkit.KryptonListItem(NZ(dtR("Ortsbezeichnung"), "").ToString())
                        LItem.Tag = NZ(dtR("GUID_Ort"), "").ToString().Trim()
                        .Items.Add(LItem)
                    End If
                Next

                ' Clearing the selection triggers SelectedValueChanged, but ListBox_DoubleClick
                ' exits when nothing is selected, so txtTG is not overwritten.
                For i = 0 To .Items.Count - 1
                    .SetSelected(i, False)
                Next
            End With


            Select Case _App.Database.DBMS
                Case eDBMS.eSQLServer
                    sWhere = sWhere.Replace("{", "'").Replace("}", "'")
                Case Else
            End Select

            ' The current Teilgebiet is read before ClearDataTable so it can be restored after the
            ' refill.
            sGUID_Ort_TG = txtTG.Value

            If sGUID_Ort_TG.Trim() = "" Then
                sGUID_Ort_TG = FormatGUID_Std(Guid.Empty.ToString())
            End If

            wCol.Clear()
            wCol.Add("Ortsbezeichnung")

            With txtTG
                .ClearDataTable()
                .Type = FilterTextBox.eType.DropdownList
                .OwnerForm = ParentForm

                .AddDataTable(dtB, _
                               "Ortsbezeichnung", _
                               "GUID_Ort", wCol)

                .IsShowAllIfOnlyOneLeft = True
                .Refresh()
                .Value = sGUID_Ort_TG
            End With

            ' One item is the "- keine Auswahl -" entry, so it is subtracted; e.g. 3 items give "2
            ' Teilgebiete vorhanden".
            Select Case ListBox.Items.Count - 1
                Case 0
                    HeaderGroupTeilgebiete.ValuesSecondary.Heading = "keine Teilgebiete vorhanden"
                Case 1
                    HeaderGroupTeilgebiete.ValuesSecondary.Heading = "1 Teilgebiet vorhanden"
                Case Else
                    HeaderGroupTeilgebiete.ValuesSecondary.Heading = (ListBox.Items.Count - 1).ToString() + " Teilgebiete vorhanden"
            End Select

            RefreshEnabled()
            CheckCombo(txtBearbeiter, "")

            RaiseEvent SelectionChanged()
        End If
    End Sub


    ''' <summary>
    ''' Only deselects the ListBox; txtTG keeps its value because the handler ignores an empty
    ''' selection.
    ''' </summary>
    Public Sub ClearSelectionTeilgebiete()
        Dim i As Integer
        With ListBox
            For i = 0 To .Items.Count - 1
                .SetSelected(i, False)
            Next
        End With

    End Sub
    ''' <summary>
    ''' Setting the UG that is already selected changes nothing and raises no event.
    ''' </summary>
    Private Sub SetGUID_Ort_UG(sGUID_Ort_UG As String, Optional FireEvent As Boolean = True)
        If GUID_Equal(GUID_Ort_UG, sGUID_Ort_UG) Then
            Exit Sub
        End If

        txtUG.Value = sGUID_Ort_UG
        RefreshEnabled()

        CheckCombo(txtBearbeiter, "")

        If SelectionValid Then
            If FireEvent Then RaiseEvent SelectionChanged()
        End If
    End Sub

    ''' <summary>
    ''' Resolves the parent UG first and sets it without an event, then sets the Teilgebiet, so the
    ''' host sees a single SelectionChanged for both steps.
    ''' </summary>
    Private Sub SetGUID_Ort_TG(sGUID_Ort_TG As String, Optional FireEvent As Boolean = True) 'Teilgebiet mit auswählen
        Dim sGUID_Ort_UG As String

        sGUID_Ort_UG = Application.NetObjects.Functions.GetGUID_Ort_UG(_App, sGUID_Ort_TG)

        If Not GUID_Equal(sGUID_Ort_UG, GUID_Ort_UG) Then
            SetGUID_Ort_UG(sGUID_Ort_UG, False)
        End If

        txtTG.Value = sGUID_Ort_TG
        RefreshEnabled()
        CheckCombo(txtBearbeiter, "")

        If SelectionValid Then
            If FireEvent Then RaiseEvent SelectionChanged()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the UG list for the new period with the current UG, which stays selected only if it
    ''' still passes the new filter.
    ''' </summary>
    Private Sub txtJahr_ValueChanged(Sender As Object, Optional FireEvent As Boolean = True) Handles txtJahr.ValueChanged
        CheckCombo(txtUG, GUID_Ort_UG)

        RefreshTeilgebiete()
        RefreshEnabled()
        CheckCombo(txtBearbeiter, "")

        If SelectionValid Then
            If FireEvent Then RaiseEvent SelectionChanged()
        End If
    End Sub
    ''' <summary>
    ''' Serves both double-click and selection change. Each item's Tag holds its GUID, and an empty
    ''' Tag is stored as the standard empty GUID.
    ''' </summary>
    Private Sub ListBox_DoubleClick(sender As Object, e As EventArgs)

        If ListBox.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim LItem As ComponentFactory.Krypton.Toolkit.KryptonListItem = DirectCast(ListBox.SelectedItem, ComponentFactory.Krypton.Toolkit.KryptonListItem)

        Dim sGUID_Ort_TG As String = CStr(LItem.Tag)


        If GUID_Empty(sGUID_Ort_TG) Then
            txtTG.Value = FormatGUID_Std(Guid.Empty.ToString())
        Else
            txtTG.Value = sGUID_Ort_TG
        End If

        ' Refresh and event follow only when the selection is complete.
        If SelectionValid Then
            RefreshEnabled()
            CheckCombo(txtBearbeiter, "")

            RaiseEvent SelectionChanged()
        End If
    End Sub
    Private Sub cmdMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdMenu.Click
        Dim p_Point As Point

        ' The menu opens below and to the left of a point near the top-right edge of the
        ' Teilgebiete header group, converted to screen coordinates.
        p_Point = New Point(HeaderGroupTeilgebiete.Left + HeaderGroupTeilgebiete.Width - 2, HeaderGroupTeilgebiete.Top + 27)
        p_Point = HeaderGroupTeilgebiete.PointToScreen(p_Point)

        _ContextMenu.Show(p_Point, ToolStripDropDownDirection.BelowLeft)
    End Sub
    Private Sub _ContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu.Opening
        CloseCombos()
    End Sub

    Private Sub cmdMenuLRT_Click(sender As Object, e As EventArgs) Handles cmdMenuLRT.Click
        Dim p_Point As Point

        p_Point = New Point(Header.Left + Header.Width - 2, Header.Top + 27)
        p_Point = Header.PointToScreen(p_Point)

        _ContextMenuLRT.Show(p_Point, ToolStripDropDownDirection.BelowLeft)
    End Sub

    ''' <summary>
    ''' Check marks are read from the persisted flags each time the menu opens, so they match
    ''' changes made through the properties.
    ''' </summary>
    Private Sub _ContextMenuLRT_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenuLRT.Opening
        CloseCombos()
        SetMenuItemChecked(_ContextMenuLRT, cMenu_FilterOrteBundesland.ToString(), Me.FilterOrteBundesland)
        SetMenuItemChecked(_ContextMenuLRT, cMenu_FilterBerichtszeitraum.ToString(), Me.FilterBerichtszeitraum)
    End Sub

    ''' <summary>
    ''' Bearbeiter changes are reported through their own event instead of SelectionChanged.
    ''' </summary>
    Private Sub txtBearbeiter_ValueChanged(Sender As Object) Handles txtBearbeiter.ValueChanged
        RaiseEvent BearbeiterChanged()
    End Sub
End Class
