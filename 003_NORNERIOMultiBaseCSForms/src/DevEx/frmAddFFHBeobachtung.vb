' Dialog that records one observation and stores it as a clsBeobachtung. The caller builds it with
' the application object, sets IDs, GUIDs and mode flags, then shows it. On Shown, InitForm resets
' the inputs and fills each FilterTextBox list through CheckCombo, which reuses or rebuilds the
' control's DataTable and makes sure the preset value is in it. The effective origin GUID decides
' whether the species is fixed and read-only or chosen from a list. OK checks date and month,
' copies every input into a new clsBeobachtung, stores it and closes with DialogResult.OK; closing
' empties all list tables.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Windows.Forms
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses


Namespace DevEx
Public Class frmAddFFHBeobachtung

#Region "Formfelder"

    Private Const cRegistryName As String = "Forms.frmAddFFHBeobachtung"
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmAddFFHBeobachtung"

#End Region

#Region "Attribut Felder"

    ''' <summary>
    ''' Starts as a fresh instance; the constructor replaces it with the caller's application
    ''' object, which all list, species and place lookups go through.
    ''' </summary>
    Private _App As New clsApplication
    ''' <summary>
    ''' Cached species object for Art; it is rebuilt whenever its ID no longer matches ID_Art.
    ''' </summary>
    Private _Art As clsArt = Nothing
    ''' <summary>
    ''' Cached place object for Ort; it is rebuilt whenever its GUID no longer matches GUID_Ort.
    ''' </summary>
    Private _Ort As clsOrt = Nothing
    ''' <summary>
    ''' 0 means no species was set by the caller; the ID_Art getter then falls back to the number
    ''' chosen in txtArt.
    ''' </summary>
    Private _ID_Art As Integer = 0
    Private _GUID_Ort As String = ""
    Private _GUID_Beobachter As String = ""
    Private _GUID_Datenbankherkunft As String = ""

#End Region

#Region "Attribute"


    ''' <summary>
    ''' When True, OK copies name, coordinates, tolerance, region, height and biotope from Ort into
    ''' the observation and clears its place GUID, instead of linking the observation to _GUID_Ort.
    ''' </summary>
    Public Property UseOnlyCoordinates As Boolean = False
    ''' <summary>
    ''' Filled by the ID_Art setter from the species. CheckCombo uses it to load and tag
    ''' category-dependent lists, and OK uses it to choose flowering or male/female counts.
    ''' </summary>
    Public Property ID_Kategorie As Integer = 0
    ''' <summary>
    ''' Negative-evidence mode: hides the date, prefixes the species text and stores through
    ''' Set_Negativnachweis. Every branch tests it before IsNichtKartiert, so it wins if both flags
    ''' are True.
    ''' </summary>
    Public Property IsNegativnachweis As Boolean = False
    ''' <summary>
    ''' Not-mapped mode: same hidden date and month-only dating as IsNegativnachweis, but stores
    ''' through Set_NichtKartiert.
    ''' </summary>
    Public Property IsNichtKartiert As Boolean = False


#End Region

#Region "GUIDs fixed"

    ''' <summary>
    ''' The setter keeps the raw text; the getter returns it normalised by FormatGUID_Std. InitForm
    ''' passes the raw field to the observer list.
    ''' </summary>
    Public Property GUID_Beobachter As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(Value As String)
            _GUID_Beobachter = Value
        End Set
    End Property

    ''' <summary>
    ''' Resolves to one of only two fixed GUIDs. The D794… value comes back only when that exact
    ''' GUID was set and a species ID is known; anything else, including an empty or unrelated
    ''' value, yields 51E6…. Example: D794… set but ID_Art = 0 with txtArt empty gives 51E6….
    ''' </summary>
    Public Property GUID_Datenbankherkunft As String
        Get
            If Not Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Datenbankherkunft, "{D794C535-0683-41AC-9D8B-5CB0D41686B0}") Then
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std("{51E6A9E7-2EA6-4BF1-B10A-1EF7900C5AD4}")
            Else
                ' A fixed-species origin without any species falls back to the other origin, so
                ' InitForm then shows a selectable species list.
                If ID_Art = 0 Then
                    Return Standard.Components.clsGlobalFunctions.FormatGUID_Std("{51E6A9E7-2EA6-4BF1-B10A-1EF7900C5AD4}")
                End If
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std("{D794C535-0683-41AC-9D8B-5CB0D41686B0}")
            End If
        End Get
        Set(Value As String)
            _GUID_Datenbankherkunft = Value
        End Set
    End Property

#End Region

#Region "Properties"

    ''' <summary>
    ''' Normalised on read. OK passes the raw _GUID_Ort to Set_GUID_Ort, while Ort compares with
    ''' this formatted value.
    ''' </summary>
    Public Property GUID_Ort As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(Value As String)
            _GUID_Ort = Value
        End Set
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(Value As clsApplication)
            _App = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter prefers the caller's ID. Only when _ID_Art is 0 does it use the numeric value of
    ''' txtArt; for example, _ID_Art = 0 and txtArt.Value = "1234" returns 1234. The setter acts
    ''' only on a real change. Because the backing field is written first, the Art read below builds
    ''' the species for the new ID and copies its category into ID_Kategorie. Assigning the same ID
    ''' again leaves ID_Kategorie untouched.
    ''' </summary>
    Public Property ID_Art As Integer
        Get
            If _ID_Art = 0 And Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then
                Return CInt(txtArt.Value)
            Else
                Return _ID_Art
            End If
        End Get
        Set(Value As Integer)
            If _ID_Art <> Value Then
                _ID_Art = Value
                ID_Kategorie = Art.ID_Kategorie
            End If
        End Set
    End Property

#End Region

#Region "Read-Only Properties"


    ''' <summary>
    ''' Builds the species object lazily from _App and ID_Art. It builds a new one when the cached
    ''' ID differs, so it follows changes made in txtArt while _ID_Art is 0.
    ''' </summary>
    Public ReadOnly Property Art As clsArt
        Get
            If _Art Is Nothing Then
                _Art = New clsArt(_App, ID_Art)
            Else
                If _Art.ID_Art <> ID_Art Then
                    _Art = New clsArt(_App, ID_Art)
                End If
            End If
            Return _Art
        End Get
    End Property

    ''' <summary>
    ''' Builds the place object lazily from GUID_Ort. GUID_Equal is used for the comparison, so a
    ''' cached object with the same GUID in another format is kept.
    ''' </summary>
    Public ReadOnly Property Ort As clsOrt
        Get
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, GUID_Ort, False)
            Else
                If Not Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort, _Ort.GUID_Ort) Then
                    _Ort = New clsOrt(_App, GUID_Ort, False)
                End If
            End If
            Return _Ort
        End Get
    End Property

    Private Sub CreateContextMenu()

        Dim comp As New clsControls

    End Sub

    ''' <summary>
    ''' Closes the popup of every FilterTextBox that is a direct child of LayoutMain; controls
    ''' nested deeper are not visited.
    ''' </summary>
    Public Sub CloseCombos()
        For Each combo As Control In LayoutMain.Controls
            If TypeOf combo Is Standard.Controls.DevEx.FilterTextBox Then
                Dim myCombo As Standard.Controls.DevEx.FilterTextBox = combo
                myCombo.ClosePopup(False)
            End If
        Next
    End Sub

#End Region

#Region "Init"

    ''' <summary>
    ''' InitializeComponent runs first so the designer controls exist before any later code touches
    ''' them.
    ''' </summary>
    Public Sub New(Application As clsApplication)

        InitializeComponent()

        _App = Application
        CreateContextMenu()

    End Sub

    ''' <summary>
    ''' Runs from the Shown handler, so properties set by the caller after construction are already
    ''' in effect. It clears the free-text and count inputs and loads every list with a neutral
    ''' preset. It then picks fixed-species or selectable-species mode from the effective origin
    ''' GUID.
    ''' </summary>
    Private Sub InitForm()

        With txtArt
            .ClearStyles()
            ' Rows whose ID_TaxaStatus is 1 are drawn struck through, and rows with 2 in italics.
            .AddStyle("ID_TaxaStatus", 1, Nothing, FontStyle.Strikeout)
            .AddStyle("ID_TaxaStatus", 2, Nothing, FontStyle.Italic)
        End With

        txtDatum.EditValue = Nothing
        txtDetails.Value = ""

        txtMonat.Value = ""
        txtAnzahlMaennlich.Value = ""
        txtAnzahlWeiblich.Value = ""
        txtBemerkung.Value = ""

        With Anzahl
            ' Empty nullable integers, so the count control starts with no minimum and no maximum.
            .AnzahlMin = New Integer?
            .AnzahlMax = New Integer?
            .ID_GenauigkeitAnzahl = clsEnums.eGenauigkeit_Anzahl.unbekannt
        End With

        ' An empty preset; CheckCombo turns it into a default-constructed Guid string before
        ' loading the origin list.
        CheckCombo(txtHerkunft, "")

        ' "0" is the preset value for these ID-based lists; CheckCombo adds it to the table if the
        ' list lacks it.
        CheckCombo(txtReproduktion, "0")
        CheckCombo(txtNachweistyp, "0")
        CheckCombo(txtVerhalten, "0")
        CheckCombo(txtEinheit, "0")

        ' The enum is cast to its numeric value and passed as text, because list values are
        ' compared as strings.
        CheckCombo(txtAnzahlGenauigkeit, CInt(clsEnums.eGenauigkeit_Anzahl.unbekannt).ToString)

        ' Uses the raw backing field; CheckCombo replaces a blank value with a formatted default
        ' Guid.
        CheckCombo(txtBeobachter, _GUID_Beobachter)

        ' Both sides go through FormatGUID_Std, so the string match does not depend on case or
        ' brace style.
        Select Case Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Datenbankherkunft)

            Case Standard.Components.clsGlobalFunctions.FormatGUID_Std("{D794C535-0683-41AC-9D8B-5CB0D41686B0}")

                ' In fixed-species mode the list is dropped and the control only shows the
                ' scientific name with author, so the value holds display text, not an ID. This
                ' branch reads the _Art field directly, which is filled once something has read
                ' the Art property, for example the ID_Art setter.
                txtArt.ClearDataTable()

                If IsNegativnachweis Then
                    Me.Text = "Negativnachweis erfassen"
                    txtArt.Value = "Negativnachweis: " & _Art.Art_Wissenschaftlich_Autor
                ElseIf IsNichtKartiert Then
                    Me.Text = "Nicht kartierte Art erfassen"
                    txtArt.Value = "Nicht kartierte Art: " & _Art.Art_Wissenschaftlich_Autor
                Else
                    Me.Text = "FFH-Feinmonitoring Beobachtung erfassen"
                    txtArt.Value = _Art.Art_Wissenschaftlich_Autor
                End If

                ' The species cannot be changed here; ID_Art keeps returning _ID_Art.
                txtArt.IsReadOnly = True

            Case Else 'Beibeobachtung

                ' Loads the species list for the current ID_Kategorie with "0" as the preset, so
                ' the user picks the species.
                CheckCombo(txtArt, "0")
                Me.Text = "Beibeobachtung erfassen"

                txtArt.IsReadOnly = False

        End Select

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Prepares one list control, chosen by reference identity; any control not handled below is
    ''' left untouched. Every block follows the same steps. First it drops a table that no longer
    ''' fits, because the category changed or the data left the cache. Next it builds a strict table
    ''' bound to the parent form, or clears the values added earlier. It then adds sValue if the
    ''' table lacks it, refreshes when the control asks, and finally assigns sValue.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)

        Dim Headers As New List(Of String)

        Dim MemberFieldname As String = ""
        Dim DisplayFieldname As String = ""
        Dim DataSetTyp As clsComboBoxDatasets.eComboDatasetTyp

        If Control Is txtArt Then

            ' The species list keeps its category in Tag as a string and compares it as a string.
            ' The other category lists store and compare an integer.
            Dim ControlID_Kategorie As String = CStr(ID_Kategorie)

            If txtArt.DataTable IsNot Nothing Then
                If txtArt.Tag.ToString <> ControlID_Kategorie Then
                    txtArt.ClearDataTable()
                End If
            End If

            MemberFieldname = "Art_User_Display"

            ' ID_Parent lives on the shared ComboBoxDatasets object and is reset to 0 before the
            ' species table is requested.
            _App.NetObjects.ComboBoxDatasets.ID_Parent = 0
            DisplayFieldname = ""

            ' The dataset type depends on the category, so the value member below is looked up for
            ' the same type.
            DataSetTyp = _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(CType(ID_Kategorie, clsEnums.eKategorie))

            If txtArt.DataTable Is Nothing Then

                Headers.Clear()
                Headers.Add(MemberFieldname)

                With txtArt
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.strict
                    .OwnerForm = Me.ParentForm

                    ' Builds the table once, with "Art_User_Display" as the only visible column
                    ' and display member.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(DataSetTyp, True, ID_Kategorie, Nothing, DisplayFieldname, ""), MemberFieldname, _App.NetObjects.ComboBoxDatasets.ValueMember(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(CType(ID_Kategorie, clsEnums.eKategorie))), Headers)
                End With

            Else

                Headers.Clear()
                Headers.Add(MemberFieldname)
                ' On reuse the table stays, and only the visible column list is set again before
                ' earlier added values are cleared.
                txtArt.VisibleColumns = Headers

                With txtArt
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, DataSetTyp)
                End With

            End If

            If txtArt.DisplayMember <> MemberFieldname Then txtArt.DisplayMember = MemberFieldname
            ' Adds the preset when the loaded data lacks it, for example "0", so the value
            ' assigned below is present in the table.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtArt.DataTable, DataSetTyp, sValue) Then
                With txtArt
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, DataSetTyp, sValue)
                End With
            End If

            With txtArt
                ' Records which category the table was built for, so the next call can detect a
                ' category change and rebuild.
                .Tag = ControlID_Kategorie
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With


        End If

        'Beobachter
        If Control Is txtBeobachter Then

            ' A blank observer becomes a formatted default-constructed Guid, so the list always
            ' receives a GUID-shaped value.
            If sValue.Trim = "" Then
                sValue = Standard.Components.clsGlobalFunctions.FormatGUID_Std((New System.Guid).ToString)
            End If

            ' Unlike the category lists, this table is not rebuilt on a category change, only when
            ' it is missing or its dataset is no longer cached.
            If (txtBeobachter.DataTable Is Nothing) Or (Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.User)) Then
                Headers.Clear()
                Headers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.User))

                With txtBeobachter
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.strict
                    .OwnerForm = Me.ParentForm

                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.User, True, ID_Kategorie, Nothing, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.User), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.User), Headers)
                End With

            Else
                With txtBeobachter
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.User)
                End With

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.User, sValue) Then
                With txtBeobachter
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.User, sValue)
                End With
            End If

            With txtBeobachter
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If


        'Herkunft
        If Control Is txtHerkunft Then

            ' Same blank-to-default-Guid rule as for the observer.
            If sValue.Trim = "" Then
                sValue = Standard.Components.clsGlobalFunctions.FormatGUID_Std((New System.Guid).ToString)
            End If

            ' Rebuilt only when missing or no longer cached, as with the observer list.
            If (txtHerkunft.DataTable Is Nothing) Or (Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)) Then
                Headers.Clear()
                Headers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))

                With txtHerkunft
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.strict
                    .OwnerForm = Me.ParentForm

                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True, ID_Kategorie, Nothing, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), Headers)
                End With

            Else
                With txtHerkunft
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
                End With

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) Then
                With txtHerkunft
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue)
                End With
            End If

            With txtHerkunft
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If


        'Nachweistyp
        If Control Is txtNachweistyp Then

            If txtNachweistyp.DataTable IsNot Nothing Then
                ' Tag holds the integer category stored below. A different category discards the
                ' table so the rows for the new one are loaded.
                If Not CInt(txtNachweistyp.Tag) = ID_Kategorie Then
                    txtNachweistyp.ClearDataTable()
                End If
            End If

            If txtNachweistyp.DataTable Is Nothing Then

                'DataTable
                Headers.Clear()
                Headers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp))

                With txtNachweistyp
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.strict
                    .OwnerForm = Me.ParentForm

                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, True, ID_Kategorie, Nothing, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp), Headers)
                End With
            Else
                With txtNachweistyp
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp)
                End With
            End If


            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sValue) Then
                With txtNachweistyp
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sValue)
                End With
            End If

            With txtNachweistyp
                .Tag = ID_Kategorie
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If


        'Verhalten
        If Control Is txtVerhalten Then

            If txtVerhalten.DataTable IsNot Nothing Then
                If Not CInt(txtVerhalten.Tag) = ID_Kategorie Then
                    txtVerhalten.ClearDataTable()
                End If
            End If

            If txtVerhalten.DataTable Is Nothing Then

                'DataTable
                Headers.Clear()
                Headers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten))

                With txtVerhalten
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.strict
                    .OwnerForm = Me.ParentForm

                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verhalten, True, ID_Kategorie, Nothing, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten), Headers)
                End With
            Else
                With txtVerhalten
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten)
                End With
            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue) Then
                With txtVerhalten
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue)
                End With
            End If

            With txtVerhalten
                .Tag = ID_Kategorie
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If


        'Reproduktion
        If Control Is txtReproduktion Then

            If txtReproduktion.DataTable IsNot Nothing Then
                If Not CInt(txtReproduktion.Tag) = ID_Kategorie Then
                    txtReproduktion.ClearDataTable()
                End If
            End If

            If txtReproduktion.DataTable Is Nothing Then

                'DataTable
                Headers.Clear()
                Headers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion))

                With txtReproduktion
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.strict
                    .OwnerForm = Me.ParentForm

                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, True, ID_Kategorie, Nothing, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion), Headers)
                End With
            Else
                With txtReproduktion
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion)
                End With
            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue) Then
                With txtReproduktion
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue)
                End With
            End If

            With txtReproduktion
                .Tag = ID_Kategorie
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If


        'Einheit
        If Control Is txtEinheit Then

            If txtEinheit.DataTable IsNot Nothing Then
                If Not CInt(txtEinheit.Tag) = ID_Kategorie Then
                    txtEinheit.ClearDataTable()
                End If
            End If

            If txtEinheit.DataTable Is Nothing Then

                'DataTable
                Headers.Clear()
                Headers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit))

                With txtEinheit
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.strict
                    .OwnerForm = Me.ParentForm

                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Einheit, True, ID_Kategorie, Nothing, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit), Headers)
                End With
            Else
                With txtEinheit
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit)
                End With
            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue) Then
                With txtEinheit
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue)
                End With
            End If

            With txtEinheit
                .Tag = ID_Kategorie
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If


        'Genauigkeit
        If Control Is txtAnzahlGenauigkeit Then

            ' The accuracy list is rebuilt whenever its dataset is not cached, whatever the
            ' category.
            If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.AnzahlGenauigkeit) Then
                txtAnzahlGenauigkeit.ClearDataTable()
            End If

            If txtAnzahlGenauigkeit.DataTable Is Nothing Then

                'DataTable
                Headers.Clear()
                Headers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AnzahlGenauigkeit))

                With txtAnzahlGenauigkeit
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.strict
                    .OwnerForm = Me.ParentForm

                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.AnzahlGenauigkeit, True, ID_Kategorie, Nothing, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AnzahlGenauigkeit), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.AnzahlGenauigkeit), Headers)
                End With
            Else
                With txtAnzahlGenauigkeit
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.AnzahlGenauigkeit)
                End With
            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAnzahlGenauigkeit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.AnzahlGenauigkeit, sValue) Then
                With txtAnzahlGenauigkeit
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.AnzahlGenauigkeit, sValue)
                End With
            End If

            With txtAnzahlGenauigkeit
                .Tag = ID_Kategorie
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If

    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Leaves without creating anything; FormClosing still clears the list tables.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks the dates and then fills a new observation. The form stays open with a message on any
    ''' rejection or store failure, and closes with OK only after Store succeeds.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        ' A date after Now is rejected again here, as well as in txtDatum_Validating, before
        ' anything is stored.
        If txtDatum.EditValue IsNot Nothing Then
            If txtDatum.DateTime <> Date.MinValue Then
                If txtDatum.DateTime > Now Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Erfassungsdatum in der Zukunft", "Das Erfassungsdatum darf nicht in der Zukunft liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If
        End If

        ' Either a real date or a month/year text is required; an empty or MinValue date with a
        ' blank month stops the save.
        If (txtDatum.EditValue Is Nothing OrElse txtDatum.DateTime = Date.MinValue) AndAlso txtMonat.Value.Trim = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Datum angegeben", "Bitte geben Sie ein Datum oder Monat und Jahr an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            txtDatum.Focus()
            Exit Sub
        End If

        ' The observation is stored through the application object passed in at construction.
        Dim ffhBeobachtung As New clsBeobachtung(_App)

        With ffhBeobachtung

            ' The exact date is used only in normal mode. In negative or not-mapped mode any date
            ' is ignored and only the month text counts. Example: IsNegativnachweis with a date
            ' and "5/2020" in the month box gives Datum Nothing and month/year parsed from
            ' "5/2020".
            If txtDatum.EditValue IsNot Nothing And Not IsNegativnachweis And Not IsNichtKartiert Then
                If txtDatum.DateTime = Date.MinValue Then
                    .Datum = Nothing
                    If txtMonat.Value.Trim <> "" Then
                        .SetMonatJahrFromText(txtMonat.Value)
                    End If
                Else
                    .Datum = txtDatum.DateTime
                End If
            Else
                .Datum = Nothing
                If txtMonat.Value.Trim <> "" Then
                    .SetMonatJahrFromText(txtMonat.Value)
                Else
                    ' Reached only in the negative and not-mapped modes with a blank month text,
                    ' so the observation gets no date part at all.
                    .Monat = Nothing
                    .Jahr = Nothing
                End If
            End If

            ' Takes the resolved getter value, so only one of the two fixed origin GUIDs is ever
            ' stored.
            .GUID_Datenbankherkunft = GUID_Datenbankherkunft
            ' NZ turns a missing list value into "", so the observation never receives Nothing
            ' here.
            .GUID_Beobachter = Standard.Components.clsGlobalFunctions.NZ(txtBeobachter.Value, "")
            .GUID_Herkunft = Standard.Components.clsGlobalFunctions.NZ(txtHerkunft.Value, "")

            If UseOnlyCoordinates Then
                .Ortsbezeichnung = Ort.Ortsbezeichnung
                .Set_GUID_Ort("", False)
                ' The new find point takes the place's WGS84 coordinates and its tolerance, cast
                ' to the tolerance enum.
                .SetNewFundpunkt(Ort.xWGS84, Ort.yWGS84, CType(Ort.ID_Toleranz, clsEnums.eToleranz))
                .ID_Toleranz = Ort.ID_Toleranz
                .Region = Ort.Region
                .Hoehe = Ort.Hoehe
                .Biotop = Ort.Biotop
            Else
                ' Links to the place by the unformatted GUID the caller supplied.
                .Set_GUID_Ort(_GUID_Ort, False)
            End If

            ' Each special mode passes the category and species to its own setter. In normal mode
            ' both special IDs are zeroed and the plain species ID is set.
            If IsNegativnachweis Then
                .Set_Negativnachweis(ID_Kategorie, Art.ID_Art)
            ElseIf IsNichtKartiert Then
                .Set_NichtKartiert(ID_Kategorie, Art.ID_Art)
            Else
                .ID_Art_Negativnachweis = 0
                .ID_Art_NichtKartiert = 0
                .ID_Art = ID_Art
            End If

            ' Optional lists: a non-numeric value, such as display text, leaves the observation's
            ' own default in place.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtNachweistyp.Value) Then .ID_Nachweistyp = txtNachweistyp.Value
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtVerhalten.Value) Then .ID_Verhalten = txtVerhalten.Value
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtReproduktion.Value) Then .ID_Reproduktion = txtReproduktion.Value

            ' Counts come from the dedicated count control, which InitForm resets to empty.
            .AnzahlMin = Anzahl.AnzahlMin
            .AnzahlMax = Anzahl.AnzahlMax
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlGenauigkeit.Value) Then .ID_GenauigkeitAnzahl = txtAnzahlGenauigkeit.Value

            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtEinheit.Value) Then .ID_Einheit = txtEinheit.Value

            ' Plants and mosses reuse the two count boxes as flowering and non-flowering counts.
            ' For example, Moose with "12" in txtAnzahlMaennlich stores AnzahlBluehend = 12. Every
            ' other category stores male and female counts.
            Select Case ID_Kategorie

                Case clsEnums.eKategorie.Pflanzen, clsEnums.eKategorie.Moose

                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlMaennlich.Value) Then .AnzahlBluehend = CInt(txtAnzahlMaennlich.Value)
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlWeiblich.Value) Then .AnzahlNichtBluehend = CInt(txtAnzahlWeiblich.Value)

                Case Else

                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlMaennlich.Value) Then .AnzahlMaennlich = CInt(txtAnzahlMaennlich.Value)
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlWeiblich.Value) Then .AnzahlWeiblich = CInt(txtAnzahlWeiblich.Value)

            End Select

            .AnzahlDetails = Standard.Components.clsGlobalFunctions.NZ(txtDetails.Value, "")

            .Bemerkung = Standard.Components.clsGlobalFunctions.NZ(txtBemerkung.Value, "")

            ' Store(True) returning False keeps the dialog open, so the user can correct the input
            ' and retry.
            If Not .Store(True) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung nicht gespeichert", "Die Beobachtung konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Me.DialogResult = DialogResult.OK
            Close()

        End With

    End Sub

    ''' <summary>
    ''' Closes every popup and empties the tables of FilterTextBox controls directly inside
    ''' LayoutMain. CheckCombo then rebuilds each list from scratch if InitForm runs again.
    ''' </summary>
    Private Sub frmAddFFHBeobachtung_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        For Each combo As Control In LayoutMain.Controls
            If TypeOf combo Is Standard.Controls.DevEx.FilterTextBox Then

                Dim myCombo As Standard.Controls.DevEx.FilterTextBox = combo

                myCombo.ClosePopup(False)
                myCombo.ClearDataTable()

            End If
        Next

    End Sub

    ''' <summary>
    ''' InitForm runs here rather than in the constructor, so the mode flags and IDs the caller sets
    ''' before showing are honoured.
    ''' </summary>
    Private Sub frmAddFFHBeobachtung_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        InitForm()

        ' Both special modes hide the date field and put the focus on the month box, matching OK,
        ' which ignores the date in those modes.
        If IsNegativnachweis Then
            itemDatum.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            txtMonat.Focus()
        ElseIf IsNichtKartiert Then
            itemDatum.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            txtMonat.Focus()
        Else
            itemDatum.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            txtDatum.Focus()
        End If

        ' Set again after InitForm, so the count control ends on "unknown" accuracy whatever the
        ' list's ValueChanged did meanwhile.
        Anzahl.ID_GenauigkeitAnzahl = clsEnums.eGenauigkeit_Anzahl.unbekannt
    End Sub

    ''' <summary>
    ''' In normal mode with a date present, the date validator is run instead. It shows its own
    ''' messages and rewrites the month box from the date; its Cancel flag is not read here.
    ''' Otherwise the text is parsed and written back as "Monat/Jahr", or as the bare year when the
    ''' parsed month is 0. For example, Monat = 0 and Jahr = 2019 gives "2019".
    ''' </summary>
    Private Sub txtMonat_Validating(sender As Object, e As CancelEventArgs) Handles txtMonat.Validating
        Dim Monat As Integer
        Dim Jahr As Integer

        If txtDatum.EditValue IsNot Nothing And Not IsNegativnachweis And Not IsNichtKartiert Then
            Call txtDatum_Validating(Nothing, New CancelEventArgs)

        Else
            Dim sValue As String = txtMonat.Value.Trim

            If sValue.Trim <> "" Then
                If BaseClasses.clsGlobalFunctions.GetMonatJahrFromText(sValue, Monat, Jahr) Then
                    If Monat > 0 Then
                        txtMonat.Value = Monat & "/" & Jahr
                    Else
                        txtMonat.Value = Jahr
                    End If
                Else
                    ' Text that cannot be parsed keeps the focus in the month box through
                    ' e.Cancel.
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Jahr", "Bitte geben Sie ein gültiges Jahr an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                End If
            Else
            End If
        End If

    End Sub

    ''' <summary>
    ''' Accepts a date only from 1753 up to now. A valid date also fills the month box; for example,
    ''' 15 March 2021 writes "3/2021", so month and date stay consistent.
    ''' </summary>
    Private Sub txtDatum_Validating(sender As Object, e As CancelEventArgs) Handles txtDatum.Validating
        If txtDatum.EditValue IsNot Nothing Then

            If txtDatum.EditValue Is Nothing Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Datum", "Bitte geben Sie ein gültiges Datum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                e.Cancel = True
                Exit Sub
            End If

            If txtDatum.DateTime.Year < 1753 Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Datum", "Bitte geben Sie ein gültiges Datum an." & vbNewLine & "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                e.Cancel = True
                Exit Sub
            End If

            If txtDatum.DateTime > Now Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Datum", "Bitte geben Sie ein gültiges Datum an." & vbNewLine & "Hinweis: Das Beobachtungsdatum darf nicht in der Zukunft liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                e.Cancel = True
                Exit Sub
            End If

            txtMonat.Value = txtDatum.DateTime.Month & "/" & txtDatum.DateTime.Year

        End If
    End Sub

    ''' <summary>
    ''' Passes the chosen accuracy to the count control as an integer, then resets the wait cursor.
    ''' </summary>
    Private Sub txtAnzahlGenauigkeit_ValueChanged(Sender As Object) Handles txtAnzahlGenauigkeit.ValueChanged
        If TypeOf Sender Is Standard.Controls.DevEx.FilterTextBox Then
            Dim control As Standard.Controls.DevEx.FilterTextBox = CType(Sender, Standard.Controls.DevEx.FilterTextBox)

            If control Is txtAnzahlGenauigkeit Then
                Anzahl.ID_GenauigkeitAnzahl = CInt(txtAnzahlGenauigkeit.Value)
            End If
        End If

        UseWaitCursor = False
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Lets CheckSelectedArt substitute another species ID for the one picked and writes it back.
    ''' That write raises this event again, and the loop ends once the returned ID equals the one
    ''' passed in.
    ''' </summary>
    Private Sub txtArt_ValueChanged(Sender As Object) Handles txtArt.ValueChanged

        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then
            Dim ControllerValue As Integer = CInt(txtArt.Value)
            Dim sysValue As Integer = _App.NetObjects.Functions.CheckSelectedArt(_App, ControllerValue)
            If sysValue <> ControllerValue Then
                txtArt.Value = CStr(sysValue)
            End If
        End If

    End Sub

#End Region

End Class
End Namespace
