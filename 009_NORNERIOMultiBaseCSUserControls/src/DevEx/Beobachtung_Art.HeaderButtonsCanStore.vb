' Builds and maintains the header buttons of the Root group box for the species part of an
' observation, and checks the entered observation values before saving. The button fields start as
' Nothing and are filled once by CreateHeaderButtons, so RefreshHeaderButtons, SetArtFilterButton
' and SetLiteraturButton do nothing until it has run. Header clicks, value changes and focus
' changes are not handled here; each is passed on as one of the public events declared at the end.
' CanStore reads the text boxes, the Anzahl control and the loaded _Beobachtung, and compares
' entries with the stored values so that unchanged existing records are not flagged.
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Partial Public Class Beobachtung_Art
    Inherits Standard.Controls.DevEx.ctlBase


#Region "Kopfknöpfe"


    ''' <summary>
    ''' Creates the four buttons only once, because the check on _cmdFilter turns later calls into
    ''' no-ops, so the click handler is never attached twice.
    ''' </summary>
    Private Sub CreateHeaderButtons()

        If _cmdFilter Is Nothing = False Then Exit Sub

        _cmdFilter = NeuerKopfknopf("Aktuelle Art filtern", eIcons16.Filter_1)
        _cmdLiteratur = NeuerKopfknopf("Zeigt die Literaturzitate zur ausgewählten Art an.", eIcons16.Literature)
        _cmdSearch = NeuerKopfknopf("Art suchen", eIcons16.Search_10)
        _cmdMenu = NeuerKopfknopf("Weitere Funktionen", eIcons16.Feinjustierung)

        ' The filter button stays hidden until SetArtFilterButton is called with bSichtbar = True.
        _cmdFilter.Visible = False

        ' Clearing first leaves only these four buttons on the group box, in the order filter,
        ' literature, search, menu.
        Root.CustomHeaderButtons.Clear()
        Root.CustomHeaderButtons.Add(_cmdFilter)
        Root.CustomHeaderButtons.Add(_cmdLiteratur)
        Root.CustomHeaderButtons.Add(_cmdSearch)
        Root.CustomHeaderButtons.Add(_cmdMenu)

        AddHandler Root.CustomButtonClick, AddressOf HeaderButton_Click

    End Sub

    ''' <summary>
    ''' The tooltip text is also stored as the caption, but UseCaption = False, so only the image
    ''' shows.
    ''' </summary>
    Private Function NeuerKopfknopf(sToolTip As String, nIcon As eIcons16) As GroupBoxButton

        Dim oButton As New GroupBoxButton

        With oButton
            .Caption = sToolTip
            .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(nIcon)
            .ToolTip = sToolTip
            .UseCaption = False
            .UseImage = True
            .Visible = True
        End With


        Return oButton

    End Function

    ''' <summary>
    ''' The search button can only be used while _CanEditBeobachtung is set.
    ''' </summary>
    Private Sub RefreshHeaderButtons()

        If _cmdSearch Is Nothing = True Then Exit Sub

        _cmdSearch.Enabled = _CanEditBeobachtung

    End Sub

    ''' <summary>
    ''' Takes an icon from the 32-pixel enum and shrinks it with AufKopfknopfgroesse. When hiding,
    ''' the image stays as it was, but the caption and tooltip are still replaced.
    ''' </summary>
    Public Sub SetArtFilterButton(ByVal bSichtbar As Boolean, nIcon As eIcons32, ByVal sToolTip As String)

        If _cmdFilter Is Nothing = True Then Exit Sub

        _cmdFilter.Visible = bSichtbar

        If bSichtbar = True Then
            _cmdFilter.ImageOptions.Image = AufKopfknopfgroesse(_App.NetObjects.RessourcenFiles.GetImage(nIcon))
        End If
        _cmdFilter.Caption = sToolTip
        _cmdFilter.ToolTip = sToolTip

    End Sub


    ''' <summary>
    ''' Scales an image down to the size of the Feinjustierung icon. The input comes back unchanged
    ''' when either image is missing or when it is no wider than that icon. For example, if the icon
    ''' is 16×16, a 32×32 image is redrawn into a new 16×16 bitmap, while a 16-wide image is
    ''' returned as it is.
    ''' </summary>
    Private Function AufKopfknopfgroesse(oBild As Image) As Image

        Dim oCommandBild As Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Feinjustierung)

        If oBild Is Nothing = True OrElse oCommandBild Is Nothing = True Then Return oBild
        If oBild.Width <= oCommandBild.Width Then Return oBild

        ' Width and height both come from the reference icon, so an input that is not square is
        ' stretched to the icon's proportions.
        Dim oNewImage As New Bitmap(oCommandBild.Width, oCommandBild.Height)
        ' Copying the reference resolution makes the new bitmap draw at the same physical size as
        ' the other header icons.
        oNewImage.SetResolution(oCommandBild.HorizontalResolution, oCommandBild.VerticalResolution)

        ' The Using block disposes only the Graphics object, and the new bitmap is handed to the
        ' caller.
        Using G As Graphics = Graphics.FromImage(oNewImage)

            G.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            G.PixelOffsetMode = Drawing.Drawing2D.PixelOffsetMode.HighQuality

            G.DrawImage(oBild, New Rectangle(0, 0, oNewImage.Width, oNewImage.Height))

        End Using

        Return oNewImage

    End Function

    ''' <summary>
    ''' The image only shows whether citations exist. Whether the button can be clicked comes
    ''' separately from bFreigegeben.
    ''' </summary>
    Public Sub SetLiteraturButton(bHatZitate As Boolean, bFreigegeben As Boolean)

        If _cmdLiteratur Is Nothing = True Then Exit Sub


        If bHatZitate = True Then
            _cmdLiteratur.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Literature)
        Else
            _cmdLiteratur.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Klammer_auf)
        End If

        _cmdLiteratur.Enabled = bFreigegeben


    End Sub

    ''' <summary>
    ''' Finds the clicked button by reference identity against the stored fields. A click on any
    ''' other button raises nothing.
    ''' </summary>
    Private Sub HeaderButton_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)

        If e Is Nothing = True OrElse e.Button Is Nothing = True Then Exit Sub

        If e.Button Is _cmdFilter Then
            RaiseEvent FilterArtClick()
        ElseIf e.Button Is _cmdLiteratur Then
            RaiseEvent LiteraturClick()
        ElseIf e.Button Is _cmdSearch Then
            RaiseEvent SearchArtClick()
        ElseIf e.Button Is _cmdMenu Then
            ' The menu position is 5 pixels in from the control's right edge and 24 pixels down,
            ' converted to screen coordinates so the host can open a popup there.
            RaiseEvent MenuClick(PointToScreen(New Drawing.Point(Me.Width - 5, 24)))
        End If

    End Sub
#End Region

#Region "Werteübernahme"

    ''' <summary>
    ''' Returns True only when every check passes. It gathers all messages instead of stopping at
    ''' the first one; the only early stop is a non-numeric species. Errors is ByRef, so a Nothing
    ''' passed in comes back as a new list. With no observation loaded, the result is True and no
    ''' messages are added. The three Exclude flags skip only their matching required-field checks.
    ''' </summary>
    Public Function CanStore(ByRef Errors As List(Of String), Optional Exclude_RequiredFields_Anzahl As Boolean = False, Optional Exclude_RequiredFields_GenauigkeitAnzahl As Boolean = False, Optional Exclude_RequiredFields_Einheit As Boolean = False) As Boolean

        Dim bReturn As Boolean = True
        Dim bWertGeaendert As Boolean = False
        Dim nWert As Integer = 0
        Dim c As Integer = 0

        If Errors Is Nothing = True Then Errors = New List(Of String)

        If _Beobachtung Is Nothing = True Then Return True


        If IsNumber(txtArt.Value) = False Then
            Errors.Add("Bitte geben Sie einen Artnamen an.")
            ' The checks below read the species as a number, so without one the check ends here.
            Return False
        Else
            ' A species of 0 counts as missing, but the checks go on, because CInt(txtArt.Value)
            ' stays valid for the species lookups below.
            If CInt(txtArt.Value) = 0 Then
                Errors.Add("Bitte geben Sie einen Artnamen an.")
                bReturn = False
            End If
        End If


        ' A non-numeric precision field counts as Keine_Angaben, so the Case Else branch below
        ' applies.
        Dim nGenauigkeitAnzahl As eGenauigkeit_Anzahl = eGenauigkeit_Anzahl.Keine_Angaben
        If IsNumber(txtGenauigkeitAnzahl.Value) = True Then
            nGenauigkeitAnzahl = CInt(txtGenauigkeitAnzahl.Value)
        End If

        Select Case nGenauigkeitAnzahl

            ' A range needs both a minimum and a maximum, with the minimum not above the maximum.
            ' These errors are only reported for new observations, so existing records with an
            ' incomplete range still pass.
            Case eGenauigkeit_Anzahl.Bereich

                If Anzahl.AnzahlMin Is Nothing OrElse Anzahl.AnzahlMax Is Nothing Then

                    If _IsNeueBeobachtung = True Then
                        Errors.Add("Bitte geben Sie eine minimale und eine maximale Anzahl an.")
                        bReturn = False
                    End If

                Else

                    If Anzahl.AnzahlMin > Anzahl.AnzahlMax Then
                        If _IsNeueBeobachtung = True Then
                            Errors.Add("Bitte geben Sie für die minimale Anzahl einen kleineren Wert als für die maximale Anzahl an.")
                            bReturn = False
                        End If
                    End If

                End If

            Case Else

                ' For any precision other than a range, a count of exactly 0 is rejected for new
                ' observations. The exception is when IsNegativNachweis or IsNichtKartiert is true
                ' for the species.
                If Anzahl.AnzahlMin Is Nothing = False AndAlso _App.NetObjects.Functions.IsNegativNachweis(CInt(txtArt.Value)) = False And _App.NetObjects.Functions.IsNichtKartiert(CInt(txtArt.Value)) = False Then
                    If Anzahl.AnzahlMin = 0 Then
                        If _IsNeueBeobachtung = True Then
                            Errors.Add("Bitte geben Sie eine Anzahl > 0 an." & vbNewLine & "Hinweis: Für nicht nachgewiesene Arten erfassen Sie bitte einen Negativnachweis.")
                            bReturn = False
                        End If
                    End If
                End If

        End Select


        If Optionen.RequiredFields.Anzahl = True AndAlso Exclude_RequiredFields_Anzahl = False Then
            ' A missing count is only reported when the record has no GUID_Daten yet or its
            ' minimum differs from the stored one. An existing record stored without a count
            ' therefore passes until the count is edited.
            If _App.NetObjects.Functions.IsNegativNachweis(CInt(txtArt.Value)) = False And _App.NetObjects.Functions.IsNichtKartiert(CInt(txtArt.Value)) = False AndAlso (_Beobachtung.GUID_Daten.Trim = "" Or Is_Equal(_Beobachtung.AnzahlMin, Anzahl.AnzahlMin) = False) Then
                If Anzahl.AnzahlMin Is Nothing = True Then
                    Errors.Add("Bitte geben Sie eine Anzahl an.")
                    bReturn = False
                End If
            End If
        End If

        ' The sum check below runs only when the record is new or a count differs from its stored
        ' value. Each further comparison is skipped once a difference has been found.
        bWertGeaendert = False
        If _Beobachtung.GUID_Daten.Trim = "" Then bWertGeaendert = True
        If bWertGeaendert = False Then
            If Is_Equal(_Beobachtung.AnzahlMin, Anzahl.AnzahlMin) = False Then bWertGeaendert = True
        End If
        If bWertGeaendert = False Then
            If Is_Equal(_Beobachtung.AnzahlMax, Anzahl.AnzahlMax) = False Then bWertGeaendert = True
        End If
        If bWertGeaendert = False Then


            ' The species category decides which stored fields the two sub-count boxes are
            ' compared with. Categories 6, 7, 14 and 15 use male/female, categories 1 and 2 use
            ' flowering/non-flowering, and any other category compares neither.
            Select Case _App.NetObjects.ArtData.ArtData(CInt(txtArt.Value)).ID_Kategorie

                Case 6, 7, 14, 15

                    If Is_Equal(_Beobachtung.AnzahlMaennlich, txtAnzahlMaennlich.Value) = False Then bWertGeaendert = True
                    If Is_Equal(_Beobachtung.AnzahlWeiblich, txtAnzahlWeiblich.Value) = False Then bWertGeaendert = True

                Case 1, 2

                    If Is_Equal(_Beobachtung.AnzahlBluehend, txtAnzahlMaennlich.Value) = False Then bWertGeaendert = True
                    If Is_Equal(_Beobachtung.AnzahlNichtBluehend, txtAnzahlWeiblich.Value) = False Then bWertGeaendert = True

            End Select
        End If


        If bWertGeaendert = True Then
            ' The reference count is the maximum for a range and the minimum otherwise, or 0 if it
            ' is missing. Example: range 5–10 with male 4 and female 7 gives 11 > 10, which is an
            ' error, while a sum of exactly 10 passes.
            nWert = 0 : c = 0

            Select Case Anzahl.ID_GenauigkeitAnzahl
                Case eGenauigkeit_Anzahl.Bereich
                    If Anzahl.AnzahlMax Is Nothing = False Then nWert = Anzahl.AnzahlMax
                Case Else
                    If Anzahl.AnzahlMin Is Nothing = False Then nWert = Anzahl.AnzahlMin
            End Select

            If IsNumber(txtAnzahlMaennlich.Value) = True Then c += CInt(txtAnzahlMaennlich.Value)
            If IsNumber(txtAnzahlWeiblich.Value) = True Then c += CInt(txtAnzahlWeiblich.Value)

            If c > nWert Then
                Select Case CInt(NZ(CStr(txtEinheit.Value).Trim, 0))
                    ' The units Nest and Zweige_mit_Holzbohrmehl are exempt from the sum check.
                    Case eEinheit.Nest, eEinheit.Zweige_mit_Holzbohrmehl
                        'Nichts tun
                    Case Else
                        ' Categories 6, 7, 14 and 15 get the male/female wording; every other
                        ' category gets the flowering wording.
                        Select Case _App.NetObjects.ArtData.ArtData(CInt(txtArt.Value)).ID_Kategorie
                            Case 6, 7, 14, 15
                                Errors.Add("Die Summe der Werte aus den Feldern Anzahl männlich und Anzahl weiblich übersteigt den Wert aus dem Feld Anzahl.")
                                bReturn = False
                            Case Else
                                Errors.Add("Die Summe der Werte aus den Feldern Anzahl blühend und Anzahl nicht blühend übersteigt den Wert aus dem Feld Anzahl.")
                                bReturn = False
                        End Select
                End Select
            End If
        End If

        ' Each required lookup field follows the same rule. It is an error when the field is empty
        ' or "0", the species is neither IsNegativNachweis nor IsNichtKartiert, and the record is
        ' new or its stored ID differs from nWert.
        If Optionen.RequiredFields.GenauigkeitAnzahl = True And Exclude_RequiredFields_GenauigkeitAnzahl = False Then

            nWert = 0
            ' An empty field leaves nWert at 0. So an existing record with stored
            ' ID_GenauigkeitAnzahl 3 that the user clears gives 0 ≠ 3 and an error, while a stored
            ' 0 that is still empty passes.
            If IsNumber(CStr(txtGenauigkeitAnzahl.Value).Trim) Then nWert = CInt(CStr(txtGenauigkeitAnzahl.Value).Trim)

            If _App.NetObjects.Functions.IsNegativNachweis(CInt(txtArt.Value)) = False And _App.NetObjects.Functions.IsNichtKartiert(CInt(txtArt.Value)) = False AndAlso (CStr(txtGenauigkeitAnzahl.Value).Trim = "" Or CStr(txtGenauigkeitAnzahl.Value).Trim = "0") And _
       (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_GenauigkeitAnzahl <> nWert) Then
                Errors.Add("Bitte geben Sie eine Genauigkeit für das Feld Anzahl an.")
                bReturn = False
            End If

        End If


        ' The unit check follows the same pattern and can be skipped by the caller through
        ' Exclude_RequiredFields_Einheit.
        If Optionen.RequiredFields.Einheit = True And Exclude_RequiredFields_Einheit = False Then

            nWert = 0
            If IsNumber(CStr(txtEinheit.Value).Trim) Then nWert = CInt(CStr(txtEinheit.Value).Trim)

            If _App.NetObjects.Functions.IsNegativNachweis(CInt(txtArt.Value)) = False And _App.NetObjects.Functions.IsNichtKartiert(CInt(txtArt.Value)) = False AndAlso (CStr(txtEinheit.Value).Trim = "" Or CStr(txtEinheit.Value).Trim = "0") And _
       (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Einheit <> nWert) Then

                Errors.Add("Bitte geben Sie eine Einheit an.")
                bReturn = False
            End If

        End If


        ' Behaviour, evidence type, quality and reproduction have no exclude parameter, so only
        ' their Optionen.RequiredFields switches control them.
        If Optionen.RequiredFields.Verhalten = True Then

            nWert = 0
            If IsNumber(CStr(txtVerhalten.Value).Trim) Then nWert = CInt(CStr(txtVerhalten.Value).Trim)

            If _App.NetObjects.Functions.IsNegativNachweis(CInt(txtArt.Value)) = False And _App.NetObjects.Functions.IsNichtKartiert(CInt(txtArt.Value)) = False AndAlso (CStr(txtVerhalten.Value).Trim = "" Or CStr(txtVerhalten.Value).Trim = "0") And
       (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Verhalten <> nWert) Then

                Errors.Add("Bitte geben Sie ein Verhalten an.")
                bReturn = False
            End If

        End If


        If Optionen.RequiredFields.Nachweistyp = True Then

            nWert = 0
            If IsNumber(CStr(txtNachweistyp.Value).Trim) Then nWert = CInt(CStr(txtNachweistyp.Value).Trim)

            If _App.NetObjects.Functions.IsNegativNachweis(CInt(txtArt.Value)) = False And _App.NetObjects.Functions.IsNichtKartiert(CInt(txtArt.Value)) = False AndAlso (CStr(txtNachweistyp.Value).Trim = "" Or CStr(txtNachweistyp.Value).Trim = "0") And
       (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Nachweistyp <> nWert) Then

                Errors.Add("Bitte geben Sie einen Nachweistyp an.")
                bReturn = False
            End If

        End If


        If Optionen.RequiredFields.Qualitaet = True Then

            nWert = 0
            If IsNumber(CStr(txtQualitaet.Value).Trim) Then nWert = CInt(CStr(txtQualitaet.Value).Trim)

            If _App.NetObjects.Functions.IsNegativNachweis(CInt(txtArt.Value)) = False And _App.NetObjects.Functions.IsNichtKartiert(CInt(txtArt.Value)) = False AndAlso (CStr(txtQualitaet.Value).Trim = "" Or CStr(txtQualitaet.Value).Trim = "0") And
       (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Qualitaet <> nWert) Then

                Errors.Add("Bitte geben Sie eine Qualität an.")
                bReturn = False
            End If

        End If


        If Optionen.RequiredFields.Reproduktion = True Then

            nWert = 0
            If IsNumber(CStr(txtReproduktion.Value).Trim) Then nWert = CInt(CStr(txtReproduktion.Value).Trim)

            If _App.NetObjects.Functions.IsNegativNachweis(CInt(txtArt.Value)) = False And _App.NetObjects.Functions.IsNichtKartiert(CInt(txtArt.Value)) = False AndAlso (CStr(txtReproduktion.Value).Trim = "" Or CStr(txtReproduktion.Value).Trim = "0") And
       (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Reproduktion <> nWert) Then


                Errors.Add("Bitte geben Sie eine Reproduktion an.")
                bReturn = False
            End If

        End If


        Return bReturn

    End Function


    ''' <summary>
    ''' Every listed filter box passes on ValueChanged with its LastValue. The species, extended
    ''' species and precision boxes also raise their own specific events.
    ''' </summary>
    Private Sub FilterTextBox_ValueChanged(Sender As Object) Handles txtArt.ValueChanged, txtArtExtended.ValueChanged, _
            txtNachweistyp.ValueChanged, txtAlter.ValueChanged, txtVerhalten.ValueChanged, txtQualitaet.ValueChanged, txtReproduktion.ValueChanged, _
            txtQuartier.ValueChanged, txtSubstrat.ValueChanged, txtSubstratzustand.ValueChanged, txtTraegerbaum.ValueChanged, txtDeckungsgrad.ValueChanged, _
            txtGenauigkeitAnzahl.ValueChanged, txtEinheit.ValueChanged, txtNachweissicherheit.ValueChanged

        If TypeOf (Sender) Is Standard.Controls.DevEx.FilterTextBox = False Then Exit Sub

        With DirectCast(Sender, Standard.Controls.DevEx.FilterTextBox)

            RaiseEvent ValueChanged(Sender, .LastValue)

            If Sender Is txtArt Then
                RaiseEvent ArtChanged()
            ElseIf Sender Is txtArtExtended Then
                RaiseEvent ArtExtendedChanged()
            ElseIf Sender Is txtGenauigkeitAnzahl Then
                ' The precision is copied into Anzahl before the event is raised, so handlers and
                ' CanStore's sum check already see the new value.
                Anzahl.ID_GenauigkeitAnzahl = NZ(txtGenauigkeitAnzahl.Value, 0)
                RaiseEvent GenauigkeitAnzahlChanged()
            End If

        End With

    End Sub

    ''' <summary>
    ''' Plain input fields only pass on ValueChanged, with their LastValue.
    ''' </summary>
    Private Sub Eingabe_ValueChanged(Sender As Object) Handles txtAllochthonie.ValueChanged, txtAnzahlMaennlich.ValueChanged, txtAnzahlWeiblich.ValueChanged, txtDetails.ValueChanged
        If TypeOf (Sender) Is Standard.Controls.DevEx.Eingabe = True Then
            With DirectCast(Sender, Standard.Controls.DevEx.Eingabe)
                RaiseEvent ValueChanged(Sender, .LastValue)
            End With
        End If
    End Sub


    ''' <summary>
    ''' Changes from the Anzahl control pass an empty string as the last value.
    ''' </summary>
    Private Sub Anzahl_ValueChanged(Sender As Object) Handles Anzahl.ValueChanged
        RaiseEvent ValueChanged(Sender, "")
    End Sub

    Private Sub Anzahl_ShowInputAnzahl() Handles Anzahl.ShowInputAnzahl
        RaiseEvent ShowInputAnzahlClick()
    End Sub

#End Region

#Region "Beschreibungstexte"

    ''' <summary>
    ''' Only the listed boxes send their InfoText when they get focus, and the matching lost-focus
    ''' handler clears the text with an empty string.
    ''' </summary>
    Private Sub FilterTextBox_GotFocusEx(Sender As Object) Handles txtNachweistyp.GotFocusEx, txtAlter.GotFocusEx, txtVerhalten.GotFocusEx, txtQualitaet.GotFocusEx, _
            txtReproduktion.GotFocusEx, txtQuartier.GotFocusEx, txtSubstrat.GotFocusEx, txtSubstratzustand.GotFocusEx, txtDeckungsgrad.GotFocusEx, txtEinheit.GotFocusEx

        If TypeOf (Sender) Is Standard.Controls.DevEx.FilterTextBox = False Then Exit Sub

        With DirectCast(Sender, Standard.Controls.DevEx.FilterTextBox)
            RaiseEvent DescriptionChanged(.InfoText)
        End With

    End Sub
    Private Sub FilterTextBox_LostFocusEx(sender As Object) Handles txtNachweistyp.LostFocusEx, txtAlter.LostFocusEx, txtVerhalten.LostFocusEx, txtQualitaet.LostFocusEx, _
            txtReproduktion.LostFocusEx, txtQuartier.LostFocusEx, txtSubstrat.LostFocusEx, txtSubstratzustand.LostFocusEx, txtDeckungsgrad.LostFocusEx, txtEinheit.LostFocusEx

        If TypeOf (sender) Is Standard.Controls.DevEx.FilterTextBox = False Then Exit Sub
        RaiseEvent DescriptionChanged("")

    End Sub
#End Region


    ''' <summary>
    ''' Fills the list only once per control instance; the flag is set before filling, so repeat
    ''' calls do nothing. The values are 1 = Ja and 2 = Nein, and the box's button is hidden.
    ''' </summary>
    Private Sub AllochthonieListeFuellen()

        If _AllochthonieGefuellt = True Then Exit Sub

        _AllochthonieGefuellt = True

        With txtAllochthonie
            .Clear()
            .AddItem(1, "Ja")
            .AddItem(2, "Nein")
            .IsButtonVisible = False
        End With

    End Sub

    ''' <summary>
    ''' The event signatures raised above: MenuClick carries a screen position, ValueChanged carries
    ''' the sender and its last value, and DescriptionChanged carries the text to show.
    ''' </summary>
    Public Delegate Sub ArtChangedEventHandler()
    Public Delegate Sub ArtExtendedChangedEventHandler()
    Public Delegate Sub DescriptionChangedEventHandler(Beschreibung As String)
    Public Delegate Sub FilterArtClickEventHandler()
    Public Delegate Sub GenauigkeitAnzahlChangedEventHandler()
    Public Delegate Sub LiteraturClickEventHandler()
    Public Delegate Sub MenuClickEventHandler(ScreenPosition As Drawing.Point)
    Public Delegate Sub SearchArtClickEventHandler()
    Public Delegate Sub ShowInputAnzahlClickEventHandler()
    Public Delegate Sub ValueChangedEventHandler(Sender As Object, LastValue As String)
End Class
End Namespace
