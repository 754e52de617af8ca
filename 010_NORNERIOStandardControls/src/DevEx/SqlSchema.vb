' Holds an in-memory catalogue of tables, their columns and example expressions, plus extra
' function and keyword names, all looked up case-insensitively. SqlSchema owns its tables, and
' each SqlTabelle owns its columns, in a list (insertion order) paired with a name dictionary.
' SqlSchema also keeps a flat set of all column names for quick membership tests. Adding a name
' that already exists returns the existing entry and only overwrites non-empty descriptions or
' types. Adding calls and Leeren raise the Fassung counter, so callers can detect changes by
' comparing it with a value they saved.
Namespace DevEx

  ''' <summary>
  ''' Immutable pair of an expression and its explanation; ToString yields only the expression, for
  ''' display in lists.
  ''' </summary>
  Public Class SqlBeispiel
    Private ReadOnly _Ausdruck As String
    Private ReadOnly _Erlaeuterung As String

    Public Sub New(ByVal Ausdruck As String, ByVal Erlaeuterung As String)
      _Ausdruck = Ausdruck
      _Erlaeuterung = Erlaeuterung
    End Sub

    Public ReadOnly Property Ausdruck() As String
      Get
        Return _Ausdruck
      End Get
    End Property

    Public ReadOnly Property Erlaeuterung() As String
      Get
        Return _Erlaeuterung
      End Get
    End Property

    Public Overrides Function ToString() As String
      Return _Ausdruck
    End Function
  End Class

  ''' <summary>
  ''' The name is fixed at construction, while Beschreibung and Datentyp are never Nothing because
  ''' Nothing is stored as "".
  ''' </summary>
  Public Class SqlSpalte
    Private ReadOnly _Name As String
    Private _Beschreibung As String
    Private _Datentyp As String
    ''' <summary>
    ''' Handed out directly through Beispiele, so callers can change the list without SqlSchema's
    ''' Fassung moving.
    ''' </summary>
    Private ReadOnly _Beispiele As List(Of SqlBeispiel)

    Public Sub New(ByVal Name As String)
      Me.New(Name, "", "")
    End Sub

    Public Sub New(ByVal Name As String, ByVal Beschreibung As String, ByVal Datentyp As String)
      _Name = Name
      _Beschreibung = If(Beschreibung, "")
      _Datentyp = If(Datentyp, "")
      _Beispiele = New List(Of SqlBeispiel)()
    End Sub

    Public ReadOnly Property Name() As String
      Get
        Return _Name
      End Get
    End Property

    Public Property Beschreibung() As String
      Get
        Return _Beschreibung
      End Get
      Set(ByVal value As String)
        _Beschreibung = If(value, "")
      End Set
    End Property

    Public Property Datentyp() As String
      Get
        Return _Datentyp
      End Get
      Set(ByVal value As String)
        _Datentyp = If(value, "")
      End Set
    End Property

    Public ReadOnly Property Beispiele() As List(Of SqlBeispiel)
      Get
        Return _Beispiele
      End Get
    End Property

    ''' <summary>
    ''' Returns Me so calls chain, e.g. sp.BeispielHinzufuegen("a", "x").BeispielHinzufuegen("b",
    ''' "y"). Only SqlSchema.BeispielHinzufuegen raises the schema's Fassung.
    ''' </summary>
    Public Function BeispielHinzufuegen(ByVal Ausdruck As String, ByVal Erlaeuterung As String) As SqlSpalte
      _Beispiele.Add(New SqlBeispiel(Ausdruck, Erlaeuterung))
      Return Me
    End Function

    Public Overrides Function ToString() As String
      Return _Name
    End Function
  End Class

  Public Class SqlTabelle
    Private ReadOnly _Name As String
    Private _Beschreibung As String
    Private ReadOnly _Spalten As List(Of SqlSpalte)
    ''' <summary>
    ''' Case-insensitive index kept in step with _Spalten; only SpalteHinzufuegen fills both. Adding
    ''' through the IList from Spalten skips this index.
    ''' </summary>
    Private ReadOnly _NachName As Dictionary(Of String, SqlSpalte)

    Public Sub New(ByVal Name As String)
      Me.New(Name, "")
    End Sub

    Public Sub New(ByVal Name As String, ByVal Beschreibung As String)
      _Name = Name
      _Beschreibung = If(Beschreibung, "")
      _Spalten = New List(Of SqlSpalte)()
      _NachName = New Dictionary(Of String, SqlSpalte)(StringComparer.OrdinalIgnoreCase)
    End Sub

    Public ReadOnly Property Name() As String
      Get
        Return _Name
      End Get
    End Property

    Public Property Beschreibung() As String
      Get
        Return _Beschreibung
      End Get
      Set(ByVal value As String)
        _Beschreibung = If(value, "")
      End Set
    End Property

    Public ReadOnly Property Spalten() As IList(Of SqlSpalte)
      Get
        Return _Spalten
      End Get
    End Property

    Public Function SpalteHinzufuegen(ByVal Name As String) As SqlSpalte
      Return Me.SpalteHinzufuegen(Name, "", "")
    End Function

    ''' <summary>
    ''' Returns Nothing for a null or empty name. Adding "id" after "ID" returns the existing "ID"
    ''' column, which keeps its original casing. Its description or type is replaced only by
    ''' non-empty values.
    ''' </summary>
    Public Function SpalteHinzufuegen(ByVal Name As String, ByVal Beschreibung As String, ByVal Datentyp As String) As SqlSpalte
      If String.IsNullOrEmpty(Name) Then
        Return Nothing
      End If
      Dim bestehend As SqlSpalte = Nothing
      If _NachName.TryGetValue(Name, bestehend) Then
        If Not String.IsNullOrEmpty(Beschreibung) Then
          bestehend.Beschreibung = Beschreibung
        End If
        If Not String.IsNullOrEmpty(Datentyp) Then
          bestehend.Datentyp = Datentyp
        End If
        Return bestehend
      End If
      Dim neu As New SqlSpalte(Name, Beschreibung, Datentyp)
      _Spalten.Add(neu)
      _NachName(Name) = neu
      Return neu
    End Function

    ''' <summary>
    ''' A null array is ignored; null or empty entries are skipped by SpalteHinzufuegen.
    ''' </summary>
    Public Sub SpaltenHinzufuegen(ByVal ParamArray Namen() As String)
      If Namen Is Nothing Then
        Return
      End If
      For Each n As String In Namen
        Me.SpalteHinzufuegen(n)
      Next
    End Sub

    Public Function Spalte(ByVal Name As String) As SqlSpalte
      If String.IsNullOrEmpty(Name) Then
        Return Nothing
      End If
      Dim bestehend As SqlSpalte = Nothing
      If _NachName.TryGetValue(Name, bestehend) Then
        Return bestehend
      End If
      Return Nothing
    End Function

    Public Function IstSpalte(ByVal Name As String) As Boolean
      Return Not String.IsNullOrEmpty(Name) AndAlso _NachName.ContainsKey(Name)
    End Function

    Public Overrides Function ToString() As String
      Return _Name
    End Function
  End Class

  ''' <summary>
  ''' Entry point for building and querying the catalogue. Prefer its SpalteHinzufuegen over
  ''' SqlTabelle's, because only this one updates _AlleSpalten and Fassung.
  ''' </summary>
  Public Class SqlSchema
    Private ReadOnly _Tabellen As List(Of SqlTabelle)
    Private ReadOnly _NachName As Dictionary(Of String, SqlTabelle)
    ''' <summary>
    ''' Column names from every table in one set, so "ID" in two tables is stored once. Nothing
    ''' removes single names; only Leeren empties it.
    ''' </summary>
    Private ReadOnly _AlleSpalten As HashSet(Of String)

    Private ReadOnly _EigeneFunktionen As HashSet(Of String)
    Private ReadOnly _EigeneSchluesselwoerter As HashSet(Of String)

    Private _Fassung As Integer

    Public Sub New()
      _Tabellen = New List(Of SqlTabelle)()
      _NachName = New Dictionary(Of String, SqlTabelle)(StringComparer.OrdinalIgnoreCase)
      _AlleSpalten = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
      _EigeneFunktionen = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
      _EigeneSchluesselwoerter = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    End Sub

    Public ReadOnly Property Fassung() As Integer
      Get
        Return _Fassung
      End Get
    End Property

    Public ReadOnly Property Tabellen() As IList(Of SqlTabelle)
      Get
        Return _Tabellen
      End Get
    End Property

    Public Function TabelleHinzufuegen(ByVal Name As String) As SqlTabelle
      Return Me.TabelleHinzufuegen(Name, "")
    End Function

    ''' <summary>
    ''' For an existing table, only a non-empty description is applied, and Fassung stays unchanged
    ''' in that case.
    ''' </summary>
    Public Function TabelleHinzufuegen(ByVal Name As String, ByVal Beschreibung As String) As SqlTabelle
      If String.IsNullOrEmpty(Name) Then
        Return Nothing
      End If
      Dim bestehend As SqlTabelle = Nothing
      If _NachName.TryGetValue(Name, bestehend) Then
        If Not String.IsNullOrEmpty(Beschreibung) Then
          bestehend.Beschreibung = Beschreibung
        End If
        Return bestehend
      End If
      Dim neu As New SqlTabelle(Name, Beschreibung)
      _Tabellen.Add(neu)
      _NachName(Name) = neu
      _Fassung += 1
      Return neu
    End Function

    Public Function SpalteHinzufuegen(ByVal Tabelle As String, ByVal Spalte As String) As SqlSpalte
      Return Me.SpalteHinzufuegen(Tabelle, Spalte, "", "")
    End Function

    ''' <summary>
    ''' Creates the table if needed. On an empty schema, SpalteHinzufuegen("Kunde", "Name") adds the
    ''' table (+1) and the column (+1), so Fassung goes from 0 to 2. Fassung also rises when the
    ''' column already existed.
    ''' </summary>
    Public Function SpalteHinzufuegen(ByVal Tabelle As String, ByVal Spalte As String, ByVal Beschreibung As String, ByVal Datentyp As String) As SqlSpalte
      Dim tab As SqlTabelle = TabelleHinzufuegen(Tabelle)
      ' Reached only for a null or empty table name.
      If tab Is Nothing Then
        Return Nothing
      End If
      Dim sp As SqlSpalte = tab.SpalteHinzufuegen(Spalte, Beschreibung, Datentyp)
      ' An empty column name gives Nothing here, yet the table created above stays in place.
      If sp IsNot Nothing Then
        ' Stores the casing of the first addition, because sp.Name comes from the existing column
        ' when there is one.
        _AlleSpalten.Add(sp.Name)
        _Fassung += 1
      End If
      Return sp
    End Function

    Public Function Tabelle(ByVal Name As String) As SqlTabelle
      If String.IsNullOrEmpty(Name) Then
        Return Nothing
      End If
      Dim bestehend As SqlTabelle = Nothing
      If _NachName.TryGetValue(Name, bestehend) Then
        Return bestehend
      End If
      Return Nothing
    End Function

    Public Function IstTabelle(ByVal Name As String) As Boolean
      Return Not String.IsNullOrEmpty(Name) AndAlso _NachName.ContainsKey(Name)
    End Function

    Public Function IstSpalte(ByVal Name As String) As Boolean
      Return Not String.IsNullOrEmpty(Name) AndAlso _AlleSpalten.Contains(Name)
    End Function

    ''' <summary>
    ''' Searches the tables in insertion order and the first match wins. If two tables have the same
    ''' column name, the column of the earlier-added table is returned.
    ''' </summary>
    Public Function Spalte(ByVal Name As String) As SqlSpalte
      If String.IsNullOrEmpty(Name) Then
        Return Nothing
      End If
      For Each tab As SqlTabelle In _Tabellen
        Dim sp As SqlSpalte = tab.Spalte(Name)
        If sp IsNot Nothing Then
          Return sp
        End If
      Next
      Return Nothing
    End Function

    ''' <summary>
    ''' Returns False when no table has the column. Through Spalte, the example lands on the first
    ''' table's column of that name.
    ''' </summary>
    Public Function BeispielHinzufuegen(ByVal Spaltenname As String, ByVal Ausdruck As String, ByVal Erlaeuterung As String) As Boolean
      Dim sp As SqlSpalte = Me.Spalte(Spaltenname)
      If sp Is Nothing Then
        Return False
      End If
      sp.BeispielHinzufuegen(Ausdruck, Erlaeuterung)
      _Fassung += 1
      Return True
    End Function

    ''' <summary>
    ''' True if the name is a column of any table or a table name.
    ''' </summary>
    Public Function IstBekannterName(ByVal Name As String) As Boolean
      If String.IsNullOrEmpty(Name) Then
        Return False
      End If
      Return _AlleSpalten.Contains(Name) OrElse _NachName.ContainsKey(Name)
    End Function

    Public Sub FunktionHinzufuegen(ByVal ParamArray Namen() As String)
      If Namen Is Nothing Then
        Return
      End If
      For Each n As String In Namen
        If Not String.IsNullOrEmpty(n) Then
          _EigeneFunktionen.Add(n)
        End If
      Next
      ' Raised once per call, even when every name was empty or already present.
      _Fassung += 1
    End Sub

    Public Sub SchluesselwortHinzufuegen(ByVal ParamArray Namen() As String)
      If Namen Is Nothing Then
        Return
      End If
      For Each n As String In Namen
        If Not String.IsNullOrEmpty(n) Then
          _EigeneSchluesselwoerter.Add(n)
        End If
      Next
      _Fassung += 1
    End Sub

    Public Function IstEigeneFunktion(ByVal Name As String) As Boolean
      Return Not String.IsNullOrEmpty(Name) AndAlso _EigeneFunktionen.Contains(Name)
    End Function

    Public Function IstEigenesSchluesselwort(ByVal Name As String) As Boolean
      Return Not String.IsNullOrEmpty(Name) AndAlso _EigeneSchluesselwoerter.Contains(Name)
    End Function

    ''' <summary>
    ''' Returns the set itself rather than a copy, so adding columns while a caller enumerates it
    ''' makes that enumeration throw InvalidOperationException.
    ''' </summary>
    Public Function AlleSpaltennamen() As IEnumerable(Of String)
      Return _AlleSpalten
    End Function

    Public Sub Leeren()
      _Tabellen.Clear()
      _NachName.Clear()
      _AlleSpalten.Clear()
      _EigeneFunktionen.Clear()
      _EigeneSchluesselwoerter.Clear()
      ' The counter keeps rising instead of resetting, so a value saved before clearing still
      ' differs afterwards.
      _Fassung += 1
    End Sub

    Public ReadOnly Property IstLeer() As Boolean
      Get
        ' _AlleSpalten is not checked, because columns are only added together with a table.
        Return _Tabellen.Count = 0 AndAlso _EigeneFunktionen.Count = 0 AndAlso _EigeneSchluesselwoerter.Count = 0
      End Get
    End Property
  End Class

End Namespace
