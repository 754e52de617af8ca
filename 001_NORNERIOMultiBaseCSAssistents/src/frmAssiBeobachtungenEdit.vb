' Declares the designer half of a Krypton form that hosts a Syncfusion wizard with three pages,
' for data source, new data and result, each holding a Krypton header group and panel. The input,
' filter, progress, result list and button controls are declared here, along with the designer's
' disposal routine, the form's identifying constants, an edit event and public properties that
' callers set before showing the form. Option Strict Off allows late binding and implicit
' narrowing conversions everywhere in the file.
Option Explicit On
Option Strict Off

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Controls.RasterAssistant
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAssiBeobachtungenEdit
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Form überschreibt Dispose, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Putting the base call in Finally means the form's own handles are still released even if
        ' disposing the component container throws.
        Try
            ' The container is only disposed on an explicit Dispose and not from finalization, and
            ' the Nothing check covers forms whose designer created no container.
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
    ''' WithEvents lets any method with a Handles clause on these controls bind automatically when
    ''' the field is assigned.
    ''' </summary>
    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_Result As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents grp_Result As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents Panel_Result As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Page_NewData As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Panel_NewData As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grp_NewData As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents Page_Datenquelle As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Panel_Datenquelle As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grp_Datenquelle As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    ''' <summary>
    ''' Exactly one of these three radio buttons can be checked at a time when they share the same
    ''' parent container.
    ''' </summary>
    Friend WithEvents optSelected As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optDataBase As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optFilter As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents txtEingabe_Wert As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboField As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGeprueft_GeprueftAm As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtFilterTextBox_Wert As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents Progress As System.Windows.Forms.ProgressBar
    Friend WithEvents lstResults As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents cmdStart As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents panEingabe As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdEingabe_SpecialFunction As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents panFilterTextBox As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdFilterTextBox_SpecialFunction As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents panFeld As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents panGeprueft As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtGeprueft_GeprueftDurch As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents panEingabeBemerkung As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtEingabeBemerkung_Wert As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents panFundpunkt As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdEingabeFundpunkt_Rasterassistent As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdEingabeFundpunkt_Fundpunktverortung As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtEingabe_Fundpunkt As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents panStatusError As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtStatusError_Text As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtGeprueft_GeprueftInfo As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdEingabeFundpunkt_Code As ComponentFactory.Krypton.Toolkit.KryptonButton

    ''' <summary>
    ''' A Const with no modifier in a class is Private, and this concatenation of two literals is
    ''' folded at compile time.
    ''' </summary>
    Const cRegistryName As String = "Assistents." & "frmAssiBeobachtungenEdit"
    Private Const cErrorSource As String = "MultiBaseCS.Assistents"
    Private Const cErrorModul As String = "frmAssiBeobachtungenEdit"

    Private _frmSearchOrte As frmSearchOrte

    ''' <summary>
    ''' The handler signature comes from the BeobachtungenEditedEventHandler delegate, and
    ''' subscribers attach with AddHandler or Handles.
    ''' </summary>
    Public Event BeobachtungenEdited As BeobachtungenEditedEventHandler

    ''' <summary>
    ''' Unset Integer auto-properties read as 0.
    ''' </summary>
    Public Property ID_Kategorie As Integer
    Public Property ID_AddIn As Integer

    ''' <summary>
    ''' Stays Nothing until a caller assigns it, so readers must check before dereferencing.
    ''' </summary>
    Public Property New_Fundpunkt As clsFundpunkt
    Public Property New_Raster As String
    ''' <summary>
    ''' Inside this class an unqualified Application resolves to this property, not to the Windows
    ''' Forms Application class.
    ''' </summary>
    Public Property Application As clsApplication
    Public Property IsGroupModus As Boolean
    ''' <summary>
    ''' Holds one value of the eEditDataField enum, and reads as that enum's zero value until
    ''' assigned.
    ''' </summary>
    Public Property EditDataField_Init As eEditDataField

    ''' <summary>
    ''' These lists start as Nothing, not as empty lists, so each must be assigned before use.
    ''' </summary>
    Public Property GUID_Daten_SelectedEntrys As List(Of String)
    Public Property GUID_Daten_DataBase As List(Of String)
    Public Property GUID_Daten_Filter As List(Of String)

End Class
