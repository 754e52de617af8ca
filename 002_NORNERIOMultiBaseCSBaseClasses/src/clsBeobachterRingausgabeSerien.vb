''' <summary>
''' Groups issued rings by series and issue day into two collections, one for rings recorded as lost
''' and one for all others, and turns each into a DataTable on demand. AddRing is the only input; it
''' picks the collection by the usage code and counts lost rings. Each group object supplies its
''' range starts and the end of each range, and every range becomes one table row with its inclusive
''' count. Tables are rebuilt from the dictionaries on every property read; ClearDataTable only
''' drops the built tables.
''' </summary>
Public Class clsBeobachterRingausgabeSerien

    ''' <summary>
    ''' Groups for rings whose usage code is not 521, keyed by series and issue day.
    ''' </summary>
    Private _Data As New Dictionary(Of String, clsBeobachterRingausgabeSerie)
    ''' <summary>
    ''' Groups for rings with usage code 521, kept apart so they never appear in DataTable.
    ''' </summary>
    Private _Data_Abgeschrieben As New Dictionary(Of String, clsBeobachterRingausgabeSerie)
    ''' <summary>
    ''' Last table built, held only so it can be disposed on the next build or by ClearDataTable.
    ''' </summary>
    Private _DataTable As DataTable
    Private _DataTable_Abgeschrieben As DataTable
    ''' <summary>
    ''' Counts every AddRing call with code 521, repeated ring numbers included, since it increments
    ''' before any grouping.
    ''' </summary>
    Private _Anzahl_Verloren As Integer = 0

    Public ReadOnly Property Anzahl_Verloren() As Integer
        Get
            Return _Anzahl_Verloren
        End Get
    End Property

    ''' <summary>
    ''' Each read builds a fresh table and disposes the one returned by the previous read, so
    ''' callers should not keep an earlier result once they read again.
    ''' </summary>
    Public ReadOnly Property DataTable() As DataTable
        Get
            Return GetDataTable()
        End Get
    End Property

    Public ReadOnly Property DataTable_Abgeschrieben As DataTable
        Get
            Return GetDataTableAbgeschrieben()
        End Get
    End Property

    Public Sub AddRing(Ringserie As String, Ringnummer As Integer, Ausgabedatum As Date, ID_Ringverwendung As Integer)


        Select Case ID_Ringverwendung

            Case 521  ' Ring verloren

                _Anzahl_Verloren += 1


                ' Only the calendar day goes into the key, so rings of series "AB" issued at
                ' different times on 03.05.2010 share the key "AB:03.05.2010" and one group
                ' object.
                Dim key As String = Ringserie & ":" & Ausgabedatum.ToString("dd.MM.yyyy")
                ' The first ring for a key creates the group; later rings with that key are added
                ' to it.
                If Not _Data_Abgeschrieben.ContainsKey(key) Then
                    Dim RingSerieObj As New clsBeobachterRingausgabeSerie(Ringserie, Ausgabedatum)
                    _Data_Abgeschrieben.Add(key, RingSerieObj)
                End If
                _Data_Abgeschrieben.Item(key).AddRing(Ringnummer)

            Case Else

                ' Same key scheme as the lost branch, but in the separate dictionary.
                Dim key As String = Ringserie & ":" & Ausgabedatum.ToString("dd.MM.yyyy")
                If Not _Data.ContainsKey(key) Then
                    Dim RingSerieObj As New clsBeobachterRingausgabeSerie(Ringserie, Ausgabedatum)
                    _Data.Add(key, RingSerieObj)
                End If
                _Data.Item(key).AddRing(Ringnummer)

        End Select

    End Sub

    ''' <summary>
    ''' Writes one row per range of each lost-ring group, in the order the dictionary and the group
    ''' enumerate them.
    ''' </summary>
    Private Function GetDataTableAbgeschrieben() As DataTable


        If _DataTable_Abgeschrieben IsNot Nothing Then
            _DataTable_Abgeschrieben.Dispose()
        End If
        _DataTable_Abgeschrieben = Nothing
        _DataTable_Abgeschrieben = New DataTable
        _DataTable_Abgeschrieben.Columns.Add("Ringserie", System.Type.GetType("System.String"))
        _DataTable_Abgeschrieben.Columns.Add("MinRingnummer", System.Type.GetType("System.Int32"))
        _DataTable_Abgeschrieben.Columns.Add("MaxRingnummer", System.Type.GetType("System.Int32"))
        _DataTable_Abgeschrieben.Columns.Add("Anzahl", System.Type.GetType("System.Int32"))
        _DataTable_Abgeschrieben.Columns.Add("Ausgabedatum", System.Type.GetType("System.DateTime"))

        Dim RingserieObj As clsBeobachterRingausgabeSerie
        Dim row As DataRow
        Dim MaxRingnummer, Anzahl As Integer

        For Each key As String In _Data_Abgeschrieben.Keys

            RingserieObj = _Data_Abgeschrieben.Item(key)

            For Each MinRingnummer As Integer In RingserieObj.MinRingnummern

                MaxRingnummer = RingserieObj.MaxRingnummer(MinRingnummer)
                ' Ranges are inclusive at both ends: start 101 and end 110 give 10 rings.
                Anzahl = MaxRingnummer - MinRingnummer + 1

                row = _DataTable_Abgeschrieben.NewRow
                With row
                    .Item("Ringserie") = RingserieObj.Ringserie
                    ' Dates in 1899 or earlier, such as the default Date of year 1, are written as
                    ' DBNull so the row carries no date.
                    If RingserieObj.Ausgabedatum.Year > 1899 Then
                        .Item("Ausgabedatum") = RingserieObj.Ausgabedatum
                    Else
                        .Item("Ausgabedatum") = System.DBNull.Value
                    End If
                    .Item("MinRingnummer") = MinRingnummer
                    .Item("MaxRingnummer") = MaxRingnummer
                    .Item("Anzahl") = Anzahl
                End With
                _DataTable_Abgeschrieben.Rows.Add(row)

            Next MinRingnummer

        Next key


        Return _DataTable_Abgeschrieben

    End Function


    ''' <summary>
    ''' Same layout and rules as GetDataTableAbgeschrieben, built from the groups of rings not
    ''' marked lost.
    ''' </summary>
    Private Function GetDataTable() As DataTable


        If _DataTable IsNot Nothing Then
            _DataTable.Dispose()
        End If
        _DataTable = Nothing
        _DataTable = New DataTable
        _DataTable.Columns.Add("Ringserie", System.Type.GetType("System.String"))
        _DataTable.Columns.Add("MinRingnummer", System.Type.GetType("System.Int32"))
        _DataTable.Columns.Add("MaxRingnummer", System.Type.GetType("System.Int32"))
        _DataTable.Columns.Add("Anzahl", System.Type.GetType("System.Int32"))
        _DataTable.Columns.Add("Ausgabedatum", System.Type.GetType("System.DateTime"))

        Dim RingserieObj As clsBeobachterRingausgabeSerie
        Dim row As DataRow
        Dim MaxRingnummer, Anzahl As Integer

        For Each key As String In _Data.Keys

            RingserieObj = _Data.Item(key)

            For Each MinRingnummer As Integer In RingserieObj.MinRingnummern

                MaxRingnummer = RingserieObj.MaxRingnummer(MinRingnummer)
                Anzahl = MaxRingnummer - MinRingnummer + 1

                row = _DataTable.NewRow
                With row
                    .Item("Ringserie") = RingserieObj.Ringserie
                    If RingserieObj.Ausgabedatum.Year > 1899 Then
                        .Item("Ausgabedatum") = RingserieObj.Ausgabedatum
                    Else
                        .Item("Ausgabedatum") = System.DBNull.Value
                    End If
                    .Item("MinRingnummer") = MinRingnummer
                    .Item("MaxRingnummer") = MaxRingnummer
                    .Item("Anzahl") = Anzahl
                End With
                _DataTable.Rows.Add(row)

            Next MinRingnummer

        Next key


        Return _DataTable

    End Function


    ''' <summary>
    ''' Disposes and forgets both built tables but keeps the grouped rings and the lost count, so
    ''' the next property read rebuilds the same content.
    ''' </summary>
    Public Sub ClearDataTable()
        If _DataTable IsNot Nothing Then
            _DataTable.Dispose()
        End If
        _DataTable = Nothing

        If _DataTable_Abgeschrieben IsNot Nothing Then
            _DataTable_Abgeschrieben.Dispose()
        End If
        _DataTable_Abgeschrieben = Nothing
    End Sub

End Class
