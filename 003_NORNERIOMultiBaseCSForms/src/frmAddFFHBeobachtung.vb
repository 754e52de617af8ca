' Dialog that records one observation and stores it as a clsBeobachtung. The caller sets ID_Art,
' GUID_Ort, GUID_Beobachter, GUID_Datenbankherkunft, UseOnlyCoordinates and the
' IsNegativnachweis/IsNichtKartiert flags before showing it. The Shown handler then runs InitForm,
' which fills the drop-down fields through CheckCombo from the application's shared
' ComboBoxDatasets and decides whether the species is fixed or selectable. The date and month
' fields check each other, with a valid date also writing the month. On OK the fields are copied
' into a new clsBeobachtung and Store is called; the dialog closes with OK only if storing
' succeeded, and closing releases the data tables of the FilterTextBox controls on the panel.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Public Class frmAddFFHBeobachtung

    Const cRegistryName = "Forms.frmAddFFHBeobachtung"
    Const cErrorSource = "NORNERIO.MultiBaseCS.Forms"
    Const cErrorModul = "frmAddFFHBeobachtung"

    ''' <summary>
    ''' Replaced by the constructor's argument, so the instance created here is not the one the form
    ''' works with.
    ''' </summary>
    Private _App As New MultiBaseCS.BaseClasses.clsApplication
    ''' <summary>
    ''' Cache for the Art property; it is rebuilt whenever ID_Art no longer matches its ID_Art.
    ''' </summary>
    Private _Art As MultiBaseCS.BaseClasses.clsArt = Nothing
    ''' <summary>
    ''' Cache for the Ort property; it is rebuilt whenever GUID_Ort no longer matches its GUID_Ort.
    ''' </summary>
    Private _Ort As MultiBaseCS.BaseClasses.clsOrt = Nothing

    ''' <summary>
    ''' Zero means no species was set by the caller; the ID_Art getter then falls back to the
    ''' species combo.
    ''' </summary>
    Private _ID_Art As Integer = 0
    Private _GUID_Ort As String = ""
    Private _GUID_Beobachter As String = ""
    ''' <summary>
    ''' Only compared against one fixed GUID by the GUID_Datenbankherkunft getter; the stored text
    ''' itself is never returned.
    ''' </summary>
    Private _GUID_Datenbankherkunft As String = ""

    ''' <summary>
    ''' Opened by cmdDatum_Click at the mouse position; its items are built once by
    ''' CreateContextMenu.
    ''' </summary>
    Private WithEvents _ContextMenu_Datum As New ContextMenuStrip

    ' Konstante auf die ContextMenu-Einträge
    Const cMenu_Datum_Heute = 100001
    Const cMenu_Datum_Calender = 100002
    Const cMenu_Datum_Delete = 100003

    ' Property, um festzustellen, ob bei der Beobachtung NUR die Koordinaten übernommen werden sollen (weil später ein Validierungsverfahren durchgeführt wird)
    Property UseOnlyCoordinates As Boolean = False
    ''' <summary>
    ''' Filled from Art.ID_Kategorie whenever ID_Art changes; it selects the species dataset type,
    ''' triggers reloading of category-dependent combos and decides whether counts are stored as
    ''' male/female or flowering/non-flowering.
    ''' </summary>
    Property ID_Kategorie As Integer = 0
    ''' <summary>
    ''' With IsNichtKartiert, this flag hides the date panel, makes the species field read-only with
    ''' a prefixed label and stores the record via Set_Negativnachweis instead of ID_Art; if both
    ''' flags are set, the Negativnachweis branch wins everywhere.
    ''' </summary>
    Property IsNegativnachweis As Boolean = False
    Property IsNichtKartiert As Boolean = False

    ''' <summary>
    ''' The context menu is built here, so it exists before the form is shown; InitForm only runs
    ''' later, from the Shown handler.
    ''' </summary>
    Public Sub New(Application As MultiBaseCS.BaseClasses.clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        '' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        _App = Application

        CreateContextMenu()

    End Sub


    Public Property GUID_Beobachter As String
        Get
            ' Stored unformatted and normalised only on read; InitForm passes the raw field to
            ' CheckCombo instead.
            Return FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(value As String)
            _GUID_Beobachter = value
        End Set
    End Property

    Public Property GUID_Datenbankherkunft As String
        Get
            ' The getter only ever returns one of two fixed GUIDs. The first one is returned only
            ' when the stored value equals it and a species is known (ID_Art not 0); a different
            ' stored value, or the first one with ID_Art = 0, gives the second.
            If Not GUID_Equal(_GUID_Datenbankherkunft, "{D794C535-0683-41AC-9D8B-5CB0D41686B0}") Then
                Return FormatGUID_Std("{51E6A9E7-2EA6-4BF1-B10A-1EF7900C5AD4}")

            ElseIf ID_Art = 0 Then
                Return FormatGUID_Std("{51E6A9E7-2EA6-4BF1-B10A-1EF7900C5AD4}")

            Else
                Return FormatGUID_Std("{D794C535-0683-41AC-9D8B-5CB0D41686B0}")
            End If
        End Get
        Set(value As String)
            _GUID_Datenbankherkunft = value
        End Set
    End Property


    Public Property GUID_Ort As String
        Get
            Return FormatGUID_Std(_GUID_Ort)
        End Get
        Set(value As String)
            _GUID_Ort = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a new application here also loads the calendar icon onto cmdDatum; the constructor
    ''' sets _App directly and does not load it.
    ''' </summary>
    Public Property Application As MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As MultiBaseCS.BaseClasses.clsApplication)
            _App = value

            cmdDatum.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Calendar)

        End Set
    End Property


    Public Property ID_Art As Integer
        Get
            ' When no species was set, the value currently selected in txtArt counts as the
            ' species. For example, _ID_Art = 0 and txtArt.Value = "1234" makes ID_Art return
            ' 1234. A non-numeric combo value gives 0.
            If _ID_Art = 0 And Standard.Components.clsGlobalFunctions.IsNumber(txtArt.Value) Then
                Return txtArt.Value

            Else
                Return _ID_Art
            End If
        End Get
        Set(value As Integer)
            ' Only a real change touches ID_Kategorie, because reading Art may construct a new
            ' clsArt.
            If Not _ID_Art = value Then
                _ID_Art = value

                ' Art is read after _ID_Art is stored, so its cache check sees the new id and
                ' loads that species before its category is taken.
                Me.ID_Kategorie = Art.ID_Kategorie

            End If

        End Set
    End Property


    Public ReadOnly Property Art As MultiBaseCS.BaseClasses.clsArt
        Get
            ' Built lazily from the current ID_Art, which may come from the combo when _ID_Art is
            ' 0.
            If _Art Is Nothing Then
                _Art = New BaseClasses.clsArt(_App, ID_Art)

            Else
                If Not _Art.ID_Art = ID_Art Then _Art = New BaseClasses.clsArt(_App, ID_Art)
            End If

            Return _Art
        End Get
    End Property

    Public ReadOnly Property Ort As MultiBaseCS.BaseClasses.clsOrt
        Get
            ' clsOrt is created with the formatted GUID_Ort; an empty location still produces an
            ' object.
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, GUID_Ort, False)
            Else
                ' Compared with GUID_Equal rather than plain string equality, so differences in
                ' format between the two GUID strings do not force a reload.
                If Not GUID_Equal(GUID_Ort, _Ort.GUID_Ort) Then _Ort = New clsOrt(_App, GUID_Ort, False)
            End If

            Return _Ort
        End Get
    End Property

    ''' <summary>
    ''' The clsControls helper adds the items; each item receives its numeric constant as both name
    ''' and tag, which Menu_Clicked later reads back to choose the action.
    ''' </summary>
    Private Sub CreateContextMenu()

        Dim cls As New clsControls

        ' Items are cleared first, so calling this again would not duplicate the three entries.
        With _ContextMenu_Datum
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True

        End With

        cls.AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Heute.ToString, "Heute", cMenu_Datum_Heute, Nothing, "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        cls.AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Calender.ToString, "Kalender", cMenu_Datum_Calender, Nothing, "Kalender...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        cls.AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Delete.ToString, "Datum löschen", cMenu_Datum_Delete, Nothing, "Datum löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

    End Sub

    ''' <summary>
    ''' Closes any open drop-down popup of the FilterTextBox controls placed directly on the panel;
    ''' controls nested in child containers are not reached.
    ''' </summary>
    Public Sub CloseCombos()
        For Each oControl In KryptonPanel.Controls
            If TypeOf oControl Is FilterTextBox Then
                CType(oControl, FilterTextBox).ClosePopup(False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shared handler for all three date menu entries. It takes the action from sTag when one is
    ''' passed and otherwise from the clicked item's Tag, and ignores anything that is not numeric.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs, Optional ByVal sTag As String = "")
        Dim iTag As Object = Nothing

        ' Popups are closed first, so an open drop-down does not stay over the calendar dialog or
        ' the changed date.
        CloseCombos()

        If sTag.Trim = "" Then

            If TypeOf sender Is ToolStripMenuItem Then
                iTag = CType(sender, ToolStripMenuItem).Tag
            End If
            If Not Standard.Components.clsGlobalFunctions.IsNumber(iTag) Then Exit Sub
        Else
            If Not Standard.Components.clsGlobalFunctions.IsNumber(sTag) Then Exit Sub
            iTag = sTag
        End If

        ' Pending window messages, such as those raised by closing the popups, are handled before
        ' the chosen action runs.
        Windows.Forms.Application.DoEvents()

        Select Case CType(iTag, Integer)

            Case cMenu_Datum_Heute
                ' Today's date also sets the month field as month/year, e.g. 7/2024, matching what
                ' txtDatum_Validating writes. Deleting the date leaves the month field as it was.
                txtDatum.Text = Now.Date.ToString("dd.MM.yyyy")
                txtMonat.Value = Now.Month & "/" & Now.Year

            Case cMenu_Datum_Calender
                ShowDatePicker()

            Case cMenu_Datum_Delete
                txtDatum.Text = ""

        End Select
    End Sub

    ''' <summary>
    ''' Resets every input and loads the combos for a new entry; it relies on the properties the
    ''' caller set, so it must run after they are assigned, which is why the Shown handler calls it.
    ''' </summary>
    Private Sub InitForm()

        With txtArt
            .ClearStyles()
            ' Species rows whose ID_TaxaStatus is 1 are shown struck through, those with 2 in
            ' italics.
            .AddStyle("ID_TaxaStatus", 1, Nothing, FontStyle.Strikeout)
            .AddStyle("ID_TaxaStatus", 2, Nothing, FontStyle.Italic)
        End With

        txtDatum.Text = ""
        txtDetails.Value = ""
        txtMonat.Value = ""
        txtAnzahlMaennlich.Value = ""
        txtAnzahlWeiblich.Value = ""
        With Anzahl
            .AnzahlMin = Nothing
            .AnzahlMax = Nothing
            .ID_GenauigkeitAnzahl = clsEnums.eGenauigkeit_Anzahl.Keine_Angaben
        End With

        ' An empty origin becomes the empty GUID inside CheckCombo; the numeric combos start at
        ' "0".
        CheckCombo(txtHerkunft, "")
        CheckCombo(txtReproduktion, "0")
        CheckCombo(txtNachweistyp, "0")
        CheckCombo(txtVerhalten, "0")
        CheckCombo(txtEinheit, "0")
        CheckCombo(txtAnzahlGenauigkeit, CInt(clsEnums.eGenauigkeit_Anzahl.Keine_Angaben).ToString)

        ' The observer combo gets the raw value the caller set, not the formatted one the property
        ' returns.
        CheckCombo(txtBeobachter, _GUID_Beobachter)

        Select Case FormatGUID_Std(GUID_Datenbankherkunft)
            ' The fixed-species case is chosen only when the getter returns this GUID, which
            ' requires the matching stored value and a non-zero ID_Art. The heading and the text
            ' prefix follow the Negativnachweis and NichtKartiert flags, and the species field is
            ' locked.
            Case FormatGUID_Std("{D794C535-0683-41AC-9D8B-5CB0D41686B0}")

                ' The species text is taken from the _Art field directly, not through the Art
                ' property, so this branch uses whatever Art object was loaded before, such as by
                ' the ID_Art setter.
                If IsNegativnachweis Then
                    KryptonHeader.Values.Heading = "Negativnachweis erfassen"
                    txtArt.Text = "Negativnachweis: " & _Art.Art_Wissenschaftlich_Autor
                ElseIf IsNichtKartiert Then
                    KryptonHeader.Values.Heading = "Nicht kartierte Art erfassen"
                    txtArt.Text = "Nicht kartierte Art: " & _Art.Art_Wissenschaftlich_Autor
                Else
                    KryptonHeader.Values.Heading = "FFH-Feinmonitoring Beobachtung erfassen"
                    txtArt.Text = _Art.Art_Wissenschaftlich_Autor
                End If

                txtArt.IsReadOnly = True
            ' Any other origin gives an incidental observation: the species list is loaded with
            ' "0" selected and left editable, so ID_Art later comes from the user's choice.
            Case Else
                CheckCombo(txtArt, "0")
                KryptonHeader.Values.Heading = "Beibeobachtung erfassen"
                txtArt.IsReadOnly = False

        End Select

    End Sub

    ''' <summary>
    ''' Loads or refreshes the drop-down identified by Control and selects sValue. Each control
    ''' follows the same steps: rebuild the data table when it is missing or outdated, otherwise
    ''' clear the values added earlier; make sure sValue exists in the table; then refresh and
    ''' select it. A control that matches no block is left unchanged.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)

        Const sModulName As String = "CheckCombo"

        Dim oColumns As New List(Of String)
        Dim sColumn As String = ""
        Dim sFilter As String = ""
        Dim eTyp As clsComboBoxDatasets.eComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Unbekannt

        If Control Is txtArt Then
            ' The category this table is built for is kept in txtArt.Tag as text, so a later call
            ' can tell whether the species list must be reloaded.
            Dim sNewKategorie As String = CStr(ID_Kategorie)

            'Falls eine neue KategorieID gefunden wurde und die Art ist zu wechseln
            If txtArt.DataTable IsNot Nothing Then
                ' A category change discards the loaded species list, so the block below builds a
                ' new one for the new category.
                If Not txtArt.Tag.ToString = sNewKategorie Then txtArt.ClearDataTable()
            End If

            sColumn = "Art_User_Display"
            ' ID_Parent is a setting on the shared ComboBoxDatasets object and is reset before the
            ' species table is requested.
            _App.NetObjects.ComboBoxDatasets.ID_Parent = 0
            sFilter = ""
            ' The dataset type depends on the category, so different categories may show different
            ' species lists.
            eTyp = _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie)

            If txtArt.DataTable Is Nothing Then

                oColumns.Clear()
                oColumns.Add(sColumn)

                With txtArt
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eTyp, True, Me.ID_Kategorie, clsEnums.eAddInType.Unbekannt, sFilter, ""), sColumn,
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie)),
                                  oColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else
                ' With a table already present, only the visible column is set again and values
                ' added by earlier calls are removed via ClearValues.
                oColumns.Clear()
                oColumns.Add(sColumn)
                With txtArt
                    .VisibleColumns = oColumns
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, eTyp)
                End With

            End If

            If Not txtArt.DisplayMember = sColumn Then txtArt.DisplayMember = sColumn

            ' The requested value is added when missing, so selecting it below always finds a row,
            ' even for "0" or an id outside the list.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtArt.DataTable, eTyp, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtArt.DataTable, eTyp, sValue)
            End If


            With txtArt
                .Tag = sNewKategorie

                If .MustRefresh Then .Refresh()
                ' The value is assigned only after a pending refresh, so the selection is applied
                ' to the current rows.
                .Value = sValue
            End With

        End If

        If Control Is txtBeobachter Then

            ' An empty observer is stored as the formatted empty GUID, which AddValue can then add
            ' as a selectable row.
            If sValue.Trim = "" Then sValue = FormatGUID_Std(Guid.Empty.ToString)

            ' The observer list is rebuilt when the control has no table or when the shared cache
            ' no longer holds the Beobachter dataset; both operands are always evaluated because
            ' of Or.
            If txtBeobachter.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beobachter) Then

                oColumns.Clear()
                oColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

                With txtBeobachter
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, Me.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
                                             _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                                             _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                                             oColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
            End If

            With txtBeobachter
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If

        If Control Is txtHerkunft Then

            ' Same rule as for the observer: an empty origin is replaced by the formatted empty
            ' GUID before it is looked up.
            If sValue.Trim = "" Then sValue = FormatGUID_Std(Guid.Empty.ToString)

            If txtHerkunft.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft) Then

                oColumns.Clear()
                oColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft))

                With txtHerkunft
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft, True, Me.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
                                             _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft),
                                             _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft),
                                             oColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft, sValue)
            End If

            With txtHerkunft
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If

        If Control Is txtNachweistyp Then

            ' Tag holds the category used for the last load; CInt of an unset Tag gives 0, so a
            ' table loaded without a category is kept only while ID_Kategorie is 0.
            If Not txtNachweistyp.DataTable Is Nothing Then
                If Not CInt(txtNachweistyp.Tag) = Me.ID_Kategorie Then txtNachweistyp.ClearDataTable()
            End If

            If txtNachweistyp.DataTable Is Nothing Then

                oColumns.Clear()
                oColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp))

                With txtNachweistyp
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, True, Me.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
                                             _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp),
                                             _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp),
                                             oColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sValue)
            End If

            With txtNachweistyp
                ' Written after loading, so the next call compares against the category this table
                ' was built for.
                .Tag = Me.ID_Kategorie
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If

        ' Same pattern as Nachweistyp: reloaded per category, otherwise cleared and reused.
        If Control Is txtVerhalten Then

            If Not txtVerhalten.DataTable Is Nothing Then
                If Not CInt(txtVerhalten.Tag) = Me.ID_Kategorie Then txtVerhalten.ClearDataTable()
            End If

            If txtVerhalten.DataTable Is Nothing Then

                oColumns.Clear()
                oColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten))

                With txtVerhalten
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verhalten, True, Me.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
                                             _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten),
                                             _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten),
                                             oColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue)
            End If

            With txtVerhalten
                .Tag = Me.ID_Kategorie
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If

        ' Same pattern as Nachweistyp: reloaded per category, otherwise cleared and reused.
        If Control Is txtReproduktion Then

            If Not txtReproduktion.DataTable Is Nothing Then
                If Not CInt(txtReproduktion.Tag) = Me.ID_Kategorie Then txtReproduktion.ClearDataTable()
            End If

            If txtReproduktion.DataTable Is Nothing Then

                oColumns.Clear()
                oColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion))

                With txtReproduktion
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, True, Me.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
                                             _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion),
                                             _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion),
                                             oColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue)
            End If

            With txtReproduktion
                .Tag = Me.ID_Kategorie
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If

        ' Same pattern as Nachweistyp: reloaded per category, otherwise cleared and reused.
        If Control Is txtEinheit Then

            If Not txtEinheit.DataTable Is Nothing Then
                If Not CInt(txtEinheit.Tag) = Me.ID_Kategorie Then txtEinheit.ClearDataTable()
            End If

            If txtEinheit.DataTable Is Nothing Then

                oColumns.Clear()
                oColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit))

                With txtEinheit
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Einheit, True, Me.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
                                             _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit),
                                             _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit),
                                             oColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue)
            End If

            With txtEinheit
                .Tag = Me.ID_Kategorie
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If

        If Control Is txtAnzahlGenauigkeit Then

            ' This list is not tied to the category; it is dropped only when the shared cache no
            ' longer holds it, and then loaded again below.
            If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl) Then txtAnzahlGenauigkeit.ClearDataTable()

            If txtAnzahlGenauigkeit.DataTable Is Nothing Then

                oColumns.Clear()
                oColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl))

                With txtAnzahlGenauigkeit
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl, True, Me.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""),
                                             _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl),
                                             _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl),
                                             oColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtAnzahlGenauigkeit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl)

            End If


            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAnzahlGenauigkeit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtAnzahlGenauigkeit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl, sValue)
            End If

            With txtAnzahlGenauigkeit
                .Tag = Me.ID_Kategorie
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If

    End Sub

    ''' <summary>
    ''' Shows the date picker just below the date field, preselecting the current text when it
    ''' parses as a date; only OK writes the date and its month/year back.
    ''' </summary>
    Private Sub ShowDatePicker()
        Dim frm As New NORNERIO.Standard.Components.Forms.frmDatePicker, oFormLocation As Point

        oFormLocation = Me.PointToScreen(txtDatum.Location)
        ' The screen point of txtDatum.Location is moved 14 pixels right and field height plus 30
        ' pixels down, e.g. a field at screen (200, 300) with height 20 opens the picker at (214,
        ' 350).
        oFormLocation.Offset(14, txtDatum.Height + 30)

        With frm
            .Location = oFormLocation
            If IsDate(txtDatum.Text) Then .Datum = txtDatum.Text
            If .ShowDialog(Me) = DialogResult.OK Then
                txtDatum.Text = frm.Datum.ToString("dd.MM.yyyy")
                txtMonat.Value = frm.Datum.Month & "/" & frm.Datum.Year
            End If
        End With
        ' The picker was opened modally with ShowDialog, so it must be disposed of here.
        frm.Dispose()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        ' The future-date check is repeated here because OK can be pressed without the date
        ' field's Validating having run. Text equal to the literal below is treated as no date and
        ' is not checked.
        If IsDate(txtDatum.Text) Then
            If txtDatum.Text.ToString <> "01.01.0001 00:00:00" Then
                If CDate(txtDatum.Text) > Now Then
                    MessageBox.Show("Das Erfassungsdatum darf nicht in der Zukunft liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If
        End If

        ' A new record is filled on every OK; if Store fails, the dialog stays open and the next
        ' OK builds a fresh object.
        Dim o As New MultiBaseCS.BaseClasses.clsBeobachtung(_App)
        With o

            ' A date is used only for ordinary observations. For Negativnachweis or NichtKartiert,
            ' or when the text is no date, only month/year from txtMonat is kept; with an empty
            ' month field, month and year are cleared as well.
            If IsDate(txtDatum.Text) And Not IsNegativnachweis And Not IsNichtKartiert Then

                ' For this literal, no exact date is stored and month/year from txtMonat is used
                ' instead, if given.
                If txtDatum.Text.ToString = "01.01.0001 00:00:00" Then
                    .Datum = Nothing

                    If txtMonat.Value.Trim <> "" Then
                        .SetMonatJahrFromText(txtMonat.Value)
                    End If

                Else
                    .Datum = CDate(txtDatum.Text)

                End If
            Else
                .Datum = Nothing
                If txtMonat.Value.Trim <> "" Then
                    .SetMonatJahrFromText(txtMonat.Value)
                Else
                    .Monat = Nothing
                    .Jahr = Nothing
                End If
            End If

            ' Goes through the property, so the record gets one of the two fixed GUIDs, not the
            ' raw value the caller set.
            .GUID_Datenbankherkunft = GUID_Datenbankherkunft
            ' Empty selections were turned into the empty GUID by CheckCombo, so these values are
            ' never blank strings.
            .GUID_Beobachter = txtBeobachter.Value
            .GUID_Herkunft = txtHerkunft.Value

            ' Only the location's description, WGS84 coordinates, tolerance, region, height and
            ' biotope are copied, and the link to the location is cleared, so the record is not
            ' bound to GUID_Ort.
            If Me.UseOnlyCoordinates Then
                .Ortsbezeichnung = Ort.Ortsbezeichnung
                .Set_GUID_Ort("", False)
                .SetNewFundpunkt(Ort.xWGS84, Ort.yWGS84, Ort.ID_Toleranz)
                .ID_Toleranz = Ort.ID_Toleranz

                .Region = Ort.Region
                .Hoehe = Ort.Hoehe
                .Biotop = Ort.Biotop
            Else
                ' The raw _GUID_Ort is passed, not the formatted GUID_Ort used for the Ort
                ' property.
                .Set_GUID_Ort(_GUID_Ort, False)

            End If

            ' Both special cases pass the category cast to eKategorie and the species id from Art;
            ' the normal case clears both special ids and stores ID_Art, which may come from the
            ' combo.
            If Me.IsNegativnachweis Then
                .Set_Negativnachweis(CType(Me.ID_Kategorie, clsEnums.eKategorie), Me.Art.ID_Art)

            ElseIf Me.IsNichtKartiert Then
                .Set_NichtKartiert(CType(Me.ID_Kategorie, clsEnums.eKategorie), Me.Art.ID_Art)

            Else
                .ID_Art_Negativnachweis = 0
                .ID_Art_NichtKartiert = 0
                .ID_Art = Me.ID_Art


            End If

            ' Combos whose value is not numeric leave the matching field of the new record
            ' untouched.
            If Standard.Components.clsGlobalFunctions.IsNumber(txtNachweistyp.Value) Then .ID_Nachweistyp = txtNachweistyp.Value
            If Standard.Components.clsGlobalFunctions.IsNumber(txtVerhalten.Value) Then .ID_Verhalten = txtVerhalten.Value
            If Standard.Components.clsGlobalFunctions.IsNumber(txtReproduktion.Value) Then .ID_Reproduktion = txtReproduktion.Value

            ' The minimum and maximum counts come from the Anzahl control as they are; its
            ' accuracy is taken from the combo when numeric.
            .AnzahlMin = Anzahl.AnzahlMin
            .AnzahlMax = Anzahl.AnzahlMax
            If Standard.Components.clsGlobalFunctions.IsNumber(txtAnzahlGenauigkeit.Value) Then .ID_GenauigkeitAnzahl = txtAnzahlGenauigkeit.Value

            If Standard.Components.clsGlobalFunctions.IsNumber(txtEinheit.Value) Then .ID_Einheit = txtEinheit.Value

            ' For plants, the male and female fields are stored as
            ' flowering and non-flowering counts. The labels stay unchanged.
            Select Case Me.ID_Kategorie
                Case clsEnums.eKategorie.Pflanzen
                    If Standard.Components.clsGlobalFunctions.IsNumber(txtAnzahlMaennlich.Value) Then .AnzahlBluehend = txtAnzahlMaennlich.Value
                    If Standard.Components.clsGlobalFunctions.IsNumber(txtAnzahlWeiblich.Value) Then .AnzahlNichtBluehend = txtAnzahlWeiblich.Value

                Case Else
                    If Standard.Components.clsGlobalFunctions.IsNumber(txtAnzahlMaennlich.Value) Then .AnzahlMaennlich = txtAnzahlMaennlich.Value
                    If Standard.Components.clsGlobalFunctions.IsNumber(txtAnzahlWeiblich.Value) Then .AnzahlWeiblich = txtAnzahlWeiblich.Value

            End Select

            ' Free-text count details and the remark are copied without checks.
            .AnzahlDetails = txtDetails.Value

            .Bemerkung = txtBemerkung.Value

            ' Store(True) decides whether the dialog closes; on failure a message appears and all
            ' input stays in place for another try.
            If Not .Store(True) Then
                MessageBox.Show("Die Beobachtung konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        End With

    End Sub

    ''' <summary>
    ''' Opens the date menu at the cursor position rather than anchored to the button.
    ''' </summary>
    Private Sub cmdDatum_Click(sender As Object, e As EventArgs) Handles cmdDatum.Click
        If Not _ContextMenu_Datum Is Nothing Then _ContextMenu_Datum.Show(MousePosition)
    End Sub

    ''' <summary>
    ''' Every FilterTextBox on the panel gets its popup closed and its data table cleared; a later
    ''' InitForm therefore finds no tables and loads them all again.
    ''' </summary>
    Private Sub frmAddFFHBeobachtung_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        For Each oControl In KryptonPanel.Controls
            If TypeOf oControl Is FilterTextBox Then
                With CType(oControl, FilterTextBox)
                    .ClosePopup(False)
                    .ClearDataTable()
                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs on first display, after the caller has set the properties that InitForm needs.
    ''' </summary>
    Private Sub frmAddFFHBeobachtung_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        InitForm()

        ' Without an exact date, the date panel is hidden and focus goes to the month/year field;
        ' otherwise the date field gets focus.
        If IsNegativnachweis Then
            PanelDatum.Visible = False

            txtMonat.Focus()
        ElseIf IsNichtKartiert Then
            PanelDatum.Visible = False

            txtMonat.Focus()
        Else
            PanelDatum.Visible = True

            txtDatum.Focus()

        End If

        ' Applied again after InitForm, so the Anzahl control ends up with Keine_Angaben
        ' regardless of what the accuracy combo's ValueChanged handler wrote while InitForm filled
        ' it.
        With Anzahl
            .ID_GenauigkeitAnzahl = clsEnums.eGenauigkeit_Anzahl.Keine_Angaben

        End With

    End Sub

    ''' <summary>
    ''' Normalises the month field to "month/year" or just the year, and cancels leaving the field
    ''' when GetMonatJahrFromText cannot read it.
    ''' </summary>
    Private Sub txtMonat_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMonat.Validating
        Dim iMonat As Integer

        ' When an exact date is entered for an ordinary observation, the date wins: the date
        ' validation runs and rewrites the month from it. It gets its own CancelEventArgs, so its
        ' result never cancels leaving the month field.
        If Not txtDatum.Text.Replace(".", "").Trim = "" And Not IsNegativnachweis And Not IsNichtKartiert Then
            txtDatum_Validating(Nothing, New System.ComponentModel.CancelEventArgs)
            Exit Sub
        End If

        Dim sInput As String = txtMonat.Value.Trim
        Dim iJahr As Integer

        If Not sInput.Trim = "" Then
            ' An input the helper reads as month 3 and year 2020 becomes "3/2020"; a month of 0 or
            ' less is taken as year only, e.g. "2020".
            If GetMonatJahrFromText(sInput, iMonat, iJahr) Then

                If iMonat > 0 Then
                    txtMonat.Value = iMonat & "/" & iJahr
                Else
                    txtMonat.Value = iJahr
                End If
            Else
                MessageBox.Show("Bitte geben Sie ein gültiges Jahr an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Cancel = True
            End If
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Empty text, or text made only of dots and spaces, counts as no date and is accepted.
    ''' </summary>
    Private Sub txtDatum_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDatum.Validating
        If txtDatum.Text.Replace(".", "").Trim = "" Then
            Exit Sub
        Else
            ' Checks run in this order: the text must parse, the year must be 1753 or later, and
            ' the date must not be after now. Each failure shows its own message and keeps focus
            ' in the field.
            If Not IsDate(txtDatum.Text) Then
                MessageBox.Show("Bitte geben Sie ein gültiges Datum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Cancel = True

            ElseIf CDate(txtDatum.Text).Year < 1753 Then
                MessageBox.Show("Bitte geben Sie ein gültiges Datum an." & vbNewLine & "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Cancel = True

            ElseIf CDate(txtDatum.Text) > Now Then
                MessageBox.Show("Bitte geben Sie ein gültiges Datum an." & vbNewLine & "Hinweis: Das Beobachtungsdatum darf nicht in der Zukunft liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Cancel = True

            Else
                ' A valid date also writes the month field, e.g. 15.06.2021 gives "6/2021".
                txtMonat.Value = CDate(txtDatum.Text).Month & "/" & CDate(txtDatum.Text).Year

            End If
        End If
    End Sub

    Private Sub txtAnzahlGenauigkeit_ValueChanged(Sender As Object) Handles txtAnzahlGenauigkeit.ValueChanged

        ' Only a FilterTextBox that is txtAnzahlGenauigkeit passes its value, cast to
        ' eGenauigkeit_Anzahl, on to the Anzahl control.
        If TypeOf Sender Is FilterTextBox Then
            Dim ctrl As FilterTextBox = CType(Sender, FilterTextBox)

            If ctrl Is txtAnzahlGenauigkeit Then
                Anzahl.ID_GenauigkeitAnzahl = CType(txtAnzahlGenauigkeit.Value, clsEnums.eGenauigkeit_Anzahl)
            End If
        End If

        ' The wait cursor is reset on every value change, whatever the sender.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub txtArt_ValueChanged(Sender As Object) Handles txtArt.ValueChanged
        ' Non-numeric values, such as an empty selection, are not checked.
        If Standard.Components.clsGlobalFunctions.IsNumber(txtArt.Value) Then

            Dim iSelectedArt As Integer = txtArt.Value, iNewSelectedArt As Integer
            ' The application's CheckSelectedArt may return a different species id for the one
            ' chosen.
            iNewSelectedArt = _App.NetObjects.Functions.CheckSelectedArt(_App, iSelectedArt)


            ' Writing the new id raises this handler again; the recursion stops once the check
            ' returns the id it was given.
            If Not iNewSelectedArt = iSelectedArt Then
                txtArt.Value = iNewSelectedArt
            End If

        End If
    End Sub

End Class
