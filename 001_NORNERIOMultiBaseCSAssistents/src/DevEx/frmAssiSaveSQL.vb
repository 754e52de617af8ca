' A wizard dialog collects a name, an SQL text and a remark, and saves them as a user SQL
' statement. The caller passes the application object to the constructor and sets ID_User and
' TabellenTyp before showing the dialog. When the user finishes, BeforeFinish builds a clsUserSQL
' from the properties and calls Store. If storing fails, the finish is cancelled and the dialog
' stays open. Only a successful finish closes it with DialogResult.OK, and Cancel closes it with
' DialogResult.Cancel.
Option Explicit On
Option Infer On
Option Strict On

Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.XtraWizard

Namespace DevEx

    Partial Public Class frmAssiSaveSQL
        Inherits frmBase

        ''' <summary>
        ''' Set by the constructor and passed to clsUserSQL when saving.
        ''' </summary>
        Private _App As clsApplication = Nothing

#Region "Properties"

        Public Property Bezeichnung As String
            Get
                Return txtName.Value
            End Get
            Set(value As String)
                ' The setter calls Trim on the value, so callers must not pass Nothing; " abc " is
                ' stored as "abc".
                txtName.Value = value.Trim()
            End Set
        End Property

        Public Property SQLStatement As String
            Get
                Return txtSQL.Value
            End Get
            Set(value As String)
                txtSQL.Value = value.Trim()
            End Set
        End Property

        Public Property Bemerkung As String
            Get
                Return txtBemerkung.Value
            End Get
            Set(value As String)
                txtBemerkung.Value = value.Trim()
            End Set
        End Property

        ''' <summary>
        ''' The table type defaults to Alle unless the caller sets another value before finishing.
        ''' </summary>
        Public Property TabellenTyp As clsEnums.eUserSQLTableType = clsEnums.eUserSQLTableType.Alle

        Public Property ID_User As Integer

#End Region

#Region "Konstruktor"

        Public Sub New(Application As clsApplication)

            InitializeComponent()

            _App = Application

            With Page_Main
                .DescriptionText = "Geben Sie eine Bezeichnung und eine Bemerkung zu Ihrem SQL-Statement an" & vbNewLine &
                    "und speichern Sie es für eine spätere Verwendung."
                .Text = "SQL-Statement speichern"
            End With

        End Sub

#End Region

#Region "Form-Events"

        Private Sub frmAssiSaveSQL_Load(sender As Object, e As EventArgs) Handles MyBase.Load

            With WizardControl
                .FertigText = "&Speichern"
                .ZurueckSichtbar = False
                ' The wizard has a single page, so Back is hidden and Save is enabled from the
                ' start.
                .FertigErlaubt = True
            End With

        End Sub

#End Region

#Region "Wizzard-Events"

        Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End Sub

        Private Sub WizardControl_BeforeFinish(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish

            Dim UserSQl As New clsUserSQL(_App, Bezeichnung, SQLStatement, Bemerkung, Me.ID_User, Me.TabellenTyp)

            If Not UserSQl.Store Then
                ' Cancelling here prevents the Finish event, so the dialog stays open and the user
                ' can correct the input.
                e.Cancel = True
                Dim Meldung As String
                If UserSQl.LastCanStoreErrors.Count > 0 Then
                    ' Each error from the save attempt goes on its own line under a common
                    ' heading.
                    Meldung = clsGlobalFunctions.StringListToString(UserSQl.LastCanStoreErrors, "Das SQL-Statement konnte nicht gespeichert werden:", "", True, "", vbCrLf)
                Else
                    Meldung = "Das SQL-Statement konnte nicht gespeichert werden."
                End If
                clsTaskDialog.ZeigeMeldung(Nothing, "SQL-Ausdruck nicht gespeichert", Meldung, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                ' The focus choice checks only whether the name is blank: a name of "  " sends
                ' focus to the name field, and any other failure sends it to the SQL field.
                If Bezeichnung.Trim() = "" Then
                    txtName.Focus()
                Else
                    txtSQL.Focus()
                End If
            End If

        End Sub

        ''' <summary>
        ''' This runs only after BeforeFinish succeeded, so OK means the statement was stored.
        ''' </summary>
        Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End Sub

#End Region

    End Class

End Namespace
