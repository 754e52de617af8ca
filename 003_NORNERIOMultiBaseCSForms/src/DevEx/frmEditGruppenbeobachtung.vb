' Declares part of a designer-generated partial form for editing an observation. On disposal it
' releases the designer component container. It declares editor controls, each next to the
' LayoutControlItem that positions it. It keeps per-form state: initialization, lock and
' write-protection flags, the header title and suffix, and header buttons. Integer constants sort
' popup-menu command IDs into numeric bands: 200000s for the general menu, 400000s for
' species-field entries and 500000s for copy entries. The constructor runs InitializeComponent
' only.
Imports System.ComponentModel
Imports DevExpress.XtraWizard
Imports NORNERIO.Standard
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.MultiBaseCS.Interfaces.DevEx
Imports DevExpress.XtraEditors.ButtonsPanelControl

Namespace DevEx
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Public Class frmEditGruppenbeobachtung
        Inherits NORNERIO.Standard.Controls.DevEx.frmBase

        'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' The Finally block makes sure the base class disposal still runs if releasing the
            ' component container throws.
            Try
                ' Components are released only on an explicit Dispose call, and only when the
                ' container was actually created.
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        'Wird vom Windows Form-Designer benötigt.
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' Each editor control is declared next to the LayoutControlItem that places it, so
        ''' renaming or removing a control means handling its item as well.
        ''' </summary>
        Friend WithEvents txtAnzahlMaennlich As Standard.Controls.DevEx.Eingabe
        Friend WithEvents itemAnzahlMaennlich As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents txtAnzahlWeiblich As Standard.Controls.DevEx.Eingabe
        Friend WithEvents itemAnzahlWeiblich As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents txtDetails As NORNERIO.Standard.Controls.DevEx.Eingabe
        Friend WithEvents itemDetails As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents txtAllochthonie As Standard.Controls.DevEx.Eingabe
        Friend WithEvents itemAllochthonie As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents Anzahl As NORNERIO.MultiBaseCS.UserControls.DevEx.Anzahl
        Friend WithEvents itemAnzahl As DevExpress.XtraLayout.LayoutControlItem

#Region "Bemerkung"
        ''' <summary>
        ''' The remark memo editor sits in its own layout group together with its item.
        ''' </summary>
        Friend WithEvents grpBemerkung As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents txtBemerkung As DevExpress.XtraEditors.MemoEdit
        Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
#End Region

        ''' <summary>
        ''' Header defaults: header buttons are not yet set, and the title starts as the fixed
        ''' caption for editing an observation.
        ''' </summary>
        Private _SetzeKopfknoepfe As Boolean = False
        Private _Kopftitel As String = "Beobachtung bearbeiten"
        Private _Kopfzusatz As String = ""

        ''' <summary>
        ''' All four header buttons start as Nothing, so any code that uses them has to check for
        ''' Nothing.
        ''' </summary>
        Private _cmdLock As GroupBoxButton = Nothing
        Private _cmdGotoAddIn As GroupBoxButton = Nothing
        Private _cmdArtSearch As GroupBoxButton = Nothing
        Private _cmdAllgemeinMenu As GroupBoxButton = Nothing
        Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
        Const cErrorModul As String = "frmEditGruppenbeobachtung"

        ''' <summary>
        ''' Starts False, so the form counts as not initialized until code sets the flag.
        ''' </summary>
        Private _IsInit As Boolean = False
        Private _Zeilenlayout As clsZeilenlayout = Nothing
        Private _Bars As NORNERIO.Standard.DevEx.clsBars
        Private _App As clsApplication

        Private _Beobachtung As clsBeobachtung
        ''' <summary>
        ''' Editing is allowed by default, while lock and write protection both start switched off.
        ''' </summary>
        Private _CanEditBeobachtung As Boolean = True
        Private _IsLocked As Boolean = False
        Private _IsWriteProtected As Boolean = False

        Private _ContextMenu_Allgemein As DevExpress.Utils.Menu.DXPopupMenu = Nothing
        Private _Menue As NORNERIO.Standard.DevEx.clsContextMenu = Nothing
        ''' <summary>
        ''' General-menu IDs run 200001 to 200007, and the lock section has a separate splitter ID
        ''' beside its enable and disable entries.
        ''' </summary>
        Const cMenu_Allgemein_Copy = 200001
        Const cMenu_Allgemein_Fields = 200002
        Const cMenu_Allgemein_Fields_Bestimmer = 200003
        Const cMenu_Allgemein_Fields_Sammlung = 200004

        Const cMenu_Allgemein_Lock_Splitter = 200005
        Const cMenu_Allgemein_Lock_Enable = 200006
        Const cMenu_Allgemein_Lock_Disable = 200007

        ''' <summary>
        ''' Copy IDs leave gaps, for example 500003 and 500006 to 500010 are unused, so a new ID
        ''' must be checked against the existing values rather than simply appended.
        ''' </summary>
        Const cMenu_Allgemein_CopyIDDaten = 500001
        Const cMenu_Allgemein_CopyGUIDDaten = 500002
        Const cMenu_Allgemein_CopyGUIDBestimmer = 500004
        Const cMenu_Allgemein_CopyGUIDSammlung = 500005
        Const cMenu_Allgemein_CopyIDArt = 500011
        Const cMenu_Allgemein_CopyIDNachweistyp = 500012
        Const cMenu_Allgemein_CopyIDVerhalten = 500013
        Const cMenu_Allgemein_CopyIDQualitaet = 500014
        Const cMenu_Allgemein_CopyIDReproduktion = 500015
        Const cMenu_Allgemein_CopyIDQuartier = 500016
        Const cMenu_Allgemein_CopyIDEinheit = 500017
        Const cMenu_Allgemein_CopySeperator = 500018


        ''' <summary>
        ''' Species-menu IDs use the 400000 band, with 400002 to 400004 and 400012 unassigned, which
        ''' keeps them apart from the general and copy bands.
        ''' </summary>
        Const cMenu_Art_SearchArt = 400001
        Const cMenu_Art_Fields = 400005
        Const cMenu_Art_Fields_Qualitaet = 400006
        Const cMenu_Art_Fields_Allochthonie = 400007
        Const cMenu_Art_Fields_Einheit = 400008
        Const cMenu_Art_Fields_AnzahlMW = 400009
        Const cMenu_Art_Fields_AnzahlBNB = 400010
        Const cMenu_Art_Fields_Details = 400011
        Const cMenu_Art_Fields_Nachweistyp = 400013
        Const cMenu_Art_Fields_Verhalten = 400014
        Const cMenu_Art_Fields_Reproduktion = 400015
        Const cMenu_Art_Fields_Anzahl = 400016
        Const cMenu_Art_Fields_Nachweissicherheit = 400017
        Const cMenu_Art_Fields_Alter = 400018
        Const cMenu_Art_Fields_Substrat = 400019
        Const cMenu_Art_Fields_Substratzustand = 400020
        Const cMenu_Art_Fields_Traegerbaum = 400021
        Const cMenu_Art_Fields_Deckung = 400022

        ''' <summary>
        ''' Only builds the designer controls; none of the state fields above is changed here.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
        End Sub

    End Class
End Namespace
