Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BirdBase_Art
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelScroll = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtAlter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtGeschlecht = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtWirtsvogel = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAlter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGeschlecht = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWirtsvogel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PanelScroll.SuspendLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAlter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGeschlecht, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWirtsvogel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelScroll
        '
        Me.PanelScroll.AutoScroll = True
        Me.PanelScroll.Controls.Add(Me.LayoutMain)
        Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScroll.Location = New System.Drawing.Point(0, 0)
        Me.PanelScroll.Name = "PanelScroll"
        Me.PanelScroll.Size = New System.Drawing.Size(420, 145)
        Me.PanelScroll.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.AutoSize = True
        Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutMain.Controls.Add(Me.txtArt)
        Me.LayoutMain.Controls.Add(Me.txtAlter)
        Me.LayoutMain.Controls.Add(Me.txtGeschlecht)
        Me.LayoutMain.Controls.Add(Me.txtWirtsvogel)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(420, 145)
        Me.LayoutMain.TabIndex = 0
        '
        'txtArt
        '
        Me.txtArt.AccessibleDescription = "Vogelart des Datensatzes"
        Me.txtArt.AccessibleName = "Art"
        Me.txtArt.Location = New System.Drawing.Point(139, 32)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.Size = New System.Drawing.Size(267, 22)
        Me.txtArt.TabIndex = 0
        '
        'txtAlter
        '
        Me.txtAlter.AccessibleDescription = "Alter des Vogels nach der EURING-Kennzahl"
        Me.txtAlter.AccessibleName = "Alter"
        Me.txtAlter.Location = New System.Drawing.Point(139, 58)
        Me.txtAlter.Name = "txtAlter"
        Me.txtAlter.Size = New System.Drawing.Size(267, 22)
        Me.txtAlter.TabIndex = 1
        '
        'txtGeschlecht
        '
        Me.txtGeschlecht.AccessibleDescription = "Geschlecht des Vogels"
        Me.txtGeschlecht.AccessibleName = "Geschlecht"
        Me.txtGeschlecht.Location = New System.Drawing.Point(139, 84)
        Me.txtGeschlecht.Name = "txtGeschlecht"
        Me.txtGeschlecht.Size = New System.Drawing.Size(267, 22)
        Me.txtGeschlecht.TabIndex = 2
        '
        'txtWirtsvogel
        '
        Me.txtWirtsvogel.AccessibleDescription = "Art des Wirtsvogels; nur beim Kuckuck sichtbar"
        Me.txtWirtsvogel.AccessibleName = "Wirtsvogel"
        Me.txtWirtsvogel.Location = New System.Drawing.Point(139, 110)
        Me.txtWirtsvogel.Name = "txtWirtsvogel"
        Me.txtWirtsvogel.Size = New System.Drawing.Size(267, 22)
        Me.txtWirtsvogel.TabIndex = 3
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemArt, Me.itemAlter, Me.itemGeschlecht, Me.itemWirtsvogel})
        Me.Root.Name = "Root"
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Me.Root.Size = New System.Drawing.Size(420, 145)
        Me.Root.Text = "Artspezifische Angaben"
        Me.Root.TextVisible = True
        '
        'itemArt
        '
        Me.itemArt.Control = Me.txtArt
        Me.itemArt.Location = New System.Drawing.Point(0, 0)
        Me.itemArt.Name = "itemArt"
        Me.itemArt.Size = New System.Drawing.Size(396, 26)
        Me.itemArt.Text = "&Art"
        '
        'itemAlter
        '
        Me.itemAlter.Control = Me.txtAlter
        Me.itemAlter.Location = New System.Drawing.Point(0, 26)
        Me.itemAlter.Name = "itemAlter"
        Me.itemAlter.Size = New System.Drawing.Size(396, 26)
        Me.itemAlter.Text = "A&lter"
        '
        'itemGeschlecht
        '
        Me.itemGeschlecht.Control = Me.txtGeschlecht
        Me.itemGeschlecht.Location = New System.Drawing.Point(0, 52)
        Me.itemGeschlecht.Name = "itemGeschlecht"
        Me.itemGeschlecht.Size = New System.Drawing.Size(396, 26)
        Me.itemGeschlecht.Text = "&Geschlecht"
        '
        'itemWirtsvogel
        '
        Me.itemWirtsvogel.Control = Me.txtWirtsvogel
        Me.itemWirtsvogel.Location = New System.Drawing.Point(0, 78)
        Me.itemWirtsvogel.Name = "itemWirtsvogel"
        Me.itemWirtsvogel.Size = New System.Drawing.Size(396, 26)
        Me.itemWirtsvogel.Text = "&Wirtsvogel"
        '
        'BirdBase_Art
        '
        Me.AutoInhaltshoehe = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.PanelScroll)
        Me.Name = "BirdBase_Art"
        Me.Size = New System.Drawing.Size(420, 145)
        Me.PanelScroll.ResumeLayout(False)
        Me.PanelScroll.PerformLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAlter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGeschlecht, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWirtsvogel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelScroll As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtAlter As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtGeschlecht As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtWirtsvogel As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAlter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGeschlecht As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWirtsvogel As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
