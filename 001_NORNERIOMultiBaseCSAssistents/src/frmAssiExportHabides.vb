' Declares part of a Krypton form class for a wizard built on AeroWizard pages, holding its input
' controls, button specs, a licenses page, references to application and Habides data objects,
' five list-search dialog fields and menu identifier constants. The fields carry no logic of their
' own. Code that works with them lives in other parts of the same partial class.
Imports System.Drawing.Imaging

Imports DotSpatial.Data
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAssiExportHabides
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets methods elsewhere in the class handle this control's events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents txtCountPopulationIndividuals As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdDummyCountPopulation As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdDummyFileName As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdDummyRemark As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtUserName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtReferenz As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtTitle As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents ButtonSpecAny1 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtAlternatives As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents ButtonSpecAny2 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    ''' <summary>
    ''' A page of an AeroWizard wizard; txtNumberOfLicenses and txtLicensingAuthority are declared
    ''' right after it.
    ''' </summary>
    Friend WithEvents PageLicenses As AeroWizard.WizardPage
    Friend WithEvents txtNumberOfLicenses As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtLicensingAuthority As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents ButtonSpecAny3 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

    Private Const cRegistryName As String = "Assistents.frmAssiHabidesExport"
    Private _IsInit As Boolean
    Private _App As clsApplication
    Private _HabidesData As clsHabidesData

    ''' <summary>
    ''' Five separate frmListSearch fields are kept, one per lookup list, so each search dialog can
    ''' be held independently of the others.
    ''' </summary>
    Private _frmSearchBioReg As frmListSearch
    Private _frmSearchRegion As frmListSearch
    Private _frmSearchMethod As frmListSearch
    Private _frmSearchActivity As frmListSearch
    Private _frmSearchReason As frmListSearch

    ''' <summary>
    ''' Seven consecutive values from 400002 to 400008, so a menu item can be told apart by its
    ''' identifier.
    ''' </summary>
    Private Const cMenu_AddNew_Amphibien As Integer = 400002
    Private Const cMenu_AddNew_Fische As Integer = 400003
    Private Const cMenu_AddNew_Saeugetiere As Integer = 400004
    Private Const cMenu_AddNew_Voegel As Integer = 400005
    Private Const cMenu_AddNew_Wirbellose As Integer = 400006
    Private Const cMenu_AddNew_Pflanzen As Integer = 400007
    Private Const cMenu_AddNew_Pilze As Integer = 400008

End Class
