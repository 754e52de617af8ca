' Manages the eight selection lists of the Habides-Plus export wizard. Each list type is mapped by
' IDList to the integer list that holds the chosen IDs, and by ListBox to the control that shows
' them. Add, remove and clear actions change the ID list first and then rebuild the box with
' RefreshList, usually once per user action. Regions, reasons, legal grounds, activities, methods
' and means of transport are picked from code tables in a search dialog. Species come from a
' shared species search, opened through a context menu with one item per species group. On load,
' the stored settings are read before any box is filled.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports ComponentFactory.Krypton.Toolkit

''' <summary>
''' The lists of the Habides+ wizard (species, regions, reasons, ...): the ID lists hold the
''' selection, the list boxes only show it; the header buttons add, remove and clear entries.
''' </summary>
Partial Public Class frmAssiExportHabidesPlus

    Private Sub Init()
        ' Init runs once, and only when the application is known.
        If _IsInit OrElse _App Is Nothing Then Return

        ' Menu images come from the application's resource files, which is why Init needs _App to
        ' be set.
        With _App.NetObjects.RessourcenFiles
            ' Clearing first keeps the menu free of duplicate items if anything was added to it
            ' before.
            _ContextMenu.Items.Clear()
            ' Each entry is an Object array of menu constant, caption and icon. The constant goes
            ' into the item's Tag so that Menu_Clicked can map the click back to a species group.
            For Each M In {({cMenu_AddNew_Amphibien, "Amphibien/Reptilien", eIcons16.Icon_Amphibien}), ({cMenu_AddNew_Fische, "Fische", eIcons16.Icon_Fische}),
                           ({cMenu_AddNew_Saeugetiere, "Säugetiere", eIcons16.Icon_Saeugetiere}), ({cMenu_AddNew_Voegel, "Vögel", eIcons16.Icon_Voegel}),
                           ({cMenu_AddNew_Wirbellose, "Wirbellose", eIcons16.Icon_Wirbellose}), ({cMenu_AddNew_Pflanzen, "Pflanzen", eIcons16.Icon_Pflanzen}),
                           ({cMenu_AddNew_Pilze, "Pilze", eIcons16.Icon_Pilze})}
                _ContextMenu.Items.Add(CStr(M(1)), .GetImage(CType(M(2), eIcons16)), AddressOf Menu_Clicked).Tag = M(0)
            Next
        End With

        _IsInit = True
    End Sub

    ''' <summary>
    ''' The caption is set even without an application. The button icons need its resource files, so
    ''' they stay unset until _App is known.
    ''' </summary>
    Private Sub RefreshDesign()
        Me.Text = "Habides-Plus-Datei exportieren"
        If _App Is Nothing Then Return
        With _App.NetObjects.RessourcenFiles
            ' Covers the remove and clear buttons of all eight lists, one array per icon.
            For Each B In {cmdRemoveSpecies, cmdRemoveRegion, cmdRemoveGrund, cmdRemoveBegruendung, cmdRemoveTaetigkeiten, cmdRemoveWeitereTaetigkeiten, cmdRemoveMethode, cmdRemoveBefoerderungsmittel}
                B.Image = .GetImage(eIcons16.Remove)
            Next
            For Each B In {cmdClearSpecies, cmdClearRegion, cmdClearGrund, cmdClearBegruendung, cmdClearTaetigkeiten, cmdClearWeitereTaetigkeiten, cmdClearMethode, cmdClearBefoerderungsmittel}
                B.Image = .GetImage(eIcons16.Clear)
            Next
        End With
    End Sub

    ''' <summary>The ID list behind a list type.</summary>
    Private Function IDList(ListType As eListType) As List(Of Integer)
        ' Any value that matches no case falls through to the transport list. This includes a
        ' member added to eListType later, so a new member needs a case here and in ListBox
        ' together.
        Select Case ListType
            Case eListType.Species : Return _IDs_Art
            Case eListType.Region : Return _IDs_Regionen
            Case eListType.Grund : Return _IDs_Grund
            Case eListType.Begruendung : Return _IDs_Begruendung
            Case eListType.Taetigkeit : Return _IDs_Taetigkeit
            Case eListType.WeitereTaetigkeit : Return _IDs_WeitereTaetigkeit
            Case eListType.Methoden : Return _IDs_Methoden
            Case Else : Return _IDs_Befoerderungsmittel
        End Select
    End Function

    ''' <summary>
    ''' Mirrors IDList case by case. Both functions must map each list type to the same pair, or a
    ''' box would show another list's IDs.
    ''' </summary>
    Private Function ListBox(ListType As eListType) As KryptonListBox
        Select Case ListType
            Case eListType.Species : Return lstSpecies
            Case eListType.Region : Return lstRegionen
            Case eListType.Grund : Return lstGrund
            Case eListType.Begruendung : Return lstBegruendung
            Case eListType.Taetigkeit : Return lstTaetigkeiten
            Case eListType.WeitereTaetigkeit : Return lstWeitereTaetigkeiten
            Case eListType.Methoden : Return lstMethoden
            Case Else : Return lstBefoerderungsmittel
        End Select
    End Function

    ''' <summary>Rebuilds one list box from its ID list; each item keeps its ID in Tag.</summary>
    Public Sub RefreshList(ListType As eListType)
        ' The box is emptied and refilled in the order of the ID list, so it always reflects the
        ' data rather than earlier edits to the box.
        Dim Lst = ListBox(ListType)
        Lst.Items.Clear()
        For Each ID As Integer In IDList(ListType)
            Dim Text As String
            ' Species names come from the species data. Every other list reads its text from the
            ' user reference list in MemoryData, in German.
            If ListType = eListType.Species Then
                Text = _App.NetObjects.ArtData.ArtData(ID).DisplayText
            Else
                Text = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID, clsEnums.eSprache.German)
            End If
            ' The remove handlers read the ID back from Tag, so the shown text never has to be
            ' parsed.
            Lst.Items.Add(New KryptonListItem(Text) With {.Tag = ID})
        Next
    End Sub

    ''' <summary>Adds an ID once; False only for a key that is not a number.</summary>
    Public Function AddListItem(ListType As eListType, Key As String, Optional DoRefreshList As Boolean = True) As Boolean
        If Not IsNumber(Key) Then Return False
        ' A duplicate ID is ignored, yet the call still returns True, so callers cannot tell a new
        ' entry from one that was already present.
        If Not IDList(ListType).Contains(CInt(Key)) Then
            IDList(ListType).Add(CInt(Key))
            ' Passing False lets a caller add many IDs and rebuild the box once at the end.
            If DoRefreshList Then RefreshList(ListType)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns True for any numeric key, found or not. List.Remove reports whether the ID was
    ''' there, and the box is rebuilt only in that case.
    ''' </summary>
    Public Function RemoveListItem(ListType As eListType, Key As String, Optional DoRefreshList As Boolean = True) As Boolean
        If Not IsNumber(Key) Then Return False
        If IDList(ListType).Remove(CInt(Key)) AndAlso DoRefreshList Then RefreshList(ListType)
        Return True
    End Function

    ''' <summary>
    ''' The box is always rebuilt, even when the list was already empty.
    ''' </summary>
    Private Sub ClearList(ListType As eListType)
        IDList(ListType).Clear()
        RefreshList(ListType)
    End Sub

    ''' <summary>Offers the entries of a Habides code table; the chosen ones go into the list.</summary>
    Private Sub AddFromTable(ListType As eListType, Typ As clsComboBoxDatasets.eComboDatasetTyp, Title As String, Caption As String)
        ' Because AddListItem returns True for any numeric value, Changed becomes True once one
        ' numeric value is chosen. For example, choosing 5 and 9 while 5 is already listed adds
        ' only 9, and the box is rebuilt once.
        Dim Changed As Boolean = False
        Using frm As New Standard.Components.Forms.DevEx.frmListSearch("", "")
            _App.NetObjects.Functions.SetStyle_ListSearch(frm, _App)
            With _App.NetObjects.ComboBoxDatasets
                ' The display column is both the sort column and the only visible column. The
                ' hidden value column supplies the IDs returned in SelectedValues.
                frm.SortedColumn = .DisplayMember(Typ)
                frm.Datatable = .StdDataTable(Typ, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
                frm.IndexColumn = .ValueMember(Typ)
                frm.HeaderTitle = Title
                frm.Text = Caption
                frm.ShowIndexColumn = False
                frm.VisibleColumns.Clear()
                frm.VisibleColumns.Add(.DisplayMember(Typ))
                frm.MultiSelect = True
            End With
            If frm.ShowDialog(Me) = DialogResult.OK Then
                For Each Value As String In frm.SelectedValues
                    ' Blank selections are skipped. Or is evaluated after the call, so every value
                    ' is added even once Changed is already True.
                    If Value.Trim <> "" Then Changed = AddListItem(ListType, Value, False) Or Changed
                Next
            End If
        End Using
        ' Runs after the dialog is disposed, once for all chosen values.
        If Changed Then RefreshList(ListType)
    End Sub

    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        ' The Tag set in Init holds the menu constant. A Tag that matches no case does nothing.
        Select Case CInt(CType(sender, ToolStripItem).Tag)
            Case cMenu_AddNew_Amphibien : AddSpecies(eKategorie.Amphibien_Reptilien)
            Case cMenu_AddNew_Fische : AddSpecies(eKategorie.Fische)
            Case cMenu_AddNew_Saeugetiere : AddSpecies(eKategorie.Saeugetiere)
            Case cMenu_AddNew_Voegel : AddSpecies(eKategorie.Voegel)
            Case cMenu_AddNew_Wirbellose : AddSpecies(eKategorie.Wirbellose)
            Case cMenu_AddNew_Pflanzen : AddSpecies(eKategorie.Pflanzen)
            Case cMenu_AddNew_Pilze : AddSpecies(eKategorie.Pilze)
        End Select
    End Sub

    ''' <summary>The species search, shared through _App.Objects, locked to the chosen group.</summary>
    Private Sub AddSpecies(ID_Kategorie As eKategorie)
        ' The search form is created on first use and kept in _App.Objects, so later calls reuse
        ' the same instance. For that reason every filter property below is set again before each
        ' display.
        If Not _App.Objects.Exists(clsApplication_Objects.eObjects.SearchArt) Then
            _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchArt, New UserControls.frmSearchArt(_App))
        End If
        Dim frmSearch = CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.SearchArt), UserControls.frmSearchArt)
        With frmSearch
            .UseFilterArtentyp = True
            .CanSearchChilds = False
            .Kategorie_Init = ID_Kategorie
            .Kategorie_Locked = True
            .Root_Gruppe = 0
            .Root_SystemCode = ""
            .MultiSelect = True
            .RefreshForm()
        End With
        ' Only an OK result with at least one species changes the list. All IDs are added without
        ' a refresh, and the box is then rebuilt once.
        If frmSearch.ShowDialog(Me) = DialogResult.OK AndAlso frmSearch.Selected_ID_Arts.Count > 0 Then
            For Each ID_Art As Integer In frmSearch.Selected_ID_Arts
                AddListItem(eListType.Species, CStr(ID_Art), False)
            Next
            RefreshList(eListType.Species)
        End If
    End Sub

    Private Sub frmAssiExportHabidesPlus_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The stored settings come first, so every list box starts from the restored ID lists.
        LoadFromRegistry()
        ' Walks every member of eListType, so each of the eight boxes is filled from its ID list.
        For Each T As eListType In [Enum].GetValues(GetType(eListType))
            RefreshList(T)
        Next
    End Sub

    Private Sub txtFileName_ButtonClick(Sender As Object) Handles txtFileName.ButtonClick
        Using Dialog As New SaveFileDialog
            Dialog.Filter = "Habides-Plus-Datei (*.xml)|*.xml"
            Dialog.FilterIndex = 1
            ' When no file name is set yet, the dialog suggests Habides.xml. Filename changes only
            ' when the user confirms with OK.
            Dialog.FileName = If(Filename.Trim = "", "Habides.xml", Filename)
            Dialog.Title = "Habides-Plus-Datei exportieren"
            Dialog.OverwritePrompt = True
            If Dialog.ShowDialog(Me) = DialogResult.OK Then Filename = Dialog.FileName
        End Using
    End Sub

    Private Sub cmdAddSpecies_Click(sender As Object, e As EventArgs) Handles cmdAddSpecies.Click
        ' Opens the species-group menu built in Init at the mouse position. The chosen item then
        ' runs Menu_Clicked.
        _ContextMenu.Show(Cursor.Position)
    End Sub

    Private Sub cmdRemoveSpecies_Click(sender As Object, e As EventArgs) Handles cmdRemoveSpecies.Click
        Dim hasRemoved As Boolean = False
        ' There is no early exit on an empty selection here. The loop then does nothing, and no
        ' refresh happens.
        For Each tItem As KryptonListItem In lstSpecies.SelectedItems
            If IsNumber(tItem.Tag) Then
                ' hasRemoved is set for every numeric tag, whether or not the ID was still in the
                ' list.
                RemoveListItem(eListType.Species, CStr(CInt(tItem.Tag)), False)
                hasRemoved = True
            End If
        Next
        If hasRemoved Then RefreshList(eListType.Species)
    End Sub

    Private Sub cmdAddRegion_Click(sender As Object, e As EventArgs) Handles cmdAddRegion.Click
        ' Each add handler differs only in its list type, its code table and its dialog texts.
        AddFromTable(eListType.Region, clsComboBoxDatasets.eComboDatasetTyp.HabidesRegionen, "Regionen auswählen", "Region hinzufügen")
    End Sub
    Private Sub cmdAddGrund_Click(sender As Object, e As EventArgs) Handles cmdAddGrund.Click
        AddFromTable(eListType.Grund, clsComboBoxDatasets.eComboDatasetTyp.HabidesGrundAusnahmeregelung, "Gründe auswählen", "Grund hinzufügen")
    End Sub
    Private Sub cmdAddBegruendung_Click(sender As Object, e As EventArgs) Handles cmdAddBegruendung.Click
        AddFromTable(eListType.Begruendung, clsComboBoxDatasets.eComboDatasetTyp.HabidesRechtsgrundlage, "Rechtliche Begründungen auswählen", "Rechtliche Begründung hinzufügen")
    End Sub
    Private Sub cmdAddTaetigkeiten_Click(sender As Object, e As EventArgs) Handles cmdAddTaetigkeiten.Click
        ' Main and further activities use the same activity table but fill separate ID lists, so
        ' one code can appear in both.
        AddFromTable(eListType.Taetigkeit, clsComboBoxDatasets.eComboDatasetTyp.HabidesTaetigkeit, "Tätigkeit auswählen", "Wichtigste Tätigkeit hinzufügen")
    End Sub
    Private Sub cmdAddWeitereTaetigkeiten_Click(sender As Object, e As EventArgs) Handles cmdAddWeitereTaetigkeiten.Click
        AddFromTable(eListType.WeitereTaetigkeit, clsComboBoxDatasets.eComboDatasetTyp.HabidesTaetigkeit, "Tätigkeiten auswählen", "Weitere Tätigkeit hinzufügen")
    End Sub
    Private Sub cmdAddMethode_Click(sender As Object, e As EventArgs) Handles cmdAddMethode.Click
        AddFromTable(eListType.Methoden, clsComboBoxDatasets.eComboDatasetTyp.HabidesAnordnungOderMethode, "Methoden auswählen", "Methode hinzufügen")
    End Sub
    Private Sub cmdAddBefoerderungsmittel_Click(sender As Object, e As EventArgs) Handles cmdAddBefoerderungsmittel.Click
        AddFromTable(eListType.Befoerderungsmittel, clsComboBoxDatasets.eComboDatasetTyp.HabidesBeförderungsarten, "Beförderungsmittel auswählen", "Beförderungsmittel hinzufügen")
    End Sub

    Private Sub cmdClearSpecies_Click(sender As Object, e As EventArgs) Handles cmdClearSpecies.Click
        ' Each clear handler empties one ID list without asking and rebuilds its box.
        ClearList(eListType.Species)
    End Sub
    Private Sub cmdClearRegion_Click(sender As Object, e As EventArgs) Handles cmdClearRegion.Click
        ClearList(eListType.Region)
    End Sub
    Private Sub cmdClearGrund_Click(sender As Object, e As EventArgs) Handles cmdClearGrund.Click
        ClearList(eListType.Grund)
    End Sub
    Private Sub cmdClearBegruendung_Click(sender As Object, e As EventArgs) Handles cmdClearBegruendung.Click
        ClearList(eListType.Begruendung)
    End Sub
    Private Sub cmdClearTaetigkeiten_Click(sender As Object, e As EventArgs) Handles cmdClearTaetigkeiten.Click
        ClearList(eListType.Taetigkeit)
    End Sub
    Private Sub cmdClearWeitereTaetigkeiten_Click(sender As Object, e As EventArgs) Handles cmdClearWeitereTaetigkeiten.Click
        ClearList(eListType.WeitereTaetigkeit)
    End Sub
    Private Sub cmdClearMethode_Click(sender As Object, e As EventArgs) Handles cmdClearMethode.Click
        ClearList(eListType.Methoden)
    End Sub
    Private Sub cmdClearBefoerderungsmittel_Click(sender As Object, e As EventArgs) Handles cmdClearBefoerderungsmittel.Click
        ClearList(eListType.Befoerderungsmittel)
    End Sub

End Class
