' Imports master-data records from an XML file into the database for the current master-data grid
' and reports the outcome in a summary message. The one method makes two passes over the root
' element's children. The first pass collects the distinct GUIDs of Atlas, Sammlung, Herkunft and
' Beobachter entries and counts how many already exist, so the user is asked only once whether
' existing records may be overwritten. The second pass checks each entry against its Hash element
' and stores it through the matching entity class. Counters shared by both passes feed the final
' message, and the grid is refreshed before that message appears.
#Region "Imports"

Imports System.IO
Imports System.ServiceProcess
Imports System.Text
Imports System.Xml
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Components.Win32
Imports NORNERIO.Standard.Database
Imports NORNERIO.Standard.GIS.clsGISFunctions
Imports NORNERIO.Standard.My.Resources
Imports NORNERIO.Standard.PropertyGrid
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports Microsoft.Web.WebView2.Core

#End Region

Partial Public Class ctlMasterData
    Inherits UserControl

#Region "Stammdaten importieren"
    ''' <summary>
    ''' Returns False without importing in these cases: importing is not allowed, the dialog is
    ''' cancelled, the file does not exist, or the root element has the wrong name. Otherwise it
    ''' returns True once the summary is shown, even if nothing was stored. Passing a FileName skips
    ''' the dialog and leaves the remembered path as it was. Exceptions raised while loading
    ''' malformed XML are not caught here and reach the caller.
    ''' </summary>
    Public Function ImportFromXMLStammdaten(Optional ByVal FileName As String = "") As Boolean
        If CanImportXMLStammdaten = False Then Return False
        ' WMS master data uses its own import routine, so its result is returned directly. None of
        ' the dialog, checks or counters below run for it.
        Select Case [Type]()
            Case eMasterData.WMS
                Return ImportFromXMLStammdatenWMS()
        End Select

        Dim o As OpenFileDialog
        Dim s As XmlDocument
        Dim x As XmlNode
        Dim sb As New StringBuilder
        Dim xb As New StringBuilder
        ' Holds the MD5 of the current entry's pipe-joined field values. It is compared with
        ' sXMLCheckSum, which is read from the entry's Hash element.
        Dim sCheckSum As String
        Dim sXMLCheckSum As String
        Dim sGUID As String
        ' Holds a second GUID whose meaning depends on the case. For a Herkunft entry it is the
        ' place GUID; for a Beobachter mapping item it is the beobachter GUID.
        Dim sGUID_HandOverOwner As String = ""
        Dim sText As String = ""
        Dim sValue As String = ""

        Dim oBeobachter As clsBeobachter = Nothing
        Dim oSammlung As clsSammlung = Nothing
        Dim oHerkunft As clsHerkunft = Nothing
        Dim oAtlas As clsAtlas = Nothing
        Dim oUserSQL As clsUserSQL = Nothing

        ' Distinct normalised GUIDs per entity type, filled in the first pass. They are used only
        ' to count how many of the file's records already exist in the database.
        Dim alAtlas As New List(Of String)
        Dim alSammlung As New List(Of String)
        Dim alHerkunft As New List(Of String)
        Dim alBeobachter As New List(Of String)
        ' Scratch list used for one Beobachter at a time. It first holds that Beobachter's
        ' existing licence keys and then its existing mapping keys. Whatever is still listed after
        ' the XML has been walked gets deleted.
        Dim alBeobachterLizenz As New List(Of String)
        Dim dDatumStart As Nullable(Of DateTime)
        Dim dDatumEnde As Nullable(Of DateTime)
        ' Becomes True only if existing records were found and the user answered Yes. While it is
        ' False, the second pass skips any entry whose record already exists.
        Dim bAskOverwrite As Boolean = False

        Dim iBundesland As Integer = 0
        Dim iCountUnchanged As Integer = 0
        Dim iCountFailed As Integer = 0
        Dim iCount As Integer = 0
        ' Has two meanings in turn. During the first pass it counts records already in the
        ' database. After being reset to zero, it counts entries skipped during the second pass.
        Dim iCount_Problems As Integer = 0

        Dim fpro As frmProgress = Nothing

        Cursor.Current = Cursors.WaitCursor

        If FileName.Trim = "" Then
            o = New OpenFileDialog
            With o
                .Filter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
                .FilterIndex = 1
                ' The last used file is stored per grid type, because the registry key ends in
                ' GridGroupingEx.RegistryType. Each master-data grid therefore opens in its own
                ' last folder.
                FileName = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, String.Concat("LastImportXMLStammdaten_", GridGroupingEx.RegistryType), "")
                If FileName.Trim <> "" Then .InitialDirectory = System.IO.Path.GetDirectoryName(FileName)
                .Title = "Stammdaten importieren"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.xml"
                ' The wait cursor is dropped before the modal dialog opens, so the user sees a
                ' normal pointer while choosing a file.
                Cursor.Current = Cursors.Default
                If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return False
                FileName = .FileName
                If FileName = "" Then
                    Cursor.Current = Cursors.Default
                    Return False
                End If
                ' The path is saved to the registry only after the user has actually confirmed a
                ' file.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, String.Concat("LastImportXMLStammdaten_", GridGroupingEx.RegistryType), FileName)
            End With
        End If

        ' This check also covers a path passed in by the caller, which never went through the
        ' dialog.
        If File.Exists(FileName) = False Then
            Cursor.Current = Cursors.Default
            Return False
        End If

        s = New XmlDocument
        ' With no resolver set, XmlDocument does not fetch external DTDs or entities that the file
        ' references.
        s.XmlResolver = Nothing
        s.Load(FileName)
        x = s.DocumentElement

        ' The root name is trimmed and compared case-insensitively, so a root of "mbcs_masterdata"
        ' is accepted too.
        If x.Name.Trim.ToLower <> "MBCS_MasterData".ToLower Then
            Cursor.Current = Cursors.Default
            _App.ShowMsgBox_Error("Die angegebene Datei enthält keine MultiBaseCS Stammdaten Elemente.")
            Return False
        End If

        ' A progress window is shown only for more than 100 child elements; smaller files import
        ' without one. Its maximum is the child count because the second pass steps once per
        ' child, including elements that no case handles.
        If x.ChildNodes.Count > 100 Then
            fpro = New frmProgress(False)
            With fpro
                .MinValue = 0
                .MaxValue = x.ChildNodes.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Neue Stammdaten werden importiert... Bitte warten..."
                .AllowCancel = True
                .Show(_App.System.MainWindow)
            End With
        End If

        ' First pass: it only collects GUIDs and writes nothing. SpezielleArtengruppe and UserSQL
        ' entries are not looked at here, so they never add to the overwrite question.
        For Each nStammdaten As XmlNode In x.ChildNodes
            Select Case nStammdaten.Name.Trim.ToLower
                Case "Atlas".ToLower
                    sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_Atlas", ""))
                    ' The Contains check keeps each GUID once. An entry repeated in the file is
                    ' therefore counted only once against the database.
                    If alAtlas.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID)) Then Continue For
                    alAtlas.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID))
                Case "Sammlung".ToLower
                    sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_Sammlung", ""))
                    If alSammlung.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID)) Then Continue For
                    alSammlung.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID))
                Case "Herkunft".ToLower
                    sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_Herkunft", ""))
                    If alHerkunft.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID)) Then Continue For
                    alHerkunft.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID))
                Case "Beobachter".ToLower
                    sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_Beobachter", ""))
                    If alBeobachter.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID)) Then Continue For
                    alBeobachter.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID))
            End Select
        Next

        ' GUIDs are checked in batches. Each is formatted for the connection and appended
        ' comma-separated, and DCount runs over "GUID_Atlas IN (...)" whenever the buffer passes
        ' MaxQueryLength or the last GUID has been added. The length check follows the append, so
        ' a batch can exceed the limit by one GUID. Example: three short GUIDs that stay below the
        ' limit produce a single query after the third, and the number of matching rows is added
        ' to the count.
        If alAtlas.Count > 0 Then
            xb.Clear()
            For iLoop As Integer = 0 To alAtlas.Count - 1
                If xb.Length > 0 Then xb.Append(",")
                xb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(alAtlas(iLoop), _App.Database.OLEDBConnection, ",", True))
                If xb.Length > _App.Database.MaxQueryLength OrElse iLoop = alAtlas.Count - 1 Then
                    iCount_Problems += _App.Database.DCount("*", "tblAtlas", String.Concat("GUID_Atlas IN (", xb.ToString, ")"))
                    xb.Clear()
                End If
            Next
        End If

        ' Uses the same batching as the Atlas check, here against tblBeobachter.
        If alBeobachter.Count > 0 Then
            xb.Clear()
            For iLoop As Integer = 0 To alBeobachter.Count - 1
                If xb.Length > 0 Then xb.Append(",")
                xb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(alBeobachter(iLoop), _App.Database.OLEDBConnection, ",", True))
                If xb.Length > _App.Database.MaxQueryLength OrElse iLoop = alBeobachter.Count - 1 Then
                    iCount_Problems += _App.Database.DCount("*", "tblBeobachter", String.Concat("GUID_Beobachter IN (", xb.ToString, ")"))
                    xb.Clear()
                End If
            Next
        End If

        ' Uses the same batching as the Atlas check, here against tblHerkunft.
        If alHerkunft.Count > 0 Then
            xb.Clear()
            For iLoop As Integer = 0 To alHerkunft.Count - 1
                If xb.Length > 0 Then xb.Append(",")
                xb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(alHerkunft(iLoop), _App.Database.OLEDBConnection, ",", True))
                If xb.Length > _App.Database.MaxQueryLength OrElse iLoop = alHerkunft.Count - 1 Then
                    iCount_Problems += _App.Database.DCount("*", "tblHerkunft", String.Concat("GUID_Herkunft IN (", xb.ToString, ")"))
                    xb.Clear()
                End If
            Next
        End If

        ' Uses the same batching as the Atlas check, here against tblSammlung.
        If alSammlung.Count > 0 Then
            xb.Clear()
            For iLoop As Integer = 0 To alSammlung.Count - 1
                If xb.Length > 0 Then xb.Append(",")
                xb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(alSammlung(iLoop), _App.Database.OLEDBConnection, ",", True))
                If xb.Length > _App.Database.MaxQueryLength OrElse iLoop = alSammlung.Count - 1 Then
                    iCount_Problems += _App.Database.DCount("*", "tblSammlung", String.Concat("GUID_Sammlung IN (", xb.ToString, ")"))
                    xb.Clear()
                End If
            Next
        End If

        ' One question covers all four entity types, worded for one element or several. Answering
        ' No leaves existing records untouched; each of them is then skipped and counted in the
        ' second pass.
        If iCount_Problems > 0 Then
            If iCount_Problems = 1 Then
                If MessageBox.Show(String.Concat("In der Importdatei ist 1 Element vorhanden, das bereits in Ihrer Datenbank vorhanden ist." & vbNewLine &
                                                 vbNewLine &
                                                 "Möchten Sie dieses Element aktualisieren?"), _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then bAskOverwrite = True
            Else
                If MessageBox.Show(String.Concat("In der Importdatei sind ", iCount_Problems, " Elemente vorhanden, die bereits in Ihrer Datenbank vorhanden sind." & vbNewLine &
                                                 vbNewLine &
                                                 "Möchten Sie diese Elemente aktualisieren?"), _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then bAskOverwrite = True
            End If
        End If

        ' The counter is reset so that it now tracks entries skipped in the second pass rather
        ' than the pre-scan total.
        iCount_Problems = 0
        ' Second pass: each child is handled by its element name. Unknown names fall through the
        ' Select without being counted anywhere.
        For Each nStammdaten As XmlNode In x.ChildNodes
            ' sb collects the hash input for a single entry, so it must start empty for every
            ' child.
            sb.Clear()
            If fpro IsNot Nothing Then
                fpro.PerformStep()
                ' DoEvents lets the progress window repaint and register a Cancel click while this
                ' loop runs on the UI thread.
                System.Windows.Forms.Application.DoEvents()
                If fpro.IsCancelClicked = True Then
                    ' Confirming leaves the loop: records stored so far stay stored, and the
                    ' summary still reports them. Declining clears the flag so the question does
                    ' not come up again on the next step.
                    If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then Exit For Else fpro.IsCancelClicked = False
                End If
            End If
            Select Case nStammdaten.Name.Trim.ToLower
                ' Species groups carry no Hash and no GUID, and they are not checked against
                ' existing records. A new instance is built for every such entry.
                Case "SpezielleArtengruppe".ToLower
                    sText = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Artengruppe", "")
                    Dim _SpezielleArtengruppe As New clsSpezielleArtengruppe(_App)
                    _SpezielleArtengruppe.Artengruppe = sText
                    ' An entry that cannot be stored is added to iCount_Problems. It is therefore
                    ' reported in the summary line about elements already present in the database.
                    If _SpezielleArtengruppe.CanStore = False Then
                        iCount_Problems += 1
                    Else
                        For Each nArten As XmlNode In nStammdaten.SelectNodes("Arten/Art")
                            If nArten.Name.Trim.ToLower = "Art".ToLower Then
                                ' Only Art nodes with a numeric ID_Art attribute are added to the
                                ' group. Other Art nodes are ignored without being counted.
                                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(nArten.Attributes.GetNamedItem("ID_Art").Value) Then _SpezielleArtengruppe.AddArt(nArten.Attributes.GetNamedItem("ID_Art").Value)
                            End If
                        Next

                        If _SpezielleArtengruppe.Store = True Then
                            iCount += 1
                        Else
                            iCountFailed += 1
                        End If
                    End If
                ' The hash input is the normalised GUID followed by each listed field, each ending
                ' in a pipe, in exactly this order. Missing elements contribute their default,
                ' which is "0" for ID_Owner. Example: GUID g with only Atlas "A" gives
                ' "g|A|||||0||||" before hashing. The field list and order must match how the Hash
                ' in the file was built.
                Case "Atlas".ToLower
                    sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_Atlas", ""))
                    sb.Append(String.Concat(sGUID, "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Atlas", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Autor", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Bemerkung", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Erscheinungsjahr", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Herausgeber", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Owner", "0"), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ISBN", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Methodik", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Zeitraum", ""), "|"))
                    sCheckSum = NORNERIO.Standard.Components.clsGlobalFunctions.MD5StringHash(sb.ToString, False)
                    sXMLCheckSum = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Hash", "")
                    ' If the recomputed hash differs from the Hash element, the entry is skipped
                    ' and counted in iCountUnchanged. The summary reports such entries as having
                    ' been altered in the XML file.
                    If sCheckSum <> sXMLCheckSum Then
                        iCountUnchanged += 1 : Continue For
                    End If
                    ' One clsAtlas instance is created on first use. Later entries reuse it by
                    ' assigning the new GUID.
                    If oAtlas Is Nothing Then oAtlas = New clsAtlas(_App, sGUID) Else oAtlas.GUID_Atlas = sGUID
                    ' An ID_Atlas greater than 0 is taken to mean the record already exists.
                    ' Unless the user agreed to overwrite, the entry is skipped and counted.
                    If oAtlas.ID_Atlas > 0 AndAlso bAskOverwrite = False Then iCount_Problems += 1 : Continue For
                    With oAtlas
                        .Atlas = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Atlas", "")
                        .Autor = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Autor", "")
                        .Bemerkung = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Bemerkung", "")
                        .Erscheinungsjahr = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Erscheinungsjahr", "")
                        .Herausgeber = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Herausgeber", "")
                        .ID_Owner = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Owner", "0")
                        .ISBN = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ISBN", "")
                        .Methodik = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Methodik", "")
                        .Zeitraum = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Zeitraum", "")
                        ' ExternalKey is stored but is not part of the hash, so it can differ
                        ' without the entry being rejected.
                        .ExternalKey = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ExternalKey", "")
                    End With
                    ' The result of Store(True) decides whether the entry counts as imported or as
                    ' failed.
                    If oAtlas.Store(True) Then iCount += 1 Else iCountFailed += 1
                Case "Beobachter".ToLower
                    ' In the Beobachter hash, the three referenced GUIDs are normalised before
                    ' hashing, and Inschrift appears twice in the input, so the file's Hash must
                    ' be built the same way. eMail, Ort, ExternalKey, licences and mappings are
                    ' not part of the hash.
                    sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_Beobachter", ""))
                    sb.Append(String.Concat(sGUID, "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Beobachter", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Vorname", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Nachname", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Bemerkung", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Beringergemeinschaft", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Ansprechberinger", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Region", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Arten", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Software", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Code_Beringer", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Zentrale", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Alias_Zentrale", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Verweis_Zentrale", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Inschrift", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Euring", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Institution", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Inschrift", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Anrede", "0"), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Owner", "0"), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Personentyp", "0"), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Sprache", "0"), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_BeringerStatus", "0"), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Aktivitaet", "0"), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Mitteilung", "0"), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Adressierung", "0"), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Flag_Aktuell", "0"), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Flag_Kontakt", "0"), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Flag_HomeZentrale", "0"), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_VerweisBeobachter", "")), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_Ansprechberinger", "")), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_Region", "")), "|"))
                    sCheckSum = NORNERIO.Standard.Components.clsGlobalFunctions.MD5StringHash(sb.ToString, False)
                    sXMLCheckSum = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Hash", "")
                    ' Same rule as for Atlas: a hash mismatch counts the entry in iCountUnchanged
                    ' and skips it.
                    If sCheckSum <> sXMLCheckSum Then
                        iCountUnchanged += 1 : Continue For
                    End If
                    ' The single clsBeobachter instance is reused across entries. An ID_Beobachter
                    ' greater than 0 marks an existing record, which is skipped unless overwriting
                    ' was allowed.
                    If oBeobachter Is Nothing Then oBeobachter = New clsBeobachter(_App, sGUID) Else oBeobachter.GUID_Beobachter = sGUID
                    If oBeobachter.ID_Beobachter > 0 AndAlso bAskOverwrite = False Then iCount_Problems += 1 : Continue For
                    With oBeobachter
                        .Beobachter = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Beobachter", "")
                        .Vorname = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Vorname", "")
                        .Nachname = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Nachname", "")
                        .Bemerkung = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Bemerkung", "")
                        .Beringergemeinschaft = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Beringergemeinschaft", "")
                        .Ansprechberinger = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Ansprechberinger", "")
                        .Region = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Region", "")
                        .Arten = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Arten", "")
                        .Software = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Software", "")
                        .Code_Beringer = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Code_Beringer", "")
                        .Zentrale = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Zentrale", "")
                        .Alias_Zentrale = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Alias_Zentrale", "")
                        .Verweis_Zentrale = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Verweis_Zentrale", "")
                        .Inschrift = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Inschrift", "")
                        .Euring = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Euring", "")
                        .Institution = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Institution", "")
                        .Inschrift = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Inschrift", "")
                        .ExternalKey = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ExternalKey", "")
                        ' The "-" default detects a missing element. eMail and Ort are assigned
                        ' only when the element is present and not literally "-", so an existing
                        ' record keeps its values when the file omits them.
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "eMail", "-").Trim <> "-" Then .eMail = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "eMail", "")
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Ort", "-").Trim <> "-" Then .Ort = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Ort", "")
                        .ID_Anrede = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Anrede", "0")
                        .ID_Owner = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Owner", "0")
                        .ID_Personentyp = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Personentyp", "0")
                        .ID_Sprache = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Sprache", "0")
                        .ID_BeringerStatus = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Beringerstatus", "0")
                        .ID_Aktivitaet = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Aktivitaet", "0")
                        .ID_Mitteilung = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Mitteilung", "0")
                        .ID_Adressierung = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Adressierung", "0")
                        ' A flag becomes True only for the exact text "1". Any other text, or a
                        ' missing element, gives False.
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Flag_Aktuell", "0") = "1" Then .Flag_Aktuell = True Else .Flag_Aktuell = False
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Flag_Kontakt", "0") = "1" Then .Flag_Kontakt = True Else .Flag_Kontakt = False
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Flag_HomeZentrale", "0") = "1" Then .Flag_HomeZentrale = True Else .Flag_HomeZentrale = False
                        ' Reference GUIDs that GUID_Empty reports as empty are stored as an empty
                        ' string instead of the file's text.
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_VerweisBeobachter", "")) = False Then .GUID_VerweisBeobachter = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_VerweisBeobachter", "") Else .GUID_VerweisBeobachter = ""
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_Ansprechberinger", "")) = False Then .GUID_Ansprechberinger = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_Ansprechberinger", "") Else .GUID_Ansprechberinger = ""
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_Region", "")) = False Then .GUID_Region = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_Region", "") Else .GUID_Region = ""
                    End With

                    ' Licence synchronisation starts by listing, in normalised form, the licence
                    ' keys the object currently holds.
                    alBeobachterLizenz.Clear()
                    For i As Integer = 0 To oBeobachter.Lizenzen.Count - 1
                        alBeobachterLizenz.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(oBeobachter.Lizenzen.Keys(i)))
                    Next

                    ' Each licence in the file is applied through LizenzEdit, and its GUID is
                    ' struck from the list. Entries with an empty GUID are ignored. Licences still
                    ' listed afterwards are removed, so the object ends up with the licences given
                    ' in the file.
                    For Each nLizenz As XmlNode In nStammdaten.SelectNodes("Lizenzen/Lizenz")
                        ' These values are reset for every licence, so an absent or invalid value
                        ' never inherits the previous licence's data.
                        dDatumStart = Nothing : dDatumEnde = Nothing : iBundesland = 0
                        sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nLizenz, "GUID_BeobachterLizenz", "")
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sGUID) Then Continue For
                        sValue = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nLizenz, "DatumStart", "")
                        ' IsDate and CDate read the text using the current culture, and unparsable
                        ' dates stay Nothing. A non-numeric ID_Bundesland below leaves the value
                        ' at 0.
                        If IsDate(sValue) Then dDatumStart = CDate(sValue)
                        sValue = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nLizenz, "DatumEnde", "")
                        If IsDate(sValue) Then dDatumEnde = CDate(sValue)
                        sValue = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nLizenz, "ID_Bundesland", "")
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then iBundesland = CInt(sValue)
                        sValue = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nLizenz, "Bemerkung", "")
                        oBeobachter.LizenzEdit(sGUID, dDatumStart, dDatumEnde, iBundesland, sValue)
                        If alBeobachterLizenz.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID)) Then alBeobachterLizenz.Remove(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID))
                    Next

                    ' Removes every licence the object held that the file did not mention.
                    For Each sGUID In alBeobachterLizenz
                        oBeobachter.LizenzenRemove(sGUID)
                    Next

                    ' Mappings are synchronised the same way as licences, reusing the same scratch
                    ' list.
                    alBeobachterLizenz.Clear()
                    For i As Integer = 0 To oBeobachter.Mapping.Count - 1
                        alBeobachterLizenz.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(oBeobachter.Mapping.Keys(i)))
                    Next

                    ' A mapping item needs both GUID_Mapping and GUID_Beobachter to be non-empty.
                    ' An item missing either is skipped, and if its key existed before, it is
                    ' removed by the loop below.
                    For Each nMapping As XmlNode In nStammdaten.SelectNodes("Mapping/MappingItem")
                        sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nMapping, "GUID_Mapping", "")
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sGUID) Then Continue For
                        sGUID_HandOverOwner = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nMapping, "GUID_Beobachter", "")
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sGUID_HandOverOwner) Then Continue For
                        oBeobachter.MappingAdd(sGUID_HandOverOwner, sGUID)
                        If alBeobachterLizenz.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID)) Then alBeobachterLizenz.Remove(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID))
                    Next

                    For Each sGUID In alBeobachterLizenz
                        oBeobachter.MappingRemove(sGUID)
                    Next

                    ' The result of Store(False, True) decides whether the Beobachter counts as
                    ' imported or as failed.
                    If oBeobachter.Store(False, True) = True Then
                        iCount += 1
                    Else
                        iCountFailed += 1
                    End If
                Case "Herkunft".ToLower
                    ' The place GUID goes into the hash exactly as the file gives it (normalised).
                    ' This happens before the code checks whether that place exists in the
                    ' database.
                    sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_Herkunft", ""))
                    sGUID_HandOverOwner = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_Ort", ""))
                    sb.Append(String.Concat(sGUID, "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Herkunft", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Artengruppe", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Bemerkung", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Erfassungsmethodik", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Erfassungstyp", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Erfassungszeitraum", ""), "|"))
                    sb.Append(String.Concat(sGUID_HandOverOwner, "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Owner", "0"), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Kontakt", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Kuerzel", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Vollstaendigkeit", ""), "|"))
                    sCheckSum = NORNERIO.Standard.Components.clsGlobalFunctions.MD5StringHash(sb.ToString, False)
                    sXMLCheckSum = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Hash", "")
                    If sCheckSum <> sXMLCheckSum Then
                        iCountUnchanged += 1 : Continue For
                    End If
                    If oHerkunft Is Nothing Then oHerkunft = New clsHerkunft(_App, sGUID) Else oHerkunft.GUID_Herkunft = sGUID
                    ' Skips an existing Herkunft record unless the user allowed overwriting, the
                    ' same as for Atlas.
                    If oHerkunft.ID_Herkunft > 0 AndAlso bAskOverwrite = False Then iCount_Problems += 1 : Continue For
                    ' A non-empty place GUID is kept only if tblGeometrie has a row with that
                    ' GUID_Ort. Otherwise it is cleared, and the Herkunft is stored without a
                    ' place link.
                    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sGUID_HandOverOwner) = False Then
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrie", String.Concat("GUID_Ort=", NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_HandOverOwner, _App.Database.OLEDBConnection, ",", True)), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False) = 0 Then sGUID_HandOverOwner = ""
                    End If
                    With oHerkunft
                        .Herkunft = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Herkunft", "")
                        .Artengruppe = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Artengruppe", "")
                        .Bemerkung = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Bemerkung", "")
                        .Erfassungsmethodik = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Erfassungsmethodik", "")
                        .Erfassungstyp = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Erfassungstyp", "")
                        .Erfassungszeitraum = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Erfassungszeitraum", "")
                        .GUID_Ort = sGUID_HandOverOwner
                        .ID_Owner = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Owner", "0")
                        .Kontakt = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Kontakt", "")
                        .Kuerzel = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Kuerzel", "")
                        .Vollstaendigkeit = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Vollstaendigkeit", "")
                        .ExternalKey = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ExternalKey", "")
                    End With
                    If oHerkunft.Store(True) = True Then iCount += 1 Else iCountFailed += 1
                Case "Sammlung".ToLower
                    ' Sammlung hash example: GUID g, Sammlung "S", no Bemerkung and no ID_Owner
                    ' give "g|S||0|".
                    sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "GUID_Sammlung", ""))
                    sb.Append(String.Concat(sGUID, "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Sammlung", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Bemerkung", ""), "|"))
                    sb.Append(String.Concat(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Owner", "0"), "|"))
                    sCheckSum = NORNERIO.Standard.Components.clsGlobalFunctions.MD5StringHash(sb.ToString, False)
                    sXMLCheckSum = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Hash", "")
                    If sCheckSum <> sXMLCheckSum Then
                        iCountUnchanged += 1 : Continue For
                    End If
                    If oSammlung Is Nothing Then oSammlung = New clsSammlung(_App, sGUID) Else oSammlung.GUID_Sammlung = sGUID
                    If oSammlung.ID_Sammlung > 0 AndAlso bAskOverwrite = False Then iCount_Problems += 1 : Continue For
                    With oSammlung
                        .Sammlung = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Sammlung", "")
                        .Bemerkung = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Bemerkung", "")
                        .ID_Owner = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_Owner", "0")
                        .ExternalKey = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ExternalKey", "")
                    End With
                    If oSammlung.Store(True) = True Then iCount += 1 Else iCountFailed += 1
                ' UserSQL entries have no hash and no existence check. An entry whose ID_TableType
                ' is not numeric is skipped without being counted anywhere.
                Case "UserSQL".ToLower
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_TableType", "").Trim) = False Then Continue For
                    ' A fresh instance is built for each entry. It is assigned to the current
                    ' user, whoever the file came from.
                    oUserSQL = New clsUserSQL(_App)
                    With oUserSQL
                        .ID_User = _App.User.ID_User
                        .ID_TableType = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "ID_TableType", "1").Trim
                        .SQLStatement = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "SQLStatement", "").Trim
                        .SQLName = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "SQLName", "").Trim
                        .Description = NORNERIO.Standard.Components.clsGlobalFunctions.GetChildValue(nStammdaten, "Description", "").Trim
                    End With
                    If oUserSQL.Store = True Then iCount += 1 Else iCountFailed += 1
            End Select
        Next

        ' The progress window is closed and disposed before the summary, so it cannot cover the
        ' message box.
        If fpro IsNot Nothing Then
            fpro.CloseProgress()
            fpro.Dispose()
            fpro = Nothing
        End If

        Cursor.Current = Cursors.Default

        ' sb is reused here to build the summary text.
        sb.Clear()
        Select Case iCount
            Case 0 : sb.Append("Es wurden keine Elemente importiert.")
            Case 1 : sb.Append("Es wurde 1 Element importiert.")
            Case Else : sb.Append(String.Concat("Es wurden ", iCount, " Elemente importiert."))
        End Select

        ' A blank line separates the imported count from the skip lines, but only when there is at
        ' least one skip line. Failure lines are not counted here, so with no skips they follow
        ' directly.
        If iCountUnchanged + iCount_Problems > 0 Then sb.Append(vbNewLine)
        Select Case iCountUnchanged
            Case 0
            Case 1 : sb.Append(vbNewLine & "1 Element wurde überprungen, da es in der XML-Datei verändert wurde.")
            Case Else : sb.Append(String.Concat(vbNewLine, iCountUnchanged, " Elemente wurden überprungen, da sie in der XML-Datei verändert wurden."))
        End Select

        Select Case iCount_Problems
            Case 0
            Case 1 : sb.Append(vbNewLine & "1 Element wurde überprungen, da es bereits in der Datenbank vorhanden war.")
            Case Else : sb.Append(String.Concat(vbNewLine, iCount_Problems, " Elemente wurden überprungen, da sie bereits in der Datenbank vorhanden waren."))
        End Select

        Select Case iCountFailed
            Case 0
            Case 1 : sb.Append(vbNewLine & "1 Element konnte nicht gespeichert werden.")
            Case Else : sb.Append(String.Concat(vbNewLine, iCountFailed, " Elemente konnten nicht gespeichert werden."))
        End Select

        ' The grid is reloaded before the message, so the imported records are already visible
        ' behind it.
        RefreshGrid(True, True)
        _App.ShowMsgBox_Info(sb.ToString)

        Cursor.Current = Cursors.Default

        ' Also reached after a cancelled import or when nothing was stored, so True means only
        ' that the import ran to its summary.
        Return True
    End Function
#End Region

End Class
