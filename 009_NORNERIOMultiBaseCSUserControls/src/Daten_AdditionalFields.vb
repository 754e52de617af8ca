' Shows and edits the extra fields of one Beobachtung record: pass count, checked date, checked
' by, check info, weight, three lengths and a feature text. RefreshData copies the record into the
' inputs, WriteDataToBeobachtung copies the visible inputs back, and StoreData validates the
' record and saves it. A header menu toggles per-field visibility flags in the shared application
' options, saves them, and RefreshDesign packs the visible fields into consecutive table rows.
' Application must be set before anything else, because InitControl, the options and the combo
' datasets are all reached through it; Beobachtung is set next, then RefreshData is called.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Public Class Daten_AdditionalFields

#Region "Declarations"

    Private Const cErrorSource = "MultiBaseCS.UserControls"
    Private Const cErrorModul = "Daten_AdditionalFields"
    ''' <summary>
    ''' Guards InitControl so that the icons, colours and menus are built only once for each
    ''' assigned application.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _App As clsApplication = Nothing
    Private _CanEdit As Boolean = True
    Private _Beobachtung As clsBeobachtung = Nothing
    ''' <summary>
    ''' Header menu with one checkable entry per field. It toggles that field's visibility rather
    ''' than editing data.
    ''' </summary>
    Private WithEvents _ContextMenu As New ContextMenuStrip
    ''' <summary>
    ''' Menu for the checked-date field. It is attached both as the field's normal context menu and
    ''' as its ContextMenuInt, and it also opens from the field's button.
    ''' </summary>
    Private WithEvents _ContextMenu_Datum As New ContextMenuStrip

    ''' <summary>
    ''' Raised only after Beobachtung.Store succeeds in StoreData. Shadows hides any inherited
    ''' member with the same name.
    ''' </summary>
    Public Shadows Event Stored()
    ''' <summary>
    ''' Raised after a visibility flag has been toggled, saved and laid out, so a host can react to
    ''' the changed layout.
    ''' </summary>
    Public Event VisibleFieldsChanged()

    ''' <summary>
    ''' Tag ids for the three date-menu entries. Menu_Clicked tests these cases before the
    ''' eMenuConstants range, and Select Case uses the first case that matches.
    ''' </summary>
    Private Const cMenu_Datum_Heute = 100001
    Private Const cMenu_Datum_Calender = 100002
    Private Const cMenu_Datum_Delete = 100003

#End Region

#Region "Properties"

    Public Property Beobachtung As clsBeobachtung
        Get
            Beobachtung = _Beobachtung
        End Get
        Set(value As clsBeobachtung)

            _Beobachtung = value

            RefreshEnabled()

        End Set
    End Property

    Public Property CanEdit As Boolean
        Get
            CanEdit = _CanEdit
        End Get
        Set(value As Boolean)
            _CanEdit = value

            RefreshEnabled()
        End Set
    End Property

    ''' <summary>
    ''' Effective edit right. A record whose GUID_Daten is empty stays read-only even when CanEdit
    ''' is True.
    ''' </summary>
    Private ReadOnly Property CanEditInt As Boolean
        Get
            If BaseClasses.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then Return False

            Return CanEdit
        End Get
    End Property


    ''' <summary>
    ''' Requires Application to have been set. Every layout, menu and store method reads its
    ''' visibility flags through this property.
    ''' </summary>
    Private ReadOnly Property Optionen As clsOptionen
        Get
            Return _App.Optionen
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string when no record is assigned, so callers get a string rather than a
    ''' null reference.
    ''' </summary>
    Public ReadOnly Property GUID_Daten As String
        Get
            If Me.Beobachtung Is Nothing Then Return ""

            Return Me.Beobachtung.GUID_Daten

        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Application = _App
        End Get
        Set(value As clsApplication)

            If value Is Nothing Then Exit Property

            _App = value

            _IsInit = False
            InitControl()

        End Set
    End Property

#End Region

#Region "EventHandler vom Control"


#End Region

#Region "Functions"

    ''' <summary>
    ''' Needs _App, because it loads the menu icon and builds the menus through _App.NetObjects.
    ''' Read-only text keeps the normal control text colour, so locked fields stay readable. The
    ''' final DoEvents lets pending paint messages run after the layout has been built.
    ''' </summary>
    Public Sub InitControl()

        If _IsInit Then Exit Sub

        Me.cmdMenu.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.WindowsLayout)
        Me.cmdMenu.ToolTipTitle = "Sichtbarkeit von Eingabefeldern"
        Me.txtGeprueftAm.TextReadOnlyColor = Color.FromKnownColor(KnownColor.ControlText)
        Me.txtLenDaumen.TextReadOnlyColor = Color.FromKnownColor(KnownColor.ControlText)
        Me.txtLen5Finger.TextReadOnlyColor = Color.FromKnownColor(KnownColor.ControlText)
        Me.txtLenUnterarm.TextReadOnlyColor = Color.FromKnownColor(KnownColor.ControlText)
        Me.txtMasse.TextReadOnlyColor = Color.FromKnownColor(KnownColor.ControlText)
        Me.txtGeprueftInfo.TextReadOnlyColor = Color.FromKnownColor(KnownColor.ControlText)
        Me.txtDurchgang.TextReadOnlyColor = Color.FromKnownColor(KnownColor.ControlText)

        Call CreateContextMenu()

        Me.txtGeprueftAm.ContextMenuStrip = _ContextMenu_Datum

        RefreshDesign()

        _IsInit = True
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Builds both menus from scratch. Items.Clear makes a repeat call replace the entries instead
    ''' of duplicating them. The key string given for each item is what the Opening handlers later
    ''' use to look it up: the number as text for date entries, and the enum name for field entries.
    ''' Menu_Clicked expects a numeric Tag on the clicked item.
    ''' </summary>
    Private Sub CreateContextMenu()

        With _ContextMenu_Datum
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        With _App.NetObjects.Controls
            Call .AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Heute.ToString, "Heute", cMenu_Datum_Heute, , "Heutiges Datum verwenden", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            Call .AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Calender.ToString, "Kalender", cMenu_Datum_Calender, , "Kalender...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            Call .AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Delete.ToString, "Datum löschen", cMenu_Datum_Delete, , "Datum löschen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

        End With

        txtGeprueftAm.ContextMenuInt = _ContextMenu_Datum

        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        With _App.NetObjects.Controls
            Call .AddToolStripMenuItem(_ContextMenu, eMenuConstants.Durchgang.ToString, "Durchgang", eMenuConstants.Durchgang, , "Durchgang", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            Call .AddToolStripMenuItem(_ContextMenu, eMenuConstants.GeprueftAm.ToString, "Geprüft am", eMenuConstants.GeprueftAm, , "Geprüft am", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            Call .AddToolStripMenuItem(_ContextMenu, eMenuConstants.GeprueftVon.ToString, "Geprüft von", eMenuConstants.GeprueftVon, , "Geprüft von", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            Call .AddToolStripMenuItem(_ContextMenu, eMenuConstants.GeprueftInfo.ToString, "Geprüft (Info)", eMenuConstants.GeprueftInfo, , "Geprüft (Info)", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            Call .AddToolStripMenuItem(_ContextMenu, eMenuConstants.Masse.ToString, "Gewicht", eMenuConstants.Masse, , "Gewicht", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            Call .AddToolStripMenuItem(_ContextMenu, eMenuConstants.LenUnterarm.ToString, "Länge Unterarm", eMenuConstants.LenUnterarm, , "Länge Unterarm", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            Call .AddToolStripMenuItem(_ContextMenu, eMenuConstants.Len5Finger.ToString, "Länge 5. Finger", eMenuConstants.Len5Finger, , "Länge 5. Finger", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            Call .AddToolStripMenuItem(_ContextMenu, eMenuConstants.LenDaumen.ToString, "Länge Daumen", eMenuConstants.LenDaumen, , "Länge Daumen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
            Call .AddToolStripMenuItem(_ContextMenu, eMenuConstants.Merkmal.ToString, "Merkmal", eMenuConstants.Merkmal, , "Merkmal", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

        End With

    End Sub

    ''' <summary>
    ''' Handles every entry of both menus. When sTag is blank, the id comes from the sender's Tag;
    ''' otherwise sTag itself is the id, which lets code fire an entry without a real menu item. An
    ''' id that is not numeric is ignored. Open popups are closed first, and DoEvents lets the menu
    ''' finish closing before the action runs.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")

        Dim oTag As Object = Nothing
        Dim oItem As ToolStripMenuItem

        Call CloseCombos()

        If sTag.Trim = "" Then

            oItem = TryCast(sender, ToolStripMenuItem)
            If oItem IsNot Nothing Then oTag = oItem.Tag

            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(oTag) = False Then Exit Sub

        Else

            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) = False Then Exit Sub

            oTag = sTag

        End If

        System.Windows.Forms.Application.DoEvents()

        Select Case CInt(oTag)

            Case cMenu_Datum_Heute

                ' Each date action is dropped while CanEdit is False. The opening handler already
                ' disables these entries, but a call made with sTag bypasses the menu.
                If Not CanEdit Then Exit Sub
                ' Writes the date in the same dd.MM.yyyy text form that RefreshData uses. For
                ' example, today's date becomes something like "07.03.2024".
                Me.txtGeprueftAm.Value = Now.Date.ToString("dd.MM.yyyy")

            Case cMenu_Datum_Calender

                If Not CanEdit Then Exit Sub
                ShowDatePicker()

            Case cMenu_Datum_Delete

                If Not CanEdit Then Exit Sub
                Me.txtGeprueftAm.Value = ""

            ' Any id that lies between Len5Finger and Durchgang in the enum's numeric order is
            ' passed on. ChangeFieldsVisible drops any value in that range that it does not name.
            Case eMenuConstants.Len5Finger To eMenuConstants.Durchgang
                Call ChangeFieldsVisible(oTag)

        End Select

    End Sub

    ''' <summary>
    ''' Flips one visibility flag, saves the options, rebuilds the layout and notifies the host. An
    ''' unknown value returns before saving, so nothing is stored or raised for it. The flags live
    ''' in the shared options, so other controls that read them see the change too.
    ''' </summary>
    Public Sub ChangeFieldsVisible(nField As eMenuConstants)

        Select Case nField


            Case eMenuConstants.Len5Finger
                Optionen.ViewControlSettingsAdditionalFields.IsLen5Finger = Not Optionen.ViewControlSettingsAdditionalFields.IsLen5Finger

            Case eMenuConstants.LenDaumen
                Optionen.ViewControlSettingsAdditionalFields.IsLenDaumen = Not Optionen.ViewControlSettingsAdditionalFields.IsLenDaumen

            Case eMenuConstants.LenUnterarm
                Optionen.ViewControlSettingsAdditionalFields.IsLenUnterarm = Not Optionen.ViewControlSettingsAdditionalFields.IsLenUnterarm

            Case eMenuConstants.Masse
                Optionen.ViewControlSettingsAdditionalFields.IsMasse = Not Optionen.ViewControlSettingsAdditionalFields.IsMasse

            Case eMenuConstants.GeprueftAm
                Optionen.ViewControlSettingsAdditionalFields.IsGeprueftAm = Not Optionen.ViewControlSettingsAdditionalFields.IsGeprueftAm

            Case eMenuConstants.GeprueftVon
                Optionen.ViewControlSettingsAdditionalFields.IsGeprueftVon = Not Optionen.ViewControlSettingsAdditionalFields.IsGeprueftVon

            Case eMenuConstants.GeprueftInfo
                Optionen.ViewControlSettingsAdditionalFields.IsGeprueftInfo = Not Optionen.ViewControlSettingsAdditionalFields.IsGeprueftInfo

            Case eMenuConstants.Merkmal
                Optionen.ViewControlSettingsAdditionalFields.IsMerkmal = Not Optionen.ViewControlSettingsAdditionalFields.IsMerkmal

            Case eMenuConstants.Durchgang
                Optionen.ViewControlSettingsAdditionalFields.IsDurchgang = Not Optionen.ViewControlSettingsAdditionalFields.IsDurchgang

            Case Else
                Exit Sub

        End Select

        Optionen.Store()

        Call RefreshDesign()

        RaiseEvent VisibleFieldsChanged()

    End Sub

    ''' <summary>
    ''' Opens a modal calendar directly under the input part of the checked-date field. The field's
    ''' location inside tlpDaten is converted to screen coordinates, then shifted right by the label
    ''' width and down by the field height minus one. For example, a field at (0,24) with a
    ''' 120-pixel label and a height of 22 puts the picker at screen(0,24)+(120,21).
    ''' </summary>
    Private Sub ShowDatePicker()

        Dim frmPicker As New NORNERIO.Standard.Components.Forms.frmDatePicker

        Dim screenLocation As Point

        screenLocation = Me.tlpDaten.PointToScreen(Me.txtGeprueftAm.Location)
        screenLocation.Offset(Me.txtGeprueftAm.LabelWidth, Me.txtGeprueftAm.Height - 1)

        With frmPicker
            .Location = screenLocation
            ' Dates later than today cannot be picked.
            .MaxDate = Now.Date
            .Width = 200

            ' Preselects the current entry only when it parses as a date; otherwise the picker
            ' keeps its own default.
            If IsDate(txtGeprueftAm.Value) Then
                .Datum = CDate(txtGeprueftAm.Value)
            End If

            If .ShowDialog(Me) = DialogResult.OK Then

                txtGeprueftAm.Value = frmPicker.Datum.ToString("dd.MM.yyyy")

            End If

        End With

        ' A form shown with ShowDialog is not disposed on close, so it is released here
        ' explicitly.
        frmPicker.Dispose()

    End Sub

    ''' <summary>
    ''' Empties every input. The person combo is routed through CheckCombo, which turns the blank
    ''' value into the formatted empty GUID.
    ''' </summary>
    Private Sub Clear()

        With Me
            .txtGeprueftAm.Value = ""
            .txtLen5Finger.Value = ""
            .txtLenDaumen.Value = ""
            .txtLenUnterarm.Value = ""
            .txtMasse.Value = ""
            .txtGeprueftInfo.Value = ""
            .txtMerkmal.Value = ""
            .txtDurchgang.Value = ""

            Call CheckCombo(.txtGeprueftVon, "")

        End With

    End Sub

    ''' <summary>
    ''' Reloads the inputs from the current record and always returns True. With ReloadCombos, the
    ''' combo dataset is refreshed and the combo's table is cleared, so that CheckCombo rebuilds it.
    ''' Fields are cleared first, so a missing record leaves every input blank.
    ''' </summary>
    Public Function RefreshData(Optional ReloadCombos As Boolean = False) As Boolean

        If ReloadCombos Then

            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Security)
            Me.txtGeprueftVon.ClearDataTable()

        End If

        Call Clear()

        If Me.Beobachtung IsNot Nothing Then
            With Me.Beobachtung
                If .Zusatz.Durchgang.HasValue Then
                    Me.txtDurchgang.Value = CStr(.Zusatz.Durchgang.Value)
                Else
                    Me.txtDurchgang.Value = ""
                End If


                Me.txtGeprueftAm.Value = ""
                If .Datum_GeprueftAm.HasValue Then Me.txtGeprueftAm.Value = .Datum_GeprueftAm.Value.ToString("dd.MM.yyyy")
                Call CheckCombo(Me.txtGeprueftVon, .GUID_GeprueftVon)
                Me.txtGeprueftInfo.Value = .Geprueft_Info

                Me.txtMerkmal.Value = .Merkmal

                Me.txtLen5Finger.Value = ""
                ' Decimals are shown with a comma whatever the culture's separator is, to match
                ' the German parsing in WriteDataToBeobachtung. For example, 12.5 formatted as
                ' "12.5" is shown as "12,5".
                If .Len5Finger.HasValue Then Me.txtLen5Finger.Value = .Len5Finger.Value.ToString.Replace(".", ",")

                Me.txtLenDaumen.Value = ""
                If .LenDaumen.HasValue Then Me.txtLenDaumen.Value = .LenDaumen.Value.ToString.Replace(".", ",")

                Me.txtLenUnterarm.Value = ""
                If .LenUnterarm.HasValue Then Me.txtLenUnterarm.Value = .LenUnterarm.Value.ToString.Replace(".", ",")

                Me.txtMasse.Value = ""
                If .Masse.HasValue Then Me.txtMasse.Value = .Masse.Value.ToString.Replace(".", ",")

            End With
        End If

        RefreshBackColors()

        RefreshData = True

    End Function

    ''' <summary>
    ''' Locks or unlocks every input from CanEditInt. The date and person fields also enable or
    ''' disable their buttons, because the buttons open the date menu and the person list.
    ''' </summary>
    Private Sub RefreshEnabled()

        Me.txtLen5Finger.IsReadOnly = Not CanEditInt
        Me.txtLenDaumen.IsReadOnly = Not CanEditInt
        Me.txtLenUnterarm.IsReadOnly = Not CanEditInt
        Me.txtMasse.IsReadOnly = Not CanEditInt

        Me.txtGeprueftAm.IsReadOnly = Not CanEditInt
        Me.txtGeprueftAm.IsButtonEnabled = CanEditInt
        Me.txtGeprueftVon.IsReadOnly = Not CanEditInt
        Me.txtGeprueftVon.IsButtonEnabled = CanEditInt
        Me.txtGeprueftInfo.IsReadOnly = Not CanEditInt

        Me.txtMerkmal.IsReadOnly = Not CanEditInt
        Me.txtDurchgang.IsReadOnly = Not CanEditInt

    End Sub

    ''' <summary>
    ''' Stacks the visible fields in a fixed order: pass, checked date, checked by, check info,
    ''' weight, forearm, fifth finger, thumb, feature. Each visible field takes the next row, with a
    ''' 24-pixel height and a tab index equal to its row. Hidden fields keep their old cell but are
    ''' not shown. tlpDaten must have a row style for every row used, or RowStyles.Item fails.
    ''' </summary>
    Public Sub RefreshDesign()

        Dim nRow As Integer = 0

        Me.SuspendLayout()

        If Optionen.ViewControlSettingsAdditionalFields.IsDurchgang Then

            Call Me.tlpDaten.SetCellPosition(Me.lblDurchgang, New TableLayoutPanelCellPosition(0, nRow))
            Call Me.tlpDaten.SetCellPosition(Me.txtDurchgang, New TableLayoutPanelCellPosition(1, nRow))
            tlpDaten.RowStyles.Item(nRow).Height = 24

            Me.txtDurchgang.Visible = True
            Me.lblDurchgang.Visible = True
            Me.txtDurchgang.TabIndex = nRow
            nRow += 1

        Else
            Me.txtDurchgang.Visible = False
            Me.lblDurchgang.Visible = False

        End If

        If Optionen.ViewControlSettingsAdditionalFields.IsGeprueftAm Then

            Call Me.tlpDaten.SetCellPosition(Me.lblGeprueftAm, New TableLayoutPanelCellPosition(0, nRow))
            Call Me.tlpDaten.SetCellPosition(Me.txtGeprueftAm, New TableLayoutPanelCellPosition(1, nRow))
            tlpDaten.RowStyles.Item(nRow).Height = 24

            Me.txtGeprueftAm.Visible = True
            Me.lblGeprueftAm.Visible = True
            Me.txtGeprueftAm.TabIndex = nRow
            nRow += 1

        Else
            Me.txtGeprueftAm.Visible = False
            Me.lblGeprueftAm.Visible = False

        End If


        If Optionen.ViewControlSettingsAdditionalFields.IsGeprueftVon Then

            Call Me.tlpDaten.SetCellPosition(Me.lblGeprueftVon, New TableLayoutPanelCellPosition(0, nRow))
            Call Me.tlpDaten.SetCellPosition(Me.txtGeprueftVon, New TableLayoutPanelCellPosition(1, nRow))
            tlpDaten.RowStyles.Item(nRow).Height = 24

            Me.txtGeprueftVon.Visible = True
            Me.lblGeprueftVon.Visible = True
            Me.txtGeprueftVon.TabIndex = nRow
            nRow += 1

        Else
            Me.txtGeprueftVon.Visible = False
            Me.lblGeprueftVon.Visible = False

        End If

        If Optionen.ViewControlSettingsAdditionalFields.IsGeprueftInfo Then

            Call Me.tlpDaten.SetCellPosition(Me.lblGeprueftInfo, New TableLayoutPanelCellPosition(0, nRow))
            Call Me.tlpDaten.SetCellPosition(Me.txtGeprueftInfo, New TableLayoutPanelCellPosition(1, nRow))
            tlpDaten.RowStyles.Item(nRow).Height = 24

            Me.txtGeprueftInfo.Visible = True
            Me.lblGeprueftInfo.Visible = True
            Me.txtGeprueftInfo.TabIndex = nRow
            nRow += 1

        Else
            Me.txtGeprueftInfo.Visible = False
            Me.lblGeprueftInfo.Visible = False

        End If

        If Optionen.ViewControlSettingsAdditionalFields.IsMasse Then

            Call Me.tlpDaten.SetCellPosition(Me.lblMasse, New TableLayoutPanelCellPosition(0, nRow))
            Call Me.tlpDaten.SetCellPosition(Me.txtMasse, New TableLayoutPanelCellPosition(1, nRow))
            tlpDaten.RowStyles.Item(nRow).Height = 24

            Me.txtMasse.Visible = True
            Me.lblMasse.Visible = True
            Me.txtMasse.TabIndex = nRow
            nRow += 1

        Else
            Me.txtMasse.Visible = False
            Me.lblMasse.Visible = False

        End If


        If Optionen.ViewControlSettingsAdditionalFields.IsLenUnterarm Then

            Call Me.tlpDaten.SetCellPosition(Me.lblLenUnterarm, New TableLayoutPanelCellPosition(0, nRow))
            Call Me.tlpDaten.SetCellPosition(Me.txtLenUnterarm, New TableLayoutPanelCellPosition(1, nRow))
            tlpDaten.RowStyles.Item(nRow).Height = 24

            Me.txtLenUnterarm.Visible = True
            Me.lblLenUnterarm.Visible = True
            Me.txtLenUnterarm.TabIndex = nRow

            nRow += 1
        Else
            Me.txtLenUnterarm.Visible = False
            Me.lblLenUnterarm.Visible = False

        End If

        If Optionen.ViewControlSettingsAdditionalFields.IsLen5Finger Then

            Call Me.tlpDaten.SetCellPosition(Me.lblLen5Finger, New TableLayoutPanelCellPosition(0, nRow))
            Call Me.tlpDaten.SetCellPosition(Me.txtLen5Finger, New TableLayoutPanelCellPosition(1, nRow))
            tlpDaten.RowStyles.Item(nRow).Height = 24

            Me.txtLen5Finger.Visible = True
            Me.lblLen5Finger.Visible = True
            Me.txtLen5Finger.TabIndex = nRow

            nRow += 1
        Else
            Me.txtLen5Finger.Visible = False
            Me.lblLen5Finger.Visible = False

        End If


        If Optionen.ViewControlSettingsAdditionalFields.IsLenDaumen Then

            Call Me.tlpDaten.SetCellPosition(Me.lblLenDaumen, New TableLayoutPanelCellPosition(0, nRow))
            Call Me.tlpDaten.SetCellPosition(Me.txtLenDaumen, New TableLayoutPanelCellPosition(1, nRow))
            tlpDaten.RowStyles.Item(nRow).Height = 24

            Me.lblLenDaumen.Visible = True
            Me.txtLenDaumen.Visible = True
            Me.txtLenDaumen.TabIndex = nRow

            nRow += 1
        Else
            Me.lblLenDaumen.Visible = False
            Me.txtLenDaumen.Visible = False

        End If


        If Optionen.ViewControlSettingsAdditionalFields.IsMerkmal Then

            Call Me.tlpDaten.SetCellPosition(Me.lblMerkmal, New TableLayoutPanelCellPosition(0, nRow))
            Call Me.tlpDaten.SetCellPosition(Me.txtMerkmal, New TableLayoutPanelCellPosition(1, nRow))
            tlpDaten.RowStyles.Item(nRow).Height = 24

            Me.lblMerkmal.Visible = True
            Me.txtMerkmal.Visible = True
            Me.txtMerkmal.TabIndex = nRow

            nRow += 1
        Else
            Me.lblMerkmal.Visible = False
            Me.txtMerkmal.Visible = False

        End If

        ' Scroll height is a 12-pixel margin plus 24 pixels per visible row. For example, three
        ' visible fields give 12 + 3*24 = 84.
        Me.KryptonPanel.AutoScrollMinSize = New System.Drawing.Size(0, 12 + (nRow * 24))

        Me.ResumeLayout()


    End Sub

    ''' <summary>
    ''' Applies the user's setting for highlighting the focused input, and the application's colour
    ''' for it, to every field. This runs after each data reload, so a changed setting takes effect
    ''' on the next RefreshData.
    ''' </summary>
    Private Sub RefreshBackColors()

        Dim bIsMarkActiveControl As Boolean = Optionen.ViewSettings.IsMarkActiveControl

        Me.txtGeprueftAm.IsShowActiveBackColor = bIsMarkActiveControl
        Me.txtGeprueftAm.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        Me.txtGeprueftVon.IsShowActiveBackColor = bIsMarkActiveControl
        Me.txtGeprueftVon.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        Me.txtGeprueftInfo.IsShowActiveBackColor = bIsMarkActiveControl
        Me.txtGeprueftInfo.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtLen5Finger.IsShowActiveBackColor = bIsMarkActiveControl
        Me.txtLen5Finger.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        Me.txtLenDaumen.IsShowActiveBackColor = bIsMarkActiveControl
        Me.txtLenDaumen.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        Me.txtLenUnterarm.IsShowActiveBackColor = bIsMarkActiveControl
        Me.txtLenUnterarm.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        Me.txtMasse.IsShowActiveBackColor = bIsMarkActiveControl
        Me.txtMasse.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        Me.txtMerkmal.IsShowActiveBackColor = bIsMarkActiveControl
        Me.txtMerkmal.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        Me.txtDurchgang.IsShowActiveBackColor = bIsMarkActiveControl
        Me.txtDurchgang.TextActiveBackColor = _App.System.EingabeActiveFieldColor

    End Sub
    ''' <summary>
    ''' Acts only when Control is the person field; any other control is ignored. A blank value is
    ''' replaced by the formatted empty GUID, so the combo always receives a GUID-formatted value.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, sValue As String)

        Dim cListItems As New List(Of String)
        Dim sAddValue As String = ""
        Dim dt As DataTable
        Dim GUID_Wert As Guid

        If Control Is txtGeprueftVon Then

            If sValue.Trim = "" Then
                GUID_Wert = Guid.Empty
                sValue = BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Wert.ToString)
            End If

            ' The person table is rebuilt when there is none yet, or when the Persons dataset
            ' changed after the ticks stored on the combo. Otherwise only the values added earlier
            ' are cleared, so the existing table is reused.
            If (txtGeprueftVon.DataTable Is Nothing) = True Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Persons, txtGeprueftVon.Ticks) = True Then

                cListItems.Clear()

                cListItems.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Persons))

                With txtGeprueftVon

                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.CheckInList
                    .OwnerForm = Me.ParentForm

                    Call .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Persons, True),
                                        _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Persons),
                                        _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Persons), cListItems)

                    .IsShowAllIfOnlyOneLeft = True

                End With

            Else

                With txtGeprueftVon
                    Call _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Persons)
                End With

            End If

            ' A stored person who is missing from the list is added, so that the record's value
            ' can still be shown and selected.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtGeprueftVon.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Persons, sValue) = False Then

                With txtGeprueftVon
                    Call _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Persons, sValue)
                End With

            End If

            If txtGeprueftVon.MustRefresh Then
                txtGeprueftVon.Refresh()
            End If

            txtGeprueftVon.Value = sValue
            ' Remembers the dataset's current ticks, so the next call can tell whether a rebuild
            ' is needed.
            txtGeprueftVon.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Persons)

        End If

    End Sub

    ''' <summary>
    ''' Closes the person popup so that a pending selection cannot stay open while data is being
    ''' stored or a menu action runs.
    ''' </summary>
    Private Sub CloseCombos()

        Me.txtGeprueftVon.ClosePopup(False)

    End Sub

    ''' <summary>
    ''' Copies the inputs into the record. Only visible fields are written, so hidden fields keep
    ''' their stored values. Numeric text that does not parse as a number clears the value to
    ''' Nothing rather than failing. It returns False only when no record is assigned.
    ''' </summary>
    Public Function WriteDataToBeobachtung(IsCopyBeobachtung As Boolean) As Boolean

        If Me.Beobachtung Is Nothing Then Return False

        With Me.Beobachtung

            If Me.txtDurchgang.Visible Then
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtDurchgang.Value.Trim) = True Then
                    .Zusatz.Durchgang = Me.txtDurchgang.Value.Trim
                Else
                    .Zusatz.Durchgang = Nothing
                End If
            End If

            If Me.txtLen5Finger.Visible Then
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtLen5Finger.Value.Trim) = True Then
                    ' CDbl_DE parses with a comma decimal separator, the same form RefreshData
                    ' displays.
                    .Len5Finger = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Me.txtLen5Finger.Value.Trim)
                Else
                    .Len5Finger = Nothing
                End If
            End If


            If Me.txtLenDaumen.Visible Then
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtLenDaumen.Value.Trim) = True Then
                    .LenDaumen = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Me.txtLenDaumen.Value.Trim)
                Else
                    .LenDaumen = Nothing
                End If
            End If


            If Me.txtLenUnterarm.Visible Then
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtLenUnterarm.Value.Trim) = True Then
                    .LenUnterarm = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Me.txtLenUnterarm.Value.Trim)
                Else
                    .LenUnterarm = Nothing
                End If

            End If


            If Me.txtMasse.Visible Then
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtMasse.Value.Trim) = True Then
                    .Masse = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Me.txtMasse.Value.Trim)
                Else
                    .Masse = Nothing

                End If
            End If


            If Me.txtGeprueftAm.Visible Then
                If IsDate(Me.txtGeprueftAm.Value.Trim) = True Then
                    ' Text equal to this literal is treated as no date, the same as text that does
                    ' not parse.
                    If Me.txtGeprueftAm.Value.Trim = "01.01.0001 00:00:00" Then
                        .Datum_GeprueftAm = Nothing
                    Else
                        .Datum_GeprueftAm = CDate(Me.txtGeprueftAm.Value.Trim)
                    End If
                Else
                    .Datum_GeprueftAm = Nothing
                End If
            End If

            If Me.txtGeprueftVon.Visible Then
                .GUID_GeprueftVon = Me.txtGeprueftVon.Value
            End If

            If Me.txtGeprueftInfo.Visible Then
                .Geprueft_Info = Me.txtGeprueftInfo.Value
            End If


            If Me.txtMerkmal.Visible Then
                .Merkmal = Me.txtMerkmal.Value
            End If

            ' A copied record starts unchecked, so date, checker and info are cleared even when
            ' those fields are hidden.
            If IsCopyBeobachtung Then
                .Datum_GeprueftAm = Nothing
                .GUID_GeprueftVon = ""
                .Geprueft_Info = ""
            End If

        End With

        Return True

    End Function

    ''' <summary>
    ''' Saves the record after copying the inputs into it. No record counts as success with nothing
    ''' to do. An empty GUID_Daten returns False without a message. Unchanged data returns True
    ''' early. CanStore errors are joined one per line into ErrorMessage.
    ''' </summary>
    Public Function StoreData(Optional RaiseStoreEvent As Boolean = True, Optional ByRef ErrorMessage As String = "") As Boolean

        Call CloseCombos()

        If Me.Beobachtung Is Nothing Then Return True

        If BaseClasses.clsGlobalFunctions.GUID_Empty(Me.Beobachtung.GUID_Daten) Then
            Return False
        End If

        If WriteDataToBeobachtung(False) = False Then
            ErrorMessage = "Die eingegebenen Daten konnten nicht übernommen werden."
            Return False
        End If

        If Me.Beobachtung.HasChanges = False And Me.Beobachtung.HasChangesDetails = False And Me.Beobachtung.HasChangesZusatz = False And Me.Beobachtung.HasChangesAutoData = False Then Return True

        If Me.Beobachtung.CanStore = False Then
            ErrorMessage = BaseClasses.clsGlobalFunctions.StringListToString(Me.Beobachtung.LastCanStoreErrors, "", "", True, "", vbCrLf)
            Return False
        End If

        ' A record whose only changes are auto data passes CanStore but is not stored, and the
        ' method returns True without raising Stored.
        If (Me.Beobachtung.HasChanges = True Or Me.Beobachtung.HasChangesDetails = True Or Me.Beobachtung.HasChangesZusatz = True) Then
            If Me.Beobachtung.Store(True) Then
                RaiseEvent Stored()
                Return True
            Else
                ErrorMessage = BaseClasses.clsGlobalFunctions.StringListToString(Me.Beobachtung.LastCanStoreErrors, "", "", True, "", vbCrLf)
                Return False
            End If
        Else
            Return True
        End If

    End Function

#End Region

#Region "EventHandler vom Control (Folge)"

    ''' <summary>
    ''' The date field's button opens the date menu at the mouse position.
    ''' </summary>
    Private Sub txtGeprueftAm_ButtonClick(Sender As Object) Handles txtGeprueftAm.ButtonClick

        _ContextMenu_Datum.Show(MousePosition)

    End Sub

    Private Sub cmdBemerkungMenu_Click(sender As Object, e As EventArgs) Handles cmdMenu.Click

        Dim pMenu As Point

        ' Anchors the field menu 2 pixels inside the header's right edge and 27 pixels below its
        ' top. BelowLeft makes the menu open leftward from that point.
        pMenu = New Point(Me.KryptonHeader.Left + Me.KryptonHeader.Width - 2, Me.KryptonHeader.Top + 27)

        pMenu = Me.KryptonHeader.PointToScreen(pMenu)

        Me._ContextMenu.Show(pMenu, ToolStripDropDownDirection.BelowLeft)

    End Sub

    ''' <summary>
    ''' Enables the date actions only while CanEdit is True, checked each time the menu opens.
    ''' </summary>
    Private Sub _ContextMenu_Datum_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_Datum.Opening

        With _ContextMenu_Datum
            .Items(cMenu_Datum_Calender.ToString).Enabled = CanEdit
            .Items(cMenu_Datum_Delete.ToString).Enabled = CanEdit
            .Items(cMenu_Datum_Heute.ToString).Enabled = CanEdit
        End With

    End Sub
    ''' <summary>
    ''' Sets each check mark from the current option flags every time the menu opens, so the marks
    ''' follow changes made elsewhere through the shared options.
    ''' </summary>
    Private Sub _ContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu.Opening

        Dim oOption As ToolStripMenuItem

        oOption = _ContextMenu.Items(eMenuConstants.GeprueftAm.ToString)
        oOption.Checked = Optionen.ViewControlSettingsAdditionalFields.IsGeprueftAm

        oOption = _ContextMenu.Items(eMenuConstants.GeprueftVon.ToString)
        oOption.Checked = Optionen.ViewControlSettingsAdditionalFields.IsGeprueftVon

        oOption = _ContextMenu.Items(eMenuConstants.GeprueftInfo.ToString)
        oOption.Checked = Optionen.ViewControlSettingsAdditionalFields.IsGeprueftInfo

        oOption = _ContextMenu.Items(eMenuConstants.Len5Finger.ToString)
        oOption.Checked = Optionen.ViewControlSettingsAdditionalFields.IsLen5Finger

        oOption = _ContextMenu.Items(eMenuConstants.LenDaumen.ToString)
        oOption.Checked = Optionen.ViewControlSettingsAdditionalFields.IsLenDaumen

        oOption = _ContextMenu.Items(eMenuConstants.LenUnterarm.ToString)
        oOption.Checked = Optionen.ViewControlSettingsAdditionalFields.IsLenUnterarm

        oOption = _ContextMenu.Items(eMenuConstants.Masse.ToString)
        oOption.Checked = Optionen.ViewControlSettingsAdditionalFields.IsMasse

        oOption = _ContextMenu.Items(eMenuConstants.Merkmal.ToString)
        oOption.Checked = Optionen.ViewControlSettingsAdditionalFields.IsMerkmal

        oOption = _ContextMenu.Items(eMenuConstants.Durchgang.ToString)
        oOption.Checked = Optionen.ViewControlSettingsAdditionalFields.IsDurchgang

    End Sub
    ''' <summary>
    ''' Hides the table's horizontal scrollbar after every resize of the table or of the control
    ''' itself, so only vertical scrolling is offered.
    ''' </summary>
    Private Sub tlpDaten_Resize(sender As Object, e As EventArgs) Handles tlpDaten.Resize, Me.Resize

        tlpDaten.HorizontalScroll.Visible = False

    End Sub
#End Region

End Class
