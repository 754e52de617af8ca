' Holds a display style made of a foreground colour, a background colour and bold and italic
' flags. Every value can be changed through properties after construction. Both constructors leave
' the background unset instead of choosing a colour for it.
Imports System.Drawing

Namespace DevEx
    Public Class SqlStil
        Private _Vordergrund As Color
        Private _Hintergrund As Color
        Private _Fett As Boolean
        Private _Kursiv As Boolean

        ''' <summary>
        ''' Plain style with only a foreground colour. It chains to the full constructor with bold
        ''' and italic switched off.
        ''' </summary>
        Public Sub New(ByVal Vordergrund As Drawing.Color)
            Me.New(Vordergrund, False, False)
        End Sub

        Public Sub New(ByVal Vordergrund As Drawing.Color, ByVal Fett As Boolean, ByVal Kursiv As Boolean)
            _Vordergrund = Vordergrund
            _Fett = Fett
            _Kursiv = Kursiv
            ' Color.Empty marks that no background was chosen. It is distinguishable from any real
            ' colour, Color.Transparent included.
            _Hintergrund = Color.Empty
        End Sub

        Public Property Vordergrund As Color
            Get
                Return _Vordergrund
            End Get
            Set(ByVal value As Color)
                _Vordergrund = value
            End Set
        End Property

        Public Property Hintergrund As Color
            Get
                Return _Hintergrund
            End Get
            Set(ByVal value As Color)
                _Hintergrund = value
            End Set
        End Property

        Public Property Fett As Boolean
            Get
                Return _Fett
            End Get
            Set(ByVal value As Boolean)
                _Fett = value
            End Set
        End Property

        Public Property Kursiv As Boolean
            Get
                Return _Kursiv
            End Get
            Set(ByVal value As Boolean)
                _Kursiv = value
            End Set
        End Property
    End Class
End Namespace
