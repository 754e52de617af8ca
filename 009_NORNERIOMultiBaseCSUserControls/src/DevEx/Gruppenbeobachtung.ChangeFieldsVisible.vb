' Offers group-level commands for the observation control: cancelling an edit, starting a new
' group, and switching optional fields on or off. Cancel and AddNew both go through LoadData and
' differ only in the GUID and flags they pass. ChangeFieldsVisible flips one flag in the shared
' Optionen.ViewControlSettingsGroup settings, saves the settings with Store and redraws with
' RefreshDesign. It also reloads location data when shape information has just been switched on.
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Tables.clsParamDetails
Imports NORNERIO.Standard.PDF.itextsharp
Imports stdStr = NORNERIO.Standard.Strings
Namespace DevEx
Partial Public Class Gruppenbeobachtung
Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Picks which group to reload. A new group always reloads the previous group, whatever
    ''' LoadPrev says. Otherwise the current group is reloaded, unless its GUID is blank. Example:
    ''' LoadPrev False, Group_IsNew False and GUID_Group "  " trims to "", so _GUID_Group_Prev is
    ''' loaded.
    ''' </summary>
    Public Sub Group_Cancel(Optional LoadPrev As Boolean = False)

        If Group_IsNew Then LoadPrev = True

        If LoadPrev Then
            ' All three reload calls pass the same five flags, so only the GUID differs between
            ' them. A change to the flags in one call should be made in all three to keep
            ' cancelling consistent.
            LoadData(_GUID_Group_Prev, True, True, False, False, False)

        Else
            ' Trim makes a GUID of only whitespace count as no group, which sends control to the
            ' fallback that loads the previous group.
            If GUID_Group.Trim <> "" Then
                LoadData(GUID_Group, True, True, False, False, False)
            Else
                '!!! New and Cancel !!!
                LoadData(_GUID_Group_Prev, True, True, False, False, False)
            End If
        End If
    End Sub

    Public Sub Group_AddNew()


        ' When the version limit is reached the method returns without a message and nothing is
        ' loaded, so the current group stays on screen.
        If _App.Version.IsLimitReached Then Exit Sub

        ' An empty GUID starts a blank record. The flag pattern differs from the reloads in
        ' Group_Cancel: the first two flags are False and the last is True.
        LoadData("", False, False, False, False, True)
    End Sub

    ''' <summary>
    ''' Each listed menu constant inverts exactly one visibility flag, so calling twice with the
    ''' same value restores the old state. A value that matches no case changes no flag, but it
    ''' still goes through Store and RefreshDesign.
    ''' </summary>
    Public Sub ChangeFieldsVisible(nField As clsEnums.eMenuConstants)
        Select Case nField
            Case clsEnums.eMenuConstants.cTV_View_Group_WeitereBeobachter
                Optionen.ViewControlSettingsGroup.IsWeitereBeobachter = Not Optionen.ViewControlSettingsGroup.IsWeitereBeobachter

            Case clsEnums.eMenuConstants.cTV_View_Group_Datumsgenauigkeit
                Optionen.ViewControlSettingsGroup.IsDatumsgenauigkeit = Not Optionen.ViewControlSettingsGroup.IsDatumsgenauigkeit

            Case clsEnums.eMenuConstants.cTV_View_Group_Quelle
                Optionen.ViewControlSettingsGroup.IsQuelle = Not Optionen.ViewControlSettingsGroup.IsQuelle

            Case clsEnums.eMenuConstants.cTV_View_Group_Herkunft
                Optionen.ViewControlSettingsGroup.IsHerkunft = Not Optionen.ViewControlSettingsGroup.IsHerkunft

            Case clsEnums.eMenuConstants.cTV_View_Group_Herausgabe
                Optionen.ViewControlSettingsGroup.IsHerausgabe = Not Optionen.ViewControlSettingsGroup.IsHerausgabe

            Case clsEnums.eMenuConstants.cTV_View_Group_Verwendung
                Optionen.ViewControlSettingsGroup.IsVerwendung = Not Optionen.ViewControlSettingsGroup.IsVerwendung

            Case clsEnums.eMenuConstants.cTV_View_Group_FlagService
                Optionen.ViewControlSettingsGroup.IsFlagService = Not Optionen.ViewControlSettingsGroup.IsFlagService

            Case clsEnums.eMenuConstants.cTV_View_GruppeBeob_Region
                Optionen.ViewControlSettingsGroup.IsRegion = Not Optionen.ViewControlSettingsGroup.IsRegion

            Case clsEnums.eMenuConstants.cTV_View_GruppeBeob_SynonymeNummer
                Optionen.ViewControlSettingsGroup.IsSynonymeNummer = Not Optionen.ViewControlSettingsGroup.IsSynonymeNummer

            Case clsEnums.eMenuConstants.cTV_View_GruppeBeob_Hoehe
                Optionen.ViewControlSettingsGroup.IsHoehe = Not Optionen.ViewControlSettingsGroup.IsHoehe

            Case clsEnums.eMenuConstants.cTV_View_GruppeBeob_ShapeInformationen
                Optionen.ViewControlSettingsGroup.IsShapeInformationen = Not Optionen.ViewControlSettingsGroup.IsShapeInformationen

            Case clsEnums.eMenuConstants.cTV_View_GruppeBeob_Biotop
                Optionen.ViewControlSettingsGroup.IsBiotop = Not Optionen.ViewControlSettingsGroup.IsBiotop

            Case clsEnums.eMenuConstants.cTV_View_GruppeBeob_Bestimmer
                Optionen.ViewControlSettingsGroup.IsBestimmer = Not Optionen.ViewControlSettingsGroup.IsBestimmer

            Case clsEnums.eMenuConstants.cTV_View_GruppeBeob_Sammlung
                Optionen.ViewControlSettingsGroup.IsSammlung = Not Optionen.ViewControlSettingsGroup.IsSammlung

            Case clsEnums.eMenuConstants.cTV_View_Group_Qualitaet
                Optionen.ViewControlSettingsGroup.IsQualitaet = Not Optionen.ViewControlSettingsGroup.IsQualitaet

            Case clsEnums.eMenuConstants.cTV_View_Group_Allochthonie
                Optionen.ViewControlSettingsGroup.IsAllochthonie = Not Optionen.ViewControlSettingsGroup.IsAllochthonie

            Case clsEnums.eMenuConstants.cTV_View_Group_AnzahlMaennlichWeiblich
                Optionen.ViewControlSettingsGroup.IsAnzahlMaennlichWeiblich = Not Optionen.ViewControlSettingsGroup.IsAnzahlMaennlichWeiblich

            Case clsEnums.eMenuConstants.cTV_View_Group_AnzahlBluehend
                Optionen.ViewControlSettingsGroup.IsAnzahlBluehend = Not Optionen.ViewControlSettingsGroup.IsAnzahlBluehend

            Case clsEnums.eMenuConstants.cTV_View_Group_AnzahlDetails
                Optionen.ViewControlSettingsGroup.IsAnzahlDetails = Not Optionen.ViewControlSettingsGroup.IsAnzahlDetails

            Case clsEnums.eMenuConstants.cTV_View_Group_Nachweistyp
                Optionen.ViewControlSettingsGroup.IsNachweistyp = Not Optionen.ViewControlSettingsGroup.IsNachweistyp

            Case clsEnums.eMenuConstants.cTV_View_Group_Verhalten
                Optionen.ViewControlSettingsGroup.IsVerhalten = Not Optionen.ViewControlSettingsGroup.IsVerhalten

            Case clsEnums.eMenuConstants.cTV_View_Group_Reproduktion
                Optionen.ViewControlSettingsGroup.IsReproduktion = Not Optionen.ViewControlSettingsGroup.IsReproduktion

            Case clsEnums.eMenuConstants.cTV_View_Group_Anzahl
                Optionen.ViewControlSettingsGroup.IsAnzahl = Not Optionen.ViewControlSettingsGroup.IsAnzahl

            Case clsEnums.eMenuConstants.cTV_View_Group_Nachweissicherheit
                Optionen.ViewControlSettingsGroup.IsNachweissicherheit = Not Optionen.ViewControlSettingsGroup.IsNachweissicherheit

            Case clsEnums.eMenuConstants.cTV_View_Group_Einheit
                Optionen.ViewControlSettingsGroup.IsEinheit = Not Optionen.ViewControlSettingsGroup.IsEinheit

        End Select
        ' Saving happens right after the toggle and before the redraw, so the stored settings
        ' already hold the new state when the layout is rebuilt.
        Optionen.Store()

        ' The redraw must come after the flag change so the layout reflects the new visibility.
        RefreshDesign()

        ' This second check runs only after the redraw. Location data is fetched only when shape
        ' information has just become visible. Switching it off loads nothing, and other fields
        ' never trigger a data reload here.
        Select Case nField
            Case clsEnums.eMenuConstants.cTV_View_GruppeBeob_ShapeInformationen
                If Optionen.ViewControlSettingsGroup.IsShapeInformationen Then RefreshDataFundpunkt(0, 0)
        End Select

    End Sub

End Class
End Namespace
