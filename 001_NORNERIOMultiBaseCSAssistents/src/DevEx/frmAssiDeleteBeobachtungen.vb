' A wizard dialog that lets the user choose whether the observations to move to the recycle bin
' come from the selected entries or from the active filter. The constructor hides the back button,
' allows finishing and sets the page texts. Finish closes with OK and Cancel closes with Cancel,
' so a caller can check DialogResult before reading DataSourceModus.
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
    Public Class frmAssiDeleteBeobachtungen

        Private Const cRegistryName As String = "Assistents.frmAssiDeleteBeobachtungen"
        Private _App As clsApplication = Nothing

        ''' <summary>
        ''' Gibt an, ob die ausgewählten Beobachtungen oder die Beobachtungen des
        ''' aktuellen Filters in den Papierkorb verschoben werden.
        ''' </summary>
        ''' <returns>Welche der Quellen angewählt ist.</returns>
        Public ReadOnly Property DataSourceModus() As clsEnums.eDataSourceMode
            Get
                ' Only index 1 maps to ActiveFilter; every other index, including 0 or -1 when
                ' nothing is selected, yields SelectedEntrys.
                If rgQuelle.SelectedIndex = 1 Then
                    Return clsEnums.eDataSourceMode.ActiveFilter
                Else
                    Return clsEnums.eDataSourceMode.SelectedEntrys
                End If
            End Get
        End Property

        ''' <summary>
        ''' Standard-Konstruktor
        ''' </summary>
        ''' <param name="Application">Die verwendete Applicationinstanz.</param>
        Public Sub New(ByVal Application As clsApplication)
            MyBase.New()

            '------------- This call is required stuff
            InitializeComponent()

            _App = Application

            ' With back hidden and finishing allowed, the user can confirm directly on this page.
            WizardControl.ZurueckSichtbar = False
            WizardControl.FertigErlaubt = True

            With Page_Main
                .DescriptionText = "Wählen Sie aus, welche Beobachtungen in den Papierkorb verschoben werden sollen."
                .Text = "Beobachtungen in Papierkorb verschieben"
            End With

        End Sub

        Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Cancel
            ' The result is set before Close so that ShowDialog returns Cancel to the caller.
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End Sub

        Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Finish
            ' The OK result tells the caller to act on the chosen DataSourceModus.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

    End Class

End Namespace
