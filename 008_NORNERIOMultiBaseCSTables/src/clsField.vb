Option Strict On

Imports NORNERIO.Standard.Components

Namespace NORNERIO.MultiBaseCS.Tables

    Public Class clsField
        Private _DefaultValue As String = ""
        Private _IndexName As String = ""
        Private _FieldLength As Integer = 255

        Public Property TableName As String = ""
        Public Property FieldName As String = ""
        Public Property FieldCaption As String = ""
        Public Property DataType As Type = Nothing
        Public Property DefaultVisible As Boolean = False
        Public Property SQLField As Boolean = True
        ''' <summary>Offered in the IntelliSense of the SQL filter editor even when its table does not offer all fields.</summary>
        Public Property IsIntelliSense As Boolean = False
        Public Property AllowNull As Boolean = True
        Public Property ExcludeIndex As Boolean = False
        Public Property ExcludeIndexOnAccess As Boolean = False
        Public Property ExcludeIndexOnOracle As Boolean = False
        Public Property IsUniqueIndex As Boolean = False
        Public Property IsDeleteIndexOnCheck As Boolean = False
        Public Property IsUnicodeField As Boolean = False

        ''' <summary>
        ''' Länge der GANZEN Zahl bei DECIMALs
        '''  </summary>
        ''' <remarks>
        ''' Beispiel: 200,50 => Decimal_Length = 5
        ''' </remarks>
        Public Property Decimal_Length As Integer = 0

        ''' <summary>
        ''' Decimal ist sind die Nachkommastellen der Wert
        ''' </summary>
        ''' <remarks>
        ''' Beispiel: 200,50 => Decimal_Precision = 2
        ''' </remarks>
        Public Property Decimal_Precision As Integer = 0


        ''' <summary>
        ''' Erstellt eine CLOB-Column in einer memo-Column, wenn für Oracle angelegt wird
        ''' </summary>
        Public Property Oracle_MemoAsCLOB As Boolean = True


        ''' <summary>
        ''' Ändert den SQL-Feldtyp 
        ''' In der clsColumn ist in metric das Feld RecLengthD ebenso steuerbar
        ''' </summary>
        Public Property FieldSQLType As String = ""


        Public ReadOnly Property IsColumnNumeric As Boolean
            Get
                Return clsGlobalFunctions.IsColumnNumeric(DataType.FullName)
            End Get
        End Property
        ''' <summary>
        ''' The stored length starts at 255 and is kept even while DataType is not a string.
        ''' </summary>
        Public Property FieldLength As Integer
            Get
                ' Only string columns report a length. Every other type gives 0, whatever was set.
                ' DataType must be set before reading this.
                Select Case DataType.FullName.ToLower.Trim
                    Case "system.string"
                        Return _FieldLength
                End Select
                Return 0
            End Get
            Set(value As Integer)
                _FieldLength = value
            End Set
        End Property
        Public Property IndexName As String
            Get
                ' An empty or whitespace-only name falls back to the name built from table and
                ' field. Any other name is returned untrimmed.
                If _IndexName.Trim = "" Then
                    Return clsFunctions.GetIndexName(TableName, FieldName)
                Else
                    ' Explicit names longer than 30 characters are cut to their first 30, so a
                    ' 30-character name comes back unchanged and a 45-character one loses its last
                    ' 15.
                    If _IndexName.Length < 31 Then
                        Return _IndexName.ToString
                    Else
                        Return _IndexName.Substring(0, 30)
                    End If
                End If
            End Get
            Set(value As String)
                _IndexName = value
            End Set
        End Property
        Public Property DefaultValue As String
            Get
                'Wenn ein Defaultwert bestimmt wurde, wird dieser zurückgegeben
                If _DefaultValue.Trim <> "" Then
                    ' An explicit default wins and is returned trimmed.
                    Return _DefaultValue.Trim
                End If

                'Wenn nicht, dann den Defaultwert für den Fall formulieren: 

                Select Case DataType.FullName.ToLower.Trim
                    Case "system.boolean"
                        Return "0"
                    Case "system.integer", "system.int", "system.int32", "system.int64"
                        ' The test ignores case and surrounding spaces, so " id_Kunde" also gets
                        ' "0".
                        If FieldName.ToUpper.Trim.StartsWith("ID_") Then
                            Return "0"
                        End If
                End Select
                ' Every other type, and integers not starting with "ID_", get no default.
                Return ""
            End Get
            Set(value As String)
                _DefaultValue = value
            End Set
        End Property

        Sub New(TableName As String,
                FieldName As String,
                FieldCaption As String,
                DataType As Type)
            ' The parameters hide the properties of the same name, so Me. is needed to assign
            ' them.
            Me.FieldName = FieldName
            Me.FieldCaption = FieldCaption
            Me.DataType = DataType
            Me.TableName = TableName
        End Sub

    End Class
End Namespace
