' Handles the reason-list buttons on the export wizard and fills each list only when its page is
' first shown. The Shown handler loads the data and sets each list's Tag to False. The page-change
' handler treats that Tag as a "loaded" flag: it calls RefreshList once per list, then sets the
' flag to True. Removing or clearing reasons changes the derogation data and then redraws the
' reason list.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class frmAssiHabidesExport
    Inherits Form

    ''' <summary>
    ''' These values tell RemoveListItem and RefreshList which list to act on.
    ''' </summary>
    Public Enum eListType
        Species = 1
        BioRegion = 2
        Region = 3
        Activities = 4
        Methods = 5
        Reasons = 6
    End Enum

#Region "Buttons/ Dialogs"

    Private Sub cmdRemoveReasons_Click(sender As System.Object, e As System.EventArgs) Handles cmdRemoveReasons.Click
        Dim bChanged As Boolean = False

        Try
            If lstReasons.SelectedItems.Count = 0 Then
                Exit Sub
            End If

            Dim Items As KryptonListItem
            ' Only items whose Tag is numeric are removed, by that Tag. bChanged makes the list
            ' redraw once after the loop, and only if at least one item was removed.
            For Each Items In lstReasons.SelectedItems
                If IsNumeric(Items.Tag) Then
                    RemoveListItem(eListType.Reasons, Items.Tag, False)
                    bChanged = True
                End If
            Next
            If bChanged Then
                RefreshList(eListType.Reasons)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdClearReasons_Click(sender As Object, e As EventArgs) Handles cmdClearReasons.Click
        Try
            ' Clearing empties every reason in the underlying data, and the refresh then shows an
            ' empty list.
            _HabidesDerogation.Reasons.Clear()
            RefreshList(eListType.Reasons)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmAssiHabidesExport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        RefreshData()
        ' These flags are reset after RefreshData, so the first visit to each page loads its list.
        ' The page-change handler compares Tag with False, so every Tag must hold a Boolean before
        ' the page changes.
        lstActivities.Tag = False
        lstBioReg.Tag = False
        lstMethods.Tag = False
        lstReasons.Tag = False
        lstRegions.Tag = False
        lstSpecies.Tag = False
    End Sub

    Private Sub StepWizardControl_SelectedPageChanged(sender As Object, e As EventArgs) Handles StepWizardControl.SelectedPageChanged
        Select Case StepWizardControl.SelectedPage.Name
            Case PageActivities.Name
                If lstActivities.Tag = False Then
                    RefreshList(eListType.Activities)
                    lstActivities.Tag = True
                End If
            Case PageMethods.Name
                If lstMethods.Tag = False Then
                    RefreshList(eListType.Methods)
                    lstMethods.Tag = True
                End If
            Case PageReasons.Name
                If lstReasons.Tag = False Then
                    RefreshList(eListType.Reasons)
                    lstReasons.Tag = True
                End If
            ' The Regions page holds two lists, and each list has its own loaded flag.
            Case PageRegions.Name
                If lstRegions.Tag = False Then
                    RefreshList(eListType.Region)
                    lstRegions.Tag = True
                End If
                If lstBioReg.Tag = False Then
                    RefreshList(eListType.BioRegion)
                    lstBioReg.Tag = True
                End If
            Case PageSpecies.Name
                If lstSpecies.Tag = False Then
                    RefreshList(eListType.Species)
                    lstSpecies.Tag = True
                End If
        End Select
    End Sub

#End Region

End Class
