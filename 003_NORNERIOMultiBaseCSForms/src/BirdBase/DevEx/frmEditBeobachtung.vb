' Declares the members of a DevExpress-based edit form for a Beobachtung, derived from frmBase,
' across this partial class. It overrides Dispose so the designer's component container is
' released before the base form's own cleanup. It holds a module number, a registry name string,
' helper objects, references to several other forms, the edited Beobachtung, a clsOrt and four
' popup menus. It also fixes integer command identifiers in separate numeric blocks, so values
' from different menu groups never collide.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Extension
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout

Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditBeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures MyBase.Dispose runs even if releasing the components throws,
        ' so the base form is always cleaned up.
        Try
            ' Components are released only on an explicit Dispose call (disposing True) and only
            ' when the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.

#Region "Constants"

    ''' <summary>
    ''' Both constants are compile-time values visible only inside this partial class.
    ''' </summary>
    Private Const cID_Modul As Integer = 14
    Private Const cRegistryName As String = "Forms.BirdBase.frmEditBeobachtung"

#End Region

#Region "Member"

    ''' <summary>
    ''' Helper objects are per form instance and stay Nothing until some code assigns them.
    ''' </summary>
    Private _App As BaseClasses.clsApplication
    Private _Functions As BaseClasses.clsBirdBaseFunctions
    Private _FunctionsUpdate As BaseClasses.clsBirdBaseFunctionsUpdateZusatzData
    Private _CheckBeobachtung As BaseClasses.clsCheckBirdBaseBeobachtung

    ''' <summary>
    ''' References to other forms are held in fields so the same instance can be reused rather than
    ''' tied to one call.
    ''' </summary>
    Private _frmCreateBeobachtung As frmCreateBeobachtung
    Private _frmCreateNestverweise As frmCreateNestverweise
    Private _EditOrt As Forms.DevEx.frmEditOrt
    Private _frmSearchRing As frmSearchRing
    Private _frmSearchOrte As UserControls.DevEx.frmSearchOrte

    Private _Beobachtung As BaseClasses.clsBirdBaseBeobachtung
    Private _Bars As NORNERIO.Standard.DevEx.clsBars

    Private _NewOrt As clsOrt

    ''' <summary>
    ''' Each of the four popup menus is a separate field, so building one menu does not change the
    ''' items of another.
    ''' </summary>
    Private _ContextMenu_Weiter As DevExpress.Utils.Menu.DXPopupMenu

    Private _ContextMenu_Allgemein As DevExpress.Utils.Menu.DXPopupMenu

    Private _ContextMenu_AddNestverweisInfo As DevExpress.Utils.Menu.DXPopupMenu

    Private _ContextMenu_Nestverweis As DevExpress.Utils.Menu.DXPopupMenu

    ''' <summary>
    ''' General command ids use the 200001 to 200005 block.
    ''' </summary>
    Private Const cMenu_Allgemein_Copy_Aktenzeichen As Integer = 200001
    Private Const cMenu_Allgemein_Copy_GUID_Daten As Integer = 200002

    Private Const cMenu_Allgemein_Copy As Integer = 200003
    Private Const cMenu_Allgemein_CreateBeobachter As Integer = 200004
    Private Const cMenu_Allgemein_ResetCmoboBoxen As Integer = 200005

    ''' <summary>
    ''' Each relation kind gets a Home/NotHome pair; Home values are odd (500001, 500003, 500005,
    ''' 500007) and NotHome values are the following even number.
    ''' </summary>
    Private Const cMenu_AddNestverweis_Geschwister_Home As Integer = 500001
    Private Const cMenu_AddNestverweis_Geschwister_NotHome As Integer = 500002

    Private Const cMenu_AddNestverweis_Partner_Home As Integer = 500003
    Private Const cMenu_AddNestverweis_Partner_NotHome As Integer = 500004

    Private Const cMenu_AddNestverweis_Eltern_Home As Integer = 500005
    Private Const cMenu_AddNestverweis_Eltern_NotHome As Integer = 500006

    Private Const cMenu_AddNestverweis_Kinder_Home As Integer = 500007
    Private Const cMenu_AddNestverweis_Kinder_NotHome As Integer = 500008

    Private Const cMenu_SelectNestverweis_Geschwister As Integer = 600001
    Private Const cMenu_SelectNestverweis_Partner As Integer = 600002
    Private Const cMenu_SelectNestverweis_Eltern As Integer = 600003
    Private Const cMenu_SelectNestverweis_Kinder As Integer = 600004

    Private Const cMenu_Ort_CreateOrt_Referenz As Integer = 700001
    Private Const cMenu_Ort_EditOrt As Integer = 700002
    Private Const cMenu_Ort_CreateOrt_Fundort As Integer = 700003

    Private Const cMenu_Nestverweise_SetGeschlecht As Integer = 800001
    Private Const cMenu_Nestverweise_SetAlter As Integer = 800002
    Private Const cMenu_Nestverweise_SetFundtyp As Integer = 800003

    ''' <summary>
    ''' These ids mirror the 500000 block shifted by 400000, for example Partner_Home 500003
    ''' corresponds to 900003.
    ''' </summary>
    Private Const cMenu_AddNestverweisInfo_Geschwister_Home As Integer = 900001
    Private Const cMenu_AddNestverweisInfo_Geschwister_NotHome As Integer = 900002

    Private Const cMenu_AddNestverweisInfo_Partner_Home As Integer = 900003
    Private Const cMenu_AddNestverweisInfo_Partner_NotHome As Integer = 900004

    Private Const cMenu_AddNestverweisInfo_Eltern_Home As Integer = 900005
    Private Const cMenu_AddNestverweisInfo_Eltern_NotHome As Integer = 900006

    Private Const cMenu_AddNestverweisInfo_Kinder_Home As Integer = 900007
    Private Const cMenu_AddNestverweisInfo_Kinder_NotHome As Integer = 900008

    ''' <summary>
    ''' The seven-digit 1000001 block keeps these ids clear of every lower group and stays well
    ''' within the Integer range.
    ''' </summary>
    Private Const cMenu_Weiter_Heimat As Integer = 1000001
    Private Const cMenu_Weiter_Ausland As Integer = 1000002
    Private Const cMenu_Weiter_Wiederfund As Integer = 1000003

#End Region

End Class
End Namespace
