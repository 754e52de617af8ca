Namespace DevEx
  <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
  Partial Class frmAssiExportFFHBulk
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
      Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
      Me.Page_Auswahl = New DevExpress.XtraWizard.WizardPage()
      Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
      Me.cboJahr = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
      Me.txtAusgabePfad = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
      Me.txtPersonenkennzeichen = New NORNERIO.Standard.Controls.DevEx.EingabeText()
      Me.cboBundesmonitoring = New NORNERIO.Standard.Controls.DevEx.Eingabe()
      Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.grp_Main = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemAusgabePfad = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemPersonenkennzeichen = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemBundesmonitoring = New DevExpress.XtraLayout.LayoutControlItem()
      Me.leerMain = New DevExpress.XtraLayout.EmptySpaceItem()
      CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.WizardControl.SuspendLayout()
      Me.Page_Auswahl.SuspendLayout()
      CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.LayoutControl.SuspendLayout()
      CType(Me.cboJahr, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.txtAusgabePfad, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.txtPersonenkennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.cboBundesmonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grp_Main, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemAusgabePfad, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemPersonenkennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemBundesmonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.leerMain, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'WizardControl
      '
      Me.WizardControl.AccessibleDescription = "Assistent für den Export der FFH-Bewertungsdaten an das BfN."
      Me.WizardControl.AccessibleName = "Export-Assistent"
      Me.WizardControl.Controls.Add(Me.Page_Auswahl)
      Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
      Me.WizardControl.Location = New System.Drawing.Point(0, 0)
      Me.WizardControl.Name = "WizardControl"
      Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Auswahl})
      Me.WizardControl.Size = New System.Drawing.Size(600, 380)
      Me.WizardControl.TabIndex = 0
      '
      'Page_Auswahl
      '
      Me.Page_Auswahl.Controls.Add(Me.LayoutControl)
      Me.Page_Auswahl.Name = "Page_Auswahl"
      Me.Page_Auswahl.Size = New System.Drawing.Size(566, 213)
      '
      'LayoutControl
      '
      Me.LayoutControl.Controls.Add(Me.cboJahr)
      Me.LayoutControl.Controls.Add(Me.txtAusgabePfad)
      Me.LayoutControl.Controls.Add(Me.txtPersonenkennzeichen)
      Me.LayoutControl.Controls.Add(Me.cboBundesmonitoring)
      Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
      Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
      Me.LayoutControl.Name = "LayoutControl"
      Me.LayoutControl.Root = Me.Root
      Me.LayoutControl.Size = New System.Drawing.Size(566, 213)
      Me.LayoutControl.TabIndex = 0
      Me.LayoutControl.Text = "LayoutControl"
      '
      'cboJahr
      '
      Me.cboJahr.AccessibleDescription = "Berichtszeitraum, dessen Bewertungsdaten exportiert werden."
      Me.cboJahr.AccessibleName = "Berichtszeitraum"
      Me.cboJahr.IsReadOnly = False
      Me.cboJahr.Location = New System.Drawing.Point(200, 44)
      Me.cboJahr.Name = "cboJahr"
      Me.cboJahr.Size = New System.Drawing.Size(302, 21)
      Me.cboJahr.TabIndex = 0
      '
      'txtAusgabePfad
      '
      Me.txtAusgabePfad.AccessibleDescription = "Verzeichnis, in das die Ausgabedateien geschrieben werden."
      Me.txtAusgabePfad.AccessibleName = "Ausgabeverzeichnis"
      Me.txtAusgabePfad.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
      Me.txtAusgabePfad.AllowedChars = ""
      Me.txtAusgabePfad.DialogType = NORNERIO.Standard.Controls.DevEx.EingabeFileDialog.eDialogType.FolderBrowserDialog
      Me.txtAusgabePfad.FileDialog_FileFilter = "Alle Dateien|*.*"
      Me.txtAusgabePfad.FileDialog_FilterIndex = 1
      Me.txtAusgabePfad.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
      Me.txtAusgabePfad.FileDialog_ShowNewFolderButton = True
      Me.txtAusgabePfad.IsReadOnly = False
      Me.txtAusgabePfad.Location = New System.Drawing.Point(200, 69)
      Me.txtAusgabePfad.MaxLength = 0
      Me.txtAusgabePfad.Name = "txtAusgabePfad"
      Me.txtAusgabePfad.Size = New System.Drawing.Size(302, 21)
      Me.txtAusgabePfad.TabIndex = 1
      Me.txtAusgabePfad.Value = ""
      '
      'txtPersonenkennzeichen
      '
      Me.txtPersonenkennzeichen.AccessibleDescription = "Kürzel der Person, die den Export vornimmt."
      Me.txtPersonenkennzeichen.AccessibleName = "Personenkennzeichen"
      Me.txtPersonenkennzeichen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
      Me.txtPersonenkennzeichen.AllowedChars = ""
      Me.txtPersonenkennzeichen.IsReadOnly = False
      Me.txtPersonenkennzeichen.Location = New System.Drawing.Point(200, 94)
      Me.txtPersonenkennzeichen.MaxLength = 0
      Me.txtPersonenkennzeichen.Name = "txtPersonenkennzeichen"
      Me.txtPersonenkennzeichen.Size = New System.Drawing.Size(302, 21)
      Me.txtPersonenkennzeichen.TabIndex = 2
      Me.txtPersonenkennzeichen.Value = ""
      '
      'cboBundesmonitoring
      '
      Me.cboBundesmonitoring.AccessibleDescription = "Beschränkt den Export auf Untersuchungsgebiete des Bundesmonitorings."
      Me.cboBundesmonitoring.AccessibleName = "Nur Bundesmonitoring"
      Me.cboBundesmonitoring.Location = New System.Drawing.Point(24, 119)
      Me.cboBundesmonitoring.Name = "cboBundesmonitoring"
      Me.cboBundesmonitoring.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
      Me.cboBundesmonitoring.Size = New System.Drawing.Size(478, 21)
      Me.cboBundesmonitoring.TabIndex = 3
      '
      'Root
      '
      Me.Root.GroupBordersVisible = False
      Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_Main})
      Me.Root.Name = "Root"
      Me.Root.Size = New System.Drawing.Size(566, 213)
      Me.Root.TextVisible = False
      '
      'grp_Main
      '
      Me.grp_Main.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemJahr, Me.itemAusgabePfad, Me.itemPersonenkennzeichen, Me.itemBundesmonitoring, Me.leerMain})
      Me.grp_Main.Location = New System.Drawing.Point(0, 0)
      Me.grp_Main.Name = "grp_Main"
      Me.grp_Main.Size = New System.Drawing.Size(546, 193)
      Me.grp_Main.Text = "Exportumfang"
      '
      'itemJahr
      '
      Me.itemJahr.Control = Me.cboJahr
      Me.itemJahr.Location = New System.Drawing.Point(0, 0)
      Me.itemJahr.Name = "itemJahr"
      Me.itemJahr.Size = New System.Drawing.Size(522, 25)
      Me.itemJahr.Text = "&Berichtszeitraum"
      '
      'itemAusgabePfad
      '
      Me.itemAusgabePfad.Control = Me.txtAusgabePfad
      Me.itemAusgabePfad.Location = New System.Drawing.Point(0, 25)
      Me.itemAusgabePfad.Name = "itemAusgabePfad"
      Me.itemAusgabePfad.Size = New System.Drawing.Size(522, 25)
      Me.itemAusgabePfad.Text = "&Ausgabeverzeichnis"
      '
      'itemPersonenkennzeichen
      '
      Me.itemPersonenkennzeichen.Control = Me.txtPersonenkennzeichen
      Me.itemPersonenkennzeichen.Location = New System.Drawing.Point(0, 50)
      Me.itemPersonenkennzeichen.Name = "itemPersonenkennzeichen"
      Me.itemPersonenkennzeichen.Size = New System.Drawing.Size(522, 25)
      Me.itemPersonenkennzeichen.Text = "&Personenkennzeichen (Kürzel)"
      '
      'itemBundesmonitoring
      '
      Me.itemBundesmonitoring.Control = Me.cboBundesmonitoring
      Me.itemBundesmonitoring.Location = New System.Drawing.Point(0, 75)
      Me.itemBundesmonitoring.Name = "itemBundesmonitoring"
      Me.itemBundesmonitoring.OptionsToolTip.ToolTip = "Nur als Bundesmonitoring gekennzeichnete Untersuchungsgebiete verwenden"
      Me.itemBundesmonitoring.Size = New System.Drawing.Size(522, 25)
      Me.itemBundesmonitoring.Text = "Nur &Bundesmonitoring"
      '
      'leerMain
      '
      Me.leerMain.AllowHotTrack = False
      Me.leerMain.Location = New System.Drawing.Point(0, 99)
      Me.leerMain.Name = "leerMain"
      Me.leerMain.Size = New System.Drawing.Size(522, 90)
      '
      'frmAssiExportFFHBulk
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(600, 380)
      Me.Controls.Add(Me.WizardControl)
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
      Me.IconOptions.ShowIcon = False
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "frmAssiExportFFHBulk"
      Me.ShowInTaskbar = False
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "FFH-Monitoring gesammelt exportieren (Arten)"
      CType(Me.leerMain, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemBundesmonitoring, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemPersonenkennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemAusgabePfad, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grp_Main, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.cboBundesmonitoring, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.txtPersonenkennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.txtAusgabePfad, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.cboJahr, System.ComponentModel.ISupportInitialize).EndInit()
      Me.LayoutControl.ResumeLayout(False)
      CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Page_Auswahl.ResumeLayout(False)
      Me.WizardControl.ResumeLayout(False)
      CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Auswahl As DevExpress.XtraWizard.WizardPage
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboJahr As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtAusgabePfad As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents txtPersonenkennzeichen As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents cboBundesmonitoring As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_Main As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAusgabePfad As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPersonenkennzeichen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBundesmonitoring As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerMain As DevExpress.XtraLayout.EmptySpaceItem

  End Class
End Namespace
