' Holds the search, colour and watermark settings of the filter box, and decides which table
' columns the typed text is matched in. IsSearchColumn combines SearchOnlyDisplayMember,
' SearchInValueMember, ExcludeSearchColumns and OnlySearchColumns into one yes or no per column
' name, comparing names trimmed and case-insensitively. Every colour setter and every ReadOnly
' change of txtEingabe runs SetReadOnlyColors, so the text field's colours follow its current
' read-only state. Setters turn Nothing into an empty string or an empty list.
Imports System.ComponentModel

Partial Public Class FilterTextBoxStyle
    Private _DataTableModus As eDataTableModus = eDataTableModus.NotSet
    Private _ExcludeSearchColumns As New List(Of String)
    Private _OnlySearchColumns As New List(Of String)
    Private _IsClosePopupIfNone As Boolean = True
    Private _IsShowReadOnlyBackColor As Boolean = True
    Private _SearchInText As Boolean = True
    Private _SearchInValueMember As Boolean = True
    Private _SearchOnlyDisplayMember As Boolean = False
    Private _TextColor As Color = Color.Black
    Private _TextReadOnlyBackColor As Color = Color.FromArgb(248, 248, 248)
    Private _TextReadOnlyColor As Color = Color.Black
    Private _WatermarkText As String = ""

    Public Enum eDataTableModus As Integer
        NotSet = 0
        Filter = 1
        AlwaysWithAllRecords = 2
    End Enum

    Public Property DataTableModus As eDataTableModus
        Get
            Return _DataTableModus
        End Get
        Set(value As eDataTableModus)
            _DataTableModus = value
        End Set
    End Property

    Public Property CharacterCasing As CharacterCasing
        Get
            Return txtEingabe.CharacterCasing
        End Get
        Set(value As CharacterCasing)
            txtEingabe.CharacterCasing = value
        End Set
    End Property

    Public Property ValueMember As String
        Get
            Return _ValueMember
        End Get
        Set(value As String)
            ' Stored trimmed, with Nothing turned into an empty string, because IsSearchColumn
            ' compares it by trimmed lower-case name.
            _ValueMember = If(value, "").Trim
        End Set
    End Property

    ''' <summary>
    ''' Columns the typed text is never searched in.
    ''' </summary>
    Public Property ExcludeSearchColumns As List(Of String)
        Get
            Return _ExcludeSearchColumns
        End Get
        Set(value As List(Of String))
            ' Nothing becomes a new empty list, so the search code never meets a null list. The
            ' caller's list object itself is kept, so later changes to it apply to the search.
            _ExcludeSearchColumns = If(value, New List(Of String))
        End Set
    End Property

    ''' <summary>
    ''' When not empty, the typed text is searched in these columns only.
    ''' </summary>
    Public Property OnlySearchColumns As List(Of String)
        Get
            Return _OnlySearchColumns
        End Get
        Set(value As List(Of String))
            _OnlySearchColumns = If(value, New List(Of String))
        End Set
    End Property

    Public Property SearchOnlyDisplayMember As Boolean
        Get
            Return _SearchOnlyDisplayMember
        End Get
        Set(value As Boolean)
            _SearchOnlyDisplayMember = value
        End Set
    End Property

    Public Property SearchInValueMember As Boolean
        Get
            Return _SearchInValueMember
        End Get
        Set(value As Boolean)
            _SearchInValueMember = value
        End Set
    End Property

    ''' <summary>
    ''' True finds the typed text anywhere in a text column; False only at its start.
    ''' </summary>
    Public Property SearchInText As Boolean
        Get
            Return _SearchInText
        End Get
        Set(value As Boolean)
            _SearchInText = value
        End Set
    End Property

    ''' <summary>
    ''' The checks run in a fixed order and the first one that matches decides.
    ''' SearchOnlyDisplayMember admits only the display member. With SearchInValueMember off, the
    ''' value member is refused unless it is also the display member. An excluded name is refused
    ''' even if OnlySearchColumns lists it, and a non-empty OnlySearchColumns admits only its own
    ''' names. Example: ValueMember "ID", DisplayMember "Name", SearchInValueMember False,
    ''' OnlySearchColumns {"Name","City"}: "ID" is refused, " city " is searched and "Zip" is
    ''' refused.
    ''' </summary>
    Private Function IsSearchColumn(ColumnName As String) As Boolean
        Dim Name As String = ColumnName.Trim.ToLower
        If _SearchOnlyDisplayMember Then Return Name = _DisplayMember.Trim.ToLower
        If Not _SearchInValueMember AndAlso Name = _ValueMember.Trim.ToLower AndAlso Name <> _DisplayMember.Trim.ToLower Then Return False
        If _ExcludeSearchColumns.Exists(Function(s) s.Trim.ToLower = Name) Then Return False
        If _OnlySearchColumns.Count > 0 Then Return _OnlySearchColumns.Exists(Function(s) s.Trim.ToLower = Name)
        Return True
    End Function

    ''' <summary>
    ''' IsShowAllIfNone and IsOpenPopupIfNone read and write the same OpenPopupIfNoneLeft, so
    ''' setting one changes the other.
    ''' </summary>
    Public Property IsShowAllIfNone As Boolean
        Get
            Return OpenPopupIfNoneLeft
        End Get
        Set(value As Boolean)
            OpenPopupIfNoneLeft = value
        End Set
    End Property

    Public Property IsOpenPopupIfNone As Boolean
        Get
            Return OpenPopupIfNoneLeft
        End Get
        Set(value As Boolean)
            OpenPopupIfNoneLeft = value
        End Set
    End Property

    ''' <summary>
    ''' Closes the open list when the typed text leaves no row.
    ''' </summary>
    Public Property IsClosePopupIfNone As Boolean
        Get
            Return _IsClosePopupIfNone
        End Get
        Set(value As Boolean)
            _IsClosePopupIfNone = value
        End Set
    End Property

    Public Property TagExt As Object

    Public Property WatermarkText As String
        Get
            Return _WatermarkText
        End Get
        Set(value As String)
            _WatermarkText = If(value, "")
        End Set
    End Property

    Public Property TextColor As Color
        Get
            Return _TextColor
        End Get
        Set(value As Color)
            _TextColor = value
            ' Applying at once makes a colour change show without waiting for a ReadOnly toggle.
            SetReadOnlyColors()
        End Set
    End Property

    Public Property IsShowReadOnlyBackColor As Boolean
        Get
            Return _IsShowReadOnlyBackColor
        End Get
        Set(value As Boolean)
            _IsShowReadOnlyBackColor = value
            SetReadOnlyColors()
        End Set
    End Property

    Public Property TextReadOnlyBackColor As Color
        Get
            Return _TextReadOnlyBackColor
        End Get
        Set(value As Color)
            _TextReadOnlyBackColor = value
            SetReadOnlyColors()
        End Set
    End Property

    Public Property TextReadOnlyColor As Color
        Get
            Return _TextReadOnlyColor
        End Get
        Set(value As Color)
            _TextReadOnlyColor = value
            SetReadOnlyColors()
        End Set
    End Property

    ''' <summary>
    ''' While the field is read-only, the background is replaced only when IsShowReadOnlyBackColor
    ''' is on; otherwise it stays as it was. When the field is editable, the normal text colour is
    ''' set and the background is handled by SetBackColor.
    ''' </summary>
    Private Sub SetReadOnlyColors()
        If txtEingabe.ReadOnly Then
            txtEingabe.ForeColor = _TextReadOnlyColor
            If _IsShowReadOnlyBackColor Then txtEingabe.StateCommon.Back.Color1 = _TextReadOnlyBackColor
        Else
            txtEingabe.ForeColor = _TextColor
            SetBackColor()
        End If
    End Sub

    Private Sub txtEingabe_ReadOnlyChanged(sender As Object, e As EventArgs) Handles txtEingabe.ReadOnlyChanged
        SetReadOnlyColors()
    End Sub
End Class
