Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.Querying.Enums
Imports NORNERIO.MultiBaseCS.Tables.Functions
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.Messages
Imports DevExpress.XtraRichEdit.Commands
Imports TaskDialogInterop
Imports DevExpress.Utils.Menu
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.Drawing

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAssiExportHabidesPlus
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Wird vom Windows Form-Designer benötigt.

    ''' <summary>
    ''' Being a Const, this string is fixed at compile time. If anything is stored under this key,
    ''' changing the text means the old entries are no longer found under it.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiExportHabidesPlus"
    Private _App As clsApplication

    'Die Liste sind gesetzt, wenn weitergeblättert wird. Diese IDs sind aber zunächst nur "Zwischenergebnis", d.h. am Anfang weiß man noch nicht, ob der User ggf. wieder zurückblättern will

    ''' <summary>
    ''' Neither menu object is created in its declaration, so both stay Nothing until they are
    ''' assigned.
    ''' </summary>
    Private _ContextMenu As DXPopupMenu
    Private _Menue As clsContextMenu

    ''' <summary>
    ''' These IDs run consecutively: 400001 here, then the seven species groups from 400002 to
    ''' 400008. Each value must differ from the others, or two menu entries would share one ID and
    ''' could not be told apart by it.
    ''' </summary>
    Private Const cMenu_AddNew As Integer = 400001

    ''' <summary>
    ''' Seven groups take 400002 to 400008, one each. A new group needs an ID that none of these
    ''' constants already uses, for example 400009.
    ''' </summary>
    Private Const cMenu_AddNew_Amphibien As Integer = 400002
    Private Const cMenu_AddNew_Fische As Integer = 400003
    Private Const cMenu_AddNew_Saeugetiere As Integer = 400004
    Private Const cMenu_AddNew_Voegel As Integer = 400005
    Private Const cMenu_AddNew_Wirbellose As Integer = 400006
    Private Const cMenu_AddNew_Pflanzen As Integer = 400007
    Private Const cMenu_AddNew_Pilze As Integer = 400008

End Class
End Namespace
