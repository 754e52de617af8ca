Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPRJCreator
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
        components = New ComponentModel.Container()
        FormFooter = New Standard.Controls.DevEx.FormFooter()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtMainDirectory = New Standard.Controls.DevEx.Eingabe()
        cboEPSG = New Standard.GIS.Controls.DevEx.Combo_EPSG()
        chkSubDirectorys = New DevExpress.XtraEditors.CheckEdit()
        chkImages = New DevExpress.XtraEditors.CheckEdit()
        chkShapes = New DevExpress.XtraEditors.CheckEdit()
        chkOverwrite = New DevExpress.XtraEditors.CheckEdit()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemMainDirectory = New DevExpress.XtraLayout.LayoutControlItem()
        itemEPSG = New DevExpress.XtraLayout.LayoutControlItem()
        itemSubDirectorys = New DevExpress.XtraLayout.LayoutControlItem()
        itemImages = New DevExpress.XtraLayout.LayoutControlItem()
        itemShapes = New DevExpress.XtraLayout.LayoutControlItem()
        itemOverwrite = New DevExpress.XtraLayout.LayoutControlItem()
        spaceUnten = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtMainDirectory, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkSubDirectorys.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkImages.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkShapes.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkOverwrite.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemMainDirectory, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEPSG, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSubDirectorys, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemImages, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemShapes, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemOverwrite, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceUnten, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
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
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 181)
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
        FormFooter.Size = New Size(434, 44)
        FormFooter.TabIndex = 1
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtMainDirectory)
        LayoutMain.Controls.Add(cboEPSG)
        LayoutMain.Controls.Add(chkSubDirectorys)
        LayoutMain.Controls.Add(chkImages)
        LayoutMain.Controls.Add(chkShapes)
        LayoutMain.Controls.Add(chkOverwrite)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(434, 181)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtMainDirectory
        ' 
        txtMainDirectory.AccessibleDescription = "Verzeichnis, ab dem nach Bild- und Shape-Dateien gesucht wird."
        txtMainDirectory.AccessibleName = "Stammverzeichnis"
        txtMainDirectory.AccessibleRole = AccessibleRole.Text
        txtMainDirectory.AllowedChars = ""
        txtMainDirectory.ButtonToolTip = "Stammverzeichnis auswählen"
        txtMainDirectory.IsButtonEnabled = True
        txtMainDirectory.IsButtonVisible = True
        txtMainDirectory.IsReadOnly = True
        txtMainDirectory.Location = New Point(120, 31)
        txtMainDirectory.Name = "txtMainDirectory"
        txtMainDirectory.Size = New Size(302, 21)
        txtMainDirectory.TabIndex = 0
        txtMainDirectory.Type = Standard.Controls.DevEx.Eingabe.eType.FileOpen
        txtMainDirectory.Value = ""
        ' 
        ' cboEPSG
        ' 
        cboEPSG.AccessibleDescription = "Referenzsystem, das in die Projektionsdateien geschrieben wird."
        cboEPSG.AccessibleName = "Referenzsystem"
        cboEPSG.AllowedSystems = ""
        cboEPSG.EPSG = Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Unbekannt
        cboEPSG.Location = New Point(120, 58)
        cboEPSG.Name = "cboEPSG"
        cboEPSG.NotAllowedSystems = ""
        cboEPSG.Size = New Size(302, 21)
        cboEPSG.TabIndex = 1
        ' 
        ' chkSubDirectorys
        ' 
        chkSubDirectorys.Location = New Point(12, 85)
        chkSubDirectorys.Name = "chkSubDirectorys"
        chkSubDirectorys.Properties.AccessibleDescription = "Bezieht die Unterverzeichnisse in die Suche ein."
        chkSubDirectorys.Properties.AccessibleName = "Unterverzeichnisse durchsuchen"
        chkSubDirectorys.Properties.Caption = "&Unterverzeichnisse durchsuchen"
        chkSubDirectorys.Size = New Size(410, 20)
        chkSubDirectorys.StyleController = LayoutMain
        chkSubDirectorys.TabIndex = 2
        ' 
        ' chkImages
        ' 
        chkImages.Location = New Point(12, 109)
        chkImages.Name = "chkImages"
        chkImages.Properties.AccessibleDescription = "Erstellt Projektionsdateien zu allen gefundenen Bilddateien."
        chkImages.Properties.AccessibleName = "Alle Bilddateien"
        chkImages.Properties.Caption = "Alle &Bilddateien"
        chkImages.Size = New Size(410, 20)
        chkImages.StyleController = LayoutMain
        chkImages.TabIndex = 3
        ' 
        ' chkShapes
        ' 
        chkShapes.Location = New Point(12, 133)
        chkShapes.Name = "chkShapes"
        chkShapes.Properties.AccessibleDescription = "Erstellt Projektionsdateien zu allen gefundenen Shape-Dateien."
        chkShapes.Properties.AccessibleName = "Alle Shape Dateien"
        chkShapes.Properties.Caption = "Alle &Shape-Dateien"
        chkShapes.Size = New Size(410, 20)
        chkShapes.StyleController = LayoutMain
        chkShapes.TabIndex = 4
        ' 
        ' chkOverwrite
        ' 
        chkOverwrite.Location = New Point(12, 157)
        chkOverwrite.Name = "chkOverwrite"
        chkOverwrite.Properties.AccessibleDescription = "Ersetzt vorhandene PRJ-Dateien, statt sie stehen zu lassen."
        chkOverwrite.Properties.AccessibleName = "Bestehende PRJ Dateien überschreiben"
        chkOverwrite.Properties.Caption = "Bestehende PRJ-Dateien ü&berschreiben"
        chkOverwrite.Size = New Size(410, 20)
        chkOverwrite.StyleController = LayoutMain
        chkOverwrite.TabIndex = 5
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemMainDirectory, itemEPSG, itemSubDirectorys, itemImages, itemShapes, itemOverwrite, spaceUnten})
        Root.Name = "Root"
        Root.Padding = New DevExpress.XtraLayout.Utils.Padding(8, 8, 8, 5)
        Root.Size = New Size(434, 181)
        Root.Text = "Verzeichnis und Referenzsystem festlegen"
        ' 
        ' itemMainDirectory
        ' 
        itemMainDirectory.Control = txtMainDirectory
        itemMainDirectory.Location = New Point(0, 0)
        itemMainDirectory.Name = "itemMainDirectory"
        itemMainDirectory.Size = New Size(414, 27)
        itemMainDirectory.Text = "S&tammverzeichnis"
        ' 
        ' itemEPSG
        ' 
        itemEPSG.Control = cboEPSG
        itemEPSG.Location = New Point(0, 27)
        itemEPSG.Name = "itemEPSG"
        itemEPSG.Size = New Size(414, 27)
        itemEPSG.Text = "&Referenzsystem"
        ' 
        ' itemSubDirectorys
        ' 
        itemSubDirectorys.Control = chkSubDirectorys
        itemSubDirectorys.Location = New Point(0, 54)
        itemSubDirectorys.Name = "itemSubDirectorys"
        itemSubDirectorys.Size = New Size(414, 24)
        itemSubDirectorys.TextVisible = False
        ' 
        ' itemImages
        ' 
        itemImages.Control = chkImages
        itemImages.Location = New Point(0, 78)
        itemImages.Name = "itemImages"
        itemImages.Size = New Size(414, 24)
        itemImages.TextVisible = False
        ' 
        ' itemShapes
        ' 
        itemShapes.Control = chkShapes
        itemShapes.Location = New Point(0, 102)
        itemShapes.Name = "itemShapes"
        itemShapes.Size = New Size(414, 24)
        itemShapes.TextVisible = False
        ' 
        ' itemOverwrite
        ' 
        itemOverwrite.Control = chkOverwrite
        itemOverwrite.Location = New Point(0, 126)
        itemOverwrite.Name = "itemOverwrite"
        itemOverwrite.Size = New Size(414, 24)
        itemOverwrite.TextVisible = False
        ' 
        ' spaceUnten
        ' 
        spaceUnten.AllowHotTrack = False
        spaceUnten.Location = New Point(0, 150)
        spaceUnten.Name = "spaceUnten"
        spaceUnten.Size = New Size(414, 18)
        ' 
        ' frmPRJCreator
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(434, 225)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        FormBorderStyle = FormBorderStyle.FixedSingle
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmPRJCreator"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Projektionsdateien erstellen"
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(txtMainDirectory, ComponentModel.ISupportInitialize).EndInit()
        CType(chkSubDirectorys.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkImages.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkShapes.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkOverwrite.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemMainDirectory, ComponentModel.ISupportInitialize).EndInit()
        CType(itemEPSG, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSubDirectorys, ComponentModel.ISupportInitialize).EndInit()
        CType(itemImages, ComponentModel.ISupportInitialize).EndInit()
        CType(itemShapes, ComponentModel.ISupportInitialize).EndInit()
        CType(itemOverwrite, ComponentModel.ISupportInitialize).EndInit()
        CType(spaceUnten, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtMainDirectory As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboEPSG As Standard.GIS.Controls.DevEx.Combo_EPSG
    Friend WithEvents chkSubDirectorys As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkImages As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShapes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOverwrite As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemMainDirectory As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEPSG As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSubDirectorys As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemImages As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapes As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOverwrite As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceUnten As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
