' Lets the group observation control throw away edits by reloading a stored group, start a new
' group, and show or hide individual input fields. Group_Cancel and Group_AddNew both work only by
' calling LoadData with a GUID and a fixed set of flags, and they differ in which GUID they pass.
' ChangeFieldsVisible flips one boolean in the shared Optionen.ViewControlSettingsGroup settings.
' It then persists the options, redraws the layout, and reloads shape data when that section has
' just been turned on.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class Gruppenbeobachtung
    Inherits System.Windows.Forms.UserControl
#Region "!VARS"
#End Region
#Region "!EVENTS"
#Region "!EVENTS > BUTTON CLICK EVENTS"
#End Region
#End Region
#Region "!FUNCs"
#Region "!FUNCs > CANCEL / ADDNEW"
    ''' <summary>
    ''' Picks the GUID to reload. For a new group the previous group is reloaded whatever the caller
    ''' passes. For an existing group with LoadPrev False its own GUID_Group is reloaded, and a
    ''' blank GUID falls back to the previous group. Every branch passes the same flags to LoadData.
    ''' </summary>
    Public Sub Group_Cancel(Optional LoadPrev As Boolean = False)
        ' A new group's own GUID is not used here, so the caller's LoadPrev is overridden and the
        ' previous group's GUID is used instead.
        If Group_IsNew Then
            LoadPrev = True
        End If

        If LoadPrev Then
            LoadData(_GUID_Group_Prev, True, True, False, False, False)
        Else
            ' Trim makes a GUID of only spaces count as blank. For example, "  " takes the Else
            ' branch and reloads _GUID_Group_Prev.
            If GUID_Group.Trim <> "" Then
                LoadData(GUID_Group, True, True, False, False, False)
            Else
                LoadData(_GUID_Group_Prev, True, True, False, False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the version limit is reached this returns without a message and leaves the current
    ''' record loaded. Otherwise it calls LoadData with an empty GUID, and it is the only call here
    ''' whose last flag is True.
    ''' </summary>
    Public Sub Group_AddNew()
        If _App.Version.IsLimitReached Then
            Exit Sub
        End If

        LoadData("", False, False, False, False, True)
    End Sub
#End Region
#Region "!FUNCs > VIEW COMPONENTS SETTINGS"
    ''' <summary>
    ''' Each handled menu constant inverts exactly one visibility flag, so calling twice with the
    ''' same constant restores the earlier state. A constant not listed changes no flag, but Store,
    ''' RefreshDesign and the shape check below still run.
    ''' </summary>
    Sub ChangeFieldsVisible(nField As eMenuConstants)
        Select Case nField
            Case eMenuConstants.mn_Beobachtung_Weitere_Beobachter
                Optionen.ViewControlSettingsGroup.IsWeitereBeobachter = Not Optionen.ViewControlSettingsGroup.IsWeitereBeobachter
            Case eMenuConstants.mn_Beobachtung_Datumsgengauigkeit
                Optionen.ViewControlSettingsGroup.IsDatumsgenauigkeit = Not Optionen.ViewControlSettingsGroup.IsDatumsgenauigkeit
            Case eMenuConstants.mn_Beobachtung_Quelle                                   'Quellen-ID
                Optionen.ViewControlSettingsGroup.IsQuelle = Not Optionen.ViewControlSettingsGroup.IsQuelle
            Case eMenuConstants.mn_Beobachtung_Herkunft                                 'Herkunft
                Optionen.ViewControlSettingsGroup.IsHerkunft = Not Optionen.ViewControlSettingsGroup.IsHerkunft
            Case eMenuConstants.mn_Beobachter_Herausgabebeschraenkung
                Optionen.ViewControlSettingsGroup.IsHerausgabe = Not Optionen.ViewControlSettingsGroup.IsHerausgabe
            Case eMenuConstants.mn_Beobachter_Verwendung
                Optionen.ViewControlSettingsGroup.IsVerwendung = Not Optionen.ViewControlSettingsGroup.IsVerwendung
            Case eMenuConstants.mn_Beobachtung_Flag
                Optionen.ViewControlSettingsGroup.IsFlagService = Not Optionen.ViewControlSettingsGroup.IsFlagService
            Case eMenuConstants.mn_Beobachtung_Region
                Optionen.ViewControlSettingsGroup.IsRegion = Not Optionen.ViewControlSettingsGroup.IsRegion
            Case eMenuConstants.mn_Beobachtung_Synonymnummer
                Optionen.ViewControlSettingsGroup.IsSynonymeNummer = Not Optionen.ViewControlSettingsGroup.IsSynonymeNummer
            Case eMenuConstants.mn_Beobachtung_Hoehe
                Optionen.ViewControlSettingsGroup.IsHoehe = Not Optionen.ViewControlSettingsGroup.IsHoehe
            Case eMenuConstants.mn_Beobachtung_Shape
                Optionen.ViewControlSettingsGroup.IsShapeInformationen = Not Optionen.ViewControlSettingsGroup.IsShapeInformationen
            Case eMenuConstants.mn_Beobachtung_Biotop
                Optionen.ViewControlSettingsGroup.IsBiotop = Not Optionen.ViewControlSettingsGroup.IsBiotop
            Case eMenuConstants.mn_Beobachtung_Bestimmer
                Optionen.ViewControlSettingsGroup.IsBestimmer = Not Optionen.ViewControlSettingsGroup.IsBestimmer
            Case eMenuConstants.mn_Beobachtung_Sammlung
                Optionen.ViewControlSettingsGroup.IsSammlung = Not Optionen.ViewControlSettingsGroup.IsSammlung
            Case eMenuConstants.mn_Beobachtung_Nachweisqualität
                Optionen.ViewControlSettingsGroup.IsQualitaet = Not Optionen.ViewControlSettingsGroup.IsQualitaet
            Case eMenuConstants.mn_Beobachtung_Allochthonie
                Optionen.ViewControlSettingsGroup.IsAllochthonie = Not Optionen.ViewControlSettingsGroup.IsAllochthonie
            Case eMenuConstants.mn_Beobachtung_Geschlecht
                Optionen.ViewControlSettingsGroup.IsAnzahlMaennlichWeiblich = Not Optionen.ViewControlSettingsGroup.IsAnzahlMaennlichWeiblich
            Case eMenuConstants.mn_Beobachtung_Bluehend
                Optionen.ViewControlSettingsGroup.IsAnzahlBluehend = Not Optionen.ViewControlSettingsGroup.IsAnzahlBluehend
            Case eMenuConstants.mn_Beobachtung_Details
                Optionen.ViewControlSettingsGroup.IsAnzahlDetails = Not Optionen.ViewControlSettingsGroup.IsAnzahlDetails
            Case eMenuConstants.mn_Beobachtung_Nachweistyp
                Optionen.ViewControlSettingsGroup.IsNachweistyp = Not Optionen.ViewControlSettingsGroup.IsNachweistyp
            Case eMenuConstants.mn_Beobachtung_Verhalten
                Optionen.ViewControlSettingsGroup.IsVerhalten = Not Optionen.ViewControlSettingsGroup.IsVerhalten
            Case eMenuConstants.mn_Beobachtung_Reproduktion
                Optionen.ViewControlSettingsGroup.IsReproduktion = Not Optionen.ViewControlSettingsGroup.IsReproduktion
            Case eMenuConstants.mn_Beobachtung_Anzahl
                Optionen.ViewControlSettingsGroup.IsAnzahl = Not Optionen.ViewControlSettingsGroup.IsAnzahl
            Case eMenuConstants.mn_Beobachtung_Nachweissicherheit
                Optionen.ViewControlSettingsGroup.IsNachweissicherheit = Not Optionen.ViewControlSettingsGroup.IsNachweissicherheit
            Case eMenuConstants.mn_Beobachtung_Einheit
                Optionen.ViewControlSettingsGroup.IsEinheit = Not Optionen.ViewControlSettingsGroup.IsEinheit
        End Select

        ' The toggled flag is persisted before the redraw, so the stored options and the displayed
        ' layout agree.
        Optionen.Store()

        RefreshDesign()

        ' This runs after RefreshDesign and only for the shape constant. Turning shape information
        ' on calls RefreshDataFundpunkt(0, 0). Turning it off only hides the section and reloads
        ' nothing.
        Select Case nField
            Case eMenuConstants.mn_Beobachtung_Shape
                If Optionen.ViewControlSettingsGroup.IsShapeInformationen = True Then
                    RefreshDataFundpunkt(0, 0)
                End If
        End Select
    End Sub
#End Region
#End Region
End Class
