Imports System.ComponentModel
Imports DevExpress.XtraLayout
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors

Namespace DevEx
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmEditQuery
	Inherits NORNERIO.Standard.Controls.DevEx.frmBase

	Private Const cRegistryName As String = "Forms.frmEditQuery"
	Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
	Private _FilterFields As NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields
	Private _QueryBuilderItem As NORNERIO.MultiBaseCS.BaseClasses.clsQueryBuilderItem

	' Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components?.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	' Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer

	' Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
	' Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
	' Das Bearbeiten mit dem Code-Editor ist nicht möglich.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
		Me.cboSuchfeld = New DevExpress.XtraEditors.ComboBoxEdit()
		Me.cboRelation = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.cboSuchwert = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.txtSuchwert = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.dtSuchwert = New DevExpress.XtraEditors.DateEdit()
		Me.txtUseRefTableValue = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.txtWildcard = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.txtSearchChildArten = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
		Me.itemSuchfeld = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemRelation = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemSuchwert = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemSuchwertFilter = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemSuchwertDatum = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemUseRefTableValue = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemWildcard = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemSearchChildArten = New DevExpress.XtraLayout.LayoutControlItem()
		Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
		CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.LayoutMain.SuspendLayout()
		CType(Me.cboSuchfeld.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboRelation, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboSuchwert, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtSuchwert, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.dtSuchwert.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtUseRefTableValue, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtWildcard, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtSearchChildArten, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemSuchfeld, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemRelation, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemSuchwert, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemSuchwertFilter, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemSuchwertDatum, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemUseRefTableValue, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemWildcard, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemSearchChildArten, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'LayoutMain
		'
		Me.LayoutMain.Controls.Add(Me.cboSuchfeld)
		Me.LayoutMain.Controls.Add(Me.cboRelation)
		Me.LayoutMain.Controls.Add(Me.cboSuchwert)
		Me.LayoutMain.Controls.Add(Me.txtSuchwert)
		Me.LayoutMain.Controls.Add(Me.dtSuchwert)
		Me.LayoutMain.Controls.Add(Me.txtUseRefTableValue)
		Me.LayoutMain.Controls.Add(Me.txtWildcard)
		Me.LayoutMain.Controls.Add(Me.txtSearchChildArten)
		Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
		Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
		Me.LayoutMain.Name = "LayoutMain"
		Me.LayoutMain.Root = Me.Root
		Me.LayoutMain.Size = New System.Drawing.Size(620, 198)
		Me.LayoutMain.TabIndex = 0
		Me.LayoutMain.Text = "LayoutMain"
		'
		'cboSuchfeld
		'
		Me.cboSuchfeld.AccessibleDescription = "Feld, auf das der Filter wirkt."
		Me.cboSuchfeld.AccessibleName = "Suchfeld"
		Me.cboSuchfeld.Location = New System.Drawing.Point(96, 40)
		Me.cboSuchfeld.Name = "cboSuchfeld"
		Me.cboSuchfeld.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		Me.cboSuchfeld.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
		Me.cboSuchfeld.Size = New System.Drawing.Size(374, 20)
		Me.cboSuchfeld.TabIndex = 0
		'
		'cboRelation
		'
		Me.cboRelation.AccessibleDescription = "Vergleich zwischen Suchfeld und Suchwert."
		Me.cboRelation.AccessibleName = "Relation"
		Me.cboRelation.Location = New System.Drawing.Point(96, 65)
		Me.cboRelation.Name = "cboRelation"
		Me.cboRelation.Size = New System.Drawing.Size(374, 21)
		Me.cboRelation.TabIndex = 1
		Me.cboRelation.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Liste
		'
		'cboSuchwert
		'
		Me.cboSuchwert.AccessibleDescription = "Der Wert, nach dem gefiltert wird."
		Me.cboSuchwert.AccessibleName = "Suchwert"
		Me.cboSuchwert.Location = New System.Drawing.Point(96, 90)
		Me.cboSuchwert.Name = "cboSuchwert"
		Me.cboSuchwert.Size = New System.Drawing.Size(374, 21)
		Me.cboSuchwert.TabIndex = 2
		Me.cboSuchwert.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Liste
		'
		'txtSuchwert
		'
		Me.txtSuchwert.AccessibleDescription = "Der Wert, nach dem gefiltert wird."
		Me.txtSuchwert.AccessibleName = "Suchwert"
		Me.txtSuchwert.Location = New System.Drawing.Point(96, 90)
		Me.txtSuchwert.Name = "txtSuchwert"
		Me.txtSuchwert.Size = New System.Drawing.Size(374, 21)
		Me.txtSuchwert.TabIndex = 3
		'
		'dtSuchwert
		'
		Me.dtSuchwert.AccessibleDescription = "Das Datum, nach dem gefiltert wird."
		Me.dtSuchwert.AccessibleName = "Suchwert"
		Me.dtSuchwert.EditValue = Nothing
		Me.dtSuchwert.Location = New System.Drawing.Point(96, 90)
		Me.dtSuchwert.Name = "dtSuchwert"
		Me.dtSuchwert.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		Me.dtSuchwert.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
		Me.dtSuchwert.Properties.Mask.EditMask = "dd.MM.yyyy"
		Me.dtSuchwert.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
		Me.dtSuchwert.Properties.Mask.UseMaskAsDisplayFormat = True
		Me.dtSuchwert.Properties.NullText = ""
		Me.dtSuchwert.Properties.ShowClear = True
		Me.dtSuchwert.Properties.ShowToday = True
		Me.dtSuchwert.Size = New System.Drawing.Size(374, 21)
		Me.dtSuchwert.TabIndex = 4
		'
		'txtUseRefTableValue
		'
		Me.txtUseRefTableValue.AccessibleDescription = "Sucht im Klartext statt im Schlüsselwert."
		Me.txtUseRefTableValue.AccessibleName = "Text statt Schlüsselwert"
		Me.txtUseRefTableValue.Location = New System.Drawing.Point(96, 115)
		Me.txtUseRefTableValue.Name = "txtUseRefTableValue"
		Me.txtUseRefTableValue.Size = New System.Drawing.Size(374, 22)
		Me.txtUseRefTableValue.TabIndex = 5
		Me.txtUseRefTableValue.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Liste
		'
		'txtWildcard
		'
		Me.txtWildcard.AccessibleDescription = "Sucht mit Platzhalterzeichen an beiden Enden."
		Me.txtWildcard.AccessibleName = "Mit Platzhalterzeichen"
		Me.txtWildcard.Location = New System.Drawing.Point(96, 139)
		Me.txtWildcard.Name = "txtWildcard"
		Me.txtWildcard.Size = New System.Drawing.Size(374, 22)
		Me.txtWildcard.TabIndex = 6
		Me.txtWildcard.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Liste
		'
		'txtSearchChildArten
		'
		Me.txtSearchChildArten.AccessibleDescription = "Bezieht untergeordnete Arten und Synonyme in die Suche ein."
		Me.txtSearchChildArten.AccessibleName = "Mit untergeordneten Arten und Synonymen"
		Me.txtSearchChildArten.Location = New System.Drawing.Point(96, 163)
		Me.txtSearchChildArten.Name = "txtSearchChildArten"
		Me.txtSearchChildArten.Size = New System.Drawing.Size(374, 22)
		Me.txtSearchChildArten.TabIndex = 7
		Me.txtSearchChildArten.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Liste
		'
		'Root
		'
		Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
		Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
		Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
		Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSuchfeld, Me.itemRelation, Me.itemSuchwert, Me.itemSuchwertFilter, Me.itemSuchwertDatum, Me.itemUseRefTableValue, Me.itemWildcard, Me.itemSearchChildArten})
		Me.Root.Name = "Root"
		Me.Root.Size = New System.Drawing.Size(620, 198)
		Me.Root.Text = "Filter definieren"
		Me.Root.TextVisible = True
		'
		'itemSuchfeld
		'
		Me.itemSuchfeld.Control = Me.cboSuchfeld
		Me.itemSuchfeld.Location = New System.Drawing.Point(0, 0)
		Me.itemSuchfeld.Name = "itemSuchfeld"
		Me.itemSuchfeld.Size = New System.Drawing.Size(600, 24)
		Me.itemSuchfeld.Text = "&Suchfeld"
		'
		'itemRelation
		'
		Me.itemRelation.Control = Me.cboRelation
		Me.itemRelation.Location = New System.Drawing.Point(0, 24)
		Me.itemRelation.Name = "itemRelation"
		Me.itemRelation.Size = New System.Drawing.Size(600, 25)
		Me.itemRelation.Text = "&Relation"
		'
		'itemSuchwert
		'
		Me.itemSuchwert.Control = Me.cboSuchwert
		Me.itemSuchwert.Location = New System.Drawing.Point(0, 49)
		Me.itemSuchwert.Name = "itemSuchwert"
		Me.itemSuchwert.Size = New System.Drawing.Size(600, 25)
		Me.itemSuchwert.Text = "Such&wert"
		'
		'itemSuchwertFilter
		'
		Me.itemSuchwertFilter.Control = Me.txtSuchwert
		Me.itemSuchwertFilter.Location = New System.Drawing.Point(0, 74)
		Me.itemSuchwertFilter.Name = "itemSuchwertFilter"
		Me.itemSuchwertFilter.Size = New System.Drawing.Size(600, 25)
		Me.itemSuchwertFilter.Text = "Such&wert"
		Me.itemSuchwertFilter.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
		'
		'itemSuchwertDatum
		'
		Me.itemSuchwertDatum.Control = Me.dtSuchwert
		Me.itemSuchwertDatum.Location = New System.Drawing.Point(0, 99)
		Me.itemSuchwertDatum.Name = "itemSuchwertDatum"
		Me.itemSuchwertDatum.Size = New System.Drawing.Size(600, 25)
		Me.itemSuchwertDatum.Text = "Such&wert"
		Me.itemSuchwertDatum.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
		'
		'itemUseRefTableValue
		'
		Me.itemUseRefTableValue.Control = Me.txtUseRefTableValue
		Me.itemUseRefTableValue.Location = New System.Drawing.Point(0, 124)
		Me.itemUseRefTableValue.Name = "itemUseRefTableValue"
		Me.itemUseRefTableValue.Size = New System.Drawing.Size(600, 26)
		Me.itemUseRefTableValue.Text = "&Text statt Schlüsselwert"
		'
		'itemWildcard
		'
		Me.itemWildcard.Control = Me.txtWildcard
		Me.itemWildcard.Location = New System.Drawing.Point(0, 150)
		Me.itemWildcard.Name = "itemWildcard"
		Me.itemWildcard.Size = New System.Drawing.Size(600, 26)
		Me.itemWildcard.Text = "Mit &Platzhalterzeichen"
		'
		'itemSearchChildArten
		'
		Me.itemSearchChildArten.Control = Me.txtSearchChildArten
		Me.itemSearchChildArten.Location = New System.Drawing.Point(0, 176)
		Me.itemSearchChildArten.Name = "itemSearchChildArten"
		Me.itemSearchChildArten.Size = New System.Drawing.Size(600, 26)
		Me.itemSearchChildArten.Text = "Mit &untergeordneten Arten und Synonymen"
		'
		'FormFooter
		'
		Me.FormFooter.AccessibleDescription = "Schaltflächen zum Übernehmen oder Verwerfen des Filters."
		Me.FormFooter.AccessibleName = "Fußleiste"
		Me.FormFooter.ApplyButtonEnabled = False
		Me.FormFooter.ApplyButtonText = "&Übernehmen"
		Me.FormFooter.ApplyButtonVisible = False
		Me.FormFooter.CancelButtonEnabled = True
		Me.FormFooter.CancelButtonText = "&Abbrechen"
		Me.FormFooter.CancelButtonVisible = True
		Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.FormFooter.HelpButtonEnabled = True
		Me.FormFooter.HelpButtonText = "&Hilfe"
		Me.FormFooter.HelpButtonVisible = False
		Me.FormFooter.LabelText = ""
		Me.FormFooter.LabelVisible = False
		Me.FormFooter.Location = New System.Drawing.Point(0, 198)
		Me.FormFooter.Name = "FormFooter"
		Me.FormFooter.OKButtonEnabled = True
		Me.FormFooter.OKButtonText = "&OK"
		Me.FormFooter.OKButtonVisible = True
		Me.FormFooter.ProgressMaximum = 100
		Me.FormFooter.ProgressMinimum = 0
		Me.FormFooter.ProgressStep = 10
		Me.FormFooter.ProgressValue = 0
		Me.FormFooter.ProgressVisible = False
		Me.FormFooter.Size = New System.Drawing.Size(620, 38)
		Me.FormFooter.TabIndex = 8
		'
		'frmEditQuery
		'
		Me.AccessibleDescription = "Dialog, der einen Filter aus Suchfeld, Relation und Suchwert zusammenstellt."
		Me.AccessibleName = "Filter definieren"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(620, 236)
		Me.Controls.Add(Me.LayoutMain)
		Me.Controls.Add(Me.FormFooter)
		Me.IconOptions.ShowIcon = False
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmEditQuery"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Filterkriterium"
		CType(Me.itemSearchChildArten, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemWildcard, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemUseRefTableValue, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemSuchwertDatum, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemSuchwertFilter, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemSuchwert, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemRelation, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemSuchfeld, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtSearchChildArten, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtWildcard, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtUseRefTableValue, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.dtSuchwert.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtSuchwert, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboSuchwert, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboRelation, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboSuchfeld.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
		Me.LayoutMain.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
	Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
	Friend WithEvents cboSuchfeld As DevExpress.XtraEditors.ComboBoxEdit
	Friend WithEvents itemSuchfeld As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents cboRelation As NORNERIO.Standard.Controls.DevEx.Eingabe
	Friend WithEvents itemRelation As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents cboSuchwert As NORNERIO.Standard.Controls.DevEx.Eingabe
	Friend WithEvents itemSuchwert As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtSuchwert As NORNERIO.Standard.Controls.DevEx.FilterTextBox
	Friend WithEvents itemSuchwertFilter As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents dtSuchwert As DevExpress.XtraEditors.DateEdit
	Friend WithEvents itemSuchwertDatum As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtUseRefTableValue As NORNERIO.Standard.Controls.DevEx.Eingabe
	Friend WithEvents itemUseRefTableValue As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtWildcard As NORNERIO.Standard.Controls.DevEx.Eingabe
	Friend WithEvents itemWildcard As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtSearchChildArten As NORNERIO.Standard.Controls.DevEx.Eingabe
	Friend WithEvents itemSearchChildArten As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
