Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateBeobachtung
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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtZentrale = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtRingserie = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtRingnummer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtHochzaehlen = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        FormFooterStyle = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemZentrale = New DevExpress.XtraLayout.LayoutControlItem()
        itemRingserie = New DevExpress.XtraLayout.LayoutControlItem()
        itemRingnummer = New DevExpress.XtraLayout.LayoutControlItem()
        itemHochzaehlen = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtHochzaehlen, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemZentrale, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemRingserie, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemRingnummer, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemHochzaehlen, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
' 
' LayoutMain
' 
        LayoutMain.Controls.Add(txtZentrale)
        LayoutMain.Controls.Add(txtRingserie)
        LayoutMain.Controls.Add(txtRingnummer)
        LayoutMain.Controls.Add(txtHochzaehlen)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(434, 138)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
' 
' txtZentrale
' 
        txtZentrale.AccessibleDescription = "Beringungszentrale, aus der die Ringserie stammt."
        txtZentrale.AccessibleName = "Zentrale"
        txtZentrale.Location = New Point(140, 32)
        txtZentrale.Name = "txtZentrale"
        txtZentrale.Size = New Size(282, 22)
        txtZentrale.TabIndex = 0
        txtZentrale.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Combobox
' 
' txtRingserie
' 
        txtRingserie.AccessibleDescription = "Ringserie, aus der die Ringnummer stammt."
        txtRingserie.AccessibleName = "Ringserie"
        txtRingserie.Location = New Point(140, 58)
        txtRingserie.Name = "txtRingserie"
        txtRingserie.Size = New Size(282, 22)
        txtRingserie.TabIndex = 1
        txtRingserie.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Combobox
' 
' txtRingnummer
' 
        txtRingnummer.AccessibleDescription = "Nummer des Ringes, der vergeben wird."
        txtRingnummer.AccessibleName = "Ringnummer"
        txtRingnummer.CharacterCasing = CharacterCasing.Upper
        txtRingnummer.Location = New Point(140, 84)
        txtRingnummer.MaxLength = 255
        txtRingnummer.Name = "txtRingnummer"
        txtRingnummer.SelectOnFocus = True
        txtRingnummer.Size = New Size(282, 22)
        txtRingnummer.TabIndex = 2
        txtRingnummer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.String20
' 
' txtHochzaehlen
' 
        txtHochzaehlen.AccessibleDescription = "Zählt die Ringnummer nach jeder Beringung um eins hoch."
        txtHochzaehlen.AccessibleName = "Ringnummer hochzählen"
        txtHochzaehlen.Location = New Point(140, 110)
        txtHochzaehlen.Name = "txtHochzaehlen"
        txtHochzaehlen.Size = New Size(282, 22)
        txtHochzaehlen.TabIndex = 3
        txtHochzaehlen.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Combobox
' 
' FormFooterStyle
' 
        FormFooterStyle.ApplyButtonVisible = False
        FormFooterStyle.Dock = DockStyle.Bottom
        FormFooterStyle.Location = New Point(0, 138)
        FormFooterStyle.Name = "FormFooterStyle"
        FormFooterStyle.Size = New Size(434, 45)
        FormFooterStyle.TabIndex = 1
' 
' Root
' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupStyle = CType(3, DevExpress.Utils.GroupStyle)
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemZentrale, itemRingserie, itemRingnummer, itemHochzaehlen, spaceRest})
        Root.Name = "Root"
        Root.Size = New Size(434, 138)
        Root.Text = "Neue Beringung erfassen"
' 
' itemZentrale
' 
        itemZentrale.Control = txtZentrale
        itemZentrale.Location = New Point(0, 0)
        itemZentrale.Name = "itemZentrale"
        itemZentrale.Size = New Size(414, 26)
        itemZentrale.Text = "&Zentrale"
' 
' itemRingserie
' 
        itemRingserie.Control = txtRingserie
        itemRingserie.Location = New Point(0, 26)
        itemRingserie.Name = "itemRingserie"
        itemRingserie.Size = New Size(414, 26)
        itemRingserie.Text = "&Ringserie"
' 
' itemRingnummer
' 
        itemRingnummer.Control = txtRingnummer
        itemRingnummer.Location = New Point(0, 52)
        itemRingnummer.Name = "itemRingnummer"
        itemRingnummer.Size = New Size(414, 26)
        itemRingnummer.Text = "Ring&nummer"
' 
' itemHochzaehlen
' 
        itemHochzaehlen.Control = txtHochzaehlen
        itemHochzaehlen.Location = New Point(0, 78)
        itemHochzaehlen.Name = "itemHochzaehlen"
        itemHochzaehlen.Size = New Size(414, 26)
        itemHochzaehlen.Text = "Ringnummer &hochzählen"
' 
' spaceRest
' 
        spaceRest.AllowHotTrack = False
        spaceRest.Location = New Point(0, 104)
        spaceRest.Name = "spaceRest"
        spaceRest.Size = New Size(414, 10)
' 
' frmCreateBeobachtung
' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(434, 183)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooterStyle)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmCreateBeobachtung"
        StartPosition = FormStartPosition.CenterParent
        Text = "Beringung"
        CType(spaceRest, ComponentModel.ISupportInitialize).EndInit()
        CType(itemHochzaehlen, ComponentModel.ISupportInitialize).EndInit()
        CType(itemRingnummer, ComponentModel.ISupportInitialize).EndInit()
        CType(itemRingserie, ComponentModel.ISupportInitialize).EndInit()
        CType(itemZentrale, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(txtHochzaehlen, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtZentrale As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtRingserie As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtRingnummer As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtHochzaehlen As Standard.Controls.DevEx.Eingabe
    Friend WithEvents FormFooterStyle As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemZentrale As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRingserie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRingnummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHochzaehlen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
