' Wraps a place-search control in a window: the constructor hands it the application, sets
' street-by-place search, loads its data and restores the saved window layout. The control's
' coordinate pick is passed on as the form's own OrtSelect event, and the layout is saved under
' the same registry name on closing.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Components

Public Class frmSearchPlaces
    Private Const cRegistryName As String = "Forms.frmSearchPlaces"
    Private _App As clsApplication = Nothing

    Public Event OrtSelect(ByVal xWGS84 As Double, ByVal yWGS84 As Double)

    Public Sub New(ByVal Application As clsApplication)
        Call MyBase.New()

        'Aufruf für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'ab hier eigener Code

        _App = Application
        SearchPlaces.Application = Application
        SearchPlaces.SetNewSearchType(SearchPlaces.eSearchType.StreetByPlace)
        SearchPlaces.LoadData()
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 400, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
    End Sub

    Private Sub SearchPlaces_OrtSelect(ByVal xWGS84 As Double, ByVal yWGS84 As Double) Handles _
        SearchPlaces.OrtSelect
        RaiseEvent OrtSelect(xWGS84, yWGS84)
    End Sub

    Private Sub frmSearchPlaces_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles _
        Me.Closing
        ' Skips saving when the constructor never assigned the application.
        If _App Is Nothing Then Return
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
    End Sub

    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
        ' Sets the result before closing so a ShowDialog caller receives Cancel.
        Me.DialogResult = DialogResult.Cancel : Me.Close()
    End Sub
End Class
