Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateRinge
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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtRingnummerStart = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtRingnummerLast = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtRingmaterial = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBeringer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemRingnummerStart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRingnummerLast = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRingmaterial = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeringer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtRingnummerStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRingnummerLast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRingmaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBeringer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRingnummerStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRingnummerLast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRingmaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeringer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtRingnummerStart)
        Me.LayoutMain.Controls.Add(Me.txtRingnummerLast)
        Me.LayoutMain.Controls.Add(Me.txtRingmaterial)
        Me.LayoutMain.Controls.Add(Me.txtBeringer)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(420, 158)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtRingnummerStart
        '
        Me.txtRingnummerStart.AccessibleDescription = "Nummer des ersten Ringes der anzulegenden Reihe."
        Me.txtRingnummerStart.AccessibleName = "Nummer des ersten Ringes"
        Me.txtRingnummerStart.AllowedChars = "0123456789"
        Me.txtRingnummerStart.Location = New System.Drawing.Point(192, 12)
        Me.txtRingnummerStart.MaxLength = 9
        Me.txtRingnummerStart.Name = "txtRingnummerStart"
        Me.txtRingnummerStart.SelectOnFocus = True
        Me.txtRingnummerStart.Size = New System.Drawing.Size(204, 22)
        Me.txtRingnummerStart.TabIndex = 0
        '
        'txtRingnummerLast
        '
        Me.txtRingnummerLast.AccessibleDescription = "Nummer des letzten Ringes. Bleibt das Feld leer, wird nur ein Ring angelegt."
        Me.txtRingnummerLast.AccessibleName = "Nummer des letzten Ringes"
        Me.txtRingnummerLast.AllowedChars = "0123456789"
        Me.txtRingnummerLast.Location = New System.Drawing.Point(192, 38)
        Me.txtRingnummerLast.MaxLength = 9
        Me.txtRingnummerLast.Name = "txtRingnummerLast"
        Me.txtRingnummerLast.SelectOnFocus = True
        Me.txtRingnummerLast.Size = New System.Drawing.Size(204, 22)
        Me.txtRingnummerLast.TabIndex = 1
        '
        'txtRingmaterial
        '
        Me.txtRingmaterial.AccessibleDescription = "Material der anzulegenden Ringe."
        Me.txtRingmaterial.AccessibleName = "Ringmaterial"
        Me.txtRingmaterial.Location = New System.Drawing.Point(192, 64)
        Me.txtRingmaterial.Name = "txtRingmaterial"
        Me.txtRingmaterial.SelectOnFocus = True
        Me.txtRingmaterial.Size = New System.Drawing.Size(204, 22)
        Me.txtRingmaterial.TabIndex = 2
        Me.txtRingmaterial.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.NumericList
        '
        'txtBeringer
        '
        Me.txtBeringer.AccessibleDescription = "Beringer, dem die neuen Ringe zugeordnet werden."
        Me.txtBeringer.AccessibleName = "Beringer zuordnen"
        Me.txtBeringer.Location = New System.Drawing.Point(192, 90)
        Me.txtBeringer.Name = "txtBeringer"
        Me.txtBeringer.SelectOnFocus = True
        Me.txtBeringer.Size = New System.Drawing.Size(204, 22)
        Me.txtBeringer.TabIndex = 3
        Me.txtBeringer.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.NumericList
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemRingnummerStart, Me.itemRingnummerLast, Me.itemRingmaterial, Me.itemBeringer, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(420, 158)
        Me.Root.Text = "Ringserie"
        Me.Root.TextVisible = True
        '
        'itemRingnummerStart
        '
        Me.itemRingnummerStart.Control = Me.txtRingnummerStart
        Me.itemRingnummerStart.Location = New System.Drawing.Point(0, 0)
        Me.itemRingnummerStart.Name = "itemRingnummerStart"
        Me.itemRingnummerStart.Size = New System.Drawing.Size(396, 26)
        Me.itemRingnummerStart.Text = "Nummer des &ersten Ringes"
        '
        'itemRingnummerLast
        '
        Me.itemRingnummerLast.Control = Me.txtRingnummerLast
        Me.itemRingnummerLast.Location = New System.Drawing.Point(0, 26)
        Me.itemRingnummerLast.Name = "itemRingnummerLast"
        Me.itemRingnummerLast.Size = New System.Drawing.Size(396, 26)
        Me.itemRingnummerLast.Text = "Nummer des &letzten Ringes"
        '
        'itemRingmaterial
        '
        Me.itemRingmaterial.Control = Me.txtRingmaterial
        Me.itemRingmaterial.Location = New System.Drawing.Point(0, 52)
        Me.itemRingmaterial.Name = "itemRingmaterial"
        Me.itemRingmaterial.Size = New System.Drawing.Size(396, 26)
        Me.itemRingmaterial.Text = "Ring&material"
        '
        'itemBeringer
        '
        Me.itemBeringer.Control = Me.txtBeringer
        Me.itemBeringer.Location = New System.Drawing.Point(0, 78)
        Me.itemBeringer.Name = "itemBeringer"
        Me.itemBeringer.Size = New System.Drawing.Size(396, 26)
        Me.itemBeringer.Text = "&Beringer zuordnen"
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 104)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(396, 42)
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen des Dialogs."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 158)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(420, 42)
        Me.FormFooter.TabIndex = 1
        '
        'frmCreateRinge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 200)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateRinge"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ringe hinzufügen"
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeringer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRingmaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRingnummerLast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRingnummerStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBeringer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRingmaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRingnummerLast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRingnummerStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtRingnummerStart As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemRingnummerStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtRingnummerLast As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemRingnummerLast As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtRingmaterial As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemRingmaterial As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBeringer As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemBeringer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
End Class
End Namespace
