' Records one changed column of one table row, keeping the old and new values as strings together
' with a normalized key value that identifies the row.
Imports NORNERIO.MultiBaseCS.Tables

Public Class clsDataRowChangeItem
    ''' <summary>
    ''' Nothing on an enum yields its zero value until the constructor sets the table.
    ''' </summary>
    Public Property Table As clsTables.eTables = Nothing

    ''' <summary>
    ''' Tabellenspalte
    ''' </summary>
    Public Property ColumnName As String = ""

    ''' <summary>
    ''' Alter Wert
    ''' </summary>
    Public Property OldValue As String = ""

    ''' <summary>
    ''' Neuer Wert
    ''' </summary>
    Public Property NewValue As String = ""

    ''' <summary>
    ''' Wert der Key-Spalte der Tabelle
    ''' </summary>
    Public Property KeyFieldValue As String = ""

    ''' <summary>
    ''' The key value comes before the old and new values in the parameter order.
    ''' </summary>
    Public Sub New(Table As clsTables.eTables, ColumnName As String, KeyFieldValue As String, OldValue As String, NewValue As String)
        Me.Table = Table
        Me.ColumnName = ColumnName
        Me.OldValue = OldValue
        Me.NewValue = NewValue

        ' Numeric keys are stored unchanged, and any other key is stored in the form
        ' FormatGUID_Std returns.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(KeyFieldValue) Then
            Me.KeyFieldValue = KeyFieldValue
        Else
            Me.KeyFieldValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(KeyFieldValue)
        End If

    End Sub

End Class
