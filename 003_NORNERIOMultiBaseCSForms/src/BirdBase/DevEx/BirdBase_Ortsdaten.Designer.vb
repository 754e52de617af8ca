Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BirdBase_Ortsdaten
    Inherits Standard.Controls.DevEx.ctlBase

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
        Me.txtOrt = New Standard.Controls.DevEx.Eingabe()
        Me.txtOrtsbezeichnung = New Standard.Controls.DevEx.Eingabe()
        Me.txtKoordinaten = New Standard.Controls.DevEx.Eingabe()
        Me.txtRichtungskorrektur = New Standard.Controls.DevEx.Eingabe()
        Me.txtToleranz = New Standard.Controls.DevEx.FilterTextBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemOrt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKoordinaten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRichtungskorrektur = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemToleranz = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PanelScroll.SuspendLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKoordinaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRichtungskorrektur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelScroll
        '
        Me.PanelScroll.AutoScroll = True
        Me.PanelScroll.Controls.Add(Me.LayoutMain)
        Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScroll.Location = New System.Drawing.Point(0, 0)
        Me.PanelScroll.Name = "PanelScroll"
        Me.PanelScroll.Size = New System.Drawing.Size(420, 175)
        Me.PanelScroll.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.AutoSize = True
        Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutMain.Controls.Add(Me.txtOrt)
        Me.LayoutMain.Controls.Add(Me.txtOrtsbezeichnung)
        Me.LayoutMain.Controls.Add(Me.txtKoordinaten)
        Me.LayoutMain.Controls.Add(Me.txtRichtungskorrektur)
        Me.LayoutMain.Controls.Add(Me.txtToleranz)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(420, 175)
        Me.LayoutMain.TabIndex = 0
        '
        'txtOrt
        '
        Me.txtOrt.AccessibleDescription = "Der Ort, an dem das Ereignis stattfand"
        Me.txtOrt.AccessibleName = "Ort"
        Me.txtOrt.Location = New System.Drawing.Point(139, 32)
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.Size = New System.Drawing.Size(267, 22)
        Me.txtOrt.TabIndex = 0
        '
        'txtOrtsbezeichnung
        '
        Me.txtOrtsbezeichnung.AccessibleDescription = "Freie Beschreibung der Fundstelle"
        Me.txtOrtsbezeichnung.AccessibleName = "Ortsbeschreibung"
        Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(139, 58)
        Me.txtOrtsbezeichnung.MaxLength = 255
        Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(267, 22)
        Me.txtOrtsbezeichnung.TabIndex = 1
        '
        'txtKoordinaten
        '
        Me.txtKoordinaten.AccessibleDescription = "Koordinaten des Ortes in der eingestellten Notation"
        Me.txtKoordinaten.AccessibleName = "Koordinaten"
        Me.txtKoordinaten.Location = New System.Drawing.Point(139, 84)
        Me.txtKoordinaten.Name = "txtKoordinaten"
        Me.txtKoordinaten.Size = New System.Drawing.Size(267, 22)
        Me.txtKoordinaten.TabIndex = 2
        '
        'txtRichtungskorrektur
        '
        Me.txtRichtungskorrektur.AccessibleDescription = "Entfernung und Richtung vom gewählten Ort zur tatsächlichen Fundstelle"
        Me.txtRichtungskorrektur.AccessibleName = "Richtungskorrektur"
        Me.txtRichtungskorrektur.Location = New System.Drawing.Point(139, 110)
        Me.txtRichtungskorrektur.Name = "txtRichtungskorrektur"
        Me.txtRichtungskorrektur.Size = New System.Drawing.Size(267, 22)
        Me.txtRichtungskorrektur.TabIndex = 3
        '
        'txtToleranz
        '
        Me.txtToleranz.AccessibleDescription = "Wie genau der Ort bekannt ist"
        Me.txtToleranz.AccessibleName = "Toleranz"
        Me.txtToleranz.Location = New System.Drawing.Point(139, 136)
        Me.txtToleranz.Name = "txtToleranz"
        Me.txtToleranz.Size = New System.Drawing.Size(267, 22)
        Me.txtToleranz.TabIndex = 4
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemOrt, Me.itemOrtsbezeichnung, Me.itemKoordinaten, Me.itemRichtungskorrektur, Me.itemToleranz})
        Me.Root.Name = "Root"
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Me.Root.Size = New System.Drawing.Size(420, 175)
        Me.Root.Text = "Ortsdaten"
        Me.Root.TextVisible = True
        '
        'itemOrt
        '
        Me.itemOrt.Control = Me.txtOrt
        Me.itemOrt.Location = New System.Drawing.Point(0, 0)
        Me.itemOrt.Name = "itemOrt"
        Me.itemOrt.Size = New System.Drawing.Size(396, 26)
        Me.itemOrt.Text = "&Ort"
        '
        'itemOrtsbezeichnung
        '
        Me.itemOrtsbezeichnung.Control = Me.txtOrtsbezeichnung
        Me.itemOrtsbezeichnung.Location = New System.Drawing.Point(0, 26)
        Me.itemOrtsbezeichnung.Name = "itemOrtsbezeichnung"
        Me.itemOrtsbezeichnung.Size = New System.Drawing.Size(396, 26)
        Me.itemOrtsbezeichnung.Text = "Orts&beschreibung"
        '
        'itemKoordinaten
        '
        Me.itemKoordinaten.Control = Me.txtKoordinaten
        Me.itemKoordinaten.Location = New System.Drawing.Point(0, 52)
        Me.itemKoordinaten.Name = "itemKoordinaten"
        Me.itemKoordinaten.Size = New System.Drawing.Size(396, 26)
        Me.itemKoordinaten.Text = "&Koordinaten"
        '
        'itemRichtungskorrektur
        '
        Me.itemRichtungskorrektur.Control = Me.txtRichtungskorrektur
        Me.itemRichtungskorrektur.Location = New System.Drawing.Point(0, 78)
        Me.itemRichtungskorrektur.Name = "itemRichtungskorrektur"
        Me.itemRichtungskorrektur.Size = New System.Drawing.Size(396, 26)
        Me.itemRichtungskorrektur.Text = "&Richtungskorrektur"
        '
        'itemToleranz
        '
        Me.itemToleranz.Control = Me.txtToleranz
        Me.itemToleranz.Location = New System.Drawing.Point(0, 104)
        Me.itemToleranz.Name = "itemToleranz"
        Me.itemToleranz.Size = New System.Drawing.Size(396, 26)
        Me.itemToleranz.Text = "&Toleranz"
        '
        'BirdBase_Ortsdaten
        '
        Me.AutoInhaltshoehe = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.PanelScroll)
        Me.Name = "BirdBase_Ortsdaten"
        Me.Size = New System.Drawing.Size(420, 175)
        Me.PanelScroll.ResumeLayout(False)
        Me.PanelScroll.PerformLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKoordinaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRichtungskorrektur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelScroll As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtOrt As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtOrtsbezeichnung As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtKoordinaten As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtRichtungskorrektur As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtToleranz As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemOrt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKoordinaten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRichtungskorrektur As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemToleranz As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
