' Shows, for one species node, the region assignments (districts or natural areas, chosen by
' ID_ImageType) of one federal state in a read-only grid. The user can reassign or remove rows,
' publish or discard pending changes, view or save the generated distribution map, and request the
' change log. Setting Application or ReferenzEditor calls InitControl, which builds header buttons
' and the context menu only once both are set. RefreshData must be called after ArtNode,
' ID_Bundesland and ID_ImageType are set; every edit goes through the editor and then calls
' RefreshData, which reloads the grid and re-evaluates which buttons are enabled. Header buttons
' and context menu entries lead to the same handlers, and each handler checks the edit permission
' again before acting.
Imports System.ComponentModel
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraLayout

Namespace DevEx
Public Class ctlReferenzEditArtSteckbriefVorkommenskarte

    ''' <summary>
    ''' Key used both for the grid's stored layout and for remembering the last path a map image was
    ''' saved to.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtSteckbriefVorkommenskarte"

    Private _App As clsApplication

    Private _RefEditor As clsReferenzEditor = Nothing
    Private _ArtNode As clsArtNodeData = Nothing
    ''' <summary>
    ''' Defaults apply until the host sets the properties; RefreshData, the map methods and the
    ''' commit filter all read these two values.
    ''' </summary>
    Private _ID_ImageType As clsEnums.eReferenzArtImageType = clsEnums.eReferenzArtImageType.Landkreis
    Private _ID_Bundesland As Enums.eBundeslaender = Enums.eBundeslaender.MecklenurgVorpommern

    ''' <summary>
    ''' Builds the grid's context menu and later looks up its entries by numeric tag in
    ''' GridGroupingEx_ContextMenuOeffnet.
    ''' </summary>
    Private ReadOnly _MenuHelfer As New clsContextMenu
    Private _ContextMenu_List As DXPopupMenu = Nothing
    ''' <summary>
    ''' Numeric tags stored on the menu entries; Menu_Clicked turns the tag back into an Integer and
    ''' matches it against these.
    ''' </summary>
    Private Const cCMenu_EditData As Integer = 1001
    Private Const cCMenu_RemoveData As Integer = 1002
    Private Const cCMenu_Basis_Referenz As Integer = 2000

    ''' <summary>
    ''' ShowLogs hands the log table to the host for display. RefreshButtons is raised at the end of
    ''' every RefreshData call, including failed ones.
    ''' </summary>
    Public Event ShowLogs(Logs As DataTable, Heading As String, NoDataText As String)
    Public Event RefreshButtons()

    ''' <summary>
    ''' String identifiers of the header buttons, used when creating them, when enabling them and
    ''' when dispatching clicks in Root_CustomButtonClick.
    ''' </summary>
    Private Const cKnopf_Add As String = "Hinzufuegen"
    Private Const cKnopf_Remove As String = "Entfernen"
    Private Const cKnopf_Commit As String = "Veroeffentlichen"
    Private Const cKnopf_Cancel As String = "Verwerfen"
    Private Const cKnopf_ShowImage As String = "Grafik"
    Private Const cKnopf_SaveImage As String = "Speichern"
    Private Const cKnopf_ShowLogs As String = "Protokoll"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

#Region "Eigenschaften des Controls"

    <Browsable(False)>
    Public Property ID_ImageType As clsEnums.eReferenzArtImageType
        Get
            Return _ID_ImageType
        End Get
        Set(value As clsEnums.eReferenzArtImageType)
            _ID_ImageType = value
        End Set
    End Property

    <Browsable(False)>
    Public Property ID_Bundesland As Enums.eBundeslaender
        Get
            Return _ID_Bundesland
        End Get
        Set(value As Enums.eBundeslaender)
            _ID_Bundesland = value
        End Set
    End Property

    <Browsable(False)>
    Public Property ArtNode As clsArtNodeData
        Get
            Return _ArtNode
        End Get
        Set(value As clsArtNodeData)
            _ArtNode = value
        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing value is ignored, so the application reference cannot be cleared through
            ' this property.
            If value Is Nothing Then Return
            _App = value
            ' Initialisation runs from both setters; InitControl returns early until both the
            ' application and the editor are present.
            InitControl()
        End Set
    End Property

    <Browsable(False)>
    Public Property ReferenzEditor As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(value As clsReferenzEditor)
            ' A Nothing value is ignored, so the editor cannot be cleared through this property.
            If value Is Nothing Then Return
            _RefEditor = value
            InitControl()
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Requires both _App and _RefEditor because the buttons and menu need the application's icon
    ''' resources.
    ''' </summary>
    Public Sub InitControl()

        If _App Is Nothing Then Return
        If _RefEditor Is Nothing Then Return

        Kopfschaltflaechen_Init()

        ContextMenu_Init()

    End Sub

    ''' <summary>
    ''' Adds seven buttons to the Root group header with icons from the application resources;
    ''' RefreshButtonsIntern later enables or disables all of them together.
    ''' </summary>
    Private Sub Kopfschaltflaechen_Init()

        Dim resIcons As clsRessourcen = _App.NetObjects.RessourcenFiles

        Kopfschaltflaechen.Anlegen(Root, resIcons.GetImage(eIcons16.Plus), "Zuordnung bearbeiten", cKnopf_Add)
        Kopfschaltflaechen.Anlegen(Root, resIcons.GetImage(eIcons16.Entfernen), "Ausgewählte Einträge entfernen", cKnopf_Remove)

        Kopfschaltflaechen.Anlegen(Root, resIcons.GetImage(eIcons16.Upload), "Änderungen veröffentlichen", cKnopf_Commit)
        Kopfschaltflaechen.Anlegen(Root, resIcons.GetImage(eIcons16.ItemRevert), "Änderungen verwerfen", cKnopf_Cancel)

        Kopfschaltflaechen.Anlegen(Root, resIcons.GetMimeImage("jpg"), "Verbreitungskarte anzeigen", cKnopf_ShowImage)
        Kopfschaltflaechen.Anlegen(Root, resIcons.GetImage(eIcons16.Save), "Verbreitungskarte speichern", cKnopf_SaveImage)

        Kopfschaltflaechen.Anlegen(Root, resIcons.GetImage(eIcons16.LogBuch), "Änderungsprotokoll anzeigen", cKnopf_ShowLogs)

    End Sub

    Private Sub ContextMenu_Init()

        ' Attaches a new popup menu to the grid; both entries send their numeric tag to
        ' Menu_Clicked.
        _ContextMenu_List = _MenuHelfer.MenueAnlegen(GridGroupingEx)

        _MenuHelfer.EintragAnlegen(_ContextMenu_List, cCMenu_EditData, "Einträge bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.EditSymbol), "Ausgewählte Einträge bearbeiten...", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu_List, cCMenu_RemoveData, "Einträge entfernen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Entfernen), "Ausgewählte Einträge entfernen", AddressOf Menu_Clicked)

        GridGroupingEx.ContextMenuDev = _ContextMenu_List

    End Sub

#Region "Daten anzeigen"

    ''' <summary>
    ''' Runs on every RefreshData call, so each setting must be safe to apply again.
    ''' </summary>
    Private Sub SetGridOptions()

        With GridGroupingEx

            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .IsUseInternColumnSelection = True

            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = True

            ' The Contains check stops repeated refreshes from adding the same excluded column
            ' twice.
            For Each cName As String In {"ID_Mapping", "ID_ArtenRegion", "Flag_Sync"}
                If Not .ExcludeColumns.Contains(cName) Then
                    .ExcludeColumns.Add(cName)
                End If
            Next

            .MultiSelect = True
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            ' Editing happens only through dialogs and editor calls, never directly in grid cells.
            .IsReadOnly = True
            .AllowUserResizeRows = False
            .AllowUserResizeColumns = True
            .ShowColumnHeaders = True
            .ShowRowHeaders = False
            .SortierenErlaubt = False
            .BildlaufWaagerecht = GridEx.eBildlauf.Immer
            .BildlaufSenkrecht = GridEx.eBildlauf.Immer

            ' View settings come through the Application property, which returns the same object
            ' as _App.
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

            .SelectionBackColor = _App.System.SelectionColor
            .AlternatingRowColor = _App.System.AlternatingRowColor

        End With

    End Sub

    ''' <summary>
    ''' Returns False only when no editor is set; any other failure is wrapped in a new exception
    ''' and rethrown. The Finally block resets the cursor and raises RefreshButtons on every path,
    ''' including the early return.
    ''' </summary>
    Public Function RefreshData() As Boolean

        Try

            If ReferenzEditor Is Nothing Then Return False

            SetGridOptions()

            With GridGroupingEx

                .AppTitle = _App.Version.AppTitle
                .RegistryName = cRegistryName

                .BeginUpdate()

                ' Loads the first table of the data set the editor returns for the current state
                ' and image type.
                .SetDataSource(ReferenzEditor.Arten_GetRegionData(ID_Bundesland, ID_ImageType, False).Tables(0), False, True)

                ' The helper columns stay in the data source because EditSelectedItems,
                ' RemoveSelectedItems and cell formatting read them from each row.
                .SpalteSichtbar("ID_Mapping") = False
                .SpalteSichtbar("ID_ArtenRegion") = False
                .SpalteSichtbar("Flag_Sync") = False

                .SpalteUeberschrift("ArtenRegion") = "Region"
                .SpalteUeberschrift("Bezeichnung") = "Vorkommen"

            End With

            ' Any image type other than these two leaves the header caption unchanged.
            Select Case ID_ImageType

                Case clsEnums.eReferenzArtImageType.Landkreis
                    Root.Text = "Landkreise"

                Case clsEnums.eReferenzArtImageType.Naturraum
                    Root.Text = "Naturräume"

            End Select

            RefreshButtonsIntern()

            Return True

        Catch ex As Exception
            Cursor = Cursors.Default
            UseWaitCursor = False
            Throw New Exception("Die Artenvorkommen konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)

        Finally
            GridGroupingEx.EndUpdate(True)
            GridGroupingEx.Refresh()
            Cursor = Cursors.Default
            UseWaitCursor = False
            RaiseEvent RefreshButtons()
        End Try

    End Function

    ''' <summary>
    ''' Uses one rule to enable or disable every header button, including view map, save map and
    ''' log. Editing is allowed only if a species node is set, its status is not Gestrichen, and the
    ''' editor permits editing both the species and the current federal state.
    ''' </summary>
    Private Sub RefreshButtonsIntern()

        Dim lEnable As Boolean = True

        If ArtNode Is Nothing Then
            lEnable = False
        Else

            If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Gestrichen Then lEnable = False
            If lEnable Then lEnable = ReferenzEditor.Arten_CanEdit(ArtNode, False)
            If lEnable Then lEnable = ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland)
        End If

        Dim SchaltflaechenListe As String() = {cKnopf_Add, cKnopf_Remove, cKnopf_Commit, cKnopf_Cancel, cKnopf_ShowImage,
            cKnopf_SaveImage, cKnopf_ShowLogs}

        ' Disabled buttons keep the user from triggering handlers that would otherwise return
        ' silently.
        For Each Knopf As String In SchaltflaechenListe
            Kopfschaltflaechen.Freigeben(Root, Knopf, lEnable)
        Next

    End Sub

#End Region

#Region "Kopfhandlungen"

    ''' <summary>
    ''' Takes the tag either from sTag or, when sTag is blank, from the Tag of the clicked
    ''' DXMenuItem; non-numeric tags end the call without action.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")

        Dim oTag As Object = Nothing

        If sTag.Trim = "" Then
            Dim oDXMenuItem As DXMenuItem = TryCast(sender, DXMenuItem)
            If oDXMenuItem IsNot Nothing Then oTag = oDXMenuItem.Tag
            If Not clsGlobalFunctions.IsNumber(oTag) Then Return
        Else
            If Not clsGlobalFunctions.IsNumber(sTag) Then Return
            oTag = sTag
        End If

        ' Lets pending window messages run, for example closing the popup, before a dialog opens.
        System.Windows.Forms.Application.DoEvents()

        Select Case CInt(oTag)

            Case cCMenu_EditData
                EditSelectedItems()

            Case cCMenu_RemoveData
                RemoveSelectedItems()

        End Select

    End Sub

    ''' <summary>
    ''' Lets the user pick one region type and assigns it to every selected row. It returns without
    ''' any message when nothing is selected or editing is not permitted.
    ''' </summary>
    Private Sub EditSelectedItems()

        If GridGroupingEx.AnzahlAusgewaehlt = 0 Then Exit Sub
        If ArtNode Is Nothing Then Exit Sub
        If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Gestrichen Then Exit Sub
        If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Return
        If Not ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland) Then Return

        Dim RegionID As Integer

        ' The list offers the region types valid for the current state and image type;
        ' ID_ArtenRegionTyp is the value returned while only Bezeichnung is shown.
        Using frm As New frmListSearch("", "")
            _App.NetObjects.Functions.SetStyle_ListSearch(frm, _App)
            With frm
                .Datatable = ReferenzEditor.Arten_GetRegionTypenDataTable(ID_Bundesland, ID_ImageType)
                .HeaderTitle = "Wert hinzufügen"
                .Text = _App.Version.AppTitle
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Bezeichnung")
                .IndexColumn = "ID_ArtenRegionTyp"
                .ShowIndexColumn = False

                .MultiSelect = False

                ' Cancelling leaves every row unchanged; returning inside the Using block still
                ' disposes the form.
                If .ShowDialog(Me) <> DialogResult.OK Then Return

                RegionID = CInt(.SelectedValue)
            End With
        End Using

        ' Each selected row is stored separately with the same RegionID; a missing ID_Mapping is
        ' passed as 0.
        For Each row As DataRowView In GridGroupingEx.AusgewaehlteZeilen

            ReferenzEditor.Arten_Region_Store(CInt(Standard.Components.clsGlobalFunctions.NZ(row("ID_Mapping"), 0)), CInt(row("ID_ArtenRegion")), RegionID)

        Next

        ' Reloads the grid so the stored changes and their sync colouring appear.
        RefreshData()

    End Sub

    ''' <summary>
    ''' Deletes the mappings of all selected rows after a Yes/No confirmation, whose wording is
    ''' singular or plural depending on how many rows are selected.
    ''' </summary>
    Private Sub RemoveSelectedItems()

        If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Gestrichen Then Exit Sub
        If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Return
        If Not ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland) Then Return

        Select Case GridGroupingEx.AnzahlAusgewaehlt

            Case 0
                Exit Sub

            Case 1
                If clsTaskDialog.ZeigeMeldung(Nothing, "Eintrag entfernen?", "Möchten Sie den ausgewählten Eintrag wirklich entfernen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub

            Case Else
                If clsTaskDialog.ZeigeMeldung(Nothing, "Einträge entfernen?", "Möchten Sie die ausgewählten Einträge wirklich entfernen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub

        End Select

        ' Values that are not numbers are skipped, so rows without a mapping are never passed to
        ' the delete call.
        For Each IDAsString As String In GridGroupingEx.SelectedValuesList("ID_Mapping")

            If Not clsGlobalFunctions.IsNumber(IDAsString) Then Continue For

            ReferenzEditor.Arten_Region_Delete(CInt(IDAsString))

        Next

        RefreshData()

    End Sub

    ''' <summary>
    ''' Publishes the species' pending mapping changes for the current state and image type. If none
    ''' are pending, it offers to republish the map instead. Errors are wrapped and rethrown, and
    ''' the Finally block restores the cursor.
    ''' </summary>
    Private Sub CommitData()

        Dim IDValues As List(Of Integer)
        Dim IDToCommit As New List(Of Integer)

        Try

            If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Gestrichen Then Exit Sub
            If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Return
            If Not ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland) Then Return

            ' A negative ID_Art marks a species that has not been published yet, so its region
            ' data cannot be published either.
            If ArtNode.ID_Art < 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Art noch nicht veröffentlicht", "Die Änderungen können erst veröffentlicht werden, wenn die betreffende Art veröffentlicht wurde.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' Selects the region table in the editor so that List_Table supplies the table and key
            ' names used below.
            ReferenzEditor.Do_SetList(clsTables.eTables.ArtenRegion, 0, 0)
            ' The filter limits the IDs to this species and to regions of the current federal
            ' state and image type; both enum values enter the SQL text as integers.
            IDValues = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, "ID_Art=" & ArtNode.ID_Art & " AND ID_ArtenRegion IN (SELECT ID_ArtenRegion FROM tblArtenRegion WHERE Bundesland=" & CInt(ID_Bundesland) & " AND ID_ImageType=" & CInt(ID_ImageType) & ")")

            If IDValues.Count > 0 Then

                ' Anything but Yes ends the call before the busy state starts.
                If Not Standard.Components.clsGlobalFunctions.ShowTaskDialog2(_App.System.MainWindow, "MultiBaseCS", "Änderungen veröffentlichen?", Standard.Components.clsGlobalFunctions.AKTaskDialogMainIcon.Shield_Blue,
                                                    "Möchten Sie Ihre Änderungen jetzt veröffentlichen?", Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No,
                                                    "", 150, "", Microsoft.Samples.TaskDialogIcon.Information) = Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then Return

                Me.UseWaitCursor = True
                Cursor = Cursors.WaitCursor
                _App.BusyStart("ReferenzCommitData")

                For a As Integer = 0 To IDValues.Count - 1

                    IDToCommit.Add(IDValues(a))
                    ' Sends a batch once it holds more than 50 IDs or the last ID is reached. For
                    ' 120 IDs this sends 51 (at a=50), 51 (at a=101) and 18 (at a=119).
                    If IDToCommit.Count > 50 Or a = IDValues.Count - 1 Then

                        ReferenzEditor.Do_SendData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, IDToCommit, False)
                        IDToCommit.Clear()

                    End If
                Next

                RefreshData()

            Else

                ' Without pending changes, the user can still regenerate and send the map for the
                ' current state and image type.
                If clsTaskDialog.ZeigeMeldung(Nothing, "Karte veröffentlichen?", "Möchten Sie diese Karte jetzt neu veröffentlichen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Return

                Me.UseWaitCursor = True
                Cursor = Cursors.WaitCursor
                _App.BusyStart("ReferenzCommitData")

                ReferenzEditor.Arten_SendRegionMap(ID_Bundesland, ID_ImageType)

            End If

        Catch ex As Exception
            UseWaitCursor = False
            Cursor = Cursors.Default
            Throw New Exception("Die Änderungen konnten nicht erfolgreich veröffentlicht werden.", ex)

        Finally
            UseWaitCursor = False
            Cursor = Cursors.Default
            ' Runs on every exit, including the early exits that happen before BusyStart was
            ' called.
            _App.BusyEnd("ReferenzCommitData")
        End Try

    End Sub

    ''' <summary>
    ''' Discards pending changes by asking the editor to update the same set of pending IDs that
    ''' CommitData would publish, in batches of the same size, and then reloads the grid.
    ''' </summary>
    Private Sub CancelData()

        Dim IDValues As List(Of Integer)
        Dim IDToCommit As New List(Of Integer)

        Try

            If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Gestrichen Then Exit Sub
            If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Return
            If Not ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland) Then Return

            If ArtNode.ID_Art < 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Art noch nicht veröffentlicht", "Die Änderungen können erst zurückgesetzt werden, wenn die betreffende Art veröffentlicht wurde.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' Asks for confirmation before the busy state starts and before any data is fetched.
            If clsTaskDialog.ZeigeMeldung(Nothing, "Änderungen zurücksetzen?", "Möchten Sie Ihre Änderungen wirklich zurücksetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Return

            Me.UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            _App.BusyStart("ReferenzCancelData")

            ReferenzEditor.Do_SetList(clsTables.eTables.ArtenRegion, 0, 0)
            IDValues = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, "ID_Art=" & ArtNode.ID_Art & " AND ID_ArtenRegion IN (SELECT ID_ArtenRegion FROM tblArtenRegion WHERE Bundesland=" & CInt(ID_Bundesland) & " AND ID_ImageType=" & CInt(ID_ImageType) & ")")

            For a As Integer = 0 To IDValues.Count - 1

                IDToCommit.Add(IDValues(a))
                ' Same batching rule as in CommitData: a batch is sent after 51 IDs, and any
                ' remainder is sent at the last index.
                If IDToCommit.Count > 50 Or a = IDValues.Count - 1 Then

                    ReferenzEditor.Do_UpdateData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, IDToCommit, False)
                    IDToCommit.Clear()

                End If
            Next

            RefreshData()

        Catch ex As Exception
            UseWaitCursor = False
            Cursor = Cursors.Default
            Throw New Exception("Das Verwerfen der Änderungen war nicht erfolgreich.", ex)

        Finally
            UseWaitCursor = False
            Cursor = Cursors.Default
            _App.BusyEnd("ReferenzCancelData")
        End Try

    End Sub

    ''' <summary>
    ''' Asks the editor for the map of the current state and image type and shows it in a dialog
    ''' with editing disabled.
    ''' </summary>
    Private Sub ShowImage()

        Dim imgOrig As System.Drawing.Image = ReferenzEditor.Arten_GetRegionMap(ID_Bundesland, ID_ImageType)
        If imgOrig Is Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Grafik nicht erzeugt", "Es konnte keine gültige Grafik erzeugt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' The dialog is made larger than the image, for example 608 by 469 for a 600 by 400 map.
        Dim szAdd As New Size(imgOrig.Width + 8, imgOrig.Height + 69)

        Using frm As New frmEditImageItemsPosition
            With frm
                .Text = "Vorkommenskarte"
                .DisableFunctions = True
                .Image = imgOrig
                .Size = szAdd
                .ShowDialog(Me)
            End With
        End Using
        ' The image is disposed only after the dialog has closed and been disposed.
        imgOrig.Dispose()

    End Sub

    ''' <summary>
    ''' Asks for a target path first, then generates the map and writes it to that file, replacing
    ''' any existing file.
    ''' </summary>
    Private Sub SaveImage()

        Dim imgOrig As System.Drawing.Image
        Dim InitialDirectory As String = ""
        ' Builds the default file name from the scientific name with all spaces removed, for
        ' example "Abc def" becomes "Verbreitungskarte_Abcdef.png".
        Dim FileName As String = "Verbreitungskarte_" & ArtNode.Art_Wissenschaftlich.Replace(" ", "") & ".png"

        Using SaveFileDialog1 As New SaveFileDialog
        With SaveFileDialog1
            .Filter = "Portable Network Graphics-Dateien (*.png)|*.png"
            .FilterIndex = 1

            ' The registry holds the full path of the last saved file; only its directory is used
            ' as the starting folder.
            InitialDirectory = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveImageFile", "")
            If InitialDirectory <> "" Then
                Dim oFile As New FileInfo(InitialDirectory)
                InitialDirectory = oFile.DirectoryName
            End If
            .InitialDirectory = InitialDirectory
            .FileName = FileName
            .Title = "Verbreitungskarte speichern"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.png"

            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            InitialDirectory = .FileName
            If InitialDirectory = "" Then Exit Sub

        End With
        End Using

        ' Remembers the chosen path only after the user confirmed the dialog.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveImageFile", InitialDirectory)

        ' The map is generated after the file dialog, so a cancelled dialog does not generate a
        ' map.
        imgOrig = ReferenzEditor.Arten_GetRegionMap(ID_Bundesland, ID_ImageType)
        If imgOrig Is Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Grafik nicht erzeugt", "Es konnte keine gültige Grafik erzeugt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Try
        ' The old file is deleted first; if it still exists afterwards, the user is warned and
        ' nothing is written.
        If File.Exists(InitialDirectory) Then File.Delete(InitialDirectory)
        If File.Exists(InitialDirectory) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Verbreitungskarte nicht exportiert", "Die Verbreitungskarte konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Else

            imgOrig.Save(InitialDirectory)
            ' Checks that the file exists after saving before the call is treated as successful.
            If Not File.Exists(InitialDirectory) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Verbreitungskarte nicht exportiert", "Die Verbreitungskarte konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If
        End If
        Finally
            ' Disposes the image on every path once it has been created.
            imgOrig.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Loads the server log for this species, state and image type and passes it to the host
    ''' through the ShowLogs event, together with a heading and a text for an empty log.
    ''' </summary>
    Private Sub ShowLogsIntern()

        If _ArtNode Is Nothing Then Return

        Dim oData As DataTable = ReferenzEditor.Server_GetLogDataArtenRegionen(_ArtNode.ID_Art, ID_Bundesland, ID_ImageType)
        RaiseEvent ShowLogs(oData, "Vorkommenskarte", "Für diese Art sind noch keine Änderungen von Vorkommensdaten vorhanden.")

    End Sub

#End Region

#Region "Steuerelementereignisse"

    Private Sub Root_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles Root.CustomButtonClick

        ' Maps the clicked header button back to the identifier it was created with in
        ' Kopfschaltflaechen_Init.
        Dim Ident As String = Kopfschaltflaechen.KennungVon(e)

        Select Case Ident

            Case cKnopf_Add
                EditSelectedItems()

            Case cKnopf_Remove
                RemoveSelectedItems()

            Case cKnopf_Commit
                CommitData()

            Case cKnopf_Cancel
                CancelData()

            Case cKnopf_ShowImage
                ShowImage()

            Case cKnopf_SaveImage
                SaveImage()

            Case cKnopf_ShowLogs
                ShowLogsIntern()

        End Select

    End Sub

    ''' <summary>
    ''' Applies the same edit rule as RefreshButtonsIntern and also requires at least one selected
    ''' row before either entry is enabled.
    ''' </summary>
    Private Sub GridGroupingEx_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles GridGroupingEx.ContextMenuOeffnet

        Dim lEnable As Boolean = True

        If ArtNode Is Nothing Then
            lEnable = False
        Else
            If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.Gestrichen Then lEnable = False
            If lEnable Then lEnable = ReferenzEditor.Arten_CanEdit(ArtNode, False)
            If lEnable Then lEnable = ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland)
        End If

        _MenuHelfer.Eintrag(cCMenu_EditData).Enabled = GridGroupingEx.AnzahlAusgewaehlt > 0 And lEnable
        _MenuHelfer.Eintrag(cCMenu_RemoveData).Enabled = GridGroupingEx.AnzahlAusgewaehlt > 0 And lEnable

    End Sub

    ''' <summary>
    ''' A double click with any mouse button starts editing the current selection.
    ''' </summary>
    Private Sub GridGroupingEx_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingEx.CellDoubleClick

        EditSelectedItems()

    End Sub

    ''' <summary>
    ''' Colours a row red when it has a mapping and its sync flag is false. For example, ID_Mapping
    ''' 12 with Flag_Sync 0 turns red, while a missing ID_Mapping becomes 0 and keeps the default
    ''' colour.
    ''' </summary>
    Private Sub GridGroupingEx_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingEx.ZelleFormatieren

        If e.IstZeilenkopf Then Return
        If CInt(Standard.Components.clsGlobalFunctions.NZ(Standard.Components.clsGlobalFunctions.NZ(e.Wert("ID_Mapping"), 0), "")) <> 0 And Not CBool(Standard.Components.clsGlobalFunctions.NZ(e.Wert("Flag_Sync"), 0)) Then e.Textfarbe = Color.Red

        ' Cell text is never wrapped.
        e.Umbrechen = False
    End Sub

#End Region

End Class
End Namespace
