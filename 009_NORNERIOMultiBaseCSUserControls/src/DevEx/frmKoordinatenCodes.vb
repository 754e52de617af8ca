' Converts between one WGS84 point and a text value in a chosen system: Open Location Code,
' international or German MapCode, or plain "latitude, longitude". The point lives in _xWGS84
' (longitude) and _yWGS84 (latitude). SetCoords parses the text field into these fields for the
' selected system, and RefreshCode encodes them back into the text field when the system changes
' or the form is shown. Assigning Application runs InitForm, which fills the combo, adds the
' header buttons, restores the last system from the registry and clears _IsLoading so change
' events start to act. OK parses the text once more and saves the system before closing.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraLayout
Imports NetTopologySuite.Geometries

Namespace DevEx

    Public Class frmKoordinatenCodes
        Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Declarations and enumerations"
        ''' <summary>
        ''' Registry key under which the selected system is saved on OK and restored in InitForm.
        ''' </summary>
        Private Const cRegistryName As String = "UserControls.frmKoordinatenCodes"
        ''' <summary>
        ''' Button identifiers passed to Kopfschaltflaechen.Anlegen and matched again through
        ''' KennungVon in Root_CustomButtonClick.
        ''' </summary>
        Private Const cKnopf_Zwischenablage As String = "Zwischenablage"
        Private Const cKnopf_Standort As String = "Standort"

        ''' <summary>
        ''' The combo and the registry hold these values as strings, so every comparison uses CStr
        ''' of the member, e.g. "3" for MapCodeInternational.
        ''' </summary>
        Private Enum eSystem
            OpenLocationCode = 1
            MapCodeInternational = 3
            MapCodeGermany = 4
            Koordinaten = 5
        End Enum

#End Region

        ' ##################################################################################

#Region "Declarations and properties"

        Private _App As clsApplication
        ''' <summary>
        ''' Stays True until InitForm completes, and is briefly True inside SystemSetzen, so that
        ''' cboSystem_ValueChanged and txtWert_Leave ignore changes made by code.
        ''' </summary>
        Private _IsLoading As Boolean = True
        ''' <summary>
        ''' Both values exactly 0 count as "no coordinate": SetCoords rejects decoded codes at 0,0
        ''' and RefreshCode blanks the text.
        ''' </summary>
        Private _xWGS84 As Double
        Private _yWGS84 As Double

        ''' <summary>
        ''' Only this setter runs InitForm, so until a non-null application is assigned the combo
        ''' stays empty and events stay suppressed.
        ''' </summary>
        Public Property Application() As clsApplication
            Get
                Return _App
            End Get

            Set(app As clsApplication)
                _App = app
                Call InitForm()
            End Set
        End Property

        ''' <summary>
        ''' The setter does not update the controls; a value set before showing the form becomes
        ''' visible through RefreshCode in the Shown handler.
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
        ''' Any value that is not one of the eSystem strings matches no branch, so SetCoords returns
        ''' False and RefreshCode leaves txtWert unchanged.
        ''' </summary>
        Private ReadOnly Property SystemWert As String
            Get
                Return CStr(clsGlobalFunctions.NZ(cboSystem.Value, ""))
            End Get
        End Property

#End Region

        ' ##################################################################################

#Region "Private Methods"

        Private Sub InitForm()

            If (_App Is Nothing) Then
                Return
            End If

            With cboSystem
                .Clear()
                .AddItem(CStr(eSystem.OpenLocationCode), "OpenLocationCode (Google + Code, vollständig)")
                .AddItem(CStr(eSystem.MapCodeInternational), "MapCode (International)")
                .AddItem(CStr(eSystem.MapCodeGermany), "MapCode (Deutschland)")
                .AddItem(CStr(eSystem.Koordinaten), "Koordinaten (Breite, Länge)")
            End With

            KopfschaltflaechenAnlegen()

            '
            ' Letzte Einstellung wiederherstellen
            '
            cboSystem.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "System", CStr(eSystem.OpenLocationCode))
            ' The combo value above is set while _IsLoading is still True, so ValueChanged does
            ' not encode yet; the Shown handler fills txtWert later.
            txtWert.Value = ""

            _IsLoading = False

        End Sub

        Private Sub KopfschaltflaechenAnlegen()
            With _App.NetObjects.RessourcenFiles
                Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.Logout), "Wert aus der Zwischenablage einfügen, das System daran erkennen und die Koordinate berechnen", cKnopf_Zwischenablage)
                Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.Delivery), "Aktuellen Standort dieses Geräts (Windows-Standortdienst) als Koordinate übernehmen", cKnopf_Standort)
            End With
        End Sub

        ''' <summary>
        ''' Latitude comes first, rounded to 4 decimals, and any decimal comma is turned into a dot
        ''' so it cannot clash with the separator. Under a German culture, y=51.061234 and
        ''' x=13.754567 give "51.0612, 13.7546".
        ''' </summary>
        Private Sub KoordinateAnzeigen()
            txtKoordinaten.Value = Math.Round(_yWGS84, 4).ToString.Replace(",", ".") & ", " & Math.Round(_xWGS84, 4).ToString.Replace(",", ".")
        End Sub

        ''' <summary>
        ''' Returns True only when a coordinate was found; it then stores it and updates
        ''' txtKoordinaten. On False the stored coordinate is left as it was.
        ''' </summary>
        Private Function SetCoords() As Boolean

            If (txtWert.Value = "") Then
                Return False
            End If

            Select Case SystemWert
                Case CStr(eSystem.OpenLocationCode)
                    ' CanDecode is checked before decoding, so a code it rejects returns False
                    ' without calling the decoder.
                    If (_App.NetObjects.GISFunctions.GooglePlus_CanDecode(txtWert.Value.Trim) = False) Then
                        Return False
                    Else
                        Dim ptemp As Coordinate

                        ptemp = _App.NetObjects.GISFunctions.GooglePlus_DecodeToCoordinate(txtWert.Value.Trim)

                        If (ptemp Is Nothing) Then
                            Return False
                        ElseIf (ptemp.X = 0 AndAlso ptemp.Y = 0) Then
                            Return False
                        Else
                            _xWGS84 = ptemp.X
                            _yWGS84 = ptemp.Y
                            KoordinateAnzeigen()
                            Return True
                        End If
                    End If

                Case CStr(eSystem.MapCodeInternational)
                    Dim ptemp As Coordinate

                    ' The empty territory selects the international code; the Germany branch
                    ' passes "DEU" instead.
                    ptemp = _App.NetObjects.GISFunctions.MapCode_Decode(txtWert.Value.Trim, "", _App.Proxy.Proxy)

                    If (ptemp Is Nothing) Then
                        Return False
                    ElseIf (ptemp.X = 0 AndAlso ptemp.Y = 0) Then
                        Return False
                    Else
                        _xWGS84 = ptemp.X
                        _yWGS84 = ptemp.Y
                        KoordinateAnzeigen()
                        Return True
                    End If

                Case CStr(eSystem.MapCodeGermany)
                    Dim ptemp As Coordinate

                    ptemp = _App.NetObjects.GISFunctions.MapCode_Decode(txtWert.Value.Trim, "DEU", _App.Proxy.Proxy)

                    If (ptemp Is Nothing) Then
                        Return False
                    ElseIf (ptemp.X = 0 AndAlso ptemp.Y = 0) Then
                        Return False
                    Else
                        _xWGS84 = ptemp.X
                        _yWGS84 = ptemp.Y
                        KoordinateAnzeigen()
                        Return True
                    End If

                Case CStr(eSystem.Koordinaten)
                    Dim dLaenge As Double
                    Dim dBreite As Double

                    ' String2Dezimalgrad returns longitude and latitude through its ByRef
                    ' arguments. Unlike the code branches there is no 0,0 check here, so "0, 0" is
                    ' accepted.
                    If (Standard.GIS.clsFunctions.String2Dezimalgrad(txtWert.Value.Trim, dLaenge, dBreite) = False) Then
                        Return False
                    Else
                        _xWGS84 = dLaenge
                        _yWGS84 = dBreite
                        KoordinateAnzeigen()
                        Return True
                    End If

            End Select

            ' Reached only when SystemWert matches no case.
            Return False

        End Function

        ''' <summary>
        ''' On success the combo switches to Koordinaten through SystemSetzen, which suppresses
        ''' RefreshCode, so the text is written here directly.
        ''' </summary>
        Private Sub SetCoordsFromLocation()
            Dim ptemp As NetTopologySuite.Geometries.Coordinate

            ptemp = clsDesktopFunctions.GetGPSCoordinate()

            If (ptemp Is Nothing) Then
                _App.ShowMsgBox_Info("Keine Standort-Informationen", "Es konnten keine Standort-Informationen ermittelt werden.")
            Else
                _xWGS84 = ptemp.X
                _yWGS84 = ptemp.Y
                SystemSetzen(eSystem.Koordinaten)
                ' Same rounding and dot format as KoordinateAnzeigen, so the input field and the
                ' display show the same text.
                txtWert.Value = Math.Round(_yWGS84, 4).ToString.Replace(",", ".") & ", " & Math.Round(_xWGS84, 4).ToString.Replace(",", ".")
                KoordinateAnzeigen()
            End If
        End Sub

        ''' <summary>
        ''' Raising _IsLoading keeps cboSystem_ValueChanged from calling RefreshCode, which would
        ''' overwrite txtWert with the old coordinate encoded in the new system.
        ''' </summary>
        Private Sub SystemSetzen(System As eSystem)

            _IsLoading = True
            cboSystem.Value = CStr(System)
            _IsLoading = False

        End Sub

        ''' <summary>
        ''' Guesses the system from the text. A "+" selects Open Location Code if it can be decoded,
        ''' and a comma selects coordinates. A single dot picks MapCode: "AB.CD" gives Germany,
        ''' "AB.CDE" gives international. In any other case the current system stays selected, e.g.
        ''' "51.06 13.75" splits into three parts.
        ''' </summary>
        Private Sub SetDataFromClipboard()

            Dim Daten As String = ""
            Dim Teile() As String


            ' Empty clipboard text returns before txtWert is touched.
            Daten = Clipboard.GetText.Trim
            If (Daten.Trim = "") Then
                Return
            End If

            txtWert.Value = Daten

            ' The "+" test comes first, so an undecodable value with a "+" keeps the current
            ' system even if it also contains a comma.
            If (Daten.Contains("+")) Then
                If (_App.NetObjects.GISFunctions.GooglePlus_CanDecode(Daten)) Then
                    SystemSetzen(eSystem.OpenLocationCode)
                Else
                End If
            ElseIf (Daten.Contains(",")) Then
                SystemSetzen(eSystem.Koordinaten)
            ElseIf (Daten.Contains(".")) Then
                Teile = Daten.Split(CChar("."))
                If (Teile.Length = 2) Then
                    If (Teile(0).Length = 2) And (Teile(1).Length = 2) Then
                        SystemSetzen(eSystem.MapCodeGermany)
                    Else
                        SystemSetzen(eSystem.MapCodeInternational)
                    End If
                Else
                End If
            End If

        End Sub

        ''' <summary>
        ''' Encodes the stored coordinate into txtWert using the selected system, then refreshes the
        ''' coordinate display.
        ''' </summary>
        Private Sub RefreshCode()
            Dim mc As String = ""
            Dim muster As Standard.GIS.clsFunctions.udtMapCode

            If (_xWGS84 = 0 AndAlso _yWGS84 = 0) Then
                txtWert.Value = ""
                Return
            End If

            Select Case SystemWert
                Case CStr(eSystem.OpenLocationCode)
                    mc = _App.NetObjects.GISFunctions.GooglePlus_Encode(_xWGS84, _yWGS84)
                    txtWert.Value = mc.Trim

                Case CStr(eSystem.MapCodeInternational)
                    muster = _App.NetObjects.GISFunctions.MapCode_Encode(_xWGS84, _yWGS84, "", _App.Proxy.Proxy)
                    ' MapCode_Encode returns both variants in one structure; each branch reads the
                    ' field that matches its system.
                    txtWert.Value = muster.MapCode_International.Trim

                Case CStr(eSystem.MapCodeGermany)
                    muster = _App.NetObjects.GISFunctions.MapCode_Encode(_xWGS84, _yWGS84, "DEU", _App.Proxy.Proxy)
                    txtWert.Value = muster.MapCode_National.Trim

                Case CStr(eSystem.Koordinaten)
                    ' Written at full precision without rounding, unlike KoordinateAnzeigen and
                    ' SetCoordsFromLocation.
                    txtWert.Value = _yWGS84.ToString.Replace(",", ".") & ", " & _xWGS84.ToString.Replace(",", ".")

            End Select

            KoordinateAnzeigen()

        End Sub

#End Region

        ' ##################################################################################

#Region "Private Events"

        Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End Sub

        ''' <summary>
        ''' SetCoords runs again here, so the coordinate returned matches the text even if
        ''' txtWert_Leave never fired. The system is saved and OK returned only when parsing
        ''' succeeds.
        ''' </summary>
        Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
            If (txtWert.Value = "") Then
                _App.ShowMsgBox_Info("Kein Wert vorhanden", "Es ist kein Wert zur Übernahme vorhanden.")
            ElseIf (SetCoords() = False) Then
                ' The decimal-degree input hint is appended only when the Koordinaten system is
                ' selected.
                _App.ShowMsgBox_Info("Keine Koordinate berechnet", "Aus dem angegebenen Wert konnte für das ausgewählte System keine Koordinate berechnet werden." &
                                    $"{If(SystemWert = CStr(eSystem.Koordinaten), ControlChars.NewLine & ControlChars.NewLine &
                                      "Geben Sie Breite und Länge in Dezimalgrad ein, z. B. 51.06, 13.75 oder 51,06 13,75.", "")}")
            Else
                ' Aktuelle Fenstereinstellungen speichern
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "System", SystemWert)
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        End Sub

        Private Sub cboSystem_ValueChanged(Sender As Object) Handles cboSystem.ValueChanged
            If (_IsLoading) Then
                Return
            End If

            RefreshCode()
        End Sub

        ''' <summary>
        ''' When parsing fails, only the display is cleared; _xWGS84 and _yWGS84 keep their previous
        ''' values.
        ''' </summary>
        Private Sub txtWert_Leave(sender As Object, e As EventArgs) Handles txtWert.Leave
            If (_IsLoading) Then
                Return
            End If
            If (txtWert.Value.Trim = "") Then
                Return
            End If

            If (SetCoords() = False) Then
                txtKoordinaten.Value = ""
            End If
        End Sub

        ''' <summary>
        ''' Shows the coordinate the caller set through xWGS84 and yWGS84 as text in the restored
        ''' system.
        ''' </summary>
        Private Sub frmKoordinatenCodes_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
            RefreshCode()
        End Sub

        Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick
            Select Case Kopfschaltflaechen.KennungVon(e)
                Case cKnopf_Zwischenablage
                    SetDataFromClipboard()
                    ' The result is ignored; on failure the previous coordinate display stays.
                    SetCoords()

                Case cKnopf_Standort
                    SetCoordsFromLocation()

            End Select
        End Sub

#End Region

        ' ##################################################################################

    End Class

End Namespace
