<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Combo_BundeslandStyle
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
        Me.cboBundesland = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.SuspendLayout()
        '
        'cboBundesland
        '
        Me.cboBundesland.AllowedChars = ""
        Me.cboBundesland.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBundesland.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBundesland.ButtonToolTip = ""
        Me.cboBundesland.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.UseFirst
        Me.cboBundesland.Datasource = Nothing
        Me.cboBundesland.DisplayMember = ""
        Me.cboBundesland.DisplayText = ""
        Me.cboBundesland.EingabeToolTip = ""
        Me.cboBundesland.IsButtonVisible = False
        Me.cboBundesland.IsCheckForDistinctValues = True
        Me.cboBundesland.IsCheckForListItems = False
        Me.cboBundesland.IsLabelBold = False
        Me.cboBundesland.IsLabelVisible = True
        Me.cboBundesland.IsMultiLine = False
        Me.cboBundesland.IsReadOnly = False
        Me.cboBundesland.IsSorted = True
        Me.cboBundesland.Label = "Bundesland"
        Me.cboBundesland.LabelWidth = 100
        Me.cboBundesland.Location = New System.Drawing.Point(0, 0)
        Me.cboBundesland.Margin = New System.Windows.Forms.Padding(1)
        Me.cboBundesland.MaxLength = 0
        Me.cboBundesland.MinimumSize = New System.Drawing.Size(0, 23)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.OLEDBConnection = Nothing
        Me.cboBundesland.SelectSQL = ""
        Me.cboBundesland.Size = New System.Drawing.Size(300, 23)
        Me.cboBundesland.TabIndex = 0
        Me.cboBundesland.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBundesland.TextBackColor = System.Drawing.Color.White
        Me.cboBundesland.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDown
        Me.cboBundesland.UseSystemPasswortChar = False
        Me.cboBundesland.Value = ""
        Me.cboBundesland.ValueMember = ""
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2010Silver
        '
        'Combo_BundeslandStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cboBundesland)
        Me.Name = "Combo_BundeslandStyle"
        Me.Size = New System.Drawing.Size(300, 21)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboBundesland As NORNERIO.Standard.Controls.EingabeStyle
    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager

End Class
