' Declares a filter user control: Krypton headers, panels, buttons, check boxes and a label, laid
' out alongside NORNERIO Eingabe and FilterTextBox inputs. Each control is held WithEvents so
' Handles clauses can bind to its events. The control also exposes a SetFilter event and an
' Application property. The constructor only calls InitializeComponent. Dispose releases the
' component container before handing disposal to the base UserControl.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Controls.Controls
Imports DevExpress.XtraBars

Namespace BirdBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctlBirdBaseFilter
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Dispose run even if disposing the component container
        ' throws, so the UserControl's own resources are still released.
        Try
            ' The container is disposed only on an explicit Dispose call, when disposing is True,
            ' because during finalization managed objects may already be gone. The IsNot Nothing
            ' check covers a container that was never assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Reassigning a WithEvents field moves its Handles-bound handlers from the old instance to the
    ''' new one, so swapping a control at run time keeps its wiring.
    ''' </summary>
    Friend WithEvents HeaderMain As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdSetFilter As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtAktenzeichen As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtRingnummer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtRingserie As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtZentrale As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents PanelDaten As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtSonderkennzeichen As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtSonderkennzeichenInhalt As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtSonderkennzeichenArt As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtBeringer As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtDatum As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtZentralenTyp As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtErrorCode As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtFundTypDetail As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtAdministrativeEinheit As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtReferenzort As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents panButton As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdSetFilter2 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtFundzustand As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtFundursache As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtOrtsbezeichnung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkExpandRingnummern As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cmdClearFilter As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents lblTreffer As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtFundtyp As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkSearchAliasRingnummern As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents panOptionen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderOptionen As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents panStammdaten As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderStammdaten As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents panSonderkennzeichen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderSonderkennzeichen As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents panNummern As ComponentFactory.Krypton.Toolkit.KryptonPanel

    Private Const cRegistryName As String = "Forms.BirdBase.ctlBirdBaseFilter"
    Private Const cID_Modul As Integer = 14

    Private Const cGUID_KA As String = "903F3F7B-AB07-426F-B102-3ABD8DC4EFF7"
    Private Const cGUID_RU As String = "DBB49996-EDA6-4C23-8571-23B5A268BB38"

    ''' <summary>
    ''' Starts as Nothing and stays so until assigned, so any code using it must check for Nothing
    ''' first.
    ''' </summary>
    Private _frmSearchOrte As frmSearchOrte = Nothing
    ''' <summary>
    ''' Subscribers must match the SetFilterEventHandler signature. RaiseEvent on this event does
    ''' nothing when no one has subscribed.
    ''' </summary>
    Public Event SetFilter As SetFilterEventHandler
    ''' <summary>
    ''' Auto-implemented and initialised to Nothing, so the host must set it before any code that
    ''' depends on it runs.
    ''' </summary>
    Public Property Application As clsApplication = Nothing

    ''' <summary>
    ''' Any setup added here must come after InitializeComponent so it works with the initialised
    ''' controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
End Namespace
