' Declares the fields of the frmEditBeobachter form, which derives from frmBase: editor controls,
' each hosted in a LayoutControlItem, references to clsApplication, frmEditLizenz and the
' clsBeobachter instance, three context menus, group-box buttons and integer event codes. No
' member here runs code. The event-code constants and the menu and button fields use matching
' names: display mode, Lizenz, and Gruppe or EWF.
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils.Serializing
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraLayout
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Finder
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.Standard.DevEx

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmEditBeobachter
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each editor control is declared next to the LayoutControlItem that places it in the layout.
    ''' WithEvents lets handler methods attach to the control's events through Handles clauses.
    ''' </summary>
    Friend WithEvents txtAnsprechberinger As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemAnsprechberinger As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The two _OLD editors are Eingabe controls, while the current txtAnsprechberinger is a
    ''' FilterTextBox, so the old and current fields are different control types.
    ''' </summary>
    Friend WithEvents txtBeringergemeinschaft_OLD As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemBeringergemeinschaftAlt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnsprechberinger_OLD As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnsprechberingerAlt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtGeburtsdatum As DevExpress.XtraEditors.DateEdit
    Friend WithEvents itemGeburtsdatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkIsVisible As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemIsVisible As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtOnlineAuskunft As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemOnlineAuskunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txteMailOnlineAuskunft As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemEMailOnlineAuskunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lstGruppe As Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents itemGruppen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lstBatBaseMitglieder As Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents itemBatBaseMitglieder As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GridGroupingControlLizenzen As Standard.Controls.DevEx.GridEx
    Friend WithEvents itemLizenzen As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' The key is a plain constant, so renaming the class does not change it.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditBeobachter"
    Private _App As clsApplication
    Private _EditLizenz As frmEditLizenz

    ''' <summary>
    ''' The clsBeobachter instance the form works on, kept in a field so every handler shares the
    ''' same object.
    ''' </summary>
    Private _Beobachter As clsBeobachter

    ''' <summary>
    ''' As an enum field this starts at the enum's zero value until code assigns it.
    ''' </summary>
    Private _New_Personentyp As clsEnums.ePersonentyp

    ''' <summary>
    ''' Menus come in pairs of a clsContextMenu and a DXPopupMenu: one pair for display mode, one
    ''' for Lizenzen and one for Gruppen, matching the three event-code blocks below.
    ''' </summary>
    Private _ContextMenu_DisplayMode As DXPopupMenu
    Private _Menue As clsContextMenu

    Private _MenueLizenzen As clsContextMenu
    Private _ContextMenuLizenzen As DXPopupMenu

    Private _MenueGruppen As clsContextMenu
    Private _ContextMenuGruppen As DXPopupMenu

    ''' <summary>
    ''' The left group is designed at 620 of the 1160 total width, which leaves 540 for the splitter
    ''' and the right group.
    ''' </summary>
    Private Const cEntwurfsbreiteLinks As Integer = 620
    ''' <summary>
    ''' With these values the left group takes 620 / 1160 of the design width, about 53 percent.
    ''' </summary>
    Private Const cEntwurfsbreite As Integer = 1160

    ''' <summary>
    ''' The first four buttons act on the whole record, and the rest come in sets that belong to the
    ''' Lizenzen grid, the EWF group list and the BatBase member list.
    ''' </summary>
    Private _cmdAddBeobachterPublicDirectory As GroupBoxButton
    Private _cmdLockStatus As GroupBoxButton
    Private _cmdOffiziell As GroupBoxButton
    Private _cmdDetailMode As GroupBoxButton
    ''' <summary>
    ''' These four buttons carry the same actions as the four cMenu_Lizenz codes: Add, Edit, Remove
    ''' and Clear.
    ''' </summary>
    Private _cmdLizenzAdd As GroupBoxButton
    Private _cmdLizenzEdit As GroupBoxButton
    Private _cmdLizenzRemove As GroupBoxButton
    Private _cmdLizenzClear As GroupBoxButton
    ''' <summary>
    ''' The EWF buttons match the four cMenu_Gruppe actions by name: Add, Remove, Clear and SetAB.
    ''' </summary>
    Private _cmdEWFAdd As GroupBoxButton
    Private _cmdEWFRemove As GroupBoxButton
    Private _cmdEWFClear As GroupBoxButton
    Private _cmdEWFSetAB As GroupBoxButton
    ''' <summary>
    ''' BatBase members get Add, Remove and Clear, but no SetAB and no menu-code block of their own.
    ''' </summary>
    Private _cmdBatBaseMitgliederAdd As GroupBoxButton
    Private _cmdBatBaseMitgliederRemove As GroupBoxButton
    Private _cmdBatBaseMitgliederClear As GroupBoxButton

    ''' <summary>
    ''' The three code blocks start at 100001, 100011 and 100021, so each menu has ten codes before
    ''' it runs into the next block. If codes from different menus are ever handled in one place, a
    ''' repeated value could no longer be told apart.
    ''' </summary>
    Private Const cMenu_DisplayMode_Details As Integer = 100001         ' Ereigniscodes
    Private Const cMenu_DisplayMode_Lizenzen As Integer = 100002
    Private Const cMenu_DisplayMode_Gruppenmitglieder As Integer = 100003
    Private Const cMenu_DisplayMode_Gruppenzuordnung As Integer = 100004

    ''' <summary>
    ''' Only 100011 to 100014 are used, which leaves six free codes before the Gruppe block at
    ''' 100021.
    ''' </summary>
    Private Const cMenu_Lizenz_Add As Integer = 100011         ' Ereigniscodes
    Private Const cMenu_Lizenz_Edit As Integer = 100012
    Private Const cMenu_Lizenz_Remove As Integer = 100013
    Private Const cMenu_Lizenz_Clear As Integer = 100014

    ''' <summary>
    ''' The Gruppe block uses 100021 to 100024, and the code stops at 100024.
    ''' </summary>
    Private Const cMenu_Gruppe_Add As Integer = 100021         ' Ereigniscodes
    Private Const cMenu_Gruppe_Remove As Integer = 100022
    Private Const cMenu_Gruppe_Clear As Integer = 100023
    Private Const cMenu_Gruppe_SetAB As Integer = 100024

End Class
End Namespace
