' A dialog that lets the user tick data-maintenance or database service routines and hands the
' ticked ones back to the caller through WorkItems once it closes with OK. InitList fills the
' checked list from the work-item catalogue of a lazily created clsDataMaintenance. It filters the
' items by user group, by the current mode, by app edition and by app type. Writing
' IsShowServiceFunctions switches the mode and rebuilds the list. The constructor and the
' Application setter both need a non-null application, because InitForm reaches InitList and that
' reads _App.User and _App.Version.
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Public Class frmDatenpflege

#Region "Attribute + Eigenschaften"

    Private Const cRegistryName = "Assistents.frmDatenpflege"

    ' Eigenschaften
    Private _App As clsApplication = Nothing
    Private _DataMaintenance As clsDataMaintenance = Nothing

    Private _IsShowServiceFunctions As Boolean = False

    ''' <summary>
    ''' Returns the enum values stored in the Tag of each checked item, in the order of
    ''' CheckedItems. For example, ticking the first and third of five items gives a two-element
    ''' list.
    ''' </summary>
    Public ReadOnly Property WorkItems As List(Of clsDataMaintenance.eWorkItems)
        Get
            Dim rc As New List(Of clsDataMaintenance.eWorkItems)

            ' Both early exits return an empty list rather than Nothing, so callers can iterate
            ' the result without a null check.
            If lstDatenpflege.Items.Count = 0 Then
                Return rc
            ElseIf lstDatenpflege.CheckedItems.Count = 0 Then
                Return rc
            End If

            For Each ListItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstDatenpflege.CheckedItems

                rc.Add(CType(ListItem.Tag, clsDataMaintenance.eWorkItems))

            Next

            Return rc

        End Get
    End Property

    Public Property IsShowServiceFunctions As Boolean
        Get
            Return _IsShowServiceFunctions
        End Get
        Set(value As Boolean)
            ' Every assignment rebuilds the list, including assigning the same value, so any ticks
            ' already set are cleared.
            _IsShowServiceFunctions = value
            InitList()
        End Set
    End Property

    Private ReadOnly Property DataMaintenance As clsDataMaintenance
        Get
            ' Without an application there is nothing to build the helper from, so this returns
            ' Nothing and leaves the cache empty.
            If _App Is Nothing Then Return Nothing

            ' Created on first use and then reused until the Application setter clears it.
            If _DataMaintenance Is Nothing Then _DataMaintenance = New clsDataMaintenance(_App)

            Return _DataMaintenance
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' Drops the cached helper so the next access builds it against the new application
            ' before InitForm rebuilds the list.
            _DataMaintenance = Nothing
            InitForm()
        End Set
    End Property

#End Region

#Region "Initialisierungen"

    Public Sub New(Application As clsApplication)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Initialisierungen durchführen
        _App = Application
        ' Dereferences the application passed in, so the constructor needs a non-null argument.
        cmdDatenpflege.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Datenpflege)
        cmdSpecialFunctions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DatabaseServerSettings)
        cmdAllOn.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.SelectAll)
        cmdAllOff.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.UnselectAll)

        InitForm()
    End Sub


    Private Sub frmDatenpflege_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        InitList()
    End Sub

    Private Sub InitForm()
        ' Goes through the property setter, so this also runs InitList and starts the form in
        ' maintenance mode.
        IsShowServiceFunctions = False
    End Sub

    Private Sub InitList()
        Dim NewItem As ComponentFactory.Krypton.Toolkit.KryptonListItem

        With lstDatenpflege
            ' Clearing first makes each call a full rebuild and discards all previous check
            ' states.
            .Items.Clear()
            For Each WI As clsDataMaintenance.eWorkItems In DataMaintenance.AllWorkItems

                ' Hides a routine whose minimum user group compares higher than the user's group
                ' in the enum ordering.
                If DataMaintenance.WorkItemMinUserGroup(WI) > _App.User.UserGroup Then Continue For
                ' Keeps only the routines whose service-function flag equals the current mode, so
                ' the two modes never show the same routine.
                If IsShowServiceFunctions <> DataMaintenance.WorkItemIsServiceFunction(WI) Then Continue For

                Select Case _App.Version.AppEdition
                    Case eAppEdition.MultiBaseCS_Basics
                        Select Case WI
                            Case clsDataMaintenance.eWorkItems.ArchivTaskData, clsDataMaintenance.eWorkItems.DeleteTasks
                                'Funktion nur, wenn MultiBaseCS als Workflowdatenbank vorliegt. da in Basics nicht relevant,
                                'daher hier überspringen.
                                Continue For
                        End Select

                    Case Else
                        Select Case WI
                            Case clsDataMaintenance.eWorkItems.FreigabeVerlaengerung, clsDataMaintenance.eWorkItems.DeleteFreigabeVerlaengerungFromTags,
                                clsDataMaintenance.eWorkItems.FreigabeVerlaengerungDeleteOldReleases, clsDataMaintenance.eWorkItems.FreigabeVerlaengerungDeleteOldFiles,
                                clsDataMaintenance.eWorkItems.TagDelAutoReleaseExtend, clsDataMaintenance.eWorkItems.OptimizeColumnWidth

                                'Funktion nur, wenn MultiBaseCS nicht mit SDK3.5 gebaut wurde.
                                Continue For
                        End Select

                End Select

                Select Case _App.Version.AppType
                    Case eAppType.WDB
                        Select Case WI
                            Case clsDataMaintenance.eWorkItems.ClearFavouriteStructureException,
                             clsDataMaintenance.eWorkItems.CorrectStructureRoot,
                             clsDataMaintenance.eWorkItems.UpdateChangeAttributes,
                             clsDataMaintenance.eWorkItems.CorrectClassificationValues,
                             clsDataMaintenance.eWorkItems.CorrectInvalidFiles,
                             clsDataMaintenance.eWorkItems.GenerateEventLog

                                'Operation nur, wenn WorkflowDB nicht vorliegt da in diesem Fall nicht relevant, daher hier überspringen
                                Continue For
                        End Select
                End Select

                ' Reached only by routines that passed every filter above. The Tag keeps the enum
                ' value that WorkItems and the selection handler read back.
                NewItem = New ComponentFactory.Krypton.Toolkit.KryptonListItem
                With NewItem
                    .ShortText = DataMaintenance.WorkItemName(WI)
                    .Tag = WI
                End With

                .Items.Add(NewItem)
            Next
        End With

        ' The heading follows the mode that was just used to filter the list.
        If IsShowServiceFunctions = True Then
            KryptonHeader.Values.Heading = "Datenbankfunktion durchführen"
        Else
            KryptonHeader.Values.Heading = "Datenpflege durchführen"
        End If
    End Sub

#End Region

    Private Sub lstDatenpflege_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDatenpflege.SelectedIndexChanged
        Dim Item As ComponentFactory.Krypton.Toolkit.KryptonListItem

        ' The selected item can be Nothing, for example right after the list was cleared, so the
        ' exit below guards the Tag cast.
        Item = CType(lstDatenpflege.SelectedItem, ComponentFactory.Krypton.Toolkit.KryptonListItem)
        If Item Is Nothing Then Exit Sub

        With InfoLabelBar
            ' Shows the name and description of the highlighted routine. This is independent of
            ' whether it is ticked.
            .Title = DataMaintenance.WorkItemName(CType(Item.Tag, clsDataMaintenance.eWorkItems))
            .InfoText = DataMaintenance.WorkItemDescription(CType(Item.Tag, clsDataMaintenance.eWorkItems))
        End With
    End Sub

#Region "Form-Events"

    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
        ' Setting DialogResult tells a modal caller that nothing should run.
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick
        ' With nothing ticked the dialog stays open, so a caller that gets OK can rely on
        ' WorkItems being non-empty.
        If lstDatenpflege.CheckedItems.Count = 0 Then
            MessageBox.Show("Es wurden bisher keine Datenpflegeroutinen ausgewählt", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub cmdAllOn_Click(sender As Object, e As EventArgs) Handles cmdAllOn.Click
        Dim i As Integer

        ' Ticks every routine visible in the current mode only; routines filtered out are never in
        ' Items.
        For i = 0 To lstDatenpflege.Items.Count - 1
            lstDatenpflege.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub cmdAllOff_Click(sender As Object, e As EventArgs) Handles cmdAllOff.Click
        Dim i As Integer

        For i = 0 To lstDatenpflege.Items.Count - 1
            lstDatenpflege.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub cmdDatenpflege_Click(sender As Object, e As EventArgs) Handles cmdDatenpflege.Click
        IsShowServiceFunctions = False

        InitList()
    End Sub

    Private Sub cmdSpecialFunctions_Click(sender As Object, e As EventArgs) Handles cmdSpecialFunctions.Click
        ' Service functions are restricted to exactly the Admin_3 group, not just any group above
        ' the maintenance minimum.
        If _App.User.UserGroup <> eUserGroup.Admin_3 Then
            MessageBox.Show("Diese Funktion ist nur unter dem Admin-Login verfügbar.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The setter already rebuilds the list in service mode before the explicit InitList call
        ' below.
        IsShowServiceFunctions = True

        InitList()
    End Sub

    Private Sub frmDatenpflege_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        _App.System.ShowHelp(eHelpContext.Werkzeuge_Dienstprogramme, "")
        ' Cancelling stops WinForms from entering its context-help cursor mode after the help page
        ' has been opened.
        e.Cancel = True
    End Sub

#End Region

    ''' <summary>
    ''' The footer help button opens the same help context as the caption help button.
    ''' </summary>
    Private Sub FormFooterStyle_HelpButtonClick() Handles FormFooterStyle.HelpButtonClick
        _App.System.ShowHelp(eHelpContext.Werkzeuge_Dienstprogramme, "")
    End Sub
End Class
