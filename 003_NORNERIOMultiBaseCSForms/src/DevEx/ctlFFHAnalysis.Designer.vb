Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlFFHAnalysis
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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

    'Der Designer benötigt diese Komponente.
    Private components As System.ComponentModel.IContainer

    ' Hinweis: Die folgende Prozedur ist für den Designer erforderlich.
    ' Das Bearbeiten ist mit dem Designer möglich.
    ' Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <Global.System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.grpAuswertung = New DevExpress.XtraEditors.GroupControl()
        Me.SankeyDiagramControl = New DevExpress.XtraCharts.Sankey.SankeyDiagramControl()
        Me.GridControl = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.PanelProgress = New DevExpress.XtraEditors.PanelControl()
        Me.ProgressBar = New DevExpress.XtraEditors.ProgressBarControl()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.grpAuswertung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAuswertung.SuspendLayout()
        CType(Me.PanelProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelProgress.SuspendLayout()
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpAuswertung
        '
        Me.grpAuswertung.AccessibleDescription = "Ergebnis der Auswertung als Liste oder als Flußdiagramm."
        Me.grpAuswertung.AccessibleName = "FFH-Auswertungen"
        Me.grpAuswertung.Controls.Add(Me.SankeyDiagramControl)
        Me.grpAuswertung.Controls.Add(Me.GridControl)
        Me.grpAuswertung.Controls.Add(Me.PanelProgress)
        Me.grpAuswertung.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpAuswertung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpAuswertung.Location = New System.Drawing.Point(0, 0)
        Me.grpAuswertung.Name = "grpAuswertung"
        Me.grpAuswertung.Size = New System.Drawing.Size(800, 500)
        Me.grpAuswertung.TabIndex = 0
        Me.grpAuswertung.Text = "FFH-Auswertungen"
        '
        'SankeyDiagramControl
        '
        Me.SankeyDiagramControl.AccessibleDescription = "Auswertung als Flußdiagramm."
        Me.SankeyDiagramControl.AccessibleName = "Flußdiagramm"
        Me.SankeyDiagramControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SankeyDiagramControl.Location = New System.Drawing.Point(2, 23)
        Me.SankeyDiagramControl.Name = "SankeyDiagramControl"
        Me.SankeyDiagramControl.Size = New System.Drawing.Size(796, 435)
        Me.SankeyDiagramControl.TabIndex = 1
        '
        'GridControl
        '
        Me.GridControl.AccessibleDescription = "Auswertung als Liste. Mit den Pfeiltasten ist jede Spalte erreichbar."
        Me.GridControl.AccessibleName = "Auswertungsliste"
        Me.GridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl.Location = New System.Drawing.Point(2, 23)
        Me.GridControl.Name = "GridControl"
        Me.GridControl.Size = New System.Drawing.Size(796, 435)
        Me.GridControl.TabIndex = 0
        '
        'PanelProgress
        '
        Me.PanelProgress.AccessibleDescription = "Fortschritt der laufenden Auswertung."
        Me.PanelProgress.AccessibleName = "Fortschritt"
        Me.PanelProgress.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelProgress.Controls.Add(Me.cmdCancel)
        Me.PanelProgress.Controls.Add(Me.ProgressBar)
        Me.PanelProgress.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelProgress.Location = New System.Drawing.Point(2, 458)
        Me.PanelProgress.Name = "PanelProgress"
        Me.PanelProgress.Size = New System.Drawing.Size(796, 40)
        Me.PanelProgress.TabIndex = 2
        Me.PanelProgress.Visible = False
        '
        'ProgressBar
        '
        Me.ProgressBar.AccessibleDescription = "Fortschritt der laufenden Auswertung."
        Me.ProgressBar.AccessibleName = "Fortschrittsbalken"
        Me.ProgressBar.Location = New System.Drawing.Point(0, 0)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(686, 40)
        Me.ProgressBar.TabIndex = 0
        '
        'cmdCancel
        '
        Me.cmdCancel.AccessibleDescription = "Bricht die laufende Auswertung ab."
        Me.cmdCancel.AccessibleName = "Abbrechen"
        Me.cmdCancel.Location = New System.Drawing.Point(686, 0)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(110, 40)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Abbrechen"
        '
        'ctlFFHAnalysis
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.grpAuswertung)
        Me.Name = "ctlFFHAnalysis"
        Me.Size = New System.Drawing.Size(800, 500)
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelProgress.ResumeLayout(False)
        CType(Me.grpAuswertung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAuswertung.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpAuswertung As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SankeyDiagramControl As DevExpress.XtraCharts.Sankey.SankeyDiagramControl
    Friend WithEvents GridControl As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents PanelProgress As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ProgressBar As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton

End Class
End Namespace
