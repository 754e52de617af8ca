' Partial class of the place-editing form. It holds properties that work out the form's state: the
' page from whichever panel is visible, the pending or stored geometry and find point, a shared
' map object, the user's edit rights and the loaded place object. Setting Ort or GUID_Ort disposes
' the previous place object and calls LoadData. The Ort getter rebuilds the object from _GUID_Ort
' whenever the cached object's GUID no longer matches. RefreshListBereiche rebuilds the section
' list from the application's view options, then RefreshListBereicheText adds record counts and
' reselects the item for the visible panel.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.UserControls

Partial Public Class frmEditOrt
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Events for Mainform


    Private ReadOnly Property SelectedPage As ePages
        Get
            ' Panels are checked in this fixed order, so if more than one were visible the first
            ' match decides the page.
            If panFFHMonitoring.Visible = True Then Return ePages.FFHMonitoring
            If panWeitereDaten.Visible = True Then Return ePages.WeitereDaten
            If panShapeData.Visible = True Then Return ePages.ShapeData
            If panOrtstypen.Visible = True Then Return ePages.Ortstypen
            If panRegionen.Visible = True Then Return ePages.Regionen
            If panTimeLine.Visible = True Then Return ePages.TimeLine
            If panHabitatDaten.Visible = True Then Return ePages.Habitatdaten

            ' The journal panel serves three pages, and the journal control's type picks which
            ' one. Any other type falls through to Grunddaten, which is also the result when no
            ' listed panel is visible.
            If panJournal.Visible = True Then
                Select Case Gebiete_Journal.ID_JournalTyp
                    Case clsEnums.eOrtJournalType.Gefaehrung : Return ePages.Gefaehrdungen
                    Case clsEnums.eOrtJournalType.Konflikt : Return ePages.Konflikte
                    Case clsEnums.eOrtJournalType.Massnahme : Return ePages.Massnahmen
                End Select
            End If
            Return ePages.Grunddaten
        End Get
    End Property

    Private ReadOnly Property ValidGUID_Parent As String
        Get
            ' Reading Ort here may construct a place object from _GUID_Ort. A non-empty parent
            ' GUID on the place wins over the value stored by the GUID_Parent setter.
            If Not Ort Is Nothing Then
                If Not GUID_Empty(Ort.GUID_Parent) Then Return Ort.GUID_Parent
            End If

            Return _GUID_Parent
        End Get
    End Property

    Private ReadOnly Property ValidGeometry As NetTopologySuite.Geometries.Geometry
        Get
            ' A newly drawn geometry overrides the stored one. Nothing is returned only when
            ' neither has been set.
            If Not _NewGeometry Is Nothing Then Return _NewGeometry
            Return _OldGeometry
        End Get
    End Property


    Private ReadOnly Property ValidFundpunkt As clsFundpunkt
        Get
            ' Either coordinate being nonzero counts as a new point, so (0, 51.2) still qualifies.
            ' The same object is reused and updated with SRID 4326 (WGS 84) on every read.
            If _NewX <> 0 OrElse _NewY <> 0 Then
                If _NewFundpunkt Is Nothing Then _NewFundpunkt = New clsFundpunkt
                _NewFundpunkt.SetNewFundpunkt(_NewX, _NewY, 4326)

                Return _NewFundpunkt
            End If

            Return _OldFundpunkt
        End Get
    End Property

    ''' <summary>
    ''' The map lives in the application-wide object store under eObjects.Map. The first access
    ''' creates and registers it, and later reads from any form get the same instance.
    ''' </summary>
    Private ReadOnly Property Map As clsMap
        Get
            ' Neue Map erstellen bei Bedarf
            If Not _App.Objects.Exists(clsApplication_Objects.eObjects.Map) Then
                Dim nMap = New clsMap
                With nMap
                    ' Application is this form's property, so the map shares _App.
                    .Application = Application
                    .Result_RasterValueLength = 5
                End With

                _App.Objects.AddObject(clsApplication_Objects.eObjects.Map, nMap)
            End If

            Return _App.Objects.GetObject(clsApplication_Objects.eObjects.Map)
        End Get
    End Property

    Private ReadOnly Property Functions As NORNERIO.MultiBaseCS.BaseClasses.clsFunctions
        Get
            Return _App.NetObjects.Functions
        End Get
    End Property


    ''' <summary>
    ''' The registry value is read once, defaulting to 1, and then served from the cache.
    ''' _IsShowZusatzfelderLoaded marks that the cache is valid.
    ''' </summary>
    Public Property IsShowZusatzfelder As Boolean
        Get
            If Not _IsShowZusatzfelderLoaded Then
                _IsShowZusatzfelderCache = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle,
                            cRegistryName, "IsShowDetails", 1)
                _IsShowZusatzfelderLoaded = True
            End If

            Return _IsShowZusatzfelderCache
        End Get

        Set(value As Boolean)
            ' Comparing against the getter forces the cache to load first. Nothing is saved or
            ' refreshed when the value is unchanged.
            If value <> IsShowZusatzfelder Then
                _IsShowZusatzfelderCache = value
                _IsShowZusatzfelderLoaded = True
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowDetails", IIf(value, "1", "0"))

                RefreshDesign()

                ' Only when switching on does the details control get its map layout and registry
                ' type, and then load and refresh the current place.
                If value = True Then
                    Gebiete_Details.GMap_StatusBarVisible = False
                    Gebiete_Details.GMap_ToolBarVisible = True
                    Gebiete_Details.RegistryType = "OrtBearbeiten"

                    Gebiete_Details.LoadOrt(Ort)
                    Gebiete_Details.RefreshGrid(True)
                End If
            End If
        End Set
    End Property


    Private ReadOnly Property CanEditText As String
        Get
            ' Calling CanEdit first refreshes _CanEditText, so the message always matches the
            ' current rights check. An empty string means editing is allowed.
            If CanEdit = False Then Return _CanEditText
            Return ""
        End Get
    End Property


    Private ReadOnly Property CanEdit As Boolean
        Get
            ' The field is tested rather than Ort so that no place object is constructed. No
            ' loaded place means a new one, which needs the eEditOrt right.
            If _Ort Is Nothing Then
                If _App.User.HasRights(clsEnums.eUserRights.eEditOrt, "", "", "") = False Then
                    _CanEditText = "Sie besitzen keine Rechte einen neuen Ort anzulegen."
                    Return False
                End If

                Return True
            Else
                ' For an existing place the decision is delegated, and _CanEditText is passed
                ' along for the reason text.
                Return _Ort.CanEdit(_CanEditText)
            End If
        End Get

    End Property


    ''' <summary>
    ''' _App must be set before the form's other properties are used, since nearly all of them read
    ''' it. Assigning it also wires the details control and restores the saved window layout.
    ''' </summary>
    <Browsable(False)> _
    Public Property Application As clsApplication
        Get
            Return _App
        End Get

        Set(value As clsApplication)
            _App = value
            Gebiete_Details.Application = _App
            _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, cRibbon_Group_Bearbeiten, 650, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
        End Set
    End Property


    Public Property Ort As clsOrt
        Get
            ' The getter never returns Nothing when construction succeeds. A GUID changed through
            ' the field makes it dispose the stale object and load a fresh one.
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, _GUID_Ort, False)
            Else
                If Not GUID_Equal(_GUID_Ort, _Ort.GUID_Ort) Then
                    _Ort.Dispose()
                    _Ort = New clsOrt(_App, _GUID_Ort, False)
                End If
            End If

            Return _Ort
        End Get

        Set(value As clsOrt)
            ' The previous object is disposed, so callers must not keep using it after assigning a
            ' new place. value must not be Nothing, since its GUID is read.
            If Not _Ort Is Nothing Then
                _Ort.Dispose()
            End If

            _Ort = value
            _GUID_Ort = _Ort.GUID_Ort
            ' Clearing the copy GUID before LoadData keeps a pending copy source from carrying
            ' over to the new place.
            _GUID_Ort_Copy = ""
            LoadData()
        End Set
    End Property

    Public Property GUID_Ort As String
        Get
            If _Ort Is Nothing Then Return _GUID_Ort
            Return _Ort.GUID_Ort
        End Get

        Set(value As String)
            ' The object is dropped rather than reloaded here. The next Ort access constructs it
            ' from this GUID.
            _GUID_Ort = value

            If Not _Ort Is Nothing Then
                _Ort.Dispose()
            End If
            _Ort = Nothing
            _GUID_Ort_Copy = ""
            LoadData()
        End Set
    End Property


    Public Property GUID_Parent As String
        Get
            ' This reads through Ort, which may construct the place. value is trimmed, so Nothing
            ' would fail, and the trimmed value is stored locally and pushed to the place.
            If Ort Is Nothing Then Return _GUID_Parent
            Return Ort.GUID_Parent
        End Get

        Set(value As String)
            _GUID_Parent = value.Trim
            If Not Ort Is Nothing Then Ort.GUID_Parent = value.Trim
        End Set
    End Property

    Public ReadOnly Property hWnd As Integer
        Get
            ' Exposes the form's window handle as an Integer.
            Return Handle
        End Get
    End Property

    Private Sub SetBereichItemSelected(ByVal nPage As ePages)
        ' Items are matched on Tag, which holds the ePages value. The first match is selected, and
        ' if none matches the selection is left unchanged.
        For Each nLI As KryptonListItem In lstBereich.Items
            If nLI.Tag = nPage Then
                lstBereich.SelectedItem = nLI
                Exit For
            End If
        Next
    End Sub

    Private Sub RefreshListBereicheText()
        ' Only these pages get counts, and other items keep their plain text. With no loaded place
        ' "(0)" is shown without constructing one. With three conflicts the Konflikte item reads
        ' its label followed by " (3)".
        For Each nLI As KryptonListItem In lstBereich.Items
            Select Case CInt(nLI.Tag)
                Case ePages.Gefaehrdungen
                    If _Ort Is Nothing Then
                        nLI.ShortText = GetButtonText(ePages.Gefaehrdungen) & " (0)"
                    Else
                        nLI.ShortText = GetButtonText(ePages.Gefaehrdungen) & " (" & Ort.Count_Gefaehrdungen & ")"
                    End If

                Case ePages.Konflikte
                    If _Ort Is Nothing Then
                        nLI.ShortText = GetButtonText(ePages.Konflikte) & " (0)"
                    Else
                        nLI.ShortText = GetButtonText(ePages.Konflikte) & " (" & Ort.Count_Konflikte & ")"
                    End If

                Case ePages.Massnahmen
                    If _Ort Is Nothing Then
                        nLI.ShortText = GetButtonText(ePages.Massnahmen) & " (0)"
                    Else
                        nLI.ShortText = GetButtonText(ePages.Massnahmen) & " (" & Ort.Count_Massnahmen & ")"
                    End If

                Case ePages.Ortstypen
                    If _Ort Is Nothing Then
                        nLI.ShortText = GetButtonText(ePages.Ortstypen) & " (0)"
                    Else
                        nLI.ShortText = GetButtonText(ePages.Ortstypen) & " (" & Ort.OrtsTypen.Tables(0).Rows.Count & ")"
                    End If

                Case ePages.Regionen
                    If _Ort Is Nothing Then
                        nLI.ShortText = GetButtonText(ePages.Regionen) & " (0)"
                    Else
                        nLI.ShortText = GetButtonText(ePages.Regionen) & " (" & Ort.Regionen.Tables(0).Rows.Count & ")"
                    End If

                Case ePages.TimeLine
                    If _Ort Is Nothing Then
                        nLI.ShortText = GetButtonText(ePages.TimeLine) & " (0)"
                    Else
                        nLI.ShortText = GetButtonText(ePages.TimeLine) & " (" & Ort.Count_TimeLineItems & ")"
                    End If

                Case ePages.ShapeData
                    If _Ort Is Nothing Then
                        nLI.ShortText = GetButtonText(ePages.ShapeData) & " (0)"
                    Else
                        nLI.ShortText = GetButtonText(ePages.ShapeData) & " (" & Ort.ShapeData.Tables(0).Rows.Count & ")"
                    End If
            End Select
        Next

        ' Reselects the item for the page whose panel is currently visible.
        SetBereichItemSelected(SelectedPage)
    End Sub

    Private Sub RefreshListBereiche()
        Dim nLI As New KryptonListItem

        ' Adding items in this order sets their display order. Grunddaten and Ortstypen are always
        ' present, and the other pages depend on view options.
        Me.lstBereich.Items.Clear()

        nLI = New KryptonListItem
        nLI.ShortText = GetButtonText(ePages.Grunddaten)
        nLI.Tag = ePages.Grunddaten
        Me.lstBereich.Items.Add(nLI)

        If _App.Optionen.ViewControlSettingsOrte.IsShowAdditionalFields = True Then
            nLI = New KryptonListItem
            nLI.ShortText = GetButtonText(ePages.WeitereDaten)
            nLI.Tag = ePages.WeitereDaten
            Me.lstBereich.Items.Add(nLI)
        End If

        If _App.Optionen.ViewSettings.IsShowGebieteHabitat = True Then
            nLI = New KryptonListItem
            nLI.ShortText = GetButtonText(ePages.Habitatdaten)
            nLI.Tag = ePages.Habitatdaten
            Me.lstBereich.Items.Add(nLI)
        End If

        If _App.Optionen.ViewSettings.IsShowGebieteFFH = True Then
            nLI = New KryptonListItem
            nLI.ShortText = GetButtonText(ePages.FFHMonitoring)
            nLI.Tag = ePages.FFHMonitoring
            Me.lstBereich.Items.Add(nLI)
        End If

        nLI = New KryptonListItem
        nLI.ShortText = GetButtonText(ePages.Ortstypen)
        nLI.Tag = ePages.Ortstypen
        Me.lstBereich.Items.Add(nLI)

        If _App.Optionen.ViewSettings.IsShowGebieteRegionen = True Then
            nLI = New KryptonListItem
            nLI.ShortText = GetButtonText(ePages.Regionen)
            nLI.Tag = ePages.Regionen
            Me.lstBereich.Items.Add(nLI)
        End If

        If _App.Optionen.ViewSettings.IsShowGebieteTimeLine = True Then
            nLI = New KryptonListItem
            nLI.ShortText = GetButtonText(ePages.TimeLine)
            nLI.Tag = ePages.TimeLine
            Me.lstBereich.Items.Add(nLI)
        End If

        ' The three journal pages are switched on and off together by a single option.
        If _App.Optionen.ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme = True Then
            nLI = New KryptonListItem
            nLI.ShortText = GetButtonText(ePages.Gefaehrdungen)
            nLI.Tag = ePages.Gefaehrdungen
            Me.lstBereich.Items.Add(nLI)

            nLI = New KryptonListItem
            nLI.ShortText = GetButtonText(ePages.Konflikte)
            nLI.Tag = ePages.Konflikte
            Me.lstBereich.Items.Add(nLI)

            nLI = New KryptonListItem
            nLI.ShortText = GetButtonText(ePages.Massnahmen)
            nLI.Tag = ePages.Massnahmen
            Me.lstBereich.Items.Add(nLI)
        End If

        If _App.Optionen.ViewSettings.IsShowGebieteShapeData = True Then
            nLI = New KryptonListItem
            nLI.ShortText = GetButtonText(ePages.ShapeData)
            nLI.Tag = ePages.ShapeData
            Me.lstBereich.Items.Add(nLI)
        End If

        ' New items carry only their labels, so this call adds the counts and restores the
        ' selection.
        RefreshListBereicheText()
    End Sub

End Class
