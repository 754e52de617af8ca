Imports System.Windows.Forms
Imports NORNERIO.Standard.Controls.DevEx

Namespace Components.Forms.DevEx
''' <summary>
''' Dialog zum Festlegen der Verbindungseigenschaften zu einer Datenbank.
''' </summary>
Public Class frmDialogDataBaseConnection
    Inherits frmBase

#Region "Eigenschaften von außen manipulierbar und Konfiguration der UserControls"
    ''' <summary>
    ''' Die von außen zugewiesenen/änderbaren Eigenschaften.
    ''' </summary>
    Public Property Values As NORNERIO.Standard.Controls.DataBaseConnectionProperties
        Get
            Return dlgDataBaseConnection.Values
        End Get
        Set
            dlgDataBaseConnection.Values = Value
        End Set
    End Property

    ''' <summary>
    ''' Gibt oder setzt an, ob zugelassene SQLite-Datenbanken für die Anwendung zulässig sind.
    ''' </summary>
    Public Property AllowSQLiteDatabase As Boolean
        Get
            Return dlgDataBaseConnection.AllowSQLiteDatabase
        End Get
        Set(value As Boolean)
            dlgDataBaseConnection.AllowSQLiteDatabase = value
        End Set
    End Property

    ''' <summary>
    ''' Tabellenname zur Prüfung der Initialisierung der SQLite-Datenbank.
    ''' </summary>
    Public Property SQLiteInitTableName As String
        Get
            Return dlgDataBaseConnection.SQLiteInitTableName
        End Get
        Set(value As String)
            ' The value must not be Nothing, because Trim is called on it; only the trimmed name
            ' is passed on to the connection control.
            dlgDataBaseConnection.SQLiteInitTableName = value.Trim
        End Set
    End Property


    ''' <summary>
    ''' Erzeugen einer neuen Instanz der Klasse.
    ''' </summary>
    ''' <remarks>Online-Hilfesystem der Anwendung mit drücken von F1 wird ausgewertet.</remarks>
    Public Sub New(Optional AppHelpPath As String = "", Optional HelpTopicId As String = "")
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.SetzeSymbol()

        ' Hilfesystem einrichten
        If System.IO.File.Exists(AppHelpPath) = True Then
            With Me.HelpProvider
                .HelpNamespace = AppHelpPath
                .SetHelpNavigator(Me, HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
            Me.WizardControl.HilfeSichtbar = True
        Else
            Me.WizardControl.HilfeSichtbar = False
        End If
    End Sub


    ''' <summary>
    ''' Erzeugen einer neuen Instanz der Klasse ohne Hilfesystem.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.SetzeSymbol()
    End Sub

#End Region

#Region "Load, Cancel und Finish"
    Private Sub frmDialogDataBaseConnection_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' There is only one page, so Next and Back are hidden and Finish acts as the OK button.
        Me.WizardControl.FertigText = "&OK"
        Me.WizardControl.WeiterSichtbar = False
        Me.WizardControl.ZurueckSichtbar = False
        Me.WizardControl.FertigErlaubt = True
    End Sub

    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        ' Cancel is set explicitly so the caller can tell it apart from a confirmed connection.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        ' Eingaben auf Plausibilität prüfen
        If dlgDataBaseConnection.CheckConnection(False) = True Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            clsMeldung.Zeige("Es konnte keine Verbindung zur angegebenen Datenbank hergestellt werden.", "Datenbankverbindung", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
        ' The help button simulates F1 so the HelpProvider opens the topic set in the constructor;
        ' the button is shown only when the help file exists.
        SendKeys.Send("{F1}")
    End Sub
#End Region

#Region "Private Prozeduren"
    Private Sub SetzeSymbol()
        Dim res As New NORNERIO.Standard.RessourcenFiles.clsRessourcen
        Me.Icon = res.GetIcon(NORNERIO.Standard.RessourcenFiles.eIcons16.Server_Client)
    End Sub
#End Region

End Class
End Namespace
