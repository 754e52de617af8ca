' Declares the private fields and integer command IDs of the ctlBirdBase user control, a partial
' class derived from UserControl. The IDs are grouped by menu through their numeric range: 2000xx
' for the DataGrid menu, 3000xx for the Allgemein menu and 5000xx for the Verweise menu. Every
' shown value is distinct, so one number names exactly one menu entry.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Data.SqlClient
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Controls

Namespace BirdBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctlBirdBase
    Inherits System.Windows.Forms.UserControl

#Region " Declarations "

    ''' <summary>
    ''' Spells the namespace path of this control below NORNERIO.MultiBaseCS.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.BirdBase.ctlBirdBase"

#Region "Forms Member"
#End Region

#Region "Class Member"
    ''' <summary>
    ''' Helper objects held by the control; as reference fields they start as Nothing, so they must
    ''' be assigned before any member dereferences them.
    ''' </summary>
    Private _App As clsApplication
    Private _Beobachtungen As clsBirdBaseBeobachtungen
    Private _Functions As clsBirdBaseFunctions
    Private _BriefEditor As clsBriefEditor
    Private _Mapping As NORNERIO.MultiBaseCS.Interfaces.clsMapping_BirdBase
    Private _Converter As NORNERIO.MultiBaseCS.Interfaces.clsConverter_BirdBase

#End Region

#Region "Menue Member"
#End Region

#Region "User Controls"
#End Region


    'GuID of Default Selection Buttons


    'Menue Wiederfund
    Private Const cMenu_DataGrid_Wiederfund_Column_Selector = 200005
    Private Const cMenu_DataGrid_Druck_SetGedruckt_False = 200011

    ''' <summary>
    ''' These three ShowCode IDs keep the same SDF, Euring, SD4 order as the Allgemein ShowCode IDs
    ''' at 300010 to 300012.
    ''' </summary>
    Private Const cMenu_DataGrid_ShowCode_SDF = 200012
    Private Const cMenu_DataGrid_ShowCode_Euring = 200013
    Private Const cMenu_DataGrid_ShowCode_SD4 = 200014

    ''' <summary>
    ''' Five consecutive IDs, 200017 to 200021, one per Bearbeitungsstatus entry, so the ID alone
    ''' tells which status was picked.
    ''' </summary>
    Private Const cMenu_DataGrid_Bearbeitungsstatus_Vollstaendig = 200017
    Private Const cMenu_DataGrid_Bearbeitungsstatus_Inland_Nicht_Angefordert = 200018
    Private Const cMenu_DataGrid_Bearbeitungsstatus_Inland_Angefordert = 200019
    Private Const cMenu_DataGrid_Bearbeitungsstatus_Ausland_Nicht_Angefordert = 200020
    Private Const cMenu_DataGrid_Bearbeitungsstatus_Ausland_Angefordert = 200021

    Private Const cMenu_DataGrid_Wiedervorlage_Datum = 200023
    Private Const cMenu_DataGrid_Wiedervorlage_NULL = 200024

    'Copy
    Private Const cMenu_DataGrid_Kopieren = 200025

    Private Const cMenu_DataGrid_Copy_Aktenzeichen = 200026
    Private Const cMenu_DataGrid_Copy_GUID_Daten = 200027
    Private Const cMenu_DataGrid_Copy_GUID_Beobachter = 200028
    Private Const cMenu_DataGrid_Copy_GUID_Ort = 200029

    Private Const cMenu_DataGrid_Wiederfund_EditOrt = 200031

    Private Const cMenu_DataGrid_Qualitaet = 200032


    'Menue Allgemein

    'Copy
    Private Const cMenu_Allgemein_Copy_Seperator = 300003
    Private Const cMenu_Allgemein_Copy_Aktenzeichen = 300004
    Private Const cMenu_Allgemein_Copy_GUID_Daten = 300005
    Private Const cMenu_Allgemein_Copy = 300006

    Private Const cMenu_Allgemein_ChangeRingnummer_Seperator = 300007
    Private Const cMenu_Allgemein_ChangeRingnummer_Home = 300008
    Private Const cMenu_Allgemein_ChangeRingnummer_NotHome = 300009

    Private Const cMenu_Allgemein_ShowCode_SDF = 300010
    Private Const cMenu_Allgemein_ShowCode_Euring = 300011
    Private Const cMenu_Allgemein_ShowCode_SD4 = 300012
    Private Const cMenu_Allgemein_ShowCode = 300013

    ''' <summary>
    ''' These two copy IDs, 300014 and 300015, lie apart from the other Allgemein copy IDs at 300004
    ''' to 300006, so numeric order does not follow the menu grouping.
    ''' </summary>
    Private Const cMenu_Allgemein_Copy_GUID_Beobachter = 300014
    Private Const cMenu_Allgemein_Copy_GUID_Ort = 300015

    'Menu Art

    'Menue Verweise
    Private Const cMenu_Verweise_GotoNestverweis = 500001
    ''' <summary>
    ''' Together with 500001 it makes up the Verweise menu, the only shown group in the 5000xx
    ''' range.
    ''' </summary>
    Private Const cMenu_Verweise_DeleteNestverweis = 500002

    'Menue Alias

    'Navigation Busy
#End Region


End Class
End Namespace
