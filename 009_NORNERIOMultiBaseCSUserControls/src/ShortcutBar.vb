' Sets up the designer side of a user control whose only child is an OutlookBar navigator docked
' to fill it. InitializeComponent builds that navigator with layout suspended until all its
' properties are set. The control exposes public URL constants and public events, including a
' group of layer events, that hosting code can subscribe to. It keeps private fields for
' clsApplication, clsArtengruppe and clsSpezielleArtengruppe instances and a KryptonHeader.
Option Explicit On
Option Infer Off
Imports NORNERIO.Standard.Converter
Imports NORNERIO.Standard.API.Dialoge
Imports NORNERIO.Standard.Logging
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication.eModuleFeature
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ShortcutBar
    Inherits System.Windows.Forms.UserControl

#Region "Constanten"
    ''' <summary>
    ''' Holds the same value as cBrowserLink_HerzlichWillkommen, so either constant opens the same
    ''' page.
    ''' </summary>
    Public Const cDefaultURL = "https://blog.software.example/"
    Public Const cBrowserLink_HerzlichWillkommen = "https://blog.software.example/"
    Public Const cBrowserLink_MultiBaseCS = "https://www.software.example"
    Public Const cBrowserLink_Cloud = "https://cloud.software.example"
    Public Const cBrowserLink_OnlineHilfeServer = "https://hilfe.software.example/server/"
    Public Const cBrowserLink_OnlineHilfeProfessional = "https://hilfe.software.example/professional/"
    Public Const cBrowserLink_OnlineHilfeHome = "https://hilfe.software.example/home/"
    ''' <summary>
    ''' Holds the same value as cBrowserLink_OnlineHilfeServer, so help chosen through either
    ''' constant resolves to one page.
    ''' </summary>
    Public Const cBrowserLink_OnlineHilfeBatBase = "https://hilfe.software.example/server/"
    Public Const cBrowserLink_OnlineHilfeBirdBase = "https://hilfe.software.example/birdbase/"
    Public Const cBrowserLink_HilfeAnfordernWeb = "https://support.software.example/"
#End Region

#Region "Events"
    Private Const cErrorSource = "MultiBaseCS.UserControls"
    Private Const cErrorModul = "ShortcutBar"
    ''' <summary>
    ''' Each event is typed by a named delegate, so subscribers must supply handlers matching that
    ''' delegate's signature.
    ''' </summary>
    Public Event MenuClickedEx As MenuClickedExEventHandler
    Public Event RefreshStatusBar As RefreshStatusBarEventHandler
    Public Event NavigateURL As NavigateURLEventHandler
    Public Event SelectedChanged As SelectedChangedEventHandler
    Public Event SelectedChanging As SelectedChangingEventHandler
    Public Event EingabeAddNew As EingabeAddNewEventHandler
    Public Event GruppeAddNew As GruppeAddNewEventHandler
    Public Event ShowContextMenu As ShowContextMenuEventHandler
#End Region

    Private _App As BaseClasses.clsApplication
    Private _Artengruppe As BaseClasses.clsArtengruppe
    Private _SpezielleArtengruppe As BaseClasses.clsSpezielleArtengruppe

    Private _Header As ComponentFactory.Krypton.Toolkit.KryptonHeader


    Public Event Layer_OpenProperties As Layer_OpenPropertiesEventHandler
    Public Event Layer_Remove As Layer_RemoveEventHandler
    Public Event Layer_SetVisible As Layer_SetVisibleEventHandler
    Public Event Layer_ChangePosition As Layer_ChangePositionEventHandler
    Public Event Layer_SelectedLayerChanged As Layer_SelectedLayerChangedEventHandler
    Public Event Layer_Zoom As Layer_ZoomEventHandler

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the component container
        ' throws, so the control and its child controls are still released.
        Try
            ' When disposing is False, as on a finalizer call, managed components are left
            ' untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Diese Methode ist für den Designer erforderlich.
    'Der Code kann mit dem Code-Editor geändert werden.
    Friend WithEvents Navigator As NORNERIO.Standard.Controls.OutlookBar
    ''' <summary>
    ''' Container for designer-created components; the Nothing check in Dispose allows it to stay
    ''' unassigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShortcutBar))
        Me.Navigator = New NORNERIO.Standard.Controls.OutlookBar()
        Me.SuspendLayout()
        '
        'Navigator
        '
        Me.Navigator.BackColor = System.Drawing.SystemColors.Window
        Me.Navigator.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Navigator.HeaderDescription = "Beschreibung"
        Me.Navigator.HeaderImage = CType(resources.GetObject("Navigator.HeaderImage"), System.Drawing.Image)
        Me.Navigator.HeaderText = "Modulauswahl"
        Me.Navigator.ItemHeight = 25
        Me.Navigator.Location = New System.Drawing.Point(0, 0)
        Me.Navigator.MinVisibleButtons = 2
        Me.Navigator.Name = "Navigator"
        Me.Navigator.SelectedItemKey = ""
        Me.Navigator.Size = New System.Drawing.Size(250, 514)
        Me.Navigator.TabIndex = 0
        '
        'ShortcutBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Navigator)
        Me.Name = "ShortcutBar"
        Me.Size = New System.Drawing.Size(250, 514)
        Me.ResumeLayout(False)

    End Sub

End Class
