' Imports FFH monitoring XML files into the database's places (tblGeometrie) and rating tables;
' each file holds habitat-type data (an FFH_Monitoring_LRT root) or species data (an
' FFH_Monitoring_Arten root). StartImport drives a run: it loads every file once to count the
' value nodes and fill the shared _Orte map from BfN place IDs to existing place GUIDs, then asks
' whether missing places are created and existing ones updated, opens the optional progress window
' and calls ImportData. ImportData loads each file a second time and passes it to ImportData_LRT
' or ImportData_Arten. Those methods create or update places through Ort_Insert and Ort_Update,
' store one rating per value node plus the yearly summary ratings, and delete ratings of the same
' place, year and taxon that the file no longer carries. Progress, cancellation and per-value
' messages are shared through _ImportState, _Progress and _WorkState; the progress window's cancel
' handler sets _WorkState, and the value loops poll it.
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' One instance can run several imports, but only _Orte, the two counters and _XMLDoc are reset by
''' StartImport. _OrteInsert, _OrteUpdate, _GUID_Ort_Parent, _ImportErrors, the messages in
''' _ImportState and the cached _Other_BFN_Codes carry over from an earlier run on the same
''' instance, so code that reuses an instance has to account for them.
''' </summary>
Public Class clsImport_FFH_Monitoring

#Region "Properties"
    ' Variablendefinitionen
    Private WithEvents _Progress As NORNERIO.Standard.Components.Forms.frmProgress
    ''' <summary>
    ''' When False, StartImport opens no progress window; the import itself runs the same way and
    ''' only the progress updates are skipped.
    ''' </summary>
    Private _ShowProgress As Boolean = True
    ''' <summary>
    ''' Must be set before StartImport; reading Length on Nothing throws, and StartImport's outer
    ''' Catch turns that into a message box and a Cancel result. With exactly one name, a missing,
    ''' unreadable or empty file is reported to the user; with several names such files are skipped
    ''' without a message. StartImport and ImportData each walk this array once, so it must not
    ''' change between the counting pass and the import pass.
    ''' </summary>
    Private _FileNames() As String
    ''' <summary>
    ''' Source of the database, the current user, the application title and the main window. The
    ''' constructor sets it, and every query and dialog in the class goes through it.
    ''' </summary>
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    Private _GUID_User As String = ""
    Private _GUID_Import As String = ""
    ''' <summary>
    ''' _XMLDoc, _XmlNameMan and the two node lists describe only the file loaded last by
    ''' SetXMLData. After StartImport's counting pass they point to the last counted file, and
    ''' ImportData reloads each file before the per-file import reads them again.
    ''' </summary>
    Private _XMLDoc As System.Xml.XmlDocument
    Private _XmlNameMan As System.Xml.XmlNamespaceManager
    Private _Nodes_LRT As System.Xml.XmlNodeList
    Private _Nodes_Arten As System.Xml.XmlNodeList
    ''' <summary>
    ''' Holds either "" or the prefix "ARTEN:" (and "LRT:" for the field below), chosen by
    ''' SetXMLData. It is prepended to every XPath step, so one path string works for files with and
    ''' without a namespace; for example, with "LRT:" the step list reads
    ''' "LRT:ListeUntersuchungsflaeche/LRT:Untersuchungsflaeche".
    ''' </summary>
    Private _Arten_Namespace As String = ""
    Private _LRT_Namespace As String = ""
    ''' <summary>
    ''' Collects only file-level failures (a missing or unknown Taxtyp, Art or LRTTyp) that make
    ''' ImportData_Arten or ImportData_LRT give up on a whole file; problems with single values go
    ''' to _ImportState as extended information instead. StartImport does not clear this list.
    ''' </summary>
    Private _ImportErrors As New System.Collections.Generic.List(Of NORNERIO.Standard.Components.clsLogItem)
    ''' <summary>
    ''' Shared progress and message store. NumToWork is the number of Werte nodes counted before the
    ''' run and NumDone grows by one for each Werte node, whether it is stored or skipped, so the
    ''' progress bar can reach its maximum.
    ''' </summary>
    Private _ImportState As New clsImportStat
    ''' <summary>
    ''' Maps the trimmed, upper-cased BfN place ID to the GUID of the matching tblGeometrie row, or
    ''' to "" when none was found. SetOrteData fills it across all files, StartImport counts the
    ''' empty values as new places, and the import methods replace an empty value with the GUID that
    ''' Ort_Insert returns. When an ID occurs more than once, the first entry stays.
    ''' </summary>
    Private _Orte As New System.Collections.Generic.Dictionary(Of String, String)
    ''' <summary>
    ''' The user's answer to the "create missing places" question; ImportData_Arten and
    ''' ImportData_LRT call Ort_Insert only when it is True.
    ''' </summary>
    Private _OrteInsert As Boolean = False
    ''' <summary>
    ''' The user's answer to the "update existing places" question; it gates only Ort_Update, so
    ''' ratings for existing places are imported even when it is False.
    ''' </summary>
    Private _OrteUpdate As Boolean = False
    ''' <summary>
    ''' GUID of the folder the user picks in StartImport's list dialog; Ort_Insert makes it the
    ''' parent of every place it creates.
    ''' </summary>
    Private _GUID_Ort_Parent As String = ""
    ''' <summary>
    ''' Species table (ID_Art and upper-cased BfN_Code), loaded by the first LRT file of a run, used
    ''' only to tell apart the two "species not found" messages, and disposed at the end of
    ''' ImportData.
    ''' </summary>
    Private _DataTable_Arten As System.Data.DataTable = Nothing
    ''' <summary>
    ''' Maps an upper-cased subsystem species code to the upper-cased BfN_Code it is mapped to.
    ''' ImportData_LRT builds it once and later calls on the same instance reuse it, because nothing
    ''' resets it.
    ''' </summary>
    Private _Other_BFN_Codes As System.Collections.Generic.Dictionary(Of String, String) = Nothing
    ''' <summary>
    ''' NoImport means idle; ImportData sets InProgress; the cancel handler sets CancelQuestioned,
    ''' which the value loops turn back into NoImport before they stop. StartImport refuses to start
    ''' unless the state is NoImport.
    ''' </summary>
    Private _WorkState As eImportState = eImportState.NoImport
    Private _CancelQuery As Boolean = False

    ' Ereignisdefinitionen
    Public Event WorkDone()
    ''' <summary>
    ''' Raised by the value loops in ImportData_Arten and ImportData_LRT when they act on a
    ''' confirmed cancel; WorkDone is not raised in that case.
    ''' </summary>
    Public Event WorkCanceled()

    ' Eigenschaften
    Public Property ShowProgress As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(value As Boolean)
            _ShowProgress = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list, so entries added during a run are visible to the caller at once.
    ''' </summary>
    Public ReadOnly Property ImportErrors() As System.Collections.Generic.List(Of NORNERIO.Standard.Components.clsLogItem)
        Get
            Return _ImportErrors
        End Get
    End Property

    ''' <summary>
    ''' Same object as the private _ImportState; Ort_Update and the import methods log through this
    ''' property and through the field interchangeably.
    ''' </summary>
    Public ReadOnly Property ImportStat As clsImportStat
        Get
            Return _ImportState
        End Get
    End Property

    ''' <summary>
    ''' Stamped on every rating stored and on every place created, so imported records can be traced
    ''' to one import run.
    ''' </summary>
    Public Property GUID_Import As String
        Get
            Return _GUID_Import
        End Get
        Set(value As String)
            ' The setter trims the value, so assigning Nothing throws a NullReferenceException.
            _GUID_Import = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' The setter trims the value, so assigning Nothing throws. Ort_Insert takes the user from
    ''' _App.User and does not read this value.
    ''' </summary>
    Public Property GUID_User As String
        Get
            Return _GUID_User
        End Get
        Set(value As String)
            _GUID_User = value.Trim
        End Set
    End Property

    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            _App = value
        End Set
    End Property

    Public Property FileNames As String()
        Get
            Return _FileNames
        End Get
        Set(value As String())
            _FileNames = value
        End Set
    End Property

    ''' <summary>
    ''' Writable from outside; assigning CancelQuestioned during a run stops the import at the next
    ''' value node, just as the cancel button does.
    ''' </summary>
    Public Property WorkState As clsEnums.eImportState
        Get
            Return _WorkState
        End Get
        Set(value As clsEnums.eImportState)
            _WorkState = value
        End Set
    End Property

    ''' <summary>
    ''' Read from _ImportState after StartImport's counting pass; it is also the MaxValue of the
    ''' progress window.
    ''' </summary>
    Public ReadOnly Property NumToWork As Integer
        Get
            Return _ImportState.NumToWork
        End Get
    End Property

    Public ReadOnly Property NumWorkDone As Integer
        Get
            Return _ImportState.NumDone
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Only the application is set here; file names and the import GUID are assigned later through
    ''' the properties before StartImport is called.
    ''' </summary>
    Public Sub New(ByVal Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
        _App = Application
    End Sub

#Region "Import Prozess"
    ''' <summary>
    ''' Loads one file and decides which root it has. XmlDocument.Load throws XmlException for
    ''' malformed content; the multi-file loops in StartImport and ImportData catch only that
    ''' exception type, while in the single-file path it reaches StartImport's outer handler and is
    ''' shown to the user.
    ''' </summary>
    Private Sub SetXMLData(FileName As String)
        _XMLDoc = New System.Xml.XmlDocument
        _XMLDoc.Load(FileName)
        If _XMLDoc Is Nothing Then Exit Sub

        ' Every SelectNodes call in this class passes this manager, so the prefixes LRT and ARTEN
        ' must be registered before any path that uses _LRT_Namespace or _Arten_Namespace is
        ' evaluated.
        _XmlNameMan = New System.Xml.XmlNamespaceManager(_XMLDoc.NameTable)
        _XmlNameMan.AddNamespace("LRT", "https://ffhbericht.bfn.de/FFH_Monitoring/LRT LRT.xsd")
        _XmlNameMan.AddNamespace("ARTEN", "https://ffhbericht.bfn.de/FFH_Monitoring/Arten Arten.xsd")

        _Arten_Namespace = ""
        _LRT_Namespace = ""
        ' First looks for the root element without a prefix; only when none is found does it retry
        ' with the registered prefix and keep that prefix in _LRT_Namespace. A file with neither
        ' form leaves the list empty, which callers treat as a file without monitoring data.
        _Nodes_LRT = _XMLDoc.SelectNodes("FFH_Monitoring_LRT", _XmlNameMan)
        If _Nodes_LRT.Count = 0 Then
            _LRT_Namespace = "LRT:"
            _Nodes_LRT = _XMLDoc.SelectNodes(_LRT_Namespace & "FFH_Monitoring_LRT", _XmlNameMan)
        End If
        ' Detection of the species root runs independently of the LRT root, so both lists can be
        ' filled; every caller tests _Nodes_LRT first, so the LRT root wins in that case.
        _Nodes_Arten = _XMLDoc.SelectNodes("FFH_Monitoring_Arten", _XmlNameMan)
        If _Nodes_Arten.Count = 0 Then
            _Arten_Namespace = "ARTEN:"
            _Nodes_Arten = _XMLDoc.SelectNodes(_Arten_Namespace & "FFH_Monitoring_Arten", _XmlNameMan)
        End If


    End Sub

    ''' <summary>
    ''' Adds one _Orte entry per usable Untersuchungsflaeche of the current file. It requires
    ''' SetXMLData to have found at least one root, and it branches on _Nodes_LRT exactly as the
    ''' import methods do. The tblGeometrie snapshot is read once per call and then filtered in
    ''' memory with DataTable.Select, one filter per place.
    ''' </summary>
    Private Sub SetOrteData()
        ' Erstellt im Array _Orte eine Liste mit allen vorhandenen Orten

        ' Variablendefinitionen
        Dim UG As System.Xml.XmlNodeList
        Dim UGNode As System.Xml.XmlNode
        Dim IDOrtFFHBfN As String = ""
        Dim GUID_Ort As String = ""
        Dim ID_Art As Integer = 0
        Dim ID_LRT As Integer = 0
        Dim TaxTyp As String = ""
        Dim Art As String = ""
        Dim LRT_Code As String = ""
        Dim DScheck As System.Data.DataTable = Nothing
        Dim DRscheck() As System.Data.DataRow
        Dim LRTTyps As New System.Collections.Generic.Dictionary(Of String, Integer)
        Dim ArtTyps As New System.Collections.Generic.Dictionary(Of String, Integer)

        ' ListeOrte aufbauen
        If _Nodes_LRT.Count > 0 Then
            UG = _Nodes_LRT.Item(0).SelectNodes(_LRT_Namespace + "ListeUntersuchungsflaeche/" & _LRT_Namespace + "Untersuchungsflaeche", _XmlNameMan)
            ' ID_Ort_FFH_BfN is upper-cased in SQL so that the in-memory filter below, which uses
            ' the upper-cased XML ID, matches regardless of case.
            DScheck = _App.Database.GetDataset("SELECT " + _
                                               "GUID_Ort AS GUID_Ort, " + _
                                               "UPPER(ID_Ort_FFH_BfN) AS ID_Ort_FFH_BfN, " + _
                                               "ID_LRT_FFH_BfN AS ID_LRT_FFH_BfN " + _
                                               "FROM tblGeometrie WHERE Flag_Deleted=0").Tables(0)
        Else
            UG = _Nodes_Arten.Item(0).SelectNodes(_Arten_Namespace + "ListeUntersuchungsflaeche/" & _Arten_Namespace + "Untersuchungsflaeche", _XmlNameMan)
            DScheck = _App.Database.GetDataset("SELECT " + _
                                               "GUID_Ort AS GUID_Ort, " + _
                                               "UPPER(ID_Ort_FFH_BfN) AS ID_Ort_FFH_BfN, " + _
                                               "ID_Art_FFH_BfN AS ID_Art_FFH_BfN " + _
                                               "FROM tblGeometrie WHERE Flag_Deleted=0").Tables(0)
        End If
        ' A place is added only when it has a BfN-ID, is not yet in _Orte and its file-level taxon
        ' code resolves to an ID; any other Untersuchungsflaeche is left out and StartImport
        ' neither counts nor asks about it.
        For Each UGNode In UG
            If _Nodes_LRT.Count > 0 Then
                IDOrtFFHBfN = ""
                ' Only the first BfN-ID child counts; its raw text is trimmed and upper-cased each
                ' time it is used as a key.
                If UGNode.SelectNodes(_LRT_Namespace + "BfN-ID", _XmlNameMan).Count > 0 Then IDOrtFFHBfN = UGNode.SelectNodes(_LRT_Namespace + "BfN-ID", _XmlNameMan).Item(0).InnerText
                If IDOrtFFHBfN.Trim = "" Then
                    ' Ort nicht gültig
                    Continue For
                ElseIf _Orte.ContainsKey(IDOrtFFHBfN.Trim.ToUpper) Then
                    ' Ort bereits vorhanden
                    Continue For
                End If

                ' Prüfen ob LRT-Code gültig
                If _Nodes_LRT.Item(0).SelectNodes(_LRT_Namespace + "LRTTyp", _XmlNameMan).Count > 0 Then LRT_Code = _Nodes_LRT.Item(0).SelectNodes(_LRT_Namespace + "LRTTyp", _XmlNameMan).Item(0).InnerText
                ' LRTTyp is read from the file's root element, so every Untersuchungsflaeche in
                ' one file gets the same code. LRTTyps caches the lookup per code, including a
                ' result of 0, so tblFFHLRT is queried once per code and call.
                If LRT_Code.Trim = "" Then
                    ' LRT-Code nicht angegeben -> nicht verwendbar
                    Continue For
                Else
                    If LRTTyps.ContainsKey(LRT_Code.Trim.ToUpper) = False Then
                        ' Single quotes are doubled so that a quote inside the code stays within
                        ' the SQL literal.
                        ID_LRT = NZ(Application.Database.DLookup("ID_LRT", "tblFFHLRT", "UPPER(CodeFFH)='" & LRT_Code.Trim.ToUpper.Replace("'", "''") & "' AND Flag_Deleted=0"), 0)
                        LRTTyps.Add(LRT_Code.Trim.ToUpper, ID_LRT)
                    Else
                        ID_LRT = LRTTyps(LRT_Code.Trim.ToUpper)
                    End If
                    If ID_LRT = 0 Then
                        ' LRT-Code nicht ok
                        Continue For
                    End If
                End If

                ' Ort suchen
                DRscheck = DScheck.Select("ID_Ort_FFH_BfN='" & IDOrtFFHBfN.Trim.ToUpper & "' AND (ID_LRT_FFH_BfN=" & ID_LRT & " OR ID_LRT_FFH_BfN=-9999)")

                ' Ort prüfen und ggf. einfügen
                GUID_Ort = ""
                ' The filter matches rows with this place ID whose LRT ID is either the looked-up
                ' one or -9999, and takes the first. For example, place ID X1 with LRT ID 17
                ' becomes "ID_Ort_FFH_BfN='X1' AND (ID_LRT_FFH_BfN=17 OR ID_LRT_FFH_BfN=-9999)".
                If DRscheck.Count > 0 Then GUID_Ort = FormatGUID_Std(NZ(DRscheck(0)("GUID_Ort"), "").ToString)
                ' An empty GUID is stored on purpose: StartImport counts such entries as places to
                ' create, and the import methods later replace them with the GUID that Ort_Insert
                ' returns.
                _Orte.Add(IDOrtFFHBfN.Trim.ToUpper, GUID_Ort)          ' Einfügung des Ortes für Arten und LRT
            Else
                IDOrtFFHBfN = ""
                If UGNode.SelectNodes(_Arten_Namespace + "BfN-ID", _XmlNameMan).Count > 0 Then IDOrtFFHBfN = UGNode.SelectNodes(_Arten_Namespace + "BfN-ID", _XmlNameMan).Item(0).InnerText
                If IDOrtFFHBfN.Trim = "" Then
                    ' Ort nicht gültig
                    Continue For
                ElseIf _Orte.ContainsKey(IDOrtFFHBfN.Trim.ToUpper) Then
                    ' Ort bereits vorhanden
                    Continue For
                End If

                ' Prüfen ob TaxTyp gültig
                If _Nodes_Arten.Item(0).SelectNodes(_Arten_Namespace + "Taxtyp", _XmlNameMan).Count > 0 Then TaxTyp = _Nodes_Arten.Item(0).SelectNodes(_Arten_Namespace + "Taxtyp", _XmlNameMan).Item(0).InnerText.Trim()
                If TaxTyp.Trim = "" Then
                    ' TaxTyp nicht angegeben -> nicht verwendbar
                    Continue For
                End If

                ' Prüfen ob Art gültig
                If _Nodes_Arten.Item(0).SelectNodes(_Arten_Namespace + "Art", _XmlNameMan).Count > 0 Then Art = _Nodes_Arten.Item(0).SelectNodes(_Arten_Namespace + "Art", _XmlNameMan).Item(0).InnerText.Trim
                If Art.Trim = "" Then
                    ' Art nicht angegeben -> nicht verwendbar
                    Continue For
                End If

                ' The species key joins Taxtyp and Art in upper case. A three-letter Taxtyp gets a
                ' space before the underscore so both forms have the same length: Taxtyp "abc"
                ' with Art "x1" gives "ABC _X1", Taxtyp "abcd" gives "ABCD_X1". Any other length
                ' skips the place. ImportData_Arten builds the key the same way, and both must
                ' agree because the ID chosen here selects the place.
                Select Case TaxTyp.Length
                    Case 3
                        Art = TaxTyp.ToUpper & " _" & Art.ToUpper
                    Case 4
                        Art = TaxTyp.ToUpper & "_" & Art.ToUpper
                    Case Else
                        ' TaxTyp nicht gültig
                        Continue For
                End Select

                If ArtTyps.ContainsKey(Art.Trim.ToUpper) = False Then
                    ' The key is looked up first as BfN_Code in tblArten, then in
                    ' tblArtenIDMapping for subsystem 12. A result of 0 is cached as well, so an
                    ' unknown key is not queried again during this call.
                    ID_Art = NZ(Application.Database.DLookup("ID_Art", "tblArten", "UPPER(BfN_Code)='" & Art.Trim.ToUpper.Replace("'", "''") & "' AND Flag_Deleted=0"), 0)
                    If ID_Art = 0 Then ID_Art = NZ(Application.Database.DLookup("ID_Art", "tblArtenIDMapping", "UPPER(ID_Art_SubSystem)='" & Art.Trim.ToUpper.Replace("'", "''") & "' AND ID_SubSystem=12 AND Flag_Deleted=0"), 0)
                    ArtTyps.Add(Art.Trim.ToUpper, ID_Art)
                End If

                ID_Art = ArtTyps(Art.Trim.ToUpper)

                If ID_Art = 0 Then
                    ' Art-Code nicht ok
                    Continue For
                End If

                ' Ort suchen
                DRscheck = DScheck.Select("ID_Ort_FFH_BfN='" & IDOrtFFHBfN.Trim.ToUpper & "' AND (ID_Art_FFH_BfN=" & ID_Art & " OR ID_Art_FFH_BfN=-9999)")

                ' Ort prüfen und ggf. einfügen
                GUID_Ort = ""
                ' Same first-match rule as in the LRT branch, with the species ID in place of the
                ' LRT ID.
                If DRscheck.Count > 0 Then GUID_Ort = FormatGUID_Std(NZ(DRscheck(0)("GUID_Ort"), "").ToString)
                _Orte.Add(IDOrtFFHBfN.Trim.ToUpper, GUID_Ort)          ' Einfügung des Ortes für Arten und LRT
            End If
        Next

        ' DataSet wieder zerstören
        If Not DScheck Is Nothing Then
            ' Only the snapshot table is disposed; the _Orte entries stay for StartImport and the
            ' import pass.
            DScheck.Dispose()
            DScheck = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns Cancel on every early exit, on a user's Cancel in any dialog and on any exception,
    ''' which is shown in a message box. It returns Successful once ImportData comes back, including
    ''' when the user cancelled during the import; the WorkCanceled event is what tells those two
    ''' cases apart.
    ''' </summary>
    Public Function StartImport() As clsEnums.eImportResult
        Try
            ' Variablendefinitionen
            Dim NodesMeldung As System.Xml.XmlNodeList
            Dim CountExists As Integer = 0
            Dim CountNew As Integer = 0
            Dim MBBox As DialogResult

            ' Guards against starting a second run while ImportData is active or a cancel is
            ' pending.
            If _WorkState <> eImportState.NoImport Then
                Return eImportResult.Cancel
            End If

            ' Initialisierung
            _XMLDoc = Nothing
            ' _Orte is rebuilt from the files on every run, so the new/existing counts below
            ' reflect only the current file set.
            _Orte.Clear()
            ' When the import runs without its own transaction, any transaction still open on the
            ' database is committed before the first file is read.
            If _ImportState.UseTransaction = False Then _App.Database.CommitTransaction()

            ' Daten sammeln
            _ImportState.NumDone = 0
            _ImportState.NumToWork = 0

            ' With exactly one file, each reason for stopping gets its own message; with several
            ' files a bad file is skipped and the others go on.
            If _FileNames.Length = 1 Then
                ' Prüfen ob bei nur einer Datei der Name der Importdatei vorhanden ist
                If Not System.IO.File.Exists(_FileNames(0)) Then
                    MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Die angegebene Importdatei ist nicht vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return eImportResult.Cancel
                End If

                ' XML Daten laden
                SetXMLData(_FileNames(0))

                ' Prüfen ob Import von einzelner Datei möglich
                If _XMLDoc Is Nothing Then
                    MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Die angegebene Importdatei konnte nicht geladen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return eImportResult.Cancel
                End If

                ' Neither an LRT root nor a species root was found, with or without a prefix.
                If _Nodes_LRT.Count = 0 AndAlso _Nodes_Arten.Count = 0 Then
                    MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "In der angegebenen Importdatei sind keine FFH-Monitoring Daten vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return eImportResult.Cancel
                End If

                ' Import der Arten als Import von einem Erfasser aus der Einzelnen XML-Datei
                If _Nodes_LRT.Count > 0 Then
                    ' LRT-Import
                    NodesMeldung = _Nodes_LRT.Item(0).SelectNodes(_LRT_Namespace + "ListeUntersuchungsflaeche/" & _LRT_Namespace + "Untersuchungsflaeche/" & _LRT_Namespace + "ListeJahresdaten/" & _LRT_Namespace + "Jahresdaten/" & _LRT_Namespace + "ListeWerte/" & _LRT_Namespace + "Werte", _XmlNameMan)
                Else
                    ' Arten-Import
                    NodesMeldung = _Nodes_Arten.Item(0).SelectNodes(_Arten_Namespace + "ListeUntersuchungsflaeche/" & _Arten_Namespace + "Untersuchungsflaeche/" & _Arten_Namespace + "ListeJahresdaten/" & _Arten_Namespace + "Jahresdaten/" & _Arten_Namespace + "ListeWerte/" & _Arten_Namespace + "Werte", _XmlNameMan)
                End If


                ' The Werte nodes below all Untersuchungsflaeche/Jahresdaten elements make up the
                ' work count. For example, 2 areas with 3 years of 4 values each give 24; each of
                ' those nodes later adds exactly one step to NumDone.
                _ImportState.NumToWork = NodesMeldung.Count

                ' Orte-Array aus XML suchen und auffüllen
                SetOrteData()

            Else
                ' SetOrteData adds to _Orte over all files, and because it skips IDs already
                ' present, an ID found in two files keeps the GUID resolved for the first one.
                For Each Datei As String In _FileNames
                    ' Prüfen ob die Datei vorhanden ist
                    If Not System.IO.File.Exists(Datei) Then Continue For

                    ' XML Daten laden
                    Try
                        SetXMLData(Datei)
                    Catch exXml As System.Xml.XmlException
                        ' Only a malformed file is skipped here; any other exception from loading
                        ' ends the whole run through the outer Catch.
                        Continue For
                    End Try

                    ' Prüfen ob Import der gewählten Datei möglich
                    If _XMLDoc Is Nothing Then Continue For
                    ' A file without either root adds nothing to the count and is skipped again by
                    ' the same test in ImportData.
                    If _Nodes_LRT.Count = 0 AndAlso _Nodes_Arten.Count = 0 Then Continue For

                    If _Nodes_LRT.Count > 0 Then
                        ' LRT-Import
                        NodesMeldung = _Nodes_LRT.Item(0).SelectNodes(_LRT_Namespace + "ListeUntersuchungsflaeche/" & _LRT_Namespace + "Untersuchungsflaeche/" & _LRT_Namespace + "ListeJahresdaten/" & _LRT_Namespace + "Jahresdaten/" & _LRT_Namespace + "ListeWerte/" & _LRT_Namespace + "Werte", _XmlNameMan)
                    Else
                        ' Arten-Import
                        NodesMeldung = _Nodes_Arten.Item(0).SelectNodes(_Arten_Namespace + "ListeUntersuchungsflaeche/" & _Arten_Namespace + "Untersuchungsflaeche/" & _Arten_Namespace + "ListeJahresdaten/" & _Arten_Namespace + "Jahresdaten/" & _Arten_Namespace + "ListeWerte/" & _Arten_Namespace + "Werte", _XmlNameMan)
                    End If

                    ' Adds rather than assigns, so NumToWork covers all usable files of the run.
                    _ImportState.NumToWork += NodesMeldung.Count

                    ' Orte-Array aus XML suchen und auffüllen
                    SetOrteData()
                Next
            End If

            ' Stops only when there are neither values nor usable places; a file whose places are
            ' all rejected but which has Werte nodes still goes on to import.
            If _ImportState.NumToWork = 0 AndAlso _Orte.Count = 0 Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "In der angegebenen Importdatei sind keine FFH-Monitoring Daten vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return eImportResult.Cancel
            End If

            ' Je nach angegebenen Optionen den Daten-Import durchführen
            For Each Kv In _Orte
                If GUID_Empty(Kv.Value) Then
                    CountNew += 1
                Else
                    CountExists += 1
                End If
            Next

            ' Asked only when at least one place is missing. Yes or any result other than No or
            ' Cancel turns creation on, No turns it off, and Cancel ends the import before
            ' anything is written.
            If CountNew > 0 Then
                If CountNew = 1 Then
                    MBBox = MessageBox.Show("In der Ortsreferenz ist 1 Untersuchungsgebiet nicht vorhanden." & vbNewLine & "Möchten Sie dieses Untersuchungsgebiet neu anlegen?", _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Else
                    MBBox = MessageBox.Show("In der Ortsreferenz sind " & CountNew & " Untersuchungsgebiete nicht vorhanden." & vbNewLine & "Möchten Sie diese Untersuchungsgebiete neu anlegen?", _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                End If

                Select Case MBBox
                    Case DialogResult.No
                        _OrteInsert = False
                    Case DialogResult.Cancel
                        Return eImportResult.Cancel
                    Case Else
                        _OrteInsert = True
                End Select

                ' The user must pick a parent folder for new places; closing the dialog without OK
                ' cancels the whole import, still before any write.
                If _OrteInsert Then
                    ' Den Ordner suchen in den die neuen Orte angelegt werden sollen
                    Dim DT As System.Data.DataTable = _App.NetObjects.Functions.GetOrteFoldersDataTable(_App)
                    Dim FormFavs As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
                    With FormFavs
                        .Datatable = DT
                        .IndexColumn = "GUID_Ort"
                        .HeaderTitle = "Ordner für neu anzulegende FFH-Monitoring Orte auswählen"
                        .Text = _App.Version.AppTitle
                        .ShowIndexColumn = False
                        .VisibleColumns.Clear()
                        .VisibleColumns.Add("Ortsbezeichnung")
                        .VisibleColumns.Add("Pfad")
                        .MultiSelect = False
                    End With

                    ' Shown modally over the main window; the form is disposed on both the cancel
                    ' and the OK path.
                    If FormFavs.ShowDialog(Application.System.MainWindow) <> DialogResult.OK Then
                        FormFavs.Dispose()
                        Return eImportResult.Cancel
                    Else
                        _GUID_Ort_Parent = FormFavs.SelectedValue
                    End If
                    FormFavs.Dispose()
                End If
            End If

            ' Asked only when at least one place already exists. No skips Ort_Update for those
            ' places but still imports their ratings; Cancel ends the import.
            If CountExists > 0 Then
                If CountExists = 1 Then
                    MBBox = MessageBox.Show("Möchten Sie die Daten für 1 Untersuchungsgebiet aktualisieren?", _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Else
                    MBBox = MessageBox.Show("Möchten Sie die Daten für " & CountExists & " Untersuchungsgebiete aktualisieren?", _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                End If

                Select Case MBBox
                    Case DialogResult.No
                        _OrteUpdate = False
                    Case DialogResult.Cancel
                        Return eImportResult.Cancel
                    Case Else
                        _OrteUpdate = True
                End Select
            End If

            ' Prozessfenster anzeigen
            If _ShowProgress Then
                ' The bar runs from 0 to NumToWork, and the import methods set its Value to
                ' NumDone after every stored or skipped value.
                _Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
                With _Progress
                    .AllowCancel = True
                    .Title = _App.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "FFH-Monitoring-Daten werden importiert... Bitte warten..."

                    ' Shown modeless over the main window, so its Cancel button can fire
                    ' CancelClicked while ImportData runs on the same thread.
                    .Show(_App.System.MainWindow)
                    .Refresh()
                End With
            End If

            ' Import starten
            ImportData()

            ' Reached after ImportData returns normally, whether it finished, was cancelled or
            ' left early because there was no database connection.
            Return eImportResult.Successful
        Catch ex As System.Exception
            ' Importfehler angezeigt
            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return eImportResult.Cancel
        End Try
    End Function

    ''' <summary>
    ''' Second pass over the files: each one is reloaded and imported with the same skip rules as in
    ''' the counting pass, so skipped files are skipped here too. Failures are wrapped in a new
    ''' exception and rethrown to StartImport; a normal end raises WorkDone, a cancel raises
    ''' WorkCanceled from the value loop.
    ''' </summary>
    Private Sub ImportData()
        Try
            ' Importvorgang starten
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
            ' The state is set before the first file so the cancel handler's CancelQuestioned can
            ' be recognised by the value loops.
            _WorkState = eImportState.InProgress

            ' Gibt es die Datei
            For Each Datei As String In _FileNames
                ' Prüfen ob die Datei vorhanden ist
                If Not System.IO.File.Exists(Datei) Then Continue For

                ' XML Daten laden
                Try
                    SetXMLData(Datei)
                Catch exXml As System.Xml.XmlException
                    Continue For
                End Try

                ' Prüfen ob Import der gewählten Datei möglich
                If _XMLDoc Is Nothing Then Continue For
                If _Nodes_LRT.Count = 0 AndAlso _Nodes_Arten.Count = 0 Then Continue For

                ' LRT bzw. Arten importieren
                If _Nodes_LRT.Count > 0 Then
                    ' A file with both roots is imported only as LRT data, matching the branch
                    ' order in StartImport's counting pass.
                    ImportData_LRT()
                ElseIf _Nodes_Arten.Count > 0 Then
                    ImportData_Arten()
                End If
                ' ImportData_Arten and ImportData_LRT set NoImport only when they act on a cancel,
                ' so this check stops the remaining files after a cancel.
                If _WorkState = eImportState.NoImport Then Exit For
            Next

            ' DataTable freigeben
            If Not _DataTable_Arten Is Nothing Then
                ' The species table is kept only for one run; _Other_BFN_Codes is not released
                ' here.
                _DataTable_Arten.Dispose()
                _DataTable_Arten = Nothing
            End If

            ' After a cancel the state is already NoImport and the progress window already closed,
            ' so this block runs only for a finished run. If the cancel was confirmed after the
            ' last value node, the state is still CancelQuestioned here and the run ends with
            ' WorkDone.
            If _WorkState <> eImportState.NoImport Then
                _WorkState = eImportState.NoImport

                ' Fortschrittsanzeige entsorgen
                If Not _Progress Is Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If

                ' Ende melden
                RaiseEvent WorkDone()
            End If
        Catch ex As Exception
            ' Any failure returns the object to the idle state and closes the progress window
            ' before the wrapped exception goes back to StartImport, which shows the outer
            ' message; neither event is raised.
            _WorkState = eImportState.NoImport

            ' Fortschrittsanzeige entsorgen
            If Not _Progress Is Nothing Then
                _Progress.CloseProgress()
                _Progress = Nothing
            End If

            Throw New System.Exception("Der Import von Daten in die Datenbank war nicht erfolgreich.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the Untersuchungsflaeche's descriptive elements onto the place with this GUID. Each
    ''' element is applied only when present and non-empty, so a missing element never clears
    ''' existing data. HasChanges joins the Details.Add results with Or, which evaluates both sides,
    ''' so every Add runs even after a change has been seen. The place is stored only when its own
    ''' HasChanges reports a change.
    ''' </summary>
    Private Sub Ort_Update(ByVal oUG As System.Xml.XmlNode, ByVal sNameSpace As String, ByVal GUID_Ort As String, ByVal IsNewOrt As Boolean)
        ' Variablendefinitionen
        Dim IDOrtFFHBfN As String = ""
        Dim IDGrundErloschen As Integer = 0
        Dim GUID_Ersatzflaeche As String
        Dim Ort As NORNERIO.MultiBaseCS.BaseClasses.clsOrt
        Dim Ersatzflaechen As New System.Collections.Generic.List(Of String)
        Dim Ersatzflaeche As NORNERIO.MultiBaseCS.BaseClasses.clsOrt
        Dim HasChanges As Boolean = False


        ' Die Orte suchen und updaten
        Ort = New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(_App, GUID_Ort, False)
        With Ort
            ' Pane Details
            ' Land-ID
            IDOrtFFHBfN = ""
            ' The Land-ID element is stored trimmed in ID_Ort_FFH_Land.
            If oUG.SelectNodes(sNameSpace + "Land-ID", _XmlNameMan).Count > 0 Then IDOrtFFHBfN = oUG.SelectNodes(sNameSpace + "Land-ID", _XmlNameMan).Item(0).InnerText
            If Not IDOrtFFHBfN.Trim = "" Then
                .ID_Ort_FFH_Land = IDOrtFFHBfN.Trim
            End If

            ' Lage im FFH-Gebiet
            IDOrtFFHBfN = ""
            ' Only the numbers 1, 2 and 3 are taken over for the position in the FFH area; any
            ' other number or non-numeric text leaves the current value unchanged.
            If oUG.SelectNodes(sNameSpace + "Lage", _XmlNameMan).Count > 0 Then IDOrtFFHBfN = oUG.SelectNodes(sNameSpace + "Lage", _XmlNameMan).Item(0).InnerText
            If IsNumber(IDOrtFFHBfN.Trim) Then
                Select Case CInt(IDOrtFFHBfN.Trim)
                    Case 1
                        .ID_LageFFHGebiet = 1
                    Case 2
                        .ID_LageFFHGebiet = 2
                    Case 3
                        .ID_LageFFHGebiet = 3
                End Select
            End If

            ' Lagebeschreibung
            IDOrtFFHBfN = ""
            If oUG.SelectNodes(sNameSpace + "Lagebeschreibung", _XmlNameMan).Count > 0 Then IDOrtFFHBfN = oUG.SelectNodes(sNameSpace + "Lagebeschreibung", _XmlNameMan).Item(0).InnerText
            If Not IDOrtFFHBfN.Trim = "" Then
                ' The third argument is 0 for text details; the ErloschenGrund block below uses it
                ' for a reference ID instead.
                HasChanges = HasChanges Or .Details.Add(128, IDOrtFFHBfN.Trim, 0)   ' Lagebeschreibung
            End If

            ' Grund der Änderung der Ortskennung
            IDOrtFFHBfN = ""
            If oUG.SelectNodes(sNameSpace + "AenderungOrtskennungGrund", _XmlNameMan).Count > 0 Then IDOrtFFHBfN = oUG.SelectNodes(sNameSpace + "AenderungOrtskennungGrund", _XmlNameMan).Item(0).InnerText
            If Not IDOrtFFHBfN.Trim = "" Then
                HasChanges = HasChanges Or .Details.Add(125, IDOrtFFHBfN.Trim, 0)
            End If

            ' Grösse Fläche UG
            IDOrtFFHBfN = ""
            ' The two area values are added only when the text is numeric; non-numeric text is
            ' dropped without a message.
            If oUG.SelectNodes(sNameSpace + "GroesseFlaecheUG", _XmlNameMan).Count > 0 Then IDOrtFFHBfN = oUG.SelectNodes(sNameSpace + "GroesseFlaecheUG", _XmlNameMan).Item(0).InnerText
            If Not IDOrtFFHBfN.Trim = "" Then
                If IsNumber(IDOrtFFHBfN.Trim) Then HasChanges = HasChanges Or .Details.Add(126, IDOrtFFHBfN.Trim, 0)
            End If

            ' Grösse Fläche UF
            IDOrtFFHBfN = ""
            If oUG.SelectNodes(sNameSpace + "GroesseFlaecheUF", _XmlNameMan).Count > 0 Then IDOrtFFHBfN = oUG.SelectNodes(sNameSpace + "GroesseFlaecheUF", _XmlNameMan).Item(0).InnerText
            If Not IDOrtFFHBfN.Trim = "" Then
                If IsNumber(IDOrtFFHBfN.Trim) Then HasChanges = HasChanges Or .Details.Add(127, IDOrtFFHBfN.Trim, 0)
            End If

            ' Bemerkung für FFH-Monitoring
            IDOrtFFHBfN = ""
            If oUG.SelectNodes(sNameSpace + "Bemerkungen", _XmlNameMan).Count > 0 Then IDOrtFFHBfN = oUG.SelectNodes(sNameSpace + "Bemerkungen", _XmlNameMan).Item(0).InnerText
            If Not IDOrtFFHBfN.Trim = "" Then
                ' Bemerkungen replaces the place's remark as a whole rather than adding to it.
                .Bemerkung = IDOrtFFHBfN.Trim
            End If

            ' Erloschen
            IDOrtFFHBfN = ""
            ' Erloschen is an attribute, not a child element, and is looked up by its plain name
            ' without the namespace prefix.
            If oUG.Attributes.GetNamedItem("Erloschen") IsNot Nothing Then IDOrtFFHBfN = oUG.Attributes.GetNamedItem("Erloschen").InnerText
            If Not IDOrtFFHBfN.Trim = "" Then
                ' "ja", "wahr", "true", "1" and "-1" (after lower-casing) store detail 87 as "1";
                ' any other non-empty text stores "0"; a missing or empty attribute leaves it
                ' untouched.
                Select Case IDOrtFFHBfN.Trim.ToLower
                    Case "ja", "wahr", "true", "1", "-1"
                        HasChanges = HasChanges Or .Details.Add(87, "1", 0)
                    Case Else
                        HasChanges = HasChanges Or .Details.Add(87, "0", 0)
                End Select
            End If

            ' Verluszeitpunkt
            IDOrtFFHBfN = ""
            ' A valid loss date is stored as dd.MM.yyyy, and its year switches off the later
            ' period flags: before 2012 flags 4 to 7, before 2018 flags 5 to 7, before 2024 flags
            ' 6 and 7, before 2030 only flag 7. A loss year between 2012 and 2017, for example,
            ' clears flags 5, 6 and 7. The flags are only cleared here, never set.
            If oUG.SelectNodes(sNameSpace + "Verlustzeitpunkt", _XmlNameMan).Count > 0 Then IDOrtFFHBfN = oUG.SelectNodes(sNameSpace + "Verlustzeitpunkt", _XmlNameMan).Item(0).InnerText
            If Not IDOrtFFHBfN.Trim = "" Then
                If IsDate(IDOrtFFHBfN.Trim) Then
                    HasChanges = HasChanges Or .Details.Add(86, CDate(IDOrtFFHBfN.Trim).ToString("dd.MM.yyyy"), 0)

                    ' Prüfen ob Berechtigungsdaten in der Vergangenheit ungültig sind.
                    If CDate(IDOrtFFHBfN.Trim).Year < 2012 Then
                        ' Keine Bearbeitung mehr für letzten Zeitraum möglich
                        .Flag_FFHZeitraum_4 = False
                        .Flag_FFHZeitraum_5 = False
                        .Flag_FFHZeitraum_6 = False
                        .Flag_FFHZeitraum_7 = False
                    ElseIf CDate(IDOrtFFHBfN.Trim).Year < 2018 Then
                        ' Keine Bearbeitung mehr für letzten Zeitraum möglich
                        .Flag_FFHZeitraum_5 = False
                        .Flag_FFHZeitraum_6 = False
                        .Flag_FFHZeitraum_7 = False
                    ElseIf CDate(IDOrtFFHBfN.Trim).Year < 2024 Then
                        ' Keine Bearbeitung mehr für letzten Zeitraum möglich
                        .Flag_FFHZeitraum_6 = False
                        .Flag_FFHZeitraum_7 = False
                    ElseIf CDate(IDOrtFFHBfN.Trim).Year < 2030 Then
                        ' Keine Bearbeitung mehr für letzten Zeitraum möglich
                        .Flag_FFHZeitraum_7 = False
                    End If
                End If
            End If

            ' ErloschenGrundZusatz
            IDOrtFFHBfN = ""
            If oUG.SelectNodes(sNameSpace + "ErloschenGrundZusatz", _XmlNameMan).Count > 0 Then IDOrtFFHBfN = oUG.SelectNodes(sNameSpace + "ErloschenGrundZusatz", _XmlNameMan).Item(0).InnerText
            If Not IDOrtFFHBfN.Trim = "" Then
                HasChanges = HasChanges Or .Details.Add(84, IDOrtFFHBfN.Trim, 0)
            End If

            ' Ersatzzeitpunkt
            IDOrtFFHBfN = ""
            ' Same date rule as the loss date, but the replacement date only stores detail 88 and
            ' changes no flags.
            If oUG.SelectNodes(sNameSpace + "Ersatzzeitpunkt", _XmlNameMan).Count > 0 Then IDOrtFFHBfN = oUG.SelectNodes(sNameSpace + "Ersatzzeitpunkt", _XmlNameMan).Item(0).InnerText
            If Not IDOrtFFHBfN.Trim = "" Then
                If IsDate(IDOrtFFHBfN.Trim) Then
                    HasChanges = HasChanges Or .Details.Add(88, CDate(IDOrtFFHBfN.Trim).ToString("dd.MM.yyyy"), 0)
                End If
            End If

            ' ErloschenGrund
            IDOrtFFHBfN = ""
            If oUG.SelectNodes(sNameSpace + "ErloschenGrund", _XmlNameMan).Count > 0 Then IDOrtFFHBfN = oUG.SelectNodes(sNameSpace + "ErloschenGrund", _XmlNameMan).Item(0).InnerText
            If Not IDOrtFFHBfN.Trim = "" Then
                ' The reason text is matched case-insensitively against Wert in
                ' tblGeometrieReferenzen and stored as the found ID with empty text; a text
                ' without a match is ignored.
                IDGrundErloschen = NZ(Application.Database.DLookup("ID_Referenz", "tblGeometrieReferenzen", "UPPER(Wert) = '" & IDOrtFFHBfN.Trim.ToUpper.Replace("'", "''") & "'"), 0)
                If IDGrundErloschen > 0 Then
                    HasChanges = HasChanges Or .Details.Add(123, "", IDGrundErloschen)
                End If
            End If

            ' Ersatzflächen UG
            ' Einträge prüfen
            If oUG.SelectNodes(sNameSpace + "ListeErsatzflaechen/" & sNameSpace & "Ersatzflaeche", _XmlNameMan).Count > 0 Then
                ' Each replacement area's text is normalised through GetFFHIDOrtBfN and added
                ' once, so repeated entries collapse to one.
                For Each Node_Ersatzflaeche As System.Xml.XmlNode In oUG.SelectNodes(sNameSpace + "ListeErsatzflaechen/" & sNameSpace & "Ersatzflaeche", _XmlNameMan)
                    IDOrtFFHBfN = NZ(Node_Ersatzflaeche.InnerText, "").ToString.Trim
                    If IDOrtFFHBfN.Trim = "" Then
                        ' Ersatzfläche nicht gültig
                        Continue For
                    Else
                        ' Ersatzfläche suchen
                        IDOrtFFHBfN = _App.NetObjects.Functions.GetFFHIDOrtBfN(IDOrtFFHBfN.Trim.ToUpper)

                        ' Prüfen, ob Eintrag bereits am Speicher vorhanden ist.
                        If Ersatzflaechen.Contains(IDOrtFFHBfN) Then Continue For

                        ' Eintrag hinzufügen
                        Ersatzflaechen.Add(IDOrtFFHBfN)
                    End If
                Next
            End If

            ' One replacement area is stored as detail 85 on this place. With two or more, this
            ' place gets no replacement detail; each of those areas that exists in tblGeometrie
            ' instead gets detail 124 with its own code, and areas not found there are passed
            ' over.
            Select Case Ersatzflaechen.Count
                Case 0
                    ' Keine Ersatzfläche vorhanden
                Case 1
                    ' Eine Ersatzfläche aus neuen Daten
                    HasChanges = HasChanges Or .Details.Add(85, Ersatzflaechen(0), 0)
                Case Else
                    For Each sErsatz As String In Ersatzflaechen
                        GUID_Ersatzflaeche = NZ(Application.Database.DLookup("GUID_Ort", "tblGeometrie", "UPPER(ID_Ort_FFH_BFN) = '" & sErsatz.Trim.ToUpper.Replace("'", "''") & "'"), "")
                        If GUID_Empty(GUID_Ersatzflaeche) Then
                            ' Ersatzfläche nicht vorhanden
                        Else
                            ' Änderung in der Ersatzfläche suchen
                            Ersatzflaeche = New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(_App, GUID_Ersatzflaeche, False)
                            ' Only a change reported by Details.Add on the replacement area
                            ' produces the information message.
                            If Ersatzflaeche.Details.Add(124, sErsatz, 0) Then ImportStat.AddInformation("FFH-Monitoring Ort aktualisiert; ID: " & Ersatzflaeche.ID_Ort_FFH_BfN)
                        End If
                    Next
            End Select

            ' Speichern
            If .HasChanges Then
                ' Property changes on the place are only detected by the place itself, so its
                ' HasChanges is checked in addition to the collected Details results.
                .Store()
                HasChanges = True
            End If

            ' The update message is written only for places that already existed; new places are
            ' reported by the caller of Ort_Insert.
            If HasChanges Then
                If IsNewOrt = False Then
                    ' Hier werden nur die laufenden Änderungen gezählt
                    ImportStat.AddInformation("FFH-Monitoring Ort aktualisiert; ID: " & Ort.ID_Ort_FFH_BfN)
                End If
            End If
        End With
    End Sub


    ''' <summary>
    ''' Creates a place for a BfN ID missing from tblGeometrie and returns its GUID; exactly one of
    ''' ID_Art and ID_LRT is non-zero, as ImportData_Arten passes (ID_Art, 0) and ImportData_LRT
    ''' passes (0, ID_LRT). The place is stored with its base data, stored again after detail 42 is
    ''' set to "1", disposed, and then handed to Ort_Update with IsNewOrt True so the descriptive
    ''' elements are applied without an update message.
    ''' </summary>
    Private Function Ort_Insert(ByVal oUG As System.Xml.XmlNode, ByVal sNameSpace As String, _
                                ByVal ID_Ort_FFH_BfN As String, ByVal ID_Art As Integer, ByVal ID_LRT As Integer) As String
        ' Variablendefinitionen
        Dim Ort As NORNERIO.MultiBaseCS.BaseClasses.clsOrt
        Dim IDOrtFFHBfN As String = ""
        Dim X, Y As String

        X = "" : Y = ""

        ' Parameter sammeln
        X = "" : Y = ""
        ' The coordinates come from the Koordinaten children. Only when both X and Y are numeric
        ' is the place given a position through SetNewOrt with code 25832; otherwise it is created
        ' without one.
        If oUG.SelectNodes(sNameSpace + "Koordinaten/" & sNameSpace + "X-Koordinate", _XmlNameMan).Count > 0 Then X = oUG.SelectNodes(sNameSpace + "Koordinaten/" & sNameSpace + "X-Koordinate", _XmlNameMan).Item(0).InnerText.Trim()
        If oUG.SelectNodes(sNameSpace + "Koordinaten/" & sNameSpace + "Y-Koordinate", _XmlNameMan).Count > 0 Then Y = oUG.SelectNodes(sNameSpace + "Koordinaten/" & sNameSpace + "Y-Koordinate", _XmlNameMan).Item(0).InnerText.Trim()

        ' Ort anlegen --> Der Ort wird in die Importdaten aufgenommen.
        Ort = New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(_App, "", False)
        With Ort
            ' Pane Nummer
            .Ortsbezeichnung = ID_Ort_FFH_BfN
            ' Name, number and BfN ID all take the ID text as the caller passes it, which is the
            ' untrimmed element text.
            .Nummer = ID_Ort_FFH_BfN
            .ID_Ort_FFH_BfN = ID_Ort_FFH_BfN
            .ID_Art_FFH_BfN = ID_Art
            .ID_LRT_FFH_BfN = ID_LRT

            ' Berichten nach BArtSchV
            .Flag_FFHZeitraum_3 = True
            ' A new place gets every period flag from 3 to 7 set; Ort_Update may clear some of
            ' them again based on a loss date.
            .Flag_FFHZeitraum_4 = True
            .Flag_FFHZeitraum_5 = True
            .Flag_FFHZeitraum_6 = True
            .Flag_FFHZeitraum_7 = True

            ' Pane Details
            ' Import GUID setzen
            .GUID_Import = GUID_Import

            ' Pane Standort
            ' Lage um Ort mit Koordinaten festlegen
            If IsNumber(X.Trim) AndAlso IsNumber(Y.Trim) Then .SetNewOrt(CDbl(X.Trim), CDbl(Y.Trim), 25832, Nothing)

            ' Standort auf FFH-Ort setzen
            .Mapping_ID_Ortstyp_Add(12)

            ' Parentordner festlegen
            .GUID_Parent = _GUID_Ort_Parent

            ' The creating user is taken from the application's logged-in user.
            .GUID_User = _App.User.GUID_User
            .Store()

            ' 2. FFH-Datensatz in diesem Kontext ist immer ein Erfassungsdatensatz
            .Details.Add(42, "1", 0)
            .Store()

            ' Assigning the function name sets the return value; it is the GUID given to the place
            ' by the first Store.
            Ort_Insert = Ort.GUID_Ort
        End With
        ' The object is released before Ort_Update, which loads the place again by GUID.
        Ort.Dispose()
        Ort = Nothing

        ' Ort aktualisieren
        Call Ort_Update(oUG, sNameSpace, Ort_Insert, True)
    End Function

    ''' <summary>
    ''' Imports one species file: it resolves the file-level species ID, then for each
    ''' Untersuchungsflaeche finds or creates the place and walks its Jahresdaten. Per year it
    ''' stores one rating per Werte node, the habitat size, the survey dates and four summary
    ''' ratings, and deletes the year's other mapped ratings for this place and species. Problems
    ''' with the file stop it with an _ImportErrors entry; problems with a single value are logged
    ''' to _ImportState and counted as skipped steps.
    ''' </summary>
    Private Sub ImportData_Arten()
        ' Variablendefinitionen
        Dim UG As System.Xml.XmlNodeList
        Dim UGNode As System.Xml.XmlNode
        Dim JD As System.Xml.XmlNodeList
        Dim JDNode As System.Xml.XmlNode
        Dim LW As System.Xml.XmlNodeList
        Dim LWNode As System.Xml.XmlNode
        Dim KD As System.Xml.XmlNodeList
        Dim KDNode As System.Xml.XmlNode
        Dim sSQL As New System.Text.StringBuilder
        Dim Guids As New System.Text.StringBuilder
        Dim RS As System.Data.DataSet = Nothing
        Dim RSCheck As System.Data.DataSet = Nothing
        Dim DRs() As System.Data.DataRow
        Dim FFHBewertung As NORNERIO.MultiBaseCS.BaseClasses.clsFFHBewertung = Nothing
        Dim NumUG As Integer = 0
        Dim GUIDOrt As String = ""
        Dim GUID_Bewertung As String = ""
        Dim IDKBS As Integer = 0
        Dim IDOrtFFHBfN As String = ""
        Dim IDParamID As String = ""
        Dim IDParamWert As String = ""
        Dim Bewertung As String = ""
        Dim AutoBewertung As String = ""
        Dim BewertungBegruendung As String = ""
        Dim BewertungBemerkung As String = ""
        Dim Habitatgroesse As String = ""
        Dim Jahr As String = ""
        Dim Bewertung_Art As String = ""
        Dim AutoBewertung_Art As String = ""
        Dim Bewertung_Habitat As String = ""
        Dim AutoBewertung_Habitat As String = ""
        Dim BewertungBegruendung_Habitat As String = ""
        Dim Bewertung_Beeintr As String = ""
        Dim AutoBewertung_Beeintr As String = ""
        Dim BewertungBegruendung_Beeintr As String = ""
        Dim Bewertung_Gesamt As String = ""
        Dim AutoBewertung_Gesamt As String = ""
        Dim BewertungBegruendung_Gesamt As String = ""
        Dim BewertungBegruendung_Pop As String = ""
        Dim ID_Art As Integer = 0
        Dim KD_Datum As String = ""
        Dim TaxTyp As String = ""
        Dim Art As String = ""
        Dim KD_Liste As String = ""


        ' Prüfen ob TaxTyp gültig
        If _Nodes_Arten.Item(0).SelectNodes(_Arten_Namespace + "Taxtyp", _XmlNameMan).Count > 0 Then TaxTyp = _Nodes_Arten.Item(0).SelectNodes(_Arten_Namespace + "Taxtyp", _XmlNameMan).Item(0).InnerText.Trim()
        ' The three file-level checks stop the file without counting its Werte nodes, so NumDone
        ' ends below NumToWork for such a file.
        If TaxTyp.Trim = "" Then
            ' TaxTyp nicht angegeben -> nicht verwendbar
            _ImportErrors.Add(New NORNERIO.Standard.Components.clsLogItem(0, "Taxtyp", "", "Keine Angabe für Taxtyp vorhanden.", 0, True))
            Exit Sub
        End If

        ' Prüfen ob Art gültig
        If _Nodes_Arten.Item(0).SelectNodes(_Arten_Namespace + "Art", _XmlNameMan).Count > 0 Then Art = _Nodes_Arten.Item(0).SelectNodes(_Arten_Namespace + "Art", _XmlNameMan).Item(0).InnerText.Trim()
        If Art.Trim = "" Then
            ' Art nicht angegeben -> nicht verwendbar
            _ImportErrors.Add(New NORNERIO.Standard.Components.clsLogItem(0, "Art", "", "Keine Angabe für Art vorhanden.", 0, True))
            Exit Sub
        End If

        ' Builds the same key as SetOrteData so that both resolve the same species ID; for example
        ' Taxtyp "abc" with Art "x1" gives "ABC _X1".
        Select Case TaxTyp.Length
            Case 3
                Art = TaxTyp.ToUpper & " _" & Art.ToUpper
            Case 4
                Art = TaxTyp.ToUpper & "_" & Art.ToUpper
            Case Else
                ' TaxTyp nicht gültig
                _ImportErrors.Add(New NORNERIO.Standard.Components.clsLogItem(0, "Art", "", "Keine gültige Angabe für Taxtyp vorhanden.", 0, True))
                Exit Sub
        End Select

        ' Same two-step lookup as in SetOrteData: BfN_Code in tblArten first, then the
        ' subsystem-12 mapping table.
        ID_Art = NZ(Application.Database.DLookup("ID_Art", "tblArten", "UPPER(BfN_Code)='" & Art.Trim.ToUpper.Replace("'", "''") & "' AND Flag_Deleted=0"), 0)
        If ID_Art = 0 Then ID_Art = NZ(Application.Database.DLookup("ID_Art", "tblArtenIDMapping", "UPPER(ID_Art_SubSystem)='" & Art.Trim.ToUpper.Replace("'", "''") & "' AND ID_SubSystem=12 AND Flag_Deleted=0"), 0)
        If ID_Art = 0 Then
            ' TaxTyp nicht gültig
            _ImportErrors.Add(New NORNERIO.Standard.Components.clsLogItem(0, "Art", "", "Keine gültige Angabe für TaxTyp und Art vorhanden.", 0, True))
            Exit Sub
        End If

        ' Daten einlesen
        sSQL.Clear()
        ' All mapped species KBS rows of project 1 are loaded once per file; each Werte node is
        ' then matched in memory by ParamID and year.
        sSQL.Append("SELECT ID_Mapping AS ID_Mapping, ID_DataType AS ID_DataType, ID_KBS AS ID_KBS, ")
        sSQL.Append("JahrVon AS JahrVon, JahrBis AS JahrBis ")
        sSQL.Append("FROM tblFFHKBS WHERE Flag_Deleted=0 AND ID_Mapping > 0 AND ID_Projekt=1")
        RSCheck = _App.Database.GetDataset(sSQL.ToString)

        ' UG-Liste erstellen
        UG = _Nodes_Arten.Item(0).SelectNodes(_Arten_Namespace + "ListeUntersuchungsflaeche/" & _Arten_Namespace + "Untersuchungsflaeche", _XmlNameMan)

        ' Daten-Import der Untersuchungsräume durchführen
        For Each UGNode In UG
            ' NumUG counts every Untersuchungsflaeche, including skipped ones, so "UG: n" in a
            ' message names its position in the file, starting at 1.
            IDOrtFFHBfN = ""

            ' Bewertungsort ist zu holen
            NumUG += 1
            If UGNode.SelectNodes(_Arten_Namespace + "BfN-ID", _XmlNameMan).Count > 0 Then IDOrtFFHBfN = UGNode.SelectNodes(_Arten_Namespace + "BfN-ID", _XmlNameMan).Item(0).InnerText
            ' Without a BfN-ID the area cannot be linked to a place; each of its Werte nodes is
            ' counted as a skipped step so the progress still adds up to NumToWork.
            If IDOrtFFHBfN.Trim = "" Then
                _ImportState.AddExtendedInformation("UG: " & NumUG, "Keine Angabe für ID_Ort_FFH_BfN vorhanden.")
                LW = UGNode.SelectNodes(_Arten_Namespace + "ListeJahresdaten/" & _Arten_Namespace + "Jahresdaten/" & _Arten_Namespace + "ListeWerte/" & _Arten_Namespace + "Werte", _XmlNameMan)
                If LW.Count > 0 Then
                    For i As Integer = 0 To LW.Count - 1
                        _ImportState.WorkStep(False, False)
                    Next
                End If
                If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone
                Continue For
            End If

            ' GUID_Ort für das Untersuchungsgebiet suchen
            GUIDOrt = ""
            ' A missing key and an empty GUID are handled alike: both lead to insertion when the
            ' user allowed it.
            If _Orte.ContainsKey(IDOrtFFHBfN.Trim.ToUpper) Then GUIDOrt = _Orte.Item(IDOrtFFHBfN.Trim.ToUpper)
            If GUID_Empty(GUIDOrt) Then
                If _OrteInsert Then
                    GUIDOrt = Ort_Insert(UGNode, _Arten_Namespace, IDOrtFFHBfN, ID_Art, 0)
                    ImportStat.AddInformation("FFH-Monitoring Ort neu angelegt; ID: " & IDOrtFFHBfN)

                    ' Das im Ortsarray mit "Nichts" belegte Element, mit dem neuen Ort befüllen
                    If _Orte.ContainsKey(IDOrtFFHBfN.Trim.ToUpper) Then _Orte.Remove(IDOrtFFHBfN.Trim.ToUpper)
                    ' The empty entry is replaced with the new GUID, so a later area with the same
                    ' ID in this run finds the place as existing instead of creating it a second
                    ' time.
                    _Orte.Add(IDOrtFFHBfN.Trim.ToUpper, GUIDOrt)
                End If
            Else
                ' An existing place is updated only if the user agreed; its ratings are imported
                ' either way.
                If _OrteUpdate Then Call Ort_Update(UGNode, _Arten_Namespace, GUIDOrt, False)
            End If

            ' Still no GUID means the user declined creating places; the area's values are counted
            ' as skipped.
            If GUID_Empty(GUIDOrt) Then
                ' Kein Ort gefunden
                _ImportState.AddExtendedInformation(IDOrtFFHBfN, "Kein Ort mit dieser ID_Ort_FFH_BfN für die angegebene Art vorhanden.")
                LW = UGNode.SelectNodes(_Arten_Namespace + "ListeJahresdaten/" & _Arten_Namespace + "Jahresdaten/" & _Arten_Namespace + "ListeWerte/" & _Arten_Namespace + "Werte", _XmlNameMan)
                If LW.Count > 0 Then
                    For i As Integer = 0 To LW.Count - 1
                        _ImportState.WorkStep(False, False)
                    Next
                End If
                If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone
                Continue For
            End If

            ' Arten Prüfen und ggf. Einfügen.
            JD = UGNode.SelectNodes(_Arten_Namespace + "ListeJahresdaten/" & _Arten_Namespace + "Jahresdaten", _XmlNameMan)

            ' Daten-Import der Arten durchführen
            For Each JDNode In JD
                ' All per-year fields are reset so that an element missing in one year does not
                ' carry the previous year's value over.
                Jahr = ""
                Bewertung_Art = ""
                AutoBewertung_Art = ""
                BewertungBegruendung_Pop = ""
                Bewertung_Habitat = ""
                AutoBewertung_Habitat = ""
                BewertungBegruendung_Habitat = ""
                Bewertung_Beeintr = ""
                AutoBewertung_Beeintr = ""
                BewertungBegruendung_Beeintr = ""
                Bewertung_Gesamt = ""
                AutoBewertung_Gesamt = ""
                BewertungBegruendung_Gesamt = ""
                Habitatgroesse = ""
                KD_Liste = ""

                If JDNode.SelectNodes(_Arten_Namespace + "Kartierungsjahr/" & _Arten_Namespace + "Jahr", _XmlNameMan).Count > 0 Then Jahr = JDNode.SelectNodes(_Arten_Namespace + "Kartierungsjahr/" & _Arten_Namespace + "Jahr", _XmlNameMan).Item(0).InnerText.Trim
                ' The year must be numeric because it is put unquoted into SQL and DataTable
                ' filters and converted with CInt below.
                If Not IsNumber(Jahr) Then
                    ' Keine gültige Jahresangabe
                    _ImportState.AddExtendedInformation(IDOrtFFHBfN, "Kein gültiges Kartierungsjahr angegeben (" & Jahr & ").")
                    LW = JDNode.SelectNodes(_Arten_Namespace + "ListeWerte/" & _Arten_Namespace + "Werte", _XmlNameMan)
                    If LW.Count > 0 Then
                        For i As Integer = 0 To LW.Count - 1
                            _ImportState.WorkStep(False, False)
                        Next
                    End If
                    If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone
                    Continue For
                End If

                ' Vorhandene Bewertungen laden
                Select Case _App.Database.DBMS
                    ' Oracle compares the GUID in upper case; the other systems compare
                    ' FormatGUID's literal as it is. RS holds the existing mapped ratings for this
                    ' place, year and species and is searched by ID_KBS for each Werte node.
                    Case Enums.eDBMS.eOracle
                        ' Abfrage erstellen
                        RS = Application.Database.GetDataset("SELECT GUID_Bewertung AS GUID_Bewertung, tblFFHBewertung.ID_KBS AS ID_KBS " + _
                                                             "FROM tblFFHBewertung INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS " + _
                                                             "WHERE UPPER(GUID_Ort)=" & FormatGUID(GUIDOrt, _App.Database.OLEDBConnection, ",", True).ToUpper & " AND " + _
                                                             "Jahr=" & Jahr & " AND " + _
                                                             "tblFFHBewertung.ID_Art=" & ID_Art & " AND " + _
                                                             "ID_Mapping > 0 AND Flag_Zeitraum=0 AND ID_Projekt=1")
                    Case Else
                        ' Abfrage erstellen
                        RS = Application.Database.GetDataset("SELECT GUID_Bewertung AS GUID_Bewertung, tblFFHBewertung.ID_KBS AS ID_KBS " + _
                                                             "FROM tblFFHBewertung INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS " + _
                                                             "WHERE GUID_Ort=" & FormatGUID(GUIDOrt, _App.Database.OLEDBConnection, ",", True) & " AND " + _
                                                             "Jahr=" & Jahr & " AND " + _
                                                             "tblFFHBewertung.ID_Art=" & ID_Art & " AND " + _
                                                             "ID_Mapping > 0 AND Flag_Zeitraum=0 AND ID_Projekt=1")
                End Select

                ' Daten auslesen
                If JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Pop_ABC_Auto", _XmlNameMan).Count > 0 Then Bewertung_Art = JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Pop_ABC_Auto", _XmlNameMan).Item(0).InnerText.Trim
                ' The element names are taken over as read: Pop_ABC_Auto fills Bewertung_Art and
                ' later FFHBewertung.Bewertung, Pop_ABC fills AutoBewertung_Art and later
                ' Bewertung_Gutachterlich; the habitat, impairment and overall elements follow the
                ' same pattern.
                If JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Pop_ABC", _XmlNameMan).Count > 0 Then AutoBewertung_Art = JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Pop_ABC", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Pop_ABC_Grund", _XmlNameMan).Count > 0 Then BewertungBegruendung_Pop = JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Pop_ABC_Grund", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Habitat_ABC_Auto", _XmlNameMan).Count > 0 Then Bewertung_Habitat = JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Habitat_ABC_Auto", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Habitat_ABC", _XmlNameMan).Count > 0 Then AutoBewertung_Habitat = JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Habitat_ABC", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Habitat_ABC_Grund", _XmlNameMan).Count > 0 Then BewertungBegruendung_Habitat = JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Habitat_ABC_Grund", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Beeintraechtigungen_ABC_Auto", _XmlNameMan).Count > 0 Then Bewertung_Beeintr = JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Beeintraechtigungen_ABC_Auto", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Beeintraechtigungen_ABC", _XmlNameMan).Count > 0 Then AutoBewertung_Beeintr = JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Beeintraechtigungen_ABC", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Beeintraechtigungen_ABC_Grund", _XmlNameMan).Count > 0 Then BewertungBegruendung_Beeintr = JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Beeintraechtigungen_ABC_Grund", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Gesamt_ABC_Auto", _XmlNameMan).Count > 0 Then Bewertung_Gesamt = JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Gesamt_ABC_Auto", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Gesamt_ABC", _XmlNameMan).Count > 0 Then AutoBewertung_Gesamt = JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Gesamt_ABC", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Gesamt_ABC_Grund", _XmlNameMan).Count > 0 Then BewertungBegruendung_Gesamt = JDNode.SelectNodes(_Arten_Namespace + "ABC_Bewertungen/" & _Arten_Namespace + "Gesamt_ABC_Grund", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_Arten_Namespace + "Habitatgroesse", _XmlNameMan).Count > 0 Then Habitatgroesse = JDNode.SelectNodes(_Arten_Namespace + "Habitatgroesse", _XmlNameMan).Item(0).InnerText.Trim
                ' Each Kartierdatum whose Datum parses as a date is added to KD_Liste as
                ' dd.MM.yyyy, separated by ", "; invalid or missing dates are skipped without a
                ' message.
                KD = JDNode.SelectNodes(_Arten_Namespace + "ListeKartierdatum/" & _Arten_Namespace + "Kartierdatum", _XmlNameMan)
                For Each KDNode In KD
                    If KDNode.SelectNodes(_Arten_Namespace + "Datum", _XmlNameMan).Count > 0 Then
                        KD_Datum = KDNode.SelectNodes(_Arten_Namespace + "Datum", _XmlNameMan).Item(0).InnerText.Trim

                        If IsDate(KD_Datum.Trim) Then
                            If KD_Liste.Trim = "" Then
                                KD_Liste = CDate(KD_Datum.Trim).ToString("dd.MM.yyyy")
                            Else
                                KD_Liste &= ", " & CDate(KD_Datum.Trim).ToString("dd.MM.yyyy")
                            End If
                        End If
                    End If
                Next

                LW = JDNode.SelectNodes(_Arten_Namespace + "ListeWerte/" & _Arten_Namespace + "Werte", _XmlNameMan)
                ' Guids is cleared for every year and collects the SQL literals of every rating
                ' kept for that year; the cleanup query below deletes what is not in it.
                Guids.Clear()
                For Each LWNode In LW
                    ' Abbruch prüfen
                    If _WorkState = eImportState.CancelQuestioned Then
                        ' A confirmed cancel is acted on here, before the next value is touched.
                        ' Exit Sub leaves the ratings already stored in place and skips the
                        ' cleanup and CheckFFHBewertungen for the current year; ImportData then
                        ' stops the file loop.
                        _WorkState = eImportState.NoImport

                        ' Fortschrittsanzeige entsorgen
                        If Not _Progress Is Nothing Then
                            _Progress.CloseProgress()
                            _Progress = Nothing
                        End If

                        ' Abbruch melden
                        RaiseEvent WorkCanceled()
                        Exit Sub
                    End If

                    ' Alle Definitionen zurücksetzen
                    IDParamID = ""
                    IDParamWert = ""
                    Bewertung = ""
                    AutoBewertung = ""
                    BewertungBegruendung = ""
                    BewertungBemerkung = ""

                    ' Daten auslesen
                    If LWNode.SelectNodes(_Arten_Namespace + "ParamID", _XmlNameMan).Count > 0 Then IDParamID = LWNode.SelectNodes(_Arten_Namespace + "ParamID", _XmlNameMan).Item(0).InnerText.Trim
                    If LWNode.SelectNodes(_Arten_Namespace + "ParamWert", _XmlNameMan).Count > 0 Then IDParamWert = LWNode.SelectNodes(_Arten_Namespace + "ParamWert", _XmlNameMan).Item(0).InnerText.Trim
                    If LWNode.SelectNodes(_Arten_Namespace + "Wert", _XmlNameMan).Count > 0 Then Bewertung = LWNode.SelectNodes(_Arten_Namespace + "Wert", _XmlNameMan).Item(0).InnerText.Trim
                    If LWNode.SelectNodes(_Arten_Namespace + "AutoWert", _XmlNameMan).Count > 0 Then AutoBewertung = LWNode.SelectNodes(_Arten_Namespace + "AutoWert", _XmlNameMan).Item(0).InnerText.Trim
                    If LWNode.SelectNodes(_Arten_Namespace + "Grund", _XmlNameMan).Count > 0 Then BewertungBegruendung = LWNode.SelectNodes(_Arten_Namespace + "Grund", _XmlNameMan).Item(0).InnerText.Trim
                    If LWNode.SelectNodes(_Arten_Namespace + "Bemerkung", _XmlNameMan).Count > 0 Then BewertungBemerkung = LWNode.SelectNodes(_Arten_Namespace + "Bemerkung", _XmlNameMan).Item(0).InnerText.Trim

                    ' ParamID prüfen
                    If Not IsNumber(IDParamID) Then
                        ' A non-numeric ParamID could not be put into the filter below, so the
                        ' value is logged with "place: year" and counted as a skipped step.
                        _ImportState.AddExtendedInformation(IDOrtFFHBfN & ": " & Jahr, "Keine gültige ParamID angegeben (" & IDParamID & ").")
                        _ImportState.WorkStep(False, False)
                        If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone
                        Continue For
                    End If

                    ' KBS-ID über das Mapping prüfen
                    sSQL.Clear()
                    ' Selects the mapping for this ParamID whose year range contains the year,
                    ' with NULL as an open end. For ParamID 5 and year 2019 the filter is
                    ' "ID_Mapping=5 AND (JahrVon <= 2019 OR JahrVon IS NULL) AND (JahrBis >= 2019
                    ' OR JahrBis IS NULL)", so a row running from 2013 to 2018 does not match. The
                    ' first matching row is used.
                    sSQL.Append("ID_Mapping=" & IDParamID & " AND ")
                    sSQL.Append("(JahrVon <= " & Jahr & " OR JahrVon IS NULL) AND ")
                    sSQL.Append("(JahrBis >= " & Jahr & " OR JahrBis IS NULL)")

                    DRs = RSCheck.Tables(0).Select(sSQL.ToString)
                    If DRs.Count = 0 Then
                        ' Kein KBS-Eintrag vorhanden -> Mapping prüfen
                        _ImportState.AddExtendedInformation(IDOrtFFHBfN & ": " & Jahr, "Kein gültiges Merkmal in der Referenz gefunden (" & IDParamID & ").")
                        _ImportState.WorkStep(False, False)
                        If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone
                        Continue For
                    End If

                    ' Mit der ID_KBS kann nun überprüft werden, ob eine Bewertung bereits vorhanden ist.
                    IDKBS = NZ(DRs(0)("ID_KBS"), 0)
                    ' A matching mapping row without a KBS ID is reported with the same message as
                    ' a missing mapping.
                    If IDKBS = 0 Then
                        _ImportState.AddExtendedInformation(IDOrtFFHBfN & ": " & Jahr, "Kein gültiges Merkmal in der Referenz gefunden (" & IDParamID & ").")
                        _ImportState.WorkStep(False, False)
                        If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone
                        Continue For
                    End If

                    GUID_Bewertung = ""
                    ' An existing rating with this KBS is loaded by its GUID and overwritten;
                    ' otherwise a rating is built from KBS, species, place and year.
                    If RS.Tables(0).Select("ID_KBS=" & IDKBS).Count > 0 Then GUID_Bewertung = NZ(RS.Tables(0).Select("ID_KBS=" & IDKBS)(0)("GUID_Bewertung"), "").ToString
                    If GUID_Empty(GUID_Bewertung) Then
                        FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHBewertung(Application, IDKBS, ID_Art, GUIDOrt, CInt(Jahr))
                    Else
                        FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHBewertung(Application, GUID_Bewertung)
                    End If
                    With FFHBewertung
                        ' FFH-Detaildaten erfassen
                        .GUID_Import = GUID_Import

                        ' Grade letters are matched case-insensitively: A, B and C become 1, 2 and
                        ' 3 and anything else 0. AutoWert sets Bewertung, Wert sets
                        ' Bewertung_Gutachterlich, Grund becomes the justification and Bemerkung
                        ' goes into Wert.
                        Select Case AutoBewertung.ToUpper()
                            Case "A"
                                .Bewertung = 1
                            Case "B"
                                .Bewertung = 2
                            Case "C"
                                .Bewertung = 3
                            Case Else
                                .Bewertung = 0
                        End Select

                        Select Case Bewertung.ToUpper()
                            Case "A"
                                .Bewertung_Gutachterlich = 1
                            Case "B"
                                .Bewertung_Gutachterlich = 2
                            Case "C"
                                .Bewertung_Gutachterlich = 3
                            Case Else
                                .Bewertung_Gutachterlich = 0
                        End Select

                        .Gutachterlich_Begruendung = BewertungBegruendung
                        .Wert = BewertungBemerkung
                    End With

                    With FFHBewertung
                        ' The mapping row's data type picks the value column. The "To" ranges
                        ' include every enum member between the two bounds by numeric value, so
                        ' the order of the eFFHDataType members matters here.
                        Select Case CType(NZ(DRs(0)("ID_DataType"), 0), eFFHDataType)
                            Case eFFHDataType.DT_Integer, eFFHDataType.DT_Integer_ohne_Bewertung, eFFHDataType.DT_Integer_Wert_Optional, eFFHDataType.DT_Zusatzinfo_Integer To eFFHDataType.DT_Zusatzinfo_Integer_TG
                                If IsNumber(IDParamWert) Then
                                    ' A non-numeric value assigns Nothing, clearing the stored
                                    ' number instead of keeping an older one.
                                    .Wert_Long = CInt(IDParamWert)
                                Else
                                    .Wert_Long = Nothing
                                End If
                            Case eFFHDataType.DT_Double, eFFHDataType.DT_Double_ohne_Bewertung, eFFHDataType.DT_Double_Wert_Optional, eFFHDataType.DT_Prozent, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_Wert_Optional, eFFHDataType.DT_Zusatzinfo_Double To eFFHDataType.DT_Zusatzinfo_Prozent_TG
                                If IsNumber(IDParamWert) Then
                                    .Wert_Double = StringToDouble(IDParamWert, "")
                                Else
                                    .Wert_Double = Nothing
                                End If
                            Case Else
                                ' Every other data type takes ParamWert as text, unchanged.
                                .Wert_String = IDParamWert
                        End Select

                        ' Stored before its GUID is read, so a new rating already has its GUID
                        ' when it is added to Guids.
                        .Store()

                        ' Eintrag in die zu schütztenden IDs aufnehmen...
                        If Guids.Length > 0 Then Guids.Append(",")
                        ' FormatGUID yields a literal for the current connection; the comma-joined
                        ' literals form the NOT IN list of the cleanup query.
                        Guids.Append(FormatGUID(.GUID_Bewertung, _App.Database.OLEDBConnection, ",", True))

                        ' Bearbeitung melden
                        _ImportState.WorkStep(True, False)

                        ' Bearbeitung melden
                        If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone
                    End With
                Next

                ' Die Habitatgröße speichern
                IDKBS = _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Zusatzinfo_Habitat_Flaeche)
                ' The habitat size is stored under its own KBS group when numeric; otherwise a
                ' rating that comes back with a GUID is deleted. This rating is not added to
                ' Guids.
                FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHBewertung(_App, IDKBS, ID_Art, GUIDOrt, CInt(Jahr))
                If IsNumber(Habitatgroesse) Then
                    FFHBewertung.Wert_Double = CDbl(Habitatgroesse)
                    FFHBewertung.GUID_Import = GUID_Import
                    FFHBewertung.Store()
                ElseIf Not GUID_Empty(FFHBewertung.GUID_Bewertung) Then
                    FFHBewertung.Delete()
                End If

                ' Weitere Termine für die Kartierungen vorhanden
                IDKBS = _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Zusatzinfo_Begang)
                ' The survey-date list follows the same rule: stored when non-empty, otherwise an
                ' existing rating is deleted.
                FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHBewertung(_App, IDKBS, ID_Art, GUIDOrt, CInt(Jahr))
                If Not KD_Liste = "" Then
                    FFHBewertung.Wert_String = KD_Liste
                    FFHBewertung.GUID_Import = GUID_Import
                    FFHBewertung.Store()
                ElseIf Not GUID_Empty(FFHBewertung.GUID_Bewertung) Then
                    FFHBewertung.Delete()
                End If

                ' Die Bewertungen hinzufügen
                IDKBS = _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Zustand_Population)
                ' The four summary ratings are stored on every year that reaches this point, even
                ' when all their elements are missing (grades 0 and empty justification), and each
                ' is added to Guids; so Guids holds at least four entries before the cleanup
                ' query.
                FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHBewertung(_App, IDKBS, ID_Art, GUIDOrt, CInt(Jahr))
                Select Case Bewertung_Art.ToUpper()
                    Case "A"
                        FFHBewertung.Bewertung = 1
                    Case "B"
                        FFHBewertung.Bewertung = 2
                    Case "C"
                        FFHBewertung.Bewertung = 3
                    Case Else
                        FFHBewertung.Bewertung = 0
                End Select
                Select Case AutoBewertung_Art.ToUpper()
                    Case "A"
                        FFHBewertung.Bewertung_Gutachterlich = 1
                    Case "B"
                        FFHBewertung.Bewertung_Gutachterlich = 2
                    Case "C"
                        FFHBewertung.Bewertung_Gutachterlich = 3
                    Case Else
                        FFHBewertung.Bewertung_Gutachterlich = 0
                End Select
                FFHBewertung.Gutachterlich_Begruendung = BewertungBegruendung_Pop
                FFHBewertung.GUID_Import = GUID_Import
                FFHBewertung.Store()
                If Guids.Length > 0 Then Guids.Append(",")
                Guids.Append(FormatGUID(FFHBewertung.GUID_Bewertung, _App.Database.OLEDBConnection, ",", True))

                ' Habitat summary: Habitat_ABC_Auto sets Bewertung, Habitat_ABC sets
                ' Bewertung_Gutachterlich, Habitat_ABC_Grund the justification.
                IDKBS = _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Zustand_Habitat)
                FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHBewertung(_App, IDKBS, ID_Art, GUIDOrt, CInt(Jahr))
                Select Case Bewertung_Habitat.ToUpper()
                    Case "A"
                        FFHBewertung.Bewertung = 1
                    Case "B"
                        FFHBewertung.Bewertung = 2
                    Case "C"
                        FFHBewertung.Bewertung = 3
                    Case Else
                        FFHBewertung.Bewertung = 0
                End Select
                Select Case AutoBewertung_Habitat.ToUpper()
                    Case "A"
                        FFHBewertung.Bewertung_Gutachterlich = 1
                    Case "B"
                        FFHBewertung.Bewertung_Gutachterlich = 2
                    Case "C"
                        FFHBewertung.Bewertung_Gutachterlich = 3
                    Case Else
                        FFHBewertung.Bewertung_Gutachterlich = 0
                End Select
                FFHBewertung.Gutachterlich_Begruendung = BewertungBegruendung_Habitat
                FFHBewertung.GUID_Import = GUID_Import
                FFHBewertung.Store()
                If Guids.Length > 0 Then Guids.Append(",")
                Guids.Append(FormatGUID(FFHBewertung.GUID_Bewertung, _App.Database.OLEDBConnection, ",", True))

                ' Impairment summary, built from the three Beeintraechtigungen_ABC elements the
                ' same way.
                IDKBS = _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Beeinträchtigungen)
                FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHBewertung(_App, IDKBS, ID_Art, GUIDOrt, CInt(Jahr))
                Select Case Bewertung_Beeintr.ToUpper()
                    Case "A"
                        FFHBewertung.Bewertung = 1
                    Case "B"
                        FFHBewertung.Bewertung = 2
                    Case "C"
                        FFHBewertung.Bewertung = 3
                    Case Else
                        FFHBewertung.Bewertung = 0
                End Select
                Select Case AutoBewertung_Beeintr.ToUpper()
                    Case "A"
                        FFHBewertung.Bewertung_Gutachterlich = 1
                    Case "B"
                        FFHBewertung.Bewertung_Gutachterlich = 2
                    Case "C"
                        FFHBewertung.Bewertung_Gutachterlich = 3
                    Case Else
                        FFHBewertung.Bewertung_Gutachterlich = 0
                End Select
                FFHBewertung.Gutachterlich_Begruendung = BewertungBegruendung_Beeintr
                FFHBewertung.GUID_Import = GUID_Import
                FFHBewertung.Store()
                If Guids.Length > 0 Then Guids.Append(",")
                Guids.Append(FormatGUID(FFHBewertung.GUID_Bewertung, _App.Database.OLEDBConnection, ",", True))

                ' Overall summary for the year, built from the three Gesamt_ABC elements the same
                ' way.
                IDKBS = _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Jahr)
                FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHBewertung(_App, IDKBS, ID_Art, GUIDOrt, CInt(Jahr))
                Select Case Bewertung_Gesamt.ToUpper()
                    Case "A"
                        FFHBewertung.Bewertung = 1
                    Case "B"
                        FFHBewertung.Bewertung = 2
                    Case "C"
                        FFHBewertung.Bewertung = 3
                    Case Else
                        FFHBewertung.Bewertung = 0
                End Select
                Select Case AutoBewertung_Gesamt.ToUpper()
                    Case "A"
                        FFHBewertung.Bewertung_Gutachterlich = 1
                    Case "B"
                        FFHBewertung.Bewertung_Gutachterlich = 2
                    Case "C"
                        FFHBewertung.Bewertung_Gutachterlich = 3
                    Case Else
                        FFHBewertung.Bewertung_Gutachterlich = 0
                End Select
                FFHBewertung.Gutachterlich_Begruendung = BewertungBegruendung_Gesamt
                FFHBewertung.GUID_Import = GUID_Import
                FFHBewertung.Store()
                If Guids.Length > 0 Then Guids.Append(",")
                Guids.Append(FormatGUID(FFHBewertung.GUID_Bewertung, _App.Database.OLEDBConnection, ",", True))

                ' Alle Einträge zur Population werden geprüft. Alle nicht importierten
                ' Einträge werden entfernt.
                Select Case _App.Database.DBMS
                    ' Every mapped project-1 rating with Flag_Zeitraum 0 for this place, year and
                    ' species whose GUID is not in Guids is selected for deletion. For example, if
                    ' the database holds ratings for mappings 5, 7 and 9 and the file supplies 5
                    ' and 7, the rating for 9 is deleted. Ratings whose value was skipped are not
                    ' in Guids and are deleted as well.
                    Case Enums.eDBMS.eOracle
                        ' Abfrage erstellen
                        sSQL.Clear()
                        sSQL.Append("SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHBewertung INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
                        sSQL.Append("WHERE NOT UPPER(GUID_Bewertung) IN (" & Guids.ToString() & ") AND ")
                        sSQL.Append("UPPER(GUID_Ort)=" & FormatGUID(GUIDOrt, _App.Database.OLEDBConnection, ",", True).ToUpper() & " AND ")
                        sSQL.Append("Jahr=" & Jahr & " AND ")
                        sSQL.Append("tblFFHBewertung.ID_Art=" & ID_Art & " AND ")
                        sSQL.Append("ID_Mapping > 0 AND Flag_Zeitraum=0 AND ID_Projekt=1")
                        RS = Application.Database.GetDataset(sSQL.ToString)
                    Case Else
                        ' Abfrage erstellen
                        sSQL.Clear()
                        sSQL.Append("SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHBewertung INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
                        sSQL.Append("WHERE NOT GUID_Bewertung IN (" & Guids.ToString() & ") AND ")
                        sSQL.Append("GUID_Ort=" & FormatGUID(GUIDOrt, _App.Database.OLEDBConnection, ",", True) & " AND ")
                        sSQL.Append("Jahr=" & Jahr & " AND ")
                        sSQL.Append("tblFFHBewertung.ID_Art=" & ID_Art & " AND ")
                        sSQL.Append("ID_Mapping > 0 AND Flag_Zeitraum=0 AND ID_Projekt=1")
                        RS = Application.Database.GetDataset(sSQL.ToString)
                End Select

                ' Each selected rating is loaded by GUID and deleted one at a time.
                For Each dr As System.Data.DataRow In RS.Tables(0).Rows
                    FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHBewertung(Application, NZ(dr("GUID_Bewertung"), "").ToString)
                    FFHBewertung.Delete()
                Next

                ' Prüfen, ob noch weitere Bewertung gesetzt sind.
                Application.NetObjects.Functions.CheckFFHBewertungen(Application, ID_Art, GUIDOrt, CInt(Jahr), _App.System.Bundesland, True, 1)
            Next
        Next

        ' Recordsets aufräumen
        If Not RS Is Nothing Then
            ' Only the last RS is disposed here; the earlier per-year datasets were replaced
            ' without being disposed.
            RS.Dispose()
            RS = Nothing
        End If

        ' Recordsets aufräumen
        If Not RSCheck Is Nothing Then
            RSCheck.Dispose()
            RSCheck = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Imports one LRT file: it resolves the file-level LRT ID, loads the code remapping and
    ''' species tables once, then for each Untersuchungsflaeche finds or creates the place and walks
    ''' its Jahresdaten. Per year it stores one rating per Werte node, including its species links
    ''' where the mapping has a species list, plus the area, the survey dates and four summary
    ''' ratings, and deletes the year's other mapped ratings for this place and LRT.
    ''' </summary>
    Private Sub ImportData_LRT()
        ' Variablendefinitionen
        Dim UG As System.Xml.XmlNodeList
        Dim UGNode As System.Xml.XmlNode
        Dim JD As System.Xml.XmlNodeList
        Dim JDNode As System.Xml.XmlNode
        Dim LW As System.Xml.XmlNodeList
        Dim LWNode As System.Xml.XmlNode
        Dim AL As System.Xml.XmlNodeList
        Dim ALNode As System.Xml.XmlNode
        Dim KD As System.Xml.XmlNodeList
        Dim KDNode As System.Xml.XmlNode
        Dim sSQL As New System.Text.StringBuilder
        Dim Guids As New System.Text.StringBuilder
        Dim RS As System.Data.DataSet = Nothing
        Dim RSCheck As System.Data.DataSet = Nothing
        Dim RSLRTArten As System.Data.DataTable = Nothing
        Dim DRs() As System.Data.DataRow
        Dim DRsArt() As System.Data.DataRow
        Dim FFHBewertung As NORNERIO.MultiBaseCS.BaseClasses.clsFFHLRTBewertung
        Dim NumUG As Integer = 0
        Dim GUIDOrt As String = ""
        Dim GUID_Bewertung As String = ""
        Dim IDKBS As Integer = 0
        Dim IDOrtFFHBfN As String = ""
        Dim IDParamID As String = ""
        Dim IDParamWert As String = ""
        Dim Bewertung As String = ""
        Dim AutoBewertung As String = ""
        Dim BewertungBegruendung As String = ""
        Dim BewertungBemerkung As String = ""
        Dim Habitatgroesse As String = ""
        Dim Jahr As String = ""
        Dim Bewertung_Art As String = ""
        Dim AutoBewertung_Art As String = ""
        Dim BewertungBegruendung_Art As String = ""
        Dim Bewertung_Habitat As String = ""
        Dim AutoBewertung_Habitat As String = ""
        Dim BewertungBegruendung_Habitat As String = ""
        Dim Bewertung_Beeintr As String = ""
        Dim AutoBewertung_Beeintr As String = ""
        Dim BewertungBegruendung_Beeintr As String = ""
        Dim Bewertung_Gesamt As String = ""
        Dim AutoBewertung_Gesamt As String = ""
        Dim BewertungArten As String = ""
        Dim ID_LRT As Integer = 0
        Dim ID_LRTArt As Integer = 0
        Dim LRTTyp As String = ""
        Dim BfNCodeArt As String = ""
        Dim KD_Liste As String = ""
        Dim KD_Datum As String = ""


        ' Prüfen ob LRTTyp gültig
        If _Nodes_LRT.Item(0).SelectNodes(_LRT_Namespace + "LRTTyp", _XmlNameMan).Count > 0 Then LRTTyp = _Nodes_LRT.Item(0).SelectNodes(_LRT_Namespace + "LRTTyp", _XmlNameMan).Item(0).InnerText
        ' The LRT code comes from the file's root and applies to every area in it; a missing or
        ' unknown code stops the whole file without counting its values.
        If LRTTyp.Trim = "" Then
            ' LRTTyp nicht angegeben -> nicht verwendbar
            _ImportErrors.Add(New NORNERIO.Standard.Components.clsLogItem(0, "LRTTyp", "", "Keine Angabe für LRTTyp vorhanden.", 0, True))
            Exit Sub
        End If

        ' Prüfen ob LRT gültig
        ID_LRT = NZ(Application.Database.DLookup("ID_LRT", "tblFFHLRT", "UPPER(CodeFFH)='" & LRTTyp.Trim.ToUpper.Replace("'", "''") & "' AND Flag_Deleted=0"), 0)
        ' Same tblFFHLRT lookup as in SetOrteData, so both resolve the same LRT ID for a file.
        If ID_LRT = 0 Then
            ' LRTTyp nicht gültig
            _ImportErrors.Add(New NORNERIO.Standard.Components.clsLogItem(0, "LRTTyp", "", "Keine gültige Angabe für LRTTyp vorhanden.", 0, True))
            Exit Sub
        End If

        ' Vor der Eintragung des Codes aus der XML-Datei wird geprüft ob der Code einer anderen
        ' Art zugeordnet ist. Die Daten werden dann eben dieser neuen Art zugeordnet
        If _Other_BFN_Codes Is Nothing Then
            ' Built once per instance from the subsystem-12 mapping joined to tblArten. When a
            ' subsystem code appears more than once, the first row wins.
            _Other_BFN_Codes = New System.Collections.Generic.Dictionary(Of String, String)
            RS = _App.Database.GetDataset("SELECT " & _
                                          "tblArtenIDMapping.ID_Art_SubSystem AS ID_Art_SubSystem, " & _
                                          "tblArten.BfN_Code AS BfN_Code " & _
                                          "FROM tblArtenIDMapping " & _
                                          "INNER JOIN tblArten ON tblArtenIDMapping.ID_Art = tblArten.ID_Art and tblArtenIDMapping.ID_SubSystem =" & 12)
            For Each DR As System.Data.DataRow In RS.Tables(0).Rows
                If _Other_BFN_Codes.ContainsKey(NZ(DR("ID_Art_SubSystem"), "").ToString.Trim.ToUpper) Then
                    ' Schon vorhanden
                Else
                    _Other_BFN_Codes.Add(NZ(DR("ID_Art_SubSystem"), "").ToString.Trim.ToUpper, _
                                         NZ(DR("BfN_Code"), "").ToString.Trim.ToUpper)
                End If
            Next

            ' Datatable wieder entsorgen
            RS.Dispose()
            RS = Nothing
        End If

        ' Loaded once per run (ImportData disposes it). Each branch drops rows with an empty or
        ' NULL BfN_Code using that database's null function, and BfN_Code is upper-cased for the
        ' in-memory filter below.
        If _DataTable_Arten Is Nothing Then
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eOracle
                    _DataTable_Arten = _App.Database.GetDataset("SELECT ID_Art AS ID_Art, " & _
                                                                                "UPPER(BfN_Code) AS BfN_Code " & _
                                                                                "FROM tblArten " & _
                                                                                "WHERE NVL(BfN_Code,' ') <> ' '").Tables(0)
                Case Enums.eDBMS.ePostGreSQL
                    _DataTable_Arten = _App.Database.GetDataset("SELECT ID_Art AS ID_Art, " & _
                                                                                "UPPER(BfN_Code) AS BfN_Code " & _
                                                                                "FROM tblArten " & _
                                                                                "WHERE COALESCE(BfN_Code,'') <> ''").Tables(0)
                Case Else
                    _DataTable_Arten = _App.Database.GetDataset("SELECT ID_Art AS ID_Art, " & _
                                                                                "UPPER(BfN_Code) AS BfN_Code " & _
                                                                                "FROM tblArten " & _
                                                                                "WHERE ISNULL(BfN_Code,'') <> ''").Tables(0)
            End Select
        End If

        ' Daten einlesen
        sSQL.Clear()
        ' Unlike the species mapping, this table is not filtered by project, and it carries
        ' ID_LRTArtenliste, which decides whether a value gets species links.
        sSQL.Append("SELECT ID_Mapping AS ID_Mapping, ID_DataType AS ID_DataType, ID_KBSLRT AS ID_KBSLRT, ")
        sSQL.Append("JahrVon AS JahrVon, JahrBis AS JahrBis, ID_LRTArtenliste AS ID_LRTArtenliste ")
        sSQL.Append("FROM tblFFHKBSLRT WHERE Flag_Deleted=0 AND ID_Mapping > 0")
        RSCheck = _App.Database.GetDataset(sSQL.ToString)

        ' UG-Liste erstellen
        UG = _Nodes_LRT.Item(0).SelectNodes(_LRT_Namespace + "ListeUntersuchungsflaeche/" & _LRT_Namespace + "Untersuchungsflaeche", _XmlNameMan)

        ' Daten-Import der Untersuchungsräume durchführen
        For Each UGNode In UG
            ' Bewertungsort suchen
            IDOrtFFHBfN = ""

            NumUG += 1
            If UGNode.SelectNodes(_LRT_Namespace + "BfN-ID", _XmlNameMan).Count > 0 Then IDOrtFFHBfN = UGNode.SelectNodes(_LRT_Namespace + "BfN-ID", _XmlNameMan).Item(0).InnerText
            ' Same handling as for species: without a BfN-ID the area's values are counted as
            ' skipped under the label "UG: n".
            If IDOrtFFHBfN.Trim = "" Then
                _ImportState.AddExtendedInformation("UG: " & NumUG, "Keine Angabe für ID_Ort_FFH_BfN vorhanden.")
                LW = UGNode.SelectNodes(_LRT_Namespace + "ListeJahresdaten/" & _LRT_Namespace + "Jahresdaten/" & _LRT_Namespace + "ListeWerte/" & _LRT_Namespace + "Werte", _XmlNameMan)
                If LW.Count > 0 Then
                    For i As Integer = 0 To LW.Count - 1
                        _ImportState.WorkStep(False, False)
                    Next
                End If
                If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone
                Continue For
            End If

            ' GUID_Ort für das Untersuchungsgebiet suchen
            GUIDOrt = ""
            ' Place lookup, insertion and update follow the same rules as in ImportData_Arten,
            ' with the LRT ID passed to Ort_Insert.
            If _Orte.ContainsKey(IDOrtFFHBfN.Trim.ToUpper) Then GUIDOrt = _Orte(IDOrtFFHBfN.Trim.ToUpper)
            If GUID_Empty(GUIDOrt) Then
                If _OrteInsert Then
                    GUIDOrt = Ort_Insert(UGNode, _LRT_Namespace, IDOrtFFHBfN, 0, ID_LRT)
                    ImportStat.AddInformation("FFH-Monitoring Ort neu angelegt; ID: " & IDOrtFFHBfN)

                    ' Das im Ortsarray mit "Nichts" belegte Element, mit dem neuen Ort befüllen
                    If _Orte.ContainsKey(IDOrtFFHBfN.Trim.ToUpper) Then _Orte.Remove(IDOrtFFHBfN.Trim.ToUpper)
                    _Orte.Add(IDOrtFFHBfN.Trim.ToUpper, GUIDOrt)
                End If
            Else
                If _OrteUpdate Then Call Ort_Update(UGNode, _LRT_Namespace, GUIDOrt, False)
            End If

            If GUID_Empty(GUIDOrt) Then
                ' Kein Ort gefunden
                _ImportState.AddExtendedInformation(IDOrtFFHBfN, "Kein Ort mit dieser ID_Ort_FFH_BfN für das angegebene LRT vorhanden.")
                LW = UGNode.SelectNodes(_LRT_Namespace + "ListeJahresdaten/" & _LRT_Namespace + "Jahresdaten/" & _LRT_Namespace + "ListeWerte/" & _LRT_Namespace + "Werte", _XmlNameMan)
                If LW.Count > 0 Then
                    For i As Integer = 0 To LW.Count - 1
                        _ImportState.WorkStep(False, False)
                    Next
                End If
                If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone
                Continue For
            End If

            ' BundeslandCode und BioregionCode aus der ID_Ort_FFH_BfN extrahieren, Import aller Daten
            ' aus diesem Bundesland, Code und irgendeiner Bioregion. Die XML-Daten beinhalten keine 
            ' Bioregion.
            Dim ID_Bundesland As Enums.eBundeslaender = Application.NetObjects.Functions.GetBundeslandFromFFHCode(IDOrtFFHBfN)
            ' Bundesland and bioregion are derived from each area's BfN-ID and are used only to
            ' fetch the species list for a mapping.
            Dim ID_BioRegion As eBioGeogrRegion = Application.NetObjects.Functions.GetFFHBioReg(IDOrtFFHBfN)

            ' LRT prüfen und ggf. einfügen.
            JD = UGNode.SelectNodes(_LRT_Namespace + "ListeJahresdaten/" & _LRT_Namespace + "Jahresdaten", _XmlNameMan)

            ' Daten-Import der einzelnen LRT durchführen.
            For Each JDNode In JD
                ' Per-year fields are reset so a missing element does not keep the previous year's
                ' value.
                Jahr = ""
                Bewertung_Art = ""
                AutoBewertung_Art = ""
                BewertungBegruendung_Art = ""
                Bewertung_Habitat = ""
                AutoBewertung_Habitat = ""
                BewertungBegruendung_Habitat = ""
                Bewertung_Beeintr = ""
                AutoBewertung_Beeintr = ""
                BewertungBegruendung_Beeintr = ""
                Bewertung_Gesamt = ""
                AutoBewertung_Gesamt = ""
                BewertungArten = ""
                Habitatgroesse = ""
                KD_Liste = ""

                ' Daten auslesen
                If JDNode.SelectNodes(_LRT_Namespace + "Kartierungsjahr/" & _LRT_Namespace + "Jahr", _XmlNameMan).Count > 0 Then Jahr = JDNode.SelectNodes(_LRT_Namespace + "Kartierungsjahr/" & _LRT_Namespace + "Jahr", _XmlNameMan).Item(0).InnerText.Trim
                ' A non-numeric year makes the whole Jahresdaten unusable; its values are counted
                ' as skipped.
                If Not IsNumber(Jahr) Then
                    ' Keine gültige Jahresangabe
                    _ImportState.AddExtendedInformation(IDOrtFFHBfN, "Kein gültiges Kartierungsjahr angegeben (" & Jahr & ").")
                    LW = JDNode.SelectNodes(_LRT_Namespace + "ListeWerte/" & _LRT_Namespace + "Werte", _XmlNameMan)
                    If LW.Count > 0 Then
                        For i As Integer = 0 To LW.Count - 1
                            _ImportState.WorkStep(False, False)
                        Next
                    End If
                    If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone
                    Continue For
                End If

                ' Variablen inizialisieren
                Select Case _App.Database.DBMS
                    ' RS holds all LRT ratings of this place, year and LRT, mapped or not, and is
                    ' searched by ID_KBSLRT for each Werte node.
                    Case Enums.eDBMS.eOracle
                        ' Abfrage erstellen
                        RS = Application.Database.GetDataset("SELECT * " + _
                                                             "FROM tblFFHLRTBewertung " + _
                                                             "WHERE UPPER(GUID_Ort)=" & FormatGUID(GUIDOrt, _App.Database.OLEDBConnection, ",", True).ToUpper & " AND " + _
                                                             "Jahr=" & Jahr & " AND " + _
                                                             "ID_LRT=" & ID_LRT)
                    Case Else
                        ' Abfrage erstellen
                        RS = Application.Database.GetDataset("SELECT * " + _
                                                             "FROM tblFFHLRTBewertung " + _
                                                             "WHERE GUID_Ort=" & FormatGUID(GUIDOrt, _App.Database.OLEDBConnection, ",", True) & " AND " + _
                                                             "Jahr=" & Jahr & " AND " + _
                                                             "ID_LRT=" & ID_LRT)
                End Select

                ' Daten auslesen
                If JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Art_ABC_Auto", _XmlNameMan).Count > 0 Then Bewertung_Art = JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Art_ABC_Auto", _XmlNameMan).Item(0).InnerText.Trim
                ' Art_ABC_Auto goes into Bewertung_Art and later Bewertung of the
                ' species-inventory summary, Art_ABC into its Bewertung_Gutachterlich.
                ' Gesamt_ABC_Grund is kept in BewertungArten and becomes the justification of the
                ' overall summary, and LRT-Groesse is kept as the area value.
                If JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Art_ABC", _XmlNameMan).Count > 0 Then AutoBewertung_Art = JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Art_ABC", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Art_ABC_Grund", _XmlNameMan).Count > 0 Then BewertungBegruendung_Art = JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Art_ABC_Grund", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Habitat_ABC_Auto", _XmlNameMan).Count > 0 Then Bewertung_Habitat = JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Habitat_ABC_Auto", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Habitat_ABC", _XmlNameMan).Count > 0 Then AutoBewertung_Habitat = JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Habitat_ABC", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Habitat_ABC_Grund", _XmlNameMan).Count > 0 Then BewertungBegruendung_Habitat = JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Habitat_ABC_Grund", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Beeintraechtigungen_ABC_Auto", _XmlNameMan).Count > 0 Then Bewertung_Beeintr = JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Beeintraechtigungen_ABC_Auto", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Beeintraechtigungen_ABC", _XmlNameMan).Count > 0 Then AutoBewertung_Beeintr = JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Beeintraechtigungen_ABC", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Beeintraechtigungen_ABC_Grund", _XmlNameMan).Count > 0 Then BewertungBegruendung_Beeintr = JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Beeintraechtigungen_ABC_Grund", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Gesamt_ABC_Auto", _XmlNameMan).Count > 0 Then Bewertung_Gesamt = JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Gesamt_ABC_Auto", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Gesamt_ABC", _XmlNameMan).Count > 0 Then AutoBewertung_Gesamt = JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Gesamt_ABC", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Gesamt_ABC_Grund", _XmlNameMan).Count > 0 Then BewertungArten = JDNode.SelectNodes(_LRT_Namespace + "ABC_Bewertungen/" & _LRT_Namespace + "Gesamt_ABC_Grund", _XmlNameMan).Item(0).InnerText.Trim
                If JDNode.SelectNodes(_LRT_Namespace + "LRT-Groesse", _XmlNameMan).Count > 0 Then Habitatgroesse = JDNode.SelectNodes(_LRT_Namespace + "LRT-Groesse", _XmlNameMan).Item(0).InnerText.Trim

                ' Kartierdatum Liste erstellen
                KD = JDNode.SelectNodes(_LRT_Namespace + "ListeKartierdatum/" & _LRT_Namespace + "Kartierdatum", _XmlNameMan)
                ' Survey dates are collected as for species: valid dates as dd.MM.yyyy joined with
                ' ", ", invalid ones skipped.
                For Each KDNode In KD
                    If KDNode.SelectNodes(_LRT_Namespace + "Datum", _XmlNameMan).Count > 0 Then
                        KD_Datum = KDNode.SelectNodes(_LRT_Namespace + "Datum", _XmlNameMan).Item(0).InnerText.Trim

                        If IsDate(KD_Datum.Trim) Then
                            If KD_Liste.Trim = "" Then
                                KD_Liste = CDate(KD_Datum.Trim).ToString("dd.MM.yyyy")
                            Else
                                KD_Liste &= ", " & CDate(KD_Datum.Trim).ToString("dd.MM.yyyy")
                            End If
                        End If
                    End If
                Next

                ' Werte einlesen
                LW = JDNode.SelectNodes(_LRT_Namespace + "ListeWerte/" & _LRT_Namespace + "Werte", _XmlNameMan)

                ' Daten-Import der einzelnen Werte durchführen
                Guids.Clear()
                For Each LWNode In LW
                    ' Abbruch prüfen
                    If _WorkState = eImportState.CancelQuestioned Then
                        ' A confirmed cancel stops the file here; stored ratings remain, and the
                        ' year's cleanup and CheckFFHLRTBewertungen are skipped.
                        _WorkState = eImportState.NoImport

                        ' Fortschrittsanzeige entsorgen
                        If Not _Progress Is Nothing Then
                            _Progress.CloseProgress()
                            _Progress = Nothing
                        End If

                        ' Abbruch melden
                        RaiseEvent WorkCanceled()
                        Exit Sub
                    End If

                    ' Alle Definitionen zurücksetzen
                    IDParamID = ""
                    IDParamWert = ""
                    Bewertung = ""
                    AutoBewertung = ""
                    BewertungBegruendung = ""
                    BewertungBemerkung = ""

                    ' Daten auslesen
                    If LWNode.SelectNodes(_LRT_Namespace + "ParamID", _XmlNameMan).Count > 0 Then IDParamID = LWNode.SelectNodes(_LRT_Namespace + "ParamID", _XmlNameMan).Item(0).InnerText.Trim
                    If LWNode.SelectNodes(_LRT_Namespace + "ParamWert", _XmlNameMan).Count > 0 Then IDParamWert = LWNode.SelectNodes(_LRT_Namespace + "ParamWert", _XmlNameMan).Item(0).InnerText.Trim
                    If LWNode.SelectNodes(_LRT_Namespace + "Wert", _XmlNameMan).Count > 0 Then Bewertung = LWNode.SelectNodes(_LRT_Namespace + "Wert", _XmlNameMan).Item(0).InnerText.Trim
                    If LWNode.SelectNodes(_LRT_Namespace + "AutoWert", _XmlNameMan).Count > 0 Then AutoBewertung = LWNode.SelectNodes(_LRT_Namespace + "AutoWert", _XmlNameMan).Item(0).InnerText.Trim
                    If LWNode.SelectNodes(_LRT_Namespace + "Grund", _XmlNameMan).Count > 0 Then BewertungBegruendung = LWNode.SelectNodes(_LRT_Namespace + "Grund", _XmlNameMan).Item(0).InnerText.Trim
                    If LWNode.SelectNodes(_LRT_Namespace + "Bemerkung", _XmlNameMan).Count > 0 Then BewertungBemerkung = LWNode.SelectNodes(_LRT_Namespace + "Bemerkung", _XmlNameMan).Item(0).InnerText.Trim

                    ' ParamID prüfen
                    If Not IsNumber(IDParamID) Then
                        ' Non-numeric ParamIDs are logged with "place: year" and counted as
                        ' skipped, since the ID is put into the filter below.
                        _ImportState.AddExtendedInformation(IDOrtFFHBfN & ": " & Jahr, "Keine gültige ParamID angegeben (" & IDParamID & ").")
                        _ImportState.WorkStep(False, False)
                        If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone
                        Continue For
                    End If

                    ' KBS-ID über das Mapping prüfen
                    sSQL.Clear()
                    ' Same year-range match as for species, against the LRT mapping table; the
                    ' first matching row supplies KBS, data type and species-list ID.
                    sSQL.Append("ID_Mapping=" & IDParamID & " AND ")
                    sSQL.Append("(JahrVon <= " & Jahr & " OR JahrVon IS NULL) AND ")
                    sSQL.Append("(JahrBis >= " & Jahr & " OR JahrBis IS NULL)")

                    DRs = RSCheck.Tables(0).Select(sSQL.ToString)
                    If DRs.Count = 0 Then
                        ' Kein KBS-Eintrag vorhanden -> Mapping prüfen
                        _ImportState.AddExtendedInformation(IDOrtFFHBfN & ": " & Jahr, "Kein gültiges Merkmal in der Referenz gefunden (" & IDParamID & ").")
                        _ImportState.WorkStep(False, False)
                        If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone
                        Continue For
                    End If

                    ' Mit der ID_KBSLRT kann nun überprüft werden, ob eine Bewertung bereits vorhanden ist.
                    IDKBS = NZ(DRs(0)("ID_KBSLRT"), 0)
                    ' A mapping row without an ID_KBSLRT is treated like a missing mapping.
                    If IDKBS = 0 Then
                        _ImportState.AddExtendedInformation(IDOrtFFHBfN & ": " & Jahr, "Kein gültiges Merkmal in der Referenz gefunden (" & IDParamID & ").")
                        _ImportState.WorkStep(False, False)
                        If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone
                        Continue For
                    End If

                    GUID_Bewertung = ""
                    ' An existing rating for this KBS is overwritten; otherwise a new one is keyed
                    ' by KBS, LRT, place and year.
                    If RS.Tables(0).Select("ID_KBSLRT=" & IDKBS).Count > 0 Then GUID_Bewertung = NZ(RS.Tables(0).Select("ID_KBSLRT=" & IDKBS)(0)("GUID_Bewertung"), "").ToString
                    If GUID_Empty(GUID_Bewertung) Then
                        FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHLRTBewertung(Application, IDKBS, ID_LRT, GUIDOrt, CInt(Jahr))
                    Else
                        FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHLRTBewertung(Application, GUID_Bewertung)
                    End If

                    With FFHBewertung
                        ' FFH-Detaildaten erfassen
                        .GUID_Import = GUID_Import

                        ' Verwendete Rohdaten zur Berechnung nicht extra abspeichern.
                        ' In der Oberfläche werden diese Bewertungen live, also nicht gespeichert!!!
                        Select Case AutoBewertung.ToUpper()
                            Case "A"
                                .Bewertung = 1
                            Case "B"
                                .Bewertung = 2
                            Case "C"
                                .Bewertung = 3
                            Case Else
                                .Bewertung = 0
                        End Select

                        Select Case Bewertung.ToUpper()
                            Case "A"
                                .Bewertung_Gutachterlich = 1
                            Case "B"
                                .Bewertung_Gutachterlich = 2
                            Case "C"
                                .Bewertung_Gutachterlich = 3
                            Case Else
                                .Bewertung_Gutachterlich = 0
                        End Select

                        .Gutachterlich_Begruendung = BewertungBegruendung
                        .Wert = BewertungBemerkung
                    End With

                    With FFHBewertung
                        ' Same data-type dispatch as in ImportData_Arten; it also depends on the
                        ' numeric order of eFFHDataType.
                        Select Case CType(NZ(DRs(0)("ID_DataType"), 0), eFFHDataType)
                            Case eFFHDataType.DT_Integer, eFFHDataType.DT_Integer_ohne_Bewertung, eFFHDataType.DT_Integer_Wert_Optional, eFFHDataType.DT_Zusatzinfo_Integer To eFFHDataType.DT_Zusatzinfo_Integer_TG
                                If IsNumber(IDParamWert) Then
                                    .Wert_Long = CInt(IDParamWert)
                                Else
                                    .Wert_Long = Nothing
                                End If
                            Case eFFHDataType.DT_Double, eFFHDataType.DT_Double_ohne_Bewertung, eFFHDataType.DT_Double_Wert_Optional, eFFHDataType.DT_Prozent, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_Wert_Optional, eFFHDataType.DT_Zusatzinfo_Double To eFFHDataType.DT_Zusatzinfo_Prozent_TG
                                If IsNumber(IDParamWert) Then
                                    .Wert_Double = StringToDouble(IDParamWert, "")
                                Else
                                    .Wert_Double = Nothing
                                End If
                            Case Else
                                .Wert_String = IDParamWert
                        End Select

                        ' Abfrage der Arten-IDs. Die Liste("!liste") wird vom Bundesland und der Bioregion
                        ' des Ortes von der Bewertung(ID_KBS) gefunden.
                        If NZ(DRs(0)("ID_LRTArtenliste"), 0) > 0 Then
                            ' Arten-ID suchen
                            If Not RSLRTArten Is Nothing Then
                                ' The table from the previous value is released before the next
                                ' fetch. The list is chosen by LRT, species-list ID, year,
                                ' Bundesland and bioregion of this area.
                                RSLRTArten.Dispose()
                                RSLRTArten = Nothing
                            End If

                            RSLRTArten = Application.NetObjects.Functions.GetFFHLRTArten(Application, ID_LRT, NZ(DRs(0)("ID_LRTArtenliste"), 0), CInt(Jahr), ID_Bundesland, ID_BioRegion, "")
                            If RSLRTArten Is Nothing Then
                                _ImportState.AddExtendedInformation(IDOrtFFHBfN & ": " & Jahr, "Keine gültige Artenliste vorhanden (" & IDParamID & ").")
                                ' Without a species list the value is skipped right here. It
                                ' is not stored; an existing rating is kept in Guids and the step is counted.
                                If Not GUID_Empty(GUID_Bewertung) Then
                                    If Guids.Length > 0 Then Guids.Append(",")
                                    Guids.Append(FormatGUID(GUID_Bewertung, _App.Database.OLEDBConnection, ",", True))
                                End If
                                _ImportState.WorkStep(False, False)
                                If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone
                                Continue For
                            End If

                            ' Alle Arten-Mapping Daten entfernen
                            ' Es muss dieser Schritt aller vorhandenen Mappings zu den Arten gelöscht werden, da eine
                            ' LRT-Bewertung immer vollständig übertragen wird, also Bewertung, Arten-Bemerkung
                            ' und laut neuer Forderung GUIDs_Taxonomie. Je nach Version kann diese Kombination 
                            ' bei einem Import auch Werte löschen. Alle Arten entfernen und wieder hinzufügen.
                            FFHBewertung.Mapping_Arten_Clear()

                            ' Arten-Daten aus dem XML-Dokument einlesen
                            ' Zunächst die Arten für das Bewertungsjahr beschaffen
                            AL = LWNode.SelectNodes(_LRT_Namespace + "ListeArten/" & _LRT_Namespace + "Art", _XmlNameMan)

                            ' Die Tln.-Arten aus dem XML-File holen
                            For Each ALNode In AL
                                ' Art-ID aus der Liste holen
                                BfNCodeArt = ""
                                ' The species code comes from the ID attribute of each Art
                                ' element. It is first replaced through _Other_BFN_Codes when it
                                ' is a known subsystem code, and then matched against BfN_Code in
                                ' the fetched species list.
                                If ALNode.Attributes.GetNamedItem("ID") IsNot Nothing Then BfNCodeArt = ALNode.Attributes.GetNamedItem("ID").InnerText.Trim

                                ' Prüfen ob eine gültige ID vorhanden ist.
                                If BfNCodeArt.Trim = "" Then
                                    'Ohne eine Angabe kann das Datenset nicht verwendet werden.
                                    Continue For
                                End If

                                ' Prüfen, ob der BfN_Code neu zuzuordnen ist
                                If _Other_BFN_Codes.ContainsKey(BfNCodeArt.ToUpper) Then BfNCodeArt = _Other_BFN_Codes(BfNCodeArt.ToUpper)

                                ' Die ID der Art über den BfN_Code von dem ID_LRTArt aus tblFFHLRTArtenliste holen
                                DRsArt = RSLRTArten.Select("BfN_Code='" & BfNCodeArt & "'")
                                ' Every row of the list with this code is linked, so one code can
                                ' add several species links.
                                If DRsArt.Count > 0 Then
                                    ' Neues Mapping eintragen
                                    For Each dr As System.Data.DataRow In DRsArt
                                        FFHBewertung.Mapping_Arten_Add(NZ(dr("ID_LRTArt"), 0))
                                    Next
                                Else
                                    ' Prüfen ob Art vorhanden ist
                                    DRs = _DataTable_Arten.Select("BfN_Code='" & BfNCodeArt.Trim.ToUpper & "'")
                                    ' DRs, which held the mapping row, is overwritten here; code
                                    ' added later in this iteration must not read DRs(0) as the
                                    ' mapping row. The species table only picks the message: a
                                    ' code unknown in tblArten versus a known species that is not
                                    ' on this LRT's list.
                                    ID_LRTArt = 0
                                    If DRs.Count > 0 Then ID_LRTArt = CInt(NZ(DRs(0)("ID_Art"), 0))
                                    If ID_LRTArt = 0 Then
                                        _ImportState.AddExtendedInformation(IDOrtFFHBfN & ": " & Jahr, "Art nicht vorhanden (" & IDParamID & ", BfN_Code: " & BfNCodeArt.Trim.ToUpper & ").")
                                    Else
                                        _ImportState.AddExtendedInformation(IDOrtFFHBfN & ": " & Jahr, "Art nicht für dieses LRT vorhanden (" & IDParamID & ", BfN_Code: " & BfNCodeArt.Trim.ToUpper & ").")
                                    End If
                                End If
                            Next
                        End If

                        ' Stored even when some species codes had no match; those are only
                        ' reported.
                        .Store()

                        ' Eintrag in die zu schütztenden IDs aufnehmen...
                        If Guids.Length > 0 Then Guids.Append(",")
                        Guids.Append(FormatGUID(.GUID_Bewertung, _App.Database.OLEDBConnection, ",", True))

                        ' Bearbeitung melden
                        _ImportState.WorkStep(True, False)

                        ' Bearbeitung melden
                        If Not _Progress Is Nothing Then _Progress.Value = _ImportState.NumDone
                    End With
                Next

                ' Die LRT-Größe speichern
                IDKBS = _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Zusatzinfo_LRT_Flaeche)
                ' LRT area under its own KBS group: stored when numeric, otherwise an existing
                ' rating is deleted; it is not added to Guids.
                FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHLRTBewertung(_App, IDKBS, ID_LRT, GUIDOrt, CInt(Jahr))
                If IsNumber(Habitatgroesse) Then
                    FFHBewertung.Wert_Double = CDbl(Habitatgroesse)
                    FFHBewertung.GUID_Import = GUID_Import
                    FFHBewertung.Store()
                ElseIf Not GUID_Empty(FFHBewertung.GUID_Bewertung) Then
                    FFHBewertung.Delete()
                End If

                ' Weitere Termine für die Kartierungen vorhanden
                IDKBS = _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Zusatzinfo_Begang)
                ' Survey dates as text: stored when non-empty, otherwise an existing rating is
                ' deleted.
                FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHLRTBewertung(_App, IDKBS, ID_LRT, GUIDOrt, CInt(Jahr))
                If Not KD_Liste = "" Then
                    FFHBewertung.Wert_String = KD_Liste
                    FFHBewertung.GUID_Import = GUID_Import
                    FFHBewertung.Store()
                ElseIf Not GUID_Empty(FFHBewertung.GUID_Bewertung) Then
                    FFHBewertung.Delete()
                End If

                ' Die Bewertungen hinzufügen
                IDKBS = _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Arteninventar)
                ' The four summary ratings are stored for every year that reaches this point and
                ' added to Guids, so the NOT IN list below has at least four entries.
                FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHLRTBewertung(_App, IDKBS, ID_LRT, GUIDOrt, CInt(Jahr))
                Select Case Bewertung_Art.ToUpper()
                    Case "A"
                        FFHBewertung.Bewertung = 1
                    Case "B"
                        FFHBewertung.Bewertung = 2
                    Case "C"
                        FFHBewertung.Bewertung = 3
                    Case Else
                        FFHBewertung.Bewertung = 0
                End Select
                Select Case AutoBewertung_Art.ToUpper()
                    Case "A"
                        FFHBewertung.Bewertung_Gutachterlich = 1
                    Case "B"
                        FFHBewertung.Bewertung_Gutachterlich = 2
                    Case "C"
                        FFHBewertung.Bewertung_Gutachterlich = 3
                    Case Else
                        FFHBewertung.Bewertung_Gutachterlich = 0
                End Select
                FFHBewertung.Gutachterlich_Begruendung = BewertungBegruendung_Art
                FFHBewertung.GUID_Import = GUID_Import
                FFHBewertung.Store()
                If Guids.Length > 0 Then Guids.Append(",")
                Guids.Append(FormatGUID(FFHBewertung.GUID_Bewertung, _App.Database.OLEDBConnection, ",", True))

                ' Die Bewertungen hinzufügen
                IDKBS = _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen)
                ' Habitat-structure summary from the three Habitat_ABC elements.
                FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHLRTBewertung(_App, IDKBS, ID_LRT, GUIDOrt, CInt(Jahr))
                Select Case Bewertung_Habitat.ToUpper()
                    Case "A"
                        FFHBewertung.Bewertung = 1
                    Case "B"
                        FFHBewertung.Bewertung = 2
                    Case "C"
                        FFHBewertung.Bewertung = 3
                    Case Else
                        FFHBewertung.Bewertung = 0
                End Select
                Select Case AutoBewertung_Habitat.ToUpper()
                    Case "A"
                        FFHBewertung.Bewertung_Gutachterlich = 1
                    Case "B"
                        FFHBewertung.Bewertung_Gutachterlich = 2
                    Case "C"
                        FFHBewertung.Bewertung_Gutachterlich = 3
                    Case Else
                        FFHBewertung.Bewertung_Gutachterlich = 0
                End Select
                FFHBewertung.Gutachterlich_Begruendung = BewertungBegruendung_Habitat
                FFHBewertung.GUID_Import = GUID_Import
                FFHBewertung.Store()
                If Guids.Length > 0 Then Guids.Append(",")
                Guids.Append(FormatGUID(FFHBewertung.GUID_Bewertung, _App.Database.OLEDBConnection, ",", True))

                ' Die Bewertungen hinzufügen
                IDKBS = _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen)
                ' Impairment summary from the three Beeintraechtigungen_ABC elements.
                FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHLRTBewertung(_App, IDKBS, ID_LRT, GUIDOrt, CInt(Jahr))
                Select Case Bewertung_Beeintr.ToUpper()
                    Case "A"
                        FFHBewertung.Bewertung = 1
                    Case "B"
                        FFHBewertung.Bewertung = 2
                    Case "C"
                        FFHBewertung.Bewertung = 3
                    Case Else
                        FFHBewertung.Bewertung = 0
                End Select
                Select Case AutoBewertung_Beeintr.ToUpper()
                    Case "A"
                        FFHBewertung.Bewertung_Gutachterlich = 1
                    Case "B"
                        FFHBewertung.Bewertung_Gutachterlich = 2
                    Case "C"
                        FFHBewertung.Bewertung_Gutachterlich = 3
                    Case Else
                        FFHBewertung.Bewertung_Gutachterlich = 0
                End Select
                FFHBewertung.Gutachterlich_Begruendung = BewertungBegruendung_Beeintr
                FFHBewertung.GUID_Import = GUID_Import
                FFHBewertung.Store()
                If Guids.Length > 0 Then Guids.Append(",")
                Guids.Append(FormatGUID(FFHBewertung.GUID_Bewertung, _App.Database.OLEDBConnection, ",", True))

                ' Die Bewertungen hinzufügen
                IDKBS = _App.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Jahr)
                ' Overall summary: Gesamt_ABC_Auto sets Bewertung, Gesamt_ABC sets
                ' Bewertung_Gutachterlich, and the text kept from Gesamt_ABC_Grund is the
                ' justification.
                FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHLRTBewertung(_App, IDKBS, ID_LRT, GUIDOrt, CInt(Jahr))
                Select Case Bewertung_Gesamt.ToUpper()
                    Case "A"
                        FFHBewertung.Bewertung = 1
                    Case "B"
                        FFHBewertung.Bewertung = 2
                    Case "C"
                        FFHBewertung.Bewertung = 3
                    Case Else
                        FFHBewertung.Bewertung = 0
                End Select
                Select Case AutoBewertung_Gesamt.ToUpper()
                    Case "A"
                        FFHBewertung.Bewertung_Gutachterlich = 1
                    Case "B"
                        FFHBewertung.Bewertung_Gutachterlich = 2
                    Case "C"
                        FFHBewertung.Bewertung_Gutachterlich = 3
                    Case Else
                        FFHBewertung.Bewertung_Gutachterlich = 0
                End Select
                FFHBewertung.Gutachterlich_Begruendung = BewertungArten
                FFHBewertung.GUID_Import = GUID_Import
                FFHBewertung.Store()
                If Guids.Length > 0 Then Guids.Append(",")
                Guids.Append(FormatGUID(FFHBewertung.GUID_Bewertung, _App.Database.OLEDBConnection, ",", True))

                ' Alle Einträge zum LRT werden geprüft. Alle nicht importierten
                ' Einträge werden entfernt.
                Select Case _App.Database.DBMS
                    ' Selects every mapped LRT rating for this place, year and LRT whose GUID is
                    ' not in Guids; unlike the species cleanup there is no project or period
                    ' filter. Ratings whose value was skipped are deleted too, except those the
                    ' no-species-list path above added to Guids.
                    Case Enums.eDBMS.eOracle
                        ' Abfrage erstellen
                        sSQL.Clear()
                        sSQL.Append("SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHLRTBewertung INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
                        sSQL.Append("WHERE NOT UPPER(GUID_Bewertung) IN (" & Guids.ToString() & ") AND ")
                        sSQL.Append("UPPER(GUID_Ort)=" & FormatGUID(GUIDOrt, _App.Database.OLEDBConnection, ",", True).ToUpper & " AND ")
                        sSQL.Append("Jahr=" & Jahr & " AND ")
                        sSQL.Append("tblFFHLRTBewertung.ID_LRT=" & ID_LRT & " AND ")
                        sSQL.Append("ID_Mapping > 0")
                        RS = Application.Database.GetDataset(sSQL.ToString)
                    Case Else
                        ' Abfrage erstellen
                        sSQL.Clear()
                        sSQL.Append("SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHLRTBewertung INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
                        sSQL.Append("WHERE NOT GUID_Bewertung IN (" & Guids.ToString() & ") AND ")
                        sSQL.Append("GUID_Ort=" & FormatGUID(GUIDOrt, _App.Database.OLEDBConnection, ",", True) & " AND ")
                        sSQL.Append("Jahr=" & Jahr & " AND ")
                        sSQL.Append("tblFFHLRTBewertung.ID_LRT=" & ID_LRT & " AND ")
                        sSQL.Append("ID_Mapping > 0")
                        RS = Application.Database.GetDataset(sSQL.ToString)
                End Select

                ' Each leftover rating is loaded by GUID and deleted.
                For Each dr As System.Data.DataRow In RS.Tables(0).Rows
                    FFHBewertung = New NORNERIO.MultiBaseCS.BaseClasses.clsFFHLRTBewertung(Application, NZ(dr("GUID_Bewertung"), "").ToString)
                    FFHBewertung.Delete()
                Next

                ' Prüfen, ob noch weitere Bewertung gesetzt sind.
                Application.NetObjects.Functions.CheckFFHLRTBewertungen(Application, ID_LRT, GUIDOrt, CInt(Jahr), _App.System.Bundesland, True)
            Next
        Next

        ' Recordsets aufräumen
        If Not RS Is Nothing Then
            ' Only the last of the per-year RS datasets is disposed here.
            RS.Dispose()
            RS = Nothing
        End If

        ' Recordsets aufräumen
        If Not RSCheck Is Nothing Then
            RSCheck.Dispose()
            RSCheck = Nothing
        End If

        ' Recordsets aufräumen
        If Not RSLRTArten Is Nothing Then
            ' The species list from the last value that had one is released at the end of the
            ' file.
            RSLRTArten.Dispose()
            RSLRTArten = Nothing
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Only records the request after the user confirms with Yes. The run stops at the next Werte
    ''' node that ImportData_Arten or ImportData_LRT reaches; if no node follows, ImportData ends
    ''' the run normally and raises WorkDone.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        If System.Windows.Forms.MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _WorkState = eImportState.CancelQuestioned
        End If
    End Sub

End Class
