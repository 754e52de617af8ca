Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BatBase_Filter
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Component overrides dispose to clean up the component list.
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

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl
        Me.cboSortModus = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        Me.cboFilterModus = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        Me.cboBeobachter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox
        Me.cboOrt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox
        Me.cboArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemSortModus = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemFilterModus = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemBeobachter = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrt = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.cboSortModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFilterModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSortModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilterModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.cboSortModus)
        Me.LayoutMain.Controls.Add(Me.cboFilterModus)
        Me.LayoutMain.Controls.Add(Me.cboBeobachter)
        Me.LayoutMain.Controls.Add(Me.cboOrt)
        Me.LayoutMain.Controls.Add(Me.cboArt)
        Me.LayoutMain.AutoSize = True
        Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(344, 154)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'cboSortModus
        '
        Me.cboSortModus.AccessibleDescription = "Reihenfolge, in der die BatBase-Daten sortiert werden."
        Me.cboSortModus.AccessibleName = "Sortierung"
        Me.cboSortModus.Location = New System.Drawing.Point(128, 12)
        Me.cboSortModus.Name = "cboSortModus"
        Me.cboSortModus.SelectOnFocus = True
        Me.cboSortModus.Size = New System.Drawing.Size(204, 22)
        Me.cboSortModus.TabIndex = 0
        '
        'cboFilterModus
        '
        Me.cboFilterModus.AccessibleDescription = "Legt fest, ob Beringungen, Wiederfunde oder beides angezeigt werden."
        Me.cboFilterModus.AccessibleName = "Filter-Modus"
        Me.cboFilterModus.Location = New System.Drawing.Point(128, 38)
        Me.cboFilterModus.Name = "cboFilterModus"
        Me.cboFilterModus.SelectOnFocus = True
        Me.cboFilterModus.Size = New System.Drawing.Size(204, 22)
        Me.cboFilterModus.TabIndex = 1
        '
        'cboBeobachter
        '
        Me.cboBeobachter.AccessibleDescription = "Beringer oder Finder, auf den gefiltert wird."
        Me.cboBeobachter.AccessibleName = "Beringer / Finder"
        Me.cboBeobachter.IsResetTextOnValidate = True
        Me.cboBeobachter.Location = New System.Drawing.Point(128, 64)
        Me.cboBeobachter.Name = "cboBeobachter"
        Me.cboBeobachter.SearchInText = True
        Me.cboBeobachter.Size = New System.Drawing.Size(204, 22)
        Me.cboBeobachter.TabIndex = 2
        Me.cboBeobachter.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'cboOrt
        '
        Me.cboOrt.AccessibleDescription = "Beringungsort, auf den gefiltert wird."
        Me.cboOrt.AccessibleName = "Ort"
        Me.cboOrt.IsResetTextOnValidate = True
        Me.cboOrt.Location = New System.Drawing.Point(128, 90)
        Me.cboOrt.Name = "cboOrt"
        Me.cboOrt.SearchInText = True
        Me.cboOrt.Size = New System.Drawing.Size(204, 22)
        Me.cboOrt.TabIndex = 3
        Me.cboOrt.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'cboArt
        '
        Me.cboArt.AccessibleDescription = "Fledermausart, auf die gefiltert wird."
        Me.cboArt.AccessibleName = "Fledermausart"
        Me.cboArt.IsResetTextOnValidate = True
        Me.cboArt.Location = New System.Drawing.Point(128, 116)
        Me.cboArt.Name = "cboArt"
        Me.cboArt.SearchInText = True
        Me.cboArt.Size = New System.Drawing.Size(204, 22)
        Me.cboArt.TabIndex = 4
        Me.cboArt.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSortModus, Me.itemFilterModus, Me.itemBeobachter, Me.itemOrt, Me.itemArt})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(344, 154)
        Me.Root.TextVisible = False
        '
        'itemSortModus
        '
        Me.itemSortModus.Control = Me.cboSortModus
        Me.itemSortModus.Location = New System.Drawing.Point(0, 0)
        Me.itemSortModus.Name = "itemSortModus"
        Me.itemSortModus.Size = New System.Drawing.Size(324, 26)
        Me.itemSortModus.Text = "&Sortierung"
        '
        'itemFilterModus
        '
        Me.itemFilterModus.Control = Me.cboFilterModus
        Me.itemFilterModus.Location = New System.Drawing.Point(0, 26)
        Me.itemFilterModus.Name = "itemFilterModus"
        Me.itemFilterModus.Size = New System.Drawing.Size(324, 26)
        Me.itemFilterModus.Text = "&Filter-Modus"
        '
        'itemBeobachter
        '
        Me.itemBeobachter.Control = Me.cboBeobachter
        Me.itemBeobachter.Location = New System.Drawing.Point(0, 52)
        Me.itemBeobachter.Name = "itemBeobachter"
        Me.itemBeobachter.Size = New System.Drawing.Size(324, 26)
        Me.itemBeobachter.Text = "&Beringer / Finder"
        '
        'itemOrt
        '
        Me.itemOrt.Control = Me.cboOrt
        Me.itemOrt.Location = New System.Drawing.Point(0, 78)
        Me.itemOrt.Name = "itemOrt"
        Me.itemOrt.Size = New System.Drawing.Size(324, 26)
        Me.itemOrt.Text = "&Ort"
        '
        'itemArt
        '
        Me.itemArt.Control = Me.cboArt
        Me.itemArt.Location = New System.Drawing.Point(0, 104)
        Me.itemArt.Name = "itemArt"
        Me.itemArt.Size = New System.Drawing.Size(324, 26)
        Me.itemArt.Text = "Fledermaus&art"
        '
        'BatBase_Filter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "BatBase_Filter"
        Me.Size = New System.Drawing.Size(344, 154)
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilterModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSortModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFilterModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortModus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents cboSortModus As Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents itemSortModus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboFilterModus As Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents itemFilterModus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboBeobachter As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboOrt As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemOrt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboArt As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
