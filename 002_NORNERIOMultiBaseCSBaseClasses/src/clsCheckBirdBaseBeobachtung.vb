' Checks BirdBase records and collects correction notes for them. CheckBirdBaseBeobachtungen walks
' the ringing and every re-find of one ring, and CheckBirdBaseBeobachtung checks a single record
' against the ringing of its ring. Both hand each record to CheckBirdBaseBeobachtungInt, which
' registers the record GUID and adds notes through AddKorrekturData. With StoreData set, collected
' state is cleared first, and StoreKorrekturData then replaces the stored notes of the checked
' GUIDs and sets their valid flag. Disabled correction types outlive Reset and block matching
' notes until they are enabled again.
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components

''' <summary>
''' Checks the BirdBase records of one ring (Zentrale, Ringserie, Ringnummer) and collects
''' correction notes (types 1 to 99) keyed by record GUID and correction type. It can write them
''' to tblKorrekturInformationen. Built like clsCheckBatBaseBeobachtung.
''' </summary>
Public Class clsCheckBirdBaseBeobachtung

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Notes collected since the last Reset, holding at most one per GUID and correction type.
    ''' </summary>
    Private _KorrekturData As New List(Of clsKorrekturInformationenItem)
    ''' <summary>
    ''' Reset leaves this list untouched; only ResetDisabledKorrekturTyp clears it.
    ''' </summary>
    Private _DisabledKorrekturTyp As New List(Of eKorrekturTyp)
    ''' <summary>
    ''' Every record checked since Reset, including records that got no note. This lets
    ''' StoreKorrekturData remove their old notes too.
    ''' </summary>
    Private _GUIDs_Daten As New List(Of String)

    Public ReadOnly Property KorrekturData As List(Of clsKorrekturInformationenItem)
        Get
            Return _KorrekturData
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Setting the application also runs Reset, and the constructor relies on this to start
            ' empty.
            _App = value
            Reset()
        End Set
    End Property

    Public Sub New(ByVal Application As clsApplication)
        Me.Application = Application
    End Sub

    Public Sub Reset()
        _KorrekturData.Clear()
        _GUIDs_Daten.Clear()
    End Sub

    ''' <summary>
    ''' Disabling a type twice adds it once; enabling a type that is not disabled changes nothing.
    ''' </summary>
    Public Sub DisabledKorrekturTyp(ByVal ID_KorrekturTyp As eKorrekturTyp, ByVal IsDisabled As Boolean)
        If IsDisabled Then
            If Not _DisabledKorrekturTyp.Contains(ID_KorrekturTyp) Then _DisabledKorrekturTyp.Add(ID_KorrekturTyp)
        Else
            _DisabledKorrekturTyp.Remove(ID_KorrekturTyp)
        End If
    End Sub

    Public Sub ResetDisabledKorrekturTyp()
        _DisabledKorrekturTyp.Clear()
    End Sub

    Private Sub AddKorrekturData(ByVal ID_KorrekturTyp As eKorrekturTyp, ByVal GUID_Daten As String, Optional ByVal Bemerkung As String = "")
        If _DisabledKorrekturTyp.Contains(ID_KorrekturTyp) Then Return
        ' If the same GUID and type are already present, the new note is dropped, so the first
        ' Bemerkung is kept.
        For Each oItem As clsKorrekturInformationenItem In _KorrekturData
            If GUID_Equal(oItem.GUID_Daten, GUID_Daten) And oItem.ID_KorrekturTyp = ID_KorrekturTyp Then Return
        Next
        _KorrekturData.Add(New clsKorrekturInformationenItem With {.GUID_Daten = GUID_Daten, .ID_KorrekturTyp = ID_KorrekturTyp, .Bemerkung = Bemerkung})
    End Sub

    ''' <summary>
    ''' The order is delete, insert, flag. Old notes of types 1 to 99 for the checked GUIDs go
    ''' first, so a clean record ends with none. Stored notes of other type numbers remain.
    ''' </summary>
    Private Function StoreKorrekturData() As Boolean
        Dim oSB_IN As New System.Text.StringBuilder
        Dim oSB As New System.Text.StringBuilder

        For Each sGUID As String In _GUIDs_Daten
            If oSB_IN.Length > 0 Then oSB_IN.Append(",")
            oSB_IN.Append(FormatGUID(sGUID, _App.Database.OLEDBConnection, ",", True))
        Next
        ' Example: two checked GUIDs give one IN list with both values, joined by a comma.
        If oSB_IN.Length > 0 Then _App.Database.Execute("DELETE FROM tblKorrekturInformationen WHERE GUID_Daten IN (" & oSB_IN.ToString & ") AND ID_KorrekturTyp BETWEEN 1 AND 99")

        For Each oInfo As clsKorrekturInformationenItem In _KorrekturData
            ' Notes without a GUID are never written. The others go into one multi-row INSERT,
            ' each with a newly generated key.
            If GUID_Empty(oInfo.GUID_Daten) Then Continue For
            If oSB.Length > 0 Then oSB.Append(",")
            oSB.Append("(" & FormatGUID(Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & "," & FormatGUID(oInfo.GUID_Daten, _App.Database.OLEDBConnection, ",", True) & "," & oInfo.ID_KorrekturTyp & "," & FormatValue(oInfo.Bemerkung) & ")")
        Next
        If oSB.Length > 0 Then _App.Database.Execute("INSERT INTO tblKorrekturInformationen (GUID_KorrekturInformationen,GUID_Daten,ID_KorrekturTyp,Bemerkung) VALUES " & oSB.ToString)

        ' Only rows whose flag is still 0 are updated.
        If oSB_IN.Length > 0 Then _App.Database.Execute("UPDATE tblDatenZusatz SET Flag_KorrekturDataValid=1 WHERE GUID_Daten IN (" & oSB_IN.ToString & ") AND Flag_KorrekturDataValid=0")
        Return True
    End Function

    Public Sub CheckBirdBaseBeobachtungen(ByVal oBeobachtungen As clsBirdBaseBeobachtungen, Optional ByVal StoreData As Boolean = False)
        ' Without StoreData, notes keep piling up across calls until Reset.
        If StoreData Then Reset()
        If oBeobachtungen.HasBeringung Then CheckBirdBaseBeobachtungInt(oBeobachtungen.Beringung, oBeobachtungen)
        For i As Integer = 0 To oBeobachtungen.Wiederfunde_Count - 1
            CheckBirdBaseBeobachtungInt(oBeobachtungen.Wiederfund_Beobachtung(i), oBeobachtungen)
        Next
        If StoreData Then StoreKorrekturData()
    End Sub

    Public Sub CheckBirdBaseBeobachtung(ByVal oBeobachtung As clsBirdBaseBeobachtung, Optional ByVal StoreData As Boolean = False)
        If StoreData Then Reset()
        Dim oBeobachtungen As New clsBirdBaseBeobachtungen(_App)
        ' The collection is filled for this record's ring, so its ringing is available for the
        ' comparisons.
        oBeobachtungen.SetNewRingnummer(oBeobachtung.Zentrale, oBeobachtung.Ringserie, oBeobachtung.Ringnummer, False, "", False, False)
        CheckBirdBaseBeobachtungInt(oBeobachtung, oBeobachtungen)
        If StoreData Then StoreKorrekturData()
    End Sub

    ''' <summary>
    ''' Date, ring, observer, species and place must be set; a re-find must not lie before the
    ''' ringing and is compared with the ringing's species and sex.
    ''' </summary>
    Private Sub CheckBirdBaseBeobachtungInt(ByVal oBeobachtung As clsBirdBaseBeobachtung, ByVal oBeobachtungen As clsBirdBaseBeobachtungen)
        ' A missing record adds no GUID and no note.
        If oBeobachtung Is Nothing Then Return
        Dim sGUID_Daten As String = oBeobachtung.GUID_Daten
        ' The GUID is registered before any check, so records that pass still count as checked.
        If Not _GUIDs_Daten.Contains(sGUID_Daten) Then _GUIDs_Daten.Add(sGUID_Daten)

        If oBeobachtung.Datum Is Nothing Then
            AddKorrekturData(eKorrekturTyp.BirdBase_Datum_Not_Set, sGUID_Daten)
        ElseIf oBeobachtung.Datum.Value.Year < 1753 OrElse oBeobachtung.Datum > Now Then
            AddKorrekturData(eKorrekturTyp.BirdBase_Datum_Not_Valid, sGUID_Daten, "Jahresangabe: " & oBeobachtung.Datum.Value.Year)
        End If
        If oBeobachtung.Ringnummer.Trim = "" Then AddKorrekturData(eKorrekturTyp.BirdBase_Ringnummer_Not_Set, sGUID_Daten)
        ' Only both coordinates at 0 count as unset.
        If oBeobachtung.xWGS84 = 0 AndAlso oBeobachtung.yWGS84 = 0 Then AddKorrekturData(eKorrekturTyp.BirdBase_Coords_Not_Set, sGUID_Daten)
        If GUID_Empty(oBeobachtung.GUID_Ort) Then AddKorrekturData(eKorrekturTyp.BirdBase_Ort_Not_Set, sGUID_Daten)
        If oBeobachtung.ID_Art = 0 Then AddKorrekturData(eKorrekturTyp.BirdBase_Art_Not_Set, sGUID_Daten)

        ' A ringing record is not compared with a ringing, so it returns after the Beringer check.
        If oBeobachtung.ID_FundTyp = eFundTyp.Beringung Then
            If GUID_Empty(oBeobachtung.GUID_Beobachter) Then AddKorrekturData(eKorrekturTyp.BirdBase_Beringer_Not_Set, sGUID_Daten)
            Return
        End If
        If GUID_Empty(oBeobachtung.GUID_Beobachter) Then AddKorrekturData(eKorrekturTyp.BirdBase_Finder_Not_Set, sGUID_Daten)

        ' A re-find without a ringing stops after the basic checks.
        If Not oBeobachtungen.HasBeringung Then Return
        Dim oBeringung As clsBirdBaseBeobachtung = oBeobachtungen.Beringung
        ' Only the date parts are compared, so a re-find later on the ringing day passes.
        If oBeringung.Datum IsNot Nothing AndAlso oBeobachtung.Datum IsNot Nothing AndAlso oBeobachtung.Datum.Value.Date < oBeringung.Datum.Value.Date Then
            AddKorrekturData(eKorrekturTyp.BirdBase_Wiederfund_Before_Beringung, sGUID_Daten, "Datum Beringung: " & oBeringung.Datum.Value.ToString("dd.MM.yyyy") & ", Datum Wiederfund: " & oBeobachtung.Datum.Value.ToString("dd.MM.yyyy"))
        End If
        ' A species of 0 on either side skips the comparison.
        If oBeringung.ID_Art > 0 AndAlso oBeobachtung.ID_Art > 0 AndAlso oBeringung.ID_Art <> oBeobachtung.ID_Art Then AddKorrekturData(eKorrekturTyp.BirdBase_Art_Changed_Beringung, sGUID_Daten)
        ' Unbekannt or a value of 0 or below on either side means no sex conflict is reported.
        If oBeringung.ID_Geschlecht <> eGeschlecht.Unbekannt AndAlso oBeobachtung.ID_Geschlecht <> eGeschlecht.Unbekannt AndAlso oBeringung.ID_Geschlecht > 0 AndAlso oBeobachtung.ID_Geschlecht > 0 AndAlso oBeringung.ID_Geschlecht <> oBeobachtung.ID_Geschlecht Then
            AddKorrekturData(eKorrekturTyp.BirdBase_Geschlecht_Changed_Beringung, sGUID_Daten)
        End If
    End Sub
End Class
