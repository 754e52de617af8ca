' Loads the letter rows from tblBriefe that belong to one key (an observer, a data record or an
' import record) and sorts them into two lists: printed letters and letters still to be printed.
' The key properties are mutually exclusive: assigning one blanks the other two and drops the
' cached lists. The first later read of either list or count runs a single query that fills both
' lists at once.
Imports NORNERIO.Standard.Components

Public Class clsBriefe

  Private _App As clsApplication
  Private _GUID_Daten As String = ""
  Private _GUID_Import As String = ""
  Private _GUID_Beobachter As String = ""
  ''' <summary>
  ''' Both lists being Nothing means "not loaded yet"; FillData always creates and fills them
  ''' together.
  ''' </summary>
  Private _Gedruckt As List(Of clsBrief) = Nothing
  Private _Druckpflicht As List(Of clsBrief) = Nothing


  ''' <summary>
  ''' Reading a count may trigger the database load through the list property.
  ''' </summary>
  Public ReadOnly Property Count_Gedruckt As Integer
    Get
      Return Gedruckt.Count
    End Get
  End Property

  Public ReadOnly Property Count_Druckpflicht As Integer
    Get
      Return Druckpflicht.Count
    End Get
  End Property

  Public ReadOnly Property Druckpflicht As List(Of clsBrief)
    Get
      ' Lazy load: because FillData fills both lists, whichever getter is read first also serves
      ' the other without a second query.
      If _Druckpflicht Is Nothing Then FillData()
      Return _Druckpflicht
    End Get
  End Property

  Public ReadOnly Property Gedruckt As List(Of clsBrief)
    Get
      If _Gedruckt Is Nothing Then FillData()
      Return _Gedruckt
    End Get
  End Property

  Public Property GUID_Daten As String
    Get
      Return _GUID_Daten
    End Get
    Set(value As String)
      ' Assigning the same value returns early, so the cached lists are kept.
      If clsGlobalFunctions.GUID_Equal(value, _GUID_Daten) Then Exit Property
      _GUID_Daten = value
      ' Blanking the other keys makes the new key the only one FillData can select on.
      _GUID_Import = ""
      _GUID_Beobachter = ""
      ClearData()
    End Set
  End Property

  Public Property GUID_Import As String
    Get
      Return _GUID_Import
    End Get
    Set(value As String)
      If clsGlobalFunctions.GUID_Equal(value, _GUID_Import) Then Exit Property
      _GUID_Import = value
      _GUID_Daten = ""
      _GUID_Beobachter = ""
      ClearData()
    End Set
  End Property

  Public Property GUID_Beobachter As String
    Get
      Return _GUID_Beobachter
    End Get
    Set(value As String)
      If clsGlobalFunctions.GUID_Equal(value, _GUID_Beobachter) Then Exit Property
      _GUID_Beobachter = value
      _GUID_Daten = ""
      _GUID_Import = ""
      ClearData()
    End Set
  End Property

  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal value As clsApplication)
      _App = value
      ' The lists come from this application's database, so the cached letters are dropped when it
      ' changes.
      ClearData()
    End Set
  End Property

  Public Sub New(ByVal Application As clsApplication)
    Me.Application = Application
  End Sub

  Public Sub ClearData()
    ' Clearing before setting Nothing also empties any list instance a caller still holds.
    If _Gedruckt IsNot Nothing Then _Gedruckt.Clear()
    _Gedruckt = Nothing
    If _Druckpflicht IsNot Nothing Then _Druckpflicht.Clear()
    _Druckpflicht = Nothing
  End Sub

  Private Sub FillData()
    Dim SQL As New Text.StringBuilder
    _Gedruckt = New List(Of clsBrief)
    _Druckpflicht = New List(Of clsBrief)


    'GUID_Beobachter is set--> Briefe suchen, die als Empfänger diesen Beobachter haben
    If clsGlobalFunctions.GUID_Empty(GUID_Beobachter) = False Then
      ' Keys are checked in the order Beobachter, Daten, Import; since the setters keep only one
      ' set, normally only one branch applies.
      SQL.Append("SELECT * FROM tblBriefe WHERE GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True))
      'GUID_Daten is set--> Briefe suchen, die als Empfänger irgendein Element des Datensatzes haben
    ElseIf clsGlobalFunctions.GUID_Empty(GUID_Daten) = False Then
      SQL.Append("SELECT * FROM tblBriefe WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True))
      'GUID_Import is set--> Briefe suchen, die als Empfänger irgendein Element des Importsatzes haben
    ElseIf clsGlobalFunctions.GUID_Empty(GUID_Import) = False Then
      SQL.Append("SELECT * FROM tblBriefe WHERE GUID_Import=" & clsGlobalFunctions.FormatGUID(GUID_Import, _App.Database.OLEDBConnection, ",", True))
    End If

    ' With no key set, both lists stay empty but not Nothing, so no query runs until ClearData
    ' resets them.
    If SQL.Length = 0 Then Exit Sub

    Dim DS As DataSet = _App.Database.GetDataset(SQL.ToString)
    Dim Brief As clsBrief

    For Each DR As DataRow In DS.Tables(0).Rows
      Brief = New clsBrief(_App)
      Brief.SetData(clsGlobalFunctions.NZ(DR("GUID_Brief"), "").ToString, clsGlobalFunctions.NZ(DR("ID_Brieftyp"), 0), clsGlobalFunctions.NZ(DR("GUID_User"), "").ToString, clsGlobalFunctions.NZ(DR("GUID_Beobachter"), "").ToString, clsGlobalFunctions.NZ(DR("GUID_Daten"), "").ToString, clsGlobalFunctions.NZ(DR("GUID_Import"), "").ToString,
                    clsGlobalFunctions.DBValueToNullableDate(DR("Date_Druck"), True), clsGlobalFunctions.NZ(DR("FileName"), ""), clsGlobalFunctions.NZ(DR("FolderName"), ""), clsGlobalFunctions.NZ(DR("Adressat"), ""), clsGlobalFunctions.NZ(DR("Aktenzeichen"), ""), clsGlobalFunctions.NZ(DR("GUID_RingnummerAlias"), "").ToString)
      ' Example: a NULL Date_Druck becomes "" through NZ, so the letter goes to Druckpflicht; any
      ' stored date puts it in Gedruckt.
      If clsGlobalFunctions.NZ(DR("Date_Druck"), "").ToString.Trim = "" Then
        _Druckpflicht.Add(Brief)
      Else
        _Gedruckt.Add(Brief)
      End If
    Next

  End Sub

End Class
