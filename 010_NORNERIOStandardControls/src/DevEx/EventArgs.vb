' Event-argument classes that pass row and column context from a grid renderer to hook handlers
' and carry the handlers' answers back. The cell format arguments are pre-filled with current
' values through Vorbelegen and record per property whether the handler assigned it, so code in
' the assembly can tell overrides from defaults through the Friend flag properties. Row values are
' fetched on demand through delegates given at construction, or from a DataRow for the editor
' arguments, and the format arguments' row number is fetched on first access and then cached. The
' column width and editor arguments use the same rule that writing a value marks it, while the row
' header symbol and edited-cell arguments simply carry values.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevEx
    ''' <summary>
    ''' Argumente für den Style-Hook <see cref="ZellrendererNG.ZellFormatAnfordern">ZellFormatAnfordern</see>.
    ''' </summary>
    ''' <remarks>
    ''' Der Handler entscheidet pro Aufruf über alle Format-Felder. Ein Feld gilt nur dann als
    ''' <c>Gesetzt</c>, wenn der Handler es über die jeweilige Property gesetzt hat.
    ''' </remarks>
    Public Class ZellFormatEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Sentinel meaning the row number has not been fetched yet; it differs from -1, which
        ''' Zeilennummer stores when no reader delegate exists, so that case is cached as well
        ''' instead of being re-checked.
        ''' </summary>
        Private Const cNichtErmittelt As Integer = -2

        ' Lazy-Vertrag: die Zeilennummer wird vom Renderer bereitgestellt und erst beim ersten
        ' Zugriff ermittelt.
        Private ReadOnly _WertLeser As Func(Of String, Object) = Nothing
        ''' <summary>
        ''' Only the Zeilennummer getter calls this delegate, and only while the cached value still
        ''' equals the sentinel.
        ''' </summary>
        Private ReadOnly _ZeilennummerLeser As Func(Of Integer) = Nothing

        ''' <summary>
        ''' Column context fixed at construction; Spaltenname is also the field name that the
        ''' Anzeigewert getter reads when the handler has assigned no display value.
        ''' </summary>
        Private ReadOnly _Spaltenname As String = ""
        Private ReadOnly _Spaltentyp As Type = Nothing
        Private ReadOnly _IstZeilenkopf As Boolean = False
        Private _Zeilennummer As Integer = cNichtErmittelt

        ' Werte (werden vom Handler über die jeweilige Property gesetzt; Identität = "gesetzt")
        Private _Textfarbe As Color
        Private _Hintergrund As Color
        Private _Schriftschnitt As FontStyle
        Private _Format As String = ""
        ''' <summary>
        ''' Bildnummer defaults to -1 here, and the other values default to empty strings, False or
        ''' the type default, until Vorbelegen or a handler writes them.
        ''' </summary>
        Private _Bildnummer As Integer = -1     ' -1 = kein Bild
        Private _Anzeigewert As Object = Nothing
        Private _Umbrechen As Boolean = False
        Private _Schreibgeschuetzt As Boolean = False
        ''' <summary>
        ''' Nothing yields the enum's zero value, HorizontalAlignment.Left.
        ''' </summary>
        Private _Ausrichtung As HorizontalAlignment = Nothing
        Private _Kurzinfo As String = ""

        ' Identitäten; Gesetzt-Zustand vollständig über die jeweilige Property
        Private _TextfarbeGesetzt As Boolean = False
        ''' <summary>
        ''' Each flag turns True only inside its property's setter and is never reset, so assigning
        ''' a value equal to the pre-filled one still counts as an override.
        ''' </summary>
        Private _HintergrundGesetzt As Boolean = False
        Private _SchriftschnittGesetzt As Boolean = False
        Private _FormatGesetzt As Boolean = False
        Private _BildnummerGesetzt As Boolean = False
        Private _AnzeigewertGesetzt As Boolean = False
        Private _UmbrechenGesetzt As Boolean = False
        Private _SchreibgeschuetztGesetzt As Boolean = False
        Private _AusrichtungGesetzt As Boolean = False
        Private _KurzinfoGesetzt As Boolean = False

        ''' <summary>
        ''' Friend, so only code in this assembly creates instances; either delegate may be Nothing,
        ''' in which case Wert returns Nothing and Zeilennummer reports -1.
        ''' </summary>
        Friend Sub New(Spaltenname As String,
                       Spaltentyp As Type,
                       IstZeilenkopf As Boolean,
                       WertLeser As Func(Of String, Object),
                       ZeilennummerLeser As Func(Of Integer))

            _Spaltenname = Spaltenname
            _Spaltentyp = Spaltentyp
            _IstZeilenkopf = IstZeilenkopf
            _WertLeser = WertLeser
            _ZeilennummerLeser = ZeilennummerLeser

        End Sub

        Public ReadOnly Property Zeilennummer As Integer
            Get
                ' Example: with no reader the first read stores -1, and later reads see -1 rather
                ' than -2 and skip the lookup; with a reader returning 7 the delegate runs once
                ' and 7 is returned from then on.
                If _Zeilennummer = cNichtErmittelt Then _Zeilennummer = If(_ZeilennummerLeser Is Nothing, -1, _ZeilennummerLeser.Invoke)
                Return _Zeilennummer
            End Get
        End Property
        Public ReadOnly Property Spaltenname As String
            Get
                Return _Spaltenname
            End Get
        End Property
        Public ReadOnly Property Spaltentyp As Type
            Get
                Return _Spaltentyp
            End Get
        End Property
        Public ReadOnly Property IstZeilenkopf As Boolean
            Get
                Return _IstZeilenkopf
            End Get
        End Property
        Default Public ReadOnly Property Wert(Feldname As String) As Object
            Get
                ' Default property, so a handler can write e("Feld"); how unknown field names
                ' behave is left entirely to the delegate supplied by the renderer.
                Return If(_WertLeser Is Nothing, Nothing, _WertLeser.Invoke(Feldname))
            End Get
        End Property
        ''' <summary>
        ''' Like each writable format property below, the setter stores the value and raises its
        ''' flag; the getter returns either the handler's value or whatever Vorbelegen placed there.
        ''' </summary>
        Public Property Textfarbe As Color
            Get
                Return _Textfarbe
            End Get
            Set(Value As Color)
                _Textfarbe = Value
                _TextfarbeGesetzt = True
            End Set
        End Property
        Public Property Hintergrund As Color
            Get
                Return _Hintergrund
            End Get
            Set(Value As Color)
                _Hintergrund = Value
                _HintergrundGesetzt = True
            End Set
        End Property
        Public Property Schriftschnitt As FontStyle
            Get
                Return _Schriftschnitt
            End Get
            Set(Value As FontStyle)
                _Schriftschnitt = Value
                _SchriftschnittGesetzt = True
            End Set
        End Property
        Public Property Format As String
            Get
                Return _Format
            End Get
            Set(Value As String)
                _Format = Value
                _FormatGesetzt = True
            End Set
        End Property
        Public Property Bildnummer As Integer
            Get
                Return _Bildnummer
            End Get
            Set(Value As Integer)
                _Bildnummer = Value
                _BildnummerGesetzt = True
            End Set
        End Property
        Public Property Anzeigewert As Object
            Get
                ' An assigned display value wins, even when the handler assigned Nothing.
                If _AnzeigewertGesetzt Then Return _Anzeigewert

                ' Without an assignment the getter reads the cell's own field live through the row
                ' reader on every access.
                Dim Feldwert As Object = Me.Wert(_Spaltenname)
                ' Example: a DBNull or missing field yields an empty string, while a field holding
                ' 0 is returned as 0.
                If Feldwert Is Nothing OrElse Feldwert Is DBNull.Value Then
                    Return ""
                End If
                Return Feldwert
            End Get
            Set(Value As Object)
                _Anzeigewert = Value
                _AnzeigewertGesetzt = True
            End Set
        End Property
        Public Property Umbrechen As Boolean
            Get
                Return _Umbrechen
            End Get
            Set(Value As Boolean)
                _Umbrechen = Value
                _UmbrechenGesetzt = True
            End Set
        End Property
        ''' <summary>
        ''' Sperrt die Zelle (Navigation möglich, Bearbeitung nicht).
        ''' </summary>
        Public Property Schreibgeschuetzt As Boolean
            Get
                Return _Schreibgeschuetzt
            End Get
            Set(Value As Boolean)
                _Schreibgeschuetzt = Value
                _SchreibgeschuetztGesetzt = True
            End Set
        End Property
        Public Property Ausrichtung As HorizontalAlignment
            Get
                Return _Ausrichtung
            End Get
            Set(Value As HorizontalAlignment)
                _Ausrichtung = Value
                _AusrichtungGesetzt = True
            End Set
        End Property
        Public Property Kurzinfo As String
            Get
                Return _Kurzinfo
            End Get
            Set(Value As String)
                _Kurzinfo = Value
                _KurzinfoGesetzt = True
            End Set
        End Property

        ''' <summary>
        ''' Belegt alle Werte mit den Ursprungswerten vor, ohne sie als <c>Gesetzt</c> zu markieren –
        ''' erst die Setter des Handlers markieren überschriebene Werte.
        ''' </summary>
        Friend Sub Vorbelegen(Textfarbe As Color,
                              Hintergrund As Color,
                              Schriftschnitt As FontStyle,
                              Format As String,
                              Bildnummer As Integer,
                              Anzeigewert As Object,
                              Umbrechen As Boolean,
                              Schreibgeschuetzt As Boolean,
                              Ausrichtung As HorizontalAlignment,
                              Kurzinfo As String)
            ' Writes only the backing fields, bypassing the setters, so no flag changes; called
            ' after the handler ran, it would overwrite the handler's values while their flags
            ' stayed True.
            _Textfarbe = Textfarbe
            _Hintergrund = Hintergrund
            _Schriftschnitt = Schriftschnitt
            _Format = Format
            _Bildnummer = Bildnummer
            _Anzeigewert = Anzeigewert
            _Umbrechen = Umbrechen
            _Schreibgeschuetzt = Schreibgeschuetzt
            _Ausrichtung = Ausrichtung
            _Kurzinfo = Kurzinfo
        End Sub

        ''' <summary>
        ''' Friend read-outs of the flags, so code in the assembly can apply only the properties a
        ''' handler overrode and keep its own values for the rest.
        ''' </summary>
        Friend ReadOnly Property TextfarbeGesetzt As Boolean
            Get
                Return _TextfarbeGesetzt
            End Get
        End Property

        Friend ReadOnly Property HintergrundGesetzt As Boolean
            Get
                Return _HintergrundGesetzt
            End Get
        End Property

        Friend ReadOnly Property SchriftschnittGesetzt As Boolean
            Get
                Return _SchriftschnittGesetzt
            End Get
        End Property

        Friend ReadOnly Property FormatGesetzt As Boolean
            Get
                Return _FormatGesetzt
            End Get
        End Property

        Friend ReadOnly Property BildnummerGesetzt As Boolean
            Get
                Return _BildnummerGesetzt
            End Get
        End Property

        Friend ReadOnly Property AnzeigewertGesetzt As Boolean
            Get
                Return _AnzeigewertGesetzt
            End Get
        End Property

        Friend ReadOnly Property UmbrechenGesetzt As Boolean
            Get
                Return _UmbrechenGesetzt
            End Get
        End Property

        Friend ReadOnly Property SchreibgeschuetztGesetzt As Boolean
            Get
                Return _SchreibgeschuetztGesetzt
            End Get
        End Property

        Friend ReadOnly Property AusrichtungGesetzt As Boolean
            Get
                Return _AusrichtungGesetzt
            End Get
        End Property

        Friend ReadOnly Property KurzinfoGesetzt As Boolean
            Get
                Return _KurzinfoGesetzt
            End Get
        End Property

        ''' <summary>
        ''' Ob der Handler mindestens einen Wert über seine Property gesetzt hat.
        ''' </summary>
        Friend ReadOnly Property IrgendetwasGesetzt As Boolean
            Get
                ' True as soon as any one of the ten flags is set; a handler that only reads
                ' values leaves it False.
                Return _TextfarbeGesetzt OrElse
                       _HintergrundGesetzt OrElse
                       _SchriftschnittGesetzt OrElse
                       _FormatGesetzt OrElse
                       _BildnummerGesetzt OrElse
                       _AnzeigewertGesetzt OrElse
                       _UmbrechenGesetzt OrElse
                       _SchreibgeschuetztGesetzt OrElse
                       _AusrichtungGesetzt OrElse
                       _KurzinfoGesetzt
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Argumente für den Hook der Spaltenbreite.
    ''' </summary>
    Public Class SpaltenbreiteEventArgs
        Inherits EventArgs

        Private ReadOnly _Position As Integer = -1
        Private ReadOnly _Spaltenname As String = ""
        ''' <summary>
        ''' Context for the handler, fixed by the constructor and only readable afterwards.
        ''' </summary>
        Private ReadOnly _Gesamtbreite As Integer = 0

        ''' <summary>
        ''' A handler that never assigns Breite leaves 0 here with Behandelt still False.
        ''' </summary>
        Private _Breite As Integer = 0
        Private _Behandelt As Boolean = False

        Friend Sub New(Position As Integer, Spaltenname As String, Gesamtbreite As Integer)
            _Position = Position
            _Spaltenname = Spaltenname
            _Gesamtbreite = Gesamtbreite
        End Sub

        ''' <summary>
        ''' View-Position der Spalte.
        ''' </summary>
        Public ReadOnly Property Position As Integer
            Get
                Return _Position
            End Get
        End Property
        ''' <summary>
        ''' Physischer Spaltenname.
        ''' </summary>
        Public ReadOnly Property Spaltenname As String
            Get
                Return _Spaltenname
            End Get
        End Property
        Public ReadOnly Property Gesamtbreite As Integer
            Get
                Return _Gesamtbreite
            End Get
        End Property
        Public Property Breite As Integer
            Get
                Return _Breite
            End Get
            Set(Value As Integer)
                ' Assigning Breite marks the event handled even when the value is 0 or unchanged.
                _Breite = Value
                _Behandelt = True
            End Set
        End Property
        ''' <summary>
        ''' Wird beim Setzen von <see cref="Breite"/> automatisch gesetzt.
        ''' </summary>
        Public Property Behandelt As Boolean
            Get
                Return _Behandelt
            End Get
            Set(Value As Boolean)
                ' Settable on its own: setting it False after Breite keeps the width but clears
                ' the mark, while a later Breite assignment marks it again, so the order of the
                ' two writes decides the outcome.
                _Behandelt = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Argumente für den Zeilenkopf-Symbol-Hook (<see cref="ZellrendererNG.ZeilenkopfSymbolAnfordern">ZeilenkopfSymbolAnfordern</see>).
    ''' </summary>
    ''' <remarks>
    ''' Der Handler entscheidet pro Aufruf über Bild und Kurzinfo. <see cref="Wert"/> greift per
    ''' Feldname auf die Zeile zu.
    ''' </remarks>
    Public Class ZeilenkopfSymbolEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Unlike the format arguments, the row number is passed in directly rather than fetched
        ''' lazily, and Bild and Kurzinfo carry no set flags, so an untouched Bild reads Nothing and
        ''' Kurzinfo an empty string.
        ''' </summary>
        Private ReadOnly _Zeilennummer As Integer = -1
        Private ReadOnly _WertLeser As Func(Of String, Object) = Nothing

        Private _Bild As Image = Nothing
        Private _Kurzinfo As String = ""

        Friend Sub New(Zeilennummer As Integer, WertLeser As Func(Of String, Object))
            _Zeilennummer = Zeilennummer
            _WertLeser = WertLeser
        End Sub

        Public ReadOnly Property Zeilennummer As Integer
            Get
                Return _Zeilennummer
            End Get
        End Property
        Default Public ReadOnly Property Wert(Feldname As String) As Object
            Get
                ' Same default-indexer form as in the format arguments; the delegate alone decides
                ' what an unknown field name returns.
                Return If(_WertLeser Is Nothing, Nothing, _WertLeser.Invoke(Feldname))
            End Get
        End Property
        ''' <summary>
        ''' Zu zeichnendes Bild.
        ''' </summary>
        Public Property Bild As Image
            Get
                Return _Bild
            End Get
            Set(Value As Image)
                _Bild = Value
            End Set
        End Property
        ''' <summary>
        ''' Kurzinfo als String.
        ''' </summary>
        Public Property Kurzinfo As String
            Get
                Return _Kurzinfo
            End Get
            Set(Value As String)
                _Kurzinfo = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Unlike the other arguments, row values come straight from a DataRow held by the instance
    ''' rather than through a reader delegate.
    ''' </summary>
    Public Class ZellEditorEventArgs
        Private ReadOnly _Zeilennummer As Integer
        Private ReadOnly _Spaltenname As String
        Private ReadOnly _Zeile As DataRow

        Friend Sub New(Zeilennummer As Integer, Spaltenname As String, Zeile As DataRow)
            _Zeilennummer = Zeilennummer
            _Spaltenname = Spaltenname
            _Zeile = Zeile
        End Sub

        Public ReadOnly Property Zeilennummer As Integer
            Get
                Return _Zeilennummer
            End Get
        End Property
        Public ReadOnly Property Spaltenname As String
            Get
                Return _Spaltenname
            End Get
        End Property

        Default Public ReadOnly Property Wert(Feldname As String) As Object
            Get
                ' Each guard returns Nothing instead of throwing: no row, a missing or blank name
                ' such as "  " (Trim leaves ""), or a name that the row's table does not contain.
                If _Zeile Is Nothing Then Return Nothing
                If Feldname Is Nothing OrElse Feldname.Trim() = "" Then Return Nothing
                If Not _Zeile.Table.Columns.Contains(Feldname) Then
                    Return Nothing
                End If

                ' An existing column is returned raw, so a database null comes back as
                ' DBNull.Value rather than the Nothing returned by the guards above.
                Return _Zeile(Feldname)
            End Get
        End Property

        Public Property Editor As String
            Get
                Return _Editor
            End Get
            Set(Value As String)
                ' Nothing is stored as an empty string, so Editor never returns Nothing, yet the
                ' flag is still raised and an assigned Nothing counts as a choice.
                _Editor = If(Value, "")
                _EditorGesetzt = True
            End Set
        End Property
        Public Property Schreibgeschuetzt As Boolean
            Get
                Return _Schreibgeschuetzt
            End Get
            Set(Value As Boolean)
                ' Stores the value and raises its flag, mirroring the Editor setter so both
                ' choices can be told apart from untouched defaults.
                _Schreibgeschuetzt = Value
                _SchreibgeschuetztGesetzt = True
            End Set
        End Property

        Private _Editor As String = ""

        ''' <summary>
        ''' Untouched, the arguments report an empty editor name and writable, with both flags
        ''' False.
        ''' </summary>
        Private _EditorGesetzt As Boolean = False
        Private _Schreibgeschuetzt As Boolean = False
        Private _SchreibgeschuetztGesetzt As Boolean = False

        ''' <summary>
        ''' Friend read-outs so code in the assembly can tell an explicit empty editor or an
        ''' explicit False from values the handler never touched.
        ''' </summary>
        Friend ReadOnly Property EditorGesetzt As Boolean
            Get
                Return _EditorGesetzt
            End Get
        End Property

        Friend ReadOnly Property SchreibgeschuetztGesetzt As Boolean
            Get
                Return _SchreibgeschuetztGesetzt
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Record of one completed edit: all three values are fixed by the constructor and only
    ''' readable.
    ''' </summary>
    Public Class ZelleBearbeitetEventArgs
        Inherits EventArgs

        Private ReadOnly _Zeilennummer As Integer = -1
        Private ReadOnly _Spaltenname As String = ""
        ''' <summary>
        ''' Holds the value passed at construction; no row lookup happens here, unlike the Wert
        ''' indexers of the other arguments.
        ''' </summary>
        Private ReadOnly _Wert As Object = Nothing

        Friend Sub New(Zeilennummer As Integer, Spaltenname As String, Wert As Object)
            _Zeilennummer = Zeilennummer
            _Spaltenname = Spaltenname
            _Wert = Wert
        End Sub

        Public ReadOnly Property Zeilennummer As Integer
            Get
                Return _Zeilennummer
            End Get
        End Property
        Public ReadOnly Property Spaltenname As String
            Get
                Return _Spaltenname
            End Get
        End Property
        Public ReadOnly Property Wert As Object
            Get
                Return _Wert
            End Get
        End Property

    End Class

End Namespace
