#Region " Imports "

Imports System.Drawing
Imports System.Windows.Forms

Imports ComponentFactory.Krypton.Toolkit

Imports NORNERIO.Standard

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

#End Region  ' Imports 

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Monitoring_Wolf_Allgemein
  Inherits System.Windows.Forms.UserControl

  'UserControl overrides dispose to clean up the component list.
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

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Monitoring_Wolf_Allgemein))
    Me.tlpAllgemein = New System.Windows.Forms.TableLayoutPanel
    Me.txtAktenzeichen = New NORNERIO.Standard.Controls.Eingabe
    Me.lblAktenzeichen = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.txtToleranz = New NORNERIO.Standard.Controls.FilterTextBox
    Me.lblToleranz = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.txtQualitaet = New NORNERIO.Standard.Controls.FilterTextBox
    Me.lblQualitaet = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.txtTerritorium = New NORNERIO.Standard.Controls.FilterTextBox
    Me.txtShapeInfo = New NORNERIO.Standard.Controls.Eingabe
    Me.lblShapeInfo = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.txtKoordinaten = New NORNERIO.Standard.Controls.Eingabe
    Me.txtNachweissicherheit = New NORNERIO.Standard.Controls.FilterTextBox
    Me.lblNachweissicherheit = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.txtNachweissicherheit_Erstbewertung = New NORNERIO.Standard.Controls.FilterTextBox
    Me.lblNachweissicherheit_Erstbewertung = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.lblTerritorium = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.lblKoordinaten = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.Eingabe
    Me.lblFundort = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.txtWeitereBeobachter = New NORNERIO.Standard.Controls.Eingabe
    Me.lblWeitereBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.txtMonat = New NORNERIO.Standard.Controls.Eingabe
    Me.txtVerwendung = New NORNERIO.Standard.Controls.FilterTextBox
    Me.txtHerausgabe = New NORNERIO.Standard.Controls.FilterTextBox
    Me.lblVerwendung = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.lblHerausgabe = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.txtSammlung = New NORNERIO.Standard.Controls.FilterTextBox
    Me.txtBestimmer = New NORNERIO.Standard.Controls.FilterTextBox
    Me.lblMonat = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.lblBestimmer = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.lblDatum = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.lblHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.lblQuelle = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.txtHerkunft = New NORNERIO.Standard.Controls.FilterTextBox
    Me.txtQuelle = New NORNERIO.Standard.Controls.FilterTextBox
    Me.txtBeobachter = New NORNERIO.Standard.Controls.FilterTextBox
    Me.lblBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.panDatum = New ComponentFactory.Krypton.Toolkit.KryptonPanel
    Me.txtDatum = New NORNERIO.Standard.Controls.Eingabe
    Me.lblSammlung = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.tlpAllgemein.SuspendLayout()
    CType(Me.panDatum, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.panDatum.SuspendLayout()
    Me.SuspendLayout()
    '
    'tlpAllgemein
    '
    Me.tlpAllgemein.ColumnCount = 4
    Me.tlpAllgemein.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
    Me.tlpAllgemein.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.tlpAllgemein.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
    Me.tlpAllgemein.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.tlpAllgemein.Controls.Add(Me.txtAktenzeichen, 3, 8)
    Me.tlpAllgemein.Controls.Add(Me.lblAktenzeichen, 2, 8)
    Me.tlpAllgemein.Controls.Add(Me.txtToleranz, 1, 7)
    Me.tlpAllgemein.Controls.Add(Me.lblToleranz, 0, 7)
    Me.tlpAllgemein.Controls.Add(Me.txtQualitaet, 3, 3)
    Me.tlpAllgemein.Controls.Add(Me.lblQualitaet, 2, 3)
    Me.tlpAllgemein.Controls.Add(Me.txtTerritorium, 1, 8)
    Me.tlpAllgemein.Controls.Add(Me.txtShapeInfo, 1, 10)
    Me.tlpAllgemein.Controls.Add(Me.lblShapeInfo, 0, 10)
    Me.tlpAllgemein.Controls.Add(Me.txtKoordinaten, 3, 7)
    Me.tlpAllgemein.Controls.Add(Me.txtNachweissicherheit, 3, 9)
    Me.tlpAllgemein.Controls.Add(Me.lblNachweissicherheit, 2, 9)
    Me.tlpAllgemein.Controls.Add(Me.txtNachweissicherheit_Erstbewertung, 1, 9)
    Me.tlpAllgemein.Controls.Add(Me.lblNachweissicherheit_Erstbewertung, 0, 9)
    Me.tlpAllgemein.Controls.Add(Me.lblTerritorium, 0, 8)
    Me.tlpAllgemein.Controls.Add(Me.lblKoordinaten, 2, 7)
    Me.tlpAllgemein.Controls.Add(Me.txtOrtsbezeichnung, 1, 6)
    Me.tlpAllgemein.Controls.Add(Me.lblFundort, 0, 6)
    Me.tlpAllgemein.Controls.Add(Me.txtWeitereBeobachter, 1, 5)
    Me.tlpAllgemein.Controls.Add(Me.lblWeitereBeobachter, 0, 5)
    Me.tlpAllgemein.Controls.Add(Me.txtMonat, 3, 0)
    Me.tlpAllgemein.Controls.Add(Me.txtVerwendung, 3, 4)
    Me.tlpAllgemein.Controls.Add(Me.txtHerausgabe, 1, 4)
    Me.tlpAllgemein.Controls.Add(Me.lblVerwendung, 2, 4)
    Me.tlpAllgemein.Controls.Add(Me.lblHerausgabe, 0, 4)
    Me.tlpAllgemein.Controls.Add(Me.txtSammlung, 3, 2)
    Me.tlpAllgemein.Controls.Add(Me.txtBestimmer, 3, 1)
    Me.tlpAllgemein.Controls.Add(Me.lblMonat, 2, 0)
    Me.tlpAllgemein.Controls.Add(Me.lblBestimmer, 2, 1)
    Me.tlpAllgemein.Controls.Add(Me.lblDatum, 0, 0)
    Me.tlpAllgemein.Controls.Add(Me.lblHerkunft, 0, 3)
    Me.tlpAllgemein.Controls.Add(Me.lblQuelle, 0, 2)
    Me.tlpAllgemein.Controls.Add(Me.txtHerkunft, 1, 3)
    Me.tlpAllgemein.Controls.Add(Me.txtQuelle, 1, 2)
    Me.tlpAllgemein.Controls.Add(Me.txtBeobachter, 1, 1)
    Me.tlpAllgemein.Controls.Add(Me.lblBeobachter, 0, 1)
    Me.tlpAllgemein.Controls.Add(Me.panDatum, 1, 0)
    Me.tlpAllgemein.Controls.Add(Me.lblSammlung, 2, 2)
    Me.tlpAllgemein.Dock = System.Windows.Forms.DockStyle.Fill
    Me.tlpAllgemein.Location = New System.Drawing.Point(0, 0)
    Me.tlpAllgemein.Name = "tlpAllgemein"
    Me.tlpAllgemein.RowCount = 12
    Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
    Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
    Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
    Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
    Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
    Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
    Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
    Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
    Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
    Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
    Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
    Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle)
    Me.tlpAllgemein.Size = New System.Drawing.Size(779, 547)
    Me.tlpAllgemein.TabIndex = 2
    '
    'txtAktenzeichen
    '
    Me.txtAktenzeichen.AccessibleName = "Label1"
    Me.txtAktenzeichen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtAktenzeichen.AllowedChars = ""
    Me.txtAktenzeichen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtAktenzeichen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtAktenzeichen.BackGroundColor = System.Drawing.Color.Empty
    Me.txtAktenzeichen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtAktenzeichen.ButtonImageUser = Nothing
    Me.txtAktenzeichen.ButtonTabStop = False
    Me.txtAktenzeichen.ButtonToolTip = ""
    Me.txtAktenzeichen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtAktenzeichen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
    Me.txtAktenzeichen.ContextMenuInt = Nothing
    Me.txtAktenzeichen.DisplayMember = ""
    Me.txtAktenzeichen.DisplayText = ""
    Me.txtAktenzeichen.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtAktenzeichen.DropDownWidth = 80
    Me.txtAktenzeichen.EingabeToolTip = ""
    Me.txtAktenzeichen.Einheit = "Label1"
    Me.txtAktenzeichen.EinheitWidth = 30
    Me.txtAktenzeichen.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtAktenzeichen.FileDialog_FilterIndex = 1
    Me.txtAktenzeichen.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtAktenzeichen.FileDialog_ShowNewFolderButton = True
    Me.txtAktenzeichen.ForeColor = System.Drawing.Color.Coral
    Me.txtAktenzeichen.IsButtonEnabled = True
    Me.txtAktenzeichen.IsButtonVisible = False
    Me.txtAktenzeichen.IsCheckForDistinctValues = True
    Me.txtAktenzeichen.IsCheckForListItems = False
    Me.txtAktenzeichen.IsDisableEvents = False
    Me.txtAktenzeichen.IsEinheitVisible = False
    Me.txtAktenzeichen.IsLabelBold = False
    Me.txtAktenzeichen.IsLabelVisible = False
    Me.txtAktenzeichen.IsMultiLine = False
    Me.txtAktenzeichen.IsReadOnly = False
    Me.txtAktenzeichen.IsShowActiveBackColor = False
    Me.txtAktenzeichen.IsShowReadOnlyBackColor = True
    Me.txtAktenzeichen.IsSorted = False
    Me.txtAktenzeichen.IsUseAdjustWidthComboBox = True
    Me.txtAktenzeichen.Label = "Label1"
    Me.txtAktenzeichen.LabelWidth = 120
    Me.txtAktenzeichen.Location = New System.Drawing.Point(519, 192)
    Me.txtAktenzeichen.Margin = New System.Windows.Forms.Padding(0)
    Me.txtAktenzeichen.MaxLength = 32767
    Me.txtAktenzeichen.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtAktenzeichen.Name = "txtAktenzeichen"
    Me.txtAktenzeichen.OLEDBConnection = Nothing
    Me.txtAktenzeichen.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtAktenzeichen.SelectOnFocus = True
    Me.txtAktenzeichen.SelectSQL = ""
    Me.txtAktenzeichen.Size = New System.Drawing.Size(260, 21)
    Me.txtAktenzeichen.TabIndex = 38
    Me.txtAktenzeichen.TagExt = Nothing
    Me.txtAktenzeichen.TextActiveBackColor = System.Drawing.Color.White
    Me.txtAktenzeichen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtAktenzeichen.TextBackColor = System.Drawing.Color.White
    Me.txtAktenzeichen.TextBorderColor = Nothing
    Me.txtAktenzeichen.TextColor = System.Drawing.Color.Black
    Me.txtAktenzeichen.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtAktenzeichen.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtAktenzeichen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtAktenzeichen.Value = ""
    Me.txtAktenzeichen.ValueMember = ""
    '
    'lblAktenzeichen
    '
    Me.lblAktenzeichen.Location = New System.Drawing.Point(401, 192)
    Me.lblAktenzeichen.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
    Me.lblAktenzeichen.Name = "lblAktenzeichen"
    Me.lblAktenzeichen.Size = New System.Drawing.Size(83, 20)
    Me.lblAktenzeichen.TabIndex = 37
    Me.lblAktenzeichen.Values.Text = "Aktenzeichen"
    '
    'txtToleranz
    '
    Me.txtToleranz.AccessibleName = "Herkunft"
    Me.txtToleranz.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.txtToleranz.ButtonTabStop = False
    Me.txtToleranz.ButtonToolTip = "Toleranz suchen ..."
    Me.txtToleranz.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtToleranz.DataFilter = ""
    Me.txtToleranz.DataTable = Nothing
    Me.txtToleranz.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
    Me.txtToleranz.DisplayMember = ""
    Me.txtToleranz.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtToleranz.ExcludeSearchColumns = CType(resources.GetObject("txtToleranz.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtToleranz.InfoText = ""
    Me.txtToleranz.IsButtonEnabled = True
    Me.txtToleranz.IsClosePopupIfNone = True
    Me.txtToleranz.IsLabelBold = False
    Me.txtToleranz.IsLabelVisible = False
    Me.txtToleranz.IsOpenPopupIfNone = True
    Me.txtToleranz.IsReadOnly = False
    Me.txtToleranz.IsResetTextOnValidate = True
    Me.txtToleranz.IsShowActiveBackColor = False
    Me.txtToleranz.IsShowAllIfNone = True
    Me.txtToleranz.IsShowAllIfOnlyOneLeft = False
    Me.txtToleranz.IsShowInfoTextTooltip = False
    Me.txtToleranz.IsShowListToolTips = True
    Me.txtToleranz.IsShowReadOnlyBackColor = True
    Me.txtToleranz.IsSorted = True
    Me.txtToleranz.Label = "Herkunft"
    Me.txtToleranz.LabelWidth = 80
    Me.txtToleranz.ListTimerInterval = 200
    Me.txtToleranz.ListToolTipsDelay = 1000
    Me.txtToleranz.ListToolTipsPositionDelta_X = 10
    Me.txtToleranz.ListToolTipsPositionDelta_Y = 24
    Me.txtToleranz.Location = New System.Drawing.Point(130, 168)
    Me.txtToleranz.Margin = New System.Windows.Forms.Padding(0)
    Me.txtToleranz.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtToleranz.Name = "txtToleranz"
    Me.txtToleranz.OnlySearchColumns = CType(resources.GetObject("txtToleranz.OnlySearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtToleranz.OwnerForm = Nothing
    Me.txtToleranz.PopupMinimumWidth = 300
    Me.txtToleranz.SearchInText = True
    Me.txtToleranz.SearchInValueMember = True
    Me.txtToleranz.SearchOnlyDisplayMember = False
    Me.txtToleranz.SelectOnFocus = True
    Me.txtToleranz.Size = New System.Drawing.Size(259, 24)
    Me.txtToleranz.SortDirection = System.ComponentModel.ListSortDirection.Ascending
    Me.txtToleranz.SortedColumn = ""
    Me.txtToleranz.TabIndex = 15
    Me.txtToleranz.TagExt = Nothing
    Me.txtToleranz.TextActiveBackColor = System.Drawing.Color.White
    Me.txtToleranz.TextBackColor = System.Drawing.Color.White
    Me.txtToleranz.TextBorderColor = Nothing
    Me.txtToleranz.TextColor = System.Drawing.Color.Black
    Me.txtToleranz.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtToleranz.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtToleranz.Ticks = CType(0, Long)
    Me.txtToleranz.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
    Me.txtToleranz.Value = ""
    Me.txtToleranz.ValueMember = ""
    Me.txtToleranz.VisibleColumns = CType(resources.GetObject("txtToleranz.VisibleColumns"), System.Collections.Generic.List(Of String))
    Me.txtToleranz.WatermarkText = ""
    '
    'lblToleranz
    '
    Me.lblToleranz.Location = New System.Drawing.Point(3, 168)
    Me.lblToleranz.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblToleranz.Name = "lblToleranz"
    Me.lblToleranz.Size = New System.Drawing.Size(57, 20)
    Me.lblToleranz.TabIndex = 36
    Me.lblToleranz.Values.Text = "Toleranz"
    '
    'txtQualitaet
    '
    Me.txtQualitaet.AccessibleName = "Beobachter"
    Me.txtQualitaet.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.txtQualitaet.ButtonTabStop = False
    Me.txtQualitaet.ButtonToolTip = "Qualität suchen ..."
    Me.txtQualitaet.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtQualitaet.DataFilter = ""
    Me.txtQualitaet.DataTable = Nothing
    Me.txtQualitaet.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
    Me.txtQualitaet.DisplayMember = ""
    Me.txtQualitaet.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtQualitaet.ExcludeSearchColumns = CType(resources.GetObject("txtQualitaet.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtQualitaet.InfoText = ""
    Me.txtQualitaet.IsButtonEnabled = True
    Me.txtQualitaet.IsClosePopupIfNone = True
    Me.txtQualitaet.IsLabelBold = False
    Me.txtQualitaet.IsLabelVisible = False
    Me.txtQualitaet.IsOpenPopupIfNone = True
    Me.txtQualitaet.IsReadOnly = False
    Me.txtQualitaet.IsResetTextOnValidate = True
    Me.txtQualitaet.IsShowActiveBackColor = False
    Me.txtQualitaet.IsShowAllIfNone = True
    Me.txtQualitaet.IsShowAllIfOnlyOneLeft = False
    Me.txtQualitaet.IsShowInfoTextTooltip = False
    Me.txtQualitaet.IsShowListToolTips = True
    Me.txtQualitaet.IsShowReadOnlyBackColor = True
    Me.txtQualitaet.IsSorted = True
    Me.txtQualitaet.Label = "Beobachter"
    Me.txtQualitaet.LabelWidth = 80
    Me.txtQualitaet.ListTimerInterval = 200
    Me.txtQualitaet.ListToolTipsDelay = 1000
    Me.txtQualitaet.ListToolTipsPositionDelta_X = 10
    Me.txtQualitaet.ListToolTipsPositionDelta_Y = 24
    Me.txtQualitaet.Location = New System.Drawing.Point(519, 72)
    Me.txtQualitaet.Margin = New System.Windows.Forms.Padding(0)
    Me.txtQualitaet.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtQualitaet.Name = "txtQualitaet"
    Me.txtQualitaet.OnlySearchColumns = CType(resources.GetObject("txtQualitaet.OnlySearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtQualitaet.OwnerForm = Nothing
    Me.txtQualitaet.PopupMinimumWidth = 300
    Me.txtQualitaet.SearchInText = True
    Me.txtQualitaet.SearchInValueMember = True
    Me.txtQualitaet.SearchOnlyDisplayMember = False
    Me.txtQualitaet.SelectOnFocus = True
    Me.txtQualitaet.Size = New System.Drawing.Size(260, 24)
    Me.txtQualitaet.SortDirection = System.ComponentModel.ListSortDirection.Ascending
    Me.txtQualitaet.SortedColumn = ""
    Me.txtQualitaet.TabIndex = 11
    Me.txtQualitaet.TagExt = Nothing
    Me.txtQualitaet.TextActiveBackColor = System.Drawing.Color.White
    Me.txtQualitaet.TextBackColor = System.Drawing.Color.White
    Me.txtQualitaet.TextBorderColor = Nothing
    Me.txtQualitaet.TextColor = System.Drawing.Color.Black
    Me.txtQualitaet.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtQualitaet.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtQualitaet.Ticks = CType(0, Long)
    Me.txtQualitaet.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
    Me.txtQualitaet.Value = ""
    Me.txtQualitaet.ValueMember = ""
    Me.txtQualitaet.VisibleColumns = CType(resources.GetObject("txtQualitaet.VisibleColumns"), System.Collections.Generic.List(Of String))
    Me.txtQualitaet.WatermarkText = ""
    '
    'lblQualitaet
    '
    Me.lblQualitaet.Location = New System.Drawing.Point(401, 72)
    Me.lblQualitaet.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
    Me.lblQualitaet.Name = "lblQualitaet"
    Me.lblQualitaet.Size = New System.Drawing.Size(54, 20)
    Me.lblQualitaet.TabIndex = 34
    Me.lblQualitaet.Values.Text = "Qualität"
    '
    'txtTerritorium
    '
    Me.txtTerritorium.AccessibleName = "Herkunft"
    Me.txtTerritorium.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.txtTerritorium.ButtonTabStop = False
    Me.txtTerritorium.ButtonToolTip = "Territorium suchen ..."
    Me.txtTerritorium.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtTerritorium.DataFilter = ""
    Me.txtTerritorium.DataTable = Nothing
    Me.txtTerritorium.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
    Me.txtTerritorium.DisplayMember = ""
    Me.txtTerritorium.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtTerritorium.ExcludeSearchColumns = CType(resources.GetObject("txtTerritorium.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtTerritorium.InfoText = ""
    Me.txtTerritorium.IsButtonEnabled = True
    Me.txtTerritorium.IsClosePopupIfNone = True
    Me.txtTerritorium.IsLabelBold = False
    Me.txtTerritorium.IsLabelVisible = False
    Me.txtTerritorium.IsOpenPopupIfNone = True
    Me.txtTerritorium.IsReadOnly = False
    Me.txtTerritorium.IsResetTextOnValidate = True
    Me.txtTerritorium.IsShowActiveBackColor = False
    Me.txtTerritorium.IsShowAllIfNone = True
    Me.txtTerritorium.IsShowAllIfOnlyOneLeft = False
    Me.txtTerritorium.IsShowInfoTextTooltip = False
    Me.txtTerritorium.IsShowListToolTips = True
    Me.txtTerritorium.IsShowReadOnlyBackColor = True
    Me.txtTerritorium.IsSorted = True
    Me.txtTerritorium.Label = "Herkunft"
    Me.txtTerritorium.LabelWidth = 80
    Me.txtTerritorium.ListTimerInterval = 200
    Me.txtTerritorium.ListToolTipsDelay = 1000
    Me.txtTerritorium.ListToolTipsPositionDelta_X = 10
    Me.txtTerritorium.ListToolTipsPositionDelta_Y = 24
    Me.txtTerritorium.Location = New System.Drawing.Point(130, 192)
    Me.txtTerritorium.Margin = New System.Windows.Forms.Padding(0)
    Me.txtTerritorium.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtTerritorium.Name = "txtTerritorium"
    Me.txtTerritorium.OnlySearchColumns = CType(resources.GetObject("txtTerritorium.OnlySearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtTerritorium.OwnerForm = Nothing
    Me.txtTerritorium.PopupMinimumWidth = 300
    Me.txtTerritorium.SearchInText = True
    Me.txtTerritorium.SearchInValueMember = True
    Me.txtTerritorium.SearchOnlyDisplayMember = False
    Me.txtTerritorium.SelectOnFocus = True
    Me.txtTerritorium.Size = New System.Drawing.Size(259, 24)
    Me.txtTerritorium.SortDirection = System.ComponentModel.ListSortDirection.Ascending
    Me.txtTerritorium.SortedColumn = ""
    Me.txtTerritorium.TabIndex = 17
    Me.txtTerritorium.TagExt = Nothing
    Me.txtTerritorium.TextActiveBackColor = System.Drawing.Color.White
    Me.txtTerritorium.TextBackColor = System.Drawing.Color.White
    Me.txtTerritorium.TextBorderColor = Nothing
    Me.txtTerritorium.TextColor = System.Drawing.Color.Black
    Me.txtTerritorium.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtTerritorium.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtTerritorium.Ticks = CType(0, Long)
    Me.txtTerritorium.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
    Me.txtTerritorium.Value = ""
    Me.txtTerritorium.ValueMember = ""
    Me.txtTerritorium.VisibleColumns = CType(resources.GetObject("txtTerritorium.VisibleColumns"), System.Collections.Generic.List(Of String))
    Me.txtTerritorium.WatermarkText = ""
    '
    'txtShapeInfo
    '
    Me.txtShapeInfo.AccessibleName = "Label1"
    Me.txtShapeInfo.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtShapeInfo.AllowedChars = ""
    Me.txtShapeInfo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtShapeInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtShapeInfo.BackGroundColor = System.Drawing.Color.Empty
    Me.txtShapeInfo.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtShapeInfo.ButtonImageUser = Nothing
    Me.txtShapeInfo.ButtonTabStop = False
    Me.txtShapeInfo.ButtonToolTip = ""
    Me.txtShapeInfo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtShapeInfo.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
    Me.tlpAllgemein.SetColumnSpan(Me.txtShapeInfo, 3)
    Me.txtShapeInfo.ContextMenuInt = Nothing
    Me.txtShapeInfo.DisplayMember = ""
    Me.txtShapeInfo.DisplayText = ""
    Me.txtShapeInfo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtShapeInfo.DropDownWidth = 80
    Me.txtShapeInfo.EingabeToolTip = ""
    Me.txtShapeInfo.Einheit = "Label1"
    Me.txtShapeInfo.EinheitWidth = 30
    Me.txtShapeInfo.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtShapeInfo.FileDialog_FilterIndex = 1
    Me.txtShapeInfo.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtShapeInfo.FileDialog_ShowNewFolderButton = True
    Me.txtShapeInfo.ForeColor = System.Drawing.Color.Coral
    Me.txtShapeInfo.IsButtonEnabled = True
    Me.txtShapeInfo.IsButtonVisible = False
    Me.txtShapeInfo.IsCheckForDistinctValues = True
    Me.txtShapeInfo.IsCheckForListItems = False
    Me.txtShapeInfo.IsDisableEvents = False
    Me.txtShapeInfo.IsEinheitVisible = False
    Me.txtShapeInfo.IsLabelBold = False
    Me.txtShapeInfo.IsLabelVisible = False
    Me.txtShapeInfo.IsMultiLine = False
    Me.txtShapeInfo.IsReadOnly = True
    Me.txtShapeInfo.IsShowActiveBackColor = False
    Me.txtShapeInfo.IsShowReadOnlyBackColor = True
    Me.txtShapeInfo.IsSorted = True
    Me.txtShapeInfo.IsUseAdjustWidthComboBox = True
    Me.txtShapeInfo.Label = "Label1"
    Me.txtShapeInfo.LabelWidth = 120
    Me.txtShapeInfo.Location = New System.Drawing.Point(130, 240)
    Me.txtShapeInfo.Margin = New System.Windows.Forms.Padding(0)
    Me.txtShapeInfo.MaxLength = 32767
    Me.txtShapeInfo.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtShapeInfo.Name = "txtShapeInfo"
    Me.txtShapeInfo.OLEDBConnection = Nothing
    Me.txtShapeInfo.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtShapeInfo.SelectOnFocus = True
    Me.txtShapeInfo.SelectSQL = ""
    Me.txtShapeInfo.Size = New System.Drawing.Size(649, 21)
    Me.txtShapeInfo.TabIndex = 18
    Me.txtShapeInfo.TabStop = False
    Me.txtShapeInfo.TagExt = Nothing
    Me.txtShapeInfo.TextActiveBackColor = System.Drawing.Color.White
    Me.txtShapeInfo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtShapeInfo.TextBackColor = System.Drawing.Color.White
    Me.txtShapeInfo.TextBorderColor = Nothing
    Me.txtShapeInfo.TextColor = System.Drawing.Color.Black
    Me.txtShapeInfo.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtShapeInfo.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtShapeInfo.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtShapeInfo.Value = ""
    Me.txtShapeInfo.ValueMember = ""
    '
    'lblShapeInfo
    '
    Me.lblShapeInfo.Location = New System.Drawing.Point(3, 240)
    Me.lblShapeInfo.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblShapeInfo.Name = "lblShapeInfo"
    Me.lblShapeInfo.Size = New System.Drawing.Size(127, 20)
    Me.lblShapeInfo.TabIndex = 32
    Me.lblShapeInfo.Values.Text = "Shape-Informationen"
    '
    'txtKoordinaten
    '
    Me.txtKoordinaten.AccessibleName = "Label1"
    Me.txtKoordinaten.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtKoordinaten.AllowedChars = ""
    Me.txtKoordinaten.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtKoordinaten.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtKoordinaten.BackGroundColor = System.Drawing.Color.Empty
    Me.txtKoordinaten.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtKoordinaten.ButtonImageUser = Nothing
    Me.txtKoordinaten.ButtonTabStop = False
    Me.txtKoordinaten.ButtonToolTip = ""
    Me.txtKoordinaten.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtKoordinaten.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
    Me.txtKoordinaten.ContextMenuInt = Nothing
    Me.txtKoordinaten.DisplayMember = ""
    Me.txtKoordinaten.DisplayText = ""
    Me.txtKoordinaten.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtKoordinaten.DropDownWidth = 80
    Me.txtKoordinaten.EingabeToolTip = ""
    Me.txtKoordinaten.Einheit = "Label1"
    Me.txtKoordinaten.EinheitWidth = 30
    Me.txtKoordinaten.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtKoordinaten.FileDialog_FilterIndex = 1
    Me.txtKoordinaten.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtKoordinaten.FileDialog_ShowNewFolderButton = True
    Me.txtKoordinaten.ForeColor = System.Drawing.Color.Coral
    Me.txtKoordinaten.IsButtonEnabled = True
    Me.txtKoordinaten.IsButtonVisible = False
    Me.txtKoordinaten.IsCheckForDistinctValues = True
    Me.txtKoordinaten.IsCheckForListItems = False
    Me.txtKoordinaten.IsDisableEvents = False
    Me.txtKoordinaten.IsEinheitVisible = False
    Me.txtKoordinaten.IsLabelBold = False
    Me.txtKoordinaten.IsLabelVisible = False
    Me.txtKoordinaten.IsMultiLine = False
    Me.txtKoordinaten.IsReadOnly = True
    Me.txtKoordinaten.IsShowActiveBackColor = False
    Me.txtKoordinaten.IsShowReadOnlyBackColor = True
    Me.txtKoordinaten.IsSorted = True
    Me.txtKoordinaten.IsUseAdjustWidthComboBox = True
    Me.txtKoordinaten.Label = "Label1"
    Me.txtKoordinaten.LabelWidth = 120
    Me.txtKoordinaten.Location = New System.Drawing.Point(519, 168)
    Me.txtKoordinaten.Margin = New System.Windows.Forms.Padding(0)
    Me.txtKoordinaten.MaxLength = 32767
    Me.txtKoordinaten.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtKoordinaten.Name = "txtKoordinaten"
    Me.txtKoordinaten.OLEDBConnection = Nothing
    Me.txtKoordinaten.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtKoordinaten.SelectOnFocus = True
    Me.txtKoordinaten.SelectSQL = ""
    Me.txtKoordinaten.Size = New System.Drawing.Size(260, 21)
    Me.txtKoordinaten.TabIndex = 16
    Me.txtKoordinaten.TabStop = False
    Me.txtKoordinaten.TagExt = Nothing
    Me.txtKoordinaten.TextActiveBackColor = System.Drawing.Color.White
    Me.txtKoordinaten.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtKoordinaten.TextBackColor = System.Drawing.Color.White
    Me.txtKoordinaten.TextBorderColor = Nothing
    Me.txtKoordinaten.TextColor = System.Drawing.Color.Black
    Me.txtKoordinaten.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtKoordinaten.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtKoordinaten.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtKoordinaten.Value = ""
    Me.txtKoordinaten.ValueMember = ""
    '
    'txtNachweissicherheit
    '
    Me.txtNachweissicherheit.AccessibleName = "Herkunft"
    Me.txtNachweissicherheit.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.txtNachweissicherheit.ButtonTabStop = False
    Me.txtNachweissicherheit.ButtonToolTip = "Nachweissicherheit suchen..."
    Me.txtNachweissicherheit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtNachweissicherheit.DataFilter = ""
    Me.txtNachweissicherheit.DataTable = Nothing
    Me.txtNachweissicherheit.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
    Me.txtNachweissicherheit.DisplayMember = ""
    Me.txtNachweissicherheit.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtNachweissicherheit.ExcludeSearchColumns = CType(resources.GetObject("txtNachweissicherheit.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtNachweissicherheit.InfoText = ""
    Me.txtNachweissicherheit.IsButtonEnabled = True
    Me.txtNachweissicherheit.IsClosePopupIfNone = True
    Me.txtNachweissicherheit.IsLabelBold = False
    Me.txtNachweissicherheit.IsLabelVisible = False
    Me.txtNachweissicherheit.IsOpenPopupIfNone = True
    Me.txtNachweissicherheit.IsReadOnly = False
    Me.txtNachweissicherheit.IsResetTextOnValidate = True
    Me.txtNachweissicherheit.IsShowActiveBackColor = False
    Me.txtNachweissicherheit.IsShowAllIfNone = True
    Me.txtNachweissicherheit.IsShowAllIfOnlyOneLeft = False
    Me.txtNachweissicherheit.IsShowInfoTextTooltip = False
    Me.txtNachweissicherheit.IsShowListToolTips = True
    Me.txtNachweissicherheit.IsShowReadOnlyBackColor = True
    Me.txtNachweissicherheit.IsSorted = True
    Me.txtNachweissicherheit.Label = "Herkunft"
    Me.txtNachweissicherheit.LabelWidth = 80
    Me.txtNachweissicherheit.ListTimerInterval = 200
    Me.txtNachweissicherheit.ListToolTipsDelay = 1000
    Me.txtNachweissicherheit.ListToolTipsPositionDelta_X = 10
    Me.txtNachweissicherheit.ListToolTipsPositionDelta_Y = 24
    Me.txtNachweissicherheit.Location = New System.Drawing.Point(519, 216)
    Me.txtNachweissicherheit.Margin = New System.Windows.Forms.Padding(0)
    Me.txtNachweissicherheit.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtNachweissicherheit.Name = "txtNachweissicherheit"
    Me.txtNachweissicherheit.OnlySearchColumns = CType(resources.GetObject("txtNachweissicherheit.OnlySearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtNachweissicherheit.OwnerForm = Nothing
    Me.txtNachweissicherheit.PopupMinimumWidth = 300
    Me.txtNachweissicherheit.SearchInText = True
    Me.txtNachweissicherheit.SearchInValueMember = True
    Me.txtNachweissicherheit.SearchOnlyDisplayMember = False
    Me.txtNachweissicherheit.SelectOnFocus = True
    Me.txtNachweissicherheit.Size = New System.Drawing.Size(260, 24)
    Me.txtNachweissicherheit.SortDirection = System.ComponentModel.ListSortDirection.Ascending
    Me.txtNachweissicherheit.SortedColumn = ""
    Me.txtNachweissicherheit.TabIndex = 7
    Me.txtNachweissicherheit.TagExt = Nothing
    Me.txtNachweissicherheit.TextActiveBackColor = System.Drawing.Color.White
    Me.txtNachweissicherheit.TextBackColor = System.Drawing.Color.White
    Me.txtNachweissicherheit.TextBorderColor = Nothing
    Me.txtNachweissicherheit.TextColor = System.Drawing.Color.Black
    Me.txtNachweissicherheit.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtNachweissicherheit.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtNachweissicherheit.Ticks = CType(0, Long)
    Me.txtNachweissicherheit.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
    Me.txtNachweissicherheit.Value = ""
    Me.txtNachweissicherheit.ValueMember = ""
    Me.txtNachweissicherheit.VisibleColumns = CType(resources.GetObject("txtNachweissicherheit.VisibleColumns"), System.Collections.Generic.List(Of String))
    Me.txtNachweissicherheit.WatermarkText = ""
    '
    'lblNachweissicherheit
    '
    Me.lblNachweissicherheit.Location = New System.Drawing.Point(401, 216)
    Me.lblNachweissicherheit.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
    Me.lblNachweissicherheit.Name = "lblNachweissicherheit"
    Me.lblNachweissicherheit.Size = New System.Drawing.Size(45, 20)
    Me.lblNachweissicherheit.TabIndex = 29
    Me.lblNachweissicherheit.Values.Text = "SCALP"
    '
    'txtNachweissicherheit_Erstbewertung
    '
    Me.txtNachweissicherheit_Erstbewertung.AccessibleName = "Herkunft"
    Me.txtNachweissicherheit_Erstbewertung.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.txtNachweissicherheit_Erstbewertung.ButtonTabStop = False
    Me.txtNachweissicherheit_Erstbewertung.ButtonToolTip = "Nachweissicherheit (Erstbewertung) suchen..."
    Me.txtNachweissicherheit_Erstbewertung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtNachweissicherheit_Erstbewertung.DataFilter = ""
    Me.txtNachweissicherheit_Erstbewertung.DataTable = Nothing
    Me.txtNachweissicherheit_Erstbewertung.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
    Me.txtNachweissicherheit_Erstbewertung.DisplayMember = ""
    Me.txtNachweissicherheit_Erstbewertung.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtNachweissicherheit_Erstbewertung.ExcludeSearchColumns = CType(resources.GetObject("txtNachweissicherheit_Erstbewertung.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtNachweissicherheit_Erstbewertung.InfoText = ""
    Me.txtNachweissicherheit_Erstbewertung.IsButtonEnabled = True
    Me.txtNachweissicherheit_Erstbewertung.IsClosePopupIfNone = True
    Me.txtNachweissicherheit_Erstbewertung.IsLabelBold = False
    Me.txtNachweissicherheit_Erstbewertung.IsLabelVisible = False
    Me.txtNachweissicherheit_Erstbewertung.IsOpenPopupIfNone = True
    Me.txtNachweissicherheit_Erstbewertung.IsReadOnly = False
    Me.txtNachweissicherheit_Erstbewertung.IsResetTextOnValidate = True
    Me.txtNachweissicherheit_Erstbewertung.IsShowActiveBackColor = False
    Me.txtNachweissicherheit_Erstbewertung.IsShowAllIfNone = True
    Me.txtNachweissicherheit_Erstbewertung.IsShowAllIfOnlyOneLeft = False
    Me.txtNachweissicherheit_Erstbewertung.IsShowInfoTextTooltip = False
    Me.txtNachweissicherheit_Erstbewertung.IsShowListToolTips = True
    Me.txtNachweissicherheit_Erstbewertung.IsShowReadOnlyBackColor = True
    Me.txtNachweissicherheit_Erstbewertung.IsSorted = True
    Me.txtNachweissicherheit_Erstbewertung.Label = "Herkunft"
    Me.txtNachweissicherheit_Erstbewertung.LabelWidth = 80
    Me.txtNachweissicherheit_Erstbewertung.ListTimerInterval = 200
    Me.txtNachweissicherheit_Erstbewertung.ListToolTipsDelay = 1000
    Me.txtNachweissicherheit_Erstbewertung.ListToolTipsPositionDelta_X = 10
    Me.txtNachweissicherheit_Erstbewertung.ListToolTipsPositionDelta_Y = 24
    Me.txtNachweissicherheit_Erstbewertung.Location = New System.Drawing.Point(130, 216)
    Me.txtNachweissicherheit_Erstbewertung.Margin = New System.Windows.Forms.Padding(0)
    Me.txtNachweissicherheit_Erstbewertung.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtNachweissicherheit_Erstbewertung.Name = "txtNachweissicherheit_Erstbewertung"
    Me.txtNachweissicherheit_Erstbewertung.OnlySearchColumns = CType(resources.GetObject("txtNachweissicherheit_Erstbewertung.OnlySearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtNachweissicherheit_Erstbewertung.OwnerForm = Nothing
    Me.txtNachweissicherheit_Erstbewertung.PopupMinimumWidth = 300
    Me.txtNachweissicherheit_Erstbewertung.SearchInText = True
    Me.txtNachweissicherheit_Erstbewertung.SearchInValueMember = True
    Me.txtNachweissicherheit_Erstbewertung.SearchOnlyDisplayMember = False
    Me.txtNachweissicherheit_Erstbewertung.SelectOnFocus = True
    Me.txtNachweissicherheit_Erstbewertung.Size = New System.Drawing.Size(259, 24)
    Me.txtNachweissicherheit_Erstbewertung.SortDirection = System.ComponentModel.ListSortDirection.Ascending
    Me.txtNachweissicherheit_Erstbewertung.SortedColumn = ""
    Me.txtNachweissicherheit_Erstbewertung.TabIndex = 6
    Me.txtNachweissicherheit_Erstbewertung.TagExt = Nothing
    Me.txtNachweissicherheit_Erstbewertung.TextActiveBackColor = System.Drawing.Color.White
    Me.txtNachweissicherheit_Erstbewertung.TextBackColor = System.Drawing.Color.White
    Me.txtNachweissicherheit_Erstbewertung.TextBorderColor = Nothing
    Me.txtNachweissicherheit_Erstbewertung.TextColor = System.Drawing.Color.Black
    Me.txtNachweissicherheit_Erstbewertung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtNachweissicherheit_Erstbewertung.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtNachweissicherheit_Erstbewertung.Ticks = CType(0, Long)
    Me.txtNachweissicherheit_Erstbewertung.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
    Me.txtNachweissicherheit_Erstbewertung.Value = ""
    Me.txtNachweissicherheit_Erstbewertung.ValueMember = ""
    Me.txtNachweissicherheit_Erstbewertung.VisibleColumns = CType(resources.GetObject("txtNachweissicherheit_Erstbewertung.VisibleColumns"), System.Collections.Generic.List(Of String))
    Me.txtNachweissicherheit_Erstbewertung.WatermarkText = ""
    '
    'lblNachweissicherheit_Erstbewertung
    '
    Me.lblNachweissicherheit_Erstbewertung.Location = New System.Drawing.Point(3, 216)
    Me.lblNachweissicherheit_Erstbewertung.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblNachweissicherheit_Erstbewertung.Name = "lblNachweissicherheit_Erstbewertung"
    Me.lblNachweissicherheit_Erstbewertung.Size = New System.Drawing.Size(102, 20)
    Me.lblNachweissicherheit_Erstbewertung.TabIndex = 27
    Me.lblNachweissicherheit_Erstbewertung.Values.Text = "SCALP (Erstbew.)"
    '
    'lblTerritorium
    '
    Me.lblTerritorium.Location = New System.Drawing.Point(3, 192)
    Me.lblTerritorium.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblTerritorium.Name = "lblTerritorium"
    Me.lblTerritorium.Size = New System.Drawing.Size(71, 20)
    Me.lblTerritorium.TabIndex = 25
    Me.lblTerritorium.Values.Text = "Territorium"
    '
    'lblKoordinaten
    '
    Me.lblKoordinaten.Location = New System.Drawing.Point(401, 168)
    Me.lblKoordinaten.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
    Me.lblKoordinaten.Name = "lblKoordinaten"
    Me.lblKoordinaten.Size = New System.Drawing.Size(78, 20)
    Me.lblKoordinaten.TabIndex = 24
    Me.lblKoordinaten.Values.Text = "Koordinaten"
    '
    'txtOrtsbezeichnung
    '
    Me.txtOrtsbezeichnung.AccessibleName = "Label1"
    Me.txtOrtsbezeichnung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtOrtsbezeichnung.AllowedChars = ""
    Me.txtOrtsbezeichnung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtOrtsbezeichnung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtOrtsbezeichnung.BackGroundColor = System.Drawing.Color.Empty
    Me.txtOrtsbezeichnung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtOrtsbezeichnung.ButtonImageUser = Nothing
    Me.txtOrtsbezeichnung.ButtonTabStop = False
    Me.txtOrtsbezeichnung.ButtonToolTip = "Ort suchen ..."
    Me.txtOrtsbezeichnung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtOrtsbezeichnung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
    Me.tlpAllgemein.SetColumnSpan(Me.txtOrtsbezeichnung, 3)
    Me.txtOrtsbezeichnung.ContextMenuInt = Nothing
    Me.txtOrtsbezeichnung.DisplayMember = ""
    Me.txtOrtsbezeichnung.DisplayText = ""
    Me.txtOrtsbezeichnung.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtOrtsbezeichnung.DropDownWidth = 80
    Me.txtOrtsbezeichnung.EingabeToolTip = ""
    Me.txtOrtsbezeichnung.Einheit = "Label1"
    Me.txtOrtsbezeichnung.EinheitWidth = 30
    Me.txtOrtsbezeichnung.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtOrtsbezeichnung.FileDialog_FilterIndex = 1
    Me.txtOrtsbezeichnung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtOrtsbezeichnung.FileDialog_ShowNewFolderButton = True
    Me.txtOrtsbezeichnung.ForeColor = System.Drawing.Color.Coral
    Me.txtOrtsbezeichnung.IsButtonEnabled = True
    Me.txtOrtsbezeichnung.IsButtonVisible = True
    Me.txtOrtsbezeichnung.IsCheckForDistinctValues = True
    Me.txtOrtsbezeichnung.IsCheckForListItems = False
    Me.txtOrtsbezeichnung.IsDisableEvents = False
    Me.txtOrtsbezeichnung.IsEinheitVisible = False
    Me.txtOrtsbezeichnung.IsLabelBold = False
    Me.txtOrtsbezeichnung.IsLabelVisible = False
    Me.txtOrtsbezeichnung.IsMultiLine = False
    Me.txtOrtsbezeichnung.IsReadOnly = False
    Me.txtOrtsbezeichnung.IsShowActiveBackColor = False
    Me.txtOrtsbezeichnung.IsShowReadOnlyBackColor = True
    Me.txtOrtsbezeichnung.IsSorted = True
    Me.txtOrtsbezeichnung.IsUseAdjustWidthComboBox = True
    Me.txtOrtsbezeichnung.Label = "Label1"
    Me.txtOrtsbezeichnung.LabelWidth = 120
    Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(130, 144)
    Me.txtOrtsbezeichnung.Margin = New System.Windows.Forms.Padding(0)
    Me.txtOrtsbezeichnung.MaxLength = 32767
    Me.txtOrtsbezeichnung.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
    Me.txtOrtsbezeichnung.OLEDBConnection = Nothing
    Me.txtOrtsbezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtOrtsbezeichnung.SelectOnFocus = True
    Me.txtOrtsbezeichnung.SelectSQL = ""
    Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(649, 21)
    Me.txtOrtsbezeichnung.TabIndex = 14
    Me.txtOrtsbezeichnung.TagExt = Nothing
    Me.txtOrtsbezeichnung.TextActiveBackColor = System.Drawing.Color.White
    Me.txtOrtsbezeichnung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtOrtsbezeichnung.TextBackColor = System.Drawing.Color.White
    Me.txtOrtsbezeichnung.TextBorderColor = Nothing
    Me.txtOrtsbezeichnung.TextColor = System.Drawing.Color.Black
    Me.txtOrtsbezeichnung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtOrtsbezeichnung.TextReadOnlyColor = System.Drawing.Color.Gray
    Me.txtOrtsbezeichnung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtOrtsbezeichnung.Value = ""
    Me.txtOrtsbezeichnung.ValueMember = ""
    '
    'lblFundort
    '
    Me.lblFundort.Location = New System.Drawing.Point(3, 144)
    Me.lblFundort.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblFundort.Name = "lblFundort"
    Me.lblFundort.Size = New System.Drawing.Size(54, 20)
    Me.lblFundort.TabIndex = 22
    Me.lblFundort.Values.Text = "Fundort"
    '
    'txtWeitereBeobachter
    '
    Me.txtWeitereBeobachter.AccessibleName = "Label1"
    Me.txtWeitereBeobachter.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtWeitereBeobachter.AllowedChars = ""
    Me.txtWeitereBeobachter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtWeitereBeobachter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtWeitereBeobachter.BackGroundColor = System.Drawing.Color.Empty
    Me.txtWeitereBeobachter.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtWeitereBeobachter.ButtonImageUser = Nothing
    Me.txtWeitereBeobachter.ButtonTabStop = False
    Me.txtWeitereBeobachter.ButtonToolTip = ""
    Me.txtWeitereBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtWeitereBeobachter.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
    Me.tlpAllgemein.SetColumnSpan(Me.txtWeitereBeobachter, 3)
    Me.txtWeitereBeobachter.ContextMenuInt = Nothing
    Me.txtWeitereBeobachter.DisplayMember = ""
    Me.txtWeitereBeobachter.DisplayText = ""
    Me.txtWeitereBeobachter.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtWeitereBeobachter.DropDownWidth = 80
    Me.txtWeitereBeobachter.EingabeToolTip = ""
    Me.txtWeitereBeobachter.Einheit = "Label1"
    Me.txtWeitereBeobachter.EinheitWidth = 30
    Me.txtWeitereBeobachter.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtWeitereBeobachter.FileDialog_FilterIndex = 1
    Me.txtWeitereBeobachter.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtWeitereBeobachter.FileDialog_ShowNewFolderButton = True
    Me.txtWeitereBeobachter.ForeColor = System.Drawing.Color.Coral
    Me.txtWeitereBeobachter.IsButtonEnabled = True
    Me.txtWeitereBeobachter.IsButtonVisible = False
    Me.txtWeitereBeobachter.IsCheckForDistinctValues = True
    Me.txtWeitereBeobachter.IsCheckForListItems = False
    Me.txtWeitereBeobachter.IsDisableEvents = False
    Me.txtWeitereBeobachter.IsEinheitVisible = False
    Me.txtWeitereBeobachter.IsLabelBold = False
    Me.txtWeitereBeobachter.IsLabelVisible = False
    Me.txtWeitereBeobachter.IsMultiLine = False
    Me.txtWeitereBeobachter.IsReadOnly = False
    Me.txtWeitereBeobachter.IsShowActiveBackColor = False
    Me.txtWeitereBeobachter.IsShowReadOnlyBackColor = True
    Me.txtWeitereBeobachter.IsSorted = False
    Me.txtWeitereBeobachter.IsUseAdjustWidthComboBox = True
    Me.txtWeitereBeobachter.Label = "Label1"
    Me.txtWeitereBeobachter.LabelWidth = 120
    Me.txtWeitereBeobachter.Location = New System.Drawing.Point(130, 120)
    Me.txtWeitereBeobachter.Margin = New System.Windows.Forms.Padding(0)
    Me.txtWeitereBeobachter.MaxLength = 32767
    Me.txtWeitereBeobachter.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtWeitereBeobachter.Name = "txtWeitereBeobachter"
    Me.txtWeitereBeobachter.OLEDBConnection = Nothing
    Me.txtWeitereBeobachter.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtWeitereBeobachter.SelectOnFocus = True
    Me.txtWeitereBeobachter.SelectSQL = ""
    Me.txtWeitereBeobachter.Size = New System.Drawing.Size(649, 21)
    Me.txtWeitereBeobachter.TabIndex = 5
    Me.txtWeitereBeobachter.TagExt = Nothing
    Me.txtWeitereBeobachter.TextActiveBackColor = System.Drawing.Color.White
    Me.txtWeitereBeobachter.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtWeitereBeobachter.TextBackColor = System.Drawing.Color.White
    Me.txtWeitereBeobachter.TextBorderColor = Nothing
    Me.txtWeitereBeobachter.TextColor = System.Drawing.Color.Black
    Me.txtWeitereBeobachter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtWeitereBeobachter.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtWeitereBeobachter.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtWeitereBeobachter.Value = ""
    Me.txtWeitereBeobachter.ValueMember = ""
    '
    'lblWeitereBeobachter
    '
    Me.lblWeitereBeobachter.Location = New System.Drawing.Point(3, 120)
    Me.lblWeitereBeobachter.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblWeitereBeobachter.Name = "lblWeitereBeobachter"
    Me.lblWeitereBeobachter.Size = New System.Drawing.Size(87, 20)
    Me.lblWeitereBeobachter.TabIndex = 20
    Me.lblWeitereBeobachter.Values.Text = "Weitere Beob."
    '
    'txtMonat
    '
    Me.txtMonat.AccessibleName = "Label1"
    Me.txtMonat.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtMonat.AllowedChars = ""
    Me.txtMonat.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtMonat.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtMonat.BackGroundColor = System.Drawing.Color.Empty
    Me.txtMonat.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtMonat.ButtonImageUser = Nothing
    Me.txtMonat.ButtonTabStop = False
    Me.txtMonat.ButtonToolTip = ""
    Me.txtMonat.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtMonat.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
    Me.txtMonat.ContextMenuInt = Nothing
    Me.txtMonat.DisplayMember = ""
    Me.txtMonat.DisplayText = ""
    Me.txtMonat.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtMonat.DropDownWidth = 80
    Me.txtMonat.EingabeToolTip = ""
    Me.txtMonat.Einheit = "Label1"
    Me.txtMonat.EinheitWidth = 30
    Me.txtMonat.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtMonat.FileDialog_FilterIndex = 1
    Me.txtMonat.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtMonat.FileDialog_ShowNewFolderButton = True
    Me.txtMonat.ForeColor = System.Drawing.Color.Coral
    Me.txtMonat.IsButtonEnabled = True
    Me.txtMonat.IsButtonVisible = False
    Me.txtMonat.IsCheckForDistinctValues = True
    Me.txtMonat.IsCheckForListItems = False
    Me.txtMonat.IsDisableEvents = False
    Me.txtMonat.IsEinheitVisible = False
    Me.txtMonat.IsLabelBold = False
    Me.txtMonat.IsLabelVisible = False
    Me.txtMonat.IsMultiLine = False
    Me.txtMonat.IsReadOnly = False
    Me.txtMonat.IsShowActiveBackColor = False
    Me.txtMonat.IsShowReadOnlyBackColor = True
    Me.txtMonat.IsSorted = True
    Me.txtMonat.IsUseAdjustWidthComboBox = True
    Me.txtMonat.Label = "Label1"
    Me.txtMonat.LabelWidth = 120
    Me.txtMonat.Location = New System.Drawing.Point(519, 0)
    Me.txtMonat.Margin = New System.Windows.Forms.Padding(0)
    Me.txtMonat.MaxLength = 32767
    Me.txtMonat.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtMonat.Name = "txtMonat"
    Me.txtMonat.OLEDBConnection = Nothing
    Me.txtMonat.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtMonat.SelectOnFocus = True
    Me.txtMonat.SelectSQL = ""
    Me.txtMonat.Size = New System.Drawing.Size(260, 21)
    Me.txtMonat.TabIndex = 1
    Me.txtMonat.TagExt = Nothing
    Me.txtMonat.TextActiveBackColor = System.Drawing.Color.White
    Me.txtMonat.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtMonat.TextBackColor = System.Drawing.Color.White
    Me.txtMonat.TextBorderColor = Nothing
    Me.txtMonat.TextColor = System.Drawing.Color.Black
    Me.txtMonat.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtMonat.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtMonat.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtMonat.Value = ""
    Me.txtMonat.ValueMember = ""
    '
    'txtVerwendung
    '
    Me.txtVerwendung.AccessibleName = "Herkunft"
    Me.txtVerwendung.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.txtVerwendung.ButtonTabStop = False
    Me.txtVerwendung.ButtonToolTip = "Verwendung suchen ..."
    Me.txtVerwendung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtVerwendung.DataFilter = ""
    Me.txtVerwendung.DataTable = Nothing
    Me.txtVerwendung.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
    Me.txtVerwendung.DisplayMember = ""
    Me.txtVerwendung.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtVerwendung.ExcludeSearchColumns = CType(resources.GetObject("txtVerwendung.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtVerwendung.InfoText = ""
    Me.txtVerwendung.IsButtonEnabled = True
    Me.txtVerwendung.IsClosePopupIfNone = True
    Me.txtVerwendung.IsLabelBold = False
    Me.txtVerwendung.IsLabelVisible = False
    Me.txtVerwendung.IsOpenPopupIfNone = True
    Me.txtVerwendung.IsReadOnly = False
    Me.txtVerwendung.IsResetTextOnValidate = True
    Me.txtVerwendung.IsShowActiveBackColor = False
    Me.txtVerwendung.IsShowAllIfNone = True
    Me.txtVerwendung.IsShowAllIfOnlyOneLeft = False
    Me.txtVerwendung.IsShowInfoTextTooltip = False
    Me.txtVerwendung.IsShowListToolTips = True
    Me.txtVerwendung.IsShowReadOnlyBackColor = True
    Me.txtVerwendung.IsSorted = True
    Me.txtVerwendung.Label = "Herkunft"
    Me.txtVerwendung.LabelWidth = 80
    Me.txtVerwendung.ListTimerInterval = 200
    Me.txtVerwendung.ListToolTipsDelay = 1000
    Me.txtVerwendung.ListToolTipsPositionDelta_X = 10
    Me.txtVerwendung.ListToolTipsPositionDelta_Y = 24
    Me.txtVerwendung.Location = New System.Drawing.Point(519, 96)
    Me.txtVerwendung.Margin = New System.Windows.Forms.Padding(0)
    Me.txtVerwendung.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtVerwendung.Name = "txtVerwendung"
    Me.txtVerwendung.OnlySearchColumns = CType(resources.GetObject("txtVerwendung.OnlySearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtVerwendung.OwnerForm = Nothing
    Me.txtVerwendung.PopupMinimumWidth = 300
    Me.txtVerwendung.SearchInText = True
    Me.txtVerwendung.SearchInValueMember = True
    Me.txtVerwendung.SearchOnlyDisplayMember = False
    Me.txtVerwendung.SelectOnFocus = True
    Me.txtVerwendung.Size = New System.Drawing.Size(260, 24)
    Me.txtVerwendung.SortDirection = System.ComponentModel.ListSortDirection.Ascending
    Me.txtVerwendung.SortedColumn = ""
    Me.txtVerwendung.TabIndex = 13
    Me.txtVerwendung.TagExt = Nothing
    Me.txtVerwendung.TextActiveBackColor = System.Drawing.Color.White
    Me.txtVerwendung.TextBackColor = System.Drawing.Color.White
    Me.txtVerwendung.TextBorderColor = Nothing
    Me.txtVerwendung.TextColor = System.Drawing.Color.Black
    Me.txtVerwendung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtVerwendung.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtVerwendung.Ticks = CType(0, Long)
    Me.txtVerwendung.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
    Me.txtVerwendung.Value = ""
    Me.txtVerwendung.ValueMember = ""
    Me.txtVerwendung.VisibleColumns = CType(resources.GetObject("txtVerwendung.VisibleColumns"), System.Collections.Generic.List(Of String))
    Me.txtVerwendung.WatermarkText = ""
    '
    'txtHerausgabe
    '
    Me.txtHerausgabe.AccessibleName = "Herkunft"
    Me.txtHerausgabe.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.txtHerausgabe.ButtonTabStop = False
    Me.txtHerausgabe.ButtonToolTip = "Herausgabe suchen ..."
    Me.txtHerausgabe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtHerausgabe.DataFilter = ""
    Me.txtHerausgabe.DataTable = Nothing
    Me.txtHerausgabe.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
    Me.txtHerausgabe.DisplayMember = ""
    Me.txtHerausgabe.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtHerausgabe.ExcludeSearchColumns = CType(resources.GetObject("txtHerausgabe.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtHerausgabe.InfoText = ""
    Me.txtHerausgabe.IsButtonEnabled = True
    Me.txtHerausgabe.IsClosePopupIfNone = True
    Me.txtHerausgabe.IsLabelBold = False
    Me.txtHerausgabe.IsLabelVisible = False
    Me.txtHerausgabe.IsOpenPopupIfNone = True
    Me.txtHerausgabe.IsReadOnly = False
    Me.txtHerausgabe.IsResetTextOnValidate = True
    Me.txtHerausgabe.IsShowActiveBackColor = False
    Me.txtHerausgabe.IsShowAllIfNone = True
    Me.txtHerausgabe.IsShowAllIfOnlyOneLeft = False
    Me.txtHerausgabe.IsShowInfoTextTooltip = False
    Me.txtHerausgabe.IsShowListToolTips = True
    Me.txtHerausgabe.IsShowReadOnlyBackColor = True
    Me.txtHerausgabe.IsSorted = True
    Me.txtHerausgabe.Label = "Herkunft"
    Me.txtHerausgabe.LabelWidth = 80
    Me.txtHerausgabe.ListTimerInterval = 200
    Me.txtHerausgabe.ListToolTipsDelay = 1000
    Me.txtHerausgabe.ListToolTipsPositionDelta_X = 10
    Me.txtHerausgabe.ListToolTipsPositionDelta_Y = 24
    Me.txtHerausgabe.Location = New System.Drawing.Point(130, 96)
    Me.txtHerausgabe.Margin = New System.Windows.Forms.Padding(0)
    Me.txtHerausgabe.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtHerausgabe.Name = "txtHerausgabe"
    Me.txtHerausgabe.OnlySearchColumns = CType(resources.GetObject("txtHerausgabe.OnlySearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtHerausgabe.OwnerForm = Nothing
    Me.txtHerausgabe.PopupMinimumWidth = 300
    Me.txtHerausgabe.SearchInText = True
    Me.txtHerausgabe.SearchInValueMember = True
    Me.txtHerausgabe.SearchOnlyDisplayMember = False
    Me.txtHerausgabe.SelectOnFocus = True
    Me.txtHerausgabe.Size = New System.Drawing.Size(259, 24)
    Me.txtHerausgabe.SortDirection = System.ComponentModel.ListSortDirection.Ascending
    Me.txtHerausgabe.SortedColumn = ""
    Me.txtHerausgabe.TabIndex = 12
    Me.txtHerausgabe.TagExt = Nothing
    Me.txtHerausgabe.TextActiveBackColor = System.Drawing.Color.White
    Me.txtHerausgabe.TextBackColor = System.Drawing.Color.White
    Me.txtHerausgabe.TextBorderColor = Nothing
    Me.txtHerausgabe.TextColor = System.Drawing.Color.Black
    Me.txtHerausgabe.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtHerausgabe.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtHerausgabe.Ticks = CType(0, Long)
    Me.txtHerausgabe.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
    Me.txtHerausgabe.Value = ""
    Me.txtHerausgabe.ValueMember = ""
    Me.txtHerausgabe.VisibleColumns = CType(resources.GetObject("txtHerausgabe.VisibleColumns"), System.Collections.Generic.List(Of String))
    Me.txtHerausgabe.WatermarkText = ""
    '
    'lblVerwendung
    '
    Me.lblVerwendung.Location = New System.Drawing.Point(401, 96)
    Me.lblVerwendung.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
    Me.lblVerwendung.Name = "lblVerwendung"
    Me.lblVerwendung.Size = New System.Drawing.Size(80, 20)
    Me.lblVerwendung.TabIndex = 18
    Me.lblVerwendung.Values.Text = "Verwendung"
    '
    'lblHerausgabe
    '
    Me.lblHerausgabe.Location = New System.Drawing.Point(3, 96)
    Me.lblHerausgabe.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblHerausgabe.Name = "lblHerausgabe"
    Me.lblHerausgabe.Size = New System.Drawing.Size(76, 20)
    Me.lblHerausgabe.TabIndex = 17
    Me.lblHerausgabe.Values.Text = "Herausgabe"
    '
    'txtSammlung
    '
    Me.txtSammlung.AccessibleName = "Beobachter"
    Me.txtSammlung.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.txtSammlung.ButtonTabStop = False
    Me.txtSammlung.ButtonToolTip = "Sammlung suchen ..."
    Me.txtSammlung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtSammlung.DataFilter = ""
    Me.txtSammlung.DataTable = Nothing
    Me.txtSammlung.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
    Me.txtSammlung.DisplayMember = ""
    Me.txtSammlung.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtSammlung.ExcludeSearchColumns = CType(resources.GetObject("txtSammlung.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtSammlung.InfoText = ""
    Me.txtSammlung.IsButtonEnabled = True
    Me.txtSammlung.IsClosePopupIfNone = True
    Me.txtSammlung.IsLabelBold = False
    Me.txtSammlung.IsLabelVisible = False
    Me.txtSammlung.IsOpenPopupIfNone = True
    Me.txtSammlung.IsReadOnly = False
    Me.txtSammlung.IsResetTextOnValidate = True
    Me.txtSammlung.IsShowActiveBackColor = False
    Me.txtSammlung.IsShowAllIfNone = True
    Me.txtSammlung.IsShowAllIfOnlyOneLeft = False
    Me.txtSammlung.IsShowInfoTextTooltip = False
    Me.txtSammlung.IsShowListToolTips = True
    Me.txtSammlung.IsShowReadOnlyBackColor = True
    Me.txtSammlung.IsSorted = True
    Me.txtSammlung.Label = "Beobachter"
    Me.txtSammlung.LabelWidth = 80
    Me.txtSammlung.ListTimerInterval = 200
    Me.txtSammlung.ListToolTipsDelay = 1000
    Me.txtSammlung.ListToolTipsPositionDelta_X = 10
    Me.txtSammlung.ListToolTipsPositionDelta_Y = 24
    Me.txtSammlung.Location = New System.Drawing.Point(519, 48)
    Me.txtSammlung.Margin = New System.Windows.Forms.Padding(0)
    Me.txtSammlung.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtSammlung.Name = "txtSammlung"
    Me.txtSammlung.OnlySearchColumns = CType(resources.GetObject("txtSammlung.OnlySearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtSammlung.OwnerForm = Nothing
    Me.txtSammlung.PopupMinimumWidth = 300
    Me.txtSammlung.SearchInText = True
    Me.txtSammlung.SearchInValueMember = True
    Me.txtSammlung.SearchOnlyDisplayMember = False
    Me.txtSammlung.SelectOnFocus = True
    Me.txtSammlung.Size = New System.Drawing.Size(260, 24)
    Me.txtSammlung.SortDirection = System.ComponentModel.ListSortDirection.Ascending
    Me.txtSammlung.SortedColumn = ""
    Me.txtSammlung.TabIndex = 9
    Me.txtSammlung.TagExt = Nothing
    Me.txtSammlung.TextActiveBackColor = System.Drawing.Color.White
    Me.txtSammlung.TextBackColor = System.Drawing.Color.White
    Me.txtSammlung.TextBorderColor = Nothing
    Me.txtSammlung.TextColor = System.Drawing.Color.Black
    Me.txtSammlung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtSammlung.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtSammlung.Ticks = CType(0, Long)
    Me.txtSammlung.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
    Me.txtSammlung.Value = ""
    Me.txtSammlung.ValueMember = ""
    Me.txtSammlung.VisibleColumns = CType(resources.GetObject("txtSammlung.VisibleColumns"), System.Collections.Generic.List(Of String))
    Me.txtSammlung.WatermarkText = ""
    '
    'txtBestimmer
    '
    Me.txtBestimmer.AccessibleName = "Beobachter"
    Me.txtBestimmer.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.txtBestimmer.ButtonTabStop = False
    Me.txtBestimmer.ButtonToolTip = "Bestimmer suchen ..."
    Me.txtBestimmer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtBestimmer.DataFilter = ""
    Me.txtBestimmer.DataTable = Nothing
    Me.txtBestimmer.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
    Me.txtBestimmer.DisplayMember = ""
    Me.txtBestimmer.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtBestimmer.ExcludeSearchColumns = CType(resources.GetObject("txtBestimmer.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtBestimmer.InfoText = ""
    Me.txtBestimmer.IsButtonEnabled = True
    Me.txtBestimmer.IsClosePopupIfNone = True
    Me.txtBestimmer.IsLabelBold = False
    Me.txtBestimmer.IsLabelVisible = False
    Me.txtBestimmer.IsOpenPopupIfNone = True
    Me.txtBestimmer.IsReadOnly = False
    Me.txtBestimmer.IsResetTextOnValidate = True
    Me.txtBestimmer.IsShowActiveBackColor = False
    Me.txtBestimmer.IsShowAllIfNone = True
    Me.txtBestimmer.IsShowAllIfOnlyOneLeft = False
    Me.txtBestimmer.IsShowInfoTextTooltip = False
    Me.txtBestimmer.IsShowListToolTips = True
    Me.txtBestimmer.IsShowReadOnlyBackColor = True
    Me.txtBestimmer.IsSorted = True
    Me.txtBestimmer.Label = "Beobachter"
    Me.txtBestimmer.LabelWidth = 80
    Me.txtBestimmer.ListTimerInterval = 200
    Me.txtBestimmer.ListToolTipsDelay = 1000
    Me.txtBestimmer.ListToolTipsPositionDelta_X = 10
    Me.txtBestimmer.ListToolTipsPositionDelta_Y = 24
    Me.txtBestimmer.Location = New System.Drawing.Point(519, 24)
    Me.txtBestimmer.Margin = New System.Windows.Forms.Padding(0)
    Me.txtBestimmer.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtBestimmer.Name = "txtBestimmer"
    Me.txtBestimmer.OnlySearchColumns = CType(resources.GetObject("txtBestimmer.OnlySearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtBestimmer.OwnerForm = Nothing
    Me.txtBestimmer.PopupMinimumWidth = 300
    Me.txtBestimmer.SearchInText = True
    Me.txtBestimmer.SearchInValueMember = True
    Me.txtBestimmer.SearchOnlyDisplayMember = False
    Me.txtBestimmer.SelectOnFocus = True
    Me.txtBestimmer.Size = New System.Drawing.Size(260, 24)
    Me.txtBestimmer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
    Me.txtBestimmer.SortedColumn = ""
    Me.txtBestimmer.TabIndex = 4
    Me.txtBestimmer.TagExt = Nothing
    Me.txtBestimmer.TextActiveBackColor = System.Drawing.Color.White
    Me.txtBestimmer.TextBackColor = System.Drawing.Color.White
    Me.txtBestimmer.TextBorderColor = Nothing
    Me.txtBestimmer.TextColor = System.Drawing.Color.Black
    Me.txtBestimmer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtBestimmer.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtBestimmer.Ticks = CType(0, Long)
    Me.txtBestimmer.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
    Me.txtBestimmer.Value = ""
    Me.txtBestimmer.ValueMember = ""
    Me.txtBestimmer.VisibleColumns = CType(resources.GetObject("txtBestimmer.VisibleColumns"), System.Collections.Generic.List(Of String))
    Me.txtBestimmer.WatermarkText = ""
    '
    'lblMonat
    '
    Me.lblMonat.Location = New System.Drawing.Point(401, 0)
    Me.lblMonat.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
    Me.lblMonat.Name = "lblMonat"
    Me.lblMonat.Size = New System.Drawing.Size(73, 20)
    Me.lblMonat.TabIndex = 0
    Me.lblMonat.Values.Text = "Monat/Jahr"
    '
    'lblBestimmer
    '
    Me.lblBestimmer.Location = New System.Drawing.Point(401, 24)
    Me.lblBestimmer.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
    Me.lblBestimmer.Name = "lblBestimmer"
    Me.lblBestimmer.Size = New System.Drawing.Size(69, 20)
    Me.lblBestimmer.TabIndex = 11
    Me.lblBestimmer.Values.Text = "Bestimmer"
    '
    'lblDatum
    '
    Me.lblDatum.Location = New System.Drawing.Point(3, 0)
    Me.lblDatum.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblDatum.Name = "lblDatum"
    Me.lblDatum.Size = New System.Drawing.Size(47, 20)
    Me.lblDatum.TabIndex = 7
    Me.lblDatum.Values.Text = "Datum"
    '
    'lblHerkunft
    '
    Me.lblHerkunft.Location = New System.Drawing.Point(3, 72)
    Me.lblHerkunft.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblHerkunft.Name = "lblHerkunft"
    Me.lblHerkunft.Size = New System.Drawing.Size(58, 20)
    Me.lblHerkunft.TabIndex = 6
    Me.lblHerkunft.Values.Text = "Herkunft"
    '
    'lblQuelle
    '
    Me.lblQuelle.Location = New System.Drawing.Point(3, 48)
    Me.lblQuelle.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblQuelle.Name = "lblQuelle"
    Me.lblQuelle.Size = New System.Drawing.Size(46, 20)
    Me.lblQuelle.TabIndex = 5
    Me.lblQuelle.Values.Text = "Quelle"
    '
    'txtHerkunft
    '
    Me.txtHerkunft.AccessibleName = "Herkunft"
    Me.txtHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.txtHerkunft.ButtonTabStop = False
    Me.txtHerkunft.ButtonToolTip = "Herkunft suchen ..."
    Me.txtHerkunft.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtHerkunft.DataFilter = ""
    Me.txtHerkunft.DataTable = Nothing
    Me.txtHerkunft.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
    Me.txtHerkunft.DisplayMember = ""
    Me.txtHerkunft.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtHerkunft.ExcludeSearchColumns = CType(resources.GetObject("txtHerkunft.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtHerkunft.InfoText = ""
    Me.txtHerkunft.IsButtonEnabled = True
    Me.txtHerkunft.IsClosePopupIfNone = True
    Me.txtHerkunft.IsLabelBold = False
    Me.txtHerkunft.IsLabelVisible = False
    Me.txtHerkunft.IsOpenPopupIfNone = True
    Me.txtHerkunft.IsReadOnly = False
    Me.txtHerkunft.IsResetTextOnValidate = True
    Me.txtHerkunft.IsShowActiveBackColor = False
    Me.txtHerkunft.IsShowAllIfNone = True
    Me.txtHerkunft.IsShowAllIfOnlyOneLeft = False
    Me.txtHerkunft.IsShowInfoTextTooltip = False
    Me.txtHerkunft.IsShowListToolTips = True
    Me.txtHerkunft.IsShowReadOnlyBackColor = True
    Me.txtHerkunft.IsSorted = True
    Me.txtHerkunft.Label = "Herkunft"
    Me.txtHerkunft.LabelWidth = 80
    Me.txtHerkunft.ListTimerInterval = 200
    Me.txtHerkunft.ListToolTipsDelay = 1000
    Me.txtHerkunft.ListToolTipsPositionDelta_X = 10
    Me.txtHerkunft.ListToolTipsPositionDelta_Y = 24
    Me.txtHerkunft.Location = New System.Drawing.Point(130, 72)
    Me.txtHerkunft.Margin = New System.Windows.Forms.Padding(0)
    Me.txtHerkunft.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtHerkunft.Name = "txtHerkunft"
    Me.txtHerkunft.OnlySearchColumns = CType(resources.GetObject("txtHerkunft.OnlySearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtHerkunft.OwnerForm = Nothing
    Me.txtHerkunft.PopupMinimumWidth = 300
    Me.txtHerkunft.SearchInText = True
    Me.txtHerkunft.SearchInValueMember = True
    Me.txtHerkunft.SearchOnlyDisplayMember = False
    Me.txtHerkunft.SelectOnFocus = True
    Me.txtHerkunft.Size = New System.Drawing.Size(259, 24)
    Me.txtHerkunft.SortDirection = System.ComponentModel.ListSortDirection.Ascending
    Me.txtHerkunft.SortedColumn = ""
    Me.txtHerkunft.TabIndex = 10
    Me.txtHerkunft.TagExt = Nothing
    Me.txtHerkunft.TextActiveBackColor = System.Drawing.Color.White
    Me.txtHerkunft.TextBackColor = System.Drawing.Color.White
    Me.txtHerkunft.TextBorderColor = Nothing
    Me.txtHerkunft.TextColor = System.Drawing.Color.Black
    Me.txtHerkunft.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtHerkunft.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtHerkunft.Ticks = CType(0, Long)
    Me.txtHerkunft.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
    Me.txtHerkunft.Value = ""
    Me.txtHerkunft.ValueMember = ""
    Me.txtHerkunft.VisibleColumns = CType(resources.GetObject("txtHerkunft.VisibleColumns"), System.Collections.Generic.List(Of String))
    Me.txtHerkunft.WatermarkText = ""
    '
    'txtQuelle
    '
    Me.txtQuelle.AccessibleName = "Quelle"
    Me.txtQuelle.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.txtQuelle.ButtonTabStop = False
    Me.txtQuelle.ButtonToolTip = "Quelle suchen ..."
    Me.txtQuelle.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtQuelle.DataFilter = ""
    Me.txtQuelle.DataTable = Nothing
    Me.txtQuelle.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
    Me.txtQuelle.DisplayMember = ""
    Me.txtQuelle.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtQuelle.ExcludeSearchColumns = CType(resources.GetObject("txtQuelle.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtQuelle.InfoText = ""
    Me.txtQuelle.IsButtonEnabled = True
    Me.txtQuelle.IsClosePopupIfNone = True
    Me.txtQuelle.IsLabelBold = False
    Me.txtQuelle.IsLabelVisible = False
    Me.txtQuelle.IsOpenPopupIfNone = True
    Me.txtQuelle.IsReadOnly = False
    Me.txtQuelle.IsResetTextOnValidate = True
    Me.txtQuelle.IsShowActiveBackColor = False
    Me.txtQuelle.IsShowAllIfNone = True
    Me.txtQuelle.IsShowAllIfOnlyOneLeft = False
    Me.txtQuelle.IsShowInfoTextTooltip = False
    Me.txtQuelle.IsShowListToolTips = True
    Me.txtQuelle.IsShowReadOnlyBackColor = True
    Me.txtQuelle.IsSorted = True
    Me.txtQuelle.Label = "Quelle"
    Me.txtQuelle.LabelWidth = 80
    Me.txtQuelle.ListTimerInterval = 200
    Me.txtQuelle.ListToolTipsDelay = 1000
    Me.txtQuelle.ListToolTipsPositionDelta_X = 10
    Me.txtQuelle.ListToolTipsPositionDelta_Y = 24
    Me.txtQuelle.Location = New System.Drawing.Point(130, 48)
    Me.txtQuelle.Margin = New System.Windows.Forms.Padding(0)
    Me.txtQuelle.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtQuelle.Name = "txtQuelle"
    Me.txtQuelle.OnlySearchColumns = CType(resources.GetObject("txtQuelle.OnlySearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtQuelle.OwnerForm = Nothing
    Me.txtQuelle.PopupMinimumWidth = 300
    Me.txtQuelle.SearchInText = True
    Me.txtQuelle.SearchInValueMember = True
    Me.txtQuelle.SearchOnlyDisplayMember = False
    Me.txtQuelle.SelectOnFocus = True
    Me.txtQuelle.Size = New System.Drawing.Size(259, 24)
    Me.txtQuelle.SortDirection = System.ComponentModel.ListSortDirection.Ascending
    Me.txtQuelle.SortedColumn = ""
    Me.txtQuelle.TabIndex = 8
    Me.txtQuelle.TagExt = Nothing
    Me.txtQuelle.TextActiveBackColor = System.Drawing.Color.White
    Me.txtQuelle.TextBackColor = System.Drawing.Color.White
    Me.txtQuelle.TextBorderColor = Nothing
    Me.txtQuelle.TextColor = System.Drawing.Color.Black
    Me.txtQuelle.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtQuelle.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtQuelle.Ticks = CType(0, Long)
    Me.txtQuelle.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
    Me.txtQuelle.Value = ""
    Me.txtQuelle.ValueMember = ""
    Me.txtQuelle.VisibleColumns = CType(resources.GetObject("txtQuelle.VisibleColumns"), System.Collections.Generic.List(Of String))
    Me.txtQuelle.WatermarkText = ""
    '
    'txtBeobachter
    '
    Me.txtBeobachter.AccessibleName = "Beobachter"
    Me.txtBeobachter.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.txtBeobachter.ButtonTabStop = False
    Me.txtBeobachter.ButtonToolTip = "Beobachter suchen ..."
    Me.txtBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtBeobachter.DataFilter = ""
    Me.txtBeobachter.DataTable = Nothing
    Me.txtBeobachter.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
    Me.txtBeobachter.DisplayMember = ""
    Me.txtBeobachter.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtBeobachter.ExcludeSearchColumns = CType(resources.GetObject("txtBeobachter.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtBeobachter.InfoText = ""
    Me.txtBeobachter.IsButtonEnabled = True
    Me.txtBeobachter.IsClosePopupIfNone = True
    Me.txtBeobachter.IsLabelBold = False
    Me.txtBeobachter.IsLabelVisible = False
    Me.txtBeobachter.IsOpenPopupIfNone = True
    Me.txtBeobachter.IsReadOnly = False
    Me.txtBeobachter.IsResetTextOnValidate = True
    Me.txtBeobachter.IsShowActiveBackColor = False
    Me.txtBeobachter.IsShowAllIfNone = True
    Me.txtBeobachter.IsShowAllIfOnlyOneLeft = False
    Me.txtBeobachter.IsShowInfoTextTooltip = False
    Me.txtBeobachter.IsShowListToolTips = True
    Me.txtBeobachter.IsShowReadOnlyBackColor = True
    Me.txtBeobachter.IsSorted = True
    Me.txtBeobachter.Label = "Beobachter"
    Me.txtBeobachter.LabelWidth = 80
    Me.txtBeobachter.ListTimerInterval = 200
    Me.txtBeobachter.ListToolTipsDelay = 1000
    Me.txtBeobachter.ListToolTipsPositionDelta_X = 10
    Me.txtBeobachter.ListToolTipsPositionDelta_Y = 24
    Me.txtBeobachter.Location = New System.Drawing.Point(130, 24)
    Me.txtBeobachter.Margin = New System.Windows.Forms.Padding(0)
    Me.txtBeobachter.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtBeobachter.Name = "txtBeobachter"
    Me.txtBeobachter.OnlySearchColumns = CType(resources.GetObject("txtBeobachter.OnlySearchColumns"), System.Collections.Generic.List(Of String))
    Me.txtBeobachter.OwnerForm = Nothing
    Me.txtBeobachter.PopupMinimumWidth = 300
    Me.txtBeobachter.SearchInText = True
    Me.txtBeobachter.SearchInValueMember = True
    Me.txtBeobachter.SearchOnlyDisplayMember = False
    Me.txtBeobachter.SelectOnFocus = True
    Me.txtBeobachter.Size = New System.Drawing.Size(259, 24)
    Me.txtBeobachter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
    Me.txtBeobachter.SortedColumn = ""
    Me.txtBeobachter.TabIndex = 3
    Me.txtBeobachter.TagExt = Nothing
    Me.txtBeobachter.TextActiveBackColor = System.Drawing.Color.White
    Me.txtBeobachter.TextBackColor = System.Drawing.Color.White
    Me.txtBeobachter.TextBorderColor = Nothing
    Me.txtBeobachter.TextColor = System.Drawing.Color.Black
    Me.txtBeobachter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtBeobachter.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtBeobachter.Ticks = CType(0, Long)
    Me.txtBeobachter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
    Me.txtBeobachter.Value = ""
    Me.txtBeobachter.ValueMember = ""
    Me.txtBeobachter.VisibleColumns = CType(resources.GetObject("txtBeobachter.VisibleColumns"), System.Collections.Generic.List(Of String))
    Me.txtBeobachter.WatermarkText = ""
    '
    'lblBeobachter
    '
    Me.lblBeobachter.Location = New System.Drawing.Point(3, 24)
    Me.lblBeobachter.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblBeobachter.Name = "lblBeobachter"
    Me.lblBeobachter.Size = New System.Drawing.Size(72, 20)
    Me.lblBeobachter.TabIndex = 4
    Me.lblBeobachter.Values.Text = "Beobachter"
    '
    'panDatum
    '
    Me.panDatum.Controls.Add(Me.txtDatum)
    Me.panDatum.Dock = System.Windows.Forms.DockStyle.Fill
    Me.panDatum.Location = New System.Drawing.Point(130, 0)
    Me.panDatum.Margin = New System.Windows.Forms.Padding(0)
    Me.panDatum.Name = "panDatum"
    Me.panDatum.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
    Me.panDatum.Size = New System.Drawing.Size(259, 24)
    Me.panDatum.TabIndex = 0
    Me.panDatum.TabStop = True
    '
    'txtDatum
    '
    Me.txtDatum.AccessibleName = "Label1"
    Me.txtDatum.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtDatum.AllowedChars = "0123456789.: "
    Me.txtDatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtDatum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtDatum.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtDatum.BackGroundColor = System.Drawing.Color.Empty
    Me.txtDatum.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtDatum.ButtonImageUser = Nothing
    Me.txtDatum.ButtonTabStop = False
    Me.txtDatum.ButtonToolTip = "Datum auswählen ..."
    Me.txtDatum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtDatum.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
    Me.txtDatum.ContextMenuInt = Nothing
    Me.txtDatum.DisplayMember = ""
    Me.txtDatum.DisplayText = ""
    Me.txtDatum.DropDownWidth = 80
    Me.txtDatum.EingabeToolTip = ""
    Me.txtDatum.Einheit = "Label1"
    Me.txtDatum.EinheitWidth = 30
    Me.txtDatum.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtDatum.FileDialog_FilterIndex = 1
    Me.txtDatum.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtDatum.FileDialog_ShowNewFolderButton = True
    Me.txtDatum.ForeColor = System.Drawing.Color.Coral
    Me.txtDatum.IsButtonEnabled = True
    Me.txtDatum.IsButtonVisible = True
    Me.txtDatum.IsCheckForDistinctValues = True
    Me.txtDatum.IsCheckForListItems = False
    Me.txtDatum.IsDisableEvents = False
    Me.txtDatum.IsEinheitVisible = False
    Me.txtDatum.IsLabelBold = False
    Me.txtDatum.IsLabelVisible = False
    Me.txtDatum.IsMultiLine = False
    Me.txtDatum.IsReadOnly = False
    Me.txtDatum.IsShowActiveBackColor = False
    Me.txtDatum.IsShowReadOnlyBackColor = True
    Me.txtDatum.IsSorted = True
    Me.txtDatum.IsUseAdjustWidthComboBox = True
    Me.txtDatum.Label = "Label1"
    Me.txtDatum.LabelWidth = 120
    Me.txtDatum.Location = New System.Drawing.Point(0, 0)
    Me.txtDatum.Margin = New System.Windows.Forms.Padding(0)
    Me.txtDatum.MaxLength = 16
    Me.txtDatum.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtDatum.Name = "txtDatum"
    Me.txtDatum.OLEDBConnection = Nothing
    Me.txtDatum.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtDatum.SelectOnFocus = True
    Me.txtDatum.SelectSQL = ""
    Me.txtDatum.Size = New System.Drawing.Size(259, 21)
    Me.txtDatum.TabIndex = 0
    Me.txtDatum.TagExt = Nothing
    Me.txtDatum.TextActiveBackColor = System.Drawing.Color.White
    Me.txtDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtDatum.TextBackColor = System.Drawing.Color.White
    Me.txtDatum.TextBorderColor = Nothing
    Me.txtDatum.TextColor = System.Drawing.Color.Black
    Me.txtDatum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtDatum.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtDatum.Type = NORNERIO.Standard.Controls.Eingabe.eType.Datum
    Me.txtDatum.Value = ""
    Me.txtDatum.ValueMember = ""
    '
    'lblSammlung
    '
    Me.lblSammlung.Location = New System.Drawing.Point(401, 48)
    Me.lblSammlung.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
    Me.lblSammlung.Name = "lblSammlung"
    Me.lblSammlung.Size = New System.Drawing.Size(69, 20)
    Me.lblSammlung.TabIndex = 10
    Me.lblSammlung.Values.Text = "Sammlung"
    '
    'Monitoring_Wolf_Allgemein
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.ControlLightLight
    Me.Controls.Add(Me.tlpAllgemein)
    Me.Name = "Monitoring_Wolf_Allgemein"
    Me.Size = New System.Drawing.Size(779, 547)
    Me.tlpAllgemein.ResumeLayout(False)
    Me.tlpAllgemein.PerformLayout()
    CType(Me.panDatum, System.ComponentModel.ISupportInitialize).EndInit()
    Me.panDatum.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents tlpAllgemein As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents txtAktenzeichen As NORNERIO.Standard.Controls.Eingabe
  Friend WithEvents txtToleranz As NORNERIO.Standard.Controls.FilterTextBox
  Friend WithEvents txtQualitaet As NORNERIO.Standard.Controls.FilterTextBox
  Friend WithEvents txtTerritorium As NORNERIO.Standard.Controls.FilterTextBox
  Friend WithEvents txtShapeInfo As NORNERIO.Standard.Controls.Eingabe
  Friend WithEvents txtKoordinaten As NORNERIO.Standard.Controls.Eingabe
  Friend WithEvents txtNachweissicherheit As NORNERIO.Standard.Controls.FilterTextBox
  Friend WithEvents txtNachweissicherheit_Erstbewertung As NORNERIO.Standard.Controls.FilterTextBox
  Friend WithEvents txtOrtsbezeichnung As NORNERIO.Standard.Controls.Eingabe
  Friend WithEvents txtWeitereBeobachter As NORNERIO.Standard.Controls.Eingabe
  Friend WithEvents txtMonat As NORNERIO.Standard.Controls.Eingabe
  Friend WithEvents txtVerwendung As NORNERIO.Standard.Controls.FilterTextBox
  Friend WithEvents txtHerausgabe As NORNERIO.Standard.Controls.FilterTextBox
  Friend WithEvents txtSammlung As NORNERIO.Standard.Controls.FilterTextBox
  Friend WithEvents txtBestimmer As NORNERIO.Standard.Controls.FilterTextBox
  Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.FilterTextBox
  Friend WithEvents txtQuelle As NORNERIO.Standard.Controls.FilterTextBox
  Friend WithEvents txtBeobachter As NORNERIO.Standard.Controls.FilterTextBox
  Private WithEvents panDatum As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents txtDatum As NORNERIO.Standard.Controls.Eingabe
  Friend WithEvents lblAktenzeichen As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblToleranz As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblQualitaet As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblShapeInfo As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblNachweissicherheit As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblNachweissicherheit_Erstbewertung As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblTerritorium As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblKoordinaten As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblFundort As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblWeitereBeobachter As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblVerwendung As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblHerausgabe As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblMonat As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblBestimmer As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblDatum As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblHerkunft As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblQuelle As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblBeobachter As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblSammlung As ComponentFactory.Krypton.Toolkit.KryptonLabel

End Class
