Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils

Namespace Components.Forms.DevEx
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class frmProgress
        Inherits frmBase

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
            LayoutMain = New LayoutControl()
            gridLogs = New GridControl()
            viewLogs = New GridView()
            colImg = New GridColumn()
            repImg = New RepositoryItemPictureEdit()
            colType = New GridColumn()
            colUhrzeit = New GridColumn()
            colLog = New GridColumn()
            cmdSaveLogs = New SimpleButton()
            picStatus = New PictureEdit()
            lblInfoText = New LabelControl()
            lblProzent = New LabelControl()
            barProgress = New ProgressBarControl()
            barProgressMarquee = New MarqueeProgressBarControl()
            barMaster = New ProgressBarControl()
            barMasterMarquee = New MarqueeProgressBarControl()
            Root = New LayoutControlGroup()
            itemMaster = New LayoutControlItem()
            itemMasterMarquee = New LayoutControlItem()
            groupInfo = New LayoutControlGroup()
            itemStatus = New LayoutControlItem()
            itemInfoText = New LayoutControlItem()
            itemProzent = New LayoutControlItem()
            itemProgress = New LayoutControlItem()
            itemProgressMarquee = New LayoutControlItem()
            groupLogs = New LayoutControlGroup()
            itemSaveLogs = New LayoutControlItem()
            itemSaveSpace = New EmptySpaceItem()
            itemGrid = New LayoutControlItem()
            EmptySpace = New EmptySpaceItem()
            FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
            CType(LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
            LayoutMain.SuspendLayout()
            CType(gridLogs, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(viewLogs, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(repImg, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(picStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(barProgress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(barProgressMarquee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(barMaster.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(barMasterMarquee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Root, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(itemMaster, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(itemMasterMarquee, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(groupInfo, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(itemStatus, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(itemInfoText, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(itemProzent, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(itemProgress, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(itemProgressMarquee, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(groupLogs, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(itemSaveLogs, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(itemSaveSpace, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(EmptySpace, System.ComponentModel.ISupportInitialize).BeginInit()
            SuspendLayout()
            ' 
            ' LayoutMain
            ' 
            LayoutMain.Controls.Add(gridLogs)
            LayoutMain.Controls.Add(cmdSaveLogs)
            LayoutMain.Controls.Add(picStatus)
            LayoutMain.Controls.Add(lblInfoText)
            LayoutMain.Controls.Add(lblProzent)
            LayoutMain.Controls.Add(barProgress)
            LayoutMain.Controls.Add(barProgressMarquee)
            LayoutMain.Controls.Add(barMaster)
            LayoutMain.Controls.Add(barMasterMarquee)
            LayoutMain.Dock = DockStyle.Fill
            LayoutMain.Location = New Point(0, 0)
            LayoutMain.Name = "LayoutMain"
            LayoutMain.Root = Root
            LayoutMain.Size = New Size(453, 350)
            LayoutMain.TabIndex = 0
            ' 
            ' gridLogs
            ' 
            gridLogs.AccessibleDescription = "Liste der Meldungen zum Ablauf mit Uhrzeit und Art der Meldung."
            gridLogs.AccessibleName = "Ereignisse"
            gridLogs.Location = New Point(24, 175)
            gridLogs.MainView = viewLogs
            gridLogs.Name = "gridLogs"
            gridLogs.RepositoryItems.AddRange(New RepositoryItem() {repImg})
            gridLogs.Size = New Size(405, 141)
            gridLogs.TabIndex = 8
            gridLogs.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {viewLogs})
            ' 
            ' viewLogs
            ' 
            viewLogs.Columns.AddRange(New GridColumn() {colImg, colType, colUhrzeit, colLog})
            viewLogs.GridControl = gridLogs
            viewLogs.Name = "viewLogs"
            viewLogs.OptionsBehavior.Editable = False
            viewLogs.OptionsCustomization.AllowFilter = False
            viewLogs.OptionsCustomization.AllowGroup = False
            viewLogs.OptionsCustomization.AllowSort = False
            viewLogs.OptionsSelection.EnableAppearanceFocusedCell = False
            viewLogs.OptionsView.ShowGroupPanel = False
            viewLogs.OptionsView.ShowIndicator = False
            ' 
            ' colImg
            ' 
            colImg.Caption = " "
            colImg.ColumnEdit = repImg
            colImg.FieldName = "Img"
            colImg.MaxWidth = 30
            colImg.MinWidth = 30
            colImg.Name = "colImg"
            colImg.OptionsColumn.AllowEdit = False
            colImg.Visible = True
            colImg.VisibleIndex = 0
            colImg.Width = 30
            ' 
            ' repImg
            ' 
            repImg.Name = "repImg"
            ' 
            ' colType
            ' 
            colType.Caption = "Type"
            colType.FieldName = "Type"
            colType.Name = "colType"
            colType.OptionsColumn.AllowEdit = False
            ' 
            ' colUhrzeit
            ' 
            colUhrzeit.Caption = "Uhrzeit"
            colUhrzeit.FieldName = "Uhrzeit"
            colUhrzeit.Name = "colUhrzeit"
            colUhrzeit.OptionsColumn.AllowEdit = False
            colUhrzeit.OptionsColumn.FixedWidth = True
            colUhrzeit.ToolTip = "Uhrzeit"
            colUhrzeit.Visible = True
            colUhrzeit.VisibleIndex = 1
            colUhrzeit.Width = 70
            ' 
            ' colLog
            ' 
            colLog.Caption = "Ereignis"
            colLog.FieldName = "Log"
            colLog.Name = "colLog"
            colLog.OptionsColumn.AllowEdit = False
            colLog.ToolTip = "Ereignis"
            colLog.Visible = True
            colLog.VisibleIndex = 2
            colLog.Width = 325
            ' 
            ' cmdSaveLogs
            ' 
            cmdSaveLogs.AccessibleDescription = "Speichert die angezeigten Meldungen in einer Protokolldatei."
            cmdSaveLogs.AccessibleName = "Protokoll speichern"
            cmdSaveLogs.Location = New Point(24, 149)
            cmdSaveLogs.Name = "cmdSaveLogs"
            cmdSaveLogs.Size = New Size(120, 22)
            cmdSaveLogs.StyleController = LayoutMain
            cmdSaveLogs.TabIndex = 7
            cmdSaveLogs.Text = "Protokoll &speichern"
            ' 
            ' picStatus
            ' 
            picStatus.Location = New Point(12, 50)
            picStatus.Name = "picStatus"
            picStatus.Properties.AccessibleDescription = "Zeigt den Stand des Vorgangs als Sinnbild."
            picStatus.Properties.AccessibleName = "Statussymbol"
            picStatus.Properties.AllowFocused = False
            picStatus.Properties.Appearance.BackColor = Color.Transparent
            picStatus.Properties.Appearance.Options.UseBackColor = True
            picStatus.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            picStatus.Properties.NullText = " "
            picStatus.Properties.ShowMenu = False
            picStatus.Size = New Size(24, 24)
            picStatus.StyleController = LayoutMain
            picStatus.TabIndex = 2
            ' 
            ' lblInfoText
            ' 
            lblInfoText.AccessibleDescription = "Beschreibt den gerade laufenden Arbeitsschritt."
            lblInfoText.AutoSizeMode = LabelAutoSizeMode.Vertical
            lblInfoText.Location = New Point(40, 50)
            lblInfoText.Name = "lblInfoText"
            lblInfoText.Size = New Size(337, 13)
            lblInfoText.StyleController = LayoutMain
            lblInfoText.TabIndex = 3
            ' 
            ' lblProzent
            ' 
            lblProzent.AccessibleDescription = "Zeigt den Fortschritt in Prozent."
            lblProzent.Appearance.Options.UseTextOptions = True
            lblProzent.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
            lblProzent.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
            lblProzent.Location = New Point(381, 50)
            lblProzent.Name = "lblProzent"
            lblProzent.Size = New Size(60, 24)
            lblProzent.StyleController = LayoutMain
            lblProzent.TabIndex = 4
            ' 
            ' barProgress
            ' 
            barProgress.Location = New Point(12, 78)
            barProgress.Name = "barProgress"
            barProgress.Properties.AccessibleDescription = "Zeigt den Fortschritt des laufenden Vorgangs."
            barProgress.Properties.AccessibleName = "Fortschritt"
            barProgress.Size = New Size(429, 15)
            barProgress.StyleController = LayoutMain
            barProgress.TabIndex = 5
            ' 
            ' barProgressMarquee
            ' 
            barProgressMarquee.EditValue = 0
            barProgressMarquee.Location = New Point(12, 97)
            barProgressMarquee.Name = "barProgressMarquee"
            barProgressMarquee.Properties.AccessibleDescription = "Zeigt an, dass der Vorgang läuft, ohne den Anteil zu beziffern."
            barProgressMarquee.Properties.AccessibleName = "Fortschritt ohne Anteil"
            barProgressMarquee.Size = New Size(429, 15)
            barProgressMarquee.StyleController = LayoutMain
            barProgressMarquee.TabIndex = 6
            ' 
            ' barMaster
            ' 
            barMaster.Location = New Point(12, 12)
            barMaster.Name = "barMaster"
            barMaster.Properties.AccessibleDescription = "Zeigt den Fortschritt über alle Teilschritte hinweg."
            barMaster.Properties.AccessibleName = "Gesamtfortschritt"
            barMaster.Size = New Size(429, 15)
            barMaster.StyleController = LayoutMain
            barMaster.TabIndex = 0
            ' 
            ' barMasterMarquee
            ' 
            barMasterMarquee.EditValue = 0
            barMasterMarquee.Location = New Point(12, 31)
            barMasterMarquee.Name = "barMasterMarquee"
            barMasterMarquee.Properties.AccessibleDescription = "Zeigt an, dass der Gesamtvorgang läuft, ohne den Anteil zu beziffern."
            barMasterMarquee.Properties.AccessibleName = "Gesamtfortschritt ohne Anteil"
            barMasterMarquee.Size = New Size(429, 15)
            barMasterMarquee.StyleController = LayoutMain
            barMasterMarquee.TabIndex = 1
            ' 
            ' Root
            ' 
            Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
            Root.GroupBordersVisible = False
            Root.Items.AddRange(New BaseLayoutItem() {itemMaster, itemMasterMarquee, itemProgress, itemProgressMarquee, groupInfo, groupLogs, EmptySpace})
            Root.Name = "Root"
            Root.Size = New Size(453, 350)
            Root.TextVisible = False
            ' 
            ' itemMaster
            ' 
            itemMaster.Control = barMaster
            itemMaster.Location = New Point(0, 0)
            itemMaster.Name = "itemMaster"
            itemMaster.Size = New Size(433, 19)
            itemMaster.TextVisible = False
            ' 
            ' itemMasterMarquee
            ' 
            itemMasterMarquee.Control = barMasterMarquee
            itemMasterMarquee.Location = New Point(0, 19)
            itemMasterMarquee.Name = "itemMasterMarquee"
            itemMasterMarquee.Size = New Size(433, 19)
            itemMasterMarquee.TextVisible = False
            itemMasterMarquee.Visibility = LayoutVisibility.Never
            ' 
            ' groupInfo
            ' 
            groupInfo.GroupBordersVisible = False
            groupInfo.Items.AddRange(New BaseLayoutItem() {itemStatus, itemInfoText, itemProzent})
            groupInfo.Location = New Point(0, 76)
            groupInfo.Name = "groupInfo"
            groupInfo.Size = New Size(433, 28)
            groupInfo.TextVisible = False
            ' 
            ' itemStatus
            ' 
            itemStatus.Control = picStatus
            itemStatus.Location = New Point(0, 0)
            itemStatus.MaxSize = New Size(28, 28)
            itemStatus.MinSize = New Size(28, 28)
            itemStatus.Name = "itemStatus"
            itemStatus.Size = New Size(28, 28)
            itemStatus.SizeConstraintsType = SizeConstraintsType.Custom
            itemStatus.TextVisible = False
            itemStatus.Visibility = LayoutVisibility.Never
            ' 
            ' itemInfoText
            ' 
            itemInfoText.Control = lblInfoText
            itemInfoText.Location = New Point(28, 0)
            itemInfoText.Name = "itemInfoText"
            itemInfoText.Size = New Size(341, 28)
            itemInfoText.TextVisible = False
            ' 
            ' itemProzent
            ' 
            itemProzent.Control = lblProzent
            itemProzent.Location = New Point(369, 0)
            itemProzent.MaxSize = New Size(64, 0)
            itemProzent.MinSize = New Size(64, 17)
            itemProzent.Name = "itemProzent"
            itemProzent.Size = New Size(64, 28)
            itemProzent.SizeConstraintsType = SizeConstraintsType.Custom
            itemProzent.TextVisible = False
            ' 
            ' itemProgress
            ' 
            itemProgress.Control = barProgress
            itemProgress.Location = New Point(0, 38)
            itemProgress.Name = "itemProgress"
            itemProgress.Size = New Size(433, 19)
            itemProgress.TextVisible = False
            ' 
            ' itemProgressMarquee
            ' 
            itemProgressMarquee.Control = barProgressMarquee
            itemProgressMarquee.Location = New Point(0, 57)
            itemProgressMarquee.Name = "itemProgressMarquee"
            itemProgressMarquee.Size = New Size(433, 19)
            itemProgressMarquee.TextVisible = False
            itemProgressMarquee.Visibility = LayoutVisibility.Never
            ' 
            ' groupLogs
            ' 
            groupLogs.Items.AddRange(New BaseLayoutItem() {itemSaveLogs, itemSaveSpace, itemGrid})
            groupLogs.Location = New Point(0, 104)
            groupLogs.Name = "groupLogs"
            groupLogs.Size = New Size(433, 216)
            groupLogs.Text = "Ereignisse"
            ' 
            ' itemSaveLogs
            ' 
            itemSaveLogs.Control = cmdSaveLogs
            itemSaveLogs.Location = New Point(0, 0)
            itemSaveLogs.MaxSize = New Size(124, 26)
            itemSaveLogs.MinSize = New Size(124, 26)
            itemSaveLogs.Name = "itemSaveLogs"
            itemSaveLogs.Size = New Size(124, 26)
            itemSaveLogs.SizeConstraintsType = SizeConstraintsType.Custom
            itemSaveLogs.TextVisible = False
            ' 
            ' itemSaveSpace
            ' 
            itemSaveSpace.Location = New Point(124, 0)
            itemSaveSpace.Name = "itemSaveSpace"
            itemSaveSpace.Size = New Size(285, 26)
            ' 
            ' itemGrid
            ' 
            itemGrid.Control = gridLogs
            itemGrid.Location = New Point(0, 26)
            itemGrid.Name = "itemGrid"
            itemGrid.Size = New Size(409, 145)
            itemGrid.TextVisible = False
            ' 
            ' EmptySpace
            ' 
            EmptySpace.Location = New Point(0, 320)
            EmptySpace.Name = "EmptySpace"
            EmptySpace.Size = New Size(433, 10)
            ' 
            ' FormFooter
            ' 
            FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit der Schaltfläche zum Abbrechen."
            FormFooter.AccessibleName = "Fußleiste"
            FormFooter.ApplyButtonEnabled = True
            FormFooter.ApplyButtonText = "&Übernehmen"
            FormFooter.ApplyButtonVisible = False
            FormFooter.AutoMinimumSize = False
            FormFooter.CancelButtonEnabled = True
            FormFooter.CancelButtonText = TextAbbrechen
            FormFooter.CancelButtonVisible = True
            FormFooter.Dock = DockStyle.Bottom
            FormFooter.HelpButtonEnabled = True
            FormFooter.HelpButtonText = "&Hilfe"
            FormFooter.HelpButtonVisible = False
            FormFooter.LabelText = ""
            FormFooter.LabelVisible = False
            FormFooter.Location = New Point(0, 350)
            FormFooter.MaximumSize = New Size(0, 44)
            FormFooter.MinimumSize = New Size(446, 44)
            FormFooter.Name = "FormFooter"
            FormFooter.OKButtonEnabled = True
            FormFooter.OKButtonText = "&OK"
            FormFooter.OKButtonVisible = False
            FormFooter.ProgressMaximum = 100
            FormFooter.ProgressMinimum = 0
            FormFooter.ProgressStep = 10
            FormFooter.ProgressValue = 0
            FormFooter.ProgressVisible = False
            FormFooter.Size = New Size(453, 44)
            FormFooter.TabIndex = 1
            ' 
            ' frmProgress
            ' 
            AutoScaleDimensions = New SizeF(6F, 13F)
            AutoScaleMode = AutoScaleMode.Font
            ClientSize = New Size(453, 394)
            ControlBox = False
            Controls.Add(LayoutMain)
            Controls.Add(FormFooter)
            FormBorderStyle = FormBorderStyle.FixedDialog
            IconOptions.ShowIcon = False
            MaximizeBox = False
            MinimizeBox = False
            MinimumSize = New Size(448, 395)
            Name = "frmProgress"
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterScreen
            Text = " "
            CType(LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
            LayoutMain.ResumeLayout(False)
            CType(gridLogs, System.ComponentModel.ISupportInitialize).EndInit()
            CType(viewLogs, System.ComponentModel.ISupportInitialize).EndInit()
            CType(repImg, System.ComponentModel.ISupportInitialize).EndInit()
            CType(picStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
            CType(barProgress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
            CType(barProgressMarquee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
            CType(barMaster.Properties, System.ComponentModel.ISupportInitialize).EndInit()
            CType(barMasterMarquee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Root, System.ComponentModel.ISupportInitialize).EndInit()
            CType(itemMaster, System.ComponentModel.ISupportInitialize).EndInit()
            CType(itemMasterMarquee, System.ComponentModel.ISupportInitialize).EndInit()
            CType(groupInfo, System.ComponentModel.ISupportInitialize).EndInit()
            CType(itemStatus, System.ComponentModel.ISupportInitialize).EndInit()
            CType(itemInfoText, System.ComponentModel.ISupportInitialize).EndInit()
            CType(itemProzent, System.ComponentModel.ISupportInitialize).EndInit()
            CType(itemProgress, System.ComponentModel.ISupportInitialize).EndInit()
            CType(itemProgressMarquee, System.ComponentModel.ISupportInitialize).EndInit()
            CType(groupLogs, System.ComponentModel.ISupportInitialize).EndInit()
            CType(itemSaveLogs, System.ComponentModel.ISupportInitialize).EndInit()
            CType(itemSaveSpace, System.ComponentModel.ISupportInitialize).EndInit()
            CType(itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
            CType(EmptySpace, System.ComponentModel.ISupportInitialize).EndInit()
            ResumeLayout(False)
        End Sub

        Friend WithEvents LayoutMain As LayoutControl
        Friend WithEvents Root As LayoutControlGroup
        Friend WithEvents gridLogs As GridControl
        Friend WithEvents viewLogs As GridView
        Friend WithEvents colImg As GridColumn
        Friend WithEvents colType As GridColumn
        Friend WithEvents colUhrzeit As GridColumn
        Friend WithEvents colLog As GridColumn
        Friend WithEvents repImg As RepositoryItemPictureEdit
        Friend WithEvents cmdSaveLogs As SimpleButton
        Friend WithEvents picStatus As PictureEdit
        Friend WithEvents lblInfoText As LabelControl
        Friend WithEvents lblProzent As LabelControl
        Friend WithEvents barProgress As ProgressBarControl
        Friend WithEvents barProgressMarquee As MarqueeProgressBarControl
        Friend WithEvents barMaster As ProgressBarControl
        Friend WithEvents barMasterMarquee As MarqueeProgressBarControl
        Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
        Friend WithEvents itemMaster As LayoutControlItem
        Friend WithEvents itemMasterMarquee As LayoutControlItem
        Friend WithEvents groupInfo As LayoutControlGroup
        Friend WithEvents itemStatus As LayoutControlItem
        Friend WithEvents itemInfoText As LayoutControlItem
        Friend WithEvents itemProzent As LayoutControlItem
        Friend WithEvents itemProgress As LayoutControlItem
        Friend WithEvents itemProgressMarquee As LayoutControlItem
        Friend WithEvents groupLogs As LayoutControlGroup
        Friend WithEvents itemSaveLogs As LayoutControlItem
        Friend WithEvents itemSaveSpace As EmptySpaceItem
        Friend WithEvents itemGrid As LayoutControlItem
        Friend WithEvents EmptySpace As EmptySpaceItem

    End Class
End Namespace
