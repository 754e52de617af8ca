' Provides a single-page wizard dialog that collects a user name, e-mail address and description
' for exporting a correction list. Assigning Application loads the remembered e-mail and user name
' from the registry under the application title and cRegistryName, then applies the captions for
' the current Type. Finish writes both values back and closes with OK, while Cancel closes with
' Cancel. Callers read the trimmed UserName, EMail and Description after the dialog closes. The
' description is never stored.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Syncfusion.Windows.Forms
Imports NORNERIO.MultiBaseCS
Imports ComponentFactory.Krypton.Toolkit
Public Class frmAssiExportTable
    ''' <summary>
    ''' Registry section shared by the load in InitForm and the save on Finish.
    ''' </summary>
    Const cRegistryName As String = "Assistents." & "frmAssiExportTable"

    Private _App As clsApplication = Nothing
    Private _Type As clsEnums.eInterfaceTableType = clsEnums.eInterfaceTableType.File_CSV

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' Reloads the stored values on every assignment, overwriting text already typed into
            ' both boxes.
            InitForm()
        End Set
    End Property
    Public Property Type() As clsEnums.eInterfaceTableType
        Get
            Return _Type
        End Get
        Set(ByVal value As clsEnums.eInterfaceTableType)
            _Type = value
            RefreshDesign()
        End Set
    End Property


    Public ReadOnly Property UserName() As String
        Get
            Return txtUserName.Value.Trim
        End Get
    End Property


    Public ReadOnly Property EMail() As String
        Get
            Return txtEMail.Value.Trim
        End Get
    End Property


    Public ReadOnly Property Description() As String
        Get
            Return txtDescription.Value.Trim
        End Get
    End Property


    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()
        InitializeComponent()
        ' Must follow InitializeComponent, because the setter runs InitForm, which writes to the
        ' text boxes.
        Me.Application = Application
    End Sub


    Private Sub InitForm()
        If Not _App Is Nothing Then
            ' Falls back to an empty string when nothing has been stored yet.
            txtEMail.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
            txtUserName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UserName", "")
        End If
        RefreshDesign()
    End Sub


    Private Sub RefreshDesign()

        ' Only File_CSV sets captions, so any other type keeps the designer captions.
        Select Case Type
            Case clsEnums.eInterfaceTableType.File_CSV
                GroupBox1.ValuesPrimary.Heading = "Korrekturliste exportieren"
                Me.Page_Main.Description = "Legen Sie hier die Exportoptionen fest."
                Me.Page_Main.Title = "Korrekturliste exportieren"
                Me.Text = "MultiBaseCS"
        End Select

    End Sub


    Private Sub frmAssiSaveSQL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Fertigstellen"
            ' With only one page, navigation is hidden and Finish is enabled immediately.
            .NextButton.Visible = False
            .BackButton.Visible = False
            .FinishButton.Enabled = True
        End With

    End Sub


    Private Sub WizardControlPage1_CancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Page_Main.CancelClick

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub


    Private Sub WizardControlPage1_FinishClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Page_Main.FinishClick
        ' Values are saved as typed, untrimmed. Without an application nothing is remembered, but
        ' the dialog still returns OK.
        If Not _App Is Nothing Then

            '************************************************************************
            ' Benutzer/E-Mail merken
            '************************************************************************
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", txtEMail.Value)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UserName", txtUserName.Value)
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Private Sub frmAssiExportTable_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        If PictureBox.Image Is Nothing Then
            ' Leaves a 30 logical-unit margin without an image and 97 with one, scaled to the
            ' current DPI. The height stays 35.
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(97), LogicalToDeviceUnits(35))
        End If
    End Sub
End Class
