' Holds one row of report data as plain properties, with no logic tying them together: integer
' keys, a year, a summary flag and a set of text fields. Every text setter trims its input. All of
' them except Wert also store a single space instead of an empty result, so those fields never
' read back as empty. No property depends on another, so they may be set in any order.
Namespace FFHReport

    Friend Class clsFFHBewertung

        Private _Jahr As Integer = 0
        Private _Zeitraum As Boolean = False
        Private _Bewertung As Integer = 0
        ''' <summary>
        ''' Starts as a single space like the other text fields, but its setter keeps an empty
        ''' result, so after an assignment it can read back as "".
        ''' </summary>
        Private _Wert As String = " "
        Private _Kriterium As String = " "
        Private _KriteriumInfo As String = " "
        Private _WertA As String = " "
        Private _WertB As String = " "
        Private _WertC As String = " "
        Private _BedeutungA As String = " "
        Private _BedeutungB As String = " "
        Private _BedeutungC As String = " "
        Private _IsSummary As Boolean = False
        ''' <summary>
        ''' Without an initializer this still starts at 0, the Integer default, the same as _ID_KBS.
        ''' </summary>
        Private _ID_KBSGruppe As Integer
        Private _ID_KBS As Integer = 0

        Property Kriterium() As String
            Get
                Return _Kriterium
            End Get
            Set(ByVal value As String)
                ' Trim on Nothing raises NullReferenceException, so callers must pass a string. "
                ' abc " is stored as "abc", while "   " trims to "" and is then replaced by " ".
                _Kriterium = value.Trim
                If _Kriterium = "" Then
                    _Kriterium = " "
                End If
            End Set

        End Property

        Property ID_KBSGruppe() As Integer
            Get
                Return _ID_KBSGruppe
            End Get
            Set(ByVal value As Integer)
                _ID_KBSGruppe = value
            End Set
        End Property

        Property Kriterium_Info() As String
            Get
                Return _KriteriumInfo
            End Get
            Set(ByVal value As String)
                ' Same trim-and-blank rule as Kriterium; an all-space info text ends up as one
                ' space.
                _KriteriumInfo = value.Trim
                If _KriteriumInfo = "" Then
                    _KriteriumInfo = " "
                End If
            End Set

        End Property

        ''' <summary>
        ''' WertA, WertB and WertC each apply the same rule independently, so a blank B never
        ''' affects A or C.
        ''' </summary>
        Property WertA() As String
            Get
                Return _WertA
            End Get
            Set(ByVal value As String)
                _WertA = value.Trim
                If _WertA = "" Then
                    _WertA = " "
                End If
            End Set

        End Property

        Property WertB() As String
            Get
                Return _WertB
            End Get
            Set(ByVal value As String)
                _WertB = value.Trim
                If _WertB = "" Then
                    _WertB = " "
                End If
            End Set

        End Property

        Property WertC() As String
            Get
                Return _WertC
            End Get
            Set(ByVal value As String)
                _WertC = value.Trim
                If _WertC = "" Then
                    _WertC = " "
                End If
            End Set

        End Property

        ''' <summary>
        ''' BedeutungA to BedeutungC follow the identical pattern. Code that tests these for
        ''' emptiness must compare against " ", not "".
        ''' </summary>
        Property BedeutungA() As String
            Get
                Return _BedeutungA
            End Get
            Set(ByVal value As String)
                _BedeutungA = value.Trim
                If _BedeutungA = "" Then
                    _BedeutungA = " "
                End If
            End Set

        End Property

        Property BedeutungB() As String
            Get
                Return _BedeutungB
            End Get
            Set(ByVal value As String)
                _BedeutungB = value.Trim
                If _BedeutungB = "" Then
                    _BedeutungB = " "
                End If
            End Set

        End Property

        Property BedeutungC() As String
            Get
                Return _BedeutungC
            End Get
            Set(ByVal value As String)
                _BedeutungC = value.Trim
                If _BedeutungC = "" Then
                    _BedeutungC = " "
                End If
            End Set

        End Property

        Property ID_KBS() As Integer
            Get
                Return _ID_KBS
            End Get
            Set(ByVal value As Integer)
                _ID_KBS = value
            End Set
        End Property

        ''' <summary>
        ''' Jahr, Bewertung and both IDs store any Integer unchanged, including 0 or negative
        ''' values; no range check is made.
        ''' </summary>
        Property Jahr() As Integer
            Get
                Return _Jahr
            End Get
            Set(ByVal value As Integer)
                _Jahr = value
            End Set
        End Property

        Property Bewertung() As Integer
            Get
                Return _Bewertung
            End Get
            Set(ByVal value As Integer)
                _Bewertung = value
            End Set
        End Property


        Property Wert() As String
            Get
                Return _Wert
            End Get
            Set(ByVal value As String)
                ' Unlike the other text setters, there is no fallback to " ": "   " trims to ""
                ' and is stored as is, and Nothing raises NullReferenceException here too.
                _Wert = value.Trim
            End Set
        End Property

        Property IsSummary() As Boolean
            Get
                Return _IsSummary
            End Get
            Set(ByVal value As Boolean)
                ' A plain flag with no effect on any other property of this class.
                _IsSummary = value
            End Set
        End Property


    End Class

End Namespace
