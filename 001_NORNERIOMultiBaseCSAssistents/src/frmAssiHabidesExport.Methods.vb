' Moves derogation data between the form's input controls and the clsHabidesDerogation object held
' in _HabidesDerogation, and keeps that object's keyed lists. Reading HabidesDerogation copies
' control values into the held object, and RefreshData copies them back out to the controls.
' Setting Application stores the application, takes its Krypton manager and calls Init, which
' loads the saved file name once. AddListItem, RemoveListItem and ClearSpecies change the lists on
' _HabidesDerogation and then call RefreshList. All of these need _HabidesDerogation to be
' assigned first; the list methods return False if it is not.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.UI.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.UI
Imports ComponentFactory.Krypton.Toolkit
Imports AeroWizard
Imports Syncfusion.Grouping

Partial Public Class frmAssiHabidesExport
    Inherits System.Windows.Forms.Form

#Region "Properties"
    ''' <summary>
    ''' Each read writes the current control values into the held object before returning it. A
    ''' numeric field changes only when its text passes IsNumeric, so "12" sets 12 while "abc" keeps
    ''' the old value. CInt rounds, so "12.6" becomes 13. A number too large for Integer passes
    ''' IsNumeric but makes CInt throw, and the getter does not catch that.
    ''' </summary>
    Public Property HabidesDerogation() As clsHabidesDerogation
        Get
            '####
            Dim xEntity As clsHabidesDerogationEntity = _HabidesDerogation.Licensed
            ' Fills the Licensed entity through xEntity; the Taken block further down repeats the
            ' same fields for ActuallyTaken.
            If IsNumeric(txtCountLicensedIndividuals.Value) Then xEntity.Individuals = CInt(txtCountLicensedIndividuals.Value)
            If IsNumeric(txtCountLicensedEggs.Value) Then xEntity.Eggs = CInt(txtCountLicensedEggs.Value)
            If IsNumeric(txtCountLicensedBreeding.Value) Then xEntity.Breeding = CInt(txtCountLicensedBreeding.Value)
            If IsNumeric(txtCountLicensedNests.Value) Then xEntity.Nests = CInt(txtCountLicensedNests.Value)
            If IsNumeric(txtCountLicensedOtherNumber.Value) Then xEntity.OtherNumber = CInt(txtCountLicensedOtherNumber.Value)
            If IsNumeric(txtCountLicensedResting.Value) Then xEntity.Resting = CInt(txtCountLicensedResting.Value)
            ' OtherType is free text, so it is copied without any check, including when the box is
            ' blank.
            xEntity.OtherType = txtCountLicensedOtherType.Value
            ' xEntity is cleared here and reused for the ActuallyTaken block that follows.
            xEntity = Nothing

            '####
            xEntity = _HabidesDerogation.ActuallyTaken
            If IsNumeric(txtCountTakenIndividuals.Value) Then xEntity.Individuals = CInt(txtCountTakenIndividuals.Value)
            If IsNumeric(txtCountTakenEggs.Value) Then xEntity.Eggs = CInt(txtCountTakenEggs.Value)
            If IsNumeric(txtCountTakenBreeding.Value) Then xEntity.Breeding = CInt(txtCountTakenBreeding.Value)
            If IsNumeric(txtCountTakenNests.Value) Then xEntity.Nests = CInt(txtCountTakenNests.Value)
            If IsNumeric(txtCountTakenOtherNumber.Value) Then xEntity.OtherNumber = CInt(txtCountTakenOtherNumber.Value)
            If IsNumeric(txtCountTakenResting.Value) Then xEntity.Resting = CInt(txtCountTakenResting.Value)
            xEntity.OtherType = txtCountTakenOtherType.Value
            xEntity = Nothing

            '####
            With _HabidesDerogation.PopulationSize
                ' Population size has a different field set from the two entities: individuals,
                ' breeding pairs and an other number and type.
                If IsNumeric(txtCountPopulationIndividuals.Value) Then .Individuals = CInt(txtCountPopulationIndividuals.Value)
                If IsNumeric(txtCountPopulationBreedingPairs.Value) Then .BreedingPairs = CInt(txtCountPopulationBreedingPairs.Value)
                If IsNumeric(txtCountPopulationOtherNumber.Value) Then .OtherNumber = CInt(txtCountPopulationOtherNumber.Value)
                .OtherType = txtCountPopulationOtherType.Value
            End With

            '####
            _HabidesDerogation.Comments = txtComment.Text

            '####
            _HabidesDerogation.DerogationUserIdentity = txtUserName.Value
            ' Reference and title go to DerogationReference and DerogationUserRef; RefreshData
            ' writes them back to the same two boxes.
            _HabidesDerogation.DerogationReference = txtReferenz.Value
            _HabidesDerogation.DerogationUserRef = txtTitle.Value
            ' A non-numeric licence count leaves NumberOfLicenses as it was.
            If IsNumeric(txtNumberOfLicenses.Value) Then _HabidesDerogation.NumberOfLicenses = CInt(txtNumberOfLicenses.Value)
            _HabidesDerogation.LicensingAuthority = txtLicensingAuthority.Value
            _HabidesDerogation.AlternativesAssessed = txtAlternatives.Value

            ' Returns the same instance that was set, so the caller and the form share one object.
            Return _HabidesDerogation
        End Get
        Set(value As clsHabidesDerogation)
            ' Only stores the object and does not update the controls; RefreshData does that.
            _HabidesDerogation = value
        End Set
    End Property
    Private ReadOnly Property HabidesData() As clsHabidesData
        Get
            ' Created on first access, so the property never returns Nothing.
            If _HabidesData Is Nothing Then
                _HabidesData = New clsHabidesData
            End If
            Return _HabidesData
        End Get
    End Property
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' The application must be set before this line runs, because its System supplies the
            ' Krypton manager.
            KryptonManager = _App.System.KryptonManager
            ' Init runs only after _App is assigned, since it exits at once while _App is Nothing.
            Init()
        End Set
    End Property
    Public ReadOnly Property FileName() As String
        Get
            ' Returns whatever is in the file name box, which Init first fills from the registry.
            Return txtFileName.Value
        End Get
    End Property

#End Region

#Region "Methods"
    Public Sub Init()
        Try
            ' Makes Init run at most once after it succeeds.
            If _IsInit Then Exit Sub

            '####
            If _App Is Nothing Then Exit Sub
            ' Reads the stored "FileName" setting under the application title and cRegistryName.
            ' If this throws, the empty catch swallows the error and _IsInit stays False, so a
            ' later call tries again.
            txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle,
                                                                           cRegistryName,
                                                                           "FileName", "")

            ' Set only after the registry read has succeeded.
            _IsInit = True

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Adds Key to the list that ListType selects, skipping duplicates. It returns True both when
    ''' the key is added and when it is already there. It returns False for a non-numeric key on an
    ''' integer list, or when an exception occurs. Passing DoRefreshList False lets a caller add
    ''' many items and refresh once.
    ''' </summary>
    Public Function AddListItem(ListType As eListType, Key As String, Optional DoRefreshList As Boolean = True) As Boolean
        Try
            Select Case ListType
                Case eListType.Species
                    ' Species, Activities and Reasons hold integers, so "42" adds 42 while "abc"
                    ' returns False without changing anything. "3.7" passes this check and is
                    ' stored as 4.
                    If Not IsNumeric(Key) Then Return False
                    Dim iKey As Integer = CInt(Key)
                    ' The Contains check keeps each list free of repeats and skips the refresh
                    ' when nothing changed.
                    If Not _HabidesDerogation.SpeciesIDArt.Contains(iKey) Then
                        _HabidesDerogation.SpeciesIDArt.Add(iKey)
                        If DoRefreshList Then RefreshList(eListType.Species)
                    End If

                Case eListType.Activities
                    If Not IsNumeric(Key) Then Return False
                    Dim iKey As Integer = CInt(Key)
                    If Not _HabidesDerogation.Activities.Contains(iKey) Then
                        _HabidesDerogation.Activities.Add(iKey)
                        If DoRefreshList Then RefreshList(eListType.Activities)
                    End If

                ' Methods, Region and BioRegion store the key string as given, so "01" and "1"
                ' count as different entries.
                Case eListType.Methods
                    If Not _HabidesDerogation.Methods.Contains(Key) Then
                        _HabidesDerogation.Methods.Add(Key)
                        If DoRefreshList Then RefreshList(eListType.Methods)
                    End If

                Case eListType.Reasons
                    If Not IsNumeric(Key) Then Return False
                    Dim iKey As Integer = CInt(Key)
                    If Not _HabidesDerogation.Reasons.Contains(iKey) Then
                        _HabidesDerogation.Reasons.Add(iKey)
                        If DoRefreshList Then RefreshList(eListType.Reasons)
                    End If

                Case eListType.Region
                    If Not _HabidesDerogation.Regions.Contains(Key) Then
                        _HabidesDerogation.Regions.Add(Key)
                        If DoRefreshList Then RefreshList(eListType.Region)
                    End If

                Case eListType.BioRegion
                    If Not _HabidesDerogation.BioRegions.Contains(Key) Then
                        _HabidesDerogation.BioRegions.Add(Key)
                        If DoRefreshList Then RefreshList(eListType.BioRegion)
                    End If

            End Select

            ' A ListType without a Case also ends here and returns True.
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Mirror of AddListItem with the same key rules. A key that is not present still returns True,
    ''' and the list is refreshed only when something was actually removed.
    ''' </summary>
    Public Function RemoveListItem(ListType As eListType, Key As String, Optional DoRefreshList As Boolean = True) As Boolean
        Try
            Select Case ListType
                Case eListType.Species
                    ' Key parsing matches AddListItem, so "3.7" removes 4.
                    If Not IsNumeric(Key) Then Return False
                    Dim iKey As Integer = CInt(Key)
                    If _HabidesDerogation.SpeciesIDArt.Contains(iKey) Then
                        _HabidesDerogation.SpeciesIDArt.Remove(iKey)
                        If DoRefreshList Then RefreshList(eListType.Species)
                    End If

                Case eListType.Activities
                    If Not IsNumeric(Key) Then Return False
                    Dim iKey As Integer = CInt(Key)
                    If _HabidesDerogation.Activities.Contains(iKey) Then
                        _HabidesDerogation.Activities.Remove(iKey)
                        If DoRefreshList Then RefreshList(eListType.Activities)
                    End If

                Case eListType.Methods
                    If _HabidesDerogation.Methods.Contains(Key) Then
                        _HabidesDerogation.Methods.Remove(Key)
                        If DoRefreshList Then RefreshList(eListType.Methods)
                    End If

                Case eListType.Reasons
                    If Not IsNumeric(Key) Then Return False
                    Dim iKey As Integer = CInt(Key)
                    If _HabidesDerogation.Reasons.Contains(iKey) Then
                        _HabidesDerogation.Reasons.Remove(iKey)
                        If DoRefreshList Then RefreshList(eListType.Reasons)
                    End If

                Case eListType.Region
                    If _HabidesDerogation.Regions.Contains(Key) Then
                        _HabidesDerogation.Regions.Remove(Key)
                        If DoRefreshList Then RefreshList(eListType.Region)
                    End If

                Case eListType.BioRegion
                    If _HabidesDerogation.BioRegions.Contains(Key) Then
                        _HabidesDerogation.BioRegions.Remove(Key)
                        If DoRefreshList Then RefreshList(eListType.BioRegion)
                    End If

            End Select

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Empties the list chosen by ListType, not only species. It refreshes unconditionally, because
    ''' there is no DoRefreshList option.
    ''' </summary>
    Public Function ClearSpecies(ListType As eListType) As Boolean
        Try
            Select Case ListType
                Case eListType.Species
                    _HabidesDerogation.SpeciesIDArt.Clear()
                    RefreshList(eListType.Species)

                Case eListType.Activities
                    _HabidesDerogation.Activities.Clear()
                    RefreshList(eListType.Activities)

                Case eListType.Methods
                    _HabidesDerogation.Methods.Clear()
                    RefreshList(eListType.Methods)

                Case eListType.Reasons
                    _HabidesDerogation.Reasons.Clear()
                    RefreshList(eListType.Reasons)

                Case eListType.Region
                    _HabidesDerogation.Regions.Clear()
                    RefreshList(eListType.Region)

                Case eListType.BioRegion
                    _HabidesDerogation.BioRegions.Clear()
                    RefreshList(eListType.BioRegion)

            End Select

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reverse of the HabidesDerogation getter: it writes the object's values into the controls,
    ''' with numbers converted through CStr. Running the getter afterwards reads the same values
    ''' back. An exception stops at the failing line, and the empty catch leaves the remaining
    ''' controls unchanged.
    ''' </summary>
    Private Sub RefreshData()
        Try

            '[1] LICENSED
            Dim xEntity As clsHabidesDerogationEntity = _HabidesDerogation.Licensed
            ' Fills the Licensed boxes from the Licensed entity.
            txtCountLicensedIndividuals.Value = CStr(xEntity.Individuals)
            txtCountLicensedEggs.Value = CStr(xEntity.Eggs)
            txtCountLicensedBreeding.Value = CStr(xEntity.Breeding)
            txtCountLicensedNests.Value = CStr(xEntity.Nests)
            txtCountLicensedOtherNumber.Value = CStr(xEntity.OtherNumber)
            txtCountLicensedResting.Value = CStr(xEntity.Resting)
            txtCountLicensedOtherType.Value = xEntity.OtherType
            xEntity = Nothing

            '[2] TAKEN
            xEntity = _HabidesDerogation.ActuallyTaken
            ' Fills the Taken boxes from the ActuallyTaken entity, in the same field order.
            txtCountTakenIndividuals.Value = CStr(xEntity.Individuals)
            txtCountTakenEggs.Value = CStr(xEntity.Eggs)
            txtCountTakenBreeding.Value = CStr(xEntity.Breeding)
            txtCountTakenNests.Value = CStr(xEntity.Nests)
            txtCountTakenOtherNumber.Value = CStr(xEntity.OtherNumber)
            txtCountTakenResting.Value = CStr(xEntity.Resting)
            txtCountTakenOtherType.Value = xEntity.OtherType
            xEntity = Nothing

            '[3] Population Data
            With _HabidesDerogation.PopulationSize
                ' These are the population fields the getter reads with IsNumeric.
                txtCountPopulationIndividuals.Value = CStr(.Individuals)
                txtCountPopulationBreedingPairs.Value = CStr(.BreedingPairs)
                txtCountPopulationOtherNumber.Value = CStr(.OtherNumber)
                txtCountPopulationOtherType.Value = .OtherType
            End With

            '[4] Kommentare & Identifikation
            txtComment.Text = _HabidesDerogation.Comments
            ' Identification fields map back to the same boxes the getter reads, which keeps a
            ' round trip consistent.
            txtUserName.Value = _HabidesDerogation.DerogationUserIdentity
            txtReferenz.Value = _HabidesDerogation.DerogationReference
            txtTitle.Value = _HabidesDerogation.DerogationUserRef
            txtNumberOfLicenses.Value = CStr(_HabidesDerogation.NumberOfLicenses)
            txtLicensingAuthority.Value = _HabidesDerogation.LicensingAuthority
            txtAlternatives.Value = _HabidesDerogation.AlternativesAssessed


        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
