' Shows the ring issues of one observer in a read-only grid and lets users add, edit, delete them
' or check a ring series for missing rings. Header buttons and grid context-menu entries both lead
' to the same four action methods. Setting Application restores the window and sets up the grid,
' icons and context menu. GUID_Beobachter must be set after that, because it builds the observer
' from _App. When the form is shown it sets the title, enables the buttons and fills the grid from
' a lazily built dataset. Add, edit and delete then reset that dataset and refill the grid.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraBars.Docking2010

Namespace BatBase.DevEx
Public Class frmRingausgabe
    ''' <summary>
    ''' Registry key for this form's window state, saved when the form closes and restored in
    ''' InitForm; the grid also uses it as its RegistryName for its own settings.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.BatBase.frmRingausgabe"

    Private _App As clsApplication
    Private _Beobachter As clsBeobachter
    Private _Data As clsRingausgabeDataset
    Private ReadOnly _MenuHelfer As New NORNERIO.Standard.DevEx.clsContextMenu
    Private _ContextMenu As DevExpress.Utils.Menu.DXPopupMenu = Nothing

    ''' <summary>
    ''' Menu item IDs, stored as the Tag of each context-menu entry; Menu_Clicked turns the Tag back
    ''' into an action, so the values must stay distinct.
    ''' </summary>
    Private Const cCMenu_Add As Integer = 200001
    Private Const cCMenu_Edit As Integer = 200002
    Private Const cCMenu_Delete As Integer = 200003
    Private Const cCMenu_CheckRinge As Integer = 200004

    ''' <summary>
    ''' Keys of the header buttons, used to create them, enable them, attach icons and dispatch
    ''' clicks in Root_CustomButtonClick.
    ''' </summary>
    Private Const cKnopf_Add As String = "Add"
    Private Const cKnopf_Edit As String = "Edit"
    Private Const cKnopf_Delete As String = "Delete"
    Private Const cKnopf_CheckRinge As String = "CheckRinge"

    ''' <summary>
    ''' Creates the header buttons without images; icons are added in InitForm, because the resource
    ''' files come from _App, which is not set yet.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Me.Root, Nothing, "Ringausgabe hinzufügen", cKnopf_Add)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Me.Root, Nothing, "Ringausgabe bearbeiten", cKnopf_Edit)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Me.Root, Nothing, "Ringausgabe löschen", cKnopf_Delete)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Me.Root, Nothing, "Ringserie auf fehlende Ringe prüfen", cKnopf_CheckRinge)
    End Sub

    ''' <summary>
    ''' Creates the dataset on first access with the current observer GUID. Later accesses copy a
    ''' changed observer GUID into the existing dataset, so it always follows GUID_Beobachter.
    ''' </summary>
    Private ReadOnly Property Data As clsRingausgabeDataset
        Get
            If _Data Is Nothing Then
                _Data = New clsRingausgabeDataset(_App, GUID_Beobachter)
            Else
                If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Beobachter, _Data.GUID_Beobachter) Then _Data.GUID_Beobachter = GUID_Beobachter
            End If
            Return _Data
        End Get
    End Property

    ''' <summary>
    ''' Setting this runs InitForm at once, so it must be assigned before the form is shown and
    ''' before GUID_Beobachter, which passes _App to the new observer.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Returns "" while no observer exists. The first assignment creates the observer; later
    ''' assignments change its GUID only when GUID_Equal finds it different.
    ''' </summary>
    Public Property GUID_Beobachter As String
        Get
            If _Beobachter Is Nothing Then
                Return ""
            Else
                Return _Beobachter.GUID_Beobachter
            End If
        End Get
        Set(value As String)
            If _Beobachter Is Nothing Then
                _Beobachter = New clsBeobachter(_App, value)
            Else
                If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachter.GUID_Beobachter, value) Then _Beobachter.GUID_Beobachter = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' True only when an observer is set, its person type is Ringer or Leiter, the app type is
    ''' Fledermaus and the user holds AllowEditBatBaseOrte; for example a Leiter in any other app
    ''' type gets False. The empty-GUID check comes first, so _Beobachter is never read while it is
    ''' Nothing.
    ''' </summary>
    Private ReadOnly Property CanEdit As Boolean
        Get
            If GUID_Beobachter = "" Then Return False
            Select Case _Beobachter.ID_Personentyp
                Case clsEnums.ePersonentyp.Ringer, clsEnums.ePersonentyp.Leiter
                    If _App.Version.AppType <> clsVersionsInfo.eAppType.Fledermaus Then Return False
                    If Not _App.UserRights.AllowEditBatBaseOrte Then Return False
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Does nothing without an observer. DoEvents lets the wait cursor appear before the title,
    ''' button states and grid are loaded.
    ''' </summary>
    Private Sub frmRingausgabe_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If GUID_Beobachter = "" Then Return
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Windows.Forms.Application.DoEvents()

        Root.Text = "Ringausgabe: " & NORNERIO.Standard.Controls.DevEx.Beschriftung.Wortgetreu(_Beobachter.Beobachter_Name)

        ' CanEdit is evaluated again for each button, giving all four the same enabled state.
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopf_Add, CanEdit)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopf_Edit, CanEdit)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopf_Delete, CanEdit)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopf_CheckRinge, CanEdit)

        FillGrid()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Header clicks are routed by the button key set in the constructor, to the same methods as
    ''' the context menu.
    ''' </summary>
    Private Sub Root_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles Root.CustomButtonClick
        Select Case NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_Add : AddRingausgabe()
            Case cKnopf_Edit : EditSelectedRingausgabe()
            Case cKnopf_Delete : DeleteSelectedRingausgabe()
            Case cKnopf_CheckRinge : CheckRingeSelectedRingausgabe()
        End Select
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores size and position under cRegistryName so the next InitForm can restore them.
    ''' </summary>
    Private Sub frmRingausgabe_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
    End Sub

    ''' <summary>
    ''' Row headers are left alone; the Ausgabedatum column shows day/month/year, and text wrapping
    ''' is turned off for every data cell.
    ''' </summary>
    Private Sub GridGroupingEx_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingEx.ZelleFormatieren
        If e.IstZeilenkopf Then Return
        Select Case e.Spaltenname
            Case "Ausgabedatum" : e.Format = "dd/MM/yyyy"
        End Select
        e.Umbrechen = False
    End Sub

    ''' <summary>
    ''' Reacts only to a left double-click on a row with index zero or above; the edit works on the
    ''' current selection, not on RowIndex.
    ''' </summary>
    Private Sub GridGroupingEx_CellDoubleClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        If Button <> System.Windows.Forms.MouseButtons.Left Then Return
        If RowIndex < 0 Then Return

        EditSelectedRingausgabe()
    End Sub

    ''' <summary>
    ''' Sets menu entries just before the menu opens: Edit needs exactly one selected row, Delete
    ''' and Check at least one. For example, with edit rights and three rows selected, Add, Delete
    ''' and Check are enabled and Edit is disabled.
    ''' </summary>
    Private Sub GridGroupingEx_ContextMenuOeffnet(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridGroupingEx.ContextMenuOeffnet
        Dim bEnabled As Boolean = Me.CanEdit
        Dim iAnzahl As Integer = GridGroupingEx.AnzahlAusgewaehlt
        _MenuHelfer.Eintrag(cCMenu_Add).Enabled = bEnabled
        _MenuHelfer.Eintrag(cCMenu_Edit).Enabled = bEnabled AndAlso (iAnzahl = 1)
        _MenuHelfer.Eintrag(cCMenu_Delete).Enabled = bEnabled AndAlso (iAnzahl > 0)
        _MenuHelfer.Eintrag(cCMenu_CheckRinge).Enabled = bEnabled AndAlso (iAnzahl > 0)
    End Sub

    ''' <summary>
    ''' Redraws the grid from the current dataset; unlike the add, edit and delete paths it does not
    ''' reset the dataset first.
    ''' </summary>
    Private Sub GridGroupingEx_RefreshGrid() Handles GridGroupingEx.RefreshGrid
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Windows.Forms.Application.DoEvents()

        FillGrid()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub InitForm()
        ' When nothing is saved yet the form opens at 900 by 600, centered, in normal state.
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 900, 600, -1, -1, System.Windows.Forms.FormStartPosition.CenterScreen, System.Windows.Forms.FormWindowState.Normal)

        With GridGroupingEx
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True

            ' The grid only displays data; changes go through frmEditRingausgabe.
            .IsReadOnly = True

            ' The date column keeps a fixed width of 100 while the other columns size themselves
            ' automatically.
            .FixedColumnWidths_Set("Ausgabedatum", 100)
            .ColumnCaptions.Add("Flag_Liste", "Liste zurück")
            .ColumnCaptions.Add("SerienNr", "Serien-Nr.")
            .ColumnCaptions.Add("FehlendeRinge", "Fehlende Ringe")
            .ColumnCaptions.Add("SummeFehlendeRinge", "Summe Fehlende Ringe")
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False

            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With

        With _App.NetObjects.RessourcenFiles
            NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Knopf(Me.Root, cKnopf_Add).ImageOptions.Image = .GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.sta015_Plus_16)
            NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Knopf(Me.Root, cKnopf_Edit).ImageOptions.Image = .GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.sta095_Stift_16)
            NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Knopf(Me.Root, cKnopf_Delete).ImageOptions.Image = .GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.sta041_Abfalleimer_16)
            NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Knopf(Me.Root, cKnopf_CheckRinge).ImageOptions.Image = .GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.sta008_Lupe_16)
        End With

        ' The context menu is built last, since its icons also come from _App's resource files.
        ContextMenu_Init()
    End Sub

    Private Sub ContextMenu_Init()
        _ContextMenu = _MenuHelfer.MenueAnlegen(Me.GridGroupingEx)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_Add, "Ringausgabe hinzufügen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.sta015_Plus_16), "Ringausgabe hinzufügen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_Edit, "Ringausgabe bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.sta095_Stift_16), "Ringausgabe bearbeiten", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_Delete, "Ringausgabe löschen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.sta041_Abfalleimer_16), "Ringausgabe löschen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_CheckRinge, "Ringserie auf fehlende Ringe prüfen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.sta008_Lupe_16), "Ringserie auf fehlende Ringe prüfen", AddressOf Menu_Clicked)
        GridGroupingEx.ContextMenuDev = _ContextMenu
    End Sub

    ''' <summary>
    ''' Ignores senders that are not menu items and Tags that are not numbers; the numeric Tag picks
    ''' the action.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim Tag As Object = Nothing
        Dim Menu As DevExpress.Utils.Menu.DXMenuItem = TryCast(sender, DevExpress.Utils.Menu.DXMenuItem)
        If Menu IsNot Nothing Then Tag = Menu.Tag
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Tag) Then Return
        Select Case CInt(Tag)
            Case cCMenu_Add : AddRingausgabe()
            Case cCMenu_Edit : EditSelectedRingausgabe()
            Case cCMenu_Delete : DeleteSelectedRingausgabe()
            Case cCMenu_CheckRinge : CheckRingeSelectedRingausgabe()
        End Select
    End Sub

    ''' <summary>
    ''' Reads the user's current display options on every fill, so changed options take effect at
    ''' the next refresh.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingEx
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With
    End Sub

    ''' <summary>
    ''' Leaves the grid untouched when there is no dataset or it has no tables; only the first table
    ''' is shown. The source is replaced between BeginUpdate and EndUpdate, which keeps the grid
    ''' from redrawing partway through.
    ''' </summary>
    Private Sub FillGrid()
        If Data.Dataset Is Nothing Then Return
        If Data.Dataset.Tables.Count = 0 Then Return

        SetGridOptions()
        With GridGroupingEx
            .IsReadOnly = True
            .BeginUpdate()
            .SetDataSource(Data.Dataset.Tables(0), False, True)
        End With
        GridGroupingEx.EndUpdate(True)
        GridGroupingEx.Refresh()
    End Sub

    ''' <summary>
    ''' Rechecks each selected ring issue for missing rings and writes FehlendeRinge,
    ''' SummeFehlendeRinge and Menge into that selected row of the grid. Unlike delete, nothing is
    ''' reset or refilled afterwards. One clsRingausgabe is reused, with its GUID switched per row;
    ''' rows whose GUID_Ausgabe is empty are skipped.
    ''' </summary>
    Private Sub CheckRingeSelectedRingausgabe()
        If Not Me.CanEdit Then Return
        If GridGroupingEx.AnzahlAusgewaehlt < 1 Then Return

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Windows.Forms.Application.DoEvents()

        Dim RingA As New clsRingausgabe(_App)
        GridGroupingEx.BeginUpdate()
        Dim GUID As String
        ' iZeile counts positions in the selection, not grid rows; with three rows selected it
        ' runs 0 to 2.
        For iZeile As Integer = 0 To GridGroupingEx.AnzahlAusgewaehlt - 1
            GUID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingEx.AusgewaehlterWert(iZeile, "GUID_Ausgabe"), "").ToString
            If GUID.Trim = "" Then Continue For
            RingA.GUID_Ausgabe = GUID
            RingA.CheckMissingRings()
            GridGroupingEx.AusgewaehlterWert(iZeile, "FehlendeRinge") = RingA.FehlendeRinge
            GridGroupingEx.AusgewaehlterWert(iZeile, "SummeFehlendeRinge") = RingA.FehlendeRinge_Summe
            GridGroupingEx.AusgewaehlterWert(iZeile, "Menge") = RingA.Menge
        Next
        GridGroupingEx.EndUpdate(True)
        GridGroupingEx.Refresh()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Requires edit rights, at least one selected row and an observer. The confirmation uses
    ''' singular or plural wording depending on the selection count, with Yes as the default button;
    ''' any other answer cancels.
    ''' </summary>
    Private Sub DeleteSelectedRingausgabe()
        If Not Me.CanEdit Then Return
        If GridGroupingEx.AnzahlAusgewaehlt = 0 Then Return
        If _Beobachter.GUID_Beobachter.Trim = "" Then Return

        If GridGroupingEx.AnzahlAusgewaehlt = 1 Then
            If clsTaskDialog.ZeigeMeldung(Nothing, "Ringausgabe löschen?", "Möchten Sie die ausgewählte Ringausgabe wirklich löschen?", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.Yes Then Return
        Else
            If clsTaskDialog.ZeigeMeldung(Nothing, "Ringausgaben löschen?", "Möchten Sie die ausgewählten Ringausgaben wirklich löschen?", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.Yes Then Return
        End If

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Windows.Forms.Application.DoEvents()

        ' One instance is reused for every row, with its GUID switched before each Delete; rows
        ' without a GUID_Ausgabe are skipped.
        Dim RingA As New clsRingausgabe(_App)
        Dim GUID As String
        For iZeile As Integer = 0 To GridGroupingEx.AnzahlAusgewaehlt - 1
            GUID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingEx.AusgewaehlterWert(iZeile, "GUID_Ausgabe"), "").ToString
            If GUID.Trim = "" Then Continue For
            RingA.GUID_Ausgabe = GUID
            RingA.Delete()
        Next

        ' The dataset is reset and the grid refilled once after all deletions, so the removed rows
        ' disappear.
        Data.ResetDataset()
        FillGrid()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Opens the edit dialog with an empty GUID_Ausgabe, tied to the current observer. The grid is
    ''' reloaded only when the dialog returns OK.
    ''' </summary>
    Private Sub AddRingausgabe()
        If Not Me.CanEdit Then Return
        If _Beobachter.GUID_Beobachter.Trim = "" Then Return

        Dim bOK As Boolean
        Using Dia As New frmEditRingausgabe
            With Dia
                .Application = _App
                .GUID_Ausgabe = ""
                .GUID_Beobachter = _Beobachter.GUID_Beobachter
            End With

            bOK = (Dia.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK)
        End Using
        If Not bOK Then Return

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Windows.Forms.Application.DoEvents()

        Data.ResetDataset()
        FillGrid()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Works only with exactly one selected row, read at selection index 0. Unlike AddRingausgabe,
    ''' only the issue GUID is passed to the dialog, not the observer GUID. The grid is reloaded
    ''' only when the dialog returns OK.
    ''' </summary>
    Private Sub EditSelectedRingausgabe()
        If Not Me.CanEdit Then Return
        If GridGroupingEx.AnzahlAusgewaehlt <> 1 Then Return
        If _Beobachter.GUID_Beobachter.Trim = "" Then Return

        ' A missing GUID_Ausgabe value becomes "", which the next line turns into an early return.
        Dim sGUID As String = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingEx.AusgewaehlterWert(0, "GUID_Ausgabe"), "").ToString, ""))
        If sGUID.Trim = "" Then Return
        Dim bOK As Boolean
        Using Dia As New frmEditRingausgabe
            With Dia
                .Application = _App
                .GUID_Ausgabe = sGUID
            End With

            bOK = (Dia.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK)
        End Using
        If Not bOK Then Return

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Windows.Forms.Application.DoEvents()

        Data.ResetDataset()
        FillGrid()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Windows.Forms.Application.DoEvents()
    End Sub
End Class
End Namespace
