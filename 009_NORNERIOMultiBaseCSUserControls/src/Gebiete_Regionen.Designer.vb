<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Gebiete_Regionen
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.panRegionen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.DataGrid_Regionen = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.HeaderRegionen = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdEdit_Region = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdAdd_Region = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdEdit_Datum = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdDelete_Region = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClear_Region = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.panRegionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panRegionen.SuspendLayout()
        CType(Me.DataGrid_Regionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panRegionen
        '
        Me.panRegionen.Controls.Add(Me.DataGrid_Regionen)
        Me.panRegionen.Controls.Add(Me.HeaderRegionen)
        Me.panRegionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRegionen.Location = New System.Drawing.Point(0, 0)
        Me.panRegionen.Name = "panRegionen"
        Me.panRegionen.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panRegionen.Size = New System.Drawing.Size(772, 520)
        Me.panRegionen.TabIndex = 36
        '
        'DataGrid_Regionen
        '
        Me.DataGrid_Regionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Regionen.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Sheet
        Me.DataGrid_Regionen.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.DataGrid_Regionen.Location = New System.Drawing.Point(0, 31)
        Me.DataGrid_Regionen.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.DataGrid_Regionen.Name = "DataGrid_Regionen"
        Me.DataGrid_Regionen.RowHeadersVisible = False
        Me.DataGrid_Regionen.Size = New System.Drawing.Size(772, 489)
        Me.DataGrid_Regionen.TabIndex = 22
        '
        'HeaderRegionen
        '
        Me.HeaderRegionen.AllowButtonSpecToolTips = True
        Me.HeaderRegionen.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAdd_Region, Me.cmdEdit_Region, Me.cmdEdit_Datum, Me.cmdDelete_Region, Me.cmdClear_Region})
        Me.HeaderRegionen.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderRegionen.Location = New System.Drawing.Point(0, 0)
        Me.HeaderRegionen.Name = "HeaderRegionen"
        Me.HeaderRegionen.Size = New System.Drawing.Size(772, 31)
        Me.HeaderRegionen.TabIndex = 23
        Me.HeaderRegionen.Values.Description = ""
        Me.HeaderRegionen.Values.Heading = "Räumliche Einheiten"
        Me.HeaderRegionen.Values.Image = Nothing
        '
        'cmdEdit_Region
        '
        Me.cmdEdit_Region.ToolTipTitle = "Region bearbeiten"
        Me.cmdEdit_Region.UniqueName = "206D2B783ED3419D8F84DF10914128A5"
        '
        'cmdAdd_Region
        '
        Me.cmdAdd_Region.ToolTipTitle = "Räumliche Einheiten hinzufügen"
        Me.cmdAdd_Region.UniqueName = "3037FB8AB345405209A698C042D5E79A"
        '
        'cmdEdit_Datum
        '
        Me.cmdEdit_Datum.ToolTipTitle = "Gültigkeitszeitraum bearbeiten"
        Me.cmdEdit_Datum.UniqueName = "d8b06c896eec4fc985497bf1b3417a60"
        '
        'cmdDelete_Region
        '
        Me.cmdDelete_Region.ToolTipTitle = "ausgewählte Räumliche Einheiten entfernen"
        Me.cmdDelete_Region.UniqueName = "98E6704B99F24E4633AD588074D53B14"
        '
        'cmdClear_Region
        '
        Me.cmdClear_Region.ToolTipTitle = "Alle räumlichen Einheiten entfernen"
        Me.cmdClear_Region.UniqueName = "68C34838F9BD4A288696E3D4AE91405A"
        '
        'Gebiete_Regionen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panRegionen)
        Me.Name = "Gebiete_Regionen"
        Me.Size = New System.Drawing.Size(772, 520)
        CType(Me.panRegionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panRegionen.ResumeLayout(False)
        Me.panRegionen.PerformLayout()
        CType(Me.DataGrid_Regionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panRegionen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents DataGrid_Regionen As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents HeaderRegionen As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdEdit_Region As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdAdd_Region As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdDelete_Region As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdClear_Region As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdEdit_Datum As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
