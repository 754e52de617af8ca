' Holds one detail row for a multi-import: a UserItem and Wert text pair linked to ID_UF and a
' data GUID, plus its own detail GUID. Setters trim text and cap it at 255 characters, and
' GUID_Daten passes through FormatGUID_Std on both set and get. InsertSQL renders the row as a
' parenthesised value tuple for an SQL insert.
Option Explicit On

Imports System
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsMultiImport_Detail

    Private _UserItem As String = "", _Wert As String = "", _GUID_Detail As String = ""
    Private _GUID_Daten As String = ""
    Property Application As clsApplication
    Property ID_Kategorie As Integer = 0
    Property ID_UF As Integer = 0

    Sub New(Application As clsApplication)
        Me.Application = Application
        ' The detail GUID is created before ClearData and is not reset by it, so each instance
        ' keeps its own identifier.
        _GUID_Detail = System.Guid.NewGuid.ToString
        ClearData()

    End Sub

    Private Sub ClearData()
        ID_Kategorie = 0
        ID_UF = 0
        _GUID_Daten = ""
        _UserItem = ""
        _Wert = ""

    End Sub

    Property GUID_Daten As String
        Get
            Return FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            _GUID_Daten = FormatGUID_Std(value)
        End Set
    End Property

    Property UserItem As String
        Get
            Return _UserItem
        End Get
        Set(value As String)
            _UserItem = value.Trim()
            ' Trimming runs before the cap, so surrounding spaces do not count toward the
            ' 255-character limit.
            If _UserItem.Length > 255 Then _UserItem = _UserItem.Substring(0, 255)
        End Set
    End Property
    Property Wert As String
        Get
            Return _Wert
        End Get
        Set(value As String)
            _Wert = value.Trim
            If _Wert.Length > 255 Then _Wert = _Wert.Substring(0, 255)
        End Set
    End Property
    ReadOnly Property GUID_Detail As String
        Get
            Return FormatGUID_Std(_GUID_Detail)
        End Get
    End Property
    ReadOnly Property InsertSQL As String
        Get
            Dim SQL As New System.Text.StringBuilder

            SQL.Append("(")
            ' The tuple order is detail GUID, ID_UF, UserItem, Wert, GUID_Daten, and ID_Kategorie
            ' is not written. Application.Database must be set before this property is read.
            SQL.Append(FormatGUID(GUID_Detail, Application.Database.OLEDBConnection, ",", True) & "," & CStr(ID_UF) & "," &
                      FormatValue(UserItem, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                      FormatValue(Wert, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & "," &
                      FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True))
            SQL.Append(")")

            Return SQL.ToString

        End Get
    End Property

End Class
