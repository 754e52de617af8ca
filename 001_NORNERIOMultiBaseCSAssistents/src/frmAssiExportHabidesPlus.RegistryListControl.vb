' Defines the list types that pick one of the wizard's ID lists, the remove handlers for the lists
' other than species, and the storage of every wizard input in the registry. SaveToRegistry writes
' each field under a named key, and LoadFromRegistry reads the same keys back with defaults. ID
' lists pass through IDListToString and StringToIDList, which share one comma-separated format.
' Saving runs before each wizard step, and loading runs when the form loads, before the list boxes
' are filled. A key renamed in only one of the two methods loses that value on the next start.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class frmAssiExportHabidesPlus
    Inherits KryptonForm

    ''' <summary>
    ''' Tells RemoveListItem and RefreshList which list a call refers to.
    ''' </summary>
    Public Enum eListType
        ''' <summary>
        ''' Values run from 1 to 8. The load handler fills one box per value, and IDList and ListBox
        ''' send any value without its own case to the transport list.
        ''' </summary>
        Species = 1
        Region = 2
        Grund = 3
        Begruendung = 4
        Taetigkeit = 5
        WeitereTaetigkeit = 6
        Methoden = 7
        Befoerderungsmittel = 8
    End Enum

#Region "ListControl"

    ''' <summary>
    ''' Removes the selected regions. The other remove handlers below follow the same pattern, each
    ''' for its own list type.
    ''' </summary>
    Private Sub cmdRemoveRegion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveRegion.Click

        Dim hasRemoved As Boolean = False
        ' An empty selection leaves at once, so no refresh is attempted.
        If lstRegionen.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Selected items whose Tag is not numeric stay in the list. If none of the selected items
        ' has a numeric tag, nothing is removed and the list is not refreshed.
        For Each tItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstRegionen.SelectedItems
            If clsGlobalFunctions.IsNumber(tItem.Tag) Then
                ' CStr(CInt(...)) turns the tag into a plain integer string, so a tag of "007" is
                ' passed on as "7". False is passed for each single removal, and the list is
                ' refreshed only once, after the loop.
                RemoveListItem(eListType.Region, CStr(CInt(tItem.Tag)), False)
                ' Set for each numeric tag even when the ID is no longer in the list, because the
                ' result of RemoveListItem is not checked.
                hasRemoved = True
            End If
        Next

        If hasRemoved Then
            RefreshList(eListType.Region)
        End If
    End Sub


    ''' <summary>
    ''' Follows the same steps as the region handler, for the list of reasons.
    ''' </summary>
    Private Sub cmdRemoveGrund_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveGrund.Click

        Dim hasRemoved As Boolean = False
        If lstGrund.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Only the ID list changes during the loop. The box items, and with them SelectedItems,
        ' stay unchanged until RefreshList runs after the loop.
        For Each tItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstGrund.SelectedItems
            If clsGlobalFunctions.IsNumber(tItem.Tag) Then
                RemoveListItem(eListType.Grund, CStr(CInt(tItem.Tag)), False)
                hasRemoved = True
            End If
        Next

        If hasRemoved Then
            RefreshList(eListType.Grund)
        End If

    End Sub

    ''' <summary>
    ''' Same steps for the legal grounds list.
    ''' </summary>
    Private Sub cmdRemoveBegruendung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveBegruendung.Click

        Dim hasRemoved As Boolean = False
        If lstBegruendung.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        For Each tItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstBegruendung.SelectedItems
            If clsGlobalFunctions.IsNumber(tItem.Tag) Then
                RemoveListItem(eListType.Begruendung, CStr(CInt(tItem.Tag)), False)
                hasRemoved = True
            End If
        Next

        If hasRemoved Then
            RefreshList(eListType.Begruendung)
        End If

    End Sub

    ''' <summary>
    ''' Same steps for the means of transport list.
    ''' </summary>
    Private Sub cmdRemoveBefoerderungsmittel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveBefoerderungsmittel.Click

        Dim hasRemoved As Boolean = False
        If lstBefoerderungsmittel.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        For Each tItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstBefoerderungsmittel.SelectedItems
            If clsGlobalFunctions.IsNumber(tItem.Tag) Then
                RemoveListItem(eListType.Befoerderungsmittel, CStr(CInt(tItem.Tag)), False)
                hasRemoved = True
            End If
        Next

        If hasRemoved Then
            RefreshList(eListType.Befoerderungsmittel)
        End If

    End Sub

    ''' <summary>
    ''' Same steps for the methods list.
    ''' </summary>
    Private Sub cmdRemoveMethode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveMethode.Click

        Dim hasRemoved As Boolean = False
        If lstMethoden.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        For Each tItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstMethoden.SelectedItems
            If clsGlobalFunctions.IsNumber(tItem.Tag) Then
                RemoveListItem(eListType.Methoden, CStr(CInt(tItem.Tag)), False)
                hasRemoved = True
            End If
        Next

        If hasRemoved Then
            RefreshList(eListType.Methoden)
        End If

    End Sub
    ''' <summary>
    ''' Same steps for the main activities. This list and the further activities list below keep
    ''' separate IDs even though both draw on one code table.
    ''' </summary>
    Private Sub cmdRemoveTaetigkeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveTaetigkeiten.Click

        Dim hasRemoved As Boolean = False
        If lstTaetigkeiten.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        For Each tItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstTaetigkeiten.SelectedItems
            If clsGlobalFunctions.IsNumber(tItem.Tag) Then
                RemoveListItem(eListType.Taetigkeit, CStr(CInt(tItem.Tag)), False)
                hasRemoved = True
            End If
        Next

        If hasRemoved Then
            RefreshList(eListType.Taetigkeit)
        End If

    End Sub
    ''' <summary>
    ''' Same steps for the further activities list.
    ''' </summary>
    Private Sub cmdRemoveWeitereTaetigkeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveWeitereTaetigkeiten.Click

        Dim hasRemoved As Boolean = False
        If lstWeitereTaetigkeiten.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        For Each tItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstWeitereTaetigkeiten.SelectedItems
            If clsGlobalFunctions.IsNumber(tItem.Tag) Then
                RemoveListItem(eListType.WeitereTaetigkeit, CStr(CInt(tItem.Tag)), False)
                hasRemoved = True
            End If
        Next

        If hasRemoved Then
            RefreshList(eListType.WeitereTaetigkeit)
        End If

    End Sub

#End Region

#Region "Registry"

    ''' <summary>
    ''' Writes every field, not only the ones on the current step, so each call replaces the whole
    ''' stored set of inputs for this user.
    ''' </summary>
    Private Sub SaveToRegistry()
        ' Every key is stored under the application title and cRegistryName, so each application
        ' title keeps its own set of inputs.
        With _App.NetObjects.Registry
            ' Text fields are written as they are, and LoadFromRegistry reads each one back with
            ' an empty string as default.
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Filename", [Filename])
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Referenznummer", [Referenznummer])
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ReferenznummerUser", [ReferenznummerUser])
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UserID", [UserID])
            ' A date is written as dd.MM.yyyy, and an empty string is written when no date is set.
            ' On loading, an empty or unparsable value is never assigned.
            If GueltigBis.HasValue Then
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "GueltigBis", GueltigBis.Value.ToString("dd.MM.yyyy"))
            Else
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "GueltigBis", "")
            End If
            If GueltigVon.HasValue Then
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "GueltigVon", GueltigVon.Value.ToString("dd.MM.yyyy"))
            Else
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "GueltigVon", "")
            End If
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Behoerde", [Behoerde])
            ' Flags are stored as "1" or "0" so that CBool in LoadFromRegistry turns them back
            ' into True or False. A missing key falls back to "0", which reads as False.
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AllBirdSpecies", CStr(IIf(AllBirdSpecies, "1", "0")))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsSensible", CStr(IIf(IsSensible, "1", "0")))
            ' Each ID list goes through IDListToString. For example, species 3, 17 and 42 are
            ' stored as the text 3,17,42.
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Art", IDListToString([IDs_Art]))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Regionen", IDListToString([IDs_Regionen]))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Lagebeschreibung", [Lagebeschreibung])
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Grund", IDListToString([IDs_Grund]))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Begruendung", IDListToString([IDs_Begruendung]))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "RechtlicheBegruendung", [RechtlicheBegruendung])
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnforderungAnwendungSelektiv", [AnforderungAnwendungSelektiv])
            ' The requirement texts are strings and are saved without conversion.
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnforderungGeringeBegrenzteAnzahl", AnforderungGeringeBegrenzteAnzahl)
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnforderungUeberwachteBedingungen", AnforderungUeberwachteBedingungen)
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Taetigkeit", IDListToString(IDs_Taetigkeit))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_WeitereTaetigkeit", IDListToString([IDs_WeitereTaetigkeit]))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "TaetigkeitWeitereAngaben", [TaetigkeitWeitereAngaben])
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Methoden", IDListToString([IDs_Methoden]))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MethodeWeiteres", [MethodeWeiteres])
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Befoerderungsmittel", IDListToString([IDs_Befoerderungsmittel]))
            ' AnzahlMaxAndere and AnzahlMaxBegruendung are stored as text, unlike the numeric
            ' counts that follow.
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxAndere", [AnzahlMaxAndere])
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxBegruendung", [AnzahlMaxBegruendung])
            ' Counts are written with CStr and read back with CInt, using "0" as the default, so a
            ' count that was never saved is restored as 0.
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxBrutstaetten", CStr([AnzahlMaxBrutstaetten]))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxEier", CStr([AnzahlMaxEier]))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxIndividuen", CStr([AnzahlMaxIndividuen]))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxNester", CStr([AnzahlMaxNester]))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxRastplaetze", CStr([AnzahlMaxRastplaetze]))
            ' The no-values flags use the same 1/0 form as the other flags.
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxNoValues", CStr(IIf(AnzahlMaxNoValues, "1", "0")))
            ' Like the maximum values above, the real values are split into two text fields and
            ' numeric counts.
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealAndere", [AnzahlRealAndere])
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealBegruendung", [AnzahlRealBegruendung])
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealBrutstaetten", CStr([AnzahlRealBrutstaetten]))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealEier", CStr([AnzahlRealEier]))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealIndividuen", CStr([AnzahlRealIndividuen]))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealNester", CStr([AnzahlRealNester]))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealRastplaetze", CStr([AnzahlRealRastplaetze]))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealNoValues", CStr(IIf(AnzahlRealNoValues, "1", "0")))
            ' The three check flags are booleans. ChecksNichtSchaedlich and ChecksAlternativen
            ' below are free text and are stored unchanged.
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChecksBernerAbkommen", CStr(IIf(ChecksBernerAbkommen, "1", "0")))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChecksKeineAlternative", CStr(IIf(ChecksKeineAlternative, "1", "0")))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChecksVSRL", CStr(IIf(ChecksVSRL, "1", "0")))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChecksNichtSchaedlich", ChecksNichtSchaedlich)
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChecksAlternativen", ChecksAlternativen)
            ' Remarks and controls close the set. These are also the last keys read in
            ' LoadFromRegistry.
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Bemerkungen", Bemerkungen)
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Kontrollen", Kontrollen)
        End With
    End Sub

    ''' <summary>
    ''' Missing keys fall back to empty strings, "0" or empty ID lists, so a first run with nothing
    ''' stored loads blank inputs.
    ''' </summary>
    Private Sub LoadFromRegistry()
        ' Holds the raw date text so it can be tested with IsDate before CDate converts it.
        Dim str As String

        With _App.NetObjects.Registry

            ' Each default matches the type of its target: empty text for strings, "0" for counts
            ' and flags, and an empty value for ID lists.
            [Filename] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Filename", "")
            [Referenznummer] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Referenznummer", "")
            [ReferenznummerUser] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ReferenznummerUser", "")
            [UserID] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UserID", "")
            ' The date is only assigned when IsDate accepts the stored text; otherwise GueltigBis
            ' keeps the value it had before loading.
            str = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "GueltigBis", "")
            If IsDate(str) Then
                GueltigBis = CDate(str)
            End If
            str = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "GueltigVon", "")
            If IsDate(str) Then
                GueltigVon = CDate(str)
            End If
            [Behoerde] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Behoerde", "")
            ' These CBool reads expect the 1/0 text that SaveToRegistry writes for the same keys.
            [AllBirdSpecies] = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AllBirdSpecies", "0"))
            [IsSensible] = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsSensible", "0"))
            ' Each ID list is replaced by a new list from StringToIDList. For example, 3,17,42
            ' becomes {3, 17, 42}.
            [IDs_Art] = StringToIDList(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Art", ""))
            [IDs_Regionen] = StringToIDList(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Regionen", ""))
            [Lagebeschreibung] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Lagebeschreibung", "")
            [IDs_Grund] = StringToIDList(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Grund", ""))
            [IDs_Begruendung] = StringToIDList(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Begruendung", ""))
            [RechtlicheBegruendung] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "RechtlicheBegruendung", "")
            [AnforderungAnwendungSelektiv] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnforderungAnwendungSelektiv", "")
            [AnforderungGeringeBegrenzteAnzahl] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnforderungGeringeBegrenzteAnzahl", "")
            [AnforderungUeberwachteBedingungen] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnforderungUeberwachteBedingungen", "")
            [IDs_Taetigkeit] = StringToIDList(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Taetigkeit", ""))
            [IDs_WeitereTaetigkeit] = StringToIDList(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_WeitereTaetigkeit", ""))
            [TaetigkeitWeitereAngaben] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "TaetigkeitWeitereAngaben", "")
            [IDs_Methoden] = StringToIDList(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Methoden", ""))
            [MethodeWeiteres] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MethodeWeiteres", "")
            [IDs_Befoerderungsmittel] = StringToIDList(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IDs_Befoerderungsmittel", ""))
            [AnzahlMaxAndere] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxAndere", "")
            [AnzahlMaxBegruendung] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxBegruendung", "")
            ' The counts are converted with CInt, so the stored text has to be an integer such as
            ' 0 or 12.
            [AnzahlMaxBrutstaetten] = CInt(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxBrutstaetten", "0"))
            [AnzahlMaxEier] = CInt(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxEier", "0"))
            [AnzahlMaxIndividuen] = CInt(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxIndividuen", "0"))
            [AnzahlMaxNester] = CInt(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxNester", "0"))
            [AnzahlMaxRastplaetze] = CInt(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxRastplaetze", "0"))
            [AnzahlMaxNoValues] = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlMaxNoValues", "0"))
            [AnzahlRealAndere] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealAndere", "")
            [AnzahlRealBegruendung] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealBegruendung", "")
            [AnzahlRealBrutstaetten] = CInt(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealBrutstaetten", "0"))
            [AnzahlRealEier] = CInt(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealEier", "0"))
            [AnzahlRealIndividuen] = CInt(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealIndividuen", "0"))
            [AnzahlRealNester] = CInt(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealNester", "0"))
            [AnzahlRealRastplaetze] = CInt(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealRastplaetze", "0"))
            [AnzahlRealNoValues] = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AnzahlRealNoValues", "0"))
            [ChecksBernerAbkommen] = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChecksBernerAbkommen", "0"))
            [ChecksKeineAlternative] = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChecksKeineAlternative", "0"))
            [ChecksVSRL] = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChecksVSRL", "0"))
            ' Stored as free text, these two check fields are assigned without conversion.
            [ChecksNichtSchaedlich] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChecksNichtSchaedlich", "")
            [ChecksAlternativen] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChecksAlternativen", "")
            [Bemerkungen] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Bemerkungen", "")
            [Kontrollen] = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Kontrollen", "")
        End With
    End Sub

    ''' <summary>
    ''' Joins the IDs with commas and adds no trailing separator, so {3, 17, 42} becomes "3,17,42"
    ''' and an empty list gives an empty string. StringToIDList must keep reading this exact format,
    ''' because the stored setting is written by one and read by the other.
    ''' </summary>
    Private Function IDListToString(ID_List As List(Of Integer)) As String
        Dim sb As New Text.StringBuilder

        For Each ID As Integer In ID_List
            ' A comma goes before every ID except the first. For {3, 17}, 3 is appended alone
            ' because the builder is still empty, and then ",17" follows.
            If sb.Length > 0 Then
                sb.Append(",")
            End If
            ' The Integer overload appends the plain decimal form of the ID.
            sb.Append(ID)
        Next

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Parses the comma-separated form written by IDListToString back into IDs. Entries that
    ''' clsGlobalFunctions.IsNumber rejects are skipped rather than raising, so a damaged stored
    ''' value yields a shorter list instead of an error. For example, "3,x,42" gives {3, 42}, and
    ''' text with no numeric entries gives an empty list.
    ''' </summary>
    Private Function StringToIDList(nValue As String) As List(Of Integer)
        Dim res As New List(Of Integer)
        ' Splitting an empty string yields one empty entry rather than none, so an empty stored
        ' value depends on the numeric check below to give an empty list.
        Dim values As String() = nValue.Split(","c)

        For Each it As String In values
            If Not clsGlobalFunctions.IsNumber(it) Then
                Continue For
            End If
            ' Duplicates in the stored text are kept as they are, because the duplicate check of
            ' AddListItem does not run here.
            res.Add(CInt(it))
        Next
        Return res
    End Function

#Region "Wizard"
    ''' <summary>
    ''' Every field is saved before each step, so the inputs of any finished step come back next
    ''' time even if the wizard is never completed. The event is never cancelled here, so saving
    ''' never stops the move to the next step.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        SaveToRegistry()
    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As System.EventArgs) Handles WizardControl.Finish
        ' Setting DialogResult to OK lets the caller of ShowDialog tell a finished wizard from a
        ' cancelled one.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

#End Region

End Class
