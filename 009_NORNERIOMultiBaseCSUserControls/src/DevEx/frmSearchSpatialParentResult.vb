' Shows the result of a spatial parent search as a read-only grid where each row pairs a place
' (GUID_Ort) with a found target place (GUID_Parent), and lets the user choose per row whether the
' place should be moved under that target. Assigning Application runs Init, which configures the
' grid and builds the context menu. SetResult must then be called to fill the grid from a list of
' udtSpatialParentItem, with each row pre-marked "Verschieben" when it has a valid target GUID.
' The context menu changes the UseItem action of the selected rows or copies values. OK collects
' the marked rows into Auswahl for the caller to read after the dialog closes.
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.Utils.Menu
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraVerticalGrid

Imports System.ComponentModel


Namespace DevEx
Public Class frmSearchSpatialParentResult
    ''' <summary>
    ''' Passed to the grid as its RegistryName, so the grid's stored settings for this dialog are
    ''' kept under this key.
    ''' </summary>
    Const cRegistryName As String = "Forms.frmSearchSpatialParentResult"

#Region "Private Datenfelder"
    Private _App As clsApplication
    ''' <summary>
    ''' Helper that creates the popup menu and its entries; ContextMenu_Init uses it, and the
    ''' resulting menu is kept in _ContextMenu.
    ''' </summary>
    Private ReadOnly _MenuHelfer As New Standard.DevEx.clsContextMenu
    Private _ContextMenu As DXPopupMenu = Nothing
    ''' <summary>
    ''' Menu IDs; Menu_Clicked reads the clicked item's Tag and matches it against these values, so
    ''' each value must stay unique among the entries.
    ''' </summary>
    Const cCMNU_CopyValue As Integer = 10001
    Const cCMNU_Aktion_None As Integer = 10002
    Const cCMNU_Aktion_Move As Integer = 10004
    Const cCMNU_CopyGUID_Ort As Integer = 10005
#End Region

#Region "Public Eigenschaften"

    ''' <summary>
    ''' Hidden from the designer so the application object is never serialized into the form's
    ''' designer code.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Application() As clsApplication
        Set
            ' A Nothing assignment is ignored, so the previous application and the grid
            ' configuration built from it stay in place.
            If Value Is Nothing Then Return
            _App = Value
            ' Every non-null assignment runs Init again, which reapplies the grid settings and
            ' builds a new context menu.
            Init()
        End Set
        Get
            Return _App
        End Get
    End Property
#End Region

#Region "Public Ergebniseigenschaften"

    ''' <summary>
    ''' Filled only by the OK handler: each key is a normalized target GUID and its list holds the
    ''' normalized place GUIDs to move under it. Keys compare case-insensitively, so GUIDs differing
    ''' only in letter case share one entry.
    ''' </summary>
    Public ReadOnly Property Auswahl As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase) ' <Parent-GUID, List(Of Child-GUID)>
#End Region

#Region "Führt das Initialisieren aus"

    Public Sub New(Application As clsApplication)
        InitializeComponent()
        ' Assigned after InitializeComponent because the setter calls Init, which needs
        ' GridGroupingControl to exist.
        Me.Application = Application
    End Sub
#End Region

#Region "Initialisiert die kompletten Formularelemente"
    ''' <summary>
    ''' Applies settings that do not depend on the result data; SetGridOptions covers the
    ''' data-dependent part when SetResult runs.
    ''' </summary>
    Private Sub Init()
        If Application Is Nothing Then Return
        With GridGroupingControl
            .AppTitle = Application.Version.AppTitle
            .RegistryName = cRegistryName

            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            ' The grid stays read-only; the only way to change the UseItem column is through the
            ' context menu actions.
            .IsReadOnly = True
            .MultiSelect = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .AlternatingRowColor = Application.System.AlternatingRowColor
            .SelectionBackColor = Application.System.SelectionColor

            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
        End With

        ContextMenu_Init()
    End Sub
#End Region

#Region "ContextMenu initialisieren"
    Private Sub ContextMenu_Init()
        _ContextMenu = _MenuHelfer.MenueAnlegen(GridGroupingControl)
        ' Each entry gets its ID constant and the shared Menu_Clicked handler, which tells entries
        ' apart by that ID.
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMNU_CopyValue, "Kopieren", Application.NetObjects.RessourcenFiles.GetImage(eIcons16.icoShoppingCart_16x16), "Kopieren", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMNU_CopyGUID_Ort, "GUID_Ort kopieren (Zielort)", Nothing, "Die GUID_Ort des gefundenen Zielortes in die Zwischenablage kopieren", AddressOf Menu_Clicked)

        _MenuHelfer.TrennerSetzen(0)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMNU_Aktion_None, "Keine Aktion ausführen", Nothing, "Keine Aktion ausführen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMNU_Aktion_Move, "Ort in den Zielort verschieben", Application.NetObjects.RessourcenFiles.GetImage(eIcons16.icoMoveFolder_16x16), "Verschiebt den Ort als Unterort in den gefundenen Zielort.", AddressOf Menu_Clicked)

        GridGroupingControl.ContextMenuDev = _ContextMenu
    End Sub

    ''' <summary>
    ''' Dispatches every context menu entry; a sender that is not a DXMenuItem, or a Tag that is not
    ''' numeric, leaves oID unusable and the click is ignored.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim oID As Object = Nothing
        Dim nMenuItem As DXMenuItem = TryCast(sender, DXMenuItem)
        If nMenuItem IsNot Nothing Then oID = nMenuItem.Tag

        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(oID) Then Return
        Select Case CInt(oID)
            Case cCMNU_CopyValue
                ' Guarded because Clipboard.SetText rejects an empty string.
                If GridGroupingControl.LastContextMenuValue <> "" Then Clipboard.SetText(GridGroupingControl.LastContextMenuValue)

            Case cCMNU_CopyGUID_Ort
                CopyGUID_Ort()

            Case cCMNU_Aktion_None
                SetAktion("", True)

            Case cCMNU_Aktion_Move
                SetAktion("Verschieben", True)

        End Select
    End Sub

    ''' <summary>
    ''' Copies the GUID_Parent values of the selected rows, i.e. the target places, each formatted
    ''' by FormatGUID and joined with commas. With no selection the method returns early and the
    ''' clipboard is left unchanged.
    ''' </summary>
    Private Sub CopyGUID_Ort()
        Dim sGUIDs As New Text.StringBuilder
        If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Return
        For Each vElem As String In GridGroupingControl.SelectedValuesList("GUID_Parent")
            If sGUIDs.Length > 0 Then sGUIDs.Append(",")
            sGUIDs.Append(FormatGUID(NZ(vElem, ""), Application.Database.OLEDBConnection, ",", True))
        Next

        Clipboard.SetText(sGUIDs.ToString)
    End Sub

    ''' <summary>
    ''' Setzt die gewünschte Aktion in allen Zeilen
    ''' </summary>
    ''' <param name="NewAktion">Neue Aktion, z.B. Verschieben oder leer für keine Aktion</param>
    ''' <param name="SelectedItems">Auswahl, welche Zeilen geändert werden Ausgewählte Zeilen = True alle anderen Zeilen = False</param>
    Private Sub SetAktion(NewAktion As String, SelectedItems As Boolean)
        ' Every call in this form passes True, so only the selected rows are changed; False would
        ' rewrite the action of every grid row.
        If SelectedItems Then
            For n As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                ' Goes through AktionFuer, so a selected row without a valid target GUID gets an
                ' empty action even when "Verschieben" is requested.
                GridGroupingControl.AusgewaehlterWert(n, "UseItem") = AktionFuer(NewAktion, GridGroupingControl.AusgewaehlterWert(n, "GUID_Parent"))
            Next
        Else
            For n As Integer = 0 To GridGroupingControl.AnzahlZeilen - 1
                GridGroupingControl.Wert(n, "UseItem") = AktionFuer(NewAktion, GridGroupingControl.Wert(n, "GUID_Parent"))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the requested action only when the row has a real target: a GUID_Parent of Nothing
    ''' or one that fails IsGUID yields "", so such rows can never be marked for a move.
    ''' </summary>
    Private Shared Function AktionFuer(Aktion As String, GUID_Parent As Object) As String
        If Not IsGUID(NZ(GUID_Parent, "")) Then Return ""

        Return Aktion
    End Function

    ''' <summary>
    ''' Setzt die Bilder für die Orte im Grid
    ''' </summary>
    Private Sub SetImageLists()
        ' An image list is only created when the column has none yet, so repeated SetResult calls
        ' reuse the existing lists.
        If GridGroupingControl.SpalteBildliste("Ortsbezeichnung") Is Nothing Then GridGroupingControl.SpalteBildliste("Ortsbezeichnung") = CreateImageList()
        If GridGroupingControl.SpalteBildliste("Ortsbezeichnung_Parent") Is Nothing Then GridGroupingControl.SpalteBildliste("Ortsbezeichnung_Parent") = CreateImageList()
    End Sub

    ''' <summary>
    ''' The order of the Add calls fixes the image indexes used in ZelleFormatieren: 0
    ''' Folder_Yellow, 1 Shape_Line, 2 Shape_Polygon, 3 Shape_Point, 4 Shape_Unknown. Inserting an
    ''' image before these would shift every icon.
    ''' </summary>
    Private Function CreateImageList() As ImageList
        Dim oImageList = New ImageList
        With oImageList
            .ColorDepth = ColorDepth.Depth32Bit
            ' 19 by 16 pixels to match the eIcons19 images added below.
            .ImageSize = New Size(19, 16)
            .Images.Add("Folder_Yellow", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.icoFolder_Yellow_16x16_19))
            .Images.Add("Shape_Line", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.icoLine_Black_19))
            .Images.Add("Shape_Polygon", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.icoPolygon_Black_19))

            .Images.Add("Shape_Point", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.icoPoint_Black_19))
            .Images.Add("Shape_Unknown", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.icoShapeUnknown_19))
            .Images.Add("Folder_Green", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.icoFolder_Green_16x16_19))
            .Images.Add("Folder_Gray", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.icoFolder_Gray_16x16_19))
            .Images.Add("Shape_Line_Gray", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.icoLine_Gray_19))
            .Images.Add("Shape_Polygon_Gray", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.icoPolygon_Gray_19))
            .Images.Add("Shape_Point_Gray", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.icoPoint_Gray_19))
            .Images.Add("Shape_Unknown_Gray", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.icoShapeUnknown_Gray_19))
            .Images.Add("Data_Out", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.icoRGeolocation_16x16_19))
            .Images.Add("Certificate", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.icoCertify_16x16_19))
        End With

        Return oImageList
    End Function
#End Region

#Region "Setzt alle GridGrouping Optionen"
    ''' <summary>
    ''' Called from SetResult, so option values are reapplied each time new results are loaded.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingControl
            .FilterBarModus = Standard.Controls.DevEx.GridEx.eFilterBarModus.Simple
            .IsShowFilterBar = False

            .IsUseAlternatingRowColor = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines

            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
        End With
    End Sub
#End Region

#Region "Öffentliche Formeigenschaft zum Setzen des Ergebnisses"
    ''' <summary>
    ''' Rebuilds the grid from scratch: a new DataTable is filled from oResult and bound with
    ''' SetDataSource, replacing any previous result. An empty list gives an empty grid.
    ''' </summary>
    Public Sub SetResult(oResult As List(Of Gebiete_Tree.udtSpatialParentItem))
        Dim oTable As New DataTable
        With oTable
            .Columns.Add(New DataColumn("UseItem", Type.GetType("System.String")))       '1. Spalte Verschieben Aktion
            .Columns.Add(New DataColumn("GUID_Ort", Type.GetType("System.String")))         '  Spalte GUID Quellort
            .Columns.Add(New DataColumn("GUID_Parent", Type.GetType("System.String")))      '  Spalte GUID Zielort
            .Columns.Add(New DataColumn("Ortsbezeichnung", Type.GetType("System.String")))  '2. Spalte
            .Columns.Add(New DataColumn("Ortsbezeichnung_Parent", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Status", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Pfad_Parent", Type.GetType("System.String")))      '  Spalte Pfad von Parent
            .Columns.Add(New DataColumn("Geometrietyp", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Geometrietyp_Parent", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Flag_Group_Parent", Type.GetType("System.Boolean")))

            Dim oRow As DataRow
            For Each oLoop In oResult
                oRow = .NewRow
                With oRow
                    ' Rows with a valid target start out marked for moving; rows without one start
                    ' with an empty action, e.g. a GUID_Parent of "-1" gives "".
                    .Item("UseItem") = AktionFuer("Verschieben", oLoop.GUID_Parent)
                    .Item("GUID_Ort") = oLoop.GUID_Ort
                    .Item("GUID_Parent") = oLoop.GUID_Parent
                    .Item("Ortsbezeichnung") = oLoop.Ortsbezeichnung
                    .Item("Ortsbezeichnung_Parent") = oLoop.Ortsbezeichnung_Parent
                    .Item("Pfad_Parent") = oLoop.Pfad_Parent
                    .Item("Status") = oLoop.Status
                    .Item("Geometrietyp") = oLoop.Geometrietyp
                    .Item("Geometrietyp_Parent") = oLoop.Geometrietyp_Parent
                    .Item("Flag_Group_Parent") = oLoop.Flag_Group_Parent

                End With
                .Rows.Add(oRow)
            Next
        End With


        SetGridOptions()
        With GridGroupingControl
            .IsReadOnly = True
            .BeginUpdate()

            ' The GUID and type columns stay in the data for the OK handler, the copy action and
            ' the icon logic, but are not shown as grid columns.
            .ExcludeColumns.Add("GUID_Ort")
            .ExcludeColumns.Add("GUID_Parent")

            .ExcludeColumns.Add("Geometrietyp")
            .ExcludeColumns.Add("Geometrietyp_Parent")
            .ExcludeColumns.Add("Flag_Group_Parent")

            .ColumnCaptions_Set("UseItem", "Aktion")
            .ColumnCaptions_Set("Ortsbezeichnung", "Ortsbezeichnung")
            .ColumnCaptions_Set("Ortsbezeichnung_Parent", "Zielort")
            .ColumnCaptions_Set("Pfad_Parent", "Pfad Zielort")
            ' Binding happens inside BeginUpdate so the exclusions and captions set above are in
            ' place when the columns are created.
            .SetDataSource(oTable, False, True)

        End With

        ' Image lists are attached after binding, once the Ortsbezeichnung columns exist in the
        ' grid.
        SetImageLists()

        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()
    End Sub

#End Region

#Region "Events"
    ''' <summary>
    ''' Column widths are fitted on Shown so the grid is laid out at its on-screen size first.
    ''' </summary>
    Private Sub frmSearchSpatialParentResult_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        GridGroupingControl.SpaltenbreitenAutomatischAnpassen(400)
    End Sub

    ''' <summary>
    ''' Leaves Auswahl as it was; only OK clears and refills it.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Rebuilds Auswahl from every grid row, not only the selected ones. Example: rows A→P and B→P
    ''' marked "Verschieben" and C→Q with an empty action give Auswahl = {P: [A, B]}.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Auswahl.Clear()
        Dim sParent As String
        For Each oRow As DataRowView In GridGroupingControl.Zeilen
            ' Rows whose action is empty or only spaces are skipped, whatever their GUIDs.
            If NZ(oRow("UseItem"), "").ToString.Trim = "" Then Continue For
            If Not IsGUID(oRow("GUID_Ort")) Then Continue For   '-1 ist kein gültiger Wert!
            If Not IsGUID(oRow("GUID_Parent")) Then Continue For   '-1 ist kein gültiger Wert!
            ' Both GUIDs are normalized with FormatGUID_Std, so the keys and list entries share
            ' one format no matter how the grid held them.
            sParent = FormatGUID_Std(oRow("GUID_Parent").ToString)
            If Not Auswahl.ContainsKey(sParent) Then Auswahl.Add(sParent, New List(Of String))
            ' Duplicates are not filtered; the same place appearing twice under one target is
            ' added twice.
            Auswahl(sParent).Add(FormatGUID_Std(oRow("GUID_Ort").ToString))
        Next
        DialogResult = DialogResult.OK
        Close()
    End Sub
#End Region

#Region "Definiert die benötigten Icons vor"
    ''' <summary>
    ''' Chooses the icon for the two place-name columns; every other column keeps the Bildnummer it
    ''' already has.
    ''' </summary>
    Private Sub GridGroupingControl_ZelleFormatieren(e As Standard.Controls.DevEx.ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren
        Dim bFlag_Group As Boolean = True
        Dim nImage As Integer = -1
        e.Schreibgeschuetzt = False

        ' A target column in a row without a valid target GUID gets no icon at all.
        If e.Spaltenname.Trim.ToLower = "Ortsbezeichnung_Parent".ToLower AndAlso Not IsGUID(NZ(e.Wert("GUID_Parent"), "")) Then   '-1 ist kein gültiger Wert!
            e.Bildnummer = -1 '   kein Icon
        Else
            Select Case e.Spaltenname.Trim.ToLower
                Case "Ortsbezeichnung".ToLower 'Quell Ort
                    ' Maps the geometry type to an image index: "0" gives 4 (Shape_Unknown), "1"
                    ' gives 3 (Shape_Point), "3" gives 1 (Shape_Line), "5" gives 2
                    ' (Shape_Polygon), and any other value gives 0 (Folder_Yellow).
                    Select Case e.Wert("Geometrietyp").ToString
                        Case "0" : nImage = 4 'kein Geometrie Objekt Vorhanden
                        Case "1" : nImage = 3
                        Case "3" : nImage = 1
                        Case "5" : nImage = 2
                        Case Else : nImage = 0
                    End Select
                    e.Bildnummer = nImage
                    e.Umbrechen = False  'nicht umbrechen
                Case "Ortsbezeichnung_Parent".ToLower
                    ' A target flagged as a group always shows the folder icon (index 0); only
                    ' non-group targets use the geometry mapping.
                    If CBool(e.Wert("Flag_Group_Parent")) <> bFlag_Group Then
                        Select Case e.Wert("Geometrietyp_Parent").ToString
                            Case "0" : nImage = 4
                            Case "1" : nImage = 3
                            Case "3" : nImage = 1
                            Case "5" : nImage = 2
                            Case Else : nImage = 0
                        End Select
                    Else
                        nImage = 0
                    End If
                    e.Bildnummer = nImage
                    e.Umbrechen = False  'nicht umbrechen
            End Select
        End If
    End Sub
#End Region

End Class
End Namespace
