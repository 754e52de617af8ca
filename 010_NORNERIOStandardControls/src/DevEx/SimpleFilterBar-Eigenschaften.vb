Imports System.ComponentModel

Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout.Utils

Namespace DevEx

 Partial Public Class SimpleFilterBar

#Region "Eigenschaften"

  ''' <summary>
  ''' Bestimmt, welche Spalten ausgeschlossen werden.
  ''' </summary>
  Private _ExcludeColumns As New List(Of String)

  ''' <summary>
  ''' Mit dieser Eigenschaft lassen sich Spalten ausschließen.
  ''' </summary>
  <Browsable(False)>
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property ExcludeColumns() As List(Of String)
    Get
      ' Wenn noch nichts existiert, eine leere Liste zurückgeben.
      If _ExcludeColumns Is Nothing Then _ExcludeColumns = New List(Of String)
      ' Never returns Nothing. Names are compared trimmed and case-insensitively in InitDataTable
      ' and GetWhereClause.
      Return _ExcludeColumns
    End Get
    Set
      ' The field list is rebuilt only by the next SetDataTable. GetWhereClause reads the list on
      ' every call.
      _ExcludeColumns = Value
    End Set
  End Property

  ''' <summary>
  ''' Caption-Eigenschaft für den Feldnamen
  ''' </summary>
  Private _FieldCaptions As New Dictionary(Of String, String)

  ''' <summary>
  ''' Caption-Eigenschaft des Datenfeldes als Überschrift für die Auswahlbox. Kann auch als
  ''' Übersetzungshilfe verwendet werden.
  ''' </summary>
  <Browsable(False)>
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property FieldCaptions() As Dictionary(Of String, String)
    Get
      If _FieldCaptions Is Nothing Then
        _FieldCaptions = New Dictionary(Of String, String)
      End If
      ' Key is the column name, value the caption shown in the field list. Both directions match
      ' case-insensitively, and on duplicate captions the first key found wins.
      Return _FieldCaptions
    End Get
    Set(ByVal value As Dictionary(Of String, String))
      _FieldCaptions = value
    End Set
  End Property

  ''' <summary>
  ''' Diese Eigenschaft legt fest, wenn ein Feld in der Datenbank anders heißt
  ''' als in der Datentabelle.
  ''' </summary>
  Private _DataBaseFieldNames As New Dictionary(Of String, String)

  ''' <summary>
  ''' Diese Eigenschaft legt fest, wenn ein Feld in der Datenbank anders heißt
  ''' als im Quellobjekt. In der Dictionary kann der Name der Spalte im Quellobjekt als 
  ''' Bezeichner und der Name in der Datenbank als Value eingetragen sein.
  ''' </summary>
  <Browsable(False)>
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property DataBaseFieldNames() As Dictionary(Of String, String)
    Get
      If _DataBaseFieldNames Is Nothing Then _DataBaseFieldNames = New Dictionary(Of String, String)
      ' Key is the column name in the DataTable, value the name in the database. Used only for the
      ' database form of the clause.
      Return _DataBaseFieldNames
    End Get
    Set(ByVal value As Dictionary(Of String, String))
      _DataBaseFieldNames = value
    End Set
  End Property

  ''' <summary>
  ''' Diese Aufzählung enthält aus Sicht der Datenbank numerische Datenfelder.
  ''' </summary>
  Private _NumericFields As New List(Of String)

  ''' <summary>
  ''' Diese Aufzählung enthält aus Sicht der Datenbank numerische Datenfelder.
  ''' </summary>
  <Browsable(False)>
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property NumericFields() As List(Of String)
    Get
      If _NumericFields Is Nothing Then _NumericFields = New List(Of String)
      ' These column names count as numeric in addition to columns whose data type is numeric.
      Return _NumericFields
    End Get
    Set(ByVal value As List(Of String))
      _NumericFields = value
    End Set
  End Property

  ''' <summary>
  ''' Gibt an, ob das Suchfeld eingeblendet werden soll. Die Eigenschaft kann nur 
  ''' zur Laufzeit verwendet werden.
  ''' </summary>
  Private _ShowFieldSelector As Boolean = True

  ''' <summary>
  ''' Gibt an, ob das Suchfeld eingeblendet werden soll.
  ''' Kann nur zur Laufzeit (über Code) eingestellt werden.
  ''' </summary>
  Public Property ShowFieldSelector() As Boolean
    Get
      Return _ShowFieldSelector
    End Get
    Set(ByVal value As Boolean)
      _ShowFieldSelector = value
      If _ShowFieldSelector = True Then
        ' Hiding the selector keeps its current text, so the filter still uses the field chosen
        ' before.
        Me.itemSuchfeld.Visibility = LayoutVisibility.Always
      Else
        Me.itemSuchfeld.Visibility = LayoutVisibility.Never
      End If
    End Set
  End Property

  ''' <summary>
  ''' Bild als Kopfzeilen-Icon
  ''' </summary>
  Public Property HeaderIcon() As Image
    Get
      Return Me.Root.CaptionImageOptions.Image
    End Get
    Set(value As Image)
      Me.Root.CaptionImageOptions.Image = value
    End Set
  End Property

  ''' <summary>
  ''' Titel
  ''' </summary>
  Public Property HeaderTitle() As String
    Get
      Return Me.Root.Text
    End Get
    Set(value As String)
      Me.Root.Text = value
    End Set
  End Property

  ''' <summary>
  ''' Kopfbalken einblenden
  ''' </summary>
  <DefaultValue(True)>
  Public Property HeaderVisible() As Boolean
    Get
      Return Me.Root.TextVisible
    End Get
    Set(value As Boolean)
      Me.Root.TextVisible = value
      Me.Root.GroupBordersVisible = value

      If value = True Then
        ' Restores only if padding was saved. If the header was never hidden, the padding stays as
        ' it is.
        If Me._InnenrandGemerkt Then Me.Root.Padding = Me._InnenrandMitKopf
      Else
        If _InnenrandGemerkt = False Then
          ' Saved once only, because after the first hide the current padding is already zero.
          Me._InnenrandMitKopf = New DevExpress.XtraLayout.Utils.Padding(Me.Root.Padding.Left, Me.Root.Padding.Right, Me.Root.Padding.Top, Me.Root.Padding.Bottom)
          Me._InnenrandGemerkt = True
        End If

        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Hintergrundfarbe
  ''' </summary>
  Public Overloads Property BackgroundColor() As Color
    Get
      Return MyBase.BackColor
    End Get
    Set(value As Color)
      ' Without an active theme the value is ignored and Control is used.
      If Not IsThemeActivated() Then
        MyBase.BackColor = Color.FromKnownColor(KnownColor.Control)
      Else
        MyBase.BackColor = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Text, der neben dem Label angezeigt wird.
  ''' </summary>
  Public Property HeaderDescription() As String
    Get
      Dim oButton As GroupBoxButton = Kopfschaltflaechen.Knopf(Me.Root, cKnopfTrefferText)
      If oButton Is Nothing Then
        Return ""
      Else
        Return oButton.Caption
      End If
    End Get
    Set(value As String)
      Dim oButton As GroupBoxButton = Kopfschaltflaechen.Knopf(Me.Root, cKnopfTrefferText)
      If oButton Is Nothing Then Exit Property

      ' Concatenating with "" turns Nothing into "" before Trim. An empty caption hides the
      ' button.
      oButton.Caption = (value & "").Trim
      oButton.UseCaption = oButton.Caption <> ""
      oButton.Visible = oButton.Caption <> ""
    End Set
  End Property

#End Region

End Class
End Namespace
