' Declares the outward interface and shared state of a designer-generated partial user control:
' the events it offers to a host, private fields, and integer identifiers for context-menu
' entries. The Dispose override releases the designer's component container before handing off to
' the base control. The menu identifiers fall into two separate numeric ranges, one for the main
' data menu and one for the filter bar. Other partial parts of the class are expected to use these
' declarations.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctlMasterData
    Inherits System.Windows.Forms.UserControl

    'UserControl-User-Interface (Forms) überschreibt die Dispose-Methode, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs if releasing the components throws.
        Try
            ' disposing is False on the finalizer path, where managed objects must not be touched.
            ' components stays Nothing when the designer created no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Called in every case, so the base control always releases its own resources and its
            ' window handle.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each event is typed by its own delegate, so a subscriber's handler must match that
    ''' delegate's signature. A host wires these up to react to changes in data, filter, selection
    ''' and visibility.
    ''' </summary>
    Public Event DataSetChanged As DataSetChangedEventHandler
    Public Event FilterChanged As FilterChangedEventHandler
    Public Event SelectionChanged As SelectionChangedEventHandler
    Public Event ContextMenuOpening As ContextMenuOpeningEventHandler
    Public Event ShowArtensteckbrief As ShowArtensteckbriefEventHandler
    Public Event VisibleStatusChanged As VisibleStatusChangedEventHandler

    ''' <summary>
    ''' These three events are kept apart from the view-related events above. They carry the add,
    ''' change and delete notifications for single items.
    ''' </summary>
    Public Event ItemAdded As ItemAddedEventHandler
    Public Event ItemChanged As ItemChangedEventHandler
    Public Event ItemDeleted As ItemDeletedEventHandler

    'ExecuteStatement - Aufruf vom Home-Formular
    Public Event ExecuteSQLStatement As ExecuteSQLStatementEventHandler

    'Suchen nach Beobachtungen
    Public Event SearchBeobachtungen As SearchBeobachtungenEventHandler

    ''' <summary>
    ''' Raised like the other search events; the arguments a handler receives come from
    ''' SearchFilesEventHandler.
    ''' </summary>
    Public Event SearchFiles As SearchFilesEventHandler

    'InMapShow
    Public Event ShowInGMapMap As ShowInGMapMapEventHandler

    'Show in Artenbaum
    Public Event ShowInArtenbaum As ShowInArtenbaumEventHandler


    '--- Für Zwischenspeicherung beim Zurückgehen im Browser

    Private Shared _IconPainter As Syncfusion.Drawing.IconPaint


    ''' <summary>
    ''' Holds the application object. Like every reference field here, it is Nothing until something
    ''' in the class assigns it, so any code reading it must run after that assignment.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' The editor and lock-status fields start as Nothing and must be set before use.
    ''' </summary>
    Private _BriefEditor As clsBriefEditor
    Private _EditLockStatus As frmEditLockStatus

    'Kontextmenü 


    'Shape - Für Zwischenspeicherung beim Zurückgehen im Browser

    'Vorübergehend setzen wenn synchronisiert wird

    'über TBL 

    'Datatable für Artensuch - User
    Private _DataTable_Artensuche As DataTable

    ''' <summary>
    ''' The ImageList defaults to Nothing and has to be created or assigned before icons can be
    ''' taken from it.
    ''' </summary>
    Private _ImageList_KategorieIcons As ImageList

    ''' <summary>
    ''' Identifiers for the main context-menu entries, numbered from 10001 upward. Each constant
    ''' needs its own value, so a new entry must take a number not yet used in this range.
    ''' </summary>
    Const frmMasterData_CMNU_CopyValue As Integer = 10001
    Const frmMasterData_CMNU_VisibleOn As Integer = 10002
    Const frmMasterData_CMNU_VisibleOff As Integer = 10003
    Const frmMasterData_CMNU_ExportXLS As Integer = 10004
    Const frmMasterData_CMNU_ExportPDF As Integer = 10005
    Const frmMasterData_CMNU_ShowArtensteckbrief As Integer = 10006
    Const frmMasterData_CMNU_DeleteData As Integer = 10007
    Const frmMasterData_CMNU_EditData As Integer = 10008
    Const frmMasterData_CMNU_AddData As Integer = 10009
    Const frmMasterData_CMNU_SearchBeobachtungen As Integer = 10010
    Const frmMasterData_CMNU_ColumnSelector As Integer = 10012
    Const frmMasterData_CMNU_SetFilter As Integer = 10013
    ''' <summary>
    ''' Separators get identifiers too, which lets them be found and shown or hidden like ordinary
    ''' entries.
    ''' </summary>
    Const frmMasterData_CMNU_SetFilterSeperator As Integer = 10014
    Const frmMasterData_CMNU_ShowArtensteckbriefSeperator As Integer = 10015
    Const frmMasterData_CMNU_SearchBeobachtungenSeperator As Integer = 10016

    ''' <summary>
    ''' The value 10017 lies between 10016 and 10018 and is not assigned to any constant.
    ''' </summary>
    Const frmMasterData_CMNU_EditDataSeperator As Integer = 10018

    ''' <summary>Bearbeiten der Artengruppenzuordnung</summary>
    Const frmMasterData_CMNU_EditArtengruppe As Integer = 10019

    Const frmMasterData_CMNU_EditArtengruppeSeperator As Integer = 10020

    ''' <summary>
    ''' Add, remove and separator IDs for the species-group entries follow one after another.
    ''' </summary>
    Const frmMasterData_CMNU_ArtArtengruppeAdd As Integer = 10021
    Const frmMasterData_CMNU_ArtArtengruppeRemove As Integer = 10022
    Const frmMasterData_CMNU_ArtArtengruppeSeperator As Integer = 10023

    ''' <summary>Anzeigen und editieren von Literaturzitaten</summary>
    Const frmMasterData_CMNU_ShowLiteraturzitate As Integer = 10024

    ''' <summary>Kopieren der Schlüsselwerte eine Item´s</summary>
    Const frmMasterData_CMNU_CopyKeyValues As Integer = 10025

    ''' <summary>Management der SQL-Statements</summary>
    Const frmMasterData_CMNU_ExecuteSQLStatement As Integer = 10026
    ''' <summary>
    ''' Separator paired with the SQL-statement entry just above it.
    ''' </summary>
    Const frmMasterData_CMNU_ExecuteSQLStatementSeperator As Integer = 10027

    ''' <summary>Test Bearbeitung der Ringausgabe von bat2base</summary>
    Const frmMasterData_CMNU_EditRingausgabeBatBase As Integer = 10028

    ''' <summary>Bearbeitung der Ringausgabe von bird2base</summary>
    Const frmMasterData_CMNU_EditRingausgabeBirdBase As Integer = 10029

    ''' <summary>Bearbeitung des Ringbestandes von bird2base</summary>
    Const frmMasterData_CMNU_EditRingbestandBirdBase As Integer = 10030

    ''' <summary>Liste der Ringe - von bird2base</summary>
    Const frmMasterData_CMNU_ShowRinglisteBirdBase As Integer = 10031
    ''' <summary>
    ''' Separator for the ring-list entries.
    ''' </summary>
    Const frmMasterData_CMNU_ShowRinglisteSeperator As Integer = 10032

    ''' <summary>Briefe</summary>
    Const frmMasterData_CMNU_EditBrief As Integer = 10033

    ''' <summary>Hinzufügen von Artengruppen</summary>
    Const frmMasterData_CMNU_AddArtengruppe As Integer = 10034

    ''' <summary>Anzeige des Ringbestandes von bird2base</summary>
    Const frmMasterData_CMNU_ShowRingbestandBirdBase As Integer = 10035

    ''' <summary>Bearbeitung von ArtUser-Beziehungen</summary>
    Const frmMasterData_CMNU_EditArtUser As Integer = 10036

    ''' <summary>Exportieren von Daten</summary>
    Const frmMasterData_CMNU_Export As Integer = 10037
    ''' <summary>
    ''' XML export follows straight after the general export ID 10037.
    ''' </summary>
    Const frmMasterData_CMNU_ExportXML As Integer = 10038

    ''' <summary>Cloud Sync</summary>
    Const frmMasterData_CMNU_EditCloud As Integer = 10039
    ''' <summary>
    ''' Sub-entries 10040 to 10043 belong with the cloud entry 10039.
    ''' </summary>
    Const frmMasterData_CMNU_EditCloud_SyncOn As Integer = 10040
    Const frmMasterData_CMNU_EditCloud_Reset_Upload As Integer = 10041
    Const frmMasterData_CMNU_EditCloud_Reset_Download As Integer = 10042
    Const frmMasterData_CMNU_EditCloud_SyncOff As Integer = 10043

    ''' <summary>Setzen eines Datensatzes auf geschützt</summary>
    Const frmMasterData_CMNU_Aenderungsschutz As Integer = 10044
    ''' <summary>
    ''' On and off sub-entries for the protection entry 10044.
    ''' </summary>
    Const frmMasterData_CMNU_AenderungsschutzEin As Integer = 10045
    Const frmMasterData_CMNU_AenderungsschutzAus As Integer = 10046

    ''' <summary>
    ''' These IDs run one after another from 10047 to 10054 and mix export marking, official status
    ''' and visibility.
    ''' </summary>
    Const frmMasterData_CMNU_ExportMarkierung As Integer = 10047
    Const frmMasterData_CMNU_AddForExport As Integer = 10048
    Const frmMasterData_CMNU_ClearForExport As Integer = 10049
    ''' <summary>
    ''' Offiziell 10050 is paired with its on and off entries, 10051 and 10052.
    ''' </summary>
    Const frmMasterData_CMNU_Offiziell As Integer = 10050
    Const frmMasterData_CMNU_OffiziellEin As Integer = 10051
    Const frmMasterData_CMNU_OffiziellAus As Integer = 10052
    Const frmMasterData_CMNU_Visible As Integer = 10053
    Const frmMasterData_CMNU_RemoveForExport As Integer = 10054

    ''' <summary>
    ''' 10055 comes after the last block; the numbers from 10057 to 10060 are not assigned here.
    ''' </summary>
    Const frmMasterData_CMNU_EditRingbestandBirdBaseAdd As Integer = 10055

    ''' <summary>
    ''' Separator for the PDF entries.
    ''' </summary>
    Const frmMasterData_CMNU_ShowPDFSeperator As Integer = 10056

    ''' <summary>
    ''' Separator for the ring-editing entries.
    ''' </summary>
    Const frmMasterData_CMNU_EditRingSeperator As Integer = 10061

    ''' <summary>
    ''' Reload entry and its separator.
    ''' </summary>
    Const frmMasterData_CMNU_ReloadData As Integer = 10062
    Const frmMasterData_CMNU_ReloadDataSeperator As Integer = 10063

    ''' <summary>
    ''' WKT copy and geometry copy share the separator 10066.
    ''' </summary>
    Const frmMasterData_CMNU_CopyWKT As Integer = 10064
    Const frmMasterData_CMNU_CopyGeometry As Integer = 10065
    Const frmMasterData_CMNU_CopyGeometrySeperator As Integer = 10066

    'Bulk-Update
    Const frmMasterData_CMNU_EditDataBulk As Integer = 10067
    ''' <summary>
    ''' Separator for the bulk-update entry 10067. The constants after it keep numbering upward to
    ''' 10077.
    ''' </summary>
    Const frmMasterData_CMNU_EditDataBulkSeperator As Integer = 10068
    Const frmMasterData_CMNU_ExportSHP As Integer = 10069
    Const frmMasterData_CMNU_SearchBeobachtungenArt As Integer = 10070
    Const frmMasterData_CMNU_SearchBeobachtungenArtRekursiv As Integer = 10071
    Const frmMasterData_CMNU_SetCredentials As Integer = 10072
    Const frmMasterData_CMNU_CheckWMSService As Integer = 10073
    Const frmMasterData_CMNU_GetWMSServiceCapabilities As Integer = 10074
    Const frmMasterData_CMNU_ShowInMap As Integer = 10075
    Const frmMasterData_CMNU_ExportWeitergabeXML As Integer = 10076
    Const frmMasterData_CMNU_SearchFilesHerkunft As Integer = 10077

    ''' <summary>
    ''' The scale-hint entry 10078 has min and max sub-entries, 10079 and 10080.
    ''' </summary>
    Const frmMasterData_CMNU_SetScaleHint As Integer = 10078
    Const frmMasterData_CMNU_SetScaleHintMin As Integer = 10079
    Const frmMasterData_CMNU_SetScaleHintMax As Integer = 10080

    ''' <summary>
    ''' Worker-item reset and its two display entries take 10081 to 10083.
    ''' </summary>
    Const frmMasterData_CMNU_ResetWorkerItems As Integer = 10081
    Const frmMasterData_CMNU_WorkerItem_ShowUpdates As Integer = 10082
    Const frmMasterData_CMNU_WorkerItem_ShowInserts As Integer = 10083

    ''' <summary>
    ''' 10084 is the highest main-menu identifier.
    ''' </summary>
    Const frmMasterData_CMNU_ShowInArtenbaum As Integer = 10084


    '------------------------------------------------------------------
    'Kontextmenu-Positionen in der Filterbar
    Const cCMenu_FilterBar_CountItems As Integer = 100001
    ''' <summary>
    ''' Filter-bar identifiers start at 100001, ten times the main range's base. So even the highest
    ''' main ID, 10084, stays far below them and the two menus' IDs never clash.
    ''' </summary>
    Const cCMenu_FilterBar_SyntaxCheck As Integer = 100002
    Const cCMenu_FilterBar_ClearFilter As Integer = 100003
    Const cCMenu_FilterBar_ShowSQLStatements As Integer = 100004
    ''' <summary>
    ''' 100005 is not used between the show and load SQL statement entries.
    ''' </summary>
    Const cCMenu_FilterBar_LoadSQLStatement As Integer = 100006
    Const cCMenu_FilterBar_SaveSQLStatement As Integer = 100007
    Const cCMenu_FilterBar_ResetFilter As Integer = 100008
    ''' <summary>
    ''' Shows the last SQL statement; 100010 is not assigned after it.
    ''' </summary>
    Const cCMenu_FilterBar_ShowLastSQLStatement As Integer = 100009

    ''' <summary>
    ''' Small, medium and large font-size choices, 100011 to 100013.
    ''' </summary>
    Const cCMenu_FilterBar_FontSize_Small As Integer = 100011
    Const cCMenu_FilterBar_FontSize_Medium As Integer = 100012
    Const cCMenu_FilterBar_FontSize_Large As Integer = 100013
    ''' <summary>
    ''' The parent font-size entry, 100014, comes after its three choices.
    ''' </summary>
    Const cCMenu_FilterBar_FontSize As Integer = 100014
    '--------------------------------------------------------------------


End Class
