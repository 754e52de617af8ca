' Normalises ring numbers during the import and answers two lookups against the database. Each
' lookup is backed by a cache that is filled on its first call and kept for the life of the
' instance, with no refresh. GetBatBaseRingnummer maps an old ring number to the current one
' through the ring number history. GetBatBaseExistsBerigung checks whether a number occurs among
' tblDaten or tblTrash rows with ID_AddIn 13 and ID_Fundtyp 540. Both strip dots and spaces and
' compare upper-case, so callers may pass formatted input.
Imports NORNERIO.Standard.DatenbankClasses
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Base.SqlQueryBilder
Imports System.Runtime.CompilerServices
Imports BatBase_IMPORT_DEFINITIONS
Imports System.Data.Common
Imports NORNERIO.MultiBaseCS.Interfaces.DB

Partial Public Class clsImport_MBCS_MultiBaseCS

#Region "Fields"
    ''' <summary>
    ''' Maps each old ring number to the current one, both trimmed and upper-cased; stays Nothing
    ''' until GetBatBaseRingnummer first runs.
    ''' </summary>
    Private _BatBase_Ringnummer_Alias As Dictionary(Of String, String)

#End Region

    ''' <summary>
    ''' Ring numbers taken from tblDaten and tblTrash; stays Nothing until GetBatBaseExistsBerigung
    ''' first runs.
    ''' </summary>
    Private _BatBase_Beringungen As List(Of String)
    ''' <summary>
    ''' Ermittelt die aktuelle Ringnummer anhand der hinterlegten Ringnummer-Historie
    ''' </summary>
    Private Function GetBatBaseRingnummer(ByVal Ringnummer As String) As String
        ' Example: "ab 12.345" becomes "ab12345" here and "AB12345" at the lookup below.
        Ringnummer = Ringnummer.Replace(".", "").Replace(" ", "").Trim()
        If Ringnummer.Trim() = "" Then Return ""
        If _BatBase_Ringnummer_Alias Is Nothing Then
            _BatBase_Ringnummer_Alias = New Dictionary(Of String, String)()
            Dim Dataset As DataSet = Me.Application.Database.GetDataset("SELECT tblRingnummerHistory.Ringnummer AS Ringnummer_Old, tblDaten.Ringnummer AS Ringnummer FROM tblRingnummerHistory INNER JOIN tblDaten ON tblRingnummerHistory.GUID_Daten = tblDaten.GUID_Daten")
            For Each ZeilenObject As DataRow In Dataset.Tables(0).Rows
                If NZ(ZeilenObject.Item("Ringnummer_Old"), "").ToString().Trim() = "" Then Continue For
                ' If an old number appears in several history rows, the first row read wins.
                If _BatBase_Ringnummer_Alias.ContainsKey(NZ(ZeilenObject.Item("Ringnummer_Old"), "").ToString().Trim().ToUpper()) Then Continue For
                _BatBase_Ringnummer_Alias.Add(NZ(ZeilenObject.Item("Ringnummer_Old"), "").ToString().Trim().ToUpper(), NZ(ZeilenObject.Item("Ringnummer"), "").ToString().Trim().ToUpper())
            Next
        End If
        If _BatBase_Ringnummer_Alias.ContainsKey(Ringnummer.Trim().ToUpper()) Then
            Return _BatBase_Ringnummer_Alias(Ringnummer.Trim().ToUpper())
        End If
        ' Numbers without a history entry come back normalised, not as the raw input.
        Return Ringnummer.Trim().ToUpper()
    End Function

    ''' <summary>
    ''' Prüft, ob die Ringnummer über eine BatBase-Beringung vergeben wurde
    ''' </summary>
    Private Function GetBatBaseExistsBerigung(ByVal Ringnummer As String) As Boolean
        Ringnummer = Ringnummer.Replace(".", "").Replace(" ", "").Trim()
        If Ringnummer.Trim() = "" Then Return False
        If Me._BatBase_Beringungen Is Nothing Then
            Dim Dataset As DataSet = Me.Application.Database.GetDataset("SELECT LTRIM(RTRIM(UPPER(tblDaten.Ringnummer))) AS Ringnummer FROM tblDaten WHERE ID_AddIn=13 AND ID_Fundtyp=" & 540)
            ' The query already trims and upper-cases, so these values are matched as returned.
            Me._BatBase_Beringungen = Dataset.Tables(0).AsEnumerable().Select(Function(r As DataRow) r.Field(Of String)("Ringnummer")).ToList()
            Dataset = Me.Application.Database.GetDataset("SELECT LTRIM(RTRIM(UPPER(tblTrash.Ringnummer))) AS Ringnummer FROM tblTrash WHERE ID_AddIn=13 AND ID_Fundtyp=" & 540)
            For Each ZeilenObject As DataRow In Dataset.Tables(0).Rows
                If NZ(ZeilenObject.Item("Ringnummer"), "").ToString().Trim() = "" Then Continue For
                ' A tblTrash number already taken from tblDaten is skipped rather than added
                ' twice.
                If Me._BatBase_Beringungen.Contains(NZ(ZeilenObject.Item("Ringnummer"), "").ToString().Trim()) Then Continue For
                Me._BatBase_Beringungen.Add(NZ(ZeilenObject.Item("Ringnummer"), "").ToString().Trim().ToUpper())
            Next
        End If
        ' The cache is a list, so each call searches it item by item.
        If Me._BatBase_Beringungen.Contains(Ringnummer.Trim().ToUpper()) Then
            Return True
        End If
        Return False
    End Function


End Class
