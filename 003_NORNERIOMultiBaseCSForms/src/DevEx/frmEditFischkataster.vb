' Partial designer-side declarations for a DevExpress-based edit form derived from frmBase:
' numbered Eingabe input fields, each with its own layout item, plus a chart and an empty layout
' slot. It also holds two button fields, a fixed name constant, and object references of types
' clsApplication, clsBeobachtung and clsAufnahme. WithEvents on the controls lets the other part
' of this partial class handle their events through Handles clauses.
Imports DevExpress.XtraEditors

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditFischkataster
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each Eingabe field is paired with a LayoutControlItem of the same suffix that places it in
    ''' the layout, so adding, renaming or removing a field means changing both members of the pair.
    ''' </summary>
    Friend WithEvents txtAnzahl_37 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_37 As DevExpress.XtraLayout.LayoutControlItem

    Friend WithEvents txtAnzahl_38 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_38 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_39 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_39 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_40 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_40 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' These suffixes name two bounds, for example 40_45 and 45_50, so neighbouring fields share an
    ''' end value, while 37 to 40 and 100 carry one number each.
    ''' </summary>
    Friend WithEvents txtAnzahl_40_45 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_40_45 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_45_50 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_45_50 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_50_55 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_50_55 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_55_60 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_55_60 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_60_70 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_60_70 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_70_80 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_70_80 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_80_90 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_80_90 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_90_100 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_90_100 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahl_100 As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahl_100 As DevExpress.XtraLayout.LayoutControlItem

    Friend WithEvents ChartControl As NORNERIO.Standard.Controls.DevEx.ChartEx
    Friend WithEvents itemChart As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' An EmptySpaceItem takes up layout space without holding any control.
    ''' </summary>
    Friend WithEvents spaceBeobachtung As DevExpress.XtraLayout.EmptySpaceItem

    ''' <summary>
    ''' Declared without WithEvents, so Handles clauses cannot bind to these buttons, and any
    ''' handler must be attached with AddHandler.
    ''' </summary>
    Private _cmdLock As ButtonsPanelControl.GroupBoxButton
    Private _cmdFanglisteClear As ButtonsPanelControl.GroupBoxButton

    Private Const cRegistryName As String = "Forms.frmEditFischkataster"

    ''' <summary>
    ''' Each reference starts as Nothing until assigned; two distinct fields share the type
    ''' clsBeobachtung, so callers must pick the right one by name.
    ''' </summary>
    Private _App As clsApplication
    Private _Beobachtung As clsBeobachtung
    Private _Beobachtung_Juvenil As clsBeobachtung
    Private _Aufnahme As clsAufnahme

End Class
End Namespace
