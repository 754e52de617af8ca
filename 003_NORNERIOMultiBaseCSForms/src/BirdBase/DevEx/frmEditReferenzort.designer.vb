Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditReferenzort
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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl
        Me.radModus = New DevExpress.XtraEditors.RadioGroup
        Me.txtReferenzort = New NORNERIO.Standard.Controls.DevEx.Eingabe
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.DevEx.EingabeText
        Me.txtKoordinaten = New NORNERIO.Standard.Controls.DevEx.EingabeText
        Me.txtRichtungskorrektur = New NORNERIO.Standard.Controls.DevEx.EingabeText
        Me.txtToleranz = New NORNERIO.Standard.Controls.DevEx.FilterTextBox
        Me.chkUseOrtsbezeichnung = New DevExpress.XtraEditors.CheckEdit
        Me.chkUseToleranz = New DevExpress.XtraEditors.CheckEdit
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup
        Me.grpModus = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemModus = New DevExpress.XtraLayout.LayoutControlItem
        Me.grpDaten = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemReferenzort = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemKoordinaten = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemRichtungskorrektur = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemToleranz = New DevExpress.XtraLayout.LayoutControlItem
        Me.grpOptionen = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemUseOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemUseToleranz = New DevExpress.XtraLayout.LayoutControlItem
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.radModus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReferenzort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKoordinaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRichtungskorrektur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseOrtsbezeichnung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseToleranz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemReferenzort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKoordinaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRichtungskorrektur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.radModus)
        Me.LayoutMain.Controls.Add(Me.txtReferenzort)
        Me.LayoutMain.Controls.Add(Me.txtOrtsbezeichnung)
        Me.LayoutMain.Controls.Add(Me.txtKoordinaten)
        Me.LayoutMain.Controls.Add(Me.txtRichtungskorrektur)
        Me.LayoutMain.Controls.Add(Me.txtToleranz)
        Me.LayoutMain.Controls.Add(Me.chkUseOrtsbezeichnung)
        Me.LayoutMain.Controls.Add(Me.chkUseToleranz)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 518)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'radModus
        '
        Me.radModus.AccessibleDescription = "Legt fest, was beim Setzen des neuen Ortes mit Koordinaten und Richtungskorrektur" &
    " geschieht."
        Me.radModus.AccessibleName = "Modus"
        Me.radModus.Location = New System.Drawing.Point(24, 48)
        Me.radModus.Name = "radModus"
        Me.radModus.Properties.Columns = 1
        Me.radModus.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewPlace_NewVector_AddVector, Object), "Neuen Ort und neue Richtungskorrektur setzen"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewPlace_NoVector, Object), "Neuen Ort setzen (keine Richtungskorrektur)"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewPlace_OldVector, Object), "Neuen Ort setzen (bisherige Koordinaten beibehalten, Vektor berechnen)"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewPlace_OldKoords, Object), "Neuen Ort setzen (bisherigen Vektor beibehalten, Koordinaten berechnen)")})
        Me.radModus.Size = New System.Drawing.Size(512, 104)
        Me.radModus.TabIndex = 0
        '
        'itemModus
        '
        Me.itemModus.Control = Me.radModus
        Me.itemModus.Location = New System.Drawing.Point(0, 0)
        Me.itemModus.Name = "itemModus"
        Me.itemModus.Size = New System.Drawing.Size(516, 108)
        Me.itemModus.TextVisible = False
        '
        'grpModus
        '
        Me.grpModus.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemModus})
        Me.grpModus.Location = New System.Drawing.Point(0, 0)
        Me.grpModus.Name = "grpModus"
        Me.grpModus.Size = New System.Drawing.Size(536, 131)
        Me.grpModus.Text = "Modus"
        '
        'txtReferenzort
        '
        Me.txtReferenzort.AccessibleDescription = "Der neue Ort. Die Schaltfläche im Feld öffnet die Ortssuche."
        Me.txtReferenzort.AccessibleName = "Ort"
        Me.txtReferenzort.ButtonToolTip = "Abweichende Koordinate erfassen"
        Me.txtReferenzort.IsButtonVisible = True
        Me.txtReferenzort.IsReadOnly = True
        Me.txtReferenzort.Location = New System.Drawing.Point(176, 175)
        Me.txtReferenzort.Name = "txtReferenzort"
        Me.txtReferenzort.Size = New System.Drawing.Size(348, 22)
        Me.txtReferenzort.TabIndex = 1
        Me.txtReferenzort.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtReferenzort.Value = ""
        '
        'itemReferenzort
        '
        Me.itemReferenzort.Control = Me.txtReferenzort
        Me.itemReferenzort.Location = New System.Drawing.Point(0, 0)
        Me.itemReferenzort.Name = "itemReferenzort"
        Me.itemReferenzort.Size = New System.Drawing.Size(516, 26)
        Me.itemReferenzort.Text = "Or&t"
        '
        'txtOrtsbezeichnung
        '
        Me.txtOrtsbezeichnung.AccessibleDescription = "Abweichende Bezeichnung des Ortes."
        Me.txtOrtsbezeichnung.AccessibleName = "Ortsbezeichnung"
        Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(176, 201)
        Me.txtOrtsbezeichnung.MaxLength = 255
        Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        Me.txtOrtsbezeichnung.SelectOnFocus = True
        Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(348, 22)
        Me.txtOrtsbezeichnung.TabIndex = 2
        '
        'itemOrtsbezeichnung
        '
        Me.itemOrtsbezeichnung.Control = Me.txtOrtsbezeichnung
        Me.itemOrtsbezeichnung.Location = New System.Drawing.Point(0, 26)
        Me.itemOrtsbezeichnung.Name = "itemOrtsbezeichnung"
        Me.itemOrtsbezeichnung.Size = New System.Drawing.Size(516, 26)
        Me.itemOrtsbezeichnung.Text = "Orts&bezeichnung"
        '
        'txtKoordinaten
        '
        Me.txtKoordinaten.AccessibleDescription = "Koordinaten des Ortes. Sie werden berechnet und können nicht eingegeben werden."
        Me.txtKoordinaten.AccessibleName = "Koordinaten"
        Me.txtKoordinaten.IsReadOnly = True
        Me.txtKoordinaten.Location = New System.Drawing.Point(176, 227)
        Me.txtKoordinaten.Name = "txtKoordinaten"
        Me.txtKoordinaten.Size = New System.Drawing.Size(348, 22)
        Me.txtKoordinaten.TabIndex = 3
        '
        'itemKoordinaten
        '
        Me.itemKoordinaten.Control = Me.txtKoordinaten
        Me.itemKoordinaten.Location = New System.Drawing.Point(0, 52)
        Me.itemKoordinaten.Name = "itemKoordinaten"
        Me.itemKoordinaten.Size = New System.Drawing.Size(516, 26)
        Me.itemKoordinaten.Text = "&Koordinaten"
        '
        'txtRichtungskorrektur
        '
        Me.txtRichtungskorrektur.AccessibleDescription = "Richtungskorrektur des Ortes. Sie wird berechnet und kann nicht eingegeben werden" &
    "."
        Me.txtRichtungskorrektur.AccessibleName = "Richtungskorrektur"
        Me.txtRichtungskorrektur.IsReadOnly = True
        Me.txtRichtungskorrektur.Location = New System.Drawing.Point(176, 253)
        Me.txtRichtungskorrektur.Name = "txtRichtungskorrektur"
        Me.txtRichtungskorrektur.Size = New System.Drawing.Size(348, 22)
        Me.txtRichtungskorrektur.TabIndex = 4
        '
        'itemRichtungskorrektur
        '
        Me.itemRichtungskorrektur.Control = Me.txtRichtungskorrektur
        Me.itemRichtungskorrektur.Location = New System.Drawing.Point(0, 78)
        Me.itemRichtungskorrektur.Name = "itemRichtungskorrektur"
        Me.itemRichtungskorrektur.Size = New System.Drawing.Size(516, 26)
        Me.itemRichtungskorrektur.Text = "&Richtungskorrektur"
        '
        'txtToleranz
        '
        Me.txtToleranz.AccessibleDescription = "Genauigkeit der Ortsangabe."
        Me.txtToleranz.AccessibleName = "Toleranz"
        Me.txtToleranz.Location = New System.Drawing.Point(176, 279)
        Me.txtToleranz.Name = "txtToleranz"
        Me.txtToleranz.SelectOnFocus = True
        Me.txtToleranz.Size = New System.Drawing.Size(348, 22)
        Me.txtToleranz.TabIndex = 5
        Me.txtToleranz.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown_List
        '
        'itemToleranz
        '
        Me.itemToleranz.Control = Me.txtToleranz
        Me.itemToleranz.Location = New System.Drawing.Point(0, 104)
        Me.itemToleranz.Name = "itemToleranz"
        Me.itemToleranz.Size = New System.Drawing.Size(516, 26)
        Me.itemToleranz.Text = "To&leranz"
        '
        'grpDaten
        '
        Me.grpDaten.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemReferenzort, Me.itemOrtsbezeichnung, Me.itemKoordinaten, Me.itemRichtungskorrektur, Me.itemToleranz})
        Me.grpDaten.Location = New System.Drawing.Point(0, 131)
        Me.grpDaten.Name = "grpDaten"
        Me.grpDaten.Size = New System.Drawing.Size(536, 153)
        Me.grpDaten.Text = "Bearbeitungsdaten"
        '
        'grpOptionen
        '
        Me.grpOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUseOrtsbezeichnung, Me.itemUseToleranz})
        Me.grpOptionen.Location = New System.Drawing.Point(0, 284)
        Me.grpOptionen.Name = "grpOptionen"
        Me.grpOptionen.Size = New System.Drawing.Size(536, 101)
        Me.grpOptionen.Text = "Optionen"
        '
        'chkUseOrtsbezeichnung
        '
        Me.chkUseOrtsbezeichnung.AccessibleDescription = "Übernimmt die abweichende Ortsbezeichnung in die Daten."
        Me.chkUseOrtsbezeichnung.AccessibleName = "Ortsbezeichnung aktualisieren"
        Me.chkUseOrtsbezeichnung.Location = New System.Drawing.Point(24, 328)
        Me.chkUseOrtsbezeichnung.Name = "chkUseOrtsbezeichnung"
        Me.chkUseOrtsbezeichnung.Properties.Caption = "Ortsbezeichnung akt&ualisieren"
        Me.chkUseOrtsbezeichnung.Size = New System.Drawing.Size(512, 20)
        Me.chkUseOrtsbezeichnung.TabIndex = 6
        '
        'itemUseOrtsbezeichnung
        '
        Me.itemUseOrtsbezeichnung.Control = Me.chkUseOrtsbezeichnung
        Me.itemUseOrtsbezeichnung.Location = New System.Drawing.Point(0, 0)
        Me.itemUseOrtsbezeichnung.Name = "itemUseOrtsbezeichnung"
        Me.itemUseOrtsbezeichnung.Size = New System.Drawing.Size(516, 26)
        Me.itemUseOrtsbezeichnung.TextVisible = False
        '
        'chkUseToleranz
        '
        Me.chkUseToleranz.AccessibleDescription = "Übernimmt die eingestellte Toleranz in die Daten."
        Me.chkUseToleranz.AccessibleName = "Toleranz aktualisieren"
        Me.chkUseToleranz.Location = New System.Drawing.Point(24, 354)
        Me.chkUseToleranz.Name = "chkUseToleranz"
        Me.chkUseToleranz.Properties.Caption = "Toleranz aktualisiere&n"
        Me.chkUseToleranz.Size = New System.Drawing.Size(512, 20)
        Me.chkUseToleranz.TabIndex = 7
        '
        'itemUseToleranz
        '
        Me.itemUseToleranz.Control = Me.chkUseToleranz
        Me.itemUseToleranz.Location = New System.Drawing.Point(0, 26)
        Me.itemUseToleranz.Name = "itemUseToleranz"
        Me.itemUseToleranz.Size = New System.Drawing.Size(516, 26)
        Me.itemUseToleranz.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 385)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(536, 109)
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpModus, Me.grpDaten, Me.grpOptionen, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 518)
        Me.Root.Text = "Ort bearbeiten"
        Me.Root.TextVisible = True
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen des Dialogs."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 518)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(560, 42)
        Me.FormFooter.TabIndex = 1
        '
        'frmEditReferenzort
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 560)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditReferenzort"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseToleranz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRichtungskorrektur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKoordinaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemReferenzort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseToleranz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseOrtsbezeichnung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtToleranz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRichtungskorrektur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKoordinaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReferenzort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radModus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpModus As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents radModus As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents itemModus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpDaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtReferenzort As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemReferenzort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtOrtsbezeichnung As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtKoordinaten As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemKoordinaten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtRichtungskorrektur As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemRichtungskorrektur As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtToleranz As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemToleranz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents chkUseOrtsbezeichnung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemUseOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkUseToleranz As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemUseToleranz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
End Class
End Namespace
