' Converts between a WGS84 coordinate, held in _xWGS84 and _yWGS84, and a text code in the system
' picked in cboSystem: Open Location Code, international or German MapCode, or plain "latitude,
' longitude". Assigning Application fills the system list and restores the last used system from
' the registry. RefreshCode then encodes the stored coordinate into txtWert, both when the form is
' shown and whenever the user changes the system. SetCoords does the reverse when the user pastes
' a value or confirms with OK/Apply. _IsLoading stops the re-encode whenever the code itself
' changes cboSystem.
Imports NORNERIO.Standard.GIS.clsFunctions

Public Class frmKoordinatenCodes

#Region "Felder und Eigenschaften"

    Private Const cRegistryName As String = "UserControls.frmKoordinatenCodes"

    Private _App As BaseClasses.clsApplication
    ''' <summary>
    ''' Assigning this runs InitForm, so the list of systems and the saved choice appear only after
    ''' a non-Nothing application is set.
    ''' </summary>
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            _App = value
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Starts True so that combo changes made while InitForm runs do not call RefreshCode. If
    ''' Application is never set, it stays True and user changes to the system never re-encode.
    ''' </summary>
    Private _IsLoading As Boolean = True
    Private _xWGS84 As Double
    Public Property xWGS84 As Double
        Get
            Return _xWGS84
        End Get
        Set(value As Double)
            _xWGS84 = value
        End Set
    End Property
    Private _yWGS84 As Double
    Public Property yWGS84 As Double
        Get
            Return _yWGS84
        End Get
        Set(value As Double)
            _yWGS84 = value
        End Set
    End Property

#End Region

#Region "Enumerationen"

    ''' <summary>
    ''' The integer values are the combo item keys and are also what gets saved to the registry, so
    ''' renumbering them changes what saved settings mean.
    ''' </summary>
    Private Enum eSystem
        OpenLocationCode = 1
        MapCodeInternational = 3
        MapCodeGermany = 4
        Koordinaten = 5
    End Enum

#End Region

#Region "Methoden"

    Private Sub InitForm()
        If _App Is Nothing Then Return

        With cboSystem
            .Clear()
            .AddItem(CInt(eSystem.OpenLocationCode), "OpenLocationCode (Google + Code, vollständig)", "", Nothing)
            .AddItem(CInt(eSystem.MapCodeInternational), "MapCode (International)", "", Nothing)
            .AddItem(CInt(eSystem.MapCodeGermany), "MapCode (Deutschland)", "", Nothing)
            .AddItem(CInt(eSystem.Koordinaten), "Koordinaten (Breite, Länge)", "", Nothing)
        End With

        cmdPasteClipboard.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.ClipboardPaste_Image)
        cmdPasteLocation.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.CoordinateLocation_Image)
        ' Restores the last confirmed system, falling back to OpenLocationCode passed as the
        ' string "1" when nothing is stored.
        cboSystem.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "System", CStr(eSystem.OpenLocationCode))

        txtWert.Clear()
        _IsLoading = False
    End Sub

    ''' <summary>
    ''' Decodes txtWert with the selected system. It updates the stored coordinate and
    ''' txtKoordinaten only on success. Empty text, an undecodable value, or a result of exactly 0/0
    ''' returns False and leaves the previous coordinate in place.
    ''' </summary>
    Private Function SetCoords() As Boolean
        If txtWert.Value = "" Then Return False

        Dim c As NetTopologySuite.Geometries.Coordinate
        Dim xWGS841 As Double
        Dim yWGS841 As Double

        Select Case cboSystem.Value
            Case eSystem.OpenLocationCode
                If _App.NetObjects.GISFunctions.GooglePlus_CanDecode(txtWert.Value.Trim) = False Then
                    Return False
                End If

                c = _App.NetObjects.GISFunctions.GooglePlus_DecodeToCoordinate(txtWert.Value.Trim)
                If c Is Nothing OrElse (c.X = 0 AndAlso c.Y = 0) Then
                    Return False
                Else
                    _xWGS84 = c.X
                    _yWGS84 = c.Y
                    ' Shows latitude (Y) first, then longitude (X), rounded to 4 places, with
                    ' commas swapped for dots so a comma decimal separator cannot clash with the
                    ' ", " delimiter. Example: Y 52.512345, X 13.4 gives "52.5123, 13.4".
                    txtKoordinaten.Value = Math.Round(_yWGS84, 4).ToString.Replace(",", ".") & ", " & Math.Round(_xWGS84, 4).ToString.Replace(",", ".")
                    Return True
                End If

            Case eSystem.MapCodeInternational
                ' An empty territory selects the international MapCode, while the German case
                ' below passes "DEU".
                c = _App.NetObjects.GISFunctions.MapCode_Decode(txtWert.Value.Trim, "", _App.Proxy.Proxy)
                If c Is Nothing OrElse (c.X = 0 AndAlso c.Y = 0) Then
                    Return False
                Else
                    _xWGS84 = c.X
                    _yWGS84 = c.Y
                    txtKoordinaten.Value = Math.Round(_yWGS84, 4).ToString.Replace(",", ".") & ", " & Math.Round(_xWGS84, 4).ToString.Replace(",", ".")
                    Return True
                End If

            Case eSystem.MapCodeGermany
                c = _App.NetObjects.GISFunctions.MapCode_Decode(txtWert.Value.Trim, "DEU", _App.Proxy.Proxy)
                If c Is Nothing OrElse (c.X = 0 AndAlso c.Y = 0) Then
                    Return False
                Else
                    _xWGS84 = c.X
                    _yWGS84 = c.Y
                    txtKoordinaten.Value = Math.Round(_yWGS84, 4).ToString.Replace(",", ".") & ", " & Math.Round(_xWGS84, 4).ToString.Replace(",", ".")
                    Return True
                End If

            Case eSystem.Koordinaten
                ' Parses into the locals, and the stored coordinate is overwritten only when
                ' parsing reports success.
                If String2Dezimalgrad(txtWert.Value.Trim, xWGS841, yWGS841) Then
                    _xWGS84 = xWGS841
                    _yWGS84 = yWGS841
                    txtKoordinaten.Value = Math.Round(_yWGS84, 4).ToString.Replace(",", ".") & ", " & Math.Round(_xWGS84, 4).ToString.Replace(",", ".")
                    Return True
                Else
                    Return False
                End If
        End Select
    End Function

    ''' <summary>
    ''' Takes the current GPS position and shows it as plain coordinates. Unlike SetCoords, a 0/0
    ''' result is accepted here. _IsLoading is raised around the combo change so that RefreshCode
    ''' does not run before txtWert is written.
    ''' </summary>
    Private Sub SetCoordsFromLocation()
        Dim c As NetTopologySuite.Geometries.Coordinate = _App.NetObjects.GISFunctions.GetGPSCoordinate
        If c Is Nothing Then
            _App.ShowMsgBox_Info("Es konnten keine Standort-Informationen ermittelt werden.")
            Exit Sub
        End If

        _xWGS84 = c.X
        _yWGS84 = c.Y

        _IsLoading = True
        cboSystem.Value = eSystem.Koordinaten
        _IsLoading = False

        txtWert.Value = Math.Round(_yWGS84, 4).ToString.Replace(",", ".") & ", " & Math.Round(_xWGS84, 4).ToString.Replace(",", ".")
        txtKoordinaten.Value = Math.Round(_yWGS84, 4).ToString.Replace(",", ".") & ", " & Math.Round(_xWGS84, 4).ToString.Replace(",", ".")
    End Sub

    ''' <summary>
    ''' Puts the clipboard text into txtWert and guesses the system from its shape. The tests run in
    ''' order: "+" selects a plus code if it can be decoded, then a comma selects coordinates, then
    ''' a dot selects MapCode. For the dot case, "AB.CD" (two characters on each side of the only
    ''' dot) selects the German MapCode, while "ABC.DE" selects the international one. In every
    ''' other case the current system is kept.
    ''' </summary>
    Private Sub SetDataFromClipboard()
        Dim Value As String = ""

        Value = Windows.Forms.Clipboard.GetText.Trim
        If Value.Trim = "" Then Exit Sub

        txtWert.Value = Value

        If Value.Contains("+") = True Then
            If _App.NetObjects.GISFunctions.GooglePlus_CanDecode(Value) = True Then
                _IsLoading = True
                cboSystem.Value = eSystem.OpenLocationCode
                _IsLoading = False

            Else
            End If

        ElseIf Value.Contains(",") = True Then
            _IsLoading = True
            cboSystem.Value = eSystem.Koordinaten
            _IsLoading = False

        ElseIf Value.Contains(".") = True Then
            Dim s() As String = Value.Split(CChar("."))
            If s.Length = 2 Then
                If s(0).Length = 2 And s(1).Length = 2 Then
                    _IsLoading = True
                    cboSystem.Value = eSystem.MapCodeGermany
                    _IsLoading = False
                Else
                    _IsLoading = True
                    cboSystem.Value = eSystem.MapCodeInternational
                    _IsLoading = False
                End If
            Else
            End If
        End If

    End Sub


    ''' <summary>
    ''' Encodes the stored coordinate into the selected system. A coordinate of exactly 0/0 counts
    ''' as none, so the text is cleared. The Koordinaten case writes full precision into txtWert,
    ''' while txtKoordinaten always shows 4 places.
    ''' </summary>
    Private Sub RefreshCode()
        Dim Code As String = ""

        If _xWGS84 = 0 AndAlso _yWGS84 = 0 Then
            txtWert.Value = ""

        Else
            Dim Mapcode As Standard.GIS.clsFunctions.udtMapCode

            Select Case cboSystem.Value
                Case eSystem.OpenLocationCode
                    Code = _App.NetObjects.GISFunctions.GooglePlus_Encode(_xWGS84, _yWGS84)
                    txtWert.Value = Code.Trim

                Case eSystem.MapCodeInternational
                    Mapcode = _App.NetObjects.GISFunctions.MapCode_Encode(_xWGS84, _yWGS84, "", _App.Proxy.Proxy)
                    txtWert.Value = Mapcode.MapCode_International.Trim

                Case eSystem.MapCodeGermany
                    Mapcode = _App.NetObjects.GISFunctions.MapCode_Encode(_xWGS84, _yWGS84, "DEU", _App.Proxy.Proxy)
                    txtWert.Value = Mapcode.MapCode_National.Trim

                Case eSystem.Koordinaten
                    txtWert.Value = _yWGS84.ToString.Replace(",", ".") & ", " & _xWGS84.ToString.Replace(",", ".")
            End Select

            txtKoordinaten.Value = Math.Round(_yWGS84, 4).ToString.Replace(",", ".") & ", " & Math.Round(_xWGS84, 4).ToString.Replace(",", ".")
        End If
    End Sub

#End Region

#Region "Formularfuss"

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' OK and Apply act the same: both decode txtWert, save the system only when decoding succeeds,
    ''' and close with OK. On failure the dialog stays open.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick, FormFooter.ApplyButtonClick
        If txtWert.Value = "" Then
            _App.ShowMsgBox_Info("Es ist kein Wert zur Übernahme vorhanden.")
            Exit Sub
        End If

        If SetCoords() = False Then
            _App.ShowMsgBox_Info("Aus dem angegebenen Wert konnte für das ausgewählte System keine Koordinate berechnet werden.")
        Else
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "System", CInt(cboSystem.Value))
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Re-encodes only for changes made by the user. Changes made by the code are suppressed
    ''' through _IsLoading, which leaves the text just written intact.
    ''' </summary>
    Private Sub cboSystem_ValueChanged(Sender As Object) Handles cboSystem.ValueChanged
        If _IsLoading = True Then Exit Sub
        RefreshCode()
    End Sub

    Private Sub frmKoordinatenCodes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        RefreshCode()
    End Sub

    ''' <summary>
    ''' Decodes right after pasting with the detected system. The result is ignored, so on failure
    ''' the previous coordinate remains and only txtWert shows the pasted text.
    ''' </summary>
    Private Sub cmdPasteClipboard_Click(sender As Object, e As EventArgs) Handles cmdPasteClipboard.Click
        SetDataFromClipboard()
        SetCoords()
    End Sub

    Private Sub cmdPasteLocation_Click(sender As Object, e As EventArgs) Handles cmdPasteLocation.Click
        SetCoordsFromLocation()
    End Sub

#End Region

End Class
