' Declares the controls, data fields and numeric IDs for a Krypton ribbon form, and disposes of
' its designer components. The controls form two matching sides, Zentrale and Beringer, and each
' side has a header group, a grid, a simple filter bar and its own Verloren, Ansicht and
' ClearFilter header buttons. The Beringer side also has a property grid. The data fields and
' integer IDs are only declared in this part of the class, so any code that uses them must assign
' or read them elsewhere in the class.
Imports NORNERIO.Standard.DbTools
Imports NORNERIO.Standard.Common

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.Standard.Tools
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils

Namespace BirdBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmRingausgabe
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Wird von Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter

    Friend WithEvents KryptonRibbon As ComponentFactory.Krypton.Ribbon.KryptonRibbon

    Friend WithEvents Tab_Ringausgabe As ComponentFactory.Krypton.Ribbon.KryptonRibbonTab

    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel

    ''' <summary>
    ''' These panels and the separator are only declared here, so the nesting between them is set
    ''' wherever the controls are created.
    ''' </summary>
    Friend WithEvents PanelCenter As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonSeparator As ComponentFactory.Krypton.Toolkit.KryptonSeparator
    Friend WithEvents PanelLeft As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroupZentrale As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdZentraleAnsicht As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents GridGroupingZentrale As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents KryptonPanelLeft As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtDatum As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtRingserie As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtBeringer As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents SimpleFilterBarZentrale As NORNERIO.Standard.Controls.SimpleFilterBar
    Friend WithEvents PanelRight As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroupBeringer As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdBeringerAnsicht As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents GridGroupingBeringer As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents PropertyGridBeringer As NORNERIO.Standard.PropertyGridEx.PropertyGridEx
    Friend WithEvents SimpleFilterBarBeringer As NORNERIO.Standard.Controls.SimpleFilterBar
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdZentraleVerloren As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdBeringerVerloren As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdZentraleClearFilter As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdBeringerClearFilter As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup

    Private Const cRegistryName As String = "Forms.BirdBase.frmRingausgabe"

    ''' <summary>
    ''' None of these fields is assigned in this part of the class, so each holds Nothing until
    ''' other code sets it.
    ''' </summary>
    Private _App As clsApplication
    Private _Ringverwendung As clsRingverwendung
    ''' <summary>
    ''' There are two separate clsRinge references, one for each side, matching the Zentrale and
    ''' Beringer grids and filter bars.
    ''' </summary>
    Private _RingeZentrale As clsRinge
    Private _RingeBeringer As clsRinge
    Private _Ringserie As clsRingserie

    ' 1.Sektion-Konstanten
    Private Const cRibbon_Group_Zentrale As Integer = 1000
    ''' <summary>
    ''' The ribbon group IDs run from 1000 to 1002, so any new group should take the next unused
    ''' number to keep each value unique.
    ''' </summary>
    Private Const cRibbon_Group_Beringer As Integer = 1001
    Private Const cRibbon_Group_Aktionen As Integer = 1002

    'Kontextmenu Rechts: Liste
    Private Const cCMenu_RingeAusgabe As Integer = 10001
    ''' <summary>
    ''' The context menu IDs run from 10001 to 10015 without gaps or duplicates, which keeps them
    ''' clear of the ribbon range. The two separators at 10010 and 10011 get their own IDs, so a
    ''' separator can be handled by its number like a normal entry.
    ''' </summary>
    Private Const cCMenu_RingeRueckgabe As Integer = 10002
    Private Const cCMenu_RingeVerloren_Beringer As Integer = 10003
    Private Const cCMenu_RingeGefunden_Beringer As Integer = 10004
    Private Const cCMenu_RingeWeitergabe As Integer = 10005
    Private Const cCMenu_RingeVerloren_Zentrale As Integer = 10006
    Private Const cCMenu_RingeGefunden_Zentrale As Integer = 10007
    Private Const cCMenu_CopyRingBereich_Zentrale As Integer = 10008
    Private Const cCMenu_CopyRingbereich_Beringer As Integer = 10009
    Private Const cCMenu_CopyRingBereich_Zentrale_Separator As Integer = 10010
    Private Const cCMenu_CopyRingbereich_Beringer_Separator As Integer = 10011
    Private Const cCMenu_Ringeliste_erstellen As Integer = 10012
    Private Const cCMenu_FilterEntfernen_Zentrale As Integer = 10013
    Private Const cCMenu_FilterEntfernen_Beringer As Integer = 10014
    Private Const cCMenu_Add_To_Ringeliste As Integer = 10015

    ''' <summary>
    ''' This attribute makes the debugger treat Dispose as non-user code and step over it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The components field is Nothing when the designer added no components, and the guard
            ' avoids that null call. When disposing is False, the call comes from finalization, so
            ' the managed components are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because this call sits in Finally, the base form is still disposed even if
            ' components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
