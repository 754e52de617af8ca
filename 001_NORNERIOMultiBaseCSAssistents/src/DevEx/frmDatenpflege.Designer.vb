Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatenpflege
    Inherits Standard.Controls.DevEx.frmBase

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatenpflege))
        Dim Datenpflege As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim SpecialFunctions As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim AllOn As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim AllOff As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Me.FormFooterStyle = New Standard.Controls.DevEx.FormFooter()
        Me.InfoLabelBar = New Standard.Controls.DevEx.InfoLabelBar()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.lstDatenpflege = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDatenpflege = New DevExpress.XtraLayout.LayoutControlItem()
        DirectCast(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        DirectCast(Me.lstDatenpflege, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.itemDatenpflege, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooterStyle
        '
        Me.FormFooterStyle.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Starten, Abbrechen und für die Hi" & "lfe."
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
        Me.FormFooterStyle.HelpButtonVisible = True
        Me.FormFooterStyle.LabelText = ""
        Me.FormFooterStyle.LabelVisible = False
        Me.FormFooterStyle.Location = New System.Drawing.Point(0, 401)
        Me.FormFooterStyle.MinimumSize = New System.Drawing.Size(300, 44)
        Me.FormFooterStyle.Name = "FormFooterStyle"
        Me.FormFooterStyle.OKButtonEnabled = True
        Me.FormFooterStyle.OKButtonText = "&Datenpflege starten"
        Me.FormFooterStyle.OKButtonVisible = True
        Me.FormFooterStyle.ProgressMaximum = 100
        Me.FormFooterStyle.ProgressMinimum = 0
        Me.FormFooterStyle.ProgressStep = 10
        Me.FormFooterStyle.ProgressValue = 0
        Me.FormFooterStyle.ProgressVisible = False
        Me.FormFooterStyle.Size = New System.Drawing.Size(655, 44)
        Me.FormFooterStyle.TabIndex = 2
        '
        'InfoLabelBar
        '
        Me.InfoLabelBar.AccessibleDescription = "Erläuterung zur ausgewählten Datenpflegeroutine."
        Me.InfoLabelBar.AccessibleName = "Erläuterung"
        Me.InfoLabelBar.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabelBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.InfoLabelBar.Image = CType(resources.GetObject("InfoLabelBar.Image"), System.Drawing.Image)
        Me.InfoLabelBar.InfoText = " "
        Me.InfoLabelBar.Location = New System.Drawing.Point(0, 317)
        Me.InfoLabelBar.MinimumSize = New System.Drawing.Size(0, 110)
        Me.InfoLabelBar.Name = "InfoLabelBar"
        Me.InfoLabelBar.Size = New System.Drawing.Size(655, 84)
        Me.InfoLabelBar.TabIndex = 1
        Me.InfoLabelBar.Title = ""
        Me.InfoLabelBar.TitleDescription = "         "
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.lstDatenpflege)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.Root = Me.Root
        Me.LayoutControl.Size = New System.Drawing.Size(655, 317)
        Me.LayoutControl.TabIndex = 0
        Me.LayoutControl.Text = "LayoutControl"
        '
        'lstDatenpflege
        '
        Me.lstDatenpflege.AccessibleDescription = "Datenpflegeroutinen, die durchgeführt werden sollen."
        Me.lstDatenpflege.AccessibleName = "Datenpflegeroutinen"
        Me.lstDatenpflege.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstDatenpflege.CheckOnClick = True
        Me.lstDatenpflege.Location = New System.Drawing.Point(14, 38)
        Me.lstDatenpflege.Name = "lstDatenpflege"
        Me.lstDatenpflege.Size = New System.Drawing.Size(627, 239)
        Me.lstDatenpflege.StyleController = Me.LayoutControl
        Me.lstDatenpflege.TabIndex = 0
        '
        'Root
        '
        Me.Root.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, Datenpflege, DevExpress.XtraBars.Docking2010.ButtonStyle.Default, "Datenpflegefunktionen anzeigen", -1, True, Nothing, True, False, True, "Datenpflege", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, SpecialFunctions, DevExpress.XtraBars.Docking2010.ButtonStyle.Default, "Datenbankfunktionen anzeigen", -1, True, Nothing, True, False, True, "SpecialFunctions", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, AllOn, DevExpress.XtraBars.Docking2010.ButtonStyle.Default, "Alle Datenpflegeroutinen auswählen", -1, True, Nothing, True, False, True, "AllOn", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, AllOff, DevExpress.XtraBars.Docking2010.ButtonStyle.Default, "Keine Datenpflegeroutinen auswählen", -1, True, Nothing, True, False, True, "AllOff", -1)})
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.None
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatenpflege})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(655, 317)
        Me.Root.Text = "Datenpflege durchführen"
        '
        'itemDatenpflege
        '
        Me.itemDatenpflege.Control = Me.lstDatenpflege
        Me.itemDatenpflege.Location = New System.Drawing.Point(0, 0)
        Me.itemDatenpflege.Name = "itemDatenpflege"
        Me.itemDatenpflege.Size = New System.Drawing.Size(631, 243)
        Me.itemDatenpflege.TextVisible = False
        '
        'frmDatenpflege
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(655, 445)
        Me.Controls.Add(Me.LayoutControl)
        Me.Controls.Add(Me.InfoLabelBar)
        Me.Controls.Add(Me.FormFooterStyle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatenpflege"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Datenpflege"
        DirectCast(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        DirectCast(Me.lstDatenpflege, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.itemDatenpflege, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooterStyle As Standard.Controls.DevEx.FormFooter
    Friend WithEvents InfoLabelBar As Standard.Controls.DevEx.InfoLabelBar
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstDatenpflege As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatenpflege As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
