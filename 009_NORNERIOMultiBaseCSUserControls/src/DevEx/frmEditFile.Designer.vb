Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditFile
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtGUIDFile = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtFilename = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtFileURL = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtTitel = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtDateRecording = New DevExpress.XtraEditors.DateEdit()
        Me.txtCopyright = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtFreigabe = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtAutor = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtAutorOeffentlich = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtAuftragnehmer = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtMotiv = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtMotivbeschreibung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.txtSynchronisation = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGUIDFile = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFilename = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFileURL = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTitel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDateRecording = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCopyright = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFreigabe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAutor = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAutorOeffentlich = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAuftragnehmer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMotiv = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMotivbeschreibung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSynchronisation = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtGUIDFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFileURL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTitel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDateRecording.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDateRecording.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCopyright, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFreigabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAutor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAutorOeffentlich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAuftragnehmer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMotiv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMotivbeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSynchronisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGUIDFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileURL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTitel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDateRecording, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCopyright, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFreigabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAutor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAutorOeffentlich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAuftragnehmer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMotiv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMotivbeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSynchronisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = True
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 514)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(538, 44)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtGUIDFile)
        Me.LayoutMain.Controls.Add(Me.txtFilename)
        Me.LayoutMain.Controls.Add(Me.txtFileURL)
        Me.LayoutMain.Controls.Add(Me.txtTitel)
        Me.LayoutMain.Controls.Add(Me.txtDateRecording)
        Me.LayoutMain.Controls.Add(Me.txtCopyright)
        Me.LayoutMain.Controls.Add(Me.txtFreigabe)
        Me.LayoutMain.Controls.Add(Me.txtAutor)
        Me.LayoutMain.Controls.Add(Me.txtAutorOeffentlich)
        Me.LayoutMain.Controls.Add(Me.txtAuftragnehmer)
        Me.LayoutMain.Controls.Add(Me.txtMotiv)
        Me.LayoutMain.Controls.Add(Me.txtMotivbeschreibung)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Controls.Add(Me.txtSynchronisation)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(538, 514)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtGUIDFile
        '
        Me.txtGUIDFile.AccessibleDescription = "Zeigt die Kennung des Dateieintrags."
        Me.txtGUIDFile.AccessibleDescriptionTextBox = "Zeigt die Kennung des Dateieintrags."
        Me.txtGUIDFile.AccessibleName = "GUID-File"
        Me.txtGUIDFile.AccessibleNameTextBox = "GUID-File"
        Me.txtGUIDFile.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGUIDFile.Location = New System.Drawing.Point(154, 22)
        Me.txtGUIDFile.MaxLength = 0
        Me.txtGUIDFile.Name = "txtGUIDFile"
        Me.txtGUIDFile.IsReadOnly = True
        Me.txtGUIDFile.SelectOnFocus = True
        Me.txtGUIDFile.Size = New System.Drawing.Size(380, 22)
        Me.txtGUIDFile.TabIndex = 0
        Me.txtGUIDFile.Value = ""
        '
        'txtFilename
        '
        Me.txtFilename.AccessibleDescription = "Zeigt den Namen der Datei."
        Me.txtFilename.AccessibleDescriptionTextBox = "Zeigt den Namen der Datei."
        Me.txtFilename.AccessibleName = "Dateiname"
        Me.txtFilename.AccessibleNameTextBox = "Dateiname"
        Me.txtFilename.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFilename.Location = New System.Drawing.Point(154, 48)
        Me.txtFilename.MaxLength = 0
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.IsReadOnly = True
        Me.txtFilename.SelectOnFocus = True
        Me.txtFilename.Size = New System.Drawing.Size(380, 22)
        Me.txtFilename.TabIndex = 1
        Me.txtFilename.Value = ""
        '
        'txtFileURL
        '
        Me.txtFileURL.AccessibleDescription = "Adresse, unter der die Datei erreichbar ist."
        Me.txtFileURL.AccessibleDescriptionTextBox = "Adresse, unter der die Datei erreichbar ist."
        Me.txtFileURL.AccessibleName = "Datei-URL"
        Me.txtFileURL.AccessibleNameTextBox = "Datei-URL"
        Me.txtFileURL.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileURL.Location = New System.Drawing.Point(154, 74)
        Me.txtFileURL.MaxLength = 1000
        Me.txtFileURL.Name = "txtFileURL"
        Me.txtFileURL.IsReadOnly = False
        Me.txtFileURL.SelectOnFocus = True
        Me.txtFileURL.Size = New System.Drawing.Size(380, 22)
        Me.txtFileURL.TabIndex = 2
        Me.txtFileURL.Value = ""
        '
        'txtTitel
        '
        Me.txtTitel.AccessibleDescription = "Titel der Datei."
        Me.txtTitel.AccessibleDescriptionTextBox = "Titel der Datei."
        Me.txtTitel.AccessibleName = "Titel"
        Me.txtTitel.AccessibleNameTextBox = "Titel"
        Me.txtTitel.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtTitel.Location = New System.Drawing.Point(154, 100)
        Me.txtTitel.MaxLength = 255
        Me.txtTitel.Name = "txtTitel"
        Me.txtTitel.IsReadOnly = False
        Me.txtTitel.SelectOnFocus = True
        Me.txtTitel.Size = New System.Drawing.Size(380, 22)
        Me.txtTitel.TabIndex = 3
        Me.txtTitel.Value = ""
        '
        'txtDateRecording
        '
        Me.txtDateRecording.AccessibleDescription = "Datum, an dem die Aufnahme entstanden ist."
        Me.txtDateRecording.AccessibleName = "Aufnahmedatum"
        Me.txtDateRecording.EditValue = Nothing
        Me.txtDateRecording.Location = New System.Drawing.Point(154, 126)
        Me.txtDateRecording.Name = "txtDateRecording"
        Me.txtDateRecording.Properties.AccessibleDescription = "Datum, an dem die Aufnahme entstanden ist."
        Me.txtDateRecording.Properties.AccessibleName = "Aufnahmedatum"
        Me.txtDateRecording.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDateRecording.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        Me.txtDateRecording.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtDateRecording.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtDateRecording.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDateRecording.Properties.NullText = ""
        Me.txtDateRecording.Properties.ShowClear = True
        Me.txtDateRecording.Properties.ShowToday = True
        Me.txtDateRecording.Size = New System.Drawing.Size(380, 22)
        Me.txtDateRecording.StyleController = Me.LayoutMain
        Me.txtDateRecording.TabIndex = 4
        '
        'txtCopyright
        '
        Me.txtCopyright.AccessibleDescription = "Angabe zum Urheberrecht."
        Me.txtCopyright.AccessibleDescriptionTextBox = "Angabe zum Urheberrecht."
        Me.txtCopyright.AccessibleName = "Copyright"
        Me.txtCopyright.AccessibleNameTextBox = "Copyright"
        Me.txtCopyright.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtCopyright.Location = New System.Drawing.Point(154, 152)
        Me.txtCopyright.MaxLength = 255
        Me.txtCopyright.Name = "txtCopyright"
        Me.txtCopyright.IsReadOnly = False
        Me.txtCopyright.SelectOnFocus = True
        Me.txtCopyright.Size = New System.Drawing.Size(380, 22)
        Me.txtCopyright.TabIndex = 5
        Me.txtCopyright.Value = ""
        '
        'txtFreigabe
        '
        Me.txtFreigabe.AccessibleDescription = "Legt fest, wofür die Datei freigegeben ist."
        Me.txtFreigabe.AccessibleName = "Freigabe"
        Me.txtFreigabe.Location = New System.Drawing.Point(154, 178)
        Me.txtFreigabe.Name = "txtFreigabe"
        Me.txtFreigabe.Size = New System.Drawing.Size(380, 22)
        Me.txtFreigabe.TabIndex = 6
        Me.txtFreigabe.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtAutor
        '
        Me.txtAutor.AccessibleDescription = "Urheber der Datei."
        Me.txtAutor.AccessibleDescriptionTextBox = "Urheber der Datei."
        Me.txtAutor.AccessibleName = "Autor"
        Me.txtAutor.AccessibleNameTextBox = "Autor"
        Me.txtAutor.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAutor.Location = New System.Drawing.Point(154, 204)
        Me.txtAutor.MaxLength = 255
        Me.txtAutor.Name = "txtAutor"
        Me.txtAutor.IsReadOnly = False
        Me.txtAutor.SelectOnFocus = True
        Me.txtAutor.Size = New System.Drawing.Size(380, 22)
        Me.txtAutor.TabIndex = 7
        Me.txtAutor.Value = ""
        '
        'txtAutorOeffentlich
        '
        Me.txtAutorOeffentlich.AccessibleDescription = "Urheber, wie er öffentlich genannt wird."
        Me.txtAutorOeffentlich.AccessibleDescriptionTextBox = "Urheber, wie er öffentlich genannt wird."
        Me.txtAutorOeffentlich.AccessibleName = "Autor (Öffentlich)"
        Me.txtAutorOeffentlich.AccessibleNameTextBox = "Autor (Öffentlich)"
        Me.txtAutorOeffentlich.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAutorOeffentlich.Location = New System.Drawing.Point(154, 230)
        Me.txtAutorOeffentlich.MaxLength = 255
        Me.txtAutorOeffentlich.Name = "txtAutorOeffentlich"
        Me.txtAutorOeffentlich.IsReadOnly = False
        Me.txtAutorOeffentlich.SelectOnFocus = True
        Me.txtAutorOeffentlich.Size = New System.Drawing.Size(380, 22)
        Me.txtAutorOeffentlich.TabIndex = 8
        Me.txtAutorOeffentlich.Value = ""
        '
        'txtAuftragnehmer
        '
        Me.txtAuftragnehmer.AccessibleDescription = "Auftragnehmer, in dessen Auftrag die Datei entstand."
        Me.txtAuftragnehmer.AccessibleDescriptionTextBox = "Auftragnehmer, in dessen Auftrag die Datei entstand."
        Me.txtAuftragnehmer.AccessibleName = "Auftragnehmer"
        Me.txtAuftragnehmer.AccessibleNameTextBox = "Auftragnehmer"
        Me.txtAuftragnehmer.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAuftragnehmer.Location = New System.Drawing.Point(154, 256)
        Me.txtAuftragnehmer.MaxLength = 255
        Me.txtAuftragnehmer.Name = "txtAuftragnehmer"
        Me.txtAuftragnehmer.IsReadOnly = False
        Me.txtAuftragnehmer.SelectOnFocus = True
        Me.txtAuftragnehmer.Size = New System.Drawing.Size(380, 22)
        Me.txtAuftragnehmer.TabIndex = 9
        Me.txtAuftragnehmer.Value = ""
        '
        'txtMotiv
        '
        Me.txtMotiv.AccessibleDescription = "Art des Motivs."
        Me.txtMotiv.AccessibleName = "Motiv"
        Me.txtMotiv.Location = New System.Drawing.Point(154, 282)
        Me.txtMotiv.Name = "txtMotiv"
        Me.txtMotiv.Size = New System.Drawing.Size(380, 22)
        Me.txtMotiv.TabIndex = 10
        Me.txtMotiv.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtMotivbeschreibung
        '
        Me.txtMotivbeschreibung.AccessibleDescription = "Beschreibt das Motiv der Aufnahme."
        Me.txtMotivbeschreibung.AccessibleDescriptionTextBox = "Beschreibt das Motiv der Aufnahme."
        Me.txtMotivbeschreibung.AccessibleName = "Motivbeschreibung"
        Me.txtMotivbeschreibung.AccessibleNameTextBox = "Motivbeschreibung"
        Me.txtMotivbeschreibung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMotivbeschreibung.Location = New System.Drawing.Point(154, 308)
        Me.txtMotivbeschreibung.MaxLength = 255
        Me.txtMotivbeschreibung.Name = "txtMotivbeschreibung"
        Me.txtMotivbeschreibung.IsReadOnly = False
        Me.txtMotivbeschreibung.SelectOnFocus = True
        Me.txtMotivbeschreibung.Size = New System.Drawing.Size(380, 22)
        Me.txtMotivbeschreibung.TabIndex = 11
        Me.txtMotivbeschreibung.Value = ""
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Ergänzende Bemerkung zur Datei."
        Me.txtBemerkung.AccessibleDescriptionTextBox = "Ergänzende Bemerkung zur Datei."
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.AccessibleNameTextBox = "Bemerkung"
        Me.txtBemerkung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBemerkung.Location = New System.Drawing.Point(154, 334)
        Me.txtBemerkung.MaxLength = 0
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.Size = New System.Drawing.Size(380, 146)
        Me.txtBemerkung.TabIndex = 12
        Me.txtBemerkung.Value = ""
        '
        'txtSynchronisation
        '
        Me.txtSynchronisation.AccessibleDescription = "Legt fest, ob die Datei mit dem Dienst abgeglichen wird."
        Me.txtSynchronisation.AccessibleName = "Synchronisation"
        Me.txtSynchronisation.Location = New System.Drawing.Point(154, 484)
        Me.txtSynchronisation.Name = "txtSynchronisation"
        Me.txtSynchronisation.Size = New System.Drawing.Size(380, 22)
        Me.txtSynchronisation.TabIndex = 13
        Me.txtSynchronisation.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDaten})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(538, 514)
        Me.Root.Text = "Datei"
        Me.Root.TextVisible = True
        '
        'grpDaten
        '
        Me.grpDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGUIDFile, Me.itemFilename, Me.itemFileURL, Me.itemTitel, Me.itemDateRecording, Me.itemCopyright, Me.itemFreigabe, Me.itemAutor, Me.itemAutorOeffentlich, Me.itemAuftragnehmer, Me.itemMotiv, Me.itemMotivbeschreibung, Me.itemBemerkung, Me.itemSynchronisation})
        Me.grpDaten.Location = New System.Drawing.Point(0, 0)
        Me.grpDaten.Name = "grpDaten"
        Me.grpDaten.GroupBordersVisible = False
        Me.grpDaten.TextVisible = False
        '
        'itemGUIDFile
        '
        Me.itemGUIDFile.Control = Me.txtGUIDFile
        Me.itemGUIDFile.Location = New System.Drawing.Point(0, 0)
        Me.itemGUIDFile.Name = "itemGUIDFile"
        Me.itemGUIDFile.Size = New System.Drawing.Size(538, 26)
        Me.itemGUIDFile.Text = "&GUID-File"
        Me.itemGUIDFile.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemFilename
        '
        Me.itemFilename.Control = Me.txtFilename
        Me.itemFilename.Location = New System.Drawing.Point(0, 26)
        Me.itemFilename.Name = "itemFilename"
        Me.itemFilename.Size = New System.Drawing.Size(538, 26)
        Me.itemFilename.Text = "&Dateiname"
        '
        'itemFileURL
        '
        Me.itemFileURL.Control = Me.txtFileURL
        Me.itemFileURL.Location = New System.Drawing.Point(0, 52)
        Me.itemFileURL.Name = "itemFileURL"
        Me.itemFileURL.Size = New System.Drawing.Size(538, 26)
        Me.itemFileURL.Text = "Datei-&URL"
        '
        'itemTitel
        '
        Me.itemTitel.Control = Me.txtTitel
        Me.itemTitel.Location = New System.Drawing.Point(0, 78)
        Me.itemTitel.Name = "itemTitel"
        Me.itemTitel.Size = New System.Drawing.Size(538, 26)
        Me.itemTitel.Text = "&Titel"
        '
        'itemDateRecording
        '
        Me.itemDateRecording.Control = Me.txtDateRecording
        Me.itemDateRecording.Location = New System.Drawing.Point(0, 104)
        Me.itemDateRecording.Name = "itemDateRecording"
        Me.itemDateRecording.Size = New System.Drawing.Size(538, 26)
        Me.itemDateRecording.Text = "&Aufnahmedatum"
        '
        'itemCopyright
        '
        Me.itemCopyright.Control = Me.txtCopyright
        Me.itemCopyright.Location = New System.Drawing.Point(0, 130)
        Me.itemCopyright.Name = "itemCopyright"
        Me.itemCopyright.Size = New System.Drawing.Size(538, 26)
        Me.itemCopyright.Text = "&Copyright"
        '
        'itemFreigabe
        '
        Me.itemFreigabe.Control = Me.txtFreigabe
        Me.itemFreigabe.Location = New System.Drawing.Point(0, 156)
        Me.itemFreigabe.Name = "itemFreigabe"
        Me.itemFreigabe.Size = New System.Drawing.Size(538, 26)
        Me.itemFreigabe.Text = "&Freigabe"
        '
        'itemAutor
        '
        Me.itemAutor.Control = Me.txtAutor
        Me.itemAutor.Location = New System.Drawing.Point(0, 182)
        Me.itemAutor.Name = "itemAutor"
        Me.itemAutor.Size = New System.Drawing.Size(538, 26)
        Me.itemAutor.Text = "A&utor"
        '
        'itemAutorOeffentlich
        '
        Me.itemAutorOeffentlich.Control = Me.txtAutorOeffentlich
        Me.itemAutorOeffentlich.Location = New System.Drawing.Point(0, 208)
        Me.itemAutorOeffentlich.Name = "itemAutorOeffentlich"
        Me.itemAutorOeffentlich.Size = New System.Drawing.Size(538, 26)
        Me.itemAutorOeffentlich.Text = "Autor (Ö&ffentlich)"
        '
        'itemAuftragnehmer
        '
        Me.itemAuftragnehmer.Control = Me.txtAuftragnehmer
        Me.itemAuftragnehmer.Location = New System.Drawing.Point(0, 234)
        Me.itemAuftragnehmer.Name = "itemAuftragnehmer"
        Me.itemAuftragnehmer.Size = New System.Drawing.Size(538, 26)
        Me.itemAuftragnehmer.Text = "Auftrag&nehmer"
        '
        'itemMotiv
        '
        Me.itemMotiv.Control = Me.txtMotiv
        Me.itemMotiv.Location = New System.Drawing.Point(0, 260)
        Me.itemMotiv.Name = "itemMotiv"
        Me.itemMotiv.Size = New System.Drawing.Size(538, 26)
        Me.itemMotiv.Text = "&Motiv"
        '
        'itemMotivbeschreibung
        '
        Me.itemMotivbeschreibung.Control = Me.txtMotivbeschreibung
        Me.itemMotivbeschreibung.Location = New System.Drawing.Point(0, 286)
        Me.itemMotivbeschreibung.Name = "itemMotivbeschreibung"
        Me.itemMotivbeschreibung.Size = New System.Drawing.Size(538, 26)
        Me.itemMotivbeschreibung.Text = "Motiv&beschreibung"
        '
        'itemBemerkung
        '
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 312)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(538, 150)
        Me.itemBemerkung.Text = "Be&merkung"
        '
        'itemSynchronisation
        '
        Me.itemSynchronisation.Control = Me.txtSynchronisation
        Me.itemSynchronisation.Location = New System.Drawing.Point(0, 462)
        Me.itemSynchronisation.Name = "itemSynchronisation"
        Me.itemSynchronisation.Size = New System.Drawing.Size(538, 26)
        Me.itemSynchronisation.Text = "&Synchronisation"
        '
        'frmEditFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoAcceptButton = False
        Me.ClientSize = New System.Drawing.Size(538, 558)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditFile"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Eintrag bearbeiten"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtGUIDFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilename, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileURL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTitel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDateRecording.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDateRecording.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCopyright, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFreigabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAutor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAutorOeffentlich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAuftragnehmer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMotiv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMotivbeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSynchronisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGUIDFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilename, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileURL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTitel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDateRecording, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCopyright, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFreigabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAutor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAutorOeffentlich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAuftragnehmer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMotiv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMotivbeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSynchronisation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtGUIDFile As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtFilename As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtFileURL As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtTitel As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtDateRecording As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtCopyright As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtFreigabe As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtAutor As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtAutorOeffentlich As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtAuftragnehmer As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtMotiv As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtMotivbeschreibung As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtBemerkung As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents txtSynchronisation As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGUIDFile As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFilename As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFileURL As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTitel As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDateRecording As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCopyright As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFreigabe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAutor As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAutorOeffentlich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAuftragnehmer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMotiv As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMotivbeschreibung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSynchronisation As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
