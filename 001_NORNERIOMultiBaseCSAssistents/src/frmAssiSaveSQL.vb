''' <summary>
''' Collects a name, a remark and an SQL statement in a single-page wizard dialog. The caller passes
''' the application object, can pre-fill or read the three properties, and reads DialogResult after
''' the dialog closes. The setters trim their values, but the getters return the text exactly as
''' typed. On load the wizard is reduced to Cancel and Finish. On Shown, the description label is
''' sized to leave room for the picture, if there is one.
''' </summary>
Public Class frmAssiSaveSQL
    Private _App As BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' Die Bezeichnung, welche vom Nutzer für das SQL-Statement vergeben wird.
    ''' </summary>
    ''' <returns>Die Bezeichnung des SQL-Statements.</returns>
    Public Property Bezeichnung() As String
        Get
            Return Me.txtName.Value
        End Get
        Set(value As String)
            ' Trim removes surrounding whitespace, so " Abfrage " is stored as "Abfrage"; passing
            ' Nothing throws instead of clearing the field.
            Me.txtName.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Das benutzerdefinierte SQL-Statement.
    ''' </summary>
    ''' <returns>Das SQL-Statement.</returns>
    Public Property SQLStatement() As String
        Get
            Return Me.txtSQL.Value
        End Get
        Set(value As String)
            Me.txtSQL.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Die Bemerkungen für das SQL-Statement.
    ''' </summary>
    ''' <returns>Die Bemerkung.</returns>
    Public Property Bemerkung() As String
        Get
            Return Me.txtBemerkung.Value
        End Get
        Set(value As String)
            Me.txtBemerkung.Value = value.Trim
        End Set
    End Property


    ''' <summary>
    ''' Standard-Konstruktor für das Fenster.
    ''' </summary>
    ''' <param name="Application">Die Klasse mit allen relevanten Informationen.</param>
    Public Sub New(Application As BaseClasses.clsApplication)
        InitializeComponent()
        _App = Application
        With Page_Main
            .Description = "Geben Sie eine Bezeichnung und eine Bemerkung zu Ihrem SQL-Statement an" & vbNewLine & "und speichern Sie es für eine spätere Verwendung."
            .Title = "SQL-Statement speichern"
        End With
    End Sub

    ''' <summary>
    ''' Laden-Ereigniss
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frmAssiSaveSQL_Load(sender As Object, e As EventArgs) Handles Me.Load
        WizardControl.CancelButton.Text = "&Abbrechen"
        WizardControl.FinishButton.Text = "&Übernehmen"
        ' With Next and Back hidden, the wizard works as a one-step dialog.
        WizardControl.NextButton.Visible = False
        WizardControl.BackButton.Visible = False
        WizardControl.FinishButton.Enabled = True
    End Sub

    Private Sub WizardControlPage1_CancelClick(sender As Object, e As EventArgs) Handles Page_Main.CancelClick
        ' DialogResult is set before Close so that a caller using ShowDialog receives Cancel.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControlPage1_FinishClick(sender As Object, e As EventArgs) Handles Page_Main.FinishClick
        ' Setting OK tells the caller to read the three properties.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmAssiSaveSQL_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Me.PictureBox.Image Is Nothing Then
            ' Without an image, the label gets the panel width minus 30 logical units, scaled for
            ' DPI; for example, a 500-pixel panel at 100% gives 470×35.
            Me.lblDescription.Size = New System.Drawing.Size(Me.GradientPanel.Width - Me.LogicalToDeviceUnits(30), Me.LogicalToDeviceUnits(35))
        Else
            ' The larger margin of 97 units leaves room for the picture; for example, a 500-pixel
            ' panel at 100% gives 403×35.
            Me.lblDescription.Size = New System.Drawing.Size(Me.GradientPanel.Width - Me.LogicalToDeviceUnits(97), Me.LogicalToDeviceUnits(35))
        End If
    End Sub
End Class
