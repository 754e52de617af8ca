' Runs a wizard dialog that collects the settings for a BatBase analysis and keeps them between
' sessions. The constructor fills the combo boxes and the federal-state list, then restores the
' last used values through the registry helper; the Finish handler writes them back under the same
' application and section names. RefreshDesign links the pages that follow the data-filter page
' according to the chosen analysis type. CheckPage validates the current page before Next or
' Finish may proceed. The public read-only properties turn the control values into typed settings,
' with fallbacks for blank or unparsable input.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Data
Public Class frmAssiAnalysisBatBase

  ''' <summary>
  ''' Application object that supplies the registry helper, the icon resources and the help system;
  ''' the constructor assigns it, and the help handler does nothing while it is Nothing.
  ''' </summary>
  Private _App As clsApplication = Nothing
  ''' <summary>
  ''' Section name for every setting read in the constructor and the browse handler and written in
  ''' the Finish handler, so reads and writes must keep using this same name.
  ''' </summary>
  Private Const cRegistryName As String = "Assistents.frmAssiAnalysisBatBase"
  ''' <summary>
  ''' Application key for the registry helper, also used as the caption of every message box and of
  ''' the input and file dialogs.
  ''' </summary>
  Private Const cApplicationName As String = "MultiBaseCS"

  ''' <summary>
  ''' The combo only holds enum values above zero, as the constructor fills it, so a zero-valued
  ''' member never comes back from here.
  ''' </summary>
  Public ReadOnly Property AnalysisType() As clsEnums.eAnalysisTypeBatBase
    Get
      Return cboAuswertungType.Value
    End Get
  End Property
  Public ReadOnly Property DataSourceModus As clsEnums.eDataSourceMode
    Get
      ' Only the database option is tested, so every other option state is reported as
      ' ActiveFilter.
      If optDataBase.Checked Then Return clsEnums.eDataSourceMode.DataBase Else Return clsEnums.eDataSourceMode.ActiveFilter
    End Get
  End Property
  Public ReadOnly Property Bundeslaender As List(Of Integer)
    Get
      ' Builds the result in list order from the Tag of each checked item, which holds the state's
      ' enum value; it returns an empty list when nothing is checked.
      Dim L As New List(Of Integer)
      Dim Item As ComponentFactory.Krypton.Toolkit.KryptonListItem

      'Bundesländer
      For i As Integer = 0 To Me.lstBundeslaender.Items.Count - 1
        If Not Me.lstBundeslaender.GetItemChecked(i) Then Continue For
        Item = Me.lstBundeslaender.Items(i)
        L.Add(CInt(Item.Tag))
      Next

      Return L
    End Get
  End Property

  Public ReadOnly Property Zeitraum_Wiederfund As clsEnums.eBatBaseZeitraum
    Get
      Return cboWiederfund.Value
    End Get
  End Property

  Public ReadOnly Property Zeitraum_Beringung As clsEnums.eBatBaseZeitraum
    Get
      Return cboBeringung.Value
    End Get
  End Property

  Public ReadOnly Property UseAllDataFromRingnummer As Boolean
    Get
      Return chkBatBase_UseAllDataFromRingnummer.Checked
    End Get
  End Property
  Public ReadOnly Property JoinWinter As Boolean
    Get
      Return chkBatBase_JoinWinter.Checked
    End Get
  End Property
  Public ReadOnly Property ResultPercent As Boolean
    Get
      Return chkBatBase_ResultPercent.Checked
    End Get
  End Property
  Public ReadOnly Property UseAnsprechberinger As Boolean
    Get
      Return chkBatBase_UseAnsprechberinger.Checked
    End Get
  End Property
  Public ReadOnly Property StartJahr As Integer
    Get
      ' Blank or non-numeric text gives 0 rather than an exception, so a 0 here means no start
      ' year was entered.
      If Not IsNumber(txtStartJahr.Value) Then Return 0
      Return CInt(txtStartJahr.Value)
    End Get
  End Property
  Public ReadOnly Property EndJahr As Integer
    Get
      ' Same rule as StartJahr: text that IsNumber rejects gives 0.
      If Not IsNumber(txtEndJahr.Value) Then Return 0
      Return CInt(txtEndJahr.Value)
    End Get
  End Property

  Public ReadOnly Property Zeitraum_ModusBeriWF As clsEnums.eBatBaseZeitraumModusBeriWF
    Get
      Return cboBeringungZuWiederfund.Value
    End Get
  End Property
  Public ReadOnly Property ShapeFile As String
    Get
      Return txtShapeFile.Value
    End Get
  End Property
  Public ReadOnly Property ShapeField As String
    Get
      Return cboShapeField.Value
    End Get
  End Property

  Public ReadOnly Property UseArtensteckbrief As Boolean
    Get
      ' Mode 2 is the "Nach Artensteckbrief" item the constructor adds to cboZeitraumModus.
      If cboZeitraumModus.Value = 2 Then Return True
      Return False
    End Get
  End Property
  Public ReadOnly Property WinterEnde As Date?
    Get
      ' Dates only count in mode 3 (user-defined dates). Text that is not a full date is retried
      ' with "2000" appended, so a day-month entry such as "31.03." becomes "31.03.2000" under a
      ' day.month.year culture; the year part is then always 2000.
      If cboZeitraumModus.Value <> 3 Then Return Nothing
      If IsDate(txtWinterEnde.Value) Then Return CDate(txtWinterEnde.Value)
      ' CheckPage accepts exactly these two forms for the data-filter page, so after a successful
      ' Next this getter returns a date.
      If IsDate(txtWinterEnde.Value & "2000") Then Return CDate(txtWinterEnde.Value & "2000")

      Return Nothing
    End Get
  End Property
  Public ReadOnly Property WinterStart As Date?
    Get
      ' Follows the same mode-3 and appended-"2000" rules as WinterEnde.
      If cboZeitraumModus.Value <> 3 Then Return Nothing
      If IsDate(txtWinterStart.Value) Then Return CDate(txtWinterStart.Value)
      If IsDate(txtWinterStart.Value & "2000") Then Return CDate(txtWinterStart.Value & "2000")

      Return Nothing
    End Get
  End Property
  Public ReadOnly Property Zeitraeume As List(Of String)
    Get
      Dim L As New List(Of String)

      For Each Z As String In Me.lstZeitraeume.Items
        ' Every space is removed from each entry, so "1990 - 2000" is returned as "1990-2000".
        L.Add(Z.Replace(" ", "").Trim)
      Next

      Return L
    End Get
  End Property
  ''' <summary>
  ''' InitializeComponent must run before any control is touched, and _App must be set before the
  ''' icons and saved settings are loaded. Each combo is filled before its saved value is assigned,
  ''' so the value can match an existing item.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)

    ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    _App = Application

    ' The wizard buttons are relabelled in German to match the other captions.
    With Me.WizardControl
      .CancelButton.Text = "&Abbrechen"
      .FinishButton.Text = "&Fertigstellen"
    End With

    With Me.WizardControl.HelpButton
      .Text = "&Hilfe"
      .Visible = True
      .Enabled = True
    End With

    Me.cmdJahrClear.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.DeleteMap)
    Me.cmdJahrRemove.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FileRemove)

    With Me.Page_Type
      .Description = "Wählen Sie hier den Typ für Ihre Auswertung aus."
      .Title = "BatBase Auswertung auswählen"
    End With
    With Me.Page_Datasource
      .Description = "Legen Sie hier weitere Optionen fest."
      .Title = "Wählen Sie hier aus, welche Beobachtungen Sie für die Auswertung" & vbNewLine &
               "verwenden möchten."
    End With
    With Me.Page_DataFilter
      .Description = "Wählen Sie hier aus, welche Beobachtungen für die Auswertung" & vbNewLine &
                     "berücksichtigt werden sollen."
      .Title = "Datenfilter auswählen"
    End With
    With Me.Page_Zeitraeume
      .Description = "Hier können Sie die Zeiträume für die Auswertung festlegen."
      .Title = "Zeiträume"
    End With
    With Me.Page_StartEndJahr
      .Description = "Hier können Sie das Start- und Endjahr für die Auswertung festlegen."
      .Title = "Start- und Endjahr"
    End With
    With Me.Page_Bundeslaenderauswahl
      .Description = "Wählen Sie hier die Bundesländer für Ihre Auswertung aus."
      .Title = "Bundeslandauswahl"
    End With
    With Me.Page_ShapeFile
      .Description = "Hier können Sie eine Shape-Datei zur räumlichen Zuordnung " & vbNewLine &
                     "der Beobachtungen für die Auswertung auswählen."
      .Title = "Shape-Datei auswählen"
    End With

    ' Help is switched on for every page so the wizard's help button raises the Help event on any
    ' page.
    Me.Page_Bundeslaenderauswahl.HelpVisible = True
    Me.Page_DataFilter.HelpVisible = True
    Me.Page_DataFilter.HelpVisible = True
    Me.Page_Datasource.HelpVisible = True
    Me.Page_ShapeFile.HelpVisible = True
    Me.Page_StartEndJahr.HelpVisible = True
    Me.Page_Type.HelpVisible = True
    Me.Page_Zeitraeume.HelpVisible = True
    Me.Page_Bundeslaenderauswahl.HelpEnabled = True
    Me.Page_DataFilter.HelpEnabled = True
    Me.Page_DataFilter.HelpEnabled = True
    Me.Page_Datasource.HelpEnabled = True
    Me.Page_ShapeFile.HelpEnabled = True
    Me.Page_StartEndJahr.HelpEnabled = True
    Me.Page_Type.HelpEnabled = True
    Me.Page_Zeitraeume.HelpEnabled = True

    'Umschaltboxen aufbauen
    'Beringung
    With cboBeringung
      ' Sorting is switched off so the items keep the order they are added in, 0 to 2.
      .IsSorted = False
      .Clear()
      .AddItem(0, "Alle Beringungen", "", Nothing)
      .AddItem(1, "Nur Beringungen im Sommer", "", Nothing)
      .AddItem(2, "Nur Beringungen im Winter", "", Nothing)
    End With
    'Wiederfund
    With cboWiederfund
      .IsSorted = False
      .Clear()
      .AddItem(0, "Alle Wiederfunde", "", Nothing)
      .AddItem(1, "Nur Wiederfunde im Sommer", "", Nothing)
      .AddItem(2, "Nur Wiederfunde im Winter", "", Nothing)
    End With

    'Beringung zu Wiederfund
    With cboBeringungZuWiederfund
      ' Values 0 to 2 are what Zeitraum_ModusBeriWF returns; they are persisted as integers under
      ' "BeringungZuWiederfund".
      .IsSorted = False
      .Clear()
      .AddItem(0, "Alle Wiederfunde", "", Nothing)
      .AddItem(1, "Nur Wiederfunde im gleichen Zeitraum", "", Nothing)
      .AddItem(2, "Nur Wiederfunde im anderen Zeitraum", "", Nothing)
    End With

    'ZeitraumModus
    With cboZeitraumModus
      ' This combo's values start at 1. Value 2 drives UseArtensteckbrief, and value 3 enables the
      ' user-defined winter dates read by WinterStart and WinterEnde and checked by CheckPage.
      .IsSorted = False
      .Clear()
      .AddItem(1, "Starre Daten (Oktober - März)", "", Nothing)
      .AddItem(2, "Nach Artensteckbrief", "", Nothing)
      .AddItem(3, "Benutzerdefinierte Daten", "", Nothing)
    End With

    'Analysetypen
    With cboAuswertungType
      .IsSorted = False
      .Clear()

      ' Every enum member is offered except those whose value is zero or below, each labelled with
      ' its enum description.
      For Each V As clsEnums.eAnalysisTypeBatBase In [Enum].GetValues(GetType(clsEnums.eAnalysisTypeBatBase))
        If V > 0 Then .AddItem(CInt(V), clsEnums.GetEnumDescription(V), "", Nothing)
      Next
    End With

    'Bundesländer
    With Me.lstBundeslaender
      Dim Item As ComponentFactory.Krypton.Toolkit.KryptonListItem

      .Items.Clear()

      ' Hamburg and Bremen fall into the empty Case branch and get no item. The Tag keeps the
      ' integer value that Bundeslaender returns and the registry restore below matches against.
      For Each V As Integer In [Enum].GetValues(GetType(Enums.eBundeslaender))
        Select Case V
          Case Enums.eBundeslaender.Hamburg, Enums.eBundeslaender.Bremen
          Case Else
            Item = New ComponentFactory.Krypton.Toolkit.KryptonListItem(NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(CType(V, Enums.eBundeslaender)))
            Item.Tag = V
            .Items.Add(Item)
        End Select
      Next
    End With

    Me.txtWinterEnde.Enabled = False
    Me.txtWinterStart.Enabled = False

    'frmAssiAnalysisBatBase-Settings laden
    With _App.NetObjects.Registry
      Me.txtWinterEnde.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "WinterEnde", "")
      Me.txtWinterStart.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "WinterStart", "")
      ' Booleans are stored as the text of CStr(True) or CStr(False) and converted back with
      ' CBool; the defaults apply when nothing has been saved yet.
      Me.chkBatBase_UseAllDataFromRingnummer.Checked = CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "UseAllDataFromRingnummer", CStr(True)))
      Me.chkBatBase_JoinWinter.Checked = CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "JoinWinter", CStr(True)))
      Me.chkBatBase_ResultPercent.Checked = CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "ResultPercent", CStr(False)))
      Me.chkBatBase_UseAnsprechberinger.Checked = CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "UseAnsprechberinger", CStr(False)))

      ' Combo selections are stored as integer text; the defaults are 0 for the ringing and
      ' recovery filters and 1 for the period mode and the analysis type.
      Me.cboBeringung.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "Beringung", CStr(0)))
      Me.cboWiederfund.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "Wiederfund", CStr(0)))
      Me.cboBeringungZuWiederfund.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "BeringungZuWiederfund", CStr(0)))
      Me.cboZeitraumModus.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "ZeitraumModus", CStr(1)))
      Me.cboAuswertungType.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "AuswertungType", CStr(1)))

      Me.txtStartJahr.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "StartJahr", "")
      Me.txtEndJahr.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "EndJahr", "")
      Me.txtShapeFile.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "ShapeFile", "")
    End With

    ' Periods are stored as one pipe-separated string such as "1990-2000|2001-2010"; empty pieces,
    ' such as those produced by "||", are skipped.
    Dim S = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Zeitraeume", "")
    If S.Trim <> "" Then
      For Each Z As String In S.Split("|"c)
        If Z.Trim = "" Then Continue For
        Me.lstZeitraeume.Items.Add(Z.Trim)
      Next
    End If

    ' States are stored as pipe-separated enum numbers such as "1|5". Non-numeric pieces are
    ' skipped, numbers with no list item (for example Hamburg or Bremen) check nothing, and Exit
    ' For only leaves the inner search.
    S = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Bundeslaender", "")
    If S.Trim <> "" Then
      For Each B As String In S.Split("|"c)
        If Not IsNumber(B) Then Continue For
        For i As Integer = 0 To Me.lstBundeslaender.Items.Count - 1
          Dim Item As ComponentFactory.Krypton.Toolkit.KryptonListItem = Me.lstBundeslaender.Items(i)
          If CInt(Item.Tag) = CInt(B) Then
            Me.lstBundeslaender.SetItemChecked(i, True)
            Exit For
          End If
        Next
      Next
    End If

  End Sub
  ''' <summary>
  ''' Runs only from the ValueChanged handler of cboAuswertungType. It first makes the data-filter
  ''' page the last page (Finish on, Next off); each listed group of types then extends the chain.
  ''' For example, BeringerStatistik leads DataFilter to StartEndJahr to Bundeslaenderauswahl, where
  ''' Finish is enabled. Types not listed finish on the data-filter page.
  ''' </summary>
  Private Sub RefreshDesign()

    Me.Page_DataFilter.FinishEnabled = True
    Me.Page_DataFilter.NextEnabled = False

    Select Case Me.AnalysisType
      Case clsEnums.eAnalysisTypeBatBase.BeringerIDs,
           clsEnums.eAnalysisTypeBatBase.BeringerTaxa,
           clsEnums.eAnalysisTypeBatBase.Jahresbericht

        '-> Zeiträume
        Me.Page_DataFilter.FinishEnabled = False
        ' These types end on the periods page, which the periods properties and the add/remove
        ' buttons feed.
        Me.Page_DataFilter.NextPage = Me.Page_Zeitraeume
        Me.Page_DataFilter.NextEnabled = True

        Me.Page_Zeitraeume.FinishEnabled = True
        Me.Page_Zeitraeume.PreviousPage = Me.Page_DataFilter
        Me.Page_Zeitraeume.NextEnabled = False
      Case clsEnums.eAnalysisTypeBatBase.BatsPerDecade,
           clsEnums.eAnalysisTypeBatBase.BatsPerDecadeRegion,
           clsEnums.eAnalysisTypeBatBase.BatsPerDecadeSum,
           clsEnums.eAnalysisTypeBatBase.FoundBeringungBats,
           clsEnums.eAnalysisTypeBatBase.FoundBeringungFindings,
           clsEnums.eAnalysisTypeBatBase.NotFoundBeringungCountMeansLos,
           clsEnums.eAnalysisTypeBatBase.NotFoundBeringungCount,
           clsEnums.eAnalysisTypeBatBase.NotFoundBeringungName

        '-> Start- und Endjahr
        Me.Page_DataFilter.FinishEnabled = False
        ' Decade and recovery analyses need only the year range, so Finish moves to the
        ' start/end-year page.
        Me.Page_DataFilter.NextPage = Me.Page_StartEndJahr
        Me.Page_DataFilter.NextEnabled = True

        Me.Page_StartEndJahr.FinishEnabled = True
        Me.Page_StartEndJahr.PreviousPage = Me.Page_DataFilter
        Me.Page_StartEndJahr.NextEnabled = False
      Case clsEnums.eAnalysisTypeBatBase.BeringerStatistik,
           clsEnums.eAnalysisTypeBatBase.BeringerStatistikRegion,
           clsEnums.eAnalysisTypeBatBase.BatsPerDecadeWinterKolonie

        '-> Start- und Endjahr -> Bundesländer
        Me.Page_DataFilter.FinishEnabled = False
        Me.Page_DataFilter.NextPage = Me.Page_StartEndJahr
        Me.Page_DataFilter.NextEnabled = True

        Me.Page_StartEndJahr.FinishEnabled = False
        Me.Page_StartEndJahr.PreviousPage = Me.Page_DataFilter
        ' Region statistics add the federal-state page after the year page, and only that last
        ' page enables Finish.
        Me.Page_StartEndJahr.NextPage = Me.Page_Bundeslaenderauswahl
        Me.Page_StartEndJahr.NextEnabled = True

        Me.Page_Bundeslaenderauswahl.FinishEnabled = True
        Me.Page_Bundeslaenderauswahl.PreviousPage = Me.Page_StartEndJahr
        Me.Page_Bundeslaenderauswahl.NextEnabled = False
      Case clsEnums.eAnalysisTypeBatBase.BeringerStatistikShapeRegion,
           clsEnums.eAnalysisTypeBatBase.BatsPerDecadeShapeRegion

        '-> Start- und Endjahr -> Shapefile
        Me.Page_DataFilter.FinishEnabled = False
        Me.Page_DataFilter.NextPage = Me.Page_StartEndJahr
        Me.Page_DataFilter.NextEnabled = True

        Me.Page_StartEndJahr.FinishEnabled = False
        Me.Page_StartEndJahr.PreviousPage = Me.Page_DataFilter
        ' Shape-region types end on the shape-file page, so CheckPage validates the file when
        ' Finish is pressed there.
        Me.Page_StartEndJahr.NextPage = Me.Page_ShapeFile
        Me.Page_StartEndJahr.NextEnabled = True

        Me.Page_ShapeFile.FinishEnabled = True
        Me.Page_ShapeFile.PreviousPage = Me.Page_StartEndJahr
        Me.Page_ShapeFile.NextEnabled = False
    End Select
  End Sub

  ''' <summary>
  ''' Validates the page Finish was pressed on; cancelling the event keeps the wizard open on that
  ''' page.
  ''' </summary>
  Private Sub WizardControl_BeforeFinish(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
    If Not CheckPage() Then
      e.Cancel = True
    Else
      Me.Cursor = Cursors.Default
    End If
  End Sub
  Private Sub WizardControl_CancelClick(sender As Object, e As System.EventArgs) Handles WizardControl.Cancel
    ' Marks the dialog as cancelled so nothing is saved; only the Finish handler writes settings.
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub
  Private Sub WizardControl_FinishClick(sender As Object, e As EventArgs) Handles WizardControl.Finish
    Dim ZString As New StringBuilder

    ' DialogResult is set before the settings are saved so the dialog already reports OK when
    ' Close runs.
    Me.DialogResult = DialogResult.OK

    'frmAssiAnalysisBatBase-Settings speichern
    With _App.NetObjects.Registry
      .Save34uFormSetting(cApplicationName, cRegistryName, "WinterEnde", Me.txtWinterEnde.Value)
      .Save34uFormSetting(cApplicationName, cRegistryName, "WinterStart", Me.txtWinterStart.Value)
      .Save34uFormSetting(cApplicationName, cRegistryName, "UseAllDataFromRingnummer", CStr(Me.chkBatBase_UseAllDataFromRingnummer.Checked))
      .Save34uFormSetting(cApplicationName, cRegistryName, "JoinWinter", CStr(Me.chkBatBase_JoinWinter.Checked))
      .Save34uFormSetting(cApplicationName, cRegistryName, "ResultPercent", CStr(Me.chkBatBase_ResultPercent.Checked))
      .Save34uFormSetting(cApplicationName, cRegistryName, "UseAnsprechberinger", CStr(Me.chkBatBase_UseAnsprechberinger.Checked))

      .Save34uFormSetting(cApplicationName, cRegistryName, "BeringungZuWiederfund", CStr(CInt(Me.cboBeringungZuWiederfund.Value)))
      .Save34uFormSetting(cApplicationName, cRegistryName, "Beringung", CStr(CInt(Me.cboBeringung.Value)))
      .Save34uFormSetting(cApplicationName, cRegistryName, "Wiederfund", CStr(CInt(Me.cboWiederfund.Value)))
      .Save34uFormSetting(cApplicationName, cRegistryName, "ZeitraumModus", Me.cboZeitraumModus.Value)
      .Save34uFormSetting(cApplicationName, cRegistryName, "AuswertungType", Me.cboAuswertungType.Value)

      .Save34uFormSetting(cApplicationName, cRegistryName, "StartJahr", Me.txtStartJahr.Value)
      .Save34uFormSetting(cApplicationName, cRegistryName, "EndJahr", Me.txtEndJahr.Value)
      .Save34uFormSetting(cApplicationName, cRegistryName, "ShapeFile", Me.txtShapeFile.Value)
      ' The field is saved only when its text is not blank. The placeholder "- keine Auswahl -" is
      ' not blank, so choosing it is saved as that text, and the next ValueChanged run then
      ' matches no column.
      If Me.cboShapeField.Value.Trim <> "" Then .Save34uFormSetting(cApplicationName, cRegistryName, "ShapeField", Me.cboShapeField.Value.Trim)

      'Zeiträume speichern
      For Each Z As String In Me.lstZeitraeume.Items
        ' A separator is added only once the builder holds text, so items "1990-2000" and
        ' "2001-2010" become "1990-2000|2001-2010", which the constructor splits back on "|".
        If ZString.ToString.Trim <> "" Then ZString.Append("|")
        ZString.Append(Z)
      Next
      .Save34uFormSetting(cApplicationName, cRegistryName, "Zeitraeume", ZString.ToString)

      'Bundesländer speichern
      ZString = New StringBuilder
      ' State numbers are joined the same way, so checked tags 1 and 5 are saved as "1|5".
      For Each B As Integer In Me.Bundeslaender
        If ZString.ToString.Trim <> "" Then ZString.Append("|")
        ZString.Append(B)
      Next
      .Save34uFormSetting(cApplicationName, cRegistryName, "Bundeslaender", ZString.ToString)
    End With

    Me.Close()
  End Sub
  ''' <summary>
  ''' Checks only the currently selected page, and only the data-filter and shape-file pages have
  ''' rules; every other page passes. Both BeforeNext and BeforeFinish call it, and it shows a
  ''' message box for the first rule that fails.
  ''' </summary>
  Private Function CheckPage() As Boolean
    Dim Shape As Shapefile = Nothing
    Dim SysRef As clsCoordinateSystem

    Dim PageName = Me.WizardControl.SelectedPage.Name

    If PageName = Me.Page_DataFilter.Name Then

      ' In mode 3 each winter date must parse either as a full date or with "2000" appended, the
      ' same rule the WinterStart and WinterEnde getters use.
      If Me.cboZeitraumModus.Value = 3 Then
        If Not (IsDate(Me.txtWinterStart.Value & "2000")) And Not (IsDate(Me.txtWinterStart.Value)) Then
          MessageBox.Show("Es ist kein gültiges Startdatum für das Winterquartier festgelegt.",
                          cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          Return False
        End If
        If Not (IsDate(Me.txtWinterEnde.Value & "2000")) And Not (IsDate(Me.txtWinterEnde.Value)) Then
          MessageBox.Show("Es ist kein gültiges Enddatum für das Winterquartier festgelegt.",
                          cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          Return False
        End If
      End If

    ElseIf PageName = Me.Page_ShapeFile.Name Then


      '--- Shape-Datei prüfen -----------------------------------------------

      If Not IO.File.Exists(Me.txtShapeFile.Value) Then
        MessageBox.Show("Es wurde keine gültige Shape-Datei angegeben.",
                        cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return False
      End If
      Shape = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(Me.txtShapeFile.Value)
      If Shape Is Nothing Then
        MessageBox.Show("Die Shape-Datei konnte nicht geöffnet werden.",
                        cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return False
      End If

      ' The Try block starts only after the open succeeded, so the Finally block always has a
      ' shapefile to close, including on the early returns.
      Try
      If Not Shape.FeatureType = FeatureType.Polygon Then
        MessageBox.Show("Die angegebene Shape-Datei ist keine Polygon-Shape-Datei.",
                        cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return False
      End If


      '--- Referenz-System prüfen -------------------------------------------
      SysRef = New clsCoordinateSystem

      ' The reference system is read from the projection belonging to the given .shp path; an EPSG
      ' of 0 is treated as not determined.
      SysRef.FromESRIPRJFile(Me.txtShapeFile.Value)

      If SysRef.EPSG = 0 Then
        MessageBox.Show("Das Referenzsystem für die angegebene Shape-Datei konnte nicht ermittelt werden.",
                        cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return False
      End If


      '--- Shape-Feld prüfen ------------------------------------------------
      If Not Shape.DataTable.Columns.Contains(Me.cboShapeField.Value) Then
        MessageBox.Show("Es wurde kein gültiges Shape-Feld für die Regionsbezeichnung ausgewählt.",
                        cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return False
      End If
      Finally
        Shape.Close()
      End Try
    End If

    Return True
  End Function
  Private Sub WizardControl_BeforeNext(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
    ' Moving forward is blocked while the current page fails validation.
    If Not CheckPage() Then
      e.Cancel = True
    Else
      Me.Cursor = Cursors.Default
    End If
  End Sub
  Private Sub cboAuswertungType_ValueChanged(Sender As Object) Handles cboAuswertungType.ValueChanged
    ' The page chain is rebuilt each time the analysis type changes, so the Next targets always
    ' follow the current selection.
    Call Me.RefreshDesign()
  End Sub
  Private Sub cmdJahrClear_Click(sender As Object, e As EventArgs) Handles cmdJahrClear.Click
    Me.lstZeitraeume.Items.Clear()
  End Sub
  Private Sub cmdJahrAdd_Click(sender As Object, e As EventArgs) Handles cmdJahrAdd.Click
    ' Asks for a period in the form "YYYY-YYYY". Input that does not fit is ignored without a
    ' message.
    Dim Input As New frmInputExt(cApplicationName, "Neuen Zeitraum hinzufügen:" & vbNewLine & "zb.: 1990-2000", "")
    Dim sParts() As String

    Input.Height = 150
    If Not Input.ShowDialog = DialogResult.OK Then Exit Sub

    If Input.Value.Trim = "" Then Exit Sub
    Dim S As String = Input.Value.Trim

    ' Exactly one dash is allowed: "1990-2000" splits into two parts, while "1990-95-2000" gives
    ' three and is rejected.
    sParts = S.Split("-"c)
    If sParts.Length <> 2 Then Exit Sub
    If Not IsNumber(sParts(0)) Then Exit Sub
    If Not IsNumber(sParts(1)) Then Exit Sub
    ' The start year must be earlier than the end year, and both must lie between 1900 and the
    ' current year. "2000-1990", "1990-1990" and "1899-1950" are all rejected.
    If CInt(sParts(0)) >= CInt(sParts(1)) Then Exit Sub
    If (CInt(sParts(0)) < 1900) Then Exit Sub
    If (CInt(sParts(1)) < 1900) Then Exit Sub
    If CInt(sParts(0)) > Now.Year Then Exit Sub
    If CInt(sParts(1)) > Now.Year Then Exit Sub
    ' The entry is rebuilt from the parsed integers, so it is stored as plain digits and a dash; a
    ' part such as "01990", if IsNumber accepts it, is stored as "1990".
    lstZeitraeume.Items.Add(CStr(CInt(sParts(0))) & "-" & CStr(CInt(sParts(1))))
  End Sub
  Private Sub cmdJahrRemove_Click(sender As Object, e As EventArgs) Handles cmdJahrRemove.Click
    If Me.lstZeitraeume.SelectedItems.Count = 0 Then Exit Sub
    ' Runs from the end of the selection backwards because each removal shrinks the SelectedItems
    ' collection.
    For i As Integer = Me.lstZeitraeume.SelectedItems.Count - 1 To 0 Step -1
      lstZeitraeume.Items.Remove(Me.lstZeitraeume.SelectedItems(i))
    Next
  End Sub
  Private Sub txtFileName_ButtonClick(Sender As Object) Handles txtShapeFile.ButtonClick
    Dim Dialog As New OpenFileDialog
    Dim sDir As String = ""

    With Dialog
      .Filter = "ESRI-Shape-Dateien|*.shp"
      .FilterIndex = 1

      ' The last chosen file path is stored, and only its directory is used as the starting
      ' folder; with nothing stored the initial directory stays empty.
      sDir = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "LastOpenShapeFile", "")
      If sDir <> "" Then
        Dim oFilei As New FileInfo(sDir)
        sDir = oFilei.DirectoryName
      End If

      .InitialDirectory = sDir

      .Title = cApplicationName
      .CheckPathExists = True
      .RestoreDirectory = True
      .DefaultExt = "*.shp"

      If Not .ShowDialog(Me) = DialogResult.OK Then Exit Sub
      sDir = .FileName
      If sDir = "" Then Exit Sub

      ' The chosen path is remembered before it is put into the text box, so the next browse
      ' starts in the same folder.
      _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "LastOpenShapeFile", sDir)
    End With


    Me.txtShapeFile.Value = sDir
  End Sub
  ''' <summary>
  ''' Rebuilds the field combo whenever the path changes. The combo stays empty and disabled unless
  ''' the file exists, opens, holds polygons and has a known reference system. These are the same
  ''' checks as in CheckPage, but failures are shown in the hint label instead of a message box. Any
  ''' exception is rethrown wrapped in a German message, and the file is always closed if it was
  ''' opened.
  ''' </summary>
  Private Sub txtFileName_ValueChanged(Sender As Object) Handles txtShapeFile.ValueChanged
    Dim mSysRef As New clsCoordinateSystem
    Dim mShape As Shapefile = Nothing
    Dim sSelField As String = "- keine Auswahl -"

    Try
      Me.cboShapeField.Clear()
      Me.cboShapeField.Enabled = False
      Me.lblShapeHinweis.Text = ""

      If Not IO.File.Exists(Me.txtShapeFile.Value) Then Exit Sub

      mShape = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(Me.txtShapeFile.Value)
      If mShape Is Nothing Then Exit Sub

      If Not mShape.FeatureType = FeatureType.Polygon Then
        Me.lblShapeHinweis.Text = "Die angegebene Shape-Datei ist keine Polygon-Shape-Datei."
        Exit Sub
      End If

      mSysRef.FromESRIPRJFile(Me.txtShapeFile.Value)

      If mSysRef.EPSG = 0 Then
        Me.lblShapeHinweis.Text = "Das Referenzsystem für die angegebene Shape-Datei konnte nicht ermittelt werden."
        Exit Sub
      End If

      ' On success the label shows the name of the reference system that was found.
      Me.lblShapeHinweis.Text = "Referenzsystem: " & mSysRef.Name

      '--- Shape-Felder suchen ----------------------------------------------
      Me.cboShapeField.Clear()
      'Feldnamen-Combobox laden
      Me.cboShapeField.IsSorted = True
      ' The placeholder stays selected when no saved field matches a column.
      Me.cboShapeField.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)

      Dim sLastSelField = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ShapeField", "")
      For Each Col As System.Data.DataColumn In mShape.DataTable.Columns
        Me.cboShapeField.AddItem(Col.ColumnName, Col.ColumnName, "", Nothing)
        ' The saved field is matched after trimming and lower-casing both sides, so a saved "name"
        ' selects the column "NAME" with the column's own spelling.
        If sLastSelField.Trim.ToLower = Col.ColumnName.Trim.ToLower Then sSelField = Col.ColumnName
      Next

      Me.cboShapeField.Value = sSelField
      Me.cboShapeField.Enabled = True

    Catch ex As Exception
      Throw New Exception("Die Prüfung der Shape-Datei war nicht erfolgreich.", ex)
    Finally
      If mShape Is Nothing Then
      Else
        mShape.Close()
      End If
    End Try
  End Sub
  Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
    If _App Is Nothing Then Exit Sub

    ' Every branch, including Case Else, opens the same general help context with an empty topic,
    ' so the selected type does not yet change which help is shown.
    Select Case Me.AnalysisType
      Case clsEnums.eAnalysisTypeBatBase.DatasourceSelection
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.NotFoundBeringungCountMeansLos
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.BatsPerDecadeRegion
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.BatsPerDecadeSum
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.BeringerIDs
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.NotKnownText
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.BeringerStatistikRegion
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.BeringerStatistikShapeRegion
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.BatsPerDecadeWinterKolonie
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.BatsPerDecadeShapeRegion
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.BeringerStatistik
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.NotFoundBeringungCount
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.NotFoundBeringungName
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.Bundeslaenderauswahl
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.BatsPerDecade
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.FoundBeringungBats
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.FoundBeringungFindings
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.BeringerTaxa
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case clsEnums.eAnalysisTypeBatBase.Jahresbericht
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
      Case Else
        _App.System.ShowHelp(clsEnums.eHelpContext.Allgemeines, "")
    End Select
  End Sub

  Private Sub frmAssiAnalysisBatBase_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
    ' Routes the form's own help button to the wizard help; e.Cancel stops the default help action
    ' of the form.
    Call Me.WizardControl_Help(Nothing, Nothing)
    e.Cancel = True
  End Sub

  ''' <summary>
  ''' Shrinks the description label to fit beside the header picture. It leaves 97 logical units
  ''' when a picture is shown and 30 otherwise, and LogicalToDeviceUnits scales these by DPI, so 97
  ''' becomes about 194 pixels at 200% scaling.
  ''' </summary>
  Private Sub frmAssiAnalysisBatBase_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    If Me.PictureBox.Image Is Nothing Then
      Me.lblDescription.Size = New Size(Me.GradientPanel.Width - Me.LogicalToDeviceUnits(30), Me.LogicalToDeviceUnits(35))
    Else
      Me.lblDescription.Size = New Size(Me.GradientPanel.Width - Me.LogicalToDeviceUnits(97), Me.LogicalToDeviceUnits(35))
    End If
  End Sub

End Class
