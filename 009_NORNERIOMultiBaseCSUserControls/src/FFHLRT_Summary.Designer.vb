<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFHLRT_Summary
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.TreeListView = New WinControls.ListView.TreeListView()
        Me.HeaderOrtsdaten = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdMenu = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.SuspendLayout()
        '
        'TreeListView
        '
        Me.TreeListView.BorderStyle = WinControls.ListView.Enums.BorderStyleType.None
        Me.TreeListView.CheckBoxSelection = System.Windows.Forms.ItemActivation.OneClick
        Me.TreeListView.ColumnHeaderStyles = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.TreeListView.DefaultFolderImages = False
        Me.TreeListView.DefaultImageIndex = -1
        Me.TreeListView.DefaultSelectedImageIndex = -1
        Me.TreeListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeListView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TreeListView.Location = New System.Drawing.Point(0, 26)
        Me.TreeListView.Name = "TreeListView"
        Me.TreeListView.Size = New System.Drawing.Size(701, 557)
        Me.TreeListView.TabIndex = 16
        '
        'HeaderOrtsdaten
        '
        Me.HeaderOrtsdaten.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdMenu})
        Me.HeaderOrtsdaten.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderOrtsdaten.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderOrtsdaten.Location = New System.Drawing.Point(0, 0)
        Me.HeaderOrtsdaten.Name = "HeaderOrtsdaten"
        Me.HeaderOrtsdaten.Size = New System.Drawing.Size(701, 26)
        Me.HeaderOrtsdaten.TabIndex = 17
        Me.HeaderOrtsdaten.Values.Description = ""
        Me.HeaderOrtsdaten.Values.Heading = "Zusammenfassung"
        Me.HeaderOrtsdaten.Values.Image = Nothing
        '
        'cmdMenu
        '
        Me.cmdMenu.Image = Nothing
        Me.cmdMenu.UniqueName = "02B6D5295BE94EC2D4A515C36766C914"
        '
        'FFHLRT_Summary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TreeListView)
        Me.Controls.Add(Me.HeaderOrtsdaten)
        Me.Name = "FFHLRT_Summary"
        Me.Size = New System.Drawing.Size(701, 583)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TreeListView As WinControls.ListView.TreeListView
    Friend WithEvents HeaderOrtsdaten As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdMenu As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

End Class
