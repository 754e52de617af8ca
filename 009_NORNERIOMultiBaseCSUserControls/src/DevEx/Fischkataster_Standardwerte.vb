' Loads and saves the default values for a fish register entry form. Assigning Application stores
' the application object and calls RefreshData. RefreshData reads each default from the registry
' under the application title and a fixed section. It writes the device text straight into its
' field and passes each lookup value to CheckCombo, which fills the matching FilterTextBox. Any
' combo change writes all six combo defaults back, and the device field is saved when it
' validates; both handlers do nothing until Application is set.
Imports System.ComponentModel
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls

Namespace DevEx
Public Class Fischkataster_Standardwerte
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Member"

    ''' <summary>
    ''' Section name for every registry read and write here; together with AppTitle and the
    ''' "Default_" keys it locates each stored default.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Fischkataster"

    ''' <summary>
    ''' Stays Nothing until Application is assigned. The event handlers check for this, but
    ''' RefreshData and CheckCombo use it unchecked, so RefreshData must not be called before
    ''' Application is set.
    ''' </summary>
    Private _App As clsApplication = Nothing

#End Region

#Region "Constructor"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

#End Region

#Region "Properties"

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' Every assignment reloads the defaults, including reassigning the same object;
            ' assigning Nothing only stores it, because InitControl returns early.
            Call InitControl()
        End Set
    End Property

#End Region

#Region "Public Sub"

    ''' <summary>
    ''' With ReloadCombos True, the six combo tables are cleared before the stored values are
    ''' reapplied; InitControl uses the default False.
    ''' </summary>
    Public Sub RefreshData(Optional ByVal ReloadCombos As Boolean = False)

        If (ReloadCombos) Then

            Call txtHerkunft.ClearDataTable()
            Call txtHerausgabe.ClearDataTable()
            Call txtVerwendung.ClearDataTable()
            Call txtNachweistyp.ClearDataTable()
            Call txtBefischer.ClearDataTable()
            Call txtErfassungstyp.ClearDataTable()

        End If

        ' The device is plain text, so it is assigned directly rather than resolved through a
        ' combo dataset.
        txtGeraet.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Geraet", "")
        ' Herkunft and Befischer default to "" while the other combos default to "0"; CheckCombo
        ' turns a blank value for those two into the formatted empty GUID.
        Call CheckCombo(txtHerkunft, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Herkunft", ""))
        Call CheckCombo(txtHerausgabe, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Herausgabe", "0"))
        Call CheckCombo(txtVerwendung, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Verwendung", "0"))
        Call CheckCombo(txtNachweistyp, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Nachweistyp", "0"))
        Call CheckCombo(txtBefischer, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Befischer", ""))
        Call CheckCombo(txtErfassungstyp, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Erfassungstyp", "0"))

    End Sub

#End Region

#Region "Private Sub"

    Private Sub InitControl()

        If (_App Is Nothing) Then
            Exit Sub
        End If

        Call RefreshData()

    End Sub

    ''' <summary>
    ''' Chooses the fill call by comparing the passed box's identity against the six combos; a box
    ''' that matches none is left untouched.
    ''' </summary>
    Private Sub CheckCombo(ByVal oFilterTextBox As NORNERIO.Standard.Controls.DevEx.FilterTextBox, ByVal sValue As String)

        With _App.NetObjects.ComboBoxDatasets

            Dim iMaxCount As Integer = 2
            Dim sFilter As String = ""

            If oFilterTextBox Is txtHerkunft Then

                ' The user's Herkunft filter applies only in Benutzer mode and only when the user
                ' has items; otherwise sFilter stays empty and no filter is passed.
                If _App.User.Herkunft_Mode = clsEnums.eModeHerkunft.Benutzer AndAlso _App.User.Herkunft_HasItems Then
                    sFilter = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
                End If

                ' A blank or whitespace-only value becomes the formatted empty GUID, so the lookup
                ' always gets a GUID-shaped key.
                If sValue.Trim = "" Then sValue = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

                Call .FuelleAuswahlfeld(Me.txtHerkunft,
                                        clsComboBoxDatasets.eComboDatasetTyp.Allgemein,
                                        sValue,
                                        iMaxCount,
                                        sFilter,
                                        True)

            End If

            ' Herausgabe, Verwendung and Nachweistyp pass the stored value unchanged with an empty
            ' filter and False as the last flag, unlike the Herkunft and Befischer branches.
            If oFilterTextBox Is Me.txtHerausgabe Then
                Call .FuelleAuswahlfeld(Me.txtHerausgabe,
                        clsComboBoxDatasets.eComboDatasetTyp.FischHerausgabegenauigkeit,
                        sValue,
                        iMaxCount,
                        "",
                        False)
            End If

            If oFilterTextBox Is Me.txtVerwendung Then
                Call .FuelleAuswahlfeld(Me.txtVerwendung,
                        clsComboBoxDatasets.eComboDatasetTyp.FischVerwendung,
                        sValue,
                        iMaxCount,
                        "",
                        False)
            End If

            If oFilterTextBox Is Me.txtNachweistyp Then
                Call .FuelleAuswahlfeld(Me.txtNachweistyp,
                        clsComboBoxDatasets.eComboDatasetTyp.FischNachweisTyp,
                        sValue,
                        iMaxCount,
                        "",
                        False)
            End If

            If oFilterTextBox Is Me.txtBefischer Then

                If sValue.Trim = "" Then sValue = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

                Call .FuelleAuswahlfeld(Me.txtBefischer,
                        clsComboBoxDatasets.eComboDatasetTyp.FischBefischer,
                        sValue,
                        iMaxCount,
                        "",
                        True)
            End If

            If oFilterTextBox Is Me.txtErfassungstyp Then
                ' Unlike every other branch, this one passes 0 instead of iMaxCount.
                Call .FuelleAuswahlfeld(Me.txtErfassungstyp,
                        clsComboBoxDatasets.eComboDatasetTyp.FischErfassungstyp,
                        sValue,
                        0,
                        "",
                        False)
            End If

        End With


    End Sub

    ''' <summary>
    ''' One handler serves all six combos, so a change to any one rewrites all six keys and the
    ''' stored defaults match the whole screen. Value?.ToString() &amp; "" saves a Nothing value as
    ''' an empty string.
    ''' </summary>
    Private Sub txtHerausgabe_ValueChanged(ByVal Sender As Object) Handles txtBefischer.ValueChanged, txtErfassungstyp.ValueChanged, txtHerausgabe.ValueChanged, txtHerkunft.ValueChanged, txtNachweistyp.ValueChanged, txtVerwendung.ValueChanged

        If (_App Is Nothing) Then
            Exit Sub
        End If

        Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Herkunft", txtHerkunft.Value?.ToString() & "")
        Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Herausgabe", txtHerausgabe.Value?.ToString() & "")
        Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Verwendung", txtVerwendung.Value?.ToString() & "")
        Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Nachweistyp", txtNachweistyp.Value?.ToString() & "")
        Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Befischer", txtBefischer.Value?.ToString() & "")
        Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Erfassungstyp", txtErfassungstyp.Value?.ToString() & "")

    End Sub

    ''' <summary>
    ''' The device default is saved only when the field validates, and its Value is written as is,
    ''' without the Nothing-to-empty conversion the combos use.
    ''' </summary>
    Private Sub txtGeraet_Validating(sender As Object, e As CancelEventArgs) Handles txtGeraet.Validating

        If (_App Is Nothing) Then
            Exit Sub
        End If

        Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Geraet", txtGeraet.Value)

    End Sub

#End Region

End Class
End Namespace
