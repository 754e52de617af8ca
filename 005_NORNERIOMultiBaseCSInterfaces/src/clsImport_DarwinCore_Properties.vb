''' <summary>
''' Holds the settings and data for one Darwin Core import: field and value mappings, the occurrence
''' and multimedia tables, the FieldName_Art and FieldName_ID column names and a list of user
''' fields, each starting empty, blank or Nothing.
''' </summary>
Public Class clsImport_DarwinCore_Properties

    Public Property FieldMapping As Dictionary(Of String, BaseClasses.clsImportTargetField) = New Dictionary(Of String, BaseClasses.clsImportTargetField)
    Public Property ValueMapping As Dictionary(Of String, String) = New Dictionary(Of String, String)


    Public Property DataTable_Occurrence As DataTable = Nothing
    Public Property Datatable_MultiMedia As DataTable = Nothing


    Public Property FieldName_Art As String = ""
    Public Property FieldName_ID As String = ""
    Public Property UserFields As List(Of String) = New List(Of String)


End Class
