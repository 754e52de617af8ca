' Builds a wizard dialog where the user enters a location as projected coordinates, geographic
' coordinates, or a TK25, LAEA or user-defined raster cell, with one input panel shown at a time.
' The Load handler sets input restrictions and combo lists. It then restores the input format,
' both coordinate systems, the user raster file and the last page from the registry through
' clsRegistry, and opens that page with SelectPage, which writes the index back. FillData
' pre-fills the TK25 fields from the xWGS84/yWGS84 position and the Raster string while _IsLoading
' is raised. The Breite and Laenge properties parse the geographic text boxes according to the
' chosen input format and return -9999 for anything invalid, and the Mask properties supply the
' matching edit masks.
Imports NORNERIO.Standard.GIS.clsCoordinateTransform
Imports NORNERIO.MultiBaseCS.BaseClasses.Functions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Ressourcen16


Partial Public Class frmAssiKoordinaten
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Raster string read by FillData. It is copied into the TK25 raster box only when it fits the
    ''' quadrant found for the position.
    ''' </summary>
    Public Property Raster As String
        Get
            Return _Raster
        End Get
        Set(value As String)
            _Raster = value
        End Set
    End Property

    ''' <summary>
    ''' Longitude used by FillData; it must lie within -180..180, and FillData ignores the position
    ''' when both values are zero.
    ''' </summary>
    Public Property xWGS84 As Double
        Get
            Return _xWGS84
        End Get
        Set(value As Double)
            _xWGS84 = value
        End Set
    End Property

    Public Property yWGS84 As Double
        Get
            Return _yWGS84
        End Get
        Set(value As Double)
            _yWGS84 = value
        End Set
    End Property

    ''' <summary>
    ''' Outcome of the dialog for callers; the cancel handler sets it to Cancel alongside
    ''' DialogResult.
    ''' </summary>
    Public ReadOnly Property Result As Result_frmAssiKoordinaten
        Get
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Read-only to callers; the backing fields are only read here.
    ''' </summary>
    Public ReadOnly Property MTB As Integer
        Get
            Return _MTB
        End Get
    End Property

    Public ReadOnly Property MTBQ As Integer
        Get
            Return _MTBQ
        End Get
    End Property

    Private Property sMinutenRaster As String
        Get
            Return _sMinutenRaster
        End Get
        Set(value As String)
            _sMinutenRaster = value
        End Set
    End Property

#Region "UserDefinedControlEvents"

    ''' <summary>
    ''' ClickEvent abgelöst
    ''' </summary>
    Private Sub WizardControlPage1_CancelClick(sender As Object, e As System.EventArgs) Handles WizardControlPage1.CancelClick
        ' Result, DialogResult and Close happen in this order, so a caller waiting on the dialog
        ' sees both Cancel values once it returns.
        _Result = Result_frmAssiKoordinaten.Cancel
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Formularlader
    ''' </summary>
    Private Sub frmAssiKoordinaten_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lItems As New ArrayList
        Dim regHelper As New clsRegistry
        Dim i As Integer

        ' The size is fixed here at load, independent of the designer size.
        Me.Size = New System.Drawing.Size(600, 415)

        With Me.WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Übernehmen"
        End With

        ' Map sheet numbers accept digits only and at most four of them.
        Me.txtTK25MTB.AllowedChars = "1234567890"
        Me.txtTK25MTB.MaxLength = 4
        ' TK25 raster entries consist only of the digits 1 to 4, up to five of them, matching the
        ' four quadrant numbers used in the quadrant lists.
        Me.txtTK25Raster.AllowedChars = "1234"
        Me.txtTK25Raster.MaxLength = 5
        Me.txtRechtswert.AllowedChars = "1234567890,.-"
        Me.txtHochwert.AllowedChars = "1234567890,.-"

        ' Each quadrant list uses value 0 for "Keine Auswahl" and 1 to 4 for NW, NO, SW, SO.
        ' FillData relies on this, since it compares the value "0" and the quadrant number as
        ' text.
        With Me.cboTK25MTBQ
            .Clear()
            .AddItem(0, "Keine Auswahl")
            .AddItem(1, "NW")
            .AddItem(2, "NO")
            .AddItem(3, "SW")
            .AddItem(4, "SO")
            .Value = 0
        End With

        With Me.cboTK25MinutenrasterMTBQ
            .Clear()
            .AddItem(0, "Keine Auswahl")
            .AddItem(1, "1 - NW")
            .AddItem(2, "2 - NO")
            .AddItem(3, "3 - SW")
            .AddItem(4, "4 - SO")
            .Value = 0
        End With


        With Me.cboLAEAQuadrant
            .Clear()
            .AddItem(0, "Keine Auswahl")
            .AddItem(1, "NW")
            .AddItem(2, "NO")
            .AddItem(3, "SW")
            .AddItem(4, "SO")
            .Value = 0
        End With


        With Me.cboUserRasterQuadrant
            .Clear()
            .AddItem(0, "Keine Auswahl")
            .AddItem(1, "NW")
            .AddItem(2, "NO")
            .AddItem(3, "SW")
            .AddItem(4, "SO")
            .Value = 0
        End With
        ' Minute raster numbers 1 to 15 follow the 0 entry, and IsCheckForListItems is set after
        ' the items are added.
        With Me.cboTK25MinutenRaster
            .Clear()
            .AddItem(0, "Keine Auswahl")
            For i = 1 To 15
                .AddItem(i, i.ToString())
            Next
            .IsCheckForListItems = True
            .Value = 0
        End With

        With Me.cboTK25MinutenRasterModus
            .Clear()
            .AddItem(0, "Mittelpunkt")
            .AddItem(1, "Nord")
            .AddItem(2, "Süd")
            .Value = 0
        End With

        ' Input format values 1 to 4 are the Case values used by Breite, Laenge, Mask_Breite and
        ' Mask_Laenge. Any other value makes the parsers return -9999 and the masks empty.
        With Me.cboEingabeTyp
            .Clear()
            .AddItem(1, "Dezimalgrad (000 , 0000000000)")
            .AddItem(2, "Grad, Dezimalminute (000 ° 00 , 000000)")
            .AddItem(3, "Grad, Minute, Dezimalsekunde (000 ° 00 ' 00 , 000000)")
            .AddItem(4, "Grad, Minute, Sekunde (000 ° 00 ' 00 '')")
            ' The stored format defaults to 1 when the registry holds no setting.
            .Value = CInt(regHelper.Get34uFormSetting(cApplicationName, cRegistryName, "EingabeTyp", 1))
        End With

        ' The masks must be assigned after the format value is restored above, because both Mask
        ' properties read cboEingabeTyp.Value at this moment.
        Me.txtBreite.Mask = Me.Mask_Breite
        Me.txtLaenge.Mask = Me.Mask_Laenge

        ' The two boxes split the code list: the first may not offer these four systems, and the
        ' second may offer only them.
        Me.cboEPSG1.NotAllowedSystems = "4326,4314,4258,4178"
        Me.cboEPSG2.AllowedSystems = "4326,4314,4258,4178"

        ' Stored codes default to 31467 for the first box and 4326 for the second; CInt throws if
        ' the registry holds non-numeric text.
        Me.cboEPSG1.EPSG = CInt(regHelper.Get34uFormSetting(cApplicationName, cRegistryName, "EPSG1", CStr(31467)))
        Me.cboEPSG2.EPSG = CInt(regHelper.Get34uFormSetting(cApplicationName, cRegistryName, "EPSG2", CStr(4326)))
        ' The user raster file path defaults to an empty string when nothing is stored.
        _UserRasterFile = regHelper.Get34uFormSetting(cApplicationName, cRegistryName, "UserRasterFile", "")

        ' All five panels fill the same area and overlap, so SelectPage decides through Visible
        ' which one appears.
        PanelGeoKoordinaten.Dock = DockStyle.Fill
        PanelKoordinaten.Dock = DockStyle.Fill
        PanelLAEARaster.Dock = DockStyle.Fill
        PanelTK25Raster.Dock = DockStyle.Fill
        PanelUserRaster.Dock = DockStyle.Fill

        ' The numeric tags 0 to 4 here are what ButtonItemClick passes to SelectPage. The texts
        ' must match the names used by ItemChecked in SelectPage.
        With Me.ButtonLeiste
            .AddItem("Koordinaten", "Koordinaten", 0)
            .AddItem("Geographische Koordinaten", "Geographische Koordinaten", 1)
            .AddItem("TK25 Raster", "TK25 Raster", 2)
            .AddItem("LAEA Raster", "LAEA Raster", 3)
            .AddItem("Benutzerdefiniertes Raster", "Benutzerdefiniertes Raster", 4)
            .BackColor = Color.FromArgb(222, 236, 255)
        End With


        ' Reopens the page used last time; this also re-saves the index and, for page 4, loads the
        ' user raster data.
        Dim idx As Integer = CInt(regHelper.Get34uFormSetting(cApplicationName, cRegistryName, "LastLoadedTabIndex", CStr(0)))
        SelectPage(idx)

    End Sub

    ''' <summary>
    ''' Füllt die Formularfelder
    ''' </summary>
    Private Sub FillData()
        Dim sc As New NORNERIO.Standard.GIS.clsCoordinateSystem

        ' A zero position counts as "not set", and out-of-range values leave the form untouched
        ' without touching _IsLoading.
        If xWGS84 = 0 And yWGS84 = 0 Then Exit Sub
        If xWGS84 < -180 Or xWGS84 > 180 Then Exit Sub
        If yWGS84 < -90 Or yWGS84 > 90 Then Exit Sub

        Try
            ' Raised while fields are set programmatically and cleared in Finally, so it is reset
            ' even when an exception is swallowed here.
            _IsLoading = True

            Me.optUserRasterKein.Checked = True
            Me.optLAEARasterKein.Checked = True

            Dim c As New clsFundpunkt

            With c
                ' The position is handed over with code 4326, the same code the second coordinate
                ' box defaults to.
                .SetNewFundpunkt(xWGS84, yWGS84, 4326)
                Dim o As NetTopologySuite.Geometries.Coordinate
                o = .GetCoordinate(Me.cboEPSG2.EPSG)

                Me.txtTK25MTB.Value = CStr(c.TK25Raster)

                ' A sheet number of 0 means no sheet was found, and it is shown as an empty box
                ' instead of "0".
                If Me.txtTK25MTB.Value.Trim() = "0" Then Me.txtTK25MTB.Value = ""

                Me.optTK25RasterKein.Checked = True
                ' The raster radio starts at "Kein" and moves to quadrant or raster only when a
                ' sheet exists. The quadrant option is chosen only for quadrant numbers above 0.
                If c.TK25Raster > 0 Then
                    If c.TK25Quadrant > 0 Then
                        Me.cboTK25MTBQ.Value = CStr(c.TK25Quadrant)
                        Me.optTK25RasterQuadrant.Checked = True
                    End If
                    ' The Raster string is copied only if no quadrant is selected or it starts
                    ' with the quadrant number. For example, quadrant 2 accepts "2314" but clears
                    ' "1314".
                    If (Me.cboTK25MTBQ.Value = "0" Or _Raster.StartsWith(Me.cboTK25MTBQ.Value)) Then
                        Me.txtTK25Raster.Value = _Raster.Trim()
                        If Me.txtTK25Raster.Value.Trim() = "0" Then Me.txtTK25Raster.Value = ""
                    Else
                        Me.txtTK25Raster.Value = ""
                    End If

                    ' A single digit is treated as a bare quadrant; only numeric values with two
                    ' or more digits select the raster option.
                    If IsNumeric(Me.txtTK25Raster.Value) And Me.txtTK25Raster.Value.Length > 1 Then
                        Me.optTK25RasterRaster.Checked = True
                    End If
                End If
            End With
        Catch ex As Exception
        Finally
            _IsLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Aktualisiert das Formular
    ''' </summary>
    Private Sub RefreshForm()
        Dim y_txtHochwert As Integer
        Dim y_txtRechtswert As Integer

        Dim sc As New NORNERIO.Standard.GIS.clsCoordinateSystem

        Try
            ' Labels come from the first coordinate system, so this must run again whenever
            ' cboEPSG1 changes.
            txtRechtswert.Label = sc.LabelX(cboEPSG1.EPSG)
            txtHochwert.Label = sc.LabelY(cboEPSG1.EPSG)

            ' The two Y slots are derived fresh each call as the upper and the lower position of
            ' the two boxes, whatever their current order. For example, boxes at Y 70 and 40 give
            ' Rechtswert slot 40 and Hochwert slot 70.
            y_txtRechtswert = txtRechtswert.Location.Y

            If txtHochwert.Location.Y < y_txtRechtswert Then
                y_txtRechtswert = txtHochwert.Location.Y
                y_txtHochwert = txtRechtswert.Location.Y
            Else
                y_txtHochwert = txtHochwert.Location.Y
            End If

            ' When the X label names a longitude ("Länge"), the Rechtswert box goes to the lower
            ' slot and the Hochwert box to the upper one; otherwise Rechtswert sits on top.
            ' Repeated calls therefore never drift.
            If txtRechtswert.Label.Contains("Länge") Then
                txtRechtswert.Location = New Point(txtRechtswert.Location.X, y_txtHochwert)
                txtHochwert.Location = New Point(txtHochwert.Location.X, y_txtRechtswert)
            Else
                txtRechtswert.Location = New Point(txtRechtswert.Location.X, y_txtRechtswert)
                txtHochwert.Location = New Point(txtHochwert.Location.X, y_txtHochwert)
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handle Buttonselektion
    ''' </summary>
    Private Sub ButtonLeiste_ButtonItemClick(ByVal [text] As System.String, ByVal tag As System.Object) Handles ButtonLeiste.ButtonItemClick
        Try
            ' Only numeric tags switch pages; other tags are ignored and errors are swallowed.
            If tag Is Nothing Then Exit Sub
            If IsNumeric(tag) Then SelectPage(CInt(tag))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Zeigt Panel mit Status 'VISIBLE' an Position 'Index' und veborgt die anderen
    ''' </summary>
    ''' <param name="Index">Index der anzuzeigenden Seite</param>
    Private Sub SelectPage(ByVal Index As Integer)
        Dim regHelper As New clsRegistry

        Try
            ' All panels are hidden and all buttons unchecked first, so exactly one panel and one
            ' button remain active afterwards.
            PanelGeoKoordinaten.Visible = False
            PanelKoordinaten.Visible = False
            PanelLAEARaster.Visible = False
            PanelTK25Raster.Visible = False
            PanelUserRaster.Visible = False

            ButtonLeiste.ClearChecked()

            ' Index 1 to 4 map to the geographic, TK25, LAEA and user raster pages in the order
            ' the buttons were added.
            Select Case Index
                Case 1
                    ButtonLeiste.ItemChecked("Geographische Koordinaten") = True
                    PanelGeoKoordinaten.Visible = True
                Case 2
                    ButtonLeiste.ItemChecked("TK25 Raster") = True
                    PanelTK25Raster.Visible = True
                Case 3
                    ButtonLeiste.ItemChecked("LAEA Raster") = True
                    PanelLAEARaster.Visible = True
                Case 4
                    ButtonLeiste.ItemChecked("Benutzerdefiniertes Raster") = True
                    PanelUserRaster.Visible = True
                    Me.FillUserRasterData()
                ' Index 0 and any unknown index fall back to the projected coordinates page.
                Case Else
                    ButtonLeiste.ItemChecked("Koordinaten") = True
                    PanelKoordinaten.Visible = True
            End Select

            ' The raw index is stored even when it fell back to the default page; on the next load
            ' it falls back the same way.
            regHelper.Save34uFormSetting(cApplicationName, cRegistryName, "LastLoadedTabIndex", CStr(Index))

        Catch ex As Exception

        End Try
    End Sub

#Region "Eigenschaften"

    ''' <summary>
    ''' Parses the latitude text for the selected input format and returns -9999 for unreadable
    ''' text, degrees outside -90..90, or minutes or seconds outside 0..59.
    ''' </summary>
    Private ReadOnly Property Breite As Double
        Get
            Dim stmp() As String
            Dim sDezSekunde As Double
            Dim sMinute As Double
            Dim iGrad As Integer
            Dim iSekunde As Integer
            Dim sGrad As String = ""
            Dim iSekunde2 As Integer = 0
            Dim dMinute As Double = 0
            Dim iGrad2 As Integer = 0
            Dim sDezSekunde2 As Double = 0
            Dim sDezSekunde22 As Double = 0

            ' Koordinate auslesen
            sGrad = txtBreite.Text.Replace(" ", "").Trim()
            ' Spaces are removed and the seconds marker "''" is stripped before any split.
            ' Otherwise splitting on the apostrophe in formats 3 and 4 would yield more than two
            ' parts and fail.
            sGrad = sGrad.Replace("''", "").Trim()

            ' Formats 2 to 4 turn "." into "," before parsing, so the comma is what the numeric
            ' checks and CDbl receive. Format 1 hands the text on unchanged.
            Select Case cboEingabeTyp.Value
                Case 1
                    'Dezimalgrad
                    If Not IsNumeric(sGrad) Then Return -9999
                    If CDbl(sGrad) < -90 Or CDbl(sGrad) > 90 Then Return -9999
                    Return CDbl(sGrad)
                Case 2
                    ' Grad, Dezimalminute
                    sGrad = sGrad.Replace(".", ",")
                    ' Exactly one degree sign is required. For example, "52 ° 30 . 5" becomes
                    ' "52°30,5" and splits into "52" and "30,5".
                    stmp = sGrad.Split("°")
                    If stmp.Length <> 2 Then Return -9999
                    If Not IsNumeric(stmp(0)) Then Return -9999
                    iGrad = CInt(stmp(0))
                    If iGrad < -90 Or iGrad > 90 Then Return -9999
                    ' A lone comma after the degree sign means the minutes were left empty, so
                    ' only the whole degrees count.
                    If stmp(1).Trim() = "," Then
                        sMinute = 0
                    Else
                        If Not IsNumeric(stmp(1)) Then Return -9999
                        dMinute = CDbl(stmp(1))
                        If dMinute < 0 Or dMinute >= 60 Then Return -9999
                        sMinute = Functions.MinuteToDezimal(dMinute)
                    End If
                    ' For negative degrees the minute part is subtracted, so it moves away from
                    ' zero just as it does for positive degrees.
                    If iGrad < 0 Then
                        Return iGrad - sMinute
                    Else
                        Return iGrad + sMinute
                    End If
                Case 3
                    ' Grad, Minute, Dezimalsekunde

                    sGrad = sGrad.Replace(".", ",")
                    ' Example: "52 ° 30 ' 15 . 5" becomes "52°30'15,5", splits into "52" and
                    ' "30'15,5", and then into minutes "30" and seconds "15,5".
                    stmp = sGrad.Split("°")
                    If stmp.Length <> 2 Then Return -9999

                    If Not IsNumeric(stmp(0)) Then Return -9999
                    iGrad = CInt(stmp(0))
                    If iGrad < -90 Or iGrad > 90 Then Return -9999

                    ' Only the literals "'," after the degree sign mean that minutes and seconds
                    ' are both empty.
                    If stmp(1).Trim() = "'," Then
                        sMinute = 0
                        sDezSekunde = 0
                    Else

                        ' After the degree split, the apostrophe separates whole minutes from the
                        ' decimal seconds part.
                        stmp = stmp(1).Split("'")
                        If stmp.Length <> 2 Then Return -9999

                        If Not IsNumeric(stmp(0)) Then Return -9999

                        ' With the seconds blank, only the whole minutes go through
                        ' MinuteToDezimal.
                        If stmp(1).Trim() = "," Then
                            dMinute = CInt(stmp(0))
                            If dMinute < 0 Or dMinute >= 60 Then Return -9999
                            sMinute = Functions.MinuteToDezimal(dMinute)

                        Else

                            ' Seconds are range-checked like minutes and passed through
                            ' MinuteToDezimal. The result is added to the whole minutes, and the
                            ' sum passes through MinuteToDezimal again before it joins the
                            ' degrees.
                            If Not IsNumeric(stmp(1)) Then Return -9999
                            dMinute = CDbl(stmp(1))
                            If dMinute < 0 Or dMinute >= 60 Then Return -9999
                            sDezSekunde = Functions.MinuteToDezimal(dMinute)

                            ' CInt converts the minutes text to a whole number before the range
                            ' check.
                            dMinute = CInt(stmp(0))
                            If dMinute < 0 Or dMinute >= 60 Then Return -9999
                            dMinute = dMinute + sDezSekunde
                            sMinute = Functions.MinuteToDezimal(dMinute)
                        End If
                    End If

                    If iGrad < 0 Then
                        Return iGrad - sMinute
                    Else
                        Return iGrad + sMinute
                    End If

                Case 4
                    ' Grad, Minute, Sekunde

                    sGrad = sGrad.Replace(".", ",")
                    ' Example: "52 ° 30 ' 15 ''" loses its spaces and "''", giving "52°30'15",
                    ' which splits into "52" and "30'15" and then into "30" and "15".
                    stmp = sGrad.Split("°")
                    If stmp.Length <> 2 Then Return -9999

                    If Not IsNumeric(stmp(0)) Then Return -9999
                    iGrad = CInt(stmp(0))
                    If iGrad < -90 Or iGrad > 90 Then Return -9999

                    ' A bare apostrophe means minutes and seconds were both left empty.
                    If stmp(1).Trim() = "'" Then
                        sMinute = 0
                        sDezSekunde = 0
                    Else
                        stmp = stmp(1).Split("'")
                        If stmp.Length <> 2 Then Return -9999

                        If Not IsNumeric(stmp(0)) Then Return -9999
                        ' Minutes and seconds are whole numbers through CInt and must each lie in
                        ' 0..59.
                        sMinute = CInt(stmp(0))
                        If sMinute < 0 Or sMinute >= 60 Then Return -9999

                        If stmp(1).Trim() = "" Then
                            sDezSekunde = 0
                        Else
                            If Not IsNumeric(stmp(1)) Then Return -9999
                            sDezSekunde = CInt(stmp(1))
                            If sDezSekunde < 0 Or sDezSekunde >= 60 Then Return -9999
                        End If

                    End If


                    ' Unlike formats 2 and 3, the sign and the combination of degrees, minutes and
                    ' seconds are left to Grad2Dezimalgrad_Ex.
                    Return Functions.Grad2Dezimalgrad_Ex(iGrad, sMinute, sDezSekunde, 0)

            End Select
            ' Reached only for an input format outside 1 to 4.
            Return -9999
        End Get
    End Property

    ''' <summary>
    ''' Same parsing as Breite, but degrees may range over -180..180; it reads txtLaenge and returns
    ''' -9999 on any invalid part.
    ''' </summary>
    Private ReadOnly Property Laenge As Double
        Get
            Dim stmp() As String
            Dim sDezSekunde As Double
            Dim sMinute As Double
            Dim iGrad As Integer
            Dim iSekunde As Integer
            Dim sGrad As String = ""
            Dim iSekunde2 As Integer = 0
            Dim dMinute As Double = 0
            Dim iGrad2 As Integer = 0
            Dim sDezSekunde2 As Double = 0
            Dim sDezSekunde22 As Double = 0

            ' Koordinate auslesen
            sGrad = txtLaenge.Text.Replace(" ", "").Trim()
            ' The "''" marker is stripped for the same reason as in Breite: the later apostrophe
            ' split expects exactly two parts.
            sGrad = sGrad.Replace("''", "").Trim()


            ' The cases mirror Breite step for step, so a change to one parser should be made in
            ' the other as well.
            Select Case cboEingabeTyp.Value
                Case 1
                    'Dezimalgrad
                    If Not IsNumeric(sGrad) Then Return -9999
                    If CDbl(sGrad) < -180 Or CDbl(sGrad) > 180 Then Return -9999
                    Return CDbl(sGrad)
                Case 2
                    ' Grad, Dezimalminute
                    sGrad = sGrad.Replace(".", ",")
                    stmp = sGrad.Split("°")
                    If stmp.Length <> 2 Then Return -9999
                    If Not IsNumeric(stmp(0)) Then Return -9999
                    iGrad = CInt(stmp(0))
                    If iGrad < -180 Or iGrad > 180 Then Return -9999
                    If stmp(1).Trim() = "," Then
                        sMinute = 0
                    Else
                        If Not IsNumeric(stmp(1)) Then Return -9999
                        dMinute = CDbl(stmp(1))
                        If dMinute < 0 Or dMinute >= 60 Then Return -9999
                        sMinute = Functions.MinuteToDezimal(dMinute)
                    End If
                    If iGrad < 0 Then
                        Return iGrad - sMinute
                    Else
                        Return iGrad + sMinute
                    End If
                Case 3
                    ' Grad, Minute, Dezimalsekunde
                    sGrad = sGrad.Replace(".", ",")
                    stmp = sGrad.Split("°")
                    If stmp.Length <> 2 Then Return -9999

                    If Not IsNumeric(stmp(0)) Then Return -9999
                    iGrad = CInt(stmp(0))
                    If iGrad < -180 Or iGrad > 180 Then Return -9999

                    If stmp(1).Trim() = "'," Then
                        sMinute = 0
                        sDezSekunde = 0
                    Else

                        stmp = stmp(1).Split("'")
                        If stmp.Length <> 2 Then Return -9999

                        If Not IsNumeric(stmp(0)) Then Return -9999

                        If stmp(1).Trim() = "," Then
                            dMinute = CInt(stmp(0))
                            If dMinute < 0 Or dMinute >= 60 Then Return -9999
                            sMinute = Functions.MinuteToDezimal(dMinute)

                        Else

                            If Not IsNumeric(stmp(1)) Then Return -9999
                            dMinute = CDbl(stmp(1))
                            If dMinute < 0 Or dMinute >= 60 Then Return -9999
                            sDezSekunde = Functions.MinuteToDezimal(dMinute)

                            dMinute = CInt(stmp(0))
                            If dMinute < 0 Or dMinute >= 60 Then Return -9999
                            dMinute = dMinute + sDezSekunde
                            sMinute = Functions.MinuteToDezimal(dMinute)

                        End If

                    End If

                    If iGrad < 0 Then
                        Return iGrad - sMinute
                    Else
                        Return iGrad + sMinute
                    End If

                Case 4
                    ' Grad, Minute, Sekunde

                    sGrad = sGrad.Replace(".", ",")
                    stmp = sGrad.Split("°")
                    If stmp.Length <> 2 Then Return -9999

                    If Not IsNumeric(stmp(0)) Then Return -9999
                    iGrad = CInt(stmp(0))
                    If iGrad < -180 Or iGrad > 180 Then Return -9999

                    If stmp(1).Trim() = "'" Then
                        sMinute = 0
                        sDezSekunde = 0
                    Else
                        stmp = stmp(1).Split("'")
                        If stmp.Length <> 2 Then Return -9999

                        If Not IsNumeric(stmp(0)) Then Return -9999
                        sMinute = CInt(stmp(0))
                        If sMinute < 0 Or sMinute >= 60 Then Return -9999

                        If stmp(1).Trim() = "" Then
                            sDezSekunde = 0
                        Else
                            If Not IsNumeric(stmp(1)) Then Return -9999
                            sDezSekunde = CInt(stmp(1))
                            If sDezSekunde < 0 Or sDezSekunde >= 60 Then Return -9999
                        End If
                    End If

                    Return Functions.Grad2Dezimalgrad_Ex(iGrad, sMinute, sDezSekunde, 0)

            End Select
            Return -9999
        End Get
    End Property


    ''' <summary>
    ''' The masks give longitude four degree places and latitude three. Each layout matches the
    ''' separators that the parser of the same format splits on, once "." is turned into ",".
    ''' </summary>
    Private ReadOnly Property Mask_Laenge As String
        Get
            Select Case cboEingabeTyp.Value
                Case 1
                    Return "#### . 0000000000"
                Case 2
                    Return "#### ° 00 . 000000"
                Case 3
                    Return "#### ° 00 ' 00 . 000000"
                Case 4
                    Return "#### ° 00 ' 00 ''"
            End Select
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' An unknown format yields an empty mask, just as the parsers yield -9999.
    ''' </summary>
    Private ReadOnly Property Mask_Breite As String
        Get
            Select Case cboEingabeTyp.Value
                Case 1
                    Return "### . 0000000000"
                Case 2
                    Return "### ° 00 . 000000"
                Case 3
                    Return "### ° 00 ' 00 . 000000"
                Case 4
                    Return "### ° 00 ' 00 ''"
            End Select
            Return ""
        End Get
    End Property

#End Region

End Class
