Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDialogDataBaseConnection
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
        Dim DataBaseConnectionProperties1 As NORNERIO.Standard.Controls.DataBaseConnectionProperties = New NORNERIO.Standard.Controls.DataBaseConnectionProperties()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Main = New DevExpress.XtraWizard.WizardPage()
        Me.dlgDataBaseConnection = New NORNERIO.Standard.Controls.DevEx.DataBaseConnectionDialog()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Main.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AbbrechenSichtbar = True
        Me.WizardControl.AccessibleDescription = "Assistent zum Festlegen der Verbindung zu einer Datenbank."
        Me.WizardControl.AccessibleName = "Verbindungsassistent"
        Me.WizardControl.CancelText = "&Abbrechen"
        Me.WizardControl.Controls.Add(Me.Page_Main)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FertigErlaubt = True
        Me.WizardControl.FertigText = "&Fertigstellen"
        Me.WizardControl.FinishText = "&Fertigstellen"
        Me.WizardControl.HelpText = "&Hilfe"
        Me.WizardControl.HilfeSichtbar = False
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextText = "&Weiter"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Main})
        Me.WizardControl.PreviousText = "&Zurück"
        Me.WizardControl.Size = New System.Drawing.Size(640, 538)
        Me.WizardControl.WeiterErlaubt = True
        Me.WizardControl.WeiterSichtbar = True
        Me.WizardControl.ZurueckErlaubt = True
        Me.WizardControl.ZurueckSichtbar = True
        '
        'Page_Main
        '
        Me.Page_Main.Controls.Add(Me.dlgDataBaseConnection)
        Me.Page_Main.DescriptionText = "Bitte legen Sie die Verbindungseigenschaften zur Datenbank fest."
        Me.Page_Main.Name = "Page_Main"
        Me.Page_Main.Size = New System.Drawing.Size(608, 395)
        Me.Page_Main.Text = "Datenbankverbindung festlegen"
        '
        'dlgDataBaseConnection
        '
        Me.dlgDataBaseConnection.AccessibleDescription = "Angaben zu Server, Anmeldung und Datenbank."
        Me.dlgDataBaseConnection.AccessibleName = "Verbindungsangaben"
        Me.dlgDataBaseConnection.AllowSQLiteDatabase = False
        Me.dlgDataBaseConnection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dlgDataBaseConnection.InitialCatalog = ""
        Me.dlgDataBaseConnection.IntegratedSecurity = True
        Me.dlgDataBaseConnection.Location = New System.Drawing.Point(0, 0)
        Me.dlgDataBaseConnection.Name = "dlgDataBaseConnection"
        Me.dlgDataBaseConnection.Password = ""
        Me.dlgDataBaseConnection.SavePassword = False
        Me.dlgDataBaseConnection.SQLiteFile = ""
        Me.dlgDataBaseConnection.SQLiteInitTableName = ""
        Me.dlgDataBaseConnection.ServerName = ""
        Me.dlgDataBaseConnection.Size = New System.Drawing.Size(608, 395)
        Me.dlgDataBaseConnection.TabIndex = 0
        Me.dlgDataBaseConnection.UserID = ""
        DataBaseConnectionProperties1.AttachDBFilename = ""
        DataBaseConnectionProperties1.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
        DataBaseConnectionProperties1.InitialCatalog = ""
        DataBaseConnectionProperties1.IntegratedSecurity = True
        DataBaseConnectionProperties1.Password = ""
        DataBaseConnectionProperties1.SavePassword = False
        DataBaseConnectionProperties1.ServerName = ""
        DataBaseConnectionProperties1.UserID = ""
        Me.dlgDataBaseConnection.Values = DataBaseConnectionProperties1
        '
        'frmDialogDataBaseConnection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 538)
        Me.Controls.Add(Me.WizardControl)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(616, 570)
        Me.Name = "frmDialogDataBaseConnection"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Datenbankverbindung festlegen"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Main.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Main As DevExpress.XtraWizard.WizardPage
    Friend WithEvents dlgDataBaseConnection As NORNERIO.Standard.Controls.DevEx.DataBaseConnectionDialog
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
End Class
End Namespace
