<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Gebiete_ShapeData
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.Panel_ShapeData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.DataGrid_ShapeData = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.HeaderMain = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.Panel_ShapeData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_ShapeData.SuspendLayout()
        CType(Me.DataGrid_ShapeData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel_ShapeData
        '
        Me.Panel_ShapeData.Controls.Add(Me.DataGrid_ShapeData)
        Me.Panel_ShapeData.Controls.Add(Me.HeaderMain)
        Me.Panel_ShapeData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_ShapeData.Location = New System.Drawing.Point(0, 0)
        Me.Panel_ShapeData.Name = "Panel_ShapeData"
        Me.Panel_ShapeData.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.Panel_ShapeData.Size = New System.Drawing.Size(784, 447)
        Me.Panel_ShapeData.TabIndex = 1
        '
        'DataGrid_ShapeData
        '
        Me.DataGrid_ShapeData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_ShapeData.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Sheet
        Me.DataGrid_ShapeData.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.DataGrid_ShapeData.Location = New System.Drawing.Point(0, 31)
        Me.DataGrid_ShapeData.Margin = New System.Windows.Forms.Padding(10)
        Me.DataGrid_ShapeData.Name = "DataGrid_ShapeData"
        Me.DataGrid_ShapeData.Size = New System.Drawing.Size(784, 416)
        Me.DataGrid_ShapeData.TabIndex = 11
        '
        'HeaderMain
        '
        Me.HeaderMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderMain.Location = New System.Drawing.Point(0, 0)
        Me.HeaderMain.Name = "HeaderMain"
        Me.HeaderMain.Size = New System.Drawing.Size(784, 31)
        Me.HeaderMain.TabIndex = 12
        Me.HeaderMain.Values.Description = ""
        Me.HeaderMain.Values.Heading = "Shape-Daten"
        Me.HeaderMain.Values.Image = Nothing
        '
        'Gebiete_ShapeData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel_ShapeData)
        Me.Name = "Gebiete_ShapeData"
        Me.Size = New System.Drawing.Size(784, 447)
        CType(Me.Panel_ShapeData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_ShapeData.ResumeLayout(False)
        Me.Panel_ShapeData.PerformLayout()
        CType(Me.DataGrid_ShapeData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel_ShapeData As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents DataGrid_ShapeData As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents HeaderMain As ComponentFactory.Krypton.Toolkit.KryptonHeader

End Class
