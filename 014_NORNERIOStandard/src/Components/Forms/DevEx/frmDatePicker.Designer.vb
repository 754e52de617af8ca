Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDatePicker
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.Kalender = New DevExpress.XtraEditors.Controls.CalendarControl()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Kalender
        '
        Me.Kalender.AccessibleDescription = "Kalender zur Auswahl eines Datums."
        Me.Kalender.AccessibleName = "Kalender"
        Me.Kalender.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Kalender.Location = New System.Drawing.Point(0, 0)
        Me.Kalender.Name = "Kalender"
        Me.Kalender.ShowFooter = False
        Me.Kalender.ShowWeekNumbers = True
        Me.Kalender.Size = New System.Drawing.Size(250, 190)
        Me.Kalender.TabIndex = 0
        '
        'frmDatePicker
        '
        Me.AutoMinimumSize = False
        Me.AutoAcceptButton = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(250, 190)
        Me.Controls.Add(Me.Kalender)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatePicker"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Datum auswählen"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents Kalender As DevExpress.XtraEditors.Controls.CalendarControl

End Class
End Namespace
