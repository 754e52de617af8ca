Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraVerticalGrid.Events
Imports DevExpress.XtraVerticalGrid.Rows

Namespace DevEx
''' <summary>
''' Grid that shows one record of a one-row DataTable. Rows are either added through AddRow or
''' created from SelectedObject, and in the second case edits are written back to that object.
''' </summary>
<System.ComponentModel.ToolboxItem(True)>
<DesignerCategory("Code")>
Public Class PropertyGrid
    Inherits VGridControl


#Region "Konstruktor"
    Public Sub New()
        ' The grid shows one record, row 0 of _Data, and every value access indexes Rows(0). This
        ' row must exist before the DataSource is set, and ClearRows adds it again after clearing.
        _Data.Rows.Add(_Data.NewRow())

        DataSource = _Data
        LayoutStyle = LayoutViewStyle.SingleRecordView

        AccessibleRole = AccessibleRole.Table
        AccessibleName = "Eigenschaften"

        OptionsView.ShowFocusedFrame = True
        OptionsView.ShowCollapseButtons = True
        OptionsView.ShowRootLevelIndent = False
        OptionsView.LevelIndent = 0
        OptionsView.CategoryLevelIndentStyle = CategoryLevelIndentStyle.Blocks
        OptionsView.AllowReadOnlyRowAppearance = DefaultBoolean.False
        OptionsView.AutoScaleBands = True
        Appearance.RecordValue.TextOptions.HAlignment = HorzAlignment.Near
        ' Taken before any row is measured, so that OnFontChanged can restart the automatic row
        ' height from this value.
        _MinRowAutoHeightDefault = OptionsView.MinRowAutoHeight

        OptionsFilter.AllowFilter = False
        ShowButtonMode = ShowButtonModeEnum.ShowAlways

        OptionsBehavior.ResizeRowHeaders = True
        OptionsBehavior.Editable = True
        OptionsBehavior.CopyToClipboardWithRowHeaders = False
        OptionsBehavior.UseTabKey = False
        OptionsMenu.EnableContextMenu = True

        ' Every handler added here is removed again in Dispose.
        AddHandler MouseDoubleClick, AddressOf Handler_MouseDoubleClick
        AddHandler KeyDown, AddressOf Handler_KeyDown
        AddHandler KeyPress, AddressOf Handler_KeyPress
        AddHandler CellValueChanged, AddressOf Handler_CellValueChanged
        AddHandler CustomDrawRowHeaderCell, AddressOf Handler_CustomDrawRowHeaderCell
        AddHandler PopupMenuShowing, AddressOf Handler_PopupMenuShowing
        AddHandler RowHeaderWidthChanged, AddressOf Handler_RowHeaderWidthChanged
    End Sub
#End Region

#Region "Eigenschaften hinzufügen ohne Bindung an Objekt"
    ' Interne Kopien der hinzugefügten Zeilen
    Private ReadOnly _Rows As New List(Of EditorRow)

    ' Für die Zeilen erzeugte Repositoryitems
    Private ReadOnly _Editoren As New List(Of RepositoryItem)

    ' Datentabelle das die Wertspalten enthält, eine Zeile und n Spalten
    Private ReadOnly _Data As New DataTable("PropertyGridValues")

    ''' <summary>
    ''' Fügt eine Zeile ein
    ''' </summary>
    Public Function AddRow(ByVal Caption As String,
                           ByVal Value As Object,
                           Optional ByVal IsReadOnly As Boolean = True,
                           Optional ByVal Category As String = "",
                           Optional ByVal Description As String = "",
                           Optional ByVal Visible As Boolean = True) As EditorRow

        Return AddRow(Caption, Value, ePropertyGridEditor.Text, IsReadOnly, Category, Description, Visible)

    End Function

    ''' <summary>
    ''' Fügt eine Zeile ein
    ''' </summary>
    Public Function AddRow(ByVal Caption As String,
                           ByVal Value As Object,
                           ByVal Editor As ePropertyGridEditor,
                           Optional ByVal IsReadOnly As Boolean = True,
                           Optional ByVal Category As String = "",
                           Optional ByVal Description As String = "",
                           Optional ByVal Visible As Boolean = True) As EditorRow

        Dim Row As New EditorRow
        Dim DataFieldName As String = BuildFieldName(Caption)

        AddValueColumn(DataFieldName, Value)

        ' Hyperlinks und Aktionsknöpfe werden auch bei Verweisen ohne eigene
        ' Bearbeitung konfiguriert, denn sie brauchen im Wertbereich eine Aktion
        Dim MitAktion As Boolean = Editor = ePropertyGridEditor.HyperLink OrElse
                                   Editor = ePropertyGridEditor.Button

        With Row.Properties
            .Caption = Caption
            .FieldName = DataFieldName
            ' Button and HyperLink rows stay enabled even when added as read-only, so their button
            ' can still be clicked. Their text cannot be typed because the editor uses
            ' DisableTextEditor. A read-only Text row ends up with ReadOnly True and AllowEdit
            ' False.
            .ReadOnly = IsReadOnly AndAlso Not MitAktion
            .AllowEdit = If(Not IsReadOnly, True, MitAktion)
            .ToolTip = Description
            .RowEdit = BuildRowEditor(Editor)
            ' Barrierefreiheit: Inhalt der Zeile ohne Bindung an Objekt
            .AccessibleName = Caption
            .AccessibleDescription = BuildAccessibleDescription(Value, Category, Description, IsReadOnly)
            .AccessibleRole = AccessibleRole.Row
        End With

        Row.Visible = Visible
        Row.Name = DataFieldName
        AddToCategory(Row, Category)

        _Rows.Add(Row)

        ' Aufteilung nur einmal pro Durchlauf der Nachrichtenschleife anfordern
        If Not _AufteilungAngefordert AndAlso IsHandleCreated AndAlso Not IsDisposed Then
            _AufteilungAngefordert = True
            BeginInvoke(New MethodInvoker(Sub()
                                              _AufteilungAngefordert = False
                                              TeileZurHaelfte()
                                          End Sub))
        End If

        Return Row

    End Function
#End Region

#Region "Eigenschaften hinzufügen ohne Bindung an Objekt / Wert setzen / lesen"
    ''' <summary>
    ''' Setzt den Wert einer Zeile
    ''' </summary>
    Public Sub SetRowValue(ByVal Row As EditorRow, ByVal Value As Object)
        If Row Is Nothing Then Exit Sub
        ' Rows not created by AddRow, or dropped by ClearRows, have no column and are ignored.
        If Not _Data.Columns.Contains(Row.Properties.FieldName) Then Exit Sub

        If Value Is Nothing Then
            ' A DataTable cell cannot hold Nothing, so DBNull stands for empty. GetRowValue turns
            ' it back into Nothing.
            _Data.Rows(0).Item(Row.Properties.FieldName) = DBNull.Value
        Else
            _Data.Rows(0).Item(Row.Properties.FieldName) = Value
        End If

        ' Barrierefreiheit: Inhalt der Zeile aktualisieren
        RefreshAccessibleDescription(Row)
    End Sub

    ''' <summary>
    ''' Liest den Wert einer Zeile
    ''' </summary>
    Public Function GetRowValue(ByVal Row As EditorRow) As Object
        If Row Is Nothing Then Return Nothing
        If Not _Data.Columns.Contains(Row.Properties.FieldName) Then Return Nothing

        Dim Result As Object = _Data.Rows(0).Item(Row.Properties.FieldName)

        If Result Is DBNull.Value Then
            Return Nothing
        Else
            Return Result
        End If
    End Function

    ''' <summary>
    ''' Aktualisiert die Accessible-Description einer zuvor hinzugefügten Zeile
    ''' </summary>
    Private Sub RefreshAccessibleDescription(ByVal Row As EditorRow)
        If Row Is Nothing Then Return
        Dim Category As String = ""
        If Row.ParentRow IsNot Nothing Then Category = Row.ParentRow.Properties.Caption

        ' For Button and HyperLink rows ReadOnly is False even when added read-only, so their
        ' description never says "schreibgeschützt".
        Row.Properties.AccessibleDescription = BuildAccessibleDescription(GetRowValue(Row), Category,
                                               Row.Properties.ToolTip, Row.Properties.ReadOnly.GetValueOrDefault())
    End Sub
#End Region

#Region "hinzugefügte Zeilen abfragen"
    ''' <summary>
    ''' Wenn keine Bindung an Objekt stattfindet, kann hier in einer Schleife alle eigenen
    ''' Changed-Events isoliert behandelt werden.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property ValueRows As List(Of EditorRow)
        Get
            ' A copy, so callers cannot change the internal list.
            Return New List(Of EditorRow)(_Rows)
        End Get
    End Property

    ''' <summary>
    ''' Abfrage der Gruppe einer Zeile
    ''' </summary>
    Public Function GetCategory(ByVal Row As DevExpress.XtraVerticalGrid.Rows.BaseRow) As String
        If Row Is Nothing Then Return ""
        If Row.ParentRow Is Nothing Then Return ""
        Return If(Row.ParentRow.Properties.Caption, "")
    End Function

    ''' <summary>
    ''' Abfrage der Beschriftung einer Zeile
    ''' </summary>
    Public Function GetCaption(ByVal Row As DevExpress.XtraVerticalGrid.Rows.BaseRow) As String
        If Row Is Nothing Then Return ""
        Return If(Row.Properties.Caption, "")
    End Function
#End Region

#Region "Eigenschaften hinzufügen in vordefinierte Gruppe"
    ' Liste der erzeugten Gruppen
    Private ReadOnly _Categories As New Dictionary(Of String, CategoryRow)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Abfrage der angelegten Gruppen-Namen
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property CategoryNames As List(Of String)
        Get
            Return New List(Of String)(_Categories.Keys)
        End Get
    End Property

    ''' <summary>
    ''' Liefert den Aufklappstatus einer bereits vorhandenen Gruppe.
    ''' </summary>
    ''' <param name="Category">Name der Gruppe.</param>
    ''' <returns>True, wenn die Gruppe aufgeklappt ist.</returns>
    ''' <remarks>Existiert die Gruppe nicht, wird aufgeklappt geliefert.</remarks>
    Public Function IsCategoryExpanded(ByVal Category As String) As Boolean
        Dim CategoryRow As CategoryRow = Nothing
        ' A missing or blank category has no group and therefore reports expanded.
        If Not _Categories.TryGetValue(If(Category, ""), CategoryRow) Then Return True
        Return CategoryRow.Expanded
    End Function

    ''' <summary>
    ''' Klappt eine bereits vorhandene Gruppe auf oder zu.
    ''' </summary>
    ''' <param name="Category">Name der Gruppe.</param>
    ''' <param name="Expanded">Zielstatus.</param>
    ''' <returns>True, wenn die Gruppe existiert und der Status gesetzt wurde.</returns>
    ''' <remarks>Die Gruppe wird nicht angelegt. Soll das Zuklappen über das Anlegen
    ''' hinaus wirken, ist nach dem letzten AddRow ein ExpandAll abzusetzen.</remarks>
    Public Function SetCategoryExpanded(ByVal Category As String, ByVal Expanded As Boolean) As Boolean
        Dim CategoryRow As CategoryRow = Nothing
        If Not _Categories.TryGetValue(If(Category, ""), CategoryRow) Then Return False
        CategoryRow.Expanded = Expanded
        Return True
    End Function

    ''' <summary>
    ''' Fügt eine Zeile in die Gruppe ein, legt die Gruppe bei Bedarf an.
    ''' Ohne Gruppe wird die Zeile auf oberster Ebene eingefügt.
    ''' </summary>
    Private Sub AddToCategory(ByVal Row As EditorRow, ByVal Category As String)
        ' A category of only spaces puts the row at the top level, so it never becomes a group
        ' key.
        If Category Is Nothing OrElse Category.Trim() = "" Then
            Rows.Add(Row)
        Else
            Dim Gruppe As CategoryRow = Nothing
            If Not _Categories.TryGetValue(Category, Gruppe) Then
                Gruppe = New CategoryRow(Category)
                Gruppe.Properties.AccessibleName = Category
                Gruppe.Properties.AccessibleRole = AccessibleRole.Grouping
                Gruppe.Expanded = True
                Rows.Add(Gruppe)
                _Categories.Add(Category, Gruppe)
            End If
            Gruppe.ChildRows.Add(Row)
        End If
    End Sub
#End Region

#Region "Alle Zeilen löschen"
    ''' <summary>
    ''' Löscht alle Zeilen zusammen mit Daten und Bindungsinformationen
    ''' </summary>
    Public Sub ClearRows()
        ' Row 0 is added again at the end so that value access by index stays valid. The chosen
        ' value width is kept, so refilling keeps the current split.
        Rows.Clear()
        For Each Editor As RepositoryItem In _Editoren
            RepositoryItems.Remove(Editor)
            Editor.Dispose()
        Next
        _Editoren.Clear()
        _Rows.Clear()
        _Categories.Clear()
        _Data.Rows.Clear()
        _Data.Columns.Clear()
        _Data.Rows.Add(_Data.NewRow())
        _Descriptors.Clear()
        _GemeldeteHoehe = -1
        _Inhaltshoehe = 0
    End Sub
#End Region

#Region "Eigenschaften Anzeigen und bearbeiten, Variante mit Bindung an Objekt"
    ' Objekt dessen Eigenschaften angezeigt werden
    Private _SelectedObject As Object = Nothing

    ' Optionale Liste auszublendender Eigenschaften
    Private _HiddenProperties As String() = Nothing

    ' Zuordnung von Zeilen zu ihren Eigenschaften
    Private ReadOnly _Descriptors As New Dictionary(Of String, PropertyDescriptor)(StringComparer.OrdinalIgnoreCase)

    ' Muster, um Änderungen beim Binden zu unterdrücken
    Private _BindetGerade As Boolean = False

    ''' <summary>Das Objekt dessen Eigenschaften angezeigt und direkt bearbeitbar sind</summary>
    <Browsable(False),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedObject As Object
        Get
            Return _SelectedObject
        End Get
        Set(ByVal value As Object)
            _SelectedObject = value
            BindeObjekt()
        End Set
    End Property

    ''' <summary>Optionale Liste auszublendender Eigenschaften, Groß- und Kleinschreibung wird nicht unterschieden</summary>
    <Browsable(False),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property HiddenProperties As String()
        Get
            Return _HiddenProperties
        End Get
        Set(ByVal value As String())
            _HiddenProperties = value
            If _SelectedObject IsNot Nothing Then BindeObjekt()
        End Set
    End Property

    ''' <summary>
    ''' Bindet das ausgewählte Objekt und stellt die Eigenschaften dar, die angezeigt werden sollen
    ''' </summary>
    Private Sub BindeObjekt()
        ' Setting Nothing therefore empties the grid.
        ClearRows()
        If _SelectedObject Is Nothing Then Exit Sub

        ' Suppresses write-back in Handler_CellValueChanged while the object's values are loaded
        ' into rows. Without it, a change event raised during binding would write the display
        ' value back into the object.
        _BindetGerade = True
        Try
            Dim Eigenschaften As PropertyDescriptorCollection = TypeDescriptor.GetProperties(_SelectedObject)

            For Each Eigenschaft As PropertyDescriptor In Eigenschaften
                If Not Eigenschaft.IsBrowsable Then Continue For

                ' Eigenschaft ausblenden?
                If IstVersteckt(Eigenschaft.Name) Then Continue For

                ' Editor passend zum Datentyp wählen
                Dim Editor As ePropertyGridEditor = EditorFuerTyp(Eigenschaft)

                ' Zeile hinzufügen
                Dim Row As EditorRow = AddRow(Eigenschaft.DisplayName,
                                              AnzeigewertFuer(Eigenschaft, Editor),
                                              Editor,
                                              Eigenschaft.IsReadOnly,
                                              Eigenschaft.Category,
                                              Eigenschaft.Description,
                                              True)

                ' Beziehung zwischen Zeile und Eigenschaft merken
                _Descriptors(Row.Properties.FieldName) = Eigenschaft

                ' Liste der Auswahlwerte füllen
                If Editor = ePropertyGridEditor.ComboBox Then FuelleAuswahl(Row, Eigenschaft)
            Next
        Finally
            _BindetGerade = False
        End Try
    End Sub

    ''' <summary>
    ''' Bindung und Darstellung aller Eigenschaften des aktuellen Objekts auffrischen
    ''' </summary>
    Public Overrides Sub Refresh()

        ' The flag also prevents re-entry when Refresh is called during binding.
        If _SelectedObject IsNot Nothing AndAlso Not _BindetGerade Then
            _BindetGerade = True
            Try
                ' Für jede bisher angelegte Zeile die aktuellen Werte binden
                Dim Eigenschaft As PropertyDescriptor = Nothing
                For Each Row As EditorRow In _Rows
                    If Not _Descriptors.TryGetValue(Row.Properties.FieldName, Eigenschaft) Then Continue For
                    ' Writes into the existing column, whose type was set by the value at bind
                    ' time (String if that value was Nothing). Properties that were added or
                    ' removed since binding need SelectedObject to be set again.
                    SetRowValue(Row, AnzeigewertFuer(Eigenschaft, EditorFuerTyp(Eigenschaft)))
                Next
            Finally
                _BindetGerade = False
            End Try
        End If

        MyBase.Refresh()
    End Sub

    ''' <summary>
    ''' In HiddenProperties bezeichnete Eigenschaften zu verbergen?
    ''' </summary>
    Private Function IstVersteckt(ByVal Name As String) As Boolean
        If _HiddenProperties Is Nothing Then Return False
        For Each Bezeichner As String In _HiddenProperties
            If String.Equals(Bezeichner, Name, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Ermittelt den Editor für einen Eigenschaftstyp
    ''' </summary>
    Private Function EditorFuerTyp(ByVal Eigenschaft As PropertyDescriptor) As ePropertyGridEditor
        Dim Typ As Type = Eigenschaft.PropertyType
        ' Unwrapping Nullable lets, for example, Integer? get a SpinEdit and Boolean? a CheckBox.
        If Typ.IsGenericType AndAlso Typ.GetGenericTypeDefinition() Is GetType(Nullable(Of )) Then Typ = Nullable.GetUnderlyingType(Typ)

        ' Spezialbehandlung für einige Datentypen, andernfalls Standardeditor
        If Typ Is GetType(Boolean) Then Return ePropertyGridEditor.CheckBox
        If Typ Is GetType(Date) Then Return ePropertyGridEditor.DateEdit
        If Typ Is GetType(Color) Then Return ePropertyGridEditor.ColorPick
        If Typ Is GetType(Font) Then Return ePropertyGridEditor.FontEdit
        If Typ.IsEnum Then Return ePropertyGridEditor.ComboBox
        If Typ Is GetType(Integer) OrElse
           Typ Is GetType(Long) OrElse
           Typ Is GetType(Short) OrElse
           Typ Is GetType(Double) OrElse
           Typ Is GetType(Single) OrElse
           Typ Is GetType(Decimal) Then Return ePropertyGridEditor.SpinEdit
        If Typ Is GetType(String) Then Return ePropertyGridEditor.Text
        ' Alle anderen Typen: schreibgeschützter Wertetext
        Return ePropertyGridEditor.Wertetext
    End Function

    ''' <summary>
    ''' Wert abfragen in zur Anzeige geeigneter Form (Konvertierung des Objektwertes in Text)
    ''' </summary>
    Private Function AnzeigewertFuer(ByVal Eigenschaft As PropertyDescriptor, ByVal Editor As ePropertyGridEditor) As Object
        Dim Wert As Object = Nothing
        Try
            ' A getter that throws shows as an empty value instead of aborting the bind.
            Wert = Eigenschaft.GetValue(_SelectedObject)
        Catch ex As Exception
            Return Nothing
        End Try

        If Wert Is Nothing Then
            Return Nothing

        ElseIf Editor = ePropertyGridEditor.FontEdit AndAlso TypeOf (Wert) Is Font Then
            ' For example, 8.25 point bold gives "<name>, 8,25 pt, fett" under a German culture,
            ' since sizes use up to two decimals in the current culture.
            Return SchriftAlsText(DirectCast(Wert, Font))

        Else
            Select Case Editor
                ' ComboBox rows store the converter text that matches the list built in
                ' FuelleAuswahl. SchreibeZurueck converts that text back.
                Case ePropertyGridEditor.ComboBox, ePropertyGridEditor.FontEdit, ePropertyGridEditor.Wertetext
                    Try
                        Return Eigenschaft.Converter.ConvertToString(Wert)
                    Catch ex As Exception
                        Return Wert.ToString()
                    End Try
                Case Else
                    Return Wert
            End Select
        End If
    End Function

    ''' <summary>
    ''' Füllt die Liste auswählbarer Werte für eine ComboBox-Zeile
    ''' </summary>
    Private Sub FuelleAuswahl(ByVal Zeile As EditorRow, ByVal Eigenschaft As PropertyDescriptor)

        Dim RepositorySelection As RepositoryItemComboBox = TryCast(Zeile.Properties.RowEdit, RepositoryItemComboBox)
        If RepositorySelection Is Nothing Then Exit Sub

        ' Only listed values can be chosen. The list is rebuilt on every bind.
        RepositorySelection.TextEditStyle = TextEditStyles.DisableTextEditor
        RepositorySelection.Items.Clear()

        If Eigenschaft.Converter Is Nothing Then Exit Sub
        If Not Eigenschaft.Converter.GetStandardValuesSupported() Then Exit Sub

        Dim Values As ICollection = Eigenschaft.Converter.GetStandardValues()
        If Values Is Nothing Then Exit Sub

        For Each Wert As Object In Values
            Try
                RepositorySelection.Items.Add(Eigenschaft.Converter.ConvertToString(Wert))
            Catch ex As Exception
                RepositorySelection.Items.Add(Wert.ToString())
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Editierten Wert einer Zeile am Objekt zurück speichern
    ''' </summary>
    Private Sub SchreibeZurueck(ByVal Zeile As EditorRow)
        Dim Eigenschaft As PropertyDescriptor = Nothing

        If _SelectedObject Is Nothing Then Exit Sub
        If Zeile Is Nothing Then Exit Sub
        If Not _Descriptors.TryGetValue(Zeile.Properties.FieldName, Eigenschaft) Then Exit Sub
        If Eigenschaft.IsReadOnly Then Exit Sub
        ' Font rows hold descriptive text that the converter cannot parse back. They are written
        ' only through the font dialog in Handler_SchriftWaehlen.
        If EditorFuerTyp(Eigenschaft) = ePropertyGridEditor.FontEdit Then Exit Sub

        Dim Wert As Object = GetRowValue(Zeile)
        Try
            ' Checked in this order: empty sets Nothing, then a value the property type can take
            ' is assigned directly, and anything else goes through the property's converter. For
            ' example, the ComboBox text of an enum is turned back into the enum value.
            If Wert Is Nothing OrElse Wert Is DBNull.Value Then
                Eigenschaft.SetValue(_SelectedObject, Nothing)
            ElseIf Eigenschaft.PropertyType.IsAssignableFrom(Wert.GetType()) Then
                Eigenschaft.SetValue(_SelectedObject, Wert)
            Else
                Eigenschaft.SetValue(_SelectedObject, Eigenschaft.Converter.ConvertFrom(Wert))
            End If
        Catch ex As Exception
            ' Wert ungültig: Anzeige auf den Wert des Objekts zurücksetzen
            SetRowValue(Zeile, AnzeigewertFuer(Eigenschaft, EditorFuerTyp(Eigenschaft)))
        End Try
    End Sub

    ''' <summary>
    ''' Stellt eine Schrift textlich dar
    ''' </summary>
    Private Shared Function SchriftAlsText(ByVal Schrift As Font) As String
        Dim Beschreibung As New List(Of String)
        Beschreibung.Add(Schrift.Name)
        Beschreibung.Add(Schrift.SizeInPoints.ToString("0.##", Globalization.CultureInfo.CurrentCulture) & " pt")

        With Beschreibung
            If Schrift.Bold Then .Add("fett")
            If Schrift.Italic Then .Add("kursiv")
            If Schrift.Underline Then .Add("unterstrichen")
            If Schrift.Strikeout Then .Add("durchgestrichen")
        End With

        Return String.Join(", ", Beschreibung)
    End Function
#End Region

#Region "Farbe anzeigen (Eigenschaftstyp Color mit Eigenschaftstyp ColorPickEdit)"
    Private Sub Handler_FarbeAnzeigen(ByVal sender As Object, ByVal e As CustomDisplayTextEventArgs)
        If Not TypeOf (e.Value) Is Color Then Exit Sub
        Dim Farbe As Color = DirectCast(e.Value, Color)
        If Farbe.IsEmpty() Then Exit Sub
        ' Example: red 255, green 0, blue 0 shows "RGB 255, 0, 0", and alpha is not shown.
        ' Color.Empty keeps the editor's own text because it is the automatic color.
        e.DisplayText = $"RGB {Farbe.R}, {Farbe.G}, {Farbe.B}"
    End Sub
#End Region

#Region "Schrift wählen (Eigenschaftstyp Schriftart mit Repositorytyp ButtonEdit und Editor FontEdit)"
    Private Sub Handler_SchriftWaehlen(ByVal sender As Object, ByVal e As ButtonPressedEventArgs)
        Dim Zeile As EditorRow = TryCast(FocusedRow, EditorRow)
        Dim Eigenschaft As PropertyDescriptor = Nothing

        If Zeile Is Nothing Then Exit Sub
        If _SelectedObject Is Nothing Then Exit Sub
        If Not _Descriptors.TryGetValue(Zeile.Properties.FieldName, Eigenschaft) Then Exit Sub
        If Eigenschaft.IsReadOnly Then Exit Sub

        ' Cancel leaves the object unchanged. On OK the font is set directly on the object, and
        ' the row then shows its descriptive text.
        Using Dlg As New FontDialog
            Dim Vorschlag As Font = TryCast(Eigenschaft.GetValue(_SelectedObject), Font)
            If Vorschlag IsNot Nothing Then Dlg.Font = Vorschlag
            If Dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Eigenschaft.SetValue(_SelectedObject, Dlg.Font)

            SetRowValue(Zeile, AnzeigewertFuer(Eigenschaft, ePropertyGridEditor.FontEdit))
        End Using
    End Sub
#End Region

#Region "Grafische Darstellung"
    ' Höchste Zeile für Messung der Zeilenhöhe
    Private _MaxRowHeight As Integer = 0

    ' Standard der Mindestzeilenhöhe
    Private _MinRowAutoHeightDefault As Integer = 0

    ' Kleinster oberer Rand der gezeichneten Zeilenköpfe
    Private _RandOben As Integer = -1

    ' Muster, um bei Teilung der Spalten Seiteneffekte zu unterdrücken
    Private _TeiltGerade As Boolean = False

    ' Letzte gemeldete benötigte Höhe und interner Höhenvorschlag
    Private _GemeldeteHoehe As Integer = -1
    Private _Inhaltshoehe As Integer = 0

    ' Begrenzung der Häufigkeit von Aufteilung der horizontalen Fläche
    Private _AufteilungAngefordert As Boolean = False

    ' Ist eine Maustaste gedrückt?
    Private _MausGedrueckt As Boolean = False

    ' Zeichensequenz zur Suche einer Zeile und Zeitpunkt der letzten Eingabe
    Private _SearchPrefix As String = ""
    Private _SearchPrefixTick As Integer = 0

    ' Ist eine Nachmessung der Höhe angefordert?
    Private _MessungAngefordert As Boolean = False

    ' Auswahl des Benutzers behandeln: hier auf Häufigkeit achten!
    Private Sub Handler_RowHeaderWidthChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Set while TeileZurHaelfte assigns RecordWidth. This keeps the split's own width change
        ' from being treated as a new request.
        If _TeiltGerade Then Exit Sub

        ' A width change while a mouse button is down counts as the user dragging the splitter.
        ' The new value width is kept and the automatic split is switched off.
        If _MausGedrueckt Then
            ' Benutzer wählt eine Aufteilung
            _HeaderWidthAutomatisch = False
            _RecordWidthGewuenscht = RecordWidth
            Exit Sub
        End If

        ' Benötigt das Steuerelement eine automatische Korrektur?
        If Not IsHandleCreated OrElse IsDisposed() Then Exit Sub
        ' Any other width change reapplies the desired value width after the current message is
        ' handled.
        BeginInvoke(New MethodInvoker(AddressOf TeileZurHaelfte))
    End Sub

    ''' <summary>
    ''' Misst beim Zeichnen der Zeilenköpfe den oberen Rand und die höchste Zeile
    ''' und passt die Mindestzeilenhöhe daran an
    ''' </summary>
    Private Sub Handler_CustomDrawRowHeaderCell(ByVal sender As Object, ByVal e As CustomDrawRowHeaderCellEventArgs)

        ' Oberen Rand für das Steuerelement merken
        RandMerken(e.Bounds.Top)

        ' Nur höhere Zeilen sind von Interesse
        If e.Bounds.Height <= _MaxRowHeight Then Exit Sub

        ' Maximum neu festlegen
        _MaxRowHeight = e.Bounds.Height

        ' Muss die min-Zeilenhöhe neu festgelegt werden?
        If OptionsView.MinRowAutoHeight >= _MaxRowHeight Then Exit Sub
        If Not IsHandleCreated Then Exit Sub
        ' Applied after the paint pass instead of inside the draw event. _MaxRowHeight only grows
        ' until the font changes.
        BeginInvoke(New MethodInvoker(AddressOf ApplyMinRowHeight))
    End Sub

    ''' <summary>
    ''' Merkt den kleinsten oberen Rand der gezeichneten Zeilenköpfe und fordert
    ''' eine Nachmessung der Höhe an
    ''' </summary>
    Private Sub RandMerken(ByVal Oben As Integer)

        ' Keeps the smallest non-negative top edge, where -1 means not yet measured.
        ' GewuenschteHoehe uses it only when it is above 0.
        If Oben >= 0 AndAlso (_RandOben < 0 OrElse Oben < _RandOben) Then
            _RandOben = Oben
        End If

        MessungAnfordern()
    End Sub

    ''' <summary>
    ''' Je nach Anzahl der Eigenschaften wird beim Zeichnen sehr oft angefordert.
    ''' Die Messung wird deshalb nur einmal in die Nachrichtenschleife gestellt.
    ''' </summary>
    Private Sub MessungAnfordern()
        ' Painting calls this for every header cell, so only one measurement is pending at a time.
        If _MessungAngefordert Then Exit Sub
        If Not IsHandleCreated OrElse IsDisposed() Then Exit Sub
        _MessungAngefordert = True
        BeginInvoke(New MethodInvoker(AddressOf HoeheNachmessen))
    End Sub

    ''' <summary>Höhe vorschlagen:
    ''' Ist eine Scrollleiste sichtbar, wird die aktuelle Höhe um den verdeckten Bereich
    ''' erhöht und als Höhe des Inhalts gemerkt.</summary>
    Private Sub HoeheNachmessen()
        ' Cleared first so that later paint passes can request a new measurement.
        _MessungAngefordert = False
        If IsDisposed() Then Exit Sub

        Dim Verbleib As Integer = FehlenderPlatz()
        ' Example: a Height of 200 with 60 hidden by the scrollbar suggests 260. A smaller result
        ' never lowers an earlier suggestion.
        If Verbleib > 0 AndAlso Height + Verbleib > _Inhaltshoehe Then
            _Inhaltshoehe = Height + Verbleib
        End If

        ' Geänderte benötigte Höhe melden
        HoeheMelden()
    End Sub

    ''' <summary>
    ''' Liefert den durch eine sichtbare Scrollleiste verdeckten Bereich, sonst 0.
    ''' </summary>
    Private Function FehlenderPlatz() As Integer
        Dim Scrollbar As DevExpress.XtraEditors.VScrollBar
        For Each Element As Control In Controls
            Scrollbar = TryCast(Element, DevExpress.XtraEditors.VScrollBar)
            If Scrollbar Is Nothing Then Continue For
            If Not Scrollbar.Visible Then Continue For

            ' The part of the scroll range outside the visible page. With Maximum 29 and
            ' LargeChange 20, this gives 10.
            Dim Ueberstand As Integer = Scrollbar.Maximum + 1 - Scrollbar.LargeChange
            If Ueberstand > 0 Then Return Ueberstand
        Next

        Return 0
    End Function

    ''' <summary>
    ''' Wenn eine neue benötigte Höhe gemeldet wurde, wird das Event ausgelöst
    ''' </summary>
    Private Sub HoeheMelden()
        If IsDisposed Then Exit Sub
        Dim GewuenschteHoehe As Integer = Me.GewuenschteHoehe
        ' The event fires only when the value changes. _GemeldeteHoehe = -1 after ClearRows or a
        ' font change forces the next report.
        If GewuenschteHoehe = _GemeldeteHoehe Then Exit Sub
        _GemeldeteHoehe = GewuenschteHoehe
        RaiseEvent GewuenschteHoeheGeaendert(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Mindestzeilenhöhe auf die höchste gemessene Zeile anheben
    ''' </summary>
    Private Sub ApplyMinRowHeight()
        If IsDisposed Then Exit Sub
        If OptionsView.MinRowAutoHeight >= _MaxRowHeight Then Exit Sub
        OptionsView.MinRowAutoHeight = _MaxRowHeight
        HoeheMelden()
    End Sub

    ''' <summary>
    ''' Nach einer Schriftänderung werden die Messwerte zurückgesetzt und die
    ''' Mindestzeilenhöhe auf den Standard gestellt.
    ''' </summary>
    Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
        MyBase.OnFontChanged(e)

        ' Während der Freigabe nichts mehr umstellen
        If IsDisposed OrElse Disposing Then Exit Sub

        ' Änderung nur erforderlich, wenn ein Standard erfasst wurde
        If _MinRowAutoHeightDefault <= 0 Then Exit Sub

        ' Zurücksetzen, damit die Schrift neu vermessen werden kann
        _MaxRowHeight = 0
        _RandOben = -1
        ' -1 ensures the height is reported again after remeasuring, even if it ends up the same.
        _GemeldeteHoehe = -1
        _Inhaltshoehe = 0

        ' Standard wiederherstellen, um die automatische Berechnung neu zu starten
        OptionsView.MinRowAutoHeight = _MinRowAutoHeightDefault
    End Sub
#End Region

#Region "Events weiterleiten, in erster Linie für das Dokumentationssystem"
    Public Event ControlDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs)
    Private Sub Handler_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent ControlDoubleClick(Me, e)
    End Sub

    Public Event ControlKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
    Public Event ControlKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    Public Event ItemClick(ByVal Row As EditorRow)
    Public Event GewuenschteHoeheGeaendert(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub Handler_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        RaiseEvent ControlKeyPress(Me, e)
    End Sub

    Private Sub Handler_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        RaiseEvent ControlKeyDown(Me, e)
        ' A ControlKeyDown listener can set Handled to suppress copying, expanding, collapsing and
        ' search.
        If e.Handled Then Exit Sub

        Select Case e.KeyCode
            Case Keys.C
                If e.Control Then
                    CopyValueToClipboard()
                    e.Handled = True
                ElseIf Not e.Alt AndAlso FocusRowByPrefix(ChrW(e.KeyCode)) Then
                    e.Handled = True
                End If

            ' Multiply and Divide are the numeric keypad keys * and /.
            Case Keys.Multiply
                ExpandAllRows()
                e.Handled = True

            Case Keys.Divide
                CollapseAllRows()
                e.Handled = True

            Case Else
                ' Direkteinsprung nach Suchkriterien: Taste zuweisen wenn es ein
                ' auslösendes Zeichen ist, und nichts anderes gedrückt wurde
                If IsSearchCharacter(e.KeyCode) AndAlso Not e.Control AndAlso
                   Not e.Alt Then

                    ' For Keys.A to Keys.Z and Keys.D0 to Keys.D9 the key code equals the
                    ' uppercase letter or digit character. The caption match ignores case.
                    If FocusRowByPrefix(ChrW(e.KeyCode)) Then e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Vorhandene Abbildung einer Taste auf ein verfügbares Zeichen
    ''' </summary>
    Private Function IsSearchCharacter(ByVal Key As Keys) As Boolean
        ' Nur Buchstaben und Ziffern lösen die Suche aus
        If Key >= Keys.A AndAlso Key <= Keys.Z Then Return True
        If Key >= Keys.D0 AndAlso Key <= Keys.D9 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Zeile mit Caption fokussieren, die mit der Präfixfolge beginnt
    ''' </summary>
    Private Function FocusRowByPrefix(ByVal Character As Char) As Boolean
        Dim Jetzt As Integer = Environment.TickCount
        ' A pause of more than 1000 ms starts a new prefix. The first key always does, because the
        ' tick counter starts at 0.
        If ((CLng(Jetzt) - _SearchPrefixTick) And &HFFFFFFFFL) > 1000 Then _SearchPrefix = ""
        _SearchPrefixTick = Jetzt
        _SearchPrefix &= Character

        ' Bestimmen, wo die Suche beginnen soll
        Dim StartIndex As Integer = 0
        Dim JetzigeZeile As EditorRow = TryCast(FocusedRow, EditorRow)
        If JetzigeZeile IsNot Nothing Then
            StartIndex = _Rows.IndexOf(JetzigeZeile)
            ' A single character starts the search after the focused row, so pausing over a second
            ' between presses cycles through rows with the same first letter. A longer prefix
            ' starts at the focused row, so it stays there while it still matches. Example with
            ' "Breite" focused and "Bild" below it: "B" moves to "Bild", while quickly typing "Bi"
            ' from "Breite" also finds "Bild".
            If _SearchPrefix.Length = 1 Then
                ' In der Singlecharactersuche nach weiteren Zeilen mit selbem Buchstaben suchen
                ' sonst den Anfang der Suchfolge bewerten (StartIndex bleibt derselbe)
                StartIndex += 1
            End If
        End If

        ' Alle Zeilen auf deren Caption überprüfen
        For Verschiebung As Integer = 0 To _Rows.Count - 1
            ' Wraps around past the last row. With no rows the loop body never runs, so Mod is
            ' never applied to zero.
            Dim Index As Integer = (StartIndex + Verschiebung) Mod _Rows.Count
            Dim Zeile As EditorRow = _Rows(Index)
            If Not Zeile.Visible Then Continue For
            If Zeile.Properties.Caption Is Nothing Then Continue For

            ' Mit der Suchfolge beginnt die Zeilenkennung?
            If Zeile.Properties.Caption.StartsWith(_SearchPrefix, StringComparison.OrdinalIgnoreCase) Then
                FocusedRow = Zeile
                Return True
            End If
        Next

        ' Nichts gefunden
        Return False
    End Function

    Private Sub CopyValueToClipboard(Optional Row As EditorRow = Nothing)
        Dim KopiereZeile As EditorRow = Row
        If KopiereZeile Is Nothing Then KopiereZeile = TryCast(FocusedRow, EditorRow)
        If KopiereZeile Is Nothing Then Exit Sub

        Dim Wert As String = GetDisplayText(KopiereZeile)
        ' Empty text leaves the clipboard unchanged.
        If Wert = "" Then Exit Sub

        Try
            ' ExternalException occurs when another process holds the clipboard.
            Clipboard.SetText(Wert)
        Catch ex As ExternalException
            ' Ignorieren, da Clipboard nicht verfügbar
        End Try
    End Sub

    Private Function GetDisplayText(ByVal Row As EditorRow) As String
        If Row Is Nothing Then Return ""

        Try
            ' Reads the display text of record 0. If that fails, the raw value is used instead.
            Return If(GetCellDisplayText(Row, 0), "")
        Catch ex As Exception
            Dim Wert As Object = GetRowValue(Row)
            Return If(Wert, "").ToString()
        End Try
    End Function

    Private Sub Handler_PopupMenuShowing(ByVal sender As Object, ByVal e As PopupMenuShowingEventArgs)
        ' The built-in menu entries are removed, so only copying and column fitting are offered.
        DirectCast(e.Menu, DXSubMenuItem).Items.Clear()

        Dim Row As EditorRow = TryCast(e.Row, EditorRow)

        Dim Kopiereintrag As New DXMenuItem("&Kopieren", AddressOf Handler_MenuCopy)
        ' The shortcut is only shown in the menu. Ctrl+C itself is handled in Handler_KeyDown.
        Kopiereintrag.Shortcut = CType(Keys.Control Or Keys.C, Shortcut)
        ' The row under the mouse, which need not be the focused row.
        Kopiereintrag.Tag = Row
        Kopiereintrag.Enabled = Row IsNot Nothing AndAlso GetDisplayText(Row) <> ""
        DirectCast(e.Menu, DXSubMenuItem).Items.Add(Kopiereintrag)

        DirectCast(e.Menu, DXSubMenuItem).Items.Add(New DXMenuItem("&Spaltenbreiten anpassen", AddressOf Handler_MenuBestFit))
    End Sub

    Private Sub Handler_MenuCopy(ByVal sender As Object, ByVal e As EventArgs)
        Dim Item As DXMenuItem = TryCast(sender, DXMenuItem)
        If Item Is Nothing Then Exit Sub
        CopyValueToClipboard(TryCast(Item.Tag, EditorRow))
    End Sub

    Private Sub Handler_MenuBestFit(ByVal sender As Object, ByVal e As EventArgs)
        ' Best fit counts as the user's own choice and ends the automatic split.
        _HeaderWidthAutomatisch = False
        BestFit()
        _RecordWidthGewuenscht = RecordWidth
    End Sub

    Private Sub Handler_CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs)
        Dim Zeile As EditorRow = TryCast(e.Row, EditorRow)

        ' Beschreibung nach Wertänderung anpassen
        RefreshAccessibleDescription(Zeile)

        ' Wert an das gebundene Objekt zurückschreiben
        If _BindetGerade Then Exit Sub
        If _SelectedObject Is Nothing Then Exit Sub
        SchreibeZurueck(Zeile)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Eventverkettung lösen
        If disposing Then
            RemoveHandler MouseDoubleClick, AddressOf Handler_MouseDoubleClick
            RemoveHandler KeyDown, AddressOf Handler_KeyDown
            RemoveHandler KeyPress, AddressOf Handler_KeyPress
            RemoveHandler CellValueChanged, AddressOf Handler_CellValueChanged
            RemoveHandler CustomDrawRowHeaderCell, AddressOf Handler_CustomDrawRowHeaderCell
            RemoveHandler PopupMenuShowing, AddressOf Handler_PopupMenuShowing
            RemoveHandler RowHeaderWidthChanged, AddressOf Handler_RowHeaderWidthChanged
        End If

        MyBase.Dispose(disposing)
    End Sub
#End Region

#Region "Erzeugung zur Laufzeit"
    Private Sub Handler_EditorDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Mausposition ermitteln und als Doppelklick weitergeben
        Dim Position As Point = PointToClient(Cursor.Position)
        ' Reported as a left double click at the current cursor position, so listeners also see
        ' double clicks in the link editor as ControlDoubleClick.
        Dim ArgsMaus As New MouseEventArgs(MouseButtons.Left, 2, Position.X, Position.Y, 0)
        RaiseEvent ControlDoubleClick(Me, ArgsMaus)
    End Sub

    Private Sub Handler_ButtonClick(ByVal sender As Object, ByVal e As ButtonPressedEventArgs)
        Dim Zeile As EditorRow = TryCast(FocusedRow, EditorRow)
        ' Ereignis freigeben
        If Zeile IsNot Nothing Then RaiseEvent ItemClick(Zeile)
    End Sub

    ''' <summary>
    ''' Die Feldbezeichnung berücksichtigt Datensatzsicht-spezifische Einschränkungen
    ''' bei der Festlegung des Bezeichners. Zeichen im Namen sind auf [A-Za-z0-9_]
    ''' beschränkt. Namen dürfen nicht mit einer Zahl beginnen, müssen eindeutig sein.
    ''' </summary>
    Private Function BuildFieldName(Caption As String) As String
        ' Field names start with "Row_" so they never begin with a digit, and every character
        ' outside A-Z, a-z and 0-9 becomes "_". For example, "Größe (cm)" gives "Row_Gr__e__cm_".
        ' A second row with the same caption gets "Row_Gr__e__cm__2", because Index is raised
        ' before its first use. Names are compared case-insensitively against the rows already
        ' added.
        Dim Basis As String = "Row_" & Regex.Replace(If(Caption, ""), "[^A-Za-z0-9]", "_")
        Dim FieldName As String = Basis
        Dim Index As Integer = 1
        While _Rows.Exists(Function(r) String.Equals(r.Properties.FieldName, FieldName, StringComparison.OrdinalIgnoreCase))
            Index += 1
            FieldName = Basis & "_" & Index.ToString()
        End While

        Return FieldName
    End Function

    ''' <summary>
    ''' Daten-Value einfügen
    ''' </summary>
    Private Sub AddValueColumn(ByVal FieldName As String, ByVal Value As Object)
        ' The column type follows the first value. A missing value gives a String column.
        Dim TypForColumn As Type = GetType(String)
        If Value IsNot Nothing AndAlso Value IsNot DBNull.Value Then
            TypForColumn = Value.GetType()
            If TypForColumn.IsGenericType AndAlso
               TypForColumn.GetGenericTypeDefinition() Is GetType(Nullable(Of )) Then

                TypForColumn = Nullable.GetUnderlyingType(TypForColumn)
            End If
        End If

        ' An existing column keeps its type, and only the value is replaced.
        If Not _Data.Columns.Contains(FieldName) Then
            ' Spalte mit dem Datentyp des Wertes anlegen
            _Data.Columns.Add(FieldName, TypForColumn)
        End If

        ' Wert aktualisieren
        If Value Is Nothing Then
            _Data.Rows(0).Item(FieldName) = DBNull.Value
        Else
            _Data.Rows(0).Item(FieldName) = Value
        End If
    End Sub

    ''' <summary>
    ''' Erzeugt für einen ePropertyGridEditor ein Repositoryitem zur Anzeige und Eingabe
    ''' </summary>
    Private Function BuildRowEditor(ByVal Editor As ePropertyGridEditor) As RepositoryItem
        Dim Item As RepositoryItem = Nothing

        ' Neues Rowedit anlegen, der Container übernimmt die Verwaltung zur Freigabe der Ressourcen
        Select Case Editor
            Case ePropertyGridEditor.Memo
                Item = New RepositoryItemMemoExEdit

            Case ePropertyGridEditor.CheckBox
                Item = New RepositoryItemCheckEdit

            Case ePropertyGridEditor.ComboBox
                Item = New RepositoryItemComboBox

            Case ePropertyGridEditor.DateEdit
                Item = New RepositoryItemDateEdit

            Case ePropertyGridEditor.SpinEdit
                Item = New RepositoryItemSpinEdit

            Case ePropertyGridEditor.Password
                Dim PassWordEdit = New RepositoryItemTextEdit With {.UseSystemPasswordChar = True}
                Item = PassWordEdit

            Case ePropertyGridEditor.ColorPick
                Dim ColorPick = New RepositoryItemColorPickEdit With {.AutomaticColor = Color.Empty}
                AddHandler ColorPick.CustomDisplayText, AddressOf Handler_FarbeAnzeigen
                Item = ColorPick

            Case ePropertyGridEditor.FontEdit
                ' Fonts can only be chosen through the ellipsis button, not typed.
                Dim FontEdit = New RepositoryItemButtonEdit With {.TextEditStyle = TextEditStyles.DisableTextEditor}
                FontEdit.Buttons.Clear()
                FontEdit.Buttons.Add(New EditorButton(ButtonPredefines.Ellipsis))
                AddHandler FontEdit.ButtonClick, AddressOf Handler_SchriftWaehlen
                Item = FontEdit

            Case ePropertyGridEditor.Wertetext
                Item = New RepositoryItemTextEdit

            Case ePropertyGridEditor.Button, ePropertyGridEditor.HyperLink
                Dim ButtonEdit = New RepositoryItemButtonEdit With {.TextEditStyle = TextEditStyles.DisableTextEditor}
                ButtonEdit.Buttons.Clear()
                Dim LinkButton = New EditorButton(ButtonPredefines.Glyph) With {
                    .Image = GetLinkGlyph(),
                    .ToolTip = "Verweis öffnen"
                }
                ButtonEdit.Buttons.Add(LinkButton)
                AddHandler ButtonEdit.ButtonClick, AddressOf Handler_ButtonClick
                AddHandler ButtonEdit.DoubleClick, AddressOf Handler_EditorDoubleClick
                Item = ButtonEdit

            Case Else
                Item = New RepositoryItemTextEdit
        End Select

        ' Registering the item with the grid makes the grid responsible for freeing it.
        If Item IsNot Nothing Then
            RepositoryItems.Add(Item)
            _Editoren.Add(Item)
        End If
        Return Item
    End Function

    ''' <summary>
    ''' Statisches Symbol zur Anzeige von Hyperlinks
    ''' </summary>
    Private Shared _LinkGlyph As Image = Nothing
    Private Shared ReadOnly _GlyphLock As New Object()
    Private Shared Function GetLinkGlyph() As Image
        ' The glyph is shared by all grids and threads, so it is created once under the lock and
        ' must not be disposed by any one grid.
        SyncLock _GlyphLock
            If _LinkGlyph IsNot Nothing Then Return _LinkGlyph

            Dim grafik As New Bitmap(12, 12)
            Using g = Graphics.FromImage(grafik)
                g.SmoothingMode = SmoothingMode.AntiAlias
                g.Clear(Color.Transparent)
                Using p As New Pen(Color.FromArgb(0, 102, 204), 1.6F)
                    g.DrawArc(p, 1, 4, 6, 6, 100, 200)
                    g.DrawArc(p, 5, 2, 6, 6, -80, 200)
                End Using
            End Using
            _LinkGlyph = grafik

            Return _LinkGlyph
        End SyncLock
    End Function
#End Region

#Region "Barrierefreiheit"
    ''' <summary>
    ''' Formatiert eine Beschreibung zur Ausgabe am Screenreader
    ''' </summary>
    Private Function BuildAccessibleDescription(ByVal Value As Object, ByVal Category As String, ByVal Description As String, ByVal IsReadOnly As Boolean) As String

        Dim Result As New StringBuilder
        ' Example: category "Layout", value 12, read-only, description "Breite in mm" gives
        ' "Layout, 12, schreibgeschützt. Breite in mm". A missing value reads "kein Wert".
        If Category IsNot Nothing AndAlso Category.Trim <> "" Then Result.Append(Category.Trim() & ", ")

        If Value Is Nothing OrElse Value Is DBNull.Value Then
            Result.Append("kein Wert")
        Else
            Result.Append(Value.ToString())
        End If

        If IsReadOnly Then Result.Append(", schreibgeschützt")

        If Description IsNot Nothing AndAlso Description.Trim <> "" Then Result.Append(". " & Description.Trim())

        Return Result.ToString()
    End Function
#End Region

#Region "Aufteilung der horizontalen Fläche"
    ' Automatische Aufteilung, solange der Benutzer keine eigene gewählt hat
    Private _HeaderWidthAutomatisch As Boolean = True
    ' Gewünschte Breite des Wertbereichs in px
    Private _RecordWidthGewuenscht As Integer = 0
    ' Zugabe in px zur Breite der längsten Beschriftung
    Public Const cZugabeBeschriftung As Integer = 20

    ''' <summary>
    ''' Steuerung der Aufteilung von Wert und Beschriftung auf den horizontalen Bereich
    ''' </summary>
    Public Property HeaderWidth As Integer
        Get
            Return RowHeaderWidth
        End Get
        Set(ByVal value As Integer)
            ' An explicit width ends the automatic split.
            _HeaderWidthAutomatisch = False
            RowHeaderWidth = value
            _RecordWidthGewuenscht = RecordWidth
        End Set
    End Property

    ''' <summary>
    ''' Teilen des horizontalen Platzes auf nach einem gewünschten Verhältnis
    ''' </summary>
    ''' <remarks>Aufgeteilt wird die Bandbreite, nicht das ClientRectangle</remarks>
    Public Sub TeileImVerhaeltnis(ByVal Beschriftung As Integer, ByVal Wert As Integer)
        If Beschriftung <= 0 Then Exit Sub
        If Wert <= 0 Then Exit Sub
        If BandWidth <= 0 Then Exit Sub

        _HeaderWidthAutomatisch = False
        ' The value share of the band width. For BandWidth 300 and a ratio of 1 to 2, the value
        ' gets 200.
        _RecordWidthGewuenscht = CInt(BandWidth * Wert / (Beschriftung + Wert))
        TeileZurHaelfte()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        TeileZurHaelfte()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' The flag is set before the base call and cleared after it. This way, width changes
        ' raised while the base class handles the drag are seen as coming from the user.
        _MausGedrueckt = True
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        _MausGedrueckt = False
    End Sub

    Private Sub TeileZurHaelfte()
        ' Selbstverstärkung unterdrücken
        If _TeiltGerade Then Exit Sub
        If IsDisposed Then Exit Sub

        ' The automatic width is computed only once, after the first rows exist. Afterwards the
        ' stored value width is reapplied as it is, for example on every resize.
        If _RecordWidthGewuenscht <= 0 Then
            ' Vom Benutzer erzeugte Aufteilung nicht überschreiben
            If Not _HeaderWidthAutomatisch Then Exit Sub

            ' Nach dem Füllen mit Zeilen das erste Mal aufteilen
            If _Rows.Count = 0 Then Exit Sub
            If ClientRectangle.Width <= 0 Then Exit Sub

            _RecordWidthGewuenscht = AufteilungBerechnen()
            If _RecordWidthGewuenscht <= 0 Then Exit Sub
        End If

        ' Skipping an unchanged width avoids a RowHeaderWidthChanged round trip.
        If RecordWidth = _RecordWidthGewuenscht Then Exit Sub

        Try
            ' Keine Eventverstärkung erzeugen
            _TeiltGerade = True
            RecordWidth = _RecordWidthGewuenscht
        Finally
            _TeiltGerade = False
        End Try
    End Sub

    Private Function AufteilungBerechnen() As Integer
        ' Bevorzugt Aufteilung zur Mitte
        Dim BeschriftungBis As Integer = BandWidth \ 2
        If BeschriftungBis <= 0 Then Return 0

        ' Platz für die Beschriftung
        Dim BeschriftungMax As Integer = BeschriftungBis

        ' Längste Beschriftung ermitteln
        Dim Beschriftungsbreite As Integer = LaengsteBeschriftung()
        If Beschriftungsbreite > 0 AndAlso ClientRectangle.Width > 0 Then
            ' Benötigte Breite samt Zugabe von der Client-Fläche auf die Bandbreite umrechnen
            Dim MitZugabe As Integer = Beschriftungsbreite + cZugabeBeschriftung
            ' Text is measured in client pixels, while the split is set in band units, hence the
            ' conversion. With BandWidth 200 and a client width of 400, 120 px becomes 60.
            Dim Skaliert As Integer = CInt(BandWidth * MitZugabe / ClientRectangle.Width)
            If Skaliert > 0 AndAlso Skaliert < BeschriftungMax Then

                ' Benötigt die Beschriftung weniger als die halbe Breite,
                ' erhält der Wert den restlichen Platz
                BeschriftungMax = Skaliert
            End If
        End If

        ' Rest der Bandbreite für den Wert
        Dim WertAb As Integer = BandWidth - BeschriftungMax
        If WertAb <= 0 Then Return 0

        ' Breite für Werteinschub festlegen
        Return WertAb
    End Function

    Private Function LaengsteBeschriftung() As Integer
        If _Rows.Count = 0 Then Return 0

        ' Schrift der Zeilenköpfe, ersatzweise die des Steuerelements
        Dim ElementSchrift As Font = Nothing
        ' Falls back to the control's font if no header font is set.
        If Appearance IsNot Nothing Then ElementSchrift = Appearance.RowHeaderPanel.Font
        If ElementSchrift Is Nothing Then ElementSchrift = Font
        If ElementSchrift Is Nothing Then Return 0

        ' Längste Zeichenfolge der Caption ermitteln
        Dim Laengste As Integer = 0
        For Each Zeile As EditorRow In _Rows
            If Zeile Is Nothing Then Continue For
            If Not Zeile.Visible Then Continue For

            Dim Caption As String = Zeile.Properties.Caption
            If String.IsNullOrEmpty(Caption) Then Continue For

            Dim Breite As Integer = TextRenderer.MeasureText(Caption, ElementSchrift).Width
            If Breite > Laengste Then Laengste = Breite
        Next

        Return Laengste
    End Function
#End Region

#Region "Komponetenbasierter Aufruf der Container-Control (ButtonEdit) Funktionalitäten"

    ''' <summary>
    ''' Fokussiert eine Zeile anhand ihrer Caption
    ''' </summary>
    ''' <param name="Caption">Beschriftung der Zeile</param>
    Public Function FocusRow(ByVal Caption As String) As Boolean
        Dim Zeile As EditorRow = FindRow(Caption)
        If Zeile Is Nothing Then Return False

        FocusedRow = Zeile
        Return True
    End Function

    ''' <summary>
    ''' Sucht eine Zeile anhand des Captions
    ''' </summary>
    ''' <param name="Caption">Beschriftung der Zeile</param>
    ''' <returns>Die Zeile oder Nothing</returns>
    Public Function FindRow(ByVal Caption As String) As EditorRow
        For Each Zeile As EditorRow In _Rows
            ' The first row whose caption matches, ignoring case.
            If String.Equals(Zeile.Properties.Caption, Caption, StringComparison.OrdinalIgnoreCase) Then
                Return Zeile
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Anzahl der zur Laufzeit angelegten Zeilen
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property RowCount As Integer
        Get
            Return _Rows.Count
        End Get
    End Property

    ''' <summary>
    ''' Benötigte Höhe, um alle Zeilen ohne Scrollen anzuzeigen
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property GewuenschteHoehe As Integer
        Get
            ' Keine Vorstellung der benötigten Höhe, wenn keine Items da sind
            If _Rows.Count < 1 Then Return 0

            ' Feste Zeilenhöhe nach erstem Hinzufügen schon identifizieren
            Dim StandardZeilenhoehe As Integer = Math.Max(_MaxRowHeight, OptionsView.MinRowAutoHeight)
            If StandardZeilenhoehe < 1 Then Return 0

            ' Rand oberhalb der ersten Zeile, unten ebenso berücksichtigt
            Dim Scrollrand As Integer = 0
            If _RandOben > 0 Then Scrollrand = 2 * _RandOben

            ' Zeilen samt Rand und dem Rahmen des Steuerelements
            Dim Innen As Integer = _Rows.Count * StandardZeilenhoehe + Scrollrand
            Dim Ueberstand As Integer = Height - ClientSize.Height
            Dim AlsoNeu As Integer = Innen + Ueberstand

            ' Nie weniger als die gemessene Höhe des Inhalts liefern
            Return Math.Max(AlsoNeu, _Inhaltshoehe)
        End Get
    End Property

    ''' <summary>
    ''' Zugriff auf zur Laufzeit angelegte Zeile über ihren Index
    ''' </summary>
    <Browsable(False)>
    Default Public ReadOnly Property Item(Index As Integer) As EditorRow
        Get
            ' Out-of-range indexes return Nothing instead of throwing.
            If Index < 0 OrElse Index >= _Rows.Count Then Return Nothing
            Return _Rows(Index)
        End Get
    End Property
#End Region

    Public Sub ExpandAll()
        ExpandAllRows()
    End Sub

    Public Sub CollapseAll()
        CollapseAllRows()
    End Sub

End Class
End Namespace
