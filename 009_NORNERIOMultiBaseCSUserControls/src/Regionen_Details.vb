' Shows the details of one region as entries in a property grid, keyed by the region's GUID. A
' caller sets Application first, which resets the region and styles the grid once, and then sets
' GUID_Region. That setter either rebuilds the grid at once or, when the application's timer
' option is on, defers the load through a 500 ms timer whose Tick handler loads the last requested
' GUID. RefreshGrid clears the grid, fills it through AddStandardDataToGrid from the lazily built
' oRegion, and reselects the previous property or a default one. Collapsed categories are written
' to the registry on each selection change, and ApplyCollapseStatus can restore them.
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.PropertyGridEx

'---------------------------------------------------------------------
' Klassenname:	    UserControls.Regionen_Details
' Beschreibung:     Detailansicht einer Region
'---------------------------------------------------------------------

Public Class Regionen_Details
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Form key under which the collapsed grid categories are stored in the registry.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Regionen_Details"
    ''' <summary>
    ''' Delays the region load in GUID_Region so that quick successive GUID changes end in one grid
    ''' rebuild; its Tag carries the GUID to load.
    ''' </summary>
    Dim WithEvents _Timer_Load_GUID_Region As New System.Windows.Forms.Timer

    ''' <summary>
    ''' Set by InitControl so the grid is styled only once, even if Application is assigned again
    ''' later.
    ''' </summary>
    Dim _IsInit As Boolean = False
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' GUID of the region the grid currently shows; an empty value means the grid is shown empty.
    ''' </summary>
    Private _GUID_Region As String = ""
    Private _Region As clsRegion = Nothing
    ''' <summary>
    ''' True only while the Tick handler rebuilds the grid; meanwhile new GUIDs are parked in
    ''' _GUID_Region_To_Load rather than restarting the timer.
    ''' </summary>
    Private _LoadingInProgress As Boolean = False
    ''' <summary>
    ''' GUID requested while a load was running; the Tick handler prefers it over the timer Tag and
    ''' applies it again after finishing.
    ''' </summary>
    Private _GUID_Region_To_Load As String = ""

#Region "Properties"

    Public Property oRegion As clsRegion
        Get
            ' Without an application no region object can be built, so Nothing is returned.
            If _App Is Nothing Then Return Nothing
            If _Region Is Nothing Then
                ' Built lazily from the current GUID, so after Clear or a GUID change the next
                ' read creates or retargets the object.
                _Region = New clsRegion(_App, _GUID_Region)
            Else
                ' Instead of building a new object, the existing one gets the new trimmed GUID
                ' when the stored GUID differs.
                If Not BaseClasses.clsGlobalFunctions.GUID_Equal(_Region.GUID_Region, _GUID_Region) Then
                    ' GUID nicht identisch, Region neu laden
                    _Region.GUID_Region = _GUID_Region.Trim
                End If
            End If
            Return _Region
        End Get
        Set(value As clsRegion)
            If value Is Nothing Then Return

            ' Compared with the GUID_Region property, which reads the current region object's GUID
            ' when there is one; an equal GUID keeps the existing object. The grid is not rebuilt
            ' here.
            If Not BaseClasses.clsGlobalFunctions.GUID_Equal(value.GUID_Region, Me.GUID_Region) Then
                _Region = value
                _App = _Region.Application
                _GUID_Region = _Region.GUID_Region
            End If
        End Set
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Nothing is ignored, so the previous application and region stay in place.
            If value Is Nothing Then Return

            _App = value
            ' Region and GUID are reset so that no region built for a previous application is
            ' reused; InitControl then needs _App to read the selection colour.
            _Region = Nothing
            _GUID_Region = ""
            Me.InitControl()
        End Set
    End Property

    ''' <summary>
    ''' Sagt dem Control ab, Timer zu benutzen
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DisableTimer As Boolean = False

    ''' <summary>
    ''' While True, each timer tick only reschedules itself, so no region is loaded until it is
    ''' cleared.
    ''' </summary>
    Public Property Timer_Stop As Boolean = False

    Public Property GUID_Region() As String
        Get
            If Not _Region Is Nothing Then
                Return _Region.GUID_Region
            Else
                Return _GUID_Region
            End If
        End Get
        Set(ByVal value As String)
            ' Any exception, including the one thrown by value.Trim when value is Nothing, is
            ' swallowed, so a failed assignment leaves the state unchanged.
            Try
                If _App Is Nothing Then Return
                If value.Trim = "" Then
                    ' Keine GUID, Anzeige leeren
                    _GUID_Region = ""
                    ' RefreshGrid sees the empty GUID and leaves the grid cleared.
                    Me.RefreshGrid(True, False)
                    Return
                End If

                'GUID @ Grid
                If Not _App.System.UseTimer Or Me.DisableTimer Then
                    ' Without the timer, the grid is rebuilt synchronously, but only when the GUID
                    ' really changes.
                    If Not BaseClasses.clsGlobalFunctions.GUID_Equal(value, _GUID_Region) Then
                        _GUID_Region = value
                        ' In DB suchen und laden
                        Me.RefreshGrid(True, False)
                    End If
                Else
                    If Not BaseClasses.clsGlobalFunctions.GUID_Equal(value, _GUID_Region) Then
                        ' Restarting the timer on each call makes only the last GUID count: values
                        ' set at 0, 200 and 400 ms lead to one tick at about 900 ms that loads the
                        ' third.
                        If _LoadingInProgress = False Then
                            _GUID_Region_To_Load = ""
                            _Timer_Load_GUID_Region.Tag = BaseClasses.clsGlobalFunctions.FormatGUID_Std(value)
                            _Timer_Load_GUID_Region.Enabled = False
                            _Timer_Load_GUID_Region.Stop()
                            _Timer_Load_GUID_Region.Interval = 500
                            _Timer_Load_GUID_Region.Enabled = True
                            _Timer_Load_GUID_Region.Start()
                        Else
                            ' A load is running, so the standardized GUID is parked for the Tick
                            ' handler to apply afterwards.
                            _GUID_Region_To_Load = BaseClasses.clsGlobalFunctions.FormatGUID_Std(value)
                        End If
                    End If
                End If ' If Not _App.System.UseTimer Then
            Catch ex As Exception

            End Try
            
        End Set
    End Property

    Public ReadOnly Property hWnd() As Integer
        Get
            ' Reading Handle creates the window handle if it does not exist yet.
            Return Me.Handle
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Only the state is reset; the grid keeps its items until the next RefreshGrid.
    ''' </summary>
    Public Sub Clear()
        _GUID_Region = ""
        _Region = Nothing
    End Sub

#Region "Grid-Handling"
    Public Sub RefreshGrid(Optional ByVal Extended As Boolean = True, Optional ByVal ReloadDetails As Boolean = False)
        Dim sProp As CustomProperty

        ' Aktuell angewähltes Item suchen
        Dim selGridItem As GridItem = Nothing

        Dim oldCateg As String = ""
        Dim oldDesc As String = ""

        ' Grid leeren
        Me.PropertyGridEx.Items.Clear()

        ' With no GUID the grid stays empty and no region is built.
        If _GUID_Region.Trim = "" Then
            ' Keine GUID, Anzeige leeren
            Me.PropertyGridEx.Refresh()
            Return
        End If

        ' The selected item is remembered so that the property with the same label can be
        ' reselected after the items are added again.
        If Me.PropertyGridEx.SelectedGridItem IsNot Nothing Then selGridItem = Me.PropertyGridEx.SelectedGridItem
        Me.PropertyGridEx.Font = _App.Optionen.ViewSettings.ListFont

        ' Reading oRegion here builds or retargets the region object for _GUID_Region before its
        ' data is added.
        AddStandardDataToGrid(Me.oRegion)

        Dim itemFound As Boolean = False
        If selGridItem IsNot Nothing Then
            ' Item im neuen Grid suchen
            For Each itm1 In Me.PropertyGridEx.Items
                ' The new items are CustomProperty objects, never the old GridItem, so they are
                ' matched by name.
                If TypeOf itm1 Is CustomProperty AndAlso CType(itm1, CustomProperty).Name = selGridItem.Label Then
                    ' Item gefunden, selektieren
                    Me.PropertyGridEx.SelectPropertyGridItem(selGridItem.Label)
                    itemFound = True
                    Exit For
                End If
            Next
        End If

        ' Without a previous selection, the default becomes the smallest name in the smallest
        ' category, using VB string comparison. With the general layout, category "A:
        ' Regionsinformationen" wins, and among "Bezeichnung", "Euring", "Kürzel" and "Typ" it is
        ' "Bezeichnung".
        If itemFound = False Then
            For Each itm1 In Me.PropertyGridEx.Items
                If TypeOf itm1 Is CustomProperty Then
                    sProp = CType(itm1, CustomProperty)
                    ' A smaller category replaces the current one and resets the best name, so the
                    ' next check starts the name search inside that category.
                    If sProp.Category < oldCateg Or oldCateg = "" Then
                        ' Neue Kategorie beginnen
                        oldCateg = sProp.Category
                        oldDesc = ""
                    End If

                    If sProp.Category = oldCateg Then
                        If sProp.Name < oldDesc Or oldDesc = "" Then
                            ' Erste Sortierung bzw. neue Category
                            oldDesc = sProp.Name

                        End If
                    End If
                End If
            Next

            ' No name is found only when the grid holds no CustomProperty items.
            If Not oldDesc.Trim = "" Then
                ' Eigenschaft wählen
                Me.PropertyGridEx.SelectPropertyGridItem(oldDesc)
            End If
        End If

        Me.PropertyGridEx.ShowCustomProperties = True
        Me.PropertyGridEx.Refresh()

    End Sub

    Private Sub AddStandardDataToGrid(oRegion As clsRegion)
        If oRegion Is Nothing Then Return
        ' Trimmed and lower-cased so that the fixed GUIDs below match regardless of case.
        Dim sGUID As String = oRegion.GUID_Region.Trim.ToLower
        Dim bolReturn As Boolean

        bolReturn = (sGUID = "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}".Trim.ToLower)
        ' For this fixed GUID only a fixed label and the GUID are shown, under category "B" rather
        ' than the "C" used by the general layout.
        If bolReturn = True Then
            ' AllesRegionen
            Me.PropertyGridEx.Items.Add("Bezeichnung", "Räumliche Einheiten", True, "A: Regionsinformationen", "", True)
            Me.PropertyGridEx.Items.Add("GUID_Region", oRegion.GUID_Region, True, "B: Weitere Informationen", "", True)
            Return
        End If

        bolReturn = (sGUID = "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}".Trim.ToLower)
        ' Same short layout for the second fixed GUID, with its own label.
        If bolReturn = True Then
            ' Ohne Zuordnung
            Me.PropertyGridEx.Items.Add("Bezeichnung", "Räumliche Einheiten ohne Zuordnung", True, "A: Regionsinformationen", "", True)
            Me.PropertyGridEx.Items.Add("GUID_Region", oRegion.GUID_Region, True, "B: Weitere Informationen", "", True)
            Return
        End If


        'Allgemein
        Me.PropertyGridEx.Items.Add("Bezeichnung", oRegion.Region, True, "A: Regionsinformationen", "", True)
        Me.PropertyGridEx.Items.Add("Typ", oRegion.Regiontyp, True, "A: Regionsinformationen", "", True)
        Me.PropertyGridEx.Items.Add("Kürzel", oRegion.Kuerzel, True, "A: Regionsinformationen", "", True)
        Me.PropertyGridEx.Items.Add("Euring", oRegion.Euring, True, "A: Regionsinformationen", "", True)
        ' Flags are shown as "Ja" or "Nein" text rather than as Boolean values.
        Me.PropertyGridEx.Items.Add("aktuell gültig", IIf(oRegion.Flag_Valid, "Ja", "Nein"), True, "A: Regionsinformationen", "", True)
        ' The start date is added only when it is set, in dd.MM.yyyy form.
        If oRegion.Datum_Start.HasValue Then Me.PropertyGridEx.Items.Add("gültig ab", oRegion.Datum_Start.Value.ToString("dd.MM.yyyy"), True, "A: Regionsinformationen", "", True)
        Me.PropertyGridEx.Items.Add("sichtbar", IIf(oRegion.Flag_Visible, "Ja", "Nein"), True, "A: Regionsinformationen", "", True)
        ' The central office name is looked up only for a non-empty GUID_Zentrale.
        If Not BaseClasses.clsGlobalFunctions.GUID_Empty(oRegion.GUID_Zentrale) Then
            Me.PropertyGridEx.Items.Add("Zentrale", _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(oRegion.GUID_Zentrale).Zentrale, True, "A: Regionsinformationen", "", True)
        End If

        Me.PropertyGridEx.Items.Add("Bezeichnung (Deutsch)", oRegion.Region_German, True, "B: Sprachen", "", True)
        Me.PropertyGridEx.Items.Add("Bezeichnung (Englisch)", oRegion.Region_English, True, "B: Sprachen", "", True)
        Me.PropertyGridEx.Items.Add("Bezeichnung (Französisch)", oRegion.Region_French, True, "B: Sprachen", "", True)
        Me.PropertyGridEx.Items.Add("Bezeichnung (Spanisch)", oRegion.Region_Spanish, True, "B: Sprachen", "", True)

        Me.PropertyGridEx.Items.Add("GUID_Region", oRegion.GUID_Region, True, "C: Weitere Informationen", "", True)
        Me.PropertyGridEx.Items.Add("GUID_Parent", oRegion.GUID_Parent, True, "C: Weitere Informationen", "", True)
        Me.PropertyGridEx.Items.Add("GUID_User", oRegion.GUID_User, True, "C: Weitere Informationen", "", True)
        Me.PropertyGridEx.Items.Add("BatBase-Element", IIf(oRegion.Flag_BatBaseRegion, "Ja", "Nein"), True, "C: Weitere Informationen", "", True)
        Me.PropertyGridEx.Items.Add("BirdBase-Element", IIf(oRegion.Flag_BirdBaseRegion, "Ja", "Nein"), True, "C: Weitere Informationen", "", True)

    End Sub
#End Region

#Region "Collapse-Expand-Restore"
    Private Sub SaveCollapseStatus()
        Dim expandStatus As CustomProperty

        ' Geöffnete Kategorien sichern
        Dim sCategories As New List(Of String)

        ' Each distinct trimmed category is asked for its state, and the collapsed ones are joined
        ' with "|", e.g. "A: Regionsinformationen|C: Weitere Informationen", then saved under
        ' cRegistryName and "CollapsedCategories".
        Dim oControls As New clsControls
        Dim strCollapsedCategories As New System.Text.StringBuilder
        For Each expandStatus In Me.PropertyGridEx.Items
            ' Several items share a category, so each category name is collected only once.
            If Not sCategories.Contains(expandStatus.Category.Trim) Then sCategories.Add(expandStatus.Category.Trim)
        Next

        ' Query
        For Each sCategory As String In sCategories
            If oControls.IsCategoryExpanded(Me.PropertyGridEx, sCategory) Then
                ' Cat offen
            Else
                ' geschlossen
                If strCollapsedCategories.ToString = "" Then
                    strCollapsedCategories.Append(sCategory)
                Else
                    strCollapsedCategories.Append("|" + sCategory)
                End If
            End If
        Next

        ' Registry schreiben
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName,
                                                    "CollapsedCategories", strCollapsedCategories.ToString)

    End Sub

    ''' <summary>
    ''' Every category is expanded first, and then only those listed in the registry are collapsed,
    ''' so categories missing from the stored list end up open.
    ''' </summary>
    Private Sub ApplyCollapseStatus()
        Dim strCategoryValue As String

        Dim strCollapsedCategories() As String
        Dim oControls As New clsControls
        ' alle expanden
        Me.PropertyGridEx.ExpandAllGridItems()

        strCategoryValue = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName,
                                                                "CollapsedCategories", "")
        ' An empty stored value leaves all categories expanded.
        If Not strCategoryValue = "" Then
            strCollapsedCategories = strCategoryValue.Split("|"c)
            For Each sCat As String In strCollapsedCategories
                ' ggf. schließen
                oControls.ExpandCategory(Me.PropertyGridEx, sCat, False)
            Next
        End If

    End Sub

#End Region

#Region "Controlhandling"
    Public Sub InitControl()
        If _IsInit Then Return

        ' Styling uses _App, so Application must be set before this runs; the Application setter
        ' does that.
        Me.PropertyGridEx.Visible = True

        With Me.PropertyGridEx
            .SelectionBackColor = _App.System.SelectionColor
            .SelectionTextColor = System.Drawing.Color.Black
            .TextColor = System.Drawing.Color.Black
        End With

        _IsInit = True

    End Sub
#End Region

    Private Sub PropertyGridEx_SelectedGridItemChanged(sender As Object, e As SelectedGridItemChangedEventArgs) Handles PropertyGridEx.SelectedGridItemChanged
        ' Each selection change, including one made by RefreshGrid, rewrites the stored collapse
        ' state.
        SaveCollapseStatus()
    End Sub

    ''' <summary>
    ''' Timer
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub _Timer_Load_GUID_Region_Tick(sender As System.Object, e As System.EventArgs) Handles _Timer_Load_GUID_Region.Tick
        Dim sTemp As String = ""
        ' While a load runs, Timer_Stop is set or the database is busy, the timer is restarted for
        ' another 500 ms, so the load is retried rather than dropped.
        If _LoadingInProgress Or Me.Timer_Stop Or _App.Database.InUse Then
            ' Ladevorgang aktiv
            _Timer_Load_GUID_Region.Stop()
            _Timer_Load_GUID_Region.Enabled = False

            _Timer_Load_GUID_Region.Interval = 500
            _Timer_Load_GUID_Region.Enabled = True
            _Timer_Load_GUID_Region.Start()

            Exit Sub
        End If

        ' Set before the grid is rebuilt so that GUID_Region parks new values instead of
        ' restarting the timer.
        _LoadingInProgress = True
        _Timer_Load_GUID_Region.Stop()
        _Timer_Load_GUID_Region.Enabled = False
        If Not _GUID_Region_To_Load.Trim = "" Then
            ' Temporäre GUID nachgeladen
            sTemp = _GUID_Region_To_Load
        End If

        ' The timer Tag is used only when no GUID was parked during a previous load.
        If Not _Timer_Load_GUID_Region.Tag Is Nothing And sTemp.Trim = "" Then
            ' Nicht nachgeladen, anwenden
            sTemp = _Timer_Load_GUID_Region.Tag
        End If

        ' The grid is rebuilt only when the chosen GUID differs from the one shown.
        If Not BaseClasses.clsGlobalFunctions.GUID_Equal(sTemp, _GUID_Region) Then
            ' Andere Region
            _GUID_Region = sTemp
            Me.RefreshGrid(True, False)
        End If

        _LoadingInProgress = False

        ' A GUID parked during this load is passed back through the GUID_Region setter, which
        ' starts a new timer cycle if it differs from the one now shown.
        If Not _GUID_Region_To_Load.Trim = "" Then
            ' Temporäre GUID nachgeladen
            Me.GUID_Region = _GUID_Region_To_Load
        End If
    End Sub

End Class
