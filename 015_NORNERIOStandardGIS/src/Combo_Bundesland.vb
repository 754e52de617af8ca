' A state picker built on the cboBundesland field of Combo_BundeslandStyle. Its three Include
' switches each rebuild the list as soon as they are set, through FillList. FillList saves the
' current selection, refills the list from eBundeslaender using the names from clsBundesland, and
' then restores the selection. The look properties pass straight through to cboBundesland.
Imports NORNERIO.Standard.BaseClasses

''' <summary>
''' Auswahl des Bundeslandes unter dem Namen, mit dem die Formulare sie einsetzen: dasselbe Feld wie
''' Combo_BundeslandStyle; IncludeAWZ, IncludeDL und IncludeNoItem bestimmen, ob die Ausschließliche
''' Wirtschaftszone, Deutschland und ein leerer Eintrag in der Liste stehen.
''' </summary>
Public Class Combo_Bundesland
    Inherits Combo_BundeslandStyle

    ''' <summary>
    ''' By default the list shows the economic zone and Germany but no empty entry.
    ''' </summary>
    Private _IncludeAWZ As Boolean = True
    Private _IncludeDL As Boolean = True
    Private _IncludeNoItem As Boolean = False

    Public Property IncludeAWZ As Boolean
        Get
            Return _IncludeAWZ
        End Get
        Set(value As Boolean)
            _IncludeAWZ = value
            ' Rebuilds the list at once, so the setting takes effect without any further call.
            FillList()
        End Set
    End Property

    Public Property IncludeDL As Boolean
        Get
            Return _IncludeDL
        End Get
        Set(value As Boolean)
            _IncludeDL = value
            FillList()
        End Set
    End Property

    Public Property IncludeNoItem As Boolean
        Get
            Return _IncludeNoItem
        End Get
        Set(value As Boolean)
            _IncludeNoItem = value
            FillList()
        End Set
    End Property

    ''' <summary>
    ''' This and the next four properties only pass values through to cboBundesland.
    ''' </summary>
    Public Property IsReadOnly As Boolean
        Get
            Return Me.cboBundesland.IsReadOnly
        End Get
        Set(value As Boolean)
            Me.cboBundesland.IsReadOnly = value
        End Set
    End Property

    Public Property IsShowActiveBackColor As Boolean
        Get
            Return Me.cboBundesland.IsShowActiveBackColor
        End Get
        Set(value As Boolean)
            Me.cboBundesland.IsShowActiveBackColor = value
        End Set
    End Property

    Public Property TextActiveBackColor As Color
        Get
            Return Me.cboBundesland.TextActiveBackColor
        End Get
        Set(value As Color)
            Me.cboBundesland.TextActiveBackColor = value
        End Set
    End Property

    Public Property TextBackColor As Color
        Get
            Return Me.cboBundesland.TextBackColor
        End Get
        Set(value As Color)
            Me.cboBundesland.TextBackColor = value
        End Set
    End Property

    Public Property TextColor As Color
        Get
            Return Me.cboBundesland.ForeColor
        End Get
        Set(value As Color)
            Me.cboBundesland.ForeColor = value
        End Set
    End Property

    Public Property TextReadOnlyColor As Color = SystemColors.GrayText
    Public Property TextReadOnlyBackColor As Color = SystemColors.Control
    Public Property IsShowReadOnlyBackColor As Boolean
    Public Property TextBorderColor As Color?

    ''' <summary>Baut die Liste wie Combo_BundeslandStyle neu auf, ohne die ausgeschlossenen Einträge; die Auswahl bleibt, sofern sie noch in der Liste steht.</summary>
    Private Sub FillList()
        ' Read before Clear, because clearing the list loses the selection.
        Dim current As Integer = Me.Bundesland
        Me.cboBundesland.Clear()
        ' The empty entry uses key 0, so a selection of 0 means nothing was chosen.
        If _IncludeNoItem Then Me.cboBundesland.AddItem(0, "")
        For Each item As Integer In System.Enum.GetValues(GetType(Enums.eBundeslaender))
            ' Skips non-positive enum values, so the loop never adds a second entry with key 0.
            If item <= 0 Then Continue For
            If item = Enums.eBundeslaender.AWZone AndAlso Not _IncludeAWZ Then Continue For
            If item = Enums.eBundeslaender.Deutschland AndAlso Not _IncludeDL Then Continue For
            Dim obj As New clsBundesland(item)
            ' States whose clsBundesland has no name are left out of the list.
            If obj.Name <> "" Then Me.cboBundesland.AddItem(item, obj.Name)
        Next
        Me.cboBundesland.IsSorted = True
        ' Only positive keys are restored. A selection of 0, the empty entry, is not set again
        ' after the rebuild.
        If current > 0 Then Me.Bundesland = current
    End Sub

End Class
