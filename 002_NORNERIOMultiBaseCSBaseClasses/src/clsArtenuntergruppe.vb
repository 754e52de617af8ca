' Loads one species subgroup record from tblArtenuntergruppen by its ID, together with the IDs of
' all species in tblArten that belong to it, and exposes them as read-only properties. Both
' constructors and the ID_Untergruppe setter feed into ReadFromDatabase. ReadFromDatabase always
' calls ClearData first and calls it again on any failure, so the object holds either the record
' it loaded or empty strings, zeros and an empty list. DisplayText joins the scientific and common
' names. ID_Arten_FFH is not stored: it runs its own query each time it is read, filtered by a
' per-state flag column.
Imports NORNERIO.Standard.Components

Public Class clsArtenuntergruppe

    Private _App As clsApplication

    Private _ID_Untergruppe As Integer = 0
    Private _Untergruppe As String = ""
    Private _Untergruppe_Wissenschaftlich As String = ""
    Private _ID_Kategorie As Integer = 0
    Private _ID_Gruppe As Integer = 0
    ''' <summary>
    ''' The ID_Arten property returns this same List instance, and ClearData empties it in place
    ''' rather than replacing it, so a reference taken earlier sees the list cleared and refilled on
    ''' every reload.
    ''' </summary>
    Private _ID_Arten As Generic.List(Of Integer) = New List(Of Integer)

    ''' <summary>
    ''' Public wrapper around the internal variable for the base object providing access to the main application object and database connection.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
        End Set
    End Property

    ''' <summary>
    ''' Database ID of the focal Untergruppe element. Changing this value in an already existing object will automatically trigger the database read.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ID_Untergruppe() As Integer
        Get
            Return _ID_Untergruppe
        End Get
        Set(ByVal Value As Integer)
            ' Every assignment reloads, even when the value is unchanged. Assigning 0 just clears
            ' the object.
            _ID_Untergruppe = Value
            ReadFromDatabase()
        End Set
    End Property

    ''' <summary>
    ''' Puts the scientific name first and adds the common name only if it differs. For example,
    ''' scientific "A" with common "B" gives "A - B"; "A" with "A" gives "A"; an empty scientific
    ''' name with "B" gives "B"; two empty names give "".
    ''' </summary>
    Public ReadOnly Property DisplayText() As String
        Get
            Dim sReturn As String = ""

            If Untergruppe_Wissenschaftlich.Trim <> "" Then
                sReturn = Untergruppe_Wissenschaftlich.Trim
            End If

            If Untergruppe.Trim <> "" And Untergruppe.Trim <> Untergruppe_Wissenschaftlich.Trim Then
                If sReturn.Trim = "" Then
                    sReturn = Untergruppe.Trim
                Else
                    sReturn &= " - " & Untergruppe.Trim
                End If
            End If

            Return sReturn
        End Get
    End Property

    Public ReadOnly Property Untergruppe() As String
        Get
            Return _Untergruppe.Trim
        End Get
    End Property

    Public ReadOnly Property Untergruppe_Wissenschaftlich() As String
        Get
            Return _Untergruppe_Wissenschaftlich.Trim
        End Get
    End Property

    Public ReadOnly Property ID_Kategorie() As Integer
        Get
            Return _ID_Kategorie
        End Get
    End Property

    Public ReadOnly Property ID_Gruppe() As Integer
        Get
            Return _ID_Gruppe
        End Get
    End Property

    Public ReadOnly Property ID_Arten() As List(Of Integer)
        Get
            Return _ID_Arten
        End Get
    End Property

    ''' <summary>
    ''' The enum's integer value picks the column Flag_&lt;n&gt;. A species of this subgroup is
    ''' returned if that column or Flag_20016 holds 1 or -1 in any tblFFHKBS row. Without a
    ''' connection, with ID 0, or on any exception, it returns an empty list.
    ''' </summary>
    Public ReadOnly Property ID_Arten_FFH(ByVal Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender) As Generic.List(Of Integer)
        Get
            Dim DS As DataSet = New DataSet
            Dim r As Integer
            Dim lReturnList As Generic.List(Of Integer) = New List(Of Integer)

            Try
                If _App.Database.OLEDBConnection Is Nothing Then Return lReturnList
                If _ID_Untergruppe = 0 Then Return lReturnList


                DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Art AS ID_Art FROM tblArten WHERE ID_Untergruppe=" & _ID_Untergruppe & " AND ID_Art IN (SELECT DISTINCT ID_Art FROM tblFFHKBS WHERE Flag_" & CInt(Bundesland) & " IN (1,-1) OR Flag_20016 IN (1,-1))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
                For r = 0 To DS.Tables(0).Rows.Count - 1
                    lReturnList.Add(clsGlobalFunctions.NZ(DS.Tables(0).Rows(r)("ID_Art"), 0))
                Next

                Return lReturnList


            Catch ex As Exception
                Return New List(Of Integer)

            End Try
        End Get
    End Property

    Public Sub New(ByVal Application As clsApplication, ByVal ID_Untergruppe As Integer)
        MyBase.New()

        Try
            _App = Application
            _ID_Untergruppe = ID_Untergruppe
            ReadFromDatabase()

        Catch ex As Exception


        End Try
    End Sub

    ''' <summary>
    ''' With ID 0, ReadFromDatabase clears the data and exits, so the object stays empty until
    ''' ID_Untergruppe is set.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        Try
            _App = Application
            _ID_Untergruppe = 0
            ReadFromDatabase()

        Catch ex As Exception


        End Try
    End Sub

    Private Sub ReadFromDatabase()
        Dim DS As DataSet = New DataSet
        Dim r As Integer

        Try
            ' Clearing first stops the previous ID's names and species from lingering when the new
            ' ID finds no row.
            Call ClearData()

            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
            If _ID_Untergruppe = 0 Then Exit Sub

            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenuntergruppen WHERE ID_Untergruppe=" & _ID_Untergruppe, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            ' Fields are filled only for exactly one match. No row, or duplicate rows, leave the
            ' cleared values, but the species list below is still loaded.
            If DS.Tables(0).Rows.Count = 1 Then
                _Untergruppe = clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("Untergruppe"), "")
                _Untergruppe_Wissenschaftlich = clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("Untergruppe_wiss"), "")
                _ID_Kategorie = clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("ID_Kategorie"), 0)
                _ID_Gruppe = clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("ID_Gruppe"), 0)
            End If

            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Art AS ID_Art FROM tblArten WHERE ID_Untergruppe=" & _ID_Untergruppe, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            For r = 0 To DS.Tables(0).Rows.Count - 1
                _ID_Arten.Add(clsGlobalFunctions.NZ(DS.Tables(0).Rows(r)("ID_Art"), 0))
            Next

        Catch ex As Exception
            ' Resets to the empty state, so a half-filled species list or names loaded before the
            ' failure are discarded.
            Call ClearData()

        End Try

    End Sub

    Private Sub ClearData()

        Try
            _Untergruppe_Wissenschaftlich = ""
            _Untergruppe = ""
            _ID_Kategorie = 0
            _ID_Gruppe = 0
            _ID_Arten.Clear()

        Catch ex As Exception

        End Try
    End Sub



End Class
