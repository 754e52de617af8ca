Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditReferenzPhaenogrammItem
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtPhaenogrammtyp = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.cboBeginn = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboEnde = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.cboHauptzeit = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboUnsicher = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemPhaenogrammtyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeginn = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEnde = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHauptzeit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUnsicher = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPhaenogrammtyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeginn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHauptzeit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUnsicher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtPhaenogrammtyp)
        Me.LayoutMain.Controls.Add(Me.cboBeginn)
        Me.LayoutMain.Controls.Add(Me.cboEnde)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Controls.Add(Me.cboHauptzeit)
        Me.LayoutMain.Controls.Add(Me.cboUnsicher)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(553, 194)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtPhaenogrammtyp
        '
        Me.txtPhaenogrammtyp.AccessibleDescription = "Art des Phänogramms. Der Wert wird vorgegeben und kann nicht geändert werden."
        Me.txtPhaenogrammtyp.AccessibleName = "Phänogrammtyp"
        Me.txtPhaenogrammtyp.IsReadOnly = True
        Me.txtPhaenogrammtyp.Location = New System.Drawing.Point(12, 12)
        Me.txtPhaenogrammtyp.MaxLength = 32767
        Me.txtPhaenogrammtyp.Name = "txtPhaenogrammtyp"
        Me.txtPhaenogrammtyp.Size = New System.Drawing.Size(400, 21)
        Me.txtPhaenogrammtyp.TabIndex = 0
        '
        'cboBeginn
        '
        Me.cboBeginn.AccessibleDescription = "Zeitraum, in dem das Phänogramm beginnt."
        Me.cboBeginn.AccessibleName = "Beginn"
        Me.cboBeginn.Location = New System.Drawing.Point(12, 37)
        Me.cboBeginn.Name = "cboBeginn"
        Me.cboBeginn.Size = New System.Drawing.Size(400, 21)
        Me.cboBeginn.TabIndex = 1
        '
        'cboEnde
        '
        Me.cboEnde.AccessibleDescription = "Zeitraum, in dem das Phänogramm endet."
        Me.cboEnde.AccessibleName = "Ende"
        Me.cboEnde.Location = New System.Drawing.Point(12, 62)
        Me.cboEnde.Name = "cboEnde"
        Me.cboEnde.Size = New System.Drawing.Size(400, 21)
        Me.cboEnde.TabIndex = 2
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Freier Text zum Phänogrammeintrag."
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.Location = New System.Drawing.Point(12, 87)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.Size = New System.Drawing.Size(400, 21)
        Me.txtBemerkung.TabIndex = 3
        '
        'cboHauptzeit
        '
        Me.cboHauptzeit.AccessibleDescription = "Kennzeichnet den Zeitraum als Hauptzeit des Phänogramms."
        Me.cboHauptzeit.AccessibleName = "Hauptzeit"
        Me.cboHauptzeit.Location = New System.Drawing.Point(12, 112)
        Me.cboHauptzeit.Name = "cboHauptzeit"
        Me.cboHauptzeit.Size = New System.Drawing.Size(400, 21)
        Me.cboHauptzeit.TabIndex = 4
        '
        'cboUnsicher
        '
        Me.cboUnsicher.AccessibleDescription = "Kennzeichnet die Angabe als unsicher."
        Me.cboUnsicher.AccessibleName = "Unsicher"
        Me.cboUnsicher.Location = New System.Drawing.Point(12, 137)
        Me.cboUnsicher.Name = "cboUnsicher"
        Me.cboUnsicher.Size = New System.Drawing.Size(400, 21)
        Me.cboUnsicher.TabIndex = 5
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemPhaenogrammtyp, Me.itemBeginn, Me.itemEnde, Me.itemBemerkung, Me.itemHauptzeit, Me.itemUnsicher, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(553, 194)
        Me.Root.Text = "Phänogrammeintrag bearbeiten"
        Me.Root.TextVisible = True
        '
        'itemPhaenogrammtyp
        '
        Me.itemPhaenogrammtyp.Control = Me.txtPhaenogrammtyp
        Me.itemPhaenogrammtyp.Location = New System.Drawing.Point(0, 0)
        Me.itemPhaenogrammtyp.Name = "itemPhaenogrammtyp"
        Me.itemPhaenogrammtyp.Size = New System.Drawing.Size(533, 25)
        Me.itemPhaenogrammtyp.Text = "&Phänogrammtyp"
        '
        'itemBeginn
        '
        Me.itemBeginn.Control = Me.cboBeginn
        Me.itemBeginn.Location = New System.Drawing.Point(0, 25)
        Me.itemBeginn.Name = "itemBeginn"
        Me.itemBeginn.Size = New System.Drawing.Size(533, 25)
        Me.itemBeginn.Text = "&Beginn"
        '
        'itemEnde
        '
        Me.itemEnde.Control = Me.cboEnde
        Me.itemEnde.Location = New System.Drawing.Point(0, 50)
        Me.itemEnde.Name = "itemEnde"
        Me.itemEnde.Size = New System.Drawing.Size(533, 25)
        Me.itemEnde.Text = "&Ende"
        '
        'itemBemerkung
        '
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 75)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(533, 25)
        Me.itemBemerkung.Text = "Be&merkung"
        '
        'itemHauptzeit
        '
        Me.itemHauptzeit.Control = Me.cboHauptzeit
        Me.itemHauptzeit.Location = New System.Drawing.Point(0, 100)
        Me.itemHauptzeit.Name = "itemHauptzeit"
        Me.itemHauptzeit.Size = New System.Drawing.Size(533, 25)
        Me.itemHauptzeit.Text = "&Hauptzeit"
        '
        'itemUnsicher
        '
        Me.itemUnsicher.Control = Me.cboUnsicher
        Me.itemUnsicher.Location = New System.Drawing.Point(0, 125)
        Me.itemUnsicher.Name = "itemUnsicher"
        Me.itemUnsicher.Size = New System.Drawing.Size(533, 25)
        Me.itemUnsicher.Text = "&Unsicher"
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 150)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(533, 24)
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 194)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(553, 38)
        Me.FormFooter.TabIndex = 1
        '
        'frmEditReferenzPhaenogrammItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(553, 232)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditReferenzPhaenogrammItem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Phänogrammeintrag"
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUnsicher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHauptzeit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeginn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPhaenogrammtyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtPhaenogrammtyp As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents cboBeginn As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboEnde As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents cboHauptzeit As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboUnsicher As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents itemPhaenogrammtyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeginn As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEnde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHauptzeit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUnsicher As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
End Class
End Namespace
