Imports ComponentFactory.Krypton.Toolkit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmExplorer
    Inherits KryptonForm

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
        ExplorerBrowser = New Microsoft.WindowsAPICodePack.Controls.WindowsForms.ExplorerBrowser()
        SuspendLayout()
        ' 
        ' ExplorerBrowser
        ' 
        ExplorerBrowser.Dock = DockStyle.Fill
        ExplorerBrowser.Location = New Point(0, 0)
        ExplorerBrowser.Name = "ExplorerBrowser"
        ExplorerBrowser.PropertyBagName = "Microsoft.WindowsAPICodePack.Controls.WindowsForms.ExplorerBrowser"
        ExplorerBrowser.Size = New Size(846, 468)
        ExplorerBrowser.TabIndex = 0
        ' 
        ' frmExplorer
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(846, 468)
        Controls.Add(ExplorerBrowser)
        FormBorderStyle = FormBorderStyle.None
        Name = "frmExplorer"
        Text = "Explorer"
        ResumeLayout(False)
    End Sub

    Friend WithEvents ExplorerBrowser As Microsoft.WindowsAPICodePack.Controls.WindowsForms.ExplorerBrowser
End Class
