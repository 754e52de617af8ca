<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditArtDataBilder
    Inherits System.Windows.Forms.UserControl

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
        PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        PanelBilder = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        cmdCommit = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        cmdCancel = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(PanelMain, ComponentModel.ISupportInitialize).BeginInit()
        PanelMain.SuspendLayout()
        CType(PanelBilder, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PanelMain
        ' 
        PanelMain.Controls.Add(PanelBilder)
        PanelMain.Controls.Add(Header)
        PanelMain.Dock = DockStyle.Fill
        PanelMain.Location = New Point(0, 0)
        PanelMain.Name = "PanelMain"
        PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        PanelMain.Size = New Size(622, 224)
        PanelMain.TabIndex = 1
        ' 
        ' PanelBilder
        ' 
        PanelBilder.Dock = DockStyle.Fill
        PanelBilder.Location = New Point(0, 26)
        PanelBilder.Name = "PanelBilder"
        PanelBilder.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        PanelBilder.Size = New Size(622, 198)
        PanelBilder.TabIndex = 2
        ' 
        ' Header
        ' 
        Header.AllowButtonSpecToolTips = True
        Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {cmdCommit, cmdCancel})
        Header.Dock = DockStyle.Top
        Header.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Header.Location = New Point(0, 0)
        Header.Name = "Header"
        Header.Size = New Size(622, 26)
        Header.TabIndex = 1
        Header.Values.Description = ""
        Header.Values.Heading = "Artenbilder"
        Header.Values.Image = Nothing
        ' 
        ' cmdCommit
        ' 
        cmdCommit.Image = My.Resources.Resources.add
        cmdCommit.ToolTipTitle = "Änderungen veröffentlichen"
        cmdCommit.UniqueName = "913B652691F6468E09B103D8C92AE1C2"
        ' 
        ' cmdCancel
        ' 
        cmdCancel.Image = My.Resources.Resources.add
        cmdCancel.ToolTipTitle = "Änderungen zurücksetzen"
        cmdCancel.UniqueName = "5E8E0D3B605E4BFA2CB81858880A2E9B"
        ' 
        ' ctlReferenzEditArtDataBilder
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(PanelMain)
        Name = "ctlReferenzEditArtDataBilder"
        Size = New Size(622, 224)
        CType(PanelMain, ComponentModel.ISupportInitialize).EndInit()
        PanelMain.ResumeLayout(False)
        PanelMain.PerformLayout()
        CType(PanelBilder, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdCommit As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents PanelBilder As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdCancel As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

End Class
