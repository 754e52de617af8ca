<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditArten
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            If _ListSearch IsNot Nothing Then
                _ListSearch.Dispose()
                _ListSearch = Nothing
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
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.trvArten = New System.Windows.Forms.TreeView()
        Me.CtlReferenzEditArt = New NORNERIO.MultiBaseCS.Forms.ctlReferenzEditArt()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitterMain
        '
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.trvArten)
        Me.SplitterMain.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.CtlReferenzEditArt)
        Me.SplitterMain.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.SplitterMain.Size = New System.Drawing.Size(1108, 649)
        Me.SplitterMain.SplitterDistance = 347
        Me.SplitterMain.TabIndex = 0
        '
        'trvArten
        '
        Me.trvArten.AllowDrop = True
        Me.trvArten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvArten.FullRowSelect = True
        Me.trvArten.HideSelection = False
        Me.trvArten.Location = New System.Drawing.Point(0, 0)
        Me.trvArten.Name = "trvArten"
        Me.trvArten.Size = New System.Drawing.Size(347, 649)
        Me.trvArten.TabIndex = 1
        '
        'CtlReferenzEditArt
        '
        Me.CtlReferenzEditArt.Application = Nothing
        Me.CtlReferenzEditArt.CancelSave = False
        Me.CtlReferenzEditArt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlReferenzEditArt.ID_ArtenDetailGruppe = 1
        Me.CtlReferenzEditArt.ID_Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Mecklenburg_Vorpommern
        Me.CtlReferenzEditArt.Location = New System.Drawing.Point(0, 0)
        Me.CtlReferenzEditArt.Name = "CtlReferenzEditArt"
        Me.CtlReferenzEditArt.ReferenzEditor = Nothing
        Me.CtlReferenzEditArt.Size = New System.Drawing.Size(756, 649)
        Me.CtlReferenzEditArt.TabIndex = 0
        '
        'ctlReferenzEditArten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitterMain)
        Me.Name = "ctlReferenzEditArten"
        Me.Size = New System.Drawing.Size(1108, 649)
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents trvArten As System.Windows.Forms.TreeView
    Friend WithEvents CtlReferenzEditArt As NORNERIO.MultiBaseCS.Forms.ctlReferenzEditArt
End Class
