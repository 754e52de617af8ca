Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OverViewMap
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
        Me.ToolTipController = New DevExpress.Utils.ToolTipController(Me.components)
        Me.SplitterMain = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Me.Daten_Info = New NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_Info()
        Me.Map = New NORNERIO.Standard.GIS.Bildkarte()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitterMain
        '
        Me.SplitterMain.AccessibleDescription = "Aufteilung zwischen Fundpunktinformationen und Karte"
        Me.SplitterMain.AccessibleName = "Aufteilung Übersichtskarte"
        Me.SplitterMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel1
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.Daten_Info)
        Me.SplitterMain.Panel1.Text = "Panel1"
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.Map)
        Me.SplitterMain.Panel2.Text = "Panel2"
        Me.SplitterMain.Size = New System.Drawing.Size(953, 518)
        Me.SplitterMain.SplitterPosition = 300
        Me.SplitterMain.TabIndex = 0
        '
        'Daten_Info
        '
        Me.Daten_Info.AccessibleDescription = "Angaben zu den Fundpunkten unter dem Mauszeiger"
        Me.Daten_Info.AccessibleName = "Fundpunktinformationen"
        Me.Daten_Info.Application = Nothing
        Me.Daten_Info.Cursor = System.Windows.Forms.Cursors.Default
        Me.Daten_Info.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Daten_Info.Location = New System.Drawing.Point(0, 0)
        Me.Daten_Info.Name = "Daten_Info"
        Me.Daten_Info.Size = New System.Drawing.Size(300, 518)
        Me.Daten_Info.TabIndex = 0
        '
        'Map
        '
        Me.Map.AccessibleDescription = "Übersichtskarte mit dem Fundort"
        Me.Map.AccessibleName = "Karte"
        Me.Map.AllowDrop = True
        Me.Map.BackColor = System.Drawing.Color.White
        Me.Map.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Map.Enabled = False
        Me.Map.Location = New System.Drawing.Point(0, 0)
        Me.Map.Name = "Map"
        Me.Map.Size = New System.Drawing.Size(648, 518)
        Me.Map.TabIndex = 1
        Me.Map.Visible = False
        '
        'OverViewMap
        '
        Me.AutoLayoutZeilen = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.SplitterMain)
        Me.Name = "OverViewMap"
        Me.Size = New System.Drawing.Size(953, 518)
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Map As Standard.GIS.Bildkarte
    Friend WithEvents ToolTipController As DevExpress.Utils.ToolTipController
    Friend WithEvents SplitterMain As Standard.Controls.DevEx.SplitterEx
    Friend WithEvents Daten_Info As NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_Info
End Class
End Namespace
