' Handles the context menu commands of the group observation edit form and fills the extended
' species filter box. Menu_Clicked gets a numeric command code, either from the sTag argument or
' from the clicked menu item's Tag. It then copies an identifier of the current observation to the
' clipboard, saves the record and changes its lock state, toggles and stores a field visibility
' option in Optionen.ViewControlSettingsGroup and redraws the form, or starts the species search.
' CheckComboArtExtended binds txtArtExtended to one of two data tables, depending on how the
' species ID is classified. It expects _Beobachtung to be set, and it uses the control's Tag to
' remember which category the loaded table belongs to.
Imports ComponentFactory.Krypton.Docking
Imports DevExpress
Imports DevExpress.Skins
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Interfaces
Imports NORNERIO.Standard.PDF
Imports DevExpress.Mvvm.Native
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Drawing
Imports System.Drawing
Imports System.Collections.Generic
Imports DevExpress.XtraEditors.Controls
Imports System.Data
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.Office.Utils
Imports NORNERIO.Standard.GIS.clsGeoFunctions
Imports DevExpress.CodeParser
Imports DevExpress.XtraCharts.ViewSerializers
Imports GMap.NET
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports System.Runtime.CompilerServices
Imports DevExpress.Pdf.Native.Barcode.PDF417
Imports DevExpress.Pdf.Native.BouncyCastle.Tsp

Partial Public Class frmEditGruppenbeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "SessionData"

#End Region

    ''' <summary>
    ''' Runs one menu command. A non-empty sTag lets a caller trigger a command without a menu item.
    ''' In that case sender is not read at all. A tag that is missing or not numeric ends the call
    ''' silently, so nothing is changed.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs, Optional ByVal sTag As String = "")
        Dim TagVal As Object = Nothing
        Dim TmpToolStrip As ToolStripMenuItem

        ' Any open combo dropdown is closed and pending window messages are handled before the
        ' command acts on the form.
        CloseCombos()
        System.Windows.Forms.Application.DoEvents()

        ' A blank or whitespace-only sTag means the code comes from the sender. If the sender is
        ' not a ToolStripMenuItem, TagVal stays Nothing and must still pass the IsNumber check.
        If sTag.Trim = "" Then
            TmpToolStrip = TryCast(sender, ToolStripMenuItem)
            If Not TmpToolStrip Is Nothing Then TagVal = TmpToolStrip.Tag

            If Not IsNumber(TagVal) Then Exit Sub
        Else
            If Not IsNumber(sTag) Then Exit Sub
            TagVal = sTag
        End If
        ' The codes of several enums are compared as plain integers, so the first Case whose value
        ' matches the code wins. For example, a menu item tagged "12" dispatches to whichever case
        ' below has the value 12 first.
        Select Case CInt(TagVal)
            Case clsFavoritenTreeViewForms.eMultiMenuGuid.Beobachtung
                ' The clipboard is cleared first, so with no observation loaded it ends up empty
                ' rather than holding an earlier value. Each copied field goes through NZ with an
                ' empty-string fallback before CStr.
                System.Windows.Clipboard.Clear()
                If Not _Beobachtung Is Nothing Then System.Windows.Clipboard.SetText(CStr(NZ(_Beobachtung.GUID_Daten, "")))
            Case clsFavoritenTreeViewForms.eMultiMenuId.Beobachtung
                System.Windows.Clipboard.Clear()
                If Not _Beobachtung Is Nothing Then System.Windows.Clipboard.SetText(CStr(NZ(_Beobachtung.ID_Daten, "")))
            Case clsFavoritenTreeViewForms.eMultiMenuGuid.Bestimmer
                System.Windows.Clipboard.Clear()
                If Not _Beobachtung Is Nothing Then System.Windows.Clipboard.SetText(CStr(NZ(_Beobachtung.GUID_Bestimmer, "")))
            Case clsFavoritenTreeViewForms.eMultiMenuGuid.Sammler
                System.Windows.Clipboard.Clear()
                If Not _Beobachtung Is Nothing Then System.Windows.Clipboard.SetText(CStr(NZ(_Beobachtung.GUID_Sammlung, "")))
            Case clsFavoritenTreeViewForms.eMultiMenuId.Art
                System.Windows.Clipboard.Clear()
                If Not _Beobachtung Is Nothing Then System.Windows.Clipboard.SetText(CStr(NZ(_Beobachtung.ID_Art, "")))
            Case clsFavoritenTreeViewForms.eMultiMenuId.Einheit
                System.Windows.Clipboard.Clear()
                If Not _Beobachtung Is Nothing Then System.Windows.Clipboard.SetText(CStr(NZ(_Beobachtung.ID_Einheit, "")))
            Case clsFavoritenTreeViewForms.eMultiMenuId.Nachweistyp
                System.Windows.Clipboard.Clear()
                If Not _Beobachtung Is Nothing Then System.Windows.Clipboard.SetText(CStr(NZ(_Beobachtung.ID_Nachweistyp, "")))
            Case clsFavoritenTreeViewForms.eMultiMenuId.Nachweissicherheit
                System.Windows.Clipboard.Clear()
                If Not _Beobachtung Is Nothing Then System.Windows.Clipboard.SetText(CStr(NZ(_Beobachtung.ID_Qualitaet, "")))
            Case clsFavoritenTreeViewForms.eMultiMenuId.Quartiertyp
                System.Windows.Clipboard.Clear()
                If Not _Beobachtung Is Nothing Then System.Windows.Clipboard.SetText(CStr(NZ(_Beobachtung.ID_Quartiertyp, "")))
            Case clsFavoritenTreeViewForms.eMultiMenuId.Reproduktion
                System.Windows.Clipboard.Clear()
                If Not _Beobachtung Is Nothing Then System.Windows.Clipboard.SetText(CStr(NZ(_Beobachtung.ID_Reproduktion, "")))
            Case clsFavoritenTreeViewForms.eMultiMenuId.Verhalten
                System.Windows.Clipboard.Clear()
                If Not _Beobachtung Is Nothing Then System.Windows.Clipboard.SetText(CStr(NZ(_Beobachtung.ID_Verhalten, "")))

            ' The user needs both the application-wide lock permission and the LockData right; And
            ' evaluates both calls. Pending edits are stored before the lock state changes, and
            ' RefreshEnabled then updates which controls can be edited. Without the rights the
            ' click does nothing.
            Case clsFavoritenTreeViewForms.eMultiMenuLock.LockUNLock
                If _App.UserRights.AllowLockItems And _App.User.HasRights(eUserRights.LockData, "", "", "") Then
                    StoreData(False, "")
                    SetNewLockStatus(False)
                    RefreshEnabled()
                End If
            ' Same sequence as unlocking, but it sets the locked state.
            Case clsFavoritenTreeViewForms.eMultiMenuLock.LockLock
                If _App.UserRights.AllowLockItems And _App.User.HasRights(eUserRights.LockData, "", "", "") Then
                    StoreData(False, "")
                    SetNewLockStatus(True)
                    RefreshEnabled()
                End If

            ' Each visibility case inverts one flag, so a second click restores it. The option is
            ' persisted with Store before RefreshDesign rebuilds the layout and RefreshData(False)
            ' reloads the shown values.
            Case clsFavoritenTreeViewForms.eMultiMenuControl.Bestimmer
                Optionen.ViewControlSettingsGroup.IsBestimmer = Not Optionen.ViewControlSettingsGroup.IsBestimmer
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.Sammlung
                Optionen.ViewControlSettingsGroup.IsSammlung = Not Optionen.ViewControlSettingsGroup.IsSammlung
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.Allochthonie
                Optionen.ViewControlSettingsGroup.IsAllochthonie = Not Optionen.ViewControlSettingsGroup.IsAllochthonie
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.AnzahlBluehend
                Optionen.ViewControlSettingsGroup.IsAnzahlBluehend = Not Optionen.ViewControlSettingsGroup.IsAnzahlBluehend
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.AnzahlMaennlichWeiblich
                Optionen.ViewControlSettingsGroup.IsAnzahlMaennlichWeiblich = Not Optionen.ViewControlSettingsGroup.IsAnzahlMaennlichWeiblich
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.AnzahlDetail
                Optionen.ViewControlSettingsGroup.IsAnzahlDetails = Not Optionen.ViewControlSettingsGroup.IsAnzahlDetails
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.Einheit
                Optionen.ViewControlSettingsGroup.IsEinheit = Not Optionen.ViewControlSettingsGroup.IsEinheit
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.Nachweissicherheit
                Optionen.ViewControlSettingsGroup.IsNachweissicherheit = Not Optionen.ViewControlSettingsGroup.IsNachweissicherheit
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.Substrat
                Optionen.ViewControlSettingsGroup.IsSubstrat = Not Optionen.ViewControlSettingsGroup.IsSubstrat
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.Substratzustand
                Optionen.ViewControlSettingsGroup.IsSubstratzustand = Not Optionen.ViewControlSettingsGroup.IsSubstratzustand
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.Traegerbaum
                Optionen.ViewControlSettingsGroup.IsTraegerbaum = Not Optionen.ViewControlSettingsGroup.IsTraegerbaum
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.Deckung
                Optionen.ViewControlSettingsGroup.IsDeckung = Not Optionen.ViewControlSettingsGroup.IsDeckung
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.Alter
                Optionen.ViewControlSettingsGroup.IsAlter = Not Optionen.ViewControlSettingsGroup.IsAlter
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.Qualitaet
                Optionen.ViewControlSettingsGroup.IsQualitaet = Not Optionen.ViewControlSettingsGroup.IsQualitaet
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.Nachweistyp
                Optionen.ViewControlSettingsGroup.IsNachweistyp = Not Optionen.ViewControlSettingsGroup.IsNachweistyp
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.Verhalten
                Optionen.ViewControlSettingsGroup.IsVerhalten = Not Optionen.ViewControlSettingsGroup.IsVerhalten
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.Reproduktion
                Optionen.ViewControlSettingsGroup.IsReproduktion = Not Optionen.ViewControlSettingsGroup.IsReproduktion
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)
            Case clsFavoritenTreeViewForms.eMultiMenuControl.Anzahl
                Optionen.ViewControlSettingsGroup.IsAnzahl = Not Optionen.ViewControlSettingsGroup.IsAnzahl
                Optionen.Store()
                RefreshDesign()
                RefreshData(False)


            ' Choosing the species is possible only while the observation is editable; otherwise
            ' the command is dropped.
            Case clsFavoritenTreeViewForms.eMultiMenuControl.Art          'Art
                If Not CanEditBeobachtung Then Exit Sub
                SearchArt()

            Case clsFavoritenTreeViewForms.eMultiMenuAdditionalControlsGeneralGroup.Color
            Case clsFavoritenTreeViewForms.eMultiMenuAdditionalControlsGeneralGroup.EditColor

            ' Codes not listed above are ignored.
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Prepares txtArtExtended for the given species ID and shows sValue in it. The two
    ''' classifications are checked in two separate If blocks rather than an ElseIf. An ID that
    ''' matches neither leaves the control untouched.
    ''' </summary>
    Private Sub CheckComboArtExtended(ByVal ID_Art As Integer, Optional ByVal sValue As String = "")
        Dim SearchList As New List(Of String)
        Dim sOldDisplaymember As String = ""
        Dim sDisplaymember As String = ""

        ' For a dummy species, the ArtExtendedCombo dataset is refreshed and bound. Its display
        ' member is the only search column, and the rows are restricted to the observation's
        ' category.
        If IsDummyArt(ID_Art) Then
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.ArtExtendedCombo)

            SearchList.Clear()
            SearchList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ArtExtendedCombo))
            With txtArtExtended
                .Type = FilterTextBox.eType.FilterDataTable
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ArtExtendedCombo, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ArtExtendedCombo), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.ArtExtendedCombo), SearchList)
                .IsShowAllIfOnlyOneLeft = True
            End With
            ' Tag "0" means the box holds no category-specific species table. If the second block
            ' later runs for a category other than 0, the comparison with the category fails and
            ' the table is cleared and rebuilt.
            txtArtExtended.Tag = "0"
            txtArtExtended.Refresh()
            txtArtExtended.Value = sValue

        End If
        If IsNegativnachweis(ID_Art) Or IsNichtKartiert(ID_Art) Then
            ' The value is normalised so a lookup key always exists. For example, "" or "abc"
            ' become "0". The check trims, but the value is not trimmed, so " 42 " stays " 42 ".
            If sValue.Trim = "" Then sValue = "0"
            If Not IsNumber(sValue.Trim) Then sValue = "0"

            ' A table whose dataset has dropped out of the cache or whose key has changed is
            ' discarded, so it is rebuilt below.
            If Not _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Or (_App.NetObjects.ComboBoxDatasets.HasChangedKey(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie))) Then
                txtArtExtended.ClearDataTable()
            End If
            If Not txtArtExtended.DataTable Is Nothing Then
                ' Tag holds the category the current table was built for. For example, with Tag 3
                ' and category 5 the table is cleared, because it lists species of the wrong
                ' category.
                If Not CInt(txtArtExtended.Tag) = _Beobachtung.ID_Kategorie Then
                    txtArtExtended.ClearDataTable()
                End If
            End If

            sDisplaymember = clsComboBoxDatasets.eComboDatasetName.Art_User_Display

            ' A rebuild happens when there is no table or the cached dataset is missing or stale.
            ' The rows are limited to the observation's category and to ID_Art below 9999990, and
            ' only the user display column is searchable.
            If txtArtExtended.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Or _App.NetObjects.ComboBoxDatasets.HasChangedKey(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Then
                SearchList.Clear()
                SearchList.Add(sDisplaymember)
                With txtArtExtended
                    .Type = FilterTextBox.eType.FilterDataTable
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie), True, _Beobachtung.ID_Kategorie, , "ID_Art < 9999990"), sDisplaymember, _App.NetObjects.ComboBoxDatasets.ValueMember(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)), SearchList)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' An existing, still valid table is reused. Only the visible columns are reset and
                ' the dataset's values are cleared, which avoids reloading the species list.
                SearchList.Clear()
                SearchList.Add(sDisplaymember)
                txtArtExtended.VisibleColumns = SearchList
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtArtExtended.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie))
            End If
            ' DisplayMember is assigned only when it differs from the wanted column, so an
            ' unchanged binding is left alone.
            If txtArtExtended.DisplayMember <> sDisplaymember Then txtArtExtended.DisplayMember = sDisplaymember
            ' The value to show must exist in the table. For example, the normalised "0" is added
            ' through AddValue if no row holds it yet.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtArtExtended.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie), sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtArtExtended.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie), sValue)
            End If

            ' The category is stored in Tag so the next call can detect a change of category. The
            ' control is redrawn only when it reports MustRefresh, and sValue is assigned last,
            ' after the table is complete.
            With txtArtExtended
                .Tag = _Beobachtung.ID_Kategorie
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If

    End Sub


End Class
