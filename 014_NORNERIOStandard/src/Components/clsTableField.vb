Namespace Components
''' <summary>
''' Klasse für TableField-Objekte
''' </summary>
''' <remarks></remarks>
Public Class clsTableField
    ''' <summary>
    ''' Feldname
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FieldName() As String
    ''' <summary>
    ''' Feldtyp z.B. System.String
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DataType() As Type
    ''' <summary>
    ''' optionaler Feldtyp aus der SQL-Sicht z.B. bei von SQL-Server: "Text","nText"
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SQLFieldType() As String
    ''' <summary>
    ''' Länge des Textfeldes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TextField_Length() As Integer
    ''' <summary>
    ''' soll Unicode verwendet werden
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TextField_UseUniCodeText() As Boolean

    ''' <summary>
    ''' Länge des numerischen Feldes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property NumberField_Length() As Integer
    ''' <summary>
    ''' Anzahl der Nachkommastellen
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property NumberField_Precision() As Integer
    ''' <summary>
    ''' Soll das Feld indiziert werden
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HasIndex() As Boolean
    ''' <summary>
    ''' optionale SQL-Anweisung z.B. Defaultwerte
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AdditionalSQL() As String



    ''' <summary>
    ''' Klasse für TableField-Objekte
    ''' </summary>
    ''' <param name="FieldName">Feldname</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal FieldName As String)
        ' The defaults match those of clsTableCheck.AddField: text length 255, and numbers with 18
        ' digits in total and 8 decimals, which leaves 10 integer digits.
        Me.FieldName = ""
        Me.DataType = System.Type.GetType("System.String")
        Me.SQLFieldType = ""
        Me.TextField_Length = 255
        Me.TextField_UseUniCodeText = False
        Me.NumberField_Length = 18
        Me.NumberField_Precision = 8
        Me.HasIndex = False
        Me.AdditionalSQL = ""

        Me.FieldName = FieldName
    End Sub
    ''' <summary>
    ''' Klasse für TableField-Objekte
    ''' </summary>
    ''' <param name="FieldName">Feldname</param>
    ''' <param name="DataTypeName">Name des Feldtyps als string</param>
    ''' <param name="SQLFieldType">SQL Feldtyp</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal FieldName As String, _
                   ByVal DataTypeName As String, _
                   Optional ByVal SQLFieldType As String = "")
        Me.FieldName = ""
        Me.DataType = System.Type.GetType("System.String")
        Me.SQLFieldType = ""
        Me.TextField_Length = 255
        Me.TextField_UseUniCodeText = False
        Me.NumberField_Length = 18
        Me.NumberField_Precision = 8
        Me.HasIndex = False
        Me.AdditionalSQL = ""
        Try
            Me.FieldName = FieldName
            Me.SQLFieldType = SQLFieldType
            ' Type.GetType returns Nothing for a name it cannot resolve, without throwing.
            ' "System.String" resolves, while "String" gives Nothing, which the catch does not
            ' replace.
            Me.DataType = Type.GetType(DataTypeName)
        Catch ex As Exception
            ' Only reached when resolving throws. The field then falls back to String.
            Me.DataType = System.Type.GetType("System.String")
        End Try
    End Sub
End Class
End Namespace
