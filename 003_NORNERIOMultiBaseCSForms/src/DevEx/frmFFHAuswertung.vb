' A wizard dialog that hosts one FFH analysis selector, for species or for habitat types, on its
' settings page and closes with OK or Cancel. Each constructor switches the selector to dialog
' display, has it show its parameters, keeps a delegate that reads its missing height, and inserts
' it through AuswahlEinsetzen. On load the form grows by that height, within the screen's working
' area. Finishing first runs the optional check, and on close the selector is detached from the
' page.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraWizard

Namespace DevEx
Public Class frmFFHAuswertung
#Region "Member"
    Private ReadOnly _App As clsApplication
    Private _Auswahl As Control = Nothing
    ''' <summary>
    ''' Read only in the Load handler, so the height comes from the selector as it is when the form
    ''' loads, not when the form was built.
    ''' </summary>
    Private _FehlendeHoehe As Func(Of Integer) = Nothing
    ''' <summary>
    ''' Optional; it receives this form as the owner window, and False blocks finishing.
    ''' </summary>
    Private _Pruefung As Func(Of IWin32Window, Boolean) = Nothing
#End Region

#Region "public Konstruktoren"
    Public Sub New(ByVal Application As clsApplication, ByVal Auswahl As FFH_Analysis_Selector, Optional ByVal Pruefung As Func(Of IWin32Window, Boolean) = Nothing)
        MyBase.New()
        InitializeComponent()

        _App = Application
        _Pruefung = Pruefung
        Text = "FFH-Auswertung (Arten)"

        Auswahl.IsDialogDarstellung = True
        Auswahl.DisplayParameter()
        _FehlendeHoehe = Function() Auswahl.FehlendeHoehe

        AuswahlEinsetzen(Auswahl, FFH_Analysis_Selector.ToolName(Auswahl.SelectedTool), FFH_Analysis_Selector.ToolDescription(Auswahl.SelectedTool))
    End Sub

    Public Sub New(ByVal Application As clsApplication, ByVal Auswahl As FFHLRT_Analysis_Selector, Optional ByVal Pruefung As Func(Of IWin32Window, Boolean) = Nothing)
        MyBase.New()
        InitializeComponent()

        _App = Application
        _Pruefung = Pruefung
        Text = "FFH-Auswertung (Lebensraumtypen)"

        Auswahl.IsDialogDarstellung = True
        Auswahl.DisplayParameter()
        _FehlendeHoehe = Function() Auswahl.FehlendeHoehe

        AuswahlEinsetzen(Auswahl, FFHLRT_Analysis_Selector.ToolName(Auswahl.SelectedTool), FFHLRT_Analysis_Selector.ToolDescription(Auswahl.SelectedTool))
    End Sub
#End Region

#Region "Eigene Ereignisse"
    Private Sub WizardControl_BeforeFinish(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeFinish
        If _Pruefung Is Nothing Then
            Return
        End If

        ' Prüfung und ggf. Abbruch des Eingabevorgangs (Nochmal "Zurück" gehen und korrigieren)
        If Not _Pruefung.Invoke(Me) Then
            ' Cancelling keeps the wizard on its current page so the user can go back and correct
            ' the input.
            e.Cancel = True
        End If
    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub WizardControl_HelpClick(sender As Object, e As WizardButtonClickEventArgs) Handles WizardControl.HelpClick
        ' The null-conditional call does nothing if the form was built with no application object.
        _App?.System.ShowHelp(clsEnums.eHelpContext.FFH_Monitoring_Auswertungen, "")
    End Sub

    Private Sub frmFFHAuswertung_Load(sender As Object, e As EventArgs) Handles Me.Load
        If _FehlendeHoehe Is Nothing Then
            Return
        End If

        Dim FehlendeHoehe As Integer = _FehlendeHoehe.Invoke()
        If FehlendeHoehe <= 0 Then
            Return
        End If

        ' The owner's screen is used when there is an owner, otherwise the form's own screen.
        Dim Arbeitsbereich As Rectangle = Screen.FromControl(If(Owner, Me)).WorkingArea
        ' Example: Height 500, missing 200, working area from 0 with height 600 gives a new height
        ' of 600. Top moves up by 50, then Top is clamped to 0 so the whole form stays inside the
        ' area.
        Dim NeueHoehe As Integer = Math.Min(Height + FehlendeHoehe, Arbeitsbereich.Height)
        Dim NeueTop As Integer = Top - (NeueHoehe - Height) \ 2
        Height = NeueHoehe
        Top = Math.Max(Arbeitsbereich.Top, Math.Min(NeueTop, Arbeitsbereich.Bottom - NeueHoehe))
    End Sub

    ''' <summary>
    ''' Das entfernte Auswahlcontrol freigeben...
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frmFFHAuswertung_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        If Me._Auswahl Is Nothing Then Exit Sub

        Me.Page_Einstellungen.Controls.Remove(Me._Auswahl)
        Me._Auswahl = Nothing

    End Sub
#End Region

#Region "Eigene Funktionen"
    Private Sub AuswahlEinsetzen(ByVal oAuswahl As Control, ByVal Ueberschrift As String, ByVal Beschreibung As String)
        ' Kept so FormClosed can remove this control from the page again.
        _Auswahl = oAuswahl

        ' UC einsetzen
        SuspendLayout()

        Page_Einstellungen.Text = Ueberschrift
        Page_Einstellungen.DescriptionText = Beschreibung

        oAuswahl.Dock = DockStyle.Fill
        oAuswahl.Visible = True

        Page_Einstellungen.Controls.Add(oAuswahl)

        ResumeLayout(True)
    End Sub
#End Region

End Class
End Namespace
