' Code for an import wizard form that fills two lists of FFH species and LRT types used as import
' filters, wires checkbox and header-button events to refresh, check or uncheck groups of options,
' and shows a waiting indicator over the wizard. The add routines open a search dialog, turn each
' selection into a list entry whose Tag is a "key=id" string, and skip any whose tag is already
' listed. On Shown, the import mode chooses the first wizard page and the same mode picks the help
' topic. The header buttons are found by their Tag strings, and those same strings drive the click
' handlers, so both sides must match.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.Utils.Animation
Imports DevExpress.Utils
Imports NORNERIO.Standard.RessourcenFiles

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls

Namespace DevEx
Partial Public Class frmAssiImportMBCS
    Inherits Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Values start at 1, so an unset field of this type holds 0, which matches no member: the
    ''' Shown handler then opens no page, and the help handler falls to its Else branch.
    ''' </summary>
    Public Enum eMBCEImportModus
        Dataset = 1
        Online = 2
        DataBase = 3
        Files = 4
    End Enum

#Region "Privates"

    ''' <summary>
    ''' Adds the FFH species picked in the shared species search dialog, skipping any species
    ''' already listed.
    ''' </summary>
    Private Sub FFHArtHinzufuegen()
        Dim aArt As clsArt
        Dim LVItem_Art As ListViewItem


        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' The search form is created once and kept in the application object store, so later calls
        ' reuse the same instance along with whatever properties were last set on it.
        If _App.Objects.Exists(clsApplication_Objects.eObjects.SearchArt) = False Then
            _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchArt, New Multibasecs.UserControls.DevEx.frmSearchArt(_App))
        End If

        Dim frmArt As Multibasecs.UserControls.DevEx.frmSearchArt = CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.SearchArt), Multibasecs.UserControls.DevEx.frmSearchArt)
        With frmArt
            .UseFilterArtentyp = False
            .OnlyFHH = True
            .MultiSelect = True
            .RefreshForm()
            If .ShowDialog(_App.System.MainWindow) = System.Windows.Forms.DialogResult.OK Then
                Me.lstFFHArten.Sorted = True
                Me.lstFFHArten.DisplayMember = "Text"
                Me.lstFFHArten.ValueMember = "Tag"
                ' Each entry's Tag is "ID_Art=" plus the id. If species 5 is already listed and
                ' the user picks 5 and 7, only 7 is added, because the tag "ID_Art=5" is found and
                ' skipped.
                For Each intID As Integer In frmArt.Selected_ID_Arts
                    aArt = New clsArt(_App, intID)
                    LVItem_Art = New ListViewItem(aArt.DisplayText)
                    LVItem_Art.Tag = "ID_Art=" & aArt.ID_Art
                    If Standard.Components.clsGlobalFunctions.IsTagStringInListViewItems(Me.lstFFHArten, CStr(LVItem_Art.Tag)) = False Then Me.lstFFHArten.Items.Add(LVItem_Art)
                Next
                Me.lstFFHArten.Sorted = True
                Me.lstFFHArten.DisplayMember = "Text"
                Me.lstFFHArten.ValueMember = "Tag"
            End If
            .OnlyFHH = False
        End With

        ' Restores the cursor whether or not the dialog was confirmed. DoEvents lets the cursor
        ' change show at once.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Adds LRT types picked from a new list search dialog, which is built on the FFHLRT combo
    ''' dataset and disposed after use.
    ''' </summary>
    Private Sub FFHLRTHinzufuegen()
        Using insFrmSearch As New Standard.Components.Forms.DevEx.frmListSearch("", "")


            Dim VisibleColumns As New List(Of String)
            Dim LVItem_LRT As ListViewItem

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            ' Only the dataset's display column is shown, and the ID_LRT index column is hidden.
            ' The selected rows are still read by column name below.
            VisibleColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT))
            _App.NetObjects.Functions.SetStyle_ListSearch(insFrmSearch, _App)
            With insFrmSearch
                .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
                .IndexColumn = "ID_LRT"
                .Text = "LRT-Typen auswählen"
                .HeaderTitle = "Verfügbare LRT-Typen"
                .ShowIndexColumn = False
                .VisibleColumns = VisibleColumns
                .MultiSelect = True
            End With

            ' The wait cursor is cleared before the modal dialog opens, so the user does not see a
            ' busy cursor while choosing.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            If insFrmSearch.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Dim iRow As Integer
                For iRow = 0 To insFrmSearch.SelectedValues.Count - 1
                    ' Rows whose ID_LRT is not numeric are skipped. A valid row becomes an entry
                    ' tagged, for example, "ID_LRT=12", and is added only if that tag is not
                    ' already in the list.
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(insFrmSearch.SelectedValue(iRow, "ID_LRT")) Then
                        LVItem_LRT = New ListViewItem(insFrmSearch.SelectedValue(iRow, "Bezeichnung").ToString)
                        LVItem_LRT.Tag = "ID_LRT=" & CInt(insFrmSearch.SelectedValue(iRow, "ID_LRT"))
                        If Standard.Components.clsGlobalFunctions.IsTagStringInListViewItems(Me.lstFFHLRT, CStr(LVItem_LRT.Tag)) = False Then lstFFHLRT.Items.Add(LVItem_LRT)
                    End If
                Next
            End If

            ' Sorting and the display and value members are set even when the dialog was
            ' cancelled.
            lstFFHLRT.Sorted = True
            lstFFHLRT.DisplayMember = "Text"
            lstFFHLRT.ValueMember = "Tag"
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()

        End Using
    End Sub
    Private Sub FFHArtenLeeren()
        lstFFHArten.Items.Clear()
    End Sub
    Private Sub FFHLRTLeeren()
        lstFFHLRT.Items.Clear()
    End Sub
    ''' <summary>
    ''' Removes every selected species entry; does nothing when the selection is empty.
    ''' </summary>
    Private Sub FFHArtEntfernen()
        If lstFFHArten.SelectedItems.Count = 0 Then Exit Sub
        ' Walks the selected indices from last to first. With indices 1 and 3 selected, removing 1
        ' first would shift item 3 down to 2, so the stored index 3 would then hit the wrong entry
        ' or run past the end.
        For iRow As Integer = lstFFHArten.SelectedIndices.Count - 1 To 0 Step -1
            lstFFHArten.Items.RemoveAt(lstFFHArten.SelectedIndices(iRow))
        Next

    End Sub
    ''' <summary>
    ''' Same backwards removal as for species, applied to the LRT list.
    ''' </summary>
    Private Sub FFHLRTEntfernen()
        If lstFFHLRT.SelectedItems.Count = 0 Then Exit Sub
        For iRow As Integer = lstFFHLRT.SelectedIndices.Count - 1 To 0 Step -1
            lstFFHLRT.Items.RemoveAt(lstFFHLRT.SelectedIndices(iRow))
        Next

    End Sub
#End Region

#Region "Ereignisse"

    ''' <summary>
    ''' Any change to these options can alter which other controls are usable, so each one
    ''' recomputes the enabled states.
    ''' </summary>
    Private Sub chkImportFFHData_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportFFHData.CheckedChanged,
                                                                                          chkChangedBeobachtungen.CheckedChanged,
                                                                                          chkChangedOrte.CheckedChanged,
                                                                                          chkChangedDetails.CheckedChanged,
                                                                                          chkChangedOrtsdetails.CheckedChanged,
                                                                                          chkFFHZeitraum.CheckedChanged
        RefreshEnabled()
    End Sub

    Private Sub chkFFHArten_CheckedChanged(sender As Object, e As EventArgs) Handles chkFFHArten.CheckedChanged, chkFFHLRT.CheckedChanged
        RefreshEnabled()
    End Sub

    Private Sub cmdFilterReset_Click(sender As Object, e As EventArgs) Handles cmdFilterReset.Click
        CheckFilters()
    End Sub

    ''' <summary>
    ''' DataBase and Dataset both open the database properties page, Online opens the storage page,
    ''' and Files opens the master data page. Any waiting indicator still running is stopped once
    ''' the page is shown.
    ''' </summary>
    Private Sub frmAssiImportMBCS_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        RefreshDesign()

        Select Case _ImportModus
            Case eMBCEImportModus.DataBase
                Me.WizardControl.SeiteZeigen(Me.Page_ImportDataBaseProperties)
            Case eMBCEImportModus.Dataset
                Me.WizardControl.SeiteZeigen(Me.Page_ImportDataBaseProperties)
            Case eMBCEImportModus.Online
                Me.WizardControl.SeiteZeigen(Me.Page_MBCS_Storage)
            Case eMBCEImportModus.Files
                Me.WizardControl.SeiteZeigen(Me.Page_MasterData)
        End Select
        CloseWaitBar()
    End Sub

    ''' <summary>
    ''' Header buttons are told apart only by their string Tag. A button that is not a
    ''' GroupBoxButton, or whose tag matches neither case, is ignored.
    ''' </summary>
    Private Sub grpMasterData_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpMasterData.CustomButtonClick
        Dim button As GroupBoxButton = TryCast(e.Button, GroupBoxButton)
        If button Is Nothing Then
            Return
        End If
        Select Case TryCast(button.Tag, String)
            Case "CheckAllStammdaten"
                SetCheckStatus_Used(True)
            Case "UncheckAllStammdaten"
                SetCheckStatus_Used(False)
        End Select
    End Sub
    ''' <summary>
    ''' Sets every "all" master-data option to the same state.
    ''' </summary>
    Private Sub SetCheckStatus_Used(bCheckStatus As Boolean)
        Me.chkAllAtlas.Checked = bCheckStatus
        Me.chkAllBeobachter.Checked = bCheckStatus
        Me.chkAllHerkunft.Checked = bCheckStatus
        Me.chkAllLiteratur.Checked = bCheckStatus
        Me.chkAllOrte.Checked = bCheckStatus
        Me.chkAllRegionen.Checked = bCheckStatus
        Me.chkAllSammlung.Checked = bCheckStatus
    End Sub

    ''' <summary>
    ''' Sets every change, new and delete option to the same state. Setting some of these fires the
    ''' CheckedChanged handler above, so RefreshEnabled may run several times during one call.
    ''' </summary>
    Private Sub SetCheckStatus_Changed(bCheckStatus As Boolean)

        Me.chkChangedAtlas.Checked = bCheckStatus
        Me.chkChangedAufnahmen.Checked = bCheckStatus
        Me.chkChangedBeobachter.Checked = bCheckStatus
        Me.chkChangedBeobachtungen.Checked = bCheckStatus
        Me.chkChangedDetails.Checked = bCheckStatus
        Me.chkNewDetails.Checked = bCheckStatus
        Me.chkDeleteDetails.Checked = bCheckStatus
        Me.chkChangedGUIDHerkunft.Checked = bCheckStatus
        Me.chkChangedHerkunft.Checked = bCheckStatus
        Me.chkChangedLiteratur.Checked = bCheckStatus
        Me.chkChangedOrte.Checked = bCheckStatus
        Me.chkChangedOrtsdetails.Checked = bCheckStatus
        Me.chkNewOrtsdetails.Checked = bCheckStatus
        Me.chkDeleteOrtsdetails.Checked = bCheckStatus
        Me.chkChangedRegionen.Checked = bCheckStatus
        Me.chkChangedSammlung.Checked = bCheckStatus
        Me.chkChangedFFHBewertung.Checked = bCheckStatus

    End Sub
    Private Sub grpAenderungen_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpAenderungen.CustomButtonClick
        Dim button As GroupBoxButton = TryCast(e.Button, GroupBoxButton)
        If button Is Nothing Then
            Return
        End If
        Select Case TryCast(button.Tag, String)
            Case "CheckAllChanges"
                SetCheckStatus_Changed(True)
            Case "UncheckAllChanges"
                SetCheckStatus_Changed(False)
        End Select
    End Sub

    ''' <summary>
    ''' Only Online mode gets its own help topic; all other modes, including unlisted values, show
    ''' the Exportfunktionen topic.
    ''' </summary>
    Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
        If _App Is Nothing Then Exit Sub
        Select Case _ImportModus
            Case eMBCEImportModus.DataBase
                _App.System.ShowHelp(Multibasecs.BaseClasses.clsEnums.eHelpContext.Exportfunktionen, "")
            Case eMBCEImportModus.Dataset
                _App.System.ShowHelp(Multibasecs.BaseClasses.clsEnums.eHelpContext.Exportfunktionen, "")
            Case eMBCEImportModus.Online
                _App.System.ShowHelp(Multibasecs.BaseClasses.clsEnums.eHelpContext.Import_MultiBaseCS_Datenbank, "")
            Case Else
                _App.System.ShowHelp(Multibasecs.BaseClasses.clsEnums.eHelpContext.Exportfunktionen, "")
        End Select

    End Sub

#End Region

#Region "Waitbar"

    ''' <summary>
    ''' The Select tests the constant Ring, so only the Ring branch runs: a centred ring indicator
    ''' with the given caption is shown over the wizard. Any exception raised while starting it is
    ''' caught and discarded, and the caller carries on without an indicator.
    ''' </summary>
    Private Sub ShowWaitBar(sText As String)
        Try
            Select Case DevExpress.Utils.Animation.WaitingAnimatorType.Ring


                Case DevExpress.Utils.Animation.WaitingAnimatorType.Line
                    transition2.RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.TopCenter
                    transitionManager.StartWaitingIndicator(Me.WizardControl, New LineWaitingIndicatorProperties With {.ContentAlignment = ContentAlignment.TopCenter, .Caption = sText, .Description = ""})

                Case DevExpress.Utils.Animation.WaitingAnimatorType.Ring
                    transition2.RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.MiddleCenter
                    transitionManager.StartWaitingIndicator(Me.WizardControl, New RingWaitingIndicatorProperties With {.ContentAlignment = ContentAlignment.MiddleCenter, .Caption = sText, .Description = ""})

                Case DevExpress.Utils.Animation.WaitingAnimatorType.Bar

                    transition2.RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.MiddleCenter
                    transitionManager.StartWaitingIndicator(Me.WizardControl, New WaitingIndicatorProperties With {.Caption = sText, .Description = ""})

                Case Else
                    transition2.RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.MiddleCenter
                    transitionManager.StartWaitingIndicator(Me.WizardControl, New WaitingIndicatorProperties With {.Caption = sText, .Description = ""})

            End Select

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Stops the waiting indicator when the transition manager exists; otherwise it does nothing.
    ''' </summary>
    Private Sub CloseWaitBar()
        If transitionManager IsNot Nothing Then
            transitionManager.StopWaitingIndicator()
        End If
    End Sub
#End Region

#Region "Knöpfe belegen"

    ''' <summary>
    ''' Returns the first header button in the group whose Tag equals the given string, or Nothing
    ''' when the group is missing or no button matches.
    ''' </summary>
    Private Function Kopfknopf(Gruppe As DevExpress.XtraLayout.LayoutControlGroup, Kennung As String) As ButtonsPanelControl.GroupBoxButton
        If Gruppe Is Nothing Then Return Nothing
        For Each button As IBaseButton In Gruppe.CustomHeaderButtons
            Dim mb As GroupBoxButton = TryCast(button, GroupBoxButton)
            If mb IsNot Nothing AndAlso TryCast(mb.Tag, String) = Kennung Then
                Return mb
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' A missing group or button is skipped silently, so a mistyped tag leaves that button without
    ''' an image and raises no error.
    ''' </summary>
    Private Sub SymbolSetzen(Gruppe As DevExpress.XtraLayout.LayoutControlGroup, Kennung As String, Symbol As eIcons16)
        Dim Knopf As GroupBoxButton = Kopfknopf(Gruppe, Kennung)
        If Knopf Is Nothing Then Exit Sub
        Knopf.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Symbol)

    End Sub
    ''' <summary>
    ''' Assigns the 16-pixel images to the group header buttons. The check and uncheck tags here are
    ''' the same strings the grpMasterData and grpAenderungen click handlers switch on, so renaming
    ''' one means renaming the other.
    ''' </summary>
    Private Sub KopfschaltflaechenBelegen()
        SymbolSetzen(Me.grpMasterData, "CheckAllStammdaten", eIcons16.CheckBoxChecked)
        SymbolSetzen(Me.grpMasterData, "UncheckAllStammdaten", eIcons16.Checkbox_unchecked)
        SymbolSetzen(Me.grpAenderungen, "CheckAllChanges", eIcons16.CheckBoxChecked)
        SymbolSetzen(Me.grpAenderungen, "UncheckAllChanges", eIcons16.Checkbox_unchecked)
        SymbolSetzen(Me.grpFFHArten, "AddFFHArt", eIcons16.Table_InsertColumnRight)
        SymbolSetzen(Me.grpFFHArten, "RemoveFFHArt", eIcons16.Table_DeleteColumn)
        SymbolSetzen(Me.grpFFHArten, "ClearFFHArten", eIcons16.Clear)
        SymbolSetzen(Me.grpFFHLRT, "AddFFHLRT", eIcons16.Table_InsertColumnRight)
        SymbolSetzen(Me.grpFFHLRT, "RemoveFFHLRT", eIcons16.Table_DeleteColumn)
        SymbolSetzen(Me.grpFFHLRT, "ClearFFHLRT", eIcons16.Clear)

    End Sub

#End Region

End Class
End Namespace
