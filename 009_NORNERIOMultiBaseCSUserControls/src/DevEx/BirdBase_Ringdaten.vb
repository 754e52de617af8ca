' Shows the ring data of one bird's observations as read-only rows in a DevExpress vertical grid,
' grouped into categories: ring number, general data, error check, ringing, and one selected
' recovery. Setting Application clears the grid, and RefreshData rebuilds every row from
' Beobachtungen and Wiederfund, so Application must be set first or RefreshData does nothing.
' After a rebuild, the collapsed categories are read back from a registry setting and the
' previously focused row is found again by its caption key. A focus change writes the collapsed
' categories back to the registry, except while _IsBuildingGrid marks a rebuild in progress.
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports DevExpress.XtraVerticalGrid.Rows
Imports NetTopologySuite.Geometries

Namespace DevEx
Public Class BirdBase_Ringdaten
    Inherits Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Base registry key name; RegistryName appends RegistryType to it, so controls with different
    ''' RegistryType values keep separate collapse settings.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.BirdBase_Ringdaten"

    Private _App As clsApplication = Nothing
    Private _Beobachtungen As clsBirdBaseBeobachtungen = Nothing
    Private _RegistryType As String = ""
    ''' <summary>
    ''' Stays true for the whole of RefreshData so that FocusedRowChanged events raised by clearing,
    ''' adding and refocusing rows do not save a half-built collapse state.
    ''' </summary>
    Private _IsBuildingGrid As Boolean = False

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

#Region "Eigenschaften/Methoden: Allgemeine Applikationseigenschaften"

    Public Property RegistryType As String
        Get
            Return _RegistryType
        End Get
        Set(value As String)
            _RegistryType = value
        End Set
    End Property

    Private ReadOnly Property RegistryName As String
        Get
            ' Example: RegistryType " Liste " gives "UserControls.BirdBase_Ringdaten_Liste"; an
            ' empty or all-blank value gives the base name alone.
            If _RegistryType.Trim = "" Then
                Return cRegistryName
            Else
                Return cRegistryName & "_" & _RegistryType.Trim
            End If
        End Get
    End Property

    <Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Nothing is ignored and the previous application is kept; any other value empties the
            ' grid, so RefreshData must be called afterwards to show data again.
            If value Is Nothing Then Exit Property

            _App = value

            Clear()
        End Set
    End Property

    <Browsable(False)>
    Public Property Beobachtungen As clsBirdBaseBeobachtungen
        Get
            ' Created on first access with whatever _App holds at that moment, then cached; a
            ' later change of Application does not replace it.
            If _Beobachtungen Is Nothing Then
                _Beobachtungen = New clsBirdBaseBeobachtungen(_App)
            End If

            Return _Beobachtungen
        End Get
        Set(value As clsBirdBaseBeobachtungen)
            _Beobachtungen = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Wiederfund As clsBirdBaseBeobachtung = Nothing

    Public ReadOnly Property Anzahl As Integer
        Get
            Return PropertyGridEx.RowCount
        End Get
    End Property


    ''' <summary>
    ''' Empties the grid only; the collapse setting saved in the registry is left untouched.
    ''' </summary>
    Public Sub Clear()
        With PropertyGridEx
            .ClearRows()
            .ResumeLayout()
            .Refresh()
        End With
    End Sub

    Public Sub RefreshData()
        ' Without an application the grid keeps its current rows unchanged.
        If _App Is Nothing Then Exit Sub

        ' Set before ClearRows, because clearing the rows changes the focused row and would
        ' otherwise trigger SaveCollapseStatus.
        _IsBuildingGrid = True

        Try
            Dim lFocusedRowKey As String = Nothing
            ' The key is captured before the rows are cleared; after the rebuild, the row with the
            ' same parent and own caption gets the focus back.
            If PropertyGridEx.FocusedRow IsNot Nothing Then lFocusedRowKey = RowKey(PropertyGridEx.FocusedRow)

            PropertyGridEx.ClearRows()

            ' Leaving here still runs the Finally block, which resets the flag, but the final
            ' Refresh at the end of the method is skipped.
            If Beobachtungen Is Nothing Then Exit Sub

            ' Schriftart einstellen
            PropertyGridEx.Font = _App.Optionen.ViewSettings.ListFont

            ' Hier die Auflistung der Daten
            Dim lCategory As String

            ' -----------------------------------------------------------------------------------------------------------------
            lCategory = "Ringnummer"

            PropertyGridEx.AddRow("Ringnummer", NZ(Beobachtungen.RingnummerText(False, False), ""), True, lCategory)
            PropertyGridEx.AddRow("Ringnummer (Alias)", Beobachtungen.RingnummerAlias(), True, lCategory)

            ' -----------------------------------------------------------------------------------------------------------------
            lCategory = "Allgemeine Angaben"

            ' An empty ringing GUID means there is no ringing record; the same test decides below
            ' whether the ringing category shows details or only a placeholder row.
            If GUID_Empty(Beobachtungen.Beringung_GUID_Daten) Then
                PropertyGridEx.AddRow("Beringung vorhanden", "Nein", True, lCategory)
            Else
                PropertyGridEx.AddRow("Beringung vorhanden", "ja", True, lCategory)
            End If

            PropertyGridEx.AddRow("Wiederfunde", Beobachtungen.Wiederfunde_Count, True, lCategory)

            ' -----------------------------------------------------------------------------------------------------------------
            lCategory = "Fehlerprüfung"

            ' The error-check category appears only when there is a ringing or at least one
            ' recovery; the error count is added only when the correction data are flagged valid.
            If Beobachtungen.HasBeringung Or Beobachtungen.HasWiederfunde Then
                If Beobachtungen.Flag_KorrekturDataValid Then
                    PropertyGridEx.AddRow("Fehlerprüfung durchgeführt", "Ja", True, lCategory)
                    PropertyGridEx.AddRow("Fehleranzahl", Beobachtungen.CountErrors, True, lCategory)
                Else
                    PropertyGridEx.AddRow("Fehlerprüfung durchgeführt", "Nein", True, lCategory)
                End If
            End If

            ' -----------------------------------------------------------------------------------------------------------------
            If GUID_Empty(Beobachtungen.Beringung_GUID_Daten) Then
                lCategory = "Beringung"
                PropertyGridEx.AddRow("Beringung", "keine Beringung vorhanden", True, lCategory)
            Else
                If Not Beobachtungen.Beringung.Aktenzeichen.Trim = "" Then
                    ' The category caption includes the Aktenzeichen. Collapse state is stored by
                    ' caption, so a collapsed "Beringung (AZ: …)" category stays collapsed only
                    ' for records with the same caption.
                    lCategory = "Beringung (AZ: " & Beobachtungen.Beringung.Aktenzeichen & ")"
                Else
                    lCategory = "Beringung"
                End If

                Dim lBeobachter_Zentrale As String = Beobachtungen.Beringung.Beobachter_Zentrale
                ' The centre name is added in parentheses only when it is not blank. Unlike the
                ' recovery below, there is no check of the person type here.
                If Not lBeobachter_Zentrale.Trim = "" Then
                    PropertyGridEx.AddRow("Beringer", Beobachtungen.Beringung.Beobachter & " (" & lBeobachter_Zentrale & ")", True, lCategory)
                Else
                    PropertyGridEx.AddRow("Beringer", Beobachtungen.Beringung.Beobachter, True, lCategory)
                End If

                ' Ort - Ortsbezeichnung
                PropertyGridEx.AddRow("Ort: Ortsbezeichnung", NZ(Beobachtungen.Beringung.Ortsbezeichnung, ""), True, lCategory)

                ' Ort - Koordinate
                Dim lPoint As Point = Beobachtungen.Beringung.Point
                ' No coordinate row without a point. Y is formatted before X, so the row reads "Y,
                ' X", with the second call given the extra False argument.
                If lPoint Is Nothing Then
                Else
                    PropertyGridEx.AddRow("Ort: Koordinate", _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(lPoint.Y) & ", " & _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(lPoint.X, False), True, lCategory)

                End If

                ' Ort - Ort und Status
                If Beobachtungen.Beringung.Ort Is Nothing Then
                Else
                    ' The suffix defaults to unchecked; only the quality
                    ' MitKoordinaten_und_Geprueft turns it into checked. It is shown only for a
                    ' Fundort. A Referenzort gets no suffix, and a place of neither type gets no
                    ' status row.
                    Dim lStatus As String = " (ungeprüft)"

                    Select Case Beobachtungen.Beringung.Ort.ID_Qualitaet
                        Case clsBirdBaseOrte.eQualitaet.MitKoordinaten_und_Geprueft
                            lStatus = " (geprüft)"
                    End Select

                    If Beobachtungen.Beringung.Ort.IsOrtstyp(clsBirdBaseOrte.eOrtstyp.BB_Referenzort) Then
                        PropertyGridEx.AddRow("Ort: Status", "BirdBase: Referenzort", True, lCategory)
                    ElseIf Beobachtungen.Beringung.Ort.IsOrtstyp(clsBirdBaseOrte.eOrtstyp.BB_Fundort) Then
                        PropertyGridEx.AddRow("Ort: Status", "BirdBase: Fundort" & lStatus, True, lCategory)
                    End If
                End If

                ' Art
                Dim lArtBezeichnung As String = NZ(Beobachtungen.Beringung.Art.Art_Deutsch, "")

                ' The German name is followed by the BirdBase name, or by the scientific name with
                ' author when the BirdBase name is blank. Example: "Amsel", blank, "Turdus merula
                ' L." gives "Amsel / Turdus merula L.".
                If Not NZ(Beobachtungen.Beringung.Art.Art_BirdBase, "").ToString.Trim = "" Then
                    lArtBezeichnung = lArtBezeichnung & " / " & NZ(Beobachtungen.Beringung.Art.Art_BirdBase, "")
                Else
                    lArtBezeichnung = lArtBezeichnung & " / " & NZ(Beobachtungen.Beringung.Art.Art_Wissenschaftlich_Autor, "")
                End If

                ' When every part is blank, only " / " remains; removing the slash leaves blank
                ' text, so the value is emptied and no Art row is added.
                If lArtBezeichnung.Replace("/", "").Trim = "" Then lArtBezeichnung = ""

                If Not lArtBezeichnung.Trim = "" Then
                    PropertyGridEx.AddRow("Art", lArtBezeichnung, True, lCategory)
                End If

                ' Datum
                PropertyGridEx.AddRow("Datum", NZ(Beobachtungen.Beringung.Datum, ""), True, lCategory)
            End If

            ' -----------------------------------------------------------------------------------------------------------------
            If Wiederfund Is Nothing Then
            Else
                If Not Wiederfund.Aktenzeichen.Trim = "" Then
                    ' The index is zero-based and 1 is added for display, so the first recovery in
                    ' the collection gives "1. Wiederfund", with the AZ appended when present.
                    lCategory = CStr(Beobachtungen.Wiederfund_Get_Index(Wiederfund.GUID_Daten) + 1) & ". Wiederfund (AZ: " & Wiederfund.Aktenzeichen & ")"
                Else
                    lCategory = CStr(Beobachtungen.Wiederfund_Get_Index(Wiederfund.GUID_Daten) + 1) & ". Wiederfund"
                End If

                Dim lBeobachter_Zentrale As String = ""
                ' The centre name is used only for persons of type Zentrale; for all other types
                ' the Finder row shows just the observer.
                Select Case Wiederfund.Beobachter_ID_Personentyp
                    Case clsEnums.ePersonentyp.Zentrale
                        lBeobachter_Zentrale = Wiederfund.Beobachter_Zentrale
                End Select

                If Not lBeobachter_Zentrale.Trim = "" Then
                    PropertyGridEx.AddRow("Finder", Wiederfund.Beobachter & " (" & lBeobachter_Zentrale & ")", True, lCategory)
                Else
                    PropertyGridEx.AddRow("Finder", Wiederfund.Beobachter, True, lCategory)
                End If

                ' Ort - Ortsbezeichnung
                PropertyGridEx.AddRow("Ort: Ortsbezeichnung", NZ(Wiederfund.Ortsbezeichnung, ""), True, lCategory)

                ' Ort - Koordinate
                Dim lPoint As Point = Wiederfund.Point
                If lPoint Is Nothing Then
                Else
                    PropertyGridEx.AddRow("Ort: Koordinate", _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(lPoint.Y) & ", " & _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(lPoint.X, False), True, lCategory)
                End If

                ' Ort - Ort und Status
                If Not Wiederfund.Ort Is Nothing Then
                    Dim lStatus As String = " (ungeprüft)"

                    Select Case Wiederfund.Ort.ID_Qualitaet
                        Case clsBirdBaseOrte.eQualitaet.MitKoordinaten_und_Geprueft
                            lStatus = " (geprüft)"
                    End Select

                    If Wiederfund.Ort.IsOrtstyp(clsBirdBaseOrte.eOrtstyp.BB_Referenzort) Then
                        PropertyGridEx.AddRow("Ort: Status", "BirdBase: Referenzort", True, lCategory)
                    ElseIf Wiederfund.Ort.IsOrtstyp(clsBirdBaseOrte.eOrtstyp.BB_Fundort) Then
                        PropertyGridEx.AddRow("Ort: Status", "BirdBase: Fundort" & lStatus, True, lCategory)
                    End If
                Else
                    PropertyGridEx.AddRow("Ort: Status", "kein Ort angegeben", True, lCategory)
                End If

                ' Sonderkennzeichen
                If Not NZ(Wiederfund.Sonderkennzeichen, "").ToString.Trim = "" Then
                    PropertyGridEx.AddRow("Sonderkennzeichen:", NZ(Wiederfund.Sonderkennzeichen, ""), True, lCategory)
                End If

                If Not NZ(Wiederfund.SonderkennzeichenArt(), "").ToString.Trim = "" Then
                    PropertyGridEx.AddRow("Sonderkennzeichen (Art):", NZ(Wiederfund.SonderkennzeichenArt(), ""), True, lCategory)
                End If

                If Not NZ(Wiederfund.SonderkennzeichenInhalt(), "").ToString.Trim = "" Then
                    PropertyGridEx.AddRow("Sonderkennzeichen (Inhalt):", NZ(Wiederfund.SonderkennzeichenInhalt(), ""), True, lCategory)
                End If

                ' Flugdaten
                PropertyGridEx.AddRow("Flug: Richtung", NZ(Wiederfund.Flugrichtung, ""), True, lCategory)
                ' Flight rows are always added, even when empty. Distance and time difference go
                ' through the application's text formatters, with a null value turned into ""
                ' first. The ww-prefixed set below is formatted the same way.
                PropertyGridEx.AddRow("Flug: Strecke", _App.NetObjects.Functions.Flugstrecke_Text(NZ(Wiederfund.Flugstrecke, "")), True, lCategory)
                PropertyGridEx.AddRow("Flug: Tagesdifferenz", NZ(Wiederfund.Tagesdifferenz, ""), True, lCategory)
                PropertyGridEx.AddRow("Flug: Zeitdifferenz", _App.NetObjects.Functions.Zeitdifferenz_Text(NZ(Wiederfund.Zeitdifferenz, "")), True, lCategory)

                ' Flugdaten Wiederfund
                PropertyGridEx.AddRow("Flug (Wiederfund): Richtung", NZ(Wiederfund.wwFlugrichtung, ""), True, lCategory)
                PropertyGridEx.AddRow("Flug (Wiederfund): Strecke", _App.NetObjects.Functions.Flugstrecke_Text(NZ(Wiederfund.wwFlugstrecke, "")), True, lCategory)
                PropertyGridEx.AddRow("Flug (Wiederfund): Tagesdifferenz", NZ(Wiederfund.wwTagesdifferenz, ""), True, lCategory)
                PropertyGridEx.AddRow("Flug (Wiederfund): Zeitdifferenz", _App.NetObjects.Functions.Zeitdifferenz_Text(NZ(Wiederfund.wwZeitdifferenz, "")), True, lCategory)

                ' Art
                Dim lArtBezeichnung As String = NZ(Wiederfund.Art.Art_Deutsch, "")

                If Not NZ(Wiederfund.Art.Art_BirdBase, "").ToString.Trim = "" Then
                    lArtBezeichnung = lArtBezeichnung & " / " & NZ(Wiederfund.Art.Art_BirdBase, "")
                Else
                    lArtBezeichnung = lArtBezeichnung & " / " & NZ(Wiederfund.Art.Art_Wissenschaftlich_Autor, "")
                End If

                If lArtBezeichnung.Replace("/", "").Trim = "" Then lArtBezeichnung = ""

                If Not lArtBezeichnung.Trim = "" Then
                    PropertyGridEx.AddRow("Art", lArtBezeichnung, True, lCategory)
                End If

                ' Datum
                PropertyGridEx.AddRow("Datum", NZ(Wiederfund.Datum, ""), True, lCategory)
            End If

            ' Runs after every category exists. It first expands all categories and then collapses
            ' the stored ones, so the grid does not keep the collapse state from before the
            ' rebuild.
            ApplyCollapseStatus()

            ' ---------------------------------------------------------------------------------------------------------------------
            ' Vorherige selektion wieder einstellen
            Dim lRowSet As Boolean = False

            If Not lFocusedRowKey Is Nothing Then
                ' Keys include the parent caption, so rows with the same name, such as "Datum"
                ' under ringing and under the recovery, are told apart. If a category caption
                ' changed, for example because of another AZ or index, nothing matches.
                For Each lRow As BaseRow In PropertyGridEx.ValueRows
                    If RowKey(lRow) = lFocusedRowKey Then
                        PropertyGridEx.FocusedRow = lRow
                        lRowSet = True
                        Exit For
                    End If
                Next
            End If

            ' Wenn BarRow nicht mehr vorhanden, dann die erste Zeile selektieren
            If Not lRowSet Then
                For Each lRow As BaseRow In PropertyGridEx.ValueRows
                    Dim lEditorRow As EditorRow = lRow
                    If Not lEditorRow Is Nothing Then
                        PropertyGridEx.FocusedRow = lEditorRow
                        Exit For
                    End If
                Next
            End If

        Finally
            ' Reset in Finally so that an exception during the rebuild does not leave saving
            ' switched off.
            _IsBuildingGrid = False
        End Try

        PropertyGridEx.Refresh()
    End Sub

    ''' <summary>
    ''' Top-level rows use their own caption; nested rows use "ParentCaption|Caption".
    ''' </summary>
    Private Function RowKey(aRow As BaseRow) As String
        If aRow.ParentRow Is Nothing Then Return aRow.Properties.Caption
        Return aRow.ParentRow.Properties.Caption & "|" & aRow.Properties.Caption
    End Function

#End Region

    ''' <summary>
    ''' Collects the distinct, trimmed category names of all value rows, then joins the collapsed
    ''' ones with "|". Example: "Beringung" and "1. Wiederfund" collapsed gives "Beringung|1.
    ''' Wiederfund". When nothing is collapsed, an empty string is saved, which overwrites the
    ''' earlier value.
    ''' </summary>
    Private Sub SaveCollapseStatus()
        Dim lCategoriesCollapsed As List(Of String) = New List(Of String)
        Dim lRegistryValue As StringBuilder = New StringBuilder

        If _App Is Nothing Then Exit Sub

        For Each lRow As EditorRow In PropertyGridEx.ValueRows
            If Not lCategoriesCollapsed.Contains(PropertyGridEx.GetCategory(lRow).Trim) Then lCategoriesCollapsed.Add(PropertyGridEx.GetCategory(lRow).Trim)
        Next

        For Each lCategory As String In lCategoriesCollapsed
            If Not PropertyGridEx.IsCategoryExpanded(lCategory) Then
                ' Adds a separator only between names, so the stored text has no leading "|".
                If lRegistryValue.ToString = "" Then
                    lRegistryValue.Append(lCategory)
                Else
                    lRegistryValue.Append("|" & lCategory)
                End If
            End If
        Next

        ' Stored under the application title, the RegistryName derived from RegistryType, and the
        ' value name "CollapsedCategories"; ApplyCollapseStatus reads the same three keys.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, Me.RegistryName, "CollapsedCategories", lRegistryValue.ToString)
    End Sub

    Private Sub ApplyCollapseStatus()
        If _App Is Nothing Then Exit Sub

        PropertyGridEx.ExpandAll()

        ' An empty default means that, without a stored value, all categories stay expanded.
        Dim lCollapsedCategoriesString As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, Me.RegistryName, "CollapsedCategories", "")

        If Not lCollapsedCategoriesString = "" Then
            ' Splits on the same "|" separator that SaveCollapseStatus writes.
            Dim lCollapsedCategories() As String = lCollapsedCategoriesString.Split("|"c)

            For Each lCategory As String In lCollapsedCategories
                PropertyGridEx.SetCategoryExpanded(lCategory, False)
            Next
        End If
    End Sub


    ''' <summary>
    ''' This handler is the only place in the control that saves the collapse state, so collapsing a
    ''' category is saved only at the next focus change outside a rebuild.
    ''' </summary>
    Private Sub PropertyGridEx_FocusedRowChanged(sender As Object, e As DevExpress.XtraVerticalGrid.Events.FocusedRowChangedEventArgs) Handles PropertyGridEx.FocusedRowChanged
        If _IsBuildingGrid Then Exit Sub

        SaveCollapseStatus()
    End Sub
End Class
End Namespace
