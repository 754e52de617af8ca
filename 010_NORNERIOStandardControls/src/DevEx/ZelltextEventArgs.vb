' Carries one cell's text-formatting request to event handlers. The request describes either a
' data cell, with its column name, raw value and deferred access to other field values and the row
' number, or a group header, with GruppenAnzahl and GruppenWert. A handler sets Anzeigetext, and
' AnzeigetextGesetzt reports whether any handler did so, even if the text it set is empty.
Namespace DevEx
    Public Class ZelltextEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Marks a row number that has not been fetched yet; -2 is used because -1 is a real result
        ''' meaning no row.
        ''' </summary>
        Private Const cNichtErmittelt As Integer = -2

        Private ReadOnly _WertLeser As Func(Of String, Object) = Nothing
        Private ReadOnly _ZeilennummerLeser As Func(Of Integer) = Nothing
        Private ReadOnly _Spaltenname As String = ""
        Private ReadOnly _Rohwert As Object = Nothing
        Private ReadOnly _IstGruppenkopf As Boolean = False
        Private ReadOnly _GruppenAnzahl As Integer = 0
        Private ReadOnly _GruppenWert As Object = Nothing
        Private _Zeilennummer As Integer = cNichtErmittelt
        Private _Anzeigetext As String = ""
        Private _AnzeigetextGesetzt As Boolean = False

        ''' <summary>
        ''' Data-cell constructor. The two readers are only stored here, so field values and the row
        ''' number are fetched only when a handler asks for them.
        ''' </summary>
        Friend Sub New(Spaltenname As String, Rohwert As Object, WertLeser As Func(Of String, Object), ZeilennummerLeser As Func(Of Integer))
            _Spaltenname = Spaltenname
            _Rohwert = Rohwert
            _WertLeser = WertLeser
            _ZeilennummerLeser = ZeilennummerLeser
        End Sub

        ''' <summary>
        ''' Group-header constructor. The row number is fixed at -1, and Wert always returns Nothing
        ''' because no reader is set.
        ''' </summary>
        Friend Sub New(GruppenAnzahl As Integer, GruppenWert As Object)
            _IstGruppenkopf = True
            _GruppenAnzahl = GruppenAnzahl
            _GruppenWert = GruppenWert
            _Zeilennummer = -1
        End Sub

        Public ReadOnly Property Zeilennummer As Integer
            Get
                ' The row number is fetched on first access and cached; without a reader the
                ' result is -1.
                If _Zeilennummer = cNichtErmittelt Then _Zeilennummer = If(_ZeilennummerLeser Is Nothing, -1, _ZeilennummerLeser.Invoke())
                Return _Zeilennummer
            End Get
        End Property

        Public ReadOnly Property Spaltenname As String
            Get
                Return _Spaltenname
            End Get
        End Property

        Public ReadOnly Property Rohwert As Object
            Get
                Return _Rohwert
            End Get
        End Property

        Public ReadOnly Property IstGruppenkopf As Boolean
            Get
                Return _IstGruppenkopf
            End Get
        End Property

        Public ReadOnly Property GruppenAnzahl As Integer
            Get
                Return _GruppenAnzahl
            End Get
        End Property

        Public ReadOnly Property GruppenWert As Object
            Get
                Return _GruppenWert
            End Get
        End Property

        Default Public ReadOnly Property Wert(Feldname As String) As Object
            Get
                If _WertLeser Is Nothing Then
                    Return Nothing
                Else
                    Return _WertLeser.Invoke(Feldname)
                End If
            End Get
        End Property

        Public Property Anzeigetext As String
            Get
                Return _Anzeigetext
            End Get
            Set(value As String)
                _Anzeigetext = value
                ' Any assignment, including "", marks the text as set, so an intentionally empty
                ' text can be told apart from no change.
                _AnzeigetextGesetzt = True
            End Set
        End Property

        Friend ReadOnly Property AnzeigetextGesetzt As Boolean
            Get
                Return _AnzeigetextGesetzt
            End Get
        End Property
    End Class
End Namespace
