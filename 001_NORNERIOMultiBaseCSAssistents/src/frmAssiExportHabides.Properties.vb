' Hosts the wizard form that gathers the settings of one derogation record for a Habides export
' and checks them page by page. The record lives in a single clsHabidesDerogation instance: the
' page handlers read its selection lists, and the HabidesDerogation getter writes the form's input
' controls into it each time it is read. Each commit handler cancels the move to the next wizard
' page while its rule is unmet. Assigning the Application property after construction runs Init,
' but the constructor itself does not.
Imports System.Text.Encoding
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports AeroWizard
Imports DotSpatial.Data
Imports KryptonToolkit = ComponentFactory.Krypton.Toolkit

Partial Public Class frmAssiExportHabides
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' WithEvents lets handlers in other parts of this partial class attach to these lists, panels
    ''' and headers with Handles clauses.
    ''' </summary>
    Private WithEvents lstSpecies As KryptonToolkit.KryptonListBox
    Private WithEvents PanelSpecies As KryptonToolkit.KryptonPanel
    Private WithEvents HeaderSpecies As KryptonToolkit.KryptonHeader
    Private WithEvents PanelRegions As KryptonToolkit.KryptonPanel
    Private WithEvents lstRegions As KryptonToolkit.KryptonListBox
    Private WithEvents HeaderRegions As KryptonToolkit.KryptonHeader
    Private WithEvents PanelBioReg As KryptonToolkit.KryptonPanel
    Private WithEvents lstBioReg As KryptonToolkit.KryptonListBox
    Private WithEvents HeaderBioReg As KryptonToolkit.KryptonHeader
    Private WithEvents PanelActivities As KryptonToolkit.KryptonPanel
    Private WithEvents lstActivities As KryptonToolkit.KryptonListBox
    Private WithEvents HeaderActivities As KryptonToolkit.KryptonHeader
    Private WithEvents PanelMethods As KryptonToolkit.KryptonPanel
    Private WithEvents lstMethods As KryptonToolkit.KryptonListBox
    Private WithEvents HeaderMethods As KryptonToolkit.KryptonHeader
    Private WithEvents PanelReasons As KryptonToolkit.KryptonPanel
    Private WithEvents lstReasons As KryptonToolkit.KryptonListBox
    Private WithEvents HeaderReasons As KryptonToolkit.KryptonHeader
    Private WithEvents PanelCountLicensed As KryptonToolkit.KryptonPanel
    Private WithEvents HeaderCountLicensed As KryptonToolkit.KryptonHeader
    Private WithEvents PanelCountTaken As KryptonToolkit.KryptonPanel
    Private WithEvents HeaderCountTaken As KryptonToolkit.KryptonHeader
    Private WithEvents PanelCountPopulation As KryptonToolkit.KryptonPanel
    Private WithEvents HeaderCountPopulation As KryptonToolkit.KryptonHeader
    Private WithEvents KryptonPanel1 As KryptonToolkit.KryptonPanel
    Private WithEvents HeaderFileName As KryptonToolkit.KryptonHeader
    Private WithEvents PanelRemark As KryptonToolkit.KryptonPanel
    Private WithEvents txtComment As KryptonToolkit.KryptonTextBox
    Private WithEvents HeaderRemark As KryptonToolkit.KryptonHeader
    Private WithEvents KryptonPanel2 As KryptonToolkit.KryptonPanel
    Private WithEvents KryptonHeader1 As KryptonToolkit.KryptonHeader
    Private WithEvents KryptonPanel3 As KryptonToolkit.KryptonPanel
    Private WithEvents KryptonHeader2 As KryptonToolkit.KryptonHeader
    Private WithEvents KryptonPanel4 As KryptonToolkit.KryptonPanel
    Private WithEvents KryptonHeader3 As KryptonToolkit.KryptonHeader
    ''' <summary>
    ''' The context menu strip is created together with the form, so it exists before
    ''' InitializeComponent runs in the constructor.
    ''' </summary>
    Private WithEvents _ContextMenu As New System.Windows.Forms.ContextMenuStrip

#Region "Konstruktor"
    ''' <summary>
    ''' Stores the application object directly in _App, so Init is not triggered here, unlike when
    ''' the Application property is assigned.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        InitializeComponent()
        _App = Application
    End Sub
#End Region

#Region "Eigenschaften - public"
    ''' <summary>
    ''' Reading this property is not side-effect free, because it overwrites the held record's
    ''' counts, texts and licence data from the current control values before returning it.
    ''' </summary>
    Public Property HabidesDerogation As clsHabidesDerogation
        Get
            With _HabidesDerogation.Licensed
                ' A count is overwritten only when its box holds a number, so an empty or
                ' non-numeric box leaves the record's earlier value in place, for example a 0 from
                ' a new record or a value from an assigned record.
                If clsGlobalFunctions.IsNumber(txtCountLicensedIndividuals.Value) Then .Individuals = CInt(txtCountLicensedIndividuals.Value)
                If clsGlobalFunctions.IsNumber(txtCountLicensedEggs.Value) Then .Eggs = CInt(txtCountLicensedEggs.Value)
                If clsGlobalFunctions.IsNumber(txtCountLicensedBreeding.Value) Then .Breeding = CInt(txtCountLicensedBreeding.Value)
                If clsGlobalFunctions.IsNumber(txtCountLicensedNests.Value) Then .Nests = CInt(txtCountLicensedNests.Value)
                If clsGlobalFunctions.IsNumber(txtCountLicensedOtherNumber.Value) Then .OtherNumber = CInt(txtCountLicensedOtherNumber.Value)
                If clsGlobalFunctions.IsNumber(txtCountLicensedResting.Value) Then .Resting = CInt(txtCountLicensedResting.Value)
                ' The free-text type label has no numeric guard, so it is copied every time, even
                ' when empty.
                .OtherType = txtCountLicensedOtherType.Value
            End With

            With _HabidesDerogation.ActuallyTaken
                If clsGlobalFunctions.IsNumber(txtCountTakenIndividuals.Value) Then .Individuals = CInt(txtCountTakenIndividuals.Value)
                If clsGlobalFunctions.IsNumber(txtCountTakenEggs.Value) Then .Eggs = CInt(txtCountTakenEggs.Value)
                If clsGlobalFunctions.IsNumber(txtCountTakenBreeding.Value) Then .Breeding = CInt(txtCountTakenBreeding.Value)
                If clsGlobalFunctions.IsNumber(txtCountTakenNests.Value) Then .Nests = CInt(txtCountTakenNests.Value)
                If clsGlobalFunctions.IsNumber(txtCountTakenOtherNumber.Value) Then .OtherNumber = CInt(txtCountTakenOtherNumber.Value)
                If clsGlobalFunctions.IsNumber(txtCountTakenResting.Value) Then .Resting = CInt(txtCountTakenResting.Value)
                .OtherType = txtCountTakenOtherType.Value
            End With

            With _HabidesDerogation.PopulationSize
                If clsGlobalFunctions.IsNumber(txtCountPopulationIndividuals.Value) Then .Individuals = CInt(txtCountPopulationIndividuals.Value)
                If clsGlobalFunctions.IsNumber(txtCountPopulationBreedingPairs.Value) Then .BreedingPairs = CInt(txtCountPopulationBreedingPairs.Value)
                If clsGlobalFunctions.IsNumber(txtCountPopulationOtherNumber.Value) Then .OtherNumber = CInt(txtCountPopulationOtherNumber.Value)
                .OtherType = txtCountPopulationOtherType.Value
            End With

            ' The remark is taken from the text box's Text, while the other fields below are taken
            ' from the wizard controls' Value.
            _HabidesDerogation.Comments = txtComment.Text
            _HabidesDerogation.DerogationUserIdentity = txtUserName.Value
            _HabidesDerogation.DerogationReference = txtReferenz.Value
            _HabidesDerogation.DerogationUserRef = txtTitle.Value
            _HabidesDerogation.NumberOfLicenses = CInt(txtNumberOfLicenses.Value)
            _HabidesDerogation.LicensingAuthority = txtLicensingAuthority.Value
            _HabidesDerogation.AlternativesAssessed = txtAlternatives.Value
            ' The same instance held in _HabidesDerogation is returned, so changes the caller
            ' makes to it are seen by the page handlers and by later reads.
            Return _HabidesDerogation
        End Get
        Set(value As clsHabidesDerogation)
            ' Replaces the held record, so later reads write the controls into this object, and
            ' the commit checks use its selection lists.
            _HabidesDerogation = value
        End Set
    End Property
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' Assigning the application reruns Init each time, not only the first time.
            Call Init()
        End Set
    End Property
    Public ReadOnly Property FileName As String
        Get
            ' Returned as typed, without the trim used by the file page check, so surrounding
            ' spaces stay in the name.
            Return txtFileName.Value
        End Get
    End Property
#End Region

#Region "Eigenschaften - private"
    ''' <summary>
    ''' Created together with the form so the page checks and the getter have a record to work on
    ''' even if no record was ever assigned.
    ''' </summary>
    Private _HabidesDerogation As clsHabidesDerogation = New clsHabidesDerogation

    Private ReadOnly Property HabidesData As clsHabidesData
        Get
            ' Lazily created on first access and then reused for the life of the form.
            If _HabidesData Is Nothing Then _HabidesData = New clsHabidesData
            Return _HabidesData
        End Get
    End Property
#End Region

#Region "Ereignisse"


    Private Sub Page_File_Commit(sender As Object, e As WizardPageConfirmEventArgs) Handles PageFile.Commit
        ' Trimming makes a name made only of spaces count as missing.
        If txtFileName.Value.Trim = "" Then
            MessageBox.Show("Bitte geben Sie eine Ausgabe-Datei für den Export an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Cancelling the commit keeps the wizard on the file page until a name is given.
            e.Cancel = True
            Exit Sub
        End If

        ' Only a name that passed the check is saved as the form setting "FileName" under
        ' cRegistryName.
        Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileName", txtFileName.Value)
    End Sub

    Private Sub PageSpecies_Commit(sender As Object, e As WizardPageConfirmEventArgs) Handles PageSpecies.Commit
        ' The species selection is read from the record rather than from lstSpecies, so it counts
        ' only species already added to SpeciesIDArt.
        If _HabidesDerogation.SpeciesIDArt.Count = 0 Then
            Call MessageBox.Show("Bitte wählen Sie mindestens eine Art für den Export aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    Private Sub PageRegions_Commit(sender As Object, e As WizardPageConfirmEventArgs) Handles PageRegions.Commit
        ' Biogeographic regions are checked before regions, so when both lists are empty only the
        ' first message appears on that attempt.
        If _HabidesDerogation.BioRegions.Count = 0 Then
            Call MessageBox.Show("Bitte wählen Sie mindestens eine Biogeographische Region für den Export aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
            Exit Sub
        End If

        ' This check is reached only once at least one biogeographic region is selected.
        If _HabidesDerogation.Regions.Count = 0 Then
            Call MessageBox.Show("Bitte wählen Sie mindestens eine Region für den Export aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
            Exit Sub
        End If

    End Sub

#End Region

End Class
