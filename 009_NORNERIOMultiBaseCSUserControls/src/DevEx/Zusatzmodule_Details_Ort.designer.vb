Imports DevExpress.XtraLayout.Utils
Imports NORNERIO.Standard.Controls.DevEx


Namespace DevEx
  <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
  Partial Class Zusatzmodule_Details_Ort
    Inherits Standard.Controls.DevEx.ctlBase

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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
      LayoutMain = New DevExpress.XtraLayout.LayoutControl()
      txtMTB = New EingabeText()
      txtX = New EingabeText()
      txtRaster = New EingabeText()
      txtY = New EingabeText()
      txtToleranz = New EingabeText()
      txtRegion = New EingabeText()
      txtShapeInfo = New EingabeText()
      txtBiotop = New EingabeText()
      txtHoehe = New EingabeText()
      txtOrtstyp = New EingabeText()
      Root = New DevExpress.XtraLayout.LayoutControlGroup()
      itemMTB = New DevExpress.XtraLayout.LayoutControlItem()
      itemX = New DevExpress.XtraLayout.LayoutControlItem()
      itemRaster = New DevExpress.XtraLayout.LayoutControlItem()
      itemY = New DevExpress.XtraLayout.LayoutControlItem()
      itemToleranz = New DevExpress.XtraLayout.LayoutControlItem()
      itemRegion = New DevExpress.XtraLayout.LayoutControlItem()
      itemShapeInfo = New DevExpress.XtraLayout.LayoutControlItem()
      itemBiotop = New DevExpress.XtraLayout.LayoutControlItem()
      itemHoehe = New DevExpress.XtraLayout.LayoutControlItem()
      itemOrtstyp = New DevExpress.XtraLayout.LayoutControlItem()
      spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
      CType(LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
      LayoutMain.SuspendLayout()
      CType(Root, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(itemMTB, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(itemX, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(itemRaster, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(itemY, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(itemToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(itemRegion, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(itemShapeInfo, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(itemBiotop, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(itemHoehe, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(itemOrtstyp, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
      SuspendLayout()
      ' 
      ' LayoutMain
      ' 
      LayoutMain.Controls.Add(txtMTB)
      LayoutMain.Controls.Add(txtX)
      LayoutMain.Controls.Add(txtRaster)
      LayoutMain.Controls.Add(txtY)
      LayoutMain.Controls.Add(txtToleranz)
      LayoutMain.Controls.Add(txtRegion)
      LayoutMain.Controls.Add(txtShapeInfo)
      LayoutMain.Controls.Add(txtBiotop)
      LayoutMain.Controls.Add(txtHoehe)
      LayoutMain.Controls.Add(txtOrtstyp)
      LayoutMain.Dock = DockStyle.Fill
      LayoutMain.Location = New Point(0, 0)
      LayoutMain.Name = "LayoutMain"
      LayoutMain.Root = Root
      LayoutMain.Size = New Size(480, 240)
      LayoutMain.TabIndex = 0
      LayoutMain.Text = "LayoutMain"
      ' 
      ' txtMTB
      ' 
      txtMTB.AccessibleDescription = "Messtischblatt und Quadrant des Ortes; nur zur Anzeige."
      txtMTB.AccessibleName = "MTB/MTBQ"
      txtMTB.IsReadOnly = True
      txtMTB.Location = New Point(74, 12)
      txtMTB.MaxLength = 32767
      txtMTB.Name = "txtMTB"
      txtMTB.Size = New Size(156, 21)
      txtMTB.TabIndex = 0
      ' 
      ' txtX
      ' 
      txtX.AccessibleDescription = "Rechtswert oder Länge des Fundpunktes im eingestellten Koordinatensystem; nur zur Anzeige."
      txtX.AccessibleName = "Rechtswert"
      txtX.IsReadOnly = True
      txtX.Location = New Point(304, 12)
      txtX.MaxLength = 32767
      txtX.Name = "txtX"
      txtX.Size = New Size(156, 21)
      txtX.TabIndex = 1
      ' 
      ' txtRaster
      ' 
      txtRaster.AccessibleDescription = "Rasterwert des Ortes; nur zur Anzeige."
      txtRaster.AccessibleName = "Rasterwert"
      txtRaster.IsReadOnly = True
      txtRaster.Location = New Point(74, 37)
      txtRaster.MaxLength = 32767
      txtRaster.Name = "txtRaster"
      txtRaster.Size = New Size(156, 21)
      txtRaster.TabIndex = 2
      ' 
      ' txtY
      ' 
      txtY.AccessibleDescription = "Hochwert oder Breite des Fundpunktes im eingestellten Koordinatensystem; nur zur Anzeige."
      txtY.AccessibleName = "Hochwert"
      txtY.IsReadOnly = True
      txtY.Location = New Point(304, 37)
      txtY.MaxLength = 32767
      txtY.Name = "txtY"
      txtY.Size = New Size(156, 21)
      txtY.TabIndex = 3
      ' 
      ' txtToleranz
      ' 
      txtToleranz.AccessibleDescription = "Toleranz der Ortsangabe; nur zur Anzeige."
      txtToleranz.AccessibleName = "Toleranz"
      txtToleranz.IsReadOnly = True
      txtToleranz.Location = New Point(74, 62)
      txtToleranz.MaxLength = 32767
      txtToleranz.Name = "txtToleranz"
      txtToleranz.Size = New Size(386, 21)
      txtToleranz.TabIndex = 4
      ' 
      ' txtRegion
      ' 
      txtRegion.AccessibleDescription = "Region des Ortes; nur zur Anzeige."
      txtRegion.AccessibleName = "Region"
      txtRegion.IsReadOnly = True
      txtRegion.Location = New Point(74, 87)
      txtRegion.MaxLength = 32767
      txtRegion.Name = "txtRegion"
      txtRegion.Size = New Size(386, 21)
      txtRegion.TabIndex = 5
      ' 
      ' txtShapeInfo
      ' 
      txtShapeInfo.AccessibleDescription = "Wert des Sachfeldes aus der Shape-Datei der Optionen am Fundpunkt; nur zur Anzeige."
      txtShapeInfo.AccessibleName = "Shape-Info"
      txtShapeInfo.IsReadOnly = True
      txtShapeInfo.Location = New Point(74, 112)
      txtShapeInfo.MaxLength = 32767
      txtShapeInfo.Name = "txtShapeInfo"
      txtShapeInfo.Size = New Size(386, 21)
      txtShapeInfo.TabIndex = 6
      ' 
      ' txtBiotop
      ' 
      txtBiotop.AccessibleDescription = "Biotop des Ortes; nur zur Anzeige."
      txtBiotop.AccessibleName = "Biotop"
      txtBiotop.IsReadOnly = True
      txtBiotop.Location = New Point(74, 137)
      txtBiotop.MaxLength = 32767
      txtBiotop.Name = "txtBiotop"
      txtBiotop.Size = New Size(386, 21)
      txtBiotop.TabIndex = 7
      ' 
      ' txtHoehe
      ' 
      txtHoehe.AccessibleDescription = "Höhe des Ortes in Metern; nur zur Anzeige."
      txtHoehe.AccessibleName = "Höhe"
      txtHoehe.IsReadOnly = True
      txtHoehe.Location = New Point(74, 162)
      txtHoehe.MaxLength = 32767
      txtHoehe.Name = "txtHoehe"
      txtHoehe.Size = New Size(386, 21)
      txtHoehe.TabIndex = 8
      ' 
      ' txtOrtstyp
      ' 
      txtOrtstyp.AccessibleDescription = "Ortstypen, denen der Ort zugeordnet ist; nur zur Anzeige."
      txtOrtstyp.AccessibleName = "Ortstyp"
      txtOrtstyp.IsReadOnly = True
      txtOrtstyp.Location = New Point(74, 187)
      txtOrtstyp.MaxLength = 32767
      txtOrtstyp.Name = "txtOrtstyp"
      txtOrtstyp.Size = New Size(386, 21)
      txtOrtstyp.TabIndex = 9
      ' 
      ' Root
      ' 
      Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
      Root.GroupBordersVisible = False
      Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemMTB, itemX, itemRaster, itemY, itemToleranz, itemRegion, itemShapeInfo, itemBiotop, itemHoehe, itemOrtstyp, spaceRest})
      Root.Name = "Root"
      Root.Size = New Size(480, 240)
      Root.TextVisible = False
      ' 
      ' itemMTB
      ' 
      itemMTB.Control = txtMTB
      itemMTB.Location = New Point(0, 0)
      itemMTB.Name = "itemMTB"
      itemMTB.Size = New Size(230, 25)
      itemMTB.Text = "MTB/MTBQ"
      ' 
      ' itemX
      ' 
      itemX.Control = txtX
      itemX.Location = New Point(230, 0)
      itemX.Name = "itemX"
      itemX.Size = New Size(230, 25)
      itemX.Text = "Rechtswert"
      ' 
      ' itemRaster
      ' 
      itemRaster.Control = txtRaster
      itemRaster.Location = New Point(0, 25)
      itemRaster.Name = "itemRaster"
      itemRaster.Size = New Size(230, 25)
      itemRaster.Text = "Rasterwert"
      ' 
      ' itemY
      ' 
      itemY.Control = txtY
      itemY.Location = New Point(230, 25)
      itemY.Name = "itemY"
      itemY.Size = New Size(230, 25)
      itemY.Text = "Hochwert"
      ' 
      ' itemToleranz
      ' 
      itemToleranz.Control = txtToleranz
      itemToleranz.Location = New Point(0, 50)
      itemToleranz.Name = "itemToleranz"
      itemToleranz.Size = New Size(460, 25)
      itemToleranz.Text = "Toleranz"
      ' 
      ' itemRegion
      ' 
      itemRegion.Control = txtRegion
      itemRegion.Location = New Point(0, 75)
      itemRegion.Name = "itemRegion"
      itemRegion.Size = New Size(460, 25)
      itemRegion.Text = "Region"
      ' 
      ' itemShapeInfo
      ' 
      itemShapeInfo.Control = txtShapeInfo
      itemShapeInfo.Location = New Point(0, 100)
      itemShapeInfo.Name = "itemShapeInfo"
      itemShapeInfo.Size = New Size(460, 25)
      itemShapeInfo.Text = "Shape-Info"
      itemShapeInfo.Visibility = LayoutVisibility.Never
      ' 
      ' itemBiotop
      ' 
      itemBiotop.Control = txtBiotop
      itemBiotop.Location = New Point(0, 125)
      itemBiotop.Name = "itemBiotop"
      itemBiotop.Size = New Size(460, 25)
      itemBiotop.Text = "Biotop"
      ' 
      ' itemHoehe
      ' 
      itemHoehe.Control = txtHoehe
      itemHoehe.Location = New Point(0, 150)
      itemHoehe.Name = "itemHoehe"
      itemHoehe.Size = New Size(460, 25)
      itemHoehe.Text = "Höhe"
      ' 
      ' itemOrtstyp
      ' 
      itemOrtstyp.Control = txtOrtstyp
      itemOrtstyp.Location = New Point(0, 175)
      itemOrtstyp.Name = "itemOrtstyp"
      itemOrtstyp.Size = New Size(460, 25)
      itemOrtstyp.Text = "Ortstyp"
      ' 
      ' spaceRest
      ' 
      spaceRest.AllowHotTrack = False
      spaceRest.Location = New Point(0, 200)
      spaceRest.Name = "spaceRest"
      spaceRest.Size = New Size(460, 20)
      ' 
      ' Zusatzmodule_Details_Ort
      ' 
      AutoScaleDimensions = New SizeF(6F, 13F)
      AutoScaleMode = AutoScaleMode.Font
      Controls.Add(LayoutMain)
      Name = "Zusatzmodule_Details_Ort"
      Size = New Size(480, 240)
      CType(LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
      LayoutMain.ResumeLayout(False)
      CType(Root, System.ComponentModel.ISupportInitialize).EndInit()
      CType(itemMTB, System.ComponentModel.ISupportInitialize).EndInit()
      CType(itemX, System.ComponentModel.ISupportInitialize).EndInit()
      CType(itemRaster, System.ComponentModel.ISupportInitialize).EndInit()
      CType(itemY, System.ComponentModel.ISupportInitialize).EndInit()
      CType(itemToleranz, System.ComponentModel.ISupportInitialize).EndInit()
      CType(itemRegion, System.ComponentModel.ISupportInitialize).EndInit()
      CType(itemShapeInfo, System.ComponentModel.ISupportInitialize).EndInit()
      CType(itemBiotop, System.ComponentModel.ISupportInitialize).EndInit()
      CType(itemHoehe, System.ComponentModel.ISupportInitialize).EndInit()
      CType(itemOrtstyp, System.ComponentModel.ISupportInitialize).EndInit()
      CType(spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
      ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtMTB As EingabeText
    Friend WithEvents txtX As EingabeText
    Friend WithEvents txtRaster As EingabeText
    Friend WithEvents txtY As EingabeText
    Friend WithEvents txtToleranz As EingabeText
    Friend WithEvents txtRegion As EingabeText
    Friend WithEvents txtShapeInfo As EingabeText
    Friend WithEvents txtBiotop As EingabeText
    Friend WithEvents txtHoehe As EingabeText
    Friend WithEvents txtOrtstyp As EingabeText
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemMTB As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemX As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRaster As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemY As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemToleranz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRegion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeInfo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBiotop As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHoehe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtstyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

  End Class
End Namespace
