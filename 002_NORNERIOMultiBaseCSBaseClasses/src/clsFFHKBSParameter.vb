''' <summary>
''' Holds one assessment criterion together with the rating recorded for it, and exposes every value
''' read-only. The five-argument constructor stores site, species and year and then calls
''' ReadFromDatabase. That method fills the criterion fields from tblFFHKBS and the rating fields
''' from tblFFHBewertung. The one-argument constructor only clears the object, and the caller then
''' fills it through FromDataRow from a single row carrying both sets of columns. ClearData runs
''' before every fill, so no values from an earlier load survive. The text properties turn the
''' numeric ratings and typed values into display strings.
''' </summary>
Public Class clsFFHKBSParameter
#Region "Eigenschaften"
  Private _ID_KBS As Integer = 0
  Private _ID_KBSGroup As Integer = 0
  Private _ID_DataType As Integer = 0
  Private _Kriterium As String = ""
  Private _Kriterium_Info As String = ""
  Private _Einheit As String = ""
  Private _A As String = ""
  Private _B As String = ""
  Private _C As String = ""
  Private _Bewertung As Integer = 0
  Private _Bewertung_Gutachterlich As Integer = 0
  Private _GUID_Bewertung As String = ""
  Private _GUID_User As String = ""
  ''' <summary>
  ''' Has no initializer, but both constructors reach ClearData, so after construction it holds
  ''' either "" or a loaded value.
  ''' </summary>
  Private _GUID_Beobachter As String
  Private _Wert As String = ""
  ''' <summary>
  ''' Nullable so that "no value recorded" can be told apart from 0; Wert_Text returns "" when the
  ''' value for the active data type is Nothing.
  ''' </summary>
  Private _Wert_Long As Integer? = Nothing
  Private _Wert_Double As Double? = Nothing
  Private _Wert_String As String = ""
#End Region
#Region "Properties"
  Public Property Application As clsApplication = Nothing

  ''' <summary>
  ''' Set only by the five-argument constructor, where the rating query uses it. An object built
  ''' with the one-argument constructor and filled by FromDataRow keeps Nothing here and 0 in Jahr
  ''' and ID_Art.
  ''' </summary>
  Public ReadOnly Property GUID_Ort As String

  Public ReadOnly Property Jahr As Integer

  Public ReadOnly Property ID_Art As Integer

  ''' <summary>
  ''' Maps 1 to "A", 2 to "B" and 3 to "C". Every other value, including 0 for "not rated", gives
  ''' "".
  ''' </summary>
  Public ReadOnly Property Bewertung_Text As String
    Get
      Select Case _Bewertung
        Case 1
          Return "A"
        Case 2
          Return "B"
        Case 3
          Return "C"
        Case Else
          Return ""
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Same mapping as Bewertung_Text, applied to the expert rating.
  ''' </summary>
  Public ReadOnly Property Bewertung_Gutachterlich_Text As String
    Get
      Select Case _Bewertung_Gutachterlich
        Case 1
          Return "A"
        Case 2
          Return "B"
        Case 3
          Return "C"
        Case Else
          Return ""
      End Select
    End Get
  End Property
  Public ReadOnly Property Bewertung As Integer
    Get
      Return _Bewertung
    End Get
  End Property
  Public ReadOnly Property Bewertung_Gutachterlich As Integer
    Get
      Return _Bewertung_Gutachterlich
    End Get
  End Property
  Public ReadOnly Property ID_DataType As Integer
    Get
      Return _ID_DataType
    End Get
  End Property
  Public ReadOnly Property Kriterium As String
    Get
      Return _Kriterium
    End Get
  End Property
  Public ReadOnly Property Kriterium_Info As String
    Get
      Return _Kriterium_Info
    End Get
  End Property
  Public ReadOnly Property Einheit As String
    Get
      Return _Einheit
    End Get
  End Property
  Public ReadOnly Property A As String
    Get
      Return _A
    End Get
  End Property
  Public ReadOnly Property B As String
    Get
      Return _B
    End Get
  End Property
  Public ReadOnly Property C As String
    Get
      Return _C
    End Get
  End Property
  Public ReadOnly Property Wert As String
    Get
      Return _Wert
    End Get
  End Property
  Public ReadOnly Property Wert_Double As Double?
    Get
      Return _Wert_Double
    End Get
  End Property
  Public ReadOnly Property Wert_Long As Integer?
    Get
      Return _Wert_Long
    End Get
  End Property
  Public ReadOnly Property Wert_String As String
    Get
      Return _Wert_String
    End Get
  End Property
  Public ReadOnly Property GUID_Bewertung As String
    Get
      Return _GUID_Bewertung
    End Get
  End Property
  Public ReadOnly Property GUID_User As String
    Get
      Return _GUID_User
    End Get
  End Property
  Public ReadOnly Property GUID_Beobachter As String
    Get
      Return _GUID_Beobachter
    End Get
  End Property
  Public ReadOnly Property HasBewertung As Boolean
    Get
      ' True for any positive rating, including values above 3. FromDataRow does not filter those,
      ' and Bewertung_Text would show them as "".
      Return IIf(_Bewertung > 0, True, False)
    End Get
  End Property
  Public ReadOnly Property HasBewertung_Gutachterlich As Boolean
    Get
      Return IIf(_Bewertung_Gutachterlich > 0, True, False)
    End Get
  End Property
  Public ReadOnly Property ID_KBS As Integer
    Get
      Return _ID_KBS
    End Get
  End Property
  ''' <summary>
  ''' A stored group id greater than 0 wins and is converted to the enum. Otherwise the group comes
  ''' from the start of the criterion text, compared after trimming and ignoring case, so "
  ''' Habitatqualität gesamt" gives Gesamtbewertung_Zustand_Habitat. Text that matches no prefix
  ''' returns Nothing, which is the enum's zero value.
  ''' </summary>
  Public ReadOnly Property Group As clsEnums.eKBSGruppe
    Get
      If _ID_KBSGroup > 0 Then
        Return _ID_KBSGroup
      Else
        If _Kriterium.Trim.ToLower.StartsWith("Populationgröße".ToLower) Then
          Return clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population
        ElseIf _Kriterium.Trim.ToLower.StartsWith("Habitatqualität".ToLower) Then
          Return clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat
        ElseIf _Kriterium.Trim.ToLower.StartsWith("Beeinträchtigungen".ToLower) Then
          Return clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen
        End If
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Formats the value according to ID_DataType. Type 1 gives Wert_Long plus unit, so 12 with "m"
  ''' gives "12 m", and with an empty unit the trim leaves "12". Type 2 does the same with
  ''' Wert_Double. Type 3 treats Wert_Double as a fraction and ignores the unit, so 0.25 gives "25
  ''' %". Any other type prefers the trimmed Wert_String and falls back to the trimmed Wert.
  ''' </summary>
  Public ReadOnly Property Wert_Text As String
    Get
      Select Case ID_DataType
        Case 1
          If Wert_Long IsNot Nothing Then
            Return (Wert_Long & " " & Einheit).Trim
          Else
            Return ""
          End If
        Case 2
          If Wert_Double IsNot Nothing Then
            Return (Wert_Double & " " & Einheit).Trim
          Else
            Return ""
          End If
        Case 3
          If Wert_Double IsNot Nothing Then
            Return (Wert_Double * 100 & " %")
          Else
            Return ""
          End If
        Case Else
          If Wert_String.Trim <> "" Then
            Return Wert_String.Trim
          ElseIf Wert.Trim <> "" Then
            Return Wert.Trim
          Else
            Return ""
          End If
      End Select
    End Get
  End Property
#End Region
  ''' <summary>
  ''' GUID_Ort, ID_Art and Jahr must be assigned before ReadFromDatabase, because the rating query
  ''' is built from them.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication, ByVal ID_KBS As Integer, ByVal GUID_Ort As String, ByVal ID_Art As Integer, ByVal Jahr As Integer)
    MyBase.New()
    Me.Application = Application
    _ID_KBS = ID_KBS
    Me.GUID_Ort = GUID_Ort
    Me.ID_Art = ID_Art
    Me.Jahr = Jahr
    ReadFromDatabase()
  End Sub
  ''' <summary>
  ''' Leaves the object blank with ID_KBS 0; FromDataRow is the way to fill it afterwards.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)
    MyBase.New()
    Me.Application = Application
    _ID_KBS = 0
    ClearData()
  End Sub

  ''' <summary>
  ''' Returns without changing any field when there is no connection, even though it only reads from
  ''' the row. The row must carry every column named below, including ID_KBSGruppe, which here is
  ''' read without the Columns.Contains check used in ReadFromDatabase. NZ replaces database nulls
  ''' with the given defaults.
  ''' </summary>
  Public Sub FromDataRow(ByVal oRow As DataRow)
    If Application.Database.OLEDBConnection Is Nothing Then
      Exit Sub
    End If
    _ID_KBS = 0
    ClearData()
    _Kriterium = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Kriterium"), "")
    _Kriterium_Info = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Kriterium_Info"), "")
    _Einheit = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Einheit"), "")
    _A = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("A"), "")
    _B = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("B"), "")
    _C = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("C"), "")
    _ID_KBS = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("ID_KBS"), 0)
    _ID_DataType = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("ID_DataType"), 0)
    _ID_KBSGroup = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("ID_KBSGruppe"), 0)
    _Bewertung = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Bewertung"), 0)
    _Bewertung_Gutachterlich = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Bewertung_Gutachterlich"), 0)
    _Wert = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Wert"), "")
    _Wert_String = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Wert_String"), "")
    ' Database nulls become "" through NZ first, and that string is then handed to the nullable
    ' conversion helper.
    _Wert_Long = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToNullableInteger(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Wert_Long"), ""))
    _Wert_Double = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToNullableDouble(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("Wert_Double"), ""))
    ' Each GUID column is turned into text before NZ, so a DBNull becomes an empty string and the
    ' field always holds a String.
    _GUID_Bewertung = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("GUID_Bewertung").ToString, "")
    _GUID_User = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("GUID_User").ToString, "")
    _GUID_Beobachter = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("GUID_Beobachter").ToString, "")
  End Sub
  ''' <summary>
  ''' Clears first, so an early exit for a missing connection or ID_KBS 0 leaves a blank object. It
  ''' then runs two independent queries: the criterion definition and the rating for this site,
  ''' species, criterion and year. Each half is filled only when its query returns exactly one row;
  ''' with zero or several rows that half stays cleared.
  ''' </summary>
  Private Sub ReadFromDatabase()
    ClearData()
    If Application.Database.OLEDBConnection Is Nothing Then
      Exit Sub
    End If
    If _ID_KBS = 0 Then
      Exit Sub
    End If

    Dim ds As DataSet

    ' ID_KBS is an Integer, so it is concatenated straight into the filter.
    ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblFFHKBS WHERE ID_KBS=" & _ID_KBS, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True)
    If ds.Tables(0).Rows.Count = 1 Then
      _Kriterium = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("Kriterium"), "")
      _Kriterium_Info = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("Kriterium_Info"), "")
      _Einheit = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("Einheit"), "")
      _A = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("A"), "")
      _B = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("B"), "")
      _C = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("C"), "")
      _ID_DataType = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("ID_DataType"), 0)
      ' When the table has no ID_KBSGruppe column the group id stays 0, and the Group property
      ' then derives the group from the criterion text.
      If ds.Tables(0).Columns.Contains("ID_KBSGruppe") Then
        _ID_KBSGroup = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("ID_KBSGruppe"), 0)
      Else
        _ID_KBSGroup = 0
      End If
    End If
    ' The site GUID is formatted by FormatGUID for the current connection. Only rows with
    ' Flag_Zeitraum=0 and a rating of 1, 2 or 3 are taken, so a stored rating outside that range
    ' leaves the rating fields empty.
    ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
                                                  "SELECT * FROM tblFFHBewertung WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) &
                                                                                 " AND ID_Art=" & ID_Art &
                                                                                 " AND ID_KBS=" & _ID_KBS &
                                                                                 " AND Jahr=" & Jahr &
                                                                                 " AND Flag_Zeitraum=0" &
                                                                                 " AND Bewertung IN (1,2,3)",
                                                  Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True)
    If ds.Tables(0).Rows.Count = 1 Then
      _Bewertung = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("Bewertung"), 0)
      _Bewertung_Gutachterlich = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("Bewertung_Gutachterlich"), 0)
      _Wert = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("Wert"), "")
      _Wert_String = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("Wert_String"), "")
      _Wert_Long = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToNullableInteger(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("Wert_Long"), ""))
      _Wert_Double = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToNullableDouble(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("Wert_Double"), ""))
      _GUID_Bewertung = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("GUID_Bewertung").ToString, "")
      _GUID_User = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("GUID_User").ToString, "")
      _GUID_Beobachter = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows.Item(0).Item("GUID_Beobachter").ToString, "")
    End If
  End Sub

  ''' <summary>
  ''' Does not reset _ID_KBS, GUID_Ort, ID_Art or Jahr; callers manage the id themselves, as
  ''' FromDataRow and the constructors do.
  ''' </summary>
  Private Sub ClearData()
    _Kriterium = ""
    _Kriterium_Info = ""
    _Einheit = ""
    _A = ""
    _B = ""
    _C = ""
    _ID_DataType = 0
    _Bewertung = 0
    _Bewertung_Gutachterlich = 0
    _ID_KBSGroup = 0
    _Wert = ""
    _Wert_String = ""
    _Wert_Double = Nothing
    _Wert_Long = Nothing
    _GUID_Bewertung = ""
    _GUID_User = ""
    _GUID_Beobachter = ""
  End Sub

End Class
