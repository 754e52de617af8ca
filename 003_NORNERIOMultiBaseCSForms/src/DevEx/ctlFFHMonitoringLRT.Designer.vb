Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFFHMonitoringLRT
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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
        Me.Panel_Bewertungen = New DevExpress.XtraEditors.PanelControl()
        Me.FFHLRT_Bewertungen = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFHLRT_Bewertungen()
        Me.Panel_Zusammenfassung = New DevExpress.XtraEditors.PanelControl()
        Me.FfHLRT_Summary = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFHLRT_Summary()
        CType(Me.Panel_Bewertungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Bewertungen.SuspendLayout()
        CType(Me.Panel_Zusammenfassung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Zusammenfassung.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Bewertungen
        '
        Me.Panel_Bewertungen.AccessibleDescription = "Bewertungen des Lebensraumtyps"
        Me.Panel_Bewertungen.AccessibleName = "Bewertungen des Lebensraumtyps"
        Me.Panel_Bewertungen.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Panel_Bewertungen.Controls.Add(Me.FFHLRT_Bewertungen)
        Me.Panel_Bewertungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Bewertungen.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Bewertungen.Name = "Panel_Bewertungen"
        Me.Panel_Bewertungen.Size = New System.Drawing.Size(800, 500)
        Me.Panel_Bewertungen.TabIndex = 0
        '
        'FFHLRT_Bewertungen
        '
        Me.FFHLRT_Bewertungen.AccessibleDescription = "Bewertungen des Lebensraumtyps"
        Me.FFHLRT_Bewertungen.AccessibleName = "Bewertungen des Lebensraumtyps"
        Me.FFHLRT_Bewertungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FFHLRT_Bewertungen.Location = New System.Drawing.Point(0, 0)
        Me.FFHLRT_Bewertungen.Name = "FFHLRT_Bewertungen"
        Me.FFHLRT_Bewertungen.Size = New System.Drawing.Size(800, 500)
        Me.FFHLRT_Bewertungen.TabIndex = 0
        '
        'Panel_Zusammenfassung
        '
        Me.Panel_Zusammenfassung.AccessibleDescription = "Zusammenfassung"
        Me.Panel_Zusammenfassung.AccessibleName = "Zusammenfassung"
        Me.Panel_Zusammenfassung.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Panel_Zusammenfassung.Controls.Add(Me.FfHLRT_Summary)
        Me.Panel_Zusammenfassung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Zusammenfassung.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Zusammenfassung.Name = "Panel_Zusammenfassung"
        Me.Panel_Zusammenfassung.Size = New System.Drawing.Size(800, 500)
        Me.Panel_Zusammenfassung.TabIndex = 0
        '
        'FfHLRT_Summary
        '
        Me.FfHLRT_Summary.AccessibleDescription = "Zusammenfassung"
        Me.FfHLRT_Summary.AccessibleName = "Zusammenfassung"
        Me.FfHLRT_Summary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfHLRT_Summary.Location = New System.Drawing.Point(0, 0)
        Me.FfHLRT_Summary.Name = "FfHLRT_Summary"
        Me.FfHLRT_Summary.Size = New System.Drawing.Size(800, 500)
        Me.FfHLRT_Summary.TabIndex = 0
        '
        'ctlFFHMonitoringLRT
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.Panel_Bewertungen)
        Me.Controls.Add(Me.Panel_Zusammenfassung)
        Me.Name = "ctlFFHMonitoringLRT"
        Me.Size = New System.Drawing.Size(800, 500)
        CType(Me.Panel_Zusammenfassung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Zusammenfassung.ResumeLayout(False)
        CType(Me.Panel_Bewertungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Bewertungen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel_Bewertungen As DevExpress.XtraEditors.PanelControl
    Friend WithEvents FFHLRT_Bewertungen As UserControls.DevEx.FFHLRT_Bewertungen
    Friend WithEvents Panel_Zusammenfassung As DevExpress.XtraEditors.PanelControl
    Friend WithEvents FfHLRT_Summary As UserControls.DevEx.FFHLRT_Summary


End Class
End Namespace
