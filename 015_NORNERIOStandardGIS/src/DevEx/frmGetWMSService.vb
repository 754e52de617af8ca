' A dialog that asks for a WMS address, reads the service's capabilities to offer its layers,
' loads the chosen layer's styles, coordinate systems, title and scale hints, and assembles a
' clsWMSService from the entries. The address button fills cboLayer, and a change of layer fills
' the detail controls. RefreshEnabled then decides which controls are editable. OK builds the
' service once and keeps it in _Dienst for the caller. Apply builds one from the current entries
' and shows a test image. Every build before OK fetches the capabilities from the network again.
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.WebTile.Wms

Namespace DevEx
Public Class frmGetWMSService
  Inherits frmBase

  ''' <summary>
  ''' Stays Nothing until OK succeeds. From then on WMSService returns this object without querying
  ''' again, so the GUID stays fixed and later control edits are ignored.
  ''' </summary>
  Private _Dienst As clsWMSService = Nothing
  ''' <summary>
  ''' Only this constructor calls InitForm, which fills the combo lists and sets their defaults.
  ''' </summary>
  Public Sub New(AllowWebTileLayer As Boolean)
    '--- Aufruf des Designers
    InitializeComponent()
    InitForm(AllowWebTileLayer)
  End Sub

  ''' <summary>
  ''' Skips InitForm, so the layer type, transparency and group lists stay as the designer left
  ''' them.
  ''' </summary>
  Public Sub New()
    '--- Aufruf des Designers
    InitializeComponent()
  End Sub

  ''' <summary>
  ''' While _Dienst is Nothing, each read queries the capabilities for the trimmed address and looks
  ''' up the selected layer by name. It returns Nothing if either lookup fails, and otherwise
  ''' returns a new object with a new GUID.
  ''' </summary>
  Public ReadOnly Property WMSService As clsWMSService
    Get
      If Not _Dienst Is Nothing Then
        Return _Dienst
      Else
        Dim Fct As clsFunctions
        Dim QueryLayer As WmsEbene = Nothing

        Dim WMSCaps As WmsFaehigkeiten

        Dim Result As New clsWMSService
        Dim URL As StringBuilder = New StringBuilder
        Dim Anschrift As String = ""

        Fct = New clsFunctions
        WMSCaps = Fct.GetWMSCapabilities(txtBasisURL.Value.Trim)
        If WMSCaps Is Nothing Then Return Nothing

        QueryLayer = WMSCaps.EbeneNachName(cboLayer.Value.Trim)
        If QueryLayer Is Nothing Then Return Nothing

        ' The map address reported by the service is preferred; the typed address is the fallback
        ' when it is blank.
        Anschrift = WMSCaps.KartenAnschrift
        If Anschrift.Trim = "" Then Anschrift = txtBasisURL.Value.Trim

        ' The WGS84 bounds are set only when the layer declares a geographic extent; otherwise
        ' they keep the clsWMSService defaults.
        If QueryLayer.GeographischeAusdehnung.HasValue Then
          With QueryLayer.GeographischeAusdehnung.Value
            Result.xMinWGS84 = .Links
            Result.yMinWGS84 = .Unten
            Result.xMaxWGS84 = .Rechts
            Result.yMaxWGS84 = .Oben
          End With
        End If

        ' For an address A without "?", the result is A?service=wms&version=1.1.1. For A?map=x it
        ' is A?map=x&service=wms&version=1.1.1. "&" is skipped only right after "?".
        URL.Append(Anschrift)
        If Not URL.ToString.Contains("?") Then
          URL.Append("?")
        End If

        ' The checks ignore case, so a service or version parameter already in the address is kept
        ' and not added twice.
        If Not URL.ToString.ToLower.Contains("service=") Then
          If Not URL.ToString.EndsWith("?") Then
            URL.Append("&")
          End If
          URL.Append("service=wms")
        End If

        If Not URL.ToString.ToLower.Contains("version=") Then
          If Not URL.ToString.EndsWith("?") Then
            URL.Append("&")
          End If
          URL.Append("version=1.1.1")
        End If

        With Result
          .GUID_WMS = Guid.NewGuid.ToString
          .Abstract = WMSCaps.Dienst.Beschreibung
          .AccessConstraints = WMSCaps.Dienst.Nutzungsbedingungen
          .AllFormat = ""
          .AllSRS = ""
          .SRS = cboSRS.Value
          .AuthType = clsWMSService.eAuthType.None
          .BasisURL = URL.ToString
          .Bundesland = cboBundesland.Bundesland
          .Copyright = txtCopyright.Value.Trim
          .Fees = WMSCaps.Dienst.Gebuehren
          .Format = "image/png"
          .Group = cboLayerGroup.Value()
          ' A non-numeric or empty sort entry leaves ID_Sort at its default.
          If clsGlobalFunctions.IsNumber(txtSort.Value) Then
            .ID_Sort = CInt(txtSort.Value)
          End If
          .Titel = txtBezeichnung.Value.Trim
          If .Titel.Trim = "" Then
            .Titel = QueryLayer.Titel
          End If
          .Info = ""
          .Layer = cboLayer.Value.Trim
          .LayerType = CType(CInt(cboLayerType.Value), clsWMSService.eLayerType)
          .MergeLayers = ""
          .MergeLayersTransparent = 0
          ' The entry is a percentage. For example, 50 gives 0.5, while 150 or 100 gives 1. An
          ' empty or non-numeric entry also gives 1.
          If clsGlobalFunctions.IsNumber(txtOpacity.Value) Then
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
          ' cboTransparent holds "1" or "0", which convert to True or False.
          .UseTransparent = CBool(cboTransparent.Value)
          ' Dots are turned into commas before both the numeric check and the conversion, so "1.5"
          ' and "1,5" are handled alike.
          If clsGlobalFunctions.IsNumber(txtScaleHintMax.Value.Replace(".", ",")) Then
            .ScaleHint_Max = clsGlobalFunctions.CDbl_DE(txtScaleHintMax.Value.Replace(".", ","))
          End If
          If clsGlobalFunctions.IsNumber(txtScaleHintMin.Value.Replace(".", ",")) Then
            .ScaleHint_Min = clsGlobalFunctions.CDbl_DE(txtScaleHintMin.Value.Replace(".", ","))
          End If
        End With

        Return Result
      End If
    End Get
  End Property

  ''' <summary>
  ''' Resets every text entry and fills the fixed lists. Layer type 3 is offered only when
  ''' AllowWebTileLayer is set, and the defaults are type 1, not transparent, and "Sonstige Karten".
  ''' </summary>
  Private Sub InitForm(AllowWebTileLayer As Boolean)
    txtBasisURL.Value = ""
    txtBezeichnung.Value = ""
    txtScaleHintMax.Value = ""
    txtScaleHintMin.Value = ""
    txtSort.Value = ""
    txtCopyright.Value = ""
    txtOpacity.Value = ""

    cboBundesland.Bundesland = Enums.eBundeslaender.Berlin

    cboLayerType.Clear()
    cboLayerType.AddItem("1", "Hintergrundlayer", "", Nothing)
    cboLayerType.AddItem("2", "Überlagerungslayer", "", Nothing)
    If AllowWebTileLayer Then
      cboLayerType.AddItem("3", "WebTileKarte-Layer", "", Nothing)
    End If
    cboLayerType.Value = "1"

    cboTransparent.Clear()
    cboTransparent.AddItem("1", "Ja", "", Nothing)
    cboTransparent.AddItem("0", "Nein", "", Nothing)
    cboTransparent.Value = "0"

    cboLayerGroup.Clear()
    cboLayerGroup.AddItem("Topographische Karte", "Topographische Karte", "", Nothing)
    cboLayerGroup.AddItem("Luftbild", "Luftbild", "", Nothing)
    cboLayerGroup.AddItem("Sonstige Karten", "Sonstige Karten", "", Nothing)
    cboLayerGroup.Value = "Sonstige Karten"

    txtBezeichnung.MaxLength = 255
    txtCopyright.MaxLength = 255

    ' cboLayer is still empty here, so this locks all layer-dependent controls.
    RefreshEnabled()
  End Sub

  ''' <summary>
  ''' Has three states. With a layer chosen, the detail fields are unlocked. With no layer but a
  ''' filled list, only cboLayer is unlocked and the detail fields keep their lock state. With an
  ''' empty list, everything is cleared and locked.
  ''' </summary>
  Private Sub RefreshEnabled()
    ''--- Layer
    If Not cboLayer.Value.Trim = "" Then
      cboStyle.IsReadOnly = False
      cboSRS.IsReadOnly = False
      txtBezeichnung.IsReadOnly = False
      txtScaleHintMax.IsReadOnly = False
      txtScaleHintMin.IsReadOnly = False
      txtSort.IsReadOnly = False
      txtCopyright.IsReadOnly = False
      txtOpacity.IsReadOnly = False
    Else
      ' After a successful query, the "- keine Auswahl -" entry keeps Items.Count above zero, so
      ' choosing that entry lands here and not in the clearing branch.
      If cboLayer.Items.Count > 0 Then
        cboLayer.IsReadOnly = False
      Else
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

#Region " Event-Handler für Schaltflächen "
  ''' <summary>
  ''' Checks the address and layer first, so building is attempted only with both present.
  ''' </summary>
  Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
    If txtBasisURL.Value.Trim = "" Then
      clsTaskDialog.ZeigeMeldung(Nothing, "Keine Dienstadresse angegeben", "Bitte geben Sie die Adresse des Dienstes an.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
      txtBasisURL.Focus()
      Exit Sub
    End If

    If cboLayer.Value.Trim = "" Then
      clsTaskDialog.ZeigeMeldung(Nothing, "Kein Layer ausgewählt", "Bitte fragen Sie die Layer des Dienstes ab und wählen Sie einen aus.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
      cboLayer.Focus()
      Exit Sub
    End If

    ' Finally restores the cursor even if building the service throws.
    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
    Try
      _Dienst = WMSService
    Finally
      System.Windows.Forms.Cursor.Current = Cursors.Default
    End Try
    ' Nothing means the capabilities could not be read or the layer name was not found in them.
    If _Dienst Is Nothing Then
      clsTaskDialog.ZeigeMeldung(Nothing, "Dienst konnte nicht abgefragt werden", "Der Dienst konnte nicht abgefragt werden, oder er kennt den gewählten Layer nicht.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
      txtBasisURL.Focus()
      Exit Sub
    End If

    DialogResult = DialogResult.OK
    Close()
  End Sub

  Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
    DialogResult = DialogResult.Cancel
    Close()
  End Sub

  ''' <summary>
  ''' Queries the address and refills the layer list from scratch, clearing the fields that belonged
  ''' to the previous layer.
  ''' </summary>
  Private Sub txtBasisURL_ButtonClick(ByVal Sender As Object) Handles txtBasisURL.ButtonClick


    If txtBasisURL.Value.Trim = "" Then
      cboLayer.Clear()
      cboLayer.Value = ""
      RefreshEnabled()
      Exit Sub
    End If

    ' DoEvents lets the wait cursor appear before the blocking network call.
    Cursor = Cursors.WaitCursor
    UseWaitCursor = True
    Application.DoEvents()

    cboLayer.Clear()
    cboStyle.Clear()
    cboSRS.Clear()
    txtBezeichnung.Value = ""
    txtScaleHintMin.Value = ""
    txtScaleHintMax.Value = ""
    txtSort.Value = ""

    Dim Fct As New clsFunctions
    Dim WMSCaps As WmsFaehigkeiten
    WMSCaps = Fct.GetWMSCapabilities(txtBasisURL.Value.Trim)
    ' On failure, or when there are no layers, only the cursor is restored. RefreshEnabled is not
    ' called, so the lock states stay as they were.
    If WMSCaps Is Nothing Then
      Cursor = Cursors.Default
      UseWaitCursor = False
      Application.DoEvents()
      Exit Sub
    End If

    ''--- Fehler (keine Ebenen mehr vorhanden)
    If WMSCaps.Ebenen.Count = 0 Then
      Cursor = Cursors.Default
      UseWaitCursor = False
      Application.DoEvents()
      Exit Sub
    End If

    ' The SortedSet removes duplicate names and orders them with the default string comparer.
    Dim Liste = New SortedSet(Of String)

    ''--- Layer übernehmen
    cboLayer.AddItem("", "- keine Auswahl -", "", Nothing)
    For Each Ebene In WMSCaps.Ebenen
      Liste.Add(Ebene.Name)
    Next

    ' For each name, the first layer matching it, ignoring case and surrounding spaces, supplies
    ' the entry text as "Title (Name)". Layers sharing a name therefore appear once.
    For Each Layer In Liste
      For Each Ebene In WMSCaps.Ebenen
        If Ebene.Name.Trim.ToUpper <> Layer.Trim.ToUpper Then Continue For
        cboLayer.AddItem(Ebene.Name.Trim, Ebene.Titel.Trim & " (" & Ebene.Name.Trim & ")", "", Nothing)
        Exit For
      Next
    Next

    RefreshEnabled()
    Cursor = Cursors.Default
    UseWaitCursor = False
    Application.DoEvents()

  End Sub

  ''' <summary>
  ''' Reloads the layer's details from the service on every change of selection.
  ''' </summary>
  Private Sub cboLayer_ValueChanged(ByVal Sender As Object) Handles cboLayer.ValueChanged
    Dim Fct As clsFunctions
    Dim QueryLayer As WmsEbene = Nothing
    Dim QuerySRSVorhanden As SortedSet(Of String)
    Dim StandardSRS As String = ""

    ' With no address there is nothing to query, so the layer list is emptied and the controls are
    ' locked.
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

    Cursor = Cursors.WaitCursor
    UseWaitCursor = True
    Application.DoEvents()

    Fct = New clsFunctions
    ' On failure, the selection is reset and the controls are relocked.
    QueryLayer = Fct.GetWMSLayer(txtBasisURL.Value.Trim, cboLayer.Value.Trim)
    If QueryLayer Is Nothing Then
      cboLayer.Value = ""
      RefreshEnabled()
      Cursor = Cursors.Default
      UseWaitCursor = False
      Exit Sub
    End If

    ' The scale hint fields are overwritten only when the layer declares a value.
    If QueryLayer.ScaleHintMax.HasValue Then
      txtScaleHintMax.Value = QueryLayer.ScaleHintMax.Value.ToString
    End If
    If QueryLayer.ScaleHintMin.HasValue Then
      txtScaleHintMin.Value = QueryLayer.ScaleHintMin.Value.ToString
    End If

    txtBezeichnung.Value = QueryLayer.Titel

    ''--- Übernehmen der Darstellungstypen
    cboStyle.Clear()
    cboSRS.Clear()
    ' The same set is used first for style names and cleared before it collects the coordinate
    ' systems. Each list comes out sorted and free of duplicates.
    QuerySRSVorhanden = New SortedSet(Of String)
    For Each Darstellung In QueryLayer.Darstellungen
      QuerySRSVorhanden.Add(Darstellung.Name)
    Next
    For Each Darstellung In QuerySRSVorhanden
      cboStyle.AddItem(Darstellung, Darstellung, "", Nothing)
    Next
    ' Preselects the first listed style.
    If cboStyle.Items.Count > 0 Then
      cboStyle.Value = cboStyle.Items(0).Tag.ToString
    End If

    ''--- Übernehmen der Koordinatensysteme
    QuerySRSVorhanden.Clear()
    For Each SRS In QueryLayer.Koordinatensysteme
      If QuerySRSVorhanden.Contains(SRS) Then
        Continue For
      End If
      QuerySRSVorhanden.Add(SRS)
    Next

    ' The first code in sorted order that belongs to either group becomes the default, so group
    ' order does not decide. For example, {EPSG:3035, EPSG:31468} yields EPSG:3035, because "3035"
    ' sorts before "31468". Continue For only skips the second check for the code just chosen.
    For Each SRS In QuerySRSVorhanden
      cboSRS.AddItem(SRS, SRS, "", Nothing)

      ''--- Wenn es noch keinen Favoriten gibt und ein brandenburgisches Koordinatensystem oder ein BKG
      If StandardSRS.Trim = "" Then
        Select Case SRS.Trim.ToUpper
          Case "EPSG:25833", "EPSG:25832", "EPSG:31466", "EPSG:31467", "EPSG:31468", "EPSG:31469"
            StandardSRS = SRS
            Continue For
        End Select
      End If

      If StandardSRS.Trim = "" Then
        Select Case SRS.Trim.ToUpper
          Case "EPSG:3035", "EPSG:3857"
            StandardSRS = SRS
            Continue For
        End Select
      End If
    Next

    ' With no recognised code, the first listed system is taken.
    If StandardSRS.Trim = "" Then
      If cboSRS.Items.Count > 0 Then
        cboSRS.Value = cboSRS.Items(0).Tag.ToString
      End If
    Else
      cboSRS.Value = StandardSRS
    End If


    RefreshEnabled()
    Cursor = Cursors.Default
    UseWaitCursor = False
    Application.DoEvents()

  End Sub

  ''' <summary>
  ''' Builds a service from the current entries and shows either the test image or the server's
  ''' error in a separate dialog.
  ''' </summary>
  Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
    Dim MyImage As Image

    Dim TestErrorText As New StringBuilder

    ' This read and the one in the With below each build a separate object and fetch the
    ' capabilities again. The With evaluates WMSService once, so the image, URL and error text
    ' below all come from one object.
    If Me.WMSService Is Nothing Then
      clsTaskDialog.ZeigeMeldung(Nothing, "Kein Dienst definiert", "Es wurde kein Dienst definiert.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
      Exit Sub
    End If

    With Me.WMSService
      MyImage = .ImageTest

      Using ImageForm As New frmShowWMSServiceImage
        ImageForm.URL = .LastURL

        ' The dialog shows the image when it is valid. Otherwise it shows the URL that was called
        ' and the web server's message.
        If .ImageValid Then
          ImageForm.ZeigeBild(MyImage)
        Else
          TestErrorText.Append("Es konnte kein gültiges Bild vom Server geladen werden." & vbNewLine & vbNewLine)
          TestErrorText.Append("Aufgerufene URL: " & vbNewLine & .LastURL & vbNewLine & vbNewLine)
          TestErrorText.Append("Meldung des Webservers: " & vbNewLine & .ImageErrorText)

          ImageForm.ZeigeFehler(TestErrorText.ToString)
        End If

        ImageForm.ShowDialog(Me)
      End Using
    End With
  End Sub
#End Region

End Class
End Namespace
