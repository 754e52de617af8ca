' Wraps a labelled combo box that lists the members of eBundeslaender and exposes the selection as
' that enum. The constructor fills the list once through FillBundesland, which keys each item by
' its integer enum value. The Bundesland property reads that key back and turns it into an enum
' value through clsBundesland. Label properties pass straight through to the inner combo, whose
' size also sets the size of this control, and each ValueChanged of the inner combo is raised
' again as BundeslandChanged.
Imports NORNERIO.Standard.BaseClasses

Public Class Combo_BundeslandStyle

    Public Event BundeslandChanged()

    Private Sub AdjustWidthComboBox_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim clsTools As New Components.clsControls
        clsTools.AdjustWidthComboBox(sender, e)
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Das Label also die Beschriftung des Textfields
    ''' </summary>
    Public Property Label() As String
        Get
            Return Me.cboBundesland.Label
        End Get
        Set(ByVal value As String)
            Me.cboBundesland.Label = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Soll das Label angezeigt werden
    ''' </summary>
    Public Property IsLabelVisible() As Boolean
        Get
            Return Me.cboBundesland.IsLabelVisible
        End Get
        Set(ByVal value As Boolean)
            Me.cboBundesland.IsLabelVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Soll das Label fett formatiert werden
    ''' </summary>
    Public Property IsLabelBold() As Boolean
        Get
            Return Me.cboBundesland.IsLabelBold

        End Get
        Set(ByVal value As Boolean)
            Me.cboBundesland.IsLabelBold = value
        End Set
    End Property

    ''' <summary>
    ''' Die Breite des Labels, welche allerdings durch das Elternformular beschränkt wird
    ''' </summary>
    Public Property LabelWidth() As Integer
        Get
            Return Me.cboBundesland.LabelWidth
        End Get
        Set(ByVal value As Integer)
            Me.cboBundesland.LabelWidth = value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Only the height is forced here, so the container can still choose the width.
    ''' </summary>
    Private Sub Combo_Bundesland_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Height = Me.cboBundesland.Height
    End Sub

    Private Sub cboBundesland_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBundesland.SizeChanged
        ' Copies the inner combo's full size onto this control, so when the combo grows the
        ' wrapper grows with it.
        Me.Size = Me.cboBundesland.Size

    End Sub

    Private Sub cboBundesland_ValueChanged() Handles cboBundesland.ValueChanged
        RaiseEvent BundeslandChanged()
    End Sub

    Public Property Bundesland() As Enums.eBundeslaender
        Get
            Try
                Dim obj As clsBundesland
                Dim val As String = Me.cboBundesland.Value

                ' Items are keyed by the integer enum value, so a non-numeric or empty Value means
                ' nothing usable is selected and the getter falls through to 0.
                If IsNumeric(val) Then
                    obj = New clsBundesland(val)
                    ' The enum converts to Boolean as nonzero, so only a nonzero result is
                    ' returned here; zero ends in the same 0 used for non-numeric input and for
                    ' any exception.
                    If obj.Bundesland Then Return obj.Bundesland

                End If
                Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(ByVal value As Enums.eBundeslaender)
            Try
                ' Zero or negative values select the fixed key 20016 instead, the same default
                ' that FillBundesland selects; exceptions while setting are swallowed.
                If value > 0 Then
                    Me.cboBundesland.Value = value
                Else
                    Me.cboBundesland.Value = 20016
                End If
            Catch ex As Exception

            End Try

        End Set
    End Property

    Private Function FillBundesland() As Boolean
        ' Clearing first makes a repeated call rebuild the list instead of appending duplicate
        ' items.
        Me.cboBundesland.Clear()
        Me.cboBundesland.IsSorted = True

        Try
            Dim values() As Integer = System.Enum.GetValues(GetType(Enums.eBundeslaender))
            Dim obj As clsBundesland
            For Each item In values
                ' Members with a value of 0 or below, and members for which clsBundesland gives an
                ' empty Name, are left out of the list.
                If item > 0 Then
                    obj = New clsBundesland(item)
                    If obj.Name <> "" Then
                        Me.cboBundesland.AddItem(CInt(obj.Bundesland), obj.Name)
                    End If

                End If
            Next
            ' The default is selected only after all items exist; if an exception occurs earlier
            ' the function returns False and no default is set.
            Me.cboBundesland.Value = 20016
            Me.cboBundesland.IsSorted = True
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' The Boolean result is ignored, so a failed fill can leave a partial list.
        FillBundesland()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub


End Class
