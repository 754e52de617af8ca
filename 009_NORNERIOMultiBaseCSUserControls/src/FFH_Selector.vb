' User control for picking, as a cascade, an Art, a Jahr, an Untersuchungsgebiet (UG), an optional
' Teilgebiet (TG) and a Bearbeiter, each in a filter dropdown whose list depends on the choices
' above it. Setting Application runs InitControl once, which fills every list through CheckCombo,
' RefreshCombos_Jahre and RefreshTeilgebiete, then lets RefreshEnabled unlock only the dropdowns
' whose prerequisites are set. Each ValueChanged handler reloads the lists below its own dropdown,
' resets the Bearbeiter and raises SelectionChanged, mostly only once SelectionValid holds. Two
' options, kept in the application's form settings, limit the years to the current
' Berichtszeitraum and the UG list to the current Bundesland code; a context menu toggles them.
' The application object, the cached UG clsOrt and the UG where clause kept in txtUG.Tag are
' shared across the methods.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.RessourcenFiles
Imports ComponentFactory.Krypton.Toolkit
Imports System.ComponentModel

''' <summary>
''' Exposes the current selection through read-only properties and SetData, and reports changes
''' through three events; nothing below works before Application has been set.
''' </summary>
Public Class FFH_Selector
    ''' <summary>
    ''' Section name under which both filter options are stored, so they survive between sessions
    ''' for each application title.
    ''' </summary>
    Private Const cRegistryName = "UserControls.FFH_Selector"

    ''' <summary>
    ''' Set only through the Application property; most members dereference it without a check, so
    ''' they must not run before that.
    ''' </summary>
    Dim _App As clsApplication = Nothing
    ''' <summary>
    ''' Cache for Ort_UG, rebuilt whenever the selected UG GUID no longer matches the cached object.
    ''' </summary>
    Dim _Ort_UG As clsOrt = Nothing
    ''' <summary>
    ''' Guards InitControl so the list-box handlers are attached and the menus built only once, even
    ''' if Application is assigned again.
    ''' </summary>
    Dim _IsInit As Boolean = False
    ''' <summary>
    ''' Only affects whether the Bearbeiter dropdown is editable; see RefreshEnabled.
    ''' </summary>
    Dim _CanEdit As Boolean = False

    ''' <summary>
    ''' Raised after any change to Art, Jahr, UG, TG or a filter option; several paths raise it only
    ''' when SelectionValid is true.
    ''' </summary>
    Public Event SelectionChanged()
    ''' <summary>
    ''' Raised from the context menu only after the rights checks in Menu_Clicked pass; the host has
    ''' to create the Teilgebiet itself.
    ''' </summary>
    Public Event AddTeilgebiet()
    ''' <summary>
    ''' Raised for Bearbeiter changes alone; those changes do not raise SelectionChanged.
    ''' </summary>
    Public Event BearbeiterChanged()

    Private WithEvents _ContextMenu As New ContextMenuStrip
    Private WithEvents _ContextMenuArt As New ContextMenuStrip

    ''' <summary>
    ''' Menu item tags; Menu_Clicked converts an item's Tag back to one of these to choose the
    ''' action, so each must stay unique across both menus.
    ''' </summary>
    Private Const cMenu_AddTeilgebiet = 200004
    Private Const cMenu_ReloadList = 200005

    Private Const cMenu_FilterOrteBundesland = 200006
    Private Const cMenu_FilterBerichtszeitraum = 200007

    ''' <summary>
    ''' True when NavigateNext would move; relies on GUID_Ort_Next returning an empty string at the
    ''' end of the list.
    ''' </summary>
    ReadOnly Property CanNavigatePrev As Boolean
        Get
            Dim sGUID As String = ""

            sGUID = GUID_Ort_Prev
            If GUID_Empty(sGUID) Then Return False Else Return True
        End Get
    End Property

    ReadOnly Property CanNavigateNext As Boolean
        Get
            Dim sGUID As String = ""

            sGUID = GUID_Ort_Next
            If GUID_Empty(sGUID) Then Return False Else Return True
        End Get
    End Property

    ''' <summary>
    ''' Scans the UG rows from last to first, overwriting the candidate with each row until it
    ''' reaches the selected one, so the result is the row directly after it. With rows A, B, C and
    ''' B selected, C is kept and the loop stops at B; with C selected the result is empty. If the
    ''' selection is not in the table the loop runs through to row 0 and returns A.
    ''' </summary>
    ReadOnly Property GUID_Ort_Next As String
        Get
            Dim sGUID As String = ""
            Dim sGUID_Next As String = ""

            sGUID = txtUG.Value
            If txtUG.DataTable Is Nothing Then Return ""
            If txtUG.DataTable.Rows.Count = 0 Then Return ""

            For i = txtUG.DataTable.Rows.Count - 1 To 0 Step -1

                If GUID_Equal(sGUID, NZ(txtUG.DataTable.Rows(i)("GUID_Ort"), "").ToString) = True Then
                    Exit For
                Else
                    sGUID_Next = NZ(txtUG.DataTable.Rows(i)("GUID_Ort"), "").ToString
                End If
            Next

            If GUID_Empty(sGUID_Next) = True Then Return "" Else Return sGUID_Next
        End Get
    End Property

    ''' <summary>
    ''' Mirror of GUID_Ort_Next scanning forward: with rows A, B, C and B selected it returns A,
    ''' with A selected it returns empty, and with no match it returns the last row.
    ''' </summary>
    ReadOnly Property GUID_Ort_Prev As String
        Get
            Dim sGUID As String = ""
            Dim sGUID_Prev As String = ""

            sGUID = txtUG.Value
            If txtUG.DataTable Is Nothing Then Return ""
            If txtUG.DataTable.Rows.Count = 0 Then Return ""

            For i = 0 To txtUG.DataTable.Rows.Count - 1

                If GUID_Equal(sGUID, NZ(txtUG.DataTable.Rows(i)("GUID_Ort"), "").ToString) = True Then
                    Exit For
                Else
                    sGUID_Prev = NZ(txtUG.DataTable.Rows(i)("GUID_Ort"), "").ToString
                End If
            Next

            If GUID_Empty(sGUID_Prev) = True Then Return "" Else Return sGUID_Prev
        End Get
    End Property

    ''' <summary>
    ''' Setting it re-evaluates which dropdowns are enabled right away, so the Bearbeiter field
    ''' follows the new value.
    ''' </summary>
    Property CanEdit As Boolean
        Get
            Return _CanEdit
        End Get
        Set(value As Boolean)
            _CanEdit = value

            RefreshEnabled()
        End Set
    End Property

    ''' <summary>
    ''' Fallback filter that compares GUID_Ort with one fixed literal GUID, formatted for the
    ''' current OLEDB connection; used whenever no Jahr is chosen or building a clause fails.
    ''' </summary>
    Private ReadOnly Property WhereClause_Empty As String
        Get
            Return "GUID_Ort=" & FormatGUID("{11111111-1111-1111-1111-111111111111}", _App.Database.OLEDBConnection)
        End Get
    End Property

    ''' <summary>
    ''' Filter for the Teilgebiet rows, i.e. children of the selected UG. Jahr chooses the period
    ''' flag column: a Jahr whose period number is 5 gives "Flag_FFHZeitraum_5 = 1 AND
    ''' GUID_Parent='&lt;guid&gt;' ". Period numbers outside 3 to 7 add no flag, so only the parent
    ''' condition remains.
    ''' </summary>
    Private ReadOnly Property WhereClause_TG As String
        Get
            Dim sSQL As New System.Text.StringBuilder
            Try
                If Jahr = 0 Then
                    Return WhereClause_Empty
                Else
                    Select Case _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr)
                        Case 3 : sSQL.Append("Flag_FFHZeitraum_3 = 1")
                        Case 4 : sSQL.Append("Flag_FFHZeitraum_4 = 1")
                        Case 5 : sSQL.Append("Flag_FFHZeitraum_5 = 1")
                        Case 6 : sSQL.Append("Flag_FFHZeitraum_6 = 1")
                        Case 7 : sSQL.Append("Flag_FFHZeitraum_7 = 1")
                    End Select
                End If

                ' Only adds the AND when a period flag was written; otherwise the clause starts
                ' directly with GUID_Parent.
                If sSQL.ToString.Trim <> "" Then sSQL.Append(" AND ")
                ' The UG GUID is written without braces inside single quotes; an empty UG gives
                ' GUID_Parent='' .
                sSQL.Append("GUID_Parent='" & GUID_Ort_UG.Replace("{", "").Replace("}", "").Trim & "' ")

                Return sSQL.ToString
            Catch ex As Exception
                Return WhereClause_Empty
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Filter for the UG list: period flag of the Jahr, the chosen Art together with -9999, and
    ''' optionally a Bundesland pattern. Example with ID_Art 12 and period 5: "Flag_FFHZeitraum_5=1
    ''' AND ID_Art_FFH_BfN IN (12,-9999)". With no Art, ID_Art is 0 and the list becomes IN
    ''' (0,-9999).
    ''' </summary>
    Private ReadOnly Property WhereClause_UG As String
        Get
            Dim sSQL As New System.Text.StringBuilder
            Dim sBundesland As String = ""

            Try
                If Jahr = 0 Then
                    Return WhereClause_Empty
                Else
                    Select Case _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr)
                        Case 3 : sSQL.Append("Flag_FFHZeitraum_3=1")
                        Case 4 : sSQL.Append("Flag_FFHZeitraum_4=1")
                        Case 5 : sSQL.Append("Flag_FFHZeitraum_5=1")
                        Case 6 : sSQL.Append("Flag_FFHZeitraum_6=1")
                        Case 7 : sSQL.Append("Flag_FFHZeitraum_7=1")
                    End Select
                End If

                If sSQL.ToString.Trim <> "" Then sSQL.Append(" AND ")
                sSQL.Append("ID_Art_FFH_BfN IN (" & ID_Art & ",-9999)")

                ' Matches IDs containing the application's current Bundesland code between
                ' hyphens; CheckBundesland changes that code when a UG from another Bundesland is
                ' chosen.
                If FilterOrteBundesland = True Then

                    If sSQL.ToString.Trim <> "" Then sSQL.Append(" AND ")
                    sBundesland = _App.NetObjects.Functions.GetFFHBundeslandCode(_App.System.Bundesland)
                    sSQL.Append("ID_Ort_FFH_BfN LIKE '%-" & sBundesland & "-%'")
                End If

                Return sSQL.ToString
            Catch ex As Exception
                Return WhereClause_Empty
            End Try
        End Get
    End Property

    ''' <summary>
    ''' A complete selection needs Art, UG and Jahr; TG and Bearbeiter are optional.
    ''' </summary>
    ReadOnly Property SelectionValid As Boolean
        Get
            If ID_Art = 0 Then Return False
            If GUID_Ort_UG = "" Then Return False
            If Jahr = 0 Then Return False

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Lazily builds a clsOrt for the selected UG and reuses it while the GUID is unchanged;
    ''' returns Nothing for a blank or empty-GUID selection, so callers must check for Nothing.
    ''' </summary>
    ReadOnly Property Ort_UG As clsOrt
        Get
            Dim sGUID As String = GUID_Ort_UG

            If GUID_Ort_UG.Trim = "" Then Return Nothing

            If GUID_Equal(sGUID, Guid.Empty.ToString) Then Return Nothing

            If _Ort_UG Is Nothing Then
                _Ort_UG = New clsOrt(_App, GUID_Ort_UG, False)
            Else
                If GUID_Equal(_Ort_UG.GUID_Ort, GUID_Ort_UG) = False Then
                    _Ort_UG = New clsOrt(_App, GUID_Ort_UG, False)
                End If
            End If

            Return _Ort_UG
        End Get
    End Property

    ''' <summary>
    ''' Hidden from the designer because it has to be set at run time; a Nothing assignment is
    ''' ignored and the first real one initialises the control.
    ''' </summary>
    <Browsable(False)> <EditorBrowsableAttribute(EditorBrowsableState.Never)> Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            If value Is Nothing Then Exit Property
            _App = value
            InitControl()
        End Set
    End Property

    ''' <summary>
    ''' Reads the Art dropdown's value; anything non-numeric, including a blank value, counts as 0,
    ''' meaning no Art.
    ''' </summary>
    ReadOnly Property ID_Art As Integer
        Get
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) = True Then
                Return CInt(txtArt.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Accepts a plain number or a value with a "ZR" prefix, which is removed before conversion, so
    ''' "ZR7" gives 7; anything else gives 0, which every caller treats as no Jahr.
    ''' </summary>
    ReadOnly Property Jahr As Integer
        Get
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtJahr.Value) = True Then
                Return CInt(txtJahr.Value)
            ElseIf NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtJahr.Value.ToString.Replace("ZR", "")) = True Then
                Return CInt(txtJahr.Value.ToString.Replace("ZR", ""))
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Normalises the UG value: blank or the empty GUID become "", anything else is put into the
    ''' standard GUID format, so callers can test for "" alone.
    ''' </summary>
    ReadOnly Property GUID_Ort_UG As String
        Get
            If GUID_Equal(txtUG.Value, Guid.Empty.ToString) Then
                Return ""
            ElseIf txtUG.Value.Trim = "" Then
                Return ""
            Else
                Return FormatGUID_Std(txtUG.Value.Trim)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Empty as soon as the UG holds the empty GUID, so a TG left over from an earlier UG is not
    ''' reported.
    ''' </summary>
    ReadOnly Property GUID_Ort_TG As String
        Get
            If GUID_Equal(txtUG.Value, Guid.Empty.ToString) Then
                Return ""
            ElseIf GUID_Equal(txtTG.Value, Guid.Empty.ToString) Then
                Return ""
            ElseIf txtTG.Value.Trim = "" Then
                Return ""
            Else
                Return FormatGUID_Std(txtTG.Value.Trim)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The setter trims its value first, so it must not be Nothing; an empty GUID clears the
    ''' Bearbeiter, which CheckCombo stores as the empty GUID.
    ''' </summary>
    Property GUID_Beobachter As String
        Get
            If GUID_Equal(txtBearbeiter.Value, Guid.Empty.ToString) Then
                Return ""
            Else
                Return txtBearbeiter.Value
            End If
        End Get
        Set(value As String)
            If GUID_Empty(value.Trim) Then
                CheckCombo(txtBearbeiter, "")
            Else
                CheckCombo(txtBearbeiter, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as "1" or "0"; without an application the getter reports False and the setter does
    ''' nothing.
    ''' </summary>
    Property FilterBerichtszeitraum As Boolean
        Get
            If _App Is Nothing Then Return False
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterBerichtszeitraum", CStr(0)))
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterBerichtszeitraum", CStr(IIf(value = True, "1", "0")))

            ' Rebuilding the year list resets Jahr to 0 when the old year falls outside the new
            ' range; only then does the UG list have to be reloaded with the empty filter.
            RefreshCombos_Jahre()
            If Jahr = 0 Then
                RefreshCombos_Orte()
            End If
            RaiseEvent SelectionChanged()
        End Set
    End Property

    ''' <summary>
    ''' Same storage as FilterBerichtszeitraum; changing it reloads the UG list, which clears the
    ''' selected UG, TG and Bearbeiter.
    ''' </summary>
    Property FilterOrteBundesland As Boolean
        Get
            If _App Is Nothing Then Return False
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterOrteBundesland", CStr(0)))
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilterOrteBundesland", CStr(IIf(value = True, "1", "0")))

            RefreshCombos_Orte()
            RaiseEvent SelectionChanged()
        End Set
    End Property

    ''' <summary>
    ''' Moves to the next row of the UG list; at the last row, or with an empty list, nothing
    ''' happens.
    ''' </summary>
    Public Sub NavigateNext()
        Dim sGUID As String = ""

        sGUID = GUID_Ort_Next
        If GUID_Empty(sGUID) Then Exit Sub

        SetGUID_Ort_UG(sGUID)
    End Sub

    Public Sub NavigatePrev()
        Dim sGUID As String = ""

        sGUID = GUID_Ort_Prev
        If GUID_Empty(sGUID) Then Exit Sub

        SetGUID_Ort_UG(sGUID)
    End Sub

    ''' <summary>
    ''' Builds both context menus from scratch; needs _App for the helper and the icons. Every item
    ''' goes to Menu_Clicked, which tells them apart by the Tag set from the menu constants.
    ''' </summary>
    Private Sub CreateContextMenu()
        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        With _App.NetObjects.Controls
            .AddToolStripMenuItem(_ContextMenu, cMenu_AddTeilgebiet.ToString, "Neues Teilgebiet hinzufügen", cMenu_AddTeilgebiet, Nothing, "Neues Teilgebiet hinzufügen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        End With

        With _ContextMenuArt
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        With _App.NetObjects.Controls
            .AddToolStripMenuItem(_ContextMenuArt, cMenu_ReloadList.ToString, "Auswahllisten neu laden", cMenu_ReloadList,
                                  _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.view_refresh),
                                  "Auswahllisten neu laden", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenuArt, cMenu_FilterBerichtszeitraum.ToString, "nur aktuellen Berichtszeitraum verwenden", cMenu_FilterBerichtszeitraum,
                                  _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.u34_app_32_x_32),
                                  "Jahresbereich auf den aktuellen Berichtszeitraum filtern", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenuArt, cMenu_FilterOrteBundesland.ToString, "Ortsliste nach Bundesland filtern", cMenu_FilterOrteBundesland,
                                  _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.u34_app_32_x_32),
                                  "Ortsliste nach BfN-Ortskennung für das ausgewählte Bundesland filtern", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        End With
    End Sub

    ''' <summary>
    ''' Runs once and only with an application; the lists are filled before RefreshEnabled so the
    ''' enabled state reflects the loaded values.
    ''' </summary>
    Private Sub InitControl()
        If _IsInit = True Then Exit Sub
        If _App Is Nothing Then Exit Sub

        RefreshCombos()

        RefreshEnabled()

        ' Both a double click and a plain selection change in the Teilgebiet list go to the same
        ' handler, so a single click already sets the TG.
        AddHandler ListBox.ListBox.MouseDoubleClick, AddressOf ListBox_DoubleClick
        AddHandler ListBox.ListBox.SelectedValueChanged, AddressOf ListBox_DoubleClick

        HeaderGroupTeilgebiete.ValuesSecondary.Heading = "kein Untersuchungsgebiet ausgewählt"

        cmdMenu.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.view_restricted)
        cmdMenuArt.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.view_restricted)

        CreateContextMenu()

        txtJahr.Label = "Jahr"

        ' Set last, so a call that leaves early before this point lets a later Application
        ' assignment try again.
        _IsInit = True
    End Sub

    ''' <summary>
    ''' Takes the action ID from the clicked item's Tag, or from sTag when a caller passes one; a
    ''' non-numeric ID is ignored.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")
        Dim iTagID As Object = Nothing
        Dim iMenu As ToolStripMenuItem
        Dim sMessage As String = ""

        If sTag.Trim = "" Then
            iMenu = TryCast(sender, ToolStripMenuItem)
            If iMenu IsNot Nothing Then iTagID = iMenu.Tag
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(iTagID) = False Then Exit Sub
        Else
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) = False Then Exit Sub
            iTagID = sTag
        End If

        Select Case CInt(iTagID)
            Case cMenu_AddTeilgebiet
                ' Adding a Teilgebiet needs a selected UG, general edit rights and edit rights on
                ' that UG; each failed check shows its message and stops.
                If GUID_Empty(GUID_Ort_UG) Then Exit Sub

                If _App.User.HasRights(clsEnums.eUserRights.eEdit, , sMessage) = False Then
                    _App.ShowMsgBox_Error(sMessage)
                    Exit Sub
                End If

                If CanEditOrt(_App, GUID_Ort_UG, _App.User.GUID_User, sMessage) = False Then
                    _App.ShowMsgBox_Error(sMessage)
                    Exit Sub
                End If

                RaiseEvent AddTeilgebiet()

            Case cMenu_ReloadList
                RefreshCombos()

            Case cMenu_FilterOrteBundesland
                ' Toggling goes through the properties, so the new value is saved and the affected
                ' lists reload at once.
                FilterOrteBundesland = Not FilterOrteBundesland

            Case cMenu_FilterBerichtszeitraum
                FilterBerichtszeitraum = Not FilterBerichtszeitraum

        End Select
    End Sub

    ''' <summary>
    ''' Fills or refreshes one of the Bearbeiter, Art or UG dropdowns, picked by reference
    ''' comparison with Control, and then selects sValue. A list is rebuilt when the dropdown has no
    ''' table yet or the shared dataset cache for its type is no longer loaded; otherwise only the
    ''' extra values added on earlier calls are cleared. Any other control passed in is ignored.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim SearchColumnsList As New List(Of String)
        Dim DT As DataTable
        Dim sDisplayMember As String = ""
        Dim sWhereClause As String = ""
        Dim sWhereClause_ArtInSQL As String = ""

        If _App Is Nothing Then Exit Sub

        'Dropdown: BearbeiterInnen ----------------------------------------------------------
        If Control Is txtBearbeiter Then

            ' An empty Bearbeiter is stored as the empty GUID so it can be looked up and added
            ' like any other value.
            If sValue.Trim = "" Then sValue = FormatGUID_Std(Guid.Empty.ToString)

            If txtBearbeiter.DataTable Is Nothing Or (_App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beobachter) = False) Then
                SearchColumnsList.Clear()
                SearchColumnsList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

                With txtBearbeiter
                    .Type = Standard.Controls.FilterTextBox.eType.dropdown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), SearchColumnsList)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBearbeiter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            End If

            ' A Bearbeiter missing from the cached list is appended to the table rather than
            ' dropped, so a stored value still shows.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBearbeiter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBearbeiter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
            End If

            If txtBearbeiter.MustRefresh = True Then txtBearbeiter.Refresh()

            txtBearbeiter.Value = sValue
        End If

        'Dropdown: Arten ------------------------------------------------------------------------
        If Control Is txtArt Then

            sDisplayMember = "Art_User_Display"

            If sValue.Trim = "" Then sValue = "0"

            If txtArt.DataTable Is Nothing Or (_App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHArten) = False) Then
                SearchColumnsList.Clear()
                SearchColumnsList.Add(sDisplayMember)
                ' The Art list is limited to the IDs returned by the helper; an empty result
                ' leaves the list unfiltered.
                sWhereClause_ArtInSQL = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Application)
                If sWhereClause_ArtInSQL <> "" Then sWhereClause_ArtInSQL = "ID_Art IN (" & sWhereClause_ArtInSQL & ")"

                With txtArt
                    .Type = Standard.Controls.FilterTextBox.eType.dropdown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True, , , sWhereClause_ArtInSQL), sDisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArten), SearchColumnsList)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                SearchColumnsList.Clear()
                SearchColumnsList.Add(sDisplayMember)
                txtArt.VisibleColumns = SearchColumnsList
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
            End If

            ' Forces the display column even when the table came from the cache with another
            ' display member.
            If txtArt.DisplayMember <> sDisplayMember Then txtArt.DisplayMember = sDisplayMember

            With txtArt
                ' Rows whose HasBewertungen is 0 are drawn in dark grey; they stay selectable.
                .AddStyle("HasBewertungen", "0", Color.DarkGray, FontStyle.Regular)

                If .MustRefresh = True Then .Refresh()

                .Value = sValue
            End With
        End If

        'Dropdown: UG ----------------------------------------------------------------------------
        If Control Is txtUG Then

            ' Trace of the replacement below: {X} becomes 'X', and an already quoted '{X}' first
            ' loses its quotes and then also becomes 'X'.
            sWhereClause = WhereClause_UG
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eAccess

                Case Else
                    ' Non-Access databases take GUID literals in quotes instead of braces (also where FormatGUID already quoted them).
                    sWhereClause = sWhereClause.Replace("'{", "{").Replace("}'", "}").Replace("{", "'").Replace("}", "'")
            End Select

            ' txtUG.Tag holds the clause the current table was loaded with; a different clause,
            ' for instance after a change of Art or Jahr, discards the table so it is queried
            ' again.
            If txtUG.DataTable IsNot Nothing Then
                If txtUG.Tag.ToString <> sWhereClause Then txtUG.ClearDataTable()
            End If

            If sValue.Trim = "" Then sValue = FormatGUID_Std(Guid.Empty.ToString)

            If txtUG.DataTable Is Nothing Or (_App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHUGs) = False) Then
                SearchColumnsList.Clear()
                SearchColumnsList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FFHUGs))

                DT = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHUGs, True, , , sWhereClause)
                ' The helper gets the freshly loaded table together with the current Art and Jahr;
                ' the same call runs on the cached table in the else branch.
                Application.NetObjects.Functions.UpdateFFHSelectorUGTable(Application, DT, ID_Art, 0, Jahr)

                With txtUG
                    .Type = Standard.Controls.FilterTextBox.eType.dropdown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(DT, _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FFHUGs), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHUGs), SearchColumnsList)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.Functions.UpdateFFHSelectorUGTable(Application, txtUG.DataTable, ID_Art, 0, Jahr)
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtUG.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHUGs)
            End If

            ' Unlike the Bearbeiter, a UG not in the filtered list is replaced by the empty GUID,
            ' which clears the selection after a filter change.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtUG.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHUGs, sValue) = False Then
                sValue = FormatGUID_Std(Guid.Empty.ToString)
            End If

            With txtUG
                .AddStyle("HasBewertungen", "0", Color.DarkGray, FontStyle.Regular)
                ' Stores the clause for the comparison at the start of this branch on the next
                ' call.
                .Tag = sWhereClause

                If .MustRefresh = True Then .Refresh()

                .Value = sValue
            End With
        End If
    End Sub

    ''' <summary>
    ''' Reloads the five shared datasets and then every dropdown. Art is checked before UG because
    ''' the UG filter reads ID_Art; years and Teilgebiete follow, and RefreshEnabled runs last.
    ''' DoEvents lets the wait cursor appear before the queries and vanish afterwards.
    ''' </summary>
    Sub RefreshCombos()
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        'FFHArten aktualisieren
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHUGs)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHKBS)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHKBSGesamt)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

        CheckCombo(txtArt, CStr(ID_Art))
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
    ''' Unlocks the dropdowns in cascade: Art is always editable, Jahr needs an Art, UG needs Art
    ''' and Jahr, TG needs a UG, and the Bearbeiter also needs CanEdit.
    ''' </summary>
    Private Sub RefreshEnabled()
        txtArt.IsReadOnly = False
        txtArt.IsButtonEnabled = True

        If ID_Art = 0 Then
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

                    txtBearbeiter.IsReadOnly = (CanEdit = False)
                    txtBearbeiter.IsButtonEnabled = CanEdit
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the Jahr list from a start year up to the current year, keeping the old value only
    ''' if it is still in range. Each row's HasBewertungen flags whether matching assessments exist,
    ''' which controls the grey style.
    ''' </summary>
    Private Sub RefreshCombos_Jahre()
        Dim iJahr_Max As Integer = 0
        Dim DT As DataTable
        Dim DR As DataRow
        Dim SearchColumns As New List(Of String)
        Dim sJahr As String = ""
        Dim iJahr_Min As Integer = 0
        Dim bSetJahr As Boolean = False
        Dim sSQL As New System.Text.StringBuilder

        sJahr = txtJahr.Value
        If sJahr.Trim = "" Then sJahr = "0"

        DT = New DataTable
        DT.Columns.Add(New DataColumn("ValueColumn", Type.GetType("System.String")))
        DT.Columns.Add(New DataColumn("DisplayColumn", Type.GetType("System.String")))
        DT.Columns.Add(New DataColumn("HasBewertungen", Type.GetType("System.Int32")))

        ' The first row, "- keine Auswahl -", has value 0, which Jahr reads as no year;
        ' HasBewertungen 1 keeps it from being greyed.
        DR = DT.NewRow
        With DR
            .Item("ValueColumn") = "0"
            .Item("DisplayColumn") = "- keine Auswahl -"
            .Item("HasBewertungen") = 1
        End With
        DT.Rows.Add(DR)

        If FilterBerichtszeitraum = True Then
            ' With the filter on, the list starts at the first year of the period containing
            ' today.
            iJahr_Min = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Now.Year)
        Else
            If ID_Art > 0 Then
                ' Without the filter, the start is the earliest Jahr in tblFFHBewertung outside
                ' the Gesamtbewertung KBS IDs, for the chosen Art when there is one; no row gives
                ' NZ the current year.
                iJahr_Min = CInt(NZ(_App.NetObjects.Access.DMin(_App.Database.OLEDBConnection, "Jahr", "tblFFHBewertung", "ID_Art=" & ID_Art & " AND NOT ID_KBS IN (" & Application.NetObjects.Functions.GetIDKBSInSQLGesamtbewertung & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), Now.Year))
            Else
                iJahr_Min = CInt(NZ(_App.NetObjects.Access.DMin(_App.Database.OLEDBConnection, "Jahr", "tblFFHBewertung", "NOT ID_KBS IN (" & Application.NetObjects.Functions.GetIDKBSInSQLGesamtbewertung & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), Now.Year))
            End If

            ' Lowers the start to the earliest start year of periods 3 to 7, and replaces a start
            ' of 0. If DMin gives 2015 and one of these periods starts earlier, that earlier year
            ' becomes the start.
            For iPeriod As Integer = 3 To 7
                If (iJahr_Min > _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(iPeriod)) OrElse (iJahr_Min = 0) Then
                    iJahr_Min = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(iPeriod)
                End If
            Next
        End If

        ' Lower bound for every path: a computed start of 2001 becomes 2006.
        If iJahr_Min < 2006 Then iJahr_Min = 2006

        sSQL.Clear()
        sSQL.Append("tblFFHBewertung INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS=tblFFHKBS.ID_KBS ")
        sSQL.Append("INNER JOIN tblGeometrie ON tblFFHBewertung.GUID_Ort=tblGeometrie.GUID_Ort")


        For i = iJahr_Min To Now.Year
            If iJahr_Max = 0 Then
                iJahr_Max = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(i)
            Else
                If _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(i) > iJahr_Max Then iJahr_Max = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(i)
            End If

            DR = DT.NewRow
            With DR
                .Item("ValueColumn") = i.ToString
                .Item("DisplayColumn") = i.ToString
            End With

            ' One count query per year: a year counts as having assessments when rows exist for
            ' this Art in that year with ID_Projekt 1 and a geometry flagged for the year's
            ' period.
            If _App.Database.DCount("*", sSQL.ToString, "tblFFHBewertung.ID_Art=" & ID_Art & " AND tblFFHBewertung.Jahr=" & i.ToString & " AND tblFFHKBS.ID_Projekt=1 AND tblGeometrie.Flag_FFHZeitraum_" & _App.NetObjects.Functions.GetFFHDataPeriodNumber(i) & "=1") > 0 Then
                DR.Item("HasBewertungen") = 1
            Else
                DR.Item("HasBewertungen") = 0
            End If

            DT.Rows.Add(DR)

            ' Matches against the value read before the rebuild; a value that is not a plain
            ' number cannot be kept.
            If i = CInt(sJahr) Then bSetJahr = True
        Next

        If bSetJahr = False Then sJahr = "0"

        SearchColumns.Add("DisplayColumn")

        txtJahr.AddStyle("HasBewertungen", "0", Color.DarkGray, FontStyle.Regular)
        txtJahr.AddDataTable(DT, "DisplayColumn", "ValueColumn", SearchColumns)
        txtJahr.Value = sJahr

        txtJahr.Refresh()
    End Sub

    ''' <summary>
    ''' Sets Art, Jahr and UG from outside in cascade order, rebuilding each dependent list before
    ''' its value is set, and raises SelectionChanged once at the end.
    ''' </summary>
    Public Sub SetData(ByVal ID_Art As Integer, ByVal Jahr As Integer, ByVal GUID_Ort As String)
        Dim iPeriode As Integer = 0
        Dim iPeriode_Heute As Integer = 0

        txtArt.Value = CStr(ID_Art)

        ' Both values are period end years; differing ones mean Jahr lies outside today's period,
        ' so the Berichtszeitraum filter is switched off to keep that year in the list.
        iPeriode = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr)
        iPeriode_Heute = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Now.Year)

        If iPeriode <> iPeriode_Heute Then
            If FilterBerichtszeitraum = True Then

                FilterBerichtszeitraum = False

            End If
        End If

        RefreshCombos_Jahre()
        txtJahr.Value = CStr(Jahr)
        ' Reloading the UG list clears the UG, so the requested GUID is set only afterwards.
        RefreshCombos_Orte()
        txtUG.Value = FormatGUID_Std(GUID_Ort)
        RefreshTeilgebiete()
        RefreshEnabled()
        CheckCombo(txtBearbeiter, "")

        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' Reloads the UG list with an empty selection, which also empties the TG list and the
    ''' Bearbeiter, and always raises SelectionChanged.
    ''' </summary>
    Private Sub RefreshCombos_Orte()
        CheckCombo(txtUG, "")
        RefreshTeilgebiete()
        RefreshEnabled()
        CheckCombo(txtBearbeiter, "")

        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' A new Art invalidates the years' assessment flags and the UG filter, so both lists reload;
    ''' the year survives only if it is still in range.
    ''' </summary>
    Private Sub txtArt_ValueChanged(ByVal Sender As Object, Optional ByVal FireEvent As Boolean = True) Handles txtArt.ValueChanged
        RefreshCombos_Jahre()
        RefreshCombos_Orte()
        CheckCombo(txtBearbeiter, "")

        If SelectionValid = True Then
            If FireEvent = True Then RaiseEvent SelectionChanged()
        End If
    End Sub

    ''' <summary>
    ''' Closes the open dropdown popups so they do not stay over a context menu that is opening.
    ''' </summary>
    Public Sub CloseCombos()
        txtArt.ClosePopup(False)
        txtBearbeiter.ClosePopup(False)
        txtTG.ClosePopup(False)
        txtUG.ClosePopup(False)
    End Sub

    Private Sub txtTG_ValueChanged(ByVal Sender As Object) Handles txtTG.ValueChanged
        CheckCombo(txtBearbeiter, "")

        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' Syncs the application's Bundesland first, then rebuilds the Teilgebiete of the new UG.
    ''' </summary>
    Private Sub txtUG_ValueChanged(ByVal Sender As Object) Handles txtUG.ValueChanged
        CheckBundesland()

        RefreshTeilgebiete()
        RefreshEnabled()
        CheckCombo(txtBearbeiter, "")

        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' Copies the Bundesland of the selected UG into the application state when it is known and
    ''' differs; this changes the code that FilterOrteBundesland uses on the next UG reload.
    ''' </summary>
    Private Sub CheckBundesland()
        If Ort_UG Is Nothing Then Exit Sub
        If Ort_UG.Bundesland_ID_Ort_FFH_BfN = Enums.eBundeslaender.Uninitialized Then Exit Sub
        If _App.System.Bundesland = Ort_UG.Bundesland_ID_Ort_FFH_BfN Then Exit Sub

        _App.System.Bundesland = Ort_UG.Bundesland_ID_Ort_FFH_BfN
    End Sub

    ''' <summary>
    ''' Loads the children of the selected UG that match WhereClause_TG and belong to the Ortstyp
    ''' given in the subselect, and shows them both in the list box and in the TG dropdown. Without
    ''' a UG or without children both are emptied and TG is set to the empty GUID; this branch
    ''' raises no event.
    ''' </summary>
    Sub RefreshTeilgebiete()
        Dim DT As DataTable = Nothing
        Dim DR As DataRow
        Dim SearchColumnsList As New List(Of String)
        Dim ListItem As KryptonListItem
        Dim sSQL As String = WhereClause_TG
        Dim sTG As String = ""
        Dim bTG As Boolean = False

        If sSQL.Trim <> "" Then sSQL = sSQL.Trim & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (13))"

        If Ort_UG IsNot Nothing Then
            DT = Ort_UG.Child_Datatable(sSQL, False, False, True)

            If DT.Rows.Count > 0 Then bTG = True
        End If

        If bTG = False Then
            ListBox.Items.Clear()

            DT = _App.NetObjects.Functions.GetEmptyComboBoxDataTable(True)

            SearchColumnsList.Clear()
            SearchColumnsList.Add("DisplayMember")

            With txtTG
                .ClearDataTable()
                .Type = Standard.Controls.FilterTextBox.eType.dropdown
                .OwnerForm = Me.ParentForm
                .AddDataTable(DT, "DisplayMember", "ValueMember", SearchColumnsList)
                .IsShowAllIfOnlyOneLeft = True

                .Refresh()
                .Value = FormatGUID_Std(Guid.Empty.ToString)
            End With

            HeaderGroupTeilgebiete.ValuesSecondary.Heading = "keine Teilgebiete vorhanden"
        Else
            ' Adds "- keine Auswahl -" with the empty GUID so the TG can be cleared from either
            ' the list or the dropdown.
            DR = DT.NewRow
            DR.Item("Ortsbezeichnung") = "- keine Auswahl -"
            DR.Item("GUID_Ort") = FormatGUID_Std(Guid.Empty.ToString)
            DT.Rows.Add(DR)

            With ListBox
                .Items.Clear()
                .Sorted = True
                ' Rows with a blank name are left out of the list box but stay in the dropdown's
                ' table.
                For Each DR In DT.Rows
                    If NZ(DR.Item("Ortsbezeichnung"), "").ToString.Trim <> "" Then
                        ListItem = New KryptonListItem(CStr(NZ(DR.Item("Ortsbezeichnung"), "")))
                        ListItem.Tag = NZ(DR.Item("GUID_Ort"), "").ToString.Trim
                        .Items.Add(ListItem)
                    End If
                Next
                ' Deselects every item so filling the list does not set a TG; ListBox_DoubleClick
                ' ignores the selection events when nothing is selected.
                For i = 0 To .Items.Count - 1
                    .SetSelected(i, False)
                Next
            End With

            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eSQLServer
                    sSQL = sSQL.Replace("{", "'").Replace("}", "'")
            End Select

            ' Keeps the current TG; if it is not among the new rows, what is shown depends on the
            ' dropdown's handling of unknown values.
            sTG = txtTG.Value
            If sTG.Trim = "" Then sTG = FormatGUID_Std(Guid.Empty.ToString)

            SearchColumnsList.Clear()
            SearchColumnsList.Add("Ortsbezeichnung")

            With txtTG
                .ClearDataTable()
                .Type = Standard.Controls.FilterTextBox.eType.dropdown
                .OwnerForm = Me.ParentForm
                .AddDataTable(DT, "Ortsbezeichnung", "GUID_Ort", SearchColumnsList)
                .IsShowAllIfOnlyOneLeft = True

                .Refresh()
                .Value = sTG
            End With


            ' The "- keine Auswahl -" item is subtracted from the count: 4 items give "3
            ' Teilgebiete vorhanden".
            Select Case ListBox.Items.Count - 1
                Case 0
                    HeaderGroupTeilgebiete.ValuesSecondary.Heading = "keine Teilgebiete vorhanden"
                Case 1
                    HeaderGroupTeilgebiete.ValuesSecondary.Heading = "1 Teilgebiet vorhanden"
                Case Else
                    HeaderGroupTeilgebiete.ValuesSecondary.Heading = CStr(ListBox.Items.Count - 1) & " Teilgebiete vorhanden"
            End Select

            RefreshEnabled()

            CheckCombo(txtBearbeiter, "")
            RaiseEvent SelectionChanged()
        End If
    End Sub

    ''' <summary>
    ''' Only deselects the list items; the TG value stays as it is.
    ''' </summary>
    Public Sub ClearSelectionTeilgebiete()
        With ListBox
            For i = 0 To .Items.Count - 1
                .SetSelected(i, False)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Does nothing when the GUID is already selected; FireEvent False lets SetGUID_Ort_TG switch
    ''' the UG without a second event.
    ''' </summary>
    Private Sub SetGUID_Ort_UG(ByVal sGUID_Ort_UG As String, Optional ByVal FireEvent As Boolean = True)

        If GUID_Equal(GUID_Ort_UG, sGUID_Ort_UG) = True Then Exit Sub

        txtUG.Value = sGUID_Ort_UG

        RefreshEnabled()

        CheckCombo(txtBearbeiter, "")

        If SelectionValid = True Then
            If FireEvent = True Then RaiseEvent SelectionChanged()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the UG that owns the given TG and switches to it silently first, so the UG and TG
    ''' stay consistent before the TG is set.
    ''' </summary>
    Private Sub SetGUID_Ort_TG(ByVal sGUID_Ort_TG As String, Optional ByVal FireEvent As Boolean = True)
        Dim sGUID As String = _App.NetObjects.Functions.GetGUID_Ort_UG(_App, sGUID_Ort_TG)

        If GUID_Equal(sGUID, GUID_Ort_UG) = False Then
            SetGUID_Ort_UG(sGUID, False)
        End If

        txtTG.Value = sGUID_Ort_TG

        RefreshEnabled()

        CheckCombo(txtBearbeiter, "")

        If SelectionValid = True Then
            If FireEvent = True Then RaiseEvent SelectionChanged()
        End If
    End Sub

    ''' <summary>
    ''' A new Jahr changes the UG filter, so the UG list is queried again and the current UG is kept
    ''' only if it still appears in it.
    ''' </summary>
    Private Sub txtJahr_ValueChanged(ByVal Sender As Object, Optional ByVal FireEvent As Boolean = True) Handles txtJahr.ValueChanged
        CheckCombo(txtUG, GUID_Ort_UG)
        RefreshTeilgebiete()
        RefreshEnabled()
        CheckCombo(txtBearbeiter, "")

        If SelectionValid = True Then
            If FireEvent = True Then RaiseEvent SelectionChanged()
        End If
    End Sub

    ''' <summary>
    ''' Handles both double clicks and selection changes; each item's Tag holds its GUID. A blank
    ''' Tag selects the empty GUID, which clears the TG.
    ''' </summary>
    Private Sub ListBox_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim ListItem As KryptonListItem
        Dim sGUID As String = ""

        If ListBox.SelectedItems.Count = 0 Then Exit Sub

        ListItem = CType(ListBox.SelectedItem, KryptonListItem)
        sGUID = CStr(ListItem.Tag)

        If GUID_Empty(sGUID) = True Then
            txtTG.Value = FormatGUID_Std(Guid.Empty.ToString)
        Else
            txtTG.Value = sGUID
        End If

        If SelectionValid = True Then
            RefreshEnabled()
            CheckCombo(txtBearbeiter, "")
            RaiseEvent SelectionChanged()
        End If
    End Sub

    Private Sub cmdMenuArt_Click(sender As Object, e As EventArgs) Handles cmdMenuArt.Click
        Dim Point As Point

        ' Opens the menu at the header's right edge, 27 pixels below its top, converted to screen
        ' coordinates; BelowLeft makes it extend to the left of that point.
        Point = New Point(Header.Left + Header.Width - 2, Header.Top + 27)
        Point = Header.PointToScreen(Point)
        _ContextMenuArt.Show(Point, ToolStripDropDownDirection.BelowLeft)
    End Sub

    Private Sub cmdMenu_Click(sender As Object, e As EventArgs) Handles cmdMenu.Click
        Dim Point As Point

        Point = New Point(HeaderGroupTeilgebiete.Left + HeaderGroupTeilgebiete.Width - 2, HeaderGroupTeilgebiete.Top + 27)
        Point = HeaderGroupTeilgebiete.PointToScreen(Point)
        _ContextMenu.Show(Point, ToolStripDropDownDirection.BelowLeft)
    End Sub

    Private Sub _ContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu.Opening
        CloseCombos()
    End Sub

    ''' <summary>
    ''' Sets the check marks from the stored settings each time, so they match even after changes
    ''' made elsewhere.
    ''' </summary>
    Private Sub _ContextMenuArt_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenuArt.Opening
        CloseCombos()
        SetMenuItemChecked(_ContextMenuArt, cMenu_FilterOrteBundesland.ToString, FilterOrteBundesland)
        SetMenuItemChecked(_ContextMenuArt, cMenu_FilterBerichtszeitraum.ToString, FilterBerichtszeitraum)
    End Sub

    ''' <summary>
    ''' Bearbeiter changes raise only BearbeiterChanged, so hosts that listen only to
    ''' SelectionChanged do not see them.
    ''' </summary>
    Private Sub txtBearbeiter_ValueChanged(ByVal Sender As Object) Handles txtBearbeiter.ValueChanged
        RaiseEvent BearbeiterChanged()
    End Sub

End Class
