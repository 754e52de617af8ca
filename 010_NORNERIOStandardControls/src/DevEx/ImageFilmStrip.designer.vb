Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ImageFilmStrip
    Inherits ctlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                DisposeGalleryImages()
                If components IsNot Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        GalleryControl = New DevExpress.XtraBars.Ribbon.GalleryControl()
        GalleryGroup = New DevExpress.XtraBars.Ribbon.GalleryItemGroup()
        CType(GalleryControl, ComponentModel.ISupportInitialize).BeginInit()
        GalleryControl.SuspendLayout()
        SuspendLayout()
        ' 
        ' GalleryControl
        ' 
        GalleryControl.AccessibleDescription = "Zeigt die Vorschaubilder der zugeordneten Dateien und lässt eines davon auswäh" &
    "len."
        GalleryControl.AccessibleName = "Bildstreifen"
        GalleryControl.AccessibleRole = AccessibleRole.List
        GalleryControl.AllowDrop = True
        GalleryControl.Dock = DockStyle.Fill
        GalleryControl.Gallery.AllowHoverImages = False
        GalleryControl.Gallery.ClearSelectionOnClickEmptySpace = True
        GalleryControl.Gallery.DrawImageBackground = False
        GalleryControl.Gallery.Groups.Add(GalleryGroup)
        GalleryControl.Gallery.ItemCheckMode = DevExpress.XtraBars.Ribbon.Gallery.ItemCheckMode.SingleCheck
        GalleryControl.Gallery.ItemImageLayout = DevExpress.Utils.ImageLayoutMode.ZoomInside
        GalleryControl.Gallery.Orientation = Orientation.Horizontal
        GalleryControl.Gallery.RowCount = 1
        GalleryControl.Gallery.ShowGroupCaption = False
        GalleryControl.Gallery.ShowItemText = False
        GalleryControl.Location = New Point(0, 0)
        GalleryControl.Name = "GalleryControl"
        GalleryControl.TabIndex = 0
        ' 
        ' ImageFilmStrip
        ' 
        AllowDrop = True
        Controls.Add(GalleryControl)
        Name = "ImageFilmStrip"
        CType(GalleryControl, ComponentModel.ISupportInitialize).EndInit()
        GalleryControl.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents GalleryControl As DevExpress.XtraBars.Ribbon.GalleryControl
    Friend WithEvents GalleryGroup As DevExpress.XtraBars.Ribbon.GalleryItemGroup
End Class
End Namespace
