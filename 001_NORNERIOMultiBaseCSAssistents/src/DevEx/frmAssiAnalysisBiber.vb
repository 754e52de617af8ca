' A wizard dialog that collects the inputs for an analysis run: an evaluation year, a polygon
' shapefile, one attribute column of that shapefile and two option checkboxes. The caller reads
' these through the read-only properties after the dialog closes. The constructor prefills the
' controls from stored form settings and the Finish handler writes them back, so entries carry
' over between runs. Setting Type rebuilds the page sequence. BeforeNext and BeforeFinish both run
' CheckPage on the current page and cancel navigation on failure, while picking a file fills the
' field list through ValueChanged.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports GIS = NORNERIO.Standard.GIS

Namespace DevEx
Public Class frmAssiAnalysisBiber

#Region "Private Consts"

    ''' <summary>
    ''' Registry section under which every setting of this form is stored; cApplicationName also
    ''' serves as the caption of all warning dialogs.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiAnalysisBiber"
    Private Const cApplicationName As String = "MultiBaseCS"

#End Region

#Region "Private Variables"

    ''' <summary>
    ''' RefreshDesign is only called from the Type setter, so the page sequence is set up only once
    ''' the caller assigns Type.
    ''' </summary>
    Private _AnalysisType As BaseClasses.clsEnums.eAnalysisType = BaseClasses.clsEnums.eAnalysisType.Biberbestandserfassung
    Private _App As BaseClasses.clsApplication = Nothing

#End Region

#Region "Public Properties"

    Public Property Type As BaseClasses.clsEnums.eAnalysisType
        Get
            Return _AnalysisType
        End Get
        Set(value As BaseClasses.clsEnums.eAnalysisType)
            _AnalysisType = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Non-numeric or empty input yields 0 instead of an exception, so callers must treat 0 as "no
    ''' year".
    ''' </summary>
    Public ReadOnly Property Jahr As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtJahr.Value) Then
                Return CInt(txtJahr.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property ShapeFile As String
        Get
            Return txtShapeFile.Value.Trim
        End Get
    End Property

    ''' <summary>
    ''' Returns "" only when nothing is selected; the placeholder item "- keine Auswahl -" is a real
    ''' value and comes back as that text.
    ''' </summary>
    Public ReadOnly Property ShapeField As String
        Get
            If cboShapeField.Value Is Nothing Then
                Return ""
            Else
                Return CStr(cboShapeField.Value).Trim
            End If
        End Get
    End Property

    Public ReadOnly Property IsExtendedList As Boolean
        Get
            Return chkExtendedList.Checked
        End Get
    End Property

    Public ReadOnly Property IsUsePreYears As Boolean
        Get
            Return chkUseVorjahre.Checked
        End Get
    End Property

#End Region

#Region "Constructor"

    Public Sub New(Application As BaseClasses.clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application

        ' Formularwerte aus Registry vorbelegen.
        txtJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Jahr", "")
        txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ShapeFile", "")
        cboShapeField.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ShapeField", "")
        ' Finish stores these flags as "1" or "0", which CBool converts to True or False; the
        ' default "0" gives an unchecked box.
        chkExtendedList.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ExtendedList", "0"))
        chkUseVorjahre.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "UseVorjahre", "0"))

    End Sub

#End Region

#Region "UI Functions"

    ''' <summary>
    ''' Clears any previous page chain first, so switching Type repeatedly never leaves stale
    ''' follow-up pages.
    ''' </summary>
    Private Sub RefreshDesign()

        ' Seitenfolge zurücksetzen.
        WizardControl.FertigSelbstSteuern = True
        WizardControl.SeitenfolgeLeeren()

        Select Case _AnalysisType

            ' Two-step flow: the year page leads only forward to the shape page, and only the
            ' shape page can finish.
            Case BaseClasses.clsEnums.eAnalysisType.Biberrevierliste

                WizardControl.FolgeseiteSetzen(Page_Jahr, Page_Shape)
                Page_Jahr.AllowNext = True
                Page_Jahr.AllowFinish = False
                Page_Jahr.AllowBack = False

                Page_Shape.AllowBack = True
                Page_Shape.AllowFinish = True
                Page_Shape.AllowNext = False

            ' Without a chain, the shape page is the only active page and allows neither Next nor
            ' Back.
            Case Else

                ' Keine oder unbekanntes Analysetyp; Beenden Buttons einblenden.
                Page_Shape.AllowNext = False
                Page_Shape.AllowFinish = True
                Page_Shape.AllowBack = False

        End Select

    End Sub

#End Region

#Region "Wizard Functions"

    ''' <summary>
    ''' Validates only the currently selected page and shows a warning for the first failed rule;
    ''' any other page passes unchecked.
    ''' </summary>
    Private Function CheckPage() As Boolean

        Dim CurrentPageName As String = WizardControl.SelectedPage.Name
        Dim VS As GIS.Vektorsatz = Nothing
        Dim CS As GIS.clsCoordinateSystem = Nothing

        If CurrentPageName = Page_Jahr.Name Then

            ' Auswertungsjahr prüfen.
            If Not clsGlobalFunctions.IsNumber(txtJahr.Value) Then

                clsTaskDialog.ZeigeMeldung(Nothing, "Kein Auswertungsjahr angegeben", "Es wurde kein Auswertungsjahr angegeben.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return False
            End If
            ' The year must lie between 1000 and the current year inclusive, e.g. 999 or next year
            ' are rejected.
            If CInt(txtJahr.Value) < 1000 Or CInt(txtJahr.Value) > Now.Year Then

                clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Auswertungsjahr", "Es wurde kein gültiges Auswertungsjahr angegeben.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return False
            End If

        ElseIf CurrentPageName = Page_Shape.Name Then

            ' Shape-Datei prüfen.
            If Not IO.File.Exists(txtShapeFile.Value) Then

                clsTaskDialog.ZeigeMeldung(Nothing, "Keine gültige Shape-Datei", "Es wurde keine gültige Shape-Datei angegeben.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return False
            End If

            ' Shape-Datei laden.
            VS = GIS.clsFunctions.OpenShapeFile(txtShapeFile.Value)
            ' OpenShapeFile signals failure by returning Nothing, which is reported separately
            ' from a missing file.
            If VS Is Nothing Then

                clsTaskDialog.ZeigeMeldung(Nothing, "Shape-Datei nicht geöffnet", "Die Shape-Datei konnte nicht geöffnet werden.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return False

            Else

                ' The Finally block disposes the opened dataset on every path, including each
                ' early Return False inside the Try.
                Try

                    ' Shape-Datei prüfen.
                    If VS.Geometrieart <> GIS.Geometrieart.Flaeche Then

                        clsTaskDialog.ZeigeMeldung(Nothing, "Keine Polygon-Shape-Datei", "Die angegebene Shape-Datei ist keine Polygon-Shape-Datei.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Return False
                    End If

                    ' Referenzsystem ermitteln.
                    CS = New GIS.clsCoordinateSystem
                    CS.FromESRIPRJFile(txtShapeFile.Value)
                    ' An EPSG code of 0 means the reference system could not be read from the
                    ' shapefile's projection data; this is checked again here rather than relying
                    ' on the text shown in txtEPSG.
                    If CS.EPSG = 0 Then

                        clsTaskDialog.ZeigeMeldung(Nothing, "Referenzsystem nicht ermittelt", "Das Referenzsystem für die angegebene Shape-Datei konnte nicht ermittelt werden.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Return False
                    End If

                    ' Region-Shape-Feld.
                    If Not VS.Sachdaten.Columns.Contains(ShapeField) Then

                        ' The placeholder entry does not match any column, so the user must choose
                        ' a real field before moving on.
                        clsTaskDialog.ZeigeMeldung(Nothing, "Kein Shape-Feld ausgewählt", "Es wurde kein gültiges Shape-Feld für die Regionszuordnung ausgewählt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Return False
                    End If

                Finally
                    If VS Is Nothing Then
                    Else
                        VS.Dispose()
                    End If
                End Try

            End If

        End If

        ' Reached when all checks of the current page pass, or when the page has no checks.
        Return True

    End Function

    ''' <summary>
    ''' Setting e.Cancel keeps the wizard on the current page so the user can correct the input.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        If Not CheckPage() Then

            e.Cancel = True

        Else

        End If
    End Sub

    ''' <summary>
    ''' Needed in addition to BeforeNext because the shape page finishes directly and is never left
    ''' via Next.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
        If Not CheckPage() Then

            e.Cancel = True

        Else

        End If
    End Sub

    ''' <summary>
    ''' Closes without writing anything to the registry.
    ''' </summary>
    Private Sub WizardControl_Cancel(sender As Object, e As System.EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs only after BeforeFinish has passed, so the saved values have been validated for the
    ''' current page.
    ''' </summary>
    Private Sub WizardControl_Finish(sender As Object, e As System.EventArgs) Handles WizardControl.Finish

        ' Registry Key
        With _App.NetObjects.Registry

            ' Assistentendaten in Registry schreiben.
            .Save34uFormSetting(cApplicationName, cRegistryName, "Jahr", txtJahr.Value)
            .Save34uFormSetting(cApplicationName, cRegistryName, "ShapeFile", txtShapeFile.Value)
            ' Written as "1"/"0" so that the constructor's CBool read restores the checkbox state.
            .Save34uFormSetting(cApplicationName, cRegistryName, "ExtendedList", IIf(chkExtendedList.Checked, "1", "0"))
            .Save34uFormSetting(cApplicationName, cRegistryName, "UseVorjahre", IIf(chkUseVorjahre.Checked, "1", "0"))
            ' Skipped for an empty selection so a previously saved field is not overwritten with
            ' an empty value.
            If ShapeField <> "" Then .Save34uFormSetting(cApplicationName, cRegistryName, "ShapeField", ShapeField)

        End With

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

#End Region

#Region "Shape Functions"

    ''' <summary>
    ''' Remembers the last chosen file under its own key and opens the dialog in that file's folder
    ''' next time.
    ''' </summary>
    Private Sub txtShapeFile_ButtonClick(Sender As Object) Handles txtShapeFile.ButtonClick

        Using FileDialog As New OpenFileDialog
        Dim LastFile As IO.FileInfo
        Dim LastDir As String = ""
        With FileDialog
            .Filter = "ESRI-Shape-Dateien|*.shp"
            .FilterIndex = 1
            LastDir = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "LastOpenShapeFile", "")
            If LastDir <> "" Then
                ' Only the folder of the stored file path is used as the start directory, e.g. a
                ' stored path "...\data\areas.shp" gives "...\data".
                LastFile = New IO.FileInfo(LastDir)
                LastDir = LastFile.DirectoryName
            End If
            .InitialDirectory = LastDir
            .Title = "Shape-Datei auswählen"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.shp"
            ' Exit Sub inside Using still disposes the dialog; on cancel the text box keeps its
            ' old value.
            If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
            LastDir = .FileName
            If LastDir = "" Then Exit Sub
            _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "LastOpenShapeFile", LastDir)
        End With
        txtShapeFile.Value = LastDir
        End Using

    End Sub

    ''' <summary>
    ''' Resets the field list and status text, then reopens the chosen file to show its reference
    ''' system and list its attribute columns; txtEPSG doubles as a status line for errors.
    ''' </summary>
    Private Sub txtShapeFile_ValueChanged(Sender As Object) Handles txtShapeFile.ValueChanged

        Dim CpSys As New GIS.clsCoordinateSystem
        Dim VSatz As GIS.Vektorsatz = Nothing
        Dim AlleDatenfelder As New Generic.List(Of String)
        Dim ActDatenfeld As String = "- keine Auswahl -"
        Dim SavedValue As String

        Try

            ' Kontrollen leeren.
            cboShapeField.Clear()
            cboShapeField.Enabled = False
            txtEPSG.Value = ""

            ' Shape-Datei prüfen.
            If Not IO.File.Exists(txtShapeFile.Value) Then Exit Sub
            VSatz = GIS.clsFunctions.OpenShapeFile(txtShapeFile.Value)
            ' The field combo stays disabled when the file is missing, cannot be opened or fails a
            ' check below, so no stale fields remain selectable.
            If VSatz Is Nothing Then Exit Sub

            If VSatz.Geometrieart <> GIS.Geometrieart.Flaeche Then

                txtEPSG.Value = "Die angegebene Shape-Datei ist keine Polygon-Shape-Datei."
                Exit Sub

            Else

                ' Referenzsystem ermitteln.
                CpSys.FromESRIPRJFile(txtShapeFile.Value)
                If CpSys.EPSG = 0 Then

                    txtEPSG.Value = "Unbekanntes Referenzsystem."
                    Exit Sub

                Else

                    txtEPSG.Value = CpSys.Name

                End If

                ' Region-Shape-Feld. 
                cboShapeField.Clear()
                ' The placeholder stays at the top and remains selected when the saved field is
                ' not found in this file.
                cboShapeField.AddItem("- keine Auswahl -", "- keine Auswahl -")
                SavedValue = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ShapeField", "")
                For Each col As DataColumn In VSatz.Sachdaten.Columns
                    AlleDatenfelder.Add(col.ColumnName)
                Next
                ' Columns are listed in sorted order, and the saved name is matched trimmed and
                ' case-insensitively, e.g. a saved "name" selects the column "NAME".
                For Each df As String In AlleDatenfelder.OrderBy(Function(s As String) s)
                    cboShapeField.AddItem(df, df)
                    If SavedValue.Trim.ToLower = df.Trim.ToLower Then ActDatenfeld = df
                Next
                cboShapeField.Value = ActDatenfeld
                cboShapeField.Enabled = True

            End If

        Catch ex As Exception
            ' Any failure is rethrown with a German message and the original exception as the
            ' inner exception, so it reaches whoever changed the value.
            Throw New Exception("Beim Prüfen der Shape-Datei ist ein Fehler aufgetreten.", ex)
        Finally
            ' The dataset is closed here with Schliessen, whereas CheckPage releases its own copy
            ' with Dispose.
            If VSatz Is Nothing Then
            Else
                VSatz.Schliessen()
            End If
        End Try

    End Sub

#End Region

End Class
End Namespace
