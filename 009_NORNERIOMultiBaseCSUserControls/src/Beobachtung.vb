' Holds the state, public events and context-menu IDs of the Beobachtung Windows Forms user
' control, a partial class marked as designer-generated. Its fields keep the application and
' observation objects, a place record with its Ort GUID and base-place flag, the previous and
' copied data GUIDs, lock and write-protect flags, and caches for the detail mode and a literature
' mapping per Art ID. Its events hand edits, saves, lock changes, undo state, status-bar text and
' wait text on to the hosting code. Each context-menu constant packs a menu group and an item into
' one Integer as group × 100000 + item.
#Region " Imports "

Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.Eingabe
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Extensions

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Beobachtung
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region " Declarations "

    Private Const cRegistryName As String = "UserControls.Beobachtung"

    Private _IsInit As Boolean

    Private _App As BaseClasses.clsApplication
    Private _Beobachtung As BaseClasses.clsBeobachtung

    Private _frmSearchOrte As frmSearchOrte

    Private _DataTable_DetailsInfo As DataTable

    Private _Fundpunkt As BaseClasses.clsFundpunkt
    Private _GUID_Ort As String
    Private _Flag_Basisort As Boolean

    ''' <summary>
    ''' String fields start as Nothing rather than an empty string, so until a GUID is assigned,
    ''' both previous and copied data GUIDs read as Nothing.
    ''' </summary>
    Private _GUID_Daten_Prev As String
    Private _GUID_Daten_Copy As String

    Private _LastDetailValue As String

    Private _HeaderText As String
    Private _DescriptionText As String

    Private _IsLocked As Boolean
    Private _IsWriteProtected As Boolean

    ''' <summary>
    ''' An enum field starts at its zero member, which can't by itself mean "not loaded yet", so the
    ''' Boolean below records whether the cached mode holds a value.
    ''' </summary>
    Private _DetailModusCache As eDetailModus
    Private _DetailModusLoaded As Boolean

    ' Cache für Literatur-Mapping bei Art-Wechsel
    Private _LiteraturMappingCache_ID_Art As Integer
    ''' <summary>
    ''' Until a value is stored, the Integer reads 0 and the Boolean reads False, so the cache
    ''' starts as Art ID 0 with no mapping.
    ''' </summary>
    Private _LiteraturMappingCache_Exists As Boolean
    Private _NavigationInProgress As Boolean
    Private _LoadInProgress As Boolean

    ''' <summary>
    ''' Both group IDs start at 0 until they are assigned.
    ''' </summary>
    Private _New_ID_Gruppe As Integer
    Private _New_ID_SpezielleGruppe As Integer

#End Region

#Region " Navigation "

#End Region

#Region " Overview "

    ''' <summary>
    ''' EPSG codes identify coordinate reference systems, so this event carries a change of the
    ''' display coordinate system to the host.
    ''' </summary>
    Public Event DisplayEPSGChange As DisplayEPSGChangeEventHandler

#End Region

#Region " NewButtonClick "

    Public Event EditOrt As EditOrtEventHandler
    Public Event ShowArtensteckbrief As ShowArtensteckbriefEventHandler
    Public Event ShowLiteraturArt As ShowLiteraturArtEventHandler
    Public Event ShowLiteraturBeobachtung As ShowLiteraturBeobachtungEventHandler
    Public Event SaveOrt As SaveOrtEventHandler

    Public Event CreateBeobachter As CreateBeobachterEventHandler
    Public Event CreateHerkunft As CreateHerkunftEventHandler
    Public Event CreateSammlung As CreateSammlungEventHandler

    Public Event TestButtonClick As TestButtonClickEventHandler
    Public Event NewButtonClick As NewButtonClickEventHandler

#End Region

#Region " Title "

    Public Event SetNewLockStatus As SetNewLockStatusEventHandler
    Public Event Stored As StoredEventHandler
    Public Event ShowGroup As ShowGroupEventHandler
    Public Event ShowAddIn As ShowAddInEventHandler

#End Region

#Region " Undo "

    Public Event UndoChanged As UndoChangedEventHandler
    Public Event ShowMessageSaveError As ShowMessageSaveErrorEventHandler

#End Region

#Region " StatusBar "

    Public Event RefreshStatusBar As RefreshStatusBarEventHandler

#End Region

#Region " Copy "

    Public Event CopyBeobachtungZusatzData As CopyBeobachtungZusatzDataEventHandler

#End Region

#Region " WaitDescription "

    Public Event SetWaitDescription As SetWaitDescriptionEventHandler

#End Region

#Region " Contextmenus "

    ' Menüpunkte - Datum
    Private Const cMenu_Datum_Heute As Integer = &H1 * 100000 + &H1
    ''' <summary>
    ''' cMenu_Datum_Calender is 1 × 100000 + 2 = 100002. The high part names the group (1 Datum, 2
    ''' Allgemein, 3 Ort, 4 Art, 5 Daten, 6 DetailInfos) and the low part the item, so Value \
    ''' 100000 gives the group and Value Mod 100000 the item.
    ''' </summary>
    Private Const cMenu_Datum_Calender As Integer = &H1 * 100000 + &H2
    Private Const cMenu_Datum_Delete As Integer = &H1 * 100000 + &H3

    ' Menüpunkte - Allgemein
    Private Const cMenu_Allgemein_Copy As Integer = &H2 * 100000 + &H1
    Private Const cMenu_Allgemein_Fields As Integer = &H2 * 100000 + &H2
    Private Const cMenu_Allgemein_CreateBeobachter As Integer = &H2 * 100000 + &H3
    Private Const cMenu_Allgemein_CreateSammlung As Integer = &H2 * 100000 + &H4
    Private Const cMenu_Allgemein_CreateHerkunft As Integer = &H2 * 100000 + &H5
    Private Const cMenu_Allgemein_Lock_Splitter As Integer = &H2 * 100000 + &H6
    Private Const cMenu_Allgemein_Lock_Enable As Integer = &H2 * 100000 + &H7
    Private Const cMenu_Allgemein_Lock_Disable As Integer = &H2 * 100000 + &H8
    Private Const cMenu_Allgemein_EditWeitereBeobachter As Integer = &H2 * 100000 + &H9
    ''' <summary>
    ''' &amp;HA is 10, so Reload_Data is 200010.
    ''' </summary>
    Private Const cMenu_Allgemein_Reload_Data As Integer = &H2 * 100000 + &HA

    ' Menüpunkte - Ort
    Private Const cMenu_Ort_RasterAssistent As Integer = &H3 * 100000 + &H1
    Private Const cMenu_Ort_CalcHoehe As Integer = &H3 * 100000 + &H2
    Private Const cMenu_Ort_SearchOrt As Integer = &H3 * 100000 + &H3
    Private Const cMenu_Ort_SaveOrt As Integer = &H3 * 100000 + &H4
    Private Const cMenu_Ort_EditOrt As Integer = &H3 * 100000 + &H5
    Private Const cMenu_Ort_ClearOrt As Integer = &H3 * 100000 + &H6
    Private Const cMenu_Ort_ShowInMap As Integer = &H3 * 100000 + &H7

    ''' <summary>
    ''' Ort item numbers are not contiguous: &amp;H7 above gives 300007, this one &amp;H9 gives
    ''' 300009, and the next &amp;HB gives 300011.
    ''' </summary>
    Private Const cMenu_Ort_Map_Dateibasiert As Integer = &H3 * 100000 + &H9
    Private Const cMenu_Ort_Map_WebTileServer As Integer = &H3 * 100000 + &HB
    Private Const cMenu_Ort_Map_WMS As Integer = &H3 * 100000 + &HC

    Private Const cMenu_Ort_Map_ResetMapControl As Integer = &H3 * 100000 + &HD
    Private Const cMenu_Ort_Map_ChangeDisplayEPSG As Integer = &H3 * 100000 + &HE
    Private Const cMenu_Ort_MapProperties As Integer = &H3 * 100000 + &HF

    ''' <summary>
    ''' Hex item numbers continue past &amp;HF as &amp;H10 = 16, so Ort_Fields is 300016, CoordsCode
    ''' 300017 and CoordsPaste 300018.
    ''' </summary>
    Private Const cMenu_Ort_Fields As Integer = &H3 * 100000 + &H10
    Private Const cMenu_Ort_CoordsCode As Integer = &H3 * 100000 + &H11
    Private Const cMenu_Ort_CoordsPaste As Integer = &H3 * 100000 + &H12

    ' Menüpunkte - Art
    Private Const cMenu_Art_SearchArt As Integer = &H4 * 100000 + &H1
    ''' <summary>
    ''' Art items use 1, 3, 4, 6 and 7, so ShowArtensteckbrief is 400003 and FilterArt 400006.
    ''' </summary>
    Private Const cMenu_Art_ShowArtensteckbrief As Integer = &H4 * 100000 + &H3
    Private Const cMenu_Art_Fields As Integer = &H4 * 100000 + &H4
    Private Const cMenu_Art_FilterArt As Integer = &H4 * 100000 + &H6

    Private Const cMenu_Art_EditErfassungsname As Integer = &H4 * 100000 + &H7

    ' Menüpunkte - Daten
    Private Const cMenu_Allgemein_CopyIDDaten As Integer = &H5 * 100000 + &H1
    ''' <summary>
    ''' These Daten entries carry group 5 although their names begin with cMenu_Allgemein_, so they
    ''' never share a value with the group 2 entries: CopyGUIDDaten is 500002, while
    ''' cMenu_Allgemein_Copy is 200001.
    ''' </summary>
    Private Const cMenu_Allgemein_CopyGUIDDaten As Integer = &H5 * 100000 + &H2
    Private Const cMenu_Allgemein_CopyGUIDBeobachter As Integer = &H5 * 100000 + &H3
    Private Const cMenu_Allgemein_CopyGUIDBestimmer As Integer = &H5 * 100000 + &H4
    Private Const cMenu_Allgemein_CopyGUIDSammlung As Integer = &H5 * 100000 + &H5
    Private Const cMenu_Allgemein_CopyGUIDHerkunft As Integer = &H5 * 100000 + &H6
    Private Const cMenu_Allgemein_CopyGUIDOrt As Integer = &H5 * 100000 + &H7
    Private Const cMenu_Allgemein_CopyIDHerausgabe As Integer = &H5 * 100000 + &H8
    Private Const cMenu_Allgemein_CopyIDVerwendung As Integer = &H5 * 100000 + &H9
    Private Const cMenu_Allgemein_CopyIDToleranz As Integer = &H5 * 100000 + &HA
    Private Const cMenu_Allgemein_CopyIDArt As Integer = &H5 * 100000 + &HB
    Private Const cMenu_Allgemein_CopyIDNachweistyp As Integer = &H5 * 100000 + &HC
    Private Const cMenu_Allgemein_CopyIDVerhalten As Integer = &H5 * 100000 + &HD
    Private Const cMenu_Allgemein_CopyIDQualitaet As Integer = &H5 * 100000 + &HE
    Private Const cMenu_Allgemein_CopyIDReproduktion As Integer = &H5 * 100000 + &HF
    Private Const cMenu_Allgemein_CopyIDQuartier As Integer = &H5 * 100000 + &H10
    Private Const cMenu_Allgemein_CopyIDEinheit As Integer = &H5 * 100000 + &H11
    Private Const cMenu_Allgemein_CopySeperator As Integer = &H5 * 100000 + &H12
    ''' <summary>
    ''' &amp;H13 is 19, giving 500019; item numbers stay far below 100000, so no item can spill into
    ''' the next group's range.
    ''' </summary>
    Private Const cMenu_Allgemein_CopyRingnummer As Integer = &H5 * 100000 + &H13

    ' Menüpunkte - DetailInfos
    Private Const cMenu_DetailInfos_Copy As Integer = &H6 * 100000 + &H1

#End Region

#Region " Undo "

#End Region

End Class
