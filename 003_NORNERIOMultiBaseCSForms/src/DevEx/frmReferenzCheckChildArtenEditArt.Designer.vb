Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReferenzCheckChildArtenEditArt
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

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtArtWissenschaftlich = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtAutor = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtArtDeutsch = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtArtenTyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemArtWissenschaftlich = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAutor = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtDeutsch = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtenTyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtWissenschaftlich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAutor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtDeutsch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtenTyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtArtWissenschaftlich)
        Me.LayoutMain.Controls.Add(Me.txtAutor)
        Me.LayoutMain.Controls.Add(Me.txtArtDeutsch)
        Me.LayoutMain.Controls.Add(Me.txtArtenTyp)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(514, 144)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtArtWissenschaftlich
        '
        Me.txtArtWissenschaftlich.AccessibleDescription = "Wissenschaftliche Bezeichnung des Taxons."
        Me.txtArtWissenschaftlich.AccessibleName = "Art Wissenschaftlich"
        Me.txtArtWissenschaftlich.Location = New System.Drawing.Point(140, 32)
        Me.txtArtWissenschaftlich.MaxLength = 255
        Me.txtArtWissenschaftlich.Name = "txtArtWissenschaftlich"
        Me.txtArtWissenschaftlich.Size = New System.Drawing.Size(362, 21)
        Me.txtArtWissenschaftlich.TabIndex = 0
        '
        'txtAutor
        '
        Me.txtAutor.AccessibleDescription = "Autor der wissenschaftlichen Bezeichnung."
        Me.txtAutor.AccessibleName = "Autor"
        Me.txtAutor.Location = New System.Drawing.Point(140, 57)
        Me.txtAutor.MaxLength = 255
        Me.txtAutor.Name = "txtAutor"
        Me.txtAutor.Size = New System.Drawing.Size(362, 21)
        Me.txtAutor.TabIndex = 1
        '
        'txtArtDeutsch
        '
        Me.txtArtDeutsch.AccessibleDescription = "Deutsche Bezeichnung des Taxons."
        Me.txtArtDeutsch.AccessibleName = "Art Deutsch"
        Me.txtArtDeutsch.Location = New System.Drawing.Point(140, 82)
        Me.txtArtDeutsch.MaxLength = 255
        Me.txtArtDeutsch.Name = "txtArtDeutsch"
        Me.txtArtDeutsch.Size = New System.Drawing.Size(362, 21)
        Me.txtArtDeutsch.TabIndex = 2
        '
        'txtArtenTyp
        '
        Me.txtArtenTyp.AccessibleDescription = "Taxon-Typ des Taxons, gewählt aus der Liste der Referenz."
        Me.txtArtenTyp.AccessibleName = "Taxon-Typ"
        Me.txtArtenTyp.ButtonToolTip = "Taxon-Typ auswählen..."
        Me.txtArtenTyp.IsResetTextOnValidate = True
        Me.txtArtenTyp.Location = New System.Drawing.Point(140, 107)
        Me.txtArtenTyp.Name = "txtArtenTyp"
        Me.txtArtenTyp.SearchInText = True
        Me.txtArtenTyp.SearchInValueMember = True
        Me.txtArtenTyp.Size = New System.Drawing.Size(362, 22)
        Me.txtArtenTyp.TabIndex = 3
        Me.txtArtenTyp.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Liste
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemArtWissenschaftlich, Me.itemAutor, Me.itemArtDeutsch, Me.itemArtenTyp, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(514, 144)
        Me.Root.Text = "Art bearbeiten"
        Me.Root.TextVisible = True
        '
        'itemArtWissenschaftlich
        '
        Me.itemArtWissenschaftlich.Control = Me.txtArtWissenschaftlich
        Me.itemArtWissenschaftlich.Location = New System.Drawing.Point(0, 0)
        Me.itemArtWissenschaftlich.Name = "itemArtWissenschaftlich"
        Me.itemArtWissenschaftlich.Size = New System.Drawing.Size(494, 25)
        Me.itemArtWissenschaftlich.Text = "Art &Wissenschaftlich"
        '
        'itemAutor
        '
        Me.itemAutor.Control = Me.txtAutor
        Me.itemAutor.Location = New System.Drawing.Point(0, 25)
        Me.itemAutor.Name = "itemAutor"
        Me.itemAutor.Size = New System.Drawing.Size(494, 25)
        Me.itemAutor.Text = "&Autor"
        '
        'itemArtDeutsch
        '
        Me.itemArtDeutsch.Control = Me.txtArtDeutsch
        Me.itemArtDeutsch.Location = New System.Drawing.Point(0, 50)
        Me.itemArtDeutsch.Name = "itemArtDeutsch"
        Me.itemArtDeutsch.Size = New System.Drawing.Size(494, 25)
        Me.itemArtDeutsch.Text = "Art &Deutsch"
        '
        'itemArtenTyp
        '
        Me.itemArtenTyp.Control = Me.txtArtenTyp
        Me.itemArtenTyp.Location = New System.Drawing.Point(0, 75)
        Me.itemArtenTyp.Name = "itemArtenTyp"
        Me.itemArtenTyp.Size = New System.Drawing.Size(494, 25)
        Me.itemArtenTyp.Text = "&Taxon-Typ"
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 100)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(494, 24)
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen zum Übernehmen der Angaben oder zum Abbrechen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Schließen"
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 144)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(514, 38)
        Me.FormFooter.TabIndex = 1
        '
        'frmReferenzCheckChildArtenEditArt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(514, 182)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReferenzCheckChildArtenEditArt"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Untergeordnetes Taxon"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtWissenschaftlich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAutor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtDeutsch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtenTyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtArtWissenschaftlich As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtAutor As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtArtDeutsch As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtArtenTyp As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemArtWissenschaftlich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAutor As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtDeutsch As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtenTyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
End Class
End Namespace
