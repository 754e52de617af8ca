Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Monitoring_Wolf_Anzahl
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtAnzahl = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtEinheit = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtAdult = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtSubAdult = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtJuvenil = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtAlterUnbekannt = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtAdultMaennlich = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtAdultWeiblich = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtSubAdultMaennlich = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtSubAdultWeiblich = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtGeschlechtUnbekannt = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtAnzahlDetails = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtBemerkung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
        itemEinheit = New DevExpress.XtraLayout.LayoutControlItem()
        itemAdult = New DevExpress.XtraLayout.LayoutControlItem()
        itemSubAdult = New DevExpress.XtraLayout.LayoutControlItem()
        itemJuvenil = New DevExpress.XtraLayout.LayoutControlItem()
        itemAlterUnbekannt = New DevExpress.XtraLayout.LayoutControlItem()
        itemAdultMaennlich = New DevExpress.XtraLayout.LayoutControlItem()
        itemAdultWeiblich = New DevExpress.XtraLayout.LayoutControlItem()
        itemSubAdultMaennlich = New DevExpress.XtraLayout.LayoutControlItem()
        itemSubAdultWeiblich = New DevExpress.XtraLayout.LayoutControlItem()
        itemGeschlechtUnbekannt = New DevExpress.XtraLayout.LayoutControlItem()
        itemAnzahlDetails = New DevExpress.XtraLayout.LayoutControlItem()
        itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAnzahl, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEinheit, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAdult, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSubAdult, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemJuvenil, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAlterUnbekannt, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAdultMaennlich, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAdultWeiblich, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSubAdultMaennlich, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSubAdultWeiblich, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGeschlechtUnbekannt, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAnzahlDetails, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtAnzahl)
        LayoutMain.Controls.Add(txtEinheit)
        LayoutMain.Controls.Add(txtAdult)
        LayoutMain.Controls.Add(txtSubAdult)
        LayoutMain.Controls.Add(txtJuvenil)
        LayoutMain.Controls.Add(txtAlterUnbekannt)
        LayoutMain.Controls.Add(txtAdultMaennlich)
        LayoutMain.Controls.Add(txtAdultWeiblich)
        LayoutMain.Controls.Add(txtSubAdultMaennlich)
        LayoutMain.Controls.Add(txtSubAdultWeiblich)
        LayoutMain.Controls.Add(txtGeschlechtUnbekannt)
        LayoutMain.Controls.Add(txtAnzahlDetails)
        LayoutMain.Controls.Add(txtBemerkung)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(664, 231)
        LayoutMain.TabIndex = 0
        ' 
        ' txtAnzahl
        ' 
        txtAnzahl.AccessibleDescription = "Gesamtzahl der beobachteten Tiere"
        txtAnzahl.AccessibleName = "Anzahl"
        txtAnzahl.AllowedChars = "0123456789"
        txtAnzahl.IsButtonVisible = False
        txtAnzahl.IsSorted = False
        txtAnzahl.Name = "txtAnzahl"
        txtAnzahl.TabIndex = 0
        txtAnzahl.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' txtEinheit
        ' 
        txtEinheit.AccessibleDescription = "Einheit, in der die Anzahl angegeben ist"
        txtEinheit.AccessibleName = "Einheit"
        txtEinheit.ButtonToolTip = "Einheit auswählen"
        txtEinheit.IsSorted = False
        txtEinheit.ListTimerInterval = 400
        txtEinheit.Name = "txtEinheit"
        txtEinheit.TabIndex = 1
        txtEinheit.Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' txtAdult
        ' 
        txtAdult.AccessibleDescription = "Anzahl der adulten Tiere"
        txtAdult.AccessibleName = "Adult"
        txtAdult.AllowedChars = "0123456789"
        txtAdult.IsButtonVisible = False
        txtAdult.IsSorted = False
        txtAdult.Name = "txtAdult"
        txtAdult.TabIndex = 2
        txtAdult.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' txtSubAdult
        ' 
        txtSubAdult.AccessibleDescription = "Anzahl der subadulten Tiere"
        txtSubAdult.AccessibleName = "Subadult"
        txtSubAdult.AllowedChars = "0123456789"
        txtSubAdult.IsButtonVisible = False
        txtSubAdult.IsSorted = False
        txtSubAdult.Name = "txtSubAdult"
        txtSubAdult.TabIndex = 3
        txtSubAdult.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' txtJuvenil
        ' 
        txtJuvenil.AccessibleDescription = "Anzahl der juvenilen Tiere"
        txtJuvenil.AccessibleName = "Juvenil"
        txtJuvenil.AllowedChars = "0123456789"
        txtJuvenil.IsButtonVisible = False
        txtJuvenil.IsSorted = False
        txtJuvenil.Name = "txtJuvenil"
        txtJuvenil.TabIndex = 4
        txtJuvenil.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' txtAlterUnbekannt
        ' 
        txtAlterUnbekannt.AccessibleDescription = "Anzahl der Tiere mit unbekanntem Alter"
        txtAlterUnbekannt.AccessibleName = "Alter unbekannt"
        txtAlterUnbekannt.AllowedChars = "0123456789"
        txtAlterUnbekannt.IsButtonVisible = False
        txtAlterUnbekannt.IsSorted = False
        txtAlterUnbekannt.Name = "txtAlterUnbekannt"
        txtAlterUnbekannt.TabIndex = 5
        txtAlterUnbekannt.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' txtAdultMaennlich
        ' 
        txtAdultMaennlich.AccessibleDescription = "Anzahl der adulten männlichen Tiere"
        txtAdultMaennlich.AccessibleName = "Adult männlich"
        txtAdultMaennlich.AllowedChars = "0123456789"
        txtAdultMaennlich.IsButtonVisible = False
        txtAdultMaennlich.IsSorted = False
        txtAdultMaennlich.Name = "txtAdultMaennlich"
        txtAdultMaennlich.TabIndex = 6
        txtAdultMaennlich.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' txtAdultWeiblich
        ' 
        txtAdultWeiblich.AccessibleDescription = "Anzahl der adulten weiblichen Tiere"
        txtAdultWeiblich.AccessibleName = "Adult weiblich"
        txtAdultWeiblich.AllowedChars = "0123456789"
        txtAdultWeiblich.IsButtonVisible = False
        txtAdultWeiblich.IsSorted = False
        txtAdultWeiblich.Name = "txtAdultWeiblich"
        txtAdultWeiblich.TabIndex = 7
        txtAdultWeiblich.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' txtSubAdultMaennlich
        ' 
        txtSubAdultMaennlich.AccessibleDescription = "Anzahl der subadulten männlichen Tiere"
        txtSubAdultMaennlich.AccessibleName = "Subadult männlich"
        txtSubAdultMaennlich.AllowedChars = "0123456789"
        txtSubAdultMaennlich.IsButtonVisible = False
        txtSubAdultMaennlich.IsSorted = False
        txtSubAdultMaennlich.Name = "txtSubAdultMaennlich"
        txtSubAdultMaennlich.TabIndex = 8
        txtSubAdultMaennlich.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' txtSubAdultWeiblich
        ' 
        txtSubAdultWeiblich.AccessibleDescription = "Anzahl der subadulten weiblichen Tiere"
        txtSubAdultWeiblich.AccessibleName = "Subadult weiblich"
        txtSubAdultWeiblich.AllowedChars = "0123456789"
        txtSubAdultWeiblich.IsButtonVisible = False
        txtSubAdultWeiblich.IsSorted = False
        txtSubAdultWeiblich.Name = "txtSubAdultWeiblich"
        txtSubAdultWeiblich.TabIndex = 9
        txtSubAdultWeiblich.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' txtGeschlechtUnbekannt
        ' 
        txtGeschlechtUnbekannt.AccessibleDescription = "Anzahl der Tiere mit unbekanntem Geschlecht"
        txtGeschlechtUnbekannt.AccessibleName = "Geschlecht unbekannt"
        txtGeschlechtUnbekannt.AllowedChars = "0123456789"
        txtGeschlechtUnbekannt.IsButtonVisible = False
        txtGeschlechtUnbekannt.IsSorted = False
        txtGeschlechtUnbekannt.Name = "txtGeschlechtUnbekannt"
        txtGeschlechtUnbekannt.TabIndex = 10
        txtGeschlechtUnbekannt.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' txtAnzahlDetails
        ' 
        txtAnzahlDetails.AccessibleDescription = "Ergänzende Angaben zur Anzahl"
        txtAnzahlDetails.AccessibleName = "Details zur Anzahl"
        txtAnzahlDetails.IsButtonVisible = False
        txtAnzahlDetails.IsSorted = False
        txtAnzahlDetails.MaxLength = 255
        txtAnzahlDetails.Name = "txtAnzahlDetails"
        txtAnzahlDetails.TabIndex = 11
        txtAnzahlDetails.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' txtBemerkung
        ' 
        txtBemerkung.AccessibleDescription = "Bemerkung zur Beobachtung; mehrzeilig"
        txtBemerkung.AccessibleName = "Bemerkung"
        txtBemerkung.IsButtonVisible = False
        txtBemerkung.IsMultiLine = True
        txtBemerkung.IsSorted = False
        txtBemerkung.Name = "txtBemerkung"
        txtBemerkung.TabIndex = 12
        txtBemerkung.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemAnzahl, itemEinheit, itemAdult, itemSubAdult, itemJuvenil, itemAlterUnbekannt, itemAdultMaennlich, itemAdultWeiblich, itemSubAdultMaennlich, itemSubAdultWeiblich, itemGeschlechtUnbekannt, itemAnzahlDetails, itemBemerkung})
        Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Root.Name = "Root"
        Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = SizeType.Percent, .Width = 50.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = SizeType.Percent, .Width = 50.0R}})
        Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.Percent, .Height = 100.0R}})
        Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Root.Size = New Size(664, 231)
        Root.TextVisible = False
        ' 
        ' itemAnzahl
        ' 
        itemAnzahl.Control = txtAnzahl
        itemAnzahl.Location = New Point(0, 0)
        itemAnzahl.Name = "itemAnzahl"
        itemAnzahl.OptionsTableLayoutItem.ColumnIndex = 0
        itemAnzahl.OptionsTableLayoutItem.RowIndex = 0
        itemAnzahl.Size = New Size(332, 24)
        itemAnzahl.Text = "Anzahl"
        ' 
        ' itemEinheit
        ' 
        itemEinheit.Control = txtEinheit
        itemEinheit.Location = New Point(332, 0)
        itemEinheit.Name = "itemEinheit"
        itemEinheit.OptionsTableLayoutItem.ColumnIndex = 1
        itemEinheit.OptionsTableLayoutItem.RowIndex = 0
        itemEinheit.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        itemEinheit.Size = New Size(332, 24)
        itemEinheit.Text = "Einheit"
        ' 
        ' itemAdult
        ' 
        itemAdult.Control = txtAdult
        itemAdult.Location = New Point(0, 24)
        itemAdult.Name = "itemAdult"
        itemAdult.OptionsTableLayoutItem.ColumnIndex = 0
        itemAdult.OptionsTableLayoutItem.RowIndex = 1
        itemAdult.Size = New Size(332, 24)
        itemAdult.Text = "Adult"
        ' 
        ' itemSubAdult
        ' 
        itemSubAdult.Control = txtSubAdult
        itemSubAdult.Location = New Point(332, 24)
        itemSubAdult.Name = "itemSubAdult"
        itemSubAdult.OptionsTableLayoutItem.ColumnIndex = 1
        itemSubAdult.OptionsTableLayoutItem.RowIndex = 1
        itemSubAdult.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        itemSubAdult.Size = New Size(332, 24)
        itemSubAdult.Text = "Subadult"
        ' 
        ' itemJuvenil
        ' 
        itemJuvenil.Control = txtJuvenil
        itemJuvenil.Location = New Point(0, 48)
        itemJuvenil.Name = "itemJuvenil"
        itemJuvenil.OptionsTableLayoutItem.ColumnIndex = 0
        itemJuvenil.OptionsTableLayoutItem.RowIndex = 2
        itemJuvenil.Size = New Size(332, 24)
        itemJuvenil.Text = "Juvenil"
        ' 
        ' itemAlterUnbekannt
        ' 
        itemAlterUnbekannt.Control = txtAlterUnbekannt
        itemAlterUnbekannt.Location = New Point(332, 48)
        itemAlterUnbekannt.Name = "itemAlterUnbekannt"
        itemAlterUnbekannt.OptionsTableLayoutItem.ColumnIndex = 1
        itemAlterUnbekannt.OptionsTableLayoutItem.RowIndex = 2
        itemAlterUnbekannt.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        itemAlterUnbekannt.Size = New Size(332, 24)
        itemAlterUnbekannt.Text = "Alter unbekannt"
        ' 
        ' itemAdultMaennlich
        ' 
        itemAdultMaennlich.Control = txtAdultMaennlich
        itemAdultMaennlich.Location = New Point(0, 72)
        itemAdultMaennlich.Name = "itemAdultMaennlich"
        itemAdultMaennlich.OptionsTableLayoutItem.ColumnIndex = 0
        itemAdultMaennlich.OptionsTableLayoutItem.RowIndex = 3
        itemAdultMaennlich.Size = New Size(332, 24)
        itemAdultMaennlich.Text = "Adult männlich"
        ' 
        ' itemAdultWeiblich
        ' 
        itemAdultWeiblich.Control = txtAdultWeiblich
        itemAdultWeiblich.Location = New Point(332, 72)
        itemAdultWeiblich.Name = "itemAdultWeiblich"
        itemAdultWeiblich.OptionsTableLayoutItem.ColumnIndex = 1
        itemAdultWeiblich.OptionsTableLayoutItem.RowIndex = 3
        itemAdultWeiblich.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        itemAdultWeiblich.Size = New Size(332, 24)
        itemAdultWeiblich.Text = "Adult weiblich"
        ' 
        ' itemSubAdultMaennlich
        ' 
        itemSubAdultMaennlich.Control = txtSubAdultMaennlich
        itemSubAdultMaennlich.Location = New Point(0, 96)
        itemSubAdultMaennlich.Name = "itemSubAdultMaennlich"
        itemSubAdultMaennlich.OptionsTableLayoutItem.ColumnIndex = 0
        itemSubAdultMaennlich.OptionsTableLayoutItem.RowIndex = 4
        itemSubAdultMaennlich.Size = New Size(332, 24)
        itemSubAdultMaennlich.Text = "Subadult männlich"
        ' 
        ' itemSubAdultWeiblich
        ' 
        itemSubAdultWeiblich.Control = txtSubAdultWeiblich
        itemSubAdultWeiblich.Location = New Point(332, 96)
        itemSubAdultWeiblich.Name = "itemSubAdultWeiblich"
        itemSubAdultWeiblich.OptionsTableLayoutItem.ColumnIndex = 1
        itemSubAdultWeiblich.OptionsTableLayoutItem.RowIndex = 4
        itemSubAdultWeiblich.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        itemSubAdultWeiblich.Size = New Size(332, 24)
        itemSubAdultWeiblich.Text = "Subadult weiblich"
        ' 
        ' itemGeschlechtUnbekannt
        ' 
        itemGeschlechtUnbekannt.Control = txtGeschlechtUnbekannt
        itemGeschlechtUnbekannt.Location = New Point(0, 120)
        itemGeschlechtUnbekannt.Name = "itemGeschlechtUnbekannt"
        itemGeschlechtUnbekannt.OptionsTableLayoutItem.ColumnIndex = 0
        itemGeschlechtUnbekannt.OptionsTableLayoutItem.ColumnSpan = 2
        itemGeschlechtUnbekannt.OptionsTableLayoutItem.RowIndex = 5
        itemGeschlechtUnbekannt.Size = New Size(664, 24)
        itemGeschlechtUnbekannt.Text = "Geschlecht unbekannt"
        ' 
        ' itemAnzahlDetails
        ' 
        itemAnzahlDetails.Control = txtAnzahlDetails
        itemAnzahlDetails.Location = New Point(0, 144)
        itemAnzahlDetails.Name = "itemAnzahlDetails"
        itemAnzahlDetails.OptionsTableLayoutItem.ColumnIndex = 0
        itemAnzahlDetails.OptionsTableLayoutItem.ColumnSpan = 2
        itemAnzahlDetails.OptionsTableLayoutItem.RowIndex = 6
        itemAnzahlDetails.Size = New Size(664, 24)
        itemAnzahlDetails.Text = "Details zur Anzahl"
        ' 
        ' itemBemerkung
        ' 
        itemBemerkung.Control = txtBemerkung
        itemBemerkung.Location = New Point(0, 168)
        itemBemerkung.Name = "itemBemerkung"
        itemBemerkung.OptionsTableLayoutItem.ColumnIndex = 0
        itemBemerkung.OptionsTableLayoutItem.ColumnSpan = 2
        itemBemerkung.OptionsTableLayoutItem.RowIndex = 7
        itemBemerkung.Size = New Size(664, 63)
        itemBemerkung.Text = "Bemerkung"
        ' 
        ' Monitoring_Wolf_Anzahl
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "Monitoring_Wolf_Anzahl"
        Size = New Size(664, 231)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAnzahl, ComponentModel.ISupportInitialize).EndInit()
        CType(itemEinheit, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAdult, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSubAdult, ComponentModel.ISupportInitialize).EndInit()
        CType(itemJuvenil, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAlterUnbekannt, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAdultMaennlich, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAdultWeiblich, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSubAdultMaennlich, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSubAdultWeiblich, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGeschlechtUnbekannt, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAnzahlDetails, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtAnzahl As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtEinheit As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtAdult As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtSubAdult As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtJuvenil As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtAlterUnbekannt As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtAdultMaennlich As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtAdultWeiblich As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtSubAdultMaennlich As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtSubAdultWeiblich As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtGeschlechtUnbekannt As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtAnzahlDetails As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtBemerkung As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEinheit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAdult As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSubAdult As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJuvenil As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAlterUnbekannt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAdultMaennlich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAdultWeiblich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSubAdultMaennlich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSubAdultWeiblich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGeschlechtUnbekannt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAnzahlDetails As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
