''' <summary>
''' Auswahl des Referenzsystems unter dem Namen, mit dem die Formulare sie einsetzen: dasselbe Feld wie
''' Combo_EPSGStyle, dazu die Farb- und Schreibschutz-Eigenschaften, die die Formulare setzen.
''' </summary>
Public Class Combo_EPSG
    Inherits Combo_EPSGStyle

    ''' <summary>
    ''' Default colours, used until the form sets its own. SetColors chooses between them.
    ''' </summary>
    Private _TextColor As Color = SystemColors.WindowText
    Private _TextReadOnlyColor As Color = SystemColors.GrayText
    Private _TextReadOnlyBackColor As Color = SystemColors.Control
    Private _IsShowReadOnlyBackColor As Boolean = False
    Private _TextBackColor As Color = Color.White

    Public Property IsReadOnly As Boolean
        Get
            Return Me.cboEPSG.IsReadOnly
        End Get
        Set(value As Boolean)
            Me.cboEPSG.IsReadOnly = value
            ' SetColors depends on the read-only state, so changing it recalculates the colours.
            SetColors()
        End Set
    End Property

    Public Property IsShowActiveBackColor As Boolean
        Get
            Return Me.cboEPSG.IsShowActiveBackColor
        End Get
        Set(value As Boolean)
            ' Passes through without SetColors, because the active background is handled by
            ' cboEPSG itself.
            Me.cboEPSG.IsShowActiveBackColor = value
        End Set
    End Property

    Public Property TextActiveBackColor As Color
        Get
            Return Me.cboEPSG.TextActiveBackColor
        End Get
        Set(value As Color)
            Me.cboEPSG.TextActiveBackColor = value
        End Set
    End Property

    Public Property TextBackColor As Color
        Get
            Return _TextBackColor
        End Get
        Set(value As Color)
            _TextBackColor = value
            ' Each colour setter calls SetColors, so a change shows at once in whichever mode is
            ' current.
            SetColors()
        End Set
    End Property

    Public Property TextColor As Color
        Get
            Return _TextColor
        End Get
        Set(value As Color)
            _TextColor = value
            SetColors()
        End Set
    End Property

    Public Property TextReadOnlyColor As Color
        Get
            Return _TextReadOnlyColor
        End Get
        Set(value As Color)
            _TextReadOnlyColor = value
            SetColors()
        End Set
    End Property

    Public Property TextReadOnlyBackColor As Color
        Get
            Return _TextReadOnlyBackColor
        End Get
        Set(value As Color)
            _TextReadOnlyBackColor = value
            SetColors()
        End Set
    End Property

    Public Property IsShowReadOnlyBackColor As Boolean
        Get
            Return _IsShowReadOnlyBackColor
        End Get
        Set(value As Boolean)
            _IsShowReadOnlyBackColor = value
            SetColors()
        End Set
    End Property

    Public Property TextBorderColor As Color?

    ''' <summary>
    ''' Gives focus to the inner combo rather than to this container control.
    ''' </summary>
    Public Sub FocusEditor()
        Me.cboEPSG.Focus()
    End Sub

    ''' <summary>Schreibgeschützt mit IsShowReadOnlyBackColor gelten die ReadOnly-Farben, sonst TextColor/TextBackColor.</summary>
    Private Sub SetColors()
        ' Read-only alone is not enough: with IsReadOnly True and IsShowReadOnlyBackColor False
        ' the normal TextColor and TextBackColor stay in use.
        Dim ro As Boolean = Me.cboEPSG.IsReadOnly AndAlso _IsShowReadOnlyBackColor
        Me.cboEPSG.TextBackColor = If(ro, _TextReadOnlyBackColor, _TextBackColor)
        Me.cboEPSG.ForeColor = If(ro, _TextReadOnlyColor, _TextColor)
    End Sub

End Class
