' Declares the controls and form-level state of a Krypton-styled Windows Forms window. The
' controls cover loading, exporting and importing data, each with a rectangle given by x and y
' bounds, a layer and zoom steps, alongside a property grid and a status strip with a progress bar
' and a cancel split button. The form also holds an application object, an OLE DB connection, an
' SQLite connection and a collection as shared fields. The Dispose override releases the component
' container before the base form disposes itself.
Imports NORNERIO.Standard
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Data.SQLite
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports System.Data.OleDb
Imports DotSpatial.Projections

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmGMapEditor
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Container for non-control designer components. It is never assigned here, so Dispose must
    ''' guard against it being Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets handlers attach through Handles clauses. Assigning a new control to
    ''' one of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents PropertyGrid As System.Windows.Forms.PropertyGrid
    Friend WithEvents cmdLoadData As ComponentFactory.Krypton.Toolkit.KryptonButton
    ''' <summary>
    ''' The load inputs pair one zoom step and one layer with a rectangle bounded by xMin, xMax,
    ''' yMin and yMax.
    ''' </summary>
    Friend WithEvents cboLoadData_ZoomStep As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents cboLoadData_Layer As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtLoadData_yMax As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtLoadData_xMax As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtLoadData_yMin As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtLoadData_xMin As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents cmdExportData As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtExportFile As NORNERIO.Standard.Controls.EingabeStyle
    ''' <summary>
    ''' Export takes a zoom range through separate min and max fields rather than the single zoom
    ''' step used for loading.
    ''' </summary>
    Friend WithEvents cboExportData_ZoomStep_Max As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents cboExportData_ZoomStep_Min As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents cboExportData_Layer As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtExportData_yMax As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtExportData_xMax As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtExportData_yMin As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtExportData_xMin As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents cmdImportData As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtImportFile As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents pgrStatus As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Load, export and import each have their own cancel button. cmdCancel in the status strip is
    ''' a further, separate cancel control.
    ''' </summary>
    Friend WithEvents cmdLoadData_Cancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdExportData_Cancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdImportData_Cancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents Label1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtMaxAlterKachel As NORNERIO.Standard.Controls.EingabeStyle
    ''' <summary>
    ''' Three radio options select which tiles to load. txtMaxAlterKachel sits beside them.
    ''' </summary>
    Friend WithEvents optLoadTiles_New As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optLoadTiles_Age As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optLoadTiles_All As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdCancel As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents KryptonHeader2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents KryptonHeader1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader3 As ComponentFactory.Krypton.Toolkit.KryptonHeader

    ''' <summary>
    ''' Name des Subkeys, welches alle Einstellungen des Objektes enthält
    ''' </summary>
    Private Const cRegistryName As String = "MapControl.frmGMapEditor"

    ''' <summary>
    ''' Application object kept for the form's lifetime.
    ''' </summary>
    Private _App As BaseClasses.clsApplication
    ''' <summary>
    ''' Held at form level so the connection can outlive any single method. The Dispose override
    ''' shown does not touch it.
    ''' </summary>
    Private _OLEDBConnectionGMAP As OleDbConnection

    ''' <summary>
    ''' Microsoft.VisualBasic.Collection indexes from 1, not 0, so any loop over it must start at 1.
    ''' </summary>
    Private _ValidMaps As Collection
    Private _SQLiteConnection As SQLiteConnection

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if releasing the components throws.
        Try
            ' When disposing is False the call comes from the finalizer, so managed objects like
            ' the container must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base KryptonForm disposal releases the window handle and child controls. It must
            ' run last, after the components are released.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
