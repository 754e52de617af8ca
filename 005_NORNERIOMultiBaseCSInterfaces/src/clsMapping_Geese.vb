''' <summary>
''' Keeps a table that maps access codes to observer names, keyed by the trimmed, upper-cased code.
''' Lookups fall back to the code itself when it has no entry. Add_BeobachterName fills the table,
''' Get_BeobachterName reads it and ClearMapping empties it, while assigning Application replaces it
''' with a new, empty one.
''' </summary>
Public Class clsMapping_Geese

    Private _App As BaseClasses.clsApplication
    Private _Mapping_Beobachter As Dictionary(Of String, String)

    ''' <summary>
    ''' Zuweisen der Applicationklasse um die Standardparameter zu verwenden
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _App = value
            ' Every assignment, including the one in the constructor, starts a new empty table, so
            ' any names added before are dropped.
            InitMapping()
        End Set
    End Property

    Public Sub New(ByVal Application As BaseClasses.clsApplication)
        Me.Application = Application
    End Sub

    Private Sub InitMapping()
        Try
            _Mapping_Beobachter = New Dictionary(Of String, String)
        Catch ex As Exception

        End Try

    End Sub

    Public Sub ClearMapping()
        _Mapping_Beobachter.Clear()
    End Sub

    Public Function Get_BeobachterName(ByVal Zugangscode As String) As String
        Try
            If _Mapping_Beobachter.ContainsKey(Zugangscode.Trim.ToUpper) Then
                Return _Mapping_Beobachter.Item(Zugangscode.Trim.ToUpper)
            Else
                ' Unknown codes come back exactly as passed in, neither trimmed nor upper-cased:
                ' "zz " returns "zz ".
                Return Zugangscode
            End If
        Catch ex As Exception
            ' A Nothing code fails in Trim and ends here, so Nothing is returned.
            Return Zugangscode
        End Try
    End Function

    Public Sub Add_BeobachterName(ByVal Zugangscode As String, ByVal Name As String)
        Try
            ' The first name stored for a code wins: after " ab1 " is added, a later add for "AB1"
            ' is ignored because both normalise to the key "AB1".
            If Not _Mapping_Beobachter.ContainsKey(Zugangscode.Trim.ToUpper) Then
                _Mapping_Beobachter.Add(Zugangscode.Trim.ToUpper, Name)
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
