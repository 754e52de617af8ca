Imports System.Drawing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Beobachtung_Allgemein
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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
        Me.PanelScroll = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtDatum = New DevExpress.XtraEditors.DateEdit()
        Me.txtMonat = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtBeobachter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBestimmer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtQuelle = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtSammlung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtSyncronisation = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtHerausgabe = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtVerwendung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtWeitereBeobachter = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtDatumsgenauigkeit = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtLiteratur = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMonat = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBestimmer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQuelle = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSammlung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSyncronisation = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerausgabe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerwendung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWeitereBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatumsgenauigkeit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLiteratur = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PanelScroll.SuspendLayout()
        CType(Me.txtDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMonat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBestimmer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQuelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSyncronisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWeitereBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatumsgenauigkeit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLiteratur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtDatum)
        Me.LayoutMain.Controls.Add(Me.txtMonat)
        Me.LayoutMain.Controls.Add(Me.txtBeobachter)
        Me.LayoutMain.Controls.Add(Me.txtBestimmer)
        Me.LayoutMain.Controls.Add(Me.txtQuelle)
        Me.LayoutMain.Controls.Add(Me.txtSammlung)
        Me.LayoutMain.Controls.Add(Me.txtHerkunft)
        Me.LayoutMain.Controls.Add(Me.txtSyncronisation)
        Me.LayoutMain.Controls.Add(Me.txtHerausgabe)
        Me.LayoutMain.Controls.Add(Me.txtVerwendung)
        Me.LayoutMain.Controls.Add(Me.txtWeitereBeobachter)
        Me.LayoutMain.Controls.Add(Me.txtDatumsgenauigkeit)
        Me.LayoutMain.Controls.Add(Me.txtLiteratur)
        Me.LayoutMain.AutoScroll = False
        Me.LayoutMain.AutoSize = True
        Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutMain.Location = New Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New Size(518, 252)
        Me.LayoutMain.TabIndex = 0
        '
        'txtDatum
        '
        Me.txtDatum.AccessibleDescription = "Datum der Beobachtung"
        Me.txtDatum.AccessibleName = "Datum"
        Me.txtDatum.EditValue = Nothing
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatum.Properties.CalendarTimeEditing = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtDatum.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatum.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        Me.txtDatum.Properties.DisplayFormat.FormatString = "dd.MM.yyyy HH:mm"
        Me.txtDatum.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.txtDatum.Properties.Mask.EditMask = "dd.MM.yyyy HH:mm"
        Me.txtDatum.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtDatum.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDatum.Properties.MaxLength = 16
        Me.txtDatum.Properties.NullText = ""
        Me.txtDatum.Properties.ShowClear = True
        Me.txtDatum.Properties.ShowToday = True
        Me.txtDatum.TabIndex = 0
        '
        'txtMonat
        '
        Me.txtMonat.AccessibleDescription = "Monat und Jahr, wenn kein genaues Datum vorliegt"
        Me.txtMonat.AccessibleName = "Monat/Jahr"
        Me.txtMonat.IsButtonVisible = False
        Me.txtMonat.Name = "txtMonat"
        Me.txtMonat.TabIndex = 1
        Me.txtMonat.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtBeobachter
        '
        Me.txtBeobachter.AccessibleDescription = "Person, die beobachtet hat"
        Me.txtBeobachter.AccessibleName = "Beobachter"
        Me.txtBeobachter.ButtonToolTip = "Beobachter suchen..."
        Me.txtBeobachter.Name = "txtBeobachter"
        Me.txtBeobachter.TabIndex = 3
        Me.txtBeobachter.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtBestimmer
        '
        Me.txtBestimmer.AccessibleDescription = "Person, die die Art bestimmt hat"
        Me.txtBestimmer.AccessibleName = "Bestimmer"
        Me.txtBestimmer.ButtonToolTip = "Bestimmer suchen..."
        Me.txtBestimmer.Name = "txtBestimmer"
        Me.txtBestimmer.TabIndex = 4
        Me.txtBestimmer.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtQuelle
        '
        Me.txtQuelle.AccessibleDescription = "Quelle der Beobachtung"
        Me.txtQuelle.AccessibleName = "Quelle"
        Me.txtQuelle.ButtonToolTip = "Quelle suchen..."
        Me.txtQuelle.MaxLength = 255
        Me.txtQuelle.Name = "txtQuelle"
        Me.txtQuelle.TabIndex = 6
        Me.txtQuelle.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtSammlung
        '
        Me.txtSammlung.AccessibleDescription = "Sammlung, zu der die Beobachtung gehört"
        Me.txtSammlung.AccessibleName = "Sammlung"
        Me.txtSammlung.ButtonToolTip = "Sammlung suchen..."
        Me.txtSammlung.Name = "txtSammlung"
        Me.txtSammlung.TabIndex = 7
        Me.txtSammlung.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleDescription = "Herkunft der Daten"
        Me.txtHerkunft.AccessibleName = "Herkunft"
        Me.txtHerkunft.ButtonToolTip = "Herkunft suchen..."
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.TabIndex = 8
        Me.txtHerkunft.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtSyncronisation
        '
        Me.txtSyncronisation.AccessibleDescription = "Synchronisation der Beobachtung"
        Me.txtSyncronisation.AccessibleName = "Synchronisation"
        Me.txtSyncronisation.ButtonToolTip = "Synchronisation suchen..."
        Me.txtSyncronisation.Name = "txtSyncronisation"
        Me.txtSyncronisation.TabIndex = 9
        Me.txtSyncronisation.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtHerausgabe
        '
        Me.txtHerausgabe.AccessibleDescription = "Genauigkeit, mit der die Beobachtung herausgegeben wird"
        Me.txtHerausgabe.AccessibleName = "Herausgabe"
        Me.txtHerausgabe.ButtonToolTip = "Herausgabegenauigkeit suchen..."
        Me.txtHerausgabe.Name = "txtHerausgabe"
        Me.txtHerausgabe.TabIndex = 10
        Me.txtHerausgabe.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtVerwendung
        '
        Me.txtVerwendung.AccessibleDescription = "Verwendung der Beobachtung"
        Me.txtVerwendung.AccessibleName = "Verwendung"
        Me.txtVerwendung.ButtonToolTip = "Verwendung suchen..."
        Me.txtVerwendung.Name = "txtVerwendung"
        Me.txtVerwendung.TabIndex = 11
        Me.txtVerwendung.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtWeitereBeobachter
        '
        Me.txtWeitereBeobachter.AccessibleDescription = "Weitere beteiligte Beobachter"
        Me.txtWeitereBeobachter.AccessibleName = "Weitere Beobachter"
        Me.txtWeitereBeobachter.IsButtonVisible = False
        Me.txtWeitereBeobachter.IsSorted = False
        Me.txtWeitereBeobachter.MaxLength = 255
        Me.txtWeitereBeobachter.Name = "txtWeitereBeobachter"
        Me.txtWeitereBeobachter.TabIndex = 5
        Me.txtWeitereBeobachter.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtDatumsgenauigkeit
        '
        Me.txtDatumsgenauigkeit.AccessibleDescription = "Genauigkeit der Datumsangabe"
        Me.txtDatumsgenauigkeit.AccessibleName = "Datumsgenauigkeit"
        Me.txtDatumsgenauigkeit.ButtonToolTip = "Datumsgenauigkeit suchen..."
        Me.txtDatumsgenauigkeit.Name = "txtDatumsgenauigkeit"
        Me.txtDatumsgenauigkeit.TabIndex = 2
        Me.txtDatumsgenauigkeit.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtLiteratur
        '
        Me.txtLiteratur.AccessibleDescription = "Literaturangabe zur Beobachtung"
        Me.txtLiteratur.AccessibleName = "Literatur"
        Me.txtLiteratur.ButtonToolTip = "Literatur bearbeiten..."
        Me.txtLiteratur.IsButtonVisible = True
        Me.txtLiteratur.IsReadOnly = True
        Me.txtLiteratur.IsSorted = False
        Me.txtLiteratur.Name = "txtLiteratur"
        Me.txtLiteratur.TabIndex = 12
        Me.txtLiteratur.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatum, Me.itemMonat, Me.itemDatumsgenauigkeit, Me.itemBeobachter, Me.itemBestimmer, Me.itemWeitereBeobachter, Me.itemQuelle, Me.itemSammlung, Me.itemHerkunft, Me.itemSyncronisation, Me.itemHerausgabe, Me.itemVerwendung, Me.itemLiteratur})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}, New DevExpress.XtraLayout.ColumnDefinition With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Me.Root.Size = New Size(518, 252)
        Me.Root.Text = "Allgemeine Angaben"
        Me.Root.TextVisible = True
        '
        'itemDatum
        '
        Me.itemDatum.Control = Me.txtDatum
        Me.itemDatum.Location = New Point(0, 0)
        Me.itemDatum.Name = "itemDatum"
        Me.itemDatum.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemDatum.OptionsTableLayoutItem.RowIndex = 0
        Me.itemDatum.Size = New Size(259, 24)
        Me.itemDatum.Text = "Datum"
        '
        'itemMonat
        '
        Me.itemMonat.Control = Me.txtMonat
        Me.itemMonat.Location = New Point(259, 0)
        Me.itemMonat.Name = "itemMonat"
        Me.itemMonat.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemMonat.OptionsTableLayoutItem.RowIndex = 0
        Me.itemMonat.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemMonat.Size = New Size(259, 24)
        Me.itemMonat.Text = "Monat/Jahr"
        '
        'itemDatumsgenauigkeit
        '
        Me.itemDatumsgenauigkeit.Control = Me.txtDatumsgenauigkeit
        Me.itemDatumsgenauigkeit.Location = New Point(0, 24)
        Me.itemDatumsgenauigkeit.Name = "itemDatumsgenauigkeit"
        Me.itemDatumsgenauigkeit.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemDatumsgenauigkeit.OptionsTableLayoutItem.RowIndex = 1
        Me.itemDatumsgenauigkeit.Size = New Size(518, 24)
        Me.itemDatumsgenauigkeit.Text = "Datumsgenauigk."
        '
        'itemBeobachter
        '
        Me.itemBeobachter.Control = Me.txtBeobachter
        Me.itemBeobachter.Location = New Point(0, 48)
        Me.itemBeobachter.Name = "itemBeobachter"
        Me.itemBeobachter.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemBeobachter.OptionsTableLayoutItem.RowIndex = 2
        Me.itemBeobachter.Size = New Size(259, 24)
        Me.itemBeobachter.Text = "Beobachter"
        '
        'itemBestimmer
        '
        Me.itemBestimmer.Control = Me.txtBestimmer
        Me.itemBestimmer.Location = New Point(259, 48)
        Me.itemBestimmer.Name = "itemBestimmer"
        Me.itemBestimmer.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemBestimmer.OptionsTableLayoutItem.RowIndex = 2
        Me.itemBestimmer.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemBestimmer.Size = New Size(259, 24)
        Me.itemBestimmer.Text = "Bestimmer"
        '
        'itemWeitereBeobachter
        '
        Me.itemWeitereBeobachter.Control = Me.txtWeitereBeobachter
        Me.itemWeitereBeobachter.Location = New Point(0, 72)
        Me.itemWeitereBeobachter.Name = "itemWeitereBeobachter"
        Me.itemWeitereBeobachter.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemWeitereBeobachter.OptionsTableLayoutItem.RowIndex = 3
        Me.itemWeitereBeobachter.Size = New Size(518, 24)
        Me.itemWeitereBeobachter.Text = "Weitere Beob."
        '
        'itemQuelle
        '
        Me.itemQuelle.Control = Me.txtQuelle
        Me.itemQuelle.Location = New Point(0, 96)
        Me.itemQuelle.Name = "itemQuelle"
        Me.itemQuelle.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemQuelle.OptionsTableLayoutItem.RowIndex = 4
        Me.itemQuelle.Size = New Size(259, 24)
        Me.itemQuelle.Text = "Quelle"
        '
        'itemSammlung
        '
        Me.itemSammlung.Control = Me.txtSammlung
        Me.itemSammlung.Location = New Point(259, 96)
        Me.itemSammlung.Name = "itemSammlung"
        Me.itemSammlung.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemSammlung.OptionsTableLayoutItem.RowIndex = 4
        Me.itemSammlung.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemSammlung.Size = New Size(259, 24)
        Me.itemSammlung.Text = "Sammlung"
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.txtHerkunft
        Me.itemHerkunft.Location = New Point(0, 120)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemHerkunft.OptionsTableLayoutItem.RowIndex = 5
        Me.itemHerkunft.Size = New Size(259, 24)
        Me.itemHerkunft.Text = "Herkunft"
        '
        'itemSyncronisation
        '
        Me.itemSyncronisation.Control = Me.txtSyncronisation
        Me.itemSyncronisation.Location = New Point(259, 120)
        Me.itemSyncronisation.Name = "itemSyncronisation"
        Me.itemSyncronisation.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemSyncronisation.OptionsTableLayoutItem.RowIndex = 5
        Me.itemSyncronisation.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemSyncronisation.Size = New Size(259, 24)
        Me.itemSyncronisation.Text = "Synchronisation"
        '
        'itemHerausgabe
        '
        Me.itemHerausgabe.Control = Me.txtHerausgabe
        Me.itemHerausgabe.Location = New Point(0, 144)
        Me.itemHerausgabe.Name = "itemHerausgabe"
        Me.itemHerausgabe.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemHerausgabe.OptionsTableLayoutItem.RowIndex = 6
        Me.itemHerausgabe.Size = New Size(259, 24)
        Me.itemHerausgabe.Text = "Herausgabe"
        Me.itemHerausgabe.OptionsToolTip.ToolTip = "Herausgabegenauigkeit: Genauigkeit, mit der die Beobachtung herausgegeben wird"
        '
        'itemVerwendung
        '
        Me.itemVerwendung.Control = Me.txtVerwendung
        Me.itemVerwendung.Location = New Point(259, 144)
        Me.itemVerwendung.Name = "itemVerwendung"
        Me.itemVerwendung.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemVerwendung.OptionsTableLayoutItem.RowIndex = 6
        Me.itemVerwendung.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemVerwendung.Size = New Size(259, 24)
        Me.itemVerwendung.Text = "Verwendung"
        '
        'itemLiteratur
        '
        Me.itemLiteratur.Control = Me.txtLiteratur
        Me.itemLiteratur.Location = New Point(0, 168)
        Me.itemLiteratur.Name = "itemLiteratur"
        Me.itemLiteratur.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemLiteratur.OptionsTableLayoutItem.RowIndex = 7
        Me.itemLiteratur.Size = New Size(518, 24)
        Me.itemLiteratur.Text = "Literatur"
        '
        'PanelScroll
        '
        Me.PanelScroll.AutoScroll = True
        Me.PanelScroll.Controls.Add(Me.LayoutMain)
        Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScroll.Location = New Point(0, 0)
        Me.PanelScroll.Name = "PanelScroll"
        Me.PanelScroll.Size = New Size(518, 252)
        Me.PanelScroll.TabIndex = 1
        Me.PanelScroll.TabStop = False
        '
        'Beobachtung_Allgemein
        '
        Me.AutoInhaltshoehe = True
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.PanelScroll)
        Me.Name = "Beobachtung_Allgemein"
        Me.Size = New Size(518, 252)
        CType(Me.txtDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMonat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBestimmer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQuelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSyncronisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWeitereBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatumsgenauigkeit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLiteratur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelScroll.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelScroll As XtraScrollableControl
    Friend WithEvents LayoutMain As LayoutControl
    Friend WithEvents Root As LayoutControlGroup
    Friend WithEvents txtDatum As DateEdit
    Friend WithEvents txtMonat As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtBeobachter As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtBestimmer As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtQuelle As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtSammlung As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtSyncronisation As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtHerausgabe As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtVerwendung As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtWeitereBeobachter As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtDatumsgenauigkeit As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtLiteratur As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemDatum As LayoutControlItem
    Friend WithEvents itemMonat As LayoutControlItem
    Friend WithEvents itemBeobachter As LayoutControlItem
    Friend WithEvents itemBestimmer As LayoutControlItem
    Friend WithEvents itemQuelle As LayoutControlItem
    Friend WithEvents itemSammlung As LayoutControlItem
    Friend WithEvents itemHerkunft As LayoutControlItem
    Friend WithEvents itemSyncronisation As LayoutControlItem
    Friend WithEvents itemHerausgabe As LayoutControlItem
    Friend WithEvents itemVerwendung As LayoutControlItem
    Friend WithEvents itemWeitereBeobachter As LayoutControlItem
    Friend WithEvents itemDatumsgenauigkeit As LayoutControlItem
    Friend WithEvents itemLiteratur As LayoutControlItem
End Class
End Namespace
