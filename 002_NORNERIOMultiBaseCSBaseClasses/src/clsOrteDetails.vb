' Loads detail values of locations from three joined detail tables into a cached DataSet and
' answers lookups for one location, either by criterion name or by numeric ID_Zusatzinfo. The
' first lookup after construction, or after WhereClause changes, runs FillDataset_OrtsDetails.
' Later lookups filter the cached rows in memory. Only locations that are not flagged as deleted
' in tblGeometrie are loaded, narrowed further by WhereClause when it is set.
Option Strict Off
Option Explicit On

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions


Public Class clsOrteDetails

    ''' <summary>
    ''' Holds the cached query result. Nothing means the next lookup must reload it.
    ''' </summary>
    Private _Dataset_Ortsdetails As DataSet = Nothing

    ''' <summary>
    ''' Stored trimmed and inserted verbatim into the subquery on tblGeometrie. Empty means all
    ''' non-deleted locations.
    ''' </summary>
    Private _WhereClause As String = ""

    Public Property Application As clsApplication

    Public Property WhereClause() As String
        Get
            WhereClause = _WhereClause
        End Get
        Set(value As String)
            'Bei Änderung von WhereClause muss Dataset neu aufgebaut werden
            If value.Trim <> _WhereClause Then
                _WhereClause = value.Trim
                _Dataset_Ortsdetails = Nothing
            End If
        End Set
    End Property

    Public Sub New(Application As clsApplication)
        Me.Application = Application
        _Dataset_Ortsdetails = Nothing
    End Sub


    Private Sub FillDataset_OrtsDetails()
        Dim SB As New Text.StringBuilder
        Dim LeftWord As String = ""
        Dim RightWord As String = ""

        ' Access needs the first join wrapped in parentheses when a second join follows. For every
        ' other DBMS both words stay empty.
        Select Case Application.Database.DBMS
            Case Enums.eDBMS.eAccess
                LeftWord = "("
                RightWord = ")"
        End Select

        SB.Append("SELECT tblGeometrieDetails.GUID_Ort AS GUID_Ort,tblGeometrieDetails.Wert AS Wert,tblGeometrieZusatzinfo.Kategorie AS Kategorie,")
        SB.Append("tblGeometrieZusatzinfo.Kriterium AS Kriterium,tblGeometrieZusatzinfo.Kriterium_Info AS Kriterium_Info,tblGeometrieZusatzinfo.ID_Zusatzinfo AS ID_Zusatzinfo,")
        SB.Append("tblGeometrieReferenzen.Referenz AS Referenz,tblGeometrieReferenzen.Wert AS Wert_Referenz ")

        SB.Append("FROM " & LeftWord & "tblGeometrieDetails ")
        SB.Append("LEFT OUTER JOIN tblGeometrieZusatzinfo ON tblGeometrieDetails.ID_Zusatzinfo = tblGeometrieZusatzinfo.ID_Zusatzinfo ")
        ' A reference row must match both ID_Referenz and ID_Zusatzinfo of the detail row.
        ' Unmatched details still appear with null reference columns.
        SB.Append("" & RightWord & "LEFT OUTER JOIN tblGeometrieReferenzen ON tblGeometrieDetails.ID_Referenz = tblGeometrieReferenzen.ID_Referenz AND tblGeometrieDetails.ID_Zusatzinfo = tblGeometrieReferenzen.ID_Zusatzinfo ")
        ' The condition sits inside its own parentheses, so an OR inside it cannot bypass
        ' Flag_Deleted=0.
        If _WhereClause <> "" Then
            SB.Append(" WHERE tblGeometrieDetails.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND (" & _WhereClause & "))")
        Else
            SB.Append(" WHERE tblGeometrieDetails.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0)")
        End If

        Select Case Application.Database.DBMS
            Case Enums.eDBMS.eAccess
                'Statement muss anders lauten
                SB.Replace("LEFT OUTER JOIN", "LEFT JOIN")
        End Select


        ' The query runs on the application's shared OLEDB connection and transaction and replaces
        ' the cached DataSet.
        _Dataset_Ortsdetails = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SB.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
    End Sub

    Public Function Value_OrtsDetail(GUID_Ort As String, FieldName As String) As String
        Dim Value As String = ""
        ' A purely numeric name such as "12" is treated as ID_Zusatzinfo 12 and handled by the
        ' integer overload.
        If IsNumber(FieldName.Trim) = True Then
            Return Value_OrtsDetail(GUID_Ort, CInt(FieldName.Trim))
        Else
            If _Dataset_Ortsdetails Is Nothing Then
                Call FillDataset_OrtsDetails()
            End If

            If Value.Trim = "" Then
                ' Single quotes in the name are doubled so the DataTable filter stays valid. When
                ' several rows match, only the first is used.
                Dim row_Ortsdetails() As DataRow = _Dataset_Ortsdetails.Tables(0).Select("Kriterium='" & FieldName.Replace("'", "''") & "' AND GUID_Ort='" & FormatGUID_DataTable(GUID_Ort, Application.Database.DBMS) & "'")
                If row_Ortsdetails.Length > 0 Then
                    ' The referenced value wins. Wert is used only when Wert_Referenz is null or
                    ' blank.
                    Value = CStr(NZ(row_Ortsdetails(0)("Wert_Referenz"), ""))
                    If Value.Trim = "" Then
                        Value = CStr(NZ(row_Ortsdetails(0)("Wert"), ""))
                    End If
                End If
            End If
            Value_OrtsDetail = Value
        End If
    End Function

    Public Function Value_OrtsDetail(GUID_Ort As String, ID_Zusatzinfo As Integer) As String
        Dim Value As String = ""

        If _Dataset_Ortsdetails Is Nothing Then
            Call FillDataset_OrtsDetails()
        End If

        If Value.Trim = "" Then
            ' The ID is appended without quotes because it is compared as a number.
            Dim row_Ortsdetails() As DataRow = _Dataset_Ortsdetails.Tables(0).Select("ID_Zusatzinfo=" & ID_Zusatzinfo & " AND GUID_Ort='" & FormatGUID_DataTable(GUID_Ort, Application.Database.DBMS) & "'")
            If row_Ortsdetails.Length > 0 Then
                Value = CStr(NZ(row_Ortsdetails(0)("Wert_Referenz"), ""))
                If Value.Trim = "" Then
                    Value = CStr(NZ(row_Ortsdetails(0)("Wert"), ""))
                End If
            End If
        End If
        ' Returns an empty string when no row matches this location and ID.
        Value_OrtsDetail = Value
    End Function
End Class
