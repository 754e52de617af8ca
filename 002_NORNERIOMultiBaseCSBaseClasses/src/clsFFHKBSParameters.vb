' Loads the FFH-KBS criteria rows for one location GUID, species ID and year, joins each row to
' its matching assessment, and exposes the rows by count, by index and as a list of criteria.
' Setting GUID_Ort, Jahr or ID_Art drops the cached DataSet through ResetDataset. The private
' Dataset property refills it lazily through FillDataset, but only once a connection and all three
' keys are present. Setting GUID_Ort also checks tblGeometrieOrtstypen for Ortstyp 12 at that
' location, and that flag later decides which ID_DataType values FillDataset admits. Count,
' C_Bewertungen and Item all walk the first table in the query's sort order, optionally filtered
' to one KBS group.
Imports NORNERIO.Standard.Components

Public Class clsFFHKBSParameters

#Region "Properties"
    ''' <summary>
    ''' Gibt die Anwendung zurück
    ''' </summary>
    Public Property Application As clsApplication

    ''' <summary>
    ''' Holds the object most recently built by Item; each successful Item call replaces it with a
    ''' new instance, so objects returned earlier are not refreshed.
    ''' </summary>
    Private _KBSParameter As clsFFHKBSParameter = Nothing

    ''' <summary>
    ''' ID des zugeordneten Ortes
    ''' </summary>
    Public Property GUID_Ort As String
        Get
            Return _GUID_Ort
        End Get
        Set(value As String)
            ' When GUID_Equal reports the same value, the setter returns before both the database
            ' lookup and the cache reset.
            If GUID_Equal(_GUID_Ort, value) = True Then Return
            _GUID_Ort = value

            ' This dereferences Application, so Application must be assigned before GUID_Ort,
            ' which is the order the constructor uses. Any matching row with ID_Ortstyp 12 for
            ' this location sets the flag; a count of zero clears it.
            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND ID_Ortstyp=" & 12, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False) > 0 Then
                _IsUntersuchungsgebiet = True
            Else
                _IsUntersuchungsgebiet = False
            End If

            ' Drops the cached rows so that the next Dataset access queries again with the new
            ' key.
            ResetDataset()
        End Set
    End Property
    Dim _GUID_Ort As String = ""
    Dim _IsUntersuchungsgebiet As Boolean = False

    Public Property Jahr As Integer
        Get
            Return _Jahr
        End Get
        Set(value As Integer)
            If Is_Equal(_Jahr, value) = True Then Return

            _Jahr = value

            ResetDataset()
        End Set
    End Property
    Dim _Jahr As Integer = 0

    ''' <summary>
    ''' ID der Art
    ''' </summary>
    Public Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
        Set(value As Integer)
            If Is_Equal(_ID_Art, value) Then Return
            _ID_Art = value
            ResetDataset()
        End Set
    End Property
    Dim _ID_Art As Integer = 0

    ''' <summary>
    ''' [RO] DataSet der FFH-KBS und Bewertungen
    ''' </summary>
    Dim _Dataset As DataSet = Nothing
    ''' <summary>
    ''' Returns Nothing instead of querying while a key is missing, where a zero Jahr or ID_Art or
    ''' an empty GUID counts as missing. Once filled, the DataSet is reused until a key setter or
    ''' ResetDataset clears it.
    ''' </summary>
    Private ReadOnly Property Dataset As DataSet
        Get
            If Me.Application.Database.OLEDBConnection Is Nothing Then Return Nothing
            If GUID_Empty(GUID_Ort) = True Then Return Nothing
            If ID_Art = 0 Then Return Nothing
            If Jahr = 0 Then Return Nothing

            If _Dataset Is Nothing Then FillDataset()

            Return _Dataset
        End Get
    End Property

    ''' <summary>
    ''' Gibt die Anzahl der Datensätze zurück. Bei Angabe der ID_KBSGruppe nur die Anzahl der Datensätze dieser Gruppe.
    ''' </summary>
    ''' <param name="ID_KBSGruppe"></param>
    Public ReadOnly Property Count(Optional ID_KBSGruppe As clsEnums.eKBSGruppe = 0) As Integer
        Get
            Dim MyRows As DataRow
            Dim myCount As Integer = 0


            If Dataset Is Nothing Then Return 0

            ' Group 0 means no filter. For example, with 5 rows of which 2 have ID_KBSGruppe 3,
            ' Count() gives 5 and Count(3) gives 2.
            If ID_KBSGruppe = 0 Then
                ' Die Anzahl aller Datensätze zurückgeben
                Return Dataset.Tables(0).Rows.Count
            Else
                ' Nur der DS mit dieser Gruppierung zählen
                For Each MyRows In Dataset.Tables(0).Rows
                    ' NZ turns a null group into 0, so such rows count only in the unfiltered
                    ' total.
                    If NZ(MyRows("ID_KBSGruppe"), 0) <> CInt(ID_KBSGruppe) Then
                        Continue For
                    End If

                    myCount += 1
                Next

                Return myCount
            End If


        End Get
    End Property
    ''' <summary>
    ''' Builds a comma-separated list of the Kriterium texts in the given group whose Bewertung or
    ''' Bewertung_Gutachterlich equals 3. For example, matching criteria A and B give "A,B". Rows
    ''' with no joined assessment carry nulls, which NZ maps to 0, so they never match.
    ''' </summary>
    Public ReadOnly Property C_Bewertungen(ID_KBSGruppe As clsEnums.eKBSGruppe) As String
        Get
            Dim MyRows As DataRow
            Dim txt As New System.Text.StringBuilder

            If Dataset Is Nothing Then Return ""

            For Each MyRows In Dataset.Tables(0).Rows
                If NZ(MyRows("ID_KBSGruppe"), 0) <> CInt(ID_KBSGruppe) Then
                    Continue For
                End If

                If NZ(MyRows("Bewertung"), 0) = 3 Or NZ(MyRows("Bewertung_Gutachterlich"), 0) = 3 Then

                    If txt.Length > 0 Then
                        txt.Append(",")
                    End If

                    txt.Append(NZ(MyRows("Kriterium"), ""))
                End If
            Next

            Return txt.ToString.Trim

        End Get
    End Property

    ''' <summary>
    ''' Gibt die ID_KBS mit dem Index zurück
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <param name="ID_KBSGruppe">Kann optional angegeben werden, um die ID_KBS der Gruppe zu erhalten</param>
    Public ReadOnly Property Item(Index As Integer, Optional ID_KBSGruppe As clsEnums.eKBSGruppe = 0) As clsFFHKBSParameter
        Get
            Dim MyRows As DataRow

            If Application.Database.OLEDBConnection Is Nothing Then Return Nothing
            If GUID_Empty(GUID_Ort) = True Then Return Nothing
            If ID_Art = 0 Then Return Nothing
            If Jahr = 0 Then Return Nothing

            ' x counts only rows that pass the group filter, so Index is zero-based within the
            ' group: Index 1 with a group returns that group's second row, not the second row
            ' overall. An Index past the end returns Nothing.
            Dim x As Integer = 0
            For Each MyRows In Dataset.Tables(0).Rows
                If ID_KBSGruppe > 0 AndAlso NZ(MyRows("ID_KBSGruppe"), 0) <> CInt(ID_KBSGruppe) Then
                    Continue For
                End If

                If x = Index Then
                    ' Each hit builds a fresh parameter object from the row through FromDataRow.
                    _KBSParameter = New clsFFHKBSParameter(Application)
                    _KBSParameter.FromDataRow(MyRows)

                    Return _KBSParameter
                End If

                x += 1
            Next

            Return Nothing

        End Get
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Application comes first because the GUID_Ort setter queries the database through it. The
    ''' resets the setters trigger find an empty cache at this point.
    ''' </summary>
    Public Sub New(Application As clsApplication, GUID_Ort As String, ID_Art As Integer, Jahr As Integer)
        Me.Application = Application
        Me.GUID_Ort = GUID_Ort
        Me.ID_Art = ID_Art
        Me.Jahr = Jahr
    End Sub
#End Region

#Region "Methods"
    Public Sub ResetDataset()
        ' Disposes the old DataSet before dropping the reference, so the next fill starts empty.
        If _Dataset IsNot Nothing Then _Dataset.Dispose()
        _Dataset = Nothing
    End Sub
    Private Sub FillDataset()
        Dim SQL As New Text.StringBuilder
        Dim myFlagFilter As String
        Dim myJahrFilter As String

        ResetDataset()

        ' With Bundesland 20016 only Flag_20016 is tested. Otherwise a row passes if Flag_20016 or
        ' the flag column named after the Bundesland number is 1 or -1; for example, Bundesland 5
        ' would test Flag_5.
        If Application.System.Bundesland = 20016 Then
            myFlagFilter = "Flag_20016 IN (1,-1)"
        Else
            myFlagFilter = "(Flag_20016 IN (1,-1) OR Flag_" & CInt(Application.System.Bundesland) & " IN (1,-1))"
        End If

        ' Admits criteria whose JahrVon–JahrBis range contains Jahr, with a null bound treated as
        ' open. Comparing strictly against Jahr+1 and Jahr-1 makes both bounds inclusive: with
        ' Jahr Y, JahrVon Y passes because Y < Y+1.
        myJahrFilter = "((JahrVon IS NULL AND JahrBis IS NULL) OR (JahrVon IS NULL AND JahrBis > " & Jahr - 1 & ") OR (JahrVon < " & Jahr + 1 & " AND JahrBis IS NULL) OR (JahrVon < " & Jahr + 1 & " AND JahrBis > " & Jahr - 1 & "))"

        SQL.Append("SELECT tblFFHKBS.*, tblFFHBewertung.* FROM tblFFHKBS ")

        SQL.Append("LEFT OUTER JOIN tblFFHBewertung ")
        ' Location, species, year, Flag_Zeitraum and Bewertung are tested in the ON clause rather
        ' than in WHERE, so every qualifying criterion row is kept even without an assessment; its
        ' assessment columns are then null.
        SQL.Append("ON tblFFHKBS.ID_KBS=tblFFHBewertung.ID_KBS AND tblFFHBewertung.GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND ")

        SQL.Append("tblFFHBewertung.ID_Art=" & ID_Art & " AND tblFFHBewertung.Jahr=" & Jahr & " AND tblFFHBewertung.Flag_Zeitraum=0 AND tblFFHBewertung.Bewertung IN (1,2,3) ")
        SQL.Append("WHERE tblFFHKBS.ID_Art IN (" & ID_Art & ") AND " & myFlagFilter & " AND " & myJahrFilter & " AND tblFFHKBS.ID_Projekt=1 AND tblFFHKBS.Flag_Visible IN (1,-1) ")
        ' _IsUntersuchungsgebiet was computed in the GUID_Ort setter, so the admitted data types
        ' follow the location last assigned.
        If _IsUntersuchungsgebiet Then
            ' Es sind alle DataTypes zulässig
            SQL.Append(" AND tblFFHKBS.ID_DataType IN (1,2,3,4,5,6,7)")
        Else
            ' Nur Kriterien anzeigen, die in Brandenburg vorhanden sind and nicht nur für Sachsen gelten (7)
            SQL.Append(" AND tblFFHKBS.ID_DataType IN (7,8)")
        End If
        ' This ordering defines which row each Item index returns.
        SQL.Append(" ORDER BY tblFFHKBS.ID_Sort, tblFFHKBS.ID_KBS")

        ' All readers use only the first table of this result.
        _Dataset = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, False)


    End Sub
#End Region


End Class
