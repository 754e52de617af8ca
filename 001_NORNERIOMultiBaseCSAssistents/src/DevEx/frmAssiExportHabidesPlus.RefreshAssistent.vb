' Part of a wizard form that gathers the entries for a Habides-Plus XML export. For each category
' (species, regions, reasons, legal justifications, activities, further activities, means of
' transport, methods) it keeps a collection of integer IDs, and RefreshList rebuilds the matching
' list box from that collection. The add handlers open a multi-select search dialog, pass each
' chosen value to AddListItem and then rebuild the list once. Species removal goes through
' RemoveListItem. When the form is shown, LoadFromRegistry runs before the lists are filled, and
' the BeforeNext and BeforeFinish handlers write the state back with SaveToRegistry.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel
Imports DevExpress.XtraWizard

Namespace DevEx
    Partial Public Class frmAssiExportHabidesPlus
        Inherits Standard.Controls.DevEx.frmBase

#Region "Öffentliche Methoden"

        ''' <summary>
        ''' Rebuilds only the list box named by ListType from its ID collection. The other lists are
        ''' not touched. Species captions come from the species data's DisplayText, and every other
        ''' category is looked up in the memory data's UserRefList in German. Each ID is stored in
        ''' the item's Tag so that later handlers can map a selected entry back to its ID. If
        ''' ListType matches no case, the method only switches the wait cursor on and off.
        ''' </summary>
        Public Sub RefreshList(ListType As eListType)
            ' The wait cursor is set first, and DoEvents lets the cursor change paint before the
            ' loop holds the UI thread.
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            Dim Item As Standard.Controls.DevEx.ListItem

            Select Case ListType
                Case eListType.Species
                    ' Clearing before refilling means repeated calls show each ID once per
                    ' occurrence in the collection, instead of adding to the old items.
                    lstSpecies.Items.Clear()
                    For Each _ID As Integer In _IDs_Art
                        Item = New Standard.Controls.DevEx.ListItem(_App.NetObjects.ArtData.ArtData(_ID).DisplayText)
                        ' The Tag, not the item's position or caption, identifies the entry.
                        ' SpeciesEntfernen reads it back with CInt.
                        Item.Tag = _ID
                        lstSpecies.Items.Add(Item)
                    Next
                    ' Sorting is switched on after the items are added. Display order therefore
                    ' need not follow the order of IDs in the collection.
                    lstSpecies.Sorted = True
                Case eListType.Region
                    lstRegionen.Items.Clear()
                    For Each _ID As Integer In _IDs_Regionen
                        ' Region captions are resolved per ID from the UserRefList memory data in
                        ' German. The Grund, Begruendung, Taetigkeit, WeitereTaetigkeit,
                        ' Befoerderungsmittel and Methoden branches below repeat this pattern with
                        ' their own collection and list box.
                        Item = New Standard.Controls.DevEx.ListItem(_App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, _ID, clsEnums.eSprache.German))
                        Item.Tag = _ID
                        lstRegionen.Items.Add(Item)
                    Next
                    lstRegionen.Sorted = True
                Case eListType.Grund
                    lstGrund.Items.Clear()
                    For Each _ID As Integer In _IDs_Grund
                        Item = New Standard.Controls.DevEx.ListItem(_App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, _ID, clsEnums.eSprache.German))
                        Item.Tag = _ID
                        lstGrund.Items.Add(Item)
                    Next
                    lstGrund.Sorted = True
                Case eListType.Begruendung
                    lstBegruendung.Items.Clear()
                    For Each _ID As Integer In _IDs_Begruendung
                        Item = New Standard.Controls.DevEx.ListItem(_App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, _ID, clsEnums.eSprache.German))
                        Item.Tag = _ID
                        lstBegruendung.Items.Add(Item)
                    Next
                    lstBegruendung.Sorted = True
                Case eListType.Taetigkeit
                    lstTaetigkeiten.Items.Clear()
                    For Each _ID As Integer In _IDs_Taetigkeit
                        Item = New Standard.Controls.DevEx.ListItem(_App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, _ID, clsEnums.eSprache.German))
                        Item.Tag = _ID
                        lstTaetigkeiten.Items.Add(Item)
                    Next
                    lstTaetigkeiten.Sorted = True
                Case eListType.WeitereTaetigkeit
                    lstWeitereTaetigkeiten.Items.Clear()
                    For Each _ID As Integer In _IDs_WeitereTaetigkeit
                        Item = New Standard.Controls.DevEx.ListItem(_App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, _ID, clsEnums.eSprache.German))
                        Item.Tag = _ID
                        lstWeitereTaetigkeiten.Items.Add(Item)
                    Next
                    lstWeitereTaetigkeiten.Sorted = True
                Case eListType.Befoerderungsmittel
                    lstBefoerderungsmittel.Items.Clear()
                    For Each _ID As Integer In _IDs_Befoerderungsmittel
                        Item = New Standard.Controls.DevEx.ListItem(_App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, _ID, clsEnums.eSprache.German))
                        Item.Tag = _ID
                        lstBefoerderungsmittel.Items.Add(Item)
                    Next
                    lstBefoerderungsmittel.Sorted = True
                Case eListType.Methoden
                    lstMethoden.Items.Clear()
                    For Each _ID As Integer In _IDs_Methoden
                        Item = New Standard.Controls.DevEx.ListItem(_App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, _ID, clsEnums.eSprache.German))
                        Item.Tag = _ID
                        lstMethoden.Items.Add(Item)
                    Next
                    lstMethoden.Sorted = True
            End Select

            ' Restores the normal cursor, and a second DoEvents repaints it right away.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()

        End Sub

#End Region

#Region "Private Methoden"

        ''' <summary>
        ''' Passt das Design an
        ''' </summary>
        Private Sub RefreshDesign()

            'Form
            Me.Text = "Habides-Plus-Datei exportieren"

            'Page_File
            Me.Page_File.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
            Me.Page_File.Text = "Ausgabedatei festlegen"
            Me.grp_File.Text = "Ausgabedatei"

            'Page_ReferenzNummer
            Me.Page_ReferenzNummer.DescriptionText = "Legen Sie die Referenznummern für die Ausnahme fest."
            Me.Page_ReferenzNummer.Text = "Referenznummern angeben"
            Me.grp_Referenznummer.Text = "Referenznummern"

            'Page_Arten
            Me.Page_Arten.DescriptionText = "Legen Sie die von der Abweichung betroffenen Arten fest."
            Me.Page_Arten.Text = "Arten festlegen"
            Me.grp_Arten.Text = "Von der Abweichung betroffene Arten"
            Me.grp_Arten_Check.Text = "Zusätzliche Optionen"

            'Page_Lage
            Me.Page_Lage.DescriptionText = "Legen Sie die von der Abweichung betroffenen Regionen fest."
            Me.Page_Lage.Text = "Regionen festlegen"
            Me.grp_Lage_Regionen.Text = "Von der Abweichung betroffene Regionen"
            Me.grp_Lage_Beschreibung.Text = "Lagebeschreibung"

            'Page_Grund
            Me.Page_Grund.DescriptionText = "Legen Sie die Gründe für die Abweichung fest."
            Me.Page_Grund.Text = "Gründe festlegen"
            Me.grp_Grund.Text = "Warum ist diese Abweichung notwendig?"

            'Page_Begruendung
            Me.Page_Begruendung.DescriptionText = "Legen Sie die rechtliche Begründung für die Abweichung fest."
            Me.Page_Begruendung.Text = "Rechtliche Begründung angeben"
            Me.grp_Begruendung.Text = "Rechtliche Begründung der Abweichung"
            Me.grp_Begruendung_Weiteres.Text = "Weitere Einzelheiten der rechtlichen Begründung"

            'Page_Anforderungen
            Me.Page_Anforderungen.DescriptionText = "Beschreiben Sie bei Bedarf die Anforderungen an die Abweichung."
            Me.Page_Anforderungen.Text = "Anforderungen beschreiben"
            Me.grp_Anforderungen.Text = "Anforderungen an die Abweichung"

            'Page_Taetigkeit
            Me.Page_Taetigkeit.DescriptionText = "Legen Sie die von der Abweichung betroffenen Tätigkeiten fest."
            Me.Page_Taetigkeit.Text = "Tätigkeiten festlegen"
            Me.grp_Taetigkeiten.Text = "Wichtigste von der Abweichung betroffene Tätigkeit"
            Me.grp_WeitereTaetigkeiten.Text = "Weitere von der Abweichung betroffene Tätigkeiten"
            Me.grp_TaetigkeitBegruendung.Text = "Weitere Angaben zu den wichtigsten von der Abweichung betroffenen Tätigkeiten"

            'Page_Methoden
            Me.Page_Methoden.DescriptionText = "Legen Sie die verwendeten Mittel, Vereinbarungen oder Methoden fest."
            Me.Page_Methoden.Text = "Mittel und Methoden festlegen"
            Me.grp_Methoden.Text = "Im Rahmen der Abweichung verwendete Mittel, Vereinbarungen oder Methoden"
            Me.grp_MethodenWeiteres.Text = "Weitere Angaben zu den verbotenen Methoden, die im Rahmen der Abweichung verwendet werden"

            'Page_Befoerderungsmittel
            Me.Page_Befoerderungsmittel.DescriptionText = "Legen Sie die von der Abweichung verwendeten Beförderungsmittel fest."
            Me.Page_Befoerderungsmittel.Text = "Beförderungsmittel festlegen"
            Me.grp_Befoerderungsmittel.Text = "Im Rahmen der Abweichung verwendete Beförderungsmittel"

            'Page_Anzahl_Max
            Me.Page_Anzahl_Max.DescriptionText = "Legen Sie die Höchstzahl für die Abweichung fest."
            Me.Page_Anzahl_Max.Text = "Höchstzahl angeben"
            Me.grp_Anzahl_Max.Text = "Höchstzahl der von der Abweichung betroffenen Individuen, Eier, Nester, Brutstätten oder Rastplätze"
            Me.grp_Anzahl_Max_Begruendung.Text = "Begründung, falls keine Höchstzahl angegeben werden kann"

            'Page_Anzahl_Real
            Me.Page_Anzahl_Real.DescriptionText = "Legen Sie fest, wie viele tatsächlich von der Abweichung betroffen sind."
            Me.Page_Anzahl_Real.Text = "Tatsächliche Anzahl angeben"
            Me.grp_Anzahl_Real.Text = "Zahl der von der Abweichung tatsächlich betroffenen Individuen, Eier, Nester, Brutstätten oder Rastplätze"
            Me.grp_Anzahl_Real_Begruendung.Text = "Begründung, falls keine Anzahl angegeben werden kann"

            'Page_Checks
            Me.Page_Checks.DescriptionText = "Bestätigen Sie die Notwendigkeit der Abweichung."
            Me.Page_Checks.Text = "Notwendigkeit bestätigen"
            Me.grp_Checks.Text = "Bestätigungen"

            'Page_Bemerkungen
            Me.Page_Bemerkungen.DescriptionText = "Geben Sie weitere Informationen zur Abweichung an."
            Me.Page_Bemerkungen.Text = "Bemerkungen angeben"
            Me.grp_Bemerkungen.Text = "Kommentare und Anmerkungen"
            Me.grp_Bemerkungen_Kontrollen.Text = "Durchgeführte Kontrollen und deren Ergebnisse"

            ' Sets zero padding on each listed layout group and on each item of its Items
            ' collection. Groups not in this array keep their designer padding.
            For Each Group As DevExpress.XtraLayout.LayoutControlGroup In {grp_Lage_Beschreibung, grp_Begruendung_Weiteres,
                                                                           grp_TaetigkeitBegruendung, grp_MethodenWeiteres,
                                                                           grp_Anzahl_Max_Begruendung, grp_Anzahl_Real_Begruendung,
                                                                           grp_Bemerkungen_Kontrollen, grp_Bemerkungen}
                Group.Padding = New DevExpress.XtraLayout.Utils.Padding(0)
                For Each BaseItem As DevExpress.XtraLayout.BaseLayoutItem In Group.Items
                    BaseItem.Padding = New DevExpress.XtraLayout.Utils.Padding(0)
                Next
            Next

        End Sub


#End Region


#Region "Assistent"

#Region "Teilseite Abschluss"

        ''' <summary>
        ''' Sets Cancel as the dialog result before closing, so a caller checking DialogResult can
        ''' tell a cancelled wizard from a finished one.
        ''' </summary>
        Private Sub WizardControl_Cancel(sender As Object, e As System.EventArgs) Handles WizardControl.Cancel
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End Sub


#End Region

#Region "Teilseite Datei"

        ''' <summary>
        ''' Sets OK as the result of a completed run, the counterpart of the Cancel handler.
        ''' </summary>
        Private Sub WizardControl_Finish(sender As Object, e As System.EventArgs) Handles WizardControl.Finish
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        ''' <summary>
        ''' Every ByRef parameter configures the file dialog that txtFileName opens. It is a save
        ''' dialog titled like the form, with a single XML filter (FilterIndex is 1-based) and a
        ''' prompt before overwriting.
        ''' </summary>
        Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean,
                                           ByRef DialogType As Standard.Controls.DevEx.Eingabe.eDialogType,
                                           ByRef Title As String,
                                           ByRef FileFilter As String,
                                           ByRef FilterIndex As Integer,
                                           ByRef sFileName As String,
                                           ByRef OverwritePromt As Boolean) Handles txtFileName.FileDialog

            Cancel = False
            sFileName = txtFileName.Value
            ' An empty or blank field falls back to a default name. For example, a value of "   "
            ' trims to "", so the dialog opens with "Habides.xml".
            If sFileName.Trim = "" Then sFileName = "Habides.xml"
            DialogType = Standard.Controls.DevEx.Eingabe.eDialogType.SaveFileDialog
            Title = "Habides-Plus-Datei exportieren"
            FileFilter = "Habides-Plus-Datei (*.xml)|*.xml"
            FilterIndex = 1
            OverwritePromt = True

        End Sub

        ''' <summary>
        ''' Runs before the wizard moves to the next page. On every page it saves the current state
        ''' to the registry, so settings persist even when the wizard is cancelled later.
        ''' </summary>
        Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext

            ' Only the file page gets the path check. It compares the selected page by reference.
            If WizardControl.SelectedPage Is Page_File Then
                ' Pruefen receives the app, the text control, the required extension ".xml" and
                ' the path last confirmed through the file dialog. A False result sets e.Cancel,
                ' so the wizard stays on the page, and Exit Sub skips the registry save.
                If Not clsAusgabedatei.Pruefen(_App, txtFileName, ".xml", _AusgabedateiBestaetigt) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' Reached on any page other than the file page, or on the file page after the check
            ' has passed.
            SaveToRegistry()

        End Sub

        ''' <summary>
        ''' Records the trimmed path after the file dialog closes. This is the value later handed to
        ''' Pruefen as the confirmed output file.
        ''' </summary>
        Private Sub txtFileName_FileDialogFinished() Handles txtFileName.FileDialogFinished
            _AusgabedateiBestaetigt = txtFileName.Value.Trim()
        End Sub

#End Region

#Region "Teilseite Abschluss"

        ''' <summary>
        ''' Last check before the wizard closes with OK. A blank Filename shows a warning, sets
        ''' e.Cancel so the Finish handler does not run, and skips saving.
        ''' </summary>
        Private Sub WizardControl_BeforeFinish(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeFinish
            If Filename.Trim = "" Then
                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Ausgabedatei angegeben", "Bitte geben Sie eine Ausgabedatei an.",
                                                                   _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                e.Cancel = True
                Exit Sub
            End If

            ' The save happens only when a file name is present.
            SaveToRegistry()

        End Sub

#End Region

#End Region

#Region "Listen-Buttons"

        Private Sub SpeciesHinzufuegen()
            ' Does not add anything itself. It opens _ContextMenu at the mouse position, converted
            ' from screen to form client coordinates, and the species are added through that menu.
            _ContextMenu.ShowPopup(Me, Me.PointToClient(Cursor.Position))
        End Sub

        Private Sub SpeciesLeeren()

            ' Empties the species ID collection and redraws the list box at once, so the screen
            ' matches the now empty collection.
            _IDs_Art.Clear()
            RefreshList(eListType.Species)

        End Sub

        ''' <summary>
        ''' Removes every selected species whose Tag is numeric, by ID, and rebuilds the list once
        ''' at the end. With no selection it returns without redrawing.
        ''' </summary>
        Private Sub SpeciesEntfernen()

            Dim bChanged As Boolean = False

            If lstSpecies.SelectedItems.Count = 0 Then Exit Sub

            For Each Item As Standard.Controls.DevEx.ListItem In lstSpecies.SelectedItems
                ' Items whose Tag is not numeric are skipped and do not count as a change.
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Item.Tag) Then
                    ' The list is rebuilt only after the loop. RefreshList clears lstSpecies and
                    ' would change the SelectedItems collection while it is being enumerated.
                    RemoveListItem(eListType.Species, CInt(Item.Tag), False)
                    bChanged = True
                End If
            Next

            ' If no selected item had a numeric Tag, bChanged stays False and the list box is left
            ' as it is.
            If bChanged Then RefreshList(eListType.Species)

        End Sub

#End Region

#Region "Ereignisse"

        ''' <summary>
        ''' The registry state is loaded before any list is built, so the ID collections are filled
        ''' when RefreshList reads them. Each of the eight categories is then drawn once, and each
        ''' call switches the wait cursor on and off again.
        ''' </summary>
        Private Sub frmAssiExportHabidesPlus_Shown(sender As Object, e As EventArgs) Handles Me.Shown
            LoadFromRegistry()
            RefreshList(eListType.Species)
            RefreshList(eListType.Befoerderungsmittel)
            RefreshList(eListType.Begruendung)
            RefreshList(eListType.Grund)
            RefreshList(eListType.Methoden)
            RefreshList(eListType.Region)
            RefreshList(eListType.Taetigkeit)
            RefreshList(eListType.WeitereTaetigkeit)
        End Sub


#End Region

#Region "Contextmenu hinzufügen"

#Region "Region"

        ''' <summary>
        ''' Lets the user pick one or more regions from the HabidesRegionen dataset in a search
        ''' dialog. Each non-blank selected value is passed to AddListItem with False, and the list
        ''' is rebuilt once afterwards.
        ''' </summary>
        Private Sub RegionHinzufuegen()
            Dim Changed As Boolean = False
            ' The Using block disposes the dialog when the block ends. SelectedValues is therefore
            ' read inside the block, before disposal.
            Using frm As New Standard.Components.Forms.DevEx.frmListSearch("", "")
                _App.NetObjects.Functions.SetStyle_ListSearch(frm, _App)
                With frm
                    ' The same dataset type supplies the sort column, the data table, the index
                    ' column, the visible column and the caption key, so all of them refer to the
                    ' same table's columns.
                    .SortedColumn = _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesRegionen)
                    .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.HabidesRegionen, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
                    .IndexColumn = _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesRegionen)
                    .HeaderTitle = "Regionen auswählen"
                    .Text = "Region hinzufügen"
                    ' The value column serves as the index but stays hidden. The user sees only
                    ' the display column, captioned "Region".
                    .ShowIndexColumn = False
                    ' Visible columns and captions are cleared first, so exactly one column with
                    ' one caption is shown.
                    .VisibleColumns.Clear()
                    .VisibleColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesRegionen))
                    .ColumnCaptions.Clear()
                    .ColumnCaptions.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesRegionen), "Region")
                    ' Multi-select lets one dialog add several regions in a single pass.
                    .MultiSelect = True
                End With

                ' Anything other than OK leaves Changed False, and nothing is added or redrawn.
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    For Each _item As Object In frm.SelectedValues
                        ' Each selected value is converted to String before the blank check and
                        ' the call to AddListItem.
                        Dim Value As String = _item
                        ' Blank values are skipped. For example, three selected rows with one
                        ' blank value give two AddListItem calls and one refresh.
                        If Value.Trim <> "" Then
                            AddListItem(eListType.Region, Value, False)
                            Changed = True
                        End If
                    Next
                End If
            End Using

            ' A single refresh after the loop replaces a rebuild per added value, and no rebuild
            ' happens when nothing was added.
            If Changed Then
                RefreshList(eListType.Region)
            End If

        End Sub

#End Region

#Region "Grund"

        ''' <summary>
        ''' Same flow as RegionHinzufuegen, but with the HabidesGrundAusnahmeregelung dataset, a
        ''' column captioned "Grund", and the Grund list as the target.
        ''' </summary>
        Private Sub GrundHinzufuegen()
            Dim Changed As Boolean = False
            Using frm As New Standard.Components.Forms.DevEx.frmListSearch("", "")
                _App.NetObjects.Functions.SetStyle_ListSearch(frm, _App)
                With frm
                    .SortedColumn = _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesGrundAusnahmeregelung)
                    .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.HabidesGrundAusnahmeregelung, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
                    .IndexColumn = _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesGrundAusnahmeregelung)
                    .HeaderTitle = "Gründe auswählen"
                    .Text = "Grund hinzufügen"
                    .ShowIndexColumn = False
                    .VisibleColumns.Clear()
                    .VisibleColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesGrundAusnahmeregelung))
                    .ColumnCaptions.Clear()
                    .ColumnCaptions.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesGrundAusnahmeregelung), "Grund")
                    .MultiSelect = True
                End With

                ' Only an OK result adds values. Blank ones are skipped, and the Grund list is
                ' rebuilt once if anything was added.
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    For Each _item As Object In frm.SelectedValues
                        Dim Value As String = _item
                        If Value.Trim <> "" Then
                            AddListItem(eListType.Grund, Value, False)
                            Changed = True
                        End If
                    Next
                End If
            End Using

            If Changed Then
                RefreshList(eListType.Grund)
            End If

        End Sub

#End Region


#Region "Begründung"


        ''' <summary>
        ''' Same flow as RegionHinzufuegen, but with the HabidesRechtsgrundlage dataset, a column
        ''' captioned "Rechtliche Begründung", and the Begruendung list as the target.
        ''' </summary>
        Private Sub BegruendungHinzufuegen()
            Dim Changed As Boolean = False
            Using frm As New Standard.Components.Forms.DevEx.frmListSearch("", "")
                _App.NetObjects.Functions.SetStyle_ListSearch(frm, _App)
                With frm
                    .SortedColumn = _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesRechtsgrundlage)
                    .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.HabidesRechtsgrundlage, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
                    .IndexColumn = _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesRechtsgrundlage)
                    .HeaderTitle = "Rechtliche Begründungen auswählen"
                    .Text = "Rechtliche Begründung hinzufügen"
                    .ShowIndexColumn = False
                    .VisibleColumns.Clear()
                    .VisibleColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesRechtsgrundlage))
                    .ColumnCaptions.Clear()
                    .ColumnCaptions.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesRechtsgrundlage), "Rechtliche Begründung")
                    .MultiSelect = True
                End With

                ' Only an OK result adds values. Blank ones are skipped, and the Begruendung list
                ' is rebuilt once if anything was added.
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    For Each _item As Object In frm.SelectedValues
                        Dim Value As String = _item
                        If Value.Trim <> "" Then
                            AddListItem(eListType.Begruendung, Value, False)
                            Changed = True
                        End If
                    Next
                End If
            End Using

            If Changed Then
                RefreshList(eListType.Begruendung)
            End If

        End Sub


#End Region

#End Region

    End Class
End Namespace
