<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlInfo
    Inherits System.Windows.Forms.UserControl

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
        Me.components = New System.ComponentModel.Container()
        Me.imlPictures = New System.Windows.Forms.ImageList(Me.components)
        Me.picMain = New System.Windows.Forms.PictureBox()
        CType(Me.picMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imlPictures
        '
        Me.imlPictures.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imlPictures.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlPictures.TransparentColor = System.Drawing.Color.Transparent
        '
        'picMain
        '
        Me.picMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picMain.Image = My.Resources.Resources.IMG_8354_web
        Me.picMain.Location = New System.Drawing.Point(0, 0)
        Me.picMain.Name = "picMain"
        Me.picMain.Size = New System.Drawing.Size(276, 165)
        Me.picMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picMain.TabIndex = 0
        Me.picMain.TabStop = False
        '
        'ctlInfo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.picMain)
        Me.Name = "ctlInfo"
        Me.Size = New System.Drawing.Size(276, 165)
        CType(Me.picMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imlPictures As System.Windows.Forms.ImageList
    Friend WithEvents picMain As System.Windows.Forms.PictureBox

End Class
