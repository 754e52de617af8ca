' Summarises the prey counts recorded for one Aufnahme in a read-only property grid: a total,
' vertebrate and invertebrate counts, and a count per species, each with its share of the total.
' Setting Application or a different GUID_Aufnahme drops the cached DataSet. The DataSet property
' refills it lazily via FillDataset when RefreshData next reads it. Application must be set before
' any data is read, since the query, the species names and the grid font all come from it.
Imports System.Text

Imports NORNERIO.MultiBaseCS.BaseClasses

Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class Zusatzmodule_Details_Gewoelle
    Inherits Standard.Controls.DevEx.ctlBase


    Private _App As clsApplication = Nothing
    Private _GUID_Aufnahme As String = ""
    Private _DataSet As DataSet = Nothing


    ''' <summary>
    ''' Returns Nothing for a blank GUID; RefreshData checks the same condition before reading it.
    ''' </summary>
    Private ReadOnly Property DataSet As DataSet
        Get
            If _GUID_Aufnahme.Trim = "" Then Return Nothing
            If _DataSet Is Nothing Then FillDataset()
            Return _DataSet
        End Get
    End Property


    Public Overloads Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(Value As clsApplication)
            ' Nothing is ignored. A new application clears the GUID and the cache, so the grid
            ' stays empty until a new GUID is set.
            If Value Is Nothing Then Exit Property
            _App = Value
            _GUID_Aufnahme = ""
            ResetDataset()

        End Set
    End Property

    Public Property GUID_Aufnahme As String
        Get
            Return _GUID_Aufnahme
        End Get
        Set(value As String)
            ' Only a GUID that GUID_Equal finds different drops the cache; setting the same GUID
            ' keeps the cached rows.
            If GUID_Equal(_GUID_Aufnahme, value) = False Then
                _GUID_Aufnahme = value
                ResetDataset()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Setzt den alten Dataset zurück; um bei Datenänderung einen aktuellen
    ''' Dataset abzufragen. Beim darauf folgenden Datenzugriff über Me.DataSet
    ''' wird der Dataset neu gefüllt.
    ''' </summary>
    Private Sub ResetDataset()

        If _DataSet IsNot Nothing Then _DataSet.Dispose()
        _DataSet = Nothing
    End Sub


    ''' <summary>
    ''' Returns one row per data record of the group, with its species, the species category and its
    ''' minimum count. The INNER JOIN leaves out records whose species is not in tblArten.
    ''' </summary>
    Private Sub FillDataset()
        Dim aStrSQL As New StringBuilder

        aStrSQL.Append("SELECT " & _
                       "tblDaten.ID_Art AS ID_Art, " & _
                       "tblArten.ID_Kategorie AS ID_Kategorie, ")
        aStrSQL.Append("tblDaten.Anzahl_Min AS Anzahl ")
        aStrSQL.Append("FROM tblDaten INNER JOIN tblArten ON tblDaten.ID_Art = tblArten.ID_Art ")

        aStrSQL.Append("WHERE GUID_Group=" & _
                       FormatGUID(_GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True))

        _DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, aStrSQL.ToString, _
                                                     _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

    End Sub


    Private Sub ClearForm()
        PropertyGridEx.ClearRows()
    End Sub

    ''' <summary>
    ''' ReloadDataset forces a fresh query, while False reuses the cached rows if there are any. The
    ''' grid is cleared first and stays empty for a blank GUID.
    ''' </summary>
    Public Sub RefreshData(ReloadDataset As Boolean)

        Dim aValue As String
        Dim aAnzahl As Integer = 0
        Dim Anzahl_ges As Integer = 0
        Dim Anzahl_Wirbeltiere As Integer = 0
        Dim Anzahl_Wirbellose As Integer = 0
        Dim Anzahl_Art As Integer

        ' Anzahl der Beutetiere differenzierenach Wirbeltiere und Wirbellose und Arten
        Dim aArtAnzahl As New System.Collections.Generic.Dictionary(Of String, Integer)


        ClearForm()
        If _GUID_Aufnahme.Trim = "" Then Exit Sub
        If ReloadDataset Then ResetDataset()


        For Each aRow As DataRow In Me.DataSet.Tables(0).Rows
            aValue = NZ(aRow.Item("Anzahl"), "")
            ' Anzahl notwendig
            Dim aID_Art As Integer = NZ(aRow.Item("ID_Art"), 0)
            Dim aArt_Name As String = _App.NetObjects.ArtData.ArtData(aID_Art).DisplayText
            aAnzahl = 0
            ' A count that is not a number adds 0, but the species still gets a dictionary entry.
            If IsNumber(aValue.Trim) Then aAnzahl = CInt(aValue.Trim)

            Anzahl_ges = Anzahl_ges + aAnzahl


            ' Diferrenzierung der Beutetiere
            Select Case CInt(NZ(aRow.Item("ID_Kategorie"), 0))
                Case 1, 2, 3, 4 : Anzahl_Wirbeltiere = Anzahl_Wirbeltiere + aAnzahl
                Case 5 : Anzahl_Wirbellose = Anzahl_Wirbellose + aAnzahl
            End Select
            ' Species are keyed by display text, so different IDs with the same name are summed
            ' into one row. The entry is removed and re-added with the new sum.
            If aArtAnzahl.ContainsKey(aArt_Name) Then
                Anzahl_Art = aArtAnzahl.Item(aArt_Name) : aArtAnzahl.Remove(aArt_Name)
            Else
                Anzahl_Art = 0
            End If
            Anzahl_Art = Anzahl_Art + aAnzahl : aArtAnzahl.Add(aArt_Name, Anzahl_Art)

        Next


        PropertyGridEx.AddRow("Anzahl Beutetiere", Anzahl_ges, True, "Beutetiere (Gesamt)", "Gibt die Gesamtanzahl der Beutetiere aus dem Gewölle an.", True)

        ' With a total of 0 no percentages are computed, which avoids dividing by zero. Species
        ' with a sum of 0 are skipped in both branches.
        If Anzahl_ges = 0 Then
            PropertyGridEx.AddRow("Anzahl Wirbeltiere", Anzahl_Wirbeltiere, True, "Beutetiere (Gesamt)", "Gibt die Anzahl der Wirbeltiere aus dem Gewölle und deren prozentualen Anteil an der Gesamtanzahl der Beutetiere an.", True)
            PropertyGridEx.AddRow("Anzahl Wirbellose", Anzahl_Wirbellose, True, "Beutetiere (Gesamt)", "Gibt die Anzahl der Wirbellosen aus dem Gewölle und deren prozentualen Anteil an der Gesamtanzahl der Beutetiere an.", True)

            For Each aArtName As String In aArtAnzahl.Keys
                Anzahl_Art = aArtAnzahl.Item(aArtName)
                If Anzahl_Art = 0 Then Continue For
                PropertyGridEx.AddRow(aArtName, Anzahl_Art, True, "Beutetiere (Arten)", "Gibt die Anzahl der Beutetiere von " & aArtName & " aus dem Gewölle und deren prozentualen Anteil an der Gesamtanzahl der Beutetiere an.", True)
            Next
        Else
            Dim aProzent As String
            ' Percentages are formatted invariantly and then given a decimal comma regardless of
            ' the current culture: 3 vertebrates of 8 give 37.5, formatted as "37.50" and shown as
            ' "3 (37,50 %)".
            aProzent = (Anzahl_Wirbeltiere / Anzahl_ges * 100).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)
            aProzent = aProzent.Replace(".", ",") & " %"
            PropertyGridEx.AddRow("Anzahl Wirbeltiere", Anzahl_Wirbeltiere & " (" & aProzent & ")", True, "Beutetiere (Gesamt)", "Gibt die Anzahl der Wirbeltiere aus dem Gewölle und deren prozentualen Anteil an der Gesamtanzahl der Beutetiere an.", True)
            aProzent = (Anzahl_Wirbellose / Anzahl_ges * 100).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)
            aProzent = aProzent.Replace(".", ",") & " %"
            PropertyGridEx.AddRow("Anzahl Wirbellose", Anzahl_Wirbellose & " (" & aProzent & ")", True, "Beutetiere (Gesamt)", "Gibt die Anzahl der Wirbellosen aus dem Gewölle und deren prozentualen Anteil an der Gesamtanzahl der Beutetiere an.", True)

            For Each aArtName As String In aArtAnzahl.Keys
                Anzahl_Art = aArtAnzahl.Item(aArtName)
                If Anzahl_Art = 0 Then Continue For
                aProzent = (Anzahl_Art / Anzahl_ges * 100).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)
                aProzent = aProzent.Replace(".", ",") & " %"
                PropertyGridEx.AddRow(aArtName, Anzahl_Art & " (" & aProzent & ")", True, "Beutetiere (Arten)", "Gibt die Anzahl der Beutetiere von " & aArtName & " aus dem Gewölle und deren prozentualen Anteil an der Gesamtanzahl der Beutetiere an.", True)

            Next
        End If

        ' The font is applied after all rows are added, taken from the application's list font
        ' setting.
        PropertyGridEx.Font = _App.Optionen.ViewSettings.ListFont
        PropertyGridEx.Refresh()


    End Sub


End Class
End Namespace
