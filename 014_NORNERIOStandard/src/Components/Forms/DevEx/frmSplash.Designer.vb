Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSplash
  Inherits Controls.DevEx.frmBase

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
    SuspendLayout()

    AccessibleDescription = "Startbild der Anwendung mit Titelbild, Statuszeile, Version und Urheberrecht."
    AccessibleName = "Startbild"
    AutoAcceptButton = False
    AutoLayoutZeilen = False
    AutoMinimumSize = False
    AutoScaleDimensions = New Drawing.SizeF(6.0!, 13.0!)
    AutoScaleMode = Windows.Forms.AutoScaleMode.Font
    ClientSize = New Drawing.Size(512, 320)
    FormBorderStyle = Windows.Forms.FormBorderStyle.None
    Name = "frmSplash"
    ShowInTaskbar = False
    StartPosition = Windows.Forms.FormStartPosition.CenterScreen
    Text = "Startbild"

    ResumeLayout(False)

  End Sub

End Class
End Namespace
