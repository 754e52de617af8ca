' Loads, shows and deletes one nest reference row from tblNestverweise, joined to its linked bird
' data in tblDaten and tblDatenZusatz. The constructor and the GUID_Verweis setter both run
' ReadFromDatabase, which first wipes the fields through ClearData and then fills them from the
' matching row. The shared clsApplication supplies the connection, the transaction and the
' MemoryData lookups. Text properties turn the stored IDs into German labels, and the ID setters
' raise HasChanges only on a real change. Delete invalidates the nest's linked data records before
' it removes the reference row.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses

Imports System.Text
Public Class clsNestVerweis

    ' *******************************************************************************************
    ' *** Lokale Variablen
    ' *******************************************************************************************

    Private _App As clsApplication
    ' Datenfelder
    Private _GUID_Verweis As String = ""
    Private _GUID_Nest As String = ""
    ''' <summary>
    ''' Empty when the reference points at no data record; the ring fields then come from the
    ''' reference row itself, and Geschlecht, Alter and Fundtyp show "---".
    ''' </summary>
    Private _GUID_Daten As String = ""
    Private _Zentrale As String = ""
    Private _Ringserie As String = ""
    Private _Ringnummer As String = ""
    ''' <summary>
    ''' The enum and age fields start at 0 and fall back to 0 when the joined column is null, and
    ''' that 0 is passed on to the lookups as it is.
    ''' </summary>
    Private _ID_Geschlecht As clsEnums.eGeschlecht = 0
    Private _ID_Verweistyp As clsEnums.eVerweisTyp = 0
    Private _ID_Fundtyp As clsEnums.eFundTyp = 0
    Private _ID_Alter As Integer = 0

    ' Zusätzliche Variablen
    Private _HasChanges As Boolean = False

    ' *******************************************************************************************
    ' *** Property - Procedures
    ' *******************************************************************************************
    Public Property Zentrale As String
        Get
            Return _Zentrale
        End Get
        Set(value As String)
            _Zentrale = value
        End Set
    End Property
    Public Property Ringserie As String
        Get
            Return _Ringserie
        End Get
        Set(value As String)
            _Ringserie = value
        End Set
    End Property
    Public Property Ringnummer As String
        Get
            Return _Ringnummer
        End Get
        Set(value As String)
            _Ringnummer = value
        End Set
    End Property


    ''' <summary>
    ''' Returns "---" when no data record is linked, the German label for the three handled sex
    ''' values, and an empty string for any value outside those three cases.
    ''' </summary>
    Public ReadOnly Property Geschlecht As String
        Get
            If GUID_Daten.Trim() = "" Then Return "---"

            Select Case ID_Geschlecht
                Case clsEnums.eGeschlecht.Maennlich
                    Return "männlich"
                Case clsEnums.eGeschlecht.Weiblich
                    Return "weiblich"
                Case clsEnums.eGeschlecht.Unbekannt
                    Return "unbekannt"
            End Select
            Return ""
        End Get
    End Property

    Public ReadOnly Property Alter As String
        Get
            If GUID_Daten.Trim() = "" Then Return "---"

            ' The numeric ID becomes the lookup key as text; for example, ID_Alter 4 is looked up
            ' as "4" with German as the language.
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Alter, CStr(_ID_Alter), clsEnums.eSprache.German)
        End Get
    End Property

    Public ReadOnly Property VerweisTyp As String
        Get
            ' There is no "---" guard here; the type comes from the reference row itself, so it
            ' has a value even when no data record is linked.
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.AliasTyp, CStr(_ID_Verweistyp), clsEnums.eSprache.German)
        End Get
    End Property
    Public ReadOnly Property Fundtyp As String
        Get
            If GUID_Daten.Trim() = "" Then Return "---"

            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.FundTyp, CStr(_ID_Fundtyp), clsEnums.eSprache.German)
        End Get
    End Property

    ''' <summary>
    ''' Set to True only by the four ID setters when they receive a differing value; the ring and
    ''' GUID setters leave it untouched, and ClearData and each reload reset it to False.
    ''' </summary>
    Public ReadOnly Property HasChanges As Boolean
        Get
            Return _HasChanges
        End Get
    End Property
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property
    Public Property GUID_Verweis As String
        Get
            ' The getter passes the stored value through FormatGUID_Std on every read, so callers
            ' always see the same form.
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Verweis)
        End Get
        Set(value As String)
            ' Assigning a reference GUID reloads the object at once, so all other fields and any
            ' unsaved ID changes are replaced by the stored values, or cleared if no row matches.
            _GUID_Verweis = Standard.Components.clsGlobalFunctions.FormatGUID_Std(value.Trim())
            ReadFromDatabase()
        End Set
    End Property
    Public Property GUID_Nest As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Nest)
        End Get
        Set(value As String)
            ' Stored exactly as given; FormatGUID_Std is applied only on read, whereas
            ' GUID_Verweis is also formatted on write.
            _GUID_Nest = value
        End Set
    End Property
    Public Property GUID_Daten As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            _GUID_Daten = value
        End Set
    End Property

    Public Property ID_Alter As Integer
        Get
            Return _ID_Alter
        End Get
        Set(value As Integer)
            ' The Is_Equal guard keeps HasChanges unchanged when the same value is set again; for
            ' example, setting ID_Alter to 3 while it is already 3 does nothing.
            If Standard.Components.clsGlobalFunctions.Is_Equal(ID_Alter, value) Then Return
            _HasChanges = True
            _ID_Alter = value
        End Set
    End Property

    Public Property ID_VerweisTyp As clsEnums.eVerweisTyp
        Get
            Return _ID_Verweistyp
        End Get
        Set(value As clsEnums.eVerweisTyp)
            If Standard.Components.clsGlobalFunctions.Is_Equal(ID_VerweisTyp, value) Then Return
            _HasChanges = True
            _ID_Verweistyp = value
        End Set
    End Property

    Public Property ID_Geschlecht As clsEnums.eGeschlecht
        Get
            Return _ID_Geschlecht
        End Get
        Set(value As clsEnums.eGeschlecht)
            If Standard.Components.clsGlobalFunctions.Is_Equal(ID_Geschlecht, value) Then Return
            _HasChanges = True
            _ID_Geschlecht = value
        End Set
    End Property

    Public Property ID_Fundtyp As clsEnums.eFundTyp
        Get
            Return _ID_Fundtyp
        End Get
        Set(value As clsEnums.eFundTyp)
            If Standard.Components.clsGlobalFunctions.Is_Equal(_ID_Fundtyp, value) Then Return
            _HasChanges = True
            _ID_Fundtyp = value
        End Set
    End Property

    ' *******************************************************************************************
    ' *** Konstruktor
    ' *******************************************************************************************
    Public Sub New(Application As clsApplication, GUID_Verweis As String)
        ' _App has to be assigned before ReadFromDatabase runs, because that method takes the
        ' connection, transaction and timeout from it.
        _App = Application
        _GUID_Verweis = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Verweis)
        ' If there is no connection or the GUID is empty, ReadFromDatabase returns early and the
        ' object stays in this cleared state.
        ClearData()
        ReadFromDatabase()
    End Sub

    ' *******************************************************************************************
    ' *** Private Prozeduren
    ' *******************************************************************************************
    Private Sub ClearData()
        ' Resets every field except _GUID_Verweis and _App, so the object keeps its identity and
        ' can be reloaded.
        _GUID_Nest = ""
        _GUID_Daten = ""
        _Zentrale = ""
        _Ringserie = ""
        _Ringnummer = ""
        _ID_Verweistyp = 0
        _ID_Geschlecht = 0
        _ID_Alter = 0
        _ID_Fundtyp = 0

        _HasChanges = False
    End Sub

    Private Sub ReadFromDatabase()
        Dim cmd As New StringBuilder
        Dim ds As DataSet
        Dim dw As DataRow

        ' Clearing first means each early return below leaves empty fields rather than values left
        ' over from a previous load.
        ClearData()

        If _App.Database.OLEDBConnection Is Nothing Then Return
        If _GUID_Verweis = "" Then Return

        cmd.Append("SELECT tblNestverweise.GUID_Verweis AS GUID_Verweis, tblNestverweise.GUID_Nest AS GUID_Nest, ")
        cmd.Append("tblNestverweise.ID_Verweistyp AS ID_Verweistyp, tblNestverweise.GUID_Daten AS GUID_Daten, ")
        cmd.Append("tblDaten.Zentrale AS Zentrale, tblDaten.Ringserie AS Ringserie, tblDaten.Ringnummer AS Ringnummer, ")
        ' The reference row's own ring columns get a Verweis suffix, so they stay apart from the
        ' data record's columns of the same name.
        cmd.Append("tblNestVerweise.Zentrale AS ZentraleVerweis, tblNestVerweise.Ringserie AS RingserieVerweis, tblNestVerweise.Ringnummer AS RingnummerVerweis, ")
        cmd.Append("tblDatenZusatz.ID_Geschlecht AS ID_Geschlecht, tblDaten.ID_Alter AS ID_Alter, tblDaten.ID_Fundtyp AS ID_Fundtyp ")
        cmd.Append("FROM tblNestverweise ")
        ' The outer joins keep the reference row even when GUID_Daten matches no data record; the
        ' joined columns then come back null.
        cmd.Append("LEFT OUTER JOIN tblDaten ON tblNestverweise.GUID_Daten=tblDaten.GUID_Daten ")
        cmd.Append("LEFT OUTER JOIN tblDatenZusatz ON tblNestverweise.GUID_Daten=tblDatenZusatz.GUID_Daten ")
        cmd.Append("WHERE GUID_Verweis=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Verweis, _App.Database.OLEDBConnection, ",", True))

        ' The query runs inside the database object's current transaction and uses its command
        ' timeout.
        ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, cmd.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        If ds Is Nothing Then Return

        ' Only the first row is used, since the query filters on a single reference GUID.
        If ds.Tables(0).Rows.Count = 0 Then Return

        dw = ds.Tables(0).Rows(0)

        _GUID_Verweis = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(dw("GUID_Verweis"), "").ToString())
        _GUID_Nest = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(dw("GUID_Nest"), "").ToString())
        _GUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(dw("GUID_Daten"), "").ToString())

        ' Chooses the source of the ring identity. A reference without linked data keeps its own
        ' Zentrale, Ringserie and Ringnummer; otherwise the data record's values are used, even if
        ' the reference row holds different ones.
        If Standard.Components.clsGlobalFunctions.GUID_Empty(_GUID_Daten) = True Then
            _Zentrale = Standard.Components.clsGlobalFunctions.NZ(dw("ZentraleVerweis"), "")
            _Ringserie = Standard.Components.clsGlobalFunctions.NZ(dw("RingserieVerweis"), "")
            _Ringnummer = Standard.Components.clsGlobalFunctions.NZ(dw("RingnummerVerweis"), "")
        Else
            _Zentrale = Standard.Components.clsGlobalFunctions.NZ(dw("Zentrale"), "")
            _Ringserie = Standard.Components.clsGlobalFunctions.NZ(dw("Ringserie"), "")
            _Ringnummer = Standard.Components.clsGlobalFunctions.NZ(dw("Ringnummer"), "")

        End If


        ' NZ substitutes 0 for nulls; for example, a reference with no tblDatenZusatz row gets
        ' ID_Geschlecht 0.
        _ID_Verweistyp = Standard.Components.clsGlobalFunctions.NZ(dw("ID_Verweistyp"), 0)
        _ID_Geschlecht = Standard.Components.clsGlobalFunctions.NZ(dw("ID_Geschlecht"), 0)
        _ID_Fundtyp = Standard.Components.clsGlobalFunctions.NZ(dw("ID_Fundtyp"), 0)
        _ID_Alter = Standard.Components.clsGlobalFunctions.NZ(dw("ID_Alter"), 0)

        ' Marks the freshly loaded state as unchanged, so only later ID assignments raise the
        ' flag.
        _HasChanges = False

        dw = Nothing

    End Sub

    Public Function Delete() As Boolean
        Dim cmd As New StringBuilder

        ' An empty reference GUID counts as already deleted, and the method returns True without
        ' touching the database.
        If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Verweis) = True Then Return True

        ' Updates the change date of every tblDaten record that any reference of the same nest
        ' points to, not only this reference's own record.
        clsGlobalFunctions.UpdateChangeDateByWhereClause(_App, clsCloudTables.eCloudTables.tblDaten, "GUID_Daten IN (SELECT GUID_Daten FROM tblNestverweise WHERE GUID_Nest=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Nest, _App.Database.OLEDBConnection, ",", True) & ")", True)

        ' Sets Flag_DataValid to False on those same records. This must run before the DELETE,
        ' because the subquery finds the records through tblNestverweise.
        Dim sql As String = "UPDATE tblDatenZusatz SET Flag_DataValid=" & Standard.Components.clsGlobalFunctions.FormatBoolean(False, _App.Database.OLEDBConnection) & " WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblNestverweise WHERE GUID_Nest=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Nest, _App.Database.OLEDBConnection, ",", True) & ")"
        _App.Database.Execute(sql)

        ' Removes only this single reference row; the nest's other references stay in place.
        _App.Database.Execute("DELETE FROM tblNestverweise WHERE GUID_Verweis=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Verweis, _App.Database.OLEDBConnection, ",", True))

        Call ClearData()

        ' Drops the GUID as well, so the object no longer points at the removed row.
        _GUID_Verweis = ""

        ' Returns True on every path; the results of the statements above are not inspected.
        Return True
    End Function

End Class
