<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlDBUser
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlDBUser))
        Me.DataGridView = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.Benutzername = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Anmeldename = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Computername = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Datum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Refresh = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView
        '
        Me.DataGridView.AllowUserToAddRows = False
        Me.DataGridView.AllowUserToDeleteRows = False
        Me.DataGridView.AllowUserToResizeColumns = False
        Me.DataGridView.AllowUserToResizeRows = False
        Me.DataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Benutzername, Me.Anmeldename, Me.Computername, Me.Datum})
        Me.DataGridView.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
        Me.DataGridView.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundCustom1
        Me.DataGridView.Location = New System.Drawing.Point(0, 39)
        Me.DataGridView.Name = "DataGridView"
        Me.DataGridView.ReadOnly = True
        Me.DataGridView.RowHeadersVisible = False
        Me.DataGridView.Size = New System.Drawing.Size(356, 198)
        Me.DataGridView.TabIndex = 0
        '
        'Benutzername
        '
        Me.Benutzername.HeaderText = "Benutzername"
        Me.Benutzername.Name = "Benutzername"
        Me.Benutzername.ReadOnly = True
        '
        'Anmeldename
        '
        Me.Anmeldename.HeaderText = "Anmeldename"
        Me.Anmeldename.Name = "Anmeldename"
        Me.Anmeldename.ReadOnly = True
        '
        'Computername
        '
        Me.Computername.HeaderText = "Computername"
        Me.Computername.Name = "Computername"
        Me.Computername.ReadOnly = True
        '
        'Datum
        '
        Me.Datum.HeaderText = "Datum / Anmeldezeit"
        Me.Datum.Name = "Datum"
        Me.Datum.ReadOnly = True
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.Refresh})
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.Header1.Size = New System.Drawing.Size(356, 30)
        Me.Header1.TabIndex = 1
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Aktuell angemeldete Datenbankbenutzer"
        Me.Header1.Values.Image = Nothing
        '
        'Refresh
        '
        Me.Refresh.Image = CType(resources.GetObject("Refresh.Image"), System.Drawing.Image)
        Me.Refresh.ToolTipBody = "Aktualisiert die Benutzerliste"
        Me.Refresh.ToolTipImage = CType(resources.GetObject("Refresh.ToolTipImage"), System.Drawing.Image)
        Me.Refresh.ToolTipTitle = "Aktualisieren"
        Me.Refresh.UniqueName = "876404A68C24494D36AABB58591200A5"
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'ctlDBUser
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.Header1)
        Me.Controls.Add(Me.DataGridView)
        Me.Name = "ctlDBUser"
        Me.Size = New System.Drawing.Size(356, 237)
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Benutzername As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Anmeldename As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Computername As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Datum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Refresh As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager

End Class
