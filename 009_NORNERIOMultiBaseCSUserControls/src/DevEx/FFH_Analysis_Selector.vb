' Hosts eleven tool-specific parameter panels (FfH_Analysis_1 to FfH_Analysis_11) inside
' panParameter and shows the one that matches the tool chosen in cboTool. The public properties
' pass values through from the visible panel and fall back to 0, empty lists, False or a fixed
' default for tools that lack the value. DisplayParameter hides every panel, shows the selected
' one and runs its LoadData only once per Application assignment, which the _IsLoaded flags track.
' The _IsLoading flag stops the combo handlers from reacting while the code sets values itself.
' Dialog mode rebuilds the layout into groups and adds a persisted "Erloschene" checkbox.
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls.DevEx.clsFFHDialogDarstellung
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout


Namespace DevEx
Public Class FFH_Analysis_Selector

    Const cRegistryName As String = "UserControls.FFH_Analysis_Selector"

    ''' <summary>
    ''' Set only through the Application property, which also passes it to every panel; while it is
    ''' Nothing, DisplayParameter only hides panels.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' True while FillTools or the SelectedTool setter change combo values, so cboTool_ValueChanged
    ''' and cboModus_ValueChanged return at once instead of running again.
    ''' </summary>
    Private _IsLoading As Boolean = False
    ''' <summary>
    ''' Per-tool "data already loaded" flags, indexed by the tool's enum value (DisplayParameter
    ''' uses 1 to 11); the array holds indices 0 to 20.
    ''' </summary>
    Private _IsLoaded(20) As Boolean
    ''' <summary>
    ''' Created in the constructor rather than by the designer, so this panel exists only after New
    ''' has run.
    ''' </summary>
    Private WithEvents FfH_Analysis_11 As FFH_Analysis_11 = Nothing

    ''' <summary>
    ''' Raised by cmdStart with the current SelectedTool; the host reads the pass-through properties
    ''' to run the tool.
    ''' </summary>
    Public Event DoTool(Tool As clsEnums.eFFHAnalysisTool)
    ''' <summary>
    ''' Raised after cboModus changes and the new Mode has been passed to the panels that use it.
    ''' </summary>
    Public Event ModeChanged()

#Region "Properties"
    ''' <summary>
    ''' Only Datenausgabe has a table mode; every other tool reports Beobachtungen.
    ''' </summary>
    Public ReadOnly Property TableModus As FFH_Analysis_5.eTableModus
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Datenausgabe
                    Return FfH_Analysis_5.TableModus
            End Select
            Return FFH_Analysis_5.eTableModus.Beobachtungen
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 when the selected tool has no coordinate system setting.
    ''' </summary>
    Public ReadOnly Property EPSG As Integer
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
                    Return FfH_Analysis_1.EPSG
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Details
                    Return FfH_Analysis_7.EPSG
            End Select
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Single-year tools only; the period tools are served by Startjahr and Endjahr, and the rest
    ''' give 0.
    ''' </summary>
    Public ReadOnly Property Jahr As Integer
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Anzahl_UG_Flächen
                    Return FfH_Analysis_3.Jahr
                Case clsEnums.eFFHAnalysisTool.Doppelte_Bewertungen
                    Return FfH_Analysis_6.Jahr
                Case clsEnums.eFFHAnalysisTool.Datenqualität
                    Return FfH_Analysis_4.Jahr
                Case clsEnums.eFFHAnalysisTool.Datenausgabe
                    Return FfH_Analysis_5.Jahr
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Details
                    Return FfH_Analysis_7.Jahr
                Case clsEnums.eFFHAnalysisTool.XML_Export_Errors
                    Return FfH_Analysis_8.Jahr
                Case clsEnums.eFFHAnalysisTool.ABC_Auswertung
                    Return FfH_Analysis_10.Jahr
            End Select
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 for tools without a start year, so callers cannot tell "not set" from "not
    ''' applicable".
    ''' </summary>
    Public ReadOnly Property Startjahr As Integer
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
                    Return FfH_Analysis_1.StartJahr
                Case clsEnums.eFFHAnalysisTool.Bestandsentwicklung
                    Return FfH_Analysis_2.StartJahr
                Case clsEnums.eFFHAnalysisTool.Sankey_Bewertungen
                    Return FfH_Analysis_9.StartJahr
                Case clsEnums.eFFHAnalysisTool.Bewertungsverlauf
                    Return FfH_Analysis_11.StartJahr
            End Select
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' For Art_Jahr_Details the end of the range comes from the panel's JahrBis, while the other
    ''' tools expose EndJahr.
    ''' </summary>
    Public ReadOnly Property Endjahr As Integer
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
                    Return FfH_Analysis_1.EndJahr
                Case clsEnums.eFFHAnalysisTool.Bestandsentwicklung
                    Return FfH_Analysis_2.EndJahr
                Case clsEnums.eFFHAnalysisTool.Sankey_Bewertungen
                    Return FfH_Analysis_9.EndJahr
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Details
                    Return FfH_Analysis_7.JahrBis
                Case clsEnums.eFFHAnalysisTool.Bewertungsverlauf
                    Return FfH_Analysis_11.EndJahr
            End Select
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Only Art_Jahr_Zeitraum offers a group filter; 0 otherwise.
    ''' </summary>
    Public ReadOnly Property ID_Artengruppe As Integer
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
                    Return FfH_Analysis_1.ID_Artengruppe
            End Select
            Return 0
        End Get
    End Property

    Public ReadOnly Property ID_SpezielleGruppe As Integer
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
                    Return FfH_Analysis_1.ID_SpezielleGruppe
            End Select
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Preselects a species on the current tool's panel; IDs below 1 are ignored.
    ''' </summary>
    Public Sub ArtVorbelegen(ID As Integer)
        If ID < 1 Then Return
        ' Makes sure the selected panel is visible and its LoadData has run before its txtArt is
        ' written.
        DisplayParameter()
        Dim ctl As FilterTextBox
        Select Case SelectedTool
            ' Doppelte_Bewertungen has no species box and falls to Case Else, which leaves without
            ' touching anything.
            Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum : ctl = FfH_Analysis_1.txtArt
            Case clsEnums.eFFHAnalysisTool.Bestandsentwicklung : ctl = FfH_Analysis_2.txtArt
            Case clsEnums.eFFHAnalysisTool.Sankey_Bewertungen : ctl = FfH_Analysis_9.txtArt
            Case clsEnums.eFFHAnalysisTool.Anzahl_UG_Flächen : ctl = FfH_Analysis_3.txtArt
            Case clsEnums.eFFHAnalysisTool.Datenqualität : ctl = FfH_Analysis_4.txtArt
            Case clsEnums.eFFHAnalysisTool.Datenausgabe : ctl = FfH_Analysis_5.txtArt
            Case clsEnums.eFFHAnalysisTool.Art_Jahr_Details : ctl = FfH_Analysis_7.txtArt
            Case clsEnums.eFFHAnalysisTool.XML_Export_Errors : ctl = FfH_Analysis_8.txtArt
            Case clsEnums.eFFHAnalysisTool.ABC_Auswertung : ctl = FfH_Analysis_10.txtArt
            Case clsEnums.eFFHAnalysisTool.Bewertungsverlauf : ctl = FfH_Analysis_11.txtArt
            Case Else : Return
        End Select
        ' The ID is written as text because FilterTextBox.Value takes a string.
        ctl.Value = CStr(ID)
        ' For these six tools the panel's own change handler is then called directly;
        ' Anzahl_UG_Flächen, Art_Jahr_Details, XML_Export_Errors and ABC_Auswertung only get the
        ' value set.
        Select Case SelectedTool
            Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum : FfH_Analysis_1.txtArt_ValueChanged(ctl)
            Case clsEnums.eFFHAnalysisTool.Bestandsentwicklung : FfH_Analysis_2.txtArt_ValueChanged(ctl)
            Case clsEnums.eFFHAnalysisTool.Sankey_Bewertungen : FfH_Analysis_9.txtArt_ValueChanged(ctl)
            Case clsEnums.eFFHAnalysisTool.Datenqualität : FfH_Analysis_4.txtArt_ValueChanged(ctl)
            Case clsEnums.eFFHAnalysisTool.Datenausgabe : FfH_Analysis_5.txtArt_ValueChanged(ctl)
            Case clsEnums.eFFHAnalysisTool.Bewertungsverlauf : FfH_Analysis_11.txtArt_ValueChanged(ctl)
        End Select
    End Sub

    ''' <summary>
    ''' Every tool except Doppelte_Bewertungen has a species; that tool gives 0.
    ''' </summary>
    Public ReadOnly Property ID_Art As Integer
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
                    Return FfH_Analysis_1.ID_Art
                Case clsEnums.eFFHAnalysisTool.Bestandsentwicklung
                    Return FfH_Analysis_2.ID_Art
                Case clsEnums.eFFHAnalysisTool.Sankey_Bewertungen
                    Return FfH_Analysis_9.ID_Art
                Case clsEnums.eFFHAnalysisTool.Anzahl_UG_Flächen
                    Return FfH_Analysis_3.ID_Art
                Case clsEnums.eFFHAnalysisTool.Datenqualität
                    Return FfH_Analysis_4.ID_Art
                Case clsEnums.eFFHAnalysisTool.Datenausgabe
                    Return FfH_Analysis_5.ID_Art
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Details
                    Return FfH_Analysis_7.ID_Art
                Case clsEnums.eFFHAnalysisTool.XML_Export_Errors
                    Return FfH_Analysis_8.ID_Art
                Case clsEnums.eFFHAnalysisTool.ABC_Auswertung
                    Return FfH_Analysis_10.ID_Art
                Case clsEnums.eFFHAnalysisTool.Bewertungsverlauf
                    Return FfH_Analysis_11.ID_Art
            End Select
            Return 0
        End Get
    End Property

    Public ReadOnly Property Bundesland As Enums.eBundeslaender
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Anzahl_UG_Flächen
                    Return FfH_Analysis_3.Bundesland
                Case clsEnums.eFFHAnalysisTool.ABC_Auswertung
                    Return FfH_Analysis_10.Bundesland
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns a new empty list, not Nothing, when the tool has no region filter, so callers can
    ''' test Count directly.
    ''' </summary>
    Public ReadOnly Property BioGeoReg As List(Of String)
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Anzahl_UG_Flächen
                    Return FfH_Analysis_3.BioGeoReg
            End Select
            Return New List(Of String)
        End Get
    End Property

    ''' <summary>
    ''' Reads the panel's Erhaltungszustand list; only Anzahl_UG_Flächen has one.
    ''' </summary>
    Public ReadOnly Property Ratings As List(Of String)
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Anzahl_UG_Flächen
                    Return FfH_Analysis_3.Erhaltungszustand
            End Select
            Return New List(Of String)
        End Get
    End Property

    Public ReadOnly Property Gruppen As List(Of Integer)
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Bewertungsverlauf
                    Return FfH_Analysis_11.Gruppen
            End Select
            Return New List(Of Integer)
        End Get
    End Property

    ''' <summary>
    ''' Checked places of the tools that filter by place; empty list for all others.
    ''' </summary>
    Public ReadOnly Property Orte As List(Of String)
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Bestandsentwicklung
                    Return FfH_Analysis_2.Orte
                Case clsEnums.eFFHAnalysisTool.Sankey_Bewertungen
                    Return FfH_Analysis_9.Orte
                Case clsEnums.eFFHAnalysisTool.Datenqualität
                    Return FfH_Analysis_4.Orte
                Case clsEnums.eFFHAnalysisTool.Bewertungsverlauf
                    Return FfH_Analysis_11.Orte
            End Select
            Return New List(Of String)
        End Get
    End Property

    Public ReadOnly Property IsUsePartPlaces As Boolean
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
                    Return FfH_Analysis_1.IsUsePartPlaces
                Case clsEnums.eFFHAnalysisTool.Datenausgabe
                    Return FfH_Analysis_5.IsUsePartPlaces
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IsUseAnzahl As Boolean
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Details
                    Return FfH_Analysis_7.IsUseAnzahl
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IsUseTGInfos As Boolean
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Details
                    Return FfH_Analysis_7.IsUseTGInfos
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IsUseUGBewertungen As Boolean
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Details
                    Return FfH_Analysis_7.IsUseUGBewertungen
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tools other than Sankey_Bewertungen report Gesamtbewertung.
    ''' </summary>
    Public ReadOnly Property SanKeyMode As clsEnums.eFFHSanKeyMode
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Sankey_Bewertungen
                    Return FfH_Analysis_9.SanKeyMode
            End Select
            Return clsEnums.eFFHSanKeyMode.Gesamtbewertung
        End Get
    End Property

    Public ReadOnly Property IsUseRatingYear As Boolean
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
                    Return FfH_Analysis_1.IsUseRatingYear
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Datenausgabe returns its panel's place ID normalised by FormatGUID_Std; Bewertungsverlauf
    ''' returns the place preset by UGVorbelegen.
    ''' </summary>
    Public ReadOnly Property GUID_Ort As String
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Datenausgabe
                    Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(FfH_Analysis_5.GUID_Ort)
                Case clsEnums.eFFHAnalysisTool.Bewertungsverlauf
                    ' The preset counts only while that place is still among the panel's checked
                    ' places; once it is unchecked, "" is returned.
                    Return If(FfH_Analysis_11.Orte.Contains(_StartUG), _StartUG, "")
            End Select
            Return ""
        End Get
    End Property

    Public ReadOnly Property IsUseCRatings As Boolean
        Get
            Select Case SelectedTool
                Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
                    Return FfH_Analysis_1.IsUseCRatings
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Hidden from the designer and property grid because it is set at run time. Assigning Nothing
    ''' is ignored and keeps the previous application.
    ''' </summary>
    <System.ComponentModel.Browsable(False),
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            If value Is Nothing Then Return
            _App = value
            FfH_Analysis_1.Application = _App
            FfH_Analysis_2.Application = _App
            FfH_Analysis_3.Application = _App
            FfH_Analysis_4.Application = _App
            FfH_Analysis_5.Application = _App
            FfH_Analysis_6.Application = _App
            FfH_Analysis_7.Application = _App
            FfH_Analysis_8.Application = _App
            FfH_Analysis_9.Application = _App
            FfH_Analysis_10.Application = _App
            FfH_Analysis_11.Application = _App
            ' Clears the loaded flag of every tool, so the next DisplayParameter reloads the
            ' visible panel's data against the new application.
            For Each i As Integer In [Enum].GetValues(GetType(clsEnums.eFFHAnalysisTool))
                _IsLoaded(i) = False
            Next i
        End Set
    End Property

    ''' <summary>
    ''' The combo stores the tool's numeric value as text, and this property turns it back into the
    ''' enum.
    ''' </summary>
    Public Property SelectedTool As clsEnums.eFFHAnalysisTool
        Get
            ' An empty or non-numeric combo value, as before FillTools has run, is read as
            ' Art_Jahr_Zeitraum.
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(cboTool.Value, "")) Then Return clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
            Return CType(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(cboTool.Value, ""), clsEnums.eFFHAnalysisTool)
        End Get
        Set(value As clsEnums.eFFHAnalysisTool)
            ' Suppresses cboTool_ValueChanged, which would otherwise run DisplayParameter a second
            ' time for the same change.
            _IsLoading = True
            cboTool.Value = CStr(value)
            ' Doppelte_Bewertungen and XML_Export_Errors lock the mode combo, the same rule
            ' cboTool_ValueChanged applies to changes made by the user.
            cboModus.IsReadOnly = (value = clsEnums.eFFHAnalysisTool.Doppelte_Bewertungen OrElse value = clsEnums.eFFHAnalysisTool.XML_Export_Errors)
            DisplayParameter()
            ' A place preset from UGVorbelegen applies only to the tool that was active when it
            ' was set, so switching tools drops it.
            _StartUG = ""
            ' Forces or restores the Erloschene checkbox for the new tool; it has no effect unless
            ' dialog mode has created the checkbox.
            ErloscheneSperren()
            _IsLoading = False
        End Set
    End Property

    ''' <summary>
    ''' Display text for the tool combo; FillTools uses it for every enum value, and unknown values
    ''' give "".
    ''' </summary>
    Public Shared Function ToolName(Tool As clsEnums.eFFHAnalysisTool) As String
        Select Case Tool
            Case clsEnums.eFFHAnalysisTool.Anzahl_UG_Flächen : Return "Anzahl UG Flächen"
            Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum : Return "Art - Jahr - Zeitraum"
            Case clsEnums.eFFHAnalysisTool.Bestandsentwicklung : Return "Entwicklung"
            Case clsEnums.eFFHAnalysisTool.Datenqualität : Return "Datenqualität"
            Case clsEnums.eFFHAnalysisTool.Datenausgabe : Return "Datenausgabe"
            Case clsEnums.eFFHAnalysisTool.Doppelte_Bewertungen : Return "Doppelte Bewertungen"
            Case clsEnums.eFFHAnalysisTool.Art_Jahr_Details : Return "Art - Jahr - Details"
            Case clsEnums.eFFHAnalysisTool.XML_Export_Errors : Return "XML-Exportprüfung (BfN)"
            Case clsEnums.eFFHAnalysisTool.ABC_Auswertung : Return "Anteil ABC (BfN Merkmale)"
            Case clsEnums.eFFHAnalysisTool.Bewertungsverlauf : Return "Bewertungsverlauf"
            Case clsEnums.eFFHAnalysisTool.Sankey_Bewertungen : Return "Entwicklung (Sankey-Diagramm)"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Shared so hosts can show a description without an instance; unknown values give "".
    ''' </summary>
    Public Shared Function ToolDescription(Tool As clsEnums.eFFHAnalysisTool) As String
        Select Case Tool
            Case clsEnums.eFFHAnalysisTool.Anzahl_UG_Flächen
                Return "Zählt die Untersuchungsgebiete einer Art nach Erhaltungszustand, Bundesland und biogeographischer Region."
            Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
                Return "Zeigt je Untersuchungsgebiet und Jahr Habitatfläche, Nachweis und Reproduktion, wahlweise mit Bewertungen."
            Case clsEnums.eFFHAnalysisTool.Bestandsentwicklung
                Return "Zeigt die Bewertungen der Untersuchungsgebiete einer Art Jahr für Jahr über mehrere Berichtszeiträume."
            Case clsEnums.eFFHAnalysisTool.Datenqualität
                Return "Listet je Untersuchungsgebiet die Merkmale, deren Angaben fehlen oder auffällig sind."
            Case clsEnums.eFFHAnalysisTool.Datenausgabe
                Return "Gibt die Beobachtungen oder Bewertungen eines Untersuchungsgebietes für ein Jahr aus."
            Case clsEnums.eFFHAnalysisTool.Doppelte_Bewertungen
                Return "Findet Merkmale, die für dasselbe Gebiet und Jahr mehr als einmal bewertet sind."
            Case clsEnums.eFFHAnalysisTool.Art_Jahr_Details
                Return "Gibt je Untersuchungsgebiet und Teilfläche alle Merkmale und Bewertungen der gewählten Zeiträume aus."
            Case clsEnums.eFFHAnalysisTool.XML_Export_Errors
                Return "Prüft die Daten für den angegebenen Zeitraum im Bezug auf die Export-Schnittstelle zum BfN."
            Case clsEnums.eFFHAnalysisTool.Sankey_Bewertungen
                Return "Zeigt als Flussdiagramm, wie sich die Bewertungen von Berichtszeitraum zu Berichtszeitraum verschieben."
            Case clsEnums.eFFHAnalysisTool.ABC_Auswertung
                Return "Zeigt die Anteile der Bewertungen A, B und C je BfN-Merkmal."
            Case clsEnums.eFFHAnalysisTool.Bewertungsverlauf
                Return "Zeigt je Untersuchungsgebiet den Verlauf der Gesamt- und Teilbewertungen als Diagramm."
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Read the same way as SelectedTool: a missing or non-numeric cboModus value counts as
    ''' FFHMonitoring (combo value 1).
    ''' </summary>
    Public ReadOnly Property Mode As clsEnums.eFFHMode
        Get
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(cboModus.Value, "")) Then Return clsEnums.eFFHMode.FFHMonitoring
            Return CType(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(cboModus.Value, ""), clsEnums.eFFHMode)
        End Get
    End Property

    Private _IsDialogDarstellung As Boolean = False
    ''' <summary>
    ''' Switching is one-way: only the first change to True rebuilds the layout, and setting False
    ''' afterwards does nothing.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.ComponentModel.Browsable(False),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property IsDialogDarstellung As Boolean
        Set(value As Boolean)
            If value = _IsDialogDarstellung Then Return
            If Not value Then Return
            _IsDialogDarstellung = True
            LayoutMain.BeginUpdate()
            ' The tool picker and start button are moved to customization, so in this mode the
            ' host sets SelectedTool and starts the tool itself.
            itemTool.HideToCustomization()
            spaceKnopf.HideToCustomization()
            itemStart.HideToCustomization()
            ' Must run before DialogGruppenBilden, which looks up the item it creates by the name
            ' "itemErloschene" and puts it into the Datenquelle group.
            ErloscheneAnlegen()
            LayoutMain.EndUpdate()
            DialogGruppenBilden()
        End Set
        Get
            Return _IsDialogDarstellung
        End Get
    End Property

    ''' <summary>
    ''' Normalised place ID set by UGVorbelegen and cleared each time SelectedTool is set.
    ''' </summary>
    Private _StartUG As String = ""
    ''' <summary>
    ''' Presets a place for Bewertungsverlauf only. Blank IDs, or any other selected tool, leave
    ''' everything unchanged.
    ''' </summary>
    Public Sub UGVorbelegen(GUID_Ort As String)
        If GUID_Ort Is Nothing OrElse GUID_Ort.Trim() = "" Then Return
        If SelectedTool <> clsEnums.eFFHAnalysisTool.Bewertungsverlauf Then Return
        DisplayParameter()
        ' Checks every place first, so the GUID_Ort getter, which needs the preset among
        ' FfH_Analysis_11.Orte, can return it.
        FfH_Analysis_11.List_Orte.CheckAll()
        _StartUG = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
    End Sub

    ''' <summary>
    ''' Regroups the main layout into "Datenquelle" and "Optionen" boxes and adjusts each panel's
    ''' own layouts to match the dialog style.
    ''' </summary>
    Private Sub DialogGruppenBilden()
        ' Nothing when ErloscheneAnlegen has not run; the checkbox is then just not placed in the
        ' group.
        Dim itemErloschene As BaseLayoutItem = LayoutMain.Items.FindByName("itemErloschene")
        LayoutMain.BeginUpdate()
        Try
            ' The Root is switched to regular mode so the new groups can be stacked with
            ' InsertType.Bottom, independent of the row and column indexes set earlier.
            Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Regular
            Root.GroupBordersVisible = False
            Root.TextVisible = False
            Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0)

            Dim grpDatenquelle As LayoutControlGroup = New LayoutControlGroup
            grpDatenquelle.Name = "grpDatenquelle"
            grpDatenquelle.Text = "Datenquelle"
            Root.AddItem(grpDatenquelle)
            grpDatenquelle.AddItem(itemModus)
            If itemErloschene IsNot Nothing Then grpDatenquelle.AddItem(itemErloschene, itemModus, DevExpress.XtraLayout.Utils.InsertType.Bottom)

            Dim grpOptionen As LayoutControlGroup = New LayoutControlGroup
            grpOptionen.Name = "grpOptionen"
            grpOptionen.Text = "Optionen"
            Root.AddItem(grpOptionen, grpDatenquelle, DevExpress.XtraLayout.Utils.InsertType.Bottom)
            grpOptionen.AddItem(itemParameter)
        Finally
            LayoutMain.EndUpdate()
        End Try
        ' Run after EndUpdate so the conversion sees the final items, including the moved
        ' Erloschene checkbox.
        HaekchenAlsJaNein(LayoutMain)

        ' Goes through every parameter panel, not only the visible one, so switching tools later
        ' needs no second pass.
        For Each Container As Control In panParameter.Controls
            For Each Lc As LayoutControl In Container.Controls.OfType(Of LayoutControl)
                Lc.BeginUpdate()
                GruppeOhneRahmen(Lc.Root)
                For Each Lg As LayoutControlGroup In Lc.Root.Items.OfType(Of LayoutControlGroup)
                    ' Only nested groups titled exactly "Optionen" lose their border; other groups
                    ' keep theirs.
                    If Lg.Text = "Optionen" Then GruppeOhneRahmen(Lg)
                Next Lg
                For Each Li As LayoutControlItem In Lc.Items.OfType(Of LayoutControlItem)
                    If TypeOf Li.Control IsNot FFH_List_Orte Then Continue For
                    Li.SizeConstraintsType = SizeConstraintsType.Custom
                    ' Gives place lists a minimum height of 14 text lines; with a 13-pixel font
                    ' that is 182 pixels, while the width stays as it was.
                    Li.MinSize = New Size(Li.MinSize.Width, 14 * Lc.Font.Height)
                    ' A zero MaxSize removes the upper limit, so the list can grow with the
                    ' dialog.
                    Li.MaxSize = New Size(0, 0)
                Next Li
                Lc.EndUpdate()
                HaekchenAlsJaNein(Lc)
            Next Lc
        Next Container
    End Sub

    ''' <summary>
    ''' Finds the visible panel by control name, built from the tool's numeric value: value 11 gives
    ''' "FfH_Analysis_11". It returns Nothing when no control has that name.
    ''' </summary>
    Private Function EinstellungAktuell() As Control
        Return panParameter.Controls.Item("FfH_Analysis_" & CStr(SelectedTool))
    End Function

    ''' <summary>
    ''' Aligns label widths across the main layout and the current panel's layouts; the width passed
    ''' is 8 font heights, e.g. 104 pixels at a 13-pixel font.
    ''' </summary>
    Private Sub BeschriftungenAngleichen()
        Dim Lcs As New List(Of LayoutControl) From {LayoutMain}
        Dim Ctl As Control = EinstellungAktuell()
        If Ctl IsNot Nothing Then Lcs.AddRange(Ctl.Controls.OfType(Of LayoutControl))
        clsFFHDialogDarstellung.BeschriftungenAngleichen(Lcs, 8 * LayoutMain.Font.Height)
    End Sub

    ''' <summary>
    ''' How many pixels the current panel's layout lacks to reach its minimum height. Only the first
    ''' LayoutControl on the panel is measured; minimum 400 and client 350 gives 50, a larger client
    ''' gives 0, and no panel gives 0.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property FehlendeHoehe As Integer
        Get
            Dim Ctl = EinstellungAktuell()
            If Ctl Is Nothing Then Return 0
            For Each Lc In Ctl.Controls.OfType(Of LayoutControl)
                Return Math.Max(0, Lc.Root.MinSize.Height - Lc.ClientSize.Height)
            Next Lc
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Registry key under the application's title where the checkbox state is stored as "True" or
    ''' "False".
    ''' </summary>
    Const cRegistryErloschene As String = "FFH_Auswertung_ErloscheneEinbeziehen"
    ''' <summary>
    ''' Created on demand by ErloscheneAnlegen, so it stays Nothing outside dialog mode.
    ''' </summary>
    Dim _chkErloschene As CheckEdit = Nothing
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property IsErloscheneEinbeziehen As Boolean
        Get
            ' Without the checkbox, extinct areas are always included.
            If _chkErloschene Is Nothing Then Return True
            Return _chkErloschene.Checked
        End Get
    End Property

    ''' <summary>
    ''' Safe to call more than once: an existing checkbox is kept. The stored value defaults to
    ''' "True" when no setting exists.
    ''' </summary>
    Private Sub ErloscheneAnlegen()
        If _chkErloschene IsNot Nothing Then Return
        _chkErloschene = New CheckEdit With {.Name = "chkErloschene", .AccessibleName = "Erloschene Untersuchungsgebiete einbeziehen", .AccessibleDescription = "Nimmt auch Untersuchungsgebiete in die Auswertung auf, die in den Ortsdetails als erloschen gekennzeichnet sind.", .StyleController = LayoutMain}
        _chkErloschene.Properties.Caption = "Erloschene Gebiete einbe&ziehen"
        _chkErloschene.Checked = True
        If _App IsNot Nothing Then _chkErloschene.Checked = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cRegistryErloschene, CStr(True)))

        AddHandler _chkErloschene.CheckedChanged, AddressOf chkErloschene_CheckedChanged
        Dim itemErloschene As New LayoutControlItem With {.Name = "itemErloschene", .Control = _chkErloschene, .TextVisible = False}
        Root.AddItem(itemErloschene)
        ' Row 3, spanning both columns, of the Root's table layout; DialogGruppenBilden later
        ' moves the item under itemModus.
        itemErloschene.OptionsTableLayoutItem.RowIndex = 3
        itemErloschene.OptionsTableLayoutItem.ColumnIndex = 0
        itemErloschene.OptionsTableLayoutItem.ColumnSpan = 2

        ' Applies the lock for the current tool right after creation.
        ErloscheneSperren()
    End Sub

    ''' <summary>
    ''' Datenausgabe, Doppelte_Bewertungen and XML_Export_Errors always include extinct areas, so
    ''' the box is ticked and disabled; for other tools the saved choice is restored and the box
    ''' enabled.
    ''' </summary>
    Private Sub ErloscheneSperren()
        If _chkErloschene Is Nothing Then Return
        Dim istFix As Boolean = SelectedTool = clsEnums.eFFHAnalysisTool.Datenausgabe OrElse SelectedTool = clsEnums.eFFHAnalysisTool.Doppelte_Bewertungen OrElse SelectedTool = clsEnums.eFFHAnalysisTool.XML_Export_Errors

        ' The handler is detached so the forced tick is not written back over the user's stored
        ' choice.
        RemoveHandler _chkErloschene.CheckedChanged, AddressOf chkErloschene_CheckedChanged

        If istFix Then
            _chkErloschene.Checked = True
        ElseIf _App IsNot Nothing Then
            ' Reads the registry again instead of keeping the old state, because a forced tick
            ' from a locked tool may still be showing.
            _chkErloschene.Checked = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cRegistryErloschene, CStr(True)))
        End If
        _chkErloschene.Enabled = Not istFix

        AddHandler _chkErloschene.CheckedChanged, AddressOf chkErloschene_CheckedChanged
    End Sub

    ''' <summary>
    ''' Saves each user change right away, so the choice survives tool switches and later sessions.
    ''' </summary>
    Private Sub chkErloschene_CheckedChanged(sender As Object, e As EventArgs)
        If _App Is Nothing Then Return
        _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cRegistryErloschene, CStr(_chkErloschene.Checked))
    End Sub

#End Region

#Region "Methods"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FfH_Analysis_11 = New FFH_Analysis_11 With {.Name = "FfH_Analysis_11", .Dock = DockStyle.Fill, .Visible = False}
        ' Added to panParameter so EinstellungAktuell can find it by name and DisplayParameter can
        ' show it like the designer-created panels.
        panParameter.Controls.Add(FfH_Analysis_11)

        ' Filling the combos must come before DisplayParameter, which reads SelectedTool from
        ' cboTool.
        FillTools()
        ' Without an application yet, this only hides all panels.
        DisplayParameter()

    End Sub

    ''' <summary>
    ''' Fills both combos with the numeric value as Tag and the text as display text; _IsLoading
    ''' keeps the ValueChanged handlers quiet meanwhile.
    ''' </summary>
    Private Sub FillTools()

        _IsLoading = True

        cboTool.Items.Clear()
        ' The loop runs over every enum value, so a new tool appears in the combo once ToolName
        ' gives it a text.
        Dim eTools() As Integer = [Enum].GetValues(GetType(clsEnums.eFFHAnalysisTool))
        For Each eTool As Integer In eTools
            cboTool.AddItem(eTool, ToolName(eTool), "", Nothing)
        Next eTool

        cboTool.DisplayMember = "Text"
        cboTool.ValueMember = "Tag"
        ' Sorted by display text, so the order in the list does not follow the enum values.
        cboTool.IsSorted = True
        ' Starts on the tool with value 1.
        cboTool.Value = CStr(1)

        cboModus.Items.Clear()
        cboModus.AddItem(1, "FFH-Monitoring", "", Nothing)
        cboModus.AddItem(2, "FFH-Managementplanung", "", Nothing)
        cboModus.DisplayMember = "Text"
        cboModus.ValueMember = "Tag"
        ' The two modes keep their insertion order, with monitoring first and as the default.
        cboModus.IsSorted = False
        cboModus.Value = CStr(1)
        _IsLoading = False

    End Sub

    ''' <summary>
    ''' Hides all panels, then shows and, if needed, loads the one for SelectedTool.
    ''' </summary>
    Public Sub DisplayParameter()

        FfH_Analysis_1.Visible = False
        FfH_Analysis_2.Visible = False
        FfH_Analysis_3.Visible = False
        FfH_Analysis_4.Visible = False
        FfH_Analysis_5.Visible = False
        FfH_Analysis_6.Visible = False
        FfH_Analysis_7.Visible = False
        FfH_Analysis_8.Visible = False
        FfH_Analysis_9.Visible = False
        FfH_Analysis_10.Visible = False
        FfH_Analysis_11.Visible = False

        ' Label alignment happens before the early returns, so dialog layouts are aligned even
        ' before an application or connection exists.
        If _IsDialogDarstellung Then BeschriftungenAngleichen()
        ' Without an application or an open OLE DB connection, every panel stays hidden and
        ' nothing is loaded.
        If _App Is Nothing Then Return
        If _App.Database.OLEDBConnection Is Nothing Then Return

        Select Case SelectedTool
            Case clsEnums.eFFHAnalysisTool.Art_Jahr_Zeitraum
                FfH_Analysis_1.Visible = True
                ' LoadData runs only once until Application is assigned again; after that,
                ' switching back to a tool only shows its panel.
                If Not _IsLoaded(1) Then
                    FfH_Analysis_1.LoadData()
                    _IsLoaded(1) = True
                End If
            Case clsEnums.eFFHAnalysisTool.Bestandsentwicklung
                FfH_Analysis_2.Visible = True
                If Not _IsLoaded(2) Then
                    FfH_Analysis_2.LoadData()
                    _IsLoaded(2) = True
                End If
            Case clsEnums.eFFHAnalysisTool.Anzahl_UG_Flächen
                FfH_Analysis_3.Visible = True
                If Not _IsLoaded(3) Then
                    FfH_Analysis_3.LoadData()
                    _IsLoaded(3) = True
                End If
            Case clsEnums.eFFHAnalysisTool.Datenqualität
                FfH_Analysis_4.Visible = True
                If Not _IsLoaded(4) Then
                    FfH_Analysis_4.LoadData()
                    _IsLoaded(4) = True
                End If
            Case clsEnums.eFFHAnalysisTool.Datenausgabe
                FfH_Analysis_5.Visible = True
                If Not _IsLoaded(5) Then
                    FfH_Analysis_5.LoadData()
                    _IsLoaded(5) = True
                End If
            Case clsEnums.eFFHAnalysisTool.Doppelte_Bewertungen
                FfH_Analysis_6.Visible = True
                If Not _IsLoaded(6) Then
                    FfH_Analysis_6.LoadData()
                    _IsLoaded(6) = True
                End If
            Case clsEnums.eFFHAnalysisTool.Art_Jahr_Details
                FfH_Analysis_7.Visible = True
                If Not _IsLoaded(7) Then
                    FfH_Analysis_7.LoadData()
                    _IsLoaded(7) = True
                End If
            Case clsEnums.eFFHAnalysisTool.XML_Export_Errors
                FfH_Analysis_8.Visible = True
                If Not _IsLoaded(8) Then
                    FfH_Analysis_8.LoadData()
                    _IsLoaded(8) = True
                End If
            Case clsEnums.eFFHAnalysisTool.Sankey_Bewertungen
                FfH_Analysis_9.Visible = True
                If Not _IsLoaded(9) Then
                    FfH_Analysis_9.LoadData()
                    _IsLoaded(9) = True
                End If
            Case clsEnums.eFFHAnalysisTool.ABC_Auswertung
                FfH_Analysis_10.Visible = True
                If Not _IsLoaded(10) Then
                    FfH_Analysis_10.LoadData()
                    _IsLoaded(10) = True
                End If
            Case clsEnums.eFFHAnalysisTool.Bewertungsverlauf
                ' The mode is passed to this panel before its first LoadData, so it loads data for
                ' the current mode.
                FfH_Analysis_11.Mode = Mode
                FfH_Analysis_11.Visible = True
                If Not _IsLoaded(11) Then
                    FfH_Analysis_11.LoadData()
                    _IsLoaded(11) = True
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Does no work itself; the host handles DoTool.
    ''' </summary>
    Private Sub cmdStart_Click(sender As Object, e As EventArgs) Handles cmdStart.Click
        RaiseEvent DoTool(SelectedTool)
    End Sub

    ''' <summary>
    ''' Passes the new mode to panels 2, 11, 5 and 4, the only panels with a Mode setting here, then
    ''' tells the host.
    ''' </summary>
    Private Sub cboModus_ValueChanged(Sender As Object) Handles cboModus.ValueChanged
        If _IsLoading Then Return

        FfH_Analysis_2.Mode = Mode
        FfH_Analysis_11.Mode = Mode
        FfH_Analysis_5.Mode = Mode
        FfH_Analysis_4.Mode = Mode
        RaiseEvent ModeChanged()

    End Sub

    ''' <summary>
    ''' Runs for changes made by the user; programmatic changes through SelectedTool are blocked by
    ''' _IsLoading.
    ''' </summary>
    Private Sub cboTool_ValueChanged(Sender As Object) Handles cboTool.ValueChanged
        If _IsLoading Then Return
        Select Case SelectedTool
            Case clsEnums.eFFHAnalysisTool.Doppelte_Bewertungen,
                 clsEnums.eFFHAnalysisTool.XML_Export_Errors
                cboModus.IsReadOnly = True
            Case Else
                cboModus.IsReadOnly = False
        End Select
        DisplayParameter()
    End Sub

#End Region
End Class
End Namespace
