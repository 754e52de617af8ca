' Collects column definitions and SQL commands for one table, then brings a database table in line
' with them through clsAccess. The intended order is to set TableName, add fields and commands,
' and then call CheckTable. CheckTable either creates the table with every field, or adds only the
' columns that ExistField reports missing. It then creates indexes for fields flagged HasIndex and
' runs the stored commands, some of them only when the table was created in that same call.
Imports System.Text

Namespace Components
''' <summary>
''' Klasse zur Überprüfung von Tabellenstrukturen
''' </summary>
''' <remarks></remarks>
Public Class clsTableCheck

    ''' <summary>
    ''' Keyed by the upper-cased field name, so "Name" and "NAME" are the same field; the first
    ''' definition added is kept.
    ''' </summary>
    Private _Fields As Dictionary(Of String, clsTableField)
    ''' <summary>
    ''' Keyed by the upper-cased command text; the stored value keeps the original casing that is
    ''' executed.
    ''' </summary>
    Private _Commands As Dictionary(Of String, udtCommand)
    Private _TableName As String

    Public Sub New()
        _Fields = New Dictionary(Of String, clsTableField)
        _Commands = New Dictionary(Of String, udtCommand)
    End Sub
    ''' <summary>
    ''' tablename
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal value As String)
            _TableName = value
        End Set
    End Property

    ''' <summary>
    ''' löscht alle Felder und Kommandos
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ClearTableObjects() As Boolean
        ' Always returns True. TableName is kept, so the same object can be refilled for that
        ' table.
        _Fields.Clear()
        _Commands.Clear()
        Return True
    End Function
    ''' <summary>
    ''' erzeugt innerhalb der Klasse ein Objekt zur Abspeicherung der Felder
    ''' </summary>
    ''' <param name="Field">Field-Objekt das angelegt werden soll</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddField(ByVal Field As clsTableField) As Boolean
        Try
            ' A duplicate name is ignored and still counts as success. A Nothing field or name
            ' raises an exception, which returns False.
            If _Fields.ContainsKey((Field.FieldName).ToUpper) Then Return True
            _Fields.Add((Field.FieldName).ToUpper, Field)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' erzeugt innerhalb der Klasse ein Objekt zur Abspeicherung der Felder
    ''' </summary>
    ''' <param name="FieldName">Feldname</param>
    ''' <param name="DataTypeName">Feldtyp als string z.B. System.String</param>
    ''' <param name="TextField_Length">wenn Textfeld: Länge des Feldes</param>
    ''' <param name="TextField_UseUniCodeText">bei SQL-Server UNICODE verwenden</param>
    ''' <param name="NumberField_Length">wenn numerisches Feld: Gesamtlänge inkl. Vor- und Nachkommastellen</param>
    ''' <param name="NumberField_Precision">wenn numerisches Feld: Nachkommastellenanzahl</param>
    ''' <param name="HasIndex">soll das Feld indiziert werden</param>
    ''' <param name="AdditionalSQL">zusätzliche SQL Anweisungen z.B. Defaultwerte</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddField(ByVal FieldName As String, _
                            ByVal DataTypeName As String, _
                            Optional ByVal SQLFieldType As String = "", _
                            Optional ByVal TextField_Length As Integer = 255, _
                            Optional ByVal TextField_UseUniCodeText As Boolean = False, _
                            Optional ByVal NumberField_Length As Integer = 18, _
                            Optional ByVal NumberField_Precision As Integer = 8, _
                            Optional ByVal HasIndex As Boolean = False, _
                            Optional ByVal AdditionalSQL As String = "") As Boolean
        Try
            ' The optional defaults (255, 18, 8) match those set by the clsTableField
            ' constructors.
            If _Fields.ContainsKey(FieldName.ToUpper) Then Return True
            Dim Field As New clsTableField(FieldName, DataTypeName, SQLFieldType)
            With Field
                .TextField_Length = TextField_Length
                .TextField_UseUniCodeText = TextField_UseUniCodeText
                .NumberField_Length = NumberField_Length
                .NumberField_Precision = NumberField_Precision
                .HasIndex = HasIndex
                .AdditionalSQL = AdditionalSQL
            End With
            _Fields.Add((FieldName).ToUpper, Field)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Feldobjekt löschen
    ''' </summary>
    ''' <param name="sFieldName">Feldname</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteField(ByVal sFieldName As String) As Boolean
        Try
            ' Removing a name that is not present is a no-op that still returns True; the lookup
            ' ignores case.
            If _Fields.ContainsKey(sFieldName.ToUpper) Then _Fields.Remove(sFieldName.ToUpper)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Kommando zur Abfrage hinzufügen die beim Erzeugen der Tabelle oder bei der Modifizierung der Tabelle ausgeführt wird
    ''' </summary>
    ''' <param name="sCommand">SQL Script</param>
    ''' <param name="bOnlyOnCreate">soll der Block nur beim Erzeugen der Tabelle ausgefüht werden?, DEFAULT: False</param>
    ''' <returns>true/false</returns>
    ''' <remarks></remarks>
    Public Function AddCommand(ByVal sCommand As String, _
                               Optional ByVal bOnlyOnCreate As Boolean = False) As Boolean
        Dim uCom As New udtCommand
        Try
            ' Exit Try jumps past End Try, and the function then ends with its default value. A
            ' duplicate command therefore returns False, unlike a duplicate field in AddField.
            If _Commands.ContainsKey(sCommand.ToUpper) Then Exit Try
            uCom.sCommand = sCommand
            uCom.bOnCreate = bOnlyOnCreate
            _Commands.Add((sCommand).ToUpper, uCom)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' CommandObjekt löschen
    ''' </summary>
    ''' <param name="sCommand">Command</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteCommand(ByVal sCommand As String) As Boolean
        Try
            If _Commands.ContainsKey(sCommand.ToUpper) Then _Commands.Remove(sCommand.ToUpper)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Überprüfung der Tabelle und der Indices bzw. fehlenden Felder
    ''' </summary>
    ''' <param name="Connection">Connection</param>
    ''' <returns>true/false</returns>
    ''' <remarks></remarks>
    Public Function CheckTable(ByVal Connection As Object) As Boolean
        Dim objAccess As New clsAccess
        Dim SQL As String = ""
        Dim SQLFields As New StringBuilder
        Dim objField As clsTableField
        Dim objCommand As udtCommand
        ' Set only on the CREATE path, and it decides whether commands marked bOnCreate run.
        Dim CreatedTable As Boolean = False
        Try
            ' An empty or Nothing table name skips all work, and the function falls through to
            ' return False.
            If _TableName <> "" Then
                'nachschaun ob Tabelle schon vorhanden ist
                If objAccess.ExistTable(Connection, _TableName, Nothing, False) = False Then
                    'Tabelle anlegen
                    SQLFields.Clear()
                    ' Columns follow the dictionary's enumeration order. For example, fields Id
                    ' and Name give "CREATE TABLE T (Id <type> , Name <type> )", where each type
                    ' comes from GetSQLDataType and is followed by AdditionalSQL.
                    For Each strField As String In _Fields.Keys
                        objField = _Fields(strField)
                        If SQLFields.Length > 0 Then
                            SQLFields.Append(", ")
                        End If
                        ' The SQL uses the field's original casing, not the upper-cased key.
                        SQLFields.Append(objField.FieldName & " " & _
                                         objAccess.GetSQLDataType(objField.DataType, _
                                                                  objAccess.DBMS(Connection), _
                                                                  objField.SQLFieldType, _
                                                                  objField.TextField_Length, _
                                                                  objField.TextField_UseUniCodeText, _
                                                                  objField.NumberField_Length, _
                                                                  objField.NumberField_Precision, _
                                                                  True) & " " & _
                                                                  objField.AdditionalSQL)
                    Next
                    SQL = "CREATE TABLE " & _TableName & " (" & SQLFields.ToString & ")"
                    objAccess.Execute(Connection, SQL, 0, Nothing, True)
                    CreatedTable = True
                Else
                    'Spalten checken
                    For Each strField As String In _Fields.Keys
                        ' The upper-cased key, not FieldName, is passed to ExistField.
                        If objAccess.ExistField(Connection, _TableName, strField, Nothing) = False Then
                            objField = _Fields(strField)
                            SQLFields.Clear()
                            SQLFields.Append("ALTER TABLE " & _TableName & " ")
                            ' SQL Server Compact gets "ADD COLUMN"; every other DBMS gets "ADD".
                            ' For example: "ALTER TABLE T ADD COLUMN Note <type> ".
                            Select Case objAccess.DBMS(Connection)
                                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
                                    SQLFields.Append("ADD COLUMN ")
                                Case Else
                                    SQLFields.Append("ADD ")
                            End Select
                            SQLFields.Append(objField.FieldName & " " & objAccess.GetSQLDataType(objField.DataType, objAccess.DBMS(Connection), objField.SQLFieldType, objField.TextField_Length, objField.TextField_UseUniCodeText, objField.NumberField_Length, objField.NumberField_Precision, True) & " " & objField.AdditionalSQL)
                            ' Each missing column gets its own ALTER statement, so earlier columns
                            ' stay added if a later one fails.
                            objAccess.Execute(Connection, SQLFields.ToString, 0, Nothing, True)
                        End If
                    Next
                End If
                'Indices checken
                For Each strField As String In _Fields.Keys
                    objField = _Fields(strField)
                    If objField.HasIndex = True Then
                        ' An empty string from ExistIndex is taken as "no index". For example,
                        ' field Name gives "CREATE INDEX idx_Name ON T (Name)".
                        If objAccess.ExistIndex(Connection, _TableName, objField.FieldName, 0, Nothing, False) = "" Then
                            SQL = "CREATE INDEX idx_" & objField.FieldName & " ON " & _TableName & " (" & objField.FieldName & ")"
                            objAccess.Execute(Connection, SQL, 0, Nothing, True)
                        End If
                    End If
                Next
                'Kommandos checken
                For Each strCommand As String In _Commands.Keys
                    objCommand = _Commands(strCommand)
                    ' Commands without bOnCreate run on every call, so they must tolerate being
                    ' repeated. On-create commands run only right after this call created the
                    ' table.
                    If (objCommand.bOnCreate = True And CreatedTable = True) Or objCommand.bOnCreate = False Then
                        SQL = objCommand.sCommand
                        objAccess.Execute(Connection, SQL, 0, Nothing, True)
                    End If
                Next
                ' Reached only when every step succeeded. An exception from any step returns
                ' False, and statements already executed are not undone here.
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Stored by value in _Commands; bOnCreate limits the command to the call that creates the
    ''' table.
    ''' </summary>
    Private Structure udtCommand
        Public sCommand As String
        Public bOnCreate As Boolean
    End Structure
End Class
End Namespace
