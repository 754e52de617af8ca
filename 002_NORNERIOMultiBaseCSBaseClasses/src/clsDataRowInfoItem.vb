Imports NORNERIO.MultiBaseCS.Tables

Public Class clsDataRowInfoItem
    Public Property Table As clsTables.eTables = Nothing

    ''' <summary>
    ''' Wert der Key-Spalte der Tabelle
    ''' </summary>
    Public Property KeyFieldValue As String = ""

    ''' <summary>
    ''' Anzuzeigende Info (bereits konvertierter Wert von Tabellenobjekt)
    ''' </summary>
    Public Property Info As String = ""

    ''' <summary>
    ''' Anzuzeigendes Property-Caption 
    ''' </summary>
    Public Property Caption As String = ""

    ''' <summary>
    ''' aktueller Modus
    ''' </summary>
    Public Property Modus As String = ""

    ''' <summary>
    ''' Caption and mode come before Info here, although the properties list Info first. Callers
    ''' passing arguments by position must keep this order.
    ''' </summary>
    Public Sub New(Table As clsTables.eTables, KeyFieldValue As String, Caption As String, Modus As String, Info As String)
        Me.Table = Table
        Me.Info = Info
        Me.Caption = Caption
        Me.Modus = Modus

        ' Same key rule as clsDataRowChangeItem. Numeric keys stay unchanged, and any other key is
        ' normalised to standard GUID format, so both records hold keys in one form.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(KeyFieldValue) Then
            Me.KeyFieldValue = KeyFieldValue
        Else
            Me.KeyFieldValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(KeyFieldValue)
        End If

    End Sub

End Class
