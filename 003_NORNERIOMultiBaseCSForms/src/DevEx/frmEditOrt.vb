' Declares the fields and events of the ort editing form as a designer-generated partial class,
' with no procedures of its own. The FFH-monitoring editors, their layout items and group, and the
' embedded Gebiete user controls are all declared WithEvents, so handler methods can attach
' through Handles clauses. Beside the controls it holds the edited clsOrt and clsApplication, a
' before-and-after pair of geometry and Fundpunkt values, a ribbon helper, a cached Boolean flag,
' and four public events.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.DevEx
Imports DevExpress.XtraLayout
Imports NetTopologySuite.Geometries

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmEditOrt
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Private components As System.ComponentModel.IContainer

    'RibbonControl
    'FormFooter
    Friend WithEvents txtLandesmonitoring As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    ''' <summary>
    ''' Each editor from here to chkFFHZeitraum7 has a LayoutControlItem field with the same suffix
    ''' further down (txtErloschen and itemErloschen, for example), and renaming one side breaks
    ''' that pairing.
    ''' </summary>
    Friend WithEvents txtErloschen As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    ''' <summary>
    ''' The two date fields use DateEdit rather than a text box.
    ''' </summary>
    Friend WithEvents txtVerlustzeitpunkt As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtVerlustgruende As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtZusatzinfosVerlust As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtKennungUrsprungsflaeche As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtKennungErsatzflaeche As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtErsatzzeitpunkt As DevExpress.XtraEditors.DateEdit
    ''' <summary>
    ''' The five period check boxes are numbered 3 to 7 with no gaps, and itemFFHZeitraum3 to
    ''' itemFFHZeitraum7 match them one to one.
    ''' </summary>
    Friend WithEvents chkFFHZeitraum3 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkFFHZeitraum4 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkFFHZeitraum5 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkFFHZeitraum6 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkFFHZeitraum7 As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' Layout group for the FFH-monitoring items declared below it.
    ''' </summary>
    Friend WithEvents RootFFHMonitoring As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' The four ID items and the size, location and monitoring-project items have no editor field
    ''' with a matching suffix in this class.
    ''' </summary>
    Friend WithEvents itemIDArtFFHBFN As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemIDLRTFFHBFN As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemIDOrtFFHBFN As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemIDOrtFFHLand As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMonitoringProjekt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFlaechengroesse As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFlaechengroesseUF As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLagebeschreibungFFH As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLageFFHGebiet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBundesmonitoring As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLandesmonitoring As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemErloschen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerlustzeitpunkt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerlustgruende As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemZusatzinfosVerlust As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKennungUrsprungsflaeche As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKennungErsatzflaeche As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemErsatzzeitpunkt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFFHZeitraum3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFFHZeitraum4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFFHZeitraum5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFFHZeitraum6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFFHZeitraum7 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Layout filler that takes up space without holding a control.
    ''' </summary>
    Friend WithEvents spaceFFH As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' The six Gebiete user controls are declared WithEvents, so their events can be handled with
    ''' Handles clauses like the editors above.
    ''' </summary>
    Friend WithEvents Gebiete_Ortstypen As NORNERIO.MultiBaseCS.UserControls.DevEx.Gebiete_Ortstypen
    Friend WithEvents Gebiete_Regionen As NORNERIO.MultiBaseCS.UserControls.DevEx.Gebiete_Regionen
    Friend WithEvents Gebiete_ShapeData As NORNERIO.MultiBaseCS.UserControls.DevEx.Gebiete_ShapeData
    Friend WithEvents Gebiete_Journal As NORNERIO.MultiBaseCS.UserControls.DevEx.Gebiete_Journal
    Friend WithEvents Gebiete_TimeLine As NORNERIO.MultiBaseCS.UserControls.DevEx.Gebiete_TimeLine
    Friend WithEvents Gebiete_Details As NORNERIO.MultiBaseCS.UserControls.DevEx.Gebiete_Details

    ''' <summary>
    ''' Being Const, this name is fixed at compile time and is the same for every instance of the
    ''' form.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditOrt"

    ''' <summary>
    ''' The record being edited and the application object, both unset until assigned.
    ''' </summary>
    Private _Ort As clsOrt
    Private _App As clsApplication

    'Geometrie vor Änderung
    Private _OldGeometry As Geometry
    ''' <summary>
    ''' Together with _OldGeometry, this keeps the state before a change so it can be compared with
    ''' the _New pair.
    ''' </summary>
    Private _OldFundpunkt As clsFundpunkt
    ''' <summary>
    ''' The _New pair holds the state after a change and mirrors the _Old pair field for field.
    ''' </summary>
    Private _NewGeometry As Geometry
    Private _NewFundpunkt As clsFundpunkt

    ' Koordinaten nach Änderung

#Region "FFHMonitoring"

    ''' <summary>
    ''' A compile-time constant, so every use shares one identical string.
    ''' </summary>
    Private Const cKnopfFFHFehler As String = "FFHFehler"

    'Zur Speicherung, welche Control-Elemente als selbst gezeichnete Hüllen der 
    'Textboxen verwendet werden

    Private _KopfFFHMonitoring As LayoutControlGroup
#End Region

    ''' <summary>
    ''' Ribbon helper object for the edited ort.
    ''' </summary>
    Private _OrtRibbon As clsOrtRibbon

    ''' <summary>
    ''' A Boolean field starts as False until code assigns it.
    ''' </summary>
    Private _IsShowZusatzfelderCache As Boolean

    ''' <summary>
    ''' With no handler attached, RaiseEvent on any of these four events does nothing.
    ''' </summary>
    Public Event LockStatusChanged As LockStatusChangedEventHandler

    Public Event OffiziellStatusChanged As OffiziellStatusChangedEventHandler

    Public Event Ort_Edit As Ort_EditEventHandler

    Public Event Ort_AddNew As Ort_AddNewEventHandler

End Class
End Namespace
