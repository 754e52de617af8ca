' Adds load and save image buttons to the grpDatenfelder header and routes their clicks to
' FeldauswahlLaden or FeldauswahlSpeichern. Each button stores one of two string constants in its
' Tag, and the click handler matches on that Tag to pick the action.
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.Utils

Namespace DevEx
Partial Public Class frmAssiExportShape
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' The Tag values are the only link between a button and its action, so the setup code and the
    ''' handler must use the same constants.
    ''' </summary>
    Private Const cKnopfLaden As String = "FeldauswahlLaden"
    Private Const cKnopfSpeichern As String = "FeldauswahlSpeichern"

    Private Sub KopfknoepfeSetzen()

        ' Repeated calls add nothing once any custom header button exists, so the pair is never
        ' duplicated.
        If grpDatenfelder.CustomHeaderButtons.Count > 0 Then
            Exit Sub
        End If

        With grpDatenfelder

            .HeaderButtonsLocation = GroupElementLocation.AfterText

            Dim _tKnopfLaden As New ButtonsPanelControl.GroupBoxButton()
            Dim _tKnopfSpeichern As ButtonsPanelControl.GroupBoxButton

            With _tKnopfLaden
                .UseCaption = False
                .UseImage = True
                .Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Laden)
                .Style = ButtonStyle.PushButton
                .ToolTip = "Feldkonfiguration laden"
                .Tag = cKnopfLaden
            End With

            _tKnopfSpeichern = New ButtonsPanelControl.GroupBoxButton()
            With _tKnopfSpeichern
                .UseCaption = False
                .UseImage = True
                .Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Speichern)
                .Style = ButtonStyle.PushButton
                .ToolTip = "Feldkonfiguration speichern"
                .Tag = cKnopfSpeichern
            End With

            .CustomHeaderButtons.AddRange(New IBaseButton() {_tKnopfLaden, _tKnopfSpeichern})

        End With

    End Sub

    Private Sub grpDatenfelder_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpDatenfelder.CustomButtonClick

        ' TryCast returns Nothing for other button types, and those clicks are ignored.
        Dim _tButton As ButtonsPanelControl.GroupBoxButton = TryCast(e.Button, ButtonsPanelControl.GroupBoxButton)

        If _tButton Is Nothing Then Exit Sub

        ' A missing or non-string Tag becomes Nothing, matches no case, and the click does
        ' nothing.
        Select Case TryCast(_tButton.Tag, String)

            Case cKnopfLaden

                FeldauswahlLaden()

            Case cKnopfSpeichern

                FeldauswahlSpeichern()

        End Select

    End Sub

End Class
End Namespace
