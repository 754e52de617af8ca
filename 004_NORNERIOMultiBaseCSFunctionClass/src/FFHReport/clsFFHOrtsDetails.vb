' Loads the visible detail entries of one location, given by its GUID, from the geometry detail
' tables and exposes them as a read-only, zero-based list of clsFFHOrtsDetail objects. The
' constructor stores the application and GUID and then calls FillDetails. FillDetails picks the
' SQL join syntax by DBMS, fetches a DataSet and maps each row according to its data type code.
' Lookups by category compare trimmed, lower-cased names and count matches in collection order, so
' Item(Kategorie, Index) and Count(Kategorie) agree. The details are read only once, so setting
' Application later does not reload them.
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components

Namespace FFHReport

Friend Class clsFFHOrtsDetails
    ''' <summary>
    ''' The instance created here is replaced by the constructor argument before FillDetails reads
    ''' it.
    ''' </summary>
    Private _App As New clsApplication

    ''' <summary>
    ''' A one-based VB Collection that holds only the rows FillDetails accepted, in DataSet row
    ''' order.
    ''' </summary>
    Private _Details As New Collection
    Private _GUIDOrt As String = ""

    ''' <summary>
    ''' Both fields must be assigned before FillDetails runs, because it reads them. Any error from
    ''' the query is rethrown, so it escapes this constructor.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal GUID_Ort As String)
        MyBase.New()

        _App = Application
        _GUIDOrt = GUID_Ort

        FillDetails()
    End Sub

    ''' <summary>
    ''' Assigning a new application only swaps the reference; the details already loaded stay as
    ''' they are.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Application = _App
        End Get

        Set(ByVal app As clsApplication)
            _App = app
        End Set
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = _Details.Count
        End Get
    End Property

    ''' <summary>
    ''' Builds a new Collection on each call, keyed by the category text, in first-seen order.
    ''' Unlike the lookups below it does not trim, so "Wald " and "Wald" would be listed separately.
    ''' </summary>
    Public ReadOnly Property Kategorien() As Collection
        Get
            Kategorien = New Collection

            For Each Det As clsFFHOrtsDetail In _Details
                If Kategorien.Contains(Det.Kategorie) = False Then
                    Kategorien.Add(Det.Kategorie, Det.Kategorie)
                End If
            Next Det
        End Get
    End Property

    ''' <summary>
    ''' Zero-based access over the one-based Collection: Index 0 reads element 1. An Index equal to
    ''' or greater than Count returns Nothing instead of raising an error.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As clsFFHOrtsDetail
        Get
            If Index < _Details.Count Then
                Item = _Details.Item(Index + 1)
            Else
                Item = Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Index is the zero-based position among the entries of the given category only. With
    ''' categories A, B, A, A, Item("a ", 1) skips the first A, passes B, and returns the third
    ''' element. If no such entry exists, it returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Kategorie As String, ByVal Index As Integer) As clsFFHOrtsDetail
        Get
            Dim tempVal As Integer = 0
            Dim Det As clsFFHOrtsDetail

            For Each Det In _Details
                If Det.Kategorie.Trim.ToLower = Kategorie.Trim.ToLower Then
                    If tempVal = Index Then
                        Return Det
                    Else
                        tempVal = tempVal + 1
                    End If
                End If
            Next

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Uses the same trimmed, case-insensitive comparison as Item(Kategorie, Index), so indexes 0
    ''' to Count(Kategorie) - 1 reach every match.
    ''' </summary>
    Public ReadOnly Property Count(ByVal Kategorie As String) As Integer
        Get
            Dim tempVal As Integer = 0
            Dim Det As clsFFHOrtsDetail

            For Each Det In _Details
                If Det.Kategorie.Trim.ToLower = Kategorie.Trim.ToLower Then
                    tempVal = tempVal + 1
                End If
            Next

            Return tempVal
        End Get
    End Property

    Private Sub FillDetails()
        Dim Det As clsFFHOrtsDetail = Nothing
        Dim DS As DataSet
        Dim SQLString As String
        Dim i As Integer
        Dim DBMS As eDBMS

        Try

            ' With no connection or an empty GUID, nothing is queried and the list stays empty.
            If _App.Database.OLEDBConnection Is Nothing Or _GUIDOrt = "" Then
                _Details.Clear()
                Exit Sub
            End If

            ' Abfrage der DBMS
            DBMS = _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)

            ' Zunächst wird ein SQL-String für die jeweiligen Datenbanken vorbereitet
            If DBMS = eDBMS.eAccess Then
                ' Access requires parentheses around the first join when joins are chained, and
                ' the other branch omits them. Both queries keep only Flag_Visible values 1 or -1,
                ' exclude data type 99, and use the LEFT JOIN so that rows without a reference are
                ' kept.
                SQLString = "SELECT tblGeometrieZusatzinfo.ID_Datentyp,tblGeometrieZusatzinfo.Kategorie," & _
                            "tblGeometrieZusatzinfo.Kriterium_Info, tblGeometrieZusatzinfo.Kriterium," & _
                            " tblGeometrieDetails.Wert AS Wert, tblGeometrieReferenzen.Wert AS Wert_Referenz," & _
                            "tblGeometrieDetails.ID_Referenz FROM (tblGeometrieDetails INNER JOIN tblGeometrieZusatzinfo " & _
                            "ON tblGeometrieDetails.ID_Zusatzinfo = tblGeometrieZusatzinfo.ID_Zusatzinfo) " & _
                            "LEFT JOIN tblGeometrieReferenzen ON tblGeometrieDetails.ID_Referenz = tblGeometrieReferenzen.ID_Referenz" & _
                            " WHERE (tblGeometrieZusatzinfo.Flag_Visible IN (1,-1) AND NOT tblGeometrieZusatzinfo.Flag_Visible IS NULL AND NOT ID_Datentyp IN (99)) AND " & _
                            "tblGeometrieDetails.GUID_Ort=" & NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True)

            Else
                SQLString = "SELECT tblGeometrieZusatzinfo.ID_Datentyp,tblGeometrieZusatzinfo.Kategorie," & _
                            "tblGeometrieZusatzinfo.Kriterium_Info, tblGeometrieZusatzinfo.Kriterium," & _
                            " tblGeometrieDetails.Wert AS Wert, tblGeometrieReferenzen.Wert AS Wert_Referenz," & _
                            "tblGeometrieDetails.ID_Referenz FROM tblGeometrieDetails INNER JOIN tblGeometrieZusatzinfo " & _
                            "ON tblGeometrieDetails.ID_Zusatzinfo = tblGeometrieZusatzinfo.ID_Zusatzinfo " & _
                            "LEFT JOIN tblGeometrieReferenzen ON tblGeometrieDetails.ID_Referenz = tblGeometrieReferenzen.ID_Referenz" & _
                            " WHERE (tblGeometrieZusatzinfo.Flag_Visible IN (1,-1) AND NOT tblGeometrieZusatzinfo.Flag_Visible IS NULL AND NOT ID_Datentyp IN (99)) AND " & _
                            "tblGeometrieDetails.GUID_Ort=" & NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True)

            End If

            ' DataSet abrufen
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _
                                        SQLString, _
                                        _App.Database.CommandTimeOut, _
                                        False, _
                                        _App.Database.OLEDBTransaction)


            ' Nun werden die Daten abgerufen
            If Not DS Is Nothing Then
                ' An empty result leaves _Details empty without error.
                If DS.Tables(0).Rows.Count > 0 Then

                    'Alle Zeilen durchlaufen
                    For i = 0 To CInt(DS.Tables(0).Rows.Count) - 1

                        ' Ein neuer Record muss erzeugt werden
                        Det = New clsFFHOrtsDetail

                        With Det
                            ' A NULL data type code counts as 0. Codes other than 0, 1, 2 and 8
                            ' match no case, so those rows are skipped and Count can be lower than
                            ' the number of rows returned.
                            Select Case NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("ID_Datentyp"), 0)
                                Case 0 ' Zeichenkette
                                    .Kategorie = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("Kategorie"), "").ToString
                                    .Kriterium_Info = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("Kriterium_Info"), "").ToString
                                    .Kriterium = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("Kriterium"), "").ToString
                                    ' A NULL Wert becomes "0" here, not an empty string.
                                    .Wert = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("Wert"), 0).ToString
                                    .ID_Datentyp = 0

                                    ' Neuen Datensatz der Collection hinzufügen
                                    _Details.Add(Det)

                                ' For list entries the stored value is the reference ID as text,
                                ' not the referenced text. ID_Datentyp is set to 8, the same code
                                ' used for case 8 rows.
                                Case 1 ' Liste
                                    .Kategorie = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("Kategorie"), "").ToString
                                    .Kriterium_Info = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("Kriterium_Info"), "").ToString
                                    .Kriterium = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("Kriterium"), "").ToString
                                    .Wert = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("ID_Referenz"), 0).ToString
                                    .ID_Datentyp = 8

                                    ' Neuen Datensatz der Collection hinzufügen
                                    _Details.Add(Det)

                                ' For yes/no entries the flag is read from ID_Referenz instead of
                                ' Wert.
                                Case 2
                                    ' Wert abrufen
                                    .Kategorie = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("Kategorie"), "").ToString
                                    .Kriterium_Info = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("Kriterium_Info"), "").ToString
                                    .Kriterium = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("Kriterium"), "").ToString
                                    .ID_Datentyp = 2

                                    ' A NULL reference defaults to 2, which falls into the empty
                                    ' Case 2, so the entry is not added. Values other than 0, 1
                                    ' and -1 are dropped in the same way.
                                    Select Case NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("ID_Referenz"), 2)
                                        Case 0
                                            .Wert = "nein"

                                            ' Neuen Datensatz der Collection hinzufügen
                                            _Details.Add(Det)

                                        ' Both 1 and -1 mean yes, matching the two true values
                                        ' accepted for Flag_Visible.
                                        Case 1, -1
                                            .Wert = "ja"

                                            ' Neuen Datensatz der Collection hinzufügen
                                            _Details.Add(Det)

                                        Case 2

                                    End Select
                                ' Takes the text of the referenced row; when the LEFT JOIN found
                                ' no reference, Wert becomes an empty string.
                                Case 8 ' Wert
                                    .Kategorie = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("Kategorie"), "").ToString
                                    .Kriterium_Info = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("Kriterium_Info"), "").ToString
                                    .Kriterium = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("Kriterium"), "").ToString
                                    .Wert = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(DS.Tables(0).Rows(i).Item("Wert_Referenz"), "").ToString
                                    .ID_Datentyp = 8

                                    ' Neuen Datensatz der Collection hinzufügen
                                    _Details.Add(Det)
                            End Select
                        End With

                    Next i
                End If
            End If

        Catch ex As Exception
            ' A bare Throw keeps the original stack trace. Because the caller is the constructor,
            ' the partly filled object is never handed out.
            Throw
        End Try
    End Sub

End Class

End Namespace
