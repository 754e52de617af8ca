' Describes one kind of master data, chosen through Type, and gives for that kind its display
' name, file name, field lists, column captions, filter items and switches for the user interface.
' The kinds include species lists, observers, lookup tables and logs. Setting Type, optionally
' with a tag such as a special species group ID, empties the filter and calls ClearAllData.
' Setting Application stores the application and then calls SetFields. The loaded DataSet is kept
' in _Dataset and built by FillDataset the next time Dataset is read; changing SQLFilter or adding
' or removing an additional field discards it. Most kind-dependent members branch on their own
' Select Case over clsEnums.eMasterData, so a new kind must be added to each branch that should
' treat it.
Imports System.Data.OleDb
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Data.SqlServerCe
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports ICSharpCode.SharpZipLib.Zip
Imports DotSpatial.Data
Imports System.Windows.Forms
Imports Npgsql

Partial Public Class clsMasterData

  ''' <summary>
  ''' Application context. DBMS, SQLFilterItems, MasterDataFileName and MasterDataNameEx use its
  ''' database connection or network objects through it, so it has to be set before those are read.
  ''' </summary>
  Private _App As clsApplication

  ' 2021/12/16 set datatype to eMasterData
#Region "Properties"
  ''' <summary>
  ''' Cached result of FillDataset; Nothing means the cache is stale, and the Dataset property
  ''' refills it on its next read.
  ''' </summary>
  Private _Dataset As DataSet
  Private _DatasetDetailFields As DataSet
  ''' <summary>
  ''' Qualifier stored together with Type. For SpezielleArtengruppe_Arten a numeric tag is used as
  ''' ID_SpezielleGruppe when the group name is looked up.
  ''' </summary>
  Private _TypeTag As Object
#End Region

#Region "2020"
#Region "Karte"

  ''' <summary>
  ''' Read-only to callers and starts as an empty string.
  ''' </summary>
  Public ReadOnly Property LastQueryString As String = ""

  ''' <summary>
  ''' The row limit applies only to the eight species kinds and GeographischeEinheiten. For any
  ''' other kind the getter returns 0 and the setter ignores the value, so Type must be set before
  ''' MaxRows.
  ''' </summary>
  Public Property MaxRows As Integer
    Get
      Select Case Me.Type
        Case clsEnums.eMasterData.Amphibien_Reptilien, clsEnums.eMasterData.Fische, clsEnums.eMasterData.Saeugetiere, clsEnums.eMasterData.Voegel, clsEnums.eMasterData.Wirbellose, clsEnums.eMasterData.Pflanzen, clsEnums.eMasterData.Pilze, clsEnums.eMasterData.AlleArten, clsEnums.eMasterData.GeographischeEinheiten
          Return _MaxRows
      End Select
      Return 0
    End Get
    Set(value As Integer)
      Select Case Me.Type
        Case clsEnums.eMasterData.Amphibien_Reptilien, clsEnums.eMasterData.Fische, clsEnums.eMasterData.Saeugetiere, clsEnums.eMasterData.Voegel, clsEnums.eMasterData.Wirbellose, clsEnums.eMasterData.Pflanzen, clsEnums.eMasterData.Pilze, clsEnums.eMasterData.AlleArten, clsEnums.eMasterData.GeographischeEinheiten
          _MaxRows = value
      End Select
    End Set
  End Property
#End Region

#End Region

  ''' <summary>
  ''' False for exactly the same nine kinds that honour MaxRows, and True for every other kind.
  ''' </summary>
  Public ReadOnly Property ReturnBindingSource As Boolean
    Get
      Select Case Me.Type
        Case clsEnums.eMasterData.Amphibien_Reptilien, clsEnums.eMasterData.Fische, clsEnums.eMasterData.Saeugetiere, clsEnums.eMasterData.Voegel, clsEnums.eMasterData.Wirbellose, clsEnums.eMasterData.Pflanzen, clsEnums.eMasterData.Pilze, clsEnums.eMasterData.AlleArten, clsEnums.eMasterData.GeographischeEinheiten
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' True when the current kind has no filter items, meaning SQLFilterItems returns Nothing or an
  ''' empty list. Nothing comes back for every kind except the eight species kinds and Beobachter.
  ''' Each read builds the filter items anew through SQLFilterItems.
  ''' </summary>
  Public ReadOnly Property UseSimpleFilterBar As Boolean
    Get
      Dim mySortedList As SortedList = SQLFilterItems
      If mySortedList Is Nothing Then Return True
      If mySortedList.Count = 0 Then Return True
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Columns to hide in the simple filter bar. For the eight species kinds the result is the
  ''' inverse of a fixed list: every field from AllFieldsList whose name is not listed is returned,
  ''' keeping its original spelling. For example, fields Art_Deutsch, ID_Art and RL20001 yield
  ''' ID_Art and RL20001.
  ''' </summary>
  Public ReadOnly Property ExcludeColumnsSimpleFilterBar As List(Of String)
    Get

      Select Case Me.Type
        Case clsEnums.eMasterData.Amphibien_Reptilien, clsEnums.eMasterData.Fische, clsEnums.eMasterData.Saeugetiere, clsEnums.eMasterData.Voegel, clsEnums.eMasterData.Wirbellose, clsEnums.eMasterData.Pflanzen, clsEnums.eMasterData.Pilze, clsEnums.eMasterData.AlleArten
          Dim myList As New List(Of String)
          For Each myName As String In Me.AllFieldsList
            ' The match ignores case and surrounding blanks, because both the trimmed field name
            ' and each listed name are lower-cased; 'EURING' therefore matches a field named
            ' Euring.
            Select Case myName.Trim.ToLower
              Case "Art_Deutsch".ToLower, "Art_Wissenschaftlich".ToLower, "Autor".ToLower, "Art_User".ToLower, "Autor_Valid".ToLower, "Art_wissenschaftlich_Valid".ToLower,
                   "Art_Subgenus".ToLower, "EUNomen".ToLower, "Kategorie".ToLower,
                   "Gruppe".ToLower, "Art_Kuerzel".ToLower, "BfN_Code".ToLower, "SystemCode".ToLower, "Gruppe_Wiss".ToLower, "Bemerkung".ToLower, "BNatSchG".ToLower, "FFH".ToLower, "EURING".ToLower, "Synonyme".ToLower,
                   "Art_German".ToLower, "Art_Kuerzel_BirdBase".ToLower, "Art_BirdBase".ToLower, "Art_English".ToLower
              Case Else
                myList.Add(myName)
            End Select
          Next
          Return myList

        ' User and GeographischeEinheiten each hide one fixed column. Any other kind gets Nothing
        ' rather than an empty list.
        Case clsEnums.eMasterData.User
          Dim myList As New List(Of String)
          myList.Add("ImgUseHerkuenfte1")
          Return myList
        Case clsEnums.eMasterData.GeographischeEinheiten
          Dim myList As New List(Of String)
          myList.Add("WKT")
          Return myList
      End Select
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' The setter stores the application first and only then calls SetFields, so SetFields already
  ''' finds the new application in _App; swapping these two statements would change that.
  ''' </summary>
  Public Property Application() As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal value As clsApplication)
      _App = value
      Call SetFields()
    End Set
  End Property

  Public ReadOnly Property TypeTag() As Object
    Get
      Return _TypeTag
    End Get
  End Property

  ''' <summary>
  ''' Asks the application's Access helper which DBMS the OLE DB connection belongs to, and returns
  ''' 0 when there is no OLE DB connection. _App must not be Nothing here, since its Database member
  ''' is read unconditionally.
  ''' </summary>
  Private ReadOnly Property DBMS As Enums.eDBMS
    Get
      If _App.Database.OLEDBConnection IsNot Nothing Then
        Return _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
      Else
        Return 0
      End If
    End Get
  End Property

  ''' <summary>
  ''' Set with an optional tag, as in Type(5) = SpezielleArtengruppe_Arten, which stores 5 in
  ''' _TypeTag. Every set empties the filter and calls ClearAllData, even when the kind is
  ''' unchanged; unlike SQLFilter, there is no equality check.
  ''' </summary>
  Public Property Type(Optional ByVal Tag As Object = Nothing) As clsEnums.eMasterData
    Get
      Tag = _TypeTag
      Return _Type
    End Get
    Set(ByVal Value As clsEnums.eMasterData)
      _Type = Value
      _TypeTag = Tag
      ' The filter is reset directly on the field, bypassing the SQLFilter setter and its
      ' comparison.
      _SQLFilter = ""
      Call ClearAllData()
    End Set
  End Property

  ''' <summary>
  ''' The setter compares the trimmed old and new texts, so ' x ' followed by 'x' counts as
  ''' unchanged and keeps the cached DataSet. A real change stores the trimmed text and drops
  ''' _Dataset, so the next Dataset read runs with the new filter. Passing Nothing throws, because
  ''' Trim is called on the value.
  ''' </summary>
  Public Property SQLFilter() As String
    Get
      Return _SQLFilter
    End Get
    Set(value As String)
      If _SQLFilter.Trim = value.Trim Then Exit Property
      _SQLFilter = value.Trim
      _Dataset = Nothing
    End Set
  End Property

  ''' <summary>
  ''' Reading calls FillDataset only while _Dataset is Nothing, so repeated reads return the same
  ''' DataSet until SQLFilter or the additional fields change.
  ''' </summary>
  Public ReadOnly Property Dataset() As DataSet
    Get
      If _Dataset Is Nothing Then
        Call FillDataset()
      End If
      Return _Dataset
    End Get
  End Property

  ''' <summary>
  ''' Copies AllFields, in its sorted order, into a new List(Of String); adding to or removing from
  ''' the returned list leaves the field collections unchanged.
  ''' </summary>
  Public ReadOnly Property AllFieldsList As List(Of String)
    Get
      Dim myList As New List(Of String)
      For Each myField As String In AllFields
        myList.Add(myField)
      Next
      Return myList
    End Get
  End Property

  ''' <summary>
  ''' Same copy as AllFieldsList, taken from StdFields instead.
  ''' </summary>
  Public ReadOnly Property StdFieldsList As List(Of String)
    Get
      Dim myList As New List(Of String)
      For Each myField As String In StdFields
        myList.Add(myField)
      Next
      Return myList
    End Get
  End Property

#Region "10/03/2014"
  ''' <summary>
  ''' Maps column names to their qualified table.column source, for the species kinds and
  ''' SpezielleArtengruppe_Arten. Besides tblArten it draws on tblArtengruppen, tblKategorie,
  ''' tblArtenParent, tblArtenMemos, tblArtenTyp and tblArtenSecundum. Any other kind gets an empty
  ''' dictionary, not Nothing.
  ''' </summary>
  Public ReadOnly Property DataBaseFieldNames As Dictionary(Of String, String)
    Get
      Dim myNames As New Dictionary(Of String, String)

      Select Case Me.Type
        Case clsEnums.eMasterData.Amphibien_Reptilien, clsEnums.eMasterData.SpezielleArtengruppe_Arten, clsEnums.eMasterData.Fische, clsEnums.eMasterData.Saeugetiere, clsEnums.eMasterData.Voegel, clsEnums.eMasterData.Wirbellose, clsEnums.eMasterData.Pilze, clsEnums.eMasterData.Pflanzen, clsEnums.eMasterData.AlleArten
          myNames.Add("Sichtbar", "tblArten.Flag_visible")
          myNames.Add("ID_Art", "tblArten.ID_Art")
          myNames.Add("ID_Kategorie", "tblArten.ID_Kategorie")
          myNames.Add("Art_Deutsch", "tblArten.Art_Deutsch")
          myNames.Add("Art_Subgenus", "tblArten.Art_Subgenus")
          myNames.Add("Art_Wissenschaftlich", "tblArten.Art_Wissenschaftlich")
          myNames.Add("Autor", "tblArten.Autor")
          myNames.Add("Gruppe", "tblArtengruppen.Gruppe") '2019/07/14
          myNames.Add("Gruppe_Wiss", "tblArtengruppen.Gruppe_Wiss")
          myNames.Add("Art_User", "tblArten.Art_User")
          myNames.Add("SystemCode", "tblArten.SystemCode")
          myNames.Add("ID_ArtenTyp", "tblArten.ID_ArtenTyp")
          myNames.Add("ID_TaxaStatus", "tblArten.ID_TaxaStatus")
          myNames.Add("Kategorie", "tblKategorie.Kategorie")
          myNames.Add("SysCode", "tblArten.SysCode")
          myNames.Add("wwSysCode", "tblArten.wwSysCode")
          ' The two _Valid names read the scientific name and the author from tblArtenParent
          ' rather than from tblArten.
          myNames.Add("Art_Wissenschaftlich_Valid", "tblArtenParent.Art_Wissenschaftlich")
          myNames.Add("Autor_Valid", "tblArtenParent.Autor")
          myNames.Add("Art_Kuerzel", "tblArten.Art_Kuerzel")
          myNames.Add("Art_Kuerzel_BirdBase", "tblArten.Art_Kuerzel_BirdBase")
          myNames.Add("Art_German", "tblArten.Art_German")
          myNames.Add("Art_English", "tblArten.Art_English")
          myNames.Add("Art_French", "tblArten.Art_French")
          myNames.Add("Art_Spanish", "tblArten.Art_Spanish")
          myNames.Add("Art_BirdBase", "tblArten.Art_BirdBase")
          myNames.Add("Synonyme", "tblArtenMemos.Synonyme")
          myNames.Add("FFH", "tblArten.FFH")
          myNames.Add("Bemerkung", "tblArtenMemos.Bemerkung")
          myNames.Add("Euring", "tblArten.Euring")
          myNames.Add("Code_EU", "tblArten.Code_EU")
          myNames.Add("BfN_Code", "tblArten.BfN_Code")
          myNames.Add("BNatSchG", "tblArten.BNatSchG")
          myNames.Add("EUNomen", "tblArten.EUNomen")

          ' Adds 17 columns whose key and column name match, RL20001 through RL20017; for example,
          ' key RL20005 maps to tblArten.RL20005.
          For rlIndex As Integer = 20001 To 20017
            myNames.Add("RL" & rlIndex, "tblArten.RL" & rlIndex)
          Next
          myNames.Add("ASB_BemerkungTaxonomie", "tblArtenMemos.BemerkungTaxonomie")
          myNames.Add("ASB_Erscheinung", "tblArtenMemos.Erscheinung")
          myNames.Add("ASB_BiologieOekologie", "tblArtenMemos.BiologieOekologie")
          myNames.Add("ASB_VerbreitungHerkunft", "tblArtenMemos.VerbreitungHerkunft")
          myNames.Add("ArtenTyp", "tblArtenTyp.Beschreibung")
          myNames.Add("Secundum", "tblArtenSecundum.Secundum")
      End Select

      Return myNames

    End Get
  End Property
#End Region

#Region "18/04/2015"
  ''' <summary>
  ''' Gives every field in AllFields a caption: the entry in _ColumnCaptions for that exact field
  ''' name if there is one, else the field name itself. With a caption only for Art_Deutsch, for
  ''' example, field ID_Art gets the caption ID_Art. Because Dictionary.Add is used, a field name
  ''' occurring twice in AllFields would throw.
  ''' </summary>
  Public ReadOnly Property ColumnCaptions As Dictionary(Of String, String)
    Get
      Dim MyReturn As New Dictionary(Of String, String)
      For Each myField As String In Me.AllFields
        If _ColumnCaptions.ContainsKey(myField) Then
          MyReturn.Add(myField, _ColumnCaptions(myField))
        Else
          MyReturn.Add(myField, myField)
        End If
      Next
      Return MyReturn
    End Get
  End Property
#End Region

  ''' <summary>
  ''' AllFields, StdFields and AdditionalFields each return the SortedCollection of their own field
  ''' store.
  ''' </summary>
  Public ReadOnly Property AllFields() As Collection
    Get
      AllFields = _AllFields.SortedCollection
    End Get
  End Property

  Public ReadOnly Property StdFields As Collection
    Get
      Return _StdFields.SortedCollection
    End Get
  End Property

  Public ReadOnly Property AdditionalFields As Collection
    Get
      Return _AdditionalFields.SortedCollection
    End Get
  End Property

  ''' <summary>
  ''' Union of the standard and the additional field names, sorted by name through a SortedList.
  ''' SortedList.Add throws on a duplicate key, so no name may be in both collections. The
  ''' IsFieldInDataset setter keeps that rule by never adding a standard field to the additional
  ''' ones.
  ''' </summary>
  Public ReadOnly Property DatasetFields As Collection
    Get
      Dim myReturn As New Collection
      Dim mySortedList As New SortedList

      For Each myName As String In _StdFields.Collection
        mySortedList.Add(myName, myName)
      Next
      For Each myName As String In _AdditionalFields.Collection
        mySortedList.Add(myName, myName)
      Next
      For Each myEntry As DictionaryEntry In mySortedList
        myReturn.Add(myEntry.Value)
      Next

      Return myReturn
    End Get
  End Property

  ''' <summary>
  ''' Reading returns True when the name is a standard or an additional field. Setting True adds a
  ''' name found in neither collection to the additional fields. Setting False removes a name only
  ''' from the additional fields, so standard fields can never be removed. Only an actual change
  ''' drops the cached DataSet; setting True for a field already present, for example, leaves
  ''' Dataset untouched.
  ''' </summary>
  Public Property IsFieldInDataset(FieldName As String) As Boolean
    Get
      If IsFieldInStdFields(FieldName) Then Return True
      If _AdditionalFields.Contains(FieldName) Then Return True
      Return False
    End Get
    Set(value As Boolean)
      If value Then
        If Not IsFieldInStdFields(FieldName) And Not IsFieldInAdditionalFields(FieldName) Then
          _AdditionalFields.AddItemToCollection(FieldName)
          _Dataset = Nothing
        End If
      Else
        If Not IsFieldInStdFields(FieldName) And IsFieldInAdditionalFields(FieldName) Then
          _AdditionalFields.RemoveItemFromCollection(FieldName)
          _Dataset = Nothing
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property IsFieldInStdFields(Fieldname As String) As Boolean
    Get
      Return _StdFields.Contains(Fieldname)
    End Get
  End Property

  Public ReadOnly Property IsFieldInAdditionalFields(Fieldname As String) As Boolean
    Get
      Return _AdditionalFields.Contains(Fieldname)
    End Get
  End Property

  ''' <summary>
  ''' Filter fields offered for the current kind, keyed and therefore sorted by caption. The eight
  ''' species kinds use the Arten_Standard set and Beobachter uses the Beobachter_Standard set;
  ''' every other kind, GeographischeEinheiten included, gets Nothing. A new clsFilterFields is
  ''' built on every read, and two filter fields with the same caption would make SortedList.Add
  ''' throw.
  ''' </summary>
  Public ReadOnly Property SQLFilterItems() As SortedList
    Get
      Dim MyReturn As New SortedList
#Region "Filterfunktionen"
      Select Case _Type
        Case clsEnums.eMasterData.Amphibien_Reptilien, clsEnums.eMasterData.AlleArten, clsEnums.eMasterData.Fische, clsEnums.eMasterData.Pflanzen, clsEnums.eMasterData.Pilze, clsEnums.eMasterData.Saeugetiere, clsEnums.eMasterData.Voegel, clsEnums.eMasterData.Wirbellose
          Dim myFilterFields As New clsFilterFields(_App)
          myFilterFields.FilterType = clsFilterFields.eFilterType.Arten_Standard
          For Index As Integer = 0 To myFilterFields.FilterFields.Count - 1
            MyReturn.Add(myFilterFields.FilterFields(Index).Caption, myFilterFields.FilterFields(Index))
          Next
          Return MyReturn
        Case clsEnums.eMasterData.Beobachter
          Dim myFilterFields As New clsFilterFields(_App)
          myFilterFields.FilterType = clsFilterFields.eFilterType.Beobachter_Standard
          For Index As Integer = 0 To myFilterFields.FilterFields.Count - 1
            MyReturn.Add(myFilterFields.FilterFields(Index).Caption, myFilterFields.FilterFields(Index))
          Next
          Return MyReturn
      End Select
#End Region
      Return Nothing
    End Get
  End Property

#Region "16/08/2013"
  ''' <summary>
  ''' File name derived from the current kind. SpezielleArtengruppe_Arten with a numeric tag looks
  ''' up the group's name in tblSpezielleArtengruppen and prefixes Artengruppe_. With no
  ''' application, no tag or a non-numeric tag it returns SpezielleArtengruppe instead. Every other
  ''' kind starts from MasterDataName.
  ''' </summary>
  Public ReadOnly Property MasterDataFileName As String
    Get
      Dim myFileName As String

      Select Case Type
        Case clsEnums.eMasterData.SpezielleArtengruppe_Arten
          If _App Is Nothing Then Return "SpezielleArtengruppe"
          If _TypeTag Is Nothing Then Return "SpezielleArtengruppe"
          If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_TypeTag.ToString.Trim) Then
            ' The tag is appended unquoted to the lookup criteria; the IsNumber check above limits
            ' this branch to numeric text.
            myFileName = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Artengruppe", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & _TypeTag.ToString.Trim, 0, Nothing, True)
            myFileName = "Artengruppe_" & myFileName.Trim
          Else
            Return "SpezielleArtengruppe"
          End If
        Case Else
          myFileName = Me.MasterDataName
      End Select

      ' Spaces become underscores before GetValidFileName runs, so 'Arten: Alle Arten' is passed
      ' on as 'Arten:_Alle_Arten'. The early returns above skip both steps.
      myFileName = myFileName.Replace(" ", "_")
      myFileName = NORNERIO.Standard.Components.clsGlobalFunctions.GetValidFileName(myFileName)
      Return myFileName.Trim
    End Get
  End Property

  ''' <summary>
  ''' False for the twenty kinds listed here and True for every other kind. An enum member without a
  ''' case here therefore counts as a reference table.
  ''' </summary>
  Public ReadOnly Property IsReferenzTable As Boolean
    Get
      Select Case _Type
        Case clsEnums.eMasterData.SpezielleArtengruppe
          Return False
        Case clsEnums.eMasterData.Atlas
          Return False
        Case clsEnums.eMasterData.Benutzerdefiniertes_SQL_Statement
          Return False
        Case clsEnums.eMasterData.Beobachter
          Return False
        Case clsEnums.eMasterData.Datenbankherkunft
          Return False
        Case clsEnums.eMasterData.Herkunft
          Return False
        Case clsEnums.eMasterData.Merkmal
          Return False
        Case clsEnums.eMasterData.Sammlung
          Return False
        Case clsEnums.eMasterData.Region
          Return False
        Case clsEnums.eMasterData.Quelle
          Return False
        Case clsEnums.eMasterData.Gewaesser
          Return False
        Case clsEnums.eMasterData.Literatur
          Return False
        Case clsEnums.eMasterData.User
          Return False
        Case clsEnums.eMasterData.ActionLog
          Return False
        Case clsEnums.eMasterData.ErrorLog
          Return False
        Case clsEnums.eMasterData.SpezielleArtengruppe_Arten
          Return False
        Case clsEnums.eMasterData.BatBase_Beringungszentralen
          Return False
        Case clsEnums.eMasterData.BirdBase_Zentralen
          Return False
        Case clsEnums.eMasterData.BirdBase_Ringserien
          Return False
        Case clsEnums.eMasterData.WorkerItems
          Return False
        Case Else
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' German display name of the current kind. A kind with no case here yields Nothing, which
  ''' callers have to allow for.
  ''' </summary>
  Public ReadOnly Property MasterDataName As String
    Get
#Region "20/11/2025"
      Select Case _Type
        Case clsEnums.eMasterData.Amphibien_Reptilien
          Return "Amphibien/Reptilien"
        Case clsEnums.eMasterData.Fische
          Return "Arten: Fische"
        Case clsEnums.eMasterData.Saeugetiere
          Return "Arten: Säugetiere"
        Case clsEnums.eMasterData.Voegel
          Return "Arten: Vögel"
        Case clsEnums.eMasterData.Wirbellose
          Return "Arten: Wirbellose"
        Case clsEnums.eMasterData.Pflanzen
          Return "Arten: Pflanzen"
        Case clsEnums.eMasterData.Pilze
          Return "Arten: Pilze"
        Case clsEnums.eMasterData.AlleArten
          Return "Arten: Alle Arten"
        Case clsEnums.eMasterData.Artengruppe
          Return "Artengruppen"
        Case clsEnums.eMasterData.SpezielleArtengruppe
          Return "Spezielle Artengruppen"
        Case clsEnums.eMasterData.Atlas
          Return "Atlas"
        Case clsEnums.eMasterData.Benutzerdefiniertes_SQL_Statement
          Return "Benutzerdefinierte SQL-Statements"
        Case clsEnums.eMasterData.Beobachter
          Return "Beobachter/Bestimmer/Behörde"
        Case clsEnums.eMasterData.Biotoptyp
          Return "Biotoptypen"
        Case clsEnums.eMasterData.Datenbankherkunft
          Return "Datenbankherkunft"
        Case clsEnums.eMasterData.Einheit
          Return "Einheiten"
        Case clsEnums.eMasterData.Herkunft
          Return "Herkunft"
        Case clsEnums.eMasterData.Merkmal
          Return "Merkmal"
        Case clsEnums.eMasterData.Nachweistyp
          Return "Nachweistypen"
        Case clsEnums.eMasterData.Qualitaet
          Return "Qualität"
        Case clsEnums.eMasterData.Reproduktionsstadium
          Return "Reproduktion"
        Case clsEnums.eMasterData.Sammlung
          Return "Sammlung"
        Case clsEnums.eMasterData.Toleranz
          Return "Toleranz"
        Case clsEnums.eMasterData.Verhalten
          Return "Verhalten"
        Case clsEnums.eMasterData.Vordefiniertes_Zusatzfeld
          Return "Zusatzfelder"
        Case clsEnums.eMasterData.Vordefiniertes_Zusatzfeld_Wert
          Return "Zusatzfeld-Referenzen"
        Case clsEnums.eMasterData.Region
          Return "Region"
        Case clsEnums.eMasterData.Quelle
          Return "Quelle"
        Case clsEnums.eMasterData.Gewaesser
          Return "Gewässer"
        Case clsEnums.eMasterData.Literatur
          Return "Literatur"
        Case clsEnums.eMasterData.User
          Return "Benutzer"
        Case clsEnums.eMasterData.ActionLog
          Return "Anwendungs-Protokoll"
        Case clsEnums.eMasterData.ErrorLog
          Return "Fehler-Protokoll"
        Case clsEnums.eMasterData.SpezielleArtengruppe_Arten
          Return "Spezielle Artengruppe - Arten"
        Case clsEnums.eMasterData.Ortstyp
          Return "Ortstypen"
        Case clsEnums.eMasterData.Quartiertyp
          Return "Quartiertypen"
        Case clsEnums.eMasterData.Ortsdetails
          Return "Ortsdetails"
        Case clsEnums.eMasterData.Ortsdetail_Referenzen
          Return "Ortsdetail-Referenzen"
        Case clsEnums.eMasterData.Stadium
          Return "Stadium"
        Case clsEnums.eMasterData.Substrat
          Return "Substrat"
        Case clsEnums.eMasterData.Substratzustand
          Return "Substratzustand"
        Case clsEnums.eMasterData.Wuchsstelle
          Return "Wuchsstelle"
        Case clsEnums.eMasterData.Alter
          Return "Alter"
        Case clsEnums.eMasterData.Verletzung_Koerperseite
          Return "Verletzung (Körperseite)"
        Case clsEnums.eMasterData.Verletzung_Art
          Return "Verletzung (Art der Verletzung)"
        Case clsEnums.eMasterData.Verletzung_Aktueller_Zustand
          Return "Verletzung (Aktueller Zustand)"
        Case clsEnums.eMasterData.BatBase_Ringfarben
          Return "Ringfarben"
        Case clsEnums.eMasterData.BatBase_Beringungszentralen
          Return "BatBase: Beringungszentralen"
        Case clsEnums.eMasterData.Habitat
          Return "Habitattypen"
        Case clsEnums.eMasterData.BatBase_Biotope
          Return "BatBase: Biotope"
        Case clsEnums.eMasterData.VorkommenNatürlicherFeinde
          Return "Vorkommen natürlicher Feinde"
        Case clsEnums.eMasterData.GenauigkeitAnzahl
          Return "Genauigkeit: Anzahl"
        Case clsEnums.eMasterData.GenauigkeitDatum
          Return "Genauigkeit: Datum"
        Case clsEnums.eMasterData.FundTyp
          Return "FundTyp"
        Case clsEnums.eMasterData.Nachweissicherheit
          Return "Nachweissicherheit"
        Case clsEnums.eMasterData.BirdBase_Beobachter_Ausgeschieden
          Return "BirdBase: Ausgeschiedener Beobachter"
        Case clsEnums.eMasterData.BirdBase_BeringerStatus
          Return "BirdBase: Beringerstatus"
        Case clsEnums.eMasterData.BirdBase_Brieftypen
          Return "BirdBase: Brieftypen"
        Case clsEnums.eMasterData.BirdBase_Ringfarbe
          Return "BirdBase: Ringfarben"
        Case clsEnums.eMasterData.BirdBase_Fundursachen
          Return "BirdBase: Fundursachen"
        Case clsEnums.eMasterData.BirdBase_Fundzustand
          Return "BirdBase: Fundzustände"
        Case clsEnums.eMasterData.BirdBase_Mitteilungen
          Return "BirdBase: Mitteilungen"
        Case clsEnums.eMasterData.BirdBase_Ringmaterial
          Return "BirdBase: Ringmaterial"
        Case clsEnums.eMasterData.BirdBase_AliasTyp
          Return "BirdBase: Aliastypen für Ringe"
        Case clsEnums.eMasterData.BirdBase_BStatus_1
          Return "BirdBase: Beringungsstatus 1"
        Case clsEnums.eMasterData.BirdBase_BStatus_2
          Return "BirdBase: Brutstatus"
        Case clsEnums.eMasterData.BirdBase_BStatus_3
          Return "BirdBase: Beringungsstatus 3"
        Case clsEnums.eMasterData.BirdBase_BStatus_4
          Return "BirdBase: Beringungsstatus 4"
        Case clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Art
          Return "BirdBase: Art des Sonderkennzeichens"
        Case clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Inhalt
          Return "BirdBase: Inhalt des Sonderkennzeichens"
        Case clsEnums.eMasterData.BirdBase_Fundstatus
          Return "BirdBase: Fundstatus"
        Case clsEnums.eMasterData.BirdBase_Verifikation_Ring
          Return "BirdBase: Verifikation des Ringes"
        Case clsEnums.eMasterData.BirdBase_Verweistyp
          Return "BirdBase: Verweistypen für Ringe"
        Case clsEnums.eMasterData.BirdBase_Zentralen
          Return "BirdBase: Beringungszentralen"
        Case clsEnums.eMasterData.BirdBase_Ringserien
          Return "BirdBase: Ringserien"
        Case clsEnums.eMasterData.Sprache
          Return "Sprachen"
        Case clsEnums.eMasterData.GeographischeEinheiten
          Return "Geographische Elemente"
        Case clsEnums.eMasterData.WMS
          Return "Kartendienste (WMS)"
        Case clsEnums.eMasterData.WMTS
          Return "Kartendienste (WMTS)"
        Case clsEnums.eMasterData.FFHLRT
          Return "FFH-Monitoring: LRT"
        Case clsEnums.eMasterData.FFHKBS
          Return "FFH-Monitoring: Bewertungsmerkmale (Arten)"
        Case clsEnums.eMasterData.FFHKBSLRT
          Return "FFH-Monitoring: Bewertungsmerkmale (LRT)"
        Case clsEnums.eMasterData.WorkerItems
          Return "Arbeitsaufträge (MultiBaseCS Service)"
        Case Else
          Return Nothing
      End Select
#End Region
    End Get
  End Property

  ''' <summary>
  ''' Like MasterDataName, but for SpezielleArtengruppe_Arten with a numeric tag it appends the
  ''' group name from tblSpezielleArtengruppen. Tag 3, for example, gives 'Spezielle Artengruppe
  ''' (Arten): ' followed by the Artengruppe value of the row with ID_SpezielleGruppe=3. A missing
  ''' or non-numeric tag gives the generic text, and only the lookup branch needs _App.
  ''' </summary>
  Public ReadOnly Property MasterDataNameEx As String
    Get
      Select Case _Type
        Case clsEnums.eMasterData.SpezielleArtengruppe_Arten
          If TypeTag Is Nothing Then Return "Spezielle Artengruppe (Arten)"
          If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(TypeTag) Then Return "Spezielle Artengruppe (Arten)"
          Return "Spezielle Artengruppe (Arten): " & _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Artengruppe", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & TypeTag.ToString, 0, Nothing, True)
      End Select
      Return MasterDataName
    End Get
  End Property
#End Region

End Class
