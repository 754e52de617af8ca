' Shows one row per Bundesland in a grid, with the species occurrence data taken from the
' reference editor, and lets the user mark the selected rows as occurring or not occurring through
' a context menu. The context menu is built only once both Application and ReferenzEditor are set,
' and each such assignment builds it again. RefreshData loads the table into the grid and picks
' the caption icon from a Flag_Sync value. A menu click calls EditSelectedItems, which writes and
' stores the values, reloads the grid and then raises DataStored and RefreshButtons.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors.Popup
Imports DevExpress.XtraEditors.Controls
Imports System.ComponentModel
Imports DevExpress.Utils.Menu

Namespace DevEx
Public Class ctlReferenzEditArtDataVorkommen


    ''' <summary>
    ''' Given to the grid as its RegistryName on every RefreshData call.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtDataVorkommen"

    Private _App As BaseClasses.clsApplication

    Private _RefEditor As BaseClasses.clsReferenzEditor = Nothing

    Private _ArtNode As BaseClasses.clsArtNodeData = Nothing

    ''' <summary>
    ''' Keeps the created entries, so the context-menu handler can look them up again by their ids
    ''' through Eintrag.
    ''' </summary>
    Private ReadOnly _MenuHelfer As clsContextMenu = New clsContextMenu()

    Private _ContextMenu_List As DXPopupMenu = Nothing

    ''' <summary>
    ''' Raised by EditSelectedItems after the values are stored and the grid is reloaded;
    ''' RefreshButtons follows right after it.
    ''' </summary>
    Public Event DataStored()
    Public Event RefreshButtons()

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    <Browsable(False)>
    Public Property ArtNode() As BaseClasses.clsArtNodeData
        Get
            Return Me._ArtNode
        End Get

        Set(ByVal value As BaseClasses.clsArtNodeData)
            Me._ArtNode = value

        End Set
    End Property

    <Browsable(False)>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return Me._App
        End Get

        Set(ByVal value As BaseClasses.clsApplication)
            ' Assigning Nothing is ignored and the previous value stays. Because InitControl needs
            ' both objects, the order in which Application and ReferenzEditor are set does not
            ' matter.
            If value Is Nothing Then Return
            Me._App = value
            Call InitControl()
        End Set
    End Property

    <Browsable(False)>
    Public Property ReferenzEditor() As BaseClasses.clsReferenzEditor
        Get
            Return Me._RefEditor
        End Get

        Set(ByVal value As BaseClasses.clsReferenzEditor)
            If value Is Nothing Then Return
            _RefEditor = value
            Call InitControl()

        End Set
    End Property


    ''' <summary>
    ''' Does nothing until both the application and the reference editor are present.
    ''' </summary>
    Public Sub InitControl()
        If _App Is Nothing Then Return
        If _RefEditor Is Nothing Then Return

        ContextMenu_Init()
    End Sub


    Private Sub ContextMenu_Init()

        Dim RF = _App.NetObjects.RessourcenFiles

        ' The ids given to the entries are stored as item tags, and Menu_Clicked reads those tags
        ' to choose the action.
        _ContextMenu_List = _MenuHelfer.MenueAnlegen(Me.GridGroupingEx)
        _MenuHelfer.EintragAnlegen(_ContextMenu_List, cCMenu_SetOn, "Vorkommen im Bundesland", RF.GetImage(eIcons16.Standort_Vorkommen), "Vorkommen im Bundesland", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu_List, cCMenu_SetOff, "Kein Vorkommen im Bundesland", RF.GetImage(eIcons16.Standort_kein_Vorkommen), "Kein Vorkommen im Bundesland", AddressOf Menu_Clicked)

        Me.GridGroupingEx.ContextMenuDev = _ContextMenu_List

    End Sub

    Private Sub SetGridOptions()

        With Me.GridGroupingEx
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .IsUseInternColumnSelection = True

            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = True

            ' ID_Bundesland is hidden from the column selector, but it stays in the data because
            ' EditSelectedItems reads the selected ids from it.
            Dim Excludes = {"ID_Bundesland"}
            For Each stxt In Excludes
                If Not .ExcludeColumns.Contains(stxt) Then .ExcludeColumns.Add(stxt)
            Next
            .MultiSelect = True
            ' Reads _App directly, so Application must be set before RefreshData is called;
            ' RefreshData itself checks only ReferenzEditor.
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            .IsReadOnly = True
            .AllowUserResizeRows = False
            .AllowUserResizeColumns = True

            .ShowColumnHeaders = True
            .ShowRowHeaders = False
            .SortierenErlaubt = False
            .BildlaufWaagerecht = GridEx.eBildlauf.Automatisch
            .BildlaufSenkrecht = GridEx.eBildlauf.Automatisch

            .ListItemSize = Me.Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Me.Application.Optionen.ViewSettings.ListItemFont

            .SelectionBackColor = _App.System.SelectionColor
            .AlternatingRowColor = _App.System.AlternatingRowColor

        End With

    End Sub


    ''' <summary>
    ''' Returns False when no reference editor is set and True after a successful load; any other
    ''' failure is thrown again, wrapped in a German message.
    ''' </summary>
    Public Function RefreshData() As Boolean
        Try
            If Me.ReferenzEditor Is Nothing Then Return False

            Call Me.SetGridOptions()
            With Me.GridGroupingEx
                .AppTitle = _App.Version.AppTitle
                .RegistryName = cRegistryName

                'Vorkommen
                .BeginUpdate()
                .SetDataSource(Me.ReferenzEditor.Arten_BundeslandTable(), False, True)
                .SpalteSichtbar("ID_Bundesland") = False
                .SortColumn("Bundesland", False)
            End With

            Me.Root.Text = "Bundeslandvorkommen"

            Dim syncuebernahme = Me.ReferenzEditor.Arten_GetValue(BaseClasses.clsReferenzEditor.eArtenTables.Arten_bundesland_speziell, "Flag_Sync", NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland)
            ' The comparison is case-sensitive. Flag_Sync "0", "nein" or "False" shows the
            ' Referenz_Sync icon; "1", "false" or an empty value removes the caption image.
            If syncuebernahme = "0" OrElse syncuebernahme = "nein" OrElse syncuebernahme = "False" Then
                Me.Root.CaptionImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Referenz_Sync)
            Else
                Me.Root.CaptionImageOptions.Image = Nothing
            End If
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            Throw New Exception("Die Artenvorkommen konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)
        Finally
            ' Runs in Finally, so the grid leaves update mode and the cursor is reset even when
            ' loading throws.
            Me.GridGroupingEx.EndUpdate(True)
            Me.GridGroupingEx.Refresh()
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False

        End Try

    End Function

    ''' <summary>
    ''' Menu ids; Menu_Clicked matches these against the item tag.
    ''' </summary>
    Private Const cCMenu_SetOn As Integer = 1001
    Private Const cCMenu_SetOff As Integer = 1002

    ''' <summary>
    ''' An explicit sTag takes priority. When it is blank, the Tag of the clicked DXMenuItem is used
    ''' instead, and a tag that is not numeric ends the call. Example: sTag "1002" leads to
    ''' EditSelectedItems(False).
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs, Optional ByVal sTag As String = "")

        Dim itag As Object = Nothing
        If sTag.Trim = "" Then
            Dim item As DXMenuItem = TryCast(sender, DXMenuItem)
            If item IsNot Nothing Then itag = item.Tag
            If Not clsGlobalFunctions.IsNumber(itag) Then Exit Sub
        Else
            If Not clsGlobalFunctions.IsNumber(sTag) Then Exit Sub
            itag = sTag
        End If

        ' Processes pending window messages before the edit starts.
        System.Windows.Forms.Application.DoEvents()

        Select Case CInt(itag)
            Case cCMenu_SetOff
                Call Me.EditSelectedItems(False)

            Case cCMenu_SetOn
                Call Me.EditSelectedItems(True)

        End Select
    End Sub

    ''' <summary>
    ''' Both entries are enabled only when at least one row is selected and the node may be edited:
    ''' an ArtNode exists, it is not inactive, and Arten_CanEdit allows the change.
    ''' </summary>
    Private Sub GridGroupingEx_ContextMenuOeffnet(ByVal sender As Object, ByVal e As CancelEventArgs) Handles GridGroupingEx.ContextMenuOeffnet
        Dim CanEdit = True
        If Me.ArtNode Is Nothing Then
            CanEdit = False
        Else
            If Me.ArtNode.ID_TaxaStatus = BaseClasses.clsEnums.eTaxaStatus.TaxaInaktiv Then CanEdit = False
            If CanEdit Then CanEdit = Me.ReferenzEditor.Arten_CanEdit(Me.ArtNode, False)
        End If

        _MenuHelfer.Eintrag(cCMenu_SetOff).Enabled = (Me.GridGroupingEx.AnzahlAusgewaehlt > 0) And CanEdit
        _MenuHelfer.Eintrag(cCMenu_SetOn).Enabled = (Me.GridGroupingEx.AnzahlAusgewaehlt > 0) And CanEdit

    End Sub

    ''' <summary>
    ''' Repeats the inactive and CanEdit checks, because callers of this public method do not have
    ''' to go through the menu.
    ''' </summary>
    Public Sub EditSelectedItems(ByVal NewValue As Boolean)
        If Me.ArtNode.ID_TaxaStatus = BaseClasses.clsEnums.eTaxaStatus.TaxaInaktiv Then Return 'Bei Inaktiven keine Edits zulassen
        If Not Me.ReferenzEditor.Arten_CanEdit(Me.ArtNode, False) Then Return

        ' The species record must be selected in the editor first; if that fails, nothing is
        ' written.
        If Not Me.ReferenzEditor.Arten_SetItem(Me.ArtNode.ID_Art) Then Return

        For Each sid In Me.GridGroupingEx.SelectedValuesList("ID_Bundesland")
            If Not clsGlobalFunctions.IsNumber(sid) Then Continue For

            ' The key is "BL" followed by the id and the value is the Boolean as text. Example: id
            ' 5 with NewValue True writes "True" under "BL5". Non-numeric ids are skipped.
            Me.ReferenzEditor.Arten_SetValue(BaseClasses.clsReferenzEditor.eArtenTables.Arten_bundesland_speziell, "BL" & sid, CStr(NewValue), NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland)
        Next
        ' All changes from the loop are stored with a single call for the whole selection.
        Me.ReferenzEditor.Arten_Store(BaseClasses.clsReferenzEditor.eArtenTables.Arten_bundesland_speziell, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland)

        ' The grid is reloaded before the events are raised, so listeners see the stored state.
        Call Me.RefreshData()
        RaiseEvent DataStored()
        RaiseEvent RefreshButtons()
    End Sub

End Class
End Namespace
