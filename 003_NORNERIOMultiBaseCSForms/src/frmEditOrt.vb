' Declares the state of a Krypton form for editing one site record (clsOrt). Most fields are
' shared across the class's other partial files and set up there. The record, the application
' object, record GUIDs and a ribbon wrapper are stored alongside one load flag per data area.
' Geometry and find-point values are kept as old/new pairs next to delete flags. Integer constants
' in separate numeric blocks identify ribbon groups, ribbon or menu commands, date and habitat
' menu items, and visibility toggles, so each value says which block it belongs to.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.KryptonEx
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.Assistents
Imports DevExpress.XtraEditors
Imports NetTopologySuite.Geometries
Imports DevExpress.XtraEditors.Repository
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.GIS
Imports NetTopologySuite.IO
Imports ComponentFactory.Krypton
Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Ribbon
Imports ComponentFactory.Krypton.Navigator

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmEditOrt
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These designer-managed layout controls are declared WithEvents, so Handles clauses elsewhere
    ''' bind to them, and assigning a new instance to one of these fields moves those handlers to
    ''' the new control.
    ''' </summary>
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents chkFFHZeitraum7 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lstBereich As ComponentFactory.Krypton.Toolkit.KryptonListBox

#Region "attributes"

    ''' <summary>
    ''' Key name made from the form's namespace-style name; changing it stops earlier stored values
    ''' from being found under the new key.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditOrt"

    Private _Ort As clsOrt
    Private _App As clsApplication

    ''' <summary>
    ''' All Booleans here start as False, so a False flag cannot tell "not yet done" apart from
    ''' "explicitly cleared".
    ''' </summary>
    Private _IsInit As Boolean
    Private _DeleteGeometry As Boolean
    Private _DeleteCoords As Boolean
    ''' <summary>
    ''' A private field separate from the form's own DialogResult property; setting one does not
    ''' change the other.
    ''' </summary>
    Private _DialogResult As DialogResult

    ''' <summary>
    ''' _GUID_Ort starts as an empty string (the site is read before a GUID is set); the other GUID
    ''' fields and _CanEditText start as Nothing, so a test for a missing value has to accept Nothing.
    ''' </summary>
    Private _GUID_Ort As String = ""
    ''' <summary>
    ''' Unlike _GUID_Ort these start as Nothing, so a test for a missing value has to accept both
    ''' Nothing and an empty string.
    ''' </summary>
    Private _GUID_Parent As String
    Private _GUID_Ort_Copy As String
    Private _CanEditText As String

    Private _Ribbon As clsRibbon
    ''' <summary>
    ''' One flag per data area (Grunddaten, WeitereDaten, FFHMonitoring, Habitatdaten); each starts
    ''' False until code elsewhere sets it.
    ''' </summary>
    Private _DataLoaded_Grunddaten As Boolean
    Private _DataLoaded_WeitereDaten As Boolean
    Private _DataLoaded_FFHMonitoring As Boolean
    Private _DataLoaded_Habitatdaten As Boolean

    ''' <summary>
    ''' Geometry and find point as they were before editing, kept next to the _New* pair so the two
    ''' states can be compared.
    ''' </summary>
    Private _OldGeometry As Geometry
    Private _OldFundpunkt As clsFundpunkt

    ''' <summary>
    ''' Edited geometry and find point; the flags _DeleteGeometry and _DeleteCoords are stored
    ''' separately from these values.
    ''' </summary>
    Private _NewGeometry As Geometry
    Private _NewFundpunkt As clsFundpunkt
    ''' <summary>
    ''' Doubles default to 0.0, so a coordinate of exactly zero cannot be told apart from one never
    ''' assigned by looking at the value alone.
    ''' </summary>
    Private _NewX As Double
    Private _NewY As Double

    Private _TempEditIDOrtFFHBFN As String

    ''' <summary>
    ''' Each date context menu is created when the form is constructed, so it exists before any
    ''' setup code runs; WithEvents lets ItemClicked and Opening handlers attach through Handles
    ''' clauses.
    ''' </summary>
    Private WithEvents _ContextMenu_Datum_Ab As New ContextMenuStrip
    Private WithEvents _ContextMenu_Datum_Bis As New ContextMenuStrip
    Private WithEvents _ContextMenu_Datum_Habitat As New ContextMenuStrip
    Private WithEvents _ContextMenu_Datum_Ersatzzeitpunkt As New ContextMenuStrip
    Private WithEvents _ContextMenu_Datum_Verlustzeitpunkt As New ContextMenuStrip
    Private WithEvents _ContextMenu_Art_Habitat As New ContextMenuStrip

    'Ribbon
    Private _btnHoeheErmitteln As KryptonRibbonGroupButton
    Private _btnKoordinatenEinfuegen As KryptonRibbonGroupButton
    Private _btnKoordinatenAssistent As KryptonRibbonGroupButton
    Private _btnKoordinatenLoeschen As KryptonRibbonGroupButton
    Private _btnGeometrieLoeschen As KryptonRibbonGroupButton
    Private _btnImportShape As KryptonRibbonGroupButton
    Private _btnImportGPX As KryptonRibbonGroupButton
    Private _btnGeometrieDigitalisieren As KryptonRibbonGroupButton
    Private _btnOrtDuplizieren As KryptonRibbonGroupButton
    Private _btnZusatzfelder As KryptonRibbonGroupButton
    Private _btnGotoOriginal As KryptonRibbonGroupButton
    Private _btnGotoCopy As KryptonRibbonGroupButton
    ''' <summary>
    ''' Unlike the buttons around it, the change-protection entry is held as a whole ribbon group.
    ''' </summary>
    Private _grpAenderungsschutz As KryptonRibbonGroup
    Private _btnLockedOrt As KryptonRibbonGroupButton
    Private _btnOffiziellOrt As KryptonRibbonGroupButton

    ''' <summary>
    ''' The cache value alone cannot show whether it was ever filled, because a Boolean defaults to
    ''' False; the Loaded flag records that.
    ''' </summary>
    Private _IsShowZusatzfelderCache As Boolean
    Private _IsShowZusatzfelderLoaded As Boolean

#End Region

#Region "Custom Events"
    ''' <summary>
    ''' Raised to outside listeners; the delegate types are declared outside this class.
    ''' </summary>
    Public Event LockStatusChanged As LockStatusChangedEventHandler
    Public Event OffiziellStatusChanged As OffiziellStatusChangedEventHandler

    ''' <summary>
    ''' Two separate events for editing an existing site and adding a new one; a listener that must
    ''' react to both has to subscribe to both.
    ''' </summary>
    Public Event Ort_Edit As Ort_EditEventHandler
    Public Event Ort_AddNew As Ort_AddNewEventHandler
#End Region

    ''' <summary>
    ''' Ribbon group IDs use the 1000 block, apart from every other block below.
    ''' </summary>
    Private Const cRibbon_Group_Bearbeiten As Integer = 1000
    Private Const cRibbon_Group_Geometrie As Integer = 1001
    Private Const cRibbon_Group_Ansicht As Integer = 1002
    Private Const cRibbon_Group_Aenderungsschutz As Integer = 1003
    Private Const cRibbon_Group_Zusatzfelder As Integer = 1004

    ''' <summary>
    ''' Command IDs use the 2000 block; a new command needs a value not already in the list, and
    ''' 2010 is not taken.
    ''' </summary>
    Private Const cCMenu_Ort_verorten As Integer = 2001
    Private Const cCMenu_Koordinaten_Assistent As Integer = 2002
    Private Const cCMenu_Hoehe_ermitteln As Integer = 2003
    Private Const cCMenu_Geometrie_loeschen As Integer = 2004
    Private Const cCMenu_Koordinaten_loeschen As Integer = 2005
    Private Const cCMenu_Import_Shape As Integer = 2006
    Private Const cCMenu_Import_GPX As Integer = 2007
    Private Const cCMenu_Geometrie_digitalisieren As Integer = 2008
    Private Const cCMenu_Ort_duplizieren As Integer = 2009
    Private Const cCMenu_Goto_Original As Integer = 2011
    Private Const cCMenu_Goto_Copy As Integer = 2012
    Private Const cCMenu_Locked_Ort As Integer = 2013
    Private Const cCMenu_Offiziell_Ort As Integer = 2014
    Private Const cCMenu_Koordinaten_einfuegen As Integer = 2015
    Private Const cCMenu_Sichtbarkeit_WeitereDaten As Integer = 2016
    Private Const cCMenu_Sichtbarkeit_WeiterePanel As Integer = 2017

    ''' <summary>
    ''' Five date fields get three consecutive items each, in the order today, calendar, delete:
    ''' field k (Ab=0, Bis=1, Habitat=2, Verlustzeitpunkt=3, Ersatzzeitpunkt=4) and item i give 3001
    ''' + 3k + i, e.g. Bis delete = 3001 + 3 + 2 = 3006.
    ''' </summary>
    Private Const cMenu_Datum_Heute_Ab As Integer = 3001
    Private Const cMenu_Datum_Calender_Ab As Integer = 3002
    Private Const cMenu_Datum_Delete_Ab As Integer = 3003
    Private Const cMenu_Datum_Heute_Bis As Integer = 3004
    Private Const cMenu_Datum_Calender_Bis As Integer = 3005
    Private Const cMenu_Datum_Delete_Bis As Integer = 3006
    Private Const cMenu_Datum_Heute_Habitat As Integer = 3007
    Private Const cMenu_Datum_Calender_Habitat As Integer = 3008
    Private Const cMenu_Datum_Delete_Habitat As Integer = 3009
    Private Const cMenu_Datum_Heute_Verlustzeitpunkt As Integer = 3010
    Private Const cMenu_Datum_Calender_Verlustzeitpunkt As Integer = 3011
    Private Const cMenu_Datum_Delete_Verlustzeitpunkt As Integer = 3012
    Private Const cMenu_Datum_Heute_Ersatzzeitpunkt As Integer = 3013
    Private Const cMenu_Datum_Calender_Ersatzzeitpunkt As Integer = 3014
    Private Const cMenu_Datum_Delete_Ersatzzeitpunkt As Integer = 3015
    ''' <summary>
    ''' Habitat species select and delete continue the 3000 block right after the last date triple.
    ''' </summary>
    Private Const cMenu_Art_Habitat_Select As Integer = 3016
    Private Const cMenu_Art_Habitat_Delete As Integer = 3017

    ''' <summary>
    ''' Visibility toggles for single WeitereDaten fields use the 4000 block, numbered in
    ''' alphabetical order of field name except Synchronisation, which comes before
    ''' Schutzwuerdigkeit.
    ''' </summary>
    Private Const cCMenu_Sichtbarkeit_WeitereDaten_Betreuer As Integer = 4001
    Private Const cCMenu_Sichtbarkeit_WeitereDaten_Biberrevierdetail As Integer = 4002
    Private Const cCMenu_Sichtbarkeit_WeitereDaten_Eigentuemer As Integer = 4003
    Private Const cCMenu_Sichtbarkeit_WeitereDaten_Einzugsgebiet As Integer = 4004
    Private Const cCMenu_Sichtbarkeit_WeitereDaten_Gewaesser As Integer = 4005
    Private Const cCMenu_Sichtbarkeit_WeitereDaten_Gewaessertyp As Integer = 4006
    Private Const cCMenu_Sichtbarkeit_WeitereDaten_Gueltigkeit As Integer = 4007
    Private Const cCMenu_Sichtbarkeit_WeitereDaten_Kastennummer As Integer = 4008
    Private Const cCMenu_Sichtbarkeit_WeitereDaten_Kastentyp As Integer = 4009
    Private Const cCMenu_Sichtbarkeit_WeitereDaten_Landschaftstyp As Integer = 4010
    Private Const cCMenu_Sichtbarkeit_WeitereDaten_Naturraum As Integer = 4011
    Private Const cCMenu_Sichtbarkeit_WeitereDaten_Ortsstatus As Integer = 4012
    Private Const cCMenu_Sichtbarkeit_WeitereDaten_Paechter As Integer = 4013
    Private Const cCMenu_Sichtbarkeit_WeitereDaten_Synchronisation As Integer = 4014
    Private Const cCMenu_Sichtbarkeit_WeitereDaten_Schutzwuerdigkeit As Integer = 4015
    ''' <summary>
    ''' Toggles for other object panels use the 5000 block, separate from field-level toggles.
    ''' </summary>
    Private Const cCMenu_Sichtbarkeit_WeitereObjekte_Habitat As Integer = 5001
    Private Const cCMenu_Sichtbarkeit_WeitereObjekte_Dokumentation As Integer = 5002
    Private Const cCMenu_Sichtbarkeit_WeitereObjekte_GKM As Integer = 5003
    Private Const cCMenu_Sichtbarkeit_WeitereObjekte_FFHMonitoring As Integer = 5004
    Private Const cCMenu_Sichtbarkeit_WeitereObjekte_Regionen As Integer = 5005
    Private Const cCMenu_Sichtbarkeit_WeitereObjekte_ShapeData As Integer = 5006
    ''' <summary>
    ''' View entries for extra fields use the 6000 block; the parent entries for extra fields and
    ''' their view sit in the 7000 block.
    ''' </summary>
    Private Const cCMenu_AnsichtZusatzfelder_Ortsdaten As Integer = 6001
    Private Const cCMenu_AnsichtZusatzfelder_GeographischeElemente As Integer = 6002
    Private Const cCMenu_AnsichtZusatzfelder_KorrekturElemente As Integer = 6003
    Private Const cCMenu_AnsichtZusatzfelder_Files As Integer = 6004
    Private Const cCMenu_AnsichtZusatzfelder_Map As Integer = 6005
    Private Const cCMenu_Zusatzfelder As Integer = 7001
    Private Const cCMenu_AnsichtZusatzfelder As Integer = 7002

End Class
