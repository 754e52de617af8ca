Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiLicense
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiLicense))
        Dim GroupBoxButton_Proxy As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_UserAccount_Benutzerdaten = New DevExpress.XtraWizard.WizardPage()
        Me.lcBenutzerdaten = New DevExpress.XtraLayout.LayoutControl()
        Me.txtUserName = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtPassword = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        Me.lblAccountInfo = New DevExpress.XtraEditors.LabelControl()
        Me.lblAccountLink = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.rootBenutzerdaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_UserAccount_Benutzerdaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemUserName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemPassword = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAccountInfo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAccountLink = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerUnten = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_UserAccount_Fertigstellen = New DevExpress.XtraWizard.WizardPage()
        Me.lcFertigstellen = New DevExpress.XtraLayout.LayoutControl()
        Me.lblFinishUserAccount = New DevExpress.XtraEditors.LabelControl()
        Me.rootFertigstellen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_UserAccount_Fertigstellen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFinishUserAccount = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_UserAccount_Benutzerdaten.SuspendLayout()
        CType(Me.lcBenutzerdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcBenutzerdaten.SuspendLayout()
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootBenutzerdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_UserAccount_Benutzerdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAccountInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAccountLink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerUnten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_UserAccount_Fertigstellen.SuspendLayout()
        CType(Me.lcFertigstellen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFertigstellen.SuspendLayout()
        CType(Me.rootFertigstellen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_UserAccount_Fertigstellen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFinishUserAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AbbrechenSichtbar = True
        Me.WizardControl.AccessibleDescription = "Assistent zur Aktivierung des Produkts über das MultiBaseCS Benutzerkonto."
        Me.WizardControl.AccessibleName = "Produktaktivierung"
        Me.WizardControl.CancelText = "&Abbrechen"
        Me.WizardControl.Controls.Add(Me.Page_UserAccount_Benutzerdaten)
        Me.WizardControl.Controls.Add(Me.Page_UserAccount_Fertigstellen)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FertigErlaubt = True
        Me.WizardControl.FertigText = "&Fertigstellen"
        Me.WizardControl.FinishText = "&Fertigstellen"
        Me.WizardControl.HelpText = "&Hilfe"
        Me.WizardControl.HelpVisible = True
        Me.WizardControl.HilfeSichtbar = True
        Me.WizardControl.ImageOptions.ImageWidth = 32
        Me.WizardControl.ImageOptions.Layout = System.Windows.Forms.ImageLayout.Center
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextText = "&Weiter"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_UserAccount_Benutzerdaten, Me.Page_UserAccount_Fertigstellen})
        Me.WizardControl.PreviousText = "&Zurück"
        Me.WizardControl.Size = New System.Drawing.Size(560, 420)
        Me.WizardControl.Text = "MultiBaseCS Professional"
        Me.WizardControl.WeiterErlaubt = True
        Me.WizardControl.WeiterSichtbar = True
        Me.WizardControl.ZurueckErlaubt = True
        Me.WizardControl.ZurueckSichtbar = True
        '
        'Page_UserAccount_Benutzerdaten
        '
        Me.Page_UserAccount_Benutzerdaten.Controls.Add(Me.lcBenutzerdaten)
        Me.Page_UserAccount_Benutzerdaten.DescriptionText = "Bitte geben Sie nun Ihre Kontoinformationen für das MultiBaseCS Benutzerkonto an."
        Me.Page_UserAccount_Benutzerdaten.Name = "Page_UserAccount_Benutzerdaten"
        Me.Page_UserAccount_Benutzerdaten.Size = New System.Drawing.Size(528, 277)
        Me.Page_UserAccount_Benutzerdaten.Text = "Produktaktivierung"
        '
        'lcBenutzerdaten
        '
        Me.lcBenutzerdaten.Controls.Add(Me.txtUserName)
        Me.lcBenutzerdaten.Controls.Add(Me.txtPassword)
        Me.lcBenutzerdaten.Controls.Add(Me.lblAccountInfo)
        Me.lcBenutzerdaten.Controls.Add(Me.lblAccountLink)
        Me.lcBenutzerdaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcBenutzerdaten.Location = New System.Drawing.Point(0, 0)
        Me.lcBenutzerdaten.Name = "lcBenutzerdaten"
        Me.lcBenutzerdaten.Root = Me.rootBenutzerdaten
        Me.lcBenutzerdaten.Size = New System.Drawing.Size(528, 277)
        Me.lcBenutzerdaten.TabIndex = 0
        Me.lcBenutzerdaten.Text = "lcBenutzerdaten"
        '
        'txtUserName
        '
        Me.txtUserName.AccessibleDescription = "Benutzername Ihres MultiBaseCS Benutzerkontos."
        Me.txtUserName.AccessibleDescriptionTextBox = ""
        Me.txtUserName.AccessibleName = "Benutzername"
        Me.txtUserName.AccessibleNameTextBox = ""
        Me.txtUserName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtUserName.AllowedChars = ""
        Me.txtUserName.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtUserName.IsReadOnly = False
        Me.txtUserName.Location = New System.Drawing.Point(95, 35)
        Me.txtUserName.MaxLength = 0
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.SelectOnFocus = True
        Me.txtUserName.Size = New System.Drawing.Size(419, 20)
        Me.txtUserName.TabIndex = 0
        Me.txtUserName.Value = ""
        '
        'txtPassword
        '
        Me.txtPassword.AccessibleDescription = "Kennwort Ihres MultiBaseCS Benutzerkontos."
        Me.txtPassword.AccessibleName = "Kennwort"
        Me.txtPassword.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtPassword.AllowedChars = ""
        Me.txtPassword.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtPassword.IsReadOnly = False
        Me.txtPassword.Location = New System.Drawing.Point(95, 66)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.SelectOnFocus = True
        Me.txtPassword.Size = New System.Drawing.Size(419, 22)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.Value = ""
        '
        'lblAccountInfo
        '
        Me.lblAccountInfo.AccessibleDescription = "Erläutert, wie ein MultiBaseCS Benutzerkonto angelegt wird."
        Me.lblAccountInfo.AccessibleName = "Hinweis zum Benutzerkonto"
        Me.lblAccountInfo.Appearance.Options.UseTextOptions = True
        Me.lblAccountInfo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblAccountInfo.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblAccountInfo.Location = New System.Drawing.Point(14, 97)
        Me.lblAccountInfo.Name = "lblAccountInfo"
        Me.lblAccountInfo.Size = New System.Drawing.Size(500, 65)
        Me.lblAccountInfo.StyleController = Me.lcBenutzerdaten
        Me.lblAccountInfo.TabIndex = 2
        Me.lblAccountInfo.Text = resources.GetString("lblAccountInfo.Text")
        '
        'lblAccountLink
        '
        Me.lblAccountLink.AccessibleDescription = "Öffnet die Webseite des MultiBaseCS Benutzerkontos im Browser."
        Me.lblAccountLink.AccessibleName = "Zum MultiBaseCS Benutzerkonto"
        Me.lblAccountLink.Location = New System.Drawing.Point(14, 166)
        Me.lblAccountLink.Name = "lblAccountLink"
        Me.lblAccountLink.Size = New System.Drawing.Size(154, 13)
        Me.lblAccountLink.StyleController = Me.lcBenutzerdaten
        Me.lblAccountLink.TabIndex = 3
        Me.lblAccountLink.TabStop = True
        Me.lblAccountLink.Text = "Zum MultiBaseCS Benutzerkonto"
        '
        'rootBenutzerdaten
        '
        Me.rootBenutzerdaten.GroupBordersVisible = False
        Me.rootBenutzerdaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_UserAccount_Benutzerdaten})
        Me.rootBenutzerdaten.Name = "rootBenutzerdaten"
        Me.rootBenutzerdaten.Size = New System.Drawing.Size(528, 277)
        Me.rootBenutzerdaten.TextVisible = False
        '
        'grp_UserAccount_Benutzerdaten
        '
        Me.grp_UserAccount_Benutzerdaten.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("Proxy-Einstellungen", True, GroupBoxButton_Proxy, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Proxy-Einstellungen anpassen (Alt+P)", -1, True, Nothing, True, False, True, cProxyKnopf, -1)})
        Me.grp_UserAccount_Benutzerdaten.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grp_UserAccount_Benutzerdaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUserName, Me.itemPassword, Me.itemAccountInfo, Me.itemAccountLink, Me.leerUnten})
        Me.grp_UserAccount_Benutzerdaten.Location = New System.Drawing.Point(0, 0)
        Me.grp_UserAccount_Benutzerdaten.Name = "grp_UserAccount_Benutzerdaten"
        Me.grp_UserAccount_Benutzerdaten.Size = New System.Drawing.Size(528, 277)
        Me.grp_UserAccount_Benutzerdaten.Text = "Eingabe Ihrer Benutzerinformationen"
        '
        'itemUserName
        '
        Me.itemUserName.Control = Me.txtUserName
        Me.itemUserName.Location = New System.Drawing.Point(0, 0)
        Me.itemUserName.Name = "itemUserName"
        Me.itemUserName.Size = New System.Drawing.Size(504, 31)
        Me.itemUserName.Text = "&Benutzername"
        Me.itemUserName.TextSize = New System.Drawing.Size(69, 13)
        '
        'itemPassword
        '
        Me.itemPassword.Control = Me.txtPassword
        Me.itemPassword.Location = New System.Drawing.Point(0, 31)
        Me.itemPassword.Name = "itemPassword"
        Me.itemPassword.Size = New System.Drawing.Size(504, 31)
        Me.itemPassword.Text = "&Kennwort"
        Me.itemPassword.TextSize = New System.Drawing.Size(69, 13)
        '
        'itemAccountInfo
        '
        Me.itemAccountInfo.Control = Me.lblAccountInfo
        Me.itemAccountInfo.Location = New System.Drawing.Point(0, 62)
        Me.itemAccountInfo.Name = "itemAccountInfo"
        Me.itemAccountInfo.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 7, 2)
        Me.itemAccountInfo.Size = New System.Drawing.Size(504, 69)
        Me.itemAccountInfo.TextVisible = False
        '
        'itemAccountLink
        '
        Me.itemAccountLink.Control = Me.lblAccountLink
        Me.itemAccountLink.Location = New System.Drawing.Point(0, 131)
        Me.itemAccountLink.Name = "itemAccountLink"
        Me.itemAccountLink.Size = New System.Drawing.Size(504, 17)
        Me.itemAccountLink.TextVisible = False
        '
        'leerUnten
        '
        Me.leerUnten.Location = New System.Drawing.Point(0, 148)
        Me.leerUnten.Name = "leerUnten"
        Me.leerUnten.Size = New System.Drawing.Size(504, 84)
        '
        'Page_UserAccount_Fertigstellen
        '
        Me.Page_UserAccount_Fertigstellen.Controls.Add(Me.lcFertigstellen)
        Me.Page_UserAccount_Fertigstellen.Name = "Page_UserAccount_Fertigstellen"
        Me.Page_UserAccount_Fertigstellen.Size = New System.Drawing.Size(528, 277)
        Me.Page_UserAccount_Fertigstellen.Text = "Produktaktivierung"
        '
        'lcFertigstellen
        '
        Me.lcFertigstellen.Controls.Add(Me.lblFinishUserAccount)
        Me.lcFertigstellen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFertigstellen.Location = New System.Drawing.Point(0, 0)
        Me.lcFertigstellen.Name = "lcFertigstellen"
        Me.lcFertigstellen.Root = Me.rootFertigstellen
        Me.lcFertigstellen.Size = New System.Drawing.Size(528, 277)
        Me.lcFertigstellen.TabIndex = 0
        Me.lcFertigstellen.Text = "lcFertigstellen"
        '
        'lblFinishUserAccount
        '
        Me.lblFinishUserAccount.AccessibleDescription = "Bestätigt die erfolgreiche Aktivierung des Produkts."
        Me.lblFinishUserAccount.AccessibleName = "Abschlusshinweis"
        Me.lblFinishUserAccount.Appearance.Options.UseTextOptions = True
        Me.lblFinishUserAccount.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblFinishUserAccount.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblFinishUserAccount.Location = New System.Drawing.Point(14, 35)
        Me.lblFinishUserAccount.Name = "lblFinishUserAccount"
        Me.lblFinishUserAccount.Size = New System.Drawing.Size(500, 1)
        Me.lblFinishUserAccount.StyleController = Me.lcFertigstellen
        Me.lblFinishUserAccount.TabIndex = 0
        '
        'rootFertigstellen
        '
        Me.rootFertigstellen.GroupBordersVisible = False
        Me.rootFertigstellen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_UserAccount_Fertigstellen})
        Me.rootFertigstellen.Name = "rootFertigstellen"
        Me.rootFertigstellen.Size = New System.Drawing.Size(528, 277)
        Me.rootFertigstellen.TextVisible = False
        '
        'grp_UserAccount_Fertigstellen
        '
        Me.grp_UserAccount_Fertigstellen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFinishUserAccount})
        Me.grp_UserAccount_Fertigstellen.Location = New System.Drawing.Point(0, 0)
        Me.grp_UserAccount_Fertigstellen.Name = "grp_UserAccount_Fertigstellen"
        Me.grp_UserAccount_Fertigstellen.Size = New System.Drawing.Size(528, 277)
        Me.grp_UserAccount_Fertigstellen.Text = "Aktivierung abgeschlossen"
        '
        'itemFinishUserAccount
        '
        Me.itemFinishUserAccount.Control = Me.lblFinishUserAccount
        Me.itemFinishUserAccount.Location = New System.Drawing.Point(0, 0)
        Me.itemFinishUserAccount.Name = "itemFinishUserAccount"
        Me.itemFinishUserAccount.Size = New System.Drawing.Size(504, 232)
        Me.itemFinishUserAccount.TextVisible = False
        '
        'frmAssiLicense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 420)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(551, 375)
        Me.Name = "frmAssiLicense"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_UserAccount_Benutzerdaten.ResumeLayout(False)
        CType(Me.lcBenutzerdaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcBenutzerdaten.ResumeLayout(False)
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootBenutzerdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_UserAccount_Benutzerdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAccountInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAccountLink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerUnten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_UserAccount_Fertigstellen.ResumeLayout(False)
        CType(Me.lcFertigstellen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFertigstellen.ResumeLayout(False)
        CType(Me.rootFertigstellen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_UserAccount_Fertigstellen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFinishUserAccount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_UserAccount_Benutzerdaten As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcBenutzerdaten As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtUserName As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtPassword As NORNERIO.Standard.Controls.DevEx.EingabePassword
    Friend WithEvents lblAccountInfo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAccountLink As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents rootBenutzerdaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_UserAccount_Benutzerdaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemUserName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPassword As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAccountInfo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAccountLink As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerUnten As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_UserAccount_Fertigstellen As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFertigstellen As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lblFinishUserAccount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rootFertigstellen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_UserAccount_Fertigstellen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFinishUserAccount As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
