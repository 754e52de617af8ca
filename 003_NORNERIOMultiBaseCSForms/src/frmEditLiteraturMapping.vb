' Edits the list of literature citations linked to exactly one subject: a species, an observation,
' or a bat ring number. Each subject property replaces whichever subject was set before, and
' Application must be assigned first because it runs InitControl and several setters need it to
' load objects. When the form is shown, RefreshGrid picks the active subject, fills the header,
' info bar and grid from that subject's mapping dataset, and decides which buttons appear. Add and
' delete go through the subject's own mapping methods; OK then asks the subject to store them,
' while Cancel closes without storing.
Imports Syncfusion.Grouping
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles


Public Class frmEditLiteraturMapping
    ''' <summary>
    ''' Key under which the grid layout and the last Excel export path are kept in the registry.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditLiteraturMapping"

    ''' <summary>
    ''' Subject state: only one of the species pair (_ID_Art/_Art), observation pair
    ''' (_GUID_Daten/_Beobachtung) or ring pair (_Ringnummer/_BatBaseBeringungen) is meant to be set
    ''' at a time, and the setters below clear the other two.
    ''' </summary>
    Private _ID_Art As Integer = 0
    Private _Art As clsArt = Nothing
    Private _GUID_Daten As String = ""
    Private _Beobachtung As clsBeobachtung = Nothing
    Private _Ringnummer As String = ""
    Private _BatBaseBeringungen As clsBatBaseBeobachtungen = Nothing
    Private _App As clsApplication

    ''' <summary>
    ''' Set by InitControl so the grid and images are configured only once.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _CanEdit As Boolean = True


    ''' <summary>
    ''' Changing this re-applies the button state at once, so it can be set before or after the form
    ''' is shown.
    ''' </summary>
    Public Property CanEdit As Boolean
        Get
            Return _CanEdit
        End Get
        Set(ByVal Value As Boolean)
            _CanEdit = Value
            RefreshButtons()
        End Set
    End Property

    ''' <summary>
    ''' Nothing is ignored, so a valid application is never replaced by an empty one; a non-null
    ''' value triggers the one-time initialisation.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            If Value Is Nothing Then Exit Property

            _App = Value
            InitControl()
        End Set
    End Property

    Public Property Ringnummer As String
        Get
            Return _Ringnummer
        End Get
        Set(ByVal Value As String)
            _Ringnummer = Value
            ' Without an application only the text is stored: no ring object is loaded and the
            ' other subjects are not cleared, so Application should be set before this.
            If _App Is Nothing Then Exit Property

            _BatBaseBeringungen = New clsBatBaseBeobachtungen(_App, _Ringnummer)

            _Art = Nothing
            _Beobachtung = Nothing
            _GUID_Daten = ""
            _ID_Art = 0
        End Set
    End Property

    ''' <summary>
    ''' Takes the ring number from the given object, so it must not be Nothing; unlike the
    ''' Ringnummer setter this needs no application.
    ''' </summary>
    Public Property BatBaseBeringungen As clsBatBaseBeobachtungen
        Get
            Return _BatBaseBeringungen
        End Get
        Set(ByVal Value As clsBatBaseBeobachtungen)
            _BatBaseBeringungen = Value
            _Ringnummer = _BatBaseBeringungen.Ringnummer

            _Art = Nothing
            _Beobachtung = Nothing
            _GUID_Daten = ""
            _ID_Art = 0
        End Set
    End Property

    Public Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
        Set(ByVal Value As Integer)
            _ID_Art = Value
            ' As with Ringnummer, without an application the species is not loaded and the other
            ' subjects stay as they were.
            If _App Is Nothing Then Exit Property

            _Art = New clsArt(_App, _ID_Art)
            _Beobachtung = Nothing
            _GUID_Daten = ""
            _Ringnummer = ""
            _BatBaseBeringungen = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The ID is read from the passed object, so Nothing cannot be assigned here.
    ''' </summary>
    Public Property Art As clsArt
        Get
            Return _Art
        End Get
        Set(ByVal Value As clsArt)
            _Art = Value
            _ID_Art = _Art.ID_Art

            _Beobachtung = Nothing
            _GUID_Daten = ""
            _Ringnummer = ""
            _BatBaseBeringungen = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Unlike ID_Art and Ringnummer, this loads the observation even if no application has been set
    ''' yet.
    ''' </summary>
    Public Property GUID_Daten As String
        Get
            Return _GUID_Daten
        End Get
        Set(ByVal Value As String)
            _GUID_Daten = Value
            _Beobachtung = New clsBeobachtung(_App, _GUID_Daten)

            _Art = Nothing
            _ID_Art = 0
            _Ringnummer = ""
            _BatBaseBeringungen = Nothing
        End Set
    End Property

    Public Property Beobachtung As clsBeobachtung
        Get
            ' Reading this property when no observation is held creates one from the current
            ' _GUID_Daten, which also makes RefreshGrid and the OK handler treat the form as
            ' showing an observation.
            If _Beobachtung Is Nothing Then _Beobachtung = New clsBeobachtung(_App, _GUID_Daten)
            Return _Beobachtung
        End Get
        Set(ByVal Value As clsBeobachtung)
            _Beobachtung = Value
            _GUID_Daten = _Beobachtung.GUID_Daten

            _Art = Nothing
            _ID_Art = 0
            _Ringnummer = ""
            _BatBaseBeringungen = Nothing
        End Set
    End Property

    Public Sub New()
        InitializeComponent()

        ' Add and delete stay hidden until RefreshGrid knows which kind of subject is shown.
        Me.cmdAddLiteratur.Visible = False
        Me.cmdDeleteLiteratur.Visible = False
    End Sub

    ''' <summary>
    ''' Visibility of the two buttons is decided by RefreshGrid per subject; this method only
    ''' enables or disables them and shows the OK button according to CanEdit.
    ''' </summary>
    Private Sub RefreshButtons()
        If CanEdit Then
            Me.cmdAddLiteratur.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Me.cmdDeleteLiteratur.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Me.FormFooter.OKButtonVisible = True
        Else
            Me.cmdAddLiteratur.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            Me.cmdDeleteLiteratur.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            Me.FormFooter.OKButtonVisible = False
        End If
    End Sub

    ''' <summary>
    ''' Reads titles, view settings and images from _App, so it only works once an application is
    ''' assigned; the Application setter calls it.
    ''' </summary>
    Public Sub InitControl()
        If _IsInit Then Exit Sub

        Me.Text = _App.Version.AppTitle

        With GridGroupingEx
            ' The GUID column is excluded by the grid, but cmdDeleteLiteratur_Click still reads it
            ' from each selected record's data, so every mapping dataset must keep it.
            .ExcludeColumns.Add("GUID_Literatur")

            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            ' The grid itself is never edited; changes only come through the add and delete
            ' buttons.
            .IsReadOnly = True
        End With


        Me.cmdExportExcel.Image = _App.NetObjects.RessourcenFiles.GetMimeImage(".xlsx")
        Me.cmdDeleteLiteratur.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Actions_list_remove)

        _IsInit = True
    End Sub

    Private Sub frmEditLiteraturMapping_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        RefreshGrid()
    End Sub

    ''' <summary>
    ''' Checks species first, then observation, then ring number; one of them must be set, otherwise
    ''' no dataset is loaded and the data source line below has nothing to read.
    ''' </summary>
    Private Sub RefreshGrid()
        Dim objDataSet As DataSet = Nothing

        Me.Cursor = Cursors.WaitCursor
        If (_Art IsNot Nothing) Then
            objDataSet = _Art.Mapping_Literatur_Dataset()

            Me.KryptonHeader.Values.Heading = "Literaturzitate zu einer Art"
            Me.InfoBar.SuspendLayout()
            With Me.InfoBar
                .Title = _Art.Art_Wissenschaftlich_Autor & " / " & _Art.Art_Deutsch

                .SetText(0, 0, "FFH", _Art.FFH)
                .SetText(1, 0, "Natura 2000", _Art.BNatSchG)
                ' The red-list status depends on the federal state configured in the application
                ' system settings.
                .SetText(2, 0, "Rote Liste", _Art.RoteListe(_App.System.Bundesland))

                .Refresh()
            End With
            Me.InfoBar.ResumeLayout()

            Me.cmdAddLiteratur.Visible = True
            Me.cmdDeleteLiteratur.Visible = True
        ElseIf (_Beobachtung IsNot Nothing) Then
            objDataSet = _Beobachtung.Mapping_Literatur_Dataset()

            Me.KryptonHeader.Values.Heading = "Literaturzitate zu einer Beobachtung"
            Me.InfoBar.SuspendLayout()
            With Me.InfoBar
                .Title = _Beobachtung.Art.Art_Wissenschaftlich_Autor & " / " & _Beobachtung.Art.Art_Deutsch

                ' Falls back from full date to month/year to year; month 7 shows as "7/" plus the
                ' year without padding, and if there is no month and no positive year the cell
                ' keeps its previous text.
                If (_Beobachtung.Datum.HasValue) Then
                    .SetText(0, 0, "Datum", _Beobachtung.Datum.Value.ToString("dd.MM.yyyy"))
                Else
                    If _Beobachtung.Monat > 0 Then
                        .SetText(0, 0, "Monat/Jahr", _Beobachtung.Monat & "/" & _Beobachtung.Jahr)
                    Else
                        ' Jahr is nullable, so a missing year makes the comparison false and
                        ' nothing is written.
                        If (_Beobachtung.Jahr > 0) Then
                            .SetText(0, 0, "Jahr ", CStr(_Beobachtung.Jahr.Value))
                        End If
                    End If
                End If

                ' Each field below writes an empty text when the value is blank or only
                ' whitespace, so old text from an earlier subject is overwritten.
                If _Beobachtung.Ortsbezeichnung.Trim <> "" Then
                    .SetText(0, 1, "Fundort", _Beobachtung.Ortsbezeichnung)
                Else
                    .SetText(0, 1, "Fundort", "")
                End If

                If _Beobachtung.Nachweistyp.Trim <> "" Then
                    .SetText(0, 2, "Nachweistyp", _Beobachtung.Nachweistyp)
                Else
                    .SetText(0, 2, "Nachweistyp", "")
                End If

                If _Beobachtung.Beobachter.Trim <> "" Then
                    .SetText(1, 0, "Beobachter", _Beobachtung.Beobachter)
                Else
                    .SetText(1, 0, "Beobachter", "")
                End If
                If _Beobachtung.Region.Trim <> "" Then
                    .SetText(1, 1, "Region", _Beobachtung.Region)
                Else
                    .SetText(1, 1, "Region", "")
                End If
                If _Beobachtung.Reproduktion.Trim <> "" Then
                    .SetText(1, 2, "Reproduktion", _Beobachtung.Reproduktion)
                Else
                    .SetText(1, 2, "Reproduktion", "")
                End If

                If _Beobachtung.Bestimmer.Trim <> "" Then
                    .SetText(2, 0, "Bestimmer", _Beobachtung.Bestimmer)
                Else
                    .SetText(2, 0, "Bestimmer", "")
                End If
                If _Beobachtung.Biotop.Trim <> "" Then
                    .SetText(2, 1, "Biotop", _Beobachtung.Biotop)
                Else
                    .SetText(2, 1, "Biotop", "")
                End If
                ' The count and unit are joined with a space and trimmed, so a count of "3" with
                ' no unit shows "3", and both empty leaves the cell blank.
                If (_Beobachtung.AnzahlDisplayText & " " & _Beobachtung.Einheit).Trim <> "" Then
                    .SetText(2, 2, "Anzahl", (_Beobachtung.AnzahlDisplayText & " " & _Beobachtung.Einheit).Trim)
                Else
                    .SetText(2, 2, "Anzahl", "")
                End If

                .Refresh()
            End With
            Me.InfoBar.ResumeLayout()

            Me.cmdAddLiteratur.Visible = True
            Me.cmdDeleteLiteratur.Visible = True
        ElseIf _Ringnummer.Trim <> "" Then
            objDataSet = _BatBaseBeringungen.Mapping_Literatur_Dataset()

            Me.KryptonHeader.Values.Heading = "Literaturzitate zu einer Ringnummer"
            Me.InfoBar.SuspendLayout()
            With Me.InfoBar
                .Title = "Ringnummer: " & _BatBaseBeringungen.Ringnummer

                If (_BatBaseBeringungen.Beringung_Data.Datum.HasValue) Then
                    .SetText(0, 0, "Beringung", _BatBaseBeringungen.Beringung_Data.Datum.Value.ToString("dd.MM.yyyy"))
                Else
                    .SetText(0, 0, "Beringung", "")
                End If
                .SetText(1, 0, "Beringungsort", _BatBaseBeringungen.Beringung_Data.Ortsbezeichnung)
                .SetText(2, 0, "Wiederfunde", CStr(_BatBaseBeringungen.Wiederfunde_Count))

                .Refresh()
            End With
            Me.InfoBar.ResumeLayout()

            ' Citations of a ring number are shown only: add and delete are hidden and the OK
            ' handler stores nothing for this case.
            Me.cmdAddLiteratur.Visible = False
            Me.cmdDeleteLiteratur.Visible = False
        End If

        ' The first table of the chosen dataset becomes the grid source, replacing any earlier
        ' rows.
        GridGroupingEx.SetDataSource(objDataSet.Tables(0), True, True)
        Me.Cursor = Cursors.Default

        ' Run last so the CanEdit state is applied after the visibility choices above.
        RefreshButtons()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores through the same subject that RefreshGrid chose, in the same order; for a ring number
    ''' nothing is stored, but the result is still OK.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If (_Art IsNot Nothing) Then
            _Art.Store_Mapping_Literatur()
        ElseIf (_Beobachtung IsNot Nothing) Then
            _Beobachtung.StoreMappingLiteratur()
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the user pick any number of entries from the whole literature table and links each one
    ''' to the current species or observation.
    ''' </summary>
    Private Sub cmdAddLiteratur_Click(sender As Object, e As System.EventArgs) Handles cmdAddLiteratur.Click
        Dim objList As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        Dim objDataSet As DataSet

        ' The search form is already created at this point, so it is disposed before leaving.
        If Not CanEdit Then objList.Dispose() : Exit Sub

        objDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Literatur AS GUID_Literatur, Titel AS Titel, Untertitel AS Untertitel, Autor AS Autor, Jahr AS Jahr, Zeitschrift AS Zeitschrift, Verlag AS Verlag, Schlagwort AS Schlagwort, Journal AS Journal, Vermerk AS Vermerk, BandNr AS BandNr, Jahrgang AS Jahrgang, Heft AS Heft, Seiten AS Seiten FROM tblLiteratur", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        _App.NetObjects.Functions.SetStyle_ListSearch(objList, _App)

        With objList
            .Text = "Literaturquelle hinzufügen"
            .HeaderTitle = "Literaturquelle hinzufügen"

            .Datatable = objDataSet.Tables(0)

            .VisibleColumns.Clear()
            .VisibleColumns.Add("Titel")
            .VisibleColumns.Add("Autor")
            .VisibleColumns.Add("Jahr")
            .VisibleColumns.Add("Zeitschrift")

            .MultiSelect = True
            ' Selection returns values from the GUID column, which are passed on as literature
            ' keys.
            .IndexColumn = "GUID_Literatur"
            If .ShowDialog() = DialogResult.OK Then
                For Each objValue As Object In .SelectedValues
                    ' Blank keys are skipped so no empty mapping is added.
                    If objValue.ToString.Trim <> "" Then
                        If (_Art IsNot Nothing) Then
                            _Art.Mapping_Literatur_Add(objValue.ToString)
                        ElseIf (_Beobachtung IsNot Nothing) Then
                            _Beobachtung.Mapping_Literatur_Add(objValue.ToString)
                        End If
                    End If
                Next

                ' The grid is only reloaded when the dialog was confirmed.
                RefreshGrid()
            End If
        End With
        objList.Dispose()
    End Sub

    ''' <summary>
    ''' Only species and observations get a panel layout; for a ring number the info bar keeps its
    ''' current sizes.
    ''' </summary>
    Private Sub InfoBar_Resize(sender As Object, e As System.EventArgs) Handles InfoBar.Resize
        If (_Art IsNot Nothing) Then
            With Me.InfoBar
                ' Species layout gives the first panel width 80 and the other two 10 each.
                .SetPanelSize(0, 20, 80)
                .SetPanelSize(1, 40, 60)
                .SetPanelSize(2, 40, 60)
                .SetPanelWidth(0, 80)
                .SetPanelWidth(1, 10)
                .SetPanelWidth(2, 10)

                .RefreshDesign()
            End With
        ElseIf (_Beobachtung IsNot Nothing) Then
            With Me.InfoBar
                ' Observation layout uses three equal panels of width 33 for the three-by-three
                ' fields.
                .SetPanelSize(0, 40, 60)
                .SetPanelSize(1, 40, 60)
                .SetPanelSize(2, 40, 60)
                .SetPanelWidth(0, 33)
                .SetPanelWidth(1, 33)
                .SetPanelWidth(2, 33)

                .RefreshDesign()
            End With
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected citations from the current subject after one confirmation, worded
    ''' singular or plural by the number of selected rows.
    ''' </summary>
    Private Sub cmdDeleteLiteratur_Click(sender As Object, e As System.EventArgs) Handles cmdDeleteLiteratur.Click
        Dim objRecord As SelectedRecord
        Dim strGUID As String

        If Not CanEdit Then Exit Sub

        Select Case Me.GridGroupingEx.Table.SelectedRecords.Count
            Case 0
                Exit Sub
            Case 1
                If Not MessageBox.Show("Möchten Sie diesen Literatureintrag wirklich entfernen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then Exit Sub
            Case Else
                If Not MessageBox.Show("Möchten Sie diese Literatureinträge wirklich entfernen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then Exit Sub
        End Select

        For Each objRecord In Me.GridGroupingEx.Table.SelectedRecords
            ' Reads the hidden GUID from the record data; rows whose key is blank are skipped.
            strGUID = CStr(clsGlobalFunctions.NZ(objRecord.Record.GetData().Item("GUID_Literatur").ToString, ""))
            If strGUID.Trim <> "" Then
                If (_Art IsNot Nothing) Then
                    _Art.Mapping_Literatur_Delete(strGUID)
                ElseIf (_Beobachtung IsNot Nothing) Then
                    _Beobachtung.Mapping_Literatur_Delete(strGUID)
                End If
            End If
        Next

        ' Reloaded once after all deletions rather than per row.
        RefreshGrid()
    End Sub

    ''' <summary>
    ''' Saves the grid's current contents to an Excel file chosen by the user and remembers that
    ''' path for the next export.
    ''' </summary>
    Private Sub cmdExportExcel_Click(sender As Object, e As System.EventArgs) Handles cmdExportExcel.Click
        Dim objSaveFileDialog As New SaveFileDialog
        Dim objRegistry As New clsRegistry
        Dim strFileFullName As String
        Dim objExcel As Syncfusion.GroupingGridExcelConverter.GroupingGridExcelConverterControl

        With objSaveFileDialog
            .Filter = "Microsoft Excel-Dateien (*.xls)|*.xls"
            .FilterIndex = 1

            ' Only the folder of the last exported file is reused as the starting directory.
            strFileFullName = objRegistry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "LastExportXLSFile", "")
            If strFileFullName <> "" Then
                Dim objFileInfo As New System.IO.FileInfo(strFileFullName)
                strFileFullName = objFileInfo.DirectoryName
            End If

            .InitialDirectory = strFileFullName
            .Title = "Daten speichern"
            .CheckPathExists = True
            .RestoreDirectory = True

            .DefaultExt = "*.xls"

            If Not .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Exit Sub

            strFileFullName = .FileName
            If strFileFullName = "" Then Exit Sub
        End With


        ' The path is saved before the export is tried, so a failed export still sets the next
        ' starting folder.
        objRegistry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "LastExportXLSFile", strFileFullName)

        ' An existing file is deleted first; if it is locked, the IOException is ignored and the
        ' file still being there is treated as failure.
        If IO.File.Exists(strFileFullName) Then
            Try
                IO.File.Delete(strFileFullName)
            Catch ex As IO.IOException
            End Try
            If IO.File.Exists(strFileFullName) Then
                MessageBox.Show("Die Literaturliste konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If
        objExcel = New Syncfusion.GroupingGridExcelConverter.GroupingGridExcelConverterControl

        With objExcel
            .ExportBorders = False
            .ExportGroupPlusMinus = False
            .ExportPreviewRows = False
            .ExportRecordPlusMinus = False
            .ExportStyle = False
            ' Exports plain data without borders, expand buttons, preview rows or cell styles.
            .GroupingGridToExcel(Me.GridGroupingEx, strFileFullName, Syncfusion.GridExcelConverter.ConverterOptions.Default)
        End With

        ' Success is judged only by whether the file exists after the conversion.
        If IO.File.Exists(strFileFullName) Then
            MessageBox.Show("Die Literaturliste wurde erfolgreich exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Die Literaturliste konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub
End Class
