' Exposes the settings of an export wizard form as typed properties that calling code reads,
' drawing each from the current state of the form's lists, combo boxes, text fields and option
' buttons. Species and grid filters are parsed from the Tag text of list items, and the spatial
' filter comes from the shared _Geometries collection. The constructor must run first: it stores
' the application object that the header buttons, registry access and description texts all read.
' LoadUserData and SaveUserData read and write the same registry keys in the same encoding. Lookup
' functions map the mode enums to German captions and descriptions.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables

Imports DevExpress.Utils
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils

Imports NetTopologySuite.Geometries
Imports System.ComponentModel

Namespace DevEx

    Partial Public Class frmAssiHerausgabe
        Inherits NORNERIO.Standard.Controls.DevEx.frmBase

        ''' <summary>
        ''' Gibt zurück, ob mindestens eine Geometrie keine Polygon-Geometrie enthält.
        ''' </summary>
        ''' <returns>True, wenn mindestens eine Linien- oder Kreis-Geometrie enthalten ist.</returns>
        Private ReadOnly Property HasNonPolygonGeometries As Boolean
            Get
                ' An empty collection counts as having no non-polygon geometries, so callers see
                ' False rather than True when no spatial filter is set.
                If _Geometries.Count = 0 Then
                    Return False
                End If

                ' Returns True on the first geometry that is not a Polygon or MultiPolygon.
                ' Because of Case Else, types not named here, such as MultiLineString or
                ' GeometryCollection, also count as non-polygon.
                For Each g As Geometry In _Geometries
                    Select Case g.OgcGeometryType
                        Case OgcGeometryType.LineString
                            Return True
                        Case OgcGeometryType.MultiPoint
                            Return True
                        Case OgcGeometryType.Point
                            Return True
                        ' Polygons and multipolygons are skipped, so the loop reaches the final
                        ' False only if every geometry is one of these two types.
                        Case OgcGeometryType.Polygon
                            Continue For
                        Case OgcGeometryType.MultiPolygon
                            Continue For
                        Case Else
                            Return True
                    End Select
                Next

                Return False
            End Get
        End Property

        Public ReadOnly Property Application As clsApplication
            Get
                Return _App
            End Get
        End Property

        ''' <summary>
        ''' The setter calls FillCombos after storing the flag, so anything FillCombos reads already
        ''' sees the new value.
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
        ''' Setting the mode stores it first and then calls UpdateDesign, so UpdateDesign reads the
        ''' new mode.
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
        ''' Builds the list from the Tag of each ListItem in lstMTB, trimmed and with duplicates
        ''' removed, in first-seen order. For example, the tags " 3611 " and "3611" give a single
        ''' entry "3611". Items that are not ListItem are skipped.
        ''' </summary>
        Public ReadOnly Property Filter_MTBs As List(Of String)
            Get
                Dim item As ListItem
                Dim found As New List(Of String)
                Dim val As String

                For Each RawObj As Object In lstMTB.Items
                    item = TryCast(RawObj, ListItem)
                    If item IsNot Nothing Then
                        val = item.Tag.ToString.Trim
                        If Not found.Contains(val) Then found.Add(val)
                    End If
                Next RawObj

                Return found
            End Get
        End Property

        ''' <summary>
        ''' True as soon as any ListItem tag in lstArten contains the marker text anywhere. This is
        ''' a substring test on the untrimmed tag, not an equality test.
        ''' </summary>
        Public ReadOnly Property Filter_SensibleSpecies As Boolean
            Get
                Dim item As ListItem
                Dim val As String

                For Each RawObj As Object In lstArten.Items
                    item = TryCast(RawObj, ListItem)
                    If item IsNot Nothing Then
                        val = item.Tag.ToString
                        If val.Contains("Störungsempfindliche Arten") Then Return True
                    End If
                Next RawObj

                Return False
            End Get
        End Property

        ''' <summary>
        ''' Tags containing "Schutzstatus" have every "Schutzstatus=" removed and are then trimmed.
        ''' For example, "Schutzstatus=RL1 " becomes "RL1". Values are collected once each, in
        ''' first-seen order.
        ''' </summary>
        Public ReadOnly Property Filter_Schutzstatus As List(Of String)
            Get
                Dim item As ListItem
                Dim found As New List(Of String)
                Dim val As String

                For Each RawObj As Object In lstArten.Items
                    item = TryCast(RawObj, ListItem)
                    If item IsNot Nothing Then
                        val = item.Tag.ToString
                        If val.Contains("Schutzstatus") Then
                            val = val.Replace("Schutzstatus=", "").Trim
                            If Not found.Contains(val) Then found.Add(val)
                        End If
                    End If
                Next RawObj

                Return found
            End Get
        End Property

        ''' <summary>
        ''' Tags containing "ID_Art" have the "ID_Art=" prefix removed. The rest is kept only if
        ''' clsGlobalFunctions.IsNumber accepts it, so "ID_Art=42" gives 42 and "ID_Art=x" is
        ''' dropped.
        ''' </summary>
        Public ReadOnly Property Filter_ID_Arten As List(Of Integer)
            Get
                Dim item As ListItem
                Dim found As New List(Of Integer)
                Dim val As String

                For Each RawObj As Object In lstArten.Items
                    item = TryCast(RawObj, ListItem)
                    If item IsNot Nothing Then
                        val = item.Tag.ToString
                        If val.Contains("ID_Art") Then
                            val = val.Replace("ID_Art=", "").Trim
                            If clsGlobalFunctions.IsNumber(val) Then
                                ' val is a String while the list holds Integer, so Contains and
                                ' Add rely on implicit conversion of the already number-checked
                                ' text.
                                If Not found.Contains(val) Then found.Add(val)
                            End If
                        End If
                    End If
                Next RawObj

                Return found
            End Get
        End Property

        ''' <summary>
        ''' Same parsing as Filter_ID_Arten, but for tags of the form "ID_Gruppe=&lt;number&gt;".
        ''' Numeric values are collected once each in list order, and non-numeric remainders are
        ''' skipped.
        ''' </summary>
        Public ReadOnly Property Filter_ID_Gruppe As List(Of Integer)
            Get
                Dim item As ListItem
                Dim found As New List(Of Integer)
                Dim val As String

                For Each RawObj As Object In lstArten.Items
                    item = TryCast(RawObj, ListItem)
                    If item IsNot Nothing Then
                        val = item.Tag.ToString
                        If val.Contains("ID_Gruppe") Then
                            val = val.Replace("ID_Gruppe=", "").Trim
                            If clsGlobalFunctions.IsNumber(val) Then
                                If Not found.Contains(val) Then found.Add(val)
                            End If
                        End If
                    End If
                Next RawObj

                Return found
            End Get
        End Property

        ''' <summary>
        ''' Same parsing for tags of the form "ID_SpezielleGruppe=&lt;number&gt;". Only remainders
        ''' accepted by IsNumber are kept, without duplicates.
        ''' </summary>
        Public ReadOnly Property Filter_ID_SpezielleGruppe As List(Of Integer)
            Get
                Dim item As ListItem
                Dim found As New List(Of Integer)
                Dim val As String

                For Each RawObj As Object In lstArten.Items
                    item = TryCast(RawObj, ListItem)
                    If item IsNot Nothing Then
                        val = item.Tag.ToString
                        If val.Contains("ID_SpezielleGruppe") Then
                            val = val.Replace("ID_SpezielleGruppe=", "").Trim
                            If clsGlobalFunctions.IsNumber(val) Then
                                If Not found.Contains(val) Then found.Add(val)
                            End If
                        End If
                    End If
                Next RawObj

                Return found
            End Get
        End Property

        ''' <summary>
        ''' The path is trimmed, so leading or trailing spaces typed into the field never reach the
        ''' export.
        ''' </summary>
        Public ReadOnly Property AusgabePfad As String
            Get
                Return txtAusgabePath.Value.Trim
            End Get
        End Property

        ''' <summary>
        ''' Every mode listed in this Case returns False before the format combo is read. Any other
        ''' mode decides by whether cboFormatMBCS is "1".
        ''' </summary>
        Public ReadOnly Property IsExport_PDF As Boolean
            Get
                Select Case _Modus
                    Case eModus_Herausgabe.Artenliste_MTB, eModus_Herausgabe.Artenliste_Shape, eModus_Herausgabe.Punktgenau_MTB, eModus_Herausgabe.Punktgenau_Shape, eModus_Herausgabe.Punktgenau_Shape_Erweitert
                        Return False
                End Select

                Return cboFormatMBCS.Value = "1"
            End Get
        End Property

        ''' <summary>
        ''' Both Artenliste modes never export a shape file. All other modes follow
        ''' cboFormatShapeFile being "1".
        ''' </summary>
        Public ReadOnly Property IsExport_SHP As Boolean
            Get
                Select Case _Modus
                    Case eModus_Herausgabe.Artenliste_MTB, eModus_Herausgabe.Artenliste_Shape
                        Return False
                End Select

                Return cboFormatShapeFile.Value = "1"
            End Get
        End Property

        ''' <summary>
        ''' Both Artenliste modes never export this format. All other modes follow cboFormatMBCS
        ''' being "1".
        ''' </summary>
        Public ReadOnly Property IsExport_MBS As Boolean
            Get
                Select Case _Modus
                    Case eModus_Herausgabe.Artenliste_MTB, eModus_Herausgabe.Artenliste_Shape
                        Return False
                End Select

                Return cboFormatMBCS.Value = "1"
            End Get
        End Property


        ''' <summary>
        ''' The combo value is converted to Integer implicitly when returned.
        ''' </summary>
        Public ReadOnly Property MindestToleranz As Integer
            Get
                Return cboMinTolerance.Value
            End Get
        End Property

        ''' <summary>
        ''' A blank or whitespace-only field gives 0. Otherwise the text is converted to Integer
        ''' implicitly.
        ''' </summary>
        Public ReadOnly Property StartJahr As Integer
            Get
                If txtStartJahr.Value.Trim = "" Then
                    Return 0
                Else
                    Return txtStartJahr.Value
                End If
            End Get
        End Property

        ''' <summary>
        ''' A blank end year falls back to the start year, so a single-year filter needs only the
        ''' start field. For example, start "2015" with an empty end gives 2015. If both are blank,
        ''' the result is 0.
        ''' </summary>
        Public ReadOnly Property EndJahr As Integer
            Get
                If txtEndJahr.Value.Trim = "" Then
                    If txtStartJahr.Value.Trim = "" Then
                        Return 0
                    Else
                        Return txtStartJahr.Value
                    End If
                Else
                    Return txtEndJahr.Value
                End If
            End Get
        End Property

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

        Public ReadOnly Property UseHerausgabe As Boolean
            Get
                Return chkHerausgabe.Checked
            End Get
        End Property

        Public ReadOnly Property FilterModusArten As Integer
            Get
                Return cboArtenModus.Value
            End Get
        End Property

        ''' <summary>
        ''' The width is returned only while cboAddBuffer is "1". With buffering switched off, the
        ''' result is 0 whatever cboBuffer holds.
        ''' </summary>
        Public ReadOnly Property Puffer As Integer
            Get
                If cboAddBuffer.Value = "1" Then
                    Return cboBuffer.Value
                Else
                    Return 0
                End If
            End Get
        End Property

        Public ReadOnly Property ShapeFile As String
            Get
                Return txtShapeFile.Value
            End Get
        End Property

        ''' <summary>
        ''' A combo with no selection returns an empty string instead of Nothing, so callers can
        ''' compare without a null check.
        ''' </summary>
        Public ReadOnly Property ShapeFeld As String
            Get
                If cboShapeField.Value Is Nothing Then Return "" Else Return cboShapeField.Value
            End Get
        End Property

        Public ReadOnly Property ShapeWert As String
            Get
                If cboShapeValue.Value Is Nothing Then Return "" Else Return cboShapeValue.Value
            End Get
        End Property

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

        ''' <summary>
        ''' Reflects only the optAllShapes option button. Returns True when it is checked and False
        ''' otherwise.
        ''' </summary>
        Public ReadOnly Property UseAllShapes As Boolean
            Get
                If optAllShapes.Checked Then Return True Else Return False
            End Get
        End Property

        ''' <summary>
        ''' Reflects only the optRaeumlicherFilter option button. Returns True when it is checked
        ''' and False otherwise.
        ''' </summary>
        Public ReadOnly Property UseUserGeometrys As Boolean
            Get
                If optRaeumlicherFilter.Checked Then Return True Else Return False
            End Get
        End Property

        ''' <summary>
        ''' Walks _Geometries in order and, when buffering is on with a numeric width, calls
        ''' BufferGeometry on each one with SRID 4326 and that width. Only Polygon and MultiPolygon
        ''' geometries go into the returned list, so points and lines are left out of the spatial
        ''' filter.
        ''' </summary>
        Public ReadOnly Property FilterGeometries As List(Of Geometry)
            Get
                Dim result As New List(Of Geometry)
                Dim GISFunc As New clsFunctions

                For Each g As Geometry In _Geometries

                    If cboAddBuffer.Value = "1" Then
                        ' A non-numeric width skips the buffer call for that geometry instead of
                        ' failing on CDbl.
                        If clsGlobalFunctions.IsNumber(cboBuffer.Value) Then
                            'Puffer selbst berechnen, weil ICD über NetTopologySuite geht und beim Puffern in KBS 3034 keine Polygone erzeugt.
                            GISFunc.BufferGeometry(g, 4326, CDbl(cboBuffer.Value))
                        End If
                    End If

                    ' The type test runs after the buffer step and looks at g itself.
                    If g.OgcGeometryType = OgcGeometryType.Polygon OrElse g.OgcGeometryType = OgcGeometryType.MultiPolygon Then result.Add(g)
                Next g

                Return result
            End Get
        End Property

        ''' <summary>
        ''' InitializeComponent must come first, because every following line touches designer
        ''' controls. _App must be assigned before KopfschaltflaechenAnlegen, which reads the image
        ''' resources from it.
        ''' </summary>
        Public Sub New(Application As clsApplication)
            InitializeComponent()

            _App = Application

            ' The header buttons are created here, before Freigeben below refers to them by their
            ' key constants.
            KopfschaltflaechenAnlegen()

            cmdMTBAdd.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Add)

            ' Both buttons of the filter-element group start disabled, as do the four add buttons
            ' below.
            Kopfschaltflaechen.Freigeben(grpFilterelemente, cKnopfArtenClear, False)
            Kopfschaltflaechen.Freigeben(grpFilterelemente, cKnopfArtenDelete, False)

            cmdArtenAddStoerungsempfindliche.Enabled = False
            cmdArtenAddArt.Enabled = False
            cmdArtenAddArtengruppe.Enabled = False
            cmdArtenAddSchutzstatus.Enabled = False

            cboEPSGExport.Enabled = True

            ' Shape-file input and all shapes are preselected as the starting choices of their
            ' option groups.
            optShapeFile.Checked = True
            optAllShapes.Checked = True

            ' All three release checkboxes start checked. Only users with CanDisableHerausgabe may
            ' change them; for everyone else they stay checked and locked.
            chkHerausgabe.Checked = True
            chkVerwendung_KeineHerausgabe.Checked = True
            chkVerwendung_Reduziert.Checked = True

            If Not _App.User.CanDisableHerausgabe Then
                chkHerausgabe.Enabled = False
                chkVerwendung_KeineHerausgabe.Enabled = False
                chkVerwendung_Reduziert.Enabled = False
            Else
                chkHerausgabe.Enabled = True
                chkVerwendung_KeineHerausgabe.Enabled = True
                chkVerwendung_Reduziert.Enabled = True
            End If

            ' ClearGeometries runs last, after all controls have been set up.
            ClearGeometries()
        End Sub

        ''' <summary>
        ''' Each header button gets an icon, a tooltip text and a key constant on its group. Other
        ''' code enables or disables the button through that key.
        ''' </summary>
        Private Sub KopfschaltflaechenAnlegen()
            Dim Ressourcen As clsRessourcen = _App.NetObjects.RessourcenFiles

            Kopfschaltflaechen.Anlegen(grpFilterelemente, Ressourcen.GetImage(eIcons16.Delete), "Auswahl entfernen", cKnopfArtenDelete)
            Kopfschaltflaechen.Anlegen(grpFilterelemente, Ressourcen.GetImage(eIcons16.Clear), "Filterelemente leeren", cKnopfArtenClear)

            Kopfschaltflaechen.Anlegen(grpRaeumlich, Ressourcen.GetImage(eIcons16.Polygon_Add), "Filtergeometrie hinzufügen", cKnopfSpatialSet)
            Kopfschaltflaechen.Anlegen(grpRaeumlich, Ressourcen.GetImage(eIcons16.Clear), "Filtergeometrien löschen", cKnopfSpatialDelete)
            Kopfschaltflaechen.Anlegen(grpRaeumlich, Ressourcen.GetImage(eIcons16.Paste), "Filtergeometrie (WKT) aus Zwischenablage einfügen", cKnopfSpatialPaste)

            Kopfschaltflaechen.Anlegen(grpMTBListe, Ressourcen.GetImage(eIcons16.Delete), "Auswahl entfernen", cKnopfMTBDelete)
            Kopfschaltflaechen.Anlegen(grpMTBListe, Ressourcen.GetImage(eIcons16.Clear), "Suchgebiet leeren", cKnopfMTBClear)
        End Sub

        ''' <summary>
        ''' Maps the flag onto the two layout visibility states Always and Never.
        ''' </summary>
        Private Sub SetzeSichtbar(Item As LayoutControlItem, Sichtbar As Boolean)
            If Sichtbar Then
                Item.Visibility = LayoutVisibility.Always
            Else
                Item.Visibility = LayoutVisibility.Never
            End If
        End Sub

        ''' <summary>
        ''' Only LayoutVisibility.Always counts as visible. Any other visibility state reads as
        ''' hidden.
        ''' </summary>
        Private Function IstSichtbar(Item As LayoutControlItem) As Boolean
            Return Item.Visibility = LayoutVisibility.Always
        End Function

        ''' <summary>
        ''' Reads each setting under the application title and cRegistryName. Buffering defaults to
        ''' off, while both output formats default to on. Each flag is stored as 0 or 1 and turned
        ''' back into the "1"/"0" strings the combos use.
        ''' </summary>
        Private Sub LoadUserData()
            cboAddBuffer.Value = If(CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseBuffer", 0)), "1", "0")
            cboFormatMBCS.Value = If(CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseMBCEX", 1)), "1", "0")
            cboFormatShapeFile.Value = If(CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseShapeFile", 1)), "1", "0")
            txtAusgabePath.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Ausgabepfad", "")
            txtEndJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "EndJahr", "")
            txtStartJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StartJahr", "")

            ' Buffer width, export EPSG and minimum tolerance are applied only when the stored
            ' value is numeric. Otherwise the controls keep their designer defaults. The "4326"
            ' fallback in the EPSG read applies only if that second read returns nothing.
            If clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BufferWidth", "")) Then cboBuffer.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BufferWidth", "")
            If clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportEPSG", "")) Then cboEPSGExport.EPSG = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportEPSG", "4326"))
            If clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MinTolerance", "")) Then cboMinTolerance.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MinTolerance", "")

            ' The width combo is enabled only while buffering is chosen, matching the rule used by
            ' Puffer.
            cboBuffer.Enabled = (cboAddBuffer.Value = "1")
        End Sub

        ''' <summary>
        ''' Writes the same keys that LoadUserData reads. The format and buffer flags are written as
        ''' "1" or "0", so CBool in LoadUserData turns them back into the same combo states.
        ''' </summary>
        Private Sub SaveUserData()
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseBuffer", IIf(cboAddBuffer.Value = "1", "1", "0"))
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseMBCEX", IIf(cboFormatMBCS.Value = "1", "1", "0"))
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseShapeFile", IIf(cboFormatShapeFile.Value = "1", "1", "0"))
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Ausgabepfad", txtAusgabePath.Value)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "EndJahr", txtEndJahr.Value)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StartJahr", txtStartJahr.Value)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BufferWidth", cboBuffer.Value)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportEPSG", CInt(cboEPSGExport.EPSG))
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MinTolerance", cboMinTolerance.Value)
        End Sub

        ''' <summary>
        ''' Disposes each of the four search forms if it exists and clears its field, so a second
        ''' call does nothing and later code can create fresh instances.
        ''' </summary>
        Private Sub ClearObjects()
            _frmSearchArt?.Dispose()
            _frmSearchArt = Nothing

            _frmSearchGruppe?.Dispose()
            _frmSearchGruppe = Nothing

            _frmSearchSchutzstatus?.Dispose()
            _frmSearchSchutzstatus = Nothing

            _frmSearchSpezGruppe?.Dispose()
            _frmSearchSpezGruppe = Nothing
        End Sub

        ''' <summary>
        ''' Returns the German help text for a mode, with the state name from _App.System.Bundesland
        ''' inserted into the red-list line. Modes not handled here return an empty string.
        ''' </summary>
        Public Function GetDescription_Modus_Herausgabe(Modus As eModus_Herausgabe) As String
            Select Case Modus
                Case eModus_Herausgabe.Artenliste_MTB
                    ' Describes a grouped species list for map sheets or quadrants, with no year
                    ' limit and a tolerance of quadrant grid or finer.
                    Return "Gibt eine gruppierte Artenliste für Messtischblätter oder Messtischblattquadranten zurück." & vbCrLf & vbCrLf &
                        "Folgende Datenfilter werden verwendet:" & vbCrLf & vbCrLf &
                        "Jahre: keine Einschränkung" & vbCrLf &
                        "Schutzstatus: Rote Liste " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(_App.System.Bundesland) & ", Natura2000 oder BNatSchG" & vbCrLf &
                        "Qualität: Geprüft: sicher, Geprüft: plausibel oder nicht geprüft" & vbCrLf &
                        "Verwendung: Ohne Einschränkung oder Herausgabe mit reduzierten Informationen" & vbCrLf &
                        "Toleranz: Raster Quadrant oder genauer"

                ' Same filters as the map-sheet list, but the area comes from a shape file and the
                ' tolerance must be a 16th quadrant or finer.
                Case eModus_Herausgabe.Artenliste_Shape
                    Return "Gibt eine gruppierte Artenliste für ein Gebiet zurück. Das Suchgebiet wird mit Hilfe einer Shape-Datei definiert." & vbCrLf & vbCrLf &
                        "Folgende Datenfilter werden verwendet:" & vbCrLf & vbCrLf &
                        "Jahre: keine Einschränkung" & vbCrLf &
                        "Schutzstatus: Rote Liste " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(_App.System.Bundesland) & ", Natura2000 oder BNatSchG" & vbCrLf &
                        "Qualität: Geprüft: sicher, Geprüft: plausibel oder nicht geprüft" & vbCrLf &
                        "Verwendung: Ohne Einschränkung oder Herausgabe mit reduzierten Informationen" & vbCrLf &
                        "Toleranz: Raster 16-tel Quadrant oder genauer"

                ' The start year is computed at call time as the current year minus 4. A call in
                ' year Y therefore shows "ab Y-4", and the text changes at each new year.
                Case eModus_Herausgabe.Punktgenau_MTB
                    Return "Gibt eine Shape-Datei oder eine MultiBaseCS-Datenbank mit Beobachtungsdaten für Messtischblätter oder Messtischblattquadranten zurück." & vbCrLf & vbCrLf &
                        "Folgende Datenfilter werden verwendet:" & vbCrLf & vbCrLf &
                        "Jahre: ab " & (Now.Year - 4) & vbCrLf &
                        "Schutzstatus: Rote Liste " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(_App.System.Bundesland) & ", Natura2000 oder BNatSchG" & vbCrLf &
                        "Störungsempfindliche Arten werden ausgeschlossen" & vbCrLf &
                        "Qualität: Geprüft: sicher, Geprüft: plausibel oder nicht geprüft" & vbCrLf &
                        "Verwendung: Ohne Einschränkung" & vbCrLf &
                        "Toleranz: genau 100 - 500 m oder genauer" & vbCrLf & vbCrLf &
                        "Bei der Ausgabe als Shape-Datei werden die bei den Beobachtungen vorhandenen Werte für die Herausgabegenauigkeit berücksichtigt."

                ' Same filters and year rule as the map-sheet point export, but the search area is
                ' defined by a shape file.
                Case eModus_Herausgabe.Punktgenau_Shape
                    Return "Gibt eine Shape-Datei oder eine MultiBaseCS-Datenbank mit Beobachtungsdaten für ein Gebiet zurück. Das Suchgebiet wird mit Hilfe einer Shape-Datei definiert." & vbCrLf & vbCrLf &
                        "Folgende Datenfilter werden verwendet:" & vbCrLf & vbCrLf &
                        "Jahre: ab " & (Now.Year - 4) & vbCrLf &
                        "Schutzstatus: Rote Liste " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(_App.System.Bundesland) & ", Natura2000 oder BNatSchG" & vbCrLf &
                        "Störungsempfindliche Arten werden ausgeschlossen" & vbCrLf &
                        "Qualität: Geprüft: sicher, Geprüft: plausibel oder nicht geprüft" & vbCrLf &
                        "Verwendung: Ohne Einschränkung" & vbCrLf &
                        "Toleranz: genau 100 - 500 m oder genauer" & vbCrLf & vbCrLf &
                        "Bei der Ausgabe als Shape-Datei werden die bei den Beobachtungen vorhandenen Werte für die Herausgabegenauigkeit berücksichtigt."

                ' The extended mode lists only the quality filter, because its other filters are
                ' set in the wizard itself.
                Case eModus_Herausgabe.Punktgenau_Shape_Erweitert
                    Return "Gibt eine Shape-Datei oder eine MultiBaseCS-Datenbank mit Beobachtungsdaten für ein Gebiet zurück. Das Suchgebiet wird mit Hilfe einer Shape-Datei definiert. Es können weitere Filter im Assistenten gesetzt werden." & vbCrLf & vbCrLf &
                        "Folgende Datenfilter werden verwendet:" & vbCrLf & vbCrLf &
                        "Qualität: Geprüft: sicher, Geprüft: plausibel oder nicht geprüft"

                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Returns a short caption for each of the five release modes. Unknown values give an empty
        ''' string.
        ''' </summary>
        Public Function GetCaption_Modus_Herausgabe(Modus As eModus_Herausgabe) As String
            Select Case Modus
                Case eModus_Herausgabe.Artenliste_MTB
                    Return "Gruppierte Artenliste für ein MTB / MTBQ"
                Case eModus_Herausgabe.Artenliste_Shape
                    Return "Gruppierte Artenliste für ein Gebiet"
                Case eModus_Herausgabe.Punktgenau_MTB
                    Return "Punktgenaue Daten für ein MTB / MTBQ"
                Case eModus_Herausgabe.Punktgenau_Shape
                    Return "Punktgenaue Daten für ein Gebiet"
                Case eModus_Herausgabe.Punktgenau_Shape_Erweitert
                    Return "Punktgenaue Daten für ein Gebiet (erweitert)"
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Returns the caption for including, excluding or not filtering species. Any other value
        ''' gives an empty string.
        ''' </summary>
        Public Function GetCaption_Modus_Artenfilter(Modus As eModus_Artenfilter) As String
            Select Case Modus
                Case eModus_Artenfilter.Include
                    Return "nur folgende Arten verwenden"
                Case eModus_Artenfilter.Exclude
                    Return "folgende Arten ausschließen"
                Case eModus_Artenfilter.KeinFilter
                    Return "keine Artenfilterung verwenden"
                Case Else
                    Return ""
            End Select
        End Function

    End Class

End Namespace
