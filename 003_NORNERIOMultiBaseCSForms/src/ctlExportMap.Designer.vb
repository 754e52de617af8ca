<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlExportMap
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        PictureBox = New PictureBox()
        CType(PictureBox, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PictureBox
        ' 
        PictureBox.BackColor = SystemColors.ControlLightLight
        PictureBox.Dock = DockStyle.Fill
        PictureBox.Location = New Point(0, 0)
        PictureBox.Name = "PictureBox"
        PictureBox.Size = New Size(755, 487)
        PictureBox.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox.TabIndex = 3
        PictureBox.TabStop = False
        ' 
        ' ctlExportMap
        ' 
        Controls.Add(PictureBox)
        Name = "ctlExportMap"
        Size = New Size(755, 487)
        CType(PictureBox, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents PictureBox As PictureBox

End Class
