Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateFFHMonitoringMap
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
    Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
    Me.cboMapMode = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.cboMapType = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txtDestinationPath = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
    Me.txtMapHeader = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
    Me.txtMapFooter = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
    Me.txtPageFooter = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
    Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.grpGrundeinstellungen = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemMapMode = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemMapType = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemDestinationPath = New DevExpress.XtraLayout.LayoutControlItem()
    Me.grpKartenoptionen = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemMapHeader = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemMapFooter = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemPageFooter = New DevExpress.XtraLayout.LayoutControlItem()
    Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
    CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.LayoutMain.SuspendLayout()
    CType(Me.cboMapMode, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboMapType, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtDestinationPath, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtMapHeader, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtMapFooter, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtPageFooter, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpGrundeinstellungen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemMapMode, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemMapType, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemDestinationPath, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpKartenoptionen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemMapHeader, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemMapFooter, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemPageFooter, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'LayoutMain
    '
    Me.LayoutMain.Controls.Add(Me.cboMapMode)
    Me.LayoutMain.Controls.Add(Me.cboMapType)
    Me.LayoutMain.Controls.Add(Me.txtDestinationPath)
    Me.LayoutMain.Controls.Add(Me.txtMapHeader)
    Me.LayoutMain.Controls.Add(Me.txtMapFooter)
    Me.LayoutMain.Controls.Add(Me.txtPageFooter)
    Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
    Me.LayoutMain.Name = "LayoutMain"
    Me.LayoutMain.Root = Me.Root
    Me.LayoutMain.Size = New System.Drawing.Size(585, 378)
    Me.LayoutMain.TabIndex = 0
    Me.LayoutMain.Text = "LayoutMain"
    '
    'cboMapMode
    '
    Me.cboMapMode.AccessibleDescription = "Art der Hintergrundkarte — WebTile-Karten oder WMS-Dienste."
    Me.cboMapMode.AccessibleName = "Hintergrundkarte: Typ"
    Me.cboMapMode.Location = New System.Drawing.Point(196, 56)
    Me.cboMapMode.MaxLength = 0
    Me.cboMapMode.Name = "cboMapMode"
    Me.cboMapMode.SelectOnFocus = True
    Me.cboMapMode.Size = New System.Drawing.Size(365, 22)
    Me.cboMapMode.TabIndex = 0
    Me.cboMapMode.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.cboMapMode.Value = ""
    '
    'itemMapMode
    '
    Me.itemMapMode.Control = Me.cboMapMode
    Me.itemMapMode.Location = New System.Drawing.Point(0, 0)
    Me.itemMapMode.Name = "itemMapMode"
    Me.itemMapMode.Size = New System.Drawing.Size(537, 26)
    Me.itemMapMode.Text = "Hintergrundkarte: &Typ"
    '
    'cboMapType
    '
    Me.cboMapType.AccessibleDescription = "Karte oder Dienst, der als Hintergrund gezeichnet wird."
    Me.cboMapType.AccessibleName = "Hintergrundkarte: Karte"
    Me.cboMapType.Location = New System.Drawing.Point(196, 82)
    Me.cboMapType.MaxLength = 0
    Me.cboMapType.Name = "cboMapType"
    Me.cboMapType.SelectOnFocus = True
    Me.cboMapType.Size = New System.Drawing.Size(365, 22)
    Me.cboMapType.TabIndex = 1
    Me.cboMapType.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.cboMapType.Value = ""
    '
    'itemMapType
    '
    Me.itemMapType.Control = Me.cboMapType
    Me.itemMapType.Location = New System.Drawing.Point(0, 26)
    Me.itemMapType.Name = "itemMapType"
    Me.itemMapType.Size = New System.Drawing.Size(537, 26)
    Me.itemMapType.Text = "Hintergrundkarte: &Karte"
    '
    'txtDestinationPath
    '
    Me.txtDestinationPath.AccessibleDescription = "Ordner, in den die PDF-Arbeitskarten geschrieben werden. Die Auswahl erfolgt über" &
    " die Schaltfläche im Feld."
    Me.txtDestinationPath.AccessibleName = "Ausgabeverzeichnis"
    Me.txtDestinationPath.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtDestinationPath.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtDestinationPath.FileDialog_ShowNewFolderButton = True
    Me.txtDestinationPath.Location = New System.Drawing.Point(196, 108)
    Me.txtDestinationPath.MaxLength = 0
    Me.txtDestinationPath.Name = "txtDestinationPath"
    Me.txtDestinationPath.SelectOnFocus = True
    Me.txtDestinationPath.Size = New System.Drawing.Size(365, 22)
    Me.txtDestinationPath.TabIndex = 2
    Me.txtDestinationPath.Value = ""
    '
    'itemDestinationPath
    '
    Me.itemDestinationPath.Control = Me.txtDestinationPath
    Me.itemDestinationPath.Location = New System.Drawing.Point(0, 52)
    Me.itemDestinationPath.Name = "itemDestinationPath"
    Me.itemDestinationPath.Size = New System.Drawing.Size(537, 26)
    Me.itemDestinationPath.Text = "Aus&gabeverzeichnis"
    '
    'txtMapHeader
    '
    Me.txtMapHeader.AccessibleDescription = "Text, der in der Legende der Karte über den Einträgen steht."
    Me.txtMapHeader.AccessibleName = "Text Kopfzeile (Legende)"
    Me.txtMapHeader.Location = New System.Drawing.Point(196, 160)
    Me.txtMapHeader.Name = "txtMapHeader"
    Me.txtMapHeader.SelectOnFocus = True
    Me.txtMapHeader.Size = New System.Drawing.Size(365, 60)
    Me.txtMapHeader.TabIndex = 3
    '
    'itemMapHeader
    '
    Me.itemMapHeader.Control = Me.txtMapHeader
    Me.itemMapHeader.Location = New System.Drawing.Point(0, 0)
    Me.itemMapHeader.Name = "itemMapHeader"
    Me.itemMapHeader.Size = New System.Drawing.Size(537, 64)
    Me.itemMapHeader.Text = "Text Kopfzeile (&Legende)"
    '
    'txtMapFooter
    '
    Me.txtMapFooter.AccessibleDescription = "Text, der unter der Karte steht."
    Me.txtMapFooter.AccessibleName = "Text Fußzeile (Karte)"
    Me.txtMapFooter.Location = New System.Drawing.Point(196, 224)
    Me.txtMapFooter.Name = "txtMapFooter"
    Me.txtMapFooter.SelectOnFocus = True
    Me.txtMapFooter.Size = New System.Drawing.Size(365, 60)
    Me.txtMapFooter.TabIndex = 4
    '
    'itemMapFooter
    '
    Me.itemMapFooter.Control = Me.txtMapFooter
    Me.itemMapFooter.Location = New System.Drawing.Point(0, 64)
    Me.itemMapFooter.Name = "itemMapFooter"
    Me.itemMapFooter.Size = New System.Drawing.Size(537, 64)
    Me.itemMapFooter.Text = "Text &Fußzeile (Karte)"
    '
    'txtPageFooter
    '
    Me.txtPageFooter.AccessibleDescription = "Text, der am unteren Seitenrand des PDF-Dokuments steht."
    Me.txtPageFooter.AccessibleName = "Text Fußzeile (Seite)"
    Me.txtPageFooter.Location = New System.Drawing.Point(196, 288)
    Me.txtPageFooter.Name = "txtPageFooter"
    Me.txtPageFooter.SelectOnFocus = True
    Me.txtPageFooter.Size = New System.Drawing.Size(365, 60)
    Me.txtPageFooter.TabIndex = 5
    '
    'itemPageFooter
    '
    Me.itemPageFooter.Control = Me.txtPageFooter
    Me.itemPageFooter.Location = New System.Drawing.Point(0, 128)
    Me.itemPageFooter.Name = "itemPageFooter"
    Me.itemPageFooter.Size = New System.Drawing.Size(537, 64)
    Me.itemPageFooter.Text = "Text Fußzeile (&Seite)"
    '
    'Root
    '
    Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
    Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
    Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpGrundeinstellungen, Me.grpKartenoptionen})
    Me.Root.Name = "Root"
    Me.Root.Size = New System.Drawing.Size(585, 378)
    Me.Root.Text = "Arbeitskarten für die markierten Orte"
    Me.Root.TextVisible = True
    '
    'grpGrundeinstellungen
    '
    Me.grpGrundeinstellungen.AppearanceGroup.Options.UseTextOptions = True
    Me.grpGrundeinstellungen.AppearanceGroup.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.grpGrundeinstellungen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemMapMode, Me.itemMapType, Me.itemDestinationPath})
    Me.grpGrundeinstellungen.Location = New System.Drawing.Point(0, 0)
    Me.grpGrundeinstellungen.Name = "grpGrundeinstellungen"
    Me.grpGrundeinstellungen.Size = New System.Drawing.Size(561, 102)
    Me.grpGrundeinstellungen.Text = "Grundeinstellungen"
    '
    'grpKartenoptionen
    '
    Me.grpKartenoptionen.AppearanceGroup.Options.UseTextOptions = True
    Me.grpKartenoptionen.AppearanceGroup.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
    Me.grpKartenoptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemMapHeader, Me.itemMapFooter, Me.itemPageFooter})
    Me.grpKartenoptionen.Location = New System.Drawing.Point(0, 102)
    Me.grpKartenoptionen.Name = "grpKartenoptionen"
    Me.grpKartenoptionen.Size = New System.Drawing.Size(561, 230)
    Me.grpKartenoptionen.Text = "Weitere Kartenoptionen"
    '
    'FormFooter
    '
    Me.FormFooter.AccessibleDescription = "Schaltflächen des Dialogs."
    Me.FormFooter.AccessibleName = "Fußleiste"
    Me.FormFooter.ApplyButtonVisible = False
    Me.FormFooter.CancelButtonText = "&Abbrechen"
    Me.FormFooter.CancelButtonVisible = True
    Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.FormFooter.HelpButtonText = "&Hilfe"
    Me.FormFooter.HelpButtonVisible = True
    Me.FormFooter.LabelVisible = False
    Me.FormFooter.Location = New System.Drawing.Point(0, 378)
    Me.FormFooter.Name = "FormFooter"
    Me.FormFooter.OKButtonText = "Arbeitskarten &erstellen"
    Me.FormFooter.OKButtonVisible = True
    Me.FormFooter.ProgressVisible = False
    Me.FormFooter.Size = New System.Drawing.Size(585, 42)
    Me.FormFooter.TabIndex = 1
    '
    'frmCreateFFHMonitoringMap
    '
    Me.AutoAcceptButton = False
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(585, 420)
    Me.Controls.Add(Me.LayoutMain)
    Me.Controls.Add(Me.FormFooter)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.IconOptions.ShowIcon = False
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmCreateFFHMonitoringMap"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "FFH-Arbeitskarten erstellen"
    CType(Me.itemPageFooter, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemMapFooter, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemMapHeader, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpKartenoptionen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemDestinationPath, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemMapType, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemMapMode, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpGrundeinstellungen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtPageFooter, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtMapFooter, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtMapHeader, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtDestinationPath, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboMapType, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboMapMode, System.ComponentModel.ISupportInitialize).EndInit()
    Me.LayoutMain.ResumeLayout(False)
    CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

  ''' <summary>
  ''' Das Haupt-Layout-Control
  ''' </summary>
  Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl

  ''' <summary>
  ''' Die Wurzel-Gruppe
  ''' </summary>
  Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents grpGrundeinstellungen As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents cboMapMode As NORNERIO.Standard.Controls.DevEx.Eingabe
  Friend WithEvents itemMapMode As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents cboMapType As NORNERIO.Standard.Controls.DevEx.Eingabe
  Friend WithEvents itemMapType As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents txtDestinationPath As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
  Friend WithEvents itemDestinationPath As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents grpKartenoptionen As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents txtMapHeader As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
  Friend WithEvents itemMapHeader As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents txtMapFooter As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
  Friend WithEvents itemMapFooter As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents txtPageFooter As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
  Friend WithEvents itemPageFooter As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter

End Class
End Namespace
