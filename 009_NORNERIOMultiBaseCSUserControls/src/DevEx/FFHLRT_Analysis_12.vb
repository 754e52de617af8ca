' Provides an options panel for an LRT analysis, where the user picks an LRT, a study area, a
' biogeographic region, a period or single year, a Merkmal and a grouping, and callers read the
' parsed choices through read-only properties. After Application is set, LoadData fills the fixed
' lists and restores saved values from app settings. It then calls LRTAbhaengigeListenFuellen,
' which builds the UG and Merkmal lists for the chosen LRT. Every later value change saves all
' settings through EinstellungenMerken, and an LRT change first rebuilds the dependent lists.
' _IsLoading is shared state that silences the change handlers while lists are being filled.
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.Utils
Imports DevExpress.XtraLayout


Namespace DevEx

Partial Public Class FFHLRT_Analysis_12

    ''' <summary>
    ''' Prefix for every settings key this control reads or writes, e.g.
    ''' "FFHLRT_Analysis_12_Zeitraum".
    ''' </summary>
    Private Const cRegistry As String = "FFHLRT_Analysis_12_"

    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' True while lists are being filled, so the ValueChanged handlers neither rebuild lists nor
    ''' save intermediate selections.
    ''' </summary>
    Private _IsLoading As Boolean = False

    ''' <summary>
    ''' Passed to clsFFHLRTMonitoring when the study areas of the chosen LRT are collected.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring

    ''' <summary>
    ''' The layout fills the control, and _Root holds one item per field in the order Feld is
    ''' called.
    ''' </summary>
    Private ReadOnly _Layout As New LayoutControl With {.Name = "LayoutMain", .Dock = DockStyle.Fill}
    Private ReadOnly _Root As LayoutControlGroup = _Layout.Root

    ''' <summary>
    ''' The numeric values serve as Tags in cboGruppierung and are saved as integers.
    ''' </summary>
    Public Enum eGruppierung
        NachArten = 1
        NachUGUndArten = 2
    End Enum

    Public Sub New()
        _Root.GroupStyle = GroupStyle.Light
        _Root.GroupBordersVisible = True
        _Root.Text = "Optionen"
        _Root.TextVisible = True
        _Root.EnableIndentsWithoutBorders = DefaultBoolean.True
        _Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)

        ' The LRT data table is attached later in LRTListeFuellen, once Application is known.
        txtLRT = New FilterTextBox With {.Name = "txtLRT",
                                         .AccessibleName = "Lebensraumtyp",
                                         .AccessibleDescription = "Lebensraumtyp, dessen Arten ausgegeben werden.",
                                         .Type = FilterTextBox.eType.DropDown}
        ' NeueListe only configures empty dropdowns; their items are added in LoadData and
        ' LRTAbhaengigeListenFuellen.
        cboUG = NeueListe("cboUG", "Untersuchungsgebiet", "Ein Untersuchungsgebiet oder alle.")
        cboBGR = NeueListe("cboBGR", "Biogeographische Region", "Biogeographische Region der Untersuchungsgebiete, aus ihrer BfN-Kennung.")
        cboZeitraum = NeueListe("cboZeitraum", "Zeitraum", "Ein Berichtszeitraum oder ein einzelnes Jahr.")
        cboMerkmal = NeueListe("cboMerkmal", "Merkmal", "Ein Merkmal mit Artenliste oder alle.")
        cboGruppierung = NeueListe("cboGruppierung", "Gruppierung", "Eine Zeile je Art oder je Untersuchungsgebiet und Art.")

        ' Feld takes its height from cboUG, so every dropdown must exist before the first Feld
        ' call below.
        Me.Controls.Add(_Layout)
        _Layout.BeginUpdate()
        ' The order of the Feld calls sets the top-to-bottom order of the fields, and the empty
        ' space item added last takes the remaining height.
        Feld(txtLRT, "&LRT")
        Feld(cboUG, "Untersuchungs&gebiet")
        Feld(cboBGR, "Biogeographische &Region")
        Feld(cboZeitraum, "&Zeitraum")
        Feld(cboMerkmal, "Mer&kmal")
        Feld(cboGruppierung, "Gru&ppierung")
        _Root.AddItem(New EmptySpaceItem With {.Name = "spaceRest"})
        _Layout.EndUpdate()
    End Sub

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Nothing is ignored, so an application once set stays set.
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property

    ' Keine Unterscheidung mehr Ortsbezogen oder Ortsunabhängig
    Public ReadOnly Property ID_LRT() As Integer
        Get
            ' Anything that is not numeric, such as an empty value, gives 0, and
            ' LRTAbhaengigeListenFuellen then loads no dependent lists.
            If IsNumber(txtLRT.Value) Then
                Return CInt(txtLRT.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property GUID_Ort As String
        Get
            ' An empty string matches the "alle Untersuchungsgebiete" item and means all study
            ' areas.
            Return If(cboUG.Value, "").Trim
        End Get
    End Property

    Public ReadOnly Property BioGeoReg As List(Of String)
        Get
            ' Tag "0" ("alle Regionen") gives an empty list, while e.g. Tag "2" gives {"2"}.
            If IsNumber(cboBGR.Value) AndAlso CInt(cboBGR.Value) > 0 Then
                Return New List(Of String) From {cboBGR.Value}
            Else
                Return New List(Of String)
            End If
        End Get
    End Property

    ''' <summary>Erstes Berichtsjahr: Berichtszeitraum-Start oder das Einzeljahr.</summary>
    Public ReadOnly Property JahrVon As Integer
        Get
            ' The Tag is "P<number>" or "J<year>": a period number is resolved to its start year
            ' through Functions, e.g. "J2019" gives 2019, and any other value gives 0.
            Dim sZeitraum As String = If(cboZeitraum.Value, "")
            If sZeitraum.StartsWith("P") AndAlso IsNumber(sZeitraum.Substring(1)) Then
                Return _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(CInt(sZeitraum.Substring(1)))
            ElseIf sZeitraum.StartsWith("J") AndAlso IsNumber(sZeitraum.Substring(1)) Then
                Return CInt(sZeitraum.Substring(1))
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>Letztes Berichtsjahr: Berichtszeitraum-Ende oder das Einzeljahr.</summary>
    Public ReadOnly Property JahrBis As Integer
        Get
            ' For a "J" Tag this returns the same year as JahrVon, so the range spans exactly that
            ' year.
            Dim sZeitraum As String = If(cboZeitraum.Value, "")
            If sZeitraum.StartsWith("P") AndAlso IsNumber(sZeitraum.Substring(1)) Then
                Return _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(CInt(sZeitraum.Substring(1)))
            ElseIf sZeitraum.StartsWith("J") AndAlso IsNumber(sZeitraum.Substring(1)) Then
                Return CInt(sZeitraum.Substring(1))
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>Merkmalskriterium der Auswertung — leer = alle Merkmale.</summary>
    Public ReadOnly Property Merkmal As String
        Get
            ' Trimmed Tag of cboMerkmal, where an empty string is the "alle Merkmale" item.
            Return If(cboMerkmal.Value, "").Trim
        End Get
    End Property

    Public ReadOnly Property Gruppierung As eGruppierung
        Get
            ' Only the value 2 selects NachUGUndArten; empty, non-numeric or other values fall
            ' back to NachArten.
            If IsNumber(cboGruppierung.Value) AndAlso CInt(cboGruppierung.Value) = eGruppierung.NachUGUndArten Then
                Return eGruppierung.NachUGUndArten
            Else
                Return eGruppierung.NachArten
            End If
        End Get
    End Property

    ' Füllen der Listen mit den Werten
    Public Sub LoadData()
        ' Vorwahl für den Default des Berichtszeitraumes: Der Zeitraum, in dem das aktuelle Jahr liegt.
        Dim lDefaultZeitraum As Integer = 0
        ' Without Application nothing is filled, because every list needs _App.
        If _App Is Nothing Then Exit Sub

        _IsLoading = True

        ' The LRT list is filled first with the saved LRT ID (default "0"), because the dependent
        ' lists read ID_LRT at the end of this method.
        LRTListeFuellen(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cRegistry & "LRT", "0"))

        cboBGR.Clear()
        ' Items are listed in insertion order rather than by Tag, with Tag 0 meaning all regions.
        cboBGR.AddItem(0, "alle Regionen")
        cboBGR.AddItem(2, "kontinental")
        cboBGR.AddItem(1, "atlantisch")
        cboBGR.AddItem(3, "alpin")
        cboBGR.Value = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cRegistry & "BGR", "0")

        ' Berichtszeiträume absteigend, dann die Einzeljahre ab dem
        ' ersten Berichtszeitraum bis zum aktuellen Jahr absteigend (Tag = „P<Nummer>“ bzw. „J<Jahr>“).
        cboZeitraum.Clear()
        ' Adds one item per period, from the current period down to period 3. The label adds 1 to
        ' both years, e.g. start 2012 and end 2017 read "Berichtszeitraum 2013 - 2018". The
        ' default is the period whose raw start/end range contains the current year, and it stays
        ' 0 if none does.
        Dim iPeriodeAktuell As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Date.Now.Year)
        For i As Integer = iPeriodeAktuell To 3 Step -1
            Dim iStart As Integer = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            Dim iEnde As Integer = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)
            cboZeitraum.AddItem("P" & i, "Berichtszeitraum " & (iStart + 1) & " - " & (iEnde + 1))
            If (iStart <= Date.Now.Year) AndAlso (iEnde >= Date.Now.Year) Then lDefaultZeitraum = i
        Next
        ' Single years run from the current year down to the start year of period 3, inclusive.
        For j As Integer = Date.Now.Year To _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(3) Step -1
            cboZeitraum.AddItem("J" & j, j.ToString)
        Next
        ' A saved Zeitraum wins, and the computed "P<default>" is used only when nothing was
        ' saved.
        cboZeitraum.Value = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cRegistry & "Zeitraum", "P" & lDefaultZeitraum)

        cboGruppierung.Clear()
        cboGruppierung.AddItem(CInt(eGruppierung.NachArten), "nach Arten")
        cboGruppierung.AddItem(CInt(eGruppierung.NachUGUndArten), "nach Untersuchungsgebiet und Arten")
        ' The default is NachArten; EinstellungenMerken saves the integer value.
        cboGruppierung.Value = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cRegistry & "Gruppierung", eGruppierung.NachArten)

        ' Reset before the next call, which sets and clears the flag itself.
        _IsLoading = False

        LRTAbhaengigeListenFuellen()
    End Sub

    ''' <summary>
    ''' Füllen der LRT-Liste
    ''' </summary>
    ''' <param name="sValue">Vorgewählte LRT-ID</param>
    Private Sub LRTListeFuellen(ByVal sValue As String)
        Dim lstColumnsToHide As New List(Of String) From {"Bezeichnung"}
        ' A non-empty ID list from Functions is wrapped as "ID_LRT IN (...)"; otherwise the blank
        ' filter is passed unchanged.
        Dim sCustomFilter As String = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(_App)
        If sCustomFilter.Trim <> "" Then sCustomFilter = "ID_LRT IN (" & sCustomFilter & ")"
        With txtLRT
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True, 0, clsEnums.eAddInType.Unbekannt, sCustomFilter),
                          "Bezeichnung", _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT),
                          lstColumnsToHide)
            .DisplayMember = "Bezeichnung"
            ' Refreshes only when the control reports that it needs it.
            If .MustRefresh Then .Refresh()
            ' A blank saved value becomes "0", which ID_LRT reads as no LRT.
            .Value = If(sValue.Trim = "", "0", sValue)
        End With
    End Sub

    Private Sub LRTAbhaengigeListenFuellen()
        ' Saved UG and Merkmal are read before the lists are cleared, so they can be restored
        ' after the rebuild.
        Dim sUG As String = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cRegistry & "UG", "")
        Dim sMerkmal As String = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cRegistry & "Merkmal", "")

        ' Any ValueChanged raised while clearing and refilling is ignored, so no intermediate
        ' empty value is saved.
        _IsLoading = True

        cboUG.Clear()
        ' The empty "all" entry always exists, so the fallback below always finds an item.
        cboUG.AddItem("", "alle Untersuchungsgebiete")

        ' Merkmale aller Untersuchungsgebiete dieses Lebensraumtyps — unabhängig vom
        ' gewählten Zeitraum.
        cboMerkmal.Clear()
        cboMerkmal.AddItem("", "alle Merkmale")

        ' With ID_LRT 0, only the two "all" entries remain.
        If ID_LRT > 0 Then
            ' Untersuchungsgebiete (Orte) des Lebensraumtyps
            Dim oLRTMonitoring As New clsFFHLRTMonitoring(_App, ID_LRT, Mode)
            Dim lstUGs As New List(Of KeyValuePair(Of String, String))
            For y As Integer = 0 To oLRTMonitoring.FFHUGs_LRT.Count - 1
                Dim oOrt As clsOrt = oLRTMonitoring.FFHUGs_LRT(y).Ort
                Dim sAnzeige As String = oOrt.Ortsbezeichnung
                ' The display text is "Ortsbezeichnung (Synonyme)" when synonyms are non-blank,
                ' otherwise just the name.
                If If(oOrt.Synonyme, "").Trim <> "" Then sAnzeige &= " (" & oOrt.Synonyme.Trim & ")"
                lstUGs.Add(New KeyValuePair(Of String, String)(oOrt.GUID_Ort, sAnzeige))
            Next
            ' Sorted by display text, case-insensitively in the current culture, with GUID_Ort as
            ' the Tag.
            For Each kvp As KeyValuePair(Of String, String) In lstUGs.OrderBy(Function(o) o.Value, StringComparer.CurrentCultureIgnoreCase)
                cboUG.AddItem(kvp.Key, kvp.Value)
            Next

            ' Merkmale einmalig je Lebensraumtyp — zeitraum-unabhängig (vgl. oben)
            Dim dsMerkmale As DataSet = _App.Database.GetDataset("SELECT DISTINCT Kriterium AS Kriterium FROM tblFFHKBSLRT WHERE ID_LRT=" & ID_LRT & " AND ID_LRTArtenliste > 0")
            If Not dsMerkmale Is Nothing AndAlso dsMerkmale.Tables.Count > 0 Then
                ' Trims, drops blank values, dedupes again after trimming (values differing only
                ' in spaces would survive SQL DISTINCT) and sorts.
                Dim oqMerkmale = From r As DataRow In dsMerkmale.Tables(0).Rows
                                 Select s = NZ(r("Kriterium"), "").ToString.Trim
                                 Where s <> ""
                                 Distinct
                                 Order By s
                For Each sWert As String In oqMerkmale
                    cboMerkmal.AddItem(sWert, sWert)
                Next
            End If
        End If

        ' If the saved UG is not in the new list (e.g. it belongs to another LRT), the value does
        ' not match and is reset to "" (all).
        cboUG.Value = sUG
        If cboUG.Value Is Nothing OrElse cboUG.Value <> sUG Then cboUG.Value = ""

        ' The same fallback applies to a saved Merkmal that the new LRT does not offer.
        cboMerkmal.Value = sMerkmal
        If cboMerkmal.Value Is Nothing OrElse cboMerkmal.Value <> sMerkmal Then cboMerkmal.Value = ""

        _IsLoading = False
    End Sub

    ''' <summary>
    ''' Saves every option under the keys that LoadData and LRTAbhaengigeListenFuellen read back,
    ''' and runs after each user change.
    ''' </summary>
    Public Sub EinstellungenMerken()
        If _App Is Nothing Then Exit Sub
        With _App.NetObjects.Registry
            .Save34uAppSetting(_App.Version.AppTitle, cRegistry & "LRT", ID_LRT)
            .Save34uAppSetting(_App.Version.AppTitle, cRegistry & "UG", GUID_Ort)
            ' A null region is saved as "0" (all regions), and a null Zeitraum as "".
            .Save34uAppSetting(_App.Version.AppTitle, cRegistry & "BGR", If(cboBGR.Value, "0"))
            .Save34uAppSetting(_App.Version.AppTitle, cRegistry & "Zeitraum", If(cboZeitraum.Value, ""))
            .Save34uAppSetting(_App.Version.AppTitle, cRegistry & "Merkmal", Merkmal)
            ' Saved as 1 or 2, matching the integer Tags of cboGruppierung.
            .Save34uAppSetting(_App.Version.AppTitle, cRegistry & "Gruppierung", CInt(Gruppierung))
        End With
    End Sub

    ''' <summary>
    ''' LRT geändert
    ''' </summary>
    Friend Sub txtLRT_ValueChanged(ByVal Sender As Object) Handles txtLRT.ValueChanged
        ' The lists are rebuilt before saving, so an old UG or Merkmal that is not valid for the
        ' new LRT is saved as "".
        If _IsLoading OrElse _App Is Nothing Then Exit Sub
        LRTAbhaengigeListenFuellen()
        EinstellungenMerken()
    End Sub

    ''' <summary>
    ''' Irgendeine Eingabe (Untersuchungsgebiet, Region, Zeitraum, Merkmal, Gruppierung) wurde geändert
    ''' </summary>
    Private Sub Feld_ValueChanged(ByVal Sender As Object) Handles cboUG.ValueChanged, cboBGR.ValueChanged, cboZeitraum.ValueChanged, cboMerkmal.ValueChanged, cboGruppierung.ValueChanged
        ' Changes to the other fields only save the settings, because no list depends on them.
        If _IsLoading OrElse _App Is Nothing Then Exit Sub
        EinstellungenMerken()
    End Sub

    ''' <summary>
    ''' Neue Liste mit [Text] und [Tag]
    ''' </summary>
    Private Function NeueListe(ByVal sName As String, ByVal sAccName As String, ByVal sAccDesc As String) As Eingabe
        ' Items use "Text" for display and "Tag" as value, and IsSorted False keeps insertion
        ' order, e.g. periods descending.
        Dim oCbo As New Eingabe With {.Name = sName,
                                      .AccessibleName = sAccName,
                                      .AccessibleDescription = sAccDesc,
                                      .Type = Eingabe.eType.DropDownList,
                                      .IsButtonVisible = False,
                                      .DisplayMember = "Text",
                                      .ValueMember = "Tag",
                                      .IsSorted = False}

        Return oCbo
    End Function


    ''' <summary>
    ''' Feldplatzierung im Layout: gleiche Eingabehöhe für alle Felder.
    ''' </summary>
    Private Sub Feld(oControl As Control, sText As String)
        ' cboUG's height is the common height for all fields, including txtLRT.
        Dim iFieldHeight As Integer = cboUG.Height
        oControl.Height = iFieldHeight
        Dim oItem As LayoutControlItem = _Root.AddItem(sText, oControl)
        ' The first three characters are stripped from the name, e.g. "txtLRT" gives "itemLRT" and
        ' "cboUG" gives "itemUG".
        oItem.Name = "item" & oControl.Name.Substring(3)
        oItem.SizeConstraintsType = SizeConstraintsType.Custom
        ' Minimum and maximum heights are equal, which fixes each row at the field height plus 4
        ' pixels.
        oItem.MinSize = New Size(120, iFieldHeight + 4)
        oItem.MaxSize = New Size(0, iFieldHeight + 4)
    End Sub

End Class
End Namespace
