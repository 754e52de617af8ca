Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportShapeInfos
	Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
		Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
		Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
		Me.txtShapeFile = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.cboEPSGShape = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
		Me.txtShapeField = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.txtDataBaseFilter = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.txtDataBaseField = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.txtDetailFieldName = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.txtPraefix = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.cboReplaceInfos = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
		Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
		Me.itemShapeFile = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemEPSGShape = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemShapeField = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemDataBaseFilter = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemDataBaseField = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemDetailFieldName = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemPraefix = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemReplaceInfos = New DevExpress.XtraLayout.LayoutControlItem()
		Me.spaceUnten = New DevExpress.XtraLayout.EmptySpaceItem()
		CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.LayoutMain.SuspendLayout()
		CType(Me.txtShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtShapeField, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtDataBaseFilter, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtDataBaseField, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtDetailFieldName, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtPraefix, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboReplaceInfos, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemEPSGShape, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemShapeField, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemDataBaseFilter, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemDataBaseField, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemDetailFieldName, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemPraefix, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemReplaceInfos, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.spaceUnten, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'FormFooter
		'
		Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
		Me.FormFooter.AccessibleName = "Fußleiste"
		Me.FormFooter.ApplyButtonEnabled = True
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
		Me.FormFooter.Location = New System.Drawing.Point(0, 321)
		Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 44)
		Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 44)
		Me.FormFooter.Name = "FormFooter"
		Me.FormFooter.OKButtonEnabled = True
		Me.FormFooter.OKButtonText = "&OK"
		Me.FormFooter.OKButtonVisible = True
		Me.FormFooter.ProgressMaximum = 100
		Me.FormFooter.ProgressMinimum = 0
		Me.FormFooter.ProgressStep = 10
		Me.FormFooter.ProgressValue = 0
		Me.FormFooter.ProgressVisible = False
		Me.FormFooter.Size = New System.Drawing.Size(502, 44)
		Me.FormFooter.TabIndex = 1
		'
		'LayoutMain
		'
		Me.LayoutMain.Controls.Add(Me.txtShapeFile)
		Me.LayoutMain.Controls.Add(Me.cboEPSGShape)
		Me.LayoutMain.Controls.Add(Me.txtShapeField)
		Me.LayoutMain.Controls.Add(Me.txtDataBaseFilter)
		Me.LayoutMain.Controls.Add(Me.txtDataBaseField)
		Me.LayoutMain.Controls.Add(Me.txtDetailFieldName)
		Me.LayoutMain.Controls.Add(Me.txtPraefix)
		Me.LayoutMain.Controls.Add(Me.cboReplaceInfos)
		Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
		Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
		Me.LayoutMain.Name = "LayoutMain"
		Me.LayoutMain.Root = Me.Root
		Me.LayoutMain.Size = New System.Drawing.Size(502, 321)
		Me.LayoutMain.TabIndex = 0
		Me.LayoutMain.Text = "LayoutMain"
		'
		'txtShapeFile
		'
		Me.txtShapeFile.AccessibleDescription = "Die Shape-Datei, aus der die Informationen übernommen werden."
		Me.txtShapeFile.AccessibleName = "Shape-Datei"
		Me.txtShapeFile.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
		Me.txtShapeFile.ButtonToolTip = "Shape-Datei auswählen"
		Me.txtShapeFile.IsButtonEnabled = True
		Me.txtShapeFile.IsButtonVisible = True
		Me.txtShapeFile.IsReadOnly = True
		Me.txtShapeFile.Location = New System.Drawing.Point(120, 31)
		Me.txtShapeFile.Name = "txtShapeFile"
		Me.txtShapeFile.Size = New System.Drawing.Size(370, 21)
		Me.txtShapeFile.TabIndex = 0
		Me.txtShapeFile.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.FileOpen
		Me.txtShapeFile.Value = ""
		'
		'cboEPSGShape
		'
		Me.cboEPSGShape.AccessibleDescription = "Referenzsystem der gewählten Shape-Datei."
		Me.cboEPSGShape.AccessibleName = "Referenzsystem"
		Me.cboEPSGShape.AllowedSystems = ""
		Me.cboEPSGShape.Location = New System.Drawing.Point(120, 58)
		Me.cboEPSGShape.Name = "cboEPSGShape"
		Me.cboEPSGShape.NotAllowedSystems = ""
		Me.cboEPSGShape.Size = New System.Drawing.Size(370, 21)
		Me.cboEPSGShape.TabIndex = 1
		'
		'txtShapeField
		'
		Me.txtShapeField.AccessibleDescription = "Attributfeld der Shape-Datei, dessen Inhalt übernommen wird."
		Me.txtShapeField.AccessibleName = "Attributfeld"
		Me.txtShapeField.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
		Me.txtShapeField.IsButtonVisible = False
		Me.txtShapeField.Location = New System.Drawing.Point(120, 85)
		Me.txtShapeField.Name = "txtShapeField"
		Me.txtShapeField.Size = New System.Drawing.Size(370, 21)
		Me.txtShapeField.TabIndex = 2
		Me.txtShapeField.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
		Me.txtShapeField.Value = ""
		'
		'txtDataBaseFilter
		'
		Me.txtDataBaseFilter.AccessibleDescription = "Bedingung, die die zu ändernden Datensätze einschränkt."
		Me.txtDataBaseFilter.AccessibleName = "Filter (SQL)"
		Me.txtDataBaseFilter.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
		Me.txtDataBaseFilter.IsButtonVisible = False
		Me.txtDataBaseFilter.IsMultiLine = True
		Me.txtDataBaseFilter.Location = New System.Drawing.Point(120, 112)
		Me.txtDataBaseFilter.Name = "txtDataBaseFilter"
		Me.txtDataBaseFilter.Size = New System.Drawing.Size(370, 82)
		Me.txtDataBaseFilter.TabIndex = 7
		Me.txtDataBaseFilter.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.FileOpen
		Me.txtDataBaseFilter.Value = ""
		'
		'txtDataBaseField
		'
		Me.txtDataBaseField.AccessibleDescription = "Feld der Datenbank, in das der Inhalt geschrieben wird."
		Me.txtDataBaseField.AccessibleName = "Datenbankfeld"
		Me.txtDataBaseField.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
		Me.txtDataBaseField.IsButtonVisible = False
		Me.txtDataBaseField.Location = New System.Drawing.Point(120, 200)
		Me.txtDataBaseField.Name = "txtDataBaseField"
		Me.txtDataBaseField.Size = New System.Drawing.Size(370, 21)
		Me.txtDataBaseField.TabIndex = 3
		Me.txtDataBaseField.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
		Me.txtDataBaseField.Value = ""
		'
		'txtDetailFieldName
		'
		Me.txtDetailFieldName.AccessibleDescription = "Name des Zusatzfeldes; bleibt er leer, gilt der Name des Attributfeldes."
		Me.txtDetailFieldName.AccessibleName = "Zusatzfeldname"
		Me.txtDetailFieldName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
		Me.txtDetailFieldName.IsButtonVisible = False
		Me.txtDetailFieldName.Location = New System.Drawing.Point(120, 227)
		Me.txtDetailFieldName.Name = "txtDetailFieldName"
		Me.txtDetailFieldName.Size = New System.Drawing.Size(370, 21)
		Me.txtDetailFieldName.TabIndex = 4
		Me.txtDetailFieldName.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.FileOpen
		Me.txtDetailFieldName.Value = ""
		'
		'txtPraefix
		'
		Me.txtPraefix.AccessibleDescription = "Text, der dem übernommenen Wert vorangestellt wird."
		Me.txtPraefix.AccessibleName = "Präfix"
		Me.txtPraefix.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
		Me.txtPraefix.IsButtonVisible = False
		Me.txtPraefix.Location = New System.Drawing.Point(120, 254)
		Me.txtPraefix.Name = "txtPraefix"
		Me.txtPraefix.Size = New System.Drawing.Size(370, 21)
		Me.txtPraefix.TabIndex = 5
		Me.txtPraefix.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.FileOpen
		Me.txtPraefix.Value = ""
		'
		'cboReplaceInfos
		'
		Me.cboReplaceInfos.AccessibleDescriptionComboBox = "Ja ersetzt eine bereits vorhandene Information; Nein lässt sie stehen und füllt n" & _
	"ur leere Felder."
		Me.cboReplaceInfos.AccessibleNameComboBox = "Vorhandenes ersetzen"
		Me.cboReplaceInfos.Location = New System.Drawing.Point(120, 189)
		Me.cboReplaceInfos.Name = "cboReplaceInfos"
		Me.cboReplaceInfos.Size = New System.Drawing.Size(370, 21)
		Me.cboReplaceInfos.TabIndex = 6
		Me.cboReplaceInfos.IsReadOnly = False
		Me.cboReplaceInfos.MinimumSize = New System.Drawing.Size(0, 21)
		Me.cboReplaceInfos.Value = ""
		'
		'Root
		'
		Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
		Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
		Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
		Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemShapeFile, Me.itemEPSGShape, Me.itemShapeField, Me.itemDataBaseFilter, Me.itemDataBaseField, Me.itemDetailFieldName, Me.itemPraefix, Me.itemReplaceInfos, Me.spaceUnten})
		Me.Root.Name = "Root"
		Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(8, 8, 8, 5)
		Me.Root.Size = New System.Drawing.Size(502, 321)
		Me.Root.Text = "Shape-Datei und Zielfeld festlegen"
		'
		'itemShapeFile
		'
		Me.itemShapeFile.Control = Me.txtShapeFile
		Me.itemShapeFile.Location = New System.Drawing.Point(0, 0)
		Me.itemShapeFile.Name = "itemShapeFile"
		Me.itemShapeFile.Size = New System.Drawing.Size(482, 27)
		Me.itemShapeFile.Text = "&Shape-Datei"
		'
		'itemEPSGShape
		'
		Me.itemEPSGShape.Control = Me.cboEPSGShape
		Me.itemEPSGShape.Location = New System.Drawing.Point(0, 27)
		Me.itemEPSGShape.Name = "itemEPSGShape"
		Me.itemEPSGShape.Size = New System.Drawing.Size(482, 27)
		Me.itemEPSGShape.Text = "&Referenzsystem"
		'
		'itemShapeField
		'
		Me.itemShapeField.Control = Me.txtShapeField
		Me.itemShapeField.Location = New System.Drawing.Point(0, 54)
		Me.itemShapeField.Name = "itemShapeField"
		Me.itemShapeField.Size = New System.Drawing.Size(482, 27)
		Me.itemShapeField.Text = "&Attributfeld"
		'
		'itemDataBaseFilter
		'
		Me.itemDataBaseFilter.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
		Me.itemDataBaseFilter.AppearanceItemCaption.Options.UseTextOptions = True
		Me.itemDataBaseFilter.Control = Me.txtDataBaseFilter
		Me.itemDataBaseFilter.Location = New System.Drawing.Point(0, 189)
		Me.itemDataBaseFilter.Name = "itemDataBaseFilter"
		Me.itemDataBaseFilter.Size = New System.Drawing.Size(482, 88)
		Me.itemDataBaseFilter.Text = "&Filter (SQL)"
		'
		'itemDataBaseField
		'
		Me.itemDataBaseField.Control = Me.txtDataBaseField
		Me.itemDataBaseField.Location = New System.Drawing.Point(0, 81)
		Me.itemDataBaseField.Name = "itemDataBaseField"
		Me.itemDataBaseField.Size = New System.Drawing.Size(482, 27)
		Me.itemDataBaseField.Text = "Daten&bankfeld"
		'
		'itemDetailFieldName
		'
		Me.itemDetailFieldName.Control = Me.txtDetailFieldName
		Me.itemDetailFieldName.Location = New System.Drawing.Point(0, 108)
		Me.itemDetailFieldName.Name = "itemDetailFieldName"
		Me.itemDetailFieldName.Size = New System.Drawing.Size(482, 27)
		Me.itemDetailFieldName.Text = "&Zusatzfeldname"
		'
		'itemPraefix
		'
		Me.itemPraefix.Control = Me.txtPraefix
		Me.itemPraefix.Location = New System.Drawing.Point(0, 135)
		Me.itemPraefix.Name = "itemPraefix"
		Me.itemPraefix.Size = New System.Drawing.Size(482, 27)
		Me.itemPraefix.Text = "&Präfix"
		'
		'itemReplaceInfos
		'
		Me.itemReplaceInfos.Control = Me.cboReplaceInfos
		Me.itemReplaceInfos.Location = New System.Drawing.Point(0, 162)
		Me.itemReplaceInfos.Name = "itemReplaceInfos"
		Me.itemReplaceInfos.Size = New System.Drawing.Size(482, 27)
		Me.itemReplaceInfos.Text = "Vorhandenes &ersetzen"
		'
		'spaceUnten
		'
		Me.spaceUnten.AllowHotTrack = False
		Me.spaceUnten.Location = New System.Drawing.Point(0, 277)
		Me.spaceUnten.Name = "spaceUnten"
		Me.spaceUnten.Size = New System.Drawing.Size(482, 31)
		'
		'frmImportShapeInfos
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(502, 365)
		Me.Controls.Add(Me.LayoutMain)
		Me.Controls.Add(Me.FormFooter)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.IconOptions.ShowIcon = False
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmImportShapeInfos"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Shape-Informationen importieren"
		CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
		Me.LayoutMain.ResumeLayout(False)
		CType(Me.txtShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtShapeField, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtDataBaseFilter, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtDataBaseField, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtDetailFieldName, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtPraefix, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboReplaceInfos, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemEPSGShape, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemShapeField, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemDataBaseFilter, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemDataBaseField, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemDetailFieldName, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemPraefix, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemReplaceInfos, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.spaceUnten, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

End Sub
	Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
	Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
	Friend WithEvents txtShapeFile As NORNERIO.Standard.Controls.DevEx.Eingabe
	Friend WithEvents cboEPSGShape As NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG
	Friend WithEvents txtShapeField As NORNERIO.Standard.Controls.DevEx.Eingabe
	Friend WithEvents txtDataBaseFilter As NORNERIO.Standard.Controls.DevEx.Eingabe
	Friend WithEvents txtDataBaseField As NORNERIO.Standard.Controls.DevEx.Eingabe
	Friend WithEvents txtDetailFieldName As NORNERIO.Standard.Controls.DevEx.Eingabe
	Friend WithEvents txtPraefix As NORNERIO.Standard.Controls.DevEx.Eingabe
	Friend WithEvents cboReplaceInfos As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
	Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents itemShapeFile As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents itemEPSGShape As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents itemShapeField As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents itemDataBaseFilter As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents itemDataBaseField As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents itemDetailFieldName As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents itemPraefix As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents itemReplaceInfos As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents spaceUnten As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
