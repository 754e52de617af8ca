Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditQueryPhaenogramm
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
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
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.cboSuchfeld = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.traBeginn = New DevExpress.XtraEditors.TrackBarControl()
        Me.lblBeginnText = New DevExpress.XtraEditors.LabelControl()
        Me.traEnde = New DevExpress.XtraEditors.TrackBarControl()
        Me.lblEndeText = New DevExpress.XtraEditors.LabelControl()
        Me.txtMainTime = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtNoUnsicher = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSuchfeld = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeginn = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeginnText = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEnde = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEndeText = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMainTime = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNoUnsicher = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.cboSuchfeld.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.traBeginn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.traBeginn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.traEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.traEnde.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMainTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNoUnsicher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSuchfeld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeginn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeginnText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEndeText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMainTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNoUnsicher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.cboSuchfeld)
        Me.LayoutMain.Controls.Add(Me.traBeginn)
        Me.LayoutMain.Controls.Add(Me.lblBeginnText)
        Me.LayoutMain.Controls.Add(Me.traEnde)
        Me.LayoutMain.Controls.Add(Me.lblEndeText)
        Me.LayoutMain.Controls.Add(Me.txtMainTime)
        Me.LayoutMain.Controls.Add(Me.txtNoUnsicher)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(497, 207)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'cboSuchfeld
        '
        Me.cboSuchfeld.AccessibleDescription = "Phänogrammtyp, nach dem gefiltert wird."
        Me.cboSuchfeld.AccessibleName = "Suchfeld"
        Me.cboSuchfeld.Location = New System.Drawing.Point(90, 40)
        Me.cboSuchfeld.Name = "cboSuchfeld"
        Me.cboSuchfeld.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSuchfeld.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboSuchfeld.Size = New System.Drawing.Size(395, 21)
        Me.cboSuchfeld.StyleController = Me.LayoutMain
        Me.cboSuchfeld.TabIndex = 0
        '
        'traBeginn
        '
        Me.traBeginn.AccessibleDescription = "Beginn des gesuchten Zeitraums, in Dritteln eines Monats."
        Me.traBeginn.AccessibleName = "Beginn"
        Me.traBeginn.EditValue = 0
        Me.traBeginn.Location = New System.Drawing.Point(90, 65)
        Me.traBeginn.Name = "traBeginn"
        Me.traBeginn.Properties.Maximum = 35
        Me.traBeginn.Size = New System.Drawing.Size(250, 45)
        Me.traBeginn.StyleController = Me.LayoutMain
        Me.traBeginn.TabIndex = 1
        '
        'lblBeginnText
        '
        Me.lblBeginnText.AccessibleDescription = "Der eingestellte Beginn des Zeitraums in Worten."
        Me.lblBeginnText.AccessibleName = "Beginn in Worten"
        Me.lblBeginnText.Location = New System.Drawing.Point(344, 65)
        Me.lblBeginnText.Name = "lblBeginnText"
        Me.lblBeginnText.Size = New System.Drawing.Size(141, 13)
        Me.lblBeginnText.TabIndex = 2
        '
        'traEnde
        '
        Me.traEnde.AccessibleDescription = "Ende des gesuchten Zeitraums, in Dritteln eines Monats."
        Me.traEnde.AccessibleName = "Ende"
        Me.traEnde.EditValue = 0
        Me.traEnde.Location = New System.Drawing.Point(90, 114)
        Me.traEnde.Name = "traEnde"
        Me.traEnde.Properties.Maximum = 35
        Me.traEnde.Size = New System.Drawing.Size(250, 45)
        Me.traEnde.StyleController = Me.LayoutMain
        Me.traEnde.TabIndex = 3
        '
        'lblEndeText
        '
        Me.lblEndeText.AccessibleDescription = "Das eingestellte Ende des Zeitraums in Worten."
        Me.lblEndeText.AccessibleName = "Ende in Worten"
        Me.lblEndeText.Location = New System.Drawing.Point(344, 114)
        Me.lblEndeText.Name = "lblEndeText"
        Me.lblEndeText.Size = New System.Drawing.Size(141, 13)
        Me.lblEndeText.TabIndex = 4
        '
        'txtMainTime
        '
        Me.txtMainTime.AccessibleDescription = "Beschränkt den Filter auf die Hauptzeiten des Phänogramms."
        Me.txtMainTime.AccessibleName = "Nur Hauptzeiten"
        Me.txtMainTime.Location = New System.Drawing.Point(90, 163)
        Me.txtMainTime.Name = "txtMainTime"
        Me.txtMainTime.Size = New System.Drawing.Size(395, 22)
        Me.txtMainTime.TabIndex = 5
        Me.txtMainTime.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.ComboB
        '
        'txtNoUnsicher
        '
        Me.txtNoUnsicher.AccessibleDescription = "Läßt Angaben aus, die als unsicher gekennzeichnet sind."
        Me.txtNoUnsicher.AccessibleName = "Keine unsicheren Daten"
        Me.txtNoUnsicher.Location = New System.Drawing.Point(90, 187)
        Me.txtNoUnsicher.Name = "txtNoUnsicher"
        Me.txtNoUnsicher.Size = New System.Drawing.Size(395, 22)
        Me.txtNoUnsicher.TabIndex = 6
        Me.txtNoUnsicher.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.ComboB
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSuchfeld, Me.itemBeginn, Me.itemBeginnText, Me.itemEnde, Me.itemEndeText, Me.itemMainTime, Me.itemNoUnsicher, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(497, 207)
        Me.Root.Text = "Filter definieren"
        Me.Root.TextVisible = True
        '
        'itemSuchfeld
        '
        Me.itemSuchfeld.Control = Me.cboSuchfeld
        Me.itemSuchfeld.Location = New System.Drawing.Point(0, 0)
        Me.itemSuchfeld.Name = "itemSuchfeld"
        Me.itemSuchfeld.Size = New System.Drawing.Size(477, 25)
        Me.itemSuchfeld.Text = "&Suchfeld"
        '
        'itemBeginn
        '
        Me.itemBeginn.Control = Me.traBeginn
        Me.itemBeginn.Location = New System.Drawing.Point(0, 25)
        Me.itemBeginn.Name = "itemBeginn"
        Me.itemBeginn.Size = New System.Drawing.Size(332, 49)
        Me.itemBeginn.Text = "&Beginn"
        '
        'itemBeginnText
        '
        Me.itemBeginnText.Control = Me.lblBeginnText
        Me.itemBeginnText.Location = New System.Drawing.Point(332, 25)
        Me.itemBeginnText.Name = "itemBeginnText"
        Me.itemBeginnText.Size = New System.Drawing.Size(145, 49)
        Me.itemBeginnText.TextVisible = False
        '
        'itemEnde
        '
        Me.itemEnde.Control = Me.traEnde
        Me.itemEnde.Location = New System.Drawing.Point(0, 74)
        Me.itemEnde.Name = "itemEnde"
        Me.itemEnde.Size = New System.Drawing.Size(332, 49)
        Me.itemEnde.Text = "&Ende"
        '
        'itemEndeText
        '
        Me.itemEndeText.Control = Me.lblEndeText
        Me.itemEndeText.Location = New System.Drawing.Point(332, 74)
        Me.itemEndeText.Name = "itemEndeText"
        Me.itemEndeText.Size = New System.Drawing.Size(145, 49)
        Me.itemEndeText.TextVisible = False
        '
        'itemMainTime
        '
        Me.itemMainTime.Control = Me.txtMainTime
        Me.itemMainTime.Location = New System.Drawing.Point(0, 123)
        Me.itemMainTime.Name = "itemMainTime"
        Me.itemMainTime.Size = New System.Drawing.Size(477, 26)
        Me.itemMainTime.Text = "Nur &Hauptzeiten"
        '
        'itemNoUnsicher
        '
        Me.itemNoUnsicher.Control = Me.txtNoUnsicher
        Me.itemNoUnsicher.Location = New System.Drawing.Point(0, 149)
        Me.itemNoUnsicher.Name = "itemNoUnsicher"
        Me.itemNoUnsicher.Size = New System.Drawing.Size(477, 26)
        Me.itemNoUnsicher.Text = "Keine &unsicheren Daten"
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 175)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(477, 12)
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen zum Übernehmen oder Verwerfen des Filters."
        Me.FormFooter.AccessibleName = "Fußleiste"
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 207)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(497, 38)
        Me.FormFooter.TabIndex = 1
        '
        'frmEditQueryPhaenogramm
        '
        Me.AccessibleDescription = "Dialog zum Filtern nach Phänogrammdaten."
        Me.AccessibleName = "Filter definieren"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(497, 245)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = cErrorModul
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Phänogrammfilter"
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNoUnsicher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMainTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEndeText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeginnText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeginn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSuchfeld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNoUnsicher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMainTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.traEnde.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.traEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.traBeginn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.traBeginn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSuchfeld.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents cboSuchfeld As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents itemSuchfeld As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents traBeginn As DevExpress.XtraEditors.TrackBarControl
    Friend WithEvents itemBeginn As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblBeginnText As DevExpress.XtraEditors.LabelControl
    Friend WithEvents itemBeginnText As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents traEnde As DevExpress.XtraEditors.TrackBarControl
    Friend WithEvents itemEnde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblEndeText As DevExpress.XtraEditors.LabelControl
    Friend WithEvents itemEndeText As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtMainTime As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemMainTime As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtNoUnsicher As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemNoUnsicher As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
