' Adds a label to the left of the input fields and keeps the fields' colours in step with focus
' and read-only state. Setters store their value in a backing field. They then call
' BeschriftungAnordnen, which places the label and shifts the fields, or FeldfarbeSetzen, which
' repaints all four fields. OnEnter, OnLeave and OnLayout run the same two methods on focus and
' layout events. The setters use _TextBox, _Memo, _Date and _Combo directly, so these must be
' assigned before the properties are set.
Imports System.ComponentModel
Imports DevExpress.XtraEditors

Namespace DevEx

    ''' <summary>
    ''' Beschriftung links vor dem Feld und Feldfarben, wie sie die Formulare für die Eingabefelder
    ''' setzen (Label, IsLabelVisible, IsLabelBold, LabelWidth, TextBackColor, ...).
    ''' </summary>
    Partial Public Class Eingabe

        ''' <summary>
        ''' Created only on first access through Beschriftung. It stays Nothing while no label is
        ''' requested, and BeschriftungAnordnen uses that to skip its work.
        ''' </summary>
        Private _Beschriftung As LabelControl
        Private _IsLabelVisible As Boolean = False
        Private _IsLabelBold As Boolean = False
        ''' <summary>
        ''' Width in pixels kept free for the label while it is visible. The setter never stores a
        ''' negative value.
        ''' </summary>
        Private _LabelWidth As Integer = 100
        Private _TextBackColor As Color = SystemColors.Window
        Private _TextActiveBackColor As Color = SystemColors.Window
        Private _IsShowActiveBackColor As Boolean = False
        ''' <summary>
        ''' Holds the menu so the getter returns the last one assigned. The setter also passes it to
        ''' every field.
        ''' </summary>
        Private _ContextMenuInt As ContextMenuStrip

        Private ReadOnly Property Beschriftung As LabelControl
            Get
                ' Reading Label or setting IsLabelBold or an accessible label property creates the
                ' label on demand. It is added to Controls hidden and only shows once
                ' IsLabelVisible is set and BeschriftungAnordnen runs.
                If _Beschriftung Is Nothing Then
                    _Beschriftung = New LabelControl With {.AutoSize = False, .TextAlign = ContentAlignment.MiddleLeft, .Visible = False}
                    Controls.Add(_Beschriftung)
                End If
                Return _Beschriftung
            End Get
        End Property

        <DefaultValue("")>
        Public Property Label As String
            Get
                Return Beschriftung.Text
            End Get
            Set(value As String)
                ' Nothing becomes an empty string and surrounding spaces are removed, so the value
                ' read back can differ from the one set, e.g. " Name " reads back as "Name".
                Beschriftung.Text = If(value, "").Trim()
            End Set
        End Property

        <DefaultValue(False)>
        Public Property IsLabelVisible As Boolean
            Get
                Return _IsLabelVisible
            End Get
            Set(value As Boolean)
                _IsLabelVisible = value
                ' True makes BeschriftungAnordnen run RefreshDesign first (unless loading). A
                ' changed visibility is then applied to a fresh layout rather than on top of the
                ' previous shift.
                BeschriftungAnordnen(True)
            End Set
        End Property

        <DefaultValue(False)>
        Public Property IsLabelBold As Boolean
            Get
                Return _IsLabelBold
            End Get
            Set(value As Boolean)
                _IsLabelBold = value
                ' The new font copies the control's current Font at the moment of setting. Only
                ' the style is switched between bold and regular.
                Beschriftung.Font = New Font(Font, If(value, FontStyle.Bold, FontStyle.Regular))
            End Set
        End Property

        <DefaultValue(100)>
        Public Property LabelWidth As Integer
            Get
                Return _LabelWidth
            End Get
            Set(value As Integer)
                ' A negative width becomes 0. The label then occupies no space and the fields keep
                ' their positions even when IsLabelVisible is True.
                _LabelWidth = Math.Max(0, value)
                BeschriftungAnordnen(True)
            End Set
        End Property

        Public Property AccessibleNameLabel As String
            Get
                Return Beschriftung.AccessibleName
            End Get
            Set(value As String)
                Beschriftung.AccessibleName = value
            End Set
        End Property

        Public Property AccessibleDescriptionLabel As String
            Get
                Return Beschriftung.AccessibleDescription
            End Get
            Set(value As String)
                Beschriftung.AccessibleDescription = value
            End Set
        End Property

        ''' <summary>Zugänglicher Name des Textfelds (einzeilig und mehrzeilig)</summary>
        Public Property AccessibleNameTextBox As String
            Get
                Return _TextBox.AccessibleName
            End Get
            Set(value As String)
                ' Both the single-line and the multi-line box get the same name, so whichever one
                ' is shown carries it. The getter reads the single-line box only.
                _TextBox.AccessibleName = value
                _Memo.AccessibleName = value
            End Set
        End Property

        Public Property AccessibleDescriptionTextBox As String
            Get
                Return _TextBox.AccessibleDescription
            End Get
            Set(value As String)
                _TextBox.AccessibleDescription = value
                _Memo.AccessibleDescription = value
            End Set
        End Property

        Public Property AccessibleNameComboBox As String
            Get
                Return _Combo.AccessibleName
            End Get
            Set(value As String)
                _Combo.AccessibleName = value
            End Set
        End Property

        Public Property AccessibleDescriptionComboBox As String
            Get
                Return _Combo.AccessibleDescription
            End Get
            Set(value As String)
                _Combo.AccessibleDescription = value
            End Set
        End Property

        ''' <summary>Hintergrundfarbe der Felder</summary>
        Public Property TextBackColor As Color
            Get
                Return _TextBackColor
            End Get
            Set(value As Color)
                _TextBackColor = value
                ' Repaints at once and passes ContainsFocus, so the active colour is kept if the
                ' focus is already inside the control.
                FeldfarbeSetzen(ContainsFocus)
            End Set
        End Property

        ''' <summary>Hintergrundfarbe der Felder, solange das Feld den Fokus hat (mit IsShowActiveBackColor)</summary>
        Public Property TextActiveBackColor As Color
            Get
                Return _TextActiveBackColor
            End Get
            Set(value As Color)
                _TextActiveBackColor = value
                FeldfarbeSetzen(ContainsFocus)
            End Set
        End Property

        <DefaultValue(False)>
        Public Property IsShowActiveBackColor As Boolean
            Get
                Return _IsShowActiveBackColor
            End Get
            Set(value As Boolean)
                _IsShowActiveBackColor = value
                FeldfarbeSetzen(ContainsFocus)
            End Set
        End Property

        ''' <summary>Hintergrund des Steuerelements hinter den Feldern</summary>
        Public Property BackGroundColor As Color
            Get
                Return BackColor
            End Get
            Set(value As Color)
                BackColor = value
            End Set
        End Property

        ''' <summary>Kontextmenü aller Felder</summary>
        Public Property ContextMenuInt As ContextMenuStrip
            Get
                Return _ContextMenuInt
            End Get
            Set(value As ContextMenuStrip)
                _ContextMenuInt = value
                ' The same menu goes to all four fields, and assigning Nothing clears it on each.
                For Each c As Control In {_TextBox, _Memo, _Date, _Combo}
                    c.ContextMenuStrip = value
                Next
            End Set
        End Property

        Private _TextColor As Color = SystemColors.WindowText
        Private _TextReadOnlyColor As Color = SystemColors.GrayText
        Private _TextReadOnlyBackColor As Color = SystemColors.Control
        Private _IsShowReadOnlyBackColor As Boolean = False
        Private _IsEinheitVisible As Boolean = False
        Private _EinheitWidth As Integer = 0

        ''' <summary>Schriftfarbe der Felder</summary>
        Public Property TextColor As Color
            Get
                Return _TextColor
            End Get
            Set(value As Color)
                _TextColor = value
                FeldfarbeSetzen(ContainsFocus)
            End Set
        End Property

        ''' <summary>Schriftfarbe schreibgeschützter Felder (mit IsShowReadOnlyBackColor)</summary>
        Public Property TextReadOnlyColor As Color
            Get
                Return _TextReadOnlyColor
            End Get
            Set(value As Color)
                _TextReadOnlyColor = value
                FeldfarbeSetzen(ContainsFocus)
            End Set
        End Property

        ''' <summary>Hintergrund schreibgeschützter Felder (mit IsShowReadOnlyBackColor)</summary>
        Public Property TextReadOnlyBackColor As Color
            Get
                Return _TextReadOnlyBackColor
            End Get
            Set(value As Color)
                _TextReadOnlyBackColor = value
                FeldfarbeSetzen(ContainsFocus)
            End Set
        End Property

        <DefaultValue(False)>
        Public Property IsShowReadOnlyBackColor As Boolean
            Get
                Return _IsShowReadOnlyBackColor
            End Get
            Set(value As Boolean)
                _IsShowReadOnlyBackColor = value
                FeldfarbeSetzen(ContainsFocus)
            End Set
        End Property

        ''' <summary>Die Einheit steht im Feld hinter dem Wert (siehe Einheit), nur wenn sie sichtbar ist; die Breite wird gemerkt.</summary>
        <DefaultValue(False)>
        Public Property IsEinheitVisible As Boolean
            Get
                Return _IsEinheitVisible
            End Get
            Set(value As Boolean)
                _IsEinheitVisible = value
                ' The layout is rebuilt through RefreshDesign. EinheitWidth below only stores its
                ' value and triggers no redraw.
                RefreshDesign()
            End Set
        End Property

        <DefaultValue(0)>
        Public Property EinheitWidth As Integer
            Get
                Return _EinheitWidth
            End Get
            Set(value As Integer)
                _EinheitWidth = value
            End Set
        End Property

        ''' <summary>Kennwortzeichen im einzeiligen Feld</summary>
        Public Property UseSystemPasswortChar As Boolean
            Get
                Return _TextBox.Properties.UseSystemPasswordChar
            End Get
            Set(value As Boolean)
                _TextBox.Properties.UseSystemPasswordChar = value
            End Set
        End Property

        Private Sub FeldfarbeSetzen(Aktiv As Boolean)
            ' Read-only colours apply only when IsReadOnly and IsShowReadOnlyBackColor are both
            ' True. A read-only field with focus and the active colour switched on still shows
            ' TextReadOnlyBackColor.
            Dim bSchreibgeschuetzt As Boolean = IsReadOnly AndAlso _IsShowReadOnlyBackColor
            ' Background is chosen in this order: the read-only colour first, then the active
            ' colour if focused and enabled, otherwise TextBackColor.
            Dim oFarbe As Color = If(bSchreibgeschuetzt, _TextReadOnlyBackColor, If(Aktiv AndAlso _IsShowActiveBackColor, _TextActiveBackColor, _TextBackColor))
            Dim oSchrift As Color = If(bSchreibgeschuetzt, _TextReadOnlyColor, _TextColor)
            For Each c As Control In {_TextBox, _Memo, _Date, _Combo}
                c.BackColor = oFarbe
                c.ForeColor = oSchrift
            Next
        End Sub

        ''' <summary>
        ''' Colours are set before the base raises Enter, so Enter handlers already see the active
        ''' colour. OnLeave likewise restores the normal colour before Leave is raised.
        ''' </summary>
        Protected Overrides Sub OnEnter(e As EventArgs)
            FeldfarbeSetzen(True)
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            FeldfarbeSetzen(False)
            MyBase.OnLeave(e)
        End Sub

        ''' <summary>
        ''' The base layout runs first. False only repositions the label and the fields and does not
        ''' rebuild the design on each layout pass.
        ''' </summary>
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            BeschriftungAnordnen(False)
        End Sub

        ''' <summary>
        ''' Die Felder stehen ab x = 0 (RefreshDesign); bei sichtbarer Beschriftung rücken sie um
        ''' LabelWidth nach rechts und werden entsprechend schmaler.
        ''' </summary>
        Private Sub BeschriftungAnordnen(Neu As Boolean)
            ' Nothing to do when no label was ever created and none is wanted. Returning here also
            ' avoids creating one through the Beschriftung property.
            If _Beschriftung Is Nothing AndAlso Not _IsLabelVisible Then Return
            ' While _IsLoading is set the rebuild is skipped and only the placement below runs.
            If Neu AndAlso Not _IsLoading Then RefreshDesign()
            Dim iLinks As Integer = If(_IsLabelVisible, _LabelWidth, 0)
            Beschriftung.Visible = _IsLabelVisible
            ' The label spans the full height from x = 0. When hidden it gets width 0.
            Beschriftung.SetBounds(0, 0, iLinks, Height)
            ' Without label space the fields keep the positions RefreshDesign gave them.
            If iLinks = 0 Then Return
            ' Rechts bleibt Platz für die eigene Schaltfläche (mehrzeilige Felder).
            Dim iRechts As Integer = ClientSize.Width - If(_Button.Visible, _Button.Width + 5, 0)
            For Each c As Control In {_TextBox, _Memo, _Date, _Combo}
                ' Only fields still at x = 0 are moved, so a field already shifted is not moved
                ' twice. E.g. LabelWidth 100 and field width 300 give Left 100 and width 200, and
                ' the width never drops below 10.
                If c.Left = 0 Then c.SetBounds(iLinks, c.Top, Math.Max(10, c.Width - iLinks), c.Height)
                ' Any field reaching past iRechts is then trimmed to end there. E.g.
                ' ClientSize.Width 400 and a visible button 20 wide give iRechts = 375, so a field
                ' at Left 100 ending at 400 becomes 275 wide.
                If c.Right > iRechts Then c.Width = Math.Max(10, iRechts - c.Left)
            Next
        End Sub

    End Class

End Namespace
