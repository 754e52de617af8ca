Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateRingliste
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtBeobachter = New Standard.Controls.DevEx.EingabeText()
        chkOpenRingliste = New DevExpress.XtraEditors.CheckEdit()
        chkCreateEMail = New DevExpress.XtraEditors.CheckEdit()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        itemOpenRingliste = New DevExpress.XtraLayout.LayoutControlItem()
        itemCreateEMail = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        FormFooter = New Standard.Controls.DevEx.FormFooter()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtBeobachter, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkOpenRingliste.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkCreateEMail.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBeobachter, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemOpenRingliste, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemCreateEMail, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtBeobachter)
        LayoutMain.Controls.Add(chkOpenRingliste)
        LayoutMain.Controls.Add(chkCreateEMail)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New System.Drawing.Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New System.Drawing.Size(400, 138)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtBeobachter
        ' 
        txtBeobachter.AccessibleDescription = "Beringer, für den die Ringliste erzeugt wird. Der Wert kann nicht geändert werden."
        txtBeobachter.AccessibleName = "Beringer"
        txtBeobachter.IsReadOnly = True
        txtBeobachter.Location = New System.Drawing.Point(152, 32)
        txtBeobachter.MaxLength = 32767
        txtBeobachter.Name = "txtBeobachter"
        txtBeobachter.SelectOnFocus = True
        txtBeobachter.Size = New System.Drawing.Size(224, 22)
        txtBeobachter.TabIndex = 0
        itemBeobachter.Control = txtBeobachter
        itemBeobachter.Location = New System.Drawing.Point(0, 0)
        itemBeobachter.Name = "itemBeobachter"
        itemBeobachter.Size = New System.Drawing.Size(376, 26)
        itemBeobachter.Text = "&Beringer"
        ' 
        ' chkOpenRingliste
        ' 
        chkOpenRingliste.AccessibleDescription = "Öffnet die erzeugte Ringliste nach dem Bestätigen in der Anzeige."
        chkOpenRingliste.AccessibleName = "Ringliste öffnen"
        chkOpenRingliste.Location = New System.Drawing.Point(12, 58)
        chkOpenRingliste.Name = "chkOpenRingliste"
        chkOpenRingliste.Properties.Caption = "&Ringliste öffnen"
        chkOpenRingliste.Size = New System.Drawing.Size(364, 20)
        chkOpenRingliste.TabIndex = 1
        itemOpenRingliste.Control = chkOpenRingliste
        itemOpenRingliste.Location = New System.Drawing.Point(0, 26)
        itemOpenRingliste.Name = "itemOpenRingliste"
        itemOpenRingliste.Size = New System.Drawing.Size(376, 26)
        itemOpenRingliste.TextVisible = False
        ' 
        ' chkCreateEMail
        ' 
        chkCreateEMail.AccessibleDescription = "Erzeugt eine E-Mail an den Beringer mit der Ringliste im Anhang."
        chkCreateEMail.AccessibleName = "E-Mail erzeugen"
        chkCreateEMail.Location = New System.Drawing.Point(12, 84)
        chkCreateEMail.Name = "chkCreateEMail"
        chkCreateEMail.Properties.Caption = "&E-Mail erzeugen"
        chkCreateEMail.Size = New System.Drawing.Size(364, 20)
        chkCreateEMail.TabIndex = 2
        itemCreateEMail.Control = chkCreateEMail
        itemCreateEMail.Location = New System.Drawing.Point(0, 52)
        itemCreateEMail.Name = "itemCreateEMail"
        itemCreateEMail.Size = New System.Drawing.Size(376, 26)
        itemCreateEMail.TextVisible = False
        ' 
        ' spaceRest
        ' 
        spaceRest.AllowHotTrack = False
        spaceRest.Location = New System.Drawing.Point(0, 78)
        spaceRest.Name = "spaceRest"
        spaceRest.Size = New System.Drawing.Size(376, 48)
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBeobachter, itemOpenRingliste, itemCreateEMail, spaceRest})
        Root.Name = "Root"
        Root.Size = New System.Drawing.Size(400, 138)
        Root.Text = "Ringausgabe abschließen"
        Root.TextVisible = True
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Schaltflächen des Dialogs."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonVisible = False
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelVisible = False
        FormFooter.Location = New System.Drawing.Point(0, 138)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressVisible = False
        FormFooter.Size = New System.Drawing.Size(400, 42)
        FormFooter.TabIndex = 1
        ' 
        ' frmCreateRingliste
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New System.Drawing.Size(400, 180)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmCreateRingliste"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "MultiBaseCS"
        CType(spaceRest, ComponentModel.ISupportInitialize).EndInit()
        CType(itemCreateEMail, ComponentModel.ISupportInitialize).EndInit()
        CType(itemOpenRingliste, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBeobachter, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(chkCreateEMail.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkOpenRingliste.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBeobachter, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtBeobachter As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkOpenRingliste As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemOpenRingliste As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkCreateEMail As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemCreateEMail As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
End Class
End Namespace
