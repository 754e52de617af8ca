<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAppLic
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAppLic))
        Me.Step_Demoversion = New WizardBase.StartStep()
        Me.lblDemoDays = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.lblInfoDemo = New System.Windows.Forms.Label()
        Me.Step_InfosAktivierung = New WizardBase.IntermediateStep()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Step_BenutzerInfos = New WizardBase.IntermediateStep()
        Me.txtOrganisation = New System.Windows.Forms.TextBox()
        Me.txtNachname = New System.Windows.Forms.TextBox()
        Me.txtVorname = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Step_Aktivierung = New WizardBase.IntermediateStep()
        Me.picCDKey = New System.Windows.Forms.PictureBox()
        Me.lblCDKey = New System.Windows.Forms.Label()
        Me.txtCDKey = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Step_Fertigstellen = New WizardBase.FinishStep()
        Me.lblFinish = New System.Windows.Forms.Label()
        Me.txtComment = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.StepWizardControl = New AeroWizard.StepWizardControl()
        Me.Page_Demoversion = New AeroWizard.WizardPage()
        Me.Panel_Demoversion = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Demoversion = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Page_Infos = New AeroWizard.WizardPage()
        Me.Panel_Infos = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Infos = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Page_Benutzer = New AeroWizard.WizardPage()
        Me.Panel_Benutzer = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Benutzer = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Page_Aktivierung = New AeroWizard.WizardPage()
        Me.Panel_Aktivierung = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Aktivierung = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Page_Fertigstellen = New AeroWizard.WizardPage()
        Me.Panel_Fertigstellen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Fertigstellen = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        CType(Me.picCDKey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StepWizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Demoversion.SuspendLayout()
        CType(Me.Panel_Demoversion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Demoversion.SuspendLayout()
        Me.Page_Infos.SuspendLayout()
        CType(Me.Panel_Infos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Infos.SuspendLayout()
        Me.Page_Benutzer.SuspendLayout()
        CType(Me.Panel_Benutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Benutzer.SuspendLayout()
        Me.Page_Aktivierung.SuspendLayout()
        CType(Me.Panel_Aktivierung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Aktivierung.SuspendLayout()
        Me.Page_Fertigstellen.SuspendLayout()
        CType(Me.Panel_Fertigstellen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Fertigstellen.SuspendLayout()
        Me.SuspendLayout()
        '
        'Step_Demoversion
        '
        Me.Step_Demoversion.BindingImage = Nothing
        Me.Step_Demoversion.Icon = My.Resources.Resources.LicenseKey
        Me.Step_Demoversion.Name = "Step_Demoversion"
        Me.Step_Demoversion.Subtitle = "Mit Hilfe dieses Assistenten können Sie diese Software aktivieren."
        Me.Step_Demoversion.SubtitleAppearence = CType(resources.GetObject("Step_Demoversion.SubtitleAppearence"), WizardBase.TextAppearence)
        Me.Step_Demoversion.Title = "Assistent zur Produktaktivierung"
        Me.Step_Demoversion.TitleAppearence = CType(resources.GetObject("Step_Demoversion.TitleAppearence"), WizardBase.TextAppearence)
        '
        'lblDemoDays
        '
        Me.lblDemoDays.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDemoDays.Location = New System.Drawing.Point(10, 189)
        Me.lblDemoDays.Margin = New System.Windows.Forms.Padding(10, 3, 10, 10)
        Me.lblDemoDays.Name = "lblDemoDays"
        Me.lblDemoDays.Size = New System.Drawing.Size(392, 19)
        Me.lblDemoDays.TabIndex = 2
        Me.lblDemoDays.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(66, 162)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(280, 21)
        Me.ProgressBar.TabIndex = 1
        '
        'lblInfoDemo
        '
        Me.lblInfoDemo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfoDemo.Location = New System.Drawing.Point(10, 35)
        Me.lblInfoDemo.Margin = New System.Windows.Forms.Padding(10)
        Me.lblInfoDemo.Name = "lblInfoDemo"
        Me.lblInfoDemo.Size = New System.Drawing.Size(392, 114)
        Me.lblInfoDemo.TabIndex = 0
        '
        'Step_InfosAktivierung
        '
        Me.Step_InfosAktivierung.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Step_InfosAktivierung.BindingImage = CType(resources.GetObject("Step_InfosAktivierung.BindingImage"), System.Drawing.Image)
        Me.Step_InfosAktivierung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Step_InfosAktivierung.Name = "Step_InfosAktivierung"
        Me.Step_InfosAktivierung.Subtitle = "Informationen zur Produktaktivierung"
        Me.Step_InfosAktivierung.SubtitleAppearence = CType(resources.GetObject("Step_InfosAktivierung.SubtitleAppearence"), WizardBase.TextAppearence)
        Me.Step_InfosAktivierung.Title = "Produktaktivierung"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 155)
        Me.Label9.Margin = New System.Windows.Forms.Padding(10, 3, 10, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(385, 62)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = resources.GetString("Label9.Text")
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(9, 54)
        Me.Label7.Margin = New System.Windows.Forms.Padding(10, 3, 10, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(386, 62)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = resources.GetString("Label7.Text")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 136)
        Me.Label2.Margin = New System.Windows.Forms.Padding(10, 10, 10, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(340, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Warum ein Aktivierungsschlüssel und kein Freischaltcode?"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 35)
        Me.Label1.Margin = New System.Windows.Forms.Padding(10, 10, 10, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(376, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Warum wird für diese Software eine Produktaktivierung benötigt?"
        '
        'Step_BenutzerInfos
        '
        Me.Step_BenutzerInfos.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Step_BenutzerInfos.BindingImage = CType(resources.GetObject("Step_BenutzerInfos.BindingImage"), System.Drawing.Image)
        Me.Step_BenutzerInfos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Step_BenutzerInfos.Name = "Step_BenutzerInfos"
        Me.Step_BenutzerInfos.Subtitle = "Bitte geben Sie in den nachfolgenden Feldern Ihre Benutzerinformationen an."
        Me.Step_BenutzerInfos.SubtitleAppearence = CType(resources.GetObject("Step_BenutzerInfos.SubtitleAppearence"), WizardBase.TextAppearence)
        Me.Step_BenutzerInfos.Title = "Personalisierung"
        '
        'txtOrganisation
        '
        Me.txtOrganisation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrganisation.Location = New System.Drawing.Point(121, 94)
        Me.txtOrganisation.Name = "txtOrganisation"
        Me.txtOrganisation.Size = New System.Drawing.Size(273, 23)
        Me.txtOrganisation.TabIndex = 3
        '
        'txtNachname
        '
        Me.txtNachname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNachname.Location = New System.Drawing.Point(121, 64)
        Me.txtNachname.Name = "txtNachname"
        Me.txtNachname.Size = New System.Drawing.Size(273, 23)
        Me.txtNachname.TabIndex = 2
        '
        'txtVorname
        '
        Me.txtVorname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVorname.Location = New System.Drawing.Point(121, 35)
        Me.txtVorname.Name = "txtVorname"
        Me.txtVorname.Size = New System.Drawing.Size(273, 23)
        Me.txtVorname.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 97)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 15)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Organisation:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 67)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 15)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Nachname:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 38)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 15)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Vorname:"
        '
        'Step_Aktivierung
        '
        Me.Step_Aktivierung.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Step_Aktivierung.BindingImage = CType(resources.GetObject("Step_Aktivierung.BindingImage"), System.Drawing.Image)
        Me.Step_Aktivierung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Step_Aktivierung.Name = "Step_Aktivierung"
        Me.Step_Aktivierung.Subtitle = "Angabe des CD-Key"
        Me.Step_Aktivierung.SubtitleAppearence = CType(resources.GetObject("Step_Aktivierung.SubtitleAppearence"), WizardBase.TextAppearence)
        Me.Step_Aktivierung.Title = "Produktaktivierung"
        '
        'picCDKey
        '
        Me.picCDKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picCDKey.Image = My.Resources.Resources.check
        Me.picCDKey.Location = New System.Drawing.Point(376, 226)
        Me.picCDKey.Name = "picCDKey"
        Me.picCDKey.Size = New System.Drawing.Size(19, 18)
        Me.picCDKey.TabIndex = 2
        Me.picCDKey.TabStop = False
        '
        'lblCDKey
        '
        Me.lblCDKey.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCDKey.Location = New System.Drawing.Point(10, 35)
        Me.lblCDKey.Margin = New System.Windows.Forms.Padding(10)
        Me.lblCDKey.Name = "lblCDKey"
        Me.lblCDKey.Size = New System.Drawing.Size(385, 161)
        Me.lblCDKey.TabIndex = 1
        Me.lblCDKey.Text = "lblCDKey"
        '
        'txtCDKey
        '
        Me.txtCDKey.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCDKey.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCDKey.Location = New System.Drawing.Point(13, 224)
        Me.txtCDKey.Name = "txtCDKey"
        Me.txtCDKey.Size = New System.Drawing.Size(357, 23)
        Me.txtCDKey.TabIndex = 0
        Me.txtCDKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 206)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 15)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "CD-Key:"
        '
        'Step_Fertigstellen
        '
        Me.Step_Fertigstellen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Step_Fertigstellen.BindingImage = CType(resources.GetObject("Step_Fertigstellen.BindingImage"), System.Drawing.Image)
        Me.Step_Fertigstellen.Name = "Step_Fertigstellen"
        '
        'lblFinish
        '
        Me.lblFinish.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFinish.Location = New System.Drawing.Point(10, 35)
        Me.lblFinish.Margin = New System.Windows.Forms.Padding(10)
        Me.lblFinish.Name = "lblFinish"
        Me.lblFinish.Size = New System.Drawing.Size(385, 219)
        Me.lblFinish.TabIndex = 0
        Me.lblFinish.Text = "lblFinish"
        '
        'txtComment
        '
        Me.txtComment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtComment.Location = New System.Drawing.Point(0, 22)
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(390, 285)
        Me.txtComment.TabIndex = 6
        '
        'StepWizardControl
        '
        Me.StepWizardControl.BackButtonToolTipText = "Zurück zur vorherigen Seite"
        Me.StepWizardControl.CancelButtonText = "&Abbrechen"
        Me.StepWizardControl.FinishButtonText = "&Fertigstellen"
        Me.StepWizardControl.Location = New System.Drawing.Point(0, 0)
        Me.StepWizardControl.Name = "StepWizardControl"
        Me.StepWizardControl.NextButtonText = "&Weiter"
        Me.StepWizardControl.Pages.Add(Me.Page_Demoversion)
        Me.StepWizardControl.Pages.Add(Me.Page_Infos)
        Me.StepWizardControl.Pages.Add(Me.Page_Benutzer)
        Me.StepWizardControl.Pages.Add(Me.Page_Aktivierung)
        Me.StepWizardControl.Pages.Add(Me.Page_Fertigstellen)
        Me.StepWizardControl.Size = New System.Drawing.Size(623, 419)
        Me.StepWizardControl.TabIndex = 1
        Me.StepWizardControl.Title = "Assistent zur Produktaktivierung"
        '
        'Page_Demoversion
        '
        Me.Page_Demoversion.Controls.Add(Me.Panel_Demoversion)
        Me.Page_Demoversion.Name = "Page_Demoversion"
        Me.Page_Demoversion.Size = New System.Drawing.Size(425, 264)
        Me.Page_Demoversion.TabIndex = 2
        Me.Page_Demoversion.Text = "Demoversion"
        '
        'Panel_Demoversion
        '
        Me.Panel_Demoversion.Controls.Add(Me.Header_Demoversion)
        Me.Panel_Demoversion.Controls.Add(Me.lblDemoDays)
        Me.Panel_Demoversion.Controls.Add(Me.ProgressBar)
        Me.Panel_Demoversion.Controls.Add(Me.lblInfoDemo)
        Me.Panel_Demoversion.Location = New System.Drawing.Point(13, 0)
        Me.Panel_Demoversion.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.Panel_Demoversion.Name = "Panel_Demoversion"
        Me.Panel_Demoversion.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel_Demoversion.Size = New System.Drawing.Size(412, 264)
        Me.Panel_Demoversion.TabIndex = 7
        '
        'Header_Demoversion
        '
        Me.Header_Demoversion.AllowButtonSpecToolTips = True
        Me.Header_Demoversion.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header_Demoversion.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Demoversion.Location = New System.Drawing.Point(0, 0)
        Me.Header_Demoversion.Name = "Header_Demoversion"
        Me.Header_Demoversion.Size = New System.Drawing.Size(412, 22)
        Me.Header_Demoversion.TabIndex = 6
        Me.Header_Demoversion.Values.Description = ""
        Me.Header_Demoversion.Values.Heading = "Informationen zu dieser Demoversion"
        Me.Header_Demoversion.Values.Image = Nothing
        '
        'Page_Infos
        '
        Me.Page_Infos.Controls.Add(Me.Panel_Infos)
        Me.Page_Infos.Name = "Page_Infos"
        Me.Page_Infos.Size = New System.Drawing.Size(425, 264)
        Me.Page_Infos.TabIndex = 3
        Me.Page_Infos.Text = "Informationen"
        '
        'Panel_Infos
        '
        Me.Panel_Infos.Controls.Add(Me.Label1)
        Me.Panel_Infos.Controls.Add(Me.Label2)
        Me.Panel_Infos.Controls.Add(Me.Label7)
        Me.Panel_Infos.Controls.Add(Me.Label9)
        Me.Panel_Infos.Controls.Add(Me.Header_Infos)
        Me.Panel_Infos.Location = New System.Drawing.Point(20, 0)
        Me.Panel_Infos.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.Panel_Infos.Name = "Panel_Infos"
        Me.Panel_Infos.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel_Infos.Size = New System.Drawing.Size(402, 264)
        Me.Panel_Infos.TabIndex = 8
        '
        'Header_Infos
        '
        Me.Header_Infos.AllowButtonSpecToolTips = True
        Me.Header_Infos.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header_Infos.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Infos.Location = New System.Drawing.Point(0, 0)
        Me.Header_Infos.Name = "Header_Infos"
        Me.Header_Infos.Size = New System.Drawing.Size(402, 22)
        Me.Header_Infos.TabIndex = 7
        Me.Header_Infos.Values.Description = ""
        Me.Header_Infos.Values.Heading = "Informationen zur Produktaktivierung"
        Me.Header_Infos.Values.Image = Nothing
        '
        'Page_Benutzer
        '
        Me.Page_Benutzer.Controls.Add(Me.Panel_Benutzer)
        Me.Page_Benutzer.Name = "Page_Benutzer"
        Me.Page_Benutzer.Size = New System.Drawing.Size(425, 264)
        Me.Page_Benutzer.TabIndex = 4
        Me.Page_Benutzer.Text = "Benutzerdaten"
        '
        'Panel_Benutzer
        '
        Me.Panel_Benutzer.Controls.Add(Me.Header_Benutzer)
        Me.Panel_Benutzer.Controls.Add(Me.txtOrganisation)
        Me.Panel_Benutzer.Controls.Add(Me.txtNachname)
        Me.Panel_Benutzer.Controls.Add(Me.txtVorname)
        Me.Panel_Benutzer.Controls.Add(Me.Label3)
        Me.Panel_Benutzer.Controls.Add(Me.Label4)
        Me.Panel_Benutzer.Controls.Add(Me.Label5)
        Me.Panel_Benutzer.Location = New System.Drawing.Point(20, 0)
        Me.Panel_Benutzer.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.Panel_Benutzer.Name = "Panel_Benutzer"
        Me.Panel_Benutzer.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel_Benutzer.Size = New System.Drawing.Size(405, 264)
        Me.Panel_Benutzer.TabIndex = 13
        '
        'Header_Benutzer
        '
        Me.Header_Benutzer.AllowButtonSpecToolTips = True
        Me.Header_Benutzer.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header_Benutzer.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Benutzer.Location = New System.Drawing.Point(0, 0)
        Me.Header_Benutzer.Name = "Header_Benutzer"
        Me.Header_Benutzer.Size = New System.Drawing.Size(405, 22)
        Me.Header_Benutzer.TabIndex = 8
        Me.Header_Benutzer.Values.Description = ""
        Me.Header_Benutzer.Values.Heading = "Eingabe Ihrer Benutzerinformationen"
        Me.Header_Benutzer.Values.Image = Nothing
        '
        'Page_Aktivierung
        '
        Me.Page_Aktivierung.Controls.Add(Me.Panel_Aktivierung)
        Me.Page_Aktivierung.Name = "Page_Aktivierung"
        Me.Page_Aktivierung.Size = New System.Drawing.Size(425, 264)
        Me.Page_Aktivierung.TabIndex = 5
        Me.Page_Aktivierung.Text = "Aktivierung"
        '
        'Panel_Aktivierung
        '
        Me.Panel_Aktivierung.Controls.Add(Me.Header_Aktivierung)
        Me.Panel_Aktivierung.Controls.Add(Me.picCDKey)
        Me.Panel_Aktivierung.Controls.Add(Me.lblCDKey)
        Me.Panel_Aktivierung.Controls.Add(Me.Label8)
        Me.Panel_Aktivierung.Controls.Add(Me.txtCDKey)
        Me.Panel_Aktivierung.Location = New System.Drawing.Point(20, 0)
        Me.Panel_Aktivierung.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.Panel_Aktivierung.Name = "Panel_Aktivierung"
        Me.Panel_Aktivierung.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel_Aktivierung.Size = New System.Drawing.Size(405, 264)
        Me.Panel_Aktivierung.TabIndex = 9
        '
        'Header_Aktivierung
        '
        Me.Header_Aktivierung.AllowButtonSpecToolTips = True
        Me.Header_Aktivierung.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header_Aktivierung.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Aktivierung.Location = New System.Drawing.Point(0, 0)
        Me.Header_Aktivierung.Name = "Header_Aktivierung"
        Me.Header_Aktivierung.Size = New System.Drawing.Size(405, 22)
        Me.Header_Aktivierung.TabIndex = 8
        Me.Header_Aktivierung.Values.Description = ""
        Me.Header_Aktivierung.Values.Heading = "Angabe des CD-Keys"
        Me.Header_Aktivierung.Values.Image = Nothing
        '
        'Page_Fertigstellen
        '
        Me.Page_Fertigstellen.Controls.Add(Me.Panel_Fertigstellen)
        Me.Page_Fertigstellen.IsFinishPage = True
        Me.Page_Fertigstellen.Name = "Page_Fertigstellen"
        Me.Page_Fertigstellen.Size = New System.Drawing.Size(425, 264)
        Me.Page_Fertigstellen.TabIndex = 6
        Me.Page_Fertigstellen.Text = "Fertigstellen"
        '
        'Panel_Fertigstellen
        '
        Me.Panel_Fertigstellen.Controls.Add(Me.Header_Fertigstellen)
        Me.Panel_Fertigstellen.Controls.Add(Me.lblFinish)
        Me.Panel_Fertigstellen.Location = New System.Drawing.Point(20, 0)
        Me.Panel_Fertigstellen.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.Panel_Fertigstellen.Name = "Panel_Fertigstellen"
        Me.Panel_Fertigstellen.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel_Fertigstellen.Size = New System.Drawing.Size(405, 264)
        Me.Panel_Fertigstellen.TabIndex = 9
        '
        'Header_Fertigstellen
        '
        Me.Header_Fertigstellen.AllowButtonSpecToolTips = True
        Me.Header_Fertigstellen.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header_Fertigstellen.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Fertigstellen.Location = New System.Drawing.Point(0, 0)
        Me.Header_Fertigstellen.Name = "Header_Fertigstellen"
        Me.Header_Fertigstellen.Size = New System.Drawing.Size(405, 22)
        Me.Header_Fertigstellen.TabIndex = 8
        Me.Header_Fertigstellen.Values.Description = ""
        Me.Header_Fertigstellen.Values.Heading = "Produktaktivierung"
        Me.Header_Fertigstellen.Values.Image = Nothing
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'frmAppLic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(623, 419)
        Me.Controls.Add(Me.StepWizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAppLic"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmAppLic"
        CType(Me.picCDKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StepWizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Demoversion.ResumeLayout(False)
        CType(Me.Panel_Demoversion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Demoversion.ResumeLayout(False)
        Me.Panel_Demoversion.PerformLayout()
        Me.Page_Infos.ResumeLayout(False)
        CType(Me.Panel_Infos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Infos.ResumeLayout(False)
        Me.Panel_Infos.PerformLayout()
        Me.Page_Benutzer.ResumeLayout(False)
        CType(Me.Panel_Benutzer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Benutzer.ResumeLayout(False)
        Me.Panel_Benutzer.PerformLayout()
        Me.Page_Aktivierung.ResumeLayout(False)
        CType(Me.Panel_Aktivierung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Aktivierung.ResumeLayout(False)
        Me.Panel_Aktivierung.PerformLayout()
        Me.Page_Fertigstellen.ResumeLayout(False)
        CType(Me.Panel_Fertigstellen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Fertigstellen.ResumeLayout(False)
        Me.Panel_Fertigstellen.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Step_Demoversion As WizardBase.StartStep
    Friend WithEvents Step_InfosAktivierung As WizardBase.IntermediateStep
    Friend WithEvents Step_BenutzerInfos As WizardBase.IntermediateStep
    Friend WithEvents Step_Aktivierung As WizardBase.IntermediateStep
    Friend WithEvents Step_Fertigstellen As WizardBase.FinishStep
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOrganisation As System.Windows.Forms.TextBox
    Friend WithEvents txtNachname As System.Windows.Forms.TextBox
    Friend WithEvents txtVorname As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblInfoDemo As System.Windows.Forms.Label
    Friend WithEvents lblDemoDays As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblCDKey As System.Windows.Forms.Label
    Friend WithEvents txtCDKey As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents picCDKey As System.Windows.Forms.PictureBox
    Friend WithEvents lblFinish As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtComment As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents StepWizardControl As AeroWizard.StepWizardControl
    Friend WithEvents Page_Demoversion As AeroWizard.WizardPage
    Friend WithEvents Page_Infos As AeroWizard.WizardPage
    Friend WithEvents Page_Benutzer As AeroWizard.WizardPage
    Friend WithEvents Page_Aktivierung As AeroWizard.WizardPage
    Friend WithEvents Page_Fertigstellen As AeroWizard.WizardPage
    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents Header_Demoversion As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header_Infos As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header_Benutzer As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header_Aktivierung As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header_Fertigstellen As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Panel_Demoversion As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel_Infos As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel_Benutzer As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel_Aktivierung As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel_Fertigstellen As ComponentFactory.Krypton.Toolkit.KryptonPanel

End Class
