Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.Tables

Public Class clsReferenz

    ''' <summary>
    ''' Every remote call goes through this single service object. Being declared with New, it
    ''' exists before the constructor runs, which then sets its proxy and Timeout. The Proxy
    ''' property reads and writes the same object.
    ''' </summary>
    Private WithEvents _Referenz As New MBCS_Referenz.MBCS_Referenz

    Private _IsCheckWebConnection As Boolean = True
    Private _HasWebConnection As Boolean = True

    ''' <summary>
    ''' Progress form shared between nested calls. DoCheckData opens it and CheckCheckSumDataTable
    ''' and the key-list DoUpdateData keep using it when UseProgressFromCheck is True. DoSendData,
    ''' DoResetData and DoUpdateData open their own. Whichever method finishes the outer work closes
    ''' it and sets it to Nothing, so every step guards against Nothing.
    ''' </summary>
    Private _Progress As frmProgress = Nothing
    ''' <summary>
    ''' Set to True only when the user confirms the cancel question in DoUpdateData_Store or in the
    ''' key-list DoUpdateData. DoCheckData, DoResetData and both DoUpdateData overloads reset it at
    ''' their start, then check it after each page or table to stop early.
    ''' </summary>
    Private _IsCanceled As Boolean = False

    ''' <summary>
    ''' Rebuilt from scratch on each GetUpdateData call, so it holds only the result of the last
    ''' request and never serves as a cache.
    ''' </summary>
    Private _UpdateData As List(Of clsReferenzTableData) = Nothing

    Public Event SendPhaenogramm(ByVal ID_Art As Integer)
    Public Event SendMap(ByVal ID_ImageType As Integer, ByVal ID_Art As Integer, ByVal ID_Bundesland As Integer)

    ''' <summary>
    ''' Reads and writes the proxy of the service object directly. The constructor sets it from
    ''' Application.Proxy, so a later assignment here replaces that value.
    ''' </summary>
    Public Property Proxy() As System.Net.IWebProxy
        Get
            Return _Referenz.Proxy
        End Get
        Set(ByVal value As System.Net.IWebProxy)
            _Referenz.Proxy = value
        End Set
    End Property

    Public Property Application As clsApplication = Nothing
    Public Property ShowProgress As Boolean = False
    Public Property Connection As Object
    Public Property MainWindow As System.Windows.Forms.IWin32Window = Nothing
    ''' <summary>
    ''' Passed as the timeout to every database command built here, including each checksum, lookup,
    ''' update and delete statement.
    ''' </summary>
    Public Property CommandTimeOut As Integer = 180


    ''' <summary>
    ''' Returns -1 when no Connection is set and 0 when the service returned no table data.
    ''' Otherwise it adds up LastIDVersion over all tables. Reading it triggers a full GetUpdateData
    ''' round trip. A table with no rows contributes -1, so maximum versions 120 and none give 120 +
    ''' (-1) = 119.
    ''' </summary>
    Public ReadOnly Property SumIDVersion() As Long
        Get
            Dim _Data As List(Of clsReferenzTableData)
            Dim _SumIDVersion As Long = 0

            ' Checked first, because GetUpdateData runs DMax and ExistTable against Connection.
            If Connection Is Nothing Then
                Return -1
            End If

            '1. Updateinformationen holen
            _Data = Me.UpdateData
            If _Data.Count = 0 Then
                Return 0
            End If

            For Each _ReferenzTableData As clsReferenzTableData In _Data
                ' LastIDVersion here is the local maximum ID_Version as GetUpdateData sent it and
                ' the service returned it.
                _SumIDVersion += _ReferenzTableData.LastIDVersion
            Next


            Return _SumIDVersion
        End Get
    End Property


    ''' <summary>
    ''' Each read calls GetUpdateData again, with one remote GetCountDataTable call and two DMax
    ''' queries per table. Keep the list in a variable rather than reading this property several
    ''' times.
    ''' </summary>
    Public ReadOnly Property UpdateData() As List(Of clsReferenzTableData)
        Get
            Return GetUpdateData()
        End Get
    End Property

    ''' <summary>
    ''' Shortcut to the database helper of Application. Reading it before Application is set raises
    ''' a NullReferenceException.
    ''' </summary>
    Private ReadOnly Property Access As clsAccess
        Get
            Return Application.NetObjects.Access
        End Get
    End Property
    Private ReadOnly Property Functions As clsFunctions
        Get
            Return Application.NetObjects.Functions
        End Get
    End Property

    ''' <summary>
    ''' Asks the service whether the running application version is accepted, passing
    ''' Application.Version major, minor and build, and 0 as the fourth part.
    ''' </summary>
    Public ReadOnly Property IsVersionValid As Boolean
        Get
            Return _Referenz.IsVersionValid(Application.Version.Version_Major, Application.Version.Version_Minor, Application.Version.Version_Build, 0)
        End Get
    End Property

    ''' <summary>
    ''' Delegate target for the certificate check installed in New. It passes all four arguments to
    ''' clsGlobalFunctions.ValidateCertificate and returns its result unchanged.
    ''' </summary>
    Private Function ValidateCertificate(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return clsGlobalFunctions.ValidateCertificate(sender, certificate, chain, sslPolicyErrors)
    End Function

    ''' <summary>
    ''' App must not be Nothing, because the proxy is read from it at once.
    ''' ServicePointManager.ServerCertificateValidationCallback is process-wide, so creating an
    ''' instance replaces the certificate check for every HTTPS connection in the process, not only
    ''' for _Referenz.
    ''' </summary>
    Public Sub New(ByVal App As clsApplication)

        Application = App
        System.Net.ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateCertificate)

        _Referenz.Proxy = Application.Proxy.Proxy.Proxy
        ' Large timeout for the service object, as whole-table and paged downloads can return big
        ' payloads.
        _Referenz.Timeout = 500000

    End Sub


    ''' <summary>
    ''' Shows the retry pattern shared by all authenticated calls below. The first call uses the
    ''' current AuthServer_AccessToken. If it throws and the message contains "401", the login is
    ''' refreshed, and a failed refresh returns False at once. Any other exception jumps straight to
    ''' EXECUTE. Either way the call runs once more, and a second failure also returns False, so
    ''' every error gets exactly one retry.
    ''' </summary>
    Public Function DeleteArtenImage(ByVal ID_ArtenImage As Integer, ByVal ID_Art As Integer) As Boolean

        Try
            Return _Referenz.DeleteArtenImage(Application.AuthServer_AccessToken, ID_ArtenImage, ID_Art)
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return False
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

' Reached after a successful refresh or through the GoTo. AuthServer_AccessToken is read again
' here, so the retry sends the refreshed token.
EXECUTE:
        Try
            Return _Referenz.DeleteArtenImage(Application.AuthServer_AccessToken, ID_ArtenImage, ID_Art)
        Catch ex2 As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uses the same one-retry pattern as DeleteArtenImage. Writes LogItem for ID_Art through the
    ''' service and returns False if the retry fails too.
    ''' </summary>
    Public Function AddSystemLogArt(ByVal ID_Art As Integer, ByVal LogItem As String) As Boolean

        Try
            Return _Referenz.AddSystemLogArt(Application.AuthServer_AccessToken, ID_Art, LogItem)
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return False
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            Return _Referenz.AddSystemLogArt(Application.AuthServer_AccessToken, ID_Art, LogItem)
        Catch ex2 As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the local reference file in five steps: download all reference tables into one
    ''' DataSet, delete the old file, write XML and XSD to temp files, pack both into a
    ''' password-protected zip at LocalRefXFileName, and delete the temp files. The ShowProgress
    ''' parameter hides the property of the same name. Because the old file is deleted before the
    ''' temp files are written, a failure in a later step leaves no local file at all.
    ''' </summary>
    Public Function UpdateLocalRefXFile(ByVal ShowProgress As Boolean) As Boolean

        Dim _oDataSet As Data.DataSet
        Dim _oZipFile As ICSharpCode.SharpZipLib.Zip.ZipFile
        Dim _oFrm As NORNERIO.Standard.Components.Forms.frmProgress = Nothing
        Dim _TempFileName As String = ""
        Dim _TempXmlFileName As String = ""

        ' The 0 to 100 range is only a start value. GetDataSet sets MaxValue to the number of
        ' reference tables before it downloads.
        If ShowProgress = True Then
            _oFrm = New NORNERIO.Standard.Components.Forms.frmProgress(False)
            With _oFrm
                .MinValue = 0
                .MaxValue = 100
                .Value = 0
                .Increment = 1
                .InfoText = "Referenzlisten werden heruntergeladen... Bitte warten..."
                .AllowCancel = True
                .Show(Application.System.MainWindow)
            End With
        End If


        ' GetDataSet returns Nothing when the user confirms the cancel question or when any table
        ' download throws. The form is closed before returning False.
        _oDataSet = GetDataSet(_oFrm)
        If _oDataSet Is Nothing Then
            If _oFrm Is Nothing = False Then
                _oFrm.CloseProgress()
                _oFrm.Dispose()
                _oFrm = Nothing
            End If
            Return False
        End If

        If IO.File.Exists(Application.System.LocalRefXFileName) = True Then
            IO.File.Delete(Application.System.LocalRefXFileName)
        End If
        ' A second existence check catches a delete that did not take effect. Without it,
        ' ZipFile.Create would be asked to create a file that is still there.
        If IO.File.Exists(Application.System.LocalRefXFileName) = True Then
            If _oFrm Is Nothing = False Then
                _oFrm.CloseProgress()
                _oFrm.Dispose()
                _oFrm = Nothing
            End If
            Return False
        End If


        If _oFrm Is Nothing = False Then
            _oFrm.IsShowFooterText = False
            _oFrm.Value = _oFrm.MaxValue
            _oFrm.InfoText = "Referenzdatei wird abgelegt... Bitte warten..."
            ' Cancelling is switched off, because writing and zipping are not checked for
            ' cancellation.
            _oFrm.AllowCancel = False
            _oFrm.Refresh()
            System.Windows.Forms.Application.DoEvents()
        End If


        ' GetTempFileName creates an empty .tmp file. Only its name is kept: tmpA1B2.tmp becomes
        ' tmpA1B2.xml in the same folder, and the .tmp file is deleted right away.
        _TempFileName = IO.Path.GetTempFileName()
        _TempXmlFileName = IO.Path.Combine(IO.Path.GetDirectoryName(_TempFileName), IO.Path.GetFileNameWithoutExtension(_TempFileName) & ".xml")
        IO.File.Delete(_TempFileName)


        _oDataSet.WriteXml(_TempXmlFileName)
        If IO.File.Exists(_TempXmlFileName) = False Then
            If _oFrm Is Nothing = False Then
                _oFrm.CloseProgress()
                _oFrm.Dispose()
                _oFrm = Nothing
            End If
            Return False
        End If

        System.Windows.Forms.Application.DoEvents()
        ' The schema is written separately so the zip holds both the data and its structure. Its
        ' path replaces ".xml" with ".xsd" in the XML path.
        _oDataSet.WriteXmlSchema(_TempXmlFileName.Replace(".xml", ".xsd"))
        If IO.File.Exists(_TempXmlFileName.Replace(".xml", ".xsd")) = False Then
            If _oFrm Is Nothing = False Then
                _oFrm.CloseProgress()
                _oFrm.Dispose()
                _oFrm = Nothing
            End If
            Return False
        End If

        ' Disposed before zipping, since only the two temp files are needed from here on.
        _oDataSet.Dispose()
        _oDataSet = Nothing


        System.Windows.Forms.Application.DoEvents()
        ' The password is set before BeginUpdate, so SharpZipLib encrypts the entries added in
        ' this update. The entries get fixed names inside the zip, MBRefX.xml and MBRefX.xsd,
        ' whatever the temp file names were.
        _oZipFile = ICSharpCode.SharpZipLib.Zip.ZipFile.Create(Application.System.LocalRefXFileName)
        _oZipFile.Password = "R56W8K3M"
        _oZipFile.BeginUpdate()
        _oZipFile.Add(_TempXmlFileName, "MBRefX.xml")
        _oZipFile.Add(_TempXmlFileName.Replace(".xml", ".xsd"), "MBRefX.xsd")
        _oZipFile.CommitUpdate()
        _oZipFile.Close()

        ' The temp files are removed only after CommitUpdate and Close, because the zip reads them
        ' during the commit.
        If IO.File.Exists(_TempXmlFileName) = True Then
            IO.File.Delete(_TempXmlFileName)
        End If
        If IO.File.Exists(_TempXmlFileName.Replace(".xml", ".xsd")) = True Then
            IO.File.Delete(_TempXmlFileName.Replace(".xml", ".xsd"))
        End If

        System.Windows.Forms.Application.DoEvents()

        If _oFrm Is Nothing = False Then
            _oFrm.CloseProgress()
            _oFrm.Dispose()
            _oFrm = Nothing
        End If

        ' The result depends on whether the zip now exists, not on any return value of the zip
        ' calls.
        If IO.File.Exists(Application.System.LocalRefXFileName) = False Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Downloads every reference table of clsTables into one DataSet. When a progress form is
    ''' given, a first pass counts the reference tables to set MaxValue. The second pass fetches
    ''' each one through GetDataTable. Returns Nothing on a confirmed cancel or on any exception
    ''' from GetDataTable, so one failing table drops the whole download.
    ''' </summary>
    Private Function GetDataSet(ByVal oProgress As NORNERIO.Standard.Components.Forms.frmProgress) As System.Data.DataSet

        Dim _Tables As NORNERIO.MultiBaseCS.Tables.clsTables
        Dim _oDataSet As Data.DataSet
        Dim _oDataTable As Data.DataTable

        Dim _TableCount As Integer = 0

        _oDataSet = New Data.DataSet
        _Tables = New NORNERIO.MultiBaseCS.Tables.clsTables
        If oProgress Is Nothing = False Then
            For t As Integer = 0 To _Tables.Count - 1
                If _Tables.Table(t).IsReferenzDBTable = False Then
                    Continue For
                End If
                _TableCount += 1
            Next
            oProgress.MinValue = 0
            oProgress.MaxValue = _TableCount
            oProgress.Value = 0
            oProgress.Increment = 1
            oProgress.Refresh()
        End If

        ' Second pass: this performs the actual download, one reference table after another, in
        ' clsTables order.
        For t As Integer = 0 To _Tables.Count - 1
            If _Tables.Table(t).IsReferenzDBTable = False Then
                Continue For
            End If
            If oProgress Is Nothing = False Then
                oProgress.FooterText = "Lade Tabelle: " & _Tables.Table(t).TableName
                oProgress.IsShowFooterText = True
                oProgress.Refresh()
            End If
            ' Cancel is checked once per table before its download starts. Answering No clears
            ' IsCancelClicked so the same click is not asked again.
            If oProgress Is Nothing = False Then
                If oProgress.IsCancelClicked = True Then
                    If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", oProgress.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        _oDataSet.Dispose()
                        _oDataSet = Nothing
                        Return Nothing
                    Else
                        oProgress.IsCancelClicked = False
                    End If
                End If
            End If
            Try
                _oDataTable = GetDataTable(_Tables.Table(t).TableName)
            Catch ex As Exception
                Return Nothing
            End Try

            ' GetDataTable returns Nothing for tables without a key field or for a reply without
            ' tables. Such a table is skipped, but the bar still moves one step so the count stays
            ' right.
            If _oDataTable Is Nothing Then
                If oProgress Is Nothing = False Then
                    oProgress.PerformStep()
                End If
                Continue For
            Else

                ' The DataTable name is reset to the table name so the XML written later names
                ' each table. An exception from Add, such as a duplicate table name, is swallowed
                ' and the table is left out.
                Try
                    _oDataTable.TableName = _Tables.Table(t).TableName
                    _oDataSet.Tables.Add(_oDataTable)
                Catch ex As Exception
                End Try

                If oProgress Is Nothing = False Then
                    oProgress.PerformStep()
                End If
            End If
        Next

        Return _oDataSet

    End Function

    ''' <summary>
    ''' Downloads a table in pages keyed by its key field. Each service call returns gzip-compressed
    ''' UTF-8 XML of a DataSet for rows after _KeyValue. The first page is copied, later pages are
    ''' merged, and _KeyValue moves to the key of the last row held. For keys 1 to 2500 with pages
    ''' of 1000, the calls use 0, 1000, 2000 and 2500, and the empty fourth page ends the loop.
    ''' </summary>
    Public Function GetDataTable(ByVal TableName As String) As Data.DataTable

        Dim _oDataSet As Data.DataSet = Nothing
        Dim _oDataTable As Data.DataTable = Nothing
        Dim _Table As NORNERIO.MultiBaseCS.Tables.clsTable
        Dim _Tables As New NORNERIO.MultiBaseCS.Tables.clsTables
        Dim _Data As Byte()
        Dim _UnZipped As Byte()
        Dim _strDecompress As String

        Dim _KeyValue As Integer = 0

        ' A blank name, a table that is not a reference table, or a blank key field name returns
        ' Nothing before any service call.
        If TableName.Trim = "" Then
            Return Nothing
        End If

        _Table = _Tables.TableByName(TableName)
        If _Table.IsReferenzDBTable = False Then
            Return Nothing
        End If

        If _Table.KeyFieldName.Trim = "" Then
            Return Nothing
        End If


        Dim _StringReader As System.IO.StringReader

        Do
            ' _Data is the compressed reply for rows after _KeyValue, starting with 0 for the
            ' first page.
            _Data = _Referenz.GetDataTable(TableName, _Table.KeyFieldName, _KeyValue)

            Using _InMem As New System.IO.MemoryStream()
                ' The reply bytes are wrapped in a MemoryStream and decompressed by GZipStream
                ' into _InMem, then decoded as UTF-8 text for ReadXml.
                Using _GzBufferStream As New System.IO.Compression.GZipStream(New System.IO.MemoryStream(_Data), System.IO.Compression.CompressionMode.Decompress)
                    _GzBufferStream.CopyTo(_InMem)
                    _GzBufferStream.Close()

                    _UnZipped = _InMem.ToArray()
                    _strDecompress = System.Text.Encoding.UTF8.GetString(_UnZipped)

                    _StringReader = New System.IO.StringReader(_strDecompress)

                    _oDataSet = New DataSet
                    _oDataSet.ReadXml(_StringReader)
                    _StringReader.Dispose()
                    _StringReader = Nothing

                    If _oDataSet Is Nothing = True Then
                        Return Nothing
                    End If

                    ' A reply whose XML holds no table ends the download with Nothing, even when
                    ' earlier pages were already merged.
                    If _oDataSet.Tables.Count = 0 Then
                        Return Nothing
                    End If


                    ' An empty page ends the loop. This dataset is not disposed here, so the code
                    ' after the loop can still copy its empty table when the very first page was
                    ' empty.
                    If _oDataSet.Tables(0).Rows.Count = 0 Then
                        Exit Do
                    End If

                    If _oDataTable Is Nothing = True Then
                        ' The first page is copied so the result does not depend on _oDataSet,
                        ' which is disposed at the end of each pass.
                        _oDataTable = _oDataSet.Tables(0).Copy
                        _oDataTable.TableName = TableName
                    Else
                        _oDataTable.Merge(_oDataSet.Tables(0).Copy())
                    End If

                    ' The next page starts after the last row now held. The value is stored in an
                    ' Integer, so the key field must hold whole numbers.
                    _KeyValue = _oDataTable.Rows(_oDataTable.Rows.Count - 1).Item(_Table.KeyFieldName)

                    _oDataSet.Dispose()
                    _oDataSet = Nothing

                End Using
            End Using
        Loop

        ' Reached when the first page was already empty. The empty table is copied so the caller
        ' gets its columns instead of Nothing.
        If _oDataTable Is Nothing = True Then
            _oDataTable = _oDataSet.Tables(0).Copy
            _oDataTable.TableName = TableName
        End If

        ' Disposes the dataset of the last, empty page that ended the loop.
        If Not _oDataSet Is Nothing = True Then
            _oDataSet.Dispose()
            _oDataSet = Nothing
        End If

        Return _oDataTable

    End Function

    ''' <summary>
    ''' A negative ID_Value returns Nothing before any call. Otherwise it uses the one-retry pattern
    ''' and returns the service's log table, or Nothing when the retry fails.
    ''' </summary>
    Public Function GetLogData(ByVal TableName As String, ByVal ID_FieldName As String, ByVal ID_UF As Integer, ByVal ID_Biotop As Integer, ByVal ID_Value As Integer, ByVal ID_Art As Integer) As Data.DataTable

        If ID_Value < 0 Then
            Return Nothing
        End If

        Try
            Return _Referenz.GetLogData(Application.AuthServer_AccessToken, TableName, ID_FieldName, ID_UF, ID_Biotop, ID_Value, ID_Art)
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return Nothing
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            Return _Referenz.GetLogData(Application.AuthServer_AccessToken, TableName, ID_FieldName, ID_UF, ID_Biotop, ID_Value, ID_Art)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' No token and no retry: an exception from the service reaches the caller. DoCheckData and
    ''' CheckCheckSumDataTable compare this server-side sum over the key range ID_Min_Value to
    ''' ID_Max_Value, filtered by ServerWhereClause, with the local SUM(ID_Version).
    ''' </summary>
    Public Function GetCheckSum(ByVal TableName As String, ByVal ID_FieldName As String,
                                ByVal ID_Min_Value As Integer, ByVal ID_Max_Value As Integer,
                                ByVal ServerWhereClause As String) As Double

        Return _Referenz.GetCheckSum(TableName, ID_FieldName, ID_Min_Value, ID_Max_Value, ServerWhereClause)

    End Function

    ''' <summary>
    ''' One-retry pattern as in DeleteArtenImage. Returns the log table for the given art,
    ''' Bundesland, reference and detail group, or Nothing when both attempts fail.
    ''' </summary>
    Public Function GetLogDataArtenDetails(ByVal ID_Art As Integer, ByVal ID_Bundesland As Integer, ByVal ID_Referenz As Integer, ByVal ID_ArtenDetailGruppe As Integer) As Data.DataTable

        Try
            Return _Referenz.GetLogDataArtenDetails(Application.AuthServer_AccessToken, ID_Art, ID_Bundesland, ID_Referenz, ID_ArtenDetailGruppe)
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return Nothing
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            Return _Referenz.GetLogDataArtenDetails(Application.AuthServer_AccessToken, ID_Art, ID_Bundesland, ID_Referenz, ID_ArtenDetailGruppe)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Same one-retry pattern. Returns the region log table for ID_Art, ID_Bundesland and
    ''' ID_ImageType, or Nothing.
    ''' </summary>
    Public Function GetLogDataArtenRegionen(ByVal ID_Art As Integer, ByVal ID_Bundesland As Integer, ByVal ID_ImageType As Integer) As Data.DataTable

        Try
            Return _Referenz.GetLogDataArtenRegionen(Application.AuthServer_AccessToken, ID_Art, ID_Bundesland, ID_ImageType)
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return Nothing
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            Return _Referenz.GetLogDataArtenRegionen(Application.AuthServer_AccessToken, ID_Art, ID_Bundesland, ID_ImageType)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Copies the service's Integer array into a list. On a failed refresh or a failed retry the
    ''' list comes back empty, so a caller cannot tell a failure from having no rights. An error
    ''' that occurs before any item is added leaves the retry starting with an empty list.
    ''' </summary>
    Public Function GetCanEditUserRefLists() As List(Of Integer)

        Dim _Liste As New List(Of Integer)
        Dim _Items As Integer()

        Try
            _Items = _Referenz.CanEditUserRefLists(Application.AuthServer_AccessToken)
            For Each _Item As Integer In _Items
                _Liste.Add(_Item)
            Next
            Return _Liste
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return _Liste
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            _Items = _Referenz.CanEditUserRefLists(Application.AuthServer_AccessToken)
            For Each _Item As Integer In _Items
                _Liste.Add(_Item)
            Next
            Return _Liste
        Catch ex As Exception
            Return _Liste
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as GetCanEditUserRefLists for the biotope lists the user may edit. Any failure
    ''' gives an empty list.
    ''' </summary>
    Public Function GetCanEditBiotopLists() As List(Of Integer)

        Dim _Liste As New List(Of Integer)
        Dim _Items As Integer()

        Try
            _Items = _Referenz.CanEditBiotopLists(Application.AuthServer_AccessToken)
            For Each _Item As Integer In _Items
                _Liste.Add(_Item)
            Next
            Return _Liste
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return _Liste
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            _Items = _Referenz.CanEditBiotopLists(Application.AuthServer_AccessToken)
            For Each _Item As Integer In _Items
                _Liste.Add(_Item)
            Next
            Return _Liste
        Catch ex As Exception
            Return _Liste
        End Try

    End Function

    ''' <summary>
    ''' Same pattern for the Bundesland ids the user may edit. The retry path fills the same list.
    ''' </summary>
    Public Function GetCanEditBundeslaender() As List(Of Integer)

        Dim _Liste As New List(Of Integer)
        Dim _Items As Integer()

        Try
            _Items = _Referenz.CanEditBundeslaender(Application.AuthServer_AccessToken)
            For Each _Item As Integer In _Items
                _Liste.Add(_Item)
            Next
            Return _Liste
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return _Liste
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            _Items = _Referenz.CanEditBundeslaender(Application.AuthServer_AccessToken)
            For Each _Item As Integer In _Items
                _Liste.Add(_Item)
            Next
            Return _Liste
        Catch ex As Exception
            Return _Liste
        End Try

    End Function

    ''' <summary>
    ''' Same pattern. This one calls the service's CanEditGroups.
    ''' </summary>
    Public Function GetCanEditArtengruppen() As List(Of Integer)

        Dim _Liste As New List(Of Integer)
        Dim _Items As Integer()

        Try
            _Items = _Referenz.CanEditGroups(Application.AuthServer_AccessToken)
            For Each _Item As Integer In _Items
                _Liste.Add(_Item)
            Next
            Return _Liste
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return _Liste
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            _Items = _Referenz.CanEditGroups(Application.AuthServer_AccessToken)
            For Each _Item As Integer In _Items
                _Liste.Add(_Item)
            Next
            Return _Liste
        Catch ex As Exception
            Return _Liste
        End Try

    End Function

    ''' <summary>
    ''' Same pattern for editable category ids, with an empty list on any failure.
    ''' </summary>
    Public Function GetCanEditKategories() As List(Of Integer)

        Dim _Liste As New List(Of Integer)
        Dim _Items As Integer()

        Try
            _Items = _Referenz.CanEditKategories(Application.AuthServer_AccessToken)
            For Each _Item As Integer In _Items
                _Liste.Add(_Item)
            Next
            Return _Liste
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return _Liste
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            _Items = _Referenz.CanEditKategories(Application.AuthServer_AccessToken)
            For Each _Item As Integer In _Items
                _Liste.Add(_Item)
            Next
            Return _Liste
        Catch ex As Exception
            Return _Liste
        End Try

    End Function


    ''' <summary>
    ''' Sends the given table names and returns the ones the service reports as editable. A Nothing
    ''' TableNames throws inside both Try blocks, so it ends in an empty list.
    ''' </summary>
    Public Function GetCanEditRefTables(ByVal TableNames As List(Of String)) As List(Of String)


        Dim _Liste As New List(Of String)
        Dim _Items As String()

        Try
            _Items = _Referenz.CanEditReferenzTables(Application.AuthServer_AccessToken, TableNames.ToArray())
            For Each _Item As String In _Items
                _Liste.Add(_Item)
            Next

            Return _Liste
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return _Liste
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            _Items = _Referenz.CanEditReferenzTables(Application.AuthServer_AccessToken, TableNames.ToArray())
            For Each _Item As String In _Items
                _Liste.Add(_Item)
            Next

            Return _Liste
        Catch ex As Exception
            Return _Liste
        End Try

    End Function

    ''' <summary>
    ''' Returns False on a failed refresh or a failed retry, so callers treat any error as not a
    ''' user.
    ''' </summary>
    Public Function IsUser() As Boolean

        Try
            Return _Referenz.IsUser(Application.AuthServer_AccessToken)
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return False
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            Return _Referenz.IsUser(Application.AuthServer_AccessToken)
        Catch ex As Exception
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Same one-retry pattern. Any failure reads as not an admin.
    ''' </summary>
    Public Function IsAdmin() As Boolean

        Try
            Return _Referenz.IsAdmin(Application.AuthServer_AccessToken)
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return False
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            Return _Referenz.IsAdmin(Application.AuthServer_AccessToken)
        Catch ex As Exception
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Same pattern. The answer for extended art editing is False when both attempts fail.
    ''' </summary>
    Public Function IsAllowEditArtenExtended() As Boolean

        Try
            Return _Referenz.IsAllowEditArtenExtended(Application.AuthServer_AccessToken)
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return False
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            Return _Referenz.IsAllowEditArtenExtended(Application.AuthServer_AccessToken)
        Catch ex As Exception
            Return False
        End Try


    End Function


    ''' <summary>
    ''' Same pattern, with False on any failure.
    ''' </summary>
    Public Function IsAllowEditArten() As Boolean

        Try
            Return _Referenz.IsAllowEditArten(Application.AuthServer_AccessToken)
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return False
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            Return _Referenz.IsAllowEditArten(Application.AuthServer_AccessToken)
        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Closes the missing-species entry ID_MissingSpecies on the service, linking it to ID_Art with
    ''' the note Bemerkung. Any failure after the retry gives False.
    ''' </summary>
    Public Function CloseMissingSpecies(ByVal ID_MissingSpecies As Integer, ByVal ID_Art As Integer, ByVal Bemerkung As String) As Boolean

        Try
            Return _Referenz.CloseMissingSpecies(Application.AuthServer_AccessToken, ID_MissingSpecies, ID_Art, Bemerkung)
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return False
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            Return _Referenz.CloseMissingSpecies(Application.AuthServer_AccessToken, ID_MissingSpecies, ID_Art, Bemerkung)
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns the service's missing-species table, or Nothing when the refresh or the retry fails.
    ''' </summary>
    Public Function GetMissingSpeciesData() As DataTable

        Try
            Return _Referenz.GetMissingSpeciesData(Application.AuthServer_AccessToken)
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return Nothing
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            Return _Referenz.GetMissingSpeciesData(Application.AuthServer_AccessToken)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Uploads one image and returns the id the service assigns. Both failure paths return 0, which
    ''' DoSendDataArtenImage and DoSendDataArtenImages treat as failure. Callers pass -1 as
    ''' ID_ArtenImage for an image with no existing id.
    ''' </summary>
    Private Function SetArtenImage(ByVal ID_ArtenImage As Integer, ByVal ID_ImageType As Integer, ByVal ID_Art As Integer, ByVal ID_Bundesland As Integer, ByVal Copyright As String, ByVal Bemerkungen As String, ByVal oByte As Byte(), ByVal ImageExtension As String) As Integer

        Try
            Return _Referenz.SetArtenImage(Application.AuthServer_AccessToken, ID_ArtenImage, ID_ImageType, ID_Art, ID_Bundesland, Copyright, Bemerkungen, oByte, ImageExtension)
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return 0
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:
        Try
            Return _Referenz.SetArtenImage(Application.AuthServer_AccessToken, ID_ArtenImage, ID_ImageType, ID_Art, ID_Bundesland, Copyright, Bemerkungen, oByte, ImageExtension)
        Catch ex As Exception
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' Uploads a batch of rows together with the application version parts and 0. DoSendDataInt
    ''' reads the reply as pairs of ID_Value_Input and ID_Value_Referenz. Nothing means the batch
    ''' failed after the retry.
    ''' </summary>
    Private Function SetData(ByVal TableName As String, ByVal IDFieldName As String, ByVal oTable As System.Data.DataTable) As Data.DataTable

        Try
            Return _Referenz.SetData(Application.AuthServer_AccessToken, TableName, IDFieldName, oTable, Application.Version.Version_Major, Application.Version.Version_Minor, Application.Version.Version_Build, 0)
        Catch _ex As Exception
            If _ex.Message.Contains("401") Then
                If Application.AuthServer_RefreshLogin() = False Then
                    Return Nothing
                End If
            Else
                GoTo EXECUTE
            End If
        End Try

EXECUTE:

        Try
            Return _Referenz.SetData(Application.AuthServer_AccessToken, TableName, IDFieldName, oTable, Application.Version.Version_Major, Application.Version.Version_Minor, Application.Version.Version_Build, 0)
        Catch _ex2 As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Renders an image from local data and uploads it as PNG. A phenogram type draws from
    ''' tblArtenPhaenogramm, the four region types draw a map from tblArtenRegion, and any other
    ''' type returns False. The existing image id for (art, type, Bundesland) is looked up so the
    ''' upload replaces it. When no row exists the lookup gives 0, which is sent as -1.
    ''' </summary>
    Public Function DoSendDataArtenImage(ByVal ID_Art As Integer, ByVal ID_ImageType As Integer, ByVal ID_Bundesland As Integer) As Boolean

        Dim _ID_ArtenImage As Integer
        Dim _oImage As System.Drawing.Image = Nothing
        Dim _oImageDatei As Byte()

        Select Case ID_ImageType
            Case clsEnums.eReferenzArtImageType.Phaenogramm
                _oImage = GetPhaenogramm(ID_Art)
            ' All four region types share GetRegionMap and differ only in the ID_ImageType they
            ' pass on.
            Case clsEnums.eReferenzArtImageType.Landkreise, clsEnums.eReferenzArtImageType.Naturraeume, clsEnums.eReferenzArtImageType.Verbreitung, clsEnums.eReferenzArtImageType.Schutzstrategie
                _oImage = GetRegionMap(ID_Art, ID_Bundesland, ID_ImageType)
            Case Else
                Return False
        End Select
        ' GetPhaenogramm returns Nothing when its query fails or finds no rows, so no image is
        ' uploaded for such an art.
        If _oImage Is Nothing = True Then
            Return False
        End If

        _oImageDatei = clsGlobalFunctions.GetImageArray(_oImage, Drawing.Imaging.ImageFormat.Png)

        ' NZ turns a lookup without a match into 0, and the next check maps that 0 to -1.
        _ID_ArtenImage = clsGlobalFunctions.NZ(Access.DLookup(Connection, "ID_ArtenImage", "tblArtenImages", "ID_Art=" & ID_Art & " AND ID_ImageType=" & ID_ImageType & " AND ID_Bundesland=" & ID_Bundesland, 0, Nothing, True), 0)
        If _ID_ArtenImage = 0 Then
            _ID_ArtenImage = -1
        End If
        _ID_ArtenImage = SetArtenImage(_ID_ArtenImage, ID_ImageType, ID_Art, ID_Bundesland, "", "", _oImageDatei, ".png")
        ' A returned 0 means SetArtenImage failed after its retry. The image is disposed before
        ' returning False.
        If _ID_ArtenImage = 0 Then
            _oImage.Dispose()
            _oImage = Nothing
            Return False
        End If

        If _oImage Is Nothing = False Then
            _oImage.Dispose()
            _oImage = Nothing
        End If

        Return True

    End Function

    ''' <summary>
    ''' Handles tblArtenImages rows for DoSendDataInt. A row not flagged deleted is uploaded with
    ''' the bytes of its file, and a deleted row is deleted on the server. The result has the same
    ''' two columns as a SetData reply. Failed uploads add no row, so their local key stays and
    ''' Flag_Sync is not set for them.
    ''' </summary>
    Private Function DoSendDataArtenImages(ByVal oDataTable As DataTable) As DataTable

        Dim _DataTable_Result As New DataTable
        Dim _Row As DataRow
        Dim _ID_ArtenImageInput As Integer
        Dim _ID_ArtenImageReferenz As Integer
        Dim _FileName As String = ""
        Dim _Image As System.Drawing.Image = Nothing
        Dim _Extension As String = ""
        Dim _ImageArr As Byte() = Nothing

        _DataTable_Result.Columns.Add("ID_Value_Input", Type.GetType("System.String"))
        _DataTable_Result.Columns.Add("ID_Value_Referenz", Type.GetType("System.String"))

        For Each Row As DataRow In oDataTable.Rows

            If CBool(clsGlobalFunctions.NZ(Row("Flag_Deleted"), 0)) = False Then

                ' Reset for every row so an earlier row's bytes or extension are never sent with
                ' this one.
                _ImageArr = Nothing
                _Extension = ""
                _ID_ArtenImageInput = clsGlobalFunctions.NZ(Row("ID_ArtenImage"), 0)
                _FileName = clsGlobalFunctions.NZ(Row("FileName"), "")

                ' A file that does not exist on disk is still uploaded, with Nothing as the bytes
                ' and an empty extension, so its other fields reach the server.
                If IO.File.Exists(_FileName) = False Then
                    GoTo UPLOAD
                End If

                ' Lower-cased, so ".JPG" and ".jpg" match alike. Other extensions send Nothing as
                ' the bytes but keep their extension text.
                _Extension = IO.Path.GetExtension(_FileName).Trim.ToLower
                Select Case _Extension
                    Case ".jpg"
                        ' Image.FromFile keeps the file locked until the image is disposed, which
                        ' happens right after its bytes are taken.
                        _Image = System.Drawing.Image.FromFile(_FileName)
                        _ImageArr = clsGlobalFunctions.GetImageArray(_Image, System.Drawing.Imaging.ImageFormat.Jpeg)
                    Case ".png"
                        _Image = System.Drawing.Image.FromFile(_FileName)
                        _ImageArr = clsGlobalFunctions.GetImageArray(_Image, System.Drawing.Imaging.ImageFormat.Png)
                    Case ".gif"
                        _Image = System.Drawing.Image.FromFile(_FileName)
                        _ImageArr = clsGlobalFunctions.GetImageArray(_Image, System.Drawing.Imaging.ImageFormat.Gif)
                End Select
                If Not _Image Is Nothing = True Then
                    _Image.Dispose()
                    _Image = Nothing
                End If

UPLOAD:
                ' Each field passes through NZ, so a null ID_ImageType, ID_Art or ID_Bundesland is
                ' sent as 0 and a null text as "".
                _ID_ArtenImageReferenz = SetArtenImage(_ID_ArtenImageInput, clsGlobalFunctions.NZ(Row("ID_ImageType"), 0), clsGlobalFunctions.NZ(Row("ID_Art"), 0), clsGlobalFunctions.NZ(Row("ID_Bundesland"), 0), clsGlobalFunctions.NZ(Row("Copyright"), ""), clsGlobalFunctions.NZ(Row("Bemerkungen"), ""), _ImageArr, _Extension)

                If _ID_ArtenImageReferenz = 0 Then
                    Continue For
                End If

                _Row = _DataTable_Result.NewRow
                With _Row
                    .Item("ID_Value_Input") = _ID_ArtenImageInput
                    .Item("ID_Value_Referenz") = _ID_ArtenImageReferenz
                End With
                _DataTable_Result.Rows.Add(_Row)
            Else
                ' The result of DeleteArtenImage is ignored. Input and result id are the same, so
                ' DoSendDataInt rewrites no key for this row but still sets its Flag_Sync.
                _ID_ArtenImageInput = clsGlobalFunctions.NZ(Row("ID_ArtenImage"), 0)
                DeleteArtenImage(_ID_ArtenImageInput, clsGlobalFunctions.NZ(Row("ID_Art"), 0))
                _Row = _DataTable_Result.NewRow
                With _Row
                    .Item("ID_Value_Input") = _ID_ArtenImageInput
                    .Item("ID_Value_Referenz") = _ID_ArtenImageInput
                End With
                _DataTable_Result.Rows.Add(_Row)
            End If

        Next

        If Not _Image Is Nothing = True Then
            _Image.Dispose()
            _Image = Nothing
        End If

        Return _DataTable_Result

    End Function


    ''' <summary>
    ''' Uploads rows in batches and applies the server's answer. IDValues are joined into IN lists,
    ''' and each batch is selected locally and sent through SetData, or DoSendDataArtenImages for
    ''' tblArtenImages. Keys the server changed are rewritten locally, with tblArten keys cascaded
    ''' to its child tables, and the rows get Flag_Sync=1. Phenogram and region images are then
    ''' rendered and uploaded. At the end all returned keys are fetched back through the key-list
    ''' DoUpdateData.
    ''' </summary>
    Private Function DoSendDataInt(ByVal TableName As String, ByVal IDFieldName As String, ByVal IDValues As List(Of Integer)) As Boolean


        Dim _DataTableResult As DataTable = Nothing
        Dim _DataSet As DataSet = Nothing
        Dim _sbIDValues_Input As New Text.StringBuilder
        Dim _sbIDValues_Referenz As New Text.StringBuilder
        Dim _ListIDValues_Referenz As New List(Of Integer)
        Dim _ListIDFields_Done As New List(Of String)
        Dim _strUpdate As String
        Dim _DataTable As DataTable
        Dim _ID_Bundesland As Integer
        Dim _ID_ImageType As Integer
        Dim _ID_RegionDetail As String
        Dim _ReturnValue As Boolean = False
        Dim _Count As Integer = 0
        Dim _DoCount As Integer = 50


        ' No upload without a logged-in user name or with blank table or key field names. A
        ' Nothing IDValues also returns False.
        If Application.AuthServer_UserName.Trim = "" Then
            Return False
        End If
        If TableName.Trim = "" Then
            Return False
        End If
        If IDFieldName.Trim = "" Then
            Return False
        End If
        If IDValues Is Nothing = True Then
            Return False
        End If


        _sbIDValues_Input.Clear()

        ' Rows per batch: 10 for tblGeographicItems, 200 for tblOrtssuche, 50 otherwise. A batch
        ' is also closed once its IN list passes 500 characters, or at the last id.
        Select Case TableName.Trim.ToLower
            Case clsTables.tblGeographicItems.Trim.ToLower
                _DoCount = 10
            Case clsTables.tblOrtssuche.Trim.ToLower
                _DoCount = 200
        End Select
        For i As Integer = 0 To IDValues.Count - 1
            If _sbIDValues_Input.Length > 0 Then
                _sbIDValues_Input.Append(",")
            End If
            _sbIDValues_Input.Append(IDValues(i))
            _Count += 1
            ' With ids 5, 6 and 7 and a batch size of 50, the list "5,6,7" stays short, so the
            ' batch is sent only at the last id.
            If _sbIDValues_Input.Length > 500 Or i = IDValues.Count - 1 Or _Count >= _DoCount Then

                Select Case TableName.Trim.ToLower
                    ' Child tables of an art are sent only for rows with ID_Art > 0.
                    Case clsTables.tblArtenDetails.ToLower, clsTables.tblArtenIDMapping.ToLower, clsTables.tblArtenMemos.ToLower, clsTables.tblArtenMemosBundesland.ToLower, clsTables.tblArtenPhaenogramm.ToLower, clsTables.tblArtenRegionMapping.ToLower, clsTables.tblArtenImages.ToLower
                        _DataSet = Access.GetDataSet(Connection, "SELECT * FROM " & TableName & " WHERE " & IDFieldName & " IN (" & _sbIDValues_Input.ToString & ") AND ID_Art > 0", CommandTimeOut, False, Nothing, True, 0)
                    Case clsTables.tblArten.ToLower
                        ' For tblArten only rows with a parent of 0 or more, or no parent, are
                        ' sent. DoSendData has already removed arts with a negative ID_Parent from
                        ' IDValues.
                        _DataSet = Access.GetDataSet(Connection, "SELECT * FROM " & TableName & " WHERE " & IDFieldName & " IN (" & _sbIDValues_Input.ToString & ") AND (ID_Parent >= 0 OR ID_Parent IS NULL)", CommandTimeOut, False, Nothing, True, 0)
                    Case Else
                        _DataSet = Access.GetDataSet(Connection, "SELECT * FROM " & TableName & " WHERE " & IDFieldName & " IN (" & _sbIDValues_Input.ToString & ")", CommandTimeOut, False, Nothing, True, 0)
                End Select

                ' The list and counter are reset before the Continue checks below, so an empty
                ' batch does not leak its ids into the next one.
                _sbIDValues_Input.Clear()
                _Count = 0

                If _DataSet Is Nothing = True Then
                    Continue For
                End If

                If _DataSet.Tables(0).Rows.Count = 0 Then
                    Continue For
                End If

                _DataTable = _DataSet.Tables(0)
                ' The table is always sent under the name "Daten", whatever TableName is.
                _DataTable.TableName = "Daten"


                Select Case TableName.Trim.ToLower
                    Case clsTables.tblArtenImages.ToLower
                        _DataTableResult = DoSendDataArtenImages(_DataTable)
                    Case Else
                        _DataTableResult = SetData(TableName, IDFieldName, _DataTable)
                End Select


                ' _ReturnValue becomes True once any batch gets at least one result row. Later
                ' failed batches do not reset it.
                If _DataTableResult Is Nothing OrElse _DataTableResult.Rows.Count = 0 Then
                    Continue For
                End If
                _ReturnValue = True

                _sbIDValues_Referenz.Clear()

                For Each Row As Data.DataRow In _DataTableResult.Rows
                    ' Only rows whose key changed are rewritten. A local row -12 that the server
                    ' stores as 40123 gives UPDATE with SET key=40123 WHERE key=-12.
                    If Not Row("ID_Value_Referenz") = Row("ID_Value_Input") Then
                        _strUpdate = "UPDATE " & TableName & " SET " & IDFieldName & "=" & Row("ID_Value_Referenz") & " WHERE " & IDFieldName & "=" & Row("ID_Value_Input")
                        Access.Execute(Connection, _strUpdate, CommandTimeOut, Nothing, True)

                        Select Case TableName.Trim.ToLower
                            Case clsTables.tblArten.Trim.ToLower
                                ' For tblArten the new key is cascaded: child arts pointing at the
                                ' old key through ID_Parent are moved to the new key and get
                                ' Flag_Sync=0.
                                _strUpdate = "UPDATE tblArten SET ID_Parent=" & Row("ID_Value_Referenz") & ",Flag_Sync=0 WHERE ID_Parent=" & Row("ID_Value_Input")
                                Access.Execute(Connection, _strUpdate, CommandTimeOut, Nothing, True)

                                ' SystemCode holds the key as text, so every occurrence of the old
                                ' key text is replaced. Oracle and PostgreSQL compare with UPPER
                                ' on both sides, while the other systems use a plain LIKE.
                                Select Case Access.DBMS(Connection)
                                    Case eDBMS.eOracle, eDBMS.ePostgreSQL
                                        _strUpdate = "UPDATE tblArten SET SystemCode=REPLACE(SystemCode,'" & Row("ID_Value_Input") & "','" & Row("ID_Value_Referenz") & "'),Flag_Sync=0 WHERE UPPER(SystemCode) LIKE UPPER('%" & Row("ID_Value_Input") & "%')"
                                    Case Else
                                        _strUpdate = "UPDATE tblArten SET SystemCode=REPLACE(SystemCode,'" & Row("ID_Value_Input") & "','" & Row("ID_Value_Referenz") & "'),Flag_Sync=0 WHERE SystemCode LIKE '%" & Row("ID_Value_Input") & "%'"
                                End Select
                                Access.Execute(Connection, _strUpdate, CommandTimeOut, Nothing, True)

                                ' The same move from the old to the new ID_Art is applied to each
                                ' dependent table, each time with Flag_Sync=0.
                                _strUpdate = "UPDATE tblArtenDetails SET ID_Art=" & Row("ID_Value_Referenz") & ",Flag_Sync=0 WHERE ID_Art=" & Row("ID_Value_Input")
                                Access.Execute(Connection, _strUpdate, CommandTimeOut, Nothing, True)

                                _strUpdate = "UPDATE tblArtenIDMapping SET ID_Art=" & Row("ID_Value_Referenz") & ",Flag_Sync=0 WHERE ID_Art=" & Row("ID_Value_Input")
                                Access.Execute(Connection, _strUpdate, CommandTimeOut, Nothing, True)

                                _strUpdate = "UPDATE tblArtenMemos SET ID_Art=" & Row("ID_Value_Referenz") & ",Flag_Sync=0 WHERE ID_Art=" & Row("ID_Value_Input")
                                Access.Execute(Connection, _strUpdate, CommandTimeOut, Nothing, True)

                                _strUpdate = "UPDATE tblArtenMemosBundesland SET ID_Art=" & Row("ID_Value_Referenz") & ",Flag_Sync=0 WHERE ID_Art=" & Row("ID_Value_Input")
                                Access.Execute(Connection, _strUpdate, CommandTimeOut, Nothing, True)

                                _strUpdate = "UPDATE tblArtenPhaenogramm SET ID_Art=" & Row("ID_Value_Referenz") & ",Flag_Sync=0 WHERE ID_Art=" & Row("ID_Value_Input")
                                Access.Execute(Connection, _strUpdate, CommandTimeOut, Nothing, True)

                                _strUpdate = "UPDATE tblArtenRegionMapping SET ID_Art=" & Row("ID_Value_Referenz") & ",Flag_Sync=0 WHERE ID_Art=" & Row("ID_Value_Input")
                                Access.Execute(Connection, _strUpdate, CommandTimeOut, Nothing, True)

                                _strUpdate = "UPDATE tblArtenImages SET ID_Art=" & Row("ID_Value_Referenz") & ",Flag_Sync=0 WHERE ID_Art=" & Row("ID_Value_Input")
                                Access.Execute(Connection, _strUpdate, CommandTimeOut, Nothing, True)

                                _strUpdate = "UPDATE tblFFHLRTArten SET ID_Art=" & Row("ID_Value_Referenz") & ",Flag_Sync=0 WHERE ID_Art=" & Row("ID_Value_Input")
                                Access.Execute(Connection, _strUpdate, CommandTimeOut, Nothing, True)
                        End Select

                    End If
                    ' Every returned server key is collected, changed or not. They feed the
                    ' Flag_Sync update below and the final DoUpdateData.
                    If _sbIDValues_Referenz.Length > 0 Then
                        _sbIDValues_Referenz.Append(",")
                    End If
                    _sbIDValues_Referenz.Append(Row("ID_Value_Referenz"))
                    _ListIDValues_Referenz.Add(Row("ID_Value_Referenz"))

                Next

                If _sbIDValues_Referenz.Length > 0 Then
                    ' Runs after the key rewrite, so rows are found under their new server keys.
                    _strUpdate = "UPDATE " & TableName & " SET Flag_Sync=1 WHERE " & IDFieldName & " IN (" & _sbIDValues_Referenz.ToString & ")"
                    Access.Execute(Connection, _strUpdate, CommandTimeOut, Nothing, True)

                    _sbIDValues_Referenz.Clear()
                End If

                ' Loops over the rows selected before the upload. Each art's phenogram is uploaded
                ' at most once per call, because _ListIDFields_Done lives outside the batch loop.
                For Each Row As DataRow In _DataSet.Tables(0).Rows
                    Select Case TableName.Trim.ToLower
                        Case clsTables.tblArtenPhaenogramm.ToLower
                            ' _ListIDFields_Done holds strings, so the art number is compared in
                            ' its text form. It shares the list with the "art-type-Bundesland"
                            ' keys of region images.
                            If _ListIDFields_Done.Contains(clsGlobalFunctions.NZ(Row("ID_Art"), 0)) = False Then
                                ' The Bundesland passed for phenograms is the fixed value 20016,
                                ' and the art is added to the list only after a successful upload.
                                If DoSendDataArtenImage(clsGlobalFunctions.NZ(Row("ID_Art"), 0), clsEnums.eReferenzArtImageType.Phaenogramm, 20016) = True Then
                                    _ListIDFields_Done.Add(clsGlobalFunctions.NZ(Row("ID_Art"), 0))
                                End If
                            End If
                        Case clsTables.tblArtenRegionMapping.ToLower
                            ' Two lookups per row read the image type and Bundesland of the row's
                            ' region from tblArtenRegion.
                            _ID_ImageType = clsGlobalFunctions.NZ(Access.DLookup(Connection, "ID_ImageType", "tblArtenRegion", "ID_ArtenRegion=" & clsGlobalFunctions.NZ(Row("ID_ArtenRegion"), 0), 0, Nothing, True), 0)
                            _ID_Bundesland = clsGlobalFunctions.NZ(Access.DLookup(Connection, "Bundesland", "tblArtenRegion", "ID_ArtenRegion=" & clsGlobalFunctions.NZ(Row("ID_ArtenRegion"), 0), 0, Nothing, True), 0)
                            ' The text key joins art, type and Bundesland, such as "40123-3-9", so
                            ' each map is rendered and uploaded once per call.
                            _ID_RegionDetail = clsGlobalFunctions.NZ(Row("ID_Art"), 0) & "-" & _ID_ImageType & "-" & _ID_Bundesland
                            If _ListIDFields_Done.Contains(_ID_RegionDetail) = False Then
                                If DoSendDataArtenImage(clsGlobalFunctions.NZ(Row("ID_Art"), 0), _ID_ImageType, _ID_Bundesland) = True Then
                                    _ListIDFields_Done.Add(_ID_RegionDetail)
                                End If
                            End If
                    End Select

                Next

            End If

            ' Steps the shared form, if one is open, once for every id in IDValues.
            If Not Me._Progress Is Nothing = True Then
                _Progress.PerformStep()
            End If
        Next


        ' Pulls the server's copy of every sent row back into the local table, using the server
        ' keys. An empty list makes that overload fall back to a cursor-based DoUpdateData of the
        ' whole table.
        DoUpdateData(TableName, IDFieldName, _ListIDValues_Referenz, False)

        ' Closes the shared form if one is still open after the upload and refresh.
        If Not Me._Progress Is Nothing = True Then
            _Progress.CloseProgress()
            Me._Progress.Dispose()
            Me._Progress = Nothing
        End If

        If Not _DataSet Is Nothing = True Then
            _DataSet.Dispose()
            _DataSet = Nothing
        End If

        Return _ReturnValue

    End Function

    ''' <summary>
    ''' Checks its input, removes art entries that must not be sent, and hands over to
    ''' DoSendDataInt. For tblArten every id whose art has a negative ID_Parent is removed from
    ''' IDValues. The caller's list object is changed in place: {5, 8} with art 8 having ID_Parent
    ''' -1 becomes {5}.
    ''' </summary>
    Public Function DoSendData(ByVal TableName As String, ByVal IDFieldName As String, ByVal IDValues As List(Of Integer)) As Boolean


        Dim _DataSet As DataSet = Nothing
        Dim _sbIDValues As New Text.StringBuilder
        Dim _ListIDValues As List(Of Integer)


        If Application.AuthServer_UserName.Trim = "" Then
            Return False
        End If
        If TableName.Trim = "" Then
            Return False
        End If
        If IDFieldName.Trim = "" Then
            Return False
        End If
        If IDValues Is Nothing = True Then
            Return False
        End If

        ' A form is opened only when none is shared already. Its range is the number of ids passed
        ' in.
        If Me.ShowProgress = True Then
            If Me._Progress Is Nothing = True Then
                Me._Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False, "MultiBaseCS Referenzlistenbearbeitung")
                With _Progress
                    .IsWithMaster = False
                    .Value = 0
                    .MinValue = 0
                    .MaxValue = IDValues.Count
                    .Increment = 1
                    .InfoText = "Änderungen werden veröffentlicht... Bitte warten..."
                    .AllowCancel = False
                    .Show(Me.MainWindow)
                End With
            End If
        End If

        Select Case TableName.Trim.ToLower
            Case clsTables.tblArten.ToLower

                '1. Alle Eigenarten aus IDValues entfernen
                _sbIDValues.Clear()
                _ListIDValues = New List(Of Integer)
                For i As Integer = 0 To IDValues.Count - 1
                    If _sbIDValues.Length > 0 Then
                        _sbIDValues.Append(",")
                    End If
                    _sbIDValues.Append(IDValues(i))
                    ' Ids are queried in IN lists of about 500 characters, and the last id flushes
                    ' the rest.
                    If _sbIDValues.Length > 500 Or i = IDValues.Count - 1 Then
                        _DataSet = Access.GetDataSet(Connection, "SELECT ID_Art AS ID_Art FROM tblArten WHERE ID_Art IN (" & _sbIDValues.ToString & ") AND (ID_Parent < 0)", CommandTimeOut, False, Nothing, True, 0)
                        _sbIDValues.Clear()
                        For Each Row As DataRow In _DataSet.Tables(0).Rows
                            _ListIDValues.Add(clsGlobalFunctions.NZ(Row("ID_Art"), 0))
                        Next
                    End If
                Next
                ' List.Remove takes out only the first match, so an id given twice stays in once.
                For Each ID_Art As Integer In _ListIDValues
                    IDValues.Remove(ID_Art)
                Next

        End Select

        ' The form is closed here, before DoSendDataInt runs.
        If Not Me._Progress Is Nothing = True Then
            _Progress.CloseProgress()
            Me._Progress.Dispose()
            Me._Progress = Nothing
        End If

        If Not _DataSet Is Nothing = True Then
            _DataSet.Dispose()
            _DataSet = Nothing
        End If

        ' The checks already done are repeated there, so DoSendDataInt can also be called on its
        ' own.
        Return DoSendDataInt(TableName, IDFieldName, IDValues)

    End Function

    ''' <summary>
    ''' Finds local reference rows that differ from the server and reloads them. It first compares
    ''' tblDeletedArten, then sends the local SUM(ID_Version) of every reference table to the
    ''' service, which returns the server sums. Each table whose sums differ is examined by
    ''' CheckCheckSumDataTable, and rows flagged Flag_DownloadQuery=1 are fetched again by key. SQL
    ''' Server Compact databases return True at once. A confirmed cancel returns False.
    ''' </summary>
    Public Function DoCheckData() As Boolean

        Dim _DataTable As DataTable = Nothing
        Dim _DataSet As DataSet = Nothing
        Dim _Tables As NORNERIO.MultiBaseCS.Tables.clsTables
        Dim _Row As Data.DataRow
        Dim _Version As Double = 0
        Dim _SQL_MaxID As String = ""
        Dim _ServerWhereClauseDeleted As String = ""
        Dim _ServerWhereClause As String = ""
        Dim _CheckSumDeleted As Double = 0
        Dim _CheckSumDeleted_Ist As Double = 0
        Dim _Count As Integer = 0
        Dim _KeyFieldName As String = ""
        Dim _ListIDValues As New List(Of Integer)

        Me._IsCanceled = False

        '0. Löschen überprüfen
        Application.ResetSumIDVersion()
        ' For SQL Server Compact the check stops here, right after ResetSumIDVersion.
        Select Case Access.DBMS(Connection)
            Case eDBMS.eSQLServerCompact
                Return True
        End Select

        _Tables = New NORNERIO.MultiBaseCS.Tables.clsTables

        Select Case Access.DBMS(Connection)
            Case eDBMS.eOracle
                _SQL_MaxID = "SELECT SUM(ID_Version) FROM tblDeletedArten WHERE Flag_Deleted=0 AND ID_Art_Old > 0"
            Case Else
                _SQL_MaxID = "SELECT SUM(CAST(ID_Version AS BigInt)) FROM tblDeletedArten WHERE Flag_Deleted=0 AND ID_Art_Old > 0"
        End Select
        ' The local sum covers only rows with Flag_Deleted=0 and ID_Art_Old > 0. A null sum
        ' becomes 0 through NZ before CDbl_DE converts it.
        _CheckSumDeleted_Ist = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(Access.ExecuteScalar(Connection, _SQL_MaxID, CommandTimeOut, Nothing, False), 0))
        ' The server sum covers keys 0 to 99999999 with no extra filter. tblDeletedArten is
        ' handled first, as the where clauses of tblArten depend on it.
        _CheckSumDeleted = Me.GetCheckSum("tblDeletedArten", "ID_Art_Old", 0, 99999999, "")

        If Not _CheckSumDeleted_Ist = _CheckSumDeleted Then
            Me.CheckCheckSumDataTable("tblDeletedArten")
        End If

        ' Request table for GetCheckSumDataTable. This code fills CheckSumIst with the local sum,
        ' and the loops below read CheckSumSoll from the returned table as the server's value.
        _DataTable = New DataTable
        _DataTable.Columns.Add(New DataColumn("TableName", Type.GetType("System.String")))
        _DataTable.Columns.Add(New DataColumn("CheckSumSoll", Type.GetType("System.Double")))
        _DataTable.Columns.Add(New DataColumn("CheckSumIst", Type.GetType("System.Double")))
        _DataTable.Columns.Add(New DataColumn("ServerWhereClause", Type.GetType("System.String")))
        _DataTable.TableName = "tblUpdates"

        For i As Integer = 0 To _Tables.Count - 1
            If _Tables.Table(i).IsReferenzDBTable = False Then
                Continue For
            End If

            If _Tables.Table(i).TableName.Trim.ToLower = clsTables.tblDeletedArten.Trim.ToLower Then
                Continue For
            End If

            Select Case Access.DBMS(Connection)
                Case eDBMS.eSQLServerCompact
                    If _Tables.Table(i).IsExcludeReferenzOnSDF = True Then
                        Continue For
                    End If
            End Select

            Select Case _Tables.Table(i).TableName.Trim.ToLower
                Case clsTables.tblArten.ToLower
                    ' tblArten excludes arts listed as old ids in tblDeletedArten, so arts that
                    ' were merged away are not counted.
                    _ServerWhereClauseDeleted = " WHERE ID_Art NOT IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0) AND Flag_Deleted=0"
                    _ServerWhereClause = " WHERE ID_Art NOT IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0) AND Flag_Deleted=0"
                Case clsTables.tblUserRefList.ToLower
                    ' The version in tblVersion row 1 decides which four ID_URef values are left
                    ' out of the sum, with 280 as the limit.
                    _Version = clsGlobalFunctions.NZ(Access.DLookup(Connection, "Version", "tblVersion", "ID=1", 0, Nothing, True), 0)
                    If _Version > 280 Then
                        _ServerWhereClauseDeleted = " WHERE NOT ID_URef IN (260,261,262,263) AND Flag_Deleted=0"
                        _ServerWhereClause = " WHERE NOT ID_URef IN (260,261,262,263) AND Flag_Deleted=0"
                    Else
                        _ServerWhereClauseDeleted = " WHERE NOT ID_URef IN (540,541,542,543) AND Flag_Deleted=0"
                        _ServerWhereClause = " WHERE NOT ID_URef IN (540,541,542,543) AND Flag_Deleted=0"
                    End If
                Case Else
                    _ServerWhereClauseDeleted = " WHERE Flag_Deleted=0"
                    _ServerWhereClause = " WHERE Flag_Deleted=0"
            End Select


            Select Case Access.DBMS(Connection)
                Case eDBMS.eOracle
                    _SQL_MaxID = "SELECT SUM(ID_Version) FROM " & _Tables.Table(i).TableName & _ServerWhereClauseDeleted
                Case Else
                    ' Cast to BigInt before summing so a large sum of Integer versions does not
                    ' overflow. The Oracle branch sums without the cast.
                    _SQL_MaxID = "SELECT SUM(CAST(ID_Version AS BigInt)) FROM " & _Tables.Table(i).TableName & _ServerWhereClauseDeleted
            End Select
            _Version = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(Access.ExecuteScalar(Connection, _SQL_MaxID, CommandTimeOut, Nothing, False), 0))
            _Row = _DataTable.NewRow
            With _Row
                .Item("TableName") = _Tables.Table(i).TableName
                ' 0 is only a starting value for CheckSumSoll. The where clause is sent along so
                ' the server sums the same rows.
                .Item("CheckSumSoll") = 0
                .Item("CheckSumIst") = _Version
                .Item("ServerWhereClause") = _ServerWhereClause
            End With
            _DataTable.Rows.Add(_Row)

        Next

        ' No Try: an exception here reaches the caller. A Nothing reply counts as nothing to do
        ' and returns True.
        _DataTable = _Referenz.GetCheckSumDataTable(_DataTable)
        If _DataTable Is Nothing = True Then
            Return True
        End If

        _Count = 0

        For Each Row As DataRow In _DataTable.Rows
            ' The sums are compared as text through NZ with "". A table counts when its sums
            ' differ, or when they match but it still has rows with Flag_DownloadQuery=1.
            If clsGlobalFunctions.NZ(Row("CheckSumSoll"), "") = clsGlobalFunctions.NZ(Row("CheckSumIst"), "") Then
                If Access.DCount(Connection, "*", clsGlobalFunctions.NZ(Row("TableName"), ""), "Flag_DownloadQuery=1", 0, Nothing, True) > 0 Then
                    _Count += 1
                End If
            Else
                _Count += 1
            End If
        Next

        ' With no table to handle, no progress form is opened and True is returned.
        If _Count = 0 Then
            If Not _DataTable Is Nothing = True Then
                _DataTable.Dispose()
                _DataTable = Nothing
            End If
            Return True
        End If

        If Me.ShowProgress = True Then
            ' The master bar counts tables. CheckCheckSumDataTable and the download loop below
            ' each step it once per table.
            Me._Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False, "MultiBaseCS Referenzlistenupdate")
            With _Progress
                .IsWithMaster = True
                .ValueMaster = 0
                .MinValueMaster = 0
                .MaxValueMaster = _Count
                .Increment = 1
                .StatusImage = Application.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Server_To_Client)
                .IsShowStatusImage = False
                .InfoText = "Referenzlisten werden geprüft... Bitte warten..."
                .AllowCancel = True
                .Show(Me.MainWindow)
            End With
        End If

        For Each Row As DataRow In _DataTable.Rows

            ' Only tables whose sums differ are examined block by block. Tables counted only for
            ' Flag_DownloadQuery are handled in the second loop.
            If clsGlobalFunctions.NZ(Row("CheckSumSoll"), "") = clsGlobalFunctions.NZ(Row("CheckSumIst"), "") Then
                Continue For
            End If

            '1. Lokale Version berechnen
            Me.CheckCheckSumDataTable(clsGlobalFunctions.NZ(Row("TableName"), ""))

            ' _IsCanceled is set inside the nested DoUpdateData calls. The form is closed here
            ' without Dispose.
            If Me._IsCanceled = True Then
                If Not Me._Progress Is Nothing = True Then
                    Me._Progress.CloseProgress()
                End If
                Me._Progress = Nothing
                If Not _DataTable Is Nothing = True Then
                    _DataTable.Dispose()
                    _DataTable = Nothing
                End If
                Return False
            End If
        Next

        '2. Download auf Neueinträge prüfen
        For i As Integer = 0 To _Tables.Count - 1
            If _Tables.Table(i).IsReferenzDBTable = False Then
                Continue For
            End If

            If _Tables.Table(i).TableName.Trim.ToLower = clsTables.tblDeletedArten.Trim.ToLower Then
                Continue For
            End If

            ' All keys still flagged for download are read. Store_Update and Store_Insert write
            ' Flag_DownloadQuery=0, so a row returned by the server leaves this list.
            _DataSet = Access.GetDataSet(Connection, "SELECT " & _Tables.Table(i).KeyFieldName & " AS " & _Tables.Table(i).KeyFieldName & " FROM " & _Tables.Table(i).TableName & " WHERE Flag_DownloadQuery=1", CommandTimeOut, False, Nothing, True, 0)
            If _DataSet Is Nothing = True Then
                Continue For
            End If

            If _DataSet.Tables(0).Rows.Count = 0 Then
                Continue For
            End If

            If Not Me._Progress Is Nothing = True Then
                _Progress.InfoText = "Referenzliste wird aktualisiert (" & _Tables.Table(i).TableName & ")... Bitte warten..."
                Me._Progress.Refresh()
            End If

            _ListIDValues.Clear()
            _KeyFieldName = _Tables.Table(i).KeyFieldName

            For Each Row As DataRow In _DataSet.Tables(0).Rows
                _ListIDValues.Add(clsGlobalFunctions.NZ(Row(_KeyFieldName), 0))
            Next

            If Not Me._Progress Is Nothing = True Then
                With _Progress
                    .MinValue = 0
                    .MaxValue = _ListIDValues.Count
                    .Value = 0
                    .Refresh()
                End With
            End If

            ' UseProgressFromCheck is True, so the shared form stays open and its cancel button is
            ' honored. Keys the server does not return are deleted locally.
            DoUpdateData(_Tables.Table(i).TableName.Trim, _Tables.Table(i).KeyFieldName, _ListIDValues, True)


            If Not _Progress Is Nothing = True Then
                _Progress.PerformStepMaster()
            End If

        Next

        If Not Me._Progress Is Nothing = True Then
            _Progress.CloseProgress()
        End If
        Me._Progress = Nothing

        If Not _DataSet Is Nothing = True Then
            _DataSet.Dispose()
            _DataSet = Nothing
        End If

        If Not _DataTable Is Nothing = True Then
            _DataTable.Dispose()
            _DataTable = Nothing
        End If

        ' Only _IsCanceled decides the result. Failed downloads of single tables do not make it
        ' False.
        If Me._IsCanceled = True Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Compares one table with the server in key blocks and reloads rows whose ID_Version differs.
    ''' _ServerWhereCount begins with AND and is appended to local conditions. _ServerWhereClause
    ''' begins with WHERE and goes to the service. On a mismatch the local (ID_Version, key) pairs
    ''' of the block are sent, and the service answers with the keys that must be reloaded. All such
    ''' keys are fetched at the end in one key-list DoUpdateData.
    ''' </summary>
    Private Sub CheckCheckSumDataTable(ByVal TableName As String)

        Dim _Tables As NORNERIO.MultiBaseCS.Tables.clsTables
        Dim _Table As NORNERIO.MultiBaseCS.Tables.clsTable
        Dim _ID_Version_Start As Integer = 0
        ' Starting at -1 makes the first block start at key 0, because each block starts at the
        ' previous end + 1.
        Dim _ID_Version_End As Integer = -1
        Dim _CheckSumTable As Double = 0
        Dim _CheckSumServer As Double = 0
        Dim _SQL_MaxID As String = ""
        Dim _DataSet As DataSet = Nothing
        Dim _sb As New System.Text.StringBuilder
        Dim _ListIDValues As New List(Of Integer)
        Dim _Items As String()
        Dim _ServerWhereCount As String = ""
        Dim _ServerWhereClause As String = ""
        Dim _RowCount As Integer = 0
        Dim _Version As Integer = 0
        ' Keys per block. A smaller value narrows the rows examined after a mismatch but needs
        ' more queries.
        Dim _DoCount As Integer = 1000


        _Tables = New NORNERIO.MultiBaseCS.Tables.clsTables
        _Table = _Tables.TableByName(TableName)
        Select Case TableName.ToString.Trim.ToLower
            Case clsTables.tblArten.ToLower
                _ServerWhereCount = " AND (ID_Art NOT IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0) AND Flag_Deleted=0)"
                _ServerWhereClause = "WHERE ID_Art NOT IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0) AND Flag_Deleted=0"
            Case clsTables.tblUserRefList.ToLower
                _Version = clsGlobalFunctions.NZ(Access.DLookup(Connection, "Version", "tblVersion", "ID=1", 0, Nothing, True), 0)
                If _Version > 280 Then
                    _ServerWhereCount = " AND NOT ID_URef IN (260,261,262,263) AND Flag_Deleted=0"
                    _ServerWhereClause = " WHERE NOT ID_URef IN (260,261,262,263) AND Flag_Deleted=0"
                Else
                    _ServerWhereCount = " AND NOT ID_URef IN (540,541,542,543) AND Flag_Deleted=0"
                    _ServerWhereClause = " WHERE NOT ID_URef IN (540,541,542,543) AND Flag_Deleted=0"
                End If
            Case Else
                _ServerWhereCount = " AND Flag_Deleted=0"
                _ServerWhereClause = " WHERE Flag_Deleted=0 "
        End Select

        ' Counts the rows under the same filter as the blocks, to set the progress range. It is
        ' counted again per block below.
        _RowCount = Access.DCount(Connection, "*", TableName, "1=1 " & _ServerWhereCount, CommandTimeOut, Nothing, True)
        If Not _Progress Is Nothing = True Then
            With _Progress
                ' One master step per examined table, which matches the count DoCheckData used for
                ' the master range.
                .PerformStepMaster()
                .InfoText = "Prüfe Tabelle: " & TableName
                .MinValue = 0
                .MaxValue = _RowCount
                .Value = 0
                .Refresh()
                .AllowCancel = True
            End With
        End If

        ' Walks the table in key blocks of _DoCount keys and compares the local sum of ID_Version
        ' per block with the server's sum. Only blocks that differ are examined row by row. For
        ' example, with keys 1 to 5000 and _DoCount 1000, the first block is 0 to 1000 and the
        ' next is 1001 to 2000.
        Do
            _ID_Version_Start = _ID_Version_End + 1

            ' The block end is the largest of the next _DoCount keys from the start on. This query
            ' ignores Flag_Deleted, so deleted rows still count towards the block size.
            Select Case Access.DBMS(Connection)
                Case eDBMS.eOracle
                    _ID_Version_End = clsGlobalFunctions.NZ(Access.ExecuteScalar(Connection, "SELECT MAX(B." & _Table.KeyFieldName & ") FROM (SELECT A." & _Table.KeyFieldName & " FROM (SELECT " & _Table.KeyFieldName & " FROM " & TableName & " WHERE " & _Table.KeyFieldName & " >= " & _ID_Version_Start & " ORDER BY " & _Table.KeyFieldName & ") A WHERE ROWNUM < " & _DoCount + 1 & ") B", CommandTimeOut, Nothing, True), 0)
                Case eDBMS.ePostgreSQL
                    _ID_Version_End = clsGlobalFunctions.NZ(Access.ExecuteScalar(Connection, "SELECT MAX(A." & _Table.KeyFieldName & ") FROM (SELECT " & _Table.KeyFieldName & " FROM " & TableName & " WHERE " & _Table.KeyFieldName & " >= " & _ID_Version_Start & " ORDER BY " & _Table.KeyFieldName & " LIMIT " & _DoCount & ") A", CommandTimeOut, Nothing, True), 0)
                Case Else
                    _ID_Version_End = clsGlobalFunctions.NZ(Access.ExecuteScalar(Connection, "SELECT MAX(A." & _Table.KeyFieldName & ") FROM (SELECT TOP (" & _DoCount & ") " & _Table.KeyFieldName & " FROM " & TableName & " WHERE " & _Table.KeyFieldName & " >= " & _ID_Version_Start & " ORDER BY " & _Table.KeyFieldName & ") A", CommandTimeOut, Nothing, True), 0)
            End Select

            ' No key lies at or above the start, so the scalar came back empty and NZ turned it into 0.
            ' This last block takes every key above the start and is not bounded. An empty table
            ' never enters this branch: it checks BETWEEN 0 AND 0 once and then leaves the loop.
            If _ID_Version_Start > 0 And _ID_Version_End = 0 Then
                Select Case Access.DBMS(Connection)
                    Case eDBMS.eOracle
                        _SQL_MaxID = "SELECT SUM(ID_Version) FROM " & TableName & " WHERE " & _Table.KeyFieldName & " > " & _ID_Version_Start & _ServerWhereCount
                    Case Else
                        _SQL_MaxID = "SELECT SUM(CAST(ID_Version AS BigInt)) FROM " & TableName & " WHERE " & _Table.KeyFieldName & " > " & _ID_Version_Start & _ServerWhereCount
                End Select
                ' The open-ended last block does not move the bar, because its rows are not
                ' counted.
                _RowCount = 0
            Else
                Select Case Access.DBMS(Connection)
                    Case eDBMS.eOracle
                        _SQL_MaxID = "SELECT SUM(ID_Version) FROM " & TableName & " WHERE " & _Table.KeyFieldName & " BETWEEN " & _ID_Version_Start & " AND " & _ID_Version_End & _ServerWhereCount
                    Case Else
                        _SQL_MaxID = "SELECT SUM(CAST(ID_Version AS BigInt)) FROM " & TableName & " WHERE " & _Table.KeyFieldName & " BETWEEN " & _ID_Version_Start & " AND " & _ID_Version_End & _ServerWhereCount
                End Select
                ' The rows of this block are counted so the bar moves by rows, not by blocks.
                _RowCount = Access.DCount(Connection, "*", TableName, _Table.KeyFieldName & " BETWEEN " & _ID_Version_Start & " AND " & _ID_Version_End & _ServerWhereCount, CommandTimeOut, Nothing, True)
            End If
            ' _CheckSumServer is summed from the local connection, while _CheckSumTable comes from
            ' the service for the same key range and filter.
            _CheckSumServer = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(Access.ExecuteScalar(Connection, _SQL_MaxID, CommandTimeOut, Nothing, False), 0))
            _CheckSumTable = GetCheckSum(TableName, _Table.KeyFieldName, _ID_Version_Start, _ID_Version_End, _ServerWhereClause)

            If Not _CheckSumServer = _CheckSumTable Then

                '1. IDVersions aus dieser Tabelle holen
                If _ID_Version_Start > 0 And _ID_Version_End = 0 Then
                    ' Lists the local rows of the block that differs, with their version and key.
                    _SQL_MaxID = "SELECT ID_Version," & _Table.KeyFieldName & " FROM " & TableName & " WHERE " & _Table.KeyFieldName & " > " & _ID_Version_Start & _ServerWhereCount
                Else
                    _SQL_MaxID = "SELECT ID_Version," & _Table.KeyFieldName & " FROM " & TableName & " WHERE " & _Table.KeyFieldName & " BETWEEN " & _ID_Version_Start & " AND " & _ID_Version_End & _ServerWhereCount
                End If
                _DataSet = Access.GetDataSet(Connection, _SQL_MaxID, CommandTimeOut, False, Nothing, True, 0)
                _sb.Clear()
                For Each Row As DataRow In _DataSet.Tables(0).Rows
                    If _sb.Length > 0 Then
                        _sb.Append(",")
                    End If
                    ' Each pair is quoted as 'version|key', so version 17 with key 4005 gives
                    ' '17|4005', and pairs are joined with commas.
                    _sb.Append("'")
                    _sb.Append(clsGlobalFunctions.NZ(Row("ID_Version"), 0))
                    _sb.Append("|")
                    _sb.Append(clsGlobalFunctions.NZ(Row(_Table.KeyFieldName), 0))
                    _sb.Append("'")
                Next

                ' The reply is a comma-separated list of keys. The variable _SQL_MaxID is reused
                ' to hold it.
                _SQL_MaxID = _Referenz.GetIDValueListFromIDVersionNotExists(TableName, _Table.KeyFieldName, _ID_Version_Start, _ID_Version_End, _sb.ToString, _ServerWhereClause)

                _Items = _SQL_MaxID.Split(New Char() {","c})

                For Each _Item As String In _Items
                    ' Empty or non-numeric parts, such as from an empty reply, are skipped. Each
                    ' remaining text is converted to Integer when added.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_Item) = False Then
                        Continue For
                    End If
                    _ListIDValues.Add(_Item)
                Next

            End If
            If Not _Progress Is Nothing = True Then
                _Progress.Value = _Progress.Value + _RowCount
            End If

            ' Leaves after the open-ended last block, and also after the first block of an empty
            ' table, where the end stays 0.
            If _ID_Version_End = 0 Then
                Exit Do
            End If

        Loop

        ' Keys from all blocks were gathered, so the table is reloaded in one call that reuses the
        ' shared progress form.
        If _ListIDValues.Count > 0 Then
            If Not _Progress Is Nothing = True Then
                With _Progress
                    .InfoText = "Aktualisiere Tabelle: " & TableName
                    .MinValue = 0
                    .MaxValue = _ListIDValues.Count
                    .Value = 0
                    .Refresh()
                End With
            End If

            DoUpdateData(TableName, _Table.KeyFieldName, _ListIDValues, True)
        End If

        If Not _DataSet Is Nothing = True Then
            _DataSet.Dispose()
            _DataSet = Nothing
        End If


    End Sub

    ''' <summary>
    ''' Builds the download cursor of each reference table and asks the service how many rows lie
    ''' beyond it. A table is included only if it exists locally, matches TableName when one is
    ''' given, and is not excluded on SQL Server Compact. Without Force the cursor is the local
    ''' maximum ID_Version and the largest key with that version. Force sends (0, 0), so the whole
    ''' table is loaded again. If the service call fails, an empty list is returned.
    ''' </summary>
    Private Function GetUpdateData(Optional ByVal TableName As String = "", Optional ByVal Force As Boolean = False) As List(Of clsReferenzTableData)

        Dim _Tables As NORNERIO.MultiBaseCS.Tables.clsTables
        Dim _oData As clsReferenzTableData
        Dim _DataTable As DataTable = Nothing
        Dim _Row As Data.DataRow
        Dim _LastID As Integer = 0

        _UpdateData = Nothing

        _DataTable = New DataTable
        _DataTable.Columns.Add(New DataColumn("TableName", Type.GetType("System.String")))
        _DataTable.Columns.Add(New DataColumn("TableCaption", Type.GetType("System.String")))
        _DataTable.Columns.Add(New DataColumn("IDFieldName", Type.GetType("System.String")))
        _DataTable.Columns.Add(New DataColumn("LastIDVersion", Type.GetType("System.Int32")))
        _DataTable.Columns.Add(New DataColumn("LastIDValue", Type.GetType("System.Int32")))
        _DataTable.Columns.Add(New DataColumn("GetCount", Type.GetType("System.Int32")))
        _DataTable.Columns.Add(New DataColumn("UpdateFlagVisible", Type.GetType("System.Boolean")))
        _DataTable.TableName = "tblUpdates"

        _UpdateData = New List(Of clsReferenzTableData)

        _Tables = New NORNERIO.MultiBaseCS.Tables.clsTables
        For i As Integer = 0 To _Tables.Count - 1
            If _Tables.Table(i).IsReferenzDBTable = False Then
                Continue For
            End If

            Select Case Access.DBMS(Connection)
                Case eDBMS.eSQLServerCompact
                    If _Tables.Table(i).IsExcludeReferenzOnSDF = True Then
                        Continue For
                    End If
            End Select

            If TableName.Trim <> "" Then
                If TableName.Trim.ToLower <> _Tables.Table(i).TableName.Trim.ToLower Then
                    Continue For
                End If
            End If
            If Application.NetObjects.Access.ExistTable(Connection, _Tables.Table(i).TableName, Nothing, False) = False Then
                Continue For
            End If

            _Row = _DataTable.NewRow
            With _Row
                .Item("TableName") = _Tables.Table(i).TableName
                .Item("TableCaption") = _Tables.Table(i).Caption
                .Item("IDFieldName") = _Tables.Table(i).KeyFieldName
                If Force = False Then
                    ' For a table whose maximum version is 350, held by key 4711, the cursor
                    ' becomes (350, 4711). An empty table gives 0, which is sent as -1.
                    _LastID = Access.DMax(Connection, "ID_Version", _Tables.Table(i).TableName, "", CommandTimeOut, Nothing, True)
                    If _LastID = 0 Then
                        _LastID = -1
                    End If
                Else
                    _LastID = 0
                End If
                .Item("LastIDVersion") = _LastID
                If Force = False Then
                    ' The key lookup uses the version found above, so an empty table looks up
                    ' ID_Version=-1, finds nothing and also gets -1.
                    _LastID = Access.DMax(Connection, _Tables.Table(i).KeyFieldName.Trim, _Tables.Table(i).TableName, "ID_Version=" & _LastID, CommandTimeOut, Nothing, True)
                    If _LastID = 0 Then
                        _LastID = -1
                    End If
                Else
                    _LastID = 0
                End If

                ' True unless Flag_Visible is among the table's editable fields.
                .Item("UpdateFlagVisible") = True
                For Each _Field As String In _Tables.Table(i).EditableFields
                    Select Case _Field.Trim.ToLower
                        Case clsTables.Table_Field_Access.Flag_Visible.ToLower
                            .Item("UpdateFlagVisible") = False
                            Exit For
                    End Select
                Next


                .Item("LastIDValue") = _LastID
                .Item("GetCount") = 0
            End With

            _DataTable.Rows.Add(_Row)

        Next

        Try
            ' The service fills GetCount with the number of rows after the cursor. Any exception
            ' leaves the returned list empty.
            _DataTable = _Referenz.GetCountDataTable(_DataTable)
        Catch ex As Exception
            _DataTable = Nothing
        End Try

        If Not _DataTable Is Nothing = True Then
            For Each Row As DataRow In _DataTable.Rows
                _oData = New clsReferenzTableData
                With _oData
                    ' Each entry gets Connection, so later writes through this entry use the same
                    ' database.
                    .Connection = Connection
                    .IDFieldName = clsGlobalFunctions.NZ(Row("IDFieldName"), "")
                    .TableName = clsGlobalFunctions.NZ(Row("TableName"), "")
                    .TableCaption = clsGlobalFunctions.NZ(Row("TableCaption"), "")
                    .LastIDVersion = clsGlobalFunctions.NZ(Row("LastIDVersion"), 0)
                    .LastIDValue = clsGlobalFunctions.NZ(Row("LastIDValue"), 0)
                    .CountNewItems = clsGlobalFunctions.NZ(Row("GetCount"), 0)
                    .UpdateFlagVisible = clsGlobalFunctions.NZ(Row("UpdateFlagVisible"), 0)
                End With
                _UpdateData.Add(_oData)
            Next
        End If

        If Not _DataTable Is Nothing = True Then
            _DataTable.Dispose()
            _DataTable = Nothing
        End If

        Return _UpdateData


    End Function

    ''' <summary>
    ''' Builds and runs one UPDATE for an existing row. The first pass finds the key literal:
    ''' numeric keys as they are, GUIDs through FormatGUID. The second pass builds SET: Art_User,
    ''' Flag_Visible and the key are skipped, Flag_Sync becomes 1, Flag_DownloadQuery becomes 0, and
    ''' other columns are written only if the downloaded row has them. Returns True when at least
    ''' one row was changed.
    ''' </summary>
    Private Function DoUpdateData_Store_Update(ByVal oData As clsReferenzTableData, ByVal oRow As DataRow, ByVal oDBMS As eDBMS, ByVal MemoFields As List(Of String), ByVal UnicodeFields As List(Of String)) As Boolean

        Dim _SQL As String
        Dim _UpdateSQL As New System.Text.StringBuilder
        Dim _ID_Row As String = ""
        Dim _Value As String

        ' The columns come from oData.Columns. The downloaded row may hold fewer, and those are
        ' checked below.
        For Each _Column As Data.DataColumn In oData.Columns
            Select Case _Column.ColumnName.Trim.ToLower
                Case oData.IDFieldName.Trim.ToLower
                    If Access.IsColumnNumeric(_Column) = True Then
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "")) = True Then
                            _ID_Row = clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "")
                        End If
                    ElseIf Access.IsColumnGUID(_Column) Then
                        If clsGlobalFunctions.IsGUID(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString) Then
                            _ID_Row = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString, Connection, ",", True)
                        End If
                    End If
            End Select
        Next

        For Each _Column As Data.DataColumn In oData.Columns
            Select Case _Column.ColumnName.Trim.ToLower
                ' Flag_Visible is not part of the UPDATE, so an existing row keeps its local
                ' visibility.
                Case "Art_User".ToLower, clsTables.Table_Field_Access.Flag_Visible.ToLower
                    Continue For
                Case clsTables.Table_Field_Access.Flag_Deleted.ToLower
                    If _UpdateSQL.Length > 0 Then
                        _UpdateSQL.Append(",")
                    End If
                    Select Case clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString.Trim.ToLower
                        ' Flag values are normalized to 1 for "1", "true", "ja" or "on", in any
                        ' case, and to 0 for anything else, including null.
                        Case "1", "true", "ja", "on"
                            _UpdateSQL.Append("Flag_Deleted=1")
                        Case Else
                            _UpdateSQL.Append("Flag_Deleted=0")
                    End Select
                Case oData.IDFieldName.Trim.ToLower
                    Continue For
                Case clsTables.Table_Field_Access.Flag_Sync.ToLower
                    If _UpdateSQL.Length > 0 Then
                        _UpdateSQL.Append(",")
                    End If
                    _UpdateSQL.Append("Flag_Sync=1")
                Case clsTables.Table_Field_Access.Flag_DownloadQuery.ToLower
                    If _UpdateSQL.Length > 0 Then
                        _UpdateSQL.Append(",")
                    End If
                    _UpdateSQL.Append("Flag_DownloadQuery=0")
                Case Else
                    If oRow.Table.Columns.Contains(_Column.ColumnName) = False Then
                        Continue For
                    End If

                    If _UpdateSQL.Length > 0 Then
                        _UpdateSQL.Append(",")
                    End If

                    _UpdateSQL.Append(_Column.ColumnName & "=")
                    If Access.IsColumnBoolean(_Column, oDBMS) Then
                        Select Case clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString.Trim.ToLower
                            Case "1", "true", "ja", "on"
                                _UpdateSQL.Append("1")
                            Case Else
                                _UpdateSQL.Append("0")
                        End Select
                    ElseIf Access.IsColumnNumeric(_Column) = True Then
                        ' A decimal comma is turned into a dot, so "12,5" is written as 12.5. A
                        ' value that is not a number becomes NULL.
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString.Replace(",", ".")) = True Then
                            _UpdateSQL.Append(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString.Replace(",", "."))
                        Else
                            _UpdateSQL.Append("NULL")
                        End If

                    ElseIf Access.IsColumnGUID(_Column) Then
                        If clsGlobalFunctions.IsGUID(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString) = True Then
                            _UpdateSQL.Append(clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString, Connection, ",", True))
                        Else
                            _UpdateSQL.Append("NULL")
                        End If
                    ElseIf Access.IsColumnDate(_Column) Then
                        If IsDate(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString) Then
                            _UpdateSQL.Append(clsGlobalFunctions.FormatDate(CDate(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString), Connection, True))
                        Else
                            _UpdateSQL.Append("NULL")
                        End If
                    Else
                        Select Case _Column.ColumnName.Trim.ToLower
                            ' SQL text columns pass True as the last FormatValue argument, which
                            ' the other text columns pass as False. The Unicode flag comes from
                            ' the table's Unicode field list.
                            Case clsTables.Table_Field_Access.sSQLAccess.ToLower, clsTables.Table_Field_Access.sSQLServer.ToLower, clsTables.Table_Field_Access.sSQLOracle.ToLower, clsTables.Table_Field_Access.sSQLPostgreSQL.ToLower, clsTables.Table_Field_Access.sSQLMySQL.ToLower
                                _Value = clsGlobalFunctions.FormatValue(oRow(_Column.ColumnName).ToString, True, False, "", oDBMS, UnicodeFields.Contains(_Column.ColumnName.Trim.ToUpper), False, True)
                            Case Else
                                _Value = clsGlobalFunctions.FormatValue(oRow(_Column.ColumnName).ToString, True, False, "", oDBMS, UnicodeFields.Contains(_Column.ColumnName.Trim.ToUpper), False, False)
                        End Select

                        Select Case oDBMS
                            Case eDBMS.eOracle
                                ' On Oracle a memo value over 4000 characters is written as ''
                                ' first. The full text is queued with OracleUpdateCLOB_Add under
                                ' the row's key condition.
                                If MemoFields.Contains(_Column.ColumnName.ToUpper) And _Value.Length > 4000 Then
                                    _Value = "''"
                                    Functions.OracleUpdateCLOB_Add(oData.TableName, _Column.ColumnName, oRow(_Column.ColumnName).ToString.Replace("'", "''"), oData.IDFieldName & "=" & _ID_Row)
                                End If
                        End Select
                        _UpdateSQL.Append(_Value)
                    End If
            End Select
        Next

        _SQL = "UPDATE " & oData.TableName & " SET " & _UpdateSQL.ToString & " WHERE " & oData.IDFieldName & "=" & _ID_Row
        ' An UPDATE that changes no row returns False. In DoUpdateData_Store that ends the page
        ' without moving the cursor past this row.
        If Access.Execute(Connection, _SQL, CommandTimeOut, Nothing, True) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Builds one INSERT from the same column rules as DoUpdateData_Store_Update. The key column is
    ''' not skipped here, so the row is stored under the server's key. Flag_Sync and Flag_Visible
    ''' are both set to 1 and Flag_DownloadQuery to 0. Only Art_User is left out.
    ''' </summary>
    Private Function DoUpdateData_Store_Insert(ByVal oData As clsReferenzTableData, ByVal oRow As DataRow, ByVal oDBMS As eDBMS, ByVal MemoFields As List(Of String), ByVal UnicodeFields As List(Of String)) As Boolean

        Dim _SQL As String
        Dim _ReplaceSQL As New System.Text.StringBuilder
        Dim _ValueSQL As New System.Text.StringBuilder
        Dim _Value As String
        Dim _ID_Row As String = ""

        ' The key literal is needed only for the Oracle CLOB queue below, as an INSERT has no
        ' WHERE clause.
        For Each _Column As Data.DataColumn In oData.Columns
            Select Case _Column.ColumnName.Trim.ToLower
                Case oData.IDFieldName.Trim.ToLower
                    If Access.IsColumnNumeric(_Column) = True Then
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "")) = True Then
                            _ID_Row = clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "")
                        End If
                    ElseIf Access.IsColumnGUID(_Column) Then
                        If clsGlobalFunctions.IsGUID(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString) Then
                            _ID_Row = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString, Connection, ",", True)
                        End If
                    End If
            End Select
        Next

        For Each _Column As Data.DataColumn In oData.Columns
            Select Case _Column.ColumnName.Trim.ToLower
                Case "Art_User".ToLower
                    Continue For
                Case clsTables.Table_Field_Access.Flag_Sync.ToLower, clsTables.Table_Field_Access.Flag_Visible.ToLower
                    If _ReplaceSQL.Length > 0 Then
                        _ReplaceSQL.Append(",")
                    End If
                    _ReplaceSQL.Append(_Column.ColumnName)
                    If _ValueSQL.Length > 0 Then
                        _ValueSQL.Append(",")
                    End If
                    _ValueSQL.Append("1")
                Case clsTables.Table_Field_Access.Flag_DownloadQuery.ToLower
                    If _ReplaceSQL.Length > 0 Then
                        _ReplaceSQL.Append(",")
                    End If
                    _ReplaceSQL.Append(_Column.ColumnName)
                    If _ValueSQL.Length > 0 Then
                        _ValueSQL.Append(",")
                    End If
                    _ValueSQL.Append("0")
                Case clsTables.Table_Field_Access.Flag_Deleted.ToLower
                    If _ReplaceSQL.Length > 0 Then
                        _ReplaceSQL.Append(",")
                    End If
                    _ReplaceSQL.Append("Flag_Deleted")
                    If _ValueSQL.Length > 0 Then
                        _ValueSQL.Append(",")
                    End If
                    Select Case clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString.Trim.ToLower
                        Case "1", "true", "ja", "on"
                            _ValueSQL.Append("1")
                        Case Else
                            _ValueSQL.Append("0")
                    End Select
                Case Else
                    ' Columns the downloaded row does not have are left out of both lists, so the
                    ' database fills its defaults.
                    If oRow.Table.Columns.Contains(_Column.ColumnName) = False Then
                        Continue For
                    End If

                    If _ReplaceSQL.Length > 0 Then
                        _ReplaceSQL.Append(",")
                    End If
                    _ReplaceSQL.Append(_Column.ColumnName)
                    If _ValueSQL.Length > 0 Then
                        _ValueSQL.Append(",")
                    End If

                    If Access.IsColumnBoolean(_Column, oDBMS) Then
                        Select Case clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString.Trim.ToLower
                            Case "1", "true", "ja", "on"
                                _ValueSQL.Append("1")
                            Case Else
                                _ValueSQL.Append("0")
                        End Select
                    ElseIf Access.IsColumnNumeric(_Column) = True Then
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString.Replace(",", ".")) = True Then
                            _ValueSQL.Append(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString.Replace(",", "."))
                        Else
                            _ValueSQL.Append("NULL")
                        End If

                    ElseIf Access.IsColumnGUID(_Column) Then
                        If clsGlobalFunctions.IsGUID(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString) Then
                            _ValueSQL.Append(clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString, Connection, ",", True))
                        Else
                            _ValueSQL.Append("NULL")
                        End If
                    ElseIf Access.IsColumnDate(_Column) Then
                        If IsDate(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString) = True Then
                            _ValueSQL.Append(clsGlobalFunctions.FormatDate(CDate(clsGlobalFunctions.NZ(oRow(_Column.ColumnName), "").ToString), Connection, True))
                        Else
                            _ValueSQL.Append("NULL")
                        End If
                    Else
                        Select Case _Column.ColumnName.Trim.ToLower
                            Case clsTables.Table_Field_Access.sSQLAccess.ToLower, clsTables.Table_Field_Access.sSQLServer.ToLower, clsTables.Table_Field_Access.sSQLOracle.ToLower, clsTables.Table_Field_Access.sSQLPostgreSQL.ToLower, clsTables.Table_Field_Access.sSQLMySQL.ToLower
                                _Value = clsGlobalFunctions.FormatValue(oRow(_Column.ColumnName).ToString, True, False, "", oDBMS, UnicodeFields.Contains(_Column.ColumnName.Trim.ToUpper), False, True)
                            Case Else
                                _Value = clsGlobalFunctions.FormatValue(oRow(_Column.ColumnName).ToString, True, False, "", oDBMS, UnicodeFields.Contains(_Column.ColumnName.Trim.ToUpper), False, False)
                        End Select

                        Select Case oDBMS
                            Case eDBMS.eOracle
                                ' As in Store_Update, a long Oracle memo value is inserted as ''
                                ' and queued under the new row's key.
                                If MemoFields.Contains(_Column.ColumnName.ToUpper) And _Value.Length > 4000 Then
                                    _Value = "''"
                                    Functions.OracleUpdateCLOB_Add(oData.TableName, _Column.ColumnName, oRow(_Column.ColumnName).ToString.Replace("'", "''"), oData.IDFieldName & "=" & _ID_Row)
                                End If
                        End Select
                        _ValueSQL.Append(_Value)
                    End If
            End Select
        Next

        ' Both lists are built in the same loop, so names and values stay in the same order.
        _SQL = "INSERT INTO " & oData.TableName & " (" & _ReplaceSQL.ToString & ") VALUES (" & _ValueSQL.ToString & ")"

        If Access.Execute(Connection, _SQL, CommandTimeOut, Nothing, True) > 0 Then
            Return True
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' Writes one downloaded page and moves the cursor in oData forward after each stored row, so
    ''' the next GetDataFromIDVersion call continues after the last row written. Returns False
    ''' for a missing or empty page, when no columns are known, or when a row cannot be written.
    ''' </summary>
    Private Function DoUpdateData_Store(ByRef oData As clsReferenzTableData, ByVal oDatasetSource As DataSet) As Boolean

        Dim _ReturnValue As Boolean
        Dim _ID_Version As Integer
        Dim _MemoFields As List(Of String)
        Dim _UnicodeFields As List(Of String)
        Dim _DBMS As eDBMS

        If oDatasetSource Is Nothing = True Then
            Return False
        End If

        If oDatasetSource.Tables(0).Rows.Count = 0 Then
            Return False
        End If

        If oData.Columns Is Nothing = True Then
            Return False
        End If

        ' OracleUpdateCLOB_DoWork is called before the rows and again after them, around the
        ' Store_Update and Store_Insert calls that queue long Oracle memo values.
        Functions.OracleUpdateCLOB_DoWork(Connection, 0, Nothing)

        _MemoFields = oData.Table.MemoFields_Upper
        _UnicodeFields = oData.Table.UnicodeFields_Upper
        _DBMS = Access.DBMS(Connection)

        For Each _Row As DataRow In oDatasetSource.Tables(0).Rows
            If Not _Progress Is Nothing = True Then
                _Progress.PerformStep()
                If _Progress.IsCancelClicked = True Then
                    If MessageBox.Show("Möchten Sie die Aktualisierung der Referenzlisten wirklich abbrechen?", "MultiBaseCS", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ' A confirmed cancel returns True, not False, so the caller goes on to its
                        ' _IsCanceled check and stops. The cursor stays at the last row stored.
                        _IsCanceled = True
                        Return True
                    Else
                        _Progress.IsCancelClicked = False
                    End If
                End If
            End If


            ' This value is the row's key from IDFieldName, whatever the variable is named. A null
            ' or 0 key is skipped without writing.
            _ID_Version = clsGlobalFunctions.NZ(_Row(oData.IDFieldName), 0)
            If _ID_Version = 0 Then
                Continue For
            Else

                ' An existing key decides between UPDATE and INSERT, as checked by
                ' Contains_ID_Value.
                If oData.Contains_ID_Value(_ID_Version) = True Then
                    _ReturnValue = DoUpdateData_Store_Update(oData, _Row, _DBMS, _MemoFields, _UnicodeFields)
                Else
                    _ReturnValue = DoUpdateData_Store_Insert(oData, _Row, _DBMS, _MemoFields, _UnicodeFields)
                End If
                ' One failed write aborts the rest of the page. The cursor still points at the
                ' last row written, so the next call can start again from there.
                If _ReturnValue = False Then
                    Return False
                End If
                ' The cursor moves after each stored row. Key 4712 with version 351 makes the next
                ' request start after (351, 4712).
                oData.LastIDValue = clsGlobalFunctions.NZ(_Row(oData.IDFieldName), 0)
                oData.LastIDVersion = clsGlobalFunctions.NZ(_Row("ID_Version"), 0)

            End If

        Next

        Functions.OracleUpdateCLOB_DoWork(Connection, 0, Nothing)

        Return True

    End Function

    ''' <summary>
    ''' Returns -1 for an empty list, 1 as soon as one table has new rows, and 0 otherwise. Callers
    ''' skip work when the result is below 1.
    ''' </summary>
    Public Function HasUpdates(ByVal UpdataData As List(Of clsReferenzTableData)) As Integer

        If UpdataData.Count = 0 Then
            Return -1
        End If

        For Each _oData As clsReferenzTableData In UpdataData
            ' Keeps the window responsive while the list is walked.
            System.Windows.Forms.Application.DoEvents()
            If _oData.CountNewItems > 0 Then
                Return 1
            End If
        Next

        Return 0

    End Function

    ''' <summary>
    ''' Counts the tables with new rows. DoUpdateData uses this as the range of its master bar.
    ''' </summary>
    Public Function HasUpdatesTableCount(ByVal UpdataData As List(Of clsReferenzTableData)) As Integer

        Dim _Count As Integer = 0

        If UpdataData.Count = 0 Then
            Return 0
        End If

        For Each _oData As clsReferenzTableData In UpdataData
            If _oData.CountNewItems > 0 Then
                _Count += 1
            End If
        Next

        Return _Count

    End Function

    ''' <summary>
    ''' Reloads each named table from scratch. GetUpdateData with Force asks from cursor (0, 0), so
    ''' every server row is downloaded again page by page and stored over the local one. Only the
    ''' first entry returned for a name is used. Each table ends by purging its soft-deleted rows.
    ''' An empty list returns True without a form.
    ''' </summary>
    Public Function DoResetData(ByVal TableNames As List(Of String)) As Boolean


        Dim _oUpdateData As List(Of clsReferenzTableData)
        Dim _oData As clsReferenzTableData
        Dim _DataSet As Data.DataSet = Nothing
        Dim _ID_Version_Deleted As Integer = 0
        Dim _DoCount As Integer = 1000

        If TableNames.Count = 0 Then
            Return True
        End If

        Me._IsCanceled = False

        If Me.ShowProgress = True Then
            _Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False, "MultiBaseCS Referenzlistenupdate")
            With _Progress
                .IsWithMaster = True
                .MinValueMaster = 0
                .MaxValueMaster = TableNames.Count
                .ValueMaster = 0
                .Value = 0
                .MinValue = 0
                .MaxValue = 100
                .Increment = 1
                .IncrementMaster = 1
                .StatusImage = Application.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Server_To_Client)
                .IsShowStatusImage = False
                .InfoText = "Referenzlisten werden neu geladen... Bitte warten..."
                .AllowCancel = True
                .Show(Me.MainWindow)
            End With
        End If

        For Each _TableName As String In TableNames

            _oUpdateData = GetUpdateData(_TableName, True)
            ' A table the server reports no rows for, or one that does not exist locally, is
            ' skipped without touching the master bar.
            If HasUpdates(_oUpdateData) < 1 Then
                Continue For
            End If
            _oData = _oUpdateData(0)

            If Not _Progress Is Nothing = True Then
                With _Progress
                    .PerformStepMaster()
                    .Value = 0
                    .MinValue = 0
                    .MaxValue = _oData.CountNewItems
                    .InfoText = "Lade Tabelle: " & _oData.TableName
                    .Refresh()
                    .AllowCancel = True
                End With
            End If

            ' Rows per page: 100 for tblGeographicItems, 5000 for tblFFHLRTArten, 1000 for the
            ' rest.
            Select Case _oData.TableName.Trim.ToLower
                Case clsTables.tblGeographicItems.ToLower
                    _DoCount = 100
                Case clsTables.tblFFHLRTArten.ToLower
                    _DoCount = 5000
                Case Else
                    _DoCount = 1000
            End Select


            Do
                ' Each page starts at the cursor that DoUpdateData_Store advanced while storing
                ' the previous page.
                _DataSet = _Referenz.GetDataFromIDVersion(_oData.TableName, _oData.IDFieldName, _oData.LastIDVersion, _oData.LastIDValue, _DoCount)
                If _DataSet Is Nothing = True Then
                    Exit Do
                End If
                If _DataSet.Tables(0).Rows.Count = 0 Then
                    Exit Do
                End If

                If DoUpdateData_Store(_oData, _DataSet) = False Then
                    '--> Fehler
                    Exit Do
                End If
                If Me._IsCanceled = True Then
                    Exit Do
                End If
            Loop


            '10. Datensätze löschen, welche das Flag_Deleted gesetzt sind
            _ID_Version_Deleted = Access.DMax(Connection, "ID_Version", _oData.TableName, "", CommandTimeOut, Nothing, True)
            ' Rows flagged deleted are removed only below the highest version, so with a maximum
            ' of 900 the row holding 900 stays. The next GetUpdateData cursor therefore still
            ' starts from it.
            Access.Execute(Connection, "DELETE FROM " & _oData.TableName & " WHERE Flag_Deleted=1 AND ID_Version < " & _ID_Version_Deleted, CommandTimeOut, Nothing, True)


            If Me._IsCanceled = True Then
                Exit For
            End If
        Next

        If Not Me._Progress Is Nothing = True Then
            _Progress.CloseProgress()
            Me._Progress.Dispose()
        End If
        Me._Progress = Nothing

        If Not _DataSet Is Nothing = True Then
            _DataSet.Dispose()
            _DataSet = Nothing
        End If

        If Me._IsCanceled = True Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Downloads, for every reference table or only for TableName, the rows beyond the local
    ''' cursor. HasUpdates below 1 returns True with no form. Each table with new rows is paged in
    ''' blocks of 100 for tblGeographicItems or 1000 otherwise, until an empty or failed page or a
    ''' cancel, and then purged of soft-deleted rows. Force reloads from (0, 0) as in DoResetData.
    ''' </summary>
    Public Function DoUpdateData(Optional ByVal TableName As String = "", Optional ByVal Force As Boolean = False) As Boolean


        Dim _oUpdateData As List(Of clsReferenzTableData)
        Dim _oData As clsReferenzTableData
        Dim _DataSet As Data.DataSet = Nothing
        Dim _ID_Version_Deleted As Integer = 0
        Dim _DoCount As Integer = 1000

        Me._IsCanceled = False

        _oUpdateData = GetUpdateData(TableName, Force)
        If HasUpdates(_oUpdateData) < 1 Then
            Return True
        End If


        If Me.ShowProgress = True Then
            _Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False, "MultiBaseCS Referenzlistenupdate")
            With _Progress
                .IsWithMaster = True
                .MinValueMaster = 0
                ' The master range counts only tables with new rows, which matches the tables the
                ' loop below handles.
                .MaxValueMaster = HasUpdatesTableCount(_oUpdateData)
                .ValueMaster = 0
                .Value = 0
                .MinValue = 0
                .MaxValue = 100
                .Increment = 1
                .IncrementMaster = 1
                .StatusImage = Application.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Server_To_Client)
                .IsShowStatusImage = False
                .InfoText = "Referenzlisten werden aktualisiert... Bitte warten..."
                .AllowCancel = True
                .Show(Me.MainWindow)
            End With
        End If

        Me._IsCanceled = False


        For Each _oData In _oUpdateData
            ' Tables without new rows are skipped, so the master bar moves once per handled table.
            If _oData.CountNewItems = 0 Then
                Continue For
            End If

            If Not _Progress Is Nothing = True Then
                With _Progress
                    .PerformStepMaster()
                    .InfoText = "Aktualisiere Tabelle: " & _oData.TableName
                    .Value = 0
                    .MinValue = 0
                    .MaxValue = _oData.CountNewItems
                    .Refresh()
                    .AllowCancel = True
                End With
            End If


            Select Case _oData.TableName.Trim.ToLower
                Case clsTables.tblGeographicItems.ToLower
                    _DoCount = 100
                Case Else
                    _DoCount = 1000
            End Select

            Do
                ' Each page's dataset is disposed before the next is fetched, so only one page is
                ' held at a time.
                If Not _DataSet Is Nothing = True Then
                    _DataSet.Dispose()
                End If
                _DataSet = Nothing

                _DataSet = _Referenz.GetDataFromIDVersion(_oData.TableName, _oData.IDFieldName, _oData.LastIDVersion, _oData.LastIDValue, _DoCount)
                If _DataSet Is Nothing = True Then
                    Exit Do
                End If
                If _DataSet.Tables(0).Rows.Count = 0 Then
                    Exit Do
                End If

                If DoUpdateData_Store(_oData, _DataSet) = False Then
                    '--> Fehler
                    Exit Do
                End If
                If Me._IsCanceled = True Then
                    Exit Do
                End If

                System.Windows.Forms.Application.DoEvents()

            Loop


            '10. Datensätze löschen, welche das Flag_Deleted gesetzt sind
            _ID_Version_Deleted = Access.DMax(Connection, "ID_Version", _oData.TableName, "", CommandTimeOut, Nothing, True)
            ' Same purge as in DoResetData. It runs even after a failed page, using the highest
            ' version now stored.
            Access.Execute(Connection, "DELETE FROM " & _oData.TableName & " WHERE Flag_Deleted=1 AND ID_Version < " & _ID_Version_Deleted, CommandTimeOut, Nothing, True)


            If Me._IsCanceled = True Then
                Exit For
            End If
        Next


        If Not Me._Progress Is Nothing = True Then
            _Progress.CloseProgress()
            Me._Progress.Dispose()
        End If
        Me._Progress = Nothing

        If Not _DataSet Is Nothing = True Then
            _DataSet.Dispose()
        End If
        _DataSet = Nothing

        If Me._IsCanceled = True Then
            Return False
        Else
            Return True
        End If

    End Function


    ''' <summary>
    ''' Fetches given keys from the server and mirrors them locally. A Nothing or empty list falls
    ''' back to the cursor-based overload for TableName. Keys below 1 are deleted locally without
    ''' asking the server. The others are requested in IN lists of about 500 characters, and each
    ''' returned row is updated or inserted. Requested keys that did not come back are deleted
    ''' locally at the end. Always returns True, even after a cancel.
    ''' </summary>
    Public Function DoUpdateData(ByVal TableName As String, ByVal IDFieldName As String, Optional ByVal IDValues As List(Of Integer) = Nothing, Optional ByVal UseProgressFromCheck As Boolean = False) As Boolean


        Dim _DataSet As Data.DataSet = Nothing
        Dim _sb As New Text.StringBuilder
        Dim _oData As clsReferenzTableData
        Dim _MaxID As Integer = 0
        Dim _ID_Value As Integer = 0
        Dim _MemoFields As List(Of String)
        Dim _UnicodeFields As List(Of String)
        Dim _DBMS As eDBMS
        Dim _Tables As NORNERIO.MultiBaseCS.Tables.clsTables
        Dim _Table As NORNERIO.MultiBaseCS.Tables.clsTable
        Dim _ID_Values As New List(Of Integer)

        If TableName.Trim = "" Then
            Return False
        End If
        If IDFieldName.Trim = "" Then
            Return False
        End If
        If IDValues Is Nothing = True Then
            Return DoUpdateData(TableName, False)
        Else
            If IDValues.Count = 0 Then
                Return DoUpdateData(TableName, False)
            End If
        End If

        '1. Get Updates
        Me._IsCanceled = False
        If Me.ShowProgress = True Then
            ' With UseProgressFromCheck the caller's form is used and no form is opened here.
            If UseProgressFromCheck = False Then
                Me._Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False, "MultiBaseCS Referenzlistenupdate")
                With _Progress
                    .IsWithMaster = False
                    .Value = 0
                    .MinValue = 0
                    .MaxValue = IDValues.Count
                    .Increment = 1
                    .InfoText = "Referenzliste wird aktualisiert (" & TableName & ")... Bitte warten..."
                    .AllowCancel = False
                    .Show(Me.MainWindow)
                End With
            End If
        End If

        _sb.Clear()
        ' Working copy of the keys. Every key returned by the server is removed from it, and
        ' whatever remains is deleted locally at the end.
        _ID_Values = (From ID_Value In IDValues).ToList

        For j As Integer = 0 To IDValues.Count - 1
            ' For {-5, 12, 13}, the row with key -5 is deleted at once and "12,13" is requested
            ' from the server.
            If IDValues(j) < 1 Then
                Access.Execute(Connection, "DELETE FROM " & TableName & " WHERE " & IDFieldName & "=" & IDValues(j), CommandTimeOut, Nothing, True)
                Continue For
            End If

            If _sb.Length > 0 Then
                _sb.Append(",")
            End If
            _sb.Append(IDValues(j))
            If _sb.Length > 500 Or j = IDValues.Count - 1 Then

                If Not _DataSet Is Nothing = True Then
                    _DataSet.Dispose()
                    _DataSet = Nothing
                End If

                _DataSet = _Referenz.GetDataFromIDList(TableName, IDFieldName, _sb.ToString)
                ' When the request fails, its keys leave the working copy, so a failed request
                ' does not delete local rows.
                If _DataSet Is Nothing = True Then
                    For Each _Item As String In _sb.ToString.Split(","c)
                        _ID_Values.Remove(CInt(_Item))
                    Next
                End If
                _sb.Clear()


                If _DataSet Is Nothing = True Then
                    Continue For
                End If
                If _DataSet.Tables(0).Rows.Count = 0 Then
                    Continue For
                End If

                ' Table metadata is read again for each batch, for the memo and Unicode field
                ' lists the writers need.
                _Tables = New NORNERIO.MultiBaseCS.Tables.clsTables
                _Table = _Tables.TableByName(TableName)
                _MemoFields = _Table.MemoFields_Upper
                _UnicodeFields = _Table.UnicodeFields_Upper
                _DBMS = Access.DBMS(Connection)


                ' A fresh entry per batch tells the writers which table and key to use.
                ' UpdateFlagVisible is set to False when Flag_Visible is editable.
                _oData = New clsReferenzTableData
                With _oData
                    .Connection = Connection
                    .TableName = TableName
                    .IDFieldName = IDFieldName
                    For Each _Field As String In _Table.EditableFields
                        Select Case _Field.Trim.ToLower
                            Case clsTables.Table_Field_Access.Flag_Visible.ToLower
                                .UpdateFlagVisible = False
                                Exit For
                        End Select
                    Next
                End With


                For Each Row As DataRow In _DataSet.Tables(0).Rows
                    _ID_Value = clsGlobalFunctions.NZ(Row(_oData.IDFieldName), 0)
                    If _ID_Value = 0 Then
                        Continue For
                    Else
                        If _oData.Contains_ID_Value(_ID_Value) = True Then
                            ' The results of both writers are ignored here, so a failed row does
                            ' not stop the batch.
                            DoUpdateData_Store_Update(_oData, Row, _DBMS, _MemoFields, _UnicodeFields)
                        Else
                            DoUpdateData_Store_Insert(_oData, Row, _DBMS, _MemoFields, _UnicodeFields)
                        End If
                        ' Returned keys leave the working copy so the delete at the end keeps
                        ' them.
                        If _ID_Values.Contains(_ID_Value) = True Then
                            _ID_Values.Remove(_ID_Value)
                        End If

                        If Not _Progress Is Nothing = True Then
                            _Progress.PerformStep()
                            ' Only a shared form from DoCheckData is checked for cancel. The form
                            ' opened here has AllowCancel set to False.
                            If UseProgressFromCheck = True Then
                                If _Progress.IsCancelClicked = True Then
                                    If MessageBox.Show("Möchten Sie die Aktualisierung der Referenzlisten wirklich abbrechen?", "MultiBaseCS", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                        _IsCanceled = True
                                        Exit For
                                    Else
                                        _Progress.IsCancelClicked = False
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next

                If _IsCanceled = True Then
                    Exit For
                End If
            End If
        Next

        '10. Datensätze löschen, welche das Flag_Deleted gesetzt sind
        _MaxID = Access.DMax(Connection, "ID_Version", TableName, "", CommandTimeOut, Nothing, True)
        ' Same purge of soft-deleted rows as in the cursor-based overload.
        Access.Execute(Connection, "DELETE FROM " & TableName & " WHERE Flag_Deleted=1 AND ID_Version < " & _MaxID, CommandTimeOut, Nothing, True)

        Select Case TableName.Trim.ToLower
            Case clsTables.tblDeletedArten.ToLower
                ' In tblDeletedArten, rows without ID_Version that are neither synced nor deleted
                ' are removed as well.
                Access.Execute(Connection, "DELETE FROM tblDeletedArten WHERE ID_Version IS NULL AND Flag_Sync=0 AND Flag_Deleted=0", CommandTimeOut, Nothing, True)
        End Select

        '11. Datensätze löschen, welche die Anfrage nicht mehr erfüllen (Update durch andere Bearbeiter)
        For Each _ID_Value In _ID_Values
            If _IsCanceled = True Then
                Exit For
            End If
            ' Any requested key the service did not return is deleted locally. This also covers
            ' keys from a batch whose request returned no rows. Keys below 1 are still
            ' in this list as well and have already been deleted above.
            Access.Execute(Connection, "DELETE FROM " & TableName.Trim.ToLower & " WHERE " & IDFieldName & "=" & _ID_Value, CommandTimeOut, Nothing, True)
        Next

        ' A form opened here is closed here. With UseProgressFromCheck the caller's form stays
        ' open for its next table.
        If Not Me._Progress Is Nothing = True And UseProgressFromCheck = False Then
            _Progress.CloseProgress()
            Me._Progress.Dispose()
            Me._Progress = Nothing
        End If

        If Not _DataSet Is Nothing = True Then
            _DataSet.Dispose()
            _DataSet = Nothing
        End If

        Return True

    End Function


    ''' <summary>
    ''' No token and no retry, so exceptions reach the caller. The sixth argument is always 0.
    ''' </summary>
    Public Function AddMissingSpecies(ByVal Art_Wissenschaftlich As String, ByVal Autor As String, ByVal Art_Deutsch As String, ByVal ID_Kategorie As Integer, ByVal ID_Gruppe As Integer, ByVal Bemerkungen As String, ByVal User_Name As String, ByVal User_EMail As String, ByVal User_Telefon As String) As Boolean

        Return _Referenz.AddMissingSpecies(Art_Wissenschaftlich, Autor, Art_Deutsch, ID_Kategorie, ID_Gruppe, 0, Bemerkungen, User_Name, User_EMail, User_Telefon)

    End Function


    ''' <summary>
    ''' Draws a phenogram image for one art from its non-deleted entries in tblArtenPhaenogramm,
    ''' joined with their types. It returns Nothing when the query fails or finds no rows. Entries
    ''' marked Flag_Unsicher are left out. If all of them are marked, an image without data is still
    ''' drawn.
    ''' </summary>
    Public Function GetPhaenogramm(ByVal ID_Art As Integer) As System.Drawing.Image

        Dim _Phaenogramm As New clsPhaenogramm
        Dim _DataSet As Data.DataSet
        Dim _Command As New System.Text.StringBuilder
        Dim _Row As Data.DataRow

        _Command.Append("SELECT Phaenogrammtyp,Zeitraum_Beginn,Zeitraum_Ende,Flag_Hauptzeit,Flag_Unsicher FROM tblArtenPhaenogramm ")
        _Command.Append("INNER JOIN tblArtenPhaenogrammTyp ON tblArtenPhaenogramm.ID_Phaenogrammtyp = tblArtenPhaenogrammTyp.ID_Phaenogrammtyp ")
        _Command.Append("WHERE ID_Art=" & ID_Art & " AND NOT tblArtenPhaenogramm.Flag_Deleted=1")

        _DataSet = Access.GetDataSet(Connection, _Command.ToString, CommandTimeOut, False, Nothing, True, 0)
        If _DataSet Is Nothing = True Then
            Return Nothing
        End If
        If _DataSet.Tables(0).Rows.Count = 0 Then
            Return Nothing
        End If

        For Each _Row In _DataSet.Tables(0).Rows
            ' NZ turns a null flag into 0, which counts as False, so entries without the flag are
            ' drawn.
            If clsGlobalFunctions.NZ(_Row("Flag_Unsicher"), 0) Then
                Continue For
            End If
            _Phaenogramm.AddData(clsGlobalFunctions.NZ(_Row("Phaenogrammtyp"), ""), clsGlobalFunctions.NZ(_Row("Zeitraum_Beginn"), 0), clsGlobalFunctions.NZ(_Row("Zeitraum_Ende"), 0), clsGlobalFunctions.NZ(_Row("Flag_Hauptzeit"), 0))
        Next

        With _Phaenogramm
            ' Fixed drawing size of 960 wide with columns of 19, and no caption.
            .ImageWidth = 960
            .ColumnWidth = 19
            .Caption = ""
        End With


        Return _Phaenogramm.DrawPhaenogramm

    End Function

    ''' <summary>
    ''' Draws a map of one Bundesland and image type. The first query adds the regions mapped to the
    ''' art, each in its MapColor. The second query adds all other regions of that Bundesland and
    ''' type in white, so the whole area is outlined. The map is drawn at ImageSize 1000.
    ''' </summary>
    Public Function GetRegionMap(ByVal ID_Art As Integer, ByVal ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender, ByVal ID_ImageType As clsEnums.eReferenzArtImageType) As Drawing.Image

        Dim _RegionMap As New NORNERIO.Standard.GIS.clsPolygonMap
        Dim _DataSet As Data.DataSet
        Dim _Command As New System.Text.StringBuilder
        Dim _Row As Data.DataRow
        Dim _Color As System.Drawing.Color
        Dim _MapColor As String
        Dim _MapValues As String()

        _Command.Append("SELECT tblArtenRegion.Geometry, MapColor FROM tblArtenRegionMapping ")
        _Command.Append("INNER JOIN tblArtenRegionTyp ON tblArtenRegionMapping.ID_ArtenRegionTyp = tblArtenRegionTyp.ID_ArtenRegionTyp ")
        _Command.Append("INNER JOIN tblArtenRegion ON tblArtenRegionMapping.ID_ArtenRegion = tblArtenRegion.ID_ArtenRegion ")
        ' Deleted mappings are left out, so their regions fall to the second query and are drawn
        ' white.
        _Command.Append("WHERE tblArtenRegionMapping.ID_Art=" & ID_Art & " AND tblArtenRegion.Bundesland=" & ID_Bundesland & " ")
        _Command.Append("AND tblArtenRegion.ID_ImageType=" & ID_ImageType & " AND NOT tblArtenRegionMapping.Flag_Deleted=1")

        _DataSet = Access.GetDataSet(Connection, _Command.ToString, CommandTimeOut, False, Nothing, True, 0)
        If Not _DataSet Is Nothing = True Then
            For Each _Row In _DataSet.Tables(0).Rows
                _Color = Color.White
                _MapColor = clsGlobalFunctions.NZ(_Row("MapColor"), "")
                If _MapColor.Trim <> "" Then
                    ' MapColor holds three parts split by "#", such as "255#128#0" for
                    ' Color.FromArgb(255, 128, 0). Any other form leaves the region white.
                    _MapValues = _MapColor.Split("#")
                    If _MapValues.Length = 3 Then
                        ' The parts are converted to Integer implicitly. A value outside 0 to 255
                        ' makes Color.FromArgb throw an ArgumentException.
                        _Color = Color.FromArgb(_MapValues(0), _MapValues(1), _MapValues(2))
                    End If
                End If
                _RegionMap.AddData(clsGlobalFunctions.NZ(_Row("Geometry"), ""), _Color)
            Next
        End If

        _Command.Clear()
        ' The subquery filters tblArtenRegionTyp.ID_ImageType, while the first query filters
        ' tblArtenRegion.ID_ImageType. The two queries split the regions only when both fields
        ' agree.
        _Command.Append("SELECT Geometry FROM tblArtenRegion WHERE Bundesland=" & ID_Bundesland & " AND ID_ImageType=" & ID_ImageType & " ")
        _Command.Append("AND NOT ID_ArtenRegion IN ")
        _Command.Append("(SELECT ID_ArtenRegion FROM tblArtenRegionMapping ")
        _Command.Append("INNER JOIN tblArtenRegionTyp ON tblArtenRegionMapping.ID_ArtenRegionTyp = tblArtenRegionTyp.ID_ArtenRegionTyp ")
        _Command.Append("WHERE ID_Art=" & ID_Art & " AND tblArtenRegionTyp.ID_ImageType=" & ID_ImageType & " AND NOT tblArtenRegionMapping.Flag_Deleted=1) ")

        _DataSet = Access.GetDataSet(Connection, _Command.ToString, CommandTimeOut, False, Nothing, True, 0)
        _Color = Color.White
        If Not _DataSet Is Nothing = True Then
            For Each _Row In _DataSet.Tables(0).Rows
                _RegionMap.AddData(clsGlobalFunctions.NZ(_Row("Geometry"), ""), _Color)
            Next
        End If


        With _RegionMap
            .ImageSize = 1000
        End With
        ' Returns the drawn image even when neither query found a region.
        Return _RegionMap.DrawMap

    End Function

End Class
