<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditor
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
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.ctlReferenzEditArten = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditArten()
        Me.CtlReferenzEditApplicationConfig = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditApplicationConfig()
        Me.ctlReferenzEditList = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditList()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.ctlReferenzEditArten)
        Me.PanelMain.Controls.Add(Me.CtlReferenzEditApplicationConfig)
        Me.PanelMain.Controls.Add(Me.ctlReferenzEditList)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelMain.Size = New System.Drawing.Size(687, 474)
        Me.PanelMain.TabIndex = 2
        '
        'ctlReferenzEditArten
        '
        Me.ctlReferenzEditArten.Application = Nothing
        Me.ctlReferenzEditArten.EditMode = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eReferenzArtEditMode.Data
        Me.ctlReferenzEditArten.ID_ArtenDetailGruppe = 1
        Me.ctlReferenzEditArten.ID_Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Mecklenburg_Vorpommern
        Me.ctlReferenzEditArten.Location = New System.Drawing.Point(14, 25)
        Me.ctlReferenzEditArten.Name = "ctlReferenzEditArten"
        Me.ctlReferenzEditArten.ReferenzEditor = Nothing
        Me.ctlReferenzEditArten.Size = New System.Drawing.Size(194, 174)
        Me.ctlReferenzEditArten.TabIndex = 0
        '
        'CtlReferenzEditApplicationConfig
        '
        Me.CtlReferenzEditApplicationConfig.Application = Nothing
        Me.CtlReferenzEditApplicationConfig.Location = New System.Drawing.Point(14, 205)
        Me.CtlReferenzEditApplicationConfig.Name = "CtlReferenzEditApplicationConfig"
        Me.CtlReferenzEditApplicationConfig.ReferenzEditor = Nothing
        Me.CtlReferenzEditApplicationConfig.Size = New System.Drawing.Size(222, 254)
        Me.CtlReferenzEditApplicationConfig.TabIndex = 2
        '
        'ctlReferenzEditList
        '
        Me.ctlReferenzEditList.Application = Nothing
        Me.ctlReferenzEditList.Location = New System.Drawing.Point(253, 196)
        Me.ctlReferenzEditList.Name = "ctlReferenzEditList"
        Me.ctlReferenzEditList.ReferenzEditor = Nothing
        Me.ctlReferenzEditList.Size = New System.Drawing.Size(421, 263)
        Me.ctlReferenzEditList.TabIndex = 1
        '
        'ctlReferenzEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlReferenzEditor"
        Me.Size = New System.Drawing.Size(687, 474)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ctlReferenzEditArten As ctlReferenzEditArten
    Friend WithEvents ctlReferenzEditList As ctlReferenzEditList
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents CtlReferenzEditApplicationConfig As ctlReferenzEditApplicationConfig

End Class
