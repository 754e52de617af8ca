' Maps each SQL lexeme kind to the display style used for it. The constructor calls Zuruecksetzen,
' so the table is filled before any lookup. The indexer and the named properties only read from
' that table. Asking for a kind that Zuruecksetzen did not fill throws KeyNotFoundException.
Imports System.Drawing

Namespace DevEx

  Public Class SqlFarbtafel
    ''' <summary>
    ''' Shared by the Normal and Zahl entries, so changing it changes both defaults.
    ''' </summary>
    Public Shared ReadOnly Textfarbe As Color = Color.Black

    Private _Stile As Dictionary(Of eSqlLexem, SqlStil)

    Public Sub New()
      Zuruecksetzen()
    End Sub

    Public Sub Zuruecksetzen()
      ' A fresh dictionary is built rather than cleared, so SqlStil objects handed out earlier
      ' keep their old values and are not reused by the new table.
      _Stile = New Dictionary(Of eSqlLexem, SqlStil)()

      _Stile(eSqlLexem.Normal) = New SqlStil(Textfarbe)
      _Stile(eSqlLexem.Schluesselwort) = New SqlStil(Color.Blue)
      _Stile(eSqlLexem.Funktion) = New SqlStil(Color.Blue)

      ' The three-argument Color.FromArgb sets alpha to 255. CByte throws OverflowException for a
      ' component outside 0 to 255, so a typo such as 256 fails here at reset time.
      _Stile(eSqlLexem.Zeichenkette) = New SqlStil(Color.FromArgb(CInt(CByte(250)), CInt(CByte(0)), CInt(CByte(49))), True, False)
      _Stile(eSqlLexem.Zahl) = New SqlStil(Textfarbe, True, False)
      _Stile(eSqlLexem.Operatorzeichen) = New SqlStil(Color.Gray)
      _Stile(eSqlLexem.Kommentar) = New SqlStil(Color.Green, True, False)

      _Stile(eSqlLexem.Bezeichner) = New SqlStil(Color.FromArgb(CInt(CByte(43)), CInt(CByte(145)), CInt(CByte(175))))
      _Stile(eSqlLexem.Parameter) = New SqlStil(Color.CadetBlue)
      _Stile(eSqlLexem.Datum) = New SqlStil(Color.FromArgb(CInt(CByte(163)), CInt(CByte(21)), CInt(CByte(21))))
    End Sub

    ''' <summary>
    ''' Generic access by lexeme kind; the named properties below are shortcuts to the same entries.
    ''' </summary>
    Default Public ReadOnly Property Stil(ByVal Art As eSqlLexem) As SqlStil
      Get
        Return _Stile(Art)
      End Get
    End Property

    Public ReadOnly Property Normal() As SqlStil
      Get
        Return _Stile(eSqlLexem.Normal)
      End Get
    End Property

    Public ReadOnly Property Schluesselwort() As SqlStil
      Get
        Return _Stile(eSqlLexem.Schluesselwort)
      End Get
    End Property

    Public ReadOnly Property Funktion() As SqlStil
      Get
        Return _Stile(eSqlLexem.Funktion)
      End Get
    End Property

    Public ReadOnly Property Zeichenkette() As SqlStil
      Get
        Return _Stile(eSqlLexem.Zeichenkette)
      End Get
    End Property

    Public ReadOnly Property Zahl() As SqlStil
      Get
        Return _Stile(eSqlLexem.Zahl)
      End Get
    End Property

    Public ReadOnly Property Operatorzeichen() As SqlStil
      Get
        Return _Stile(eSqlLexem.Operatorzeichen)
      End Get
    End Property

    Public ReadOnly Property Kommentar() As SqlStil
      Get
        Return _Stile(eSqlLexem.Kommentar)
      End Get
    End Property

    Public ReadOnly Property Bezeichner() As SqlStil
      Get
        Return _Stile(eSqlLexem.Bezeichner)
      End Get
    End Property

    Public ReadOnly Property Parameter() As SqlStil
      Get
        Return _Stile(eSqlLexem.Parameter)
      End Get
    End Property

    Public ReadOnly Property Datum() As SqlStil
      Get
        Return _Stile(eSqlLexem.Datum)
      End Get
    End Property

  End Class

End Namespace
