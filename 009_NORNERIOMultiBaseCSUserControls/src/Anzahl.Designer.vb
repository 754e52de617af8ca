<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Anzahl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        TableLayoutPanel = New TableLayoutPanel()
        lblBis = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        txtAnzahlMax = New Standard.Controls.Eingabe()
        txtAnzahlMin = New Standard.Controls.Eingabe()
        TableLayoutPanel.SuspendLayout()
        SuspendLayout()
        ' 
        ' TableLayoutPanel
        ' 
        TableLayoutPanel.BackColor = SystemColors.ControlLightLight
        TableLayoutPanel.ColumnCount = 3
        TableLayoutPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        TableLayoutPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 30F))
        TableLayoutPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        TableLayoutPanel.Controls.Add(lblBis, 1, 0)
        TableLayoutPanel.Controls.Add(txtAnzahlMax, 2, 0)
        TableLayoutPanel.Controls.Add(txtAnzahlMin, 0, 0)
        TableLayoutPanel.Dock = DockStyle.Fill
        TableLayoutPanel.Location = New Point(0, 0)
        TableLayoutPanel.Name = "TableLayoutPanel"
        TableLayoutPanel.RowCount = 1
        TableLayoutPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
        TableLayoutPanel.Size = New Size(235, 23)
        TableLayoutPanel.TabIndex = 0
        ' 
        ' lblBis
        ' 
        lblBis.Location = New Point(103, 0)
        lblBis.Margin = New Padding(1, 0, 0, 0)
        lblBis.Name = "lblBis"
        lblBis.Size = New Size(26, 20)
        lblBis.TabIndex = 16
        lblBis.Values.Text = "bis"
        ' 
        ' txtAnzahlMax
        ' 
        txtAnzahlMax.AllowedChars = "0123456789"
        txtAnzahlMax.AutoCompleteMode = AutoCompleteMode.None
        txtAnzahlMax.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtAnzahlMax.BackGroundColor = Color.Empty
        txtAnzahlMax.ButtonImage = Standard.Controls.Eingabe.eButtonImage.Standard
        txtAnzahlMax.ButtonImageUser = Nothing
        txtAnzahlMax.ButtonTabStop = False
        txtAnzahlMax.ButtonToolTip = ""
        txtAnzahlMax.CharacterCasing = CharacterCasing.Normal
        txtAnzahlMax.CheckListItemsMode = Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        txtAnzahlMax.ContextMenuInt = Nothing
        txtAnzahlMax.DisplayMember = ""
        txtAnzahlMax.DisplayText = ""
        txtAnzahlMax.Dock = DockStyle.Fill
        txtAnzahlMax.DropDownWidth = 80
        txtAnzahlMax.EingabeToolTip = ""
        txtAnzahlMax.Einheit = "Label1"
        txtAnzahlMax.EinheitWidth = 30
        txtAnzahlMax.ForeColor = Color.Coral
        txtAnzahlMax.IsButtonEnabled = True
        txtAnzahlMax.IsButtonVisible = False
        txtAnzahlMax.IsCheckForDistinctValues = True
        txtAnzahlMax.IsCheckForListItems = False
        txtAnzahlMax.IsDisableEvents = False
        txtAnzahlMax.IsEinheitVisible = False
        txtAnzahlMax.IsLabelBold = False
        txtAnzahlMax.IsLabelVisible = False
        txtAnzahlMax.IsMultiLine = False
        txtAnzahlMax.IsReadOnly = False
        txtAnzahlMax.IsShowActiveBackColor = False
        txtAnzahlMax.IsShowReadOnlyBackColor = True
        txtAnzahlMax.IsSorted = True
        txtAnzahlMax.IsUseAdjustWidthComboBox = True
        txtAnzahlMax.Label = "Label1"
        txtAnzahlMax.LabelWidth = 120
        txtAnzahlMax.Location = New Point(132, 0)
        txtAnzahlMax.Margin = New Padding(0)
        txtAnzahlMax.MaxLength = 32767
        txtAnzahlMax.MinimumSize = New Size(0, 21)
        txtAnzahlMax.Name = "txtAnzahlMax"
        txtAnzahlMax.OLEDBConnection = Nothing
        txtAnzahlMax.Scrollbars = ScrollBars.None
        txtAnzahlMax.SelectOnFocus = True
        txtAnzahlMax.SelectSQL = ""
        txtAnzahlMax.Size = New Size(103, 21)
        txtAnzahlMax.TabIndex = 2
        txtAnzahlMax.TagExt = Nothing
        txtAnzahlMax.TextActiveBackColor = Color.White
        txtAnzahlMax.TextAlign = HorizontalAlignment.Left
        txtAnzahlMax.TextBackColor = Color.White
        txtAnzahlMax.TextColor = Color.Black
        txtAnzahlMax.TextReadOnlyBackColor = Color.FromArgb(CByte(248), CByte(248), CByte(248))
        txtAnzahlMax.TextReadOnlyColor = Color.Black
        txtAnzahlMax.Type = Standard.Controls.Eingabe.eType.Textbox
        txtAnzahlMax.Value = ""
        txtAnzahlMax.ValueMember = ""
        ' 
        ' txtAnzahlMin
        ' 
        txtAnzahlMin.AllowedChars = "0123456789"
        txtAnzahlMin.AutoCompleteMode = AutoCompleteMode.None
        txtAnzahlMin.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtAnzahlMin.BackGroundColor = Color.Empty
        txtAnzahlMin.ButtonImage = Standard.Controls.Eingabe.eButtonImage.Standard
        txtAnzahlMin.ButtonImageUser = Nothing
        txtAnzahlMin.ButtonTabStop = False
        txtAnzahlMin.ButtonToolTip = ""
        txtAnzahlMin.CharacterCasing = CharacterCasing.Normal
        txtAnzahlMin.CheckListItemsMode = Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        txtAnzahlMin.ContextMenuInt = Nothing
        txtAnzahlMin.DisplayMember = ""
        txtAnzahlMin.DisplayText = ""
        txtAnzahlMin.Dock = DockStyle.Fill
        txtAnzahlMin.DropDownWidth = 80
        txtAnzahlMin.EingabeToolTip = ""
        txtAnzahlMin.Einheit = "Label1"
        txtAnzahlMin.EinheitWidth = 30
        txtAnzahlMin.ForeColor = Color.Coral
        txtAnzahlMin.IsButtonEnabled = True
        txtAnzahlMin.IsButtonVisible = False
        txtAnzahlMin.IsCheckForDistinctValues = True
        txtAnzahlMin.IsCheckForListItems = False
        txtAnzahlMin.IsDisableEvents = False
        txtAnzahlMin.IsEinheitVisible = False
        txtAnzahlMin.IsLabelBold = False
        txtAnzahlMin.IsLabelVisible = False
        txtAnzahlMin.IsMultiLine = False
        txtAnzahlMin.IsReadOnly = False
        txtAnzahlMin.IsShowActiveBackColor = False
        txtAnzahlMin.IsShowReadOnlyBackColor = True
        txtAnzahlMin.IsSorted = True
        txtAnzahlMin.IsUseAdjustWidthComboBox = True
        txtAnzahlMin.Label = "Label1"
        txtAnzahlMin.LabelWidth = 120
        txtAnzahlMin.Location = New Point(0, 0)
        txtAnzahlMin.Margin = New Padding(0)
        txtAnzahlMin.MaxLength = 32767
        txtAnzahlMin.MinimumSize = New Size(0, 21)
        txtAnzahlMin.Name = "txtAnzahlMin"
        txtAnzahlMin.OLEDBConnection = Nothing
        txtAnzahlMin.Scrollbars = ScrollBars.None
        txtAnzahlMin.SelectOnFocus = True
        txtAnzahlMin.SelectSQL = ""
        txtAnzahlMin.Size = New Size(102, 21)
        txtAnzahlMin.TabIndex = 1
        txtAnzahlMin.TagExt = Nothing
        txtAnzahlMin.TextActiveBackColor = Color.White
        txtAnzahlMin.TextAlign = HorizontalAlignment.Left
        txtAnzahlMin.TextBackColor = Color.White
        txtAnzahlMin.TextColor = Color.Black
        txtAnzahlMin.TextReadOnlyBackColor = Color.FromArgb(CByte(248), CByte(248), CByte(248))
        txtAnzahlMin.TextReadOnlyColor = Color.Black
        txtAnzahlMin.Type = Standard.Controls.Eingabe.eType.Textbox
        txtAnzahlMin.Value = ""
        txtAnzahlMin.ValueMember = ""
        ' 
        ' Anzahl
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(TableLayoutPanel)
        Name = "Anzahl"
        Size = New Size(235, 23)
        TableLayoutPanel.ResumeLayout(False)
        TableLayoutPanel.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents TableLayoutPanel As TableLayoutPanel
    Public WithEvents txtAnzahlMax As NORNERIO.Standard.Controls.Eingabe
    Public WithEvents txtAnzahlMin As NORNERIO.Standard.Controls.Eingabe

    Private WithEvents lblBis As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
