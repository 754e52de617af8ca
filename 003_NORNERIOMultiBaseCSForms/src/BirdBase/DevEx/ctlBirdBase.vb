' Partial, designer-maintained half of a user control built on ctlBase. It declares the child
' panels and the DevExpress layout items, column groups and splitters that place them. It holds
' the dialog forms, the application and BirdBase helper objects, the mapping and converter, and
' one popup menu for the data grid. It also declares the public events and the integer command
' identifiers for the context menus. Dispose releases the designer container, then the
' observation-edit and location-edit dialogs if they exist, and always ends by calling the base
' class.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctlBirdBase
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Layout groups that hold the second and third columns of the arrangement; SplitterSpalte1 and
    ''' SplitterSpalte2 below sit between these columns.
    ''' </summary>
    Friend WithEvents GruppeSpalte2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GruppeSpalte3 As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' Child panels, each shown through its own LayoutControlItem from the itemXxx fields below;
    ''' Details is the only one taken from the UserControls.DevEx namespace.
    ''' </summary>
    Friend WithEvents Allgemein As BirdBase_Allgemein
    Friend WithEvents Ortsdaten As BirdBase_Ortsdaten
    Friend WithEvents Aliasliste As BirdBase_Alias
    Friend WithEvents Artangaben As BirdBase_Art
    Friend WithEvents Statusangaben As BirdBase_Status
    Friend WithEvents Verweise As BirdBase_Verweise
    Friend WithEvents Biometrie As BirdBase_Biometrie
    Friend WithEvents Sonderkennzeichen As BirdBase_Sonderkennzeichen
    Friend WithEvents Bemerkung As BirdBase_Bemerkung
    Friend WithEvents Wiederfunde As BirdBase_Wiederfunde
    Friend WithEvents Details As UserControls.DevEx.BirdBase_Details
    ''' <summary>
    ''' Layout items that host the panels declared above, one item per panel, eleven in all.
    ''' </summary>
    Friend WithEvents itemAllgemein As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtsdaten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAlias As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerweise As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBiometrie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSonderkennzeichen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWiederfunde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDetails As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Splitters between the columns and beside the Wiederfunde and Details items.
    ''' </summary>
    Friend WithEvents SplitterSpalte1 As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents SplitterSpalte2 As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents SplitterWiederfunde As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents SplitterDetails As DevExpress.XtraLayout.SplitterItem

    ''' <summary>
    ''' Fixed key string for this control; it is the same for every instance.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.BirdBase.ctlBirdBase"

    ''' <summary>
    ''' Dialog forms kept as fields, so one instance can be reused across calls instead of being
    ''' built each time; each stays Nothing until assigned.
    ''' </summary>
    Private _frmCreateBeobachtung As frmCreateBeobachtung
    Private _frmSearchRing As frmSearchRing
    Private _frmEditBeobachtung As frmEditBeobachtung
    Private _frmEditOrt As Forms.DevEx.frmEditOrt

    ''' <summary>
    ''' Application object and BirdBase helper objects the control works with.
    ''' </summary>
    Private _App As clsApplication
    Private _Beobachtungen As clsBirdBaseBeobachtungen
    Private _Functions As clsBirdBaseFunctions
    Private _BriefEditor As clsBriefEditor

    ''' <summary>
    ''' Mapping and converter instances from the Interfaces namespace, typed specifically for
    ''' BirdBase.
    ''' </summary>
    Private _Mapping As Interfaces.clsMapping_BirdBase
    Private _Converter As Interfaces.clsConverter_BirdBase

    ''' <summary>
    ''' Popup menu for the data grid; its entries can be told apart by the cMenu_DataGrid
    ''' identifiers below.
    ''' </summary>
    Private _ContextMenu_DataGridView As DevExpress.Utils.Menu.DXPopupMenu

#Region "Events"
    ''' <summary>
    ''' Public events, each using its own delegate type, so handlers must match those signatures.
    ''' </summary>
    Public Event ShowArtensteckbrief As ShowArtensteckbriefEventHandler
    Public Event RingnummerChanged As RingnummerChangedEventHandler
    Public Event IsShowDetailsChanged As IsShowDetailsChangedEventHandler
    Public Event SelectionChanged As SelectionChangedEventHandler

#End Region

#Region "Konstanten"

    ''' <summary>
    ''' Each menu identifier is distinct, and the leading digit follows the name prefix: 2xxxxx for
    ''' DataGrid, 3xxxxx for Allgemein, 4xxxxx for Art, 5xxxxx for Verweise and 6xxxxx for Alias.
    ''' Any new entry must take an unused value in its group.
    ''' </summary>
    Private Const cMenu_DataGrid_Wiederfund_New As Integer = 200001
    Private Const cMenu_DataGrid_Wiederfund_Edit As Integer = 200002
    Private Const cMenu_DataGrid_Wiederfund_Delete As Integer = 200003
    Private Const cMenu_DataGrid_Wiederfund_ShowInMap As Integer = 200004
    Private Const cMenu_DataGrid_Wiederfund_Column_Selector As Integer = 200005
    Private Const cMenu_DataGrid_Update_ZusatzData As Integer = 200006
    Private Const cMenu_DataGrid_Druck_ShowBriefdruck As Integer = 200007
    Private Const cMenu_DataGrid_Druck_SetGedruckt_True As Integer = 200008

    Private Const cMenu_DataGrid_ChangeRingnummer_Home As Integer = 200009
    Private Const cMenu_DataGrid_ChangeRingnummer_NotHome As Integer = 200010

    ''' <summary>
    ''' Numbering follows order of addition rather than grouping, so this value, 200011, comes after
    ''' the ChangeRingnummer pair at 200009 and 200010.
    ''' </summary>
    Private Const cMenu_DataGrid_Druck_SetGedruckt_False As Integer = 200011

    Private Const cMenu_DataGrid_ShowCode_SDF As Integer = 200012
    Private Const cMenu_DataGrid_ShowCode_Euring As Integer = 200013
    Private Const cMenu_DataGrid_ShowCode_SD4 As Integer = 200014
    Private Const cMenu_DataGrid_ShowCode As Integer = 200015

    Private Const cMenu_DataGrid_Bearbeitungsstatus As Integer = 200016
    Private Const cMenu_DataGrid_Bearbeitungsstatus_Vollstaendig As Integer = 200017
    Private Const cMenu_DataGrid_Bearbeitungsstatus_Inland_Nicht_Angefordert As Integer = 200018
    Private Const cMenu_DataGrid_Bearbeitungsstatus_Inland_Angefordert As Integer = 200019
    Private Const cMenu_DataGrid_Bearbeitungsstatus_Ausland_Nicht_Angefordert As Integer = 200020
    Private Const cMenu_DataGrid_Bearbeitungsstatus_Ausland_Angefordert As Integer = 200021

    Private Const cMenu_DataGrid_Wiedervorlage As Integer = 200022
    Private Const cMenu_DataGrid_Wiedervorlage_Datum As Integer = 200023
    Private Const cMenu_DataGrid_Wiedervorlage_NULL As Integer = 200024

    Private Const cMenu_DataGrid_Kopieren As Integer = 200025
    Private Const cMenu_DataGrid_Copy_Aktenzeichen As Integer = 200026
    Private Const cMenu_DataGrid_Copy_GUID_Daten As Integer = 200027
    Private Const cMenu_DataGrid_Copy_GUID_Beobachter As Integer = 200028
    Private Const cMenu_DataGrid_Copy_GUID_Ort As Integer = 200029
    Private Const cMenu_DataGrid_Copy As Integer = 200030

    Private Const cMenu_DataGrid_Wiederfund_EditOrt As Integer = 200031
    Private Const cMenu_DataGrid_Qualitaet As Integer = 200032

    Private Const cMenu_Allgemein_Karte_ShowInMapBeringung As Integer = 300001
    Private Const cMenu_Allgemein_Karte_ShowInMapFlugstrecke As Integer = 300002

    Private Const cMenu_Allgemein_Copy_Seperator As Integer = 300003
    Private Const cMenu_Allgemein_Copy_Aktenzeichen As Integer = 300004
    Private Const cMenu_Allgemein_Copy_GUID_Daten As Integer = 300005
    Private Const cMenu_Allgemein_Copy As Integer = 300006

    Private Const cMenu_Allgemein_ChangeRingnummer_Seperator As Integer = 300007
    Private Const cMenu_Allgemein_ChangeRingnummer_Home As Integer = 300008
    Private Const cMenu_Allgemein_ChangeRingnummer_NotHome As Integer = 300009

    Private Const cMenu_Allgemein_ShowCode_SDF As Integer = 300010
    Private Const cMenu_Allgemein_ShowCode_Euring As Integer = 300011
    Private Const cMenu_Allgemein_ShowCode_SD4 As Integer = 300012
    Private Const cMenu_Allgemein_ShowCode As Integer = 300013

    Private Const cMenu_Allgemein_Copy_GUID_Beobachter As Integer = 300014
    Private Const cMenu_Allgemein_Copy_GUID_Ort As Integer = 300015

    ''' <summary>
    ''' The only identifier in the 400000 range, and it starts at 400002, not 400001.
    ''' </summary>
    Private Const cMenu_Art_ShowArtensteckbrief As Integer = 400002

    ''' <summary>
    ''' Verweise group: 500001 and 500002.
    ''' </summary>
    Private Const cMenu_Verweise_GotoNestverweis As Integer = 500001
    Private Const cMenu_Verweise_DeleteNestverweis As Integer = 500002

    ''' <summary>
    ''' Alias group: 600001 and 600002.
    ''' </summary>
    Private Const cMenu_Alias_EditData As Integer = 600001
    Private Const cMenu_Alias_SetAsRingnummer As Integer = 600002

#End Region

    ''' <summary>
    ''' Excluded from stepping by the debugger's "just my code" setting.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The designer container is created lazily and may still be Nothing, hence the null
            ' check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            ' Only the edit-observation and edit-location dialogs are released here; the
            ' create-observation and search-ring dialogs are not touched in this method.
            If disposing Then
                If _frmEditBeobachtung IsNot Nothing Then _frmEditBeobachtung.Dispose()
                If _frmEditOrt IsNot Nothing Then _frmEditOrt.Dispose()
            End If
        Finally
            ' In the Finally block, so base cleanup still runs even if disposing a child or dialog
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
