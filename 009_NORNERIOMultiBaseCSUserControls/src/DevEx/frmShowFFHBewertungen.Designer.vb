Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmShowFFHBewertungen
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
        Me.components = New System.ComponentModel.Container()
        Me.grpAuswahl = New DevExpress.XtraEditors.GroupControl()
        Me.cboSelection = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.SplitterGrid = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Me.grpBewertungen = New DevExpress.XtraEditors.GroupControl()
        Me.DataGrid_Bewertungen = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.InfoBar = New NORNERIO.Standard.Controls.DevEx.InfoBar()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.grpAuswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAuswahl.SuspendLayout()
        CType(Me.cboSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterGrid.SuspendLayout()
        CType(Me.grpBewertungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBewertungen.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpAuswahl
        '
        Me.grpAuswahl.AccessibleDescription = "Auswahl, deren Bewertungen angezeigt werden."
        Me.grpAuswahl.AccessibleName = "Auswahl"
        Me.grpAuswahl.Controls.Add(Me.cboSelection)
        Me.grpAuswahl.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpAuswahl.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpAuswahl.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.grpAuswahl.Location = New System.Drawing.Point(0, 0)
        Me.grpAuswahl.Name = "grpAuswahl"
        Me.grpAuswahl.Padding = New System.Windows.Forms.Padding(6)
        Me.grpAuswahl.Size = New System.Drawing.Size(784, 62)
        Me.grpAuswahl.TabIndex = 0
        Me.grpAuswahl.Text = "Art wissenschaftlich / Art deutsch"
        '
        'cboSelection
        '
        Me.cboSelection.AccessibleDescription = "Untersuchungsgebiet, dessen Bewertungen angezeigt werden."
        Me.cboSelection.AccessibleName = "Untersuchungsgebiet"
        Me.cboSelection.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboSelection.IsButtonVisible = False
        Me.cboSelection.Location = New System.Drawing.Point(8, 29)
        Me.cboSelection.Name = "cboSelection"
        Me.cboSelection.Size = New System.Drawing.Size(768, 22)
        Me.cboSelection.TabIndex = 0
        Me.cboSelection.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboSelection.Value = ""
        '
        'SplitterGrid
        '
        Me.SplitterGrid.AccessibleDescription = "Trennt die Merkmale von der Erläuterung."
        Me.SplitterGrid.AccessibleName = "Merkmale und Erläuterung"
        Me.SplitterGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterGrid.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
        Me.SplitterGrid.Horizontal = False
        Me.SplitterGrid.Location = New System.Drawing.Point(0, 62)
        Me.SplitterGrid.Name = "SplitterGrid"
        '
        'SplitterGrid.Panel1
        '
        Me.SplitterGrid.Panel1.Controls.Add(Me.grpBewertungen)
        Me.SplitterGrid.Panel1.Text = "Merkmale"
        '
        'SplitterGrid.Panel2
        '
        Me.SplitterGrid.Panel2.Controls.Add(Me.InfoBar)
        Me.SplitterGrid.Panel2.Text = "Erläuterung"
        Me.SplitterGrid.Size = New System.Drawing.Size(784, 457)
        Me.SplitterGrid.SplitterPosition = 120
        Me.SplitterGrid.TabIndex = 1
        '
        'grpBewertungen
        '
        Me.grpBewertungen.AccessibleDescription = "Merkmale und ihre Bewertungen."
        Me.grpBewertungen.AccessibleName = "Bewertungen"
        Me.grpBewertungen.Controls.Add(Me.DataGrid_Bewertungen)
        Me.grpBewertungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBewertungen.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpBewertungen.Location = New System.Drawing.Point(0, 0)
        Me.grpBewertungen.Name = "grpBewertungen"
        Me.grpBewertungen.Size = New System.Drawing.Size(784, 337)
        Me.grpBewertungen.TabIndex = 0
        Me.grpBewertungen.Text = "Art wissenschaftlich / Art deutsch"
        '
        'DataGrid_Bewertungen
        '
        Me.DataGrid_Bewertungen.AccessibleDescription = "Merkmale und ihre Bewertungen. Mit den Pfeiltasten ist jede Spalte erreichbar."
        Me.DataGrid_Bewertungen.AccessibleName = "Bewertungen"
        Me.DataGrid_Bewertungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Bewertungen.Location = New System.Drawing.Point(2, 23)
        Me.DataGrid_Bewertungen.Name = "DataGrid_Bewertungen"
        Me.DataGrid_Bewertungen.Size = New System.Drawing.Size(780, 312)
        Me.DataGrid_Bewertungen.TabIndex = 0
        '
        'InfoBar
        '
        Me.InfoBar.AccessibleDescription = "Erläuterung zum Merkmal, in dem der Eingabefokus steht."
        Me.InfoBar.AccessibleName = "Merkmalsinformation"
        Me.InfoBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoBar.Location = New System.Drawing.Point(0, 0)
        Me.InfoBar.MinimumSize = New System.Drawing.Size(0, 110)
        Me.InfoBar.Name = "InfoBar"
        Me.InfoBar.Size = New System.Drawing.Size(784, 120)
        Me.InfoBar.TabIndex = 0
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen des Dialogs."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.CancelButtonText = "&Schließen"
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.Location = New System.Drawing.Point(0, 519)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.Size = New System.Drawing.Size(784, 42)
        Me.FormFooter.TabIndex = 2
        '
        'frmShowFFHBewertungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.SplitterGrid)
        Me.Controls.Add(Me.grpAuswahl)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.Name = "frmShowFFHBewertungen"
        Me.Text = "Bewertungen der Art"
        CType(Me.grpBewertungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBewertungen.ResumeLayout(False)
        CType(Me.SplitterGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterGrid.ResumeLayout(False)
        CType(Me.cboSelection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAuswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAuswahl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpAuswahl As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cboSelection As Standard.Controls.DevEx.Eingabe
    Friend WithEvents SplitterGrid As Standard.Controls.DevEx.SplitterEx
    Friend WithEvents grpBewertungen As DevExpress.XtraEditors.GroupControl
    Friend WithEvents DataGrid_Bewertungen As Standard.Controls.DevEx.GridEx
    Friend WithEvents InfoBar As Standard.Controls.DevEx.InfoBar
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
End Class
End Namespace
