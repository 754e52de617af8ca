' Holds a fixed catalogue of multi-column indexes, each tied to a table version, a table and
' optionally one database system. clsMultiIndex carries a single definition, and clsMultiIndexes
' fills the whole list once in its constructor. The IsCloudDB flag chooses between the error-log
' indexes and the cloud-sync indexes on tblDaten. Callers read the list by position through the
' indexer and Count.
Namespace NORNERIO.MultiBaseCS.Tables
Public Class clsMultiIndex
    Public Property DBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS = DBMSTables.Any
    Public Property Name As String = ""
    Public Property TableName As String = ""
    ''' <summary>
    ''' Holds the column list with sort directions, such as "ID_Daten ASC, GUID_Group ASC", not a
    ''' complete statement.
    ''' </summary>
    Public Property MultiIndexSQL As String = ""
    Public Property IsDeleteIndexOnCheck As Boolean = False

    ''' <summary>
    ''' Set only by the constructor. The numbers in the catalogue run from 206 to 400.
    ''' </summary>
    Private _TableVersion As Integer = 0
    Public ReadOnly Property TableVersion() As Integer
        Get
            Return _TableVersion
        End Get
    End Property

    Public Sub New(ByVal TableVersion As Integer, ByVal Name As String, ByVal TableName As String, ByVal MultiIndexSQL As String, Optional ByVal DBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS = DBMSTables.Any)
        _TableVersion = TableVersion
        Me.Name = Name
        Me.TableName = TableName
        Me.MultiIndexSQL = MultiIndexSQL

        Me.DBMS = DBMS
    End Sub

End Class

Public Class clsMultiIndexes
    Private _MultiIndexes As List(Of clsMultiIndex)


    ''' <summary>
    ''' A name is not unique on its own. "Index_RingnummerText" appears for tblDaten and
    ''' tblRingnummerAlias on SQL Server and for both tables again on MySQL, so an entry is
    ''' identified by name, table and DBMS together.
    ''' </summary>
    Public Sub New(ByVal IsCloudDB As Boolean)
        _MultiIndexes = New List(Of clsMultiIndex)

        _MultiIndexes.Clear()


        ' This is the only entry created with IsDeleteIndexOnCheck set to True.
        _MultiIndexes.Add(New clsMultiIndex(206, "Index_Ringnummer_Flag_Beringung", "tblDaten", "Ringnummer ASC, Flag_Beringung DESC", DBMSTables.Any) With {.IsDeleteIndexOnCheck = True})
        _MultiIndexes.Add(New clsMultiIndex(206, "Index_ID_Daten_GUID_Group", "tblDaten", "ID_Daten ASC, GUID_Group ASC"))
        _MultiIndexes.Add(New clsMultiIndex(206, "Index_ID_Daten_GUID_Group_AddIn", "tblDaten", "ID_Daten ASC, GUID_Group ASC, ID_AddIn ASC"))
        _MultiIndexes.Add(New clsMultiIndex(206, "Index_GUID_Ort_ID_Zusatzinfo", "tblGeometrieDetails", "ID_Zusatzinfo ASC, GUID_Ort ASC"))
        _MultiIndexes.Add(New clsMultiIndex(206, "Index_GUID_Daten_ID_UF", "tblDetails", "ID_UF ASC, GUID_Daten ASC"))
        _MultiIndexes.Add(New clsMultiIndex(206, "Index_GUID_Daten_UserItem", "tblDetails", "GUID_Daten ASC, UserItem ASC"))
        _MultiIndexes.Add(New clsMultiIndex(206, "Index_ID_UF_UserItem", "tblDetails", "ID_UF ASC, UserItem ASC"))
        _MultiIndexes.Add(New clsMultiIndex(206, "Index_Kombi_Daten", "tblFFHBewertung", "ID_Art ASC, GUID_Ort ASC, Jahr ASC, Flag_Zeitraum ASC"))

        _MultiIndexes.Add(New clsMultiIndex(206, "Index_ID_Entity_ID_LockType", "tblLockStatus", "ID_Entity ASC, ID_LockType ASC"))
        _MultiIndexes.Add(New clsMultiIndex(206, "Index_GUID_Item_ID_Entity", "tblLockStatus", "GUID_Item ASC, ID_Entity ASC"))
        _MultiIndexes.Add(New clsMultiIndex(206, "I_GUID_Item_ID_Entity_LockType", "tblLockStatus", "GUID_Item ASC, ID_Entity ASC, ID_LockType ASC"))

        ' The ring-number indexes come in one set per system. SQL Server entries are at versions
        ' 206 and 250, Oracle at 301 under different names, and MySQL at 318.
        _MultiIndexes.Add(New clsMultiIndex(206, "Index_RingnummerText", "tblDaten", "Zentrale ASC, Ringserie ASC, Ringnummer ASC", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer))
        _MultiIndexes.Add(New clsMultiIndex(250, "Index_RingnummerText", "tblRingnummerAlias", "Zentrale ASC, Ringserie ASC, Ringnummer ASC", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer))
        _MultiIndexes.Add(New clsMultiIndex(250, "Index_RingnummerAliasText", "tblRingnummerAlias", "Alias_Zentrale ASC, Alias_Ringserie ASC, Alias_Ringnummer ASC", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer))

        _MultiIndexes.Add(New clsMultiIndex(301, "Index_Daten_RingnummerText", "tblDaten", "Zentrale ASC, Ringserie ASC, Ringnummer ASC", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle))
        _MultiIndexes.Add(New clsMultiIndex(301, "Index_Alias_RingnummerText", "tblRingnummerAlias", "Zentrale ASC, Ringserie ASC, Ringnummer ASC", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle))
        _MultiIndexes.Add(New clsMultiIndex(301, "Index_Alias_RingnummerAliasText", "tblRingnummerAlias", "Alias_Zentrale ASC, Alias_Ringserie ASC, Alias_Ringnummer ASC", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle))

        _MultiIndexes.Add(New clsMultiIndex(318, "Index_RingnummerText", "tblDaten", "Zentrale ASC, Ringserie ASC, Ringnummer ASC", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL))
        _MultiIndexes.Add(New clsMultiIndex(318, "Index_RingnummerText", "tblRingnummerAlias", "Zentrale ASC, Ringserie ASC, Ringnummer ASC", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL))
        _MultiIndexes.Add(New clsMultiIndex(318, "Index_RingnummerAliasText", "tblRingnummerAlias", "Alias_Zentrale ASC, Alias_Ringserie ASC, Alias_Ringnummer ASC", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL))

        _MultiIndexes.Add(New clsMultiIndex(400, "Index_DatenAnzahl_Typ", "tblDatenAnzahl", "GUID_Daten ASC, ID_AnzahlTyp ASC", DBMSTables.Any))


        ' Non-cloud databases get the tblErrorLog index. It is listed twice, for versions 310 and
        ' 337, with the same name and columns.
        If Not IsCloudDB Then
            _MultiIndexes.Add(New clsMultiIndex(310, "Index_Error", "tblErrorLog", "AppVersion ASC, ErrDescription ASC, ErrSource ASC, Procedur ASC", DBMSTables.Any))
            _MultiIndexes.Add(New clsMultiIndex(337, "Index_Error", "tblErrorLog", "AppVersion ASC, ErrDescription ASC, ErrSource ASC, Procedur ASC", DBMSTables.Any))
        End If

        'Cloud
        If IsCloudDB Then
            _MultiIndexes.Add(New clsMultiIndex(400, "Idx_Date_Changed_ID_Cloud", "tblDaten", "ID_Cloud ASC, Date_Changed ASC", DBMSTables.Any))
            _MultiIndexes.Add(New clsMultiIndex(400, "Idx_Date_Service_ID_Cloud", "tblDaten", "ID_Cloud ASC, Date_Service ASC", DBMSTables.Any))
            _MultiIndexes.Add(New clsMultiIndex(400, "Idx_ID_Cloud_Flag_Deleted_Flag_Trash", "tblDaten", "ID_Cloud ASC, Flag_Deleted ASC, Flag_Trash ASC", DBMSTables.Any))
        End If
    End Sub


    Default Public ReadOnly Property MultiIndex(ByVal Index As Integer) As clsMultiIndex
        Get
            ' Out-of-range positions return Nothing.
            If Index > Me.Count - 1 Or Index < 0 Then Return Nothing
            Return _MultiIndexes(Index)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _MultiIndexes.Count
        End Get
    End Property
End Class
End Namespace
