<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FileViewer
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        FilesList = New NORNERIO.Standard.Controls.FileList()
        ImageFilmStrip = New NORNERIO.Standard.Controls.ImageFilmStrip()
        headerMain = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        cmdFiles_Add = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        cmdFiles_Select = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        cmdFiles_SaveZip = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        SuspendLayout()
        ' 
        ' FilesList
        ' 
        FilesList.AllowDrop = False
        FilesList.CanEdit = True
        FilesList.Dock = DockStyle.Fill
        FilesList.IsShowBemerkung = True
        FilesList.IsShowColumnHeader = True
        FilesList.IsShowContextMenu = True
        FilesList.IsShowUpDownloadOnContextMenu = True
        FilesList.Location = New Point(0, 22)
        FilesList.MaxFileSize = 0
        FilesList.Name = "FilesList"
        FilesList.Size = New Size(485, 126)
        FilesList.TabIndex = 2
        ' 
        ' ImageFilmStrip
        ' 
        ImageFilmStrip.AllowDrop = False
        ImageFilmStrip.BackColor = SystemColors.ControlLightLight
        ImageFilmStrip.CanEdit = True
        ImageFilmStrip.Dock = DockStyle.Bottom
        ImageFilmStrip.IsShowContextMenu = True
        ImageFilmStrip.IsShowUpDownloadOnContextMenu = True
        ImageFilmStrip.Location = New Point(0, 148)
        ImageFilmStrip.MaximumSize = New Size(2000, 160)
        ImageFilmStrip.MinimumSize = New Size(0, 160)
        ImageFilmStrip.Name = "ImageFilmStrip"
        ImageFilmStrip.Size = New Size(485, 160)
        ImageFilmStrip.TabIndex = 1
        ImageFilmStrip.ThumbBackColor = Color.Gray
        ImageFilmStrip.ThumbSelectColor = Color.LightCoral
        ' 
        ' headerMain
        ' 
        headerMain.AllowButtonSpecToolTips = True
        headerMain.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {cmdFiles_Add, cmdFiles_Select, cmdFiles_SaveZip})
        headerMain.Dock = DockStyle.Top
        headerMain.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        headerMain.Location = New Point(0, 0)
        headerMain.Name = "headerMain"
        headerMain.Size = New Size(485, 22)
        headerMain.TabIndex = 3
        headerMain.Values.Description = ""
        headerMain.Values.Heading = "Bilder und Dokumente"
        headerMain.Values.Image = Nothing
        headerMain.Visible = False
        ' 
        ' cmdFiles_Add
        ' 
        cmdFiles_Add.ToolTipTitle = "Neue Datei hinzufügen"
        cmdFiles_Add.UniqueName = "EDAB8125D55047183497620DAA44F1C0"
        ' 
        ' cmdFiles_Select
        ' 
        cmdFiles_Select.ToolTipTitle = "Vorhandene Datei zuordnen"
        cmdFiles_Select.UniqueName = "A19B4C7F72B64004669E0FF9D12622B1"
        ' 
        ' cmdFiles_SaveZip
        ' 
        cmdFiles_SaveZip.ToolTipTitle = "Dateien exportieren"
        cmdFiles_SaveZip.UniqueName = "876D46A7A49F4A93FAB7770E2AFBB2E2"
        ' 
        ' FileViewer
        ' 
        AllowDrop = False
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(FilesList)
        Controls.Add(ImageFilmStrip)
        Controls.Add(headerMain)
        Name = "FileViewer"
        Size = New Size(485, 308)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents ImageFilmStrip As Standard.Controls.ImageFilmStrip
    Friend WithEvents FilesList As Standard.Controls.FileList
    Friend WithEvents headerMain As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdFiles_Add As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdFiles_Select As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdFiles_SaveZip As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

End Class
