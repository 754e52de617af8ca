Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditImageItemsPosition
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        PictureBox = New PictureBox()
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PictureBox
        ' 
        PictureBox.AccessibleDescription = "Zeigt das Bild und die darauf platzierten Beschriftungen. Elemente lassen sich mit der Maus verschieben."
        PictureBox.AccessibleName = "Bildfläche"
        PictureBox.Dock = DockStyle.Fill
        PictureBox.Location = New Point(0, 0)
        PictureBox.Name = "PictureBox"
        PictureBox.Size = New Size(777, 551)
        PictureBox.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox.TabIndex = 0
        PictureBox.TabStop = False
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
        FormFooter.Location = New Point(0, 551)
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
        FormFooter.Size = New Size(777, 44)
        FormFooter.TabIndex = 1
        ' 
        ' frmEditImageItemsPosition
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(777, 595)
        Controls.Add(PictureBox)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmEditImageItemsPosition"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Beschriftungen anordnen"
        CType(PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents PictureBox As PictureBox
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter

End Class
End Namespace
