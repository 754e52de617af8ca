Option Explicit On
Imports Syncfusion.Grid
Imports System.ComponentModel

Imports System.Runtime.InteropServices
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.Tables
Imports DotSpatial.Projections
Imports Syncfusion.Windows.Forms.Tools
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Functions

Imports Syncfusion.Drawing
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports DotSpatial.Controls
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports NORNERIO.Standard.Controls
Imports GMap.NET.WindowsForms
Imports NORNERIO.Standard.PropertyGrid
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports NORNERIO.Standard.BaseClasses
Imports Syncfusion.Windows.Forms.Grid.Grouping.Schema.Cells.Advanced
Imports NORNERIO.MultiBaseCS.PromptBuilder

Partial Public Class frmKoordinaten
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ' Speichert welchen Dialog es zurückgibt (Abbrechen, OK, ...)
    Public _Result As Result_frmAssiKoordinaten = Result_frmAssiKoordinaten.Cancel

    ' Verhindert Endlosschleifen bei der gegenseitigen, automatischen Aktualisierung der Koordinaten
    Private _IsLoading As Boolean = False

    ' Der Fundpunkt wird in Standardkoordinaten im "_Fundpunkt" gespeichert
    Private _Fundpunkt As New clsFundpunkt

#Region "Property Get / Let"
    ''' <summary>
    ''' Read-only, so no caller can replace the point object through this property. The field is
    ''' created with the form, so this returns Nothing only if the field itself is reassigned.
    ''' </summary>
    Private ReadOnly Property Fundpunkt As clsFundpunkt
        Get
            Return _Fundpunkt
        End Get
    End Property
#End Region

    ' Konstruktor, welcher das Koordinatensystem auf WGS-84 setzt
    Public Sub New()
        ' The base Krypton form is set up first. InitializeComponent then builds the controls, and
        ' the coordinate system is assigned after both. Any designer code that reads _System
        ' therefore runs before it holds EPSG 4326 (WGS-84).
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _System = New Standard.GIS.clsCoordinateSystem(4326)
    End Sub

#Region "Zuweisung der übergebenen Werte im Constructor"
    ' X-Koordinate im WGS-84-KOS
    Public xWGS84 As Double = 0
    ' Y-Koordinate im WGS-84-KOS
    Public yWGS84 As Double = 0

    ' TK25-Blatt
    Public Raster As String = ""

#End Region

End Class
