<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Zusatzmodule_Daten_Fische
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
        Me.components = New System.ComponentModel.Container()
        Me.tlpAllgemein = New System.Windows.Forms.TableLayoutPanel()
        Me.txtBewirtschaftungsart = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtErfassungskategorie = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtDurchfuehrender = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.lblBewirtschaftungsart = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblErfassungskategorie = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblDurchfuehrender = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtAnlass = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtDatum = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtNummer = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtHierarchie = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.lblAnlass = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtGewaesser = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.lblNummer = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblProbestrecke = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblGewaesser = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtProbestrecke = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.lblHierarchie = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblDatum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.tlpAllgemein.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpAllgemein
        '
        Me.tlpAllgemein.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpAllgemein.ColumnCount = 2
        Me.tlpAllgemein.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.tlpAllgemein.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpAllgemein.Controls.Add(Me.txtBewirtschaftungsart, 1, 8)
        Me.tlpAllgemein.Controls.Add(Me.txtErfassungskategorie, 1, 7)
        Me.tlpAllgemein.Controls.Add(Me.txtDurchfuehrender, 1, 6)
        Me.tlpAllgemein.Controls.Add(Me.lblBewirtschaftungsart, 0, 8)
        Me.tlpAllgemein.Controls.Add(Me.lblErfassungskategorie, 0, 7)
        Me.tlpAllgemein.Controls.Add(Me.lblDurchfuehrender, 0, 6)
        Me.tlpAllgemein.Controls.Add(Me.txtAnlass, 1, 5)
        Me.tlpAllgemein.Controls.Add(Me.txtDatum, 1, 4)
        Me.tlpAllgemein.Controls.Add(Me.txtNummer, 1, 0)
        Me.tlpAllgemein.Controls.Add(Me.txtHierarchie, 1, 1)
        Me.tlpAllgemein.Controls.Add(Me.lblAnlass, 0, 5)
        Me.tlpAllgemein.Controls.Add(Me.txtGewaesser, 1, 2)
        Me.tlpAllgemein.Controls.Add(Me.lblNummer, 0, 0)
        Me.tlpAllgemein.Controls.Add(Me.lblProbestrecke, 0, 3)
        Me.tlpAllgemein.Controls.Add(Me.lblGewaesser, 0, 2)
        Me.tlpAllgemein.Controls.Add(Me.txtProbestrecke, 1, 3)
        Me.tlpAllgemein.Controls.Add(Me.lblHierarchie, 0, 1)
        Me.tlpAllgemein.Controls.Add(Me.lblDatum, 0, 4)
        Me.tlpAllgemein.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpAllgemein.Location = New System.Drawing.Point(0, 0)
        Me.tlpAllgemein.Name = "tlpAllgemein"
        Me.tlpAllgemein.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpAllgemein.RowCount = 9
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.Size = New System.Drawing.Size(666, 231)
        Me.tlpAllgemein.TabIndex = 3
        '
        'txtBewirtschaftungsart
        '
        Me.txtBewirtschaftungsart.AllowedChars = ""
        Me.txtBewirtschaftungsart.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBewirtschaftungsart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBewirtschaftungsart.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBewirtschaftungsart.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.[Nothing]
        Me.txtBewirtschaftungsart.ButtonTabStop = False
        Me.txtBewirtschaftungsart.ButtonToolTip = ""
        Me.txtBewirtschaftungsart.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.ShowChecked
        Me.txtBewirtschaftungsart.Datasource = Nothing
        Me.txtBewirtschaftungsart.DisplayMember = ""
        Me.txtBewirtschaftungsart.DisplayText = ""
        Me.txtBewirtschaftungsart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBewirtschaftungsart.EingabeToolTip = ""
        Me.txtBewirtschaftungsart.IsButtonEnabled = True
        Me.txtBewirtschaftungsart.IsButtonVisible = False
        Me.txtBewirtschaftungsart.IsCheckForDistinctValues = True
        Me.txtBewirtschaftungsart.IsCheckForListItems = False
        Me.txtBewirtschaftungsart.IsLabelBold = False
        Me.txtBewirtschaftungsart.IsLabelVisible = False
        Me.txtBewirtschaftungsart.IsMultiLine = False
        Me.txtBewirtschaftungsart.IsReadOnly = True
        Me.txtBewirtschaftungsart.IsShowActiveBackColor = False
        Me.txtBewirtschaftungsart.IsSorted = True
        Me.txtBewirtschaftungsart.Label = ""
        Me.txtBewirtschaftungsart.LabelWidth = 80
        Me.txtBewirtschaftungsart.Location = New System.Drawing.Point(167, 199)
        Me.txtBewirtschaftungsart.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBewirtschaftungsart.MaxLength = 32767
        Me.txtBewirtschaftungsart.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBewirtschaftungsart.Name = "txtBewirtschaftungsart"
        Me.txtBewirtschaftungsart.OLEDBConnection = Nothing
        Me.txtBewirtschaftungsart.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBewirtschaftungsart.SelectOnFocus = True
        Me.txtBewirtschaftungsart.SelectSQL = ""
        Me.txtBewirtschaftungsart.Size = New System.Drawing.Size(492, 21)
        Me.txtBewirtschaftungsart.TabIndex = 32
        Me.txtBewirtschaftungsart.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBewirtschaftungsart.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBewirtschaftungsart.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtBewirtschaftungsart.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Table
        Me.txtBewirtschaftungsart.UseSystemPasswortChar = False
        Me.txtBewirtschaftungsart.Value = ""
        Me.txtBewirtschaftungsart.ValueMember = ""
        '
        'txtErfassungskategorie
        '
        Me.txtErfassungskategorie.AllowedChars = ""
        Me.txtErfassungskategorie.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtErfassungskategorie.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtErfassungskategorie.BackGroundColor = System.Drawing.Color.Empty
        Me.txtErfassungskategorie.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.[Nothing]
        Me.txtErfassungskategorie.ButtonTabStop = False
        Me.txtErfassungskategorie.ButtonToolTip = ""
        Me.txtErfassungskategorie.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.ShowChecked
        Me.txtErfassungskategorie.Datasource = Nothing
        Me.txtErfassungskategorie.DisplayMember = ""
        Me.txtErfassungskategorie.DisplayText = ""
        Me.txtErfassungskategorie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtErfassungskategorie.EingabeToolTip = ""
        Me.txtErfassungskategorie.IsButtonEnabled = True
        Me.txtErfassungskategorie.IsButtonVisible = False
        Me.txtErfassungskategorie.IsCheckForDistinctValues = True
        Me.txtErfassungskategorie.IsCheckForListItems = False
        Me.txtErfassungskategorie.IsLabelBold = False
        Me.txtErfassungskategorie.IsLabelVisible = False
        Me.txtErfassungskategorie.IsMultiLine = False
        Me.txtErfassungskategorie.IsReadOnly = True
        Me.txtErfassungskategorie.IsShowActiveBackColor = False
        Me.txtErfassungskategorie.IsSorted = True
        Me.txtErfassungskategorie.Label = ""
        Me.txtErfassungskategorie.LabelWidth = 80
        Me.txtErfassungskategorie.Location = New System.Drawing.Point(167, 175)
        Me.txtErfassungskategorie.Margin = New System.Windows.Forms.Padding(0)
        Me.txtErfassungskategorie.MaxLength = 32767
        Me.txtErfassungskategorie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtErfassungskategorie.Name = "txtErfassungskategorie"
        Me.txtErfassungskategorie.OLEDBConnection = Nothing
        Me.txtErfassungskategorie.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtErfassungskategorie.SelectOnFocus = True
        Me.txtErfassungskategorie.SelectSQL = ""
        Me.txtErfassungskategorie.Size = New System.Drawing.Size(492, 21)
        Me.txtErfassungskategorie.TabIndex = 31
        Me.txtErfassungskategorie.TextActiveBackColor = System.Drawing.Color.White
        Me.txtErfassungskategorie.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtErfassungskategorie.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtErfassungskategorie.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Table
        Me.txtErfassungskategorie.UseSystemPasswortChar = False
        Me.txtErfassungskategorie.Value = ""
        Me.txtErfassungskategorie.ValueMember = ""
        '
        'txtDurchfuehrender
        '
        Me.txtDurchfuehrender.AllowedChars = ""
        Me.txtDurchfuehrender.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDurchfuehrender.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDurchfuehrender.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDurchfuehrender.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.[Nothing]
        Me.txtDurchfuehrender.ButtonTabStop = False
        Me.txtDurchfuehrender.ButtonToolTip = ""
        Me.txtDurchfuehrender.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.ShowChecked
        Me.txtDurchfuehrender.Datasource = Nothing
        Me.txtDurchfuehrender.DisplayMember = ""
        Me.txtDurchfuehrender.DisplayText = ""
        Me.txtDurchfuehrender.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDurchfuehrender.EingabeToolTip = ""
        Me.txtDurchfuehrender.IsButtonEnabled = True
        Me.txtDurchfuehrender.IsButtonVisible = False
        Me.txtDurchfuehrender.IsCheckForDistinctValues = True
        Me.txtDurchfuehrender.IsCheckForListItems = False
        Me.txtDurchfuehrender.IsLabelBold = False
        Me.txtDurchfuehrender.IsLabelVisible = False
        Me.txtDurchfuehrender.IsMultiLine = False
        Me.txtDurchfuehrender.IsReadOnly = True
        Me.txtDurchfuehrender.IsShowActiveBackColor = False
        Me.txtDurchfuehrender.IsSorted = True
        Me.txtDurchfuehrender.Label = ""
        Me.txtDurchfuehrender.LabelWidth = 80
        Me.txtDurchfuehrender.Location = New System.Drawing.Point(167, 151)
        Me.txtDurchfuehrender.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDurchfuehrender.MaxLength = 32767
        Me.txtDurchfuehrender.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDurchfuehrender.Name = "txtDurchfuehrender"
        Me.txtDurchfuehrender.OLEDBConnection = Nothing
        Me.txtDurchfuehrender.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDurchfuehrender.SelectOnFocus = True
        Me.txtDurchfuehrender.SelectSQL = ""
        Me.txtDurchfuehrender.Size = New System.Drawing.Size(492, 21)
        Me.txtDurchfuehrender.TabIndex = 30
        Me.txtDurchfuehrender.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDurchfuehrender.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDurchfuehrender.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtDurchfuehrender.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Table
        Me.txtDurchfuehrender.UseSystemPasswortChar = False
        Me.txtDurchfuehrender.Value = ""
        Me.txtDurchfuehrender.ValueMember = ""
        '
        'lblBewirtschaftungsart
        '
        Me.lblBewirtschaftungsart.Location = New System.Drawing.Point(10, 199)
        Me.lblBewirtschaftungsart.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBewirtschaftungsart.Name = "lblBewirtschaftungsart"
        Me.lblBewirtschaftungsart.Size = New System.Drawing.Size(118, 20)
        Me.lblBewirtschaftungsart.TabIndex = 29
        Me.lblBewirtschaftungsart.Values.Text = "Bewirtschaftungsart"
        '
        'lblErfassungskategorie
        '
        Me.lblErfassungskategorie.Location = New System.Drawing.Point(10, 175)
        Me.lblErfassungskategorie.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblErfassungskategorie.Name = "lblErfassungskategorie"
        Me.lblErfassungskategorie.Size = New System.Drawing.Size(120, 20)
        Me.lblErfassungskategorie.TabIndex = 28
        Me.lblErfassungskategorie.Values.Text = "Erfassungskategorie"
        '
        'lblDurchfuehrender
        '
        Me.lblDurchfuehrender.Location = New System.Drawing.Point(10, 151)
        Me.lblDurchfuehrender.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDurchfuehrender.Name = "lblDurchfuehrender"
        Me.lblDurchfuehrender.Size = New System.Drawing.Size(97, 20)
        Me.lblDurchfuehrender.TabIndex = 27
        Me.lblDurchfuehrender.Values.Text = "Durchführender"
        '
        'txtAnlass
        '
        Me.txtAnlass.AllowedChars = ""
        Me.txtAnlass.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnlass.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnlass.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnlass.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.[Nothing]
        Me.txtAnlass.ButtonTabStop = False
        Me.txtAnlass.ButtonToolTip = ""
        Me.txtAnlass.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.ShowChecked
        Me.txtAnlass.Datasource = Nothing
        Me.txtAnlass.DisplayMember = ""
        Me.txtAnlass.DisplayText = ""
        Me.txtAnlass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnlass.EingabeToolTip = ""
        Me.txtAnlass.IsButtonEnabled = True
        Me.txtAnlass.IsButtonVisible = False
        Me.txtAnlass.IsCheckForDistinctValues = True
        Me.txtAnlass.IsCheckForListItems = False
        Me.txtAnlass.IsLabelBold = False
        Me.txtAnlass.IsLabelVisible = False
        Me.txtAnlass.IsMultiLine = False
        Me.txtAnlass.IsReadOnly = True
        Me.txtAnlass.IsShowActiveBackColor = False
        Me.txtAnlass.IsSorted = True
        Me.txtAnlass.Label = ""
        Me.txtAnlass.LabelWidth = 80
        Me.txtAnlass.Location = New System.Drawing.Point(167, 127)
        Me.txtAnlass.Margin = New System.Windows.Forms.Padding(0)
        Me.txtAnlass.MaxLength = 32767
        Me.txtAnlass.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnlass.Name = "txtAnlass"
        Me.txtAnlass.OLEDBConnection = Nothing
        Me.txtAnlass.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnlass.SelectOnFocus = True
        Me.txtAnlass.SelectSQL = ""
        Me.txtAnlass.Size = New System.Drawing.Size(492, 21)
        Me.txtAnlass.TabIndex = 5
        Me.txtAnlass.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnlass.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnlass.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtAnlass.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Table
        Me.txtAnlass.UseSystemPasswortChar = False
        Me.txtAnlass.Value = ""
        Me.txtAnlass.ValueMember = ""
        '
        'txtDatum
        '
        Me.txtDatum.AllowedChars = ""
        Me.txtDatum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatum.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatum.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatum.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.[Nothing]
        Me.txtDatum.ButtonTabStop = False
        Me.txtDatum.ButtonToolTip = ""
        Me.txtDatum.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.ShowChecked
        Me.txtDatum.Datasource = Nothing
        Me.txtDatum.DisplayMember = ""
        Me.txtDatum.DisplayText = ""
        Me.txtDatum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDatum.EingabeToolTip = ""
        Me.txtDatum.IsButtonEnabled = True
        Me.txtDatum.IsButtonVisible = False
        Me.txtDatum.IsCheckForDistinctValues = True
        Me.txtDatum.IsCheckForListItems = False
        Me.txtDatum.IsLabelBold = False
        Me.txtDatum.IsLabelVisible = False
        Me.txtDatum.IsMultiLine = False
        Me.txtDatum.IsReadOnly = True
        Me.txtDatum.IsShowActiveBackColor = False
        Me.txtDatum.IsSorted = True
        Me.txtDatum.Label = ""
        Me.txtDatum.LabelWidth = 80
        Me.txtDatum.Location = New System.Drawing.Point(167, 103)
        Me.txtDatum.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDatum.MaxLength = 32767
        Me.txtDatum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.OLEDBConnection = Nothing
        Me.txtDatum.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatum.SelectOnFocus = True
        Me.txtDatum.SelectSQL = ""
        Me.txtDatum.Size = New System.Drawing.Size(492, 21)
        Me.txtDatum.TabIndex = 4
        Me.txtDatum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatum.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtDatum.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Table
        Me.txtDatum.UseSystemPasswortChar = False
        Me.txtDatum.Value = ""
        Me.txtDatum.ValueMember = ""
        '
        'txtNummer
        '
        Me.txtNummer.AllowedChars = ""
        Me.txtNummer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNummer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtNummer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtNummer.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.[Nothing]
        Me.txtNummer.ButtonTabStop = False
        Me.txtNummer.ButtonToolTip = ""
        Me.txtNummer.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.ShowChecked
        Me.txtNummer.Datasource = Nothing
        Me.txtNummer.DisplayMember = ""
        Me.txtNummer.DisplayText = ""
        Me.txtNummer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNummer.EingabeToolTip = ""
        Me.txtNummer.IsButtonEnabled = True
        Me.txtNummer.IsButtonVisible = False
        Me.txtNummer.IsCheckForDistinctValues = True
        Me.txtNummer.IsCheckForListItems = False
        Me.txtNummer.IsLabelBold = False
        Me.txtNummer.IsLabelVisible = False
        Me.txtNummer.IsMultiLine = False
        Me.txtNummer.IsReadOnly = True
        Me.txtNummer.IsShowActiveBackColor = False
        Me.txtNummer.IsSorted = True
        Me.txtNummer.Label = "Label1"
        Me.txtNummer.LabelWidth = 120
        Me.txtNummer.Location = New System.Drawing.Point(167, 7)
        Me.txtNummer.Margin = New System.Windows.Forms.Padding(0)
        Me.txtNummer.MaxLength = 32767
        Me.txtNummer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNummer.Name = "txtNummer"
        Me.txtNummer.OLEDBConnection = Nothing
        Me.txtNummer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtNummer.SelectOnFocus = True
        Me.txtNummer.SelectSQL = ""
        Me.txtNummer.Size = New System.Drawing.Size(492, 21)
        Me.txtNummer.TabIndex = 0
        Me.txtNummer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNummer.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtNummer.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Table
        Me.txtNummer.UseSystemPasswortChar = False
        Me.txtNummer.Value = ""
        Me.txtNummer.ValueMember = ""
        '
        'txtHierarchie
        '
        Me.txtHierarchie.AllowedChars = ""
        Me.txtHierarchie.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHierarchie.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtHierarchie.BackGroundColor = System.Drawing.Color.Empty
        Me.txtHierarchie.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.[Nothing]
        Me.txtHierarchie.ButtonTabStop = False
        Me.txtHierarchie.ButtonToolTip = ""
        Me.txtHierarchie.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.ShowChecked
        Me.txtHierarchie.Datasource = Nothing
        Me.txtHierarchie.DisplayMember = ""
        Me.txtHierarchie.DisplayText = ""
        Me.txtHierarchie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHierarchie.EingabeToolTip = ""
        Me.txtHierarchie.IsButtonEnabled = True
        Me.txtHierarchie.IsButtonVisible = False
        Me.txtHierarchie.IsCheckForDistinctValues = True
        Me.txtHierarchie.IsCheckForListItems = False
        Me.txtHierarchie.IsLabelBold = False
        Me.txtHierarchie.IsLabelVisible = False
        Me.txtHierarchie.IsMultiLine = False
        Me.txtHierarchie.IsReadOnly = True
        Me.txtHierarchie.IsShowActiveBackColor = False
        Me.txtHierarchie.IsSorted = True
        Me.txtHierarchie.Label = "Label1"
        Me.txtHierarchie.LabelWidth = 120
        Me.txtHierarchie.Location = New System.Drawing.Point(167, 31)
        Me.txtHierarchie.Margin = New System.Windows.Forms.Padding(0)
        Me.txtHierarchie.MaxLength = 32767
        Me.txtHierarchie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHierarchie.Name = "txtHierarchie"
        Me.txtHierarchie.OLEDBConnection = Nothing
        Me.txtHierarchie.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtHierarchie.SelectOnFocus = True
        Me.txtHierarchie.SelectSQL = ""
        Me.txtHierarchie.Size = New System.Drawing.Size(492, 21)
        Me.txtHierarchie.TabIndex = 1
        Me.txtHierarchie.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHierarchie.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHierarchie.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtHierarchie.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Table
        Me.txtHierarchie.UseSystemPasswortChar = False
        Me.txtHierarchie.Value = ""
        Me.txtHierarchie.ValueMember = ""
        '
        'lblAnlass
        '
        Me.lblAnlass.Location = New System.Drawing.Point(10, 127)
        Me.lblAnlass.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAnlass.Name = "lblAnlass"
        Me.lblAnlass.Size = New System.Drawing.Size(130, 20)
        Me.lblAnlass.TabIndex = 26
        Me.lblAnlass.Values.Text = "Anlass der Befischung"
        '
        'txtGewaesser
        '
        Me.txtGewaesser.AllowedChars = ""
        Me.txtGewaesser.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGewaesser.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGewaesser.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGewaesser.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.[Nothing]
        Me.txtGewaesser.ButtonTabStop = False
        Me.txtGewaesser.ButtonToolTip = ""
        Me.txtGewaesser.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.ShowChecked
        Me.txtGewaesser.Datasource = Nothing
        Me.txtGewaesser.DisplayMember = ""
        Me.txtGewaesser.DisplayText = ""
        Me.txtGewaesser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGewaesser.EingabeToolTip = ""
        Me.txtGewaesser.IsButtonEnabled = True
        Me.txtGewaesser.IsButtonVisible = False
        Me.txtGewaesser.IsCheckForDistinctValues = True
        Me.txtGewaesser.IsCheckForListItems = False
        Me.txtGewaesser.IsLabelBold = False
        Me.txtGewaesser.IsLabelVisible = False
        Me.txtGewaesser.IsMultiLine = False
        Me.txtGewaesser.IsReadOnly = True
        Me.txtGewaesser.IsShowActiveBackColor = False
        Me.txtGewaesser.IsSorted = True
        Me.txtGewaesser.Label = ""
        Me.txtGewaesser.LabelWidth = 80
        Me.txtGewaesser.Location = New System.Drawing.Point(167, 55)
        Me.txtGewaesser.Margin = New System.Windows.Forms.Padding(0)
        Me.txtGewaesser.MaxLength = 32767
        Me.txtGewaesser.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGewaesser.Name = "txtGewaesser"
        Me.txtGewaesser.OLEDBConnection = Nothing
        Me.txtGewaesser.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGewaesser.SelectOnFocus = True
        Me.txtGewaesser.SelectSQL = ""
        Me.txtGewaesser.Size = New System.Drawing.Size(492, 21)
        Me.txtGewaesser.TabIndex = 2
        Me.txtGewaesser.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGewaesser.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGewaesser.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtGewaesser.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Table
        Me.txtGewaesser.UseSystemPasswortChar = False
        Me.txtGewaesser.Value = ""
        Me.txtGewaesser.ValueMember = ""
        '
        'lblNummer
        '
        Me.lblNummer.Location = New System.Drawing.Point(10, 7)
        Me.lblNummer.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblNummer.Name = "lblNummer"
        Me.lblNummer.Size = New System.Drawing.Size(99, 20)
        Me.lblNummer.TabIndex = 7
        Me.lblNummer.Values.Text = "Probestellen-Nr."
        '
        'lblProbestrecke
        '
        Me.lblProbestrecke.Location = New System.Drawing.Point(10, 79)
        Me.lblProbestrecke.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblProbestrecke.Name = "lblProbestrecke"
        Me.lblProbestrecke.Size = New System.Drawing.Size(81, 20)
        Me.lblProbestrecke.TabIndex = 6
        Me.lblProbestrecke.Values.Text = "Probestrecke"
        '
        'lblGewaesser
        '
        Me.lblGewaesser.Location = New System.Drawing.Point(10, 55)
        Me.lblGewaesser.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblGewaesser.Name = "lblGewaesser"
        Me.lblGewaesser.Size = New System.Drawing.Size(62, 20)
        Me.lblGewaesser.TabIndex = 5
        Me.lblGewaesser.Values.Text = "Gewässer"
        '
        'txtProbestrecke
        '
        Me.txtProbestrecke.AllowedChars = ""
        Me.txtProbestrecke.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtProbestrecke.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtProbestrecke.BackGroundColor = System.Drawing.Color.Empty
        Me.txtProbestrecke.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.[Nothing]
        Me.txtProbestrecke.ButtonTabStop = False
        Me.txtProbestrecke.ButtonToolTip = ""
        Me.txtProbestrecke.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.ShowChecked
        Me.txtProbestrecke.Datasource = Nothing
        Me.txtProbestrecke.DisplayMember = ""
        Me.txtProbestrecke.DisplayText = ""
        Me.txtProbestrecke.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtProbestrecke.EingabeToolTip = ""
        Me.txtProbestrecke.IsButtonEnabled = True
        Me.txtProbestrecke.IsButtonVisible = False
        Me.txtProbestrecke.IsCheckForDistinctValues = True
        Me.txtProbestrecke.IsCheckForListItems = False
        Me.txtProbestrecke.IsLabelBold = False
        Me.txtProbestrecke.IsLabelVisible = False
        Me.txtProbestrecke.IsMultiLine = False
        Me.txtProbestrecke.IsReadOnly = True
        Me.txtProbestrecke.IsShowActiveBackColor = False
        Me.txtProbestrecke.IsSorted = True
        Me.txtProbestrecke.Label = "Herkunft"
        Me.txtProbestrecke.LabelWidth = 80
        Me.txtProbestrecke.Location = New System.Drawing.Point(167, 79)
        Me.txtProbestrecke.Margin = New System.Windows.Forms.Padding(0)
        Me.txtProbestrecke.MaxLength = 32767
        Me.txtProbestrecke.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtProbestrecke.Name = "txtProbestrecke"
        Me.txtProbestrecke.OLEDBConnection = Nothing
        Me.txtProbestrecke.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtProbestrecke.SelectOnFocus = True
        Me.txtProbestrecke.SelectSQL = ""
        Me.txtProbestrecke.Size = New System.Drawing.Size(492, 21)
        Me.txtProbestrecke.TabIndex = 3
        Me.txtProbestrecke.TextActiveBackColor = System.Drawing.Color.White
        Me.txtProbestrecke.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProbestrecke.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtProbestrecke.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Table
        Me.txtProbestrecke.UseSystemPasswortChar = False
        Me.txtProbestrecke.Value = ""
        Me.txtProbestrecke.ValueMember = ""
        '
        'lblHierarchie
        '
        Me.lblHierarchie.Location = New System.Drawing.Point(10, 31)
        Me.lblHierarchie.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblHierarchie.Name = "lblHierarchie"
        Me.lblHierarchie.Size = New System.Drawing.Size(66, 20)
        Me.lblHierarchie.TabIndex = 4
        Me.lblHierarchie.Values.Text = "Hierarchie"
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(10, 103)
        Me.lblDatum.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(47, 20)
        Me.lblDatum.TabIndex = 9
        Me.lblDatum.Values.Text = "Datum"
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'Zusatzmodule_Daten_Fische
        '
        Me.Controls.Add(Me.tlpAllgemein)
        Me.Name = "Zusatzmodule_Daten_Fische"
        Me.Size = New System.Drawing.Size(666, 231)
        Me.tlpAllgemein.ResumeLayout(False)
        Me.tlpAllgemein.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpAllgemein As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtAnlass As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtDatum As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtNummer As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtHierarchie As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents lblAnlass As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtGewaesser As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents lblNummer As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblProbestrecke As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblGewaesser As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtProbestrecke As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents lblHierarchie As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblDatum As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents txtBewirtschaftungsart As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtErfassungskategorie As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtDurchfuehrender As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents lblBewirtschaftungsart As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblErfassungskategorie As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblDurchfuehrender As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
