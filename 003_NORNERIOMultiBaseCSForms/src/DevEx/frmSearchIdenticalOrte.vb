Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.Forms.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NetTopologySuite.Geometries
Imports System.ComponentModel


Namespace DevEx
Public Class frmSearchIdenticalOrte

#Region "Deklarationen"

    Const cRegistryName As String = "Forms.frmSearchIdenticalOrte"
    Const cNearMeter As Double = 300.0

    Private ReadOnly _MenuHelfer As New clsContextMenu
    Private _ContextMenu As DevExpress.Utils.Menu.DXPopupMenu = Nothing

    Private _Progress As IProgressTask = Nothing

    Private _Num_Deleted As Integer = 0
    Private _Num_NoRights As Integer = 0

    Const CMNU_CopyValue = 10001
    Const CMNU_Aktion_None = 10002
    Const CMNU_Aktion_Delete = 10003
    Const CMNU_Aktion_Move = 10004
    Const CMNU_CopyGUID_Ort = 10005

    Public Property Application As clsApplication = Nothing
    Public Property GUIDs_Ort As New List(Of String)

    Private _Kandidatenzaehler As Integer = 0

    ''' <summary>
    ''' Entkernte Suchdaten für Ort-vergleichswerte
    ''' </summary>
    Public Structure udtSpatialItem
        Dim GUID_Ort As String
        Dim GUID_Ort_Identical As String
        Dim Ortsbezeichnung As String
        Dim Ortsbezeichnung_Identical As String
        Dim Pfad_Identical As String
        Dim Entfernung As Double
        Dim Beobachtungen As Integer
        Dim Beobachtungen_Identical As Integer
        Dim Geometrietyp As Integer
        Dim Geometrietyp_Identical As Integer
    End Structure

    ''' <summary>
    ''' Entkernte Suchdaten für Suchort-Werte
    ''' </summary>
    Private Structure udtSuchort
        Dim GUID_Ort As String
        Dim Ort As clsOrt
        Dim Beobachtungen As Integer
    End Structure
#End Region

    Public Sub New(Application As clsApplication)
        MyBase.new()
        InitializeComponent()
        Me.Application = Application
        Init()
    End Sub

    Private Sub Init()
        If Application Is Nothing Then
            Exit Sub
        End If
        With GridGroupingControl
            .AppTitle = Application.Version.AppTitle
            .RegistryName = cRegistryName

            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True

            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True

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

    Private Sub ContextMenu_Init()

        _ContextMenu = _MenuHelfer.MenueAnlegen(GridGroupingControl)

        _MenuHelfer.EintragAnlegen(_ContextMenu, CMNU_CopyValue, "Kopieren", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.CopyText), "Kopieren", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, CMNU_CopyGUID_Ort, "GUID_Ort kopieren (gefundener Ort)", Nothing, "Die GUID_Ort des gefundenen Ortes in die Zwischenablage kopieren", AddressOf Menu_Clicked)

        _MenuHelfer.TrennerSetzen(0)

        _MenuHelfer.EintragAnlegen(_ContextMenu, CMNU_Aktion_None, "Keine Aktion ausführen", Nothing, "Keine Aktion ausführen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, CMNU_Aktion_Delete, "gefundenen Ort löschen", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Database_Delete), "Löscht den gefundenen Ort und ersetzt den Ort in den Beobachtungsdaten durch den Suchort.", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, CMNU_Aktion_Move, "gefundenen Ort in den Suchort verschieben", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Database_MoveRight), "Verschiebt den gefundenen Ort als Unterort zum Suchort.", AddressOf Menu_Clicked)

        GridGroupingControl.ContextMenuDev = _ContextMenu

    End Sub

    Private Sub Menu_Clicked(sender As Object, e As EventArgs)

        Dim myTag As Object = Nothing
        Dim mnu As DevExpress.Utils.Menu.DXMenuItem

        mnu = TryCast(sender, DevExpress.Utils.Menu.DXMenuItem)
        If mnu IsNot Nothing Then
            myTag = mnu.Tag
        End If

        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(myTag) Then
            Exit Sub
        End If

        Select Case CInt(myTag)

            Case CMNU_CopyValue
                If GridGroupingControl.LastContextMenuValue <> "" Then Clipboard.SetText(GridGroupingControl.LastContextMenuValue)

            Case CMNU_CopyGUID_Ort
                CopyGUID_Ort()

            Case CMNU_Aktion_None
                SetAktion("", True)

            Case CMNU_Aktion_Move
                SetAktion("Verschieben", True)

            Case CMNU_Aktion_Delete
                SetAktion("Löschen", True)

        End Select

    End Sub

    Private Sub CopyGUID_Ort()

        Dim sBuilder As New System.Text.StringBuilder

        If GridGroupingControl.AnzahlAusgewaehlt = 0 Then
            Exit Sub
        End If

        For Each GUID_Ort As String In GridGroupingControl.SelectedValuesList("GUID_Ort_Identical")
            If sBuilder.Length > 0 Then
                sBuilder.Append(",")
            End If
            sBuilder.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GUID_Ort, "")), Application.Database.OLEDBConnection, ",", True))
        Next

        Clipboard.SetText(sBuilder.ToString)

    End Sub

    Private Sub SetAktion(NewAktion As String, SelectedItems As Boolean)
        If SelectedItems Then
            For Each datarow As DataRowView In GridGroupingControl.AusgewaehlteZeilen
                datarow("UseItem") = NewAktion
            Next
        Else
            For Each datarow As DataRowView In GridGroupingControl.Zeilen
                datarow("UseItem") = NewAktion
            Next
        End If
    End Sub

    ''' <summary>
    ''' Führt die eigentliche Suche aus
    ''' </summary>
    Public Function SearchOrte(Modus As clsEnums.eSearchSpatialOrte) As Boolean
        Select Case Modus
            Case clsEnums.eSearchSpatialOrte.Identical
                Return SearchOrte_Identical()
            Case clsEnums.eSearchSpatialOrte.Near
                Return SearchOrte_Near()
            Case clsEnums.eSearchSpatialOrte.Contains
                Return SearchOrte_Contains()
            Case clsEnums.eSearchSpatialOrte.Intersects
                Return SearchOrte_Intersects()
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Gemeinsame Suchschleife aller Modi: pro Suchort Kandidaten grob über den
    ''' clsSpatialQuery_Orte suchen und je Kandidat fein prüfen, was den Abstand
    ''' liefert. Nothing = nicht passend, 0 = identisch, sonst Abstand in Metern (Nähe).
    ''' </summary>
    Private Function SucheAusfuehren(Modus As clsEnums.eSearchSpatialOrte, Pruefung As Func(Of udtSuchort, Geometry, Double?)) As Boolean

        Dim oSpatial As New clsSpatialQuery_Orte(Application) With {
            .MerkeGeometrien = True
        }

        Dim oResult As New List(Of udtSpatialItem)
        Dim oSuchort As udtSuchort
        Dim BusyText = Fortschrittstext(Modus)
        Dim Nummer As Integer = 0
        Dim Abgebrochen As Boolean = False

        _Progress = ProgressService.Start(New clsProgressInfo() _
            With {.MinValue = 0, .MaxValue = GUIDs_Ort.Count, .Value = 0, .Increment = 1,
                  .Title = Ueberschrift(Modus),
                  .InfoText = BusyText,
                  .AllowCancel = True,
                  .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"})

        Try
            For Each Geometrie As String In GUIDs_Ort

                If Abgebrochen OrElse _Progress.IsCancelRequested Then
                    Exit For
                End If

                Nummer += 1

                oSuchort = New udtSuchort With {
                    .GUID_Ort = Geometrie,
                    .Ort = New clsOrt(Application, Geometrie, False)
                }

                If Not KandidatenSuchen(oSpatial, oSuchort, Modus) OrElse oSpatial.GUIDs_Orte_Result.Count = 0 Then
                    FortschrittSuchort(BusyText, GUIDs_Ort.Count, Nummer)
                    Continue For
                End If

                oSuchort.Beobachtungen = oSuchort.Ort.Count_Beobachtungen(0)

                With _Progress
                    .InfoText = $"{BusyText} (Suchort {Nummer} von {GUIDs_Ort.Count}, {oSpatial.GUIDs_Orte_Result.Count} Kandidaten)"
                    .MaxValue = oSpatial.GUIDs_Orte_Result.Count
                    .Value = 0
                    .Refresh()
                End With

                For i = 0 To oSpatial.GUIDs_Orte_Result.Count - 1

                    If Not KandidatSchritt() Then
                        Abgebrochen = True
                        Exit For
                    End If

                    Dim Geom_Result As String = oSpatial.GUIDs_Orte_Result(i)
                    Dim Geom_ResultGeometrie As Geometry = KandidatGeometrie(oSpatial, Geom_Result)
                    If Geom_ResultGeometrie Is Nothing Then
                        Continue For
                    End If

                    Dim Entfernung As Double? = 0.0
                    If Pruefung IsNot Nothing Then
                        Entfernung = Pruefung.Invoke(oSuchort, Geom_ResultGeometrie)
                    End If
                    If Not Entfernung.HasValue Then
                        Continue For
                    End If

                    TrefferAufnehmen(oResult, oSuchort, Geom_Result, Entfernung.Value)

                Next

                FortschrittSuchort(BusyText, GUIDs_Ort.Count, Nummer)

            Next
        Finally
            _Progress?.Finish()
            _Progress = Nothing
        End Try

        If oResult.Count = 0 Then
            Return False
        End If

        SetResult(oResult, Modus)
        Return True

    End Function

    Private Shared Function Ueberschrift(Modus As clsEnums.eSearchSpatialOrte) As String
        Select Case Modus
            Case clsEnums.eSearchSpatialOrte.Near
                Return "Räumlich nahe Orte"
            Case clsEnums.eSearchSpatialOrte.Intersects
                Return "Räumlich geschnittene Orte"
            Case clsEnums.eSearchSpatialOrte.Contains
                Return "Räumlich enthaltene Orte"
            Case Else
                Return "Räumlich identische Orte"
        End Select
    End Function

    Private Shared Function Fortschrittstext(Modus As clsEnums.eSearchSpatialOrte) As String
        Select Case Modus
            Case clsEnums.eSearchSpatialOrte.Near
                Return "Nahe Orte werden gesucht... Bitte warten..."
            Case clsEnums.eSearchSpatialOrte.Intersects
                Return "Geschnittene Orte werden gesucht... Bitte warten..."
            Case clsEnums.eSearchSpatialOrte.Contains
                Return "Enthaltene Orte werden gesucht... Bitte warten..."
            Case Else
                Return "Identische Orte werden gesucht... Bitte warten..."
        End Select
    End Function

    ''' <summary>
    ''' Grobe Kandidaten-Suche über den clsSpatialQuery_Orte; das Suchmodell
    ''' unterscheidet sich je Modus: enthält für Enthält, schneidet mit Puffer
    ''' für Nähe, schneidet für geschnittene und berührt/gleich für identische Orte.
    ''' </summary>
    Private Function KandidatenSuchen(oSpatial As clsSpatialQuery_Orte, Suchort As udtSuchort, Modus As clsEnums.eSearchSpatialOrte) As Boolean

        Dim Where As String = "tblGeometrie.Flag_Deleted=0" & " AND tblGeometrie.GUID_Ort <> " &
                NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Suchort.GUID_Ort, Application.Database.OLEDBConnection, ",", True)

        With oSpatial

            .ClearGeometrys()
            Select Case Modus
                Case clsEnums.eSearchSpatialOrte.Near
                    .AddGeometry(Suchort.Ort.Geometry, 4326, 400)
                    .SearchModeFilterAll = clsSpatialQuery_Orte.eSearchMode.Intersect

                Case clsEnums.eSearchSpatialOrte.Intersects
                    .AddGeometry(Suchort.Ort.Geometry, 4326, 0)
                    .SearchModeFilterAll = clsSpatialQuery_Orte.eSearchMode.Intersect

                Case clsEnums.eSearchSpatialOrte.Contains
                    .AddGeometry(Suchort.Ort.Geometry, 4326, 0)
                    .SearchModeFilterAll = clsSpatialQuery_Orte.eSearchMode.Contains
                Case Else
                    .AddGeometry(Suchort.Ort.Geometry, 4326, 1)
                    .SearchModeFilterAll = clsSpatialQuery_Orte.eSearchMode.Touches_and_Equals
                    Where &= " AND (tblGeometrie.Geometrietyp=" & Suchort.Ort.Geometrietyp &
                              " OR tblGeometrie.Geometrietyp=0 OR tblGeometrie.Geometrietyp IS NULL)"
            End Select
            .InsertToFilterTable = False
            .WhereClause = Where
            .IsShowProgress = False

        End With

        Return oSpatial.Filter_All(0)

    End Function

    ''' <summary>
    ''' Liefert die Geometrie eines Suchkandidaten aus dem Query-Cache; ist die
    ''' Geometrie dort fehlerhaft, wird der Ort gezielt nachgeladen.
    ''' </summary>
    Private Function KandidatGeometrie(oSpatial As clsSpatialQuery_Orte, GUID_Ort As String) As Geometry
        Dim Geometrie As Geometry = oSpatial.GeometrieResult(GUID_Ort)
        If Geometrie IsNot Nothing AndAlso Geometrie.IsValid Then
            Return Geometrie
        End If
        Dim Ort As New clsOrt(Application, GUID_Ort, False)
        Return Ort.Geometry
    End Function

    ''' <summary>
    ''' Ein Schritt im Fortschrittsbalken der Kandidatenprüfung; liefert False,
    ''' wenn der Benutzer die Verarbeitung abgebrochen hat.
    ''' </summary>
    Private Function KandidatSchritt() As Boolean
        _Progress?.PerformStep()
        _Kandidatenzaehler += 1
        If _Kandidatenzaehler Mod 25 = 0 Then
            System.Windows.Forms.Application.DoEvents()
        End If
        Return Not _Progress.IsCancelRequested
    End Function

    Private Sub FortschrittSuchort(Text As String, Anzahl As Integer, Nummer As Integer)
        With _Progress
            .InfoText = Text
            .MaxValue = Anzahl
            .Value = Nummer - 1
            .PerformStep()
        End With
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub TrefferAufnehmen(oResult As List(Of udtSpatialItem), Suchort As udtSuchort, GUID_Ort_Result As String, Entfernung As Double)
        Dim oOrt As New clsOrt(Application, GUID_Ort_Result, False)

        Dim oCurrentResult As udtSpatialItem = Nothing
        With oCurrentResult
            .GUID_Ort = Suchort.GUID_Ort
            .GUID_Ort_Identical = GUID_Ort_Result

            .Ortsbezeichnung = Suchort.Ort.Ortsbezeichnung
            .Ortsbezeichnung_Identical = oOrt.Ortsbezeichnung
            .Pfad_Identical = oOrt.Parents_Path

            .Beobachtungen = Suchort.Beobachtungen
            .Beobachtungen_Identical = oOrt.Count_Beobachtungen(0)

            .Entfernung = Entfernung
            .Geometrietyp = Suchort.Ort.Geometrietyp
            .Geometrietyp_Identical = oOrt.Geometrietyp

        End With
        oResult.Add(oCurrentResult)
    End Sub

    Private Function SearchOrte_Intersects() As Boolean
        Const Modus = clsEnums.eSearchSpatialOrte.Intersects
        Return SucheAusfuehren(Modus,
                Function(oSuchort As udtSuchort, Geom_ResultGeometrie As Geometry) As Double?
                    If Not clsVorbereitet.Schneidet(oSuchort.Ort.Geometry, Geom_ResultGeometrie) Then
                        Return Nothing
                    End If
                    Return 0  ' Schneidende Geometrien nicht identisch, aber passend geschnitten
                End Function)
    End Function

    Private Function SearchOrte_Contains() As Boolean
        Const Modus = clsEnums.eSearchSpatialOrte.Contains
        Return SucheAusfuehren(Modus, Nothing) 'keine Feinprüfung, Contains wird über den Filter abgebildet
    End Function

    Private Function SearchOrte_Identical() As Boolean
        Const Modus = clsEnums.eSearchSpatialOrte.Identical
        Return SucheAusfuehren(Modus,
                Function(oSuchort As udtSuchort, Geom_ResultGeometrie As Geometry) As Double?
                    If Not GeometrieIdentisch(oSuchort.Ort.Geometry, Geom_ResultGeometrie) Then
                        Return Nothing
                    End If
                    Return 0  ' Identische Geometrie, Abstand = 0
                End Function)
    End Function

    ''' <summary>
    ''' Berechnet den Abstand zweier Geometrien in Metern. Die Geometrien werden als Kopie
    ''' in eine metrische Projektion gebracht und dann die Distanz berechnet; die projizierte
    ''' Suchgeometrie wird je Suchort nur einmal erzeugt. Konnte nicht projiziert werden oder
    ''' liegt der Abstand über cNearMeter, wird Nothing zurückgegeben.
    ''' </summary>
    Private Function SearchOrte_Near() As Boolean
        Const Modus = clsEnums.eSearchSpatialOrte.Near
        Dim GUID_Ort_Projiziert As String = ""
        Dim Geometrie_Projiziert As Geometry = Nothing
        Return SucheAusfuehren(Modus,
                Function(oSuchort As udtSuchort, Geom_ResultGeometrie As Geometry) As Double?
                    If GUID_Ort_Projiziert <> oSuchort.GUID_Ort Then
                        Geometrie_Projiziert = Application.NetObjects.GISFunctions.CopyGeometrie(oSuchort.Ort.Geometry)
                        If Not Application.NetObjects.Projection.ProjectGeometry(Geometrie_Projiziert, 4326, 3035) Then
                            Geometrie_Projiziert = Nothing
                        End If
                        GUID_Ort_Projiziert = oSuchort.GUID_Ort
                    End If
                    If Geometrie_Projiziert Is Nothing Then
                        Return Nothing
                    End If
                    Dim Vergleich As Geometry = Application.NetObjects.GISFunctions.CopyGeometrie(Geom_ResultGeometrie)
                    If Not Application.NetObjects.Projection.ProjectGeometry(Vergleich, 4326, 3035) Then
                        Return Nothing
                    End If
                    Dim Entfernung As Double = clsVorbereitet.Abstand(Geometrie_Projiziert, Vergleich)
                    If Entfernung > cNearMeter Then
                        Return Nothing
                    End If
                    Return Entfernung
                End Function)
    End Function

    ''' <summary>
    ''' Prüft, ob zwei Geometrien identisch sind: gleicher Geometrietyp, gleiche Fläche
    ''' bzw. Länge (Toleranz 0,1 %), gleiche Punktanzahl und auf 4 Nachkommastellen
    ''' gleiche Koordinaten.
    ''' </summary>
    Private Shared Function GeometrieIdentisch(Geometrie As Geometry, Vergleich As Geometry) As Boolean

        If Geometrie.OgcGeometryType <> Vergleich.OgcGeometryType Then
            Return False
        End If

        Select Case Geometrie.OgcGeometryType
            Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                If Not MassGleich(Geometrie.Area, Vergleich.Area) Then
                    Return False
                End If
            Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString
                If Not MassGleich(Geometrie.Length, Vergleich.Length) Then
                    Return False
                End If
        End Select

        If Geometrie.NumPoints <> Vergleich.NumPoints Then
            Return False
        End If

        Return KoordinatenGleich(Geometrie, Vergleich)

    End Function

    Private Shared Function MassGleich(Mass As Double, Vergleich As Double) As Boolean
        Return Math.Abs(Mass - Vergleich) <= 0.001 * Math.Max(Math.Abs(Mass), Math.Abs(Vergleich))
    End Function

    Private Shared Function KoordinatenGleich(Geometrie As Geometry, Vergleich As Geometry) As Boolean

        Dim Cord_Geometrie() As Coordinate = Geometrie.Coordinates
        Dim Cord_Vergleich() As Coordinate = Vergleich.Coordinates

        If Cord_Geometrie.Length <> Cord_Vergleich.Length Then
            Return False
        End If

        For i = 0 To Cord_Geometrie.Length - 1
            If Math.Round(Cord_Geometrie(i).X, 4) <> Math.Round(Cord_Vergleich(i).X, 4) Then
                Return False
            End If
            If Math.Round(Cord_Geometrie(i).Y, 4) <> Math.Round(Cord_Vergleich(i).Y, 4) Then
                Return False
            End If
        Next

        Return True

    End Function

    Private Sub SetImageLists()
        If GridGroupingControl.SpalteBildliste("Ortsbezeichnung") Is Nothing Then
            GridGroupingControl.SpalteBildliste("Ortsbezeichnung") = CreateImageList()
        End If
        If GridGroupingControl.SpalteBildliste("Ortsbezeichnung_Identical") Is Nothing Then
            GridGroupingControl.SpalteBildliste("Ortsbezeichnung_Identical") = CreateImageList()
        End If
    End Sub

    Private Function CreateImageList() As ImageList
        Dim Result As New ImageList
        With Result
            .ColorDepth = ColorDepth.Depth32Bit
            .ImageSize = New Size(19, 16)
            .Images.Add("Folder_Yellow", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Folder_Yellow_19))
            .Images.Add("Shape_Line", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Line_19))
            .Images.Add("Shape_Polygon", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Polygon_19))
            .Images.Add("Shape_Point", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Point_19))
            .Images.Add("Shape_Unknown", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_19))
            .Images.Add("Folder_Green", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Folder_Blue_19))
            .Images.Add("Folder_Gray", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Folder_Blank_19))
            .Images.Add("Shape_Line_Gray", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Line_Cyan_19))
            .Images.Add("Shape_Polygon_Gray", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Polygon_Cyan_19))
            .Images.Add("Shape_Point_Gray", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Point_Cyan_19))
            .Images.Add("Shape_Unknown_Gray", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Cyan_19))
            .Images.Add("Data_Out", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Data_Out_19))
            .Images.Add("Certificate", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Certificate_19))
        End With
        Return Result
    End Function


    Private Sub SetGridOptions()
        With GridGroupingControl
            .FilterBarModus = GridEx.eFilterBarModus.Specialized
            .IsShowFilterBar = False
            .IsUseAlternatingRowColor = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
        End With
    End Sub

    ''' <summary>
    ''' Results
    ''' </summary>
    Public Sub SetResult(oResult As List(Of udtSpatialItem), Modus As clsEnums.eSearchSpatialOrte)
        Dim dt As New DataTable()
        dt.Columns.Add(New DataColumn("UseItem", GetType(String)))
        dt.Columns.Add(New DataColumn("GUID_Ort", GetType(String)))
        dt.Columns.Add(New DataColumn("GUID_Ort_Identical", GetType(String)))
        dt.Columns.Add(New DataColumn("Ortsbezeichnung", GetType(String)))
        dt.Columns.Add(New DataColumn("Beobachtungen", GetType(Integer)))
        dt.Columns.Add(New DataColumn("Ortsbezeichnung_Identical", GetType(String)))
        dt.Columns.Add(New DataColumn("Beobachtungen_Identical", GetType(Integer)))
        dt.Columns.Add(New DataColumn("Pfad_Identical", GetType(String)))
        dt.Columns.Add(New DataColumn("Entfernung", GetType(Integer)))
        dt.Columns.Add(New DataColumn("Geometrietyp", GetType(Integer)))
        dt.Columns.Add(New DataColumn("Geometrietyp_Identical", GetType(Integer)))

        For Each oItem As udtSpatialItem In oResult
            Dim drow As DataRow = dt.NewRow()
            With drow
                .Item("UseItem") = ""
                .Item("GUID_Ort") = oItem.GUID_Ort
                .Item("GUID_Ort_Identical") = oItem.GUID_Ort_Identical
                .Item("Ortsbezeichnung") = oItem.Ortsbezeichnung
                .Item("Ortsbezeichnung_Identical") = oItem.Ortsbezeichnung_Identical
                .Item("Pfad_Identical") = oItem.Pfad_Identical
                .Item("Beobachtungen") = oItem.Beobachtungen
                .Item("Beobachtungen_Identical") = oItem.Beobachtungen_Identical
                .Item("Entfernung") = CInt(oItem.Entfernung)
                .Item("Geometrietyp") = oItem.Geometrietyp
                .Item("Geometrietyp_Identical") = oItem.Geometrietyp_Identical
            End With
            dt.Rows.Add(drow)
        Next

        SetGridOptions()

        With GridGroupingControl
            .IsReadOnly = True
            .BeginUpdate()
            .RegistryType = CStr(CInt(Modus))

            .ExcludeColumns.Add("GUID_Ort")
            .ExcludeColumns.Add("GUID_Ort_Identical")
            .ExcludeColumns.Add("Geometrietyp")
            .ExcludeColumns.Add("Geometrietyp_Identical")
            .ColumnCaptions_Set("UseItem", "Aktion")
            .ColumnCaptions_Set("Ortsbezeichnung", "Suchort")
            .ColumnCaptions_Set("Beobachtungen", "Beobachtungen Suchort")
            Select Case Modus
                Case clsEnums.eSearchSpatialOrte.Near
                    .ColumnCaptions_Set("Ortsbezeichnung_Identical", "naher Ort")
                    .ColumnCaptions_Set("Pfad_Identical", "Pfad naher Ort")
                    .ColumnCaptions_Set("Beobachtungen_Identical", "Beobachtungen naher Ort")
                    .ExcludeColumns.Remove("Entfernung")

                Case clsEnums.eSearchSpatialOrte.Intersects
                    .ColumnCaptions_Set("Ortsbezeichnung_Identical", "geschnittener Ort")
                    .ColumnCaptions_Set("Pfad_Identical", "Pfad geschnittener Ort")
                    .ColumnCaptions_Set("Beobachtungen_Identical", "Beobachtungen geschnittener Ort")
                    .ExcludeColumns.Add("Entfernung")

                Case clsEnums.eSearchSpatialOrte.Identical
                    .ColumnCaptions_Set("Ortsbezeichnung_Identical", "identischer Ort")
                    .ColumnCaptions_Set("Pfad_Identical", "Pfad identischer Ort")
                    .ColumnCaptions_Set("Beobachtungen_Identical", "Beobachtungen identischer Ort")
                    .ExcludeColumns.Add("Entfernung")

                Case clsEnums.eSearchSpatialOrte.Contains
                    .ColumnCaptions_Set("Ortsbezeichnung_Identical", "enthaltener Ort")
                    .ColumnCaptions_Set("Pfad_Identical", "Pfad enthaltener Ort")
                    .ColumnCaptions_Set("Beobachtungen_Identical", "Beobachtungen enthaltener Ort")
                    .ExcludeColumns.Add("Entfernung")

            End Select
            Root.Text = Ueberschrift(Modus)

            .SetDataSource(dt, False, True)

        End With

        SetImageLists()

        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        Dim oErrorList As New System.Text.StringBuilder
        Dim NumOfSchritte As Integer = 0
        ' A pair found in both directions (A-B and B-A) must not act on a place already replaced.
        Dim Bearbeitet As New HashSet(Of String)

        _Num_Deleted = 0
        _Num_NoRights = 0

        For Each drow As DataRowView In GridGroupingControl.Zeilen
            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drow("UseItem"), "").ToString.Trim = "" Then
                'nix tun
            Else
                NumOfSchritte += 1
            End If
        Next

        _Progress = ProgressService.Start(New clsProgressInfo() _
            With {.MinValue = 0, .MaxValue = NumOfSchritte, .Value = 0,
                  .InfoText = "Ausgewählte Orte werden gelöscht... Bitte warten...",
                  .AllowCancel = True,
                  .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"})

        For Each drow As DataRowView In GridGroupingControl.Zeilen

            If _Progress.IsCancelRequested Then
                _Progress?.Finish()
                Exit For
            End If

            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drow("UseItem"), "").ToString.Trim = "" Then
                'nix tun
            Else
                If Not (NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(CStr(drow("GUID_Ort"))) AndAlso NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(CStr(drow("GUID_Ort_Identical")))) Then
                    Continue For
                End If
                If Bearbeitet.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(CStr(drow("GUID_Ort")))) OrElse Not Bearbeitet.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(CStr(drow("GUID_Ort_Identical")))) Then Continue For

                Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(drow("UseItem"), "").ToString.Trim.ToLower
                    Case "Verschieben".ToLower
                        MoveOrt(CStr(drow("GUID_Ort_Identical")), CStr(drow("GUID_Ort")))
                    Case "Löschen".ToLower
                        DeleteOrt(CStr(drow("GUID_Ort_Identical")), CStr(drow("GUID_Ort")))
                End Select

                _Progress?.PerformStep()
                System.Windows.Forms.Application.DoEvents()
            End If
        Next

        _Progress?.Finish()
        _Progress = Nothing

        Select Case _Num_Deleted
            Case 0
                oErrorList.Append("Es wurden keine Orte gelöscht oder verschoben.")
            Case 1
                oErrorList.Append("Es wurde 1 Ort gelöscht oder verschoben.")
            Case Else
                oErrorList.Append("Es wurden " & _Num_Deleted & " Orte gelöscht oder verschoben.")
        End Select

        If _Num_NoRights > 0 Then
            oErrorList.Append(System.Environment.NewLine & System.Environment.NewLine)
            Select Case _Num_NoRights
                Case 1
                    oErrorList.Append("1 Ort konnte nicht gelöscht oder verschoben werden, da Sie keine Rechte dafür besitzen.")
                Case Else
                    oErrorList.Append(_Num_NoRights & " Orte konnten nicht gelöscht oder verschoben werden, da Sie keine Rechte dafür besitzen.")
            End Select
        End If

        Application.ShowMsgBox_Info("Identische Orte bearbeitet", oErrorList.ToString)

        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub MoveOrt(GUID_Ort_Move As String, GUID_Ort_NewParent As String)

        Dim oOrt As clsOrt
        Dim Meldung As String = ""

        If Not NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.CanEditOrt(Application, GUID_Ort_Move, Application.NetObjects.Functions.GetGUID_User("tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort_Move, Application.Database.OLEDBConnection, ",", True), Application), Meldung, False, Nothing, -1) Then
            _Num_NoRights += 1
        Else

            oOrt = New clsOrt(Application, GUID_Ort_Move, False)
            oOrt.GUID_Parent = GUID_Ort_NewParent

            If oOrt.Store(False) Then
                _Num_Deleted += 1
            End If
        End If

    End Sub

    Private Sub DeleteOrt(GUID_Ort_Delete As String, GUID_Ort_Replace As String)

        Dim oOrt As clsOrt
        Dim Meldung As String = ""

        If Not NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.CanEditOrt(Application, GUID_Ort_Delete, Application.NetObjects.Functions.GetGUID_User("tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort_Delete, Application.Database.OLEDBConnection, ",", True), Application), Meldung, False, Nothing, -1) Then
            _Num_NoRights += 1
        Else

            oOrt = New clsOrt(Application, GUID_Ort_Delete, False)

            Meldung = ""
            If Not oOrt.CanDelete(Meldung) Then
                _Num_NoRights += 1
            Else
                If oOrt.Delete(GUID_Ort_Replace, False) Then
                    _Num_Deleted += 1
                End If
            End If

        End If

    End Sub

    Private Sub GridGroupingControl_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles GridGroupingControl.ContextMenuOeffnet

        Select Case GridGroupingControl.AnzahlAusgewaehlt
            Case 0
                _MenuHelfer.Eintrag(CMNU_CopyGUID_Ort).Caption = "GUID_Ort kopieren (gefundener Ort)"
            Case 1
                _MenuHelfer.Eintrag(CMNU_CopyGUID_Ort).Caption = "GUID_Ort kopieren (gefundener Ort)"
            Case Else
                _MenuHelfer.Eintrag(CMNU_CopyGUID_Ort).Caption = "GUID_Ort kopieren (gefundener Ort, Liste)"
        End Select
        _MenuHelfer.Eintrag(CMNU_CopyGUID_Ort).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        _MenuHelfer.Eintrag(CMNU_CopyValue).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
        _MenuHelfer.Eintrag(CMNU_Aktion_Delete).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        _MenuHelfer.Eintrag(CMNU_Aktion_Move).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        _MenuHelfer.Eintrag(CMNU_Aktion_None).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0

    End Sub

    Private Sub GridGroupingControl_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren

        Dim Bildnummer As Integer = -1

        If e.IstZeilenkopf Then
            Exit Sub
        End If

        e.Schreibgeschuetzt = False

        Select Case e.Spaltenname.Trim.ToLower
            Case "Ortsbezeichnung".ToLower
                Select Case e.Wert("Geometrietyp").ToString
                    Case "0" 'eigentlich NULL
                        Bildnummer = 4
                    Case "1"
                        Bildnummer = 3
                    Case "3"
                        Bildnummer = 1
                    Case "5"
                        Bildnummer = 2
                    Case Else
                        Bildnummer = 0
                End Select
                e.Bildnummer = Bildnummer
                e.Umbrechen = False
            Case "Ortsbezeichnung_Identical".ToLower
                Select Case e.Wert("Geometrietyp_Identical").ToString
                    Case "0" 'eigentlich NULL
                        Bildnummer = 4
                    Case "1"
                        Bildnummer = 3
                    Case "3"
                        Bildnummer = 1
                    Case "5"
                        Bildnummer = 2
                    Case Else
                        Bildnummer = 0
                End Select
                e.Bildnummer = Bildnummer
                e.Umbrechen = False

        End Select

    End Sub

End Class
End Namespace
