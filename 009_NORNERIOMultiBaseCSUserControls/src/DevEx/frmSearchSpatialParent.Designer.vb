Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchSpatialParent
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
        Me.FormFooterStyle = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.lblCaption = New DevExpress.XtraEditors.LabelControl()
        Me.cboOrtstyp = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboKnotenTyp = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboPfad = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboSelectModus = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemCaption = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOrtstyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKnotenTyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemPfad = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSelectModus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.cboOrtstyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKnotenTyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPfad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSelectModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCaption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtstyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKnotenTyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPfad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSelectModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooterStyle
        '
        Me.FormFooterStyle.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
        Me.FormFooterStyle.AccessibleName = "Fußleiste"
        Me.FormFooterStyle.ApplyButtonEnabled = True
        Me.FormFooterStyle.ApplyButtonText = "&Übernehmen"
        Me.FormFooterStyle.ApplyButtonVisible = False
        Me.FormFooterStyle.CancelButtonEnabled = True
        Me.FormFooterStyle.CancelButtonText = "&Abbrechen"
        Me.FormFooterStyle.CancelButtonVisible = True
        Me.FormFooterStyle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooterStyle.HelpButtonEnabled = True
        Me.FormFooterStyle.HelpButtonText = "&Hilfe"
        Me.FormFooterStyle.HelpButtonVisible = False
        Me.FormFooterStyle.LabelText = ""
        Me.FormFooterStyle.LabelVisible = False
        Me.FormFooterStyle.Location = New System.Drawing.Point(0, 185)
        Me.FormFooterStyle.MaximumSize = New System.Drawing.Size(0, 44)
        Me.FormFooterStyle.MinimumSize = New System.Drawing.Size(300, 44)
        Me.FormFooterStyle.Name = "FormFooterStyle"
        Me.FormFooterStyle.OKButtonEnabled = True
        Me.FormFooterStyle.OKButtonText = "&OK"
        Me.FormFooterStyle.OKButtonVisible = True
        Me.FormFooterStyle.ProgressMaximum = 100
        Me.FormFooterStyle.ProgressMinimum = 0
        Me.FormFooterStyle.ProgressStep = 10
        Me.FormFooterStyle.ProgressValue = 0
        Me.FormFooterStyle.ProgressVisible = False
        Me.FormFooterStyle.Size = New System.Drawing.Size(489, 44)
        Me.FormFooterStyle.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.lblCaption)
        Me.LayoutMain.Controls.Add(Me.cboOrtstyp)
        Me.LayoutMain.Controls.Add(Me.cboKnotenTyp)
        Me.LayoutMain.Controls.Add(Me.cboPfad)
        Me.LayoutMain.Controls.Add(Me.cboSelectModus)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(489, 185)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'lblCaption
        '
        Me.lblCaption.AccessibleDescription = "Erläutert, wofür die folgenden Angaben gelten."
        Me.lblCaption.AccessibleName = "Hinweis"
        Me.lblCaption.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.lblCaption.Location = New System.Drawing.Point(2, 22)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(485, 13)
        Me.lblCaption.StyleController = Me.LayoutMain
        Me.lblCaption.TabIndex = 0
        Me.lblCaption.Text = "Schränken Sie die möglichen Zielorte ein:"
        '
        'cboOrtstyp
        '
        Me.cboOrtstyp.AccessibleDescription = "Schränkt die Suche auf Orte des gewählten Typs ein."
        Me.cboOrtstyp.AccessibleName = "Ortstyp"
        Me.cboOrtstyp.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboOrtstyp.IsButtonVisible = False
        Me.cboOrtstyp.IsReadOnly = False
        Me.cboOrtstyp.Location = New System.Drawing.Point(142, 48)
        Me.cboOrtstyp.Name = "cboOrtstyp"
        Me.cboOrtstyp.Size = New System.Drawing.Size(345, 22)
        Me.cboOrtstyp.TabIndex = 1
        Me.cboOrtstyp.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        Me.cboOrtstyp.Value = ""
        '
        'cboKnotenTyp
        '
        Me.cboKnotenTyp.AccessibleDescription = "Legt fest, ob der Zielort selbst ein Ordner sein muss."
        Me.cboKnotenTyp.AccessibleDescriptionComboBox = "Legt fest, ob der Zielort selbst ein Ordner sein muss."
        Me.cboKnotenTyp.AccessibleName = "Knotentyp"
        Me.cboKnotenTyp.AccessibleNameComboBox = "Knotentyp"
        Me.cboKnotenTyp.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboKnotenTyp.IsReadOnly = False
        Me.cboKnotenTyp.Location = New System.Drawing.Point(142, 74)
        Me.cboKnotenTyp.Name = "cboKnotenTyp"
        Me.cboKnotenTyp.Size = New System.Drawing.Size(345, 22)
        Me.cboKnotenTyp.TabIndex = 2
        '
        'cboPfad
        '
        Me.cboPfad.AccessibleDescription = "Legt fest, wo der Zielort im Baum liegen darf."
        Me.cboPfad.AccessibleDescriptionComboBox = "Legt fest, wo der Zielort im Baum liegen darf."
        Me.cboPfad.AccessibleName = "Lage im Baum"
        Me.cboPfad.AccessibleNameComboBox = "Lage im Baum"
        Me.cboPfad.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboPfad.IsReadOnly = False
        Me.cboPfad.Location = New System.Drawing.Point(142, 100)
        Me.cboPfad.Name = "cboPfad"
        Me.cboPfad.Size = New System.Drawing.Size(345, 22)
        Me.cboPfad.TabIndex = 3
        '
        'cboSelectModus
        '
        Me.cboSelectModus.AccessibleDescription = "Legt fest, welcher Ort gewählt wird, wenn mehrere in Frage kommen."
        Me.cboSelectModus.AccessibleDescriptionComboBox = "Legt fest, welcher Ort gewählt wird, wenn mehrere in Frage kommen."
        Me.cboSelectModus.AccessibleName = "Zielauswahl"
        Me.cboSelectModus.AccessibleNameComboBox = "Zielauswahl"
        Me.cboSelectModus.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboSelectModus.IsReadOnly = False
        Me.cboSelectModus.Location = New System.Drawing.Point(142, 126)
        Me.cboSelectModus.Name = "cboSelectModus"
        Me.cboSelectModus.Size = New System.Drawing.Size(345, 22)
        Me.cboSelectModus.TabIndex = 4
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemCaption, Me.itemOrtstyp, Me.itemKnotenTyp, Me.itemPfad, Me.itemSelectModus, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(489, 185)
        Me.Root.Text = "Suchkriterien für den Zielort"
        '
        'itemCaption
        '
        Me.itemCaption.Control = Me.lblCaption
        Me.itemCaption.Location = New System.Drawing.Point(0, 0)
        Me.itemCaption.Name = "itemCaption"
        Me.itemCaption.Size = New System.Drawing.Size(489, 26)
        Me.itemCaption.TextVisible = False
        '
        'itemOrtstyp
        '
        Me.itemOrtstyp.Control = Me.cboOrtstyp
        Me.itemOrtstyp.Location = New System.Drawing.Point(0, 26)
        Me.itemOrtstyp.Name = "itemOrtstyp"
        Me.itemOrtstyp.Size = New System.Drawing.Size(489, 26)
        Me.itemOrtstyp.Text = "&Ortstyp"
        '
        'itemKnotenTyp
        '
        Me.itemKnotenTyp.Control = Me.cboKnotenTyp
        Me.itemKnotenTyp.Location = New System.Drawing.Point(0, 52)
        Me.itemKnotenTyp.Name = "itemKnotenTyp"
        Me.itemKnotenTyp.Size = New System.Drawing.Size(489, 26)
        Me.itemKnotenTyp.Text = "&Knotentyp"
        '
        'itemPfad
        '
        Me.itemPfad.Control = Me.cboPfad
        Me.itemPfad.Location = New System.Drawing.Point(0, 78)
        Me.itemPfad.Name = "itemPfad"
        Me.itemPfad.Size = New System.Drawing.Size(489, 26)
        Me.itemPfad.Text = "&Lage im Baum"
        '
        'itemSelectModus
        '
        Me.itemSelectModus.Control = Me.cboSelectModus
        Me.itemSelectModus.Location = New System.Drawing.Point(0, 104)
        Me.itemSelectModus.Name = "itemSelectModus"
        Me.itemSelectModus.Size = New System.Drawing.Size(489, 26)
        Me.itemSelectModus.Text = "&Zielauswahl"
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 130)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(489, 33)
        '
        'frmSearchSpatialParent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(489, 229)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooterStyle)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearchSpatialParent"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Orte räumlich zuordnen"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.cboOrtstyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKnotenTyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPfad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSelectModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCaption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtstyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKnotenTyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPfad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSelectModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooterStyle As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lblCaption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboOrtstyp As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboKnotenTyp As Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboPfad As Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboSelectModus As Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemCaption As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtstyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKnotenTyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPfad As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSelectModus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
