' Migrates an existing database to newer program versions through one shared clsApplication. It
' moves old picture files into file storage, replaces integer keys with GUID primary keys, copies
' location types into a junction table, and moves selected detail rows into dedicated columns of
' tblDatenZusatz and tblGeometrie. Every method runs its SQL through _App.NetObjects.Access on
' _App.Database.OLEDBConnection, mostly inside the transaction that _App.Database holds, and
' commits in batches where many rows are written. Caught exceptions become a False result plus
' text in LastExceptionMessage. The optional progress form is shared by the methods, and
' Convert_37To38 closes and releases it when it finishes.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports DotSpatial.Topology

''' <summary>
''' Keeps one clsApplication until Application is reassigned. The public conversion methods can be
''' called separately, and each opens the connection itself if it is closed.
''' </summary>
Public Class clsDataBaseConvert

#Region "Properties & Variables"

    ''' <summary>
    ''' Assigned only through the Application property, which also discards the cached
    ''' clsDataMaintenance that was built for the previous application.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Built on the first read of DataMaintenance. Nothing means no instance exists yet for the
    ''' current _App.
    ''' </summary>
    Private _DataMaintenance As clsDataMaintenance = Nothing
    ''' <summary>
    ''' Optional progress form. DataMaintenance_Images35To36 checks it for Nothing,
    ''' DataMaintenance_Ortstypen35To36 requires it, and Convert_37To38 creates one when it is
    ''' missing and sets it back to Nothing at the end.
    ''' </summary>
    Private _Progress As NORNERIO.Standard.frmProgressStyle = Nothing
    Private _ExistField_tblGeometry_GeomWGS84_Checked As Boolean = False
    Private _ExistField_tblGeometry_GeomWGS84 As Boolean = False
    ''' <summary>
    ''' Holds only the most recent failure text. Each failure overwrites the value instead of
    ''' appending, so after several failures only the last one can be read.
    ''' </summary>
    Private _LastExceptionMessage As String = ""

    Private ReadOnly Property DataMaintenance As clsDataMaintenance
        Get
            ' Lazy creation, so a clsDataMaintenance is only built when something reads this
            ' property, and it always uses the current _App.
            If _DataMaintenance Is Nothing Then
                _DataMaintenance = New clsDataMaintenance(_App)
            End If
            Return _DataMaintenance
        End Get
    End Property

    ''' <summary>
    ''' Exception failures store the method name plus the exception message, while key-conversion
    ''' steps store the bare query error. An empty string means nothing has failed since the last
    ''' clear.
    ''' </summary>
    Public ReadOnly Property LastExceptionMessage As String
        Get
            Return _LastExceptionMessage
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' Dropping the cached instance forces the next DataMaintenance read to build a new one
            ' with the new application, so the two never refer to different applications.
            _DataMaintenance = Nothing
        End Set
    End Property

    Public Property Progress As NORNERIO.Standard.frmProgressStyle
        Get
            Return _Progress
        End Get
        Set(value As NORNERIO.Standard.frmProgressStyle)
            _Progress = value
        End Set
    End Property

#End Region

#Region "Subs & Functions"

    Public Sub ClearLastErrorMessage()
        ' Call this before a run to avoid reading a message left over from an earlier call,
        ' because successful methods never reset the text themselves.
        _LastExceptionMessage = ""
    End Sub

    Public Sub New(Application As clsApplication)
        ' Goes through the property setter, so _App and the cached clsDataMaintenance are set up
        ' in the same way as on later reassignments.
        Me.Application = Application
    End Sub


    ''' <summary>
    ''' Verschiebt alle Bild- bzw. Dateinamen aus tblDetails und tblTrashDetails, die sich im Feld ID_UF=-99 befinden,
    ''' vom alten Ablagesystem ins neue File-Storage-Format.
    ''' </summary>
    ''' <returns>True=OK / False=Fehler</returns>
    Public Function DataMaintenance_Images35To36(OldPicturePath As String) As Boolean

        ' Reads every ID_UF=-99 row of tblDetails and then tblTrashDetails, stores the file named
        ' in Wert under the row's GUID_Daten through clsFile, and then deletes those rows. It
        ' relies on the transaction already held by _App.Database and does not begin one itself.
        Dim ds As DataSet
        Dim sFile As String
        Dim sGUID_File As String
        Dim cls As clsFile = Nothing
        Dim sTable As String = ""
        Dim i As Integer
        Dim datarow As DataRow

        Try

            ' No connection means failure. A closed connection is opened here and is not closed
            ' again by this method.
            If _App.Database.OLEDBConnection Is Nothing Then Return False
            If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then _App.Database.OLEDBConnection.Open()

            ' A blank path or a missing folder counts as success and returns before any row is
            ' read, so the ID_UF=-99 rows stay in both tables for a later run.
            If OldPicturePath.Trim = "" Then Return True
            ' Ensures a trailing backslash before file names are appended. For example,
            ' "C:\Bilder" becomes "C:\Bilder\", and Wert "a.jpg" then yields "C:\Bilder\a.jpg".
            If Not OldPicturePath.EndsWith("\") Then OldPicturePath = OldPicturePath & "\"
            If Not IO.Directory.Exists(OldPicturePath) Then Return True

            If Not _Progress Is Nothing Then
                With _Progress
                    .KryptonManager = _App.System.KryptonManager
                    .Title = _App.Version.AppTitle
                    .InfoText = "Konvertiere Bilddateien... Bitte warten..."
                    ' The bar covers both tables in one run. For example, 120 matching rows in
                    ' tblDetails and 30 in tblTrashDetails give MaxValue 150, and each row
                    ' advances one step whether or not its file exists.
                    .MaxValue = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDetails", "ID_UF=-99", 0, Nothing) +
                                _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrashDetails", "ID_UF=-99", 0, Nothing)
                    .Value = 0
                    .Increment = 1
                    .AllowCancel = False
                    .Refresh()
                End With
            End If

            ' Two passes with the same logic: pass 1 handles tblDetails and pass 2 handles
            ' tblTrashDetails.
            For i = 1 To 2

                Select Case i
                    Case 1
                        sTable = "tblDetails"
                    Case 2
                        sTable = "tblTrashDetails"
                End Select

                ' The SELECT runs inside the current transaction, so it sees rows that earlier
                ' statements of the same transaction changed.
                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM " & sTable & " WHERE ID_UF=-99", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

                For Each datarow In ds.Tables(0).Rows

                    ' Wert holds a file name relative to the old folder. NZ turns a NULL into an
                    ' empty string, which leaves only the folder path and therefore fails the
                    ' File.Exists check below.
                    sFile = OldPicturePath & NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("Wert"), "")
                    ' GUID_Daten is normalised with FormatGUID_Std before it becomes the key of
                    ' the stored file.
                    sGUID_File = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("GUID_Daten"), "").ToString)

                    ' A missing file is skipped without an error, but its row is still counted for
                    ' progress and is still removed by the DELETE after the loop.
                    If IO.File.Exists(sFile) Then
                        cls = New clsFile(_App, sGUID_File)
                        cls.SetNewFile(sFile)
                        cls.Store()
                    End If

                    ' Stepping once for every row keeps Value in line with the MaxValue that was
                    ' computed from the same ID_UF=-99 filter.
                    If Not _Progress Is Nothing Then _Progress.PerformStep()
                Next

                ' Removes every ID_UF=-99 row of the current table in one statement, including
                ' rows whose file was not found, so a second run finds nothing left to convert.
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM " & sTable & " WHERE ID_UF=-99", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            Next

            Return True

        Catch ex As Exception
            ' The message is prefixed with the method name so the caller can tell which conversion
            ' failed.
            _LastExceptionMessage = "DataMaintenance_Images35To36: " & ex.Message
            _App.Database.RollbackTransaction()
            Return False
        Finally
            ' Finally runs on every exit path, including the early returns at the top and after
            ' the rollback in Catch, so CommitTransaction is always called.
            _App.Database.CommitTransaction()
        End Try

    End Function

    Public Function Convert_35To36_PrimaryKeys() As Boolean

        Dim main As Boolean = True
        Dim sIndexname As String = ""

        ' The order matters: foreign keys are dropped first, then on SQL Server the spatial
        ' indexes, then the old primary keys, then the old ID columns. After that the new
        ' GUID-based primary keys are created, and finally the spatial indexes are rebuilt on SQL
        ' Server.
        Try
            'Define new Primary keys and DB dependent indexes

            'delete FKs
            If Not _App.NetObjects.Access.DeleteForeignKey(_App.Database.OLEDBConnection, "tblDetails", 0, Nothing) Then
                ' A failed step only sets main to False and copies the library's last query error.
                ' The method continues with the next table, so the result is False if any step
                ' failed, and the message then describes the last failure only.
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If

            If Not _App.NetObjects.Access.DeleteForeignKey(_App.Database.OLEDBConnection, "tblTrashDetails", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If

            ' Only on SQL Server are spatial indexes looked up and dropped. SQL Server requires a
            ' clustered primary key on a table that has a spatial index, so these indexes must go
            ' before the primary keys are deleted below.
            Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    'delete  INDEX      
                    sIndexname = _App.NetObjects.Access.ExistIndex(_App.Database.OLEDBConnection, "tblDaten", "GEOM", 0, Nothing)
                    ' ExistIndex returns the index name for that column, or a blank string, in
                    ' which case no DROP is sent. The DROP runs with timeout 0 and no transaction,
                    ' unlike the creation at the end.
                    If sIndexname.Trim <> "" Then _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DROP INDEX " & sIndexname & " ON tblDaten", 0, Nothing)
                    sIndexname = _App.NetObjects.Access.ExistIndex(_App.Database.OLEDBConnection, "tblDaten", "GEOM_WGS84", 0, Nothing)
                    If sIndexname.Trim <> "" Then _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DROP INDEX " & sIndexname & " ON tblDaten", 0, Nothing)
                    sIndexname = _App.NetObjects.Access.ExistIndex(_App.Database.OLEDBConnection, "tblTrash", "GEOM", 0, Nothing)
                    If sIndexname.Trim <> "" Then _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DROP INDEX " & sIndexname & " ON tblTrash", 0, Nothing)
                    sIndexname = _App.NetObjects.Access.ExistIndex(_App.Database.OLEDBConnection, "tblTrash", "GEOM_WGS84", 0, Nothing)
                    If sIndexname.Trim <> "" Then _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DROP INDEX " & sIndexname & " ON tblTrash", 0, Nothing)

            End Select

            ' delete ALL PKs
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblAufnahmeDetails", 0, Nothing) Then
                ' Primary keys are removed from every table that receives a new key below, which
                ' frees the old ID columns to be dropped and the GUID columns to become keys.
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblDetails", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblGeometrieDetails", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblGeometrieOrtstypen", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblGeometrieTimeLine", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If

            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblTrashDetails", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblFFHGeoArtenMapping", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblArtengruppenMapping", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If

            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblBeobachter", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblAtlas", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblAufnahme", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblGeometrie", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblHerkunft", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblLiteratur", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblSammlung", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblFiles", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblDatenbankherkunft", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblFFHBewertung", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblFFHDaten", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            ' tblDaten and tblTrash both get GUID_Daten as their new key, and both carry the GEOM
            ' spatial index that is rebuilt at the end.
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblDaten", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If

            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblTrash", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeletePrimaryKey(_App.Database.OLEDBConnection, "tblMonitoringDaten", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If

            'delete ALL additional Fields
            If Not _App.NetObjects.Access.DeleteField(_App.Database.OLEDBConnection, "tblAufnahmeDetails", "ID_Detail", 0, Nothing) Then
                ' The old ID columns are dropped only after their primary keys have been removed.
                ' tblDetails and tblTrashDetails each lose two columns, ID_Details and ID_Daten.
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeleteField(_App.Database.OLEDBConnection, "tblDetails", "ID_Details", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeleteField(_App.Database.OLEDBConnection, "tblGeometrieDetails", "ID_Detail", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeleteField(_App.Database.OLEDBConnection, "tblGeometrieOrtstypen", "ID_GeometrieOrtstyp", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeleteField(_App.Database.OLEDBConnection, "tblGeometrieTimeLine", "ID_GeometrieTimeLine", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeleteField(_App.Database.OLEDBConnection, "tblTrashDetails", "ID_Details", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeleteField(_App.Database.OLEDBConnection, "tblFFHGeoArtenMapping", "ID_Mapping", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeleteField(_App.Database.OLEDBConnection, "tblFiles", "ID_File", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeleteField(_App.Database.OLEDBConnection, "tblDetails", "ID_Daten", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeleteField(_App.Database.OLEDBConnection, "tblTrashDetails", "ID_Daten", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.DeleteField(_App.Database.OLEDBConnection, "tblArtengruppenMapping", "ID_Mapping", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If

            ' create the new Primary Keys
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblAufnahmeDetails", "GUID_Detail", 0, Nothing) Then
                ' New keys use GUID columns. A list such as "GUID_Ort,ID_Ortstyp" gives a
                ' composite key, so any duplicate pair in the data makes that step fail and clears
                ' main.
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblDetails", "GUID_Details", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblGeometrieDetails", "GUID_Detail", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblGeometrieOrtstypen", "GUID_Ort,ID_Ortstyp", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblGeometrieTimeLine", "GUID_GeometrieTimeLine", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblTrashDetails", "GUID_Details", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblFFHGeoArtenMapping", "ID_Art,GUID_Ort", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            ' Both junction-style mapping tables get composite keys built from the two columns
            ' they link, in place of their dropped ID_Mapping column.
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblArtengruppenMapping", "ID_Art,ID_SpezielleGruppe", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If

            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblBeobachter", "GUID_Beobachter", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblAtlas", "GUID_Atlas", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblAufnahme", "GUID_Aufnahme", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblGeometrie", "GUID_Ort", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblHerkunft", "GUID_Herkunft", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblLiteratur", "GUID_Literatur", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblSammlung", "GUID_Sammlung", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblDaten", "GUID_Daten", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblTrash", "GUID_Daten", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblFiles", "GUID_File", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblDatenbankherkunft", "GUID_Datenbankherkunft", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblFFHBewertung", "GUID_Bewertung", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If
            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblFFHDaten", "GUID_FFHDaten", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If

            If Not _App.NetObjects.Access.CreatePrimaryKey(_App.Database.OLEDBConnection, "tblMonitoringDaten", "GUID_MonitoringDaten", 0, Nothing) Then
                main = False
                _LastExceptionMessage = _App.NetObjects.Access.LastQueryError.Message
            End If

            Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer

                    ' The spatial index is rebuilt only on GEOM, not on GEOM_WGS84, with a
                    ' bounding box from -10,000,000 to 10,000,000 on both axes. The results of
                    ' these two calls are not checked, so a failure here leaves main unchanged.
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "CREATE SPATIAL INDEX Index_GEOM ON tblDaten (GEOM) WITH (BOUNDING_BOX=(-10000000,-10000000,10000000,10000000))", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "CREATE SPATIAL INDEX Index_GEOM ON tblTrash (GEOM) WITH (BOUNDING_BOX=(-10000000,-10000000,10000000,10000000))", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            End Select
            ' True only if every DeleteForeignKey, DeletePrimaryKey, DeleteField and
            ' CreatePrimaryKey call above succeeded.
            Return main

        Catch ex As Exception
            ' Only an unexpected exception gets the method-name prefix. Step failures above store
            ' the bare query error from the library.
            _LastExceptionMessage = "Convert_35To36_PrimaryKeys: " & ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    '''  Konvertiert alle Ortstypen aus tblGeometrie, Feld ID_Ortstyp zum neuen Speicherformat: ID_Ortstyp wird gelöscht und die Ortstypen werden in die 
    '''  Junction-Table tblGeometrieOrtstypen übertragen.
    ''' </summary>
    Private Function DataMaintenance_Ortstypen35To36() As Boolean

        ' Rebuilds tblGeometrieOrtstypen from tblGeometrie.ID_Ortstyp, writing one row for each
        ' location that has a positive type, all within one transaction that the Finally block
        ' commits.
        Dim ds As DataSet
        Dim sGUID_Ort As String
        Dim i As Integer
        Dim datarow As DataRow

        Try

            ' No connection means failure. A closed connection is opened and is left open.
            If _App.Database.OLEDBConnection Is Nothing Then Return False
            If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then _App.Database.OLEDBConnection.Open()

            ' When the ID_Ortstyp column is already gone there is nothing to convert. This check
            ' runs before any transaction begins, so the early return only triggers the commit in
            ' Finally.
            If Not _App.NetObjects.Access.ExistField(_App.Database.OLEDBConnection, "tblGeometrie", "ID_Ortstyp", _App.Database.OLEDBTransaction) Then Return True

            ' Daten entfernen:
            _App.Database.BeginTransaction()
            ' Empties the junction table inside the transaction that was just begun, so a repeated
            ' run rebuilds it from tblGeometrie instead of adding duplicate pairs.
            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblGeometrieOrtstypen", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

            ' Only rows with a positive, non-NULL type are read. Rows with zero, a negative value
            ' or NULL get no junction row.
            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort AS GUID_Ort, ID_Ortstyp AS ID_Ortstyp FROM tblGeometrie WHERE ID_Ortstyp > 0 AND NOT ID_Ortstyp IS NULL", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

            ' _Progress is used here without a Nothing check, so a progress form must be assigned
            ' before this method runs; otherwise the exception path returns False.
            With _Progress
                .KryptonManager = _App.System.KryptonManager
                .Title = _App.Version.AppTitle
                .InfoText = "Konvertiere Ortstypen... Bitte warten..."
                .MaxValue = ds.Tables(0).Rows.Count
                .Value = 0
                .Increment = 1
                .AllowCancel = False
                .Refresh()
            End With

            For Each datarow In ds.Tables(0).Rows

                sGUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("GUID_Ort"), "").ToString)
                ' NZ maps a NULL to 0, which the check below skips. For example, a location with
                ' GUID g and ID_Ortstyp 3 produces the pair (g, 3).
                i = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("ID_Ortstyp"), 0))

                ' Rows with a blank GUID are skipped as well, even though the SELECT already
                ' filtered the type value.
                If Not sGUID_Ort.Trim = "" And i > 0 Then
                    ' FormatGUID receives the connection and builds the GUID literal that is
                    ' spliced into the INSERT, and the integer type is appended as a plain number.
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "INSERT INTO tblGeometrieOrtstypen (GUID_Ort,ID_Ortstyp) VALUES (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & "," & i & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                End If

                _Progress.PerformStep()
            Next

            Return True

        Catch ex As Exception
            _LastExceptionMessage = "DataMaintenance_Ortstypen35To36: " & ex.Message
            ' Discards the cleared junction table and the inserts made so far.
            _App.Database.RollbackTransaction()
            Return False
        Finally
            ' Runs on every exit, including the early returns and after the rollback in Catch.
            _App.Database.CommitTransaction()
        End Try

    End Function

    ''' <summary>
    ''' Überträgt die Inhalte der IDD-Felder in das neue Tabellenformat für integrierte Zusatzfelder. 
    ''' </summary>
    Public Function Convert_37To38() As Boolean

        ' Steps 1 to 4 move four kinds of tblDetails rows into tblDatenZusatz columns. Steps 5 to
        ' 7 move two kinds of tblGeometrieDetails rows and the FFH species mapping into
        ' tblGeometrie columns, and step 8 refreshes the change dates of every record touched.
        ' Lock triggers stay disabled for the whole run and the progress form is closed at the
        ' end.
        Dim k As Integer
        Dim ds As DataSet
        Dim sGUID_Daten As String
        Dim sGUID_Ort As String
        Dim sWert As String
        Dim datarow As DataRow
        ' Counts the rows converted in the current batch. Once it passes 1000, the batch is
        ' committed and a new transaction is started.
        Dim v As Integer = 0
        ' Set to False when steps 1 to 7 fail, so the method can still run step 8 and return False
        ' afterwards.
        Dim bDetailsOK As Boolean = True
        ' GUID_Daten values that already have a tblDatenZusatz row. A lookup here decides between
        ' UPDATE and INSERT, and GUIDs inserted later are added so the following steps update
        ' those rows instead of inserting again.
        Dim lisCloudDaten As New List(Of String)
        ' Distinct GUID_Daten of the records whose details were moved, collected for the
        ' change-date refresh in step 8.
        Dim lisDatenGUID As New List(Of String)
        ' Distinct GUID_Ort of the locations updated in steps 5 to 7, also refreshed in step 8.
        Dim lisGeometrieGUID As New List(Of String)

        Try

            ' This return happens before the lock triggers are disabled, so there is nothing to
            ' re-enable, and the Finally at the end does not run.
            If _App.Database.OLEDBConnection Is Nothing Then Return False
            If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then _App.Database.OLEDBConnection.Open()

            ' The triggers on all six tables that are changed here are disabled. The Finally of
            ' the second Try enables them again whatever the outcome.
            _App.NetObjects.Functions.Disable_LockTrigger(_App, "tblDaten")
            _App.NetObjects.Functions.Disable_LockTrigger(_App, "tblTrash")
            _App.NetObjects.Functions.Disable_LockTrigger(_App, "tblDatenZusatz")
            _App.NetObjects.Functions.Disable_LockTrigger(_App, "tblGeometrie")
            _App.NetObjects.Functions.Disable_LockTrigger(_App, "tblDetails")
            _App.NetObjects.Functions.Disable_LockTrigger(_App, "tblGeometrieDetails")

            ' Creates a form when the caller did not provide one. Only the first progress setup
            ' below sets hWndOwner and calls Show, and later steps merely reset and refresh the
            ' same form.
            If _Progress Is Nothing Then _Progress = New NORNERIO.Standard.frmProgressStyle(False)

            'Alle GUIDs aus tblDatenZusatz sammeln:
            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDatenZusatz", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            With _Progress
                .KryptonManager = _App.System.KryptonManager
                .Title = _App.Version.AppTitle
                .InfoText = "Stelle Daten zusammen... Bitte warten..."
                .MaxValue = ds.Tables(0).Rows.Count
                .Value = 0
                .Increment = 1
                .AllowCancel = False
                .hWndOwner = _App.System.hwnd
                .Show()
            End With
            For Each datarow In ds.Tables(0).Rows
                ' Collected GUIDs pass through FormatGUID_Std, as the row GUIDs in each step do,
                ' so Contains compares both in the same form.
                sGUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("GUID_Daten"), "").ToString)
                lisCloudDaten.Add(sGUID_Daten)
                _Progress.PerformStep()
            Next

            '1. Detail: Erfassungsname in tblDatenZusatz -------------------------------------------
            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Daten,Wert FROM tblDetails WHERE ID_UF=43", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            With _Progress
                .KryptonManager = _App.System.KryptonManager
                .Title = _App.Version.AppTitle
                .InfoText = "Konvertiere Detail: Erfassungsname... Bitte warten..."
                .MaxValue = ds.Tables(0).Rows.Count
                .Value = 0
                .Increment = 1
                .AllowCancel = False
                .Refresh()
            End With

            ' The batch transaction starts only after the read and the progress setup, so the
            ' SELECT above runs on whatever transaction was current before.
            _App.Database.BeginTransaction()
            For Each datarow In ds.Tables(0).Rows

                sGUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("GUID_Daten"), "").ToString)
                ' NZ turns a NULL Wert into an empty string, which the next check treats as
                ' nothing to transfer.
                sWert = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("Wert"), ""))

                ' Rows with a blank GUID or a blank value are neither written nor deleted, so they
                ' stay in tblDetails after the conversion.
                If Not (sGUID_Daten.Trim = "" Or sWert.Trim = "") Then

                    ' For example, if GUID g has both an ID_UF 43 and an ID_UF 5 detail but no
                    ' tblDatenZusatz row, step 1 inserts the row with Erfassungsname and records
                    ' g, and step 2 then updates WeitereBeobachter on that same row.
                    If lisCloudDaten.Contains(sGUID_Daten) Then
                        ' Single quotes are doubled to keep the text inside its SQL literal. For
                        ' example, O'Neil is written as 'O''Neil'.
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblDatenZusatz SET Erfassungsname='" & sWert.Replace("'", "''") & "' WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    Else
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "INSERT INTO tblDatenZusatz (GUID_Daten,Erfassungsname) VALUES (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten, _App.Database.OLEDBConnection, ",", True) & ",'" & sWert.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                        lisCloudDaten.Add(sGUID_Daten)
                    End If

                    ' Contains keeps the list free of duplicates, so step 8 refreshes each record
                    ' once even when several of its details were moved.
                    If Not lisDatenGUID.Contains(sGUID_Daten) Then lisDatenGUID.Add(sGUID_Daten)
                    ' The moved detail row is deleted in the same batch as its copy, so a rerun
                    ' does not transfer it again.
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblDetails WHERE ID_UF=43 AND GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    v += 1

                    ' The check uses "greater than", so a batch holds 1001 rows. For example, with
                    ' 2500 rows the code commits after rows 1001 and 2002, and the remaining 498
                    ' are committed after the loop.
                    If v > 1000 Then
                        _App.Database.CommitTransaction()
                        v = 0
                        _App.Database.BeginTransaction()
                    End If

                End If

                _Progress.PerformStep()
            Next
            ' Commits the last partial batch, and the counter is then reset so the next step
            ' starts its own batch from zero.
            _App.Database.CommitTransaction()
            v = 0

            '2. Detail: Weitere Beobachter in tblDatenZusatz -------------------------------------------
            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Daten,Wert FROM tblDetails WHERE ID_UF=5", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            With _Progress
                .KryptonManager = _App.System.KryptonManager
                .Title = _App.Version.AppTitle
                .InfoText = "Konvertiere Detail: Weitere Beobachter... Bitte warten..."
                .MaxValue = ds.Tables(0).Rows.Count
                .Value = 0
                .Increment = 1
                .AllowCancel = False
                .Refresh()
            End With

            _App.Database.BeginTransaction()
            For Each datarow In ds.Tables(0).Rows

                sGUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("GUID_Daten"), "").ToString)
                sWert = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("Wert"), ""))

                If Not (sGUID_Daten.Trim = "" Or sWert.Trim = "") Then

                    If lisCloudDaten.Contains(sGUID_Daten) Then
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblDatenZusatz SET WeitereBeobachter='" & sWert.Replace("'", "''") & "' WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    Else
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "INSERT INTO tblDatenZusatz (GUID_Daten,WeitereBeobachter) VALUES (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten, _App.Database.OLEDBConnection, ",", True) & ",'" & sWert.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                        lisCloudDaten.Add(sGUID_Daten)
                    End If

                    If Not lisDatenGUID.Contains(sGUID_Daten) Then lisDatenGUID.Add(sGUID_Daten)
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblDetails WHERE ID_UF=5 AND GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    v += 1

                    If v > 1000 Then
                        _App.Database.CommitTransaction()
                        v = 0
                        _App.Database.BeginTransaction()
                    End If

                End If

                _Progress.PerformStep()
            Next
            _App.Database.CommitTransaction()
            v = 0

            '3. Detail: GUID_Daten_Copy in tblDatenZusatz -------------------------------------------
            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Daten,Wert FROM tblDetails WHERE ID_UF=54", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            With _Progress
                .KryptonManager = _App.System.KryptonManager
                .Title = _App.Version.AppTitle
                .InfoText = "Konvertiere Detail: GUID_Daten_Copy... Bitte warten..."
                .MaxValue = ds.Tables(0).Rows.Count
                .Value = 0
                .Increment = 1
                .AllowCancel = False
                .Refresh()
            End With

            _App.Database.BeginTransaction()
            For Each datarow In ds.Tables(0).Rows

                sGUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("GUID_Daten"), "").ToString)
                ' Wert holds a GUID here, so it is normalised like the key and written as a GUID
                ' literal instead of quoted text.
                sWert = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("Wert"), "").ToString)

                If Not (sGUID_Daten.Trim = "" Or sWert.Trim = "") Then

                    If lisCloudDaten.Contains(sGUID_Daten) Then
                        ' Both GUIDs go through FormatGUID with the connection, so the UPDATE
                        ' compares and stores GUID values rather than strings.
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblDatenZusatz SET GUID_Daten_Copy=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sWert, _App.Database.OLEDBConnection, ",", True) & " WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    Else
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "INSERT INTO tblDatenZusatz (GUID_Daten,GUID_Daten_Copy) VALUES (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten, _App.Database.OLEDBConnection, ",", True) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sWert, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                        lisCloudDaten.Add(sGUID_Daten)
                    End If

                    If Not lisDatenGUID.Contains(sGUID_Daten) Then lisDatenGUID.Add(sGUID_Daten)
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblDetails WHERE ID_UF=54 AND GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    v += 1

                    If v > 1000 Then
                        _App.Database.CommitTransaction()
                        v = 0
                        _App.Database.BeginTransaction()
                    End If

                End If

                _Progress.PerformStep()
            Next
            _App.Database.CommitTransaction()
            v = 0

            '4. Detail GUID_Daten_Original in tblDatenZusatz -------------------------------------------
            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Daten,Wert FROM tblDetails WHERE ID_UF=53", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            With _Progress
                .KryptonManager = _App.System.KryptonManager
                .Title = _App.Version.AppTitle
                .InfoText = "Konvertiere Detail: GUID_Daten_Original... Bitte warten..."
                .MaxValue = ds.Tables(0).Rows.Count
                .Value = 0
                .Increment = 1
                .AllowCancel = False
                .Refresh()
            End With

            _App.Database.BeginTransaction()
            For Each datarow In ds.Tables(0).Rows

                sGUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("GUID_Daten"), "").ToString)
                sWert = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("Wert"), "").ToString)

                If Not (sGUID_Daten.Trim = "" Or sWert.Trim = "") Then

                    If lisCloudDaten.Contains(sGUID_Daten) Then
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblDatenZusatz SET GUID_Daten_Original=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sWert, _App.Database.OLEDBConnection, ",", True) & " WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    Else
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "INSERT INTO tblDatenZusatz (GUID_Daten,GUID_Daten_Original) VALUES (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten, _App.Database.OLEDBConnection, ",", True) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sWert, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                        lisCloudDaten.Add(sGUID_Daten)
                    End If

                    If Not lisDatenGUID.Contains(sGUID_Daten) Then lisDatenGUID.Add(sGUID_Daten)
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblDetails WHERE ID_UF=53 AND GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    v += 1

                    If v > 1000 Then
                        _App.Database.CommitTransaction()
                        v = 0
                        _App.Database.BeginTransaction()
                    End If

                End If

                _Progress.PerformStep()
            Next
            _App.Database.CommitTransaction()
            v = 0

            '5. Detail GUID_Ort_Copy in tblGeometrie -------------------------------------------
            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort,Wert FROM tblGeometrieDetails WHERE ID_Zusatzinfo=52", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            With _Progress
                .KryptonManager = _App.System.KryptonManager
                .Title = _App.Version.AppTitle
                .InfoText = "Konvertiere Ortsdetail: GUID_Ort_Copy... Bitte warten..."
                .MaxValue = ds.Tables(0).Rows.Count
                .Value = 0
                .Increment = 1
                .AllowCancel = False
                .Refresh()
            End With

            _App.Database.BeginTransaction()
            For Each datarow In ds.Tables(0).Rows

                sGUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("GUID_Ort"), "").ToString)
                sWert = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("Wert"), "").ToString)

                If Not (sGUID_Ort.Trim = "" Or sWert.Trim = "") Then
                    ' No existence check is needed because the UPDATE targets existing
                    ' tblGeometrie rows. If no row matches, nothing is written, yet the detail row
                    ' below is still deleted.
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblGeometrie SET GUID_Ort_Copy=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sWert, _App.Database.OLEDBConnection, ",", True) & " WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    If Not lisGeometrieGUID.Contains(sGUID_Ort) Then lisGeometrieGUID.Add(sGUID_Ort)
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblGeometrieDetails WHERE ID_Zusatzinfo=52 AND GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    v += 1

                    If v > 1000 Then
                        _App.Database.CommitTransaction()
                        v = 0
                        _App.Database.BeginTransaction()
                    End If

                End If

                _Progress.PerformStep()
            Next
            _App.Database.CommitTransaction()
            v = 0

            '6. Ortsdetail GUID_Ort_Original in tblGeometrie -------------------------------------------
            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort, Wert FROM tblGeometrieDetails WHERE ID_Zusatzinfo=51", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            With _Progress
                .KryptonManager = _App.System.KryptonManager
                .Title = _App.Version.AppTitle
                .InfoText = "Konvertiere Ortsdetail: GUID_Ort_Original... Bitte warten..."
                .MaxValue = ds.Tables(0).Rows.Count
                .Value = 0
                .Increment = 1
                .AllowCancel = False
                .Refresh()
            End With

            _App.Database.BeginTransaction()
            For Each datarow In ds.Tables(0).Rows

                sGUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("GUID_Ort"), "").ToString)
                ' Both GUID_Ort and Wert are normalised GUIDs, and a blank value in either one
                ' leaves the detail row in place.
                sWert = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("Wert"), "").ToString)

                If Not (sGUID_Ort.Trim = "" Or sWert.Trim = "") Then
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblGeometrie SET GUID_Ort_Original=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sWert, _App.Database.OLEDBConnection, ",", True) & " WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    If Not lisGeometrieGUID.Contains(sGUID_Ort) Then lisGeometrieGUID.Add(sGUID_Ort)
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblGeometrieDetails WHERE ID_Zusatzinfo=51 AND GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    v += 1

                    If v > 1000 Then
                        _App.Database.CommitTransaction()
                        v = 0
                        _App.Database.BeginTransaction()
                    End If

                End If

                _Progress.PerformStep()
            Next
            _App.Database.CommitTransaction()
            v = 0

            '7. Alle FFH-Artenmapping Datensätze mit einer Art je Ort in tblGeometrie.ID_Art_FFH_BfN speichern und anschliessend FFH-Artenmapping löschen -------------------------------------------
            ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT MIN(ID_Art) AS ID_Art, MIN(GUID_Ort) AS GUID_Ort FROM tblFFHGeoArtenMapping GROUP BY GUID_Ort", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            With _Progress
                .KryptonManager = _App.System.KryptonManager
                .Title = _App.Version.AppTitle
                .InfoText = "Konvertiere GeoArtenMapping... Bitte warten..."
                .MaxValue = ds.Tables(0).Rows.Count
                .Value = 0
                .Increment = 1
                .AllowCancel = False
                .Refresh()
            End With

            _App.Database.BeginTransaction()
            For Each datarow In ds.Tables(0).Rows

                sGUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("GUID_Ort"), "").ToString)
                k = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(datarow.Item("ID_Art"), 0))

                ' A NULL or non-positive species ID is mapped to a value of 0 or less and skipped,
                ' so the mapping rows of that location are kept.
                If Not (sGUID_Ort.Trim = "" Or k <= 0) Then
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblGeometrie SET ID_Art_FFH_BfN=" & k & " WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    If Not lisGeometrieGUID.Contains(sGUID_Ort) Then lisGeometrieGUID.Add(sGUID_Ort)
                    ' Deletes every mapping row of the location, including the species that were
                    ' not stored because they were not the smallest.
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblFFHGeoArtenMapping WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    v += 1

                    If v > 1000 Then
                        _App.Database.CommitTransaction()
                        v = 0
                        _App.Database.BeginTransaction()
                    End If

                End If

                _Progress.PerformStep()
            Next
            _App.Database.CommitTransaction()
            v = 0

        Catch ex As Exception
            ' An error in steps 1 to 7 is logged and rolled back here, but the method does not
            ' return. It falls through to step 8, so change dates are still refreshed for the
            ' GUIDs collected before the failure. The method then returns False.
            _LastExceptionMessage = "Convert_37To38: " & ex.Message
            ' Rolls back only the uncommitted batch of the step that failed. Batches already
            ' committed stay in the database, and their GUIDs are still in the lists for step 8.
            _App.Database.RollbackTransaction()
            bDetailsOK = False
        End Try

        '8. Alle Datensätze deren Detail oder notwendige Zusatzinfo geändert wurden, bekommen ein neues Änderungsdatum -------------------------------------------
        Try

            ' This runs in a separate Try, so it is reached both after success and after a failure
            ' in steps 1 to 7.
            With _Progress
                .KryptonManager = _App.System.KryptonManager
                .Title = _App.Version.AppTitle
                .InfoText = "Aktualisiere das Änderungsdatum: tblDaten... Bitte warten..."
                .MaxValue = lisDatenGUID.Count
                .Value = 0
                .Increment = 1
                .AllowCancel = False
                .Refresh()
            End With

            _App.Database.BeginTransaction()
            ' Reset here because a failed step may have left the counter partly filled, and the
            ' refresh should start its first batch from zero.
            v = 0
            For Each sGUID As String In lisDatenGUID
                ' Each GUID is passed for both tblDaten and tblTrash. For example, 2500 collected
                ' GUIDs give 5000 calls, committed after every 1001 GUIDs.
                clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, sGUID, "")
                clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblTrash, sGUID, "")
                v += 1
                If v > 1000 Then
                    _App.Database.CommitTransaction()
                    v = 0
                    _App.Database.BeginTransaction()
                End If
                _Progress.PerformStep()
            Next
            _App.Database.CommitTransaction()
            v = 0

            With _Progress
                .KryptonManager = _App.System.KryptonManager
                .Title = _App.Version.AppTitle
                .InfoText = "Aktualisiere das Änderungsdatum: tblGeometrie... Bitte warten..."
                .MaxValue = lisGeometrieGUID.Count
                .Value = 0
                .Increment = 1
                .AllowCancel = False
                .Refresh()
            End With

            _App.Database.BeginTransaction()
            For Each sGUID As String In lisGeometrieGUID
                ' Locations changed by steps 5 to 7 get a new change date in batches of the same
                ' size.
                clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblGeometrie, sGUID, "")
                v += 1
                If v > 1000 Then
                    _App.Database.CommitTransaction()
                    v = 0
                    _App.Database.BeginTransaction()
                End If
                _Progress.PerformStep()
            Next
            _App.Database.CommitTransaction()
            v = 0

            ' False when steps 1 to 7 failed even though the change dates were refreshed, and True
            ' only if both parts succeeded.
            Return bDetailsOK

        Catch ex As Exception
            _LastExceptionMessage = "Convert_37To38: " & ex.Message
            _App.Database.RollbackTransaction()
            ' A failure while refreshing rolls back the current batch only. Earlier refresh
            ' batches remain committed.
            Return False

        Finally
            ' Re-enables the triggers disabled at the start on every exit from the refresh part,
            ' whether it succeeded or failed.
            _App.NetObjects.Functions.Enable_LockTrigger(_App, "tblDaten")
            _App.NetObjects.Functions.Enable_LockTrigger(_App, "tblTrash")
            _App.NetObjects.Functions.Enable_LockTrigger(_App, "tblDatenZusatz")
            _App.NetObjects.Functions.Enable_LockTrigger(_App, "tblGeometrie")
            _App.NetObjects.Functions.Enable_LockTrigger(_App, "tblDetails")
            _App.NetObjects.Functions.Enable_LockTrigger(_App, "tblGeometrieDetails")

            If Not _Progress Is Nothing Then
                ' The form is closed and cleared even when the caller supplied it, so a later call
                ' needs a new form to be assigned or creates its own.
                _Progress.CloseProgress()
                _Progress = Nothing
            End If

        End Try

    End Function

#End Region

End Class
