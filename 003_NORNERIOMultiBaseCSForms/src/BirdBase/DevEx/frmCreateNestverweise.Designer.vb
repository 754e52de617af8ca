Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateNestverweise
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Form overrides dispose to clean up the component list.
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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtZentrale = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtRingserie = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtRingnummerStart = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtRingnummerEnde = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemZentrale = New DevExpress.XtraLayout.LayoutControlItem()
        itemRingserie = New DevExpress.XtraLayout.LayoutControlItem()
        itemRingnummerStart = New DevExpress.XtraLayout.LayoutControlItem()
        itemRingnummerEnde = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        FormFooterStyle = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtZentrale, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtRingserie, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtRingnummerStart, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtRingnummerEnde, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemZentrale, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemRingserie, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemRingnummerStart, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemRingnummerEnde, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtZentrale)
        LayoutMain.Controls.Add(txtRingserie)
        LayoutMain.Controls.Add(txtRingnummerStart)
        LayoutMain.Controls.Add(txtRingnummerEnde)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(460, 158)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtZentrale
        ' 
        txtZentrale.AccessibleDescription = "Beringungszentrale, zu der die Nestverweise gehören."
        txtZentrale.AccessibleName = "Zentrale"
        txtZentrale.Location = New Point(180, 12)
        txtZentrale.Name = "txtZentrale"
        txtZentrale.SelectOnFocus = True
        txtZentrale.Size = New Size(256, 22)
        txtZentrale.TabIndex = 0
        txtZentrale.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Filter
        ' 
        ' txtRingserie
        ' 
        txtRingserie.AccessibleDescription = "Ringserie, aus der die Ringnummern stammen."
        txtRingserie.AccessibleName = "Ringserie"
        txtRingserie.Location = New Point(180, 38)
        txtRingserie.Name = "txtRingserie"
        txtRingserie.SelectOnFocus = True
        txtRingserie.Size = New Size(256, 22)
        txtRingserie.TabIndex = 1
        txtRingserie.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Filter
        ' 
        ' txtRingnummerStart
        ' 
        txtRingnummerStart.AccessibleDescription = "Erste Ringnummer des Bereichs."
        txtRingnummerStart.AccessibleName = "Ringnummer Erste"
        txtRingnummerStart.Location = New Point(180, 64)
        txtRingnummerStart.MaxLength = 15
        txtRingnummerStart.Name = "txtRingnummerStart"
        txtRingnummerStart.SelectOnFocus = True
        txtRingnummerStart.Size = New Size(256, 22)
        txtRingnummerStart.TabIndex = 2
        ' 
        ' txtRingnummerEnde
        ' 
        txtRingnummerEnde.AccessibleDescription = "Letzte Ringnummer des Bereichs. Bleibt das Feld leer, gilt nur die erste."
        txtRingnummerEnde.AccessibleName = "Ringnummer Letzte"
        txtRingnummerEnde.AllowedChars = "0123456789"
        txtRingnummerEnde.Location = New Point(180, 90)
        txtRingnummerEnde.MaxLength = 9
        txtRingnummerEnde.Name = "txtRingnummerEnde"
        txtRingnummerEnde.SelectOnFocus = True
        txtRingnummerEnde.Size = New Size(256, 22)
        txtRingnummerEnde.TabIndex = 3
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemZentrale, itemRingserie, itemRingnummerStart, itemRingnummerEnde, spaceRest})
        Root.Name = "Root"
        Root.Size = New Size(460, 158)
        Root.Text = "Nestverweise hinzufügen"
        Root.TextVisible = True
        ' 
        ' itemZentrale
        ' 
        itemZentrale.Control = txtZentrale
        itemZentrale.Location = New Point(0, 0)
        itemZentrale.Name = "itemZentrale"
        itemZentrale.Size = New Size(436, 26)
        itemZentrale.Text = "&Zentrale"
        ' 
        ' itemRingserie
        ' 
        itemRingserie.Control = txtRingserie
        itemRingserie.Location = New Point(0, 26)
        itemRingserie.Name = "itemRingserie"
        itemRingserie.Size = New Size(436, 26)
        itemRingserie.Text = "&Ringserie"
        ' 
        ' itemRingnummerStart
        ' 
        itemRingnummerStart.Control = txtRingnummerStart
        itemRingnummerStart.Location = New Point(0, 52)
        itemRingnummerStart.Name = "itemRingnummerStart"
        itemRingnummerStart.Size = New Size(436, 26)
        itemRingnummerStart.Text = "Ringnummer (&Erste)"
        ' 
        ' itemRingnummerEnde
        ' 
        itemRingnummerEnde.Control = txtRingnummerEnde
        itemRingnummerEnde.Location = New Point(0, 78)
        itemRingnummerEnde.Name = "itemRingnummerEnde"
        itemRingnummerEnde.Size = New Size(436, 26)
        itemRingnummerEnde.Text = "Ringnummer (&Letzte)"
        ' 
        ' spaceRest
        ' 
        spaceRest.AllowHotTrack = False
        spaceRest.Location = New Point(0, 104)
        spaceRest.Name = "spaceRest"
        spaceRest.Size = New Size(436, 42)
        ' 
        ' FormFooterStyle
        ' 
        FormFooterStyle.AccessibleDescription = "Schaltflächen des Dialogs."
        FormFooterStyle.AccessibleName = "Fußleiste"
        FormFooterStyle.ApplyButtonVisible = False
        FormFooterStyle.CancelButtonText = "&Abbrechen"
        FormFooterStyle.CancelButtonVisible = True
        FormFooterStyle.Dock = DockStyle.Bottom
        FormFooterStyle.HelpButtonVisible = False
        FormFooterStyle.LabelVisible = False
        FormFooterStyle.Location = New Point(0, 158)
        FormFooterStyle.Name = "FormFooterStyle"
        FormFooterStyle.OKButtonText = "&OK"
        FormFooterStyle.OKButtonVisible = True
        FormFooterStyle.ProgressVisible = False
        FormFooterStyle.Size = New Size(460, 42)
        FormFooterStyle.TabIndex = 1
        ' 
        ' frmCreateNestverweise
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(460, 200)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooterStyle)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmCreateNestverweise"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Nestverweise"
        CType(spaceRest, ComponentModel.ISupportInitialize).EndInit()
        CType(itemRingnummerEnde, ComponentModel.ISupportInitialize).EndInit()
        CType(itemRingnummerStart, ComponentModel.ISupportInitialize).EndInit()
        CType(itemRingserie, ComponentModel.ISupportInitialize).EndInit()
        CType(itemZentrale, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(txtRingnummerEnde, ComponentModel.ISupportInitialize).EndInit()
        CType(txtRingnummerStart, ComponentModel.ISupportInitialize).EndInit()
        CType(txtRingserie, ComponentModel.ISupportInitialize).EndInit()
        CType(txtZentrale, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtZentrale As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemZentrale As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtRingserie As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemRingserie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtRingnummerStart As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemRingnummerStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtRingnummerEnde As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemRingnummerEnde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FormFooterStyle As Standard.Controls.DevEx.FormFooter
End Class
End Namespace
