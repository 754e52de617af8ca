' The form edits one atlas record. Assigning Application sets up the controls, and the Shown event
' loads the record named by ID_Atlas into the fields. The footer buttons write the fields back
' through Store, while RefreshButtons decides which fields are read-only and whether the
' official-status toggle appears. _App and _Atlas are shared by all methods, so Application must
' be set before the form is shown, because RefreshData builds _Atlas from _App and ID_Atlas.
' Clicking the toggle changes the owner and saves at once, then re-evaluates the buttons.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Public Class frmEditAtlas
    Private _App As clsApplication
    ''' <summary>
    ''' Built anew in each RefreshData from ID_Atlas and Nothing until the form is first shown,
    ''' which RefreshButtons and cmdOffiziell_Click check for.
    ''' </summary>
    Private _Atlas As clsAtlas
    ''' <summary>
    ''' Enthält die ID des Atlas für die weitere Verarbeitung über das ProzessForm.
    ''' </summary>
    Public Property ID_Atlas() As Integer = 0

    ''' <summary>
    ''' The setter runs InitForm on every assignment, so setting Application is what configures the
    ''' controls.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value

            Call InitForm()
        End Set
    End Property

    Private Sub InitForm()
        ' Passed as the last argument of AddDataTable below; it holds only the display member name
        ' of the atlas dataset.
        Dim Leerfeld_MemoMode As New List(Of String)

        ' Setting Application to Nothing leaves the controls unconfigured.
        If _App Is Nothing Then Exit Sub

        With Me.txtBemerkung
            .Scrollbars = ScrollBars.Vertical
        End With

        Me.cmdOffiziell.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.tag_checked)

        'Leerfeld_MemoMode
        Leerfeld_MemoMode.Clear()
        Leerfeld_MemoMode.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Atlas))

        'FilterTextBox initialisieren
        With Me.txtSynchronisation
            .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Atlas), _
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Atlas), _
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Atlas), _
                                Leerfeld_MemoMode)
            .IsShowAllIfOnlyOneLeft = True
            ' The synchronisation drop-down carries "0" or "1" as text, which Store later converts
            ' with CBool.
            .Value = "0"
            .Refresh()
        End With

    End Sub

    Private Sub frmEditAtlas_Shown(ByVal sender As Object, _
                            ByVal e As System.EventArgs) _
                            Handles Me.Shown
        Call RefreshData()
        txtAtlas.Focus()
    End Sub

    Private Sub RefreshData()

        ' When ID_Atlas is 0 the object reports ID 0, so the add branch below is taken.
        _Atlas = New clsAtlas(_App, ID_Atlas)

        'Daten löschen
        Call ClearData()

        'Daten holen
        With _Atlas
            ' For a new entry, visibility defaults to checked and the GUID field shows a
            ' placeholder instead of a value.
            If .ID_Atlas = 0 Then
                Me.Header.Values.Heading = "Atlas hinzufügen"
                Me.chkIsVisible.Checked = True
                Me.txtGUIDAtlas.Value = "Neuer Eintrag"
                Me.txtSynchronisation.Value = "0"
            Else
                Me.Header.Values.Heading = "Atlas bearbeiten"
                Me.txtGUIDAtlas.Value = .GUID_Atlas
                Me.txtBemerkung.Value = .Bemerkung
                Me.txtAtlas.Value = .Atlas
                Me.chkIsVisible.Checked = .Flag_Visible
                Me.txtAutor.Value = .Autor
                Me.txtErscheinungsjahr.Value = .Erscheinungsjahr
                Me.txtHerausgeber.Value = .Herausgeber
                Me.txtISBN.Value = .ISBN
                Me.txtMethodik.Value = .Methodik
                Me.txtZeitraum.Value = .Zeitraum

                ' True maps to "1" and anything else to "0", the same strings Store reads back.
                Me.txtSynchronisation.Value = IIf(.Flag_Service = True, "1", "0")
            End If
        End With

        Call RefreshButtons()

    End Sub

    Private Sub RefreshButtons()

        ' Needed because _Atlas exists only after RefreshData has run.
        If _Atlas Is Nothing Then Exit Sub

        'Standardeinstellungen für Schalter
        Me.cmdOffiziell.Visible = False
        ' Resetting first means each call starts hidden and unchecked, and only the branches below
        ' make the button visible.
        Me.cmdOffiziell.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked

        'Kontrollieren, ob der Benutzer bei diesem Eintrag Rechte hat..
        txtGUIDAtlas.IsReadOnly = True 'Immer sperren!!
        ' The result of _Atlas.CanEdit decides the read-only state of every data field at the end
        ' of this method.
        Dim CanEdit As Boolean
        Dim ErrorString As String = ""

        'ob der User offizielle Informationen bearbeiten darf..
        CanEdit = _Atlas.CanEdit(ErrorString)

        'Besteht eine Zuweisung zu Owner?
        '---------------------------------
        If _Atlas.ID_Owner > 0 Then
            'Ja, Besteht eine Zuweisung zu Owner!
            '------------------------------------
            Me.cmdOffiziell.Visible = True
            Me.cmdOffiziell.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked

            ' The tooltip offers switching off only when the user has the right and the same owner
            ' as the record, which is the only case where cmdOffiziell_Click clears the owner. For
            ' example, with user owner 5 and record owner 7, only the owner name is shown.
            If _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus, , ErrorString) Then

                If _App.UserRights.ID_Owner = _Atlas.ID_Owner Then
                    Me.cmdOffiziell.ToolTipTitle = "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, _Atlas.ID_Owner, clsEnums.eSprache.German) & "), hier klicken um den Status auszuschalten"
                Else
                    Me.cmdOffiziell.ToolTipTitle = "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, _Atlas.ID_Owner, clsEnums.eSprache.German) & ")"
                End If
            Else
                Me.cmdOffiziell.ToolTipTitle = "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, _Atlas.ID_Owner, clsEnums.eSprache.German) & ")"
            End If
        Else
            'Kein Offizielles Element
            '-----------------------
            Me.cmdOffiziell.Visible = False
            Me.cmdOffiziell.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked

            ' With And rather than AndAlso, HasRights is evaluated even when the user's owner ID
            ' is 0.
            If _App.UserRights.ID_Owner > 0 And _
                _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus, , ErrorString) Then
                Me.cmdOffiziell.ToolTipTitle = "Kein Offizielles Element, hier klicken um den Status einzuschalten"
                Me.cmdOffiziell.Visible = True
            End If
        End If

        'Datenfelder sperren, wenn der Benutzer den Datensatz nicht editieren darf.
        Me.txtSynchronisation.IsReadOnly = Not (_Atlas.CanEditFlagService = True) Or (CanEdit = False)
        ' The text fields depend on CanEdit alone, while the synchronisation field above is also
        ' locked when CanEditFlagService is not True. The checkbox is disabled rather than made
        ' read-only.
        Me.txtAtlas.IsReadOnly = (CanEdit = False)
        Me.txtAutor.IsReadOnly = (CanEdit = False)
        Me.txtBemerkung.IsReadOnly = (CanEdit = False)
        Me.txtErscheinungsjahr.IsReadOnly = (CanEdit = False)
        Me.txtHerausgeber.IsReadOnly = (CanEdit = False)
        Me.txtISBN.IsReadOnly = (CanEdit = False)
        Me.txtMethodik.IsReadOnly = (CanEdit = False)
        Me.txtZeitraum.IsReadOnly = (CanEdit = False)
        Me.chkIsVisible.Enabled = (CanEdit = True)
    End Sub

    ''' <summary>
    ''' chkIsVisible is not reset here because RefreshData sets it in both branches. The
    ''' synchronisation value goes back to "0" rather than an empty string, since Store feeds it to
    ''' CBool.
    ''' </summary>
    Private Sub ClearData()
        Me.txtBemerkung.Value = ""
        Me.txtAtlas.Value = ""
        Me.txtGUIDAtlas.Value = ""
        Me.txtAutor.Value = ""
        Me.txtErscheinungsjahr.Value = ""
        Me.txtHerausgeber.Value = ""
        Me.txtISBN.Value = ""
        Me.txtMethodik.Value = ""
        Me.txtZeitraum.Value = ""
        Me.txtSynchronisation.Value = "0"
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' On a failed Store the dialog stays open, and Store has already shown its message.
        If Store() = False Then Exit Sub

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        ' Apply ignores the result and stays open. RefreshButtons then recomputes locks and the
        ' toggle against the same _Atlas object, which is not reloaded.
        Call Store()
        Call RefreshButtons()
    End Sub

    ''' <summary>
    ''' First checks CanEdit, then copies the trimmed field values into _Atlas and calls its
    ''' Store(False). On success, ID_Atlas takes the stored record's ID, so a caller of a new entry
    ''' can read it after OK. On failure, the LastCanStoreErrors entries are joined by newlines
    ''' under a heading, and nothing is shown when that list is empty.
    ''' </summary>
    Private Function Store() As Boolean
        Dim ErrorString As String = ""

        'Kontrollen
        '----------
        If _Atlas.CanEdit(ErrorString) = False Then
            MessageBox.Show("Die Daten können nicht gespeichert werden:" & vbNewLine & vbNewLine & ErrorString, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return False
        End If

        'Daten setzen
        '------------
        With _Atlas
            .Bemerkung = Me.txtBemerkung.Value.Trim
            .Atlas = Me.txtAtlas.Value.Trim
            .Flag_Visible = Me.chkIsVisible.Checked
            .Autor = Me.txtAutor.Value.Trim
            .Erscheinungsjahr = Me.txtErscheinungsjahr.Value.Trim
            .Herausgeber = Me.txtHerausgeber.Value.Trim
            .ISBN = Me.txtISBN.Value.Trim
            .Methodik = Me.txtMethodik.Value.Trim
            .Zeitraum = Me.txtZeitraum.Value.Trim
            ' CBool turns "1" into True and "0" into False.
            .Flag_Service = CBool(Me.txtSynchronisation.Value)

            'Daten speichern
            '---------------

            If .Store(False) = True Then
                Me.ID_Atlas = .ID_Atlas

                Return True
            Else
                Dim lstError As List(Of String)

                lstError = .LastCanStoreErrors

                If lstError.Count > 0 Then MessageBox.Show(clsGlobalFunctions.StringListToString(lstError, "Die Daten konnten nicht gespeichert werden:", "", True, "", vbNewLine), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)


                Return False
            End If

        End With
    End Function

    ''' <summary>
    ''' Requires CanEdit, an owner ID above 0 for the user and the official-status right. A record
    ''' without an owner takes the user's owner ID, and a record owned by the user's owner is reset
    ''' to 0. A record owned by anyone else is left unchanged.
    ''' </summary>
    Private Sub cmdOffiziell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOffiziell.Click
        Dim CanEdit As Boolean
        Dim ErrorString As String = ""

        If _Atlas Is Nothing Then Exit Sub

        'ob der User offizielle Informationen bearbeiten darf..
        CanEdit = _Atlas.CanEdit(ErrorString)
        If CanEdit = False Then
            MessageBox.Show(ErrorString, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If _App.UserRights.ID_Owner > 0 And _
            _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus) Then
            If _Atlas.ID_Owner = 0 Then
                'auf offiziell schalten

                _Atlas.ID_Owner = _App.UserRights.ID_Owner
                ' The result of Store is ignored, so if saving fails the changed ID_Owner stays on
                ' _Atlas until the next RefreshData.
                Store()

            Else
                If _Atlas.ID_Owner = _App.UserRights.ID_Owner Then
                    'Kein offizielles Element mehr!
                    _Atlas.ID_Owner = 0
                    Store()
                End If

            End If
        End If

        ' Runs in every case that passed the CanEdit check, so the tooltip and checked state
        ' follow the owner value now held by _Atlas.
        Call RefreshButtons()

    End Sub
End Class
