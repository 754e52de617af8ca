' Declares the private state, constructor, disposal and designer-declared controls of the Windows
' Form frmAssiHabidesExport, built from Krypton headers and panels, EingabeStyle input fields and
' an AeroWizard page. The constructor runs InitializeComponent. Dispose releases the components
' container and then always passes on to the base Form. The remaining fields hold an application
' object, a clsHabidesDerogation instance, a clsHabidesData reference and six frmListSearchStyle
' search forms.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports ComponentFactory.Krypton.Toolkit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAssiHabidesExport
    Inherits System.Windows.Forms.Form

#Region "Private Member"
    Private _IsInit As Boolean = False
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' This is the only field created with New, and VB runs field initializers before the
    ''' constructor body, so it already exists when InitializeComponent runs. _App, _HabidesData and
    ''' the search forms start as Nothing and need a check or an assignment before use.
    ''' </summary>
    Private _HabidesDerogation As New clsHabidesDerogation
    Private _HabidesData As clsHabidesData = Nothing

    ''' <summary>
    ''' All six search forms start as Nothing, one field per lookup, so each must be created before
    ''' it is shown.
    ''' </summary>
    Private _frmSearchArt As frmListSearchStyle = Nothing
    Private _frmSearchBioReg As frmListSearchStyle = Nothing
    Private _frmSearchRegion As frmListSearchStyle = Nothing
    Private _frmSearchMethod As frmListSearchStyle = Nothing
    Private _frmSearchActivity As frmListSearchStyle = Nothing
    Private _frmSearchReason As frmListSearchStyle = Nothing
#End Region

    ''' <summary>
    ''' The Public Sub New does nothing beyond InitializeComponent, so any further setup has to
    ''' happen after construction.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes MyBase.Dispose run even if disposing the components container throws,
        ' so the base Form is still released.
        Try
            ' components is disposed only on an explicit Dispose call, where disposing is True,
            ' and only when it is not Nothing, which covers a form that never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Vom Windows Form-Designer benötigt."

    ''' <summary>
    ''' These WithEvents fields have no initializers, so each control is Nothing until it is
    ''' assigned, and WithEvents lets Handles clauses attach to its events.
    ''' </summary>
    Friend WithEvents txtCountTakenIndividuals As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents HeaderCountTaken As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdDummyCountTaken As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents PanelCountPopulation As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtCountPopulationOtherNumber As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtCountPopulationOtherType As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtCountPopulationBreedingPairs As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtCountPopulationIndividuals As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents HeaderCountPopulation As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdDummyCountPopulation As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderFileName As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdDummyFileName As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents PanelRemark As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtComment As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents HeaderRemark As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdDummyRemark As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtUserName As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtReferenz As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtTitle As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents KryptonHeader1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ButtonSpecAny1 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtAlternatives As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents KryptonHeader2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ButtonSpecAny2 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents PageLicenses As AeroWizard.WizardPage
    Friend WithEvents KryptonPanel4 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtNumberOfLicenses As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtLicensingAuthority As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents KryptonHeader3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ButtonSpecAny3 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
#End Region

End Class
