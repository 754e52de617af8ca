Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGetWMSService
  Inherits frmBase

  'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
    Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
    Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
    Me.txtBasisURL = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
    Me.cboLayer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txtBezeichnung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
    Me.cboSRS = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.cboLayerType = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.cboLayerGroup = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.cboTransparent = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.cboStyle = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.cboBundesland = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland()
    Me.txtCopyright = New NORNERIO.Standard.Controls.DevEx.EingabeText()
    Me.txtSort = New NORNERIO.Standard.Controls.DevEx.EingabeText()
    Me.txtScaleHintMax = New NORNERIO.Standard.Controls.DevEx.EingabeText()
    Me.txtScaleHintMin = New NORNERIO.Standard.Controls.DevEx.EingabeText()
    Me.txtOpacity = New NORNERIO.Standard.Controls.DevEx.EingabeText()
    Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemtxtBasisURL = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemcboLayer = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemtxtBezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemcboSRS = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemcboLayerType = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemcboLayerGroup = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemcboTransparent = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemcboStyle = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemcboBundesland = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemtxtCopyright = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemtxtSort = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemtxtScaleHintMax = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemtxtScaleHintMin = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemtxtOpacity = New DevExpress.XtraLayout.LayoutControlItem()
    Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
    CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.LayoutMain.SuspendLayout()
    CType(Me.txtBasisURL, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboLayer, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtBezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboSRS, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboLayerType, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboLayerGroup, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboTransparent, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboStyle, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtCopyright, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtSort, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtScaleHintMax, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtScaleHintMin, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtOpacity, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemtxtBasisURL, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemcboLayer, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemtxtBezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemcboSRS, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemcboLayerType, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemcboLayerGroup, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemcboTransparent, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemcboStyle, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemcboBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemtxtCopyright, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemtxtSort, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemtxtScaleHintMax, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemtxtScaleHintMin, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemtxtOpacity, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'FormFooter
    '
    Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
    Me.FormFooter.AccessibleName = "Fußleiste"
    Me.FormFooter.ApplyButtonEnabled = True
    Me.FormFooter.ApplyButtonText = "&Dienst testen"
    Me.FormFooter.ApplyButtonVisible = True
    Me.FormFooter.CancelButtonEnabled = True
    Me.FormFooter.CancelButtonText = "&Abbrechen"
    Me.FormFooter.CancelButtonVisible = True
    Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.FormFooter.HelpButtonEnabled = True
    Me.FormFooter.HelpButtonText = "&Hilfe"
    Me.FormFooter.HelpButtonVisible = False
    Me.FormFooter.LabelText = ""
    Me.FormFooter.LabelVisible = False
    Me.FormFooter.Location = New System.Drawing.Point(0, 418)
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
    Me.FormFooter.Size = New System.Drawing.Size(529, 44)
    Me.FormFooter.TabIndex = 1
    '
    'LayoutMain
    '
    Me.LayoutMain.Controls.Add(Me.txtBasisURL)
    Me.LayoutMain.Controls.Add(Me.cboLayer)
    Me.LayoutMain.Controls.Add(Me.txtBezeichnung)
    Me.LayoutMain.Controls.Add(Me.cboSRS)
    Me.LayoutMain.Controls.Add(Me.cboLayerType)
    Me.LayoutMain.Controls.Add(Me.cboLayerGroup)
    Me.LayoutMain.Controls.Add(Me.cboTransparent)
    Me.LayoutMain.Controls.Add(Me.cboStyle)
    Me.LayoutMain.Controls.Add(Me.cboBundesland)
    Me.LayoutMain.Controls.Add(Me.txtCopyright)
    Me.LayoutMain.Controls.Add(Me.txtSort)
    Me.LayoutMain.Controls.Add(Me.txtScaleHintMax)
    Me.LayoutMain.Controls.Add(Me.txtScaleHintMin)
    Me.LayoutMain.Controls.Add(Me.txtOpacity)
    Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
    Me.LayoutMain.Name = "LayoutMain"
    Me.LayoutMain.Root = Me.Root
    Me.LayoutMain.Size = New System.Drawing.Size(529, 418)
    Me.LayoutMain.TabIndex = 0
    Me.LayoutMain.Text = "LayoutMain"
    '
    'txtBasisURL
    '
    Me.txtBasisURL.AccessibleDescription = "Nimmt die Adresse des WMS-Dienstes auf."
    Me.txtBasisURL.AccessibleName = "Basis-URL"
    Me.txtBasisURL.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtBasisURL.IsReadOnly = False
    Me.txtBasisURL.Location = New System.Drawing.Point(120, 2)
    Me.txtBasisURL.Name = "txtBasisURL"
    Me.txtBasisURL.Size = New System.Drawing.Size(407, 20)
    Me.txtBasisURL.TabIndex = 0
    Me.txtBasisURL.Value = ""
    '
    'cboLayer
    '
    Me.cboLayer.AccessibleDescription = "Wählt den Layer des Dienstes."
    Me.cboLayer.AccessibleName = "Layer"
    Me.cboLayer.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.cboLayer.IsReadOnly = False
    Me.cboLayer.Location = New System.Drawing.Point(120, 29)
    Me.cboLayer.Name = "cboLayer"
    Me.cboLayer.IsButtonVisible = False
    Me.cboLayer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.cboLayer.Size = New System.Drawing.Size(407, 20)
    Me.cboLayer.TabIndex = 1
    Me.cboLayer.Value = ""
    '
    'txtBezeichnung
    '
    Me.txtBezeichnung.AccessibleDescription = "Nimmt die Bezeichnung auf, unter der der Dienst erscheint."
    Me.txtBezeichnung.AccessibleName = "Bezeichnung"
    Me.txtBezeichnung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtBezeichnung.IsReadOnly = False
    Me.txtBezeichnung.Location = New System.Drawing.Point(120, 56)
    Me.txtBezeichnung.Name = "txtBezeichnung"
    Me.txtBezeichnung.Size = New System.Drawing.Size(407, 20)
    Me.txtBezeichnung.TabIndex = 2
    Me.txtBezeichnung.Value = ""
    '
    'cboSRS
    '
    Me.cboSRS.AccessibleDescription = "Wählt das Referenzsystem, in dem der Dienst abgefragt wird."
    Me.cboSRS.AccessibleName = "Referenzsystem"
    Me.cboSRS.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.cboSRS.IsReadOnly = False
    Me.cboSRS.Location = New System.Drawing.Point(120, 83)
    Me.cboSRS.Name = "cboSRS"
    Me.cboSRS.IsButtonVisible = False
    Me.cboSRS.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.cboSRS.Size = New System.Drawing.Size(407, 20)
    Me.cboSRS.TabIndex = 3
    Me.cboSRS.Value = ""
    '
    'cboLayerType
    '
    Me.cboLayerType.AccessibleDescription = "Legt fest, ob der Layer Hintergrund oder Überlagerung ist."
    Me.cboLayerType.AccessibleName = "Layer-Typ"
    Me.cboLayerType.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.cboLayerType.IsReadOnly = False
    Me.cboLayerType.Location = New System.Drawing.Point(120, 110)
    Me.cboLayerType.Name = "cboLayerType"
    Me.cboLayerType.IsButtonVisible = False
    Me.cboLayerType.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.cboLayerType.Size = New System.Drawing.Size(407, 20)
    Me.cboLayerType.TabIndex = 4
    Me.cboLayerType.Value = ""
    '
    'cboLayerGroup
    '
    Me.cboLayerGroup.AccessibleDescription = "Ordnet den Layer einer Gruppe zu."
    Me.cboLayerGroup.AccessibleName = "Layer-Gruppe"
    Me.cboLayerGroup.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.cboLayerGroup.IsReadOnly = False
    Me.cboLayerGroup.Location = New System.Drawing.Point(120, 137)
    Me.cboLayerGroup.Name = "cboLayerGroup"
    Me.cboLayerGroup.IsButtonVisible = False
    Me.cboLayerGroup.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.cboLayerGroup.Size = New System.Drawing.Size(407, 20)
    Me.cboLayerGroup.TabIndex = 5
    Me.cboLayerGroup.Value = ""
    '
    'cboTransparent
    '
    Me.cboTransparent.AccessibleDescription = "Legt fest, ob der Dienst transparent abgefragt wird."
    Me.cboTransparent.AccessibleName = "Transparent"
    Me.cboTransparent.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.cboTransparent.IsReadOnly = False
    Me.cboTransparent.Location = New System.Drawing.Point(120, 164)
    Me.cboTransparent.Name = "cboTransparent"
    Me.cboTransparent.IsButtonVisible = False
    Me.cboTransparent.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.cboTransparent.Size = New System.Drawing.Size(407, 20)
    Me.cboTransparent.TabIndex = 6
    Me.cboTransparent.Value = ""
    '
    'cboStyle
    '
    Me.cboStyle.AccessibleDescription = "Wählt die Darstellungsvorlage des Dienstes."
    Me.cboStyle.AccessibleName = "Style"
    Me.cboStyle.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.cboStyle.IsReadOnly = False
    Me.cboStyle.Location = New System.Drawing.Point(120, 191)
    Me.cboStyle.Name = "cboStyle"
    Me.cboStyle.IsButtonVisible = False
    Me.cboStyle.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.cboStyle.Size = New System.Drawing.Size(407, 20)
    Me.cboStyle.TabIndex = 7
    Me.cboStyle.Value = ""
    '
    'cboBundesland
    '
    Me.cboBundesland.AccessibleDescription = "Ordnet den Dienst einem Bundesland zu."
    Me.cboBundesland.AccessibleName = "Bundesland"
    Me.cboBundesland.Location = New System.Drawing.Point(120, 218)
    Me.cboBundesland.IsLabelVisible = False
    Me.cboBundesland.Name = "cboBundesland"
    Me.cboBundesland.Size = New System.Drawing.Size(407, 20)
    Me.cboBundesland.TabIndex = 8
    '
    'txtCopyright
    '
    Me.txtCopyright.AccessibleDescription = "Nimmt den Urheberrechtshinweis des Anbieters auf."
    Me.txtCopyright.AccessibleName = "Copyright"
    Me.txtCopyright.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtCopyright.IsReadOnly = False
    Me.txtCopyright.Location = New System.Drawing.Point(120, 245)
    Me.txtCopyright.Name = "txtCopyright"
    Me.txtCopyright.Size = New System.Drawing.Size(407, 20)
    Me.txtCopyright.TabIndex = 9
    Me.txtCopyright.Value = ""
    '
    'txtSort
    '
    Me.txtSort.AccessibleDescription = "Legt die Reihenfolge in der Liste fest."
    Me.txtSort.AccessibleName = "Sortierung"
    Me.txtSort.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtSort.IsReadOnly = False
    Me.txtSort.Location = New System.Drawing.Point(120, 272)
    Me.txtSort.Name = "txtSort"
    Me.txtSort.Size = New System.Drawing.Size(407, 20)
    Me.txtSort.TabIndex = 10
    Me.txtSort.Value = ""
    '
    'txtScaleHintMax
    '
    Me.txtScaleHintMax.AccessibleDescription = "Größter Maßstab, bei dem der Layer gezeichnet wird."
    Me.txtScaleHintMax.AccessibleName = "Scale-Hint (Max)"
    Me.txtScaleHintMax.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtScaleHintMax.IsReadOnly = False
    Me.txtScaleHintMax.Location = New System.Drawing.Point(120, 299)
    Me.txtScaleHintMax.Name = "txtScaleHintMax"
    Me.txtScaleHintMax.Size = New System.Drawing.Size(407, 20)
    Me.txtScaleHintMax.TabIndex = 11
    Me.txtScaleHintMax.Value = ""
    '
    'txtScaleHintMin
    '
    Me.txtScaleHintMin.AccessibleDescription = "Kleinster Maßstab, bei dem der Layer gezeichnet wird."
    Me.txtScaleHintMin.AccessibleName = "Scale-Hint (Min)"
    Me.txtScaleHintMin.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtScaleHintMin.IsReadOnly = False
    Me.txtScaleHintMin.Location = New System.Drawing.Point(120, 326)
    Me.txtScaleHintMin.Name = "txtScaleHintMin"
    Me.txtScaleHintMin.Size = New System.Drawing.Size(407, 20)
    Me.txtScaleHintMin.TabIndex = 12
    Me.txtScaleHintMin.Value = ""
    '
    'txtOpacity
    '
    Me.txtOpacity.AccessibleDescription = "Legt die Deckkraft des Layers in Prozent fest."
    Me.txtOpacity.AccessibleName = "Füllintensität (%)"
    Me.txtOpacity.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtOpacity.IsReadOnly = False
    Me.txtOpacity.Location = New System.Drawing.Point(120, 353)
    Me.txtOpacity.Name = "txtOpacity"
    Me.txtOpacity.Size = New System.Drawing.Size(407, 20)
    Me.txtOpacity.TabIndex = 13
    Me.txtOpacity.Value = ""
    '
    'Root
    '
    Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
    Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
    Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemtxtBasisURL, Me.itemcboLayer, Me.itemtxtBezeichnung, Me.itemcboSRS, Me.itemcboLayerType, Me.itemcboLayerGroup, Me.itemcboTransparent, Me.itemcboStyle, Me.itemcboBundesland, Me.itemtxtCopyright, Me.itemtxtSort, Me.itemtxtScaleHintMax, Me.itemtxtScaleHintMin, Me.itemtxtOpacity, Me.spaceRest})
    Me.Root.Name = "Root"
    Me.Root.Size = New System.Drawing.Size(529, 418)
    Me.Root.Text = "WMS-Dienst hinzufügen"
    '
    'itemtxtBasisURL
    '
    Me.itemtxtBasisURL.Control = Me.txtBasisURL
    Me.itemtxtBasisURL.Location = New System.Drawing.Point(0, 0)
    Me.itemtxtBasisURL.Name = "itemtxtBasisURL"
    Me.itemtxtBasisURL.Size = New System.Drawing.Size(509, 27)
    Me.itemtxtBasisURL.Text = "&Basis-URL"
    '
    'itemcboLayer
    '
    Me.itemcboLayer.Control = Me.cboLayer
    Me.itemcboLayer.Location = New System.Drawing.Point(0, 27)
    Me.itemcboLayer.Name = "itemcboLayer"
    Me.itemcboLayer.Size = New System.Drawing.Size(509, 27)
    Me.itemcboLayer.Text = "&Layer"
    '
    'itemtxtBezeichnung
    '
    Me.itemtxtBezeichnung.Control = Me.txtBezeichnung
    Me.itemtxtBezeichnung.Location = New System.Drawing.Point(0, 54)
    Me.itemtxtBezeichnung.Name = "itemtxtBezeichnung"
    Me.itemtxtBezeichnung.Size = New System.Drawing.Size(509, 27)
    Me.itemtxtBezeichnung.Text = "Be&zeichnung"
    '
    'itemcboSRS
    '
    Me.itemcboSRS.Control = Me.cboSRS
    Me.itemcboSRS.Location = New System.Drawing.Point(0, 81)
    Me.itemcboSRS.Name = "itemcboSRS"
    Me.itemcboSRS.Size = New System.Drawing.Size(509, 27)
    Me.itemcboSRS.Text = "&Referenzsystem"
    '
    'itemcboLayerType
    '
    Me.itemcboLayerType.Control = Me.cboLayerType
    Me.itemcboLayerType.Location = New System.Drawing.Point(0, 108)
    Me.itemcboLayerType.Name = "itemcboLayerType"
    Me.itemcboLayerType.Size = New System.Drawing.Size(509, 27)
    Me.itemcboLayerType.Text = "Layer-&Typ"
    '
    'itemcboLayerGroup
    '
    Me.itemcboLayerGroup.Control = Me.cboLayerGroup
    Me.itemcboLayerGroup.Location = New System.Drawing.Point(0, 135)
    Me.itemcboLayerGroup.Name = "itemcboLayerGroup"
    Me.itemcboLayerGroup.Size = New System.Drawing.Size(509, 27)
    Me.itemcboLayerGroup.Text = "Layer-&Gruppe"
    '
    'itemcboTransparent
    '
    Me.itemcboTransparent.Control = Me.cboTransparent
    Me.itemcboTransparent.Location = New System.Drawing.Point(0, 162)
    Me.itemcboTransparent.Name = "itemcboTransparent"
    Me.itemcboTransparent.Size = New System.Drawing.Size(509, 27)
    Me.itemcboTransparent.Text = "Trans&parent"
    '
    'itemcboStyle
    '
    Me.itemcboStyle.Control = Me.cboStyle
    Me.itemcboStyle.Location = New System.Drawing.Point(0, 189)
    Me.itemcboStyle.Name = "itemcboStyle"
    Me.itemcboStyle.Size = New System.Drawing.Size(509, 27)
    Me.itemcboStyle.Text = "St&yle"
    '
    'itemcboBundesland
    '
    Me.itemcboBundesland.Control = Me.cboBundesland
    Me.itemcboBundesland.Location = New System.Drawing.Point(0, 216)
    Me.itemcboBundesland.Name = "itemcboBundesland"
    Me.itemcboBundesland.Size = New System.Drawing.Size(509, 27)
    Me.itemcboBundesland.Text = "B&undesland"
    '
    'itemtxtCopyright
    '
    Me.itemtxtCopyright.Control = Me.txtCopyright
    Me.itemtxtCopyright.Location = New System.Drawing.Point(0, 243)
    Me.itemtxtCopyright.Name = "itemtxtCopyright"
    Me.itemtxtCopyright.Size = New System.Drawing.Size(509, 27)
    Me.itemtxtCopyright.Text = "&Copyright"
    '
    'itemtxtSort
    '
    Me.itemtxtSort.Control = Me.txtSort
    Me.itemtxtSort.Location = New System.Drawing.Point(0, 270)
    Me.itemtxtSort.Name = "itemtxtSort"
    Me.itemtxtSort.Size = New System.Drawing.Size(509, 27)
    Me.itemtxtSort.Text = "&Sortierung"
    '
    'itemtxtScaleHintMax
    '
    Me.itemtxtScaleHintMax.Control = Me.txtScaleHintMax
    Me.itemtxtScaleHintMax.Location = New System.Drawing.Point(0, 297)
    Me.itemtxtScaleHintMax.Name = "itemtxtScaleHintMax"
    Me.itemtxtScaleHintMax.Size = New System.Drawing.Size(509, 27)
    Me.itemtxtScaleHintMax.Text = "Scale-Hint (Ma&x)"
    '
    'itemtxtScaleHintMin
    '
    Me.itemtxtScaleHintMin.Control = Me.txtScaleHintMin
    Me.itemtxtScaleHintMin.Location = New System.Drawing.Point(0, 324)
    Me.itemtxtScaleHintMin.Name = "itemtxtScaleHintMin"
    Me.itemtxtScaleHintMin.Size = New System.Drawing.Size(509, 27)
    Me.itemtxtScaleHintMin.Text = "Scale-Hint (Mi&n)"
    '
    'itemtxtOpacity
    '
    Me.itemtxtOpacity.Control = Me.txtOpacity
    Me.itemtxtOpacity.Location = New System.Drawing.Point(0, 351)
    Me.itemtxtOpacity.Name = "itemtxtOpacity"
    Me.itemtxtOpacity.Size = New System.Drawing.Size(509, 27)
    Me.itemtxtOpacity.Text = "&Füllintensität (%)"
    '
    'spaceRest
    '
    Me.spaceRest.AllowHotTrack = False
    Me.spaceRest.Location = New System.Drawing.Point(0, 378)
    Me.spaceRest.Name = "spaceRest"
    Me.spaceRest.Size = New System.Drawing.Size(509, 40)
    '
    'frmGetWMSService
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(529, 462)
    Me.Controls.Add(Me.LayoutMain)
    Me.Controls.Add(Me.FormFooter)
    Me.IconOptions.ShowIcon = False
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmGetWMSService"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "WMS-Dienst"
    CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.LayoutMain.ResumeLayout(False)
    CType(Me.txtBasisURL, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboLayer, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtBezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboSRS, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboLayerType, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboLayerGroup, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboTransparent, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboStyle, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboBundesland, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtCopyright, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtSort, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtScaleHintMax, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtScaleHintMin, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtOpacity, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemtxtBasisURL, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemcboLayer, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemtxtBezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemcboSRS, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemcboLayerType, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemcboLayerGroup, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemcboTransparent, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemcboStyle, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemcboBundesland, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemtxtCopyright, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemtxtSort, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemtxtScaleHintMax, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemtxtScaleHintMin, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemtxtOpacity, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
  Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
  Friend WithEvents txtBasisURL As EingabeTextButton
  Friend WithEvents cboLayer As Eingabe
  Friend WithEvents txtBezeichnung As EingabeText
  Friend WithEvents cboSRS As Eingabe
  Friend WithEvents cboLayerType As Eingabe
  Friend WithEvents cboLayerGroup As Eingabe
  Friend WithEvents cboTransparent As Eingabe
  Friend WithEvents cboStyle As Eingabe
  Friend WithEvents cboBundesland As NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland
  Friend WithEvents txtCopyright As EingabeText
  Friend WithEvents txtSort As EingabeText
  Friend WithEvents txtScaleHintMax As EingabeText
  Friend WithEvents txtScaleHintMin As EingabeText
  Friend WithEvents txtOpacity As EingabeText
  Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents itemtxtBasisURL As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemcboLayer As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemtxtBezeichnung As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemcboSRS As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemcboLayerType As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemcboLayerGroup As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemcboTransparent As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemcboStyle As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemcboBundesland As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemtxtCopyright As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemtxtSort As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemtxtScaleHintMax As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemtxtScaleHintMin As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemtxtOpacity As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
