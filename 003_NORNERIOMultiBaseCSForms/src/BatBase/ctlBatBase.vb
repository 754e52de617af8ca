' Designer-side declarations for the ctlBatBase user control. The Dispose override releases the
' designer's component container and then the base control. The Krypton header-group buttons, the
' grid, the splitter, the details control and the input field are declared WithEvents so that
' event handlers can bind to them. Module constants, working fields and numeric menu identifiers
' are also declared here, all at class level, so any other part of this partial class can use
' them.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports ComponentFactory.Krypton.Toolkit

Namespace BatBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctlBatBase
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs when disposing the component
        ' container throws.
        Try
            ' The container is released only on an explicit dispose and only if the designer
            ' created one; otherwise components is Nothing and is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these buttons. Friend scope also exposes them to
    ''' other code in the same assembly.
    ''' </summary>
    Friend WithEvents cmdShowInMapFlugstrecke As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdHeaderWeiteresDummy As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents HeaderGroupWiederfunde As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdAddWiederfund As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdDatenpflege As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdColumnSelector As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdReloadList As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents PanelDatum As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    ''' <summary>
    ''' The details control type is resolved inside the BatBase namespace, the same namespace as
    ''' this class.
    ''' </summary>
    Friend WithEvents CtlBatBaseDetails As ctlBatBaseDetails
    Friend WithEvents txtLange5Finger As NORNERIO.Standard.Controls.Eingabe

#Region "Attribute"

    ''' <summary>
    ''' Const values are substituted wherever they are used, so a change here takes effect only
    ''' after a rebuild of the callers.
    ''' </summary>
    Private Const cID_Modul As Integer = 13
    ''' <summary>
    ''' The key string mirrors the BatBase namespace and this class's name.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.BatBase.ctlBatBase"

    ''' <summary>
    ''' Starts as Nothing; nothing in this declaration creates the edit form.
    ''' </summary>
    Private _frmEditBatBaseWiederfund As frmEditWiederfund

    ''' <summary>
    ''' The map-related and domain helper fields are declared without initializers, so they are
    ''' Nothing until assigned.
    ''' </summary>
    Private _Karten As NORNERIO.MultiBaseCS.BaseClasses.clsBatBaseKarten
    Private _Map As NORNERIO.MultiBaseCS.UserControls.clsMap

    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    Private _Beringungen As NORNERIO.MultiBaseCS.BaseClasses.clsBatBaseBeobachtungen
    Private _BatBaseFunctions As NORNERIO.MultiBaseCS.BaseClasses.clsBatBaseFunctions

#End Region

#Region "Konstanten"

    ''' <summary>
    ''' Date-menu identifiers form the 1000xx block, starting at 100001.
    ''' </summary>
    Private Const cMenu_Datum_Heute As Integer = 100001
    Private Const cMenu_Datum_Calender As Integer = 100002

    ''' <summary>
    ''' The grid menu identifiers run consecutively from 200001 to 200015 with no gaps, so a new
    ''' entry would take 200016.
    ''' </summary>
    Private Const cMenu_DataGrid_Wiederfund_New As Integer = 200001
    Private Const cMenu_DataGrid_Wiederfund_Edit As Integer = 200002
    Private Const cMenu_DataGrid_Wiederfund_Delete As Integer = 200003
    Private Const cMenu_DataGrid_Wiederfund_ShowInMap As Integer = 200004
    Private Const cMenu_DataGrid_Wiederfund_Karte_eMail_Beringer As Integer = 200005
    Private Const cMenu_DataGrid_Wiederfund_Karte_AddToStapel As Integer = 200006
    Private Const cMenu_DataGrid_Wiederfund_Karte_PrintStapel As Integer = 200007
    Private Const cMenu_DataGrid_Wiederfund_Column_Selector As Integer = 200008
    Private Const cMenu_DataGrid_Wiederfund_Change_Ringnummer As Integer = 200009
    Private Const cMenu_DataGrid_Wiederfund_Literatur As Integer = 200010
    Private Const cMenu_DataGrid_Update_ZusatzData As Integer = 200011
    Private Const cMenu_DataGrid_Wiederfund_Karte_eMail_Finder As Integer = 200012
    Private Const cMenu_DataGrid_Wiederfund_Duplicate As Integer = 200013
    Private Const cMenu_DataGrid_Wiederfund_Karte_ClearStapel As Integer = 200014
    Private Const cMenu_DataGrid_Wiederfund_Karte_PDFFromStapel As Integer = 200015

    ''' <summary>
    ''' The ringing-card menu identifiers form the 4000xx block, 400001 to 400008. Because each
    ''' block starts at a different hundred-thousand, no value repeats across the date, grid and
    ''' ringing blocks.
    ''' </summary>
    Private Const cMenu_Beringung_Karte_eMail_Beringer As Integer = 400001
    Private Const cMenu_Beringung_Karte_AddToStapel As Integer = 400002
    Private Const cMenu_Beringung_Karte_PrintStapel As Integer = 400003
    Private Const cMenu_Beringung_Karte_Karte_ClearStapel As Integer = 400004
    Private Const cMenu_Beringung_Karte_Karte_PDFFromStapel As Integer = 400005
    Private Const cMenu_Beringung_Karte_ShowInMap As Integer = 400006
    Private Const cMenu_Beringung_Karte_Literatur As Integer = 400007
    Private Const cMenu_Beringung_Karte_ShowFlugstrecke As Integer = 400008
#End Region
End Class
End Namespace
