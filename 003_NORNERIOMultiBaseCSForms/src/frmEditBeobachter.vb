' Holds the designer part of an edit form based on the Krypton toolkit form. It declares the
' form's controls, a fixed name string, per-form state fields, four display-mode IDs and the
' Dispose override. The controls are declared WithEvents, so Handles clauses can attach event
' handlers to them. Dispose releases the designer's component container before the base form
' cleans up.
Option Strict On

Imports NORNERIO.Standard
Imports NORNERIO.Standard.Classes
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Interfaces.clsEnums
Imports NORNERIO.MultiBaseCS.Assistents
Imports ComponentFactory.Krypton.Toolkit
Imports Syncfusion.Grid.Windows

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditBeobachter
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers be bound declaratively; replacing one of these fields at run time
    ''' moves its Handles bindings to the new instance.
    ''' </summary>
    Friend WithEvents cmdEWFSetAB As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents chkeMailOnlineAuskunft As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOnlineAuskunft As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtAnrede As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtSynchronisation As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents cmdLockStatus As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdOffiziell As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtAdresseAlternativ As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdAddBeobachterPublicDirectory As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtAnsprechberinger As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents PanelDataBatBaseMitglieder As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lstBatBaseMitglieder As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents HeaderBatBaseMitglieder As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdBatBaseMitgliederAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdBatBaseMitgliederRemove As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdBatBaseMitgliederClear As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

    Private Const cRegistryName As String = "Forms.frmEditBeobachter"

    Private _App As BaseClasses.clsApplication
    Private _EditLizenz As frmEditLizenz
#Region " Membervariablen "
    Private _ID_Beobachter As Integer
    Private _Beobachter As BaseClasses.clsBeobachter
    Private _IsInit As Boolean
    Private _New_Personentyp As BaseClasses.clsEnums.ePersonentyp
#End Region

    ''' <summary>
    ''' Each display mode gets its own integer ID, and the four values must stay distinct so a
    ''' received ID selects exactly one mode.
    ''' </summary>
    Private Const cMenu_DisplayMode_Details As Integer = 100001
    Private Const cMenu_DisplayMode_Lizenzen As Integer = 100002
    Private Const cMenu_DisplayMode_Gruppenmitglieder As Integer = 100003
    Private Const cMenu_DisplayMode_Gruppenzuordnung As Integer = 100004

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base class still disposes even if releasing the component
        ' container throws.
        Try
            ' disposing is False on the finalizer path, where managed objects must not be touched,
            ' and components stays Nothing when no designer components were created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base KryptonForm releases its own resources, child controls and window handle
            ' here.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
