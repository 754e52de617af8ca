Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFFHMonitoringArten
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
        Me.FfH_Bewertungen = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Bewertungen()
        Me.Panel_Beobachtungen = New DevExpress.XtraEditors.PanelControl()
        Me.FFH_Beobachtungen = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Beobachtungen()
        Me.Panel_Zusammenfassung = New DevExpress.XtraEditors.PanelControl()
        Me.FfH_Summary = New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Summary()
        CType(Me.Panel_Bewertungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Bewertungen.SuspendLayout()
        CType(Me.Panel_Beobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Beobachtungen.SuspendLayout()
        CType(Me.Panel_Zusammenfassung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Zusammenfassung.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Bewertungen
        '
        Me.Panel_Bewertungen.AccessibleDescription = "Bewertungen der Art"
        Me.Panel_Bewertungen.AccessibleName = "Bewertungen der Art"
        Me.Panel_Bewertungen.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Panel_Bewertungen.Controls.Add(Me.FfH_Bewertungen)
        Me.Panel_Bewertungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Bewertungen.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Bewertungen.Name = "Panel_Bewertungen"
        Me.Panel_Bewertungen.Size = New System.Drawing.Size(800, 500)
        Me.Panel_Bewertungen.TabIndex = 0
        '
        'FfH_Bewertungen
        '
        Me.FfH_Bewertungen.AccessibleDescription = "Bewertungen der Art"
        Me.FfH_Bewertungen.AccessibleName = "Bewertungen der Art"
        Me.FfH_Bewertungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Bewertungen.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Bewertungen.Name = "FfH_Bewertungen"
        Me.FfH_Bewertungen.Size = New System.Drawing.Size(800, 500)
        Me.FfH_Bewertungen.TabIndex = 0
        '
        'Panel_Beobachtungen
        '
        Me.Panel_Beobachtungen.AccessibleDescription = "Beobachtungen im Untersuchungsgebiet"
        Me.Panel_Beobachtungen.AccessibleName = "Beobachtungen im Untersuchungsgebiet"
        Me.Panel_Beobachtungen.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Panel_Beobachtungen.Controls.Add(Me.FFH_Beobachtungen)
        Me.Panel_Beobachtungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Beobachtungen.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Beobachtungen.Name = "Panel_Beobachtungen"
        Me.Panel_Beobachtungen.Size = New System.Drawing.Size(800, 500)
        Me.Panel_Beobachtungen.TabIndex = 0
        '
        'FFH_Beobachtungen
        '
        Me.FFH_Beobachtungen.AccessibleDescription = "Beobachtungen im Untersuchungsgebiet"
        Me.FFH_Beobachtungen.AccessibleName = "Beobachtungen im Untersuchungsgebiet"
        Me.FFH_Beobachtungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FFH_Beobachtungen.Location = New System.Drawing.Point(0, 0)
        Me.FFH_Beobachtungen.Name = "FFH_Beobachtungen"
        Me.FFH_Beobachtungen.Size = New System.Drawing.Size(800, 500)
        Me.FFH_Beobachtungen.TabIndex = 0
        '
        'Panel_Zusammenfassung
        '
        Me.Panel_Zusammenfassung.AccessibleDescription = "Zusammenfassung"
        Me.Panel_Zusammenfassung.AccessibleName = "Zusammenfassung"
        Me.Panel_Zusammenfassung.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Panel_Zusammenfassung.Controls.Add(Me.FfH_Summary)
        Me.Panel_Zusammenfassung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Zusammenfassung.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Zusammenfassung.Name = "Panel_Zusammenfassung"
        Me.Panel_Zusammenfassung.Size = New System.Drawing.Size(800, 500)
        Me.Panel_Zusammenfassung.TabIndex = 0
        '
        'FfH_Summary
        '
        Me.FfH_Summary.AccessibleDescription = "Zusammenfassung"
        Me.FfH_Summary.AccessibleName = "Zusammenfassung"
        Me.FfH_Summary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FfH_Summary.Location = New System.Drawing.Point(0, 0)
        Me.FfH_Summary.Name = "FfH_Summary"
        Me.FfH_Summary.Size = New System.Drawing.Size(800, 500)
        Me.FfH_Summary.TabIndex = 0
        '
        'ctlFFHMonitoringArten
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel_Bewertungen)
        Me.Controls.Add(Me.Panel_Beobachtungen)
        Me.Controls.Add(Me.Panel_Zusammenfassung)
        Me.Name = "ctlFFHMonitoringArten"
        Me.Size = New System.Drawing.Size(800, 500)
        CType(Me.Panel_Zusammenfassung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Zusammenfassung.ResumeLayout(False)
        CType(Me.Panel_Beobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Beobachtungen.ResumeLayout(False)
        CType(Me.Panel_Bewertungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Bewertungen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel_Bewertungen As DevExpress.XtraEditors.PanelControl
    Friend WithEvents FfH_Bewertungen As UserControls.DevEx.FFH_Bewertungen
    Friend WithEvents Panel_Beobachtungen As DevExpress.XtraEditors.PanelControl
    Friend WithEvents FFH_Beobachtungen As UserControls.DevEx.FFH_Beobachtungen
    Friend WithEvents Panel_Zusammenfassung As DevExpress.XtraEditors.PanelControl
    Friend WithEvents FfH_Summary As UserControls.DevEx.FFH_Summary
End Class
End Namespace
