' Writes one derogation record into a UTF-8 XML file, taking field values from the Properties
' object and short codes from the application database. The caller sets FileName and Properties,
' then calls StartExport to create the writer and open the root element. It then calls DoExport,
' which writes a single derogation element, closes the root through StopExport and raises
' WorkDone. Both public steps share the writer field and the WorkState value. StartExport refuses
' to start unless WorkState is NoWork, and DoExport needs the writer that StartExport created.
Option Explicit On
Option Strict On

Imports System
Imports System.IO
Imports System.Data.OleDb
Imports System.Text
Imports System.Environment
Imports System.Windows.Forms

Imports NORNERIO.MultiBaseCS.BaseClasses

Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.BaseClasses

Friend Class clsExport_XML_Habides_Plus

    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

#Region "Private"
    ''' <summary>
    ''' Stays Nothing until StartExport runs, so a DoExport call made first throws inside its Try
    ''' and returns False.
    ''' </summary>
    Private _XMLobj As System.Xml.XmlTextWriter = Nothing
    Private _FileName As String = ""
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing
    Private _Properties As clsExport_XML_Habides_Plus_Properties = Nothing
    ''' <summary>
    ''' Only NoWork lets StartExport begin. DoExport sets InProgress and restores NoWork only after
    ''' a successful run; the cancel handler sets CancelQuestioned.
    ''' </summary>
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
#End Region

#Region "Events"
    Public Event WorkDone()
    Public Event WorkCanceled()
#End Region

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            ' Blanks around the path are dropped on assignment; assigning Nothing throws because
            ' Trim is called on it.
            _FileName = value.Trim
        End Set
    End Property

    Public ReadOnly Property Application() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
    End Property

    Public Property WorkState() As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(ByVal value As clsEnums.eExportState)
            _WorkState = value
        End Set
    End Property

    Public Property Properties() As clsExport_XML_Habides_Plus_Properties
        Get
            Return _Properties
        End Get
        Set(ByVal value As clsExport_XML_Habides_Plus_Properties)
            _Properties = value
        End Set
    End Property

    Private WithEvents _Progress As frmProgress

    Public Sub New(ByVal Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
        MyBase.New()

        _App = Application
    End Sub

    Public Function StartExport() As Boolean

        Dim Result As Boolean
        Dim SQL As New StringBuilder

        Try
            ' A repeated call while an export is running, or after a confirmed cancel, returns
            ' False without touching the current file.
            If _WorkState <> clsEnums.eExportState.NoWork Then
                Result = False
                Exit Function
            End If

            ' False suppresses the byte order mark, so the file starts directly with the XML
            ' declaration.
            Dim enc As New UTF8Encoding(False)

            ' Creates or overwrites the file at FileName; an invalid or locked path throws here
            ' and the method returns False.
            _XMLobj = New System.Xml.XmlTextWriter(_FileName, enc)

            With _XMLobj
                .Formatting = System.Xml.Formatting.Indented
                .Indentation = 4


                .WriteStartDocument()
            End With

            With _XMLobj

                'derogations offen, immer mit End-Tag !

                .WriteStartElement("derogations")

                ' The root element stays open after this method returns; DoExport writes the
                ' derogation inside it and StopExport closes it.
                .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
                .WriteAttributeString("xsi:noNamespaceSchemaLocation", "http://dd.eionet.europa.eu/schema/habides-2.0/derogations.xsd")
                .WriteAttributeString("xml:lang", "de")
                .WriteAttributeString("country", "DE")
                ' Properties must be assigned first; if it is Nothing this access throws, is
                ' caught, and False is returned with the writer already created.
                .WriteAttributeString("userIdentity", Properties.UserID)
                .WriteAttributeString("labelLanguage", "de")

            End With

            Result = True
        Catch ex As Exception
            Result = False
        End Try

        StartExport = Result

    End Function

    ''' <summary>
    ''' Closes the innermost open element, which after DoExport is the derogations root, then closes
    ''' the writer so the file is flushed and released. With DeleteFile True the file is removed,
    ''' and the Visual Basic file system delete runs only if the file still exists after
    ''' File.Delete. Returns False when no writer exists or any step throws.
    ''' </summary>
    Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean
        Dim Result As Boolean

        Try
            If _XMLobj Is Nothing Then Return False

            _XMLobj.WriteEndElement()
            _XMLobj.Close()

            If DeleteFile Then
                If System.IO.File.Exists(_FileName) Then

                    System.IO.File.Delete(_FileName)

                    If System.IO.File.Exists(_FileName) Then
                        Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(_FileName)
                    End If
                End If
            End If

            Result = True
        Catch ex As Exception
            Result = False
        End Try

        StopExport = Result
    End Function


    ''' <summary>
    ''' Must follow a successful StartExport. Writes exactly one derogation element and then
    ''' finishes the file through StopExport, so each file holds one record. On any exception it
    ''' returns False, and the reset to NoWork and the WorkDone event are reached only when every
    ''' write succeeds.
    ''' </summary>
    Public Function DoExport() As Boolean
        Dim Result As Boolean
        Dim SQL As New StringBuilder


        Try

            ' While InProgress, StartExport refuses to open another file.
            _WorkState = clsEnums.eExportState.InProgress

            With _XMLobj

                'derogation offenlassen, immer mit end
                .WriteStartElement("derogation")

                .WriteAttributeString("country", "DE")
                .WriteAttributeString("user_derogation_ref", Properties.ReferenznummerUser)
                .WriteAttributeString("userIdentity", Properties.UserID)
                .WriteAttributeString("derogation_reference", Properties.Referenznummer)
                .WriteAttributeString("directive", "http://rod.eionet.europa.eu/obligations/273")
                ' Attributes go straight to the writer, so status is always present with an empty
                ' value, unlike child elements written through WriteElement.
                .WriteAttributeString("status", "")

            End With

            ' hier kommen die Infos Report

            For Each ID_Art As Integer In Properties.IDs_Art

                ' Each species ID is resolved to its scientific name, giving one species element
                ' per ID in list order.
                WriteElement("species", _App.NetObjects.ArtData.ArtData(ID_Art).Art_Wissenschaftlich)
            Next

            ' IIf returns Object, so CStr turns the chosen literal into lowercase text. Because
            ' "false" is not empty, WriteElement always emits these flags.
            WriteElement("coversAllSpecies", CStr(IIf(Properties.AllBirdSpecies, "true", "false")))
            WriteElement("sensitive", CStr(IIf(Properties.IsSensible, "true", "false")))

            ' Dates use a two-digit day and month and a four-digit year separated by dots. A
            ' missing date passes an empty string, which WriteElement skips, so the element is
            ' left out rather than written empty.
            If Properties.GueltigVon.HasValue Then
                WriteElement("licenseValidFrom", Properties.GueltigVon.Value.ToString("dd.MM.yyyy"))
            Else
                WriteElement("licenseValidFrom", "")
            End If

            If Properties.GueltigBis.HasValue Then
                WriteElement("licenseValidUntil", Properties.GueltigBis.Value.ToString("dd.MM.yyyy"))
            Else
                WriteElement("licenseValidUntil", "")
            End If

            WriteElement("licensingAuthority", Properties.Behoerde)

            ' The wrapper element is written even when the ID list is empty, giving an empty
            ' regions element; the same holds for each list block below.
            _XMLobj.WriteStartElement("regions")

            For Each ID_Reg As Integer In Me.Properties.IDs_Regionen

                Me._XMLobj.WriteStartElement("region")
                ' Each ID is concatenated into the criterion ID_URef=<id>, and the Kuerzel column
                ' of the matching tblUserRefList row becomes the element text. Every coded list
                ' below uses the same table and column.
                Me._XMLobj.WriteString(CStr(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Kuerzel", "tblUserRefList", "ID_URef=" & ID_Reg, 0, Nothing, True)))
                Me._XMLobj.WriteEndElement()
            Next

            _XMLobj.WriteEndElement()

            WriteElement("location", Properties.Lagebeschreibung)

            _XMLobj.WriteStartElement("derogationJustifications")

            For Each ID_Grund As Integer In Me.Properties.IDs_Grund

                Me._XMLobj.WriteStartElement("derogationJustification")
                Me._XMLobj.WriteString(CStr(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Kuerzel", "tblUserRefList", "ID_URef=" & ID_Grund, 0, Nothing, True)))
                Me._XMLobj.WriteEndElement()
            Next

            _XMLobj.WriteEndElement()

            _XMLobj.WriteStartElement("reasons")

            For Each ID_Begruendung As Integer In Me.Properties.IDs_Begruendung
                Me._XMLobj.WriteStartElement("reason")
                Me._XMLobj.WriteString(CStr(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Kuerzel", "tblUserRefList", "ID_URef=" & ID_Begruendung, 0, Nothing, True)))
                Me._XMLobj.WriteEndElement()
            Next

            _XMLobj.WriteEndElement()

            ' These free-text values go through WriteElement, so a Nothing, empty or blank value
            ' leaves the element out entirely.
            WriteElement("derogationJustificationDetails", Properties.RechtlicheBegruendung)
            WriteElement("strictlySupervisedConditions", Properties.AnforderungUeberwachteBedingungen)
            WriteElement("selectiveBasis", Properties.AnforderungAnwendungSelektiv)
            WriteElement("smallNumberIndividuals", Properties.AnforderungGeringeBegrenzteAnzahl)

            _XMLobj.WriteStartElement("activities")

            For Each ID_Taetigkeit As Integer In Me.Properties.IDs_Taetigkeit

                Me._XMLobj.WriteStartElement("activity")
                Me._XMLobj.WriteString(CStr(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Kuerzel", "tblUserRefList", "ID_URef=" & ID_Taetigkeit, 0, Nothing, True)))
                Me._XMLobj.WriteEndElement()
            Next

            _XMLobj.WriteEndElement()

            _XMLobj.WriteStartElement("additionalActivities")

            For Each ID_weitereTaetigkeit As Integer In Me.Properties.IDs_WeitereTaetigkeit

                Me._XMLobj.WriteStartElement("additionalActivity")
                Me._XMLobj.WriteString(CStr(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Kuerzel", "tblUserRefList", "ID_URef=" & ID_weitereTaetigkeit, 0, Nothing, True)))
                Me._XMLobj.WriteEndElement()
            Next

            _XMLobj.WriteEndElement()

            WriteElement("activitiesFurtherDetails", Properties.TaetigkeitWeitereAngaben)

            _XMLobj.WriteStartElement("methods")

            For Each ID_Methode As Integer In Me.Properties.IDs_Methoden

                Me._XMLobj.WriteStartElement("method")
                Me._XMLobj.WriteString(CStr(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Kuerzel", "tblUserRefList", "ID_URef=" & ID_Methode, 0, Nothing, True)))
                Me._XMLobj.WriteEndElement()
            Next

            _XMLobj.WriteEndElement()

            WriteElement("furtherDetails", Properties.MethodeWeiteres)

            ' Beförderungsmittel

            _XMLobj.WriteStartElement("modesOfTransport")

            For Each ID_Befoerderungsmittel As Integer In Me.Properties.IDs_Befoerderungsmittel

                Me._XMLobj.WriteStartElement("modeOfTransport")
                Me._XMLobj.WriteString(CStr(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Kuerzel", "tblUserRefList", "ID_URef=" & ID_Befoerderungsmittel, 0, Nothing, True)))
                Me._XMLobj.WriteEndElement()
            Next

            _XMLobj.WriteEndElement()

            ' individuellen, eggs, nests, breeding, resting, otherType, noFigureProvided, otherTypeDetail

            _XMLobj.WriteStartElement("licensed")
            ' With Option Strict On the counts are not strings, hence CStr, while otherType and
            ' licensedJustification are passed as text. The actuallyTaken block repeats the same
            ' child names, filled from the Real properties instead of the Max ones.
            WriteElement("individuals", CStr(Properties.AnzahlMaxIndividuen))
            WriteElement("eggs", CStr(Properties.AnzahlMaxEier))
            WriteElement("nests", CStr(Properties.AnzahlMaxNester))
            WriteElement("breeding", CStr(Properties.AnzahlMaxBrutstaetten))
            WriteElement("resting", CStr(Properties.AnzahlMaxRastplaetze))
            WriteElement("otherType", Properties.AnzahlMaxAndere)
            WriteElement("noFigureProvided", CStr(IIf(Properties.AnzahlMaxNoValues, "true", "false")))
            WriteElement("licensedJustification", Properties.AnzahlMaxBegruendung)
            _XMLobj.WriteEndElement()

            _XMLobj.WriteStartElement("actuallyTaken")
            WriteElement("individuals", CStr(Properties.AnzahlRealIndividuen))
            WriteElement("eggs", CStr(Properties.AnzahlRealEier))
            WriteElement("nests", CStr(Properties.AnzahlRealNester))
            WriteElement("breeding", CStr(Properties.AnzahlRealBrutstaetten))
            WriteElement("resting", CStr(Properties.AnzahlRealRastplaetze))
            WriteElement("otherType", Properties.AnzahlRealAndere)
            WriteElement("noFigureProvided", CStr(IIf(Properties.AnzahlRealNoValues, "true", "false")))
            WriteElement("licensedJustification", Properties.AnzahlRealBegruendung)
            _XMLobj.WriteEndElement()


            ' Four checks become true/false text and are always emitted. detrimentalToPopulation,
            ' alternativesAssessed and the remaining fields are free text and are dropped when
            ' blank.
            WriteElement("allMeasuresTaken", CStr(IIf(Properties.ChecksBernerAbkommen, "true", "false")))
            WriteElement("EUAllMeasuresTaken", CStr(IIf(Properties.ChecksVSRL, "true", "false")))
            WriteElement("detrimentalToPopulation", Properties.ChecksNichtSchaedlich)
            WriteElement("alternativeToDerogation", CStr(IIf(Properties.ChecksKeineAlternative, "true", "false")))
            WriteElement("alternativesAssessed", Properties.ChecksAlternativen)
            WriteElement("supervisoryMeasure", Properties.Kontrollen)
            WriteElement("comments", Properties.Bemerkungen)

            ' Closes the derogation element only. The root derogations element stays open until
            ' StopExport's WriteEndElement; StopExport's Boolean result is not examined here.
            _XMLobj.WriteEndElement()

            'derogation
            StopExport(False)

            ' Resetting the state lets a later StartExport begin a new file, and WorkDone handlers
            ' already see NoWork.
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkDone()
            Result = True
        Catch ex As Exception
            Result = False
        End Try

        DoExport = Result

    End Function

    ''' <summary>
    ''' Writes TagName as a complete element containing Value, but only when both strings are
    ''' non-blank after trimming. The value itself is written untrimmed. Any exception, including
    ''' one from a Nothing argument, is swallowed, so one failed field never stops the export.
    ''' </summary>
    Private Sub WriteElement(ByVal TagName As String, ByVal Value As String)
        Try
            If TagName.Trim = "" Then Exit Sub
            If Value.Trim = "" Then Exit Sub

            With _XMLobj

                .WriteStartElement(TagName)
                .WriteString(Value)
                .WriteEndElement()

            End With

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Asks the user to confirm. On Yes it marks the state and closes the progress form; on No
    ''' nothing changes.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        Try
            If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' Because this is not NoWork, StartExport refuses a new export until WorkState is
                ' set back through the property.
                _WorkState = clsEnums.eExportState.CancelQuestioned
                _Progress.CloseProgress()
                ' Lets the window process the close before the handler returns.
                System.Windows.Forms.Application.DoEvents()
            End If

        Catch ex As Exception
        End Try
    End Sub


End Class
