' Declares the fields of one part of a partial form class derived from KryptonForm. These are
' designer-managed controls, helper objects from BaseClasses, two clsBirdBaseBeobachtung records
' with a write-protect flag, fields that stage a new location, and several context menus. Each of
' these menus has its own block of integer item constants. Only the declarations appear here, so
' every reference field starts as Nothing and every number as 0, except the context menus, which
' are created together with the form.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace BirdBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmEditBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods in the partial class attach to these controls with Handles
    ''' clauses. If a field is given another control, those handlers follow the new one.
    ''' </summary>
    Friend WithEvents cmdMenuOrt As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents txtAnzahlUnberingt As Standard.Controls.Eingabe
    Friend WithEvents cmdGetWebData As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents PanelStatusW As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelStatusB As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtBStatus1B As Standard.Controls.FilterTextBox
    Friend WithEvents txtBrutstatusB As Standard.Controls.FilterTextBox
    Friend WithEvents txtBStatus3B As Standard.Controls.FilterTextBox
    Friend WithEvents txtBStatus4B As Standard.Controls.FilterTextBox
    Friend WithEvents txtQualitaetB As Standard.Controls.FilterTextBox
    Friend WithEvents txtVerifikationRingnummer As Standard.Controls.FilterTextBox
    Friend WithEvents cmdBeobachterModus As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdCarryOnHeimat As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdCarryOnAusland As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents SplitterBemerkungen As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents HeaderStoreErrors As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtStoreErrors As Standard.Controls.Eingabe
    Friend WithEvents ButtonSpecAny1 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdBeobachterCreate As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdCarryOnWiederfund As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdNestverweisInfo As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdShowInWeb As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents txtMuskel As Standard.Controls.Eingabe
    Friend WithEvents txtFett As Standard.Controls.Eingabe

    ''' <summary>
    ''' These helper references are Nothing until assigned, so any code that uses them must run
    ''' after they are set.
    ''' </summary>
    Private _App As BaseClasses.clsApplication
    Private _Functions As BaseClasses.clsBirdBaseFunctions
    Private _FunctionsUpdate As BaseClasses.clsBirdBaseFunctionsUpdateZusatzData
    Private _CheckBeobachtung As BaseClasses.clsCheckBirdBaseBeobachtung

    ''' <summary>
    ''' These child-form references stay Nothing until a form instance is created and stored in
    ''' them.
    ''' </summary>
    Private _frmCreateBeobachtung As Forms.BirdBase.frmCreateBeobachtung
    Private _frmCreateNestverweise As frmCreateNestverweise


    Private _EditOrt As frmEditOrt
    Private _frmSearchRing As BirdBase.frmSearchRing
    Private _frmSearchOrte As UserControls.frmSearchOrte

    ''' <summary>
    ''' _Beobachtung and _Beringung share the type clsBirdBaseBeobachtung. _IsWriteProtected
    ''' defaults to False, so the form counts as editable unless something sets it.
    ''' </summary>
    Dim _Beobachtung As BaseClasses.clsBirdBaseBeobachtung
    Dim _Beringung As BaseClasses.clsBirdBaseBeobachtung
    Dim _IsWriteProtected As Boolean

    ''' <summary>
    ''' These fields stage a location apart from any stored one. _NewGUID_Ort starts as Nothing and
    ''' the numbers start at 0. _NewVector_Meter and _NewVector_Grad are Integers, so they hold only
    ''' whole values.
    ''' </summary>
    Dim _NewGUID_Ort As String
    Dim _NewPoint_X As Double
    Dim _NewPoint_Y As Double
    Dim _NewVector_Meter As Integer
    Dim _NewVector_Grad As Integer
    ''' <summary>
    ''' _NewOrt is a clsOrt reference that is Nothing until assigned.
    ''' </summary>
    Dim _NewOrt As NORNERIO.MultiBaseCS.BaseClasses.clsOrt

#Region "Kontextmenüs"

    'Kontextmenü Beringungsdatum
    Private WithEvents _ContextMenu_Beringungsdatum As New ContextMenuStrip
    ''' <summary>
    ''' Constants declared without As take Integer from their literal. Each menu uses its own block
    ''' (100000s, 200000s, 700000s, 400000s, 900000s, 800000s), so values from different menus never
    ''' coincide.
    ''' </summary>
    Private Const cMenu_Datum_Heute = 100001
    Private Const cMenu_Datum_Calender = 100002
    Private Const cMenu_Datum_Jetzt = 100003

    'Kontextmenü Allgemein
    Private WithEvents _ContextMenu_Allgemein As New ContextMenuStrip
    ''' <summary>
    ''' The general menu uses 200001 through 200005, one value for each of its five constants.
    ''' </summary>
    Private Const cMenu_Allgemein_Copy_Aktenzeichen = 200001
    Private Const cMenu_Allgemein_Copy_GUID_Daten = 200002
    Private Const cMenu_Allgemein_Copy = 200003
    Private Const cMenu_Allgemein_CreateBeobachter = 200004
    Private Const cMenu_Allgemein_ResetCmoboBoxen = 200005

    'Kontextmenü Ort
    Private WithEvents _ContextMenu_Ort As New ContextMenuStrip
    ''' <summary>
    ''' The location menu uses 700001 and 700003.
    ''' </summary>
    Private Const cMenu_Ort_CreateOrt_Referenz = 700001
    Private Const cMenu_Ort_CreateOrt_Fundort = 700003

    'Kontextmenü AddAlias
    Private WithEvents _ContextMenu_AddAlias As New ContextMenuStrip
    ''' <summary>
    ''' The three Home values come first (400001–400003), followed by the same three kinds as
    ''' NotHome in the same order. Each NotHome value is its Home value plus 3, for example
    ''' Zusatzring_Home 400002 and Zusatzring_NotHome 400005.
    ''' </summary>
    Private Const cMenu_AddAlias_Umberingung_Home = 400001
    Private Const cMenu_AddAlias_Zusatzring_Home = 400002
    Private Const cMenu_AddAlias_Ringablesung_Home = 400003
    Private Const cMenu_AddAlias_Umberingung_NotHome = 400004
    Private Const cMenu_AddAlias_Zusatzring_NotHome = 400005
    Private Const cMenu_AddAlias_Ringablesung_NotHome = 400006

    'Kontextmenü AddNestverweis
    Private WithEvents _ContextMenu_AddNestverweis As New ContextMenuStrip

    'Kontextmenü SelectNestverweis
    Private WithEvents _ContextMenu_SelectNestverweis As New ContextMenuStrip

    'Kontextmenü AddNestverweisInfo
    Private WithEvents _ContextMenu_AddNestverweisInfo As New ContextMenuStrip
    ''' <summary>
    ''' Geschwister, Partner, Eltern and Kinder each have an odd Home value followed by the even
    ''' NotHome value, for example Partner_Home 900003 and Partner_NotHome 900004.
    ''' </summary>
    Private Const cMenu_AddNestverweisInfo_Geschwister_Home = 900001
    Private Const cMenu_AddNestverweisInfo_Geschwister_NotHome = 900002
    Private Const cMenu_AddNestverweisInfo_Partner_Home = 900003
    Private Const cMenu_AddNestverweisInfo_Partner_NotHome = 900004
    Private Const cMenu_AddNestverweisInfo_Eltern_Home = 900005
    Private Const cMenu_AddNestverweisInfo_Eltern_NotHome = 900006
    Private Const cMenu_AddNestverweisInfo_Kinder_Home = 900007
    Private Const cMenu_AddNestverweisInfo_Kinder_NotHome = 900008


    'Kontextmenü Nestverweis
    Private WithEvents _ContextMenu_Nestverweis As New ContextMenuStrip
    ''' <summary>
    ''' The Nestverweis menu uses 800001 through 800003 for SetGeschlecht, SetAlter and SetFundtyp.
    ''' </summary>
    Private Const cMenu_Nestverweise_SetGeschlecht = 800001
    Private Const cMenu_Nestverweise_SetAlter = 800002
    Private Const cMenu_Nestverweise_SetFundtyp = 800003
#End Region

End Class
End Namespace
