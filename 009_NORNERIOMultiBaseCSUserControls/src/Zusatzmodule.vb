' Declares the designer half of a partial Windows Forms UserControl. It disposes its component
' container, and it holds two header button specs and two nested user controls declared
' WithEvents. It keeps private references to the current application, Ort, Aufnahme and add-in
' data list objects. It declares public events that a host form can subscribe to. Integer
' context-menu command IDs are grouped in numeric blocks by menu and by kind of entry.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.PropertyGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Zusatzmodule
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base class still releases the handle and child controls even
        ' if disposing the component container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; components stays Nothing if the designer never created any.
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
    ''' WithEvents lets Handles clauses in the other half of the class attach to these objects'
    ''' events and keeps those attachments when the field is reassigned.
    ''' </summary>
    Friend WithEvents cmdAddItem As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdShowAllItems As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents Zusatzmodule_Dokumentation As NORNERIO.MultiBaseCS.UserControls.Zusatzmodule_Dokumentation
    Friend WithEvents Zusatzmodule_Details_Fledermaeuse As NORNERIO.MultiBaseCS.UserControls.Zusatzmodule_Details_Fledermaeuse

    Private Const cRegistryName As String = "UserControls.Zusatzmodule"

    ''' <summary>
    ''' These four references start as Nothing, so any code reading them must check for Nothing
    ''' until they are assigned.
    ''' </summary>
    Private _App As BaseClasses.clsApplication
    Private _Ort As BaseClasses.clsOrt
    Private _Aufnahme As BaseClasses.clsAufnahme
    Private _AddInDataList As BaseClasses.clsAddInDataList
    ''' <summary>
    ''' RaiseEvent on any of these events does nothing when no handler is attached, so the control
    ''' works even when a host subscribes to none of them.
    ''' </summary>
    Public Event AddInTypeChanged As AddInTypeChangedEventHandler
    Public Event SearchOrt As SearchOrtEventHandler
    Public Event SearchAufnahme As SearchAufnahmeEventHandler
    Public Event ShowInMap As ShowInMapEventHandler
    Public Event EditOrt As EditOrtEventHandler
    Public Event ShowDatensatz As ShowDatensatzEventHandler
    Public Event Navigating As NavigatingEventHandler
    Public Event EditBeobachtung As EditBeobachtungEventHandler
    Public Event CopyBeobachtung As CopyBeobachtungEventHandler
    Public Event AddBeobachtung As AddBeobachtungEventHandler
    Public Event SelectionChanged As SelectionChangedEventHandler

    ''' <summary>
    ''' Shared means one painter instance serves every instance of this control, while the image
    ''' list below belongs to each instance.
    ''' </summary>
    Private Shared _IconPainter As Syncfusion.Drawing.IconPaint
    Private _ImageList_KategorieIcons As ImageList

    'ContextMenu List
    Private Const cMenu_List_CopyValue As Int32 = 600001
    ''' <summary>
    ''' The list menu IDs form the 600001–600006 block; each ID must stay unique so a selected entry
    ''' can be matched to exactly one action.
    ''' </summary>
    Private Const cMenu_List_EditBeobachtung As Int32 = 600002
    Private Const cMenu_List_DeleteBeobachtung As Int32 = 600003
    Private Const cMenu_List_GotoDatensatz As Int32 = 600004
    Private Const cMenu_List_CopyBeobachtung As Int32 = 600005
    Private Const cMenu_List_ShowColumnSelector As Int32 = 600006

    'ContextMenu BeobachtungGroupBasisen
    Private Const cMenu_BeobachtungGroupBasis_AddNew As Int32 = 400001
    ''' <summary>
    ''' The final digits pair the same category across blocks: for example, Amphibien is 400002
    ''' here, 500002 under Negativ and 700002 under NichtKartiert. A new category should keep that
    ''' alignment.
    ''' </summary>
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Amphibien As Int32 = 400002
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Fische As Int32 = 400003
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere As Int32 = 400004
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Voegel As Int32 = 400005
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Wirbellose As Int32 = 400006
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Pflanzen As Int32 = 400007
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Pilze As Int32 = 400008
    ''' <summary>
    ''' The suffix 09 is not used in any block, and Biber (400012, 400013) exists only in this
    ''' 400000 block.
    ''' </summary>
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Brutplatz As Int32 = 400010
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz As Int32 = 400011
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Biber As Int32 = 400012
    Private Const cMenu_BeobachtungGroupBasis_AddNew_BiberKuerzel As Int32 = 400013

    'ContextMenu BeobachtungGroupBasisen Negativ
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Negativ As Int32 = 500001
    ''' <summary>
    ''' The Negativ entries mirror the 400000 list at 500000 without the two Biber IDs.
    ''' </summary>
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Amphibien_Negativ As Int32 = 500002
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Fische_Negativ As Int32 = 500003
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere_Negativ As Int32 = 500004
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Voegel_Negativ As Int32 = 500005
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Wirbellose_Negativ As Int32 = 500006
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Pflanzen_Negativ As Int32 = 500007
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Pilze_Negativ As Int32 = 500008
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Brutplatz_Negativ As Int32 = 500010
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz_Negativ As Int32 = 500011

    'ContextMenu BeobachtungGroupBasisen NichtKartiert
    Private Const cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert As Int32 = 700001
    ''' <summary>
    ''' The NichtKartiert entries repeat the same category suffixes at 700000; these IDs must not
    ''' collide with the list block at 600000.
    ''' </summary>
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Amphibien_NichtKartiert As Int32 = 700002
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Fische_NichtKartiert As Int32 = 700003
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere_NichtKartiert As Int32 = 700004
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Voegel_NichtKartiert As Int32 = 700005
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Wirbellose_NichtKartiert As Int32 = 700006
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Pflanzen_NichtKartiert As Int32 = 700007
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Pilze_NichtKartiert As Int32 = 700008
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Brutplatz_NichtKartiert As Int32 = 700010
    Private Const cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz_NichtKartiert As Int32 = 700011

    'CM BeobachtungGroupBasis
    Private Const cMenu_BeobachtungGroupBasis_ShowColumnSelector As Int32 = 400050

End Class
