<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditTable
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
        Dim DefaultGridFilterFactory2 As GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory = New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory()
        Me.btnUebernehmen = New System.Windows.Forms.Button()
        Me.KryptonHG = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.btn_Add = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.btn_Delete = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.DataGridView = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.FilterExtender = New GridViewExtensions.DataGridFilterExtender(Me.components)
        CType(Me.KryptonHG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHG.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHG.Panel.SuspendLayout()
        Me.KryptonHG.SuspendLayout()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilterExtender, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnUebernehmen
        '
        Me.btnUebernehmen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUebernehmen.Location = New System.Drawing.Point(523, 350)
        Me.btnUebernehmen.Name = "btnUebernehmen"
        Me.btnUebernehmen.Size = New System.Drawing.Size(75, 23)
        Me.btnUebernehmen.TabIndex = 36
        Me.btnUebernehmen.Text = "B&eenden"
        Me.btnUebernehmen.UseVisualStyleBackColor = True
        '
        'KryptonHG
        '
        Me.KryptonHG.AllowButtonSpecToolTips = True
        Me.KryptonHG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHG.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.btn_Add, Me.btn_Delete})
        Me.KryptonHG.GroupBorderStyle = CType(11, ComponentFactory.Krypton.Toolkit.PaletteBorderStyle)
        Me.KryptonHG.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHG.Name = "KryptonHG"
        '
        'KryptonHG.Panel
        '
        Me.KryptonHG.Panel.Controls.Add(Me.DataGridView)
        Me.KryptonHG.Panel.Padding = New System.Windows.Forms.Padding(0, 20, 0, 0)
        Me.KryptonHG.Size = New System.Drawing.Size(610, 344)
        Me.KryptonHG.TabIndex = 38
        Me.KryptonHG.ValuesPrimary.Image = Nothing
        Me.KryptonHG.ValuesSecondary.Heading = " "
        '
        'btn_Add
        '
        Me.btn_Add.ToolTipBody = "neuen Eintrag hinzufügen"
        Me.btn_Add.UniqueName = "btn_Add"
        '
        'btn_Delete
        '
        Me.btn_Delete.ToolTipBody = "markierte Einträge entfernen"
        Me.btn_Delete.UniqueName = "btn_Delete"
        '
        'DataGridView
        '
        Me.DataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
        Me.DataGridView.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.DataGridView.Location = New System.Drawing.Point(0, 20)
        Me.DataGridView.Name = "DataGridView"
        Me.DataGridView.RowTemplate.Height = 24
        Me.DataGridView.Size = New System.Drawing.Size(608, 271)
        Me.DataGridView.TabIndex = 0
        '
        'FilterExtender
        '
        Me.FilterExtender.DataGridView = Nothing
        DefaultGridFilterFactory2.CreateDistinctGridFilters = False
        DefaultGridFilterFactory2.DefaultGridFilterType = GetType(GridViewExtensions.GridFilters.TextGridFilter)
        DefaultGridFilterFactory2.DefaultShowDateInBetweenOperator = False
        DefaultGridFilterFactory2.DefaultShowNumericInBetweenOperator = False
        DefaultGridFilterFactory2.HandleEnumerationTypes = True
        DefaultGridFilterFactory2.MaximumDistinctValues = 20
        Me.FilterExtender.FilterFactory = DefaultGridFilterFactory2
        Me.FilterExtender.FilterText = ""
        '
        'frmEditTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(610, 385)
        Me.Controls.Add(Me.btnUebernehmen)
        Me.Controls.Add(Me.KryptonHG)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditTable"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmEditBerufe"
        CType(Me.KryptonHG.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHG.Panel.ResumeLayout(False)
        CType(Me.KryptonHG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHG.ResumeLayout(False)
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilterExtender, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnUebernehmen As System.Windows.Forms.Button
    Friend WithEvents KryptonHG As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents DataGridView As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents FilterExtender As GridViewExtensions.DataGridFilterExtender
    Friend WithEvents btn_Add As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents btn_Delete As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup

End Class
