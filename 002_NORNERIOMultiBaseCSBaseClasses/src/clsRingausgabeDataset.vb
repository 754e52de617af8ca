' Loads the tblRingausgabe rows of one observer GUID, ordered by Ausgabedatum. Each row carries
' the colour text from tblUserRefList and a state name derived from ID_Bundesland. The Dataset
' property fills the data on first read and caches it. Setting Application, changing
' GUID_Beobachter or calling ResetDataset clears the cache, so the next read queries again.
' FillDataset can also be called directly to reload at once, and GetDBMSFieldName separately
' shortens field names for Oracle.
Imports System.Text

Public Class clsRingausgabeDataset
    Private _Dataset As DataSet = Nothing
    Private _GUID_Beobachter As String = ""

    Private _App As clsApplication
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            _Dataset = Nothing
        End Set
    End Property
    Public Property GUID_Beobachter As String
        Get
            Return _GUID_Beobachter
        End Get
        Set(value As String)
            ' The comparison is made after trimming, so setting an equal GUID keeps the cached
            ' rows.
            If value.Trim = _GUID_Beobachter Then Exit Property
            _GUID_Beobachter = value.Trim
            _Dataset = Nothing
        End Set
    End Property
    Public ReadOnly Property Dataset As DataSet
        Get
            If _Dataset Is Nothing Then
                FillDataset()
            End If
            Return _Dataset
        End Get
    End Property

    ''' <summary>
    ''' Stores the trimmed GUID without querying; nothing is loaded until Dataset is read or
    ''' FillDataset is called.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal GUID_Beobachter As String)
        _App = Application
        _GUID_Beobachter = GUID_Beobachter.Trim
    End Sub
    Public Sub FillDataset()
        Dim strSQL As New StringBuilder
        strSQL.Append("SELECT tblRingausgabe.GUID_Ausgabe AS GUID_Ausgabe,tblRingausgabe.Ausgabedatum AS Ausgabedatum,tblRingausgabe.Serie AS Serie,tblRingausgabe.SerienNr AS SerienNr,")
        strSQL.Append("tblRingausgabe.Flag_Liste AS Flag_Liste,tblRingausgabe.ID_Farbe AS ID_Farbe,tblRingausgabe.Menge AS Menge,tblRingausgabe.Bemerkung AS Bemerkung,")
        ' The empty Bundesland column is a placeholder that the loop after the query fills in.
        strSQL.Append("tblUserRefList.ItemValue AS Ringfarbe,tblRingausgabe.FehlendeRinge AS FehlendeRinge,tblRingausgabe.SummeFehlendeRinge AS SummeFehlendeRinge,tblRingausgabe.ID_Bundesland AS ID_Bundesland,'' AS Bundesland")
        strSQL.Append(" FROM tblRingausgabe ")
        ' The left join keeps issue rows whose ID_Farbe has no list entry; Ringfarbe is NULL for
        ' those rows.
        strSQL.Append("LEFT OUTER JOIN tblUserRefList ON tblRingausgabe.ID_Farbe=tblUserRefList.ID_URef ")
        strSQL.Append(" WHERE GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True))
        strSQL.Append(" ORDER BY Ausgabedatum")
        If _App.Database.OLEDBConnection IsNot Nothing Then
            Dim dbms As NORNERIO.Standard.BaseClasses.Enums.eDBMS = _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
            Select Case dbms
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                    'Bei MySQL steht in der FROM Klausel kein LEFT OUTER JOIN
                    strSQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")
                Case Else
            End Select
        End If
        _Dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        ' Each row's state name comes from GetBundeslandName, with a NULL ID_Bundesland passed as
        ' 0.
        For Each Row As DataRow In _Dataset.Tables(0).Rows
            Row("Bundesland") = NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row("ID_Bundesland"), 0))
        Next

    End Sub
    Public Sub ResetDataset()
        _Dataset = Nothing
    End Sub
    Public Function GetDBMSFieldName(ByVal sField As String) As String
        If _App.Database.OLEDBConnection IsNot Nothing Then
            Dim dbms As NORNERIO.Standard.BaseClasses.Enums.eDBMS = _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
            Select Case dbms
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    ' Names over 29 characters become their first 28 characters plus "_", 29 in
                    ' total. A 35-character name therefore loses its last 7 characters before the
                    ' "_" is added, while a name of exactly 29 characters stays unchanged.
                    If sField.Length > 29 Then
                        Return sField.Substring(0, 28) & "_"
                    End If
                Case Else
            End Select
        Else
            ' Without a connection the name is returned unchanged, as it is for every DBMS other
            ' than Oracle.
            Return sField
        End If
        Return sField
    End Function

End Class
