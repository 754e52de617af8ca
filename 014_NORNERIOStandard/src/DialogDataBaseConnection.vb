' Provides a wizard-style dialog for entering database connection settings, with the settings
' themselves held by the embedded dlgDataBaseConnection control. The public properties pass
' straight through to that control. Cancel closes the dialog with Cancel. Finish closes it with OK
' only after the control's connection check succeeds. Help is offered only when a help file path
' is given that exists.
Imports System.Windows.Forms
Imports NORNERIO.Standard.Controls

Public Class DialogDataBaseConnection

    ''' <summary>
    ''' Die Datenbank-Verbindungseigenschaften.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property Values() As DataBaseConnectionProperties
        Get
            Return dlgDataBaseConnection.Values
        End Get
        Set(ByVal value As DataBaseConnectionProperties)
            dlgDataBaseConnection.Values = value
        End Set
    End Property
    Public Property AllowSDFDatabase() As Boolean
        Get
            Return dlgDataBaseConnection.AllowSDFDatabase
        End Get
        Set(ByVal value As Boolean)
            dlgDataBaseConnection.AllowSDFDatabase = value
        End Set
    End Property
    ''' <summary>
    ''' Legt fest, in welcher Tabelle überprüft wird, ob die Verbindung funktioniert.
    ''' </summary>
    ''' <value>Der Name der zu überprüfenden Datentabelle.</value>
    ''' <returns>Der Name der zu überprüfenden Datentabelle.</returns>
    Public Property SDFInitTableName() As String
        Get
            Return dlgDataBaseConnection.SDFInitTableName
        End Get
        Set(ByVal value As String)
            ' Whitespace is stripped before the name reaches the inner control, so the getter
            ' returns the trimmed name.
            dlgDataBaseConnection.SDFInitTableName = value.Trim
        End Set
    End Property
    Private Sub WizardControl_CancelButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub WizardControl_FinishButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.FinishButtonClick
        ' When the check fails, the dialog stays open with no DialogResult set, so the user can
        ' correct the settings and try again.
        If dlgDataBaseConnection.CheckConnection(False) = True Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MsgBox("Es konnte keine Verbindung zur angegebenen Datenbank hergestellt werden.", MsgBoxStyle.Exclamation, "Datenbankverbindung")
        End If
    End Sub

    Public Sub New(Optional ByVal AppHelpPath As String = "", Optional ByVal HelpTopicId As String = "")

        InitializeComponent()

        ' An empty or missing path makes File.Exists return False, which leaves the help button
        ' disabled and the HelpProvider unconfigured.
        If System.IO.File.Exists(AppHelpPath) Then
            With (Me.HelpProvider)
                .HelpNamespace = AppHelpPath
                .SetHelpNavigator(Me, HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
            Me.WizardControl.HelpButtonEnabled = True
        Else
            Me.WizardControl.HelpButtonEnabled = False
        End If
    End Sub

    Private Sub WizardControl_HelpButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.HelpButtonClick
        ' Simulating F1 lets the HelpProvider open the topic registered for this form in the
        ' constructor.
        SendKeys.Send("{F1}")
    End Sub

    Private Sub DialogDataBaseConnection_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The panel is sized from the wizard's current size, so a 600×400 wizard gives a 413×305
        ' panel.
        Me.Panel1.Size = New Size(Me.WizardControl.Width - 187, Me.WizardControl.Height - 95)
    End Sub
End Class
