<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlLicense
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlLicense))
        Me.DataGridView = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.Beschreibung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Wert = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.btnRefresh = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView
        '
        Me.DataGridView.AllowUserToAddRows = False
        Me.DataGridView.AllowUserToDeleteRows = False
        Me.DataGridView.AllowUserToResizeColumns = False
        Me.DataGridView.AllowUserToResizeRows = False
        Me.DataGridView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Beschreibung, Me.Wert})
        Me.DataGridView.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
        Me.DataGridView.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundCustom1
        Me.DataGridView.Location = New System.Drawing.Point(0, 39)
        Me.DataGridView.Name = "DataGridView"
        Me.DataGridView.ReadOnly = True
        Me.DataGridView.RowHeadersVisible = False
        Me.DataGridView.Size = New System.Drawing.Size(356, 198)
        Me.DataGridView.TabIndex = 0
        '
        'Beschreibung
        '
        Me.Beschreibung.FillWeight = 30.0!
        Me.Beschreibung.HeaderText = "Beschreibung"
        Me.Beschreibung.Name = "Beschreibung"
        Me.Beschreibung.ReadOnly = True
        Me.Beschreibung.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Wert
        '
        Me.Wert.FillWeight = 70.0!
        Me.Wert.HeaderText = "Wert"
        Me.Wert.Name = "Wert"
        Me.Wert.ReadOnly = True
        Me.Wert.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.btnRefresh})
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(356, 30)
        Me.Header1.TabIndex = 2
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Lizenzinformationen"
        Me.Header1.Values.Image = Nothing
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.ToolTipBody = "Aktualisiert die Benutzerliste"
        Me.btnRefresh.ToolTipImage = CType(resources.GetObject("btnRefresh.ToolTipImage"), System.Drawing.Image)
        Me.btnRefresh.ToolTipTitle = "Aktualisieren"
        Me.btnRefresh.UniqueName = "876404A68C24494D36AABB58591200A5"
        '
        'ctlLicense
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.Header1)
        Me.Controls.Add(Me.DataGridView)
        Me.Name = "ctlLicense"
        Me.Size = New System.Drawing.Size(356, 237)
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DataGridView As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents Beschreibung As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Wert As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents btnRefresh As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
