' Declares the fields, events and constants of a designer-generated partial user control for
' showing and editing Fischkataster data. Its controls include Krypton header groups, panels,
' labels and header buttons, filtered and plain input boxes, a GMapViewer and a nested
' Fischkataster_Standardwerte control. Private fields hold the current clsApplication,
' clsAufnahme, clsOrt, clsFundpunkt, an add-in list and a DataTable. Fifteen public events let a
' hosting form react to what happens in the control. Integer constants identify context-menu
' commands.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Common
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports ComponentFactory.Krypton.Toolkit
Imports DevExpress.Utils

''' <summary>
''' Benutzersteuerelement zur Anzeige/Edit von Fischkataster-Daten
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Fischkataster
    Inherits System.Windows.Forms.UserControl

    'Erforderlich für den Windows Form-Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These fields are declared WithEvents so that methods can attach to the controls' events
    ''' through Handles clauses. Being Friend, they can also be reached from elsewhere in the same
    ''' assembly.
    ''' </summary>
    Friend WithEvents cmdSaveData As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents GMapViewer As NORNERIO.MultiBaseCS.BaseClasses.GMapViewer
    Friend WithEvents SplitterTop As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents HeaderDetails As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdEmptyItem As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdLock As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents txtObereFischereibehoerde As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtStreckenbreite As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblStreckenbreite As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtProbestellenID As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblProbestellenID As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents panDaten1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents panDaten2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    ''' <summary>
    ''' This field has the same name as its type. Inside this class, the bare name in an expression
    ''' means the field, while after As it still names the type, as this declaration shows.
    ''' </summary>
    Friend WithEvents Fischkataster_Standardwerte As Fischkataster_Standardwerte
    Friend WithEvents txtToleranz As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents lblToleranz As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtNachweistyp As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents lblNachweistyp As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblHerkunft As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cmdBeobachtungAddBeifangFische As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdBeobachtungAddBeifangWirbellose As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblHerausgabe As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtVerwendung As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtHerausgabe As NORNERIO.Standard.Controls.FilterTextBox

#Region "Eigene Klassenvariablen"
    ''' <summary>
    ''' Fixed key string for this control. Being Const, it is identical for every instance.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Fischkataster"

    ''' <summary>
    ''' These references start as Nothing and stay Nothing until assigned, so any code that reads
    ''' them must allow for Nothing before then.
    ''' </summary>
    Private _App As clsApplication
    Private _Aufnahme As clsAufnahme
    Private _Ort As clsOrt
    Private _AddInDataList As clsAddInDataList
    Private _Fundpunkt As clsFundpunkt
    Private _DataTable As DataTable
    Private _frmSearchOrte As frmSearchOrte

    ''' <summary>
    ''' WithEvents lets Handles clauses respond to the column-selection form held here. Assigning a
    ''' new form detaches those handlers from the previous one and attaches them to the new one.
    ''' </summary>
    Private WithEvents _ColSelection As frmColumnSelection

#End Region

#Region "Events"
    ''' <summary>
    ''' Each event uses its own delegate type, which fixes the arguments its subscribers receive.
    ''' Raising an event that has no attached handler does nothing.
    ''' </summary>
    Public Event IsWriteProtectedChanged As IsWriteProtectedChangedEventHandler
    Public Event IsPreserveOrtChanged As IsPreserveOrtChangedEventHandler
    Public Event AufnahmeChanged As AufnahmeChangedEventHandler
    Public Event Navigating As NavigatingEventHandler
    Public Event AddBeobachtung As AddBeobachtungEventHandler
    Public Event EditBeobachtung As EditBeobachtungEventHandler
    Public Event SelectionChanged As SelectionChangedEventHandler
    Public Event SearchAufnahme As SearchAufnahmeEventHandler
    Public Event EditOrt As EditOrtEventHandler
    Public Event ShowInMap As ShowInMapEventHandler
    Public Event ShowDatensatz As ShowDatensatzEventHandler
    Public Event EditInMap As EditInMapEventHandler
    Public Event SetNewLockStatus As SetNewLockStatusEventHandler
    Public Event EditArt As EditArtEventHandler
    Public Event EditAufnahme As EditAufnahmeEventHandler

#End Region

#Region "IconPainter"
    ''' <summary>
    ''' Shared, so a single IconPaint reference serves every Fischkataster instance. Assigning it
    ''' from one instance changes it for all of them.
    ''' </summary>
    Private Shared _IconPainter As Syncfusion.Drawing.IconPaint
    ''' <summary>
    ''' Unlike the shared painter above, each instance has its own image list.
    ''' </summary>
    Private _ImageList_KategorieIcons As System.Windows.Forms.ImageList

#End Region

#Region "Commands"
    ''' <summary>
    ''' Command IDs for context-menu entries. The values are distinct, so a handler can tell the
    ''' entries apart by ID. The leading digits group them: 1000xx for date entries, 2000xx for
    ''' start-point coordinate entries and 6000xx for list entries.
    ''' </summary>
    Private Const cMenu_DatumGenehmigung_Heute As Integer = 100001
    Private Const cMenu_DatumGenehmigung_Calender As Integer = 100002

    ''' <summary>
    ''' The Befischung pair uses 100011 and 100012, which keeps it apart from the Genehmigung pair
    ''' at 100001 and 100002 within the same date group.
    ''' </summary>
    Private Const cMenu_DatumBefischung_Heute As Integer = 100011
    Private Const cMenu_DatumBefischung_Calender As Integer = 100012
    '----------------------------------------------------------

    Private Const cMenu_KoordinateStartpunkt_Map As Integer = 200001
    Private Const cMenu_KoordinateStartpunkt_Assi As Integer = 200002
    '----------------------------------------------------------

    Private Const cMenu_List_CopyValue As Integer = 600001
    ''' <summary>
    ''' The list commands run consecutively from 600001 to 600007. A new list entry needs an unused
    ''' value, such as 600008, to stay distinct.
    ''' </summary>
    Private Const cMenu_List_EditBeobachtung As Integer = 600002
    Private Const cMenu_List_DeleteBeobachtung As Integer = 600003
    Private Const cMenu_List_GotoDatensatz As Integer = 600004
    Private Const cMenu_List_ShowColumnSelector As Integer = 600005
    Private Const cMenu_List_EditArt As Integer = 600006
    Private Const cMenu_List_EditAufnahme As Integer = 600007
#End Region
End Class
