' Runs the import wizard form's events. When the form is first shown, it sizes the description
' label, refreshes the design, opens the wizard page that matches _ImportModus, stops any running
' waiting indicator and relabels the wizard buttons. Button handlers tick or clear two groups of
' check boxes through shared setters. Help requests from the wizard and from the title bar both go
' to one handler, which picks a help context from the same mode.
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class frmAssiImportMBCS
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Attributes"

#End Region

#Region "Public submethods"


#End Region

#Region "Formevents and Formmethods"

    Private Sub frmAssiImportMBCS_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        ' Leaves 30 logical units of margin and a fixed height of 35, both scaled for DPI; at 200
        ' % a 600-pixel panel gives a 540 by 70 label.
        Me.lblDescription.Size = New System.Drawing.Size(Me.GradientPanel.Width - Me.LogicalToDeviceUnits(30), Me.LogicalToDeviceUnits(35))

        RefreshDesign()

        ' DataBase and Dataset both start on the database properties page, Online on the storage
        ' page and Files on the master data page; any other value leaves the current page
        ' selected.
        Select Case _ImportModus
            Case eMBCEImportModus.DataBase
                Me.WizardControl.SelectedPage = Me.Page_ImportDataBaseProperties
            Case eMBCEImportModus.Dataset
                Me.WizardControl.SelectedPage = Me.Page_ImportDataBaseProperties
            Case eMBCEImportModus.Online
                Me.WizardControl.SelectedPage = Me.Page_MBCS_Storage
            Case eMBCEImportModus.Files
                Me.WizardControl.SelectedPage = Me.Page_MasterData
        End Select

        ' Any running indicator is stopped only after the page switch, so it stays up during
        ' RefreshDesign and the page change.
        Me.CloseWaitBar()

        ' Captions are set at run time, and the help button is forced visible and enabled in every
        ' mode.
        With Me.WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Fertigstellen"

            .HelpButton.Text = "&Hilfe"
            .HelpButton.Visible = True
            .HelpButton.Enabled = True

            .Refresh()
        End With

    End Sub

    Private Sub cmdCheckAllStammdaten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckAllStammdaten.Click
        SetCheckStatus_Used(True)

    End Sub

    Private Sub cmdUncheckAllStammdaten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUncheckAllStammdaten.Click
        SetCheckStatus_Used(False)

    End Sub

    ''' <summary>
    ''' The seven boxes are listed by hand, so a new master-data box must also be added here.
    ''' </summary>
    Private Sub SetCheckStatus_Used(ByVal bCheckStatus As Boolean)
        Me.chkAllAtlas.Checked = bCheckStatus
        Me.chkAllBeobachter.Checked = bCheckStatus
        Me.chkAllHerkunft.Checked = bCheckStatus
        Me.chkAllLiteratur.Checked = bCheckStatus
        Me.chkAllOrte.Checked = bCheckStatus
        Me.chkAllRegionen.Checked = bCheckStatus
        Me.chkAllSammlung.Checked = bCheckStatus

    End Sub

    ''' <summary>
    ''' Also sets the new and delete boxes for details and location details, so checking all changes
    ''' selects additions and deletions too.
    ''' </summary>
    Private Sub SetCheckStatus_Changed(ByVal bCheckStatus As Boolean)
        Me.chkChangedAtlas.Checked = bCheckStatus
        Me.chkChangedAufnahmen.Checked = bCheckStatus
        Me.chkChangedBeobachter.Checked = bCheckStatus
        Me.chkChangedBeobachtungen.Checked = bCheckStatus
        Me.chkChangedDetails.Checked = bCheckStatus
        Me.chkNewDetails.Checked = bCheckStatus
        Me.chkDeleteDetails.Checked = bCheckStatus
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

    Private Sub chkCheckAllChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckAllChanges.Click
        SetCheckStatus_Changed(True)
    End Sub

    Private Sub chkUnCheckAllChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUnCheckAllChanges.Click
        SetCheckStatus_Changed(False)
    End Sub

    ''' <summary>
    ''' Does nothing without an application object; only Online has its own help context, and every
    ''' other mode, Files included, uses the universal import help.
    ''' </summary>
    Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Help
        If _App Is Nothing Then Exit Sub
        Select Case _ImportModus
            Case eMBCEImportModus.DataBase
                _App.System.ShowHelp(clsEnums.eHelpContext.Import_Universal, "")
            Case eMBCEImportModus.Dataset
                _App.System.ShowHelp(clsEnums.eHelpContext.Import_Universal, "")
            Case eMBCEImportModus.Online
                _App.System.ShowHelp(clsEnums.eHelpContext.Import_MultiBaseCS_Online_Speicher, "")
            Case Else
                _App.System.ShowHelp(clsEnums.eHelpContext.Import_Universal, "")
        End Select
    End Sub

    ''' <summary>
    ''' The wizard handler ignores its arguments, so Nothing is harmless; setting Cancel stops
    ''' Windows Forms from entering its question-mark help mode.
    ''' </summary>
    Private Sub frmAssiImportMBCS_HelpButtonClicked(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        WizardControl_Help(Nothing, Nothing)
        e.Cancel = True
    End Sub

    Private Sub ShowWaitBar(sText As String)
        Try
            ' The selector is the constant 2, so the centred ring indicator is the branch that
            ' runs; an exception while starting it is caught and ignored.
            Select Case 2
                Case 1
                    transition2.RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.TopCenter
                    transitionManager.StartWaitingIndicator(Me.WizardControl, New DevExpress.Utils.Animation.LineWaitingIndicatorProperties With {.ContentAlignment = ContentAlignment.TopCenter, .Caption = sText, .Description = ""})
                Case 2
                    transition2.RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.MiddleCenter
                    transitionManager.StartWaitingIndicator(Me.WizardControl, New DevExpress.Utils.Animation.RingWaitingIndicatorProperties With {.ContentAlignment = ContentAlignment.MiddleCenter, .Caption = sText, .Description = ""})
                Case 3
                    transition2.RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.MiddleCenter
                    transitionManager.StartWaitingIndicator(Me.WizardControl, New DevExpress.Utils.Animation.WaitingIndicatorProperties With {.Caption = sText, .Description = ""})
                Case Else
                    transition2.RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.MiddleCenter

                    transitionManager.StartWaitingIndicator(Me.WizardControl, New DevExpress.Utils.Animation.WaitingIndicatorProperties With {.Caption = sText, .Description = ""})
            End Select

        Catch ex As Exception
        End Try
    End Sub


    Private Sub CloseWaitBar()
        If Not transitionManager Is Nothing Then
            transitionManager.StopWaitingIndicator()
        End If
    End Sub


#End Region

#Region "Enums"

    ''' <summary>
    ''' Numbering starts at 1, so an unset value of 0 matches no mode and Shown leaves the wizard's
    ''' page unchanged.
    ''' </summary>
    Public Enum eMBCEImportModus
        Dataset = 1
        Online = 2
        DataBase = 3
        Files = 4

    End Enum

#End Region

End Class
