''' <summary>
''' Fertigt ein <see cref="NORNERIO.Standard.Controls.DevEx.SqlSchema"/> mit der
''' Struktur der MultiBase-Datenbank an.
''' </summary>
''' <remarks>
''' Nimmt standardmäßig nur die SQL-Felder der Modultabellen auf, deren
''' Intelli-Sense-Liste offen ist (<see cref="NORNERIO.MultiBaseCS.Tables.clsTable.AllFieldsIntelliSense"/>).
''' Tabellen ohne sichtbare Felder werden komplett übergangen.
''' </remarks>
Public Class clsSqlFilterSchema

    ''' <summary>
    ''' Erzeugt das Gesamtschema. Jede Modultabelle, deren Intelli-Sense-Liste
    ''' offen ist, wird mit ihren sichtbaren SQL-Feldern in ein neues
    ''' <see cref="NORNERIO.Standard.Controls.DevEx.SqlSchema"/> aufgenommen.
    ''' </summary>
    Public Shared Function Erzeugen() As NORNERIO.Standard.Controls.DevEx.SqlSchema

        Dim Ergebnis As New NORNERIO.Standard.Controls.DevEx.SqlSchema()

        ' Every enum value is tried. Values whose table cannot be built or has no visible
        ' fields leave no entry.
        For Each Tabellentyp As NORNERIO.MultiBaseCS.Tables.clsTables.eTables In System.Enum.GetValues(GetType(NORNERIO.MultiBaseCS.Tables.clsTables.eTables))
            TabelleAufnehmen(Ergebnis, Tabellentyp, False)
        Next

        Return Ergebnis

    End Function

    ''' <summary>
    ''' Nimmt explizit angegebene Tabellen in das Schema auf. Wird bewusst
    ''' gewählt, um nur die relevanten Tabellen einer Maske zu zeigen. Die
    ''' Intelli-Sense-Beschränkung wird für diese Tabellen ausgesetzt.
    ''' </summary>
    Public Shared Function Erzeugen(ByVal ParamArray Tabellen() As NORNERIO.MultiBaseCS.Tables.clsTables.eTables) As NORNERIO.Standard.Controls.DevEx.SqlSchema

        Dim Ergebnis As New NORNERIO.Standard.Controls.DevEx.SqlSchema()

        ' A missing or empty list gives an empty schema rather than an error.
        If (Tabellen Is Nothing) Then Return Ergebnis

        For Each Tabellentyp As NORNERIO.MultiBaseCS.Tables.clsTables.eTables In Tabellen
            TabelleAufnehmen(Ergebnis, Tabellentyp, True)
        Next

        Return Ergebnis

    End Function

    ''' <summary>
    ''' Adds to an existing schema, so several calls can fill one schema. A Nothing schema is
    ''' ignored.
    ''' </summary>
    Public Shared Sub TabelleAufnehmen(ByVal Schema As NORNERIO.Standard.Controls.DevEx.SqlSchema,
                                       ByVal Tabelle As NORNERIO.MultiBaseCS.Tables.clsTables.eTables,
                                       Optional ByVal Erzwingen As Boolean = False)

        If (Schema Is Nothing) Then Return

        Dim Tbl As NORNERIO.MultiBaseCS.Tables.clsTable
        Try
            Tbl = New NORNERIO.MultiBaseCS.Tables.clsTable(Tabelle)
        Catch ex As System.Exception
            ' Unbekannte Tabelle oder noch nicht angelegte physische Tabelle
            ' – stillschweigend überspringen; die Liste zu Ende bauen.
            Return
        End Try

        If (Tbl Is Nothing) OrElse (Tbl.TableName = "") Then Return
        If (Tbl.Fields Is Nothing) Then Return

        ' Sichtbare (und Datenbank-)Felder filtern.
        Dim SichtbareFelder As New System.Collections.Generic.List(Of NORNERIO.MultiBaseCS.Tables.clsField)()

        Dim i As Integer
        For i = 0 To Tbl.Fields.Count - 1
            Dim Feld As NORNERIO.MultiBaseCS.Tables.clsField = Tbl.Fields.Field(i)
            If (Feld Is Nothing) Then Continue For
            If (Feld.SQLField = False) Then Continue For
            ' Reduces to AllFieldsIntelliSense OrElse IsIntelliSense OrElse Erzwingen. Forcing
            ' lifts only the IntelliSense restriction; non-SQL fields were already dropped
            ' above.
            If ((Tbl.AllFieldsIntelliSense = False) AndAlso (Feld.IsIntelliSense = False)) = False OrElse (Erzwingen = True) Then
                SichtbareFelder.Add(Feld)
            End If
        Next

        ' Tables without a single visible column are never added, so the schema holds no empty
        ' tables.
        If (SichtbareFelder.Count = 0) Then Return

        ' Columns are attached under the table name registered here, so the table goes in
        ' first.
        Schema.TabelleHinzufuegen(Tbl.TableName, Beschreibung(Tbl))

        For Each Feld As NORNERIO.MultiBaseCS.Tables.clsField In SichtbareFelder
            Schema.SpalteHinzufuegen(Tbl.TableName,
                                     Feld.FieldName,
                                     Feld.FieldCaption,
                                     Datentyp(Feld))
        Next

    End Sub

    Private Shared Function Beschreibung(ByVal Tabelle As NORNERIO.MultiBaseCS.Tables.clsTable) As String

        If (Tabelle Is Nothing) Then Return ""

        ' A caption of only whitespace counts as missing.
        If (Tabelle.Caption IsNot Nothing) AndAlso (Tabelle.Caption.Trim() <> "") Then
            Return Tabelle.Caption
        ElseIf (Tabelle.IsReferenzDBTable) Then
            Return "Referenzdaten"
        End If

        Return ""

    End Function

    Private Shared Function Datentyp(ByVal Feld As NORNERIO.MultiBaseCS.Tables.clsField) As String

        If (Feld Is Nothing) Then Return ""

        ' A stored SQL type takes precedence over the .NET type. For example, "nvarchar" with
        ' length 50 gives "nvarchar(50)", and a length of 0 or less drops the suffix. A
        ' Nothing type compares equal to "" in VB, so it falls through.
        If (Feld.FieldSQLType <> "") Then
            If (Feld.FieldLength > 0) Then
                Return Feld.FieldSQLType & "(" & Feld.FieldLength.ToString() & ")"
            Else
                Return Feld.FieldSQLType
            End If
        End If

        If (Feld.DataType Is Nothing) Then Return ""

        ' Matches exact types only, so any other type, such as Byte, is shown by its CLR type
        ' name.
        Select Case Feld.DataType
            Case GetType(String)
                If (Feld.FieldLength > 0) Then
                    Return "Text(" & Feld.FieldLength.ToString() & ")"
                Else
                    Return "Text"
                End If
            Case GetType(Integer), GetType(Long), GetType(Short)
                Return "Ganzzahl"
            Case GetType(Double), GetType(Single), GetType(Decimal)
                Return "Zahl"
            Case GetType(Date)
                Return "Datum"
            Case GetType(Boolean)
                Return "Ja/Nein"
            Case GetType(Guid)
                Return "Kennung"
            Case Else
                Return Feld.DataType.Name
        End Select

    End Function

End Class
