' Declares the numeric command keys of the group observation control and connects its buttons,
' grid events and date field to them. Buttons, double clicks and keys build the decimal text of a
' key and pass it to Menu_Clicked with no sender or event arguments, so each command runs the same
' path as its menu item. The date handler checks the typed value before it derives the month
' field. Two grid handlers style each observation row from its ID_Qualitaet and Änderungsschutz
' columns and skip the styling when the grid lacks those columns.
Imports System.ComponentModel
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Grouping
Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' Members of the group observation control that its files use but none holds, written from their callers:
''' the control's own menu and command keys (its files name them eMenuConstants; the shared enum of
''' BaseClasses has none of them), the date check and the handlers of the designer's buttons and of
''' the observation grid, following the single-observation form and the observation list.
''' Each key is the number of the menu item (cMenu_) whose command its Menu_Clicked case runs; the add menus
''' go in their order (plain, Negativnachweis, nicht kartiert), the Vorlage keys are the negative-record and
''' not-mapped species of each category (clsBeobachtung.Set_Negativnachweis/Set_NichtKartiert); keys no
''' menu item carries keep numbers from 900001 on.
''' </summary>
Partial Public Class Gruppenbeobachtung

    ''' <summary>
    ''' Menu_Clicked receives these values as the text of their integer, so SelectColumns arrives as
    ''' "600008"; changing a number changes the string its case must match.
    ''' </summary>
    Public Enum eMenuConstants
        ''' <summary>
        ''' Each add key is its block start plus the index: AddBeobachtung_1 to _7 are 400002 to
        ''' 400008, AddFund 400012 to 400018, AddGroupObs 400022 to 400028, so the blocks never
        ''' overlap.
        ''' </summary>
        AddBeobachtung_1 = 400002
        AddBeobachtung_2 = 400003
        AddBeobachtung_3 = 400004
        AddBeobachtung_4 = 400005
        AddBeobachtung_5 = 400006
        AddBeobachtung_6 = 400007
        AddBeobachtung_7 = 400008
        AddFund_1 = 400012
        AddFund_2 = 400013
        AddFund_3 = 400014
        AddFund_4 = 400015
        AddFund_5 = 400016
        AddFund_6 = 400017
        AddFund_7 = 400018
        AddGroupObs_1 = 400022
        AddGroupObs_2 = 400023
        AddGroupObs_3 = 400024
        AddGroupObs_4 = 400025
        AddGroupObs_5 = 400026
        AddGroupObs_6 = 400027
        AddGroupObs_7 = 400028
        BeobkorrREmpfindungen = 600009
        CalcHoehe = 300002
        ChangeEPSG = 300015
        ChangeFieldsAnzahlTable = 900025
        ChangeFieldsArtTable = 900026
        ChangeFieldsBeobachterTable = 900027
        ChangeFieldsBeobachtungTable = 900028
        ChangeFieldsLinkedTable = 900029
        ChangeFieldsLiteratur = 900030
        ChangeFieldsMethods = 900031
        ChangeFieldsNSG = 900032
        ChangeFieldsProjektBeobachtung = 900033
        ChangeFieldsProjektFlaeche = 900034
        ChangeFieldsProjektVerortung = 900035
        ChangeFieldsZeitTable = 900036
        CopyGUIDBeobachter = 500003
        CopyGUIDGroup = 500002
        CopyGUIDHerkunft = 500006
        CopyGUIDOrt = 500007
        CopyGroup = 200005
        CopyIDToleranz = 500010
        CopyValue = 600001
        CreateBeobachterEvent = 200003
        CreateHerkunft = 200004
        DeleteBeobachtung = 600004
        DeleteOrtsData = 300007
        EditDatensatz = 600002
        EditItems = 600003
        EditItemsMemo = 600007
        GruppenbeobachtungGenauigkeitDatum = 900051
        GruppenbeobachtungHerausgabe = 900052
        GruppenbeobachtungHerkunft = 900053
        GruppenbeobachtungQuelle = 900054
        GruppenbeobachtungSynchronisation = 900055
        GruppenbeobachtungVerwendung = 900056
        GruppenbeobachtungWeiterBeobachter = 900057
        LinkLiteraturArt = 600013
        LinkLiteraturBeobachtung = 600012
        LinkLiteraturPlural = 600010
        ResetMapControl = 300014
        ResolveFromGroup = 600005
        SaveOrtsTreffParams = 300005
        SearchOrt = 300004
        SelectColumns = 600008
        ShowCoordsCode = 300018
        ShowDatensatz = 600006
        ShowGoogleEarth = 300010
        ShowGoogleMaps = 300013
        ShowGroupInMap = 300008
        ShowOSM = 300012
        ShowOrtsDaten = 300006
        ShowRasterAssistent = 300001
        TableOrtBiotop = 900074
        TableOrtHoehe = 900075
        TableOrtRegion = 900076
        TableOrtShape = 900077
        TableOrtSynonyme = 900078
        ''' <summary>
        ''' The template keys keep the same index pattern in their own range: VorlageFund_n is
        ''' 10000000 plus n, and VorlageGroupObs_n is 10000010 plus n.
        ''' </summary>
        VorlageFund_1 = 10000001
        VorlageFund_2 = 10000002
        VorlageFund_3 = 10000003
        VorlageFund_4 = 10000004
        VorlageFund_5 = 10000005
        VorlageFund_6 = 10000006
        VorlageFund_7 = 10000007
        VorlageGroupObs_1 = 10000011
        VorlageGroupObs_2 = 10000012
        VorlageGroupObs_3 = 10000013
        VorlageGroupObs_4 = 10000014
        VorlageGroupObs_5 = 10000015
        VorlageGroupObs_6 = 10000016
        VorlageGroupObs_7 = 10000017
        ZeitAktuellerTag = 100001
        ZeitKalender = 100002
        ZeitLöschen = 100003
        mn_Beobachter_Herausgabebeschraenkung = 900096
        mn_Beobachter_Verwendung = 900097
        mn_Beobachtung_Allochthonie = 900098
        mn_Beobachtung_Anzahl = 900099
        mn_Beobachtung_Bestimmer = 900100
        mn_Beobachtung_Biotop = 900101
        mn_Beobachtung_Bluehend = 900102
        mn_Beobachtung_Datumsgengauigkeit = 900103
        mn_Beobachtung_Details = 900104
        mn_Beobachtung_Einheit = 900105
        mn_Beobachtung_Flag = 900106
        mn_Beobachtung_Geschlecht = 900107
        mn_Beobachtung_Herkunft = 900108
        mn_Beobachtung_Hoehe = 900109
        mn_Beobachtung_Nachweisqualität = 900110
        mn_Beobachtung_Nachweissicherheit = 900111
        mn_Beobachtung_Nachweistyp = 900112
        mn_Beobachtung_Quelle = 900113
        mn_Beobachtung_Region = 900114
        mn_Beobachtung_Reproduktion = 900115
        mn_Beobachtung_Sammlung = 900116
        mn_Beobachtung_Shape = 900117
        mn_Beobachtung_Synonymnummer = 900118
        mn_Beobachtung_Verhalten = 900119
        mn_Beobachtung_Weitere_Beobachter = 900120
    End Enum

    ''' <summary>Checks a typed date as the single-observation form does and fills the month field from it.</summary>
    Private Sub txtDatum_Validating(sender As Object, e As CancelEventArgs) Handles txtDatum.Validating
        ' Text made only of dots and spaces counts as empty, so it passes validation and the month
        ' field keeps its old value.
        If txtDatum.Value.Replace(".", "").Trim = "" Then Exit Sub
        Dim Msg As String = ""
        ' IsDate and CDate parse with the current culture, so the accepted date formats follow the
        ' user's regional settings.
        If Not IsDate(txtDatum.Value) Then
            Msg = "Bitte geben Sie ein gültiges Datum an."
        ElseIf CDate(txtDatum.Value).Year < 1753 Then
            Msg = "Bitte geben Sie ein gültiges Datum an." & vbCrLf & "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen."
        ElseIf CDate(txtDatum.Value) > Now() Then
            Msg = "Bitte geben Sie ein gültiges Datum an." & vbCrLf & "Hinweis: Das Beobachtungsdatum darf nicht in der Zukunft liegen."
        End If
        If Msg <> "" Then
            MessageBox.Show(Msg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Cancelling keeps the focus in the date field; e is checked because a direct call may
            ' pass Nothing.
            If e IsNot Nothing Then e.Cancel = True
            ' Leaving here keeps an invalid date from overwriting the month field.
            Exit Sub
        End If
        ' The month has no leading zero, so any date in March of a year gives "3/" followed by
        ' that year, the same form RefreshData writes.
        txtMonat.Value = CDate(txtDatum.Value).Month & "/" & CDate(txtDatum.Value).Year
    End Sub

    Private Sub cmdColumnSelector_Click(sender As Object, e As EventArgs) Handles cmdColumnSelector.Click
        ' The button does nothing of its own and reuses the SelectColumns menu command.
        Menu_Clicked(Nothing, Nothing, CStr(CInt(eMenuConstants.SelectColumns)))
    End Sub

    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        ' Only the items the selector reports as checked become visible columns; the grid drops
        ' every other column from view.
        GridGroupingControl.SetVisibleColumns(_ColSelection.CheckedItems(False))
    End Sub

    Private Sub cmdOrtCoordsCode_Click(sender As Object, e As EventArgs) Handles cmdOrtCoordsCode.Click
        Menu_Clicked(Nothing, Nothing, CStr(CInt(eMenuConstants.ShowCoordsCode)))
    End Sub

    Private Sub cmdGotoEinzeldatensatz_Click(sender As Object, e As EventArgs) Handles cmdGotoEinzeldatensatz.Click
        ' A group whose basis has no GUID_Daten yet raises no event, so a new unsaved group cannot
        ' be opened as a single record.
        If _BeobachtungGroupBasis IsNot Nothing AndAlso _BeobachtungGroupBasis.GUID_Daten.Trim <> "" Then RaiseEvent ShowDatensatz(_BeobachtungGroupBasis.GUID_Daten)
    End Sub

    Private Sub cmdGotoAddIn_Click(sender As Object, e As EventArgs) Handles cmdGotoAddIn.Click
        ' The event fires only for a positive add-in ID and passes the basis GUID_Daten with it;
        ' an ID of 0 does nothing.
        If _BeobachtungGroupBasis IsNot Nothing AndAlso _BeobachtungGroupBasis.ID_AddIn > 0 Then RaiseEvent ShowAddIn(_BeobachtungGroupBasis.ID_AddIn, _BeobachtungGroupBasis.GUID_Daten)
    End Sub

    ''' <summary>Needs the lock feature and the user's right; stores the group, then asks for the opposite lock state.</summary>
    Private Sub cmdLock_Click(sender As Object, e As EventArgs) Handles cmdLock.Click
        ' Both the application-wide lock feature and the user's right must hold; otherwise the
        ' click is ignored without a message.
        If _App.UserRights.AllowLockItems AndAlso _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus) Then
            ' The group is stored before the event, so the lock change applies to saved data.
            StoreData()
            ' The control only requests the opposite state here; _IsLocked is set again when
            ' RefreshData asks the lock list.
            RaiseEvent SetNewLockStatus(Not IsLocked)
        End If
    End Sub

    ''' <summary>Observations of quality 1 or 3 are shown in red, as in the observation list.</summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(sender As Object, e As GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        ' Cells without a column or display element are left unstyled.
        If e.TableCellIdentity.Column Is Nothing OrElse e.TableCellIdentity.DisplayElement Is Nothing Then Exit Sub
        Dim Record As GridRecord = TryCast(e.TableCellIdentity.DisplayElement.ParentRecord, GridRecord)
        If Record Is Nothing OrElse Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Qualitaet") Then Exit Sub
        ' NZ turns a null quality into 0, and the value is compared as text, so a null quality or
        ' any value other than 1 and 3 keeps the default color.
        Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Record.Item("ID_Qualitaet"), 0).ToString
            Case "1", "3"
                CType(e.Style, GridStyleInfo).TextColor = Color.Red
        End Select
    End Sub

    ''' <summary>A locked observation (Änderungsschutz) gets the lock icon in its row header, as in the observation list.</summary>
    Private Sub GridGroupingControl_TableControlCellDrawn(sender As Object, e As GridTableControlDrawCellEventArgs) Handles GridGroupingControl.TableControlCellDrawn
        Dim info As GridTableCellStyleInfo = CType(e.Inner.Style, GridTableCellStyleInfo)
        Select Case info.TableCellIdentity.TableCellType
            ' Only cells of the two types cast from 14 and 20 can get the icon; all other cells
            ' keep what the grid drew.
            Case CType(14, GridTableCellType), CType(20, GridTableCellType)
                ' The record is found through the drawn row's display element; ParentRecord can be
                ' Nothing, and the next check handles that case.
                Dim record As GridRecord = CType(CType(e.TableControl.Table, Table).DisplayElements(e.Inner.RowIndex).ParentRecord, GridRecord)
                ' Any non-blank text in Änderungsschutz counts as locked, whatever its content.
                If record IsNot Nothing AndAlso GridGroupingControl.TableDescriptor.Columns.Contains("Änderungsschutz") AndAlso record.Item("Änderungsschutz").ToString.Trim <> "" Then
                    ' The icon strip is the rightmost 15 pixels of the cell; the offset moves it 6
                    ' pixels left, so a cell whose right edge is at 100 gets the strip from 79 to
                    ' 94.
                    Dim r As Rectangle = Rectangle.FromLTRB(e.Inner.Bounds.Right - 15, e.Inner.Bounds.Top, e.Inner.Bounds.Right, e.Inner.Bounds.Bottom)
                    r.Offset(-6, 0)
                    ' All instances paint with one shared IconPainter, and the transparent color
                    ' keeps the cell background visible behind the icon.
                    IconPainter.PaintIcon(e.Inner.Graphics, r, Point.Empty, CType(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Verschluesselt), Bitmap), Color.Transparent)
                End If
        End Select
    End Sub

    ''' <summary>A double click opens the observation for editing.</summary>
    Private Sub GridGroupingControl_TableControlCellDoubleClick(sender As Object, e As GridTableControlCellClickEventArgs) Handles GridGroupingControl.TableControlCellDoubleClick
        ' The clicked cell is not passed on, so Menu_Clicked works on whatever the edit command
        ' takes as the current observation.
        Menu_Clicked(Nothing, Nothing, CStr(CInt(eMenuConstants.EditDatensatz)))
    End Sub

    ''' <summary>Enter edits the current observation.</summary>
    Private Sub GridGroupingControl_TableControlCurrentCellKeyDown(sender As Object, e As GridTableControlKeyEventArgs) Handles GridGroupingControl.TableControlCurrentCellKeyDown
        ' Every key other than Return passes through to the grid's default handling.
        Select Case e.Inner.KeyCode
            Case Keys.Return
                Menu_Clicked(Nothing, Nothing, CStr(CInt(eMenuConstants.EditDatensatz)))
        End Select
    End Sub

    ''' <summary>Delete deletes the selected observations; Enter is handled only by the current-cell handler.</summary>
    Private Sub GridGroupingControl_TableControlKeyDown(sender As Object, e As GridTableControlKeyEventArgs) Handles GridGroupingControl.TableControlKeyDown
        ' Delete goes through the same delete command as the menu, so any confirmation or rights
        ' check there also applies to the key.
        If e.Inner.KeyCode = Keys.Delete Then Menu_Clicked(Nothing, Nothing, CStr(CInt(eMenuConstants.DeleteBeobachtung)))
    End Sub

End Class
