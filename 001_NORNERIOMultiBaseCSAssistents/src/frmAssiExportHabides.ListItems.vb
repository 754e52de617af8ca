' Backs a wizard form that collects the lists for a Habides derogation export: species,
' activities, methods, reasons, regions and biogeographic regions, all held in the shared
' _HabidesDerogation object. Init must run once before use; it loads the last export file name and
' builds the species context menu. Picking a menu category opens a species search dialog, and each
' chosen key goes through AddListItem, while removals go through RemoveListItem. Every change
' edits the _HabidesDerogation collection first, and RefreshList then rebuilds the matching list
' box from that collection. Batch operations pass DoRefreshList = False and call RefreshList once
' at the end.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.RessourcenFiles

Partial Public Class frmAssiExportHabides
    Inherits KryptonForm

    'Methoden:
    Public Sub Init()
        ' Only the first call does the setup. _IsInit is set only at the very end, so a call made
        ' while _App is still Nothing sets nothing and a later call can still finish the setup.
        If _IsInit = True Then Exit Sub
        If _App Is Nothing Then Exit Sub

        ' Restores the export path last stored under this form's registry key, with an empty
        ' string when nothing was saved yet.
        txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileName", "")

        ' The Clear and Remove buttons of each list get the same pair of icons: Garbage for
        ' clearing and Delete for removing.
        CType(cmdClearSpecies, ButtonSpec).Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Garbage)
        CType(cmdRemoveSpecies, ButtonSpec).Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Delete)

        CType(cmdClearRegions, ButtonSpec).Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Garbage)
        CType(cmdRemoveRegions, ButtonSpec).Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Delete)

        CType(cmdClearBioReg, ButtonSpec).Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Garbage)
        CType(cmdRemoveBioReg, ButtonSpec).Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Delete)
        CType(cmdClearActivity, ButtonSpec).Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Garbage)
        CType(cmdRemoveActivity, ButtonSpec).Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Delete)
        CType(cmdClearMethods, ButtonSpec).Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Garbage)
        CType(cmdRemoveMethod, ButtonSpec).Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Delete)
        CType(cmdClearReasons, ButtonSpec).Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Garbage)
        CType(cmdRemoveReasons, ButtonSpec).Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Delete)

        CreateContextMenu()

        _IsInit = True
    End Sub
    ''' <summary>
    ''' Items.Clear runs first, so building the menu again replaces the entries instead of adding a
    ''' second set.
    ''' </summary>
    Private Sub CreateContextMenu()
        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        With _App.NetObjects

            ' Each entry carries a cMenu_AddNew_* value as both its name and its tag, and all of
            ' them route to Menu_Clicked. There the tag is compared with literal numbers, so these
            ' constants must hold those numbers or the click does nothing.
            .Controls.AddToolStripMenuItem(_ContextMenu, cMenu_AddNew_Amphibien.ToString, "Amphibien/Reptilien", cMenu_AddNew_Amphibien, .RessourcenFiles.GetImage(eIcons16.Kategorie_1_Amphibien), "Amphibien/Reptilien", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            .Controls.AddToolStripMenuItem(_ContextMenu, cMenu_AddNew_Fische.ToString, "Fische", cMenu_AddNew_Fische, .RessourcenFiles.GetImage(eIcons16.Kategorie_2_Fische), "Fische", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            .Controls.AddToolStripMenuItem(_ContextMenu, cMenu_AddNew_Saeugetiere.ToString, "Säugetiere", cMenu_AddNew_Saeugetiere, .RessourcenFiles.GetImage(eIcons16.Kategorie_3_Saeugetiere), "Säugetiere", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            .Controls.AddToolStripMenuItem(_ContextMenu, cMenu_AddNew_Voegel.ToString, "Vögel", cMenu_AddNew_Voegel, .RessourcenFiles.GetImage(eIcons16.Kategorie_4_Voegel), "Vögel", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            .Controls.AddToolStripMenuItem(_ContextMenu, cMenu_AddNew_Wirbellose.ToString, "Wirbellose", cMenu_AddNew_Wirbellose, .RessourcenFiles.GetImage(eIcons16.Kategorie_5_Wirbellose), "Wirbellose", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            .Controls.AddToolStripMenuItem(_ContextMenu, cMenu_AddNew_Pflanzen.ToString, "Pflanzen", cMenu_AddNew_Pflanzen, .RessourcenFiles.GetImage(eIcons16.Kategorie_6_Pflanzen), "Pflanzen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            .Controls.AddToolStripMenuItem(_ContextMenu, cMenu_AddNew_Pilze.ToString, "Pilze", cMenu_AddNew_Pilze, .RessourcenFiles.GetImage(eIcons16.Kategorie_7_Pilze), "Pilze", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        End With

    End Sub
    ''' <summary>
    ''' The tag is normally read from the clicked menu item. A non-blank sTag replaces it, so the
    ''' same dispatch can run without a menu click.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs, Optional ByVal sTag As String = "")

        Dim MiTag As Object = Nothing

        If sTag.Trim = "" Then
            Dim objMenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
            If objMenuItem IsNot Nothing Then MiTag = objMenuItem.Tag
            ' A sender that is not a ToolStripMenuItem leaves MiTag as Nothing, which fails this
            ' number check and ends the call quietly.
            If clsGlobalFunctions.IsNumber(MiTag) = False Then Exit Sub
        Else
            If clsGlobalFunctions.IsNumber(sTag) = False Then Exit Sub
            MiTag = sTag
        End If

        ' Lets pending UI messages run, so the context menu can close and repaint before a modal
        ' search dialog opens.
        Application.DoEvents()

        ' Tags outside 400002–400008 match no case and are ignored.
        Select Case CInt(MiTag)

            Case 400002
                AddSpecies(clsEnums.eKategorie.Reptilien)

            Case 400003
                AddSpecies(clsEnums.eKategorie.Fische)

            Case 400004
                AddSpecies(clsEnums.eKategorie.Saeugetiere)

            Case 400005
                AddSpecies(clsEnums.eKategorie.Voegel)

            Case 400006

                AddSpecies(clsEnums.eKategorie.Wirbellose)

            Case 400007
                AddSpecies(clsEnums.eKategorie.Pflanzen)

            Case 400008

                AddSpecies(clsEnums.eKategorie.Pilze)

        End Select

    End Sub
    ''' <summary>
    ''' Returns False only when a numeric list (species, activities, reasons) gets a key that is not
    ''' a number. A key that is already present is skipped silently and still returns True, so the
    ''' collections never hold duplicates. Methods, regions and bio-regions take any string,
    ''' including a blank one.
    ''' </summary>
    Public Function AddListItem(ByVal ListType As eListType, ByVal Key As String, Optional ByVal DoRefreshList As Boolean = True) As Boolean

        Dim iID As Integer

        Select Case ListType

            Case eListType.Species

                If clsGlobalFunctions.IsNumber(Key) = False Then Return False
                iID = CInt(Key)

                ' The list box is rebuilt only when something was actually added. Callers that add
                ' many keys pass DoRefreshList = False and refresh once at the end.
                If Not _HabidesDerogation.SpeciesIDArt.Contains(iID) Then
                    _HabidesDerogation.SpeciesIDArt.Add(iID)
                    If DoRefreshList = True Then RefreshList(eListType.Species)
                End If

            Case eListType.Activities

                If clsGlobalFunctions.IsNumber(Key) = False Then Return False
                iID = CInt(Key)

                If Not _HabidesDerogation.Activities.Contains(iID) Then
                    _HabidesDerogation.Activities.Add(iID)
                    If DoRefreshList = True Then RefreshList(eListType.Activities)
                End If

            Case eListType.Methods

                If Not _HabidesDerogation.Methods.Contains(Key) Then
                    _HabidesDerogation.Methods.Add(Key)
                    If DoRefreshList = True Then RefreshList(eListType.Methods)
                End If

            Case eListType.Reasons

                If clsGlobalFunctions.IsNumber(Key) = False Then Return False
                iID = CInt(Key)

                If Not _HabidesDerogation.Reasons.Contains(iID) Then
                    _HabidesDerogation.Reasons.Add(iID)
                    If DoRefreshList = True Then RefreshList(eListType.Reasons)
                End If

            Case eListType.Region

                If Not _HabidesDerogation.Regions.Contains(Key) Then
                    _HabidesDerogation.Regions.Add(Key)
                    If DoRefreshList = True Then RefreshList(eListType.Region)
                End If

            Case eListType.BioRegion

                If Not _HabidesDerogation.BioRegions.Contains(Key) Then
                    _HabidesDerogation.BioRegions.Add(Key)
                    If DoRefreshList = True Then RefreshList(eListType.BioRegion)
                End If


        End Select

        Return True
    End Function
    ''' <summary>
    ''' Adds species of one category chosen in a search dialog, with the category fixed so the user
    ''' cannot switch it.
    ''' </summary>
    Private Sub AddSpecies(ByVal ID_Kategorie As clsEnums.eKategorie)

        Dim bRefresh As Boolean = False

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' One frmSearchArt is created once and kept in _App.Objects for the whole application, so
        ' later calls reuse the same instance.
        If _App.Objects.Exists(clsApplication_Objects.eObjects.frmSearchArt) = False Then
            Dim frmSearchArt As New NORNERIO.MultiBaseCS.UserControls.frmSearchArt(_App)
            _App.Objects.AddObject(clsApplication_Objects.eObjects.frmSearchArt, frmSearchArt)
        End If

        Dim SearchArt As MultiBaseCS.UserControls.frmSearchArt
        SearchArt = _App.Objects.GetObject(clsApplication_Objects.eObjects.frmSearchArt)
        With SearchArt
            ' All filter properties are set again on every call, because the shared dialog may
            ' still hold settings from another caller or another category.
            .UseFilterArtentyp = True
            .CanSearchChilds = False
            .Kategorie_Init = ID_Kategorie
            .Kategorie_Locked = True
            .Root_Gruppe = 0
            .Root_SystemCode = ""
            .MultiSelect = True
            .RefreshForm()

            If .ShowDialog(_App.System.MainWindow) = DialogResult.OK Then

                ' Each selected species is added without refreshing. bRefresh records that at
                ' least one was chosen, so the list is rebuilt only once.
                For Each ArtID In .Selected_ID_Arts
                    AddListItem(eListType.Species, ArtID, False)
                    bRefresh = True
                Next

            End If
        End With

        If bRefresh = True Then
            RefreshList(eListType.Species)
        End If

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Works like AddListItem in reverse. A numeric list with a non-numeric key returns False, and
    ''' removing a key that is absent still returns True.
    ''' </summary>
    Public Function RemoveListItem(ByVal ListType As eListType, ByVal Key As String, Optional ByVal DoRefreshList As Boolean = True) As Boolean

        Dim iID As Integer

        Select Case ListType

            Case eListType.Species

                If clsGlobalFunctions.IsNumber(Key) = False Then Return False
                iID = CInt(Key)

                If _HabidesDerogation.SpeciesIDArt.Contains(iID) = True Then
                    _HabidesDerogation.SpeciesIDArt.Remove(iID)
                    If DoRefreshList = True Then RefreshList(eListType.Species)
                End If

            Case eListType.Activities

                If clsGlobalFunctions.IsNumber(Key) = False Then Return False
                iID = CInt(Key)

                If _HabidesDerogation.Activities.Contains(iID) = True Then
                    _HabidesDerogation.Activities.Remove(iID)
                    If DoRefreshList = True Then RefreshList(eListType.Activities)
                End If

            Case eListType.Methods

                If _HabidesDerogation.Methods.Contains(Key) = True Then
                    _HabidesDerogation.Methods.Remove(Key)
                    If DoRefreshList = True Then RefreshList(eListType.Methods)
                End If

            Case eListType.Reasons

                If clsGlobalFunctions.IsNumber(Key) = False Then Return False
                iID = CInt(Key)

                If _HabidesDerogation.Reasons.Contains(iID) = True Then
                    _HabidesDerogation.Reasons.Remove(iID)
                    If DoRefreshList = True Then RefreshList(eListType.Reasons)
                End If

            Case eListType.Region

                If _HabidesDerogation.Regions.Contains(Key) = True Then
                    _HabidesDerogation.Regions.Remove(Key)
                    If DoRefreshList = True Then RefreshList(eListType.Region)
                End If

            Case eListType.BioRegion

                If _HabidesDerogation.BioRegions.Contains(Key) = True Then
                    _HabidesDerogation.BioRegions.Remove(Key)
                    If DoRefreshList = True Then RefreshList(eListType.BioRegion)
                End If


        End Select

        Return True
    End Function
    ''' <summary>
    ''' Despite its name, empties whichever list ListType selects, not just species. It always
    ''' refreshes that list box and always returns True.
    ''' </summary>
    Public Function ClearSpecies(ByVal ListType As eListType) As Boolean

        Select Case ListType

            Case eListType.Species

                _HabidesDerogation.SpeciesIDArt.Clear()
                RefreshList(eListType.Species)

            Case eListType.Activities

                _HabidesDerogation.Activities.Clear()
                RefreshList(eListType.Activities)

            Case eListType.Methods

                _HabidesDerogation.Methods.Clear()
                RefreshList(eListType.Methods)

            Case eListType.Reasons

                _HabidesDerogation.Reasons.Clear()
                RefreshList(eListType.Reasons)

            Case eListType.Region

                _HabidesDerogation.Regions.Clear()
                RefreshList(eListType.Region)


            Case eListType.BioRegion

                _HabidesDerogation.BioRegions.Clear()
                RefreshList(eListType.BioRegion)


        End Select

        Return True
    End Function
    ''' <summary>
    ''' Copies the scalar fields of _HabidesDerogation into the text boxes. Numbers go in through
    ''' CStr, so a count of 0 shows as "0" rather than an empty box.
    ''' </summary>
    Private Sub RefreshData()

        With _HabidesDerogation.Licensed
            Me.txtCountLicensedIndividuals.Value = CStr(.Individuals)
            Me.txtCountLicensedEggs.Value = CStr(.Eggs)
            Me.txtCountLicensedBreeding.Value = CStr(.Breeding)
            Me.txtCountLicensedNests.Value = CStr(.Nests)
            Me.txtCountLicensedOtherNumber.Value = CStr(.OtherNumber)
            Me.txtCountLicensedResting.Value = CStr(.Resting)
            Me.txtCountLicensedOtherType.Value = CStr(.OtherType)
        End With

        With _HabidesDerogation.ActuallyTaken
            Me.txtCountTakenIndividuals.Value = CStr(.Individuals)
            Me.txtCountTakenEggs.Value = CStr(.Eggs)
            Me.txtCountTakenBreeding.Value = CStr(.Breeding)
            Me.txtCountTakenNests.Value = CStr(.Nests)
            Me.txtCountTakenOtherNumber.Value = CStr(.OtherNumber)
            Me.txtCountTakenResting.Value = CStr(.Resting)
            Me.txtCountTakenOtherType.Value = CStr(.OtherType)
        End With

        With _HabidesDerogation.PopulationSize
            Me.txtCountPopulationIndividuals.Value = CStr(.Individuals)
            Me.txtCountPopulationBreedingPairs.Value = CStr(.BreedingPairs)
            Me.txtCountPopulationOtherNumber.Value = CStr(.OtherNumber)
            Me.txtCountPopulationOtherType.Value = CStr(.OtherType)
        End With

        Me.txtComment.Text = _HabidesDerogation.Comments
        Me.txtUserName.Value = _HabidesDerogation.DerogationUserIdentity
        Me.txtReferenz.Value = _HabidesDerogation.DerogationReference
        Me.txtTitle.Value = _HabidesDerogation.DerogationUserRef
        Me.txtNumberOfLicenses.Value = CStr(_HabidesDerogation.NumberOfLicenses)
        Me.txtLicensingAuthority.Value = _HabidesDerogation.LicensingAuthority
        Me.txtAlternatives.Value = _HabidesDerogation.AlternativesAssessed

    End Sub
    ''' <summary>
    ''' Rebuilds one list box from its _HabidesDerogation collection, so the collection is the
    ''' single source of truth. The visible text comes from a lookup: ArtData for species,
    ''' HabidesData for the others. The key itself goes into Tag, which the remove handlers read
    ''' back.
    ''' </summary>
    Public Sub RefreshList(ByVal ListType As eListType)

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' Lets the wait cursor show before a possibly long rebuild.
        Application.DoEvents()


        Dim kLi As KryptonListItem
        Select Case ListType
            Case eListType.Species
                lstSpecies.Items.Clear()
                For Each ArtID In _HabidesDerogation.SpeciesIDArt
                    ' Display text is the scientific name with its author. Sorting below orders by
                    ' this text, so the list box order can differ from the order of the
                    ' collection.
                    kLi = New KryptonListItem(_App.NetObjects.ArtData(ArtID).Art_Wissenschaftlich_Autor)
                    kLi.Tag = ArtID
                    lstSpecies.Items.Add(kLi)
                Next
                ' Sorted is set after the items are filled, so the whole list is sorted by display
                ' text in one step.
                lstSpecies.Sorted = True

            Case eListType.Activities
                lstActivities.Items.Clear()
                For Each iID In _HabidesDerogation.Activities
                    kLi = New KryptonListItem(HabidesData.Activity(iID))
                    kLi.Tag = iID
                    lstActivities.Items.Add(kLi)
                Next
                lstActivities.Sorted = True

            Case eListType.BioRegion
                lstBioReg.Items.Clear()
                For Each val In _HabidesDerogation.BioRegions
                    kLi = New KryptonListItem(HabidesData.BioRegion(val))
                    kLi.Tag = val
                    lstBioReg.Items.Add(kLi)
                Next
                lstBioReg.Sorted = True

            Case eListType.Methods
                lstMethods.Items.Clear()
                For Each val In _HabidesDerogation.Methods
                    kLi = New KryptonListItem(HabidesData.Method(val))
                    kLi.Tag = val
                    lstMethods.Items.Add(kLi)
                Next
                lstMethods.Sorted = True

            Case eListType.Reasons
                lstReasons.Items.Clear()
                For Each iID In _HabidesDerogation.Reasons
                    kLi = New KryptonListItem(HabidesData.Reason(iID))
                    kLi.Tag = iID
                    lstReasons.Items.Add(kLi)
                Next
                lstReasons.Sorted = True

            Case eListType.Region
                lstRegions.Items.Clear()
                For Each val In _HabidesDerogation.Regions
                    kLi = New KryptonListItem(HabidesData.Region(val))
                    kLi.Tag = val
                    lstRegions.Items.Add(kLi)
                Next
                lstRegions.Sorted = True

        End Select

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

        ' Processes the queued repaint, so the rebuilt list and the normal cursor show at once.
        Application.DoEvents()

    End Sub
    'Events:
    Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtFileName.FileDialog

        ' Every argument is ByRef, so the handler fills in the dialog settings instead of opening
        ' a dialog itself. It turns the dialog into an XML save dialog that starts from the
        ' current path.
        Cancel = False

        sFileName = txtFileName.Value
        DialogType = Eingabe.eDialogType.SaveFileDialog
        Title = "Habides-XML-Datei exportieren ..."
        FileFilter = "Extensible Markup Language-Datei (*.xml)|*.xml"
        FilterIndex = 1

    End Sub
    Private Sub cmdAddSpecies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddSpecies.Click

        ' The anchor is near the header's right edge, 5 pixels in, and 24 pixels below its top.
        ' For example, Left 10, Width 300 and Top 40 give (305, 64) before conversion.
        Dim runlocation As New System.Drawing.Point(Me.HeaderSpecies.Left + Me.HeaderSpecies.Width - 5 _
                                                    , Me.HeaderSpecies.Top + 24)

        ' ContextMenuStrip.Show takes screen coordinates, so the point goes through the header's
        ' PointToScreen first.
        runlocation = Me.HeaderSpecies.PointToScreen(runlocation)

        ' BelowLeft makes the menu open down and to the left of the anchor, so it lines up with
        ' the header's right edge.
        _ContextMenu.Show(runlocation, ToolStripDropDownDirection.BelowLeft)

    End Sub
    Private Sub cmdRemoveSpecies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveSpecies.Click

        Dim bDoRefresh As Boolean = False

        ' With nothing selected, the list box is left as it is.
        If lstSpecies.SelectedItems.Count = 0 Then Exit Sub

        ' Each removal changes only the collection, not lstSpecies, so the SelectedItems being
        ' enumerated stays intact. The list box is rebuilt once after the loop.
        For Each ListItem As KryptonListItem In lstSpecies.SelectedItems
            ' Only items whose Tag holds a numeric species ID are removed. Any other item is
            ' skipped and does not trigger a refresh by itself.
            If clsGlobalFunctions.IsNumber(ListItem.Tag) = True Then
                RemoveListItem(eListType.Species, CInt(ListItem.Tag), False)
                bDoRefresh = True
            End If
        Next

        If bDoRefresh = True Then RefreshList(eListType.Species)

    End Sub
    ''' <summary>
    ''' Does the same as ClearSpecies(eListType.Species), but clears the collection here directly.
    ''' </summary>
    Private Sub cmdClearSpecies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearSpecies.Click

        _HabidesDerogation.SpeciesIDArt.Clear()
        RefreshList(eListType.Species)

    End Sub
    ''' <summary>
    ''' Adds biogeographic regions chosen in a list search dialog, one key per selected row.
    ''' </summary>
    Private Sub cmdAddBioReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddBioReg.Click

        Dim bRefresh As Boolean = False

        ' The search form is created and configured only once, then cached in _frmSearchBioReg.
        ' Later clicks reuse it with its first settings and data table.
        If _frmSearchBioReg Is Nothing Then

            Me.Cursor = Cursors.WaitCursor

            _frmSearchBioReg = New frmListSearch("", "")

            _App.NetObjects.Functions.SetStyle_ListSearch(_frmSearchBioReg, _App)

            With _frmSearchBioReg
                ' The table is sorted and shown by its Value column, while Key is the index column
                ' and stays hidden.
                .SortedColumn = "Value"
                .Datatable = HabidesData.BioRegions_DT
                .IndexColumn = "Key"
                .HeaderTitle = "Biogeographische Region hinzufügen"
                .Text = _App.Version.AppTitle
                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Value")
                .MultiSelect = True
            End With

        End If

        ' Resets the cursor on every click, including reuse, where the wait cursor was never set.
        Me.Cursor = Cursors.Default

        If _frmSearchBioReg.ShowDialog() = Windows.Forms.DialogResult.OK Then

            For Each Item As Object In _frmSearchBioReg.SelectedValues

                ' Each selected value becomes the string key stored in BioRegions; RefreshList
                ' later maps it back to its display text through HabidesData.BioRegion.
                Dim sID As String = CStr(Item)

                ' Blank keys are skipped, since AddListItem would accept them for this list.
                If sID.Trim <> "" Then
                    AddListItem(eListType.BioRegion, sID, False)
                    bRefresh = True
                End If

            Next

        End If

        ' One refresh covers the whole multi-selection, and only when at least one key was passed
        ' to AddListItem.
        If bRefresh = True Then RefreshList(eListType.BioRegion)

    End Sub

End Class
