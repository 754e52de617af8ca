' Wizard dialog that collects the options for one analysis of the type chosen in cboAuswertungType
' and keeps them between runs. The constructor fills the choice lists and restores the last-used
' values from the per-form settings store in _App.NetObjects.Registry. It then calls
' RefreshDesign, which chains the wizard pages for the chosen type; RefreshDesign runs again
' whenever that type changes. Before each Next or Finish, CheckPage validates the page being left,
' and only a successful Finish writes every value back and returns DialogResult.OK. The caller
' reads the results afterwards through the read-only properties, which convert the control values
' on each access.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class frmAssiAnalysisBatBase

    ''' <summary>
    ''' Supplies the resource images, the settings store, the help system and the other services
    ''' this form uses; it is set once in the constructor and must not be Nothing after that, except
    ''' where WizardControl_Help checks for it.
    ''' </summary>
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Settings key under which every value of this form is read and written, together with
    ''' cApplicationName; changing it makes all previously saved choices unreachable.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiAnalysisBatBase"
    Private Const cApplicationName As String = "MultiBaseCS"
    ''' <summary>
    ''' Identifiers given to the three header buttons of grpZeitraeume;
    ''' grpZeitraeume_CustomButtonClick matches the clicked button against them, so both places must
    ''' use the same constants.
    ''' </summary>
    Private Const cKnopfJahrAdd As String = "JahrAdd"
    Private Const cKnopfJahrRemove As String = "JahrRemove"
    Private Const cKnopfJahrClear As String = "JahrClear"


    ''' <summary>
    ''' Only enum values greater than zero are offered in the combo, so a selected value is always
    ''' positive; with nothing selected, the cast yields the enum's zero value, and RefreshDesign
    ''' then leaves the wizard ending on the data filter page.
    ''' </summary>
    Public ReadOnly Property AnalysisType() As eAnalysisTypeBatBase
        Get
            Return CType(cboAuswertungType.Value, eAnalysisTypeBatBase)
        End Get
    End Property


    Public ReadOnly Property DataSourceModus() As eDataSourceMode
        Get
            If optDataBase.Checked Then
                Return eDataSourceMode.DataBase
            Else
                Return eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on each access from the checked items only, in list order; the values are
    ''' the integer enum codes stored in each item when the constructor created it.
    ''' </summary>
    Public ReadOnly Property Bundeslaender() As List(Of Integer)
        Get
            Dim Liste As New List(Of Integer)
            For tmpBL As Integer = 0 To lstBundeslaender.Items.Count - 1
                If CType(lstBundeslaender.Items(tmpBL), DevExpress.XtraEditors.Controls.CheckedListBoxItem).CheckState = CheckState.Checked Then
                    Liste.Add(CInt(CType(lstBundeslaender.Items.Item(tmpBL), DevExpress.XtraEditors.Controls.CheckedListBoxItem).Value))
                End If
            Next
            Return Liste
        End Get
    End Property

    Public ReadOnly Property Zeitraum_Wiederfund() As eBatBaseZeitraum
        Get
            Return CType(cboWiederfund.Value, eBatBaseZeitraum)
        End Get
    End Property

    Public ReadOnly Property Zeitraum_Beringung() As eBatBaseZeitraum
        Get
            Return CType(cboBeringung.Value, eBatBaseZeitraum)
        End Get
    End Property


    Public ReadOnly Property UseAllDataFromRingnummer() As Boolean
        Get
            Return Me.chkBatBase_UseAllDataFromRingnummer.Checked
        End Get
    End Property

    Public ReadOnly Property JoinWinter() As Boolean
        Get
            Return Me.chkBatBase_JoinWinter.Checked
        End Get
    End Property

    Public ReadOnly Property ResultPercent() As Boolean
        Get
            Return Me.chkBatBase_ResultPercent.Checked
        End Get
    End Property

    Public ReadOnly Property UseAnsprechberinger() As Boolean
        Get
            Return Me.chkBatBase_UseAnsprechberinger.Checked
        End Get
    End Property

    ''' <summary>
    ''' A blank or non-numeric entry gives 0 rather than an exception, so callers must treat 0 as
    ''' "no start year"; the year page has no check of its own in CheckPage.
    ''' </summary>
    Public ReadOnly Property StartJahr() As Integer
        Get
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtStartJahr.Value) Then
                Return 0
            Else
                Return CInt(Me.txtStartJahr.Value)
            End If
        End Get
    End Property

    Public ReadOnly Property EndJahr() As Integer
        Get
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtEndJahr.Value) Then
                Return 0
            Else
                Return CInt(Me.txtEndJahr.Value)
            End If
        End Get
    End Property

    Public ReadOnly Property Zeitraum_ModusBeriWF() As eBatBaseZeitraumModusBeriWF
        Get
            Return CType(cboBeringungZuWiederfund.Value, eBatBaseZeitraumModusBeriWF)
        End Get
    End Property

    Public ReadOnly Property ShapeFile() As String
        Get
            Return Me.txtShapeFile.Value
        End Get
    End Property

    ''' <summary>
    ''' Returns the selected column name trimmed, or an empty string when nothing is selected; when
    ''' the placeholder entry is selected, its text is returned, and CheckPage rejects it because no
    ''' shape column has that name.
    ''' </summary>
    Public ReadOnly Property ShapeField() As String
        Get
            If Me.cboShapeField.Value Is Nothing Then
                Return ""
            Else
                Return CStr(Me.cboShapeField.Value).Trim
            End If
        End Get
    End Property

    ''' <summary>
    ''' True only for ZeitraumModus 2; any other mode, including 0 for an empty or non-numeric
    ''' combo, gives False.
    ''' </summary>
    Public ReadOnly Property UseArtensteckbrief() As Boolean
        Get
            If Me.ZeitraumModus = 2 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gives a value only in ZeitraumModus 3, so callers get Nothing in every other mode even when
    ''' the text box still holds a saved date.
    ''' </summary>
    Public ReadOnly Property WinterEnde() As Date?
        Get
            If Me.ZeitraumModus <> 3 Then Return Nothing

            If IsDate(txtWinterEnde.Value) Then
                Return CDate(txtWinterEnde.Value)
            ElseIf IsDate(txtWinterEnde.Value & "2000") Then
                Return CDate(txtWinterEnde.Value & "2000")
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property WinterStart() As Date?
        Get
            If Me.ZeitraumModus <> 3 Then Return Nothing

            If IsDate(txtWinterStart.Value) Then
                Return CDate(txtWinterStart.Value)
            ElseIf IsDate(txtWinterStart.Value & "2000") Then
                Return CDate(txtWinterStart.Value & "2000")
            Else
                Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' Spaces are removed inside each entry as well as around it, so an entry loaded from the
    ''' settings store as "1990 - 2000" is handed out as "1990-2000".
    ''' </summary>
    Public ReadOnly Property Zeitraeume() As List(Of String)
        Get
            Dim Liste As New List(Of String)

            ' Zeitraum-Liste umwandeln und füllen
            For Each tmp As Object In lstZeitraeume.Items
                Liste.Add(tmp.ToString.Replace(" ", "").Trim)
            Next

            Return Liste
        End Get
    End Property


    ''' <summary>
    ''' Guards against an empty or non-numeric combo value by returning 0, which matches none of the
    ''' modes checked elsewhere, so the winter dates stay disabled and UseArtensteckbrief is False.
    ''' </summary>
    Private ReadOnly Property ZeitraumModus() As Integer
        Get
            If cboZeitraumModus.Value Is Nothing Then
                Return 0
            ElseIf Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboZeitraumModus.Value) Then
                Return 0
            Else
                Return CInt(cboZeitraumModus.Value)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Order matters here: the combos must be filled before their saved values are assigned, and
    ''' RefreshDesign runs last so that the page chain reflects the restored analysis type.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        _App = Application

        ' The fourth argument is the identifier that KennungVon later returns for the clicked
        ' button, which is how the click handler tells the three buttons apart.
        Anlegen(grpZeitraeume, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ePlus), "Zeitraum hinzufügen", cKnopfJahrAdd)
        Anlegen(grpZeitraeume, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.eMinus), "Zeitraum entfernen", cKnopfJahrRemove)
        Anlegen(grpZeitraeume, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.eAqua), "Liste leeren", cKnopfJahrClear)

        ' Die Listen mit Werten füllen. Da die Bedeutungen nicht vorher feststehen, immer erst die Combos leeren
        With Me.cboBeringung
            .Clear()
            .AddItem(CInt(eBatBaseZeitraum.Sommer_und_Winter), "Alle Beringungen")
            .AddItem(CInt(eBatBaseZeitraum.Sommer), "Nur Beringungen im Sommer")
            .AddItem(CInt(eBatBaseZeitraum.Winter), "Nur Beringungen im Winter")

        End With

        With Me.cboWiederfund
            .Clear()
            .AddItem(CInt(eBatBaseZeitraum.Sommer_und_Winter), "Alle Wiederfunde")
            .AddItem(CInt(eBatBaseZeitraum.Sommer), "Nur Wiederfunde im Sommer")
            .AddItem(CInt(eBatBaseZeitraum.Winter), "Nur Wiederfunde im Winter")
        End With

        With Me.cboBeringungZuWiederfund
            .Clear()
            .AddItem(CInt(eBatBaseZeitraumModusBeriWF.Alle), "Alle Wiederfunde")
            .AddItem(CInt(eBatBaseZeitraumModusBeriWF.Gleicher_Zeitraum), "Nur Wiederfunde im gleichen Zeitraum")
            .AddItem(CInt(eBatBaseZeitraumModusBeriWF.Anderer_Zeitraum), "Nur Wiederfunde im anderen Zeitraum")
        End With

        With cboZeitraumModus
            .Clear()
            .AddItem(CInt(eBatBaseZeitraumModusWinterquartier.Starre_Daten), "Starre Daten (Oktober - März)")
            .AddItem(CInt(eBatBaseZeitraumModusWinterquartier.Artensteckbrief), "Nach Artensteckbrief")
            .AddItem(CInt(eBatBaseZeitraumModusWinterquartier.Benutzerdefinierte_Daten), "Benutzerdefinierte Daten")
        End With

        With cboAuswertungType
            .Clear()
            ' Walks every member of the enum and skips those not greater than zero, so a zero or
            ' negative member never appears as a choice.
            For Each tmpEnumItem As eAnalysisTypeBatBase In [Enum].GetValues(GetType(eAnalysisTypeBatBase))
                If tmpEnumItem > 0 Then .AddItem(CInt(tmpEnumItem), GetEnumDescription(tmpEnumItem))
            Next
        End With

        With lstBundeslaender
            .Items.Clear()
            ' Die Listbox mit Einträgen füllen
            For Each tmp As Integer In [Enum].GetValues(GetType(Standard.BaseClasses.Enums.eBundeslaender))
                ' Einträge überspringen, die nicht ausgewertet werden sollen
                Select Case tmp
                    ' These two enum values are deliberately given an empty branch, so they never
                    ' get a list entry and can never be checked or saved.
                    Case 20000, 20016
                    Case Else
                        ' The item's value is the integer enum code; the Bundeslaender property
                        ' and the restore loop below both rely on reading it back with CInt.
                        Dim neu As New DevExpress.XtraEditors.Controls.CheckedListBoxItem(tmp)
                        neu.Description = Standard.Components.clsGlobalFunctions.GetBundeslandName(CType(tmp, Standard.BaseClasses.Enums.eBundeslaender))
                        .Items.Add(neu)
                End Select
            Next
        End With

        ' disable the date inputs
        Me.txtWinterEnde.Enabled = False
        ' Both boxes start disabled; only cboZeitraumModus_ValueChanged enables them, and only
        ' when the mode is 3.
        Me.txtWinterStart.Enabled = False

        ' Each Get34uFormSetting call passes a default that is used when nothing was saved yet;
        ' for example, the first run starts with ZeitraumModus 1 and AuswertungType 1.
        With _App.NetObjects.Registry
            ' Setzen des änderbaren Winterzeitraums des Nutzers
            Me.txtWinterEnde.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "WinterEnde", "")
            Me.txtWinterStart.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "WinterStart", "")
            ' Flags are stored as the text of a Boolean and read back with CBool; a saved text
            ' that CBool cannot convert throws here and stops the form from opening.
            Me.chkBatBase_UseAllDataFromRingnummer.Checked = CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "UseAllDataFromRingnummer", CStr(True)))
            Me.chkBatBase_JoinWinter.Checked = CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "JoinWinter", CStr(True)))
            Me.chkBatBase_ResultPercent.Checked = CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "ResultPercent", CStr(False)))
            Me.chkBatBase_UseAnsprechberinger.Checked = CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "UseAnsprechberinger", CStr(False)))

            Me.cboBeringung.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "Beringung", CStr(0))
            Me.cboWiederfund.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "Wiederfund", CStr(0))

            Me.cboBeringungZuWiederfund.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "BeringungZuWiederfund", CStr(0))

            Me.cboZeitraumModus.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "ZeitraumModus", CStr(1))
            Me.cboAuswertungType.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "AuswertungType", CStr(1))

            Me.txtStartJahr.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "StartJahr", "")
            Me.txtEndJahr.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "EndJahr", "")

            Me.txtShapeFile.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "ShapeFile", "")

        End With

        ' First, add the years
        Dim tmpZeitraeume = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Zeitraeume", "")

        ' The saved periods are one string joined with "|", as written by WizardControl_Finish;
        ' blank parts are skipped and duplicates are dropped, but the entries are not revalidated
        ' the way ZeitraumHinzufuegen validates new input.
        If tmpZeitraeume.Trim <> "" Then

            Dim gesplittet As String() = tmpZeitraeume.Split("|"c)

            For Each tmpJahr In gesplittet
                If tmpJahr.Trim = "" Then
                Else
                    If Me.lstZeitraeume.Items.Contains(tmpJahr.Trim) Then
                    Else
                        Me.lstZeitraeume.Items.Add(tmpJahr.Trim)
                    End If
                End If
            Next

        End If

        ' Then, let's select the federal states

        Dim tmpBundeslaender = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Bundeslaender", "")

        ' For example, a saved string "3|7" checks the items whose codes are 3 and 7; non-numeric
        ' parts and codes without a matching item, such as the two skipped ones, are silently
        ' ignored.
        If tmpBundeslaender.Trim <> "" Then

            Dim gesplittet As String() = tmpBundeslaender.Split("|"c)

            For Each tmpNumber In gesplittet
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(tmpNumber) Then

                    For i = 0 To Me.lstBundeslaender.Items.Count - 1
                        ' A linear search per saved code, leaving the inner loop at the first
                        ' match because each code occurs at most once in the list.
                        If CInt(CType(Me.lstBundeslaender.Items(i), DevExpress.XtraEditors.Controls.CheckedListBoxItem).Value) = CInt(tmpNumber) Then
                            Me.lstBundeslaender.SetItemChecked(i, True)
                            Exit For
                        End If
                    Next
                End If
            Next

        End If

        ' ShapeField is not restored in this constructor; its saved value is applied only when
        ' txtShapeFile_ValueChanged refills the column combo.
        RefreshDesign()

    End Sub

    ''' <summary>
    ''' Rebuilds the page chain from scratch for the current AnalysisType; it is safe to call
    ''' repeatedly because the chain is emptied first and every page flag used by a branch is set
    ''' again.
    ''' </summary>
    Private Sub RefreshDesign()

        Me.WizardControl.FertigSelbstSteuern = True
        ' Without clearing, links set for a previously chosen analysis type would remain and could
        ' lead the user to pages that do not apply.
        Me.WizardControl.SeitenfolgeLeeren()

        Me.Page_DataFilter.AllowFinish = True
        Me.Page_DataFilter.AllowNext = False

        ' Each branch makes the data filter page lead on via FolgeseiteSetzen and lets only the
        ' last page of its chain finish; for example, a year-based type runs data filter, then
        ' start and end year, and finishes there.
        Select Case Me.AnalysisType
            Case eAnalysisTypeBatBase.Beringungen_Zeitraeume, eAnalysisTypeBatBase.Wiederfunde_Zeitraeume, eAnalysisTypeBatBase.Wiederfunde_Zeitraeume_Tiere
                Me.Page_DataFilter.AllowFinish = False
                Me.Page_DataFilter.AllowNext = True

                Me.WizardControl.FolgeseiteSetzen(Me.Page_DataFilter, Me.Page_Zeitraeume)

                Me.Page_Zeitraeume.AllowFinish = True
                Me.Page_Zeitraeume.AllowNext = False

            Case eAnalysisTypeBatBase.Wiederfunde_Jahr,
            eAnalysisTypeBatBase.Beringungen_Jahr,
            eAnalysisTypeBatBase.Beringungen_Sommer_Winter,
            eAnalysisTypeBatBase.Wiederfunde_Sommer_Winter,
            eAnalysisTypeBatBase.Wiederfunde_Sommer_Winter_Tiere,
            eAnalysisTypeBatBase.Beringungen_Alter_Geschlecht,
            eAnalysisTypeBatBase.Wiederfunde_Alter_Geschlecht,
            eAnalysisTypeBatBase.Wiederfunde_Alter_Geschlecht_Tiere

                Me.Page_DataFilter.AllowFinish = False
                Me.Page_DataFilter.AllowNext = True

                Me.WizardControl.FolgeseiteSetzen(Me.Page_DataFilter, Me.Page_StartEndJahr)

                Me.Page_StartEndJahr.AllowFinish = True
                Me.Page_StartEndJahr.AllowNext = False

            ' These types need three pages, data filter, then years, then the choice of federal
            ' states, so both intermediate pages have Finish switched off.
            Case eAnalysisTypeBatBase.Laender_Auswertung, eAnalysisTypeBatBase.Habides_Auswertung_Details_BL,
            eAnalysisTypeBatBase.Habides_Auswertung_Zusammengefasst_BL

                Me.Page_DataFilter.AllowFinish = False
                Me.Page_DataFilter.AllowNext = True

                Me.WizardControl.FolgeseiteSetzen(Me.Page_DataFilter, Me.Page_StartEndJahr)

                Me.Page_StartEndJahr.AllowFinish = False
                Me.Page_StartEndJahr.AllowNext = True

                Me.WizardControl.FolgeseiteSetzen(Me.Page_StartEndJahr, Me.Page_Bundeslaenderauswahl)

                Me.Page_Bundeslaenderauswahl.AllowFinish = True
                Me.Page_Bundeslaenderauswahl.AllowNext = False

            Case eAnalysisTypeBatBase.Habides_Auswertung_Details_Shape, eAnalysisTypeBatBase.Habides_Auswertung_Zusammengefasst_Shape
                ' Seite Datenfilter
                Me.Page_DataFilter.AllowFinish = False
                Me.Page_DataFilter.AllowNext = True
                Me.WizardControl.FolgeseiteSetzen(Me.Page_DataFilter, Me.Page_StartEndJahr)

                ' Seite Start- und Endjahr
                Me.Page_StartEndJahr.AllowFinish = False
                Me.Page_StartEndJahr.AllowNext = True
                Me.WizardControl.FolgeseiteSetzen(Me.Page_StartEndJahr, Me.Page_ShapeFile)

                ' Seite ShapeFile
                Me.Page_ShapeFile.AllowFinish = True
                Me.Page_ShapeFile.AllowNext = False
            ' Any other type, including those that only appear in the help mapping, keeps the
            ' defaults set above and finishes directly on the data filter page.
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Validates only the page currently shown, chosen by comparing page names, and shows a warning
    ''' dialog for the first problem found; pages without a case, such as the year and state pages,
    ''' always pass.
    ''' </summary>
    Private Function CheckPage() As Boolean
        Select Case Me.WizardControl.SelectedPage.Name
            Case Me.Page_DataFilter.Name
                ' Prüfen, ob der Winterzeitraum benötigt wird
                If Me.ZeitraumModus = 3 Then
                    ' Modus 3: Benutzerdefinierter Winterzeitraum
                    If Not IsDate(Me.txtWinterStart.Value & "2000") And Not IsDate(Me.txtWinterStart.Value) Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Startdatum", "Es ist kein gültiges Startdatum für das Winterquartier festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Return False
                    End If
                    If Not IsDate(Me.txtWinterEnde.Value & "2000") And Not IsDate(Me.txtWinterEnde.Value) Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Enddatum", "Es ist kein gültiges Enddatum für das Winterquartier festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Return False
                    End If
                End If
            Case Me.Page_Zeitraeume.Name
                ' The list is the only input on this page, so an empty list is the single failure
                ' case; the entries themselves were checked when they were added.
                If Me.lstZeitraeume.Items.Count = 0 Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Zeitraum angegeben", "Es ist kein Zeitraum festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Return False
                End If
            Case Me.Page_ShapeFile.Name
                Dim tmpShapeFile As String = Me.txtShapeFile.Value
                ' The shape is checked in the same order as in txtShapeFile_ValueChanged:
                ' existence, opening, polygon geometry, reference system, and finally the chosen
                ' label column.
                If Not IO.File.Exists(tmpShapeFile) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine gültige Shape-Datei", "Es wurde keine gültige Shape-Datei angegeben.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Return False
                Else
                    ' The Using block disposes the opened shape on every path, including each
                    ' early Return below.
                    Using tmpShape As GIS.Vektorsatz = GIS.clsFunctions.OpenShapeFile(tmpShapeFile)
                        If tmpShape Is Nothing Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Shape-Datei nicht geöffnet", "Die Shape-Datei konnte nicht geöffnet werden.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Return False
                        Else
                            If tmpShape.Geometrieart <> GIS.Geometrieart.Flaeche Then
                                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Polygon-Shape-Datei", "Die angegebene Shape-Datei ist keine Polygon-Shape-Datei.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                Return False
                            Else
                                ' The reference system is read from the .prj information of the
                                ' given shape path; an EPSG code of 0 is treated as "could not be
                                ' determined".
                                Dim tmpRS As New GIS.clsCoordinateSystem
                                tmpRS.FromESRIPRJFile(tmpShapeFile)
                                If tmpRS.EPSG = 0 Then
                                    clsTaskDialog.ZeigeMeldung(Nothing, "Referenzsystem nicht ermittelt", "Das Referenzsystem für die angegebene Shape-Datei konnte nicht ermittelt werden.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                    Return False
                                Else
                                    ' A column test that fails for an empty name and for the
                                    ' placeholder entry, so a real column must be chosen.
                                    If Not tmpShape.Sachdaten.Columns.Contains(Me.ShapeField) Then
                                        clsTaskDialog.ZeigeMeldung(Nothing, "Kein Shape-Feld ausgewählt", "Es wurde kein gültiges Shape-Feld für die Regionsbezeichnung ausgewählt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                    End Using
                End If

            Case Else
        End Select
        ' Reached when no case returned False, meaning the current page passed its checks.
        Return True
    End Function

    ''' <summary>
    ''' Dispatches the three header buttons of the period group by the identifier given to Anlegen
    ''' in the constructor; any other identifier is ignored.
    ''' </summary>
    Private Sub grpZeitraeume_CustomButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpZeitraeume.CustomButtonClick

        Select Case KennungVon(e)
            Case cKnopfJahrAdd
                ZeitraumHinzufuegen()
            Case cKnopfJahrRemove
                ZeitraumEntfernen()
            Case cKnopfJahrClear
                ZeitraeumeLeeren()
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Cancelling the event keeps the wizard on the current page, so Finish never fires and no
    ''' settings are saved while a page is invalid.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
        ' Check the actual page, if actual page is valid
        If Not CheckPage() Then
            e.Cancel = True
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Uses the same page check as BeforeFinish, so the user cannot move past an invalid page in
    ''' either direction of completion.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        ' Check the actual page, if actual page is valid
        If Not CheckPage() Then
            e.Cancel = True
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Closing through Cancel skips WizardControl_Finish, so none of the changes made in this
    ''' session are written to the settings store.
    ''' </summary>
    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs only after BeforeFinish has accepted the current page, writes every option back under
    ''' the same keys the constructor reads, and then closes the form.
    ''' </summary>
    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
        Dim tmpYears As New Text.StringBuilder

        ' Set before saving so the caller sees OK as soon as the form closes below.
        Me.DialogResult = DialogResult.OK

        With _App.NetObjects.Registry

            ' Setzen des änderbaren Winterzeitraums des Nutzers
            .Save34uFormSetting(cApplicationName, cRegistryName, "WinterEnde", Me.txtWinterEnde.Value)
            .Save34uFormSetting(cApplicationName, cRegistryName, "WinterStart", Me.txtWinterStart.Value)
            .Save34uFormSetting(cApplicationName, cRegistryName, "UseAllDataFromRingnummer", CStr(Me.chkBatBase_UseAllDataFromRingnummer.Checked))
            .Save34uFormSetting(cApplicationName, cRegistryName, "JoinWinter", CStr(Me.chkBatBase_JoinWinter.Checked))
            .Save34uFormSetting(cApplicationName, cRegistryName, "ResultPercent", CStr(Me.chkBatBase_ResultPercent.Checked))
            .Save34uFormSetting(cApplicationName, cRegistryName, "UseAnsprechberinger", CStr(Me.chkBatBase_UseAnsprechberinger.Checked))

            ' CInt of an empty combo value gives 0, so an unselected combo is stored as "0", which
            ' matches the constructor's default for these keys.
            .Save34uFormSetting(cApplicationName, cRegistryName, "BeringungZuWiederfund", CStr(CInt(Me.cboBeringungZuWiederfund.Value)))
            .Save34uFormSetting(cApplicationName, cRegistryName, "Beringung", CStr(CInt(Me.cboBeringung.Value)))
            .Save34uFormSetting(cApplicationName, cRegistryName, "Wiederfund", CStr(CInt(Me.cboWiederfund.Value)))

            .Save34uFormSetting(cApplicationName, cRegistryName, "ZeitraumModus", CStr(Me.ZeitraumModus))
            .Save34uFormSetting(cApplicationName, cRegistryName, "AuswertungType", CStr(CInt(Me.cboAuswertungType.Value)))
            .Save34uFormSetting(cApplicationName, cRegistryName, "StartJahr", Me.txtStartJahr.Value)
            .Save34uFormSetting(cApplicationName, cRegistryName, "EndJahr", Me.txtEndJahr.Value)

            .Save34uFormSetting(cApplicationName, cRegistryName, "ShapeFile", Me.txtShapeFile.Value)
            ' The column is saved only when one is selected, so an empty selection keeps the
            ' previously stored column for the next time the shape file is loaded.
            If Me.ShapeField <> "" Then
                .Save34uFormSetting(cApplicationName, cRegistryName, "ShapeField", Me.ShapeField)
            End If

            ' Joins the periods with "|" and no separator before the first entry, for example
            ' "1990-2000|2001-2010", the format the constructor splits again.
            For Each tmpJahr In Me.Zeitraeume
                If tmpYears.ToString.Trim <> "" Then
                    tmpYears.Append("|")
                End If
                tmpYears.Append(tmpJahr)
            Next

            .Save34uFormSetting(cApplicationName, cRegistryName, "Zeitraeume", tmpYears.ToString)
            ' The builder is reused for the state codes, so it must be emptied here or the codes
            ' would be appended to the periods.
            tmpYears.Clear()

            For Each tmpBundeslaender In Me.Bundeslaender
                ' Produces the same "|"-joined form for the checked state codes, for example
                ' "3|7"; with nothing checked, an empty string is saved.
                If tmpYears.Length > 0 Then tmpYears.Append("|")
                tmpYears.Append(tmpBundeslaender)
            Next
            .Save34uFormSetting(cApplicationName, cRegistryName, "Bundeslaender", tmpYears.ToString)

        End With


        Me.Close()
    End Sub

    ''' <summary>
    ''' A new analysis type can need a different chain of pages, so the chain is rebuilt
    ''' immediately.
    ''' </summary>
    Private Sub cboAuswertungType_ValueChanged(ByVal Sender As Object) Handles cboAuswertungType.ValueChanged
        RefreshDesign()
    End Sub

    Private Sub cboZeitraumModus_ValueChanged(ByVal Sender As Object) Handles cboZeitraumModus.ValueChanged
        ' enable the date inputs
        Me.txtWinterStart.Enabled = (Me.ZeitraumModus = 3)
        ' Both winter date boxes are editable only in mode 3, the same mode in which WinterStart,
        ' WinterEnde and the data filter check use them.
        Me.txtWinterEnde.Enabled = (Me.ZeitraumModus = 3)
    End Sub

    ''' <summary>
    ''' Clears every period at once; no confirmation is asked.
    ''' </summary>
    Private Sub ZeitraeumeLeeren()
        Me.lstZeitraeume.Items.Clear()
    End Sub


    ''' <summary>
    ''' Asks for a period in the form start-end, normalises it from the parsed years and adds it
    ''' unless the same text is already listed; invalid input only shows a warning.
    ''' </summary>
    Private Sub ZeitraumHinzufuegen()
        ' Neuen Zeitraum abfragen
        Dim tmpYear As String
        Using dlg As New Standard.Controls.DevEx.frmInput
            dlg.Text = "Zeitraum hinzufügen"
            dlg.IsHeaderVisible = True
            dlg.HeaderText = "Von-bis-Jahre, z. B. 1990-2000"
            dlg.Value = ""
            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' A Nothing value from the dialog is turned into an empty string, so Cancel,
                ' Nothing and blank input all end without a message.
                tmpYear = CStr(If(dlg.Value, "")).Trim
            Else
                Exit Sub
            End If
        End Using

        If tmpYear = "" Then Exit Sub

        ' Exactly one hyphen is required; for example, "1990-2000" splits into two parts, while
        ' "1990" or "1990-1995-2000" fail the length test below.
        Dim tmpJahre As String() = tmpYear.Split("-"c)

        Dim tmpIsYear As Boolean = (tmpJahre.Length = 2 AndAlso Standard.BaseClasses.clsGlobalFunctions.IsNumber(tmpJahre(0)) AndAlso Standard.BaseClasses.clsGlobalFunctions.IsNumber(tmpJahre(1)))

        If tmpIsYear Then
            Dim tmpStartJahr = CInt(tmpJahre(0))
            Dim tmpEndJahr = CInt(tmpJahre(1))
            ' The start must be strictly below the end, at least 1900, and the end not after the
            ' current year; for example, 2000-1990, 1850-1900 and 1990-1990 are all rejected.
            tmpIsYear = tmpStartJahr < tmpEndJahr AndAlso tmpStartJahr >= 1900 AndAlso tmpEndJahr <= Now.Year
            If tmpIsYear Then
                ' zusammenbauen
                tmpYear = tmpStartJahr & "-" & tmpEndJahr
            End If
        End If

        If Not tmpIsYear Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Zeitraum", "Der Zeitraum " & tmpYear & " ist ungültig. Erwartet werden zwei Jahre von 1900 bis " & Now.Year & ", das erste kleiner als das zweite, etwa 1990-2000.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Else
            ' The duplicate check compares the rebuilt text, so equal periods are detected only
            ' after normalisation to the start-end form.
            If Me.lstZeitraeume.Items.Contains(tmpYear) Then
            Else
                Me.lstZeitraeume.Items.Add(tmpYear)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes all selected periods; with nothing selected, it returns without changing the list.
    ''' </summary>
    Private Sub ZeitraumEntfernen()
        If Me.lstZeitraeume.SelectedItems.Count = 0 Then Exit Sub

        ' Walks from the last selected index back to the first, so each removal leaves the lower
        ' indices still to be visited unchanged.
        For i As Integer = Me.lstZeitraeume.SelectedIndices.Count - 1 To 0 Step -1
            Me.lstZeitraeume.Items.RemoveAt(Me.lstZeitraeume.SelectedIndices(i))
        Next

    End Sub


    ''' <summary>
    ''' Lets the user pick a .shp file, starting in the folder of the file picked last time, and
    ''' stores the full path of the new choice for the next call.
    ''' </summary>
    Private Sub txtShapeFile_ButtonClick(ByVal Sender As Object) Handles txtShapeFile.ButtonClick

        Dim tmpDialog As New OpenFileDialog
        Dim tmpVerzeichnis As String = ""

        With tmpDialog
            .Filter = "ESRI-Shape-Dateien|*.shp"
            .FilterIndex = 1

            tmpVerzeichnis = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "LastOpenShapeFile", "")
            If tmpVerzeichnis <> "" Then
                ' The settings hold the full file name, so only its directory is passed to the
                ' dialog as the starting folder.
                Dim tmpInfo As New IO.FileInfo(tmpVerzeichnis)
                tmpVerzeichnis = tmpInfo.DirectoryName
            End If

            .InitialDirectory = tmpVerzeichnis
            .Title = cApplicationName
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.shp"

            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                tmpVerzeichnis = .FileName
            Else
                tmpVerzeichnis = ""
            End If

        End With
        tmpDialog.Dispose()

        ' A cancelled dialog leaves both the stored path and the text box unchanged.
        If tmpVerzeichnis <> "" Then
            ' Wert in Registry speichern
            _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "LastOpenShapeFile", tmpVerzeichnis)

            Me.txtShapeFile.Value = tmpVerzeichnis
        End If

    End Sub

    ''' <summary>
    ''' Re-reads the chosen shape file to describe its reference system in lblShapeHinweis and to
    ''' fill cboShapeField with its columns; the combo stays disabled and empty when the file is
    ''' missing or cannot be opened.
    ''' </summary>
    Private Sub txtShapeFile_ValueChanged(ByVal Sender As Object) Handles txtShapeFile.ValueChanged
        Dim tmpRS As New GIS.clsCoordinateSystem
        Dim tmpShape As GIS.Vektorsatz = Nothing
        Dim tmpDefaultEintrag As String = "- keine Auswahl -"
        Dim tmpDefaultWert_ShapeField As String

        ' Liste der Spaltennamen der Shape-Datei
        Dim tmpShapeFieldList As New List(Of String)

        Try

            ' The previous file's columns and hint are removed first, so a failed check below
            ' never leaves a stale list.
            Me.cboShapeField.Clear()
            Me.cboShapeField.Enabled = False
            Me.lblShapeHinweis.Text = ""

            If Not IO.File.Exists(Me.txtShapeFile.Value) Then
                Exit Sub
            Else
                tmpShape = GIS.clsFunctions.OpenShapeFile(Me.txtShapeFile.Value)
                If tmpShape Is Nothing Then
                    Exit Sub
                Else
                    ' For a shape that is not a polygon layer, only the hint is set, but the combo
                    ' is still enabled below with no entries.
                    If tmpShape.Geometrieart <> GIS.Geometrieart.Flaeche Then
                        Me.lblShapeHinweis.Text = "Die angegebene Shape-Datei ist keine Polygon-Shape-Datei."
                    Else
                        tmpRS.FromESRIPRJFile(Me.txtShapeFile.Value)
                        If tmpRS.EPSG = 0 Then
                            Me.lblShapeHinweis.Text = "Das Referenzsystem für die angegebene Shape-Datei konnte nicht ermittelt werden."
                        Else
                            Me.lblShapeHinweis.Text = "Referenzsystem: " & tmpRS.Name
                        End If

                        ' ComboBox für das Region-Feld füllen
                        Me.cboShapeField.Clear()
                        ' The placeholder is the first entry and the fallback selection when the
                        ' saved column is not among this file's columns.
                        Me.cboShapeField.AddItem(tmpDefaultEintrag, tmpDefaultEintrag)

                        ' The column saved by WizardControl_Finish is restored here and nowhere
                        ' else.
                        tmpDefaultWert_ShapeField = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ShapeField", "")

                        ' Alle Spaltennamen in eine Liste füllen
                        For Each tmpColumn As System.Data.DataColumn In tmpShape.Sachdaten.Columns
                            tmpShapeFieldList.Add(tmpColumn.ColumnName)
                        Next
                        ' Die Shape-Felder alphabetisch sortieren
                        For Each tmp As String In From s In tmpShapeFieldList Order By s
                            Me.cboShapeField.AddItem(tmp, tmp)
                            ' The comparison ignores case and surrounding spaces; for example, a
                            ' saved "name" selects a column called "NAME", and the column's own
                            ' spelling is used.
                            If tmpDefaultWert_ShapeField.Trim.ToLower = tmp.Trim.ToLower Then
                                tmpDefaultEintrag = tmp
                            End If
                        Next
                        Me.cboShapeField.Value = tmpDefaultEintrag

                    End If
                    ' Reached for every shape that opened, polygon or not.
                    Me.cboShapeField.Enabled = True

                End If
            End If
        Catch ex As Exception
            ' Any failure is rethrown with a German message wrapping the original exception, so
            ' the caller sees both.
            Throw New Exception("Die Prüfung der Shape-Datei war nicht erfolgreich.", ex)
        Finally
            ' Closes the opened shape on every path, including the early Exit Sub and the
            ' exception, since this method does not use a Using block for it.
            If tmpShape IsNot Nothing Then tmpShape.Schliessen()
        End Try


    End Sub

    ''' <summary>
    ''' Opens the help topic for the selected analysis type; every topic is a key under the same
    ''' help context.
    ''' </summary>
    Private Sub WizardControl_Help(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WizardControl.Help
        ' Without an application object there is no help system, so the request is ignored.
        If _App Is Nothing Then Exit Sub

        Select Case Me.AnalysisType

            Case eAnalysisTypeBatBase.BatBaseMatrix
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "matrix")

            Case eAnalysisTypeBatBase.Beringungen_Alter_Geschlecht
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "altergeschlecht")

            Case eAnalysisTypeBatBase.Beringungen_Jahr
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "beringungjahr")

            Case eAnalysisTypeBatBase.Beringungen_Sommer_Winter
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "beringungsommerwinter")

            Case eAnalysisTypeBatBase.Beringungen_Zeitraeume
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "beringungzeitraum")

            Case eAnalysisTypeBatBase.Entfernungsauswertung
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "entfernung")

            Case eAnalysisTypeBatBase.Habides_Auswertung_Details_BL
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "habidesbundesland")

            Case eAnalysisTypeBatBase.Habides_Auswertung_Details_Shape
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "habidesshape")

            Case eAnalysisTypeBatBase.Habides_Auswertung_Zusammengefasst_BL
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "habidesbundeslandzusammengefasst")

            Case eAnalysisTypeBatBase.Habides_Auswertung_Zusammengefasst_Shape
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "habidesshapezusammengefasst")

            Case eAnalysisTypeBatBase.Laender_Auswertung
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "laenderauswertung")

            Case eAnalysisTypeBatBase.Wiederfunde_Alter_Geschlecht
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "wiederfundealtergeschlecht")

            Case eAnalysisTypeBatBase.Wiederfunde_Alter_Geschlecht_Tiere
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "wiederfundealtergeschlechtindividuen")

            Case eAnalysisTypeBatBase.Wiederfunde_Art
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "wiederfundratenart")

            Case eAnalysisTypeBatBase.Wiederfunde_Jahr
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "wiederfundratenjahre")

            Case eAnalysisTypeBatBase.Wiederfunde_Sommer_Winter
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "wiederfundesommerwinter")

            Case eAnalysisTypeBatBase.Wiederfunde_Sommer_Winter_Tiere
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "wiederfundesommerwinterindividuen")

            Case eAnalysisTypeBatBase.Wiederfunde_Zeitraeume
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "wiederfundezeitraum")

            Case eAnalysisTypeBatBase.Wiederfunde_Zeitraeume_Tiere
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "wiederfundezeitraumindividuen")

            Case Else
                ' Types without their own topic, including an empty selection, open the general
                ' context with an empty key.
                _App.System.ShowHelp(eHelpContext.BatBase_Allgemein, "")

        End Select

    End Sub

End Class
End Namespace
