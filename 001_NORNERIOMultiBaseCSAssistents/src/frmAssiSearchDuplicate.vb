' Shows a one-page dialog that collects the settings for a duplicate search: which fields to
' compare, an optional SQL filter and a coordinate rounding option. The constructor loads the
' previous choices from the registry through the application object. Finish saves the current
' choices back and closes with OK, and Cancel closes with Cancel. After the dialog returns, the
' caller reads SearchFields, SQLFilter and RoundCoords, which read the controls' current values.
' All three help events open the same help context.
Imports Syncfusion.Windows.Forms.Tools
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses

''' Wizard zur Duplikatsuche
Public Class frmAssiSearchDuplicate

#Region " Declarations "

    ''' <summary>
    ''' Registry section for this form, stored under cAppTitle; the value names inside it are each
    ''' checkbox Tag plus "SQL" and "RoundCoords".
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiSearchDuplicate"
    Private Const cAppTitle As String = "MultiBaseCS"

#End Region

#Region "Member Variables"

    ''' <summary>
    ''' Set in the constructor and then used by every registry and help call, so it must not be
    ''' Nothing.
    ''' </summary>
    Private _App As clsApplication = Nothing

#End Region

#Region "Properties"

    ''' Gibt die markierten Felder der Collection zurück
    ''' Koordinaten = xWGS84, yWGS84
    Public ReadOnly Property SearchFields() As Microsoft.VisualBasic.Collection
        Get
            Dim List As New Microsoft.VisualBasic.Collection
            Dim chk As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
            For Each Control As Control In grpFeldauswahl.Panel.Controls
                If TypeOf Control Is ComponentFactory.Krypton.Toolkit.KryptonCheckBox Then
                    chk = CType(Control, ComponentFactory.Krypton.Toolkit.KryptonCheckBox)
                    If Not chk Is Nothing Then
                        If chk.Checked Then
                            ' Each checkbox Tag is both a field name and a registry value name;
                            ' the single "Koordinaten" box expands into the two coordinate fields.
                            If chk.Tag = "Koordinaten" Then
                                List.Add("xWGS84")
                                List.Add("yWGS84")
                            Else
                                List.Add(chk.Tag.ToString)
                            End If
                        End If
                    End If
                End If
            Next
            ' Field order follows the order of the controls in the panel, not the order in which
            ' they were checked.
            Return List
        End Get
    End Property
    ''' Gibt den eingegebenen SQL-Filter zurück
    Public ReadOnly Property SQLFilter() As String
        Get
            Dim myWhere As String
            myWhere = txtSQL.Value.ToString.Trim
            ' A bare "WHERE" counts as no filter; this matches the constructor's "WHERE " default
            ' after trimming. For example, "Ort = 'X'" becomes "WHERE Ort = 'X'", while "where
            ' a=1" is kept unchanged because the prefix check is case-insensitive.
            If myWhere.ToUpper = ("WHERE").ToUpper Then
                myWhere = ""
            End If
            If myWhere <> "" Then
                If Not myWhere.ToUpper.StartsWith("WHERE") Then
                    myWhere = "WHERE " & myWhere
                End If
            End If
            Return myWhere
        End Get
    End Property
    ''' Gibt die Rundungsoption der Koordinaten zurück
    Public ReadOnly Property RoundCoords() As Integer
        Get
            ' Non-numeric input returns -1, which is the same value as the "Koordinaten nicht
            ' runden" entry.
            If Not clsGlobalFunctions.IsNumber(cboRoundCoords.Value.Trim) Then Return -1
            Return CInt(cboRoundCoords.Value.Trim)
        End Get
    End Property

#End Region

#Region "New"

    Public Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application
        Dim chk As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        With WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Fertigstellen"
            .HelpButton.Text = "&Hilfe"
            ' The dialog has a single page, so Next and Back are disabled and hidden, and Finish
            ' stays enabled.
            .NextButton.Enabled = False
            .BackButton.Enabled = False

            .NextButton.Visible = False
            .BackButton.Visible = False
            .FinishButton.Enabled = True
        End With
        With Page_Duplikatsuche
            .HelpVisible = True
            .HelpEnabled = True
            .Title = "Duplikatsuche"
            .Description = "Bitte geben Sie die Felder an, die bei der Duplikatsuche verglichen werden sollen." & vbNewLine & "Geben Sie optional ein SQL-Statement an, um die Datenquelle einzuschränken."
        End With
        For Each Control As Control In grpFeldauswahl.Panel.Controls
            If TypeOf Control Is ComponentFactory.Krypton.Toolkit.KryptonCheckBox Then
                chk = CType(Control, ComponentFactory.Krypton.Toolkit.KryptonCheckBox)
                If Not chk Is Nothing Then
                    ' The default "1" means every checkbox starts checked before anything has been
                    ' saved.
                    chk.Checked = _App.NetObjects.Registry.Get34uFormSetting(cAppTitle, cRegistryName, chk.Tag, "1")
                End If
            End If
        Next
        ' Prefills "WHERE " so the user only types the condition; if it is left unchanged,
        ' SQLFilter returns an empty string.
        txtSQL.Value = _App.NetObjects.Registry.Get34uFormSetting(cAppTitle, cRegistryName, "SQL", "WHERE ")
        ' The item values 2 to 6 and -1 are what RoundCoords parses back from
        ' cboRoundCoords.Value.
        cboRoundCoords.Clear()
        cboRoundCoords.AddItem(2, "2 Nachkommastellen", "", Nothing)
        cboRoundCoords.AddItem(3, "3 Nachkommastellen", "", Nothing)
        cboRoundCoords.AddItem(4, "4 Nachkommastellen", "", Nothing)
        cboRoundCoords.AddItem(5, "5 Nachkommastellen", "", Nothing)
        cboRoundCoords.AddItem(6, "6 Nachkommastellen", "", Nothing)
        cboRoundCoords.AddItem(-1, "Koordinaten nicht runden", "", Nothing)
        ' The default -1 selects the "do not round" entry on first use.
        cboRoundCoords.Value = _App.NetObjects.Registry.Get34uFormSetting(cAppTitle, cRegistryName, "RoundCoords", CStr(-1))
    End Sub

#End Region

#Region " Wizard "

    Private Sub Page_Duplikatsuche_CancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Page_Duplikatsuche.CancelClick

        ' DialogResult is set before Close so that the caller of ShowDialog sees Cancel.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()

    End Sub
    Private Sub Page_Duplikatsuche_FinishClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Page_Duplikatsuche.FinishClick
        Dim chk As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        For Each Control As Control In grpFeldauswahl.Panel.Controls
            If TypeOf Control Is ComponentFactory.Krypton.Toolkit.KryptonCheckBox Then
                chk = CType(Control, ComponentFactory.Krypton.Toolkit.KryptonCheckBox)
                If Not chk Is Nothing Then
                    ' Saves "1" or "0" under the checkbox Tag, in the same form the constructor
                    ' reads back.
                    _App.NetObjects.Registry.Save34uFormSetting(cAppTitle, cRegistryName, chk.Tag, IIf(chk.Checked, "1", "0"))
                End If
            End If
        Next
        ' Saves the raw text, not the normalised SQLFilter, so the user sees exactly what they
        ' typed next time.
        _App.NetObjects.Registry.Save34uFormSetting(cAppTitle, cRegistryName, "SQL", txtSQL.Value)
        _App.NetObjects.Registry.Save34uFormSetting(cAppTitle, cRegistryName, "RoundCoords", cboRoundCoords.Value)

        ' Setting OK before closing tells the caller that the properties hold confirmed choices.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()

    End Sub

#End Region

#Region "Help"

    Private Sub frmAssiSearchDuplicate_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        _App.System.ShowHelp(clsEnums.eHelpContext.Liste_Duplikatsuche, "")
        ' Cancelling the event stops the form's default help-button handling after the help has
        ' been shown.
        e.Cancel = True
    End Sub
    Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Help
        _App.System.ShowHelp(clsEnums.eHelpContext.Liste_Duplikatsuche, "")
    End Sub
    Private Sub frmAssiSearchDuplicate_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        _App.System.ShowHelp(clsEnums.eHelpContext.Liste_Duplikatsuche, "")
    End Sub

#End Region

#Region "Form"

    Private Sub frmAssiSearchDuplicate_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' With an image present, the label is made narrower to leave room for it;
        ' LogicalToDeviceUnits scales the margins for the current DPI.
        If PictureBox.Image Is Nothing Then
            'Keine Picture Box
            lblDescription.Size = New System.Drawing.Size(GradientPanel.Width - Me.LogicalToDeviceUnits(30), Me.LogicalToDeviceUnits(35))
        Else
            'Mit Picture Box
            lblDescription.Size = New System.Drawing.Size(GradientPanel.Width - Me.LogicalToDeviceUnits(97), Me.LogicalToDeviceUnits(35))
        End If

    End Sub

#End Region

End Class
