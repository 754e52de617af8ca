' Saves the current record and then moves the control to the first, previous, next or last record.
' Navigate refuses to run during another navigation or a load, lets subscribers veto the move
' through Navigating, and holds its own in-progress flag meanwhile. It saves through
' Aufnahme_Store, which passes the work to the data control for the add-in type. Only when that
' save succeeds does it look up the neighbouring Aufnahme or Ort GUID, as chosen by IsUseAufnahme.
Imports NORNERIO.MultiBaseCS.BaseClasses


Partial Public Class Zusatzmodule
    Inherits System.Windows.Forms.UserControl

#Region "Private Variabeln"

#End Region

#Region "Öffentliche Ereignisse"

#End Region

#Region "Public Functions"

    Public Sub Navigate(ByVal Direction As clsEnums.eNavigation)
        Dim Cancel As Boolean = False
        Dim ErrMsg As String = ""


        If NavigationInProgress Then Exit Sub

        If LoadInProgress Then Exit Sub

        ' Handlers can set Cancel to True, which stops the call before any save or move.
        RaiseEvent Navigating(Cancel)
        If Cancel Then Exit Sub

        ' The flag is set before the save, so calls made again during the save or the key
        ' assignment leave at the first guard.
        _NavigationInProgress = True

        'Wenn keine Aufnahme vorhanden ist kann nicht gespeichert werden
        If _Aufnahme IsNot Nothing Then
            ' When the save fails, its message has already been shown and records with no
            ' Beobachtungen were meant to be deleted; the flag is cleared and the current position
            ' stays unchanged.
            If Not Aufnahme_Store(True, ErrMsg, True) Then
                _NavigationInProgress = False
                Exit Sub
            End If
        End If

        ' Prev and Next start from the current key, while First and Last ignore it; Ort lookups
        ' also follow the alphabetic-sort option.
        Select Case Direction
            Case clsEnums.eNavigation.FirstItem
                If IsUseAufnahme Then
                    GUID_Aufnahme = _App.NetObjects.Functions.GetGUID_Aufnahme_First(_App, ID_AddIn_In_SQL)
                Else
                    GUID_Ort = _App.NetObjects.Functions.GetGUID_Ort_First(_App, _App.Optionen.AddInSettings.IsSortAlphabetic, ID_AddIn_In_SQL)
                End If
            Case clsEnums.eNavigation.PrevItem
                If IsUseAufnahme Then
                    GUID_Aufnahme = _App.NetObjects.Functions.GetGUID_Aufnahme_Prev(_App, GUID_Aufnahme, ID_AddIn_In_SQL)
                Else
                    GUID_Ort = _App.NetObjects.Functions.GetGUID_Ort_Prev(_App, GUID_Ort, _App.Optionen.AddInSettings.IsSortAlphabetic, ID_AddIn_In_SQL)
                End If
            Case clsEnums.eNavigation.NextItem
                If IsUseAufnahme Then
                    GUID_Aufnahme = _App.NetObjects.Functions.GetGUID_Aufnahme_Next(_App, GUID_Aufnahme, ID_AddIn_In_SQL)
                Else
                    GUID_Ort = _App.NetObjects.Functions.GetGUID_Ort_Next(_App, GUID_Ort, _App.Optionen.AddInSettings.IsSortAlphabetic, ID_AddIn_In_SQL)
                End If
            Case clsEnums.eNavigation.LastItem
                If IsUseAufnahme Then
                    GUID_Aufnahme = _App.NetObjects.Functions.GetGUID_Aufnahme_Last(_App, ID_AddIn_In_SQL)
                Else
                    GUID_Ort = _App.NetObjects.Functions.GetGUID_Ort_Last(_App, _App.Optionen.AddInSettings.IsSortAlphabetic, ID_AddIn_In_SQL)
                End If
        End Select

        _NavigationInProgress = False
    End Sub

    Public Function Aufnahme_Store(ByVal DeleteIfNoBeobachtungen As Boolean, ByRef ErrorMsg As String, Optional ByVal ShowErrorMsg As Boolean = False) As Boolean

        ' When the add-in list uses no Aufnahmen, there is nothing to store, and that counts as
        ' success.
        If Not AddInDataList.IsUseAufnahme Then Return True

        Dim IsOk As Boolean = True
        Select Case AddInType
            ' Only owl-pellet data is stored, and the other types return True.
            ' set aside: no such add-in type: Case clsEnums.eAddInType.Auswertung
            Case clsEnums.eAddInType.Gewoelle
                IsOk = Zusatzmodule_Daten_Gewoelle.Store(DeleteIfNoBeobachtungen, ErrorMsg)
                ' The details view is refreshed whenever it is visible, even after a failed store.
                If Zusatzmodule_Details_Gewoelle.Visible = True Then Zusatzmodule_Details_Gewoelle.RefreshData(True)
            ' set aside: no such add-in type: Case clsEnums.eAddInType.GPS
            ' set aside: no such add-in type: Case clsEnums.eAddInType.Hydrographie
            ' set aside: no such add-in type: Case clsEnums.eAddInType.Vegetation
        End Select
        If Not IsOk Then
            If ShowErrorMsg Then
                ' A blank message is replaced by a generic text, so the box never shows an empty
                ' message.
                If ErrorMsg.Trim = "" Then ErrorMsg = "Die Daten der Aufnahme konnten nicht gespeichert werden."
                MessageBox.Show(ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
        Return IsOk
    End Function

#End Region

End Class
