' Designer-generated half of a Krypton-styled wizard form for initialising databases. A Syncfusion
' WizardControl inside a WizardContainer hosts pages for choosing databases, setting options, and
' showing summaries and results. A gradient header panel carries title and description labels.
' Option checkboxes, a master-data file field, a progress bar with its label, and work and result
' list boxes are declared WithEvents so the other part of the class can handle their events.
' Dispose releases the designer's component container before the base form.
Imports ComponentFactory.Krypton.Toolkit
Imports Syncfusion.Windows.Forms.Tools
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmAssiInitDataBase
    Inherits KryptonForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in this partial class attach directly to the
    ''' wizard's events.
    ''' </summary>
    Friend WithEvents WizardControl As WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As WizardContainer

    Friend WithEvents Page_SummaryDB As WizardControlPage
    Friend WithEvents Page_Optionen As WizardControlPage
    Friend WithEvents Page_Result As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_SelectDataBase As WizardControlPage
    Friend WithEvents grpSelectDataBase As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents grpSummaryDB As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents GridGrouping As NORNERIO.Standard.Controls.GridGroupingEx

    Friend WithEvents grpOptionen As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents grpResult As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents lstResults As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents chkAktivateUserManagement As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkUseUserFromDataBase As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

    Friend WithEvents chkImportStammdatenFromFile As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkClearDokumentsDataBase As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtStammdatenFile As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Progress As System.Windows.Forms.ProgressBar

    Friend WithEvents lblProgress As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkUseUserSQLFromDataBase As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lstDataBases As ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
    Friend WithEvents txtDataBase As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_Summary As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents grpSummary As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdInitDataBase As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lstWorkItems As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents chkClearDokuments As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

    Private Const cRegistryName As String = "Assistents.frmAssiInitDataBase"

#Region "Member"
    Private _App As clsApplication
    Private _PicturePath As clsApplication_Parameter

#End Region

    ''' <summary>
    ''' Declared as Object, so every member access on it is late-bound and resolved only at run
    ''' time.
    ''' </summary>
    Private _Cnn As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws, so the
        ' form's own resources are still released.
        Try
            ' components stays Nothing when the designer created no container-owned components,
            ' and it is touched only on an explicit Dispose, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
