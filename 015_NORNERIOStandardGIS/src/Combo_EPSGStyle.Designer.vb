<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Combo_EPSGStyle
    Inherits System.Windows.Forms.UserControl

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
        Me.cboEPSG = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.SuspendLayout()
        '
        'cboEPSG
        '
        Me.cboEPSG.AllowedChars = ""
        Me.cboEPSG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEPSG.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboEPSG.ButtonToolTip = ""
        Me.cboEPSG.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.UseFirst
        Me.cboEPSG.Datasource = Nothing
        Me.cboEPSG.DisplayMember = ""
        Me.cboEPSG.DisplayText = ""
        Me.cboEPSG.EingabeToolTip = ""
        Me.cboEPSG.IsButtonVisible = False
        Me.cboEPSG.IsCheckForDistinctValues = True
        Me.cboEPSG.IsCheckForListItems = False
        Me.cboEPSG.IsLabelBold = False
        Me.cboEPSG.IsLabelVisible = True
        Me.cboEPSG.IsMultiLine = False
        Me.cboEPSG.IsReadOnly = False
        Me.cboEPSG.IsSorted = True
        Me.cboEPSG.Label = "Referenzsystem"
        Me.cboEPSG.LabelWidth = 120
        Me.cboEPSG.Location = New System.Drawing.Point(0, 0)
        Me.cboEPSG.Margin = New System.Windows.Forms.Padding(0)
        Me.cboEPSG.MaxLength = 0
        Me.cboEPSG.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboEPSG.Name = "cboEPSG"
        Me.cboEPSG.OLEDBConnection = Nothing
        Me.cboEPSG.SelectSQL = ""
        Me.cboEPSG.Size = New System.Drawing.Size(173, 21)
        Me.cboEPSG.TabIndex = 1
        Me.cboEPSG.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboEPSG.TextBackColor = System.Drawing.Color.White
        Me.cboEPSG.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDown
        Me.cboEPSG.UseSystemPasswortChar = False
        Me.cboEPSG.Value = ""
        Me.cboEPSG.ValueMember = ""
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2010Silver
        '
        'Combo_EPSGStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cboEPSG)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "Combo_EPSGStyle"
        Me.Size = New System.Drawing.Size(173, 22)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboEPSG As NORNERIO.Standard.Controls.EingabeStyle
    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager

End Class
