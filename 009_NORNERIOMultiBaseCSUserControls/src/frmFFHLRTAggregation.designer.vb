<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFFHLRTAggregation
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.DataGrid_Gesamtbewertung = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.HeaderGesamtbewertung = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.DataGrid_Gesamtbewertung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.DataGrid_Gesamtbewertung)
        Me.KryptonPanel.Controls.Add(Me.HeaderGesamtbewertung)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.Size = New System.Drawing.Size(526, 166)
        Me.KryptonPanel.TabIndex = 0
        '
        'DataGrid_Gesamtbewertung
        '
        Me.DataGrid_Gesamtbewertung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Gesamtbewertung.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Sheet
        Me.DataGrid_Gesamtbewertung.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.DataGrid_Gesamtbewertung.Location = New System.Drawing.Point(0, 27)
        Me.DataGrid_Gesamtbewertung.Name = "DataGrid_Gesamtbewertung"
        Me.DataGrid_Gesamtbewertung.Size = New System.Drawing.Size(526, 139)
        Me.DataGrid_Gesamtbewertung.TabIndex = 10
        '
        'HeaderGesamtbewertung
        '
        Me.HeaderGesamtbewertung.AllowButtonSpecToolTips = True
        Me.HeaderGesamtbewertung.AutoSize = False
        Me.HeaderGesamtbewertung.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderGesamtbewertung.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderGesamtbewertung.Location = New System.Drawing.Point(0, 0)
        Me.HeaderGesamtbewertung.Name = "HeaderGesamtbewertung"
        Me.HeaderGesamtbewertung.Size = New System.Drawing.Size(526, 27)
        Me.HeaderGesamtbewertung.TabIndex = 9
        Me.HeaderGesamtbewertung.Values.Description = ""
        Me.HeaderGesamtbewertung.Values.Heading = "Aggregierte Gesamtbewertungen"
        Me.HeaderGesamtbewertung.Values.Image = Nothing
        '
        'frmFFHLRTAggregation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(526, 166)
        Me.Controls.Add(Me.KryptonPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFFHLRTAggregation"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        CType(Me.DataGrid_Gesamtbewertung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents DataGrid_Gesamtbewertung As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents HeaderGesamtbewertung As ComponentFactory.Krypton.Toolkit.KryptonHeader
End Class
