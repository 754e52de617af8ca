Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlListe
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.SplitterMain = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Me.Beobachtungen_List = New NORNERIO.MultiBaseCS.UserControls.DevEx.Beobachtungen_List()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitterMain
        '
        Me.SplitterMain.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
        Me.SplitterMain.Horizontal = True
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        Me.SplitterMain.Panel1.Controls.Add(Me.Beobachtungen_List)
        Me.SplitterMain.Panel1.Text = "Panel1"
        Me.SplitterMain.Panel2.Text = "Panel2"
        Me.SplitterMain.Size = New System.Drawing.Size(1031, 607)
        Me.SplitterMain.SplitterPosition = 350
        Me.SplitterMain.TabIndex = 0
        '
        'Beobachtungen_List
        '
        Me.Beobachtungen_List.AllowMultiSelect = True
        Me.Beobachtungen_List.Application = Nothing
        Me.Beobachtungen_List.CanShowFilterBar = False
        Me.Beobachtungen_List.DisableUserSQL = False
        Me.Beobachtungen_List.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Beobachtungen_List.FilterText = ""
        Me.Beobachtungen_List.IsContextMenuEnabled = True
        Me.Beobachtungen_List.IsShowSQLFilter = False
        Me.Beobachtungen_List.Location = New System.Drawing.Point(0, 0)
        Me.Beobachtungen_List.MaxListCount = 1000
        Me.Beobachtungen_List.MustReload = False
        Me.Beobachtungen_List.Name = "Beobachtungen_List"
        Me.Beobachtungen_List.NoFalse = False
        Me.Beobachtungen_List.NoIntern = False
        Me.Beobachtungen_List.OnlyProtected = False
        Me.Beobachtungen_List.Size = New System.Drawing.Size(1031, 607)
        Me.Beobachtungen_List.TabIndex = 0
        '
        'ctlListe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.SplitterMain)
        Me.Name = "ctlListe"
        Me.Size = New System.Drawing.Size(1031, 607)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitterMain As NORNERIO.Standard.Controls.DevEx.SplitterEx
    Friend WithEvents Beobachtungen_List As NORNERIO.MultiBaseCS.UserControls.DevEx.Beobachtungen_List

End Class
End Namespace
