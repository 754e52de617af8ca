<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlGMapCache
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlGMapCache))
        Me.DataGridView = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.Bezeichnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tiles = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Min_InsertDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdRefresh = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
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
        Me.DataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Bezeichnung, Me.Tiles, Me.Min_InsertDate})
        Me.DataGridView.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
        Me.DataGridView.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundCustom1
        Me.DataGridView.Location = New System.Drawing.Point(0, 39)
        Me.DataGridView.Name = "DataGridView"
        Me.DataGridView.ReadOnly = True
        Me.DataGridView.RowHeadersVisible = False
        Me.DataGridView.Size = New System.Drawing.Size(356, 198)
        Me.DataGridView.TabIndex = 0
        '
        'Bezeichnung
        '
        Me.Bezeichnung.HeaderText = "Bezeichnung"
        Me.Bezeichnung.Name = "Bezeichnung"
        Me.Bezeichnung.ReadOnly = True
        '
        'Tiles
        '
        Me.Tiles.HeaderText = "Kacheln"
        Me.Tiles.Name = "Tiles"
        Me.Tiles.ReadOnly = True
        '
        'Min_InsertDate
        '
        Me.Min_InsertDate.HeaderText = "Älteste Kachel"
        Me.Min_InsertDate.Name = "Min_InsertDate"
        Me.Min_InsertDate.ReadOnly = True
        '
        'Header1
        '
        Me.Header1.AllowButtonSpecToolTips = True
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdRefresh})
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(356, 30)
        Me.Header1.TabIndex = 1
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "WebTileServer Kartencache"
        Me.Header1.Values.Image = Nothing
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Image = CType(resources.GetObject("cmdRefresh.Image"), System.Drawing.Image)
        Me.cmdRefresh.ToolTipBody = "Aktualisiert die Benutzerliste"
        Me.cmdRefresh.ToolTipImage = CType(resources.GetObject("cmdRefresh.ToolTipImage"), System.Drawing.Image)
        Me.cmdRefresh.ToolTipTitle = "Aktualisieren"
        Me.cmdRefresh.UniqueName = "876404A68C24494D36AABB58591200A5"
        '
        'ctlGMapCache
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.Header1)
        Me.Controls.Add(Me.DataGridView)
        Me.Name = "ctlGMapCache"
        Me.Size = New System.Drawing.Size(356, 237)
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DataGridView As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Bezeichnung As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tiles As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Min_InsertDate As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdRefresh As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
