''' <summary>
''' Shows totals for one record group in PropertyGridEx by loading the tblDaten rows whose
''' GUID_Group matches GUID_Aufnahme, joined to tblArten for each row's category, and summing their
''' Anzahl_Min values. Application must be set before a GUID, because the query, the species names
''' and the font all come from it, and setting Application clears the GUID. The DataSet property
''' loads the rows lazily and keeps them until the GUID or Application changes or RefreshData(True)
''' is called. RefreshData builds a grand total, a split by category and a per-species breakdown,
''' and adds percentages whenever the total is not zero.
''' </summary>
Public Class Zusatzmodule_Details_Gewoelle
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing
    Private _GUID_Aufnahme As String = ""
    ''' <summary>
    ''' Cached query result; Nothing means not loaded yet, and ResetDataset disposes it so the next
    ''' DataSet read queries again.
    ''' </summary>
    Private _DataSet As System.Data.DataSet = Nothing

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    ''' <summary>
    ''' Returns Nothing without touching the database while no GUID is set; otherwise it loads on
    ''' first access and returns the cached rows afterwards.
    ''' </summary>
    Private ReadOnly Property DataSet As System.Data.DataSet
        Get
            If _GUID_Aufnahme.Trim = "" Then
                Return Nothing
            Else
                If _DataSet Is Nothing Then
                    FillDataset()
                End If
                Return _DataSet
            End If
        End Get
    End Property

    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' A Nothing value is ignored and keeps the current application and data.
            If value Is Nothing Then
                Exit Property
            End If
            _App = value
            ' The GUID and cache are cleared because they belong to the previous application, so
            ' GUID_Aufnahme must be set again after this.
            _GUID_Aufnahme = ""
            ResetDataset()
        End Set
    End Property

    Public Property GUID_Aufnahme As String
        Get
            Return _GUID_Aufnahme
        End Get
        Set(value As String)
            ' Only a GUID that differs by GUID_Equal drops the cache, so assigning the same GUID
            ' again keeps the loaded rows.
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Aufnahme, value) Then
                _GUID_Aufnahme = value
                ResetDataset()
            End If
        End Set
    End Property

    Private Sub ResetDataset()
        ' Disposes before dropping the reference; also works when nothing is cached.
        If _DataSet Is Nothing = False Then
            _DataSet.Dispose()
        End If
        _DataSet = Nothing
    End Sub

    Private Sub FillDataset()
        Dim strSQL As New System.Text.StringBuilder

        strSQL.Append("SELECT tblDaten.ID_Art AS ID_Art, tblArten.ID_Kategorie AS ID_Kategorie, ")
        strSQL.Append("tblDaten.Anzahl_Min AS Anzahl ")
        strSQL.Append("FROM tblDaten INNER JOIN tblArten ON tblDaten.ID_Art = tblArten.ID_Art ")
        ' The GUID text comes from FormatGUID for this connection and is appended into the WHERE
        ' clause; Anzahl_Min is returned under the alias Anzahl that RefreshData reads.
        strSQL.Append("WHERE GUID_Group=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Aufnahme, _App.Database.OLEDBConnection, ","c, True))

        ' Uses the application's connection, timeout and current transaction, so FillDataset needs
        ' Application to be set.
        _DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
    End Sub

    Private Sub ClearForm()
        Me.PropertyGridEx.Items.Clear()
    End Sub

    ''' <summary>
    ''' ReloadDataset True discards the cache so the rows are read again from the database; False
    ''' reuses them if already loaded.
    ''' </summary>
    Public Sub RefreshData(ReloadDataset As Boolean)
        Dim strValue As String
        Dim l_isum_Beutetiere_Arten As Integer = 0
        Dim l_isum_Beutetiere_gesamt As Integer = 0
        Dim l_isum_Beutetiere_Wirbeltiere As Integer = 0
        Dim l_isum_Beutetiere_Wirbellose As Integer = 0
        Dim l_isum_Arten_Anzahl As Integer
        Dim l_dic_Arten As New System.Collections.Generic.Dictionary(Of String, Integer)

        ClearForm()
        ' Exits with an empty grid when no GUID is set, which also keeps DataSet from returning
        ' Nothing in the loop below.
        If Me._GUID_Aufnahme.Trim = "" Then Exit Sub
        If ReloadDataset = True Then
            ResetDataset()
        End If

        ' Each row adds its count to the total, to at most one category sum and to its species'
        ' sum.
        For Each l_DataRow As System.Data.DataRow In DataSet.Tables(0).Rows
            strValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(l_DataRow("Anzahl"), "")
            Dim l_iArt As Integer = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(l_DataRow("ID_Art"), 0)
            ' Species are keyed by display text, so rows of different ID_Art with the same text
            ' are merged into one entry.
            Dim l_strArtName As String = _App.NetObjects.ArtData.ArtData(l_iArt).DisplayText

            If strValue.Trim = "" Then
                l_isum_Beutetiere_Arten = 0  'Keine Angabe bei der Anzahl
            End If
            ' A numeric count becomes this row's value, e.g. "3" gives 3.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strValue.Trim) = True Then
                l_isum_Beutetiere_Arten = CInt(strValue.Trim)
            End If
            l_isum_Beutetiere_gesamt += l_isum_Beutetiere_Arten

            ' Categories 1 to 4 add to the vertebrate sum and 5 to the invertebrate sum; any other
            ' category counts only toward the total.
            Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(l_DataRow("ID_Kategorie"), 0)
                Case 1, 2, 3, 4
                    l_isum_Beutetiere_Wirbeltiere += l_isum_Beutetiere_Arten
                Case 5
                    l_isum_Beutetiere_Wirbellose += l_isum_Beutetiere_Arten
            End Select

            ' Accumulates per species by reading, removing and re-adding the entry, e.g. counts 2
            ' and 3 for the same name leave 5.
            If l_dic_Arten.ContainsKey(l_strArtName) Then
                l_isum_Arten_Anzahl = l_dic_Arten(l_strArtName)
                l_dic_Arten.Remove(l_strArtName)
            Else
                l_isum_Arten_Anzahl = 0
            End If
            l_isum_Arten_Anzahl += l_isum_Beutetiere_Arten
            l_dic_Arten.Add(l_strArtName, l_isum_Arten_Anzahl)
        Next

        Me.PropertyGridEx.Items.Add("Anzahl Beutetiere", l_isum_Beutetiere_gesamt, True, "A: Beutetiere (Gesamt)", "Gibt die Gesamtanzahl der Beutetiere aus dem Gewölle an.", True)
        ' With a zero total the percentages would divide by zero, so the counts are shown without
        ' them.
        If l_isum_Beutetiere_gesamt = 0 Then
            Me.PropertyGridEx.Items.Add("Anzahl Wirbeltiere", l_isum_Beutetiere_Wirbeltiere, True, "A: Beutetiere (Gesamt)", "Gibt die Anzahl der Wirbeltiere aus dem Gewölle und deren prozentualen Anteil an der Gesamtanzahl der Beutetiere an.", True)
            Me.PropertyGridEx.Items.Add("Anzahl Wirbellose", l_isum_Beutetiere_Wirbellose, True, "A: Beutetiere (Gesamt)", "Gibt die Anzahl der Wirbellosen aus dem Gewölle und deren prozentualen Anteil an der Gesamtanzahl der Beutetiere an.", True)
            For Each l_strArt In l_dic_Arten.Keys
                l_isum_Arten_Anzahl = l_dic_Arten(l_strArt)
                ' Species whose sum is zero are left out of the grid.
                If l_isum_Arten_Anzahl = 0 Then
                Else
                    Me.PropertyGridEx.Items.Add(l_strArt, l_isum_Arten_Anzahl, True, "B: Beutetiere (Arten)", "Gibt die Anzahl der Beutetiere von " & l_strArt & " aus dem Gewölle und deren prozentualen Anteil an der Gesamtanzahl der Beutetiere an.", True)
                End If
            Next
        Else
            Dim l_strTemp As String

            ' Percentages are formatted invariantly with two decimals and the point swapped for a
            ' comma, e.g. 3 of 4 gives "75,00 %".
            l_strTemp = (l_isum_Beutetiere_Wirbeltiere / l_isum_Beutetiere_gesamt * 100).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)
            l_strTemp = l_strTemp.Replace(".", ",") & " %"
            Me.PropertyGridEx.Items.Add("Anzahl Wirbeltiere", l_isum_Beutetiere_Wirbeltiere & " (" & l_strTemp & ")", True, "A: Beutetiere (Gesamt)", "Gibt die Anzahl der Wirbeltiere aus dem Gewölle und deren prozentualen Anteil an der Gesamtanzahl der Beutetiere an.", True)
            l_strTemp = (l_isum_Beutetiere_Wirbellose / l_isum_Beutetiere_gesamt * 100).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)
            l_strTemp = l_strTemp.Replace(".", ",") & " %"
            Me.PropertyGridEx.Items.Add("Anzahl Wirbellose", l_isum_Beutetiere_Wirbellose & " (" & l_strTemp & ")", True, "A: Beutetiere (Gesamt)", "Gibt die Anzahl der Wirbellosen aus dem Gewölle und deren prozentualen Anteil an der Gesamtanzahl der Beutetiere an.", True)
            For Each l_strArt In l_dic_Arten.Keys
                l_isum_Arten_Anzahl = l_dic_Arten(l_strArt)
                If l_isum_Arten_Anzahl = 0 Then
                Else
                    l_strTemp = (l_isum_Arten_Anzahl / l_isum_Beutetiere_gesamt * 100).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)
                    l_strTemp = l_strTemp.Replace(".", ",") & " %"
                    Me.PropertyGridEx.Items.Add(l_strArt, l_isum_Arten_Anzahl & " (" & l_strTemp & ")", True, "B: Beutetiere (Arten)", "Gibt die Anzahl der Beutetiere von " & l_strArt & " aus dem Gewölle und deren prozentualen Anteil an der Gesamtanzahl der Beutetiere an.", True)
                End If
            Next
        End If

        ' The font comes from the application's view settings, so Application must be set before
        ' refreshing.
        Me.PropertyGridEx.ShowCustomProperties = True
        Me.PropertyGridEx.Font = _App.Optionen.ViewSettings.ListFont
        Me.PropertyGridEx.Refresh()
    End Sub

End Class
