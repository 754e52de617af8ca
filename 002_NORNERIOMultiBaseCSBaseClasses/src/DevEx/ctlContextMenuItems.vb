' Shows a set of on/off settings for context-menu entries as checkboxes on an options page, in
' three groups: list, places tree and places list. LoadData creates or rebinds the settings object
' and fills every checkbox once. ControlChanged, the shared handler for all checkboxes, copies
' every checkbox back into that object and records a change. Store writes the object only when a
' change was recorded. The Laedt flag keeps the checkbox updates made during loading from counting
' as user edits.
Namespace DevEx
Public Class ctlContextMenuItems
    Inherits ctlOptionsseite

#Region "Properties"
    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Kontextmenü-Einträge"
        End Get
    End Property
    Public Overrides ReadOnly Property Symbol As NORNERIO.Standard.RessourcenFiles.eIcons32
        Get
            Return NORNERIO.Standard.RessourcenFiles.eIcons32.Linkliste
        End Get
    End Property

    ''' <summary>
    ''' Created lazily in LoadData and stays Nothing until LoadData has run with App set; until then
    ''' Store and ControlChanged return without doing anything.
    ''' </summary>
    Private _Options As clsContextMenuItems = Nothing
    ''' <summary>
    ''' Set only at the very end of LoadData, so later calls return at once and the checkboxes are
    ''' filled only once per instance.
    ''' </summary>
    Private _Gelesen As Boolean = False

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Leaves Application unset, so LoadData does nothing until App has been set by other means.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Sets the inherited Application before anything else runs, so a later LoadData call can find
    ''' App and load the settings.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Application = Application

    End Sub
#End Region

    ''' <summary>
    ''' Reads all 28 settings into their checkboxes, in the same three groups that ControlChanged
    ''' writes back.
    ''' </summary>
    Public Overrides Sub LoadData()
        ' An early return on a missing App happens before _Gelesen is set, so a later call tries
        ' again once App is available.
        If _Gelesen Then Return

        If App Is Nothing Then Return

        ' An existing settings object is kept, but it is bound to the current App rather than
        ' replaced.
        If (_Options Is Nothing) Then
            _Options = New clsContextMenuItems(App)
        Else
            _Options.Application = App
        End If

        ' Setting Checked raises CheckedChanged. Without this flag, the first assignment below
        ' would run ControlChanged, which would write all 28 checkbox values (27 of them not yet
        ' loaded) back into _Options and overwrite the stored settings.
        Laedt = True

        chkListeAenderungsschutz.Checked = _Options.List_IsAenderungsschutz
        chkListeBerechnungsstatus.Checked = _Options.List_IsBerechnungsstatus
        chkListeBilderDokumente.Checked = _Options.List_IsBilderDokumente
        chkListeEtikettendruck.Checked = _Options.List_IsEtikettendruck
        chkListeAddKorrektur.Checked = _Options.List_IsKorrektureintrag
        chkListeLesezeichen.Checked = _Options.List_IsLesezeichen
        chkListeLiteratur.Checked = _Options.List_IsLiteratur
        chkListeCloud.Checked = _Options.List_IsCloud
        chkListeCopyKeyValues.Checked = _Options.List_IsCopyKeys
        chkListeUmkreissuche.Checked = _Options.List_IsUmkreissuche
        chkListeWeitereAnzahlfelder.Checked = _Options.List_IsWeitereAnzahlfelder
        chkListeZusatzfelder.Checked = _Options.List_IsZusatzfelder

        chkOrteTreeCheckValidRegions.Checked = _Options.OrteTree_IsCheckValidRegions
        chkOrteTreeAenderungsschutz.Checked = _Options.OrteTree_IsAenderungsschutz
        chkOrteTreeArchivieren.Checked = _Options.OrteTree_IsArchivieren
        chkOrteTreeGeometrieCopyWKT.Checked = _Options.OrteTree_IsCopyWKT
        chkOrteTreeGeometriePasteWKT.Checked = _Options.OrteTree_IsPasteWKT
        chkOrteTreeCloud.Checked = _Options.OrteTree_IsCloud
        chkOrteTreeOffizelleElemente.Checked = _Options.OrteTree_IsOffizellesElement
        chkOrteTreeCopyKeyValues.Checked = _Options.OrteTree_IsCopyKeys

        chkOrteListAenderungsschutz.Checked = _Options.OrteList_IsAenderungsschutz
        chkOrteListBilderDokumente.Checked = _Options.OrteList_IsBilderDokumente
        chkOrteListGeometrieCopyWKT.Checked = _Options.OrteList_IsCopyWKT
        chkOrteListGeometriePasteWKT.Checked = _Options.OrteList_IsPasteWKT
        chkOrteListCloud.Checked = _Options.OrteList_IsCloud
        chkOrteListOffizelleElemente.Checked = _Options.OrteList_IsOffizellesElement
        chkOrteListCopyKeyValues.Checked = _Options.OrteList_IsCopyKeys
        chkOrteListUmkreissuche.Checked = _Options.OrteList_IsUmkreissuche

        ' Cleared only after all checkboxes are filled, so from here on each checkbox click counts
        ' as a user edit.
        Laedt = False

        _Gelesen = True
    End Sub
    ''' <summary>
    ''' Persists the settings only if LoadData has created them and at least one checkbox change was
    ''' recorded since the last store.
    ''' </summary>
    Public Overrides Sub Store()
        If _Options Is Nothing Then Return
        If Not HasChanged Then Return

        ' The settings object writes its own values. This page only decides when that happens.
        _Options.Store()
        ' Runs only after _Options.Store has returned, so if storing throws, the recorded change
        ' is kept.
        VergissAenderung()
    End Sub
    ''' <summary>
    ''' Extends the inherited dictionary, keyed by control name, with extra search words for some
    ''' checkboxes. Dictionary.Add throws an ArgumentException if the base already holds one of
    ''' these keys, so each control name may be added only once.
    ''' </summary>
    Protected Overrides Function Synonyme() As System.Collections.Generic.Dictionary(Of String, String)
        Dim S As Dictionary(Of String, String) = MyBase.Synonyme

        ' Three checkboxes share the same words because the same action appears in each of the
        ' three menus.
        S.Add("chkListeCopyKeyValues", "GUID Primaerschluessel ID kopieren")
        S.Add("chkOrteTreeCopyKeyValues", "GUID Primaerschluessel ID kopieren")
        S.Add("chkOrteListCopyKeyValues", "GUID Primaerschluessel ID kopieren")
        ' Each value is a space-separated list of words. Both radius-search checkboxes get
        ' identical entries.
        S.Add("chkListeUmkreissuche", "Radius Entfernung Nachbarschaft")
        S.Add("chkOrteListUmkreissuche", "Radius Entfernung Nachbarschaft")

        Return S
    End Function

    ''' <summary>
    ''' One handler for all 28 checkboxes. It ignores the sender and copies every checkbox, so after
    ''' any click _Options matches the whole page. For example, ticking chkOrteListCloud sets
    ''' OrteList_IsCloud to True and rewrites the other 27 settings with their unchanged values. A
    ''' checkbox added to the designer must be added to this Handles list, to LoadData and to the
    ''' assignments below, or its state is never loaded or saved.
    ''' </summary>
    Private Sub ControlChanged(sender As System.Object, e As System.EventArgs) Handles chkListeAenderungsschutz.CheckedChanged _
                                                                                   , chkListeBerechnungsstatus.CheckedChanged _
                                                                                   , chkListeBilderDokumente.CheckedChanged _
                                                                                   , chkListeEtikettendruck.CheckedChanged _
                                                                                   , chkListeAddKorrektur.CheckedChanged _
                                                                                   , chkListeLesezeichen.CheckedChanged _
                                                                                   , chkListeLiteratur.CheckedChanged _
                                                                                   , chkListeCloud.CheckedChanged _
                                                                                   , chkListeCopyKeyValues.CheckedChanged _
                                                                                   , chkListeUmkreissuche.CheckedChanged _
                                                                                   , chkListeWeitereAnzahlfelder.CheckedChanged _
                                                                                   , chkListeZusatzfelder.CheckedChanged _
                                                                                   , chkOrteTreeCheckValidRegions.CheckedChanged _
                                                                                   , chkOrteTreeAenderungsschutz.CheckedChanged _
                                                                                   , chkOrteTreeArchivieren.CheckedChanged _
                                                                                   , chkOrteTreeGeometrieCopyWKT.CheckedChanged _
                                                                                   , chkOrteTreeGeometriePasteWKT.CheckedChanged _
                                                                                   , chkOrteTreeCloud.CheckedChanged _
                                                                                   , chkOrteTreeOffizelleElemente.CheckedChanged _
                                                                                   , chkOrteTreeCopyKeyValues.CheckedChanged _
                                                                                   , chkOrteListAenderungsschutz.CheckedChanged _
                                                                                   , chkOrteListBilderDokumente.CheckedChanged _
                                                                                   , chkOrteListGeometrieCopyWKT.CheckedChanged _
                                                                                   , chkOrteListGeometriePasteWKT.CheckedChanged _
                                                                                   , chkOrteListCloud.CheckedChanged _
                                                                                   , chkOrteListOffizelleElemente.CheckedChanged _
                                                                                   , chkOrteListCopyKeyValues.CheckedChanged _
                                                                                   , chkOrteListUmkreissuche.CheckedChanged
        ' Ignores the events raised while LoadData assigns Checked values.
        If (Laedt) Then Return
        ' Before LoadData has created the settings there is nothing to write to, and no change is
        ' recorded.
        If (_Options Is Nothing) Then Return

        ' Records the change before copying, so Store will persist the values written below.
        MerkeAenderung()

        _Options.List_IsAenderungsschutz = chkListeAenderungsschutz.Checked
        _Options.List_IsBerechnungsstatus = chkListeBerechnungsstatus.Checked
        _Options.List_IsBilderDokumente = chkListeBilderDokumente.Checked
        _Options.List_IsEtikettendruck = chkListeEtikettendruck.Checked
        _Options.List_IsKorrektureintrag = chkListeAddKorrektur.Checked
        _Options.List_IsLesezeichen = chkListeLesezeichen.Checked
        _Options.List_IsLiteratur = chkListeLiteratur.Checked
        _Options.List_IsCloud = chkListeCloud.Checked
        _Options.List_IsCopyKeys = chkListeCopyKeyValues.Checked
        _Options.List_IsUmkreissuche = chkListeUmkreissuche.Checked
        _Options.List_IsWeitereAnzahlfelder = chkListeWeitereAnzahlfelder.Checked
        _Options.List_IsZusatzfelder = chkListeZusatzfelder.Checked

        ' The places-tree group has no radius-search or pictures-and-documents entry, unlike the
        ' places list below.
        _Options.OrteTree_IsCheckValidRegions = chkOrteTreeCheckValidRegions.Checked
        _Options.OrteTree_IsAenderungsschutz = chkOrteTreeAenderungsschutz.Checked
        _Options.OrteTree_IsArchivieren = chkOrteTreeArchivieren.Checked
        _Options.OrteTree_IsCopyWKT = chkOrteTreeGeometrieCopyWKT.Checked
        _Options.OrteTree_IsPasteWKT = chkOrteTreeGeometriePasteWKT.Checked
        _Options.OrteTree_IsCloud = chkOrteTreeCloud.Checked
        _Options.OrteTree_IsOffizellesElement = chkOrteTreeOffizelleElemente.Checked
        _Options.OrteTree_IsCopyKeys = chkOrteTreeCopyKeyValues.Checked

        ' The places-list group mirrors the tree group except that it has no valid-region check or
        ' archive entry.
        _Options.OrteList_IsAenderungsschutz = chkOrteListAenderungsschutz.Checked
        _Options.OrteList_IsBilderDokumente = chkOrteListBilderDokumente.Checked
        _Options.OrteList_IsCopyWKT = chkOrteListGeometrieCopyWKT.Checked
        _Options.OrteList_IsPasteWKT = chkOrteListGeometriePasteWKT.Checked
        _Options.OrteList_IsCloud = chkOrteListCloud.Checked
        _Options.OrteList_IsOffizellesElement = chkOrteListOffizelleElemente.Checked
        _Options.OrteList_IsCopyKeys = chkOrteListCopyKeyValues.Checked
        _Options.OrteList_IsUmkreissuche = chkOrteListUmkreissuche.Checked
    End Sub
End Class
End Namespace
