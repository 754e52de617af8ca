Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowWMSServiceImage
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
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtURL = New DevExpress.XtraEditors.MemoEdit()
        Me.txtError = New DevExpress.XtraEditors.MemoEdit()
        Me.picImage = New DevExpress.XtraEditors.PictureEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBild = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFehler = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemURL = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtURL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtError.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picImage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBild, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFehler, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemURL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit der Schaltfläche zum Schließen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Schließen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 484)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 44)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 44)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = False
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(670, 44)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.picImage)
        Me.LayoutMain.Controls.Add(Me.txtError)
        Me.LayoutMain.Controls.Add(Me.txtURL)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(670, 484)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtURL
        '
        Me.txtURL.AccessibleDescription = "Zeigt die Adresse, mit der die Testabfrage aufgerufen wurde."
        Me.txtURL.AccessibleName = "Aufgerufene Adresse"
        Me.txtURL.Location = New System.Drawing.Point(2, 415)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Properties.AccessibleDescription = "Zeigt die Adresse, mit der die Testabfrage aufgerufen wurde."
        Me.txtURL.Properties.AccessibleName = "Aufgerufene Adresse"
        Me.txtURL.Properties.ReadOnly = True
        Me.txtURL.Size = New System.Drawing.Size(666, 67)
        Me.txtURL.StyleController = Me.LayoutMain
        Me.txtURL.TabIndex = 2
        '
        'txtError
        '
        Me.txtError.AccessibleDescription = "Zeigt die Meldung des Webservers, wenn kein Bild geladen werden konnte."
        Me.txtError.AccessibleName = "Fehlermeldung"
        Me.txtError.Location = New System.Drawing.Point(2, 33)
        Me.txtError.Name = "txtError"
        Me.txtError.Properties.AccessibleDescription = "Zeigt die Meldung des Webservers, wenn kein Bild geladen werden konnte."
        Me.txtError.Properties.AccessibleName = "Fehlermeldung"
        Me.txtError.Properties.ReadOnly = True
        Me.txtError.Size = New System.Drawing.Size(666, 378)
        Me.txtError.StyleController = Me.LayoutMain
        Me.txtError.TabIndex = 1
        '
        'picImage
        '
        Me.picImage.AccessibleDescription = "Zeigt das vom WMS-Dienst gelieferte Bild."
        Me.picImage.AccessibleName = "Testbild"
        Me.picImage.Location = New System.Drawing.Point(2, 33)
        Me.picImage.Name = "picImage"
        Me.picImage.Properties.AccessibleDescription = "Zeigt das vom WMS-Dienst gelieferte Bild."
        Me.picImage.Properties.AccessibleName = "Testbild"
        Me.picImage.Properties.NullText = " "
        Me.picImage.Properties.ShowMenu = False
        Me.picImage.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.picImage.Size = New System.Drawing.Size(666, 378)
        Me.picImage.StyleController = Me.LayoutMain
        Me.picImage.TabIndex = 0
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBild, Me.itemFehler, Me.itemURL})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(670, 484)
        Me.Root.Text = "WMS-Dienst Testabfrage (GetMap)"
        '
        'itemBild
        '
        Me.itemBild.Control = Me.picImage
        Me.itemBild.Location = New System.Drawing.Point(0, 0)
        Me.itemBild.Name = "itemBild"
        Me.itemBild.Size = New System.Drawing.Size(650, 382)
        Me.itemBild.TextVisible = False
        '
        'itemFehler
        '
        Me.itemFehler.Control = Me.txtError
        Me.itemFehler.Location = New System.Drawing.Point(0, 382)
        Me.itemFehler.Name = "itemFehler"
        Me.itemFehler.Size = New System.Drawing.Size(650, 382)
        Me.itemFehler.TextVisible = False
        Me.itemFehler.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemURL
        '
        Me.itemURL.Control = Me.txtURL
        Me.itemURL.Location = New System.Drawing.Point(0, 764)
        Me.itemURL.Name = "itemURL"
        Me.itemURL.Size = New System.Drawing.Size(650, 71)
        Me.itemURL.TextVisible = False
        '
        'frmShowWMSServiceImage
        '
        Me.AutoAcceptButton = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(670, 528)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShowWMSServiceImage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WMS-Testbild"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtURL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtError.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picImage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBild, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFehler, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemURL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtURL As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtError As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents picImage As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBild As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFehler As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemURL As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
