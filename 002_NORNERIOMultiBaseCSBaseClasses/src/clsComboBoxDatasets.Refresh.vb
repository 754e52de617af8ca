' Invalidates and queries the per-type DataSet cache held in _DataSets, together with the tick
' values in _DataSetsTimeSpan. Several observer-style types (the BatBase and BirdBase Beringer,
' Finder, Gruppen and Zentralen variants) share the single Beobachter entry, so Refresh, InCache
' and Ticks resolve them to Beobachter before touching the dictionaries. Refresh disposes a cached
' DataSet through CloseDataset and then removes its key, so the entry is gone until something
' stores it again. The bulk refresh methods choose which types to drop either by scanning cached
' tables for a reference column or by species category, and IsUpdated compares a caller's tick
' snapshot with the cached one.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Common
Imports System.Data.OleDb
Imports NORNERIO.MultiBaseCS.Tables.clsArray
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.Tables


Partial Public Class clsComboBoxDatasets

#Region "Private Variablen"

    'kopierobjekt für datatables (umgehung dt.select)

    'Cache für die ComboBox Datasets

    'Speichert den Mtime des DBFiles zum Zeitpunkt des DS Cachings


#End Region

#Region "Private Methods"


    ''' <summary>
    ''' Disposes the cached DataSet for a type but leaves the key in place with a Nothing value;
    ''' every caller in this file removes or clears the key right afterwards. Entries that are not
    ''' DataSet instances are left untouched.
    ''' </summary>
    Private Sub CloseDataset(ComboDatasetTyp As eComboDatasetTyp)

        If _DataSets.ContainsKey(ComboDatasetTyp) = True Then
            If TypeOf (_DataSets(ComboDatasetTyp)) Is DataSet Then
                _DataSets(ComboDatasetTyp)?.Dispose()
                _DataSets(ComboDatasetTyp) = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' Appends fifteen aliased columns to a select list, e.g. "SELECT ID" becomes "SELECT ID,
    ''' Modul_1 AS Modul_1, ..., Modul_15 AS Modul_15", so the passed string must end where a
    ''' further column may follow.
    ''' </summary>
    Private Function AddFlagModul(sSQL As String) As String

        For i As Integer = 1 To 15
            sSQL = sSQL & ", Modul_" & i & " AS Modul_" & i
        Next

        Return sSQL

    End Function

    ''' <summary>
    ''' Same pattern with seven columns, Flag_1 through Flag_7.
    ''' </summary>
    Private Function AddFlagKategorie(sSQL As String) As String

        For i As Integer = 1 To 7
            sSQL = sSQL & ", Flag_" & i & " AS Flag_" & i
        Next

        Return sSQL

    End Function

#End Region

#Region "Public Methods"


    ''' <summary>
    ''' Drops every cached dataset whose first table has an ID_Referenz column; types that are not
    ''' cached are skipped.
    ''' </summary>
    Public Sub RefreshGeometrieReferenzenValues()

        For Each Typ As eComboDatasetTyp In [Enum].GetValues(GetType(eComboDatasetTyp))
            If _DataSets.ContainsKey(Typ) = False Then
                Continue For
            Else
                If ColumnContains(_DataSets(Typ).Tables(0), "ID_Referenz") = False Then
                    Continue For
                End If
            End If

            Refresh(Typ)
        Next

    End Sub

    ''' <summary>
    ''' Same scan as above, for first tables carrying an ID_URef column.
    ''' </summary>
    Public Sub RefreshUserRefListValues()


        For Each Typ As eComboDatasetTyp In [Enum].GetValues(GetType(eComboDatasetTyp))
            If _DataSets.ContainsKey(Typ) = False Then
                Continue For
            Else
                If ColumnContains(_DataSets(Typ).Tables(0), "ID_URef") = False Then
                    Continue For
                End If
            End If

            Refresh(Typ)
        Next

    End Sub

    ''' <summary>
    ''' Omitting the argument passes Nothing, which for an enum is the value zero, so any
    ''' zero-valued type likewise clears the whole cache.
    ''' </summary>
    Public Sub Refresh(Optional ComboDatasetTyp As eComboDatasetTyp = Nothing)


        ' Alias types map to the entry they share: refreshing any Beringer, Finder, Gruppen or
        ' Zentralen variant drops the common Beobachter dataset, and FFHUGsUndManagementOrte drops
        ' FFHUGs.
        Select Case ComboDatasetTyp

            Case eComboDatasetTyp.BatBase_Beringer
                ComboDatasetTyp = eComboDatasetTyp.Beobachter
            Case eComboDatasetTyp.BatBase_BeringerUndFinder
                ComboDatasetTyp = eComboDatasetTyp.Beobachter

            Case eComboDatasetTyp.BirdBase_Beringer
                ComboDatasetTyp = eComboDatasetTyp.Beobachter
            Case eComboDatasetTyp.BirdBase_BeringerUndFinder
                ComboDatasetTyp = eComboDatasetTyp.Beobachter
            Case eComboDatasetTyp.BirdBase_BeringerGruppen
                ComboDatasetTyp = eComboDatasetTyp.Beobachter
            Case eComboDatasetTyp.BirdBase_Zentralen
                ComboDatasetTyp = eComboDatasetTyp.Beobachter


            Case eComboDatasetTyp.FFHUGsUndManagementOrte
                ComboDatasetTyp = eComboDatasetTyp.FFHUGs

        End Select

        If ComboDatasetTyp = Nothing Then
            ' The keys are copied first so the dictionary is not being enumerated while
            ' CloseDataset writes Nothing into its entries.
            Dim AllTypens As New List(Of eComboDatasetTyp)

            For Each AllTypen In _DataSets.Keys
                AllTypens.Add(AllTypen)
            Next

            For Each Typ In AllTypens
                CloseDataset(Typ)
            Next

            _DataSets.Clear()

        Else

            If _DataSets.ContainsKey(ComboDatasetTyp) = True Then
                CloseDataset(ComboDatasetTyp)
                _DataSets.Remove(ComboDatasetTyp)
            End If

            ' Dropping FFHUGs also drops the cached FFHUGsUndManagementOrte set, and the mapping
            ' above sends FFHUGsUndManagementOrte here too, so the two entries are always removed
            ' together.
            Select Case ComboDatasetTyp

                Case eComboDatasetTyp.FFHUGs
                    If _DataSets.ContainsKey(eComboDatasetTyp.FFHUGsUndManagementOrte) = True Then
                        CloseDataset(eComboDatasetTyp.FFHUGsUndManagementOrte)
                        _DataSets.Remove(eComboDatasetTyp.FFHUGsUndManagementOrte)
                    End If

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Uses the same alias mapping as Refresh, except that FFHUGsUndManagementOrte is looked up
    ''' under its own key.
    ''' </summary>
    Public ReadOnly Property InCache(ByVal ComboDatasetTyp As eComboDatasetTyp) As Boolean
        Get
            Select Case ComboDatasetTyp
                Case eComboDatasetTyp.BatBase_Beringer : Return _DataSets.ContainsKey(eComboDatasetTyp.Beobachter)
                Case eComboDatasetTyp.BatBase_BeringerUndFinder : Return _DataSets.ContainsKey(eComboDatasetTyp.Beobachter)

                Case eComboDatasetTyp.BirdBase_Beringer : Return _DataSets.ContainsKey(eComboDatasetTyp.Beobachter)
                Case eComboDatasetTyp.BirdBase_BeringerUndFinder : Return _DataSets.ContainsKey(eComboDatasetTyp.Beobachter)
                Case eComboDatasetTyp.BirdBase_BeringerGruppen : Return _DataSets.ContainsKey(eComboDatasetTyp.Beobachter)
                Case eComboDatasetTyp.BirdBase_Zentralen : Return _DataSets.ContainsKey(eComboDatasetTyp.Beobachter)
                Case Else
                    Return _DataSets.ContainsKey(ComboDatasetTyp)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored tick value for a type, with the Beobachter aliases reading the Beobachter
    ''' entry; 0 when no value is stored.
    ''' </summary>
    Public ReadOnly Property Ticks(ByVal ComboDatasetTyp As eComboDatasetTyp) As Long
        Get

            Select Case ComboDatasetTyp
                Case eComboDatasetTyp.Beobachter,
                     eComboDatasetTyp.BatBase_Beringer,
                     eComboDatasetTyp.BatBase_BeringerUndFinder,
                     eComboDatasetTyp.BirdBase_Beringer,
                     eComboDatasetTyp.BirdBase_BeringerUndFinder,
                     eComboDatasetTyp.BirdBase_Zentralen,
                     eComboDatasetTyp.BirdBase_BeringerGruppen

                    If _DataSetsTimeSpan.ContainsKey(eComboDatasetTyp.Beobachter) = True Then
                        Return _DataSetsTimeSpan(eComboDatasetTyp.Beobachter)
                    End If

                Case Else
                    If _DataSetsTimeSpan.ContainsKey(ComboDatasetTyp) = True Then
                        Return _DataSetsTimeSpan(ComboDatasetTyp)
                    End If
            End Select

            Return 0

        End Get

    End Property

    ''' <summary>
    ''' A CheckTicks of 0 or a type that is not cached yields True. Otherwise the result is False
    ''' only when the caller's value is below the cached one: CheckTicks 500 against Ticks 800 gives
    ''' False, 800 against 800 gives True.
    ''' </summary>
    Public ReadOnly Property IsUpdated(ByVal ComboDatasetTyp As eComboDatasetTyp, ByVal CheckTicks As Long) As Boolean
        Get
            If CheckTicks = Nothing Then Return True

            If InCache(ComboDatasetTyp) = False Then Return True

            If CheckTicks < Ticks(ComboDatasetTyp) = True Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Releases the shared _ReturnDataTable and clears the reference, so a second call does
    ''' nothing.
    ''' </summary>
    Public Sub DisposeReturnDataTable()
        _ReturnDataTable?.Dispose()
        _ReturnDataTable = Nothing
    End Sub

    ''' <summary>
    ''' A category equal to zero matches every branch and refreshes all species lists. Otherwise
    ''' only the matching category's lists are dropped, with Saeugetiere also dropping Fledermaeuse,
    ''' Voegel also Beutegreifer and Pflanzen also Traegerbaeume.
    ''' </summary>
    Public Sub RefreshArten(Optional ID_Kategorie As clsEnums.eKategorie = clsEnums.eKategorie.Alle)

        If ID_Kategorie = Nothing OrElse ID_Kategorie = clsEnums.eKategorie.Amphibien_Reptilien Then Refresh(eComboDatasetTyp.Amphibien_Reptilien)
        If ID_Kategorie = Nothing OrElse ID_Kategorie = clsEnums.eKategorie.Fische Then Refresh(eComboDatasetTyp.Fische)
        If ID_Kategorie = Nothing OrElse ID_Kategorie = clsEnums.eKategorie.Saeugetiere Then
            Refresh(eComboDatasetTyp.Saeugetiere)
            Refresh(eComboDatasetTyp.Fledermaeuse)
        End If
        If ID_Kategorie = Nothing OrElse ID_Kategorie = clsEnums.eKategorie.Voegel Then
            Refresh(eComboDatasetTyp.Voegel)
            Refresh(eComboDatasetTyp.Beutegreifer)
        End If
        If ID_Kategorie = Nothing OrElse ID_Kategorie = clsEnums.eKategorie.Wirbellose Then Refresh(eComboDatasetTyp.Wirbellose)
        If ID_Kategorie = Nothing OrElse ID_Kategorie = clsEnums.eKategorie.Pflanzen Then
            Refresh(eComboDatasetTyp.Pflanzen)
            Refresh(eComboDatasetTyp.Traegerbaeume)
        End If
        If ID_Kategorie = Nothing OrElse ID_Kategorie = clsEnums.eKategorie.Pilze Then Refresh(eComboDatasetTyp.Pilze)

        ' The FFH species and species-group lists are dropped whatever category is passed.
        Refresh(eComboDatasetTyp.FFHArten)
        Refresh(eComboDatasetTyp.FFHArtengruppen)

    End Sub


#End Region

End Class
