Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FFH_Analysis_1
	Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

	'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
	<Diagnostics.DebuggerNonUserCode()>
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
	<Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
		Me.txtArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtArtengruppe = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtStartJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.txtEndJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.cboEPSG = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
		Me.chk_UsePartPlaces = New DevExpress.XtraEditors.CheckEdit()
		Me.chk_UseRatings_Year = New DevExpress.XtraEditors.CheckEdit()
		Me.chk_UseCRatings = New DevExpress.XtraEditors.CheckEdit()
		Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
		Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemArtengruppe = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemStartJahr = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemEndJahr = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemEPSG = New DevExpress.XtraLayout.LayoutControlItem()
		Me.item_UsePartPlaces = New DevExpress.XtraLayout.LayoutControlItem()
		Me.item_UseRatings_Year = New DevExpress.XtraLayout.LayoutControlItem()
		Me.item_UseCRatings = New DevExpress.XtraLayout.LayoutControlItem()
		Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
		CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.LayoutMain.SuspendLayout()
		CType(Me.txtArt, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtArtengruppe, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtStartJahr, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chk_UsePartPlaces.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chk_UseRatings_Year.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chk_UseCRatings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemArtengruppe, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemStartJahr, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.item_UsePartPlaces, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.item_UseRatings_Year, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.item_UseCRatings, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'LayoutMain
		'
		Me.LayoutMain.Controls.Add(Me.txtArt)
		Me.LayoutMain.Controls.Add(Me.txtArtengruppe)
		Me.LayoutMain.Controls.Add(Me.txtStartJahr)
		Me.LayoutMain.Controls.Add(Me.txtEndJahr)
		Me.LayoutMain.Controls.Add(Me.cboEPSG)
		Me.LayoutMain.Controls.Add(Me.chk_UsePartPlaces)
		Me.LayoutMain.Controls.Add(Me.chk_UseRatings_Year)
		Me.LayoutMain.Controls.Add(Me.chk_UseCRatings)
		Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
		Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
		Me.LayoutMain.Name = "LayoutMain"
		Me.LayoutMain.Root = Me.Root
		Me.LayoutMain.Size = New System.Drawing.Size(302, 652)
		Me.LayoutMain.TabIndex = 0
		Me.LayoutMain.Text = "LayoutMain"
		'
		'txtArt
		'
		Me.txtArt.AccessibleDescription = "Art, für die ausgewertet wird."
		Me.txtArt.AccessibleName = "Art"
		Me.txtArt.Name = "txtArt"
		Me.txtArt.TabIndex = 0
		Me.txtArt.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
		'
		'txtArtengruppe
		'
		Me.txtArtengruppe.AccessibleDescription = "Artengruppe, für die ausgewertet wird."
		Me.txtArtengruppe.AccessibleName = "Artengruppe"
		Me.txtArtengruppe.Name = "txtArtengruppe"
		Me.txtArtengruppe.TabIndex = 1
		Me.txtArtengruppe.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
		'
		'txtStartJahr
		'
		Me.txtStartJahr.AccessibleDescription = "Erstes Jahr des Auswertungszeitraums."
		Me.txtStartJahr.AccessibleName = "Startjahr"
		Me.txtStartJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
		Me.txtStartJahr.IsButtonVisible = False
		Me.txtStartJahr.IsReadOnly = False
		Me.txtStartJahr.Name = "txtStartJahr"
		Me.txtStartJahr.TabIndex = 2
		Me.txtStartJahr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
		Me.txtStartJahr.Value = ""
		'
		'txtEndJahr
		'
		Me.txtEndJahr.AccessibleDescription = "Letztes Jahr des Auswertungszeitraums."
		Me.txtEndJahr.AccessibleName = "Endjahr"
		Me.txtEndJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
		Me.txtEndJahr.IsButtonVisible = False
		Me.txtEndJahr.IsReadOnly = False
		Me.txtEndJahr.Name = "txtEndJahr"
		Me.txtEndJahr.TabIndex = 3
		Me.txtEndJahr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
		Me.txtEndJahr.Value = ""
		'
		'cboEPSG
		'
		Me.cboEPSG.AccessibleDescription = "Koordinatensystem, in dem die Koordinaten ausgegeben werden."
		Me.cboEPSG.AccessibleName = "Referenzsystem"
		Me.cboEPSG.Name = "cboEPSG"
		Me.cboEPSG.TabIndex = 4
		'
		'chk_UsePartPlaces
		'
		Me.chk_UsePartPlaces.AccessibleDescription = "Bezieht die Teilgebiete in die Auswertung ein."
		Me.chk_UsePartPlaces.AccessibleName = "Teilgebiete auswerten"
		Me.chk_UsePartPlaces.Name = "chk_UsePartPlaces"
		Me.chk_UsePartPlaces.Properties.Caption = "Teilgebiete auswerten"
		Me.chk_UsePartPlaces.StyleController = Me.LayoutMain
		Me.chk_UsePartPlaces.TabIndex = 5
		'
		'chk_UseRatings_Year
		'
		Me.chk_UseRatings_Year.AccessibleDescription = "Wertet die Jahresbewertungen mit aus."
		Me.chk_UseRatings_Year.AccessibleName = "Jahresbewertungen auswerten"
		Me.chk_UseRatings_Year.Name = "chk_UseRatings_Year"
		Me.chk_UseRatings_Year.Properties.Caption = "Jahresbewertungen auswerten"
		Me.chk_UseRatings_Year.StyleController = Me.LayoutMain
		Me.chk_UseRatings_Year.TabIndex = 6
		'
		'chk_UseCRatings
		'
		Me.chk_UseCRatings.AccessibleDescription = "Gibt die C-Bewertungen mit aus."
		Me.chk_UseCRatings.AccessibleName = "C-Bewertungen ausgeben"
		Me.chk_UseCRatings.Name = "chk_UseCRatings"
		Me.chk_UseCRatings.Properties.Caption = "C-Bewertungen ausgeben"
		Me.chk_UseCRatings.StyleController = Me.LayoutMain
		Me.chk_UseCRatings.TabIndex = 7
		'
		'Root
		'
		Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
		Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
		Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
		Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemArt, Me.itemArtengruppe, Me.itemStartJahr, Me.itemEndJahr, Me.itemEPSG, Me.item_UsePartPlaces, Me.item_UseRatings_Year, Me.item_UseCRatings, Me.spaceRest})
		Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
		Me.Root.Name = "Root"
		Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
		Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}})
		Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Absolute}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100.0R}})
		Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
		Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
		Me.Root.Size = New System.Drawing.Size(302, 652)
		Me.Root.Text = "Optionen"
		Me.Root.TextVisible = True
		'
		'itemArt
		'
		Me.itemArt.Control = Me.txtArt
		Me.itemArt.Location = New System.Drawing.Point(0, 0)
		Me.itemArt.Name = "itemArt"
		Me.itemArt.OptionsTableLayoutItem.ColumnIndex = 0
		Me.itemArt.OptionsTableLayoutItem.RowIndex = 0
		Me.itemArt.Size = New System.Drawing.Size(302, 24)
		Me.itemArt.Text = "Art"
		'
		'itemArtengruppe
		'
		Me.itemArtengruppe.Control = Me.txtArtengruppe
		Me.itemArtengruppe.Location = New System.Drawing.Point(0, 0)
		Me.itemArtengruppe.Name = "itemArtengruppe"
		Me.itemArtengruppe.OptionsTableLayoutItem.ColumnIndex = 0
		Me.itemArtengruppe.OptionsTableLayoutItem.RowIndex = 1
		Me.itemArtengruppe.Size = New System.Drawing.Size(302, 24)
		Me.itemArtengruppe.Text = "Artengruppe"
		'
		'itemStartJahr
		'
		Me.itemStartJahr.Control = Me.txtStartJahr
		Me.itemStartJahr.Location = New System.Drawing.Point(0, 0)
		Me.itemStartJahr.Name = "itemStartJahr"
		Me.itemStartJahr.OptionsTableLayoutItem.ColumnIndex = 0
		Me.itemStartJahr.OptionsTableLayoutItem.RowIndex = 2
		Me.itemStartJahr.Size = New System.Drawing.Size(302, 24)
		Me.itemStartJahr.Text = "Startjahr"
		'
		'itemEndJahr
		'
		Me.itemEndJahr.Control = Me.txtEndJahr
		Me.itemEndJahr.Location = New System.Drawing.Point(0, 0)
		Me.itemEndJahr.Name = "itemEndJahr"
		Me.itemEndJahr.OptionsTableLayoutItem.ColumnIndex = 0
		Me.itemEndJahr.OptionsTableLayoutItem.RowIndex = 3
		Me.itemEndJahr.Size = New System.Drawing.Size(302, 24)
		Me.itemEndJahr.Text = "Endjahr"
		'
		'itemEPSG
		'
		Me.itemEPSG.Control = Me.cboEPSG
		Me.itemEPSG.Location = New System.Drawing.Point(0, 0)
		Me.itemEPSG.Name = "itemEPSG"
		Me.itemEPSG.OptionsTableLayoutItem.ColumnIndex = 0
		Me.itemEPSG.OptionsTableLayoutItem.RowIndex = 4
		Me.itemEPSG.Size = New System.Drawing.Size(302, 24)
		Me.itemEPSG.Text = "Referenzsystem"
		'
		'item_UsePartPlaces
		'
		Me.item_UsePartPlaces.Control = Me.chk_UsePartPlaces
		Me.item_UsePartPlaces.Location = New System.Drawing.Point(0, 0)
		Me.item_UsePartPlaces.Name = "item_UsePartPlaces"
		Me.item_UsePartPlaces.OptionsTableLayoutItem.ColumnIndex = 0
		Me.item_UsePartPlaces.OptionsTableLayoutItem.RowIndex = 5
		Me.item_UsePartPlaces.Size = New System.Drawing.Size(302, 24)
		Me.item_UsePartPlaces.TextVisible = False
		'
		'item_UseRatings_Year
		'
		Me.item_UseRatings_Year.Control = Me.chk_UseRatings_Year
		Me.item_UseRatings_Year.Location = New System.Drawing.Point(0, 0)
		Me.item_UseRatings_Year.Name = "item_UseRatings_Year"
		Me.item_UseRatings_Year.OptionsTableLayoutItem.ColumnIndex = 0
		Me.item_UseRatings_Year.OptionsTableLayoutItem.RowIndex = 6
		Me.item_UseRatings_Year.Size = New System.Drawing.Size(302, 24)
		Me.item_UseRatings_Year.TextVisible = False
		'
		'item_UseCRatings
		'
		Me.item_UseCRatings.Control = Me.chk_UseCRatings
		Me.item_UseCRatings.Location = New System.Drawing.Point(0, 0)
		Me.item_UseCRatings.Name = "item_UseCRatings"
		Me.item_UseCRatings.OptionsTableLayoutItem.ColumnIndex = 0
		Me.item_UseCRatings.OptionsTableLayoutItem.RowIndex = 7
		Me.item_UseCRatings.Size = New System.Drawing.Size(302, 24)
		Me.item_UseCRatings.TextVisible = False
		'
		'spaceRest
		'
		Me.spaceRest.AllowHotTrack = False
		Me.spaceRest.Location = New System.Drawing.Point(0, 0)
		Me.spaceRest.Name = "spaceRest"
		Me.spaceRest.OptionsTableLayoutItem.ColumnIndex = 0
		Me.spaceRest.OptionsTableLayoutItem.ColumnSpan = 1
		Me.spaceRest.OptionsTableLayoutItem.RowIndex = 8
		Me.spaceRest.Size = New System.Drawing.Size(302, 24)
		'
		'FFH_Analysis_1
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
		Me.Controls.Add(Me.LayoutMain)
		Me.Name = "FFH_Analysis_1"
		Me.Size = New System.Drawing.Size(302, 652)
		CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
		Me.LayoutMain.ResumeLayout(False)
		CType(Me.txtArt, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtArtengruppe, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtStartJahr, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboEPSG, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chk_UsePartPlaces.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chk_UseRatings_Year.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chk_UseCRatings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemArt, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemArtengruppe, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemStartJahr, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemEPSG, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.item_UsePartPlaces, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.item_UseRatings_Year, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.item_UseCRatings, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
	Friend WithEvents txtArt As NORNERIO.Standard.Controls.DevEx.FilterTextBox
	Friend WithEvents txtArtengruppe As NORNERIO.Standard.Controls.DevEx.FilterTextBox
	Friend WithEvents txtStartJahr As NORNERIO.Standard.Controls.DevEx.Eingabe
	Friend WithEvents txtEndJahr As NORNERIO.Standard.Controls.DevEx.Eingabe
	Friend WithEvents cboEPSG As NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG
	Friend WithEvents chk_UsePartPlaces As DevExpress.XtraEditors.CheckEdit
	Friend WithEvents chk_UseRatings_Year As DevExpress.XtraEditors.CheckEdit
	Friend WithEvents chk_UseCRatings As DevExpress.XtraEditors.CheckEdit
	Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents itemArtengruppe As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents itemStartJahr As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents itemEndJahr As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents itemEPSG As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents item_UsePartPlaces As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents item_UseRatings_Year As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents item_UseCRatings As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
