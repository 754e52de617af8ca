' Lets the user view and edit the database's reference-system settings: the standard EPSG code,
' two geofeature WHERE clauses and the observation precision. Assigning Application loads the
' values into the fields and, for anyone outside the DatenbankAdmin_4 group, makes them read-only
' and leaves only a close button. OK writes the fields back only for that group. The two reset
' buttons hand geofeature resetting to a shared function, and both help entry points open the same
' help topic.
Imports System.ComponentModel

Public Class frmEditRefSystemData

    Private _App As clsApplication

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' This setter is the only caller of InitForm, so Application must be assigned before
            ' the form is used, and reassigning it reloads the fields.
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' The user group is checked again on every call, so the lock follows the current user.
    ''' </summary>
    Private ReadOnly Property CanEdit As Boolean
        Get
            Return (_App.User.UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4)
        End Get
    End Property

#Region "Private Sub"

    Private Sub InitForm()
        txtEPSG.Value = _App.Database.Parameter.StdEPSGDatabase
        txtWhereClauseBeobachtungen.Value = _App.Database.Parameter.GetParameter(clsEnums.eParameter.WhereClause_Geofeatures_Beobachtungen)
        txtWhereClauseOrte.Value = _App.Database.Parameter.GetParameter(clsEnums.eParameter.WhereClause_Geofeatures_Orte_und_Gebiete)
        txtGenauigkeitBeobachtungen.Value = _App.Database.Parameter.GetParameter(clsEnums.eParameter.Genauigkeit_Geofeatures_Beobachtungen)

        txtEPSG.IsReadOnly = Not CanEdit
        txtWhereClauseBeobachtungen.IsReadOnly = Not CanEdit
        txtWhereClauseOrte.IsReadOnly = Not CanEdit
        txtGenauigkeitBeobachtungen.IsReadOnly = Not CanEdit

        ' Non-editors keep only Cancel, relabelled "Schließen", which closes the form with
        ' DialogResult.Cancel.
        If Not CanEdit Then
            With FormFooter
                .ApplyButtonVisible = False
                .OKButtonVisible = False
                .CancelButtonVisible = True
                .CancelButtonText = "Schließen"
            End With
        End If

    End Sub


#End Region

#Region "FormFooter"


    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Without edit rights nothing is saved, yet the result is still OK.
        If CanEdit Then
            _App.Database.Parameter.StdEPSGDatabase = txtEPSG.Value
            _App.Database.Parameter.SetParameter(clsEnums.eParameter.WhereClause_Geofeatures_Beobachtungen, txtWhereClauseBeobachtungen.Value)
            _App.Database.Parameter.SetParameter(clsEnums.eParameter.WhereClause_Geofeatures_Orte_und_Gebiete, txtWhereClauseOrte.Value)
            _App.Database.Parameter.SetParameter(clsEnums.eParameter.Genauigkeit_Geofeatures_Beobachtungen, txtGenauigkeitBeobachtungen.Value)
        End If
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

#End Region

    Private Sub cmdResetBeobachtungen_Click(sender As System.Object, e As System.EventArgs) Handles cmdResetBeobachtungen.Click
        If Not CanEdit Then
            MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
        Else
            ' True selects observation features; the places button passes False for places and
            ' areas.
            _App.NetObjects.Functions.ResetGeoFeatures(_App, True, Me)
        End If


    End Sub

    Private Sub cmdResetOrte_Click(sender As System.Object, e As System.EventArgs) Handles cmdResetOrte.Click
        If Not CanEdit Then
            MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
        Else
            _App.NetObjects.Functions.ResetGeoFeatures(_App, False, Me)
        End If
    End Sub

    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
        ' If _App or System is Nothing, nothing happens.
        _App?.System?.ShowHelp(clsEnums.eHelpContext.MultiBaseCS_Cloud_Service_Konfiguration, "geofeatures")
    End Sub

    Private Sub frmEditRefSystemData_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        FormFooter_HelpButtonClick()
        ' Cancelling stops the default title-bar help behaviour, since the help topic has already
        ' been opened.
        e.Cancel = True
    End Sub
End Class
