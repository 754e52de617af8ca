Namespace BirdBase.DevEx
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class BirdBase_Biometrie
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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
            Me.PanelScroll = New DevExpress.XtraEditors.XtraScrollableControl()
            Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
            Me.txtFluegellaenge = New NORNERIO.Standard.Controls.DevEx.Eingabe()
            Me.txtTeilfederlaenge = New NORNERIO.Standard.Controls.DevEx.Eingabe()
            Me.txtGewicht = New NORNERIO.Standard.Controls.DevEx.Eingabe()
            Me.txtFett = New NORNERIO.Standard.Controls.DevEx.Eingabe()
            Me.txtMuskel = New NORNERIO.Standard.Controls.DevEx.Eingabe()
            Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
            Me.itemFluegellaenge = New DevExpress.XtraLayout.LayoutControlItem()
            Me.itemTeilfederlaenge = New DevExpress.XtraLayout.LayoutControlItem()
            Me.itemGewicht = New DevExpress.XtraLayout.LayoutControlItem()
            Me.itemFett = New DevExpress.XtraLayout.LayoutControlItem()
            Me.itemMuskel = New DevExpress.XtraLayout.LayoutControlItem()
            Me.PanelScroll.SuspendLayout()
            CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.LayoutMain.SuspendLayout()
            CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemFluegellaenge, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemTeilfederlaenge, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemGewicht, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemFett, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemMuskel, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'PanelScroll
            '
            Me.PanelScroll.AutoScroll = True
            Me.PanelScroll.Controls.Add(Me.LayoutMain)
            Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
            Me.PanelScroll.Location = New System.Drawing.Point(0, 0)
            Me.PanelScroll.Name = "PanelScroll"
            Me.PanelScroll.Size = New System.Drawing.Size(420, 160)
            Me.PanelScroll.TabIndex = 1
            '
            'LayoutMain
            '
            Me.LayoutMain.AutoSize = True
            Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.LayoutMain.Controls.Add(Me.txtFluegellaenge)
            Me.LayoutMain.Controls.Add(Me.txtTeilfederlaenge)
            Me.LayoutMain.Controls.Add(Me.txtGewicht)
            Me.LayoutMain.Controls.Add(Me.txtFett)
            Me.LayoutMain.Controls.Add(Me.txtMuskel)
            Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
            Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
            Me.LayoutMain.Name = "LayoutMain"
            Me.LayoutMain.Root = Me.Root
            Me.LayoutMain.Size = New System.Drawing.Size(420, 160)
            Me.LayoutMain.TabIndex = 0
            '
            'txtFluegellaenge
            '
            Me.txtFluegellaenge.AccessibleDescription = "Länge des Flügels in Millimetern"
            Me.txtFluegellaenge.AccessibleName = "Flügellänge (mm)"
            Me.txtFluegellaenge.AllowedChars = "0123456789,."
            Me.txtFluegellaenge.Location = New System.Drawing.Point(139, 32)
            Me.txtFluegellaenge.Name = "txtFluegellaenge"
            Me.txtFluegellaenge.Size = New System.Drawing.Size(267, 22)
            Me.txtFluegellaenge.TabIndex = 0
            Me.txtFluegellaenge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            '
            'txtTeilfederlaenge
            '
            Me.txtTeilfederlaenge.AccessibleDescription = "Länge der achten Handschwinge in Millimetern"
            Me.txtTeilfederlaenge.AccessibleName = "Teilfederlänge (mm)"
            Me.txtTeilfederlaenge.AllowedChars = "0123456789,."
            Me.txtTeilfederlaenge.Location = New System.Drawing.Point(139, 58)
            Me.txtTeilfederlaenge.Name = "txtTeilfederlaenge"
            Me.txtTeilfederlaenge.Size = New System.Drawing.Size(267, 22)
            Me.txtTeilfederlaenge.TabIndex = 1
            Me.txtTeilfederlaenge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            '
            'txtGewicht
            '
            Me.txtGewicht.AccessibleDescription = "Masse des Vogels in Gramm"
            Me.txtGewicht.AccessibleName = "Gewicht (g)"
            Me.txtGewicht.AllowedChars = "0123456789,."
            Me.txtGewicht.Location = New System.Drawing.Point(139, 84)
            Me.txtGewicht.Name = "txtGewicht"
            Me.txtGewicht.Size = New System.Drawing.Size(267, 22)
            Me.txtGewicht.TabIndex = 2
            Me.txtGewicht.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            '
            'txtFett
            '
            Me.txtFett.AccessibleDescription = "Fettklasse nach der Skala der Beringungszentrale"
            Me.txtFett.AccessibleName = "Fett"
            Me.txtFett.AllowedChars = "0123456789"
            Me.txtFett.Location = New System.Drawing.Point(139, 110)
            Me.txtFett.Name = "txtFett"
            Me.txtFett.Size = New System.Drawing.Size(267, 22)
            Me.txtFett.TabIndex = 3
            Me.txtFett.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            '
            'txtMuskel
            '
            Me.txtMuskel.AccessibleDescription = "Muskelklasse nach der Skala der Beringungszentrale"
            Me.txtMuskel.AccessibleName = "Muskel"
            Me.txtMuskel.AllowedChars = "0123456789"
            Me.txtMuskel.Location = New System.Drawing.Point(139, 136)
            Me.txtMuskel.Name = "txtMuskel"
            Me.txtMuskel.Size = New System.Drawing.Size(267, 22)
            Me.txtMuskel.TabIndex = 4
            Me.txtMuskel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            '
            'Root
            '
            Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
            Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Inherited
            Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
            Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFluegellaenge, Me.itemTeilfederlaenge, Me.itemGewicht, Me.itemFett, Me.itemMuskel})
            Me.Root.Name = "Root"
            Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
            Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
            Me.Root.Size = New System.Drawing.Size(420, 160)
            Me.Root.Text = "Biometrische Daten"
            Me.Root.TextVisible = True
            '
            'itemFluegellaenge
            '
            Me.itemFluegellaenge.Control = Me.txtFluegellaenge
            Me.itemFluegellaenge.Location = New System.Drawing.Point(0, 0)
            Me.itemFluegellaenge.Name = "itemFluegellaenge"
            Me.itemFluegellaenge.Size = New System.Drawing.Size(396, 26)
            Me.itemFluegellaenge.Text = "&Flügellänge (mm)"
            '
            'itemTeilfederlaenge
            '
            Me.itemTeilfederlaenge.Control = Me.txtTeilfederlaenge
            Me.itemTeilfederlaenge.Location = New System.Drawing.Point(0, 26)
            Me.itemTeilfederlaenge.Name = "itemTeilfederlaenge"
            Me.itemTeilfederlaenge.Size = New System.Drawing.Size(396, 26)
            Me.itemTeilfederlaenge.Text = "&Teilfederlänge (mm)"
            '
            'itemGewicht
            '
            Me.itemGewicht.Control = Me.txtGewicht
            Me.itemGewicht.Location = New System.Drawing.Point(0, 52)
            Me.itemGewicht.Name = "itemGewicht"
            Me.itemGewicht.Size = New System.Drawing.Size(396, 26)
            Me.itemGewicht.Text = "&Gewicht (g)"
            '
            'itemFett
            '
            Me.itemFett.Control = Me.txtFett
            Me.itemFett.Location = New System.Drawing.Point(0, 78)
            Me.itemFett.Name = "itemFett"
            Me.itemFett.Size = New System.Drawing.Size(396, 26)
            Me.itemFett.Text = "F&ett"
            '
            'itemMuskel
            '
            Me.itemMuskel.Control = Me.txtMuskel
            Me.itemMuskel.Location = New System.Drawing.Point(0, 104)
            Me.itemMuskel.Name = "itemMuskel"
            Me.itemMuskel.Size = New System.Drawing.Size(396, 26)
            Me.itemMuskel.Text = "&Muskel"
            '
            'BirdBase_Biometrie
            '
            Me.AutoInhaltshoehe = True
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
            Me.Controls.Add(Me.PanelScroll)
            Me.Name = "BirdBase_Biometrie"
            Me.Size = New System.Drawing.Size(420, 160)
            Me.PanelScroll.ResumeLayout(False)
            Me.PanelScroll.PerformLayout()
            CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
            Me.LayoutMain.ResumeLayout(False)
            CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemFluegellaenge, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemTeilfederlaenge, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemGewicht, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemFett, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemMuskel, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents PanelScroll As DevExpress.XtraEditors.XtraScrollableControl
        Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
        Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents txtFluegellaenge As Standard.Controls.DevEx.Eingabe
        Friend WithEvents txtTeilfederlaenge As Standard.Controls.DevEx.Eingabe
        Friend WithEvents txtGewicht As Standard.Controls.DevEx.Eingabe
        Friend WithEvents txtFett As Standard.Controls.DevEx.Eingabe
        Friend WithEvents txtMuskel As Standard.Controls.DevEx.Eingabe
        Friend WithEvents itemFluegellaenge As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemTeilfederlaenge As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemGewicht As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemFett As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemMuskel As DevExpress.XtraLayout.LayoutControlItem
    End Class
End Namespace
