' Declares the designer-generated half of a Krypton-styled wizard form built on a Syncfusion
' WizardContainer and WizardControl. Its pages include Page_Modus, Page_Shape_Datei, Page_MTB,
' Page_Puffer, Page_Artenauswahl, Page_Zusammenfassung and Page_Ausgabepfad, plus two monitoring
' pages. It also declares the input controls on those pages and the form's private working state.
' That state includes cached list-search dialogs, the application object, two export flags and a
' list of integer IDs. The NetTopologySuite import brings geometry types into scope, and the EPSG
' combo ties the shape input to a coordinate reference system.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Components.Forms.DevEx

Imports NORNERIO.MultiBaseCS.BaseClasses

Imports NetTopologySuite.Geometries


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAssiHerausgabe
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control is declared WithEvents, so event handlers can attach to it through a Handles
    ''' clause. The Friend access makes each control reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    ''' <summary>
    ''' Each WizardControlPage is one step of the wizard, and it is hosted inside the
    ''' WizardContainer above.
    ''' </summary>
    Friend WithEvents Page_Modus As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Shape_Datei As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_MTB As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Shape_Feld_Wert As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Puffer As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Eigenschaften As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Artenauswahl As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Zusammenfassung As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Ausgabepfad As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents cboModus As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents Wizzard As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents cmdMTBDelete As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdMTBClear As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtShapeFile As NORNERIO.Standard.Controls.Eingabe
    ''' <summary>
    ''' These two radio buttons exclude each other only while they sit in the same parent container,
    ''' which is standard WinForms grouping.
    ''' </summary>
    Friend WithEvents optSingleShapes As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optAllShapes As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents cboShapeValue As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboShapeField As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboBuffer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkAddBuffer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cmdArtenClear As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lstArten As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents cmdArtenAddSchutzstatus As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdArtenAddArtengruppe As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdArtenAddArt As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cboArtenModus As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdArtenDelete As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cboMinTolerance As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkVerwendung_KeineHerausgabe As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtEndJahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtStartJahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboMTBQ As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMTB As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkHerausgabe As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lstMTB As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents cmdMTBAdd As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' EPSG codes are the standard identifiers for coordinate reference systems, so this combo
    ''' fixes which one the shape geometries are read in.
    ''' </summary>
    Friend WithEvents cboEPSGFilterShape As NORNERIO.Standard.GIS.Combo_EPSG
    Friend WithEvents cmdArtenAddStoerungsempfindliche As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtAusgabePath As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkVerwendung_Reduziert As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Page_MonitoringArten As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_MonitoringUGs As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents cmdFFHUGsAdd As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lstFFHUGs As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents cmdFFHUGsDelete As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdFFHUGsClear As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdFFHArtenAdd As ComponentFactory.Krypton.Toolkit.KryptonButton


	''' <summary>
	''' Being constants, these strings are fixed at compile time and are identical for every
	''' instance of the form.
	''' </summary>
	Private Const cRegistryName As String = "Assistents.frmAssiHerausgabe"
	Private Const cApplicationName As String = "MultiBaseCS"

	''' <summary>
	''' Each search dialog is held in its own field rather than a local variable. This lets an
	''' instance outlive the call that opens it. Each field is Nothing until it is assigned.
	''' </summary>
	Private _frmSearchFFHArt As frmListSearch
	Private _frmSearchFFHUG As frmListSearch
	Private _frmSearchArt As frmListSearch
	Private _frmSearchGruppe As frmListSearch
	Private _frmSearchSpezGruppe As frmListSearch
	Private _frmSearchSchutzstatus As frmListSearch

	Private _App As clsApplication

	''' <summary>
	''' These flags are declared As Object instead of Boolean, so they start as Nothing rather than
	''' False. An unset state can therefore be told apart from an explicit False. Reading either
	''' flag as a Boolean requires a conversion.
	''' </summary>
	Private _AllowExportMBCX As Object
	Private _AllowExportShape As Object

	''' <summary>
	''' The list starts as Nothing. It must be created before any ID is added, or the first Add
	''' throws a NullReferenceException.
	''' </summary>
	Private _Export_IDDaten As List(Of Integer)
End Class
