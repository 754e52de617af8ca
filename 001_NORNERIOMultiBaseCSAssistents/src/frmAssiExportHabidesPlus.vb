' Declares the controls of a Krypton-styled form, together with a registry key, an application
' reference and a block of context-menu command numbers. The controls fall into three sections.
' Each section has a panel, a table layout and one or more header groups that hold the inputs.
' Because the class is Partial, these declarations join the other parts of
' frmAssiExportHabidesPlus into one type at compile time, so every field here is shared by code in
' all of those parts.
Imports System.Windows.Forms
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Base
Imports NORNERIO.Standard.Base.Assistent
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components.Dialog
Imports NORNERIO.Standard.Components.Dialog.DownloadDialog
Imports NORNERIO.Standard.Components.Dialog.EinfuegenDialog
Imports NORNERIO.MultiBaseCS.Assistents.Base
Imports Microsoft.SqlServer.Management.Smo
Imports NORNERIO.Standard.Components

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmAssiExportHabidesPlus
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' This field is Nothing until a container is assigned to it, so any code that disposes it has
    ''' to check for Nothing first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls with Handles clauses, and assigning a new
    ''' control to one of these fields moves those handlers to the new control. The six max inputs
    ''' here match, in order, the six real inputs declared below.
    ''' </summary>
    Friend WithEvents txtAnzahlMaxAndere As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlMaxRastplaetze As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlMaxBrutstaetten As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlMaxNester As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlMaxEier As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlMaxIndividuen As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents pan_Anzahl_Real As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents tlp_Anzahl_Real As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grp_Anzahl_Real_Begruendung As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    ''' <summary>
    ''' The justification text and the two remark fields further down are KryptonTextBox controls
    ''' rather than Eingabe, so their values are read and set through the Krypton text box members.
    ''' </summary>
    Friend WithEvents txtAnzahlRealBegruendung As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents grp_Anzahl_Real As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents chkAnzahlRealNoValues As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    ''' <summary>
    ''' These cover the same six categories as the max inputs above, in the same order. Adding a
    ''' category to one list without the other breaks that one-to-one pairing.
    ''' </summary>
    Friend WithEvents txtAnzahlRealAndere As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlRealRastplaetze As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlRealBrutstaetten As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlRealNester As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlRealEier As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlRealIndividuen As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents pan_Checks As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grp_Checks As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents tlp_Checks As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' The checks section mixes five labels, three checkboxes and two Eingabe inputs. Like every
    ''' control here they are Friend, so code anywhere in the same assembly can reach them, not only
    ''' this form.
    ''' </summary>
    Friend WithEvents lblAlternativen As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblAlternative As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkKeineAlternative As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkVSRL As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtAlternativen As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblBernerAbkommen As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblVSRL As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtNichtSchaedlich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblNichtSchaedlich As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkBernerAbkommen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents pan_Bemerkungen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents tlp_Bemerkungen As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grp_Bemerkungen As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtBemerkungen As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents grp_Bemerkungen_Kontrollen As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtKontrollen As ComponentFactory.Krypton.Toolkit.KryptonTextBox

#Region "Variablen"

#Region "Konstanten"

    ''' <summary>
    ''' As a constant, this string does not follow a rename of the class or namespace, so it must be
    ''' edited here by hand if it should match a new name.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiExportHabidesPlus"

#End Region 'Konstanten

#Region "Member"

    ''' <summary>
    ''' This stays Nothing until assigned, and anything reached through it before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private _App As clsApplication

#End Region 'Member

#Region "Kontextmenü"

    ''' <summary>
    ''' The eight values run from 400001 to 400008, and no two are equal. A new entry must take a
    ''' value not used here, or any comparison against that value cannot tell the two entries apart.
    ''' </summary>
    Private Const cMenu_AddNew As Integer = 400001
    ''' <summary>
    ''' Each ID below is cMenu_AddNew plus its position, from 1 for Amphibien up to 7 for Pilze. For
    ''' example, cMenu_AddNew_Voegel minus cMenu_AddNew is 400005 minus 400001, which is 4. Since
    ''' they are Const Integer values, they can serve as Case labels in a Select Case over a chosen
    ''' menu ID.
    ''' </summary>
    Private Const cMenu_AddNew_Amphibien As Integer = 400002
    Private Const cMenu_AddNew_Fische As Integer = 400003
    Private Const cMenu_AddNew_Saeugetiere As Integer = 400004
    Private Const cMenu_AddNew_Voegel As Integer = 400005
    Private Const cMenu_AddNew_Wirbellose As Integer = 400006
    Private Const cMenu_AddNew_Pflanzen As Integer = 400007
    Private Const cMenu_AddNew_Pilze As Integer = 400008

#End Region 'Kontextmenü

#End Region 'Variablen

End Class
