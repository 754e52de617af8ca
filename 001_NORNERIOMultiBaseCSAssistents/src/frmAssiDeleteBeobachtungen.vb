' A single-page wizard dialog where the user chooses whether observations from the active filter
' or the selected entries go to the recycle bin. Finish closes it with OK and Cancel with Cancel.
' After closing, the caller reads the choice through DataSourceModus.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class frmAssiDeleteBeobachtungen
    Private Const cRegistryName As String = "Assistents.frmAssiDeleteBeobachtungen"
    Private _App As clsApplication = Nothing

    Public ReadOnly Property DataSourceModus As clsEnums.eDataSourceMode
        Get
            ' Any state other than optFilter checked yields SelectedEntrys.
            If Me.optFilter.Checked = True Then
                Return clsEnums.eDataSourceMode.ActiveFilter
            Else
                Return clsEnums.eDataSourceMode.SelectedEntrys
            End If
        End Get
    End Property
    Public Sub New(Application As clsApplication)

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        _App = Application
        WizardControl.CancelButton.Text = "&Abbrechen"
        WizardControl.FinishButton.Text = "&Fertigstellen"
        ' There is only one page, so Back and Next are hidden and Finish is enabled from the
        ' start.
        Page_Main.NextVisible = False
        Page_Main.BackVisible = False
        Page_Main.FinishEnabled = True
        With Page_Main
            .Description = "Wählen Sie aus, welche Beobachtungen in den Papierkorb" & vbNewLine & "verschoben werden sollen."
            .Title = "Beobachtungen in Papierkorb verschieben"
        End With

    End Sub

    Private Sub WizardControlPage1_CancelClick(sender As Object, e As EventArgs) Handles Page_Main.CancelClick

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub WizardControlPage1_FinishClick(sender As Object, e As EventArgs) Handles Page_Main.FinishClick

        ' DialogResult is set before Close so the code that showed the dialog receives OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub frmAssiDeleteBeobachtungen_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' The label reserves 97 logical units beside the picture, or 30 without one. Its height
        ' stays 35 units, all scaled to the screen through LogicalToDeviceUnits.
        If PictureBox.Image Is Nothing Then
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(97), LogicalToDeviceUnits(35))
        End If

    End Sub

End Class
