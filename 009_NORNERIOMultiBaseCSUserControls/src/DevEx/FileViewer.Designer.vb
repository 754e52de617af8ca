Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FileViewer
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.FilesList = New NORNERIO.Standard.Controls.DevEx.FileList()
        Me.ImageFilmStrip = New NORNERIO.Standard.Controls.DevEx.ImageFilmStrip()
        Me.lblHeader = New DevExpress.XtraEditors.LabelControl()
        Me.cmdFiles_Add = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdFiles_Select = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdFiles_SaveZip = New DevExpress.XtraEditors.SimpleButton()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpHeader = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemHeaderText = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFiles_Add = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFiles_Select = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFiles_SaveZip = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFilesList = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemImageFilmStrip = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ToolTipController = New DevExpress.Utils.ToolTipController(Me.components)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHeaderText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFiles_Add, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFiles_Select, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFiles_SaveZip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilesList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemImageFilmStrip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.lblHeader)
        Me.LayoutMain.Controls.Add(Me.cmdFiles_Add)
        Me.LayoutMain.Controls.Add(Me.cmdFiles_Select)
        Me.LayoutMain.Controls.Add(Me.cmdFiles_SaveZip)
        Me.LayoutMain.Controls.Add(Me.FilesList)
        Me.LayoutMain.Controls.Add(Me.ImageFilmStrip)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.TabIndex = 0
        '
        'FilesList
        '
        Me.FilesList.AccessibleDescription = "Liste der zugeordneten Dokumente."
        Me.FilesList.AccessibleName = "Dokumente"
        Me.FilesList.CanEdit = True
        Me.FilesList.IsShowBemerkung = True
        Me.FilesList.IsShowColumnHeader = True
        Me.FilesList.IsShowContextMenu = True
        Me.FilesList.IsShowUpDownloadOnContextMenu = True
        Me.FilesList.Location = New System.Drawing.Point(12, 38)
        Me.FilesList.MaxFileSize = CType(0, Long)
        Me.FilesList.Name = "FilesList"
        Me.FilesList.TabIndex = 4
        '
        'ImageFilmStrip
        '
        Me.ImageFilmStrip.AccessibleDescription = "Bildstreifen der zugeordneten Bilddateien."
        Me.ImageFilmStrip.AccessibleName = "Bilder"
        Me.ImageFilmStrip.CanEdit = True
        Me.ImageFilmStrip.IsShowContextMenu = True
        Me.ImageFilmStrip.IsShowUpDownloadOnContextMenu = True
        Me.ImageFilmStrip.Location = New System.Drawing.Point(12, 200)
        Me.ImageFilmStrip.Name = "ImageFilmStrip"
        Me.ImageFilmStrip.TabIndex = 5
        Me.ImageFilmStrip.ThumbBackColor = System.Drawing.Color.Gray
        Me.ImageFilmStrip.ThumbSelectColor = System.Drawing.Color.LightCoral
        '
        'lblHeader
        '
        Me.lblHeader.AccessibleDescription = "Überschrift des Bereichs für Bilder und Dokumente."
        Me.lblHeader.AccessibleName = "Bereichsüberschrift"
        Me.lblHeader.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.lblHeader.Location = New System.Drawing.Point(12, 12)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.TabIndex = 0
        Me.lblHeader.Text = "Bilder und Dokumente"
        '
        'cmdFiles_Add
        '
        Me.cmdFiles_Add.AccessibleDescription = "Öffnet den Dateidialog und fügt die gewählten Dateien hinzu."
        Me.cmdFiles_Add.AccessibleName = "Neue Datei hinzufügen"
        Me.cmdFiles_Add.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdFiles_Add.AutoWidthInLayoutControl = True
        Me.cmdFiles_Add.Location = New System.Drawing.Point(300, 12)
        Me.cmdFiles_Add.Name = "cmdFiles_Add"
        Me.cmdFiles_Add.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.cmdFiles_Add.TabIndex = 1
        Me.cmdFiles_Add.ToolTipController = Me.ToolTipController
        '
        'cmdFiles_Select
        '
        Me.cmdFiles_Select.AccessibleDescription = "Ordnet eine bereits vorhandene Datei zu."
        Me.cmdFiles_Select.AccessibleName = "Vorhandene Datei zuordnen"
        Me.cmdFiles_Select.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdFiles_Select.AutoWidthInLayoutControl = True
        Me.cmdFiles_Select.Location = New System.Drawing.Point(340, 12)
        Me.cmdFiles_Select.Name = "cmdFiles_Select"
        Me.cmdFiles_Select.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.cmdFiles_Select.TabIndex = 2
        Me.cmdFiles_Select.ToolTipController = Me.ToolTipController
        '
        'cmdFiles_SaveZip
        '
        Me.cmdFiles_SaveZip.AccessibleDescription = "Exportiert alle zugeordneten Dateien in ein ZIP-Archiv."
        Me.cmdFiles_SaveZip.AccessibleName = "Dateien exportieren"
        Me.cmdFiles_SaveZip.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdFiles_SaveZip.AutoWidthInLayoutControl = True
        Me.cmdFiles_SaveZip.Location = New System.Drawing.Point(380, 12)
        Me.cmdFiles_SaveZip.Name = "cmdFiles_SaveZip"
        Me.cmdFiles_SaveZip.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.cmdFiles_SaveZip.TabIndex = 3
        Me.cmdFiles_SaveZip.ToolTipController = Me.ToolTipController
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpHeader, Me.itemFilesList, Me.itemImageFilmStrip})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.TextVisible = False
        '
        'grpHeader
        '
        Me.grpHeader.GroupBordersVisible = False
        Me.grpHeader.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemHeaderText, Me.itemFiles_Add, Me.itemFiles_Select, Me.itemFiles_SaveZip})
        Me.grpHeader.Location = New System.Drawing.Point(0, 0)
        Me.grpHeader.Name = "grpHeader"
        Me.grpHeader.Padding = New DevExpress.XtraLayout.Utils.Padding(6, 6, 4, 4)
        Me.grpHeader.TextVisible = False
        '
        'itemHeaderText
        '
        Me.itemHeaderText.Control = Me.lblHeader
        Me.itemHeaderText.Location = New System.Drawing.Point(0, 0)
        Me.itemHeaderText.Name = "itemHeaderText"
        Me.itemHeaderText.TextVisible = False
        '
        'itemFiles_Add
        '
        Me.itemFiles_Add.Control = Me.cmdFiles_Add
        Me.itemFiles_Add.Location = New System.Drawing.Point(300, 0)
        Me.itemFiles_Add.Name = "itemFiles_Add"
        Me.itemFiles_Add.TextVisible = False
        '
        'itemFiles_Select
        '
        Me.itemFiles_Select.Control = Me.cmdFiles_Select
        Me.itemFiles_Select.Location = New System.Drawing.Point(340, 0)
        Me.itemFiles_Select.Name = "itemFiles_Select"
        Me.itemFiles_Select.TextVisible = False
        '
        'itemFiles_SaveZip
        '
        Me.itemFiles_SaveZip.Control = Me.cmdFiles_SaveZip
        Me.itemFiles_SaveZip.Location = New System.Drawing.Point(380, 0)
        Me.itemFiles_SaveZip.Name = "itemFiles_SaveZip"
        Me.itemFiles_SaveZip.TextVisible = False
        '
        'itemFilesList
        '
        Me.itemFilesList.Control = Me.FilesList
        Me.itemFilesList.Location = New System.Drawing.Point(0, 26)
        Me.itemFilesList.Name = "itemFilesList"
        Me.itemFilesList.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemFilesList.TextVisible = False
        '
        'itemImageFilmStrip
        '
        Me.itemImageFilmStrip.Control = Me.ImageFilmStrip
        Me.itemImageFilmStrip.Location = New System.Drawing.Point(0, 188)
        Me.itemImageFilmStrip.Name = "itemImageFilmStrip"
        Me.itemImageFilmStrip.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemImageFilmStrip.TextVisible = False
        '
        'FileViewer
        '
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "FileViewer"
        CType(Me.itemImageFilmStrip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilesList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFiles_SaveZip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFiles_Select, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFiles_Add, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHeaderText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpHeader As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lblHeader As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdFiles_Add As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdFiles_Select As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdFiles_SaveZip As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FilesList As NORNERIO.Standard.Controls.DevEx.FileList
    Friend WithEvents ImageFilmStrip As NORNERIO.Standard.Controls.DevEx.ImageFilmStrip
    Friend WithEvents itemHeaderText As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFiles_Add As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFiles_Select As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFiles_SaveZip As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFilesList As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemImageFilmStrip As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ToolTipController As DevExpress.Utils.ToolTipController

End Class
End Namespace
