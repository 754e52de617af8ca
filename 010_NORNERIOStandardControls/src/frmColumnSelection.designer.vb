<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmColumnSelection
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.cboTypes = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.Panel_Konfiguration = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.DataGridView = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdON = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdOFF = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.cboTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel_Konfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Konfiguration.SuspendLayout()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = True
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 448)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(348, 38)
        Me.FormFooter.TabIndex = 0
        '
        'cboTypes
        '
        Me.cboTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTypes.DropDownWidth = 198
        Me.cboTypes.FormattingEnabled = True
        Me.cboTypes.Location = New System.Drawing.Point(11, 5)
        Me.cboTypes.Name = "cboTypes"
        Me.cboTypes.Size = New System.Drawing.Size(281, 21)
        Me.cboTypes.Sorted = True
        Me.cboTypes.TabIndex = 2
        '
        'Panel_Konfiguration
        '
        Me.Panel_Konfiguration.Controls.Add(Me.DataGridView)
        Me.Panel_Konfiguration.Controls.Add(Me.cboTypes)
        Me.Panel_Konfiguration.Controls.Add(Me.Header)
        Me.Panel_Konfiguration.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Konfiguration.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Konfiguration.Name = "Panel_Konfiguration"
        Me.Panel_Konfiguration.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel_Konfiguration.Size = New System.Drawing.Size(348, 448)
        Me.Panel_Konfiguration.TabIndex = 7
        '
        'DataGridView
        '
        Me.DataGridView.AllowUserToAddRows = False
        Me.DataGridView.AllowUserToDeleteRows = False
        Me.DataGridView.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Info
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.DataGridView.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView.ColumnHeadersVisible = False
        Me.DataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView.GridStyles.Style = CType(5, ComponentFactory.Krypton.Toolkit.DataGridViewStyle)
        Me.DataGridView.GridStyles.StyleBackground = CType(43, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.DataGridView.Location = New System.Drawing.Point(0, 30)
        Me.DataGridView.Name = "DataGridView"
        Me.DataGridView.ReadOnly = True
        Me.DataGridView.RowHeadersVisible = False
        Me.DataGridView.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView.ShowEditingIcon = False
        Me.DataGridView.Size = New System.Drawing.Size(348, 418)
        Me.DataGridView.TabIndex = 2
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.AutoSize = False
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdON, Me.cmdOFF})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(348, 30)
        Me.Header.TabIndex = 8
        Me.Header.Values.Description = " "
        Me.Header.Values.Heading = ""
        Me.Header.Values.Image = Nothing
        '
        'cmdON
        '
        Me.cmdON.Image = My.Resources.Resources.checkbox
        Me.cmdON.ToolTipTitle = "Ausgewählte Spalten einschalten"
        Me.cmdON.UniqueName = "AD9266F9BE184B0E14B1CB3EA7884107"
        '
        'cmdOFF
        '
        Me.cmdOFF.Image = My.Resources.Resources.checkbox_unchecked
        Me.cmdOFF.ToolTipTitle = "Ausgewähle Spalten ausschalten"
        Me.cmdOFF.UniqueName = "F55EA90B495E46E6289200A63F783AA7"
        '
        'frmColumnSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(348, 486)
        Me.Controls.Add(Me.Panel_Konfiguration)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmColumnSelection"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Spaltenkonfiguration"
        CType(Me.cboTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel_Konfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Konfiguration.ResumeLayout(False)
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents cboTypes As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents Panel_Konfiguration As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents DataGridView As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdON As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdOFF As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
