' Declares the controls and private constants of a Krypton edit form for a group observation. The
' controls follow one layout pattern: each data field has a KryptonPanel, a KryptonLabel and an
' input control, for example PanelArt, lblArt and txtArt. The class also holds three string
' constants for the registry key name and the error source and module. It keeps two private object
' references, for the application and the observation, and three bands of integer IDs for context
' menu entries. Nothing here runs on its own; the members only declare state and fixed values.
Imports DevExpress.Data.Extensions
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.AK_DataStore
Imports NORNERIO.MultiBaseCS.BaseClasses.AK_DataStore.clsMultiBaseDataStoreItem
Imports NORNERIO.MultiBaseCS.BaseClasses.LogDataClass
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard
Imports NORNERIO.Standard.ApplicationPath
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Enums
Imports NORNERIO.Standard.ErrorHandling
Imports NORNERIO.Standard.Forms
Imports NORNERIO.Standard.RessourcenFiles
Imports ComponentFactory.Krypton.Toolkit
Imports Syncfusion.GridHelperClasses
Imports Syncfusion.WinForms.Core.Enums
''' <summary>
''' For details see: <seealso cref="frmEditDataBase"/> 
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditGruppenbeobachtung
    Inherits KryptonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The controls are WithEvents fields so that handlers can bind to them through Handles. The
    ''' designer rewrites this declaration list, so hand edits here can be lost.
    ''' </summary>
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    ''' <summary>
    ''' FormFooter comes from Standard.Controls rather than the Krypton toolkit, so its behaviour is
    ''' defined outside this class.
    ''' </summary>
    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' txtBestimmer is a FilterTextBox, the type used by most input fields in this list. Only
    ''' txtDetails, txtAnzahlWeiblich and txtAnzahlMaennlich use Standard.Controls.Eingabe instead.
    ''' </summary>
    Friend WithEvents txtBestimmer As Standard.Controls.FilterTextBox
    Friend WithEvents HeaderAllgemein As ComponentFactory.Krypton.Toolkit.KryptonHeader
    ''' <summary>
    ''' ButtonSpecHeaderGroup1 still has its default designer name. Any handler bound to it through
    ''' Handles must change with it if it is renamed.
    ''' </summary>
    Friend WithEvents ButtonSpecHeaderGroup1 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents PanelBemerkung As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelBemerkungIntern As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderBemerkung As ComponentFactory.Krypton.Toolkit.KryptonHeader
    ''' <summary>
    ''' A ButtonSpecAny is a Krypton button definition drawn inside a host control's ButtonSpecs
    ''' collection. It has no Parent or position of its own, so moving it means changing the host's
    ''' collection rather than the panel layout.
    ''' </summary>
    Friend WithEvents cmdBemerkungDummy As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdLock As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdAllgemeinMenu As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    ''' <summary>
    ''' txtBemerkung is a plain KryptonTextBox. It is the one text input here that is neither a
    ''' FilterTextBox nor an Eingabe, so code written against those two types does not apply to it.
    ''' </summary>
    Friend WithEvents txtBemerkung As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents cmdGotoAddIn As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents PanelBestimmer As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdArtSearch As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    ''' <summary>
    ''' txtArtExtended is a separate FilterTextBox with its own PanelArtExtended and lblArtExtended,
    ''' declared next to the txtArt group.
    ''' </summary>
    Friend WithEvents txtArtExtended As Standard.Controls.FilterTextBox
    Friend WithEvents PanelArt As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblArt As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtArt As Standard.Controls.FilterTextBox
    Friend WithEvents lblBestimmer As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelArtExtended As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblArtExtended As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelDetails As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblDetails As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelAnzahlWeiblich As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblAnzahlWeiblich As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelAnzahlMaennlich As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblAnzahlMaennlich As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelEinheit As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblEinheit As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelAnzahl As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblAnzahl As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelQuartier As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblQuartier As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelReproduktion As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblReproduktion As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelQualitaet As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblQualitaet As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtQualitaet As Standard.Controls.FilterTextBox
    Friend WithEvents PanelVerhalten As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtVerhalten As Standard.Controls.FilterTextBox
    Friend WithEvents lblVerhalten As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelNachweistyp As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblNachweistyp As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtNachweistyp As Standard.Controls.FilterTextBox
    ''' <summary>
    ''' txtDetails is the first of the three Eingabe inputs. Its panel and label, PanelDetails and
    ''' lblDetails, are declared earlier in the list.
    ''' </summary>
    Friend WithEvents txtDetails As Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlWeiblich As Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlMaennlich As Standard.Controls.Eingabe
    Friend WithEvents txtEinheit As Standard.Controls.FilterTextBox
    Friend WithEvents txtQuartier As Standard.Controls.FilterTextBox
    Friend WithEvents txtReproduktion As Standard.Controls.FilterTextBox
    ''' <summary>
    ''' chkAllochthonie is the only check box. Unlike every other input it has no panel or label of
    ''' its own in this list.
    ''' </summary>
    Friend WithEvents chkAllochthonie As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents PanelSammlung As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblSammlung As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtSammlung As Standard.Controls.FilterTextBox
    Friend WithEvents PanelNachweissicherheit As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtNachweissicherheit As Standard.Controls.FilterTextBox
    Friend WithEvents lblNachweissicherheit As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelAnzahlGenauigkeit As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtAnzahlGenauigkeit As Standard.Controls.FilterTextBox
    Friend WithEvents lblAnzahlGenauigkeit As ComponentFactory.Krypton.Toolkit.KryptonLabel
    ''' <summary>
    ''' lblStatus is a ToolStripStatusLabel, a ToolStripItem and not a Control. It lives inside
    ''' StatusStrip's Items rather than in a panel's Controls.
    ''' </summary>
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PanelAlter As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblAlter As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelDeckung As ComponentFactory.Krypton.Toolkit.KryptonPanel
    ''' <summary>
    ''' The names here do not share one stem: PanelDeckung and lblDeckung go with txtDeckungsgrad. A
    ''' search by field name alone can miss one of the three.
    ''' </summary>
    Friend WithEvents txtDeckungsgrad As Standard.Controls.FilterTextBox
    Friend WithEvents lblDeckung As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelTraegerbaum As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtTraegerbaum As Standard.Controls.FilterTextBox
    Friend WithEvents lblTraegerbaum As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelSubstratzustand As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtSubstratzustand As Standard.Controls.FilterTextBox
    Friend WithEvents lblSubstratzustand As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelSubstrat As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtSubstrat As Standard.Controls.FilterTextBox
    Friend WithEvents lblSubstrat As ComponentFactory.Krypton.Toolkit.KryptonLabel
    ''' <summary>
    ''' txtAlter is declared apart from PanelAlter and lblAlter. The order of these field
    ''' declarations does not affect how the controls are laid out.
    ''' </summary>
    Friend WithEvents txtAlter As Standard.Controls.FilterTextBox

    ''' <summary>
    ''' The registry name is a fixed string built from a prefix and the class name. It does not
    ''' follow a rename of the class, so such a rename needs a matching edit here.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditGruppenbeobachtung"
    ''' <summary>
    ''' Because these are Const, their values are fixed at compile time and inlined where used. A
    ''' change takes effect only after a rebuild of this assembly.
    ''' </summary>
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    ''' <summary>
    ''' The module string repeats the class name by hand, so it also needs editing if the class is
    ''' renamed.
    ''' </summary>
    Private Const cErrorModul As String = "frmEditGruppenbeobachtung"

    ''' <summary>
    ''' _App starts as Nothing and stays so until it is assigned. Any use before then would fail
    ''' with a null reference.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Like _App, _Beobachtung is Nothing until assigned, and it holds a single clsBeobachtung
    ''' reference.
    ''' </summary>
    Private _Beobachtung As clsBeobachtung
    'Allgemein
    'ContextMenu Allgemein
    ''' <summary>
    ''' Menu item IDs fall into three bands: 2000xx for the general menu, 5000xx for the copy-ID
    ''' entries and 4000xx for the species menu. Each value appears only once in this class, so a
    ''' new entry should take an unused value in its band.
    ''' </summary>
    Private Const cMenu_Allgemein_Copy As Integer = 200001

    ''' <summary>
    ''' 200001 to 200007 run without gaps in the general band, so the next free value there is
    ''' 200008.
    ''' </summary>
    Private Const cMenu_Allgemein_Fields As Integer = 200002
    Private Const cMenu_Allgemein_Fields_Bestimmer As Integer = 200003
    Private Const cMenu_Allgemein_Fields_Sammlung As Integer = 200004

    ''' <summary>
    ''' The three lock IDs 200005 to 200007 sit directly after the field entries in the same band.
    ''' </summary>
    Private Const cMenu_Allgemein_Lock_Splitter As Integer = 200005
    Private Const cMenu_Allgemein_Lock_Enable As Integer = 200006
    Private Const cMenu_Allgemein_Lock_Disable As Integer = 200007

    ''' <summary>
    ''' In this band no constant here uses 500003 or 500006 to 500010.
    ''' </summary>
    Private Const cMenu_Allgemein_CopyIDDaten As Integer = 500001
    ''' <summary>
    ''' The CopyGUID and CopyID entries share the 5000xx band. The name prefix, not the number,
    ''' tells a GUID copy from an ID copy.
    ''' </summary>
    Private Const cMenu_Allgemein_CopyGUIDDaten As Integer = 500002
    Private Const cMenu_Allgemein_CopyGUIDBestimmer As Integer = 500004
    Private Const cMenu_Allgemein_CopyGUIDSammlung As Integer = 500005
    ''' <summary>
    ''' 500011 to 500018 are consecutive. The lower entries skip the values listed in the summary
    ''' above.
    ''' </summary>
    Private Const cMenu_Allgemein_CopyIDArt As Integer = 500011
    Private Const cMenu_Allgemein_CopyIDNachweistyp As Integer = 500012
    Private Const cMenu_Allgemein_CopyIDVerhalten As Integer = 500013
    Private Const cMenu_Allgemein_CopyIDQualitaet As Integer = 500014
    Private Const cMenu_Allgemein_CopyIDReproduktion As Integer = 500015
    Private Const cMenu_Allgemein_CopyIDQuartier As Integer = 500016
    Private Const cMenu_Allgemein_CopyIDEinheit As Integer = 500017
    ''' <summary>
    ''' The separator entry takes the highest value in its band, 500018. The name keeps its spelling
    ''' as written, and any reference must use it the same way.
    ''' </summary>
    Private Const cMenu_Allgemein_CopySeperator As Integer = 500018
    'ContextMenu Art (Menu_Art)
    Private Const cMenu_Art_SearchArt As Integer = 400001

    ''' <summary>
    ''' In this band no constant here uses 400002 to 400004 or 400012.
    ''' </summary>
    Private Const cMenu_Art_Fields As Integer = 400005
    ''' <summary>
    ''' 400006 to 400011 are consecutive field entries in the species band, after cMenu_Art_Fields
    ''' at 400005.
    ''' </summary>
    Private Const cMenu_Art_Fields_Qualitaet As Integer = 400006
    Private Const cMenu_Art_Fields_Allochthonie As Integer = 400007
    Private Const cMenu_Art_Fields_Einheit As Integer = 400008
    Private Const cMenu_Art_Fields_AnzahlMW As Integer = 400009  'nicht vorhanden
    Private Const cMenu_Art_Fields_AnzahlBNB As Integer = 400010  'nicht vorhanden
    Private Const cMenu_Art_Fields_Details As Integer = 400011
    ''' <summary>
    ''' Numbering resumes at 400013 after the gap at 400012 named in the summary above.
    ''' </summary>
    Private Const cMenu_Art_Fields_Nachweistyp As Integer = 400013
    Private Const cMenu_Art_Fields_Verhalten As Integer = 400014
    Private Const cMenu_Art_Fields_Reproduktion As Integer = 400015
    Private Const cMenu_Art_Fields_Anzahl As Integer = 400016
    Private Const cMenu_Art_Fields_Nachweissicherheit As Integer = 400017
    ''' <summary>
    ''' 400018 to 400022 continue the band without a gap.
    ''' </summary>
    Private Const cMenu_Art_Fields_Alter As Integer = 400018
    Private Const cMenu_Art_Fields_Substrat As Integer = 400019
    Private Const cMenu_Art_Fields_Substratzustand As Integer = 400020
    Private Const cMenu_Art_Fields_Traegerbaum As Integer = 400021
    ''' <summary>
    ''' 400022 is the highest value in the species band, so 400023 or one of the listed gaps is free
    ''' for a new entry.
    ''' </summary>
    Private Const cMenu_Art_Fields_Deckung As Integer = 400022
    'Daten
    ' set aside: the backing field of the public property in frmEditGruppenbeobachtung.Properties.vb:     Private Property _BeobachtungGroupBasis As clsBeobachtung
    ' set aside: the backing field of the public property in frmEditGruppenbeobachtung.Properties.vb:     Private Property _GUID_Daten As String
    ' set aside: the backing field of the public property in frmEditGruppenbeobachtung.Properties.vb:     Private Property _New_ID_Gruppe As Integer
    ' set aside: the backing field of the public property in frmEditGruppenbeobachtung.Properties.vb:     Private Property _New_ID_SpezielleGruppe As Integer
    ' set aside: the backing field of the public property in frmEditGruppenbeobachtung.Properties.vb:     Private Property _New_ID_Kategorie As Integer
    ' set aside: the backing field of the public property in frmEditGruppenbeobachtung.Properties.vb:     Private Property _New_ID_Art As Integer

End Class
