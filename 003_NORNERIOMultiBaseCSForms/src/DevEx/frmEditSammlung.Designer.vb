Imports DevExpress.XtraEditors.ButtonsPanelControl

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditSammlung
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Diese Klasse überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.txtGUIDSammlung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.chkIsVisible = New DevExpress.XtraEditors.CheckEdit()
        Me.txtSammlung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.txtSynchronisation = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGUIDSammlung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemIsVisible = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSammlung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSynchronisation = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtGUIDSammlung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsVisible.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSammlung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSynchronisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGUIDSammlung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemIsVisible, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSynchronisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtGUIDSammlung)
        Me.LayoutMain.Controls.Add(Me.chkIsVisible)
        Me.LayoutMain.Controls.Add(Me.txtSammlung)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Controls.Add(Me.txtSynchronisation)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(554, 257)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtGUIDSammlung
        '
        Me.txtGUIDSammlung.AccessibleDescription = "Kennung der Sammlung. Sie wird vergeben und kann nicht geändert werden."
        Me.txtGUIDSammlung.AccessibleName = "GUID-Sammlung"
        Me.txtGUIDSammlung.IsReadOnly = True
        Me.txtGUIDSammlung.Location = New System.Drawing.Point(162, 50)
        Me.txtGUIDSammlung.MaxLength = 32767
        Me.txtGUIDSammlung.Name = "txtGUIDSammlung"
        Me.txtGUIDSammlung.Size = New System.Drawing.Size(260, 21)
        Me.txtGUIDSammlung.TabIndex = 0
        '
        'chkIsVisible
        '
        Me.chkIsVisible.AccessibleDescription = "Steuert, ob die Sammlung in Auswahllisten erscheint."
        Me.chkIsVisible.AccessibleName = "Sichtbar"
        Me.chkIsVisible.Location = New System.Drawing.Point(446, 50)
        Me.chkIsVisible.Name = "chkIsVisible"
        Me.chkIsVisible.Properties.Caption = "S&ichtbar"
        Me.chkIsVisible.Size = New System.Drawing.Size(86, 20)
        Me.chkIsVisible.TabIndex = 1
        '
        'txtSammlung
        '
        Me.txtSammlung.AccessibleDescription = "Name der Sammlung."
        Me.txtSammlung.AccessibleName = "Sammlung"
        Me.txtSammlung.Location = New System.Drawing.Point(162, 75)
        Me.txtSammlung.MaxLength = 255
        Me.txtSammlung.Name = "txtSammlung"
        Me.txtSammlung.Size = New System.Drawing.Size(350, 21)
        Me.txtSammlung.TabIndex = 2
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Freier Text zur Sammlung."
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.Location = New System.Drawing.Point(162, 100)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.Size = New System.Drawing.Size(350, 110)
        Me.txtBemerkung.TabIndex = 3
        '
        'txtSynchronisation
        '
        Me.txtSynchronisation.AccessibleDescription = "Legt fest, ob die Sammlung über den Dienst abgeglichen wird."
        Me.txtSynchronisation.AccessibleName = "Synchronisation"
        Me.txtSynchronisation.Location = New System.Drawing.Point(162, 214)
        Me.txtSynchronisation.Name = "txtSynchronisation"
        Me.txtSynchronisation.Size = New System.Drawing.Size(350, 21)
        Me.txtSynchronisation.TabIndex = 4
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDaten})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(554, 257)
        Me.Root.Text = "Sammlung"
        Me.Root.TextVisible = True
        '
        'grpDaten
        '
        Me.grpDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGUIDSammlung, Me.itemIsVisible, Me.itemSammlung, Me.itemBemerkung, Me.itemSynchronisation})
        Me.grpDaten.Location = New System.Drawing.Point(0, 0)
        Me.grpDaten.Name = "grpDaten"
        Me.grpDaten.GroupBordersVisible = False
        Me.grpDaten.Size = New System.Drawing.Size(534, 237)
        Me.grpDaten.TextVisible = False
        '
        'itemGUIDSammlung
        '
        Me.itemGUIDSammlung.Control = Me.txtGUIDSammlung
        Me.itemGUIDSammlung.Location = New System.Drawing.Point(0, 0)
        Me.itemGUIDSammlung.Name = "itemGUIDSammlung"
        Me.itemGUIDSammlung.Size = New System.Drawing.Size(404, 25)
        Me.itemGUIDSammlung.Text = "&GUID-Sammlung"
        '
        'itemIsVisible
        '
        Me.itemIsVisible.Control = Me.chkIsVisible
        Me.itemIsVisible.Location = New System.Drawing.Point(404, 0)
        Me.itemIsVisible.Name = "itemIsVisible"
        Me.itemIsVisible.Size = New System.Drawing.Size(90, 25)
        Me.itemIsVisible.TextVisible = False
        '
        'itemSammlung
        '
        Me.itemSammlung.Control = Me.txtSammlung
        Me.itemSammlung.Location = New System.Drawing.Point(0, 25)
        Me.itemSammlung.Name = "itemSammlung"
        Me.itemSammlung.Size = New System.Drawing.Size(494, 25)
        Me.itemSammlung.Text = "&Sammlung"
        '
        'itemBemerkung
        '
        Me.itemBemerkung.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemBemerkung.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 50)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(494, 142)
        Me.itemBemerkung.Text = "Be&merkung"
        '
        'itemSynchronisation
        '
        Me.itemSynchronisation.Control = Me.txtSynchronisation
        Me.itemSynchronisation.Location = New System.Drawing.Point(0, 192)
        Me.itemSynchronisation.Name = "itemSynchronisation"
        Me.itemSynchronisation.Size = New System.Drawing.Size(494, 25)
        Me.itemSynchronisation.Text = "S&ynchronisation"
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen zum Speichern, Übernehmen oder Verwerfen der Sammlung."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 257)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(554, 38)
        Me.FormFooter.TabIndex = 1
        '
        'frmEditSammlung
        '
        Me.AccessibleDescription = "Dialog zum Anlegen und Bearbeiten einer Sammlung."
        Me.AccessibleName = "Sammlung bearbeiten"
        Me.AutoAcceptButton = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(554, 295)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditSammlung"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sammlung bearbeiten"
        CType(Me.itemSynchronisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemIsVisible, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGUIDSammlung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSynchronisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSammlung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsVisible.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGUIDSammlung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents grpDaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtGUIDSammlung As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemGUIDSammlung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkIsVisible As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemIsVisible As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSammlung As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemSammlung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSynchronisation As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemSynchronisation As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
