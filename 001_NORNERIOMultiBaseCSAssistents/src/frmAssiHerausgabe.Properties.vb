' Turns the state of the wizard's controls into typed values: filter lists parsed from ListView
' item tags, export-format flags gated by Modus, a year range, buffer and EPSG settings, and
' polygon filter geometries. Assigning Modus runs UpdateDesign, and assigning either
' export-permission flag runs FillCombos, so both setters change the form as a side effect. The
' constructor sets page texts, icons and tooltips, and locks the Herausgabe checkboxes for users
' without CanDisableHerausgabe; it ends by calling ClearGeometries. LoadUserData and SaveUserData
' mirror the same set of controls to registry settings keyed by AppTitle and cRegistryName.
' ClearObjects disposes the cached search forms.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NetTopologySuite.Geometries

Partial Public Class frmAssiHerausgabe
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm


    ''' <summary>
    ''' Starts as Unbekannt, and IsExport_SHP and IsExport_MBCEX return False for that mode, so no
    ''' shape or MBCEX export is reported until a mode is assigned.
    ''' </summary>
    Private _Modus As eModus_Herausgabe = eModus_Herausgabe.Unbekannt
    ''' <summary>
    ''' Raw filter geometries; FilterGeometries reads them on every access and applies buffering and
    ''' the polygon-only selection there, so stored entries are never pre-filtered.
    ''' </summary>
    Private _Geometries As New List(Of NetTopologySuite.Geometries.Geometry)


    ''' <summary>
    ''' The setter calls FillCombos on every assignment, even when the value is unchanged; the
    ''' getter has no side effect.
    ''' </summary>
    Public Property AllowExportShape As Boolean
        Get
            Return _AllowExportShape
        End Get
        Set(value As Boolean)
            _AllowExportShape = value
            FillCombos()
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as AllowExportShape: each assignment refills the combos through FillCombos.
    ''' </summary>
    Public Property AllowExportMBCX As Boolean
        Get
            Return _AllowExportMBCX
        End Get
        Set(value As Boolean)
            _AllowExportMBCX = value
            FillCombos()
        End Set
    End Property
    ''' <summary>
    ''' Each assignment calls UpdateDesign, so setting Modus changes the form's layout, not just the
    ''' field.
    ''' </summary>
    Public Property Modus As eModus_Herausgabe
        Get
            Return _Modus
        End Get
        Set(value As eModus_Herausgabe)
            _Modus = value
            UpdateDesign()
        End Set
    End Property

    ''' <summary>
    ''' Yields IDs only while optFFHArtenBestimmte is checked; otherwise the result is an empty list
    ''' whatever lstFFHArten holds. Example: tag "ID_Art= 17" becomes "17" after Replace and Trim,
    ''' passes IsNumber, and adds 17 once. Non-numeric tags are skipped, and a repeated ID is added
    ''' only once. Every ListViewItem needs a non-Nothing Tag, since ToString is called on it.
    ''' </summary>
    Public ReadOnly Property Filter_ID_FFHArten As List(Of Integer)
        Get
            If optFFHArtenBestimmte.Checked Then
                Dim aList As New List(Of Integer)
                ' Items that are not ListViewItem are skipped through the TryCast check.
                For Each lItem In lstFFHArten.Items
                    Dim lLV = TryCast(lItem, ListViewItem)
                    If lLV IsNot Nothing Then
                        Dim lID As String = lLV.Tag.ToString.Replace("ID_Art=", "").Trim
                        If clsGlobalFunctions.IsNumber(lID) Then
                            If Not aList.Contains(CInt(lID)) Then aList.Add(CInt(lID))
                        End If
                    End If
                Next
                Return aList
            Else
                Return New List(Of Integer)
            End If

        End Get
    End Property
    ''' <summary>
    ''' Unlike Filter_ID_FFHArten there is no option check, so every tagged item in lstFFHUGs
    ''' counts. The text after "GUID_Ort=" is kept unvalidated, e.g. "GUID_Ort= ab12 " gives "ab12";
    ''' duplicates are dropped by case-sensitive string equality.
    ''' </summary>
    Public ReadOnly Property Filter_GUID_FFHUG As List(Of String)
        Get
            Dim aList As New List(Of String)
            For Each lItem In lstFFHUGs.Items
                Dim lLV = TryCast(lItem, ListViewItem)
                If lLV IsNot Nothing Then
                    Dim lID As String = lLV.Tag.ToString.Replace("GUID_Ort=", "").Trim
                    If Not aList.Contains(lID) Then aList.Add(lID)
                End If
            Next
            Return aList
        End Get
    End Property
    ''' <summary>
    ''' The whole tag, trimmed, is the MTB key; no prefix is removed and no format is checked.
    ''' </summary>
    Public ReadOnly Property Filter_MTBs As List(Of String)
        Get
            Dim aList As New List(Of String)
            For Each lItem In lstMTB.Items
                Dim lLV = TryCast(lItem, ListViewItem)
                If lLV IsNot Nothing Then
                    Dim lID As String = lLV.Tag.ToString.Trim
                    If Not aList.Contains(lID) Then aList.Add(lID)
                End If
            Next
            Return aList
        End Get
    End Property
    ''' <summary>
    ''' lstArten holds mixed tags; this returns True when any tag contains the exact text
    ''' "Störungsemfindliche Arten", as spelled here, so a tag spelled differently is not matched.
    ''' </summary>
    Public ReadOnly Property Filter_SensibleSpecies As Boolean
        Get
            For Each lItem In lstArten.Items
                Dim lLV = TryCast(lItem, ListViewItem)
                If lLV IsNot Nothing Then
                    Dim lID As String = lLV.Tag.ToString
                    If lID.Contains("Störungsemfindliche Arten") Then Return True
                End If
            Next
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Picks only tags containing "Schutzstatus" from the shared lstArten list and strips the
    ''' "Schutzstatus=" prefix; the remaining text is kept as is, deduplicated.
    ''' </summary>
    Public ReadOnly Property Filter_Schutzstatus As List(Of String)
        Get
            Dim aList As New List(Of String)
            For Each lItem In lstArten.Items
                Dim lLV = TryCast(lItem, ListViewItem)
                If lLV IsNot Nothing Then
                    Dim lID As String = lLV.Tag.ToString
                    If lID.Contains("Schutzstatus") Then
                        lID = lID.Replace("Schutzstatus=", "").Trim
                        If Not aList.Contains(lID) Then aList.Add(lID)
                    End If
                End If
            Next
            Return aList
        End Get
    End Property
    ''' <summary>
    ''' Picks tags containing "ID_Art" from lstArten; e.g. "ID_Art=42" yields 42, while a
    ''' non-numeric remainder is ignored.
    ''' </summary>
    Public ReadOnly Property Filter_ID_Arten As List(Of Integer)
        Get
            Dim aList As New List(Of Integer)
            For Each lItem In lstArten.Items
                Dim lLV = TryCast(lItem, ListViewItem)
                If lLV IsNot Nothing Then
                    Dim lID As String = lLV.Tag.ToString
                    If lID.Contains("ID_Art") Then
                        lID = lID.Replace("ID_Art=", "").Trim
                        If clsGlobalFunctions.IsNumber(lID) Then
                            If Not aList.Contains(CInt(lID)) Then aList.Add(CInt(lID))
                        End If
                    End If
                End If
            Next
            Return aList
        End Get
    End Property
    ''' <summary>
    ''' Matches "ID_Gruppe" as a substring; a tag "ID_SpezielleGruppe=…" does not contain it, so
    ''' special groups never leak into this list.
    ''' </summary>
    Public ReadOnly Property Filter_ID_Gruppe As List(Of Integer)
        Get
            Dim aList As New List(Of Integer)
            For Each lItem In lstArten.Items
                Dim lLV = TryCast(lItem, ListViewItem)
                If lLV IsNot Nothing Then
                    Dim lID As String = lLV.Tag.ToString
                    If lID.Contains("ID_Gruppe") Then
                        lID = lID.Replace("ID_Gruppe=", "").Trim
                        If clsGlobalFunctions.IsNumber(lID) Then
                            If Not aList.Contains(CInt(lID)) Then aList.Add(CInt(lID))
                        End If
                    End If
                End If
            Next
            Return aList
        End Get
    End Property
    ''' <summary>
    ''' Likewise "ID_SpezielleGruppe" is absent from plain "ID_Gruppe=…" tags, so the two group
    ''' lists stay separate even though both come from lstArten.
    ''' </summary>
    Public ReadOnly Property Filter_ID_SpezielleGruppe As List(Of Integer)
        Get
            Dim aList As New List(Of Integer)
            For Each lItem In lstArten.Items
                Dim lLV = TryCast(lItem, ListViewItem)
                If lLV IsNot Nothing Then
                    Dim lID As String = lLV.Tag.ToString
                    If lID.Contains("ID_SpezielleGruppe") Then
                        lID = lID.Replace("ID_SpezielleGruppe=", "").Trim
                        If clsGlobalFunctions.IsNumber(lID) Then
                            If Not aList.Contains(CInt(lID)) Then aList.Add(CInt(lID))
                        End If
                    End If
                End If
            Next
            Return aList
        End Get
    End Property
    Public ReadOnly Property AusgabePfad As String
        Get
            Return txtAusgabePath.Value.Trim
        End Get
    End Property
    ''' <summary>
    ''' Modus values whose numeric value lies in 1 to 5 return False; any other value falls through
    ''' to the checkbox state.
    ''' </summary>
    Public ReadOnly Property IsExport_PDF As Boolean
        Get
            Select Case _Modus
                Case 1 To 5
                    Return False
            End Select
            Return chkFormatMBCS.Checked
        End Get
    End Property
    ''' <summary>
    ''' Returns False for Unbekannt and FFHMonitoring; every other mode reports the shape-file
    ''' checkbox.
    ''' </summary>
    Public ReadOnly Property IsExport_SHP As Boolean
        Get
            Select Case _Modus
                Case eModus_Herausgabe.Unbekannt, eModus_Herausgabe.FFHMonitoring
                    Return False
            End Select
            Return chkFormatShapeFile.Checked
        End Get
    End Property
    Public ReadOnly Property IsExport_MBCEX As Boolean
        Get
            Select Case _Modus
                Case eModus_Herausgabe.Unbekannt, eModus_Herausgabe.FFHMonitoring
                    Return False
            End Select
            Return chkFormatMBCS.Checked
        End Get
    End Property
    ''' <summary>
    ''' CInt throws an InvalidCastException when the combo value is not numeric.
    ''' </summary>
    Public ReadOnly Property MindestToleranz As Integer
        Get
            Return CInt(cboMinTolerance.Value)
        End Get
    End Property
    ''' <summary>
    ''' A blank box gives 0; otherwise the text is converted implicitly, so "2015" gives 2015 and
    ''' non-numeric text raises a conversion error.
    ''' </summary>
    Public ReadOnly Property StartJahr As Integer
        Get
            If txtStartJahr.Value.Trim = "" Then Return 0
            Return txtStartJahr.Value
        End Get
    End Property

    ''' <summary>
    ''' A blank end year falls back to the start year, so a start of "2015" with no end gives the
    ''' range 2015 to 2015; both blank gives 0.
    ''' </summary>
    Public ReadOnly Property EndJahr As Integer
        Get
            If txtEndJahr.Value.Trim = "" Then
                If txtStartJahr.Value.Trim = "" Then Return 0
                Return txtStartJahr.Value
            Else
                Return txtEndJahr.Value
            End If
        End Get
    End Property
    ''' <summary>
    ''' For users without CanDisableHerausgabe the constructor forces this checkbox and the two
    ''' below checked and disabled, so these properties then always return True.
    ''' </summary>
    Public ReadOnly Property UseVerwendung_KeineHerausgabe As Boolean
        Get
            Return chkVerwendung_KeineHerausgabe.Checked
        End Get
    End Property
    Public ReadOnly Property UseVerwendung_Reduziert As Boolean
        Get
            Return chkVerwendung_Reduziert.Checked
        End Get
    End Property
    Public ReadOnly Property UseFFHReportForPeriod As Boolean
        Get
            Return chkFFHBerichtPeriod.Checked
        End Get
    End Property
    Public ReadOnly Property UseShortFFHReport As Boolean
        Get
            Return chkFFHBerichtKurz.Checked
        End Get
    End Property
    Public ReadOnly Property UseHerausgabe As Boolean
        Get
            Return chkHerausgabe.Checked
        End Get
    End Property
    Public ReadOnly Property FilterModusArten As Integer
        Get
            Return CInt(cboArtenModus.Value)
        End Get
    End Property
    ''' <summary>
    ''' Gives 0 when buffering is off; otherwise CInt of the combo value, which, unlike
    ''' FilterGeometries, is not checked with IsNumber first and throws on non-numeric text.
    ''' </summary>
    Public ReadOnly Property Puffer As Integer
        Get
            If chkAddBuffer.Checked Then Return CInt(cboBuffer.Value)
            Return 0
        End Get
    End Property
    Public ReadOnly Property ShapeFile As String
        Get
            Return txtShapeFile.Value
        End Get
    End Property
    Public ReadOnly Property ShapeFeld As String
        Get
            Return cboShapeField.Value
        End Get
    End Property
    Public ReadOnly Property ShapeWert As String
        Get
            Return cboShapeValue.Value
        End Get
    End Property
    ''' <summary>
    ''' The EPSG code picked for the filter shape file; ExportEPSG below comes from a separate combo
    ''' and is the one persisted by SaveUserData.
    ''' </summary>
    Public ReadOnly Property ShapeEPSG As Integer
        Get
            Return cboEPSGFilterShape.EPSG
        End Get
    End Property
    Public ReadOnly Property ExportEPSG As Integer
        Get
            Return cboEPSGExport.EPSG
        End Get
    End Property

    Public ReadOnly Property UseAllShapes As Boolean
        Get
            If optAllShapes.Checked Then Return True
            Return False
        End Get
    End Property
    Public ReadOnly Property UseUserGeometrys As Boolean
        Get
            If optRaeumlicherFilter.Checked Then Return True
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Builds a new list on every read by walking _Geometries in order. When chkAddBuffer is
    ''' checked and the buffer text is numeric, BufferGeometry is called for each geometry with the
    ''' fixed code 4326 and the width; then only Polygon and MultiPolygon geometries are kept, so
    ''' points, lines and collections are dropped.
    ''' </summary>
    Public ReadOnly Property FilterGeometries As List(Of NetTopologySuite.Geometries.Geometry)
        Get
            Dim aList As New List(Of NetTopologySuite.Geometries.Geometry)
            Dim lGIS As New NORNERIO.Standard.GIS.clsFunctions
            For Each lGeo In _Geometries
                If chkAddBuffer.Checked Then
                    If clsGlobalFunctions.IsNumber(cboBuffer.Value) Then
                        ' The code passed is always 4326, independent of ShapeEPSG and ExportEPSG.
                        lGIS.BufferGeometry(lGeo, 4326, CDbl(cboBuffer.Value))
                    End If
                End If
                Select Case lGeo.OgcGeometryType
                    Case OgcGeometryType.MultiPolygon, OgcGeometryType.Polygon
                        aList.Add(lGeo)
                End Select
            Next
            Return aList
        End Get
    End Property


    ''' <summary>
    ''' InitializeComponent must run before any control is touched, and _App must be assigned before
    ''' the icon lookups, which read _App.NetObjects.
    ''' </summary>
    Sub New(Application As clsApplication)
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        _App = Application
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        With Me.Page_Modus
            .Description = "Wählen Sie den Modus für die Herausgabe."
            .Title = "MultiBaseCS Herausgabeassistent"
        End With
        With Me.Page_MTB
            .Description = "Fügen Sie Messtischblätter und Quadranten für die Filterung hinzu."
            .Title = "MultiBaseCS Herausgabeassistent"
        End With
        With Me.Page_MonitoringUGs
            .Description = "Legen Sie fest, welche FFH-Untersuchungsgebiete exportiert werden sollen."
            .Title = "MultiBaseCS Herausgabeassistent"
        End With
        With Me.Page_Geometriequelle
            .Description = "Wählen Sie eine Quelle für Ihre Suchgeometrie aus."
            .Title = "MultiBaseCS Herausgabeassistent"
        End With
        With Me.Page_Shape_Datei
            .Description = "Wählen Sie eine Polygon Shape-Datei für die Filterung." & vbCrLf &
                "Geben Sie das Referenzsystem an, wenn dieses nicht erkannt wird."
            .Title = "MultiBaseCS Herausgabeassistent"
        End With
        With Me.Page_Shape_Feld_Wert
            .Description = "Wählen Sie über die Feld/Wert Kombination die gewünschten Parameter für die Filterung."
            .Title = "MultiBaseCS Herausgabeassistent"
        End With
        With Me.Page_RaemlicherFilter
            .Description = "Erstellen Sie eine Suchgeometrie."
            .Title = "MultiBaseCS Herausgabeassistent"
        End With
        With Me.Page_Puffer
            .Description = "Fügen Sie bei Bedarf einen Puffer hinzu."
            .Title = "MultiBaseCS Herausgabeassistent"
        End With
        With Me.Page_MonitoringArtenModus
            .Description = "Legen Sie fest, ob alle oder nur ausgewählte FFH-Arten exportiert werden sollen."
            .Title = "MultiBaseCS Herausgabeassistent"
        End With
        With Me.Page_MonitoringArten
            .Description = "Legen Sie fest, welche FFH-Arten exportiert werden sollen."
            .Title = "MultiBaseCS Herausgabeassistent"
        End With
        With Me.Page_Artenauswahl
            .Description = "Legen Sie bei Bedarf die Filterkriterien für die Herausgabe fest."
            .Title = "MultiBaseCS Herausgabeassistent"
        End With
        With Me.Page_Eigenschaften
            .Description = "Legen Sie weitere Herausgabeoptionen fest."
            .Title = "MultiBaseCS Herausgabeassistent"
        End With
        With Me.Page_MonitoringEigenschaften
            .Description = "Legen Sie weitere Herausgabeoptionen fest."
            .Title = "MultiBaseCS Herausgabeassistent"
        End With
        With Me.Page_Ausgabepfad
            .Description = "Legen Sie den Ausgabepfad und die Ausgabeformate fest."
            .Title = "MultiBaseCS Herausgabeassistent"
        End With
        With Me.Page_Zusammenfassung
            .Description = "Überprüfen Sie die Ausgabeparameter und starten Sie die Herausgabe."
            .Title = "MultiBaseCS Herausgabeassistent"
        End With

        ' Clear buttons get the clear-up icon and delete buttons the Delete icon, all fetched from
        ' the application's 16-pixel resource set.
        cmdFFHArtenClear.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.suggestion_clearup_16x16)
        cmdMTBClear.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.suggestion_clearup_16x16)
        cmdMTBDelete.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Delete)
        cmdFFHArtenDelete.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Delete)
        cmdFFHUGsClear.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.suggestion_clearup_16x16)
        cmdFFHUGsDelete.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Delete)
        cmdArtenClear.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.suggestion_clearup_16x16)
        cmdArtenDelete.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Delete)
        cmdDeleteSpatialQuery.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.suggestion_clearup_16x16)
        cmdSetSpatialQuery.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.kml_place)
        cmdPasteGeometry.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.paste_16x16)

        ' The species-list buttons start disabled, while the export EPSG combo starts enabled.
        cmdArtenClear.Enabled = False
        cmdArtenDelete.Enabled = False
        cmdArtenAddStoerungsempfindliche.Enabled = False
        cmdArtenAddArt.Enabled = False
        cmdArtenAddArtengruppe.Enabled = False
        cmdArtenAddSchutzstatus.Enabled = False
        cboEPSGExport.Enabled = True

        ' Users who may not disable Herausgabe get all three checkboxes checked and locked; other
        ' users get them enabled and keep the designer's checked state.
        If _App.User.CanDisableHerausgabe = False Then
            chkHerausgabe.Checked = True
            chkVerwendung_KeineHerausgabe.Checked = True
            chkVerwendung_Reduziert.Checked = True
            chkHerausgabe.Enabled = False
            chkVerwendung_KeineHerausgabe.Enabled = False
            chkVerwendung_Reduziert.Enabled = False
        Else
            chkHerausgabe.Enabled = True
            chkVerwendung_KeineHerausgabe.Enabled = True
            chkVerwendung_Reduziert.Enabled = True
        End If

        ToolTip.SetToolTip(cmdSetSpatialQuery, "Filtergeometrie Filter hinzufügen")
        ToolTip.SetToolTip(cmdDeleteSpatialQuery, "Filtergeometrien Filter löschen")
        ToolTip.SetToolTip(cmdPasteGeometry, "Filtergeometrie (WKT) aus Zwischenablage einfügen")

        ' Runs last, after controls and tooltips are set up.
        ClearGeometries()

    End Sub

    ''' <summary>
    ''' Restores settings stored by SaveUserData under AppTitle and cRegistryName. Checkbox defaults
    ''' are 0 for buffering and 1 for the others, matching the "1"/"0" strings SaveUserData writes.
    ''' The numeric combos are set only when the stored value passes IsNumber, so a missing or blank
    ''' entry leaves the designer value in place.
    ''' </summary>
    Private Sub LoadUserData()
        chkAddBuffer.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseBuffer", 0)
        chkFFHBerichtKurz.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseShortFFHReport", 1)
        chkFFHBerichtPeriod.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseFFHReportPeriod", 1)
        chkFormatMBCS.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseMBCEX", 1)
        chkFormatShapeFile.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseShapeFile", 1)
        txtAusgabePath.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Ausgabepfad", "")
        txtEndJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "EndJahr", "")
        txtStartJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StartJahr", "")
        txtEndJahrFFH.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "EndJahrFFH", "")
        txtStartJahrFFH.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StartJahrFFH", "")
        ' The setting is read twice, once to test it and once to assign it.
        If clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BufferWidth", "")) Then
            cboBuffer.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BufferWidth", "")
        End If
        If clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportEPSG", "")) Then
            cboEPSGExport.EPSG = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportEPSG", "4326")
        End If
        If clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MinTolerance", "")) Then
            cboMinTolerance.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MinTolerance", "")
        End If


        ' Brings the buffer combo's enabled state in line with the restored checkbox.
        cboBuffer.Enabled = chkAddBuffer.Checked
    End Sub
    ''' <summary>
    ''' Writes checkboxes as "1" or "0" and text and combo values raw, so an empty year box is
    ''' stored as empty and restored as empty by LoadUserData.
    ''' </summary>
    Private Sub SaveUserData()
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseBuffer", IIf(chkAddBuffer.Checked, "1", "0"))

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseShortFFHReport", IIf(chkFFHBerichtKurz.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseFFHReportPeriod", IIf(chkFFHBerichtPeriod.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseMBCEX", IIf(chkFormatMBCS.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseShapeFile", IIf(chkFormatShapeFile.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Ausgabepfad", txtAusgabePath.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "EndJahr", txtEndJahr.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StartJahr", txtStartJahr.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "EndJahrFFH", txtEndJahrFFH.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StartJahrFFH", txtStartJahrFFH.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BufferWidth", cboBuffer.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportEPSG", CInt(cboEPSGExport.EPSG))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MinTolerance", cboMinTolerance.Value)
    End Sub


    ''' <summary>
    ''' Disposes each cached search form that exists and sets its field to Nothing, so a second call
    ''' finds nothing to dispose and later code sees Nothing.
    ''' </summary>
    Private Sub ClearObjects()
        If _frmSearchArt IsNot Nothing Then
            _frmSearchArt.Dispose()
            _frmSearchArt = Nothing
        End If
        If _frmSearchGruppe IsNot Nothing Then
            _frmSearchGruppe.Dispose()
            _frmSearchGruppe = Nothing
        End If
        If _frmSearchSchutzstatus IsNot Nothing Then
            _frmSearchSchutzstatus.Dispose()
            _frmSearchSchutzstatus = Nothing
        End If
        If _frmSearchSpezGruppe IsNot Nothing Then
            _frmSearchSpezGruppe.Dispose()
            _frmSearchSpezGruppe = Nothing
        End If

    End Sub

End Class
