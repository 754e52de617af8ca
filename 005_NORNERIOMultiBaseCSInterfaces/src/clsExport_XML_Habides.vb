' Exports derogation records as an indented XML document encoded as ISO-8859-1. FillHabidesData
' first queries the database in batches for the selected observation GUIDs and adds per-species
' counts to the default derogation. StartExport then opens the writer and the root element, and
' DoExport writes one element per derogation before StopExport closes the root and the file.
' WorkState is shared by all three steps: StartExport only proceeds from NoWork, and the progress
' dialog's cancel handler sets CancelQuestioned, which the fill loop polls. Properties must be
' assigned before any of these calls, and StartExport must succeed before DoExport runs.
Imports System.Xml
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms

Friend Class clsExport_XML_Habides

    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

    ''' <summary>
    ''' Created by StartExport and closed by StopExport; DoExport writes to it without checking for
    ''' Nothing, so StartExport must have run first.
    ''' </summary>
    Private _XMLobj As XmlTextWriter = Nothing
    ''' <summary>
    ''' Used both as the output path for the writer and as the path StopExport deletes on request.
    ''' </summary>
    Private _FileName As String = ""
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Created on first read through the HabidesData property and used only to turn region,
    ''' activity, method and reason codes into their descriptive texts.
    ''' </summary>
    Private _HabidesData As clsHabidesData = Nothing
    ''' <summary>
    ''' GUIDs of the observations that FillHabidesData aggregates by species.
    ''' </summary>
    Private _Observations As clsGUIDCollection = Nothing

    ''' <summary>
    ''' Holds XMLData with the derogation list and the default derogation. None of the export
    ''' methods checks it for Nothing, so an unassigned value ends in their Catch blocks and they
    ''' return False.
    ''' </summary>
    Private _Properties As clsExport_XML_Habides_Properties = Nothing

    ''' <summary>
    ''' NoWork means idle. FillHabidesData and DoExport set InProgress, and the cancel handler sets
    ''' CancelQuestioned.
    ''' </summary>
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork

    Public Event WorkDone()
    Public Event WorkCanceled()

    ''' <summary>
    ''' Declared WithEvents so that _Progress_CancelClicked receives the dialog's cancel event; the
    ''' dialog only exists while FillHabidesData runs.
    ''' </summary>
    Private WithEvents _Progress As frmProgress


    '******************************************************************************
    'Class <clsExport_XML_Habides>: Properties
    '******************************************************************************
    Private ReadOnly Property HabidesData() As clsHabidesData
        Get
            ' Lazy creation, so the lookup object is built only when DoExport first needs a code
            ' text.
            If _HabidesData Is Nothing Then
                _HabidesData = New clsHabidesData()
            End If
            Return _HabidesData
        End Get
    End Property

    Public Property Observations() As clsGUIDCollection
        Get
            Return _Observations
        End Get
        Set(ByVal Value As clsGUIDCollection)
            _Observations = Value
        End Set
    End Property


    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            ' Leading and trailing blanks are removed, so the writer and the file-delete checks in
            ' StopExport use the same trimmed path.
            _FileName = Value.Trim
        End Set
    End Property

    Public ReadOnly Property Application() As clsApplication
        Get
            Return _App
        End Get
    End Property

    Public Property WorkState() As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(ByVal Value As clsEnums.eExportState)
            _WorkState = Value
        End Set
    End Property


    Public Property Properties() As clsExport_XML_Habides_Properties
        Get
            Return _Properties
        End Get
        Set(ByVal Value As clsExport_XML_Habides_Properties)
            _Properties = Value
        End Set
    End Property


    '******************************************************************************
    'Class <clsExport_XML_Habides>: Class
    '******************************************************************************
    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        _App = Application
        ' Starts as an empty collection rather than Nothing, so FillHabidesData can test Count
        ' directly.
        _Observations = New clsGUIDCollection(_App)
    End Sub

    ''' <summary>
    ''' Builds a comma-separated GUID list, sends it as an IN query whenever the list grows past
    ''' MaxQueryLength or the last observation is reached, and adds the count of each species the
    ''' default derogation sees for the first time. For example, three observations, two of species
    ''' 5 and one of species 7, form one batch; that batch returns (5,2) and (7,1), and if both
    ''' species are new, Individuals grows by 3. Returns True on an empty list or on completion, and
    ''' False on cancel or on an exception.
    ''' </summary>
    Public Function FillHabidesData() As Boolean
        Dim aSB As New System.Text.StringBuilder
        Dim aDataset As DataSet
        Dim aSQL As String = ""
        Dim aDeroArtCount As Integer = 0

        Dim Functions As New clsFunctions

        Try
            ' With no observations the method returns at once, without opening the progress
            ' dialog.
            If _Observations.Count = 0 Then
                Return True
            End If

            _WorkState = clsEnums.eExportState.InProgress

            'Progressbar initialisieren
            '-------------------------------------------------
            _Progress = New frmProgress(False)
            With _Progress
                .AllowCancel = True
                .Title = _App.Version.AppTitle
                .MinValue = 0
                .MaxValue = _Observations.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden zusammengestellt... Bitte warten..."
                .Show(_App.System.MainWindow)
                .Refresh()
            End With
            ' Lets the dialog paint before the loop starts blocking the UI thread.
            System.Windows.Forms.Application.DoEvents()

            For i As Integer = 0 To _Observations.Count - 1

                ' Polled once per observation. The cancel handler runs during the DoEvents-driven
                ' message processing and sets this state, and the loop then stops without querying
                ' the remaining batches.
                If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                    _WorkState = clsEnums.eExportState.NoWork
                    Return False
                End If

                ' The first GUID in a batch has no leading comma; after aSB.Clear the next GUID
                ' again starts without one.
                If aSB.ToString = "" Then
                    aSB.Append(clsGlobalFunctions.FormatGUID(_Observations.Item(i), _App.Database.OLEDBConnection, ",", True))
                Else
                    aSB.Append("," & clsGlobalFunctions.FormatGUID(_Observations.Item(i), _App.Database.OLEDBConnection, ",", True))
                End If

                If Not _Progress Is Nothing Then
                    _Progress.PerformStep()
                End If

                ' The length check comes after the append, so a batch can exceed MaxQueryLength by
                ' one formatted GUID. The i test ensures the final partial batch is also queried.
                If aSB.ToString.Length > _App.Database.MaxQueryLength Or i = _Observations.Count - 1 Then
                    ' Because of GROUP BY ID_Art, MIN(ID_Art) is just the group's species ID, and
                    ' Anzahl is the number of matching rows for that species.
                    aSQL = "SELECT MIN(ID_Art) AS ID_Art,COUNT(ID_Art) AS Anzahl FROM tblDaten WHERE GUID_Daten IN (" & aSB.ToString & ") GROUP BY ID_Art"
                    aDataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, aSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                    For Each aRow As DataRow In aDataset.Tables(0).Rows
                        ' NZ turns a database null into 0. A count is only added when AddID_Art
                        ' reports the species as new, so a species already known from an earlier
                        ' batch contributes nothing further.
                        If Properties.XMLData.DefaultDerogation.AddID_Art(CType(clsGlobalFunctions.NZ(aRow.Item("ID_Art"), 0), Integer)) Then
                            'ID_Art ist neu!!
                            Properties.XMLData.DefaultDerogation.ActuallyTaken.Individuals += clsGlobalFunctions.NZ(aRow.Item("Anzahl"), 0)
                        End If
                    Next

                    ' Empties the buffer so that the next batch starts a fresh IN list.
                    aSB.Clear()
                End If
            Next

            Return True

        Catch ex As Exception
            Return False
        Finally
            ' Runs on every exit, including the cancel and error returns. It closes the dialog and
            ' puts WorkState back to NoWork, so a later StartExport is allowed.
            If Not _Progress Is Nothing Then
                _Progress.CloseProgress()
                _Progress = Nothing
            End If
            _WorkState = clsEnums.eExportState.NoWork
        End Try
    End Function

    ''' <summary>
    ''' Refuses to start while other work is running or when there are no derogations, in which case
    ''' it also warns the user. Otherwise it creates the writer on FileName and writes the XML
    ''' declaration and the open root element, which stays open for DoExport and StopExport.
    ''' </summary>
    Public Function StartExport() As Boolean
        Dim aSB As New System.Text.StringBuilder

        Try
            If _WorkState <> clsEnums.eExportState.NoWork Then
                Return False
            End If

            If Properties.XMLData.Derogations.Count = 0 Then
                MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If


            ' This writer constructor creates the file or overwrites an existing one, and the
            ' chosen encoding is also named in the XML declaration.
            _XMLobj = New Xml.XmlTextWriter(_FileName, System.Text.Encoding.GetEncoding("ISO-8859-1"))
            With _XMLobj
                .Formatting = Formatting.Indented
                .Indentation = 4
                .WriteStartDocument()
            End With

            With _XMLobj
                ' Left open here; StopExport's WriteEndElement closes it after all derogations are
                ' written.
                .WriteStartElement("derogations")
                ' The xsi prefix is declared through a plain attribute, so the
                ' xsi:noNamespaceSchemaLocation attribute below resolves against it.
                .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
                .WriteAttributeString("country", Properties.XMLData.Country)
                .WriteAttributeString("xsi:noNamespaceSchemaLocation", "http://biodiversity.eionet.europa.eu/schemas/bernconvention/derogations.xsd")
            End With

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Closes the innermost open element, which is the root after a complete DoExport, then closes
    ''' the writer so the file is flushed and released. With DeleteFile it removes the file and, if
    ''' it still exists, tries a second time through the Visual Basic FileSystem API. Returns False
    ''' when no writer was created.
    ''' </summary>
    Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean
        Try
            If _XMLobj Is Nothing Then
                Return False
            End If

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

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes one derogation element per entry in XMLData.Derogations, then calls StopExport,
    ''' resets WorkState and raises WorkDone. On an exception it returns False without those steps,
    ''' so WorkState stays InProgress.
    ''' </summary>
    Public Function DoExport() As Boolean
        Dim aSB As New System.Text.StringBuilder
        Dim aDerogation As clsHabidesDerogation

        Try
            _WorkState = clsEnums.eExportState.InProgress

            With Properties.XMLData
                For i As Integer = 0 To .Derogations.Count - 1
                    aDerogation = .Derogations.Item(i)
                    '--------------------------------------------
                    With _XMLobj
                        .WriteStartElement("derogation")
                        .WriteAttributeString("user_derogation_ref", aDerogation.DerogationUserRef)
                        .WriteAttributeString("userIdentity", aDerogation.DerogationUserIdentity)
                        .WriteAttributeString("directive", aDerogation.DerogationDirective)
                        .WriteAttributeString("derogation_reference", aDerogation.DerogationReference)
                    End With

                    ' WriteElement skips empty values, so optional text fields such as this one
                    ' are simply left out of the output.
                    WriteElement("licensingAuthority", aDerogation.LicensingAuthority)
                    ' Dates are only written when set. They reach WriteElement's String parameter
                    ' through Visual Basic's implicit conversion, so their text format follows the
                    ' current culture.
                    If aDerogation.LicensingValidFrom.HasValue Then
                        WriteElement("licensingValidFrom", aDerogation.LicensingValidFrom.Value)
                    End If
                    If aDerogation.LicensingValidTo.HasValue Then
                        WriteElement("licensingValidUntil", aDerogation.LicensingValidTo.Value)
                    End If

                    WriteElement("numberOfLicenses", aDerogation.NumberOfLicenses)

                    'SpeciesIDArt
                    '-------------
                    For i1 As Integer = 0 To aDerogation.SpeciesIDArt.Count - 1
                        ' Writes one species element per stored species ID, with the scientific
                        ' name taken from the species data lookup.
                        WriteElement("species", _App.NetObjects.ArtData.ArtData(aDerogation.SpeciesIDArt.Item(i1)).Art_Wissenschaftlich)
                    Next

                    ' The container element is always written; with no entries the writer emits it
                    ' as an empty element.
                    _XMLobj.WriteStartElement("bioRegions")
                    For i1 As Integer = 0 To aDerogation.BioRegions.Count - 1
                        _XMLobj.WriteStartElement("bioRegion")
                        _XMLobj.WriteAttributeString("code", aDerogation.BioRegions.Item(i1))
                        ' Each entry carries its code as an attribute and the looked-up
                        ' description as text; the same pattern repeats for regions, activities,
                        ' methods and reasons.
                        _XMLobj.WriteString(HabidesData.BioRegion(aDerogation.BioRegions.Item(i1)))
                        _XMLobj.WriteEndElement()
                    Next
                    _XMLobj.WriteEndElement()

                    _XMLobj.WriteStartElement("regions")
                    For i1 As Integer = 0 To aDerogation.Regions.Count - 1
                        _XMLobj.WriteStartElement("region")
                        _XMLobj.WriteAttributeString("code", aDerogation.Regions.Item(i1))
                        _XMLobj.WriteString(HabidesData.Region(aDerogation.Regions.Item(i1)))
                        _XMLobj.WriteEndElement()
                    Next
                    _XMLobj.WriteEndElement()


                    WriteElement("alternativesAssessed", aDerogation.AlternativesAssessed)


                    _XMLobj.WriteStartElement("activities")
                    For i1 As Integer = 0 To aDerogation.Activities.Count - 1
                        _XMLobj.WriteStartElement("activity")
                        ' Activity items are converted to Integer both for the code attribute and
                        ' for the lookup key.
                        _XMLobj.WriteAttributeString("code", CType(aDerogation.Activities.Item(i1), Integer))
                        _XMLobj.WriteString(HabidesData.Activities(CType(aDerogation.Activities.Item(i1), Integer)))
                        _XMLobj.WriteEndElement()
                    Next
                    _XMLobj.WriteEndElement()

                    _XMLobj.WriteStartElement("methods")
                    For i1 As Integer = 0 To aDerogation.Methods.Count - 1
                        _XMLobj.WriteStartElement("method")
                        _XMLobj.WriteAttributeString("code", aDerogation.Methods.Item(i1))
                        _XMLobj.WriteString(HabidesData.Method(aDerogation.Methods.Item(i1)))
                        _XMLobj.WriteEndElement()
                    Next
                    _XMLobj.WriteEndElement()

                    _XMLobj.WriteStartElement("reasons")
                    For i1 As Integer = 0 To aDerogation.Reasons.Count - 1
                        _XMLobj.WriteStartElement("reason")
                        _XMLobj.WriteAttributeString("code", CType(aDerogation.Reasons.Item(i1), Integer))
                        _XMLobj.WriteString(HabidesData.Reason(aDerogation.Reasons.Item(i1)))
                        _XMLobj.WriteEndElement()
                    Next
                    _XMLobj.WriteEndElement()

                    WriteElement("strictlySupervisedConditions", aDerogation.StrictlySpervisedConditions)
                    WriteElement("selectiveBasis", aDerogation.SelectiveBasis)
                    WriteElement("derogationJustification", aDerogation.DerogationJustification)

                    'Licensed
                    '---------
                    _XMLobj.WriteStartElement("licensed")
                    WriteElement("individuals", aDerogation.Licensed.Individuals)
                    WriteElement("eggs", aDerogation.Licensed.Eggs)
                    WriteElement("breeding", aDerogation.Licensed.Breeding)
                    WriteElement("resting", aDerogation.Licensed.Resting)
                    WriteElement("nests", aDerogation.Licensed.Nests)
                    WriteElement("otherType", aDerogation.Licensed.OtherType)
                    WriteElement("otherNumber", aDerogation.Licensed.OtherType)
                    _XMLobj.WriteEndElement()

                    'ActuallyTaken
                    '---------
                    _XMLobj.WriteStartElement("actuallyTaken")
                    WriteElement("individuals", aDerogation.ActuallyTaken.Individuals)
                    WriteElement("eggs", aDerogation.ActuallyTaken.Eggs)
                    WriteElement("breeding", aDerogation.ActuallyTaken.Breeding)
                    WriteElement("resting", aDerogation.ActuallyTaken.Resting)
                    WriteElement("nests", aDerogation.ActuallyTaken.Nests)
                    WriteElement("otherType", aDerogation.ActuallyTaken.OtherType)
                    WriteElement("otherNumber", aDerogation.ActuallyTaken.OtherType)
                    _XMLobj.WriteEndElement()

                    'PopulationSize
                    '---------------
                    _XMLobj.WriteStartElement("populationSize")
                    WriteElement("individuals", aDerogation.PopulationSize.Individuals)
                    WriteElement("breedingPairs", aDerogation.PopulationSize.BreedingPairs)
                    WriteElement("otherType", aDerogation.PopulationSize.OtherType)
                    WriteElement("otherNumber", aDerogation.PopulationSize.OtherType)
                    _XMLobj.WriteEndElement()

                    WriteElement("impactOnPopulation", aDerogation.ImpactOnPopulation)
                    WriteElement("supervisoryMeasure", aDerogation.SupervisoryMeasure)

                    'Sensitive
                    '---------------
                    If aDerogation.Sensitive Then
                        WriteElement("sensitive", "true")
                    Else
                        WriteElement("sensitive", "false")
                    End If

                    WriteElement("comments", aDerogation.Comments)
                    WriteElement("location", aDerogation.location)
                    WriteElement("licensedJustification", aDerogation.LicensedJustification)


                    'Derogation
                    '----------
                    _XMLobj.WriteEndElement()
                Next
            End With

            '****************************
            'Stoppen und speichern
            '****************************
            StopExport()

            _WorkState = clsEnums.eExportState.NoWork
            ' Raised only after every derogation has been written and the file has been closed.
            RaiseEvent WorkDone()
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Writes a simple text element, or nothing when the tag or the value is empty or blank. A
    ''' Nothing value throws inside Trim and is caught, so it also writes nothing, and any writer
    ''' error is swallowed so that one field cannot stop the export.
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
    ''' Asks for confirmation. On Yes it sets CancelQuestioned, which the fill loop checks before
    ''' its next observation, and closes the dialog; on No the export continues unchanged.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        Try
            If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                _WorkState = clsEnums.eExportState.CancelQuestioned
                _Progress.CloseProgress()
                ' Processes pending window messages so the closed dialog disappears before control
                ' goes back to the loop.
                System.Windows.Forms.Application.DoEvents()
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
