' Edits one file record in a dialog: the record is either handed in directly or loaded lazily from
' a GUID, its fields are shown in text boxes and three dropdown filters, and edits are written
' back through the record's own Store. Setting Application runs InitForm, which binds the dropdown
' data tables and builds the recording-date context menu. InitForm does nothing while no
' application object is set. When the form is shown, RefreshData clears the fields, fills them
' from File and then sets which fields are read-only. The OK and Apply buttons go through Store,
' and the date menu items all reach Menu_Clicked, which tells them apart by a numeric tag.
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports System.Windows.Forms

Public Class frmEditFile

#Region "Konstante ..."

    ''' <summary>
    ''' Menu item IDs; each is passed both as the item name (as text) and as its tag, and
    ''' Menu_Clicked maps the tag back to an action, so the values must stay distinct.
    ''' </summary>
    Private Const cMenu_Datum_Heute As Integer = 100001
    Private Const cMenu_Datum_Calender As Integer = 100002
    Private Const cMenu_Datum_Delete As Integer = 100003

#End Region

#Region "Variablen ..."

    Private _App As BaseClasses.clsApplication
    Private _GUID_File As String = ""
    Private _File As BaseClasses.clsFile = Nothing
    ''' <summary>
    ''' One menu serves the recording-date box; it opens from the box's button, from Enter, or from
    ''' Alt+Down.
    ''' </summary>
    Private WithEvents _ContextMenu_Datum As New ContextMenuStrip

#End Region

#Region "Properties ..."

    Public Property GUID_File() As String
        Get
            Return _GUID_File
        End Get
        Set(ByVal Value As String)
            ' Dropping the cached record makes the next File read build a fresh object for the new
            ' GUID instead of returning the old one.
            _File = Nothing
            _GUID_File = Value
        End Set
    End Property

    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As BaseClasses.clsApplication)
            _App = Value
            ' Runs on every assignment, so assigning Application again repeats the dropdown
            ' binding and menu setup.
            Me.InitForm()
        End Set
    End Property

    Public Property File() As BaseClasses.clsFile
        Get
            ' Lazy load happens only when nothing is cached and GUID_Empty does not report the
            ' GUID as empty; otherwise the cached object, or Nothing, is returned.
            If _File Is Nothing AndAlso Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_GUID_File) Then _File = New BaseClasses.clsFile(_App, _GUID_File)
            Return _File
        End Get
        Set(ByVal Value As BaseClasses.clsFile)
            ' Assigning Nothing is ignored, so the previous record and GUID stay in place.
            If Value Is Nothing Then Exit Property
            _File = Value
            ' Keeps GUID_File in step with the assigned object, so a later GUID read matches it.
            _GUID_File = _File.GUID_File
        End Set
    End Property

#End Region

#Region "Private Funktionen/Sub's ..."

    Private Sub InitForm()
        ' One list is reused for all three dropdowns and cleared before each, so it holds only
        ' that dropdown's display member.
        Dim liNames As New List(Of String)

        ' Without an application object there is no dataset source, so the dropdowns and date menu
        ' stay unbuilt.
        If _App Is Nothing Then Exit Sub

        Me.txtBemerkung.Scrollbars = ScrollBars.Vertical

        'Synchronisation
        liNames.Clear()
        liNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation))
        With Me.txtSynchronisation
            .Type = FilterTextBox.eType.DropDownList
            .OwnerForm = Me.ParentForm
            ' Synchronisation passes False as the second StdDataTable argument, while Motiv and
            ' Freigabe pass True.
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation, False, 0), _
                          _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), _
                          _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), _
                          liNames)
            .IsShowAllIfOnlyOneLeft = True
            ' "0" is the starting selection, the same value ClearData resets to.
            .Value = "0"
            .Refresh()
        End With

        'Motive ...
        liNames.Clear()
        liNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Motiv))
        With Me.txtMotiv
            .Type = FilterTextBox.eType.DropDownList
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Motiv, True, 0), _
                          _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Motiv), _
                          _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Motiv), _
                          liNames)
            .IsShowAllIfOnlyOneLeft = True
            .Value = "0"
            .Refresh()
        End With

        'Freigaben ...
        liNames.Clear()
        liNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Freigabe))
        With Me.txtFreigabe
            .Type = FilterTextBox.eType.DropDownList
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Freigabe, True, 0), _
                         _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Freigabe), _
                         _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Freigabe), _
                         liNames)
            .IsShowAllIfOnlyOneLeft = True
            .Value = "0"
            .Refresh()
        End With

        ' The menu is filled before it is attached as the date box's ContextMenuStrip.
        Me.CreateContextMenu()
        Me.txtDateRecording.ContextMenuStrip = Me._ContextMenu_Datum

    End Sub

    Private Sub CreateContextMenu()

        With _ContextMenu_Datum
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        _App.NetObjects.Controls.AddToolStripMenuItem(Me._ContextMenu_Datum, cMenu_Datum_Heute.ToString, "Heute", cMenu_Datum_Heute, _
                                                      Nothing, "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        _App.NetObjects.Controls.AddToolStripMenuItem(Me._ContextMenu_Datum, cMenu_Datum_Calender.ToString, "Kalender", cMenu_Datum_Calender, _
                                                      Nothing, "Kalender...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        _App.NetObjects.Controls.AddToolStripMenuItem(Me._ContextMenu_Datum, cMenu_Datum_Delete.ToString, "Datum löschen", cMenu_Datum_Delete, _
                                                      Nothing, "Datum löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' The control also gets the menu through ContextMenuInt, in addition to the
        ' ContextMenuStrip assignment in InitForm.
        txtDateRecording.ContextMenuInt = Me._ContextMenu_Datum

    End Sub

    Private Sub frmEditFile_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Loading happens on Shown, so File or GUID_File set by the caller after construction but
        ' before display is what gets shown.
        Me.RefreshData()
        Me.txtFileURL.Focus()
    End Sub

    Private Sub RefreshData()

        ' Clearing first keeps old values from surviving in fields the record does not set, such
        ' as the date when Date_Recording is Nothing.
        Me.ClearData()
        Me.Header.Values.Heading = "Eintrag bearbeiten"

        Me.txtGUIDFile.Value = Me.File.GUID_File
        With Me.File
            Me.txtBemerkung.Value = .Bemerkung
            Me.txtFilename.Value = .FileName
            Me.txtFileURL.Value = .FileURL
            Me.txtAutor.Value = .Autor
            Me.txtAutorOeffentlich.Value = .AutorOeffentlich
            Me.txtAuftragnehmer.Value = .Auftragnehmer
            Me.txtMotivbeschreibung.Value = .Motiv
            Me.txtTitel.Value = .Titel
            ' The date is shown as two-digit day, two-digit month and four-digit year, separated
            ' by dots; Store reads it back with IsDate.
            If .Date_Recording IsNot Nothing Then Me.txtDateRecording.Value = .Date_Recording.Value.ToString("dd.MM.yyyy")
            Me.txtCopyright.Value = .Copyright
            ' The boolean flag is mapped onto the dropdown values "1" and "0".
            Me.txtSynchronisation.Value = IIf(.Flag_Service, "1", "0")
            Me.txtMotiv.Value = .ID_Motiv
            Me.txtFreigabe.Value = .ID_Freigabe
        End With

        Me.RefreshButtons()

    End Sub

    Private Sub RefreshButtons()

        ' With no record (no cached object and an empty GUID), the read-only states are left
        ' unchanged.
        If Me.File Is Nothing Then Exit Sub

        ' GUID and file name can never be edited; Synchronisation can be edited only when the
        ' record reports CanEditFlagService.
        Me.txtGUIDFile.IsReadOnly = True
        Me.txtFilename.IsReadOnly = True
        Me.txtSynchronisation.IsReadOnly = Not Me.File.CanEditFlagService
        Me.txtBemerkung.IsReadOnly = False
        Me.txtFileURL.IsReadOnly = False
        Me.txtCopyright.IsReadOnly = False
        Me.txtAutor.IsReadOnly = False
        Me.txtAutorOeffentlich.IsReadOnly = False
        Me.txtMotivbeschreibung.IsReadOnly = False
        Me.txtAuftragnehmer.IsReadOnly = False
        Me.txtTitel.IsReadOnly = False
        Me.txtMotiv.IsReadOnly = False
        Me.txtFreigabe.IsReadOnly = False
        Me.txtDateRecording.IsReadOnly = False
        Me.txtDateRecording.IsButtonEnabled = True

    End Sub

    Private Sub ClearData()
        Me.txtBemerkung.Value = ""
        Me.txtFilename.Value = ""
        Me.txtGUIDFile.Value = ""
        Me.txtAutor.Value = ""
        Me.txtCopyright.Value = ""
        Me.txtFileURL.Value = ""
        Me.txtTitel.Value = ""
        Me.txtAuftragnehmer.Value = ""
        Me.txtMotivbeschreibung.Value = ""
        Me.txtAutorOeffentlich.Value = ""
        Me.txtDateRecording.Value = ""
        Me.txtSynchronisation.Value = "0"
        Me.txtMotiv.Value = "0"
        Me.txtFreigabe.Value = "0"
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' On a failed save Store has already shown a message, and the dialog stays open so the
        ' user can correct the input.
        If Not Me.Store Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        ' Apply ignores the result of Store; the form stays open either way, and a failure has
        ' already been reported.
        Me.Store()
        Me.RefreshButtons()
    End Sub

    ''' <summary>
    ''' Copies every editable field into File, with the text trimmed, then saves it through
    ''' File.Store. It returns False only when that save fails.
    ''' </summary>
    Private Function Store() As Boolean
        With Me.File
            .Bemerkung = Me.txtBemerkung.Value.Trim
            .FileURL = Me.txtFileURL.Value.Trim
            .Autor = Me.txtAutor.Value.Trim
            .AutorOeffentlich = Me.txtAutorOeffentlich.Value.Trim
            .Auftragnehmer = Me.txtAuftragnehmer.Value.Trim
            .Motiv = Me.txtMotivbeschreibung.Value.Trim
            .Copyright = Me.txtCopyright.Value.Trim
            ' A dropdown ID is written only when the value is numeric; otherwise the record keeps
            ' its previous ID.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtFreigabe.Value.Trim) Then .ID_Freigabe = Me.txtFreigabe.Value.Trim
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtMotiv.Value.Trim) Then .ID_Motiv = Me.txtMotiv.Value.Trim
            .Flag_Service = Me.txtSynchronisation.Value
            .Titel = Me.txtTitel.Value.Trim
            ' Empty or unparseable text clears the recording date rather than rejecting the save.
            If IsDate(Me.txtDateRecording.Value.Trim) Then
                .Date_Recording = Me.txtDateRecording.Value.Trim
            Else
                .Date_Recording = Nothing
            End If

            If Not .Store Then
                MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            Return True
        End With
    End Function

    ''' <summary>
    ''' A caller can pass the menu ID in sTag; when sTag is blank, the ID comes from the sender's
    ''' Tag. A tag that is not numeric ends the call with no action.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs, Optional ByVal sTag As String = "")
        Dim oTag As Object = Nothing  'Tag der Menüposition.

        ' Closes the Synchronisation dropdown's popup before any date action runs.
        txtSynchronisation.ClosePopup(False)

        If sTag.Trim = "" Then
            Dim tsmItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
            If tsmItem IsNot Nothing Then oTag = tsmItem.Tag
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oTag) = False Then Exit Sub
        Else
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) = False Then Exit Sub
            oTag = sTag
        End If

        ' Lets pending UI messages, such as the menu closing, be processed before a dialog may
        ' open.
        System.Windows.Forms.Application.DoEvents()

        Select Case CInt(oTag)
            Case cMenu_Datum_Heute
                ' Uses the same day.month.year format that RefreshData writes, so Store parses it
                ' back.
                Me.txtDateRecording.Value = DateAndTime.Now.Date.ToString("dd.MM.yyyy")

            Case cMenu_Datum_Calender
                Me.ShowDatePicker()

            Case cMenu_Datum_Delete
                Me.txtDateRecording.Value = ""

        End Select
    End Sub

    Private Sub ShowDatePicker()

        Dim objDatePick As New frmDatePicker
        Dim pLocation As Point

        'Datumsauswahl Pickliste.
        pLocation = Me.panData.PointToScreen(Me.txtDateRecording.Location)
        ' Shifts the picker right past the box's label and down to its bottom edge, one pixel up
        ' so it overlaps the border.
        pLocation.Offset(Me.txtDateRecording.LabelWidth, Me.txtDateRecording.Height - 1)

        With objDatePick
            .Location = pLocation
            ' Dates after today cannot be picked.
            .MaxDate = DateAndTime.Now.Date
            .Width = 200
            ' Preselects the current date only when the box text parses as a date.
            If IsDate(Me.txtDateRecording.Value) Then .Datum = Me.txtDateRecording.Value
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Me.txtDateRecording.Value = objDatePick.Datum.ToString("dd.MM.yyyy")
            End If
        End With

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        objDatePick.Dispose()

    End Sub

    Private Sub txtDateRecording_ButtonClick(ByVal Sender As Object) Handles txtDateRecording.ButtonClick
        ' The menu opens at the current mouse pointer.
        Me._ContextMenu_Datum.Show(Control.MousePosition)
    End Sub

    Private Sub txtDateRecording_ControlKeyDown(ByVal Sender As Object, ByVal e As KeyEventArgs) Handles txtDateRecording.ControlKeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Opens at the fixed point (100, 21) in panData, which does not follow the date
                ' box if it moves.
                Me._ContextMenu_Datum.Show(Me.panData.PointToScreen(New Point(100, 21)))

            Case Keys.Down
                ' The Down key opens the menu only when Alt is held.
                If e.Alt Then Me._ContextMenu_Datum.Show(Me.panData.PointToScreen(New Point(100, 21)))

        End Select
    End Sub

#End Region

End Class
