<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMapPMF
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMapPMF))
        Me.AxArcReaderControl = New ESRI.ArcGIS.PublisherControls.AxArcReaderControl
        CType(Me.AxArcReaderControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AxArcReaderControl
        '
        Me.AxArcReaderControl.Location = New System.Drawing.Point(12, 12)
        Me.AxArcReaderControl.Name = "AxArcReaderControl"
        Me.AxArcReaderControl.OcxState = CType(resources.GetObject("AxArcReaderControl.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxArcReaderControl.Size = New System.Drawing.Size(140, 151)
        Me.AxArcReaderControl.TabIndex = 0
        '
        'frmMapPMF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(444, 328)
        Me.Controls.Add(Me.AxArcReaderControl)
        Me.Name = "frmMapPMF"
        Me.ShowInTaskbar = False
        Me.Text = "frmMapPMF"
        CType(Me.AxArcReaderControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AxArcReaderControl As ESRI.ArcGIS.PublisherControls.AxArcReaderControl
End Class
