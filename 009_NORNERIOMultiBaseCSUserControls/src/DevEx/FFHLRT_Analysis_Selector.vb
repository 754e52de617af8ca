' Lets the user pick an LRT analysis tool, shows the parameter page that belongs to that tool, and
' exposes the page's inputs through one shared set of properties. The tool combo decides which of
' the pages FfHLRT_Analysis_1 to FfHLRT_Analysis_12 in panParameter is visible. DisplayParameter
' hides all pages, shows the selected one and loads its data once per assigned application. Each
' read-only getter dispatches on SelectedTool to the matching page and falls back to a default
' when that tool has no such input. Application must be set before any page can show or load; the
' Start button raises DoTool, and switching IsDialogDarstellung on regroups the layout and adds a
' persisted checkbox for extinct sites.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.ComponentModel
Imports DevExpress.XtraLayout

Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports DevExpress.XtraEditors

Namespace DevEx

''' <summary>
''' Each getter reads only from the page that matches SelectedTool, so a value entered on a page for
''' another tool is never returned.
''' </summary>
Public Class FFHLRT_Analysis_Selector
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    Private Const cRegistryName As String = "UserControls.FFHLRT_Analysis_Selector"

    '--- Modulglobale Variablen ---
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' True while the control writes cboTool or cboModus itself, in FillTools and the SelectedTool
    ''' setter. The combos' ValueChanged handlers exit early then, so programmatic changes neither
    ''' re-run DisplayParameter nor push modes to the pages.
    ''' </summary>
    Private _IsLoading As Boolean = False

    ''' <summary>
    ''' Per-tool "data loaded" flags, indexed by the integer value of eFFHLRTAnalysisTool; the 21
    ''' slots cover values 0 to 20. DisplayParameter sets a flag after a page's first LoadData, and
    ''' the Application setter clears them all.
    ''' </summary>
    Private _IsLoaded(20) As Boolean

    ''' <summary>
    ''' Built in the constructor rather than placed on the form, and added to panParameter under
    ''' their own field names, which EinstellungAktuell relies on to find them.
    ''' </summary>
    Private WithEvents FfHLRT_Analysis_11 As FFHLRT_Analysis_11 = Nothing
    Private WithEvents FfHLRT_Analysis_12 As FFHLRT_Analysis_12 = Nothing

    '--- Events ---
    Public Event DoTool(Tool As eFFHLRTAnalysisTool)
    ''' <summary>
    ''' Raised only after the user changes the mode combo and pages 2, 4, 5, 11 and 12 have received
    ''' the new mode.
    ''' </summary>
    Public Event ModeChanged()

#Region "Parameter"

#Region "Getter"

    ''' <summary>
    ''' Liefert das Koordinatensystem (EPSG-Nr.)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Es wird unterstellt, dass koordinatensystem vorhanden ist, da es auf OK "gesperrt" ist</remarks>
    Public ReadOnly Property EPSG() As Integer
        Get
            ' Only pages 1 and 7 carry a coordinate system. Every other tool reaches Return
            ' Nothing, which in an Integer property yields 0.
            Select Case SelectedTool
                Case eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum
                    Return FfHLRT_Analysis_1.EPSG

                Case eFFHLRTAnalysisTool.LRT_Jahr_Details
                    Return FfHLRT_Analysis_7.EPSG
            End Select
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Liefert das gewählte Jahr zurück
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Jahr() As Integer
        Get
            ' Single-year tools map to pages 3, 6, 4, 5, 7, 8 and 10; any other tool yields 0.
            Select Case SelectedTool

                Case eFFHLRTAnalysisTool.Anzahl_UG_Flächen
                    Return FfHLRT_Analysis_3.Jahr

                Case eFFHLRTAnalysisTool.Doppelte_Bewertungen
                    Return FfHLRT_Analysis_6.Jahr

                Case eFFHLRTAnalysisTool.Datenqualität
                    Return FfHLRT_Analysis_4.Jahr

                Case eFFHLRTAnalysisTool.Datenausgabe
                    Return FfHLRT_Analysis_5.Jahr

                Case eFFHLRTAnalysisTool.LRT_Jahr_Details
                    Return FfHLRT_Analysis_7.Jahr

                Case eFFHLRTAnalysisTool.XML_Export_Errors
                    Return FfHLRT_Analysis_8.Jahr

                Case eFFHLRTAnalysisTool.ABC_Auswertung
                    Return FfHLRT_Analysis_10.Jahr

            End Select
            Return Nothing
        End Get
    End Property

#Region "Startjahr"
    ''' <summary>
    ''' Liefert den Anfang des Zeitraums
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Startjahr() As Integer
        Get
            ' Page 12 calls its start year JahrVon. ABC_Auswertung has an empty Case and VB does
            ' not fall through, so it ends at Return Nothing and gives 0, like any unlisted tool.
            Select Case SelectedTool
                Case eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum
                    Return FfHLRT_Analysis_1.StartJahr

                Case eFFHLRTAnalysisTool.Bestandsentwicklung
                    Return FfHLRT_Analysis_2.StartJahr

                Case eFFHLRTAnalysisTool.Sankey_Bewertungen
                    Return FfHLRT_Analysis_9.StartJahr

                Case eFFHLRTAnalysisTool.Bewertungsverlauf
                    Return FfHLRT_Analysis_11.StartJahr

                Case eFFHLRTAnalysisTool.LRTArtenListe
                    Return FfHLRT_Analysis_12.JahrVon

                Case eFFHLRTAnalysisTool.ABC_Auswertung
            End Select
            Return Nothing
        End Get
    End Property
#End Region

#Region "Endjahr"
    ''' <summary>
    ''' Liefert das Ende des Zeitraums
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Endjahr() As Integer
        Get
            ' Pages 12 and 7 call their end year JahrBis. XML_Export_Errors and ABC_Auswertung
            ' match empty Cases and give 0.
            Select Case SelectedTool
                Case eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum
                    Return FfHLRT_Analysis_1.EndJahr

                Case eFFHLRTAnalysisTool.Bestandsentwicklung
                    Return FfHLRT_Analysis_2.EndJahr

                Case eFFHLRTAnalysisTool.Sankey_Bewertungen
                    Return FfHLRT_Analysis_9.EndJahr

                Case eFFHLRTAnalysisTool.Bewertungsverlauf
                    Return FfHLRT_Analysis_11.EndJahr

                Case eFFHLRTAnalysisTool.LRTArtenListe
                    Return FfHLRT_Analysis_12.JahrBis

                Case eFFHLRTAnalysisTool.LRT_Jahr_Details
                    Return FfHLRT_Analysis_7.JahrBis

                Case eFFHLRTAnalysisTool.XML_Export_Errors
                Case eFFHLRTAnalysisTool.ABC_Auswertung
            End Select
            Return Nothing
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Belegt den Lebensraumtyp vor
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <remarks></remarks>
    Public Sub LRTVorbelegen(ID As Integer)
        ' An ID of 0 or below is ignored before any page is touched.
        If ID < 1 Then Exit Sub

        ' Shows the page and, on first use, loads its data, so the box written below belongs to
        ' the visible, loaded page.
        DisplayParameter()

        Dim lrtBox As Standard.Controls.DevEx.FilterTextBox
        ' Doppelte_Bewertungen and any unlisted tool hit Case Else and leave without writing
        ' anything.
        Select Case SelectedTool
            Case eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum
                lrtBox = FfHLRT_Analysis_1.txtLRT
            Case eFFHLRTAnalysisTool.Bestandsentwicklung
                lrtBox = FfHLRT_Analysis_2.txtLRT
            Case eFFHLRTAnalysisTool.Sankey_Bewertungen
                lrtBox = FfHLRT_Analysis_9.txtLRT

            Case eFFHLRTAnalysisTool.Anzahl_UG_Flächen
                FfHLRT_Analysis_3.txtLRT.Value = CStr(ID) ' the page is the root control (plain FilterTextBox); it receives the value alone
                ' Leaves before the second Select, so no handler of page 3 is called for this
                ' tool.
                Exit Sub

            Case eFFHLRTAnalysisTool.Datenqualität
                lrtBox = FfHLRT_Analysis_4.txtLRT

            Case eFFHLRTAnalysisTool.Datenausgabe
                lrtBox = FfHLRT_Analysis_5.txtLRT

            Case eFFHLRTAnalysisTool.LRT_Jahr_Details
                lrtBox = FfHLRT_Analysis_7.txtLRT

            Case eFFHLRTAnalysisTool.XML_Export_Errors
                lrtBox = FfHLRT_Analysis_8.txtLRT
            Case eFFHLRTAnalysisTool.ABC_Auswertung
                lrtBox = FfHLRT_Analysis_10.txtLRT
            Case eFFHLRTAnalysisTool.Bewertungsverlauf
                lrtBox = FfHLRT_Analysis_11.txtLRT
            Case eFFHLRTAnalysisTool.LRTArtenListe
                lrtBox = FfHLRT_Analysis_12.txtLRT
            Case Else
                Exit Sub
        End Select

        ' The ID is written as its decimal string, e.g. 42 becomes "42".
        lrtBox.Value = CStr(ID)
        ' For pages 2, 9, 4, 5, 11 and 12, the page's txtLRT_ValueChanged is then called directly,
        ' with the box as sender. Pages 1, 7, 8 and 10 only receive the value.
        Select Case SelectedTool
            Case eFFHLRTAnalysisTool.Bestandsentwicklung
                FfHLRT_Analysis_2.txtLRT_ValueChanged(lrtBox)
            Case eFFHLRTAnalysisTool.Sankey_Bewertungen
                FfHLRT_Analysis_9.txtLRT_ValueChanged(lrtBox)
            Case eFFHLRTAnalysisTool.Datenqualität
                FfHLRT_Analysis_4.txtLRT_ValueChanged(lrtBox)
            Case eFFHLRTAnalysisTool.Datenausgabe
                FfHLRT_Analysis_5.txtLRT_ValueChanged(lrtBox)
            Case eFFHLRTAnalysisTool.Bewertungsverlauf
                FfHLRT_Analysis_11.txtLRT_ValueChanged(lrtBox)
            Case eFFHLRTAnalysisTool.LRTArtenListe
                FfHLRT_Analysis_12.txtLRT_ValueChanged(lrtBox)
        End Select
    End Sub

    ''' <summary>
    ''' Liefert die ID des gewählten Lebensraumtyps
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ID_LRT As Integer
        Get
            ' Every tool that has an LRT box maps here; Doppelte_Bewertungen and unlisted tools
            ' give 0.
            Select Case SelectedTool
                Case eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum
                    Return FfHLRT_Analysis_1.ID_LRT

                Case eFFHLRTAnalysisTool.Bestandsentwicklung
                    Return FfHLRT_Analysis_2.ID_LRT

                Case eFFHLRTAnalysisTool.Sankey_Bewertungen
                    Return FfHLRT_Analysis_9.ID_LRT

                Case eFFHLRTAnalysisTool.Anzahl_UG_Flächen
                    Return FfHLRT_Analysis_3.ID_LRT

                Case eFFHLRTAnalysisTool.Datenqualität
                    Return FfHLRT_Analysis_4.ID_LRT

                Case eFFHLRTAnalysisTool.Datenausgabe
                    Return FfHLRT_Analysis_5.ID_LRT

                Case eFFHLRTAnalysisTool.LRT_Jahr_Details
                    Return FfHLRT_Analysis_7.ID_LRT

                Case eFFHLRTAnalysisTool.XML_Export_Errors
                    Return FfHLRT_Analysis_8.ID_LRT

                Case eFFHLRTAnalysisTool.ABC_Auswertung
                    Return FfHLRT_Analysis_10.ID_LRT

                Case eFFHLRTAnalysisTool.Bewertungsverlauf
                    Return FfHLRT_Analysis_11.ID_LRT

                Case eFFHLRTAnalysisTool.LRTArtenListe
                    Return FfHLRT_Analysis_12.ID_LRT
            End Select
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Liefert das richtige Bundesland zurück
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Bundesland() As eBundeslaender
        Get
            ' For tools other than Anzahl_UG_Flächen and ABC_Auswertung, Return Nothing gives the
            ' enum's zero value.
            Select Case SelectedTool

                Case eFFHLRTAnalysisTool.Anzahl_UG_Flächen
                    Return FfHLRT_Analysis_3.Bundesland

                Case eFFHLRTAnalysisTool.ABC_Auswertung
                    Return FfHLRT_Analysis_10.Bundesland

            End Select
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Only pages 3 and 12 have regions. Other tools get a new empty list on each call, so a caller
    ''' may fill it without affecting any page.
    ''' </summary>
    Public ReadOnly Property BioGeoReg As List(Of String)
        Get
            Select Case SelectedTool
                Case eFFHLRTAnalysisTool.Anzahl_UG_Flächen
                    Return FfHLRT_Analysis_3.BioGeoReg
                Case eFFHLRTAnalysisTool.LRTArtenListe
                    Return FfHLRT_Analysis_12.BioGeoReg
            End Select

            Return New List(Of String)
        End Get
    End Property

    ''' <summary>
    ''' Liefert den gewählten Erhaltungszustand zurück
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Ratings As List(Of String)
        Get
            ' Maps to page 3's Erhaltungszustand; every other tool gets a new empty list.
            Select Case SelectedTool

                Case eFFHLRTAnalysisTool.Anzahl_UG_Flächen
                    Return FfHLRT_Analysis_3.Erhaltungszustand

            End Select
            Return New List(Of String)
        End Get
    End Property

    ''' <summary>
    ''' Any tool other than LRTArtenListe yields an empty string.
    ''' </summary>
    Public ReadOnly Property Merkmal As String
        Get
            Select Case SelectedTool
                Case eFFHLRTAnalysisTool.LRTArtenListe
                    Return FfHLRT_Analysis_12.Merkmal
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Outside LRTArtenListe the property reports NachArten without reading page 12.
    ''' </summary>
    Public ReadOnly Property Gruppierung As FFHLRT_Analysis_12.eGruppierung
        Get
            Select Case SelectedTool
                Case eFFHLRTAnalysisTool.LRTArtenListe
                    Return FfHLRT_Analysis_12.Gruppierung
                Case Else
                    Return FFHLRT_Analysis_12.eGruppierung.NachArten
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Liefert das Liste der zur Auswertung AUSGEWÄHLTEN Gruppen zurück
    ''' </summary>
    Public ReadOnly Property Gruppen As List(Of Integer)
        Get
            ' Only Bewertungsverlauf has group choices; other tools get a new empty list.
            Select Case SelectedTool
                Case eFFHLRTAnalysisTool.Bewertungsverlauf
                    Return FfHLRT_Analysis_11.Gruppen
            End Select
            Return New List(Of Integer)
        End Get
    End Property

    ''' <summary>
    ''' Liefert die Untersuchungsgebiete zurück
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Orte() As List(Of String)
        Get
            ' Site lists come from pages 2, 9, 4 and 11; other tools get a new empty list.
            Select Case SelectedTool
                Case eFFHLRTAnalysisTool.Bestandsentwicklung
                    Return FfHLRT_Analysis_2.Orte

                Case eFFHLRTAnalysisTool.Sankey_Bewertungen
                    Return FfHLRT_Analysis_9.Orte

                Case eFFHLRTAnalysisTool.Datenqualität
                    Return FfHLRT_Analysis_4.Orte

                Case eFFHLRTAnalysisTool.Bewertungsverlauf
                    Return FfHLRT_Analysis_11.Orte
            End Select
            Return New List(Of String)
        End Get
    End Property

    ''' <summary>
    ''' Liefert zurück, ob die Auswertung nur mit Teilgebieten arbeitet
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsUsePartPlaces() As Boolean
        Get
            ' Only pages 1 and 5 have this option; other tools give False.
            Select Case SelectedTool
                Case eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum
                    Return FfHLRT_Analysis_1.IsUsePartPlaces

                Case eFFHLRTAnalysisTool.Datenausgabe
                    Return FfHLRT_Analysis_5.IsUsePartPlaces

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Liefert als Boolean zurück, ob die Ausgabe "in Einzelteile geteilt" werden soll
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsUseTGInfos() As Boolean
        Get
            ' Only page 7 has this option; other tools give False.
            Select Case SelectedTool

                Case eFFHLRTAnalysisTool.LRT_Jahr_Details
                    Return FfHLRT_Analysis_7.IsUseTGInfos
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Liefert als Boolean zurück, ob die Namen UG-Bewertungen ausgegeben werden sollen
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsUseUGBewertungen() As Boolean
        Get
            Select Case SelectedTool

                Case eFFHLRTAnalysisTool.LRT_Jahr_Details
                    Return FfHLRT_Analysis_7.IsUseUGBewertungen

            End Select

            ' Return Nothing in a Boolean property yields False.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Any tool other than Sankey_Bewertungen reports Gesamtbewertung.
    ''' </summary>
    Public ReadOnly Property SanKeyMode As eFFHLRTSanKeyMode
        Get
            Select Case SelectedTool
                Case eFFHLRTAnalysisTool.Sankey_Bewertungen
                    Return FfHLRT_Analysis_9.SanKeyMode
            End Select
            Return eFFHLRTSanKeyMode.Gesamtbewertung
        End Get
    End Property

    ''' <summary>
    ''' Gibt als Boolean zurück, ob per "Jahr" eines des Ausgewiesenen Berichtszeitraums gewählt wurde
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsUseRatingYear() As Boolean
        Get
            Select Case SelectedTool

                Case eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum
                    Return FfHLRT_Analysis_1.IsUseRatingYear

            End Select

            ' Return Nothing in a Boolean property yields False for every tool except
            ' LRT_Jahr_Zeitraum.
            Return Nothing
        End Get
    End Property
#End Region

    ''' <summary>
    '''  Liefert, die ID des Untersuchungsgebietes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GUID_Ort() As String
        Get
            ' Page 5's site id is normalised through FormatGUID_Std; page 12's value is passed on
            ' as it is.
            Select Case SelectedTool
                Case eFFHLRTAnalysisTool.Datenausgabe
                    Return FormatGUID_Std(FfHLRT_Analysis_5.GUID_Ort)

                Case eFFHLRTAnalysisTool.Bewertungsverlauf
                    ' The site pre-selected by UGVorbelegen is returned only while page 11's Orte
                    ' contains it. Otherwise the result is "", as it also is after the
                    ' SelectedTool setter has cleared _StartUG.
                    Return If(FfHLRT_Analysis_11.Orte.Contains(_StartUG), _StartUG, "")
                Case eFFHLRTAnalysisTool.LRTArtenListe
                    Return FfHLRT_Analysis_12.GUID_Ort

            End Select
            Return ""
        End Get
    End Property

    ''' <summary>
    '''  Schreibt die verbundene Datenbank
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            ' Assigning Nothing is ignored, so the previous application and the loaded flags stay
            ' as they were.
            If value Is Nothing Then Exit Property
            _App = value
            ' Every page receives the same application object before any of its LoadData can run.
            FfHLRT_Analysis_1.Application = _App
            FfHLRT_Analysis_2.Application = _App
            FfHLRT_Analysis_3.Application = _App
            FfHLRT_Analysis_4.Application = _App
            FfHLRT_Analysis_5.Application = _App
            FfHLRT_Analysis_6.Application = _App
            FfHLRT_Analysis_7.Application = _App
            FfHLRT_Analysis_8.Application = _App
            FfHLRT_Analysis_9.Application = _App
            FfHLRT_Analysis_10.Application = _App
            FfHLRT_Analysis_11.Application = _App
            FfHLRT_Analysis_12.Application = _App

            ' Clearing the flag of each enum value makes DisplayParameter reload each page against
            ' the new application the next time it is shown. This setter does not reload the page
            ' that is currently visible.
            Dim tools As Integer() = CType(System.Enum.GetValues(GetType(eFFHLRTAnalysisTool)), Integer())

            For Each tool As Integer In tools
                _IsLoaded(tool) = False
            Next
        End Set
    End Property

    ''' <summary>
    ''' Liefert bzw. Schreibt das gewählte Tool
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SelectedTool As eFFHLRTAnalysisTool
        Get
            ' A blank or non-numeric combo value is read as LRT_Jahr_Zeitraum. Otherwise the
            ' combo's Tag string is parsed back into the enum.
            If Not IsNumber(NZ(cboTool.Value, "")) Then Return eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum
            Return CType(CInt(NZ(cboTool.Value, "")), eFFHLRTAnalysisTool)
        End Get
        Set(value As eFFHLRTAnalysisTool)
            ' Because _IsLoading suppresses cboTool_ValueChanged, the setter does that handler's
            ' work itself: it locks the mode combo and calls DisplayParameter.
            _IsLoading = True
            cboTool.Value = CStr(value)
            ' Locks the mode combo for the same two tools as cboTool_ValueChanged; both places
            ' must list the same tools.
            cboModus.IsReadOnly = (value = eFFHLRTAnalysisTool.Doppelte_Bewertungen OrElse value = eFFHLRTAnalysisTool.XML_Export_Errors)
            DisplayParameter()
            ' Cleared after DisplayParameter, which drops a site pre-selected for an earlier tool.
            ' UGVorbelegen therefore has to be called after the tool is set.
            _StartUG = ""

            ' Re-evaluates the extinct-sites checkbox for the new tool; this does nothing outside
            ' dialog mode, where the box does not exist.
            ErloscheneSperren()
            _IsLoading = False
        End Set
    End Property

    ''' <summary>
    ''' Gives the display text for cboTool. An enum value without a Case gets "" and would show as a
    ''' blank entry.
    ''' </summary>
    Public Shared Function ToolName(ByVal Tool As eFFHLRTAnalysisTool) As String
        Select Case Tool
            Case eFFHLRTAnalysisTool.Anzahl_UG_Flächen
                Return "Anzahl UG Flächen"
            Case eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum
                Return "LRT - Zeitraum"
            Case eFFHLRTAnalysisTool.Bestandsentwicklung
                Return "Entwicklung"
            Case eFFHLRTAnalysisTool.Datenqualität
                Return "Datenqualität"
            Case eFFHLRTAnalysisTool.Datenausgabe
                Return "Datenausgabe"
            Case eFFHLRTAnalysisTool.Doppelte_Bewertungen
                Return "Doppelte Bewertungen"
            Case eFFHLRTAnalysisTool.LRT_Jahr_Details
                Return "LRT - Zeitraum - Details"
            Case eFFHLRTAnalysisTool.XML_Export_Errors
                Return "XML-Exportprüfung (BfN)"
            Case eFFHLRTAnalysisTool.Sankey_Bewertungen
                Return "Entwicklung (Sankey-Diagramm)"
            Case eFFHLRTAnalysisTool.ABC_Auswertung
                Return "Anteil ABC (BfN Merkmale)"
            Case eFFHLRTAnalysisTool.Bewertungsverlauf
                Return "Bewertungsverlauf"
            Case eFFHLRTAnalysisTool.LRTArtenListe
                Return "LRT-Artenliste"

        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Gives a one-sentence German description for each tool; unknown values give "".
    ''' </summary>
    Public Shared Function ToolDescription(ByVal Tool As eFFHLRTAnalysisTool) As String
        Select Case Tool
            Case eFFHLRTAnalysisTool.Anzahl_UG_Flächen
                Return "Zählt die Untersuchungsgebiete eines LRT nach Erhaltungszustand, Bundesland und biogeographischer Region."
            Case eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum
                Return "Zeigt je Untersuchungsgebiet und Teilfläche die Bewertungen eines LRT in den gewählten Berichtszeiträumen."
            Case eFFHLRTAnalysisTool.Bestandsentwicklung
                Return "Zeigt die Bewertungen der Untersuchungsgebiete eines LRT Jahr für Jahr über mehrere Berichtszeiträume."
            Case eFFHLRTAnalysisTool.Datenqualität
                Return "Listet je Untersuchungsgebiet die Merkmale, deren Angaben fehlen oder auffällig sind."
            Case eFFHLRTAnalysisTool.Datenausgabe
                Return "Gibt die Bewertungen eines Untersuchungsgebietes für ein Jahr aus."
            Case eFFHLRTAnalysisTool.Doppelte_Bewertungen
                Return "Findet Merkmale, die für dasselbe Gebiet und Jahr mehr als einmal bewertet sind."
            Case eFFHLRTAnalysisTool.LRT_Jahr_Details
                Return "Gibt je Untersuchungsgebiet und Teilfläche alle Merkmale und Bewertungen der gewählten Zeiträume aus."
            Case eFFHLRTAnalysisTool.XML_Export_Errors
                Return "Prüft die Daten für den angegebenen Zeitraum im Bezug auf die Export-Schnittstelle zum BfN."
            Case eFFHLRTAnalysisTool.Sankey_Bewertungen
                Return "Zeigt als Flussdiagramm, wie sich die Bewertungen von Berichtszeitraum zu Berichtszeitraum verschieben."
            Case eFFHLRTAnalysisTool.ABC_Auswertung
                Return "Zeigt die Anteile der Bewertungen A, B und C je BfN-Merkmal."
            Case eFFHLRTAnalysisTool.Bewertungsverlauf
                Return "Zeigt je Untersuchungsgebiet den Verlauf der Gesamt- und Teilbewertungen als Diagramm."
            Case eFFHLRTAnalysisTool.LRTArtenListe
                Return "Listet die in den Bewertungen eines LRT angegebenen Arten, nach Arten oder nach Gebiet und Arten."
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Liefert den Modus
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Mode As eFFHMode
        Get
            ' A blank or non-numeric mode value falls back to FFHMonitoring.
            If Not IsNumber(NZ(cboModus.Value, "")) Then Return eFFHMode.FFHMonitoring
            Return CType(CInt(NZ(cboModus.Value, "")), eFFHMode)
        End Get
    End Property

    ''' <summary>
    ''' Gibt an, dass die Parameter in der Darstellung eines Dialogs angezeigt werden sollen
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> <EditorBrowsable(EditorBrowsableState.Never)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property IsDialogDarstellung As Boolean
        Get
            Return _IsDialogDarstellung
        End Get
        Set(value As Boolean)
            ' Only the first switch from False to True has an effect. Setting False, or True
            ' again, is ignored, so the dialog layout cannot be undone.
            If value = _IsDialogDarstellung OrElse Not value Then Exit Property
            _IsDialogDarstellung = True

            ' Hides the tool combo, its spacer and the Start button. In dialog mode the tool must
            ' be set through SelectedTool, and this control's button never raises DoTool.
            LayoutMain.BeginUpdate()
            itemTool.HideToCustomization()
            spaceKnopf.HideToCustomization()
            itemStart.HideToCustomization()
            ' The checkbox is created here so that it exists before DialogGruppenBilden looks up
            ' "itemErloschene" by name.
            ErloscheneAnlegen()
            LayoutMain.EndUpdate()

            ' Runs after EndUpdate so the regrouping works on the finished, hidden-item layout.
            DialogGruppenBilden()
        End Set
    End Property

    ''' <summary>
    ''' Backing field for IsDialogDarstellung; it also tells DisplayParameter whether to align
    ''' labels.
    ''' </summary>
    Private _IsDialogDarstellung As Boolean = False

    ''' <summary>
    ''' Belegt das Untersuchungsgebiet vor.
    ''' </summary>
    ''' <param name="GUID_Ort"></param>
    ''' <remarks>Dieser Aufruf funktioniert nur, wenn als Tool "eFFHLRTAnalysisTool.Bewertungsverlauf" gewählt wurde.</remarks>
    Public Sub UGVorbelegen(GUID_Ort As String)
        ' A Nothing, empty or blank id is ignored.
        If GUID_Ort Is Nothing OrElse GUID_Ort.Trim = "" Then Exit Sub
        ' Only Bewertungsverlauf accepts a pre-selected site; for any other tool the call does
        ' nothing.
        If SelectedTool <> eFFHLRTAnalysisTool.Bewertungsverlauf Then Exit Sub

        DisplayParameter()

        ' Checks every site in page 11's list, so the stored site starts out among the chosen
        ' ones.
        FfHLRT_Analysis_11.List_Orte.CheckAll()

        ' Stored in standard GUID format; GUID_Ort hands it out only while page 11's Orte contains
        ' this string.
        _StartUG = FormatGUID_Std(GUID_Ort)
    End Sub
    Private _StartUG As String = ""

#End Region

    Private Sub DialogGruppenBilden()

        ' Looked up before the regrouping; it is Nothing unless ErloscheneAnlegen has already run.
        Dim grpItemErloschene As BaseLayoutItem = LayoutMain.Items.FindByName("itemErloschene")

        LayoutMain.BeginUpdate()
        Try
            ' The root becomes a regular layout with no border, caption or padding, so only the
            ' two new groups show frames.
            Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Regular
            Root.GroupBordersVisible = False
            Root.TextVisible = False
            Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0)

            Dim grpDQ As New LayoutControlGroup With {
                .Name = "grpDatenquelle",
                .Text = "Datenquelle"
            }

            ' The "Datenquelle" group holds the mode combo and, below it, the extinct-sites
            ' checkbox.
            Root.AddItem(grpDQ)
            grpDQ.AddItem(itemModus)

            'Falls vorhanden, das Item mit den erloschenen Einstellungen hinzufügen
            If grpItemErloschene IsNot Nothing Then grpDQ.AddItem(grpItemErloschene, itemModus, DevExpress.XtraLayout.Utils.InsertType.Bottom)

            Dim grpOptionen As New LayoutControlGroup With {
                .Name = "grpOptionen",
                .Text = "Optionen"
            }
            ' "Optionen" is placed below "Datenquelle" and hosts the parameter panel, so the
            ' visible page ends up inside that group.
            Root.AddItem(grpOptionen, grpDQ, DevExpress.XtraLayout.Utils.InsertType.Bottom)
            grpOptionen.AddItem(itemParameter)

        Finally
            LayoutMain.EndUpdate()
        End Try

        ' Applied after EndUpdate, so it works on the finished main layout.
        clsFFHDialogDarstellung.HaekchenAlsJaNein(LayoutMain)

        ' Every page in panParameter is restyled now, visible or not, so switching tools later
        ' needs no further layout work.
        For Each parameterSeite As Control In panParameter.Controls
            For Each lcUserControl As LayoutControl In parameterSeite.Controls.OfType(Of LayoutControl)()

                lcUserControl.BeginUpdate()
                clsFFHDialogDarstellung.GruppeOhneRahmen(lcUserControl.Root)

                For Each grp As LayoutControlGroup In lcUserControl.Root.Items.OfType(Of LayoutControlGroup)()
                    ' Nested groups captioned exactly "Optionen" also lose their frames; the match
                    ' is by caption text.
                    If grp.Text = "Optionen" Then clsFFHDialogDarstellung.GruppeOhneRahmen(grp)

                Next

                'Das FFHLRT_List_Orte Feld soll immer sein: 14 Zeilen hoch, oder mehr:
                For Each item As LayoutControlItem In lcUserControl.Items.OfType(Of LayoutControlItem)()
                    If Not TypeOf item.Control Is FFHLRT_List_Orte Then Continue For

                    ' Custom constraints set the minimum height to 14 font lines, e.g. a font
                    ' height of 13 gives 182 px. A MaxSize of 0,0 leaves the size unbounded, so
                    ' the list may grow beyond that.
                    item.SizeConstraintsType = SizeConstraintsType.Custom
                    item.MinSize = New Size(item.MinSize.Width, 14 * lcUserControl.Font.Height)
                    item.MaxSize = New Size(0, 0)

                Next

                lcUserControl.EndUpdate()

                ' Applied after EndUpdate, once per page layout.
                clsFFHDialogDarstellung.HaekchenAlsJaNein(lcUserControl)

            Next
        Next

    End Sub


    ''' <summary>
    ''' CStr on an enum gives its number, so a page is found only if its name ends in the tool's
    ''' integer value, e.g. 11 gives "FfHLRT_Analysis_11". If no child has that name, the result is
    ''' Nothing.
    ''' </summary>
    Private Function EinstellungAktuell() As Control
        'Finde die Seite des panParameter Panels für die gewählte Auswertung heraus
        Return panParameter.Controls("FfHLRT_Analysis_" & CStr(SelectedTool))
    End Function

    Private Sub BeschriftungenAngleichen()

        ' Holds the main layout plus the current page's layout controls, so their labels are
        ' aligned together in one pass.
        Dim listDieListen As New List(Of LayoutControl) From {LayoutMain}

        Dim panEinstellung As Control = EinstellungAktuell()
        If panEinstellung IsNot Nothing Then listDieListen.AddRange(
            panEinstellung.Controls.OfType(Of LayoutControl))

        ' Passes eight font heights as the size, e.g. a font height of 13 gives 104 px.
        clsFFHDialogDarstellung.BeschriftungenAngleichen(listDieListen, 8 * LayoutMain.Font.Height)
    End Sub

#Region "FehlendeHöhe"

    ''' <summary>
    ''' Liefert einen Vorschlag zurück, welche Höhe das Steuerelement fehlt, um den Inhalt vollständig anzuzeigen
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> <EditorBrowsable(EditorBrowsableState.Never)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property FehlendeHoehe() As Integer
        Get
            ' If no page matches the tool, nothing is missing and 0 is returned.
            Dim panEinstellungAktuell As Control = EinstellungAktuell()
            If panEinstellungAktuell Is Nothing Then Return 0

            'Jedes Layoutcontrol prüfen, welche Mindesthöhe gefordert wird.
            For Each lc As LayoutControl In panEinstellungAktuell.Controls.OfType(Of LayoutControl)()
                ' The loop returns on the first LayoutControl, so only that one decides the
                ' result. The shortfall is clamped at zero: a minimum of 400 with a client height
                ' of 350 gives 50, and a minimum of 300 with 350 gives 0.
                Return Math.Max(0, lc.Root.MinSize.Height() - lc.ClientSize.Height)
            Next

            Return 0
        End Get

    End Property
#End Region

#Region "erloschene Gebiete einbeziehen"

    ''' <summary>
    ''' Outside dialog mode the checkbox never exists, so the result is then always True.
    ''' </summary>
    <Browsable(False)> <EditorBrowsable(EditorBrowsableState.Never)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property IsErloscheneEinbeziehen As Boolean
        Get
            'Wenn nicht vorhanden, dann "immer ja"
            If _chkErloschene Is Nothing Then Return True
            Return _chkErloschene.Checked
        End Get
    End Property

    ''' <summary>
    ''' Created at most once, by ErloscheneAnlegen; Nothing until dialog mode is switched on.
    ''' </summary>
    Private _chkErloschene As CheckEdit = Nothing
    ''' <summary>
    ''' Registry setting, stored under the application title as the string form of a Boolean and
    ''' read back with CBool.
    ''' </summary>
    Private Const cRegistryErloschene As String = "FFH_Auswertung_ErloscheneEinbeziehen"

    Private Sub ErloscheneAnlegen()
        ' Guard so that repeated calls never add a second checkbox.
        If _chkErloschene IsNot Nothing Then Exit Sub


        _chkErloschene = New CheckEdit With {
            .Name = "chkErloschene",
            .AccessibleName = "Erloschene Untersuchungsgebiete einbeziehen",
            .AccessibleDescription = "Nimmt auch Untersuchungsgebiete in die Auswertung auf, die in den Ortsdetails als erloschen gekennzeichnet sind.",
            .StyleController = LayoutMain
        }
        _chkErloschene.Properties.Caption = "Erloschene Gebiete einbe&ziehen"
        ' Starts checked; with an application, the saved setting replaces this, with "True" as the
        ' fallback.
        _chkErloschene.Checked = True

        If _App IsNot Nothing Then _chkErloschene.Checked = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cRegistryErloschene, CStr(True)))
        ' The handler is attached after the initial value is set, so reading the registry does not
        ' write it straight back.
        AddHandler _chkErloschene.CheckedChanged, AddressOf chkErloschene_CheckedChanged


        Dim itemErloschene As New LayoutControlItem With {
            .Name = "itemErloschene",
            .Control = _chkErloschene,
            .TextVisible = False
        }
        ' Added to the root at table row 3, column 0, spanning two columns; DialogGruppenBilden
        ' later moves it into "Datenquelle".
        Root.AddItem(itemErloschene)

        itemErloschene.OptionsTableLayoutItem.RowIndex = 3
        itemErloschene.OptionsTableLayoutItem.ColumnIndex = 0
        itemErloschene.OptionsTableLayoutItem.ColumnSpan = 2

        ' Applies the lock for the current tool right away.
        ErloscheneSperren()

    End Sub

    Private Sub ErloscheneSperren()
        If _chkErloschene Is Nothing Then Exit Sub

        Dim Sperren As Boolean

        ' For Datenausgabe, Doppelte_Bewertungen and XML_Export_Errors the checkbox is forced on
        ' and disabled; every other tool uses the saved choice.
        Select Case SelectedTool
            'Nur dort wo es Sinn macht
            Case eFFHLRTAnalysisTool.Datenausgabe,
                 eFFHLRTAnalysisTool.Doppelte_Bewertungen,
                 eFFHLRTAnalysisTool.XML_Export_Errors

                Sperren = True
            Case Else
                Sperren = False
        End Select

        ' The handler is detached while the value is set in code, so neither the forced True nor
        ' the reload is saved. The user's choice survives a visit to a locked tool: saved False
        ' shows checked and disabled under Datenausgabe, then unchecked again under
        ' Bewertungsverlauf.
        RemoveHandler _chkErloschene.CheckedChanged, AddressOf chkErloschene_CheckedChanged

        If Sperren Then
            'Bei "sperren" Wert immer auf Ja setzen. 
            _chkErloschene.Checked = True
        ElseIf _App IsNot Nothing Then

            '..ansonsten Registry auslesen
            _chkErloschene.Checked = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cRegistryErloschene, CStr(True)))
        End If

        ' A locked checkbox is disabled so that the user cannot override the forced value.
        _chkErloschene.Enabled = Not Sperren
        AddHandler _chkErloschene.CheckedChanged, AddressOf chkErloschene_CheckedChanged
    End Sub

    Private Sub chkErloschene_CheckedChanged(sender As Object, e As EventArgs)
        ' Without an application the change is kept only in the checkbox and is not saved.
        If _App Is Nothing Then Exit Sub
        _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cRegistryErloschene, CStr(_chkErloschene.Checked))
    End Sub

#End Region


    Public Sub New()
        InitializeComponent()

        ' Pages 11 and 12 are hidden, fill the panel and are named via NameOf so
        ' EinstellungAktuell finds them. They must exist before DisplayParameter sets their
        ' Visible flag.
        FfHLRT_Analysis_11 = New FFHLRT_Analysis_11 With {.Name = NameOf(FfHLRT_Analysis_11), .Dock = DockStyle.Fill, .Visible = False}
        panParameter.Controls.Add(FfHLRT_Analysis_11)

        FfHLRT_Analysis_12 = New FFHLRT_Analysis_12 With {.Name = NameOf(FfHLRT_Analysis_12), .Dock = DockStyle.Fill, .Visible = False}
        panParameter.Controls.Add(FfHLRT_Analysis_12)


        FillTools()
        ' With no Application yet, this call only hides every page; loading follows once
        ' Application is set and DisplayParameter runs again.
        DisplayParameter()
    End Sub

    ''' <summary>
    ''' Füllt die Werkzeuge
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillTools()
        ' Suppresses both combos' ValueChanged handlers while the items and initial values are
        ' written.
        _IsLoading = True
        cboTool.Items.Clear()

        For Each item As Integer In System.Enum.GetValues(GetType(eFFHLRTAnalysisTool))
            ' Each item's Tag holds the tool's integer value and its Text holds ToolName;
            ' SelectedTool parses the Tag back.
            cboTool.AddItem(item, ToolName(CType(item, eFFHLRTAnalysisTool)), "")
        Next
        cboTool.DisplayMember = "Text"
        cboTool.ValueMember = "Tag"
        ' Sorted by display text, so the list order follows the names, not the enum values.
        cboTool.IsSorted = True
        cboTool.Value = CStr(eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum)

        cboModus.Items.Clear()
        cboModus.AddItem(CInt(eFFHMode.FFHMonitoring), "FFH-Monitoring", "")
        cboModus.AddItem(CInt(eFFHMode.FFHManagement), "FFH-Managementplanung", "")
        cboModus.DisplayMember = "Text"
        cboModus.ValueMember = "Tag"
        ' Left unsorted so that FFH-Monitoring stays first, matching the default value set below.
        cboModus.IsSorted = False
        cboModus.Value = CStr(eFFHMode.FFHMonitoring)
        _IsLoading = False
    End Sub

    ''' <summary>
    ''' Zeigt die Parameter an
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DisplayParameter()

        ' Every page is hidden first, so at most one page is visible afterwards.
        FfHLRT_Analysis_1.Visible = False
        FfHLRT_Analysis_2.Visible = False
        FfHLRT_Analysis_3.Visible = False
        FfHLRT_Analysis_4.Visible = False
        FfHLRT_Analysis_5.Visible = False
        FfHLRT_Analysis_6.Visible = False
        FfHLRT_Analysis_7.Visible = False
        FfHLRT_Analysis_8.Visible = False
        FfHLRT_Analysis_9.Visible = False
        FfHLRT_Analysis_10.Visible = False
        FfHLRT_Analysis_11.Visible = False
        FfHLRT_Analysis_12.Visible = False

        ' Label alignment runs before the application check, so it happens in dialog mode even
        ' without a database.
        If _IsDialogDarstellung Then BeschriftungenAngleichen()

        ' Without an application or an OLE DB connection every page stays hidden and nothing is
        ' loaded.
        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        Select Case SelectedTool
            Case eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum
                FfHLRT_Analysis_1.Visible = True
                ' LoadData runs only on the first display after each Application assignment; later
                ' switches back to this tool only show the page.
                If _IsLoaded(CInt(eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum)) = False Then
                    FfHLRT_Analysis_1.LoadData()
                    _IsLoaded(CInt(eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum)) = True
                End If

            Case eFFHLRTAnalysisTool.Bestandsentwicklung
                FfHLRT_Analysis_2.Visible = True
                If _IsLoaded(CInt(eFFHLRTAnalysisTool.Bestandsentwicklung)) = False Then
                    FfHLRT_Analysis_2.LoadData()
                    _IsLoaded(CInt(eFFHLRTAnalysisTool.Bestandsentwicklung)) = True
                End If

            Case eFFHLRTAnalysisTool.Anzahl_UG_Flächen
                FfHLRT_Analysis_3.Visible = True
                If _IsLoaded(CInt(eFFHLRTAnalysisTool.Anzahl_UG_Flächen)) = False Then
                    FfHLRT_Analysis_3.LoadData()
                    _IsLoaded(CInt(eFFHLRTAnalysisTool.Anzahl_UG_Flächen)) = True
                End If

            Case eFFHLRTAnalysisTool.Datenqualität
                FfHLRT_Analysis_4.Visible = True
                If _IsLoaded(CInt(eFFHLRTAnalysisTool.Datenqualität)) = False Then
                    FfHLRT_Analysis_4.LoadData()
                    _IsLoaded(CInt(eFFHLRTAnalysisTool.Datenqualität)) = True
                End If

            Case eFFHLRTAnalysisTool.Datenausgabe
                FfHLRT_Analysis_5.Visible = True
                If _IsLoaded(CInt(eFFHLRTAnalysisTool.Datenausgabe)) = False Then
                    FfHLRT_Analysis_5.LoadData()
                    _IsLoaded(CInt(eFFHLRTAnalysisTool.Datenausgabe)) = True
                End If

            Case eFFHLRTAnalysisTool.Doppelte_Bewertungen
                FfHLRT_Analysis_6.Visible = True
                If _IsLoaded(CInt(eFFHLRTAnalysisTool.Doppelte_Bewertungen)) = False Then
                    FfHLRT_Analysis_6.LoadData()
                    _IsLoaded(CInt(eFFHLRTAnalysisTool.Doppelte_Bewertungen)) = True
                End If

            Case eFFHLRTAnalysisTool.LRT_Jahr_Details
                FfHLRT_Analysis_7.Visible = True
                If _IsLoaded(CInt(eFFHLRTAnalysisTool.LRT_Jahr_Details)) = False Then
                    FfHLRT_Analysis_7.LoadData()
                    _IsLoaded(CInt(eFFHLRTAnalysisTool.LRT_Jahr_Details)) = True
                End If

            Case eFFHLRTAnalysisTool.XML_Export_Errors
                FfHLRT_Analysis_8.Visible = True
                If _IsLoaded(CInt(eFFHLRTAnalysisTool.XML_Export_Errors)) = False Then
                    FfHLRT_Analysis_8.LoadData()
                    _IsLoaded(CInt(eFFHLRTAnalysisTool.XML_Export_Errors)) = True
                End If

            Case eFFHLRTAnalysisTool.Sankey_Bewertungen
                FfHLRT_Analysis_9.Visible = True
                If _IsLoaded(CInt(eFFHLRTAnalysisTool.Sankey_Bewertungen)) = False Then
                    FfHLRT_Analysis_9.LoadData()
                    _IsLoaded(CInt(eFFHLRTAnalysisTool.Sankey_Bewertungen)) = True
                End If


            Case eFFHLRTAnalysisTool.ABC_Auswertung
                FfHLRT_Analysis_10.Visible = True
                If _IsLoaded(CInt(eFFHLRTAnalysisTool.ABC_Auswertung)) = False Then
                    FfHLRT_Analysis_10.LoadData()
                    _IsLoaded(CInt(eFFHLRTAnalysisTool.ABC_Auswertung)) = True
                End If
            Case eFFHLRTAnalysisTool.Bewertungsverlauf
                ' Pages 11 and 12 receive the current mode before they are shown and loaded, so
                ' their first load uses the combo's mode.
                FfHLRT_Analysis_11.Mode = Mode
                FfHLRT_Analysis_11.Visible = True
                If _IsLoaded(CInt(eFFHLRTAnalysisTool.Bewertungsverlauf)) = False Then
                    FfHLRT_Analysis_11.LoadData()
                    _IsLoaded(CInt(eFFHLRTAnalysisTool.Bewertungsverlauf)) = True
                End If

            Case eFFHLRTAnalysisTool.LRTArtenListe
                FfHLRT_Analysis_12.Mode = Mode
                FfHLRT_Analysis_12.Visible = True
                If _IsLoaded(CInt(eFFHLRTAnalysisTool.LRTArtenListe)) = False Then
                    FfHLRT_Analysis_12.LoadData()
                    _IsLoaded(CInt(eFFHLRTAnalysisTool.LRTArtenListe)) = True
                End If

        End Select


    End Sub

#Region "Events"

    Private Sub cmdStart_Click(sender As Object, e As EventArgs) Handles cmdStart.Click
        ' DoTool carries the selected tool; the handler is expected to read the parameter getters
        ' for that tool.
        RaiseEvent DoTool(SelectedTool)
    End Sub

    Private Sub cboModus_ValueChanged(Sender As Object) Handles cboModus.ValueChanged
        ' Ignores changes made in code while _IsLoading is set.
        If _IsLoading Then Exit Sub

        ' Only pages 2, 11, 12, 5 and 4 follow the mode; the other pages never receive it.
        FfHLRT_Analysis_2.Mode = Mode
        FfHLRT_Analysis_11.Mode = Mode
        FfHLRT_Analysis_12.Mode = Mode
        FfHLRT_Analysis_5.Mode = Mode
        FfHLRT_Analysis_4.Mode = Mode

        RaiseEvent ModeChanged()
    End Sub

    Private Sub cboTool_ValueChanged(Sender As Object) Handles cboTool.ValueChanged
        If _IsLoading Then Exit Sub

        ' Locks the mode combo for the two tools that do not use it, then shows and, if needed,
        ' loads the new page.
        Select Case SelectedTool
            Case eFFHLRTAnalysisTool.Doppelte_Bewertungen,
                eFFHLRTAnalysisTool.XML_Export_Errors
                cboModus.IsReadOnly = True

            Case Else
                cboModus.IsReadOnly = False

        End Select

        DisplayParameter()
    End Sub

#End Region

End Class

End Namespace
