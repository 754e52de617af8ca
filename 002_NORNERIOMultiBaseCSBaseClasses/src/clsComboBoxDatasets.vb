' Keeps one cached DataSet per eComboDatasetTyp for combo boxes and, for the species list types,
' fills their display columns to match the application's display options. The Dataset getter loads
' a missing entry through GetDataset and stamps it with the load time. For species types it then
' rewrites Art_User_Display and, when enabled, Art_Kuerzel_GattungArt whenever the option key
' differs from the one stored in _DataSetsKeys. HasChangedKey builds the same key, so callers can
' tell beforehand whether the next Dataset read will rewrite rows. The parent and filter setters
' call Refresh for the types that depend on them.
Imports System.Text
Imports NORNERIO.Standard.Components

Partial Public Class clsComboBoxDatasets

    Private Const cRegistryName As String = "BaseClasses.clsComboBoxDatasets"
    Private _ReturnDataTable As DataTable
    Private _TMPDataset As DataSet
    Private _TMPDataView As DataView
    ''' <summary>
    ''' Supplies the Optionen read by both key computations, so it must be set before HasChangedKey
    ''' or Dataset is used for a species type.
    ''' </summary>
    Public Property Application As clsApplication

    Public Property EmptyItemText As String
        Get
            Return _EmptyItemText
        End Get
        Set(value As String)
            ' The value is trimmed before it is stored, so leading or trailing blanks never reach
            ' the empty entry.
            _EmptyItemText = (value.Trim)
        End Set
    End Property

    Public Property GUID_Parent As String
        Get
            Return _GUID_Parent
        End Get
        Set(value As String)
            ' Refresh runs only when GUID_Equal reports a different parent, so assigning the
            ' current parent again triggers no refresh; the comparison uses the untrimmed value,
            ' but the stored value is trimmed.
            If clsGlobalFunctions.GUID_Equal(_GUID_Parent, value) = False Then
                _GUID_Parent = (value.Trim)
                Refresh(eComboDatasetTyp.Gebiete_ListView)
                Refresh(eComboDatasetTyp.AdministrativeEinheiten_ListView)
            End If
        End Set
    End Property

    Public Property IncludeDisabled As Boolean
        Get
            Return _IncludeDisabled
        End Get
        Set(value As Boolean)
            If _IncludeDisabled <> value Then
                _IncludeDisabled = value
                ' Only the Gebiete list view is refreshed; AdministrativeEinheiten_ListView is not
                ' tied to this flag.
                Refresh(eComboDatasetTyp.Gebiete_ListView)
            End If
        End Set
    End Property

    Public Property ID_Parent As Integer
        Get
            Return _ID_Parent
        End Get
        Set(value As Integer)
            ' There is no equality check here, so every assignment refreshes
            ' ArtenSpezielleArtengruppe, even when the value is unchanged.
            _ID_Parent = value
            Refresh(eComboDatasetTyp.ArtenSpezielleArtengruppe)
        End Set
    End Property

    ''' <summary>
    ''' Default property, so callers write obj(typ) to ask whether the species display options
    ''' changed since the rows of that type were last rewritten.
    ''' </summary>
    Default Public ReadOnly Property HasChangedKey(ComboDatasetTyp As eComboDatasetTyp) As Boolean
        Get
            Dim NewKey As String
            Dim OldKey As String = ""
            Select Case ComboDatasetTyp
                Case eComboDatasetTyp.Fledermaeuse, eComboDatasetTyp.FFHArten, eComboDatasetTyp.Beutegreifer, eComboDatasetTyp.Amphibien_Reptilien, eComboDatasetTyp.Fische, eComboDatasetTyp.Saeugetiere, eComboDatasetTyp.Voegel, eComboDatasetTyp.Wirbellose, eComboDatasetTyp.Pflanzen, eComboDatasetTyp.Pilze, eComboDatasetTyp.Traegerbaeume
                    ' The key joins the display mode's integer value and the abbreviation flag;
                    ' for example, mode value 3 with abbreviations on gives "3-1".
                    NewKey = CStr(CInt(Application.Optionen.Options.ArtDisplayModus)) & "-" & IIf(Application.Optionen.SearchFieldsArten.UseKuerzelGattungArt, "1", "0")

                    If _DataSetsKeys.ContainsKey(ComboDatasetTyp) Then
                        OldKey = _DataSetsKeys(ComboDatasetTyp)
                    End If

                    ' A type with no stored key compares against "", so it counts as changed until
                    ' Dataset has rewritten its rows once.
                    If NewKey.Trim.ToLower <> OldKey.Trim.ToLower Then
                        Return True
                    End If
            End Select

            ' All non-species types, and species types whose key matches, report no change.
            Return False
        End Get
    End Property

    Private ReadOnly Property Dataset(ComboDatasetTyp As eComboDatasetTyp) As DataSet
        Get
            Dim ArtDisplayModus As clsEnums.eArtDisplayModus
            Dim SearchFieldsArten_UseKuerzelGattungArt As Boolean
            Dim NewKey As String
            Dim OldKey As String = ""
            Dim TmpArtName As String
            Dim Start As Integer, Ende As Integer
            Dim ArtName() As String
            Dim SBKuerzelGattungArt As New StringBuilder()

            ' A cached Nothing is removed so that it is handled like a missing entry and reloaded
            ' below.
            If _DataSets.ContainsKey(ComboDatasetTyp) Then
                If _DataSets(ComboDatasetTyp) Is Nothing Then
                    _DataSets.Remove(ComboDatasetTyp)
                End If
            End If

            If _DataSets.ContainsKey(ComboDatasetTyp) = False Then
                _DataSets.Add(ComboDatasetTyp, GetDataset(ComboDatasetTyp))
                ' Dropping the old key for a freshly loaded DataSet forces the species branch
                ' below to fill the display columns of the new rows.
                If _DataSetsKeys.ContainsKey(ComboDatasetTyp) Then
                    _DataSetsKeys.Remove(ComboDatasetTyp)
                End If
                If _DataSetsTimeSpan.ContainsKey(ComboDatasetTyp) Then
                    _DataSetsTimeSpan.Remove(ComboDatasetTyp)
                End If
                _DataSetsTimeSpan.Add(ComboDatasetTyp, Now.Ticks)
            End If

            ' Assigning to the property name sets the return value; the species branch may replace
            ' it after a reload.
            Dataset = _DataSets(ComboDatasetTyp)

            Select Case ComboDatasetTyp
                Case eComboDatasetTyp.Fledermaeuse, eComboDatasetTyp.FFHArten, eComboDatasetTyp.Beutegreifer, eComboDatasetTyp.Amphibien_Reptilien, eComboDatasetTyp.Fische, eComboDatasetTyp.Saeugetiere, eComboDatasetTyp.Voegel, eComboDatasetTyp.Wirbellose, eComboDatasetTyp.Pflanzen, eComboDatasetTyp.Pilze, eComboDatasetTyp.Traegerbaeume
                    ArtDisplayModus = Application.Optionen.Options.ArtDisplayModus
                    SearchFieldsArten_UseKuerzelGattungArt = Application.Optionen.SearchFieldsArten.UseKuerzelGattungArt

                    ' Each display mode needs certain source columns in the first table; if one is
                    ' missing, Refresh is called for this type so the data can be rebuilt with
                    ' those columns.
                    Select Case ArtDisplayModus
                        Case clsEnums.eArtDisplayModus.Art_Deutsch
                            If Me.ColumnContains(Dataset.Tables(0), "Art_Deutsch") = False Then
                                Me.Refresh(ComboDatasetTyp)
                            End If
                        Case clsEnums.eArtDisplayModus.Art_German
                            If Me.ColumnContains(Dataset.Tables(0), "Art_German") = False Then
                                Me.Refresh(ComboDatasetTyp)
                            End If
                        Case clsEnums.eArtDisplayModus.Art_BirdBase
                            If Me.ColumnContains(Dataset.Tables(0), "Art_BirdBase") = False Then
                                Me.Refresh(ComboDatasetTyp)
                            End If
                        Case clsEnums.eArtDisplayModus.Art_Subgenus
                            If Me.ColumnContains(Dataset.Tables(0), "Art_Subgenus") = False Then
                                Me.Refresh(ComboDatasetTyp)
                            End If
                            If Me.ColumnContains(Dataset.Tables(0), "Art_wissenschaftlich") = False Then
                                Me.Refresh(ComboDatasetTyp)
                            End If
                        Case clsEnums.eArtDisplayModus.Art_Subgenus_Autor
                            If Me.ColumnContains(Dataset.Tables(0), "Art_Subgenus") = False Then
                                Me.Refresh(ComboDatasetTyp)
                            End If
                            If Me.ColumnContains(Dataset.Tables(0), "Art_wissenschaftlich") = False Then
                                Me.Refresh(ComboDatasetTyp)
                            End If
                            If Me.ColumnContains(Dataset.Tables(0), "Autor") = False Then
                                Me.Refresh(ComboDatasetTyp)
                            End If
                        Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich
                            If Me.ColumnContains(Dataset.Tables(0), "Art_wissenschaftlich") = False Then
                                Me.Refresh(ComboDatasetTyp)
                            End If
                        Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
                            If Me.ColumnContains(Dataset.Tables(0), "Art_wissenschaftlich") = False Then
                                Me.Refresh(ComboDatasetTyp)
                            End If
                            If Me.ColumnContains(Dataset.Tables(0), "Autor") = False Then
                                Me.Refresh(ComboDatasetTyp)
                            End If
                    End Select

                    ' If Refresh removed the cache entry, it is loaded again here, with its key
                    ' cleared and a new load time, before the rows are rewritten.
                    If _DataSets.ContainsKey(ComboDatasetTyp) = False Then
                        _DataSets.Add(ComboDatasetTyp, GetDataset(ComboDatasetTyp))
                        If _DataSetsKeys.ContainsKey(ComboDatasetTyp) Then
                            _DataSetsKeys.Remove(ComboDatasetTyp)
                        End If
                        If _DataSetsTimeSpan.ContainsKey(ComboDatasetTyp) Then
                            _DataSetsTimeSpan.Remove(ComboDatasetTyp)
                        End If
                        _DataSetsTimeSpan.Add(ComboDatasetTyp, Now.Ticks)
                    End If

                    Dataset = _DataSets(ComboDatasetTyp)

                    ' This must keep the same format as the key in HasChangedKey, or that property
                    ' would report changes that this getter never acts on.
                    NewKey = CStr(CInt(ArtDisplayModus)) & "-" & IIf(SearchFieldsArten_UseKuerzelGattungArt, "1", "0")
                    If _DataSetsKeys.ContainsKey(ComboDatasetTyp) Then
                        OldKey = _DataSetsKeys(ComboDatasetTyp)
                    End If

                    If NewKey.Trim.ToLower <> OldKey.Trim.ToLower Then
                        For Each RowArt As DataRow In Dataset.Tables(0).Rows
                            ' A non-empty user name takes priority over every display mode.
                            If clsGlobalFunctions.NZ(RowArt("Art_User"), "").ToString.Trim <> "" Then
                                RowArt("Art_User_Display") = clsGlobalFunctions.NZ(RowArt("Art_User"), "").ToString.Trim
                            Else
                                Select Case ArtDisplayModus
                                    Case clsEnums.eArtDisplayModus.Art_German
                                        RowArt("Art_User_Display") = RowArt("Art_German")
                                    Case clsEnums.eArtDisplayModus.Art_BirdBase
                                        RowArt("Art_User_Display") = RowArt("Art_BirdBase")
                                    Case clsEnums.eArtDisplayModus.Art_Deutsch
                                        RowArt("Art_User_Display") = RowArt("Art_Deutsch")
                                    Case clsEnums.eArtDisplayModus.Art_Subgenus
                                        ' In the subgenus modes, rows without a subgenus fall back
                                        ' to the scientific name.
                                        If clsGlobalFunctions.NZ(RowArt("Art_Subgenus"), "").ToString.Trim <> "" Then
                                            RowArt("Art_User_Display") = RowArt("Art_Subgenus")
                                        Else
                                            RowArt("Art_User_Display") = RowArt("Art_wissenschaftlich")
                                        End If
                                    Case clsEnums.eArtDisplayModus.Art_Subgenus_Autor
                                        If clsGlobalFunctions.NZ(RowArt("Art_Subgenus"), "").ToString.Trim <> "" Then
                                            ' The trailing Trim removes the joining space when
                                            ' Autor is empty, so "Genus species" plus an empty
                                            ' author stays "Genus species".
                                            RowArt("Art_User_Display") = (RowArt("Art_Subgenus") & " " & RowArt("Autor")).ToString.Trim
                                        Else
                                            RowArt("Art_User_Display") = (RowArt("Art_wissenschaftlich") & " " & RowArt("Autor")).ToString.Trim
                                        End If
                                    Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich
                                        RowArt("Art_User_Display") = RowArt("Art_wissenschaftlich")
                                    Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
                                        RowArt("Art_User_Display") = (RowArt("Art_wissenschaftlich") & " " & RowArt("Autor")).ToString.Trim
                                End Select
                            End If

                            If ComboDatasetTyp = eComboDatasetTyp.FFHArten Then
                                ' The FFH prefix is added after the name is chosen, so it also
                                ' applies to user names, giving "[code] name".
                                RowArt("Art_User_Display") = "[" & RowArt("BfN_Code") & "] " & RowArt("Art_User_Display")
                            End If

                            If SearchFieldsArten_UseKuerzelGattungArt Then
                                ' Abbreviations are built only when the option is on and only for
                                ' rows whose ID_ArtenTyp is 140; other rows keep their existing
                                ' Art_Kuerzel_GattungArt.
                                If clsGlobalFunctions.NZ(RowArt("ID_ArtenTyp"), 0) = 140 Then
                                    SBKuerzelGattungArt.Clear()
                                    TmpArtName = CStr(clsGlobalFunctions.NZ(RowArt("Art_Wissenschaftlich"), ""))
                                    ' This Continue For skips to the next row; the display text of
                                    ' this row is already set, and only its abbreviation is left
                                    ' unchanged.
                                    If TmpArtName.Length < 3 Then Continue For
                                    Start = TmpArtName.IndexOf("(")
                                    If Start > -1 Then
                                        Ende = TmpArtName.IndexOf(")", Start)
                                        ' Substring(Ende) keeps the ")", so "Carabus (Megodontus)
                                        ' violaceus" becomes "Carabus ) violaceus"; the lone ")"
                                        ' is then dropped by the length test below.
                                        If Ende > -1 Then TmpArtName = TmpArtName.Substring(0, Start).Trim & " " & TmpArtName.Substring(Ende).Trim
                                    End If
                                    ArtName = TmpArtName.Split(New Char() {" "c})

                                    For Each ArtPart As String In ArtName
                                        If ArtPart.Trim = "" Then
                                        Else
                                            ' Inside the inner loop, Continue For skips only this
                                            ' word, so words shorter than three characters add
                                            ' nothing.
                                            If ArtPart.Length < 3 Then Continue For
                                            SBKuerzelGattungArt.Append(ArtPart.Substring(0, 3) & " ")
                                        End If
                                    Next

                                    ' Each kept word adds its first three letters, so "Carabus
                                    ' violaceus" yields "Car vio".
                                    RowArt("Art_Kuerzel_GattungArt") = SBKuerzelGattungArt.ToString.Trim
                                End If
                            End If
                        Next RowArt
                        If _DataSetsKeys.ContainsKey(ComboDatasetTyp) Then
                            _DataSetsKeys.Remove(ComboDatasetTyp)
                        End If
                        ' The key is stored only after every row is rewritten, so later reads skip
                        ' the loop until the display mode or abbreviation option changes.
                        _DataSetsKeys.Add(ComboDatasetTyp, NewKey)
                    End If

            End Select

        End Get
    End Property

End Class
