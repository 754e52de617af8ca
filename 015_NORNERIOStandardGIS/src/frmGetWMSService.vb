' Lets the user describe a WMS map service by entering a base URL, choosing one of the server's
' layers and adjusting display settings, and turns those entries into a clsWMSService. The URL
' button has to load the server's capabilities through clsFunctions before the layer combo has
' entries. Picking a layer then fills the scale hints, title, style list and SRS list.
' RefreshEnabled switches the fields between editable and read-only depending on whether a layer
' is chosen or offered. Every read of WMSService fetches the capabilities again and builds a new
' service object, which the Apply button uses to load and show a test image.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports BruTile.Wms
Imports System.Text

Public Class frmGetWMSService

    ''' <summary>
    ''' Only this constructor runs InitForm, so only here are the layer type, transparency and group
    ''' lists filled and the defaults set; the parameterless constructor keeps the designer state.
    ''' </summary>
    Public Sub New(ByVal AllowWebTileLayer As Boolean)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        InitForm(AllowWebTileLayer)

    End Sub
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Builds a new clsWMSService from the current form entries on every read, fetching the
    ''' capabilities and the chosen layer again; returns Nothing when either cannot be obtained.
    ''' </summary>
    Public ReadOnly Property WMSService() As clsWMSService
        Get
            Dim aL As BruTile.Wms.Layer = Nothing

            Dim myWMSService As New clsWMSService
            Dim sbBasisURL As New System.Text.StringBuilder

            Dim myGETURL As String = ""

            Dim myFunctions As New clsFunctions
            Dim myCapabilities As BruTile.Wms.WmsCapabilities


            'Holen der URL zum Abfragen der Bild-Requests
            myCapabilities = myFunctions.GetWMSCapabilities(txtBasisURL.Value.Trim)

            If myCapabilities Is Nothing Then
                Return Nothing


            Else
                aL = myFunctions.GetWMSLayer(txtBasisURL.Value.Trim, cboLayer.Value.Trim)

                If aL Is Nothing Then
                    Return Nothing

                End If

                'ermitteln der URL zum Abfragen der Bild-Requests
                Try
                    ' Uses the GetMap URL from the first DCP type; if any part of that chain is
                    ' missing, the exception is caught and the typed base URL is used instead.
                    myGETURL = myCapabilities.Capability.Request.GetMap.DCPType(0).Http.Get.OnlineResource.Href.ToString
                Catch ex As Exception
                    myGETURL = txtBasisURL.Value.Trim
                End Try


                If aL Is Nothing Then
                    Return Nothing

                End If

                'Nun noch die LatLon_WGS84-Werte ermitteln
                'Wichtig, denn wenn das Capability-Dokument dieses Dienstes fehlerhaft ist, so kann
                'im Programm später nicht auf diese Daten zugegriffen werden.
                Dim b As BruTile.Wms.BoundingBox
                ' Every bounding box whose CRS text contains "4326" overwrites the four values, so
                ' the last match wins; with no match the WGS84 fields keep their defaults.
                For Each b In aL.BoundingBox
                    If b.CRS.Contains("4326") Then
                        myWMSService.xMaxWGS84 = b.MaxX
                        myWMSService.yMaxWGS84 = b.MaxY
                        myWMSService.xMinWGS84 = b.MinX
                        myWMSService.yMinWGS84 = b.MinY
                    End If
                Next

                sbBasisURL.Append(myGETURL)

                If sbBasisURL.ToString.Contains("?") = False Then
                    sbBasisURL.Append("?")
                End If

                If sbBasisURL.ToString.ToLower.Contains("service=") = False Then
                    If sbBasisURL.ToString.EndsWith("?") = False Then
                        sbBasisURL.Append("&")
                    End If
                    sbBasisURL.Append("service=wms")
                End If

                If sbBasisURL.ToString.ToLower.Contains("version=") = False Then
                    If sbBasisURL.ToString.EndsWith("?") = False Then
                        sbBasisURL.Append("&")
                    End If
                    sbBasisURL.Append("version=1.1.1")
                End If

                With myWMSService

                    ' A fresh GUID is created on each property read, so two reads never give the
                    ' same identifier.
                    .GUID_WMS = System.Guid.NewGuid.ToString

                    .Abstract = myCapabilities.Service.Abstract
                    .AccessConstraints = myCapabilities.Service.AccessConstraints
                    ' The format lists stay empty and the format is fixed to PNG, whatever formats
                    ' the capabilities offer.
                    .AllFormat = ""
                    .AllSRS = ""
                    .SRS = cboSRS.Value
                    .AuthType = clsWMSService.eAuthType.None
                    .BasisURL = sbBasisURL.ToString
                    .Bundesland = cboBundesland.Bundesland
                    .Copyright = txtCopyright.Value.Trim
                    .Fees = myCapabilities.Service.Fees
                    .Format = "image/png"
                    .Group = cboLayerGroup.Value
                    ' The sort index is only set for numeric input; otherwise the clsWMSService
                    ' default stays.
                    If IsNumber(txtSort.Value) = True Then
                        .ID_Sort = txtSort.Value
                    End If
                    .Titel = txtBezeichnung.Value.Trim
                    ' A blank title falls back to the layer title from the capabilities.
                    If .Titel.Trim = "" Then
                        .Titel = aL.Title
                    End If
                    .Info = ""
                    .Layer = cboLayer.Value.Trim
                    .LayerType = cboLayerType.Value
                    .MergeLayers = ""
                    .MergeLayersTransparent = 0
                    ' Opacity is entered in percent: 50 gives 0.5, 150 gives 1, and non-numeric
                    ' input gives 1.
                    If IsNumber(txtOpacity.Value) = True Then
                        If CInt(txtOpacity.Value) >= 100 Then
                            .Opacity = 1
                        Else
                            .Opacity = CInt(txtOpacity.Value) / 100
                        End If
                    Else
                        .Opacity = 1
                    End If
                    .Password = ""
                    .Styles = cboStyle.Value
                    .UseTransparent = cboTransparent.Value
                    ' Dots are turned into commas before the German-style parse, so "2500.5" and
                    ' "2500,5" both reach CDbl_DE as "2500,5"; non-numeric input leaves the scale
                    ' hint unset.
                    If IsNumber(txtScaleHintMax.Value.Replace(".", ",")) = True Then
                        .ScaleHint_Max = clsGlobalFunctions.CDbl_DE(txtScaleHintMax.Value.Replace(".", ","))
                    End If
                    If IsNumber(txtScaleHintMin.Value.Replace(".", ",")) = True Then
                        .ScaleHint_Min = clsGlobalFunctions.CDbl_DE(txtScaleHintMin.Value.Replace(".", ","))
                    End If

                End With

                Return myWMSService

            End If

        End Get
    End Property

#Region "private"
    ''' <summary>
    ''' Resets the text fields and fills the fixed choice lists; the WebTile layer type is offered
    ''' only when allowed. The defaults are layer type 1, no transparency and the group "Sonstige
    ''' Karten".
    ''' </summary>
    Private Sub InitForm(ByVal AllowWebTileLayer As Boolean)

        txtBasisURL.Value = ""
        txtBezeichnung.Value = ""
        txtScaleHintMax.Value = ""
        txtScaleHintMin.Value = ""
        txtSort.Value = ""
        txtCopyright.Value = ""
        txtOpacity.Value = ""

        cboBundesland.Bundesland = CType(0, eBundeslaender)

        cboLayerType.Clear()

        cboLayerType.AddItem("1", "Hintergrundlayer")
        cboLayerType.AddItem("2", "Überlagerungslayer")

        If AllowWebTileLayer = True Then
            cboLayerType.AddItem("3", "WebTileKarte-Layer")
        End If

        cboLayerType.Value = "1"

        cboTransparent.Clear()
        cboTransparent.AddItem("1", "Ja")
        cboTransparent.AddItem("0", "Nein")

        cboTransparent.Value = "0"

        cboLayerGroup.Clear()
        cboLayerGroup.AddItem("Topographische Karte", "Topographische Karte")
        cboLayerGroup.AddItem("Luftbild", "Luftbild")
        cboLayerGroup.AddItem("Sonstige Karten", "Sonstige Karten")

        cboLayerGroup.Value = "Sonstige Karten"

        'Keine Grenze
        txtBezeichnung.MaxLength = 255
        txtCopyright.MaxLength = 255


        ' With the layer combo still empty, this locks and clears the layer-dependent fields.
        RefreshEnabled()

    End Sub

    ''' <summary>
    ''' Handles three states: with a layer chosen, the style, SRS and text fields become editable.
    ''' With entries but no choice, only the layer combo is unlocked and the other fields keep their
    ''' state. With no entries, all layer-dependent values are cleared and locked.
    ''' </summary>
    Private Sub RefreshEnabled()

        'Prüfen, ob Layer ausgewählt ist
        If cboLayer.Value.Trim <> "" Then
            'Layer ist ausgewählt

            cboStyle.IsReadOnly = False
            cboSRS.IsReadOnly = False

            txtBezeichnung.IsReadOnly = False
            txtScaleHintMax.IsReadOnly = False
            txtScaleHintMin.IsReadOnly = False
            txtSort.IsReadOnly = False
            txtCopyright.IsReadOnly = False
            txtOpacity.IsReadOnly = False

        Else
            'Kein Layer ausgewählt


            If cboLayer.Items.Count > 0 Then
                'Layer muss ausgewählt werden
                'Styles und CRS können noch nicht verwendet werden, da hier der Layer den Auswahlbereich filtert...

                cboLayer.IsReadOnly = False

            Else
                'Alles löschen....


                cboLayer.Clear()
                cboStyle.Clear()
                cboSRS.Clear()

                txtCopyright.IsReadOnly = True
                cboLayer.IsReadOnly = True
                cboStyle.IsReadOnly = True
                cboSRS.IsReadOnly = True

                txtBezeichnung.Value = ""
                txtScaleHintMax.Value = ""
                txtScaleHintMin.Value = ""
                txtSort.Value = ""
                txtCopyright.Value = ""
                txtOpacity.Value = ""

                txtBezeichnung.IsReadOnly = True
                txtScaleHintMax.IsReadOnly = True
                txtScaleHintMin.IsReadOnly = True
                txtSort.IsReadOnly = True
                txtCopyright.IsReadOnly = True
                txtOpacity.IsReadOnly = True

            End If
        End If


    End Sub


    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' DialogResult is set before Close so a ShowDialog caller receives OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub



    ''' <summary>
    ''' Loads the layer list for the entered URL; a blank URL empties the list and locks the form.
    ''' </summary>
    Private Sub txtBasisURL_ButtonClick(ByVal Sender As Object) Handles txtBasisURL.ButtonClick

        'Prüfen, ob Basis-URL angegeben ist
        'Wird im ButtonClick "geprüft"

        Dim myFunctions As New clsFunctions
        Dim myCapabilities As BruTile.Wms.WmsCapabilities
        Dim errText As String = ""

        If txtBasisURL.Value.Trim = "" Then
            cboLayer.Clear()
            cboLayer.Value = ""

            RefreshEnabled()

            Exit Sub

        End If

        ' The wait cursor is shown and DoEvents lets it paint before the blocking capabilities
        ' request.
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        Application.DoEvents()

        cboLayer.Clear()
        cboStyle.Clear()
        cboSRS.Clear()

        txtBezeichnung.Value = ""
        txtScaleHintMin.Value = ""
        txtScaleHintMax.Value = ""
        txtSort.Value = ""

        'Holen der URL zum Abfragen der Bild-Requests
        myCapabilities = myFunctions.GetWMSCapabilities(txtBasisURL.Value.Trim)

        If myCapabilities Is Nothing Then

            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            Application.DoEvents()

            'Fehlermeldung wird schon in GetWMSCapabilities ausgegeben
            Exit Sub

        End If

        'Mögliche Layer filtern
        If myCapabilities.Capability.Layer.ChildLayers.Count = 0 Then

            ' Only direct children of the root layer are offered; with none, the method returns
            ' without calling RefreshEnabled, so the fields keep their previous state.
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            Application.DoEvents()

            Exit Sub

        End If

        ' The sorted set orders the layer names and drops exact duplicates; unnamed layers are
        ' skipped.
        Dim mySSet As New SortedSet(Of String)


        ' The blank entry allows deselecting; choosing it makes cboLayer_ValueChanged call
        ' RefreshEnabled only.
        cboLayer.AddItem("", "- keine Auswahl -")
        For Each aL As BruTile.Wms.Layer In myCapabilities.Capability.Layer.ChildLayers
            If aL.Name IsNot Nothing Then
                mySSet.Add(aL.Name)
            End If
        Next

        ' For each sorted name, the first child layer with that name (ignoring case and
        ' surrounding spaces) supplies one entry shown as "Title (Name)".
        For Each s As String In mySSet
            For Each aL As BruTile.Wms.Layer In myCapabilities.Capability.Layer.ChildLayers
                If aL.Name IsNot Nothing AndAlso aL.Name.Trim.ToUpper = s.Trim.ToUpper Then
                    cboLayer.AddItem(aL.Name.Trim, aL.Title.Trim & " (" & aL.Name.Trim & ")")
                    Exit For
                End If
            Next
        Next


        RefreshEnabled()

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        Application.DoEvents()

    End Sub



    ''' <summary>
    ''' Runs whenever the layer value changes and fetches the layer again from the server through
    ''' GetWMSLayer.
    ''' </summary>
    Private Sub cboLayer_ValueChanged(ByVal Sender As Object) Handles cboLayer.ValueChanged


        'Das ist eine Aufgabe, die verschiedene Dialoge übergreifend ausführen
        'Deshalb liegt hier die Funktion nicht im Combo_WMSLayer, sondern wird per CallBack-Funktion
        'abgewickelt.

        Dim myFunctions As New clsFunctions
        Dim L As BruTile.Wms.Layer = Nothing
        Dim SSet As SortedSet(Of String)
        Dim defaultSRS As String = ""
        'Prüfen, ob Basis-URL angegeben ist
        'Wird im ButtonClick "geprüft"

        If txtBasisURL.Value.Trim = "" Then
            cboLayer.Clear()
            cboLayer.Value = ""

            RefreshEnabled()

            Exit Sub

        End If

        If cboLayer.Value.Trim = "" Then
            RefreshEnabled()

            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        Application.DoEvents()

        'Werte des Layers in die Textboxen!
        L = myFunctions.GetWMSLayer(txtBasisURL.Value.Trim, cboLayer.Value.Trim)
        ' If the layer cannot be found, the selection is reset to blank and the fields are
        ' refreshed.
        If L Is Nothing Then
            cboLayer.Value = ""
            RefreshEnabled()

            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            Application.DoEvents()

            Exit Sub
        End If

        ' Scale fields are only overwritten when the layer gives a denominator.
        If L.MaxScaleDenominator.HasValue = True Then
            txtScaleHintMax.Value = L.MaxScaleDenominator.Value.ToString
        End If

        If L.MinScaleDenominator.HasValue = True Then
            txtScaleHintMin.Value = L.MinScaleDenominator.Value.ToString
        End If
        txtBezeichnung.Value = L.Title

        'Styles und SRS, die zum Layer gehören
        cboStyle.Clear()
        cboSRS.Clear()
        ' Style names are sorted and deduplicated, and the first one becomes the selection.
        SSet = New SortedSet(Of String)

        For Each style As BruTile.Wms.Style In L.Style
            SSet.Add(style.Name)
        Next

        For Each s As String In SSet
            cboStyle.AddItem(s, s)
        Next
        If cboStyle.Items.Count > 0 Then
            cboStyle.Value = cboStyle.Items(0).Tag.ToString
        End If

        SSet.Clear()
        For Each v As String In L.SRS
            SSet.Add(v)
        Next

        'Manchmal CRS, statt SRS vergeben....
        For Each v As String In L.CRS
            If SSet.Contains(v) Then
            Else
                SSet.Add(v)
            End If
        Next

        ' Both checks run for each entry until a default is found, so the first matching code in
        ' sorted order wins whichever list it is in. For {"EPSG:3035", "EPSG:31467"}, "EPSG:3035"
        ' sorts first and is chosen. Without any match the first entry is used.
        For Each s As String In SSet
            cboSRS.AddItem(s, s)

            If defaultSRS.Trim = "" Then
                Select Case s.Trim.ToUpper
                    Case "EPSG:25833", "EPSG:25832", "EPSG:31466", "EPSG:31467", "EPSG:31468", "EPSG:31469"
                        defaultSRS = s
                    Case Else

                End Select
            End If

            If defaultSRS.Trim = "" Then
                Select Case s.Trim.ToUpper
                    Case "EPSG:3035", "EPSG:3857"
                        defaultSRS = s

                    Case Else
                End Select
            End If

        Next
        If defaultSRS.Trim = "" Then
            If cboSRS.Items.Count > 0 Then
                cboSRS.Value = cboSRS.Items(0).Tag.ToString
            End If

        Else
            cboSRS.Value = defaultSRS

        End If

        RefreshEnabled()

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Builds a service from the form, asks it for a test image and shows the image or an error
    ''' text in a modal window.
    ''' </summary>
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick

        'Bild laden...
        Dim myImage As Image
        Dim errText As New System.Text.StringBuilder
        Dim myForm As frmShowWMSServiceImage

        If WMSService Is Nothing Then
            MessageBox.Show("Es wurde kein Dienst definiert.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else

            ' The property is read once for the Nothing check and again here, so the capabilities
            ' are requested again and the test runs on a second new service object.
            With WMSService

                'Bild laden
                'Bild kann etwas Size enthalten....
                myImage = .ImageTest


                'Form instanzieren....
                myForm = New frmShowWMSServiceImage

                'Nun noch schauen, ob Bild gefüllt werden kann....
                'Hier kann auch Size geändert werden.
                If .ImageValid = True Then

                    'Vom Bild erben....
                    myForm.Text = Me.Text

                    'Bild zuweisen
                    myForm.picImage.Image = myImage
                    myForm.picImage.Visible = True
                    myForm.picImage.Refresh()
                    myForm.txtError.Visible = False

                Else
                    'Bild konnte nicht erstellt werden....
                    'Fehlermeldung zuweisen....
                    errText.Append("Es konnte kein gültiges Bild vom Server geladen werden." & vbNewLine & vbNewLine)
                    ' The error text combines the URL last requested and the server's message as
                    ' reported by the service object.
                    errText.Append("Aufgerufene URL: " & vbNewLine & .LastURL & vbNewLine & vbNewLine)
                    errText.Append("Meldung des Webservers: " & vbNewLine & .ImageErrorText)

                    myForm.Text = Me.Text
                    myForm.picImage.Visible = False
                    myForm.txtError.Text = errText.ToString

                    myForm.txtError.Visible = True

                End If


            End With

            'Modal das Form anzeigen....
            myForm.ShowDialog(Me)
        End If
    End Sub
#End Region

End Class
