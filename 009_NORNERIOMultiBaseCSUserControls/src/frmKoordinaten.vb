' Declares the designer-side half of a Krypton-styled form whose controls are built around a
' Syncfusion wizard with two pages. The page holds EPSG combo boxes, text and masked input fields,
' radio buttons and Krypton panels. The form's other partial class can reach every control
' declared here because each is a Friend WithEvents field. Dispose releases the designer's
' component container before handing off to the base form, and the class also keeps two private
' constants and a few private state fields.
Option Strict On
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Classes
Imports GeoAPI.Geometries
Imports Syncfusion.Windows.Forms.Tools
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports ComponentFactory.Krypton.Toolkit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmKoordinaten
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form's Dispose still runs even if disposing the
        ' component container throws, so the form's own resources are released either way.
        Try
            ' The container is only disposed when disposing is True, which is an explicit Dispose
            ' call rather than finalization; components stays Nothing if the designer never
            ' created a container, so the check avoids calling into a missing object.
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
            End If
        Finally
            ' The base KryptonForm disposal runs last and with the same flag, after the
            ' container's components are released.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents so that Handles clauses in the other partial class can
    ''' bind to its events; Friend scope also lets other code in the same assembly reach these
    ''' controls.
    ''' </summary>
    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents WizardControlPage1 As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents cboEPSG1 As NORNERIO.Standard.GIS.Combo_EPSG
    Friend WithEvents txtHochwert As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtRechtswert As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboEPSG2 As NORNERIO.Standard.GIS.Combo_EPSG
    Friend WithEvents txtTK25MTB As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtLAEAValue As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMTB As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtRaster As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Eingabe1 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Eingabe3 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Eingabe2 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents WizardControlPage2 As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents cboTK25MinutenrasterMTBQ As NORNERIO.Standard.Controls.Eingabe
    ''' <summary>
    ''' Four TK25 radio buttons sit together here, and a fifth, optTK25Mattfeld, is declared further
    ''' down, so code that checks which option is selected has to look at all five.
    ''' </summary>
    Friend WithEvents optTK25RasterMinutenraster As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optTK25RasterRaster As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optTK25RasterQuadrant As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optTK25RasterKein As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents cboTK25MinutenRaster As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtTK25Raster As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboTK25MTBQ As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboTK25MinutenRasterModus As NORNERIO.Standard.Controls.Eingabe
    ''' <summary>
    ''' The LAEA options mirror the TK25 set but have only three buttons, with no minute-grid or
    ''' Mattfeld choice.
    ''' </summary>
    Friend WithEvents optLAEARasterRaster As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optLAEARasterQuadrant As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optLAEARasterKein As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents txtLAEARaster As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboLAEAQuadrant As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdInsertCoordsFromClipboard As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents PanelLAEARaster As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelGeoKoordinaten As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelKoordinaten As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelTK25Raster As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents ButtonLeiste As NORNERIO.Standard.Controls.ButtonLeiste
    Friend WithEvents HeaderGroupFeinraster1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonHeaderGroup2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cboEingabeTyp As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBreite As ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox
    Friend WithEvents txtLaenge As ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox
    Friend WithEvents lblBreite As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtTK25Mattfeld As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents optTK25Mattfeld As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents cmdInsertCoordsFromLocation As ComponentFactory.Krypton.Toolkit.KryptonButton

    ''' <summary>
    ''' A Const without an access modifier inside a class is Private in Visual Basic, so these two
    ''' strings are visible only within frmKoordinaten and its partial parts.
    ''' </summary>
    Const cRegistryName As String = "UserControls.frmKoordinaten"
    Const cApplicationName As String = "MultiBaseCS"

#Region " Fenster- und Stringhandling "

#End Region

#Region " Declarations "

    ''' <summary>
    ''' Private field of type clsApplication; like any reference field it is Nothing until code in
    ''' the class assigns it.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' _MTB and _MTBQ are Integer fields, so they start at 0 until set.
    ''' </summary>
    Private _MTB As Integer
    Private _MTBQ As Integer

    ''' <summary>
    ''' Reference to a clsCoordinateSystem instance, Nothing until assigned, so any use must come
    ''' after it has been set.
    ''' </summary>
    Private _System As clsCoordinateSystem


    ' Koordinate in WGS84



#End Region

End Class
