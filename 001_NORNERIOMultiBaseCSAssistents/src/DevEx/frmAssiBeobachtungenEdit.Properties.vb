' A wizard form for changing one field across many Beobachtungen: the data source (database,
' selected entries or active filter) is read from three option buttons, the field from cboField,
' and the new value from whichever input suits that field. FieldList maps the chosen field to a
' combo list, and NewValue uses it to pick its source control. A shared Map and a shared
' place-search form are fetched from, or first registered in, the Application.Objects registry. A
' lazily made clsBeobachtungenEdit is given the GUID list of the current source before each
' category or add-in query. The constructor needs Application set before InitForm, because
' InitForm reads its icons.
Imports DevExpress
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.MultiBaseCS.Tables

Namespace DevEx
Partial Public Class frmAssiBeobachtungenEdit
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Starts True, so going back in the wizard is allowed until the setter is called with False.
    ''' </summary>
    Private _DataSourceModusSelectEnabled As Boolean = True

    ''' <summary>
    ''' Ids of the three entries that CreateContextMenu adds to the date menu; each entry is
    ''' registered with its own id but with the same Menu_Clicked handler.
    ''' </summary>
    Private Const cMenu_Datum_Heute As Integer = 100001
    Private Const cMenu_Datum_Calender As Integer = 100002
    Private Const cMenu_Datum_Delete As Integer = 100003


    Public Property DataSourceModusSelectEnabled As Boolean
        Get
            Return _DataSourceModusSelectEnabled
        End Get
        Set(value As Boolean)
            _DataSourceModusSelectEnabled = value
            ' Reads the property after the backing field is assigned, so the wizard's back
            ' permission always matches the value just set.
            If DataSourceModusSelectEnabled = True Then
                Me.WizardControl.ZurueckErlaubt = True
            Else
                Me.WizardControl.ZurueckErlaubt = False
            End If
        End Set
    End Property

    Private ReadOnly Property Map As clsMap
        Get
            ' The Map is created once and shared through the registry; Result_RasterValueLength =
            ' 5 is only applied when this form creates it, so a Map registered earlier by other
            ' code keeps its own settings.
            If Application.Objects.Exists(clsApplication_Objects.eObjects.Map) = False Then
                Dim _Map As New clsMap
                With _Map
                    .Application = Application
                    .Result_RasterValueLength = 5
                End With
                Application.Objects.AddObject(clsApplication_Objects.eObjects.Map, _Map)

            End If
            Return Application.Objects.GetObject(clsApplication_Objects.eObjects.Map)
        End Get
    End Property

    ''' <summary>
    ''' The form is cached after the first lookup, but the filter and selection options below are
    ''' reapplied on every access, so anything another user of the shared form changed is
    ''' overwritten before this form uses it.
    ''' </summary>
    Private ReadOnly Property SearchOrte As frmSearchOrte
        Get
            If _frmSearchOrte Is Nothing Then
                If Application.Objects.Exists(clsApplication_Objects.eObjects.SearchOrt) = False Then
                    Dim NewForm As New frmSearchOrte(Application, "", "")
                    Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchOrt, NewForm)
                End If
                _frmSearchOrte = Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchOrt)
            End If
            With _frmSearchOrte
                .Include_Gliederung = False
                .Include_Regionen = False
                .Include_Ortstypen = False
                .Include_ID_Ortstypen_Set(0)
                .Filter_ID_Ortstypen_Set(0)
                .Filter_Ortstyp_Enabled = True
                .MultiSelect = False
                .ParentRegistryName = cRegistryName
                .IsShowVerknuepfungsmodus = False
            End With
            Return _frmSearchOrte
        End Get
    End Property

    ''' <summary>
    ''' ID_Kategorie is cast to eKategorie in FieldList to choose the species list for the
    ''' Negativnachweis and NichtKartiert columns.
    ''' </summary>
    Private Property ID_Kategorie As Integer
    Private Property ID_AddIn As Integer
    Private Property New_Fundpunkt As clsFundpunkt
    Private Property New_Raster As String = ""

    ''' <summary>
    ''' One instance per form, built on first use; GUID_Daten_ID_Kategorie and GUID_Daten_ID_Addin
    ''' reassign its GUID_Daten before every query.
    ''' </summary>
    Private ReadOnly Property BeobachtungenEdit As clsBeobachtungenEdit
        Get
            If _BeobachtungenEdit Is Nothing Then
                _BeobachtungenEdit = New clsBeobachtungenEdit(Application)
            End If
            Return _BeobachtungenEdit
        End Get
    End Property

    Public Property Application As clsApplication

    Property IsGroupModus As Boolean = False
    ''' <summary>
    ''' Gibt beim öffnen die Vorbelegung des zu ändernden Feldes als eEditDataField an
    ''' </summary>
    Public Property EditDataField_Init As eEditDataField
    ''' <summary>
    ''' One GUID list per data source; GUID_Daten_Work returns the one matching the checked option
    ''' button, and it is Nothing if that list was never set.
    ''' </summary>
    Public Property GUID_Daten_SelectedEntrys As List(Of String)
    Public Property GUID_Daten_DataBase As List(Of String)
    Public Property GUID_Daten_Filter As List(Of String)
    Private ReadOnly Property GUID_Daten_Work As List(Of String)
        Get
            ' Case Else covers ActiveFilter and any other mode, e.g. optFilter checked gives
            ' GUID_Daten_Filter.
            Select Case DataSourceModus
                Case clsEnums.eDataSourceMode.SelectedEntrys
                    Return GUID_Daten_SelectedEntrys
                Case clsEnums.eDataSourceMode.DataBase
                    Return GUID_Daten_DataBase
                Case Else
                    Return GUID_Daten_Filter
            End Select
        End Get
    End Property

    ''' <summary>
    ''' No own storage: the mode is the option-button state. The getter tests DataBase first, then
    ''' Selected, so when neither is checked the result is ActiveFilter; the setter also maps every
    ''' value except DataBase and SelectedEntrys to optFilter.
    ''' </summary>
    Public Property DataSourceModus As eDataSourceMode
        Get
            If optDataBase.Checked = True Then
                Return eDataSourceMode.DataBase
            ElseIf optSelected.Checked Then
                Return eDataSourceMode.SelectedEntrys
            Else
                Return eDataSourceMode.ActiveFilter
            End If
        End Get
        Set(value As eDataSourceMode)
            Select Case value
                Case eDataSourceMode.DataBase
                    optDataBase.Checked = True
                Case eDataSourceMode.SelectedEntrys
                    optSelected.Checked = True
                Case Else
                    optFilter.Checked = True
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Gibt das zu ändernde Feld als eEditDataField an
    ''' </summary>
    Private ReadOnly Property EditDataField As eEditDataField
        Get
            ' No selection or a non-numeric combo value gives None; otherwise the numeric value is
            ' converted to the enum directly.
            If IsNumber(cboField.Value) = False Then Return eEditDataField.None
            Return cboField.Value
        End Get
    End Property

    ''' <summary>
    ''' Because EditDataField yields None when nothing is chosen, an empty selection also falls to
    ''' Case Else and counts as numeric.
    ''' </summary>
    Private ReadOnly Property IsFieldNumeric As Boolean
        Get
            Select Case EditDataField
                ' Only the listed fields count as non-numeric. Every other field, including
                ' unbekannt, is treated as numeric.
                ' set aside: field not in this version's eEditDataField
                ' Case eEditDataField.Art_Sichtbestimmt_Lt, eEditDataField.Kartierungstemplate_Code, eEditDataField.ID_Personen, eEditDataField.Kartierungs_Nr, eEditDataField.Verantwortlich, eEditDataField.Objektname, eEditDataField.Gruppen_Nr, eEditDataField.Individuen_Anzahl_maximum, eEditDataField.Ortsangabe, eEditDataField.Genauigkeit_Seehoehe_Oben, eEditDataField.Genauigkeit_Seehoehe_Unten, eEditDataField.Position_lat, eEditDataField.Position_long, eEditDataField.Datum_Bis_unsicher, eEditDataField.GUID_Taxonomie, eEditDataField.Raster_BZ1, eEditDataField.GUID_Ort_Verwaltung, eEditDataField.Raster_TK25, eEditDataField.PositionInfo, eEditDataField.Geogen_Genauigkeit, eEditDataField.Taxonomie_ComName, eEditDataField.Einfuegen_am
                '     Return False
                Case eEditDataField.Datum, eEditDataField.Anzahl, eEditDataField.Bemerkung, eEditDataField.Ortsbezeichnung, eEditDataField.WeitereBeobachter, eEditDataField.Quelle,
                     eEditDataField.Merkmal, eEditDataField.Region, eEditDataField.AnzahlDetails, eEditDataField.GeprueftAm, eEditDataField.GeprueftInfo, eEditDataField.Beobachter, eEditDataField.Bestimmer, eEditDataField.GeprueftVon, eEditDataField.Atlas, eEditDataField.Herkunft, eEditDataField.Sammlung,
                     eEditDataField.Besitzer, eEditDataField.Ersteller, eEditDataField.MonatJahr
                    Return False
                Case Else
                    Return True
            End Select

        End Get
    End Property

    ''' <summary>
    ''' For GeprueftAll the change has three parts: NewValue carries the date, this property the
    ''' checker with null turned into "", and NewValueExt2 the info text; every other field returns
    ''' "" here.
    ''' </summary>
    Private ReadOnly Property NewValueExt As String
        Get
            Select Case EditDataField
                Case eEditDataField.GeprueftAll
                    Return NZ(txtGeprueft_GeprueftDurch.Value, "")
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the info box's Value as it is, without the null-to-"" step used in NewValueExt.
    ''' </summary>
    Private ReadOnly Property NewValueExt2 As String
        Get
            Select Case EditDataField
                Case eEditDataField.GeprueftAll
                    Return txtGeprueft_GeprueftInfo.Value
                Case Else
                    Return ""
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The source control depends on the chosen field. A field picked from a list (the species, a
    ''' reference field: FieldList) reads the filter text box, with null and the no-choice row becoming "". Remark and
    ''' Geprueft read their own inputs. Any other field reads the typed txtEingabe_Wert.
    ''' </summary>
    Private ReadOnly Property NewValue As String
        Get
            Select Case EditDataField

                Case eEditDataField.Bemerkung
                    Return txtEingabeBemerkung_Wert.Value

                ' set aside: field not in this version's eEditDataField
                ' Case eEditDataField.GUID_Taxonomie, eEditDataField.GUID_Ort_Verwaltung
                    ' The GUID is kept in the Tag, not in the displayed Value, and is normalised
                    ' by FormatGUID_Std before use.
                '     Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(CStr(txtEingabe_Wert.Tag))

                ' set aside: field not in this version's eEditDataField
                ' Case eEditDataField.Datum_Bis_unsicher
                '     Return txtEingabeBemerkung_Wert.Value

                Case eEditDataField.GeprueftAll
                    Return txtGeprueft_GeprueftAm.Value

                Case Else
                    ' A reference field's no-choice row ("- keine Auswahl -", key 0 or the empty GUID) is an empty value.
                    If FieldList <> 0 AndAlso txtFilterTextBox_Wert.ValueText = Application.NetObjects.ComboBoxDatasets.EmptyItemText Then Return ""
                    ' Example: Art always reads the filter box, even when FieldList is 0; a field
                    ' mapped to ID_Biotop gets BatBase_Biotope, which is non-zero, so it reads the
                    ' filter box too; a field with no list reads txtEingabe_Wert.
                    Return If(EditDataField = eEditDataField.Art OrElse FieldList <> 0, NZ(txtFilterTextBox_Wert.Value, ""), txtEingabe_Wert.Value)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The list of a reference field's values: the combo list named as the clsMemoryData list whose text
    ''' its change log stores (clsBeobachtungenEdit.StoreOfField), else named as its ID_ or GUID_ column
    ''' without that prefix, a BirdBase list as BirdBase_ and that name; for the columns whose list is named
    ''' otherwise the list their entry page takes; 0 for a field without one.
    ''' </summary>
    Private ReadOnly Property FieldList As clsComboBoxDatasets.eComboDatasetTyp
        Get
            ' Column starts empty and is only read after StoreOfField, which is what supplies the
            ' field's column name.
            Dim Column As String = "", List As clsComboBoxDatasets.eComboDatasetTyp
            Dim Memory As clsMemoryData.eMemoryDataType = clsBeobachtungenEdit.StoreOfField(EditDataField, Nothing, Column, "")
            ' Replace removes the prefixes anywhere in the name, e.g. "GUID_User" becomes "User";
            ' Name differs from Column only when a prefix was removed.
            Dim Name As String = Column.Replace("GUID_", "").Replace("ID_", "")
            ' These fixed mappings are checked before any name matching, so they win even when a
            ' same-named enum member exists.
            Select Case Column
                Case "ID_Biotop" : Return clsComboBoxDatasets.eComboDatasetTyp.BatBase_Biotope
                Case "ID_Traegerbaum" : Return clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume
                Case "GUID_User", "GUID_Creator" : Return clsComboBoxDatasets.eComboDatasetTyp.Benutzer
                Case "ID_AddIn" : Return clsComboBoxDatasets.eComboDatasetTyp.EditZusatzmodule
                Case "ID_Art_Negativnachweis", "ID_Art_NichtKartiert" : Return Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(CType(ID_Kategorie, clsEnums.eKategorie))
            End Select
            ' Tried in order: the memory store's enum name, then the stripped column name, then
            ' "BirdBase_" plus it, so for a column ID_X with no store, X wins over BirdBase_X;
            ' Enum.TryParse matches names case-sensitively here.
            If (Memory <> 0 AndAlso [Enum].TryParse(Memory.ToString, List)) OrElse (Name <> Column AndAlso ([Enum].TryParse(Name, List) OrElse [Enum].TryParse("BirdBase_" & Name, List))) Then Return List
            ' 0 means the field has no list, which makes NewValue read the typed value instead of
            ' the filter box.
            Return 0
        End Get
    End Property


    ''' <summary>
    ''' Gibt an oder setzt ob das felt zum EditDataField bearbeitet werden soll
    ''' </summary>
    Public Property EditDataField_Locked As Boolean
        Get
            ' Locking only makes cboField read-only; InitForm unlocks it on construction.
            Return cboField.IsReadOnly
        End Get
        Set(value As Boolean)
            cboField.IsReadOnly = value
        End Set
    End Property

    ''' <summary>
    ''' Each read first hands the current source's GUID list to the shared BeobachtungenEdit, so the
    ''' result follows whichever data source is checked at that moment and also changes that
    ''' instance's GUID_Daten.
    ''' </summary>
    Private ReadOnly Property GUID_Daten_ID_Kategorie As Integer
        Get
            Me.BeobachtungenEdit.GUID_Daten = GUID_Daten_Work
            Return Me.BeobachtungenEdit.Get_GUID_Daten_ID_Kategorie
        End Get
    End Property

    Private ReadOnly Property GUID_Daten_ID_Addin As List(Of eAddInType)
        Get
            Me.BeobachtungenEdit.GUID_Daten = GUID_Daten_Work
            Return Me.BeobachtungenEdit.Get_GUID_Daten_ID_AddIn
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent must come first because ZeilenhoehenSetzen and InitForm work on its
    ''' controls.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        InitializeComponent()
        ZeilenhoehenSetzen()
        Me.Application = Application
        InitForm()
    End Sub

    ''' <summary>
    ''' Pins each row to 29 px (MinSize equals MaxSize) with 3 px below; itemEingabeWert gets 30 px
    ''' and 1 px above, while widths keep their existing limits.
    ''' </summary>
    Private Sub ZeilenhoehenSetzen()
        For Each Item As XtraLayout.LayoutControlItem In {itemField, itemEingabeWert, itemFilterWert, itemGeprueftAm, itemGeprueftDurch, itemGeprueftInfo, itemFundpunktWert}
            Dim help As Integer = If(Item Is itemEingabeWert, 1, 0)
            Item.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, help, 3)
            Item.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
            Item.MinSize = New Size(Item.MinSize.Width, 29 + help)
            Item.MaxSize = New Size(Item.MaxSize.Width, 29 + help)
            Item.AppearanceItemCaption.Options.UseTextOptions = True
            Item.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Next
    End Sub

    ''' <summary>
    ''' Sets captions, unlocks the field combo, allows going back through
    ''' DataSourceModusSelectEnabled and builds the date context menu.
    ''' </summary>
    Private Sub InitForm()
        WizardControl.FertigText = "&Schließen"
        WizardControl.KopfsymbolSetzen(Application.NetObjects.RessourcenFiles.GetImage(eIcons32.etsPerson))
        Page_Datenquelle.Text = "Datenquelle"
        Page_Datenquelle.DescriptionText = "Legen Sie die Datenquelle für die zu ändernden Beobachtungen fest."
        grp_Datenquelle.Text = "Datenquelle festlegen"

        Page_NewData.Text = "Änderung"
        Page_NewData.DescriptionText = "Legen Sie die Änderung für die zu bearbeitenden Beobachtungen fest."
        grp_NewData.Text = "Änderungen festlegen"

        Page_Result.Text = "Verarbeitung"
        Page_Result.DescriptionText = "Starten Sie die Verarbeitung."
        grp_Result.Text = "Verarbeitung starten"

        EditDataField_Locked = False

        DataSourceModusSelectEnabled = True
        CreateContextMenu()

    End Sub

    Private Sub CreateContextMenu()
        _Menue = New clsContextMenu
        ' The date menu is attached only to the GeprueftAm box, the date part of a GeprueftAll
        ' change.
        _ContextMenu_Datum = _Menue.MenueAnlegen(txtGeprueft_GeprueftAm)
        _Menue.EintragAnlegen(_ContextMenu_Datum, cMenu_Datum_Heute, "Heute", Nothing, "Heutiges Datum verwenden", AddressOf Menu_Clicked)
        _Menue.EintragAnlegen(_ContextMenu_Datum, cMenu_Datum_Calender, "Kalender", Nothing, "Kalender...", AddressOf Menu_Clicked)
        _Menue.EintragAnlegen(_ContextMenu_Datum, cMenu_Datum_Delete, "Datum löschen", Nothing, "Datum löschen", AddressOf Menu_Clicked)
        txtGeprueft_GeprueftAm.ContextMenuDev = _ContextMenu_Datum
    End Sub

End Class
End Namespace
