<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlListe
    Inherits System.Windows.Forms.UserControl

    'UserControl1 überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.KryptonSplitContainerMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.Beobachtungen_List = New NORNERIO.MultiBaseCS.UserControls.Beobachtungen_List()
        CType(Me.KryptonSplitContainerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainerMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainerMain.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainerMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainerMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonSplitContainerMain
        '
        Me.KryptonSplitContainerMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainerMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.KryptonSplitContainerMain.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSplitContainerMain.Name = "KryptonSplitContainerMain"
        '
        'KryptonSplitContainerMain.Panel1
        '
        Me.KryptonSplitContainerMain.Panel1.Controls.Add(Me.Beobachtungen_List)
        Me.KryptonSplitContainerMain.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonSplitContainerMain.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonSplitContainerMain.Size = New System.Drawing.Size(1031, 607)
        Me.KryptonSplitContainerMain.SplitterDistance = 782
        Me.KryptonSplitContainerMain.TabIndex = 1
        '
        'Beobachtungen_List
        '
        Me.Beobachtungen_List.AllowMultiSelect = True
        Me.Beobachtungen_List.Application = Nothing
        Me.Beobachtungen_List.CanShowFilterBar = False
        Me.Beobachtungen_List.DisableUserSQL = False
        Me.Beobachtungen_List.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Beobachtungen_List.FilterText = ""
        Me.Beobachtungen_List.HeaderBackColor = System.Drawing.Color.White
        Me.Beobachtungen_List.HeaderHeight = 26
        Me.Beobachtungen_List.HeaderImage = Nothing
        Me.Beobachtungen_List.HeaderImageWidth = 26
        Me.Beobachtungen_List.HeaderText = "bis"
        Me.Beobachtungen_List.HeaderVisible = False
        Me.Beobachtungen_List.IsContextMenuEnabled = True
        Me.Beobachtungen_List.IsShowSQLFilter = False
        Me.Beobachtungen_List.IsToolTipVisible = True
        Me.Beobachtungen_List.Location = New System.Drawing.Point(0, 0)
        Me.Beobachtungen_List.MaxListCount = 1000
        Me.Beobachtungen_List.MustReload = False
        Me.Beobachtungen_List.Name = "Beobachtungen_List"
        Me.Beobachtungen_List.NoFalse = False
        Me.Beobachtungen_List.NoIntern = False
        Me.Beobachtungen_List.OnlyProtected = False
        Me.Beobachtungen_List.Size = New System.Drawing.Size(782, 607)
        Me.Beobachtungen_List.TabIndex = 0
        Me.Beobachtungen_List.TopRowIndex = 2
        '
        'ctlListe
        '
        Me.AllowDrop = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KryptonSplitContainerMain)
        Me.Name = "ctlListe"
        Me.Size = New System.Drawing.Size(1031, 607)
        CType(Me.KryptonSplitContainerMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainerMain.Panel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainerMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonSplitContainerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainerMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Beobachtungen_List As NORNERIO.MultiBaseCS.UserControls.Beobachtungen_List
    Friend WithEvents KryptonSplitContainerMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer

End Class
