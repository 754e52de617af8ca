Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

''' <summary>
''' Dies ist eine spezielle Klasse zur Realisierung einer Legende.
''' </summary>
Public Class clsLegende

    Public Sub New()

    End Sub


    ''' <summary>
    ''' Keys are trimmed, lower-cased group names. Code that adds to Groups directly must use the
    ''' same form, or the indexer and AddItem will not find the group.
    ''' </summary>
    Private _Groups As New SortedList(Of String, clsLegendeGroup)
    Public ReadOnly Property Groups() As SortedList(Of String, clsLegendeGroup)
        Get
            Return _Groups
        End Get
    End Property

    ''' <summary>
    ''' Returns a LegendeGroup
    ''' </summary>
    ''' <param name="GroupName">Name of the Group</param>
    ''' <returns>Spezific LegendeGroup</returns>
    Default Public ReadOnly Property Group(ByVal GroupName As String) As clsLegendeGroup
        Get
            ' Lookup ignores case and surrounding blanks. An unknown name returns Nothing, and a
            ' Nothing name throws at Trim.
            If Groups.ContainsKey(GroupName.Trim.ToLower) Then
                Return Groups(GroupName.Trim.ToLower)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Adds an new Item to the specified Group Name.
    ''' </summary>
    ''' <param name="GroupName">Name of the group.</param>
    ''' <param name="ItemValue">Value.</param>
    ''' <param name="ItemDescription">Description.</param>
    Public Sub AddItem(ByVal GroupName As String, ByVal ItemValue As String, ByVal ItemDescription As String)
        ' Sets the Key! Modify if u need another value for the Key!

        Dim ItemNewValue As String = ItemValue
        ' Numeric values are left-padded to 10 characters for the sort key only, so items sort in
        ' numeric order. For example, "7" becomes "0000000007" and sorts before "0000000012",
        ' whereas plain "7" would sort after "12". The stored Value stays unpadded.
        If IsNumber(ItemValue) Then
            Do While ItemNewValue.Length < 10
                ItemNewValue = "0" + ItemNewValue
            Loop
        End If

        Dim oLegendeGroup As clsLegendeGroup
        If Groups.ContainsKey(GroupName.Trim.ToLower) Then
            oLegendeGroup = Groups(GroupName.Trim.ToLower)
            Groups.Remove(GroupName.Trim.ToLower)
        Else
            oLegendeGroup = New clsLegendeGroup
        End If

        ' A value already in the group keeps its first description; later calls with the same
        ' value change nothing.
        If Not oLegendeGroup.Items.ContainsKey(ItemNewValue) Then
            Dim oItem As New clsLegendeItem
            With oItem
                .Value = ItemValue
                .Description = ItemDescription
            End With
            oLegendeGroup.Items.Add(ItemNewValue, oItem)
        End If
        Groups.Add(GroupName.Trim.ToLower, oLegendeGroup)
    End Sub

End Class
