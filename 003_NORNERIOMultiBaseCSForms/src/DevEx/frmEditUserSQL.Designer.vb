Imports NORNERIO.Standard.Components.clsGlobalFunctions

Namespace DevEx

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmEditUserSQL
        Inherits NORNERIO.Standard.Controls.DevEx.frmBase

        Private components As System.ComponentModel.IContainer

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

        'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
        'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
        'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            LayoutMain = New DevExpress.XtraLayout.LayoutControl()
            txtIDSQL = New NORNERIO.Standard.Controls.DevEx.EingabeText()
            cboTableType = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
            txtBezeichnung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
            txtBeschreibung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
            txtSQLStatement = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
            Root = New DevExpress.XtraLayout.LayoutControlGroup()
            itemIDSQL = New DevExpress.XtraLayout.LayoutControlItem()
            spaceIDSQL = New DevExpress.XtraLayout.EmptySpaceItem()
            itemTableType = New DevExpress.XtraLayout.LayoutControlItem()
            itemBezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
            itemBeschreibung = New DevExpress.XtraLayout.LayoutControlItem()
            itemSQLStatement = New DevExpress.XtraLayout.LayoutControlItem()
            FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
            CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
            LayoutMain.SuspendLayout()
            CType(txtIDSQL, ComponentModel.ISupportInitialize).BeginInit()
            CType(cboTableType, ComponentModel.ISupportInitialize).BeginInit()
            CType(txtBezeichnung, ComponentModel.ISupportInitialize).BeginInit()
            CType(txtBeschreibung, ComponentModel.ISupportInitialize).BeginInit()
            CType(txtSQLStatement, ComponentModel.ISupportInitialize).BeginInit()
            CType(Root, ComponentModel.ISupportInitialize).BeginInit()
            CType(itemIDSQL, ComponentModel.ISupportInitialize).BeginInit()
            CType(spaceIDSQL, ComponentModel.ISupportInitialize).BeginInit()
            CType(itemTableType, ComponentModel.ISupportInitialize).BeginInit()
            CType(itemBezeichnung, ComponentModel.ISupportInitialize).BeginInit()
            CType(itemBeschreibung, ComponentModel.ISupportInitialize).BeginInit()
            CType(itemSQLStatement, ComponentModel.ISupportInitialize).BeginInit()
            SuspendLayout()
            ' 
            ' LayoutMain
            ' 
            LayoutMain.Controls.Add(txtIDSQL)
            LayoutMain.Controls.Add(cboTableType)
            LayoutMain.Controls.Add(txtBezeichnung)
            LayoutMain.Controls.Add(txtBeschreibung)
            LayoutMain.Controls.Add(txtSQLStatement)
            LayoutMain.Dock = DockStyle.Fill
            LayoutMain.Location = New Point(0, 0)
            LayoutMain.Name = "LayoutMain"
            LayoutMain.Root = Root
            LayoutMain.Size = New Size(634, 366)
            LayoutMain.TabIndex = 0
            LayoutMain.Text = "LayoutMain"
            ' 
            ' txtIDSQL
            ' 
            txtIDSQL.AccessibleDescription = "Kennung des gespeicherten SQL-Statements. Sie wird vergeben und kann nicht geändert werden."
            txtIDSQL.AccessibleName = "ID-SQL"
            txtIDSQL.IsReadOnly = True
            txtIDSQL.Location = New Point(140, 40)
            txtIDSQL.MaxLength = 32767
            txtIDSQL.Name = "txtIDSQL"
            txtIDSQL.Size = New Size(180, 21)
            txtIDSQL.TabIndex = 0
            ' 
            ' cboTableType
            ' 
            cboTableType.AccessibleDescription = "Art der Tabelle, auf die sich das SQL-Statement bezieht."
            cboTableType.AccessibleName = "Tabellentyp"
            cboTableType.Location = New Point(140, 65)
            cboTableType.Name = "cboTableType"
            cboTableType.Size = New Size(482, 21)
            cboTableType.TabIndex = 1
            ' 
            ' txtBezeichnung
            ' 
            txtBezeichnung.AccessibleDescription = "Name, unter dem das SQL-Statement in der Liste erscheint."
            txtBezeichnung.AccessibleName = "Bezeichnung"
            txtBezeichnung.Location = New Point(140, 90)
            txtBezeichnung.MaxLength = 255
            txtBezeichnung.Name = "txtBezeichnung"
            txtBezeichnung.Size = New Size(482, 21)
            txtBezeichnung.TabIndex = 2
            ' 
            ' txtBeschreibung
            ' 
            txtBeschreibung.AccessibleDescription = "Freier Text, der das SQL-Statement erläutert."
            txtBeschreibung.AccessibleName = "Beschreibung"
            txtBeschreibung.Location = New Point(140, 115)
            txtBeschreibung.MaxLength = 32767
            txtBeschreibung.Name = "txtBeschreibung"
            txtBeschreibung.Size = New Size(482, 94)
            txtBeschreibung.TabIndex = 3
            ' 
            ' txtSQLStatement
            ' 
            txtSQLStatement.AccessibleDescription = "Das SQL-Statement, das ausgeführt wird."
            txtSQLStatement.AccessibleName = "SQL-Statement"
            txtSQLStatement.Location = New Point(140, 213)
            txtSQLStatement.MaxLength = 32767
            txtSQLStatement.Name = "txtSQLStatement"
            txtSQLStatement.Size = New Size(482, 138)
            txtSQLStatement.TabIndex = 4
            ' 
            ' Root
            ' 
            Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
            Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
            Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
            Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemIDSQL, spaceIDSQL, itemTableType, itemBezeichnung, itemBeschreibung, itemSQLStatement})
            Root.Name = "Root"
            Root.Size = New Size(634, 366)
            Root.Text = "SQL-Statement"
            Root.TextVisible = True
            ' 
            ' itemIDSQL
            ' 
            itemIDSQL.Control = txtIDSQL
            itemIDSQL.Location = New Point(0, 0)
            itemIDSQL.Name = "itemIDSQL"
            itemIDSQL.Size = New Size(320, 25)
            itemIDSQL.Text = "&ID-SQL"
            ' 
            ' spaceIDSQL
            ' 
            spaceIDSQL.AllowHotTrack = False
            spaceIDSQL.Location = New Point(320, 0)
            spaceIDSQL.Name = "spaceIDSQL"
            spaceIDSQL.Size = New Size(294, 25)
            ' 
            ' itemTableType
            ' 
            itemTableType.Control = cboTableType
            itemTableType.Location = New Point(0, 25)
            itemTableType.Name = "itemTableType"
            itemTableType.Size = New Size(614, 25)
            itemTableType.Text = "&Tabellentyp"
            ' 
            ' itemBezeichnung
            ' 
            itemBezeichnung.Control = txtBezeichnung
            itemBezeichnung.Location = New Point(0, 50)
            itemBezeichnung.Name = "itemBezeichnung"
            itemBezeichnung.Size = New Size(614, 25)
            itemBezeichnung.Text = "&Bezeichnung"
            ' 
            ' itemBeschreibung
            ' 
            itemBeschreibung.AppearanceItemCaption.Options.UseTextOptions = True
            itemBeschreibung.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
            itemBeschreibung.Control = txtBeschreibung
            itemBeschreibung.Location = New Point(0, 75)
            itemBeschreibung.Name = "itemBeschreibung"
            itemBeschreibung.Size = New Size(614, 98)
            itemBeschreibung.Text = "B&eschreibung"
            ' 
            ' itemSQLStatement
            ' 
            itemSQLStatement.AppearanceItemCaption.Options.UseTextOptions = True
            itemSQLStatement.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
            itemSQLStatement.Control = txtSQLStatement
            itemSQLStatement.Location = New Point(0, 173)
            itemSQLStatement.Name = "itemSQLStatement"
            itemSQLStatement.Size = New Size(614, 173)
            itemSQLStatement.Text = "&SQL-Statement"
            ' 
            ' FormFooter
            ' 
            FormFooter.AccessibleDescription = "Schaltflächen zum Übernehmen oder Verwerfen des SQL-Statements."
            FormFooter.AccessibleName = "Fußleiste"
            FormFooter.ApplyButtonEnabled = True
            FormFooter.ApplyButtonText = "&Übernehmen"
            FormFooter.ApplyButtonVisible = False
            FormFooter.CancelButtonEnabled = True
            FormFooter.CancelButtonText = "&Abbrechen"
            FormFooter.CancelButtonVisible = True
            FormFooter.Dock = DockStyle.Bottom
            FormFooter.HelpButtonEnabled = True
            FormFooter.HelpButtonText = "&Hilfe"
            FormFooter.HelpButtonVisible = False
            FormFooter.LabelText = ""
            FormFooter.LabelVisible = False
            FormFooter.Location = New Point(0, 366)
            FormFooter.Name = "FormFooter"
            FormFooter.OKButtonEnabled = True
            FormFooter.OKButtonText = "&OK"
            FormFooter.OKButtonVisible = True
            FormFooter.ProgressMaximum = 100
            FormFooter.ProgressMinimum = 0
            FormFooter.ProgressStep = 10
            FormFooter.ProgressValue = 0
            FormFooter.ProgressVisible = False
            FormFooter.Size = New Size(634, 38)
            FormFooter.TabIndex = 1
            ' 
            ' frmEditUserSQL
            ' 
            AccessibleDescription = "Dialog zum Anlegen und Bearbeiten eines gespeicherten SQL-Statements."
            AccessibleName = "SQL-Statement bearbeiten"
            AutoAcceptButton = False
            AutoScaleDimensions = New SizeF(6F, 13F)
            AutoScaleMode = AutoScaleMode.Font
            ClientSize = New Size(634, 404)
            Controls.Add(LayoutMain)
            Controls.Add(FormFooter)
            IconOptions.ShowIcon = False
            MaximizeBox = False
            MinimizeBox = False
            Name = "frmEditUserSQL"
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterScreen
            Text = "SQL-Statement bearbeiten"
            CType(itemSQLStatement, ComponentModel.ISupportInitialize).EndInit()
            CType(itemBeschreibung, ComponentModel.ISupportInitialize).EndInit()
            CType(itemBezeichnung, ComponentModel.ISupportInitialize).EndInit()
            CType(itemTableType, ComponentModel.ISupportInitialize).EndInit()
            CType(spaceIDSQL, ComponentModel.ISupportInitialize).EndInit()
            CType(itemIDSQL, ComponentModel.ISupportInitialize).EndInit()
            CType(Root, ComponentModel.ISupportInitialize).EndInit()
            CType(txtSQLStatement, ComponentModel.ISupportInitialize).EndInit()
            CType(txtBeschreibung, ComponentModel.ISupportInitialize).EndInit()
            CType(txtBezeichnung, ComponentModel.ISupportInitialize).EndInit()
            CType(cboTableType, ComponentModel.ISupportInitialize).EndInit()
            CType(txtIDSQL, ComponentModel.ISupportInitialize).EndInit()
            CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
            LayoutMain.ResumeLayout(False)
            ResumeLayout(False)
        End Sub

        Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
        Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
        Friend WithEvents txtIDSQL As NORNERIO.Standard.Controls.DevEx.EingabeText
        Friend WithEvents itemIDSQL As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents spaceIDSQL As DevExpress.XtraLayout.EmptySpaceItem
        Friend WithEvents cboTableType As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        Friend WithEvents itemTableType As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents txtBezeichnung As NORNERIO.Standard.Controls.DevEx.EingabeText
        Friend WithEvents itemBezeichnung As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents txtBeschreibung As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
        Friend WithEvents itemBeschreibung As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents txtSQLStatement As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
        Friend WithEvents itemSQLStatement As DevExpress.XtraLayout.LayoutControlItem
    End Class
End Namespace
