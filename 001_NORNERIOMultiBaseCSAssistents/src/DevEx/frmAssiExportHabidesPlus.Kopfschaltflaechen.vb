' Restores the export assistant's saved inputs from the per-form registry settings, and wires up
' the Add, Remove and Clear header buttons of its eight list groups. LoadFromRegistry reads every
' setting under the application title and cRegistryName. It turns comma-separated ID strings into
' integer lists through StringToIDList, and IDListToString builds the same format back.
' KopfschaltflaechenBelegen finds header buttons by their Tag string through Kopfknopf and gives
' them icons. Each group's CustomButtonClick handler reads that same Tag through Kennung and calls
' the matching routine, so the tag strings in both places must stay identical.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Partial Public Class frmAssiExportHabidesPlus
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' One member for each of the eight lists that have header buttons in this file, numbered from
    ''' 1 so that the default 0 is not a member.
    ''' </summary>
    Enum eListType
        Species = 1
        Region = 2
        Grund = 3
        Begruendung = 4
        Taetigkeit = 5
        WeitereTaetigkeit = 6
        Methoden = 7
        Befoerderungsmittel = 8
    End Enum
#Region "Properties"
#End Region

    ''' <summary>
    ''' Each property is read under a key spelled like the property itself. Text values default to
    ''' "", while flags and counts default to "0", which CBool turns into False and CInt into 0. A
    ''' stored value that CInt or CBool cannot convert throws here, and nothing in this method
    ''' catches it.
    ''' </summary>
    Private Sub LoadFromRegistry()
        Dim sValue As String
        Dim oReg As NORNERIO.Standard.BaseClasses.clsRegistry = _App.NetObjects.Registry
        Filename = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Filename", "")
        Referenznummer = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Referenznummer", "")
        ReferenznummerUser = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ReferenznummerUser", "")
        UserID = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UserID", "")
        ' The dates are only assigned when IsDate accepts the stored text, so a missing or
        ' unparseable date leaves the property as it was. The plain text fields, by contrast, are
        ' always overwritten.
        sValue = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "GueltigBis", "")
        If IsDate(sValue) Then GueltigBis = CDate(sValue)
        sValue = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "GueltigVon", "")
        If IsDate(sValue) Then GueltigVon = CDate(sValue)
        Behoerde = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Behoerde", "")
        AllBirdSpecies = CBool(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AllBirdSpecies", "0"))
        IsSensible = CBool(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsSensible", "0"))
        ' ID lists are stored as one comma-separated string, for example "3,17,42", which comes
        ' back as the list 3, 17, 42.
        IDs_Art = StringToIDList(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Art", ""))
        IDs_Regionen = StringToIDList(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Regionen", ""))
        Lagebeschreibung = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Lagebeschreibung", "")
        IDs_Grund = StringToIDList(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Grund", ""))
        IDs_Begruendung = StringToIDList(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Begruendung", ""))
        RechtlicheBegruendung = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "RechtlicheBegruendung", "")
        AnforderungAnwendungSelektiv = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnforderungAnwendungSelektiv", "")
        AnforderungGeringeBegrenzteAnzahl = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnforderungGeringeBegrenzteAnzahl", "")
        AnforderungUeberwachteBedingungen = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnforderungUeberwachteBedingungen", "")
        IDs_Taetigkeit = StringToIDList(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Taetigkeit", ""))
        IDs_WeitereTaetigkeit = StringToIDList(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_WeitereTaetigkeit", ""))
        TaetigkeitWeitereAngaben = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "TaetigkeitWeitereAngaben", "")
        IDs_Methoden = StringToIDList(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Methoden", ""))
        MethodeWeiteres = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MethodeWeiteres", "")
        IDs_Befoerderungsmittel = StringToIDList(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Befoerderungsmittel", ""))
        ' These two entries are assigned as text, while the counts that follow go through CInt.
        AnzahlMaxAndere = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxAndere", "")
        AnzahlMaxBegruendung = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxBegruendung", "")
        AnzahlMaxBrutstaetten = CInt(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxBrutstaetten", "0"))
        AnzahlMaxEier = CInt(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxEier", "0"))
        AnzahlMaxIndividuen = CInt(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxIndividuen", "0"))
        AnzahlMaxNester = CInt(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxNester", "0"))
        AnzahlMaxRastplaetze = CInt(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxRastplaetze", "0"))
        AnzahlMaxNoValues = CBool(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxNoValues", "0"))
        AnzahlRealAndere = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealAndere", "")
        AnzahlRealBegruendung = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealBegruendung", "")
        AnzahlRealBrutstaetten = CInt(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealBrutstaetten", "0"))
        AnzahlRealEier = CInt(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealEier", "0"))
        AnzahlRealIndividuen = CInt(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealIndividuen", "0"))
        AnzahlRealNester = CInt(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealNester", "0"))
        AnzahlRealRastplaetze = CInt(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealRastplaetze", "0"))
        AnzahlRealNoValues = CBool(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealNoValues", "0"))
        ChecksBernerAbkommen = CBool(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChecksBernerAbkommen", "0"))
        ChecksKeineAlternative = CBool(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChecksKeineAlternative", "0"))
        ChecksVSRL = CBool(oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChecksVSRL", "0"))
        ChecksNichtSchaedlich = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChecksNichtSchaedlich", "")
        ChecksAlternativen = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChecksAlternativen", "")
        Bemerkungen = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Bemerkungen", "")
        Kontrollen = oReg.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Kontrollen", "")
        ' This only drops the local reference; the registry object is still reachable through
        ' _App.NetObjects.
        oReg = Nothing
    End Sub

    ''' <summary>
    ''' Builds the storage format that StringToIDList reads, keeping the list order and any
    ''' duplicates, for example 3, 17, 42 becomes "3,17,42". A Nothing list throws in the For Each.
    ''' </summary>
    Private Function IDListToString(ID_List As List(Of Integer)) As String
        Dim sb As New System.Text.StringBuilder()
        For Each iID As Integer In ID_List
            ' A comma goes before every ID except the first, so the result never starts or ends
            ' with a separator.
            If sb.Length > 0 Then sb.Append(",")
            sb.Append(iID)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The inverse of IDListToString. A Nothing argument throws at Split, so callers must pass at
    ''' least an empty string.
    ''' </summary>
    Private Function StringToIDList(nValue As String) As List(Of Integer)
        Dim aParts() As String
        Dim lstIDs As New List(Of Integer)
        ' Split keeps empty parts, so "3,,42" yields "3", "" and "42". Each part is converted only
        ' when IsNumber accepts it, so a rejected part is dropped instead of raising an error.
        aParts = nValue.Split(","c)
        For Each sPart As String In aParts
            If IsNumber(sPart) Then lstIDs.Add(CInt(sPart))
        Next
        Return lstIDs
    End Function

    ''' <summary>
    ''' Scans the group's custom header buttons in order and returns the first GroupBoxButton whose
    ''' Tag string equals Kennung. Returns Nothing for a missing group or when no button matches.
    ''' Other button types and buttons without a string Tag are skipped by the TryCast.
    ''' </summary>
    Private Function Kopfknopf(Gruppe As DevExpress.XtraLayout.LayoutControlGroup, Kennung As String) As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
        If Gruppe Is Nothing Then Return Nothing
        For Each oButton As DevExpress.XtraEditors.ButtonPanel.IBaseButton In Gruppe.CustomHeaderButtons
            Dim oGroupButton As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = TryCast(oButton, DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton)
            If oGroupButton IsNot Nothing AndAlso TryCast(oGroupButton.Tag, String) = Kennung Then Return oGroupButton
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Quietly does nothing when the tag is not found, so a misspelled tag leaves the button with
    ''' whatever image it already had.
    ''' </summary>
    Private Sub SymbolSetzen(Gruppe As DevExpress.XtraLayout.LayoutControlGroup, Kennung As String, Symbol As eIcons16)
        Dim oButton As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Kopfknopf(Gruppe, Kennung)
        If oButton Is Nothing Then Return
        oButton.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Symbol)
    End Sub

    ''' <summary>
    ''' Gives each group's three buttons their Add, Remove and Clear icons. It needs the groups and
    ''' their header buttons to exist, because a missing group or button is skipped without an
    ''' error. The tags must match the Case strings in the click handlers exactly, including their
    ''' mixed singular and plural forms, such as "AddTaetigkeiten" next to "AddMethode".
    ''' </summary>
    Private Sub KopfschaltflaechenBelegen()
        SymbolSetzen(grp_Arten, "AddSpecies", eIcons16.Add)
        SymbolSetzen(grp_Arten, "RemoveSpecies", eIcons16.Remove)
        SymbolSetzen(grp_Arten, "ClearSpecies", eIcons16.Clear)
        SymbolSetzen(grp_Lage_Regionen, "AddRegion", eIcons16.Add)
        SymbolSetzen(grp_Lage_Regionen, "RemoveRegion", eIcons16.Remove)
        SymbolSetzen(grp_Lage_Regionen, "ClearRegion", eIcons16.Clear)
        SymbolSetzen(grp_Grund, "AddGrund", eIcons16.Add)
        SymbolSetzen(grp_Grund, "RemoveGrund", eIcons16.Remove)
        SymbolSetzen(grp_Grund, "ClearGrund", eIcons16.Clear)
        SymbolSetzen(grp_Begruendung, "AddBegruendung", eIcons16.Add)
        SymbolSetzen(grp_Begruendung, "RemoveBegruendung", eIcons16.Remove)
        SymbolSetzen(grp_Begruendung, "ClearBegruendung", eIcons16.Clear)
        SymbolSetzen(grp_Taetigkeiten, "AddTaetigkeiten", eIcons16.Add)
        SymbolSetzen(grp_Taetigkeiten, "RemoveTaetigkeiten", eIcons16.Remove)
        SymbolSetzen(grp_Taetigkeiten, "ClearTaetigkeiten", eIcons16.Clear)
        SymbolSetzen(grp_WeitereTaetigkeiten, "AddWeitereTaetigkeiten", eIcons16.Add)
        SymbolSetzen(grp_WeitereTaetigkeiten, "RemoveWeitereTaetigkeiten", eIcons16.Remove)
        SymbolSetzen(grp_WeitereTaetigkeiten, "ClearWeitereTaetigkeiten", eIcons16.Clear)
        SymbolSetzen(grp_Methoden, "AddMethode", eIcons16.Add)
        SymbolSetzen(grp_Methoden, "RemoveMethode", eIcons16.Remove)
        SymbolSetzen(grp_Methoden, "ClearMethode", eIcons16.Clear)
        SymbolSetzen(grp_Befoerderungsmittel, "AddBefoerderungsmittel", eIcons16.Add)
        SymbolSetzen(grp_Befoerderungsmittel, "RemoveBefoerderungsmittel", eIcons16.Remove)
        SymbolSetzen(grp_Befoerderungsmittel, "ClearBefoerderungsmittel", eIcons16.Clear)
    End Sub

    ''' <summary>
    ''' The Tag of the clicked button decides the action. A tag matching no Case, including an empty
    ''' or missing tag, does nothing.
    ''' </summary>
    Private Sub grp_Arten_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grp_Arten.CustomButtonClick
        Select Case Kennung(e)
            Case "AddSpecies"
                SpeciesHinzufuegen()
            Case "RemoveSpecies"
                SpeciesEntfernen()
            Case "ClearSpecies"
                SpeciesLeeren()
        End Select
    End Sub

    ''' <summary>
    ''' Same dispatch for the region list; its tags must match those given in
    ''' KopfschaltflaechenBelegen.
    ''' </summary>
    Private Sub grp_Lage_Regionen_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grp_Lage_Regionen.CustomButtonClick
        Select Case Kennung(e)
            Case "AddRegion"
                RegionHinzufuegen()
            Case "RemoveRegion"
                RegionEntfernen()
            Case "ClearRegion"
                RegionenLeeren()
        End Select
    End Sub

    ''' <summary>
    ''' Same dispatch for the Grund list; removing or renaming a tag here without doing so in
    ''' KopfschaltflaechenBelegen leaves a button that shows an icon but does nothing.
    ''' </summary>
    Private Sub grp_Grund_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grp_Grund.CustomButtonClick
        Select Case Kennung(e)
            Case "AddGrund"
                GrundHinzufuegen()
            Case "RemoveGrund"
                GrundEntfernen()
            Case "ClearGrund"
                GruendeLeeren()
        End Select
    End Sub

    ''' <summary>
    ''' Same dispatch for the Begruendung list, keyed by the tags set in KopfschaltflaechenBelegen.
    ''' </summary>
    Private Sub grp_Begruendung_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grp_Begruendung.CustomButtonClick
        Select Case Kennung(e)
            Case "AddBegruendung"
                BegruendungHinzufuegen()
            Case "RemoveBegruendung"
                BegruendungEntfernen()
            Case "ClearBegruendung"
                BegruendungenLeeren()
        End Select
    End Sub

    ''' <summary>
    ''' Same dispatch for the Taetigkeiten list; its tags use the plural form, unlike the singular
    ''' routine names they call.
    ''' </summary>
    Private Sub grp_Taetigkeiten_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grp_Taetigkeiten.CustomButtonClick
        Select Case Kennung(e)
            Case "AddTaetigkeiten"
                TaetigkeitHinzufuegen()
            Case "RemoveTaetigkeiten"
                TaetigkeitEntfernen()
            Case "ClearTaetigkeiten"
                TaetigkeitenLeeren()
        End Select
    End Sub

    ''' <summary>
    ''' Same dispatch for the WeitereTaetigkeiten list, again keyed by the plural tag strings.
    ''' </summary>
    Private Sub grp_WeitereTaetigkeiten_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grp_WeitereTaetigkeiten.CustomButtonClick
        Select Case Kennung(e)
            Case "AddWeitereTaetigkeiten"
                WeitereTaetigkeitHinzufuegen()
            Case "RemoveWeitereTaetigkeiten"
                WeitereTaetigkeitEntfernen()
            Case "ClearWeitereTaetigkeiten"
                WeitereTaetigkeitenLeeren()
        End Select
    End Sub

    ''' <summary>
    ''' Same dispatch for the Methoden list; the tags use the singular "Methode", while the Clear
    ''' routine uses the plural.
    ''' </summary>
    Private Sub grp_Methoden_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grp_Methoden.CustomButtonClick
        Select Case Kennung(e)
            Case "AddMethode"
                MethodeHinzufuegen()
            Case "RemoveMethode"
                MethodeEntfernen()
            Case "ClearMethode"
                MethodenLeeren()
        End Select
    End Sub

    ''' <summary>
    ''' Same dispatch for the Befoerderungsmittel list, where tag and routine names share the same
    ''' word.
    ''' </summary>
    Private Sub grp_Befoerderungsmittel_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grp_Befoerderungsmittel.CustomButtonClick
        Select Case Kennung(e)
            Case "AddBefoerderungsmittel"
                BefoerderungsmittelHinzufuegen()
            Case "RemoveBefoerderungsmittel"
                BefoerderungsmittelEntfernen()
            Case "ClearBefoerderungsmittel"
                BefoerderungsmittelLeeren()
        End Select
    End Sub

    ''' <summary>
    ''' Returns "" when the clicked button is not a GroupBoxButton, and Nothing when its Tag is not
    ''' a string. The handlers' Select Case compares Nothing like "", so neither case matches any
    ''' action.
    ''' </summary>
    Private Function Kennung(e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) As String
        Dim oButton As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = TryCast(e.Button, DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton)
        If oButton Is Nothing Then Return ""
        Return TryCast(oButton.Tag, String)
    End Function
End Class
End Namespace
