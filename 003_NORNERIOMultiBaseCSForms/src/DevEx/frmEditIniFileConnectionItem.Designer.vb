Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditIniFileConnectionItem
    Inherits Standard.Controls.DevEx.frmBase

    ' Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtCaption = New Standard.Controls.DevEx.EingabeText()
        Me.txtConnectionString = New Standard.Controls.DevEx.EingabeTextButton()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemCaption = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemConnectionString = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCaption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemConnectionString, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtCaption)
        Me.LayoutMain.Controls.Add(Me.txtConnectionString)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(637, 116)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtCaption
        '
        Me.txtCaption.AccessibleDescription = "Name, unter dem die Datenbankverbindung in der Auswahl erscheint."
        Me.txtCaption.AccessibleName = "Bezeichnung"
        Me.txtCaption.Location = New System.Drawing.Point(12, 40)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(500, 21)
        Me.txtCaption.TabIndex = 0
        '
        'txtConnectionString
        '
        Me.txtConnectionString.AccessibleDescription = "Verbindungszeichenfolge der Datenbank. Die Schaltfläche öffnet den Verbindungsdialog."
        Me.txtConnectionString.AccessibleName = "Connection-String"
        Me.txtConnectionString.ButtonToolTip = "Verbindung zusammenstellen"
        Me.txtConnectionString.Location = New System.Drawing.Point(12, 65)
        Me.txtConnectionString.Name = "txtConnectionString"
        Me.txtConnectionString.Size = New System.Drawing.Size(500, 21)
        Me.txtConnectionString.TabIndex = 1
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemCaption, Me.itemConnectionString})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(637, 116)
        Me.Root.Text = "Datenbankverbindung"
        Me.Root.TextVisible = True
        '
        'itemCaption
        '
        Me.itemCaption.Control = Me.txtCaption
        Me.itemCaption.Location = New System.Drawing.Point(0, 0)
        Me.itemCaption.Name = "itemCaption"
        Me.itemCaption.Size = New System.Drawing.Size(617, 25)
        Me.itemCaption.Text = "&Bezeichnung"
        '
        'itemConnectionString
        '
        Me.itemConnectionString.Control = Me.txtConnectionString
        Me.itemConnectionString.Location = New System.Drawing.Point(0, 25)
        Me.itemConnectionString.Name = "itemConnectionString"
        Me.itemConnectionString.Size = New System.Drawing.Size(617, 25)
        Me.itemConnectionString.Text = "&Connection-String"
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen zum Übernehmen oder Verwerfen der Datenbankverbindung."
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 116)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(637, 38)
        Me.FormFooter.TabIndex = 1
        '
        'frmEditIniFileConnectionItem
        '
        Me.AccessibleDescription = "Dialog zum Bearbeiten einer Datenbankverbindung aus der Konfigurationsdatei."
        Me.AccessibleName = "Datenbankverbindung bearbeiten"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(637, 154)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditIniFileConnectionItem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Datenbankverbindung bearbeiten"
        CType(Me.itemConnectionString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCaption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtCaption As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemCaption As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtConnectionString As Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents itemConnectionString As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
End Class
End Namespace
