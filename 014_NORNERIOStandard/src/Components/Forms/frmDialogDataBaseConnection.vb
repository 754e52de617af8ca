' Wraps a database connection control in a wizard-style dialog, and every public property here
' simply passes through to that control. Finish closes the dialog with OK only after the control's
' connection check succeeds. Cancel closes it with Cancel. When a help file path exists, the
' constructor wires a HelpProvider topic and enables the wizard's help button, which raises F1 to
' open that topic. When the dialog is shown, the inner panel is sized relative to the wizard.
Imports System.IO
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports Microsoft.VisualBasic.CompilerServices
Imports Microsoft.VisualBasic.PowerPacks

Namespace Components.Forms
Public Class frmDialogDataBaseConnection

    Public Property Values() As DataBaseConnectionProperties
        Get
            Return dlgDataBaseConnection.Values
        End Get
        Set(ByVal Value As DataBaseConnectionProperties)
            dlgDataBaseConnection.Values = Value
        End Set
    End Property
    Public Property AllowSDFDatabase() As Boolean
        Get
            Return dlgDataBaseConnection.AllowSDFDatabase
        End Get
        Set(ByVal Value As Boolean)
            dlgDataBaseConnection.AllowSDFDatabase = Value
        End Set
    End Property
    Public Property SDFInitTableName() As String
        Get
            Return dlgDataBaseConnection.SDFInitTableName
        End Get
        Set(ByVal Value As String)
            ' The value is stored trimmed, so surrounding spaces never reach the control, and it
            ' must not be Nothing.
            dlgDataBaseConnection.SDFInitTableName = Value.Trim()
        End Set
    End Property

    Private Sub WizardControl_CancelButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub WizardControl_FinishButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.FinishButtonClick
        ' On failure the dialog stays open and shows a warning, so the user can correct the
        ' settings without losing them.
        If dlgDataBaseConnection.CheckConnection(False) Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MsgBox("Es konnte keine Verbindung zur angegebenen Datenbank hergestellt werden.", (MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation), "Datenbankverbindung")
        End If
    End Sub

    Public Sub New(Optional ByVal AppHelpPath As String = "", Optional ByVal HelpTopicId As String = "")

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If File.Exists(AppHelpPath) Then
            With Me.HelpProvider
                .HelpNamespace = AppHelpPath
                ' TopicId navigation makes the keyword set on the next line be read as a topic id
                ' within the help file.
                .SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
            Me.WizardControl.HelpButtonEnabled = True
        Else
            ' File.Exists returns False for an empty path, so the default arguments leave help
            ' disabled.
            Me.WizardControl.HelpButtonEnabled = False
        End If

    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub


    Private Sub WizardControl_HelpButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.HelpButtonClick
        ' Simulating F1 lets the HelpProvider open the topic configured in the constructor.
        SendKeys.Send("{F1}")
    End Sub

    Private Sub frmDialogDataBaseConnection_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The panel is kept 187 pixels narrower and 95 pixels shorter than the wizard, so a
        ' 600x400 wizard gives a 413x305 panel.
        Dim NewSize As New Size(Me.WizardControl.Width - 187, Me.WizardControl.Height - 95)

        Me.Panel1.Size = NewSize
    End Sub
End Class
End Namespace
