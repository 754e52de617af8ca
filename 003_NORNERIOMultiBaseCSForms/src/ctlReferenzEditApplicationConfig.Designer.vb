<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlReferenzEditApplicationConfig
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlReferenzEditApplicationConfig))
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.txtFilterHeader = New NORNERIO.Standard.Controls.Eingabe()
        Me.panFilterHeader = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panFilterHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panFilterHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AllColumns = CType(resources.GetObject("GridGroupingControl.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AllowDropDBFFiles = False
        Me.GridGroupingControl.AllowUserEditColumnPositions = True
        Me.GridGroupingControl.AllowUserResizeColumns = True
        Me.GridGroupingControl.AllowUserResizeRows = False
        Me.GridGroupingControl.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControl.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControl.AppTitle = ""
        Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGroupingControl.ColumnCaptions = CType(resources.GetObject("GridGroupingControl.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControl.ColumnMinWidth = 100
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.ExcludeColumns = CType(resources.GetObject("GridGroupingControl.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingControl.IsCanEditCell = False
        Me.GridGroupingControl.IsReadOnly = False
        Me.GridGroupingControl.IsSetColumnsCaptions = True
        Me.GridGroupingControl.IsSetColumnsPosition = True
        Me.GridGroupingControl.IsSetColumnsWidth = True
        Me.GridGroupingControl.IsSetVisibleColumns = True
        Me.GridGroupingControl.IsShowFilterBar = False
        Me.GridGroupingControl.IsToolTipVisible = True
        Me.GridGroupingControl.IsUseAlternatingRowColor = True
        Me.GridGroupingControl.IsUseAutoColumnWidths = False
        Me.GridGroupingControl.IsUseGridLines = False
        Me.GridGroupingControl.IsUseInternColumnRemove = False
        Me.GridGroupingControl.IsUseInternColumnSelection = False
        Me.GridGroupingControl.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.[Default]
        Me.GridGroupingControl.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.[Default]
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 39)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControl.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.GridGroupingControl.Size = New System.Drawing.Size(1135, 616)
        Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.TabIndex = 32
        Me.GridGroupingControl.Text = "GridGroupingEx1"
        Me.GridGroupingControl.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControl.VersionInfo = "1.0.5.887"
        '
        'txtFilterHeader
        '
        Me.txtFilterHeader.AllowedChars = ""
        Me.txtFilterHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilterHeader.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFilterHeader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFilterHeader.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFilterHeader.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFilterHeader.ButtonTabStop = False
        Me.txtFilterHeader.ButtonToolTip = ""
        Me.txtFilterHeader.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFilterHeader.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtFilterHeader.ContextMenuInt = Nothing
        Me.txtFilterHeader.DisplayMember = ""
        Me.txtFilterHeader.DisplayText = ""
        Me.txtFilterHeader.DropDownWidth = 80
        Me.txtFilterHeader.EingabeToolTip = ""
        Me.txtFilterHeader.Einheit = "Label1"
        Me.txtFilterHeader.EinheitWidth = 30
        Me.txtFilterHeader.ForeColor = System.Drawing.Color.Coral
        Me.txtFilterHeader.IsButtonEnabled = True
        Me.txtFilterHeader.IsButtonVisible = False
        Me.txtFilterHeader.IsCheckForDistinctValues = True
        Me.txtFilterHeader.IsCheckForListItems = False
        Me.txtFilterHeader.IsDisableEvents = False
        Me.txtFilterHeader.IsEinheitVisible = False
        Me.txtFilterHeader.IsLabelBold = False
        Me.txtFilterHeader.IsLabelVisible = True
        Me.txtFilterHeader.IsMultiLine = False
        Me.txtFilterHeader.IsReadOnly = False
        Me.txtFilterHeader.IsShowActiveBackColor = False
        Me.txtFilterHeader.IsSorted = True
        Me.txtFilterHeader.IsUseAdjustWidthComboBox = True
        Me.txtFilterHeader.Label = "Bereich"
        Me.txtFilterHeader.LabelWidth = 169
        Me.txtFilterHeader.Location = New System.Drawing.Point(11, 8)
        Me.txtFilterHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.txtFilterHeader.MaxLength = 0
        Me.txtFilterHeader.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFilterHeader.Name = "txtFilterHeader"
        Me.txtFilterHeader.OLEDBConnection = Nothing
        Me.txtFilterHeader.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFilterHeader.SelectOnFocus = True
        Me.txtFilterHeader.SelectSQL = ""
        Me.txtFilterHeader.Size = New System.Drawing.Size(1112, 21)
        Me.txtFilterHeader.TabIndex = 1
        Me.txtFilterHeader.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFilterHeader.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFilterHeader.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtFilterHeader.TextColor = System.Drawing.Color.Black
        Me.txtFilterHeader.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtFilterHeader.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txtFilterHeader.Value = ""
        Me.txtFilterHeader.ValueMember = ""
        '
        'panFilterHeader
        '
        Me.panFilterHeader.Controls.Add(Me.txtFilterHeader)
        Me.panFilterHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.panFilterHeader.Location = New System.Drawing.Point(0, 0)
        Me.panFilterHeader.Name = "panFilterHeader"
        Me.panFilterHeader.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.panFilterHeader.Size = New System.Drawing.Size(1135, 39)
        Me.panFilterHeader.TabIndex = 33
        '
        'ctlReferenzEditApplicationConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridGroupingControl)
        Me.Controls.Add(Me.panFilterHeader)
        Me.Name = "ctlReferenzEditApplicationConfig"
        Me.Size = New System.Drawing.Size(1135, 655)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panFilterHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panFilterHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridGroupingControl As Standard.Controls.GridGroupingEx
    Friend WithEvents txtFilterHeader As Standard.Controls.Eingabe
    Friend WithEvents panFilterHeader As ComponentFactory.Krypton.Toolkit.KryptonPanel

End Class
