' Types the ShortcutBar files use and no file declares; written from their callers.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Partial Public Class ShortcutBar

    ''' <summary>
    ''' Tags (and menu item names) of the fixed special-group entries: 19000 + ID_SpezielleGruppe, the range
    ''' Menu_Get_SpezielleGruppe decodes. Text, because the menu item name is a String.
    ''' </summary>
    Public NotInheritable Class eSpecialArtenGroup
        Public Const SpezArtGroup_Amphibien As String = "19001"
        Public Const SpezArtGroup_Reptilien As String = "19002"
        Public Const SpezArtGroup_Fledermaeuse As String = "19003"
        Public Const SpezArtGroup_Heuschrecken As String = "19004"
        Public Const SpezArtGroup_Kaefer As String = "19005"
        Public Const SpezArtGroup_Libellen As String = "19006"
        Public Const SpezArtGroup_Mollusken As String = "19007"
        Public Const SpezArtGroup_Schmetterlinge As String = "19008"
        Public Const SpezArtGroup_Algen As String = "19009"
        Public Const SpezArtGroup_FarnSamen As String = "19010"
        Public Const SpezArtGroup_Moose As String = "19011"
        Public Const SpezArtGroup_Flechten As String = "19012"
        Public Const SpezArtGroup_Pilze As String = "19013"
    End Class

    ''' <summary>
    ''' Entry buttons are named "cmd_Page_Eingabe_" + their menu constant, so each page names the constant of its button.
    ''' </summary>
    Public Enum eApplicationPage
        Voegel_Artsteckbrief = eMenuConstants.cMenu_Eingabe_Voegel
        Fledermause_Artsteckbrief = eMenuConstants.cMenu_Eingabe_Saeugetiere
        Libellen_Artsteckbrief = eMenuConstants.cMenu_Eingabe_Wirbellose
        Pflanzen_Artsteckbrief = eMenuConstants.cMenu_Eingabe_Pflanzen
        Kaefer_Artsteckbrief = eMenuConstants.cMenu_Eingabe_Wirbellose
        Huftier_Artsteckbrief = eMenuConstants.cMenu_Eingabe_Saeugetiere
        Sonstige_Artsteckbrief = 0
    End Enum

    ''' <summary>
    ''' GetBrowserLink receives the menu constant of the clicked browser link, so each page is that constant.
    ''' </summary>
    Public Enum ePage
        Browser_WebHomePage = eMenuConstants.cMenu_Page_Browser_HerzlichWillkommen
        Browser_Program_Notes = eMenuConstants.cMenu_Page_Browser_Aktuelles
        Browser_Program_WebHomePage = eMenuConstants.cMenu_Page_Browser_MultiBaseCS
        Browser_Program_Cloud = eMenuConstants.cMenu_Page_Browser_Cloud
        Browser_Program_Artensteckbrief = eMenuConstants.cMenu_Page_Browser_Artensteckbrief
        Browser_Program_Onlinehilfe = eMenuConstants.cMenu_Page_Browser_OnlineHilfe
        Browser_Program_Beringungszentrale = eMenuConstants.cMenu_Page_Browser_BeringungszentraleHiddensee
    End Enum

    ''' <summary>
    ''' Navigator panels are keyed by their eModule value.
    ''' </summary>
    Public Enum eModulGroupButtons
        Eingabemenu = eModule.Eingabe
        Datenmenu = eModule.Gruppenansicht
    End Enum

    Public Enum eUserRefList
        AdressePositonListe = 1
    End Enum

End Class
