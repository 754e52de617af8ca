<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchPlaces
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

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
        Me.SearchPlaces = New NORNERIO.MultiBaseCS.UserControls.SearchPlaces()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.FormFooterStyle = New NORNERIO.Standard.Controls.FormFooter()
        Me.SuspendLayout()
        '
        'SearchPlaces
        '
        Me.SearchPlaces.Application = Nothing
        Me.SearchPlaces.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SearchPlaces.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchPlaces.Location = New System.Drawing.Point(0, 31)
        Me.SearchPlaces.Name = "SearchPlaces"
        Me.SearchPlaces.Size = New System.Drawing.Size(384, 492)
        Me.SearchPlaces.TabIndex = 0
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(384, 31)
        Me.KryptonHeader.TabIndex = 5
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Ortssuche"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'FormFooterStyle
        '
        Me.FormFooterStyle.ApplyButtonEnabled = False
        Me.FormFooterStyle.ApplyButtonText = "&Übernehmen"
        Me.FormFooterStyle.ApplyButtonVisible = False
        Me.FormFooterStyle.BackColor = System.Drawing.Color.WhiteSmoke
        Me.FormFooterStyle.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.FormFooterStyle.CancelButtonEnabled = True
        Me.FormFooterStyle.CancelButtonText = "&Schließen"
        Me.FormFooterStyle.CancelButtonVisible = True
        Me.FormFooterStyle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooterStyle.HelpButtonEnabled = True
        Me.FormFooterStyle.HelpButtonText = "&Hilfe"
        Me.FormFooterStyle.HelpButtonVisible = False
        Me.FormFooterStyle.LabelText = ""
        Me.FormFooterStyle.LabelVisible = False
        Me.FormFooterStyle.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooterStyle.Location = New System.Drawing.Point(0, 523)
        Me.FormFooterStyle.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooterStyle.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooterStyle.Name = "FormFooterStyle"
        Me.FormFooterStyle.OKButtonEnabled = True
        Me.FormFooterStyle.OKButtonText = "&OK"
        Me.FormFooterStyle.OKButtonVisible = False
        Me.FormFooterStyle.ProgressMaximum = 100
        Me.FormFooterStyle.ProgressMinimum = 0
        Me.FormFooterStyle.ProgressStep = 10
        Me.FormFooterStyle.ProgressValue = 0
        Me.FormFooterStyle.ProgressVisible = False
        Me.FormFooterStyle.Size = New System.Drawing.Size(384, 38)
        Me.FormFooterStyle.TabIndex = 6
        '
        'frmSearchPlaces
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 561)
        Me.Controls.Add(Me.SearchPlaces)
        Me.Controls.Add(Me.FormFooterStyle)
        Me.Controls.Add(Me.KryptonHeader)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearchPlaces"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SearchPlaces As NORNERIO.MultiBaseCS.UserControls.SearchPlaces
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents FormFooterStyle As NORNERIO.Standard.Controls.FormFooter
End Class
