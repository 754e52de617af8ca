' Declares the shared state of a DevExpress-based user control: the designer container and its
' disposal, fixed sizes and weights, fields for locations, species, observer and year, the menu
' helpers, and the public events a host can subscribe to. Fields for locations, grid state and
' write protection sit next to the group-box button fields and a set of numeric context-menu IDs.
' Two Shared members keep one flag and one temp-folder log path for all instances of the control.
Imports System.ComponentModel
Imports System.IO
Imports System.Net.Mime.MediaTypeNames
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.ExtensionMethods
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.JobQueue
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard
Imports NORNERIO.Standard.WebTile
Imports DevExpress.Utils.Menu
Imports TaskDialog

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class FFH_Bewertungen
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    <Global.System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even when disposing the component container
        ' throws.
        Try
            ' The container is disposed only on an explicit Dispose (disposing True) and only if
            ' the designer ever created it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

#Region "Konstanten"

    Private Const cRegistryName As String = "UserControls.FFH_Bewertungen"

    Private Const cBreiteBewertungsspalte As Integer = 90

    ''' <summary>
    ''' The criterion and value weights are equal: 50 each out of a combined 100, so each gets half.
    ''' </summary>
    Private Const cGewicht_Kriterium As Integer = 50
    Private Const cGewicht_Wert As Integer = 50

    ''' <summary>
    ''' Damit verlorene Schiebereglerhöhen aufgrund irreführender MessageEvents wiederhergestellt werden
    ''' </summary>
    ''' <remarks></remarks>
    Private Const cMindesthoeheBewertungen As Integer = 120
    ''' <summary>
    ''' Paired with the _Hoehe fields below: an Integer budget of 5 next to the _HoeheVersuche
    ''' counter.
    ''' </summary>
    Private Const cVersucheHoehe As Integer = 5

#End Region

#Region "Private members"

    ''' <summary>
    ''' Booleans start as False and the counter as 0 until code sets them.
    ''' </summary>
    Private _HoeheLaeuft As Boolean
    Private _HoeheNachgereicht As Boolean
    Private _HoeheVersuche As Integer

    Private _App As clsApplication
    Private _FFHKBSItems As clsFFHKBSItems


    Private _Ort_UG As clsOrt
    Private _Ort_TF As clsOrt

    Private _ArtData As clsArtData

    ''' <summary>
    ''' ReadOnly helpers can only be assigned in a field initializer or a constructor, so each
    ''' instance keeps the same menu helper objects for its lifetime.
    ''' </summary>
    Private ReadOnly _MenuHelferMap As clsContextMenu

    Private ReadOnly _MenuHelferEdit As clsContextMenu

    Private _Ortsfehler As String

    Private ReadOnly _MenuHelferBeobachtung As clsContextMenu


    Private ReadOnly _MenuHelferList As clsContextMenu
    ''' <summary>
    ''' Unlike the helpers, the popup menu fields are not ReadOnly and may be replaced at any time.
    ''' </summary>
    Private _ContextMenu_List As DXPopupMenu

    Private ReadOnly _MenuHelferList_Gesamtbewertung As clsContextMenu
    Private _ContextMenu_List_Gesamtbewertung As DXPopupMenu

    ''' <summary>
    ''' Interne Hilfsklasse zur Anzeige irgendwelcher Ladevorgänge!
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents _FormInfo As frmShowMsg

    ''' <summary>
    ''' The flags start False and the GUID strings start as Nothing, not as empty strings; checks on
    ''' these fields must allow for Nothing.
    ''' </summary>
    Private _IsInit As Boolean
    Private _IsLoadingGrid As Boolean
    Private _IsWriteProtected As Boolean
    Private _GUID_Ort As String

    Private _GUID_Ort_UG As String
    Private _GUID_Ort_TF As String
    Private _GUID_Ort_Grid As String
    Private _GUID_Beobachter As String
    Private _ID_Art As Integer
    Private _Jahr As Integer
    Private _Map_Resized As Boolean

    Private _Last_DataKey As String

#End Region

#Region "Events"

    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached, so the control can raise these events
    ''' without a subscribed host.
    ''' </summary>
    Public Event ShowInMap As ShowInMapEventHandler
    Public Event EditOrt As EditOrtEventHandler
    Public Event AddFFHBeobachtung As AddFFHBeobachtungEventHandler
    Public Event AddBeibeobachtung As AddBeibeobachtungEventHandler
    Public Event BewertungenLoaded As BewertungenLoadedEventHandler
    Public Event OrtsdatenGeladen As OrtsdatenGeladenEventHandler

#End Region

#Region "Kontextmenü-IDs"

    ''' <summary>
    ''' The leading digit groups the IDs: 1xxxxx map, 2xxxxx edit, 3xxxxx add observation, 4xxxxx
    ''' list. All values must stay distinct.
    ''' </summary>
    Private Const cCMenu_Map_UG As Integer = 100001
    Private Const cCMenu_Map_TG As Integer = 100002
    Private Const cCMenu_Edit_UG As Integer = 200001
    Private Const cCMenu_Edit_TG As Integer = 200002
    Private Const cCMenu_AddBeobachtung_UG_FFH As Integer = 300001
    Private Const cCMenu_AddBeobachtung_UG_FFH_Negativnachweis As Integer = 300002
    Private Const cCMenu_AddBeobachtung_UG_FFH_NichtKartiert As Integer = 300003
    ''' <summary>
    ''' Each UG category ID has its TG counterpart exactly 10 higher: category 1 is 300004 for UG
    ''' and 300014 for TG, and category 7 is 300010 and 300020.
    ''' </summary>
    Private Const cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_1 As Integer = 300004
    Private Const cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_2 As Integer = 300005
    Private Const cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_3 As Integer = 300006
    Private Const cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_4 As Integer = 300007
    Private Const cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_5 As Integer = 300008
    Private Const cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_6 As Integer = 300009
    Private Const cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_7 As Integer = 300010
    Private Const cCMenu_AddBeobachtung_TG_FFH As Integer = 300011
    Private Const cCMenu_AddBeobachtung_TG_FFH_Negativnachweis As Integer = 300012
    Private Const cCMenu_AddBeobachtung_TG_FFH_NichtKartiert As Integer = 300013
    Private Const cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_1 As Integer = 300014
    Private Const cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_2 As Integer = 300015
    Private Const cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_3 As Integer = 300016
    Private Const cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_4 As Integer = 300017
    Private Const cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_5 As Integer = 300018
    Private Const cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_6 As Integer = 300019
    Private Const cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_7 As Integer = 300020
    ''' <summary>
    ''' The generic UG and TG Beibeobachtung IDs come after both category blocks, as 300021 and
    ''' 300022.
    ''' </summary>
    Private Const cCMenu_AddBeobachtung_UG_Beibeobachtung As Integer = 300021
    Private Const cCMenu_AddBeobachtung_TG_Beibeobachtung As Integer = 300022
    ''' <summary>
    ''' List-menu IDs run from 400001 to 400007. Only 400006 carries Gesamtbewertung in its name,
    ''' matching the separate Gesamtbewertung list menu fields.
    ''' </summary>
    Private Const cCMenu_List_Edit_Bemerkung As Integer = 400001
    Private Const cCMenu_List_Show_ParameterInfos As Integer = 400002
    Private Const cCMenu_List_Delete_Bewertung As Integer = 400003
    Private Const cCMenu_List_Edit_Gutachterlich_Begruendung As Integer = 400004
    Private Const cCMenu_List_Show_Logs As Integer = 400005
    Private Const cCMenu_List_Gesamtbewertung_Edit_Gutachterlich_Begruendung As Integer = 400006
    Private Const cCMenu_List_Show_ParameterBewertungsInfo As Integer = 400007

#End Region

#Region "Gruppenknöpfe"

    ''' <summary>
    ''' Declared without WithEvents, so Handles clauses cannot bind to these buttons; each stays
    ''' Nothing until code assigns it.
    ''' </summary>
    Private cmdHasErrorsBewertungen As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
    Private cmdReload As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
    Private cmdSave As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
    Private cmdCopy As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
    Private cmdOtherData As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
    Private cmdEmptyData As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
    Private cmdZusatzinfos As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
    Private cmdGesamtbewertungen As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
    Private cmdParameterInfos As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
    Private cmdAggregationBundesland As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
    Private cmdHasErrorsOrt As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
    Private cmdShowMap As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
    Private cmdEdit As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
    Private cmdAddBeobachtung As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
    Private cmdShowPDF As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton

    Private _BewertungenTitel As String
    Private _BewertungenStand As String
    Private _SetztKnopfSelbst As Boolean

#End Region

    ''' <summary>
    ''' Shared means a single flag for every instance of the control. It starts False once per
    ''' process.
    ''' </summary>
    Private Shared _ProtokollBegonnen As Boolean = False
    ''' <summary>
    ''' Computed once when the type is initialized. Path.Combine joins the user's temp folder with
    ''' the fixed file name, so every instance points to the same file.
    ''' </summary>
    Private Shared ReadOnly _Protokolldatei As String = Path.Combine(Path.GetTempPath(), "FFH-Hoehe.log")

End Class
End Namespace
