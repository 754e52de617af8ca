Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BirdBase_Allgemein
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Das UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PanelScroll = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtRingnummer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtBeringer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtDatum = New DevExpress.XtraEditors.DateEdit()
        Me.txtGenauigkeitDatum = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtVerifikationRingnummer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemRingnummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeringer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGenauigkeitDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerifikationRingnummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PanelScroll.SuspendLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRingnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeringer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGenauigkeitDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerifikationRingnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelScroll
        '
        Me.PanelScroll.AutoScroll = True
        Me.PanelScroll.Controls.Add(Me.LayoutMain)
        Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScroll.Location = New System.Drawing.Point(0, 0)
        Me.PanelScroll.Name = "PanelScroll"
        Me.PanelScroll.Size = New System.Drawing.Size(420, 200)
        Me.PanelScroll.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.AutoSize = True
        Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutMain.Controls.Add(Me.txtRingnummer)
        Me.LayoutMain.Controls.Add(Me.txtBeringer)
        Me.LayoutMain.Controls.Add(Me.txtDatum)
        Me.LayoutMain.Controls.Add(Me.txtGenauigkeitDatum)
        Me.LayoutMain.Controls.Add(Me.txtHerkunft)
        Me.LayoutMain.Controls.Add(Me.txtVerifikationRingnummer)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(420, 200)
        Me.LayoutMain.TabIndex = 0
        '
        'txtRingnummer
        '
        Me.txtRingnummer.AccessibleDescription = "Ringnummer des Datensatzes"
        Me.txtRingnummer.AccessibleName = "Ringnummer"
        Me.txtRingnummer.Location = New System.Drawing.Point(139, 32)
        Me.txtRingnummer.Name = "txtRingnummer"
        Me.txtRingnummer.Size = New System.Drawing.Size(267, 22)
        Me.txtRingnummer.TabIndex = 0
        '
        'txtBeringer
        '
        Me.txtBeringer.AccessibleDescription = "Person, die den Vogel beringt oder gefunden hat"
        Me.txtBeringer.AccessibleName = "Beringer"
        Me.txtBeringer.Location = New System.Drawing.Point(139, 58)
        Me.txtBeringer.Name = "txtBeringer"
        Me.txtBeringer.Size = New System.Drawing.Size(267, 22)
        Me.txtBeringer.TabIndex = 1
        '
        'txtDatum
        '
        Me.txtDatum.AccessibleDescription = "Datum und Uhrzeit des Ereignisses"
        Me.txtDatum.AccessibleName = "Datum / Uhrzeit"
        Me.txtDatum.EditValue = Nothing
        Me.txtDatum.Location = New System.Drawing.Point(139, 84)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatum.Properties.CalendarTimeEditing = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtDatum.Properties.Mask.EditMask = "dd.MM.yyyy HH:mm"
        Me.txtDatum.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDatum.Size = New System.Drawing.Size(267, 22)
        Me.txtDatum.TabIndex = 2
        '
        'txtGenauigkeitDatum
        '
        Me.txtGenauigkeitDatum.AccessibleDescription = "Wie genau das Datum bekannt ist"
        Me.txtGenauigkeitDatum.AccessibleName = "Datumsgenauigkeit"
        Me.txtGenauigkeitDatum.Location = New System.Drawing.Point(139, 110)
        Me.txtGenauigkeitDatum.Name = "txtGenauigkeitDatum"
        Me.txtGenauigkeitDatum.Size = New System.Drawing.Size(267, 22)
        Me.txtGenauigkeitDatum.TabIndex = 3
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleDescription = "Programm oder Herkunft des Datensatzes"
        Me.txtHerkunft.AccessibleName = "Programm / Herkunft"
        Me.txtHerkunft.Location = New System.Drawing.Point(139, 136)
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.Size = New System.Drawing.Size(267, 22)
        Me.txtHerkunft.TabIndex = 4
        '
        'txtVerifikationRingnummer
        '
        Me.txtVerifikationRingnummer.AccessibleDescription = "Wie sicher die Ringnummer abgelesen wurde"
        Me.txtVerifikationRingnummer.AccessibleName = "Verifikation Ringnummer"
        Me.txtVerifikationRingnummer.Location = New System.Drawing.Point(139, 162)
        Me.txtVerifikationRingnummer.Name = "txtVerifikationRingnummer"
        Me.txtVerifikationRingnummer.Size = New System.Drawing.Size(267, 22)
        Me.txtVerifikationRingnummer.TabIndex = 5
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemRingnummer, Me.itemBeringer, Me.itemDatum, Me.itemGenauigkeitDatum, Me.itemHerkunft, Me.itemVerifikationRingnummer})
        Me.Root.Name = "Root"
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Me.Root.Size = New System.Drawing.Size(420, 200)
        Me.Root.Text = "Beringungsdaten"
        Me.Root.TextVisible = True
        '
        'itemRingnummer
        '
        Me.itemRingnummer.Control = Me.txtRingnummer
        Me.itemRingnummer.Location = New System.Drawing.Point(0, 0)
        Me.itemRingnummer.Name = "itemRingnummer"
        Me.itemRingnummer.Size = New System.Drawing.Size(396, 26)
        Me.itemRingnummer.Text = "&Ringnummer"
        '
        'itemBeringer
        '
        Me.itemBeringer.Control = Me.txtBeringer
        Me.itemBeringer.Location = New System.Drawing.Point(0, 26)
        Me.itemBeringer.Name = "itemBeringer"
        Me.itemBeringer.Size = New System.Drawing.Size(396, 26)
        Me.itemBeringer.Text = "&Beringer"
        '
        'itemDatum
        '
        Me.itemDatum.Control = Me.txtDatum
        Me.itemDatum.Location = New System.Drawing.Point(0, 52)
        Me.itemDatum.Name = "itemDatum"
        Me.itemDatum.Size = New System.Drawing.Size(396, 26)
        Me.itemDatum.Text = "&Datum / Uhrzeit"
        '
        'itemGenauigkeitDatum
        '
        Me.itemGenauigkeitDatum.Control = Me.txtGenauigkeitDatum
        Me.itemGenauigkeitDatum.Location = New System.Drawing.Point(0, 78)
        Me.itemGenauigkeitDatum.Name = "itemGenauigkeitDatum"
        Me.itemGenauigkeitDatum.Size = New System.Drawing.Size(396, 26)
        Me.itemGenauigkeitDatum.Text = "Datums&genauigkeit"
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.txtHerkunft
        Me.itemHerkunft.Location = New System.Drawing.Point(0, 104)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.Size = New System.Drawing.Size(396, 26)
        Me.itemHerkunft.Text = "&Programm / Herkunft"
        '
        'itemVerifikationRingnummer
        '
        Me.itemVerifikationRingnummer.Control = Me.txtVerifikationRingnummer
        Me.itemVerifikationRingnummer.Location = New System.Drawing.Point(0, 130)
        Me.itemVerifikationRingnummer.Name = "itemVerifikationRingnummer"
        Me.itemVerifikationRingnummer.Size = New System.Drawing.Size(396, 26)
        Me.itemVerifikationRingnummer.Text = "&Verifikation Ringnr."
        '
        'BirdBase_Allgemein
        '
        Me.AutoInhaltshoehe = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.PanelScroll)
        Me.Name = "BirdBase_Allgemein"
        Me.Size = New System.Drawing.Size(420, 200)
        Me.PanelScroll.ResumeLayout(False)
        Me.PanelScroll.PerformLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRingnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeringer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGenauigkeitDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerifikationRingnummer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelScroll As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtRingnummer As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtBeringer As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtDatum As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtGenauigkeitDatum As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtVerifikationRingnummer As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemRingnummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeringer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGenauigkeitDatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerifikationRingnummer As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
