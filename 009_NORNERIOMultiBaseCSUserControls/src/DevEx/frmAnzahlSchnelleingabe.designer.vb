Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAnzahlSchnelleingabe
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        lblCaption = New DevExpress.XtraEditors.LabelControl()
        txtAnzahl = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemCaption = New DevExpress.XtraLayout.LayoutControlItem()
        itemAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtAnzahl, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemCaption, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAnzahl, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen, Abbrechen und zur Hilfe."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&Übernehmen"
        FormFooter.ApplyButtonVisible = False
        FormFooter.CancelButtonEnabled = True
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonEnabled = True
        FormFooter.HelpButtonText = "&Hilfe"
        FormFooter.HelpButtonVisible = True
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 156)
        FormFooter.MaximumSize = New Size(0, 44)
        FormFooter.MinimumSize = New Size(300, 44)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(403, 44)
        FormFooter.TabIndex = 1
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(lblCaption)
        LayoutMain.Controls.Add(txtAnzahl)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(403, 156)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' lblCaption
        ' 
        lblCaption.AccessibleDescription = "Erläutert, in welchem Format die Anzahl einzugeben ist."
        lblCaption.AccessibleName = "Eingabeformat"
        lblCaption.AccessibleRole = AccessibleRole.StaticText
        lblCaption.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        lblCaption.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        lblCaption.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        lblCaption.Location = New Point(2, 22)
        lblCaption.Name = "lblCaption"
        lblCaption.Size = New Size(399, 104)
        lblCaption.StyleController = LayoutMain
        lblCaption.TabIndex = 0
        lblCaption.Text = "Eingabeformat:" & vbCrLf & vbCrLf & "<Anzahl Männlich>,<Anzahl Weiblich>+<Anzahl Jungtiere>" & vbCrLf & "-: Negativnachweis" & vbCrLf & "nk: Nicht kartierte Art"
        ' 
        ' txtAnzahl
        ' 
        txtAnzahl.AccessibleDescription = "Nimmt die Anzahl im oben beschriebenen Format auf."
        txtAnzahl.AccessibleDescriptionTextBox = "Nimmt die Anzahl im oben beschriebenen Format auf."
        txtAnzahl.AccessibleName = "Anzahl"
        txtAnzahl.AccessibleNameTextBox = "Anzahl"
        txtAnzahl.AccessibleRole = AccessibleRole.Text
        txtAnzahl.AllowedChars = "0123456789,-+nk"
        txtAnzahl.IsReadOnly = False
        txtAnzahl.Location = New Point(80, 130)
        txtAnzahl.MaxLength = 0
        txtAnzahl.Name = "txtAnzahl"
        txtAnzahl.SelectOnFocus = True
        txtAnzahl.Size = New Size(321, 22)
        txtAnzahl.TabIndex = 1
        txtAnzahl.Value = ""
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemCaption, itemAnzahl})
        Root.Name = "Root"
        Root.Size = New Size(403, 156)
        Root.Text = "Anzahl in Kurzform eingeben"
        ' 
        ' itemCaption
        ' 
        itemCaption.Control = lblCaption
        itemCaption.Location = New Point(0, 0)
        itemCaption.Name = "itemCaption"
        itemCaption.Size = New Size(403, 108)
        itemCaption.TextVisible = False
        ' 
        ' itemAnzahl
        ' 
        itemAnzahl.Control = txtAnzahl
        itemAnzahl.Location = New Point(0, 108)
        itemAnzahl.Name = "itemAnzahl"
        itemAnzahl.Size = New Size(403, 26)
        itemAnzahl.Text = "&Anzahl"
        ' 
        ' frmAnzahlSchnelleingabe
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(403, 200)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAnzahlSchnelleingabe"
        StartPosition = FormStartPosition.CenterScreen
        Text = "Neue Anzahl erfassen"
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(txtAnzahl, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemCaption, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAnzahl, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lblCaption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtAnzahl As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemCaption As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAnzahl As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
