Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSendMail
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
        Me.txtContent = New DevExpress.XtraEditors.MemoEdit()
        Me.cmdSendMail = New DevExpress.XtraEditors.SimpleButton()
        Me.txtAttachment = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtSubject = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtEmpfaengerAdress = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtEmpfaengerName = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSendMail = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpFelder = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemEmpfaengerName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEmpfaengerAdress = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSubject = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAttachment = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemContent = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtContent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAttachment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmpfaengerAdress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmpfaengerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSendMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFelder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEmpfaengerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEmpfaengerAdress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAttachment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemContent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Senden und Abbrechen."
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 523)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 44)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 44)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Senden"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(671, 44)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.cmdSendMail)
        Me.LayoutMain.Controls.Add(Me.txtEmpfaengerName)
        Me.LayoutMain.Controls.Add(Me.txtEmpfaengerAdress)
        Me.LayoutMain.Controls.Add(Me.txtSubject)
        Me.LayoutMain.Controls.Add(Me.txtAttachment)
        Me.LayoutMain.Controls.Add(Me.txtContent)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(671, 523)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtContent
        '
        Me.txtContent.AccessibleDescription = "Nimmt den Text der Nachricht auf."
        Me.txtContent.AccessibleName = "Nachricht"
        Me.txtContent.Location = New System.Drawing.Point(2, 141)
        Me.txtContent.Name = "txtContent"
        Me.txtContent.Properties.AccessibleDescription = "Nimmt den Text der Nachricht auf."
        Me.txtContent.Properties.AccessibleName = "Nachricht"
        Me.txtContent.Size = New System.Drawing.Size(667, 380)
        Me.txtContent.StyleController = Me.LayoutMain
        Me.txtContent.TabIndex = 4
        '
        'cmdSendMail
        '
        Me.cmdSendMail.AccessibleDescription = "Versendet die Nachricht an die angegebene Adresse."
        Me.cmdSendMail.AccessibleName = "Senden"
        Me.cmdSendMail.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdSendMail.Location = New System.Drawing.Point(2, 2)
        Me.cmdSendMail.Name = "cmdSendMail"
        Me.cmdSendMail.Size = New System.Drawing.Size(97, 135)
        Me.cmdSendMail.StyleController = Me.LayoutMain
        Me.cmdSendMail.TabIndex = 0
        Me.cmdSendMail.Text = "&Senden"
        '
        'txtAttachment
        '
        Me.txtAttachment.AccessibleDescription = "Zeigt den Namen der angehängten Datei."
        Me.txtAttachment.AccessibleName = "Anhang"
        Me.txtAttachment.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAttachment.IsReadOnly = False
        Me.txtAttachment.Location = New System.Drawing.Point(163, 107)
        Me.txtAttachment.MaxLength = 32767
        Me.txtAttachment.Name = "txtAttachment"
        Me.txtAttachment.SelectOnFocus = True
        Me.txtAttachment.Size = New System.Drawing.Size(506, 20)
        Me.txtAttachment.TabIndex = 4
        Me.txtAttachment.Value = ""
        '
        'txtSubject
        '
        Me.txtSubject.AccessibleDescription = "Nimmt den Betreff der Nachricht auf."
        Me.txtSubject.AccessibleName = "Betreff"
        Me.txtSubject.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtSubject.IsReadOnly = False
        Me.txtSubject.Location = New System.Drawing.Point(163, 72)
        Me.txtSubject.MaxLength = 32767
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.SelectOnFocus = True
        Me.txtSubject.Size = New System.Drawing.Size(506, 20)
        Me.txtSubject.TabIndex = 3
        Me.txtSubject.Value = ""
        '
        'txtEmpfaengerAdress
        '
        Me.txtEmpfaengerAdress.AccessibleDescription = "Nimmt die E-Mail-Adresse des Empfängers auf."
        Me.txtEmpfaengerAdress.AccessibleName = "E-Mail-Adresse"
        Me.txtEmpfaengerAdress.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtEmpfaengerAdress.IsReadOnly = False
        Me.txtEmpfaengerAdress.Location = New System.Drawing.Point(163, 37)
        Me.txtEmpfaengerAdress.MaxLength = 32767
        Me.txtEmpfaengerAdress.Name = "txtEmpfaengerAdress"
        Me.txtEmpfaengerAdress.SelectOnFocus = True
        Me.txtEmpfaengerAdress.Size = New System.Drawing.Size(506, 20)
        Me.txtEmpfaengerAdress.TabIndex = 2
        Me.txtEmpfaengerAdress.Value = ""
        '
        'txtEmpfaengerName
        '
        Me.txtEmpfaengerName.AccessibleDescription = "Nimmt den Namen des Empfängers auf."
        Me.txtEmpfaengerName.AccessibleName = "Empfänger"
        Me.txtEmpfaengerName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtEmpfaengerName.IsReadOnly = False
        Me.txtEmpfaengerName.Location = New System.Drawing.Point(163, 2)
        Me.txtEmpfaengerName.MaxLength = 32767
        Me.txtEmpfaengerName.Name = "txtEmpfaengerName"
        Me.txtEmpfaengerName.SelectOnFocus = True
        Me.txtEmpfaengerName.Size = New System.Drawing.Size(506, 20)
        Me.txtEmpfaengerName.TabIndex = 1
        Me.txtEmpfaengerName.Value = ""
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Inherited
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSendMail, Me.grpFelder, Me.itemContent})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(671, 523)
        Me.Root.Text = "E-Mail versenden"
        '
        'itemSendMail
        '
        Me.itemSendMail.Control = Me.cmdSendMail
        Me.itemSendMail.Location = New System.Drawing.Point(0, 0)
        Me.itemSendMail.MaxSize = New System.Drawing.Size(101, 0)
        Me.itemSendMail.MinSize = New System.Drawing.Size(101, 24)
        Me.itemSendMail.Name = "itemSendMail"
        Me.itemSendMail.Size = New System.Drawing.Size(101, 139)
        Me.itemSendMail.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSendMail.TextVisible = False
        '
        'grpFelder
        '
        Me.grpFelder.GroupBordersVisible = False
        Me.grpFelder.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemEmpfaengerName, Me.itemEmpfaengerAdress, Me.itemSubject, Me.itemAttachment})
        Me.grpFelder.Location = New System.Drawing.Point(101, 0)
        Me.grpFelder.Name = "grpFelder"
        Me.grpFelder.Size = New System.Drawing.Size(570, 139)
        Me.grpFelder.TextVisible = False
        '
        'itemEmpfaengerName
        '
        Me.itemEmpfaengerName.Control = Me.txtEmpfaengerName
        Me.itemEmpfaengerName.Location = New System.Drawing.Point(0, 0)
        Me.itemEmpfaengerName.Name = "itemEmpfaengerName"
        Me.itemEmpfaengerName.Size = New System.Drawing.Size(570, 35)
        Me.itemEmpfaengerName.Text = "&Empfänger"
        '
        'itemEmpfaengerAdress
        '
        Me.itemEmpfaengerAdress.Control = Me.txtEmpfaengerAdress
        Me.itemEmpfaengerAdress.Location = New System.Drawing.Point(0, 35)
        Me.itemEmpfaengerAdress.Name = "itemEmpfaengerAdress"
        Me.itemEmpfaengerAdress.Size = New System.Drawing.Size(570, 35)
        Me.itemEmpfaengerAdress.Text = "E-&Mail Adresse"
        '
        'itemSubject
        '
        Me.itemSubject.Control = Me.txtSubject
        Me.itemSubject.Location = New System.Drawing.Point(0, 70)
        Me.itemSubject.Name = "itemSubject"
        Me.itemSubject.Size = New System.Drawing.Size(570, 35)
        Me.itemSubject.Text = "&Betreff"
        '
        'itemAttachment
        '
        Me.itemAttachment.Control = Me.txtAttachment
        Me.itemAttachment.Location = New System.Drawing.Point(0, 105)
        Me.itemAttachment.Name = "itemAttachment"
        Me.itemAttachment.Size = New System.Drawing.Size(570, 34)
        Me.itemAttachment.Text = "&Anhang"
        '
        'itemContent
        '
        Me.itemContent.Control = Me.txtContent
        Me.itemContent.Location = New System.Drawing.Point(0, 139)
        Me.itemContent.Name = "itemContent"
        Me.itemContent.Size = New System.Drawing.Size(671, 384)
        Me.itemContent.TextVisible = False
        '
        'frmSendMail
        '
        Me.AutoAcceptButton = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(671, 567)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSendMail"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "E-Mail versenden"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtContent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAttachment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmpfaengerAdress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmpfaengerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSendMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFelder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEmpfaengerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEmpfaengerAdress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAttachment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemContent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtContent As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents cmdSendMail As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtAttachment As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtSubject As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtEmpfaengerAdress As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtEmpfaengerName As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSendMail As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpFelder As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemEmpfaengerName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEmpfaengerAdress As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSubject As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAttachment As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemContent As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
