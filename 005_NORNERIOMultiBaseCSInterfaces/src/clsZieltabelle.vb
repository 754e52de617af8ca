Imports System.Data.SQLite
Imports System.Text

Public Class clsZieltabelle
    Implements IDisposable


    Private ReadOnly _Tabellenname As String
    Private _Verbindung As SQLiteConnection = Nothing
    Private _Transaktion As SQLiteTransaction = Nothing
    Private _Befehl As SQLiteCommand = Nothing
    Private _Parameter() As SQLiteParameter = Nothing
    Private _Feldnamen As List(Of String) = Nothing
    Private _Feldtypen As List(Of String) = Nothing
    Private _Datentypnamen() As String = Nothing
    Private _Werte() As Object = Nothing
    Private _IstEntsorgt As Boolean = False


    Public Sub New(Verbindung As SQLiteConnection, Tabellenname As String)
        _Tabellenname = Tabellenname
        _Verbindung = Verbindung

        'Metadaten der Zieltabelle lesen
        LiesFelder()

        'Befehl vorbereiten
        BereiteBefehlVor()

        'Transaktion starten
        _Transaktion = _Verbindung.BeginTransaction
        _Befehl.Transaction = _Transaktion

    End Sub


    Public ReadOnly Property Tabellenname As String
        Get
            Return _Tabellenname
        End Get
    End Property


    Public ReadOnly Property Feldanzahl As Integer
        Get
            Return _Feldnamen.Count
        End Get
    End Property

    Public Function Feldname(Feldindex As Integer) As String
        Return _Feldnamen(Feldindex)
    End Function

    Public Function Datentypname(Feldindex As Integer) As String
        Return _Datentypnamen(Feldindex)
    End Function

    ''' <summary>
    ''' Maps a declared SQLite column type to another type name: "NVARCHAR(50)" becomes "nvarchar".
    ''' Only the exact text "text(38)" after trimming and lowercasing becomes "uniqueidentifier";
    ''' any other "text(n)" becomes "text".
    ''' </summary>
    Private Shared Function Datentypname(Feldtyp As String) As String
        Select Case Feldtyp.ToLower.Trim
            Case "integer"
                Return "int"

            Case "numeric"
                Return "bit"

            Case "real"
                Return "float"

            Case "blob"
                Return "image"

            Case "text(38)"
                Return "uniqueidentifier"

            Case Else
                '"Reales" SQLite-Textfeld soll zu varchar transformiert werden
                '             "nvarchar(n)"
                '             "text(n)"
                Dim KW = Feldtyp.ToLower.Trim
                If KW.Contains("(") Then KW = KW.Substring(0, KW.IndexOf("(")).Trim
                Return KW
        End Select
    End Function


    Public Sub NeueZeile()

        'Wertefeld anlegen, wenn noch nicht geschehen
        If _Werte Is Nothing Then ReDim _Werte(0 To _Feldnamen.Count - 1)

        'Wertefeld mit NULLs initialisieren
        For i As Integer = 0 To _Werte.Length - 1
            ' Columns the caller does not set are written as NULL.
            _Werte(i) = DBNull.Value
        Next

    End Sub

    Public Sub SetzeWert(ByVal Feldindex As Integer, ByVal Wert As Object)

        ' Nothing is stored as DBNull because the SQLite parameter expects DBNull for NULL.
        If Wert Is Nothing Then
            _Werte(Feldindex) = DBNull.Value
        ElseIf TypeOf (Wert) Is System.Guid Then
            ' A Guid is stored as an uppercase string in braces instead of a Guid value.
            _Werte(Feldindex) = "{" & CType(Wert, System.Guid).ToString.ToUpper & "}"
        Else
            _Werte(Feldindex) = Wert
        End If

    End Sub

    Public Sub SchreibeZeile()
        With _Befehl

            'Werte-Feld füllen
            For i As Integer = 0 To _Parameter.Length - 1
                ' Parameter i and value i both belong to column i, because both follow the order
                ' read in LiesFelder.
                _Parameter(i).Value = _Werte(i)
            Next

            'SQL-Befehl ausführen
            .ExecuteNonQuery()

        End With
    End Sub

    Public Sub Abschliessen()
        ' Only the first call commits. Afterwards _Transaktion is Nothing, so Dispose has nothing
        ' to roll back.
        If _Transaktion Is Nothing Then Exit Sub
        _Transaktion.Commit()
        _Transaktion.Dispose()
        _Transaktion = Nothing
    End Sub

    Private Sub LiesFelder()
        Dim cmd As SQLiteCommand
        Dim rdr As SQLiteDataReader = Nothing
        _Feldnamen = New List(Of String)
        _Feldtypen = New List(Of String)
        cmd = _Verbindung.CreateCommand
        ' Single quotes in the table name are doubled, so the name stays one SQL string literal.
        cmd.CommandText = "PRAGMA table_info('" & _Tabellenname.Replace("'", "''") & "')"
        Try
            rdr = cmd.ExecuteReader
            Do While rdr.Read
                _Feldnamen.Add(rdr("name").ToString)
                _Feldtypen.Add(rdr("type").ToString)
            Loop
        Finally
            If rdr Is Nothing Then
            Else
                rdr.Close()
            End If
            cmd?.Dispose()
        End Try

        'Datentypnamen bereitstellen
        ReDim _Datentypnamen(0 To _Feldtypen.Count - 1)
        For i As Integer = 0 To _Feldtypen.Count - 1
            _Datentypnamen(i) = clsZieltabelle.Datentypname(_Feldtypen(i))
        Next

    End Sub

    Private Sub BereiteBefehlVor()
        Dim Feldliste As New Text.StringBuilder
        Dim Wertliste As New Text.StringBuilder
        For i As Integer = 0 To _Feldnamen.Count - 1
            If i > 0 Then
                Feldliste.Append(", ")
                Wertliste.Append(", ")
            End If
            Feldliste.Append("[" & _Feldnamen(i).Replace("]", "]]") & "]")
            Wertliste.Append("@p" & i.ToString)
        Next

        'Befehlszeichenfolge erstellen
        _Befehl = _Verbindung.CreateCommand
        ' For columns A and B of table T this yields "INSERT INTO [T] ([A], [B]) VALUES (@p0,
        ' @p1)"; a ] in a name is doubled.
        _Befehl.CommandText = "INSERT INTO [" & _Tabellenname.Replace("]", "]]") & "] (" & Feldliste.ToString & ") VALUES (" & Wertliste.ToString & ")"

        'Parameter hinzufügen
        ReDim _Parameter(0 To _Feldnamen.Count - 1)
        For i As Integer = 0 To _Feldnamen.Count - 1
            _Parameter(i) = New SQLiteParameter("@p" & i.ToString)
            _Befehl.Parameters.Add(_Parameter(i))
        Next

    End Sub


    Protected Overridable Sub Dispose(disposing As Boolean)
        If Me._IstEntsorgt Then Exit Sub

        If disposing Then
            ' A transaction still open here was never committed with Abschliessen, so its inserted
            ' rows are rolled back.
            If _Transaktion Is Nothing Then
            Else
                _Transaktion.Rollback()
                _Transaktion.Dispose()
                _Transaktion = Nothing
            End If
            _Befehl?.Dispose()
            _Befehl = Nothing
        End If

        _IstEntsorgt = True
    End Sub


    ' Dieser Code wird hinzugefügt, um das Dispose-Muster richtig zu implementieren.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie Bereinigungscode in die Methode "Dispose(disposing As Boolean)" ein.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
