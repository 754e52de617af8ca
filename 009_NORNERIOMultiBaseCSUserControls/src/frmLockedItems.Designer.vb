<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLockedItems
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLockedItems))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.SimpleFilterBar = New NORNERIO.Standard.Controls.SimpleFilterBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageListIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cboEntity = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonHeader1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 491)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = False
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(727, 38)
        Me.FormFooter.TabIndex = 9
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControl.Appearance.RowHeaderCell.WrapText = False
        Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.GridOfficeScrollBars = Syncfusion.Windows.Forms.OfficeScrollBars.Office2007
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 72)
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.NestedTableGroupOptions.ShowCaptionSummaryCells = False
        Me.GridGroupingControl.Office2007ScrollBarsColorScheme = CType(-1, Syncfusion.Windows.Forms.Office2007ColorScheme)
        Me.GridGroupingControl.Office2010ScrollBarsColorScheme = CType(-1, Syncfusion.Windows.Forms.Office2010ColorScheme)
        Me.GridGroupingControl.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.GridGroupingControl.Size = New System.Drawing.Size(727, 324)
        Me.GridGroupingControl.TabIndex = 10
        Me.GridGroupingControl.TableDescriptor.AllowEdit = False
        Me.GridGroupingControl.TableDescriptor.AllowNew = False
        Me.GridGroupingControl.TableDescriptor.AllowRemove = False
        Me.GridGroupingControl.TableOptions.AllowSelection = Syncfusion.Windows.Forms.Grid.GridSelectionFlags.Row
        Me.GridGroupingControl.TableOptions.ColumnsMaxLengthStrategy = Syncfusion.Windows.Forms.Grid.Grouping.GridColumnsMaxLengthStrategy.FirstNRecords
        Me.GridGroupingControl.TableOptions.ListBoxSelectionColorOptions = Syncfusion.Windows.Forms.Grid.Grouping.GridListBoxSelectionColorOptions.ApplySelectionColor
        Me.GridGroupingControl.TableOptions.ShowTableRowHeaderAsCoveredRange = False
        Me.GridGroupingControl.Text = "GridGroupingControl1"
        Me.GridGroupingControl.ThemesEnabled = False
        Me.GridGroupingControl.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControl.VersionInfo = "9.104.0.20"
        Me.GridGroupingControl.WantTabKey = False
        '
        'SimpleFilterBar
        '
        Me.SimpleFilterBar.AllowChangeWildCardModus = False
        Me.SimpleFilterBar.AllowKlammern = True
        Me.SimpleFilterBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SimpleFilterBar.AutoStartSearch = True
        Me.SimpleFilterBar.BackColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBar.BackgroundColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBar.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.DBMSUnknown
        Me.SimpleFilterBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SimpleFilterBar.ExcludeColumns = CType(resources.GetObject("SimpleFilterBar.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBar.FieldCaptions = CType(resources.GetObject("SimpleFilterBar.FieldCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.SimpleFilterBar.FilterText = ""
        Me.SimpleFilterBar.HeaderDescription = "Description"
        Me.SimpleFilterBar.HeaderIcon = Nothing
        Me.SimpleFilterBar.HeaderTitle = "KryptonHeader1"
        Me.SimpleFilterBar.Image = Nothing
        Me.SimpleFilterBar.KeyFieldName = ""
        Me.SimpleFilterBar.Location = New System.Drawing.Point(0, 396)
        Me.SimpleFilterBar.Margin = New System.Windows.Forms.Padding(4)
        Me.SimpleFilterBar.MaximumSize = New System.Drawing.Size(2000, 0)
        Me.SimpleFilterBar.MaxRows = 0
        Me.SimpleFilterBar.MinimumSize = New System.Drawing.Size(0, 95)
        Me.SimpleFilterBar.Name = "SimpleFilterBar"
        Me.SimpleFilterBar.NumericFields = CType(resources.GetObject("SimpleFilterBar.NumericFields"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBar.ReturnBindingSource = True
        Me.SimpleFilterBar.ShowFieldSelector = True
        Me.SimpleFilterBar.Size = New System.Drawing.Size(727, 95)
        Me.SimpleFilterBar.TabIndex = 11
        Me.SimpleFilterBar.WildCardModus = NORNERIO.Standard.Controls.SimpleFilterBar.eWildCardModus.VornUndHinten
        '
        'ImageListIcons
        '
        Me.ImageListIcons.ImageStream = CType(resources.GetObject("ImageListIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListIcons.Images.SetKeyName(0, "Folder_Breit.png")
        Me.ImageListIcons.Images.SetKeyName(1, "Linie_Breit.png")
        Me.ImageListIcons.Images.SetKeyName(2, "Polygon_Breit.png")
        Me.ImageListIcons.Images.SetKeyName(3, "Punkte_Breit.png")
        Me.ImageListIcons.Images.SetKeyName(4, "shp_unklar_breit.png")
        Me.ImageListIcons.Images.SetKeyName(5, "Locked_Breit.png")
        Me.ImageListIcons.Images.SetKeyName(6, "UnLocked_Breit.png")
        Me.ImageListIcons.Images.SetKeyName(7, "Empty_Breit.png")
        Me.ImageListIcons.Images.SetKeyName(8, "lock.png")
        Me.ImageListIcons.Images.SetKeyName(9, "lock_open.png")
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.cboEntity)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel.Size = New System.Drawing.Size(727, 41)
        Me.KryptonPanel.TabIndex = 12
        '
        'cboEntity
        '
        Me.cboEntity.AllowedChars = ""
        Me.cboEntity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEntity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboEntity.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboEntity.BackGroundColor = System.Drawing.Color.Empty
        Me.cboEntity.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboEntity.ButtonTabStop = False
        Me.cboEntity.ButtonToolTip = ""
        Me.cboEntity.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboEntity.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboEntity.ContextMenuInt = Nothing
        Me.cboEntity.DisplayMember = ""
        Me.cboEntity.DisplayText = ""
        Me.cboEntity.EingabeToolTip = ""
        Me.cboEntity.Einheit = "Label1"
        Me.cboEntity.EinheitWidth = 30
        Me.cboEntity.ForeColor = System.Drawing.Color.Coral
        Me.cboEntity.IsButtonEnabled = True
        Me.cboEntity.IsButtonVisible = False
        Me.cboEntity.IsCheckForDistinctValues = True
        Me.cboEntity.IsCheckForListItems = False
        Me.cboEntity.IsDisableEvents = False
        Me.cboEntity.IsEinheitVisible = False
        Me.cboEntity.IsLabelBold = False
        Me.cboEntity.IsLabelVisible = True
        Me.cboEntity.IsMultiLine = False
        Me.cboEntity.IsReadOnly = False
        Me.cboEntity.IsShowActiveBackColor = False
        Me.cboEntity.IsSorted = True
        Me.cboEntity.Label = "Tabelle"
        Me.cboEntity.LabelWidth = 170
        Me.cboEntity.Location = New System.Drawing.Point(9, 11)
        Me.cboEntity.Margin = New System.Windows.Forms.Padding(0)
        Me.cboEntity.MaxLength = 0
        Me.cboEntity.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboEntity.Name = "cboEntity"
        Me.cboEntity.OLEDBConnection = Nothing
        Me.cboEntity.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboEntity.SelectOnFocus = True
        Me.cboEntity.SelectSQL = ""
        Me.cboEntity.Size = New System.Drawing.Size(709, 21)
        Me.cboEntity.TabIndex = 7
        Me.cboEntity.TextActiveBackColor = System.Drawing.Color.White
        Me.cboEntity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboEntity.TextBackColor = System.Drawing.Color.White
        Me.cboEntity.TextColor = System.Drawing.Color.Black
        Me.cboEntity.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboEntity.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboEntity.Value = ""
        Me.cboEntity.ValueMember = ""
        '
        'KryptonHeader1
        '
        Me.KryptonHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader1.Name = "KryptonHeader1"
        Me.KryptonHeader1.Size = New System.Drawing.Size(727, 31)
        Me.KryptonHeader1.TabIndex = 13
        Me.KryptonHeader1.Values.Description = ""
        Me.KryptonHeader1.Values.Heading = "Geschützte Elemente"
        Me.KryptonHeader1.Values.Image = Nothing
        '
        'frmLockedItems
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(727, 529)
        Me.Controls.Add(Me.GridGroupingControl)
        Me.Controls.Add(Me.KryptonPanel)
        Me.Controls.Add(Me.KryptonHeader1)
        Me.Controls.Add(Me.SimpleFilterBar)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLockedItems"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents SimpleFilterBar As NORNERIO.Standard.Controls.SimpleFilterBar
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageListIcons As System.Windows.Forms.ImageList
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cboEntity As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonHeader1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
End Class
