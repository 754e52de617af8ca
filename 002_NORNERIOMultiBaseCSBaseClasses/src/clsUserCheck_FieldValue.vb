''' <summary>
''' Describes one field check: a field name, a relation and a list of trimmed, duplicate-free
''' comparison values, plus a separate DBNUllValue string. The constructors start from the defaults
''' (equal relation, empty strings, empty list) and add a single value, while SetValueList replaces
''' the whole list from a '|'-separated string.
''' </summary>
Public Class clsUserCheck_FieldValue
    Public Property Fieldname As String
    Public Property DBNUllValue As String
    Public Property Relation As clsEnums.eRelation
    Public Property ValueList As List(Of String)
    Public Sub New()
        Fieldname = ""
        DBNUllValue = ""
        Relation = clsEnums.eRelation.Gleich
        ValueList = New List(Of String)
    End Sub
    ''' <summary>
    ''' The relation is always Gleich here, and the one value is stored trimmed.
    ''' </summary>
    Public Sub New(ByVal Fieldname As String, ByVal Value As String)
        Me.Fieldname = ""
        DBNUllValue = ""
        Relation = clsEnums.eRelation.Gleich
        ValueList = New List(Of String)
        Me.Fieldname = Fieldname
        Relation = clsEnums.eRelation.Gleich
        If (ValueList.Contains(Value.Trim) = False) Then ValueList.Add(Value.Trim)
    End Sub

    ''' <summary>
    ''' The Relation string is converted implicitly to the enum when it is assigned.
    ''' </summary>
    Public Sub New(ByVal Fieldname As String, ByVal Relation As String, ByVal Value As String)
        Me.Fieldname = ""
        DBNUllValue = ""
        Me.Relation = clsEnums.eRelation.Gleich

        ValueList = New List(Of String)
        Me.Fieldname = Fieldname
        Me.Relation = Relation
        DBNUllValue = ""
        If (ValueList.Contains(Value.Trim) = False) Then ValueList.Add(Value.Trim)
    End Sub

    Public Sub New(ByVal Fieldname As String, ByVal Relation As String, ByVal Value As String, ByVal DBNUllValue As String)
        Me.Fieldname = ""
        Me.DBNUllValue = ""
        Me.Relation = clsEnums.eRelation.Gleich

        ValueList = New List(Of String)
        Me.Fieldname = Fieldname
        Me.Relation = Relation
        Me.DBNUllValue = DBNUllValue
        If (ValueList.Contains(Value.Trim) = False) Then ValueList.Add(Value.Trim)
    End Sub

    ''' <summary>
    ''' Any previous values are discarded; for example "A| B |A||" gives A, B and one empty string,
    ''' because empty parts are kept once.
    ''' </summary>
    Public Sub SetValueList(ByVal Value As String)
        Dim Parts() As String
        ValueList.Clear()
        Parts = Value.Split("|"c)
        For Each PartValue As String In Parts
            If (ValueList.Contains(PartValue.Trim) = True) Then Continue For
            ValueList.Add(PartValue.Trim)
        Next
    End Sub
End Class
