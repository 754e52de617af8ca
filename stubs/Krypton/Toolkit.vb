' Stand-in for ComponentFactory Krypton Toolkit, written from this repository's callers (part 010); not the vendor's code.
Imports System.ComponentModel

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>
    ''' Imitates Krypton Toolkit types on plain Windows Forms controls rather than Krypton's own
    ''' drawn controls: most of the Krypton controls here inherit a standard WinForms control such
    ''' as Label, Button or TextBox. The enums only supply names. The State… objects are
    ''' PaletteTripleValues, which store colours, fonts and alignments for callers to set, but no
    ''' code here applies them to drawing. LabelValues hands Text on to the control that owns it.
    ''' ButtonSpecAny and the context-menu items raise Click only through PerformClick.
    ''' </summary>
    Public Enum PaletteBackStyle
        GridBackgroundList = 0
        GridBackgroundSheet = 1
        GridBackgroundCustom1 = 2
        PanelClient = 16
        PanelAlternate = 17
        PanelRibbonInactive = 18
        PanelCustom1 = 19
        PanelCustom2 = 20
        PanelCustom3 = 21
        PanelStandalone = 22
        ControlClient = 23
        ControlAlternate = 24
        ButtonListItem = 25
        GridListContentSheet = 26
        HeaderPrimary = 27 : HeaderSecondary = 38
        FormMain = 28
        GridBackgroundSparkle = 29
        GridListCustom3 = 30
        GridHeaderLights = 31
        InputControlFormList = 32
        FormClient = 33
        GridBackgroundCustom3 = 3
        ContextMenuForm = 4
        CustomPrimary = 34 : FormLowProfile = 35 : GridBackgroundLowProfile = 36 : HeaderForm = 37
        ControlCustom1 = 5
        PanelSystemCustom1 = 6
        SeparatorLowProfile = 39 : HeaderCustom3 = 40 : GridViewAlternate = 41 : PanelRibbonTab = 42 : PanelForm = 43
    End Enum

    Public Enum PaletteState
        Disabled
        Normal
        Pressed
        Tracking
        CheckedNormal
        CheckedPressed
        CheckedTracking
        FocusOverride
        LinkNotVisitedOverride
        LinkVisitedOverride
        LinkPressedOverride
    End Enum

    Public Enum InheritBool
        Inherit
        [True]
        [False]
    End Enum

    Public Enum PaletteModeManager
        ProfessionalSystem
        ProfessionalOffice2003
        Office2007Blue
        Office2007Silver
        Office2007Black
        Office2010Blue
        Office2010Silver
        Office2010Black
        SparkleBlue
        SparkleOrange
        SparklePurple
        Custom
    End Enum

    Public Enum PaletteRelativeAlign
        Inherit = -1
        Near = 0
        Center = 1
        Far = 2
    End Enum

    <Flags>
    Public Enum PaletteDrawBorders
        None = 0
        Top = 1
        Bottom = 2
        Left = 4
        Right = 8
        TopBottom = 3
        LeftRight = 12
        All = 15
        Inherit = 16
    End Enum

    Public Enum ButtonStyle
        Standalone
        Alternate
        LowProfile
        BreadCrumb
        ListItem
        Cluster
        Gallery
        NavigatorStack
        NavigatorOverflow
        NavigatorMini
        InputControl
        ButtonSpec
        Form
        FormClose
        Command
        Custom1
        Custom2
        Custom3
    End Enum

    Public Enum LabelStyle
        NormalControl
        BoldControl
        ItalicControl
        TitleControl
        NormalPanel
        BoldPanel
        ItalicPanel
        TitlePanel
        GroupBoxCaption
        ToolTip
        SuperTip
        KeyTip
        Custom1
        Custom2
        Custom3
    End Enum

    Public Enum HeaderStyle
        Primary
        Secondary
        DockActive
        DockInactive
        Form
        Calendar
        Custom1
        Custom2
    End Enum

    Public Enum DataGridViewStyle
        List
        Sheet
        Custom1
        Custom2
        Mixed
    End Enum

    Public Enum SeparatorStyle
        LowProfile
        HighProfile
        HighInternalProfile
        Custom1
        Custom2
        FormLabelGroup
    End Enum

    Public Enum ButtonEnabled
        [True]
        [False]
        Container
    End Enum

    Public Enum PaletteButtonSpecStyle
        Generic
        Close
        Context
        [Next]
        Previous
        ArrowLeft
        ArrowRight
        ArrowUp
        ArrowDown
        DropDown
        FormClose
        FormMin
        FormMax
        FormRestore
    End Enum

    ''' <summary>Holds the visual settings of a state (colours, fonts) as plain values.</summary>
    Partial Public Class PaletteTripleValues
        Public Property Color As Color = Color.Empty
        Public Property Color1 As Color = Color.Empty
        Public Property Color2 As Color = Color.Empty
        Public Property Width As Integer
        Public Property Draw As InheritBool = InheritBool.Inherit
        Public Property Background As PaletteTripleValues
            Get
                Return Back
            End Get
            Set(value As PaletteTripleValues)
            End Set
        End Property
        Private _DataCell As PaletteTripleValues
        Public ReadOnly Property DataCell As PaletteTripleValues
            Get
                If _DataCell Is Nothing Then _DataCell = New PaletteTripleValues
                Return _DataCell
            End Get
        End Property
        Public Property Padding As Padding = New Padding(-1)
        Private _Item As PaletteTripleValues
        Public ReadOnly Property Item As PaletteTripleValues
            Get
                If _Item Is Nothing Then _Item = New PaletteTripleValues
                Return _Item
            End Get
        End Property
        Public Property DrawBorders As PaletteDrawBorders = PaletteDrawBorders.All
        Private _Back As PaletteTripleValues
        Private _Border As PaletteTripleValues
        Private _Content As PaletteTripleValues
        Private _ShortText As PaletteTripleValues
        Private _ComboBox As PaletteTripleValues
        Public Property Font As Font
        Public Property TextH As PaletteRelativeAlign = PaletteRelativeAlign.Inherit
        Public Property TextV As PaletteRelativeAlign = PaletteRelativeAlign.Inherit
        Public ReadOnly Property Back As PaletteTripleValues
            Get
                If _Back Is Nothing Then _Back = New PaletteTripleValues
                Return _Back
            End Get
        End Property
        Public ReadOnly Property Border As PaletteTripleValues
            Get
                If _Border Is Nothing Then _Border = New PaletteTripleValues
                Return _Border
            End Get
        End Property
        Public ReadOnly Property Content As PaletteTripleValues
            Get
                If _Content Is Nothing Then _Content = New PaletteTripleValues
                Return _Content
            End Get
        End Property
        Public ReadOnly Property ShortText As PaletteTripleValues
            Get
                If _ShortText Is Nothing Then _ShortText = New PaletteTripleValues
                Return _ShortText
            End Get
        End Property
        Public ReadOnly Property ComboBox As PaletteTripleValues
            Get
                If _ComboBox Is Nothing Then _ComboBox = New PaletteTripleValues
                Return _ComboBox
            End Get
        End Property
        ''' <summary>
        ''' The state argument is ignored, and an unset ShortText colour falls back to the system
        ''' control-text colour; Krypton instead resolves the colour for the given state through its
        ''' palette inheritance.
        ''' </summary>
        Public Function GetContentShortTextColor1(state As Object) As Color
            Return If(ShortText.Color1.IsEmpty, SystemColors.ControlText, ShortText.Color1)
        End Function
    End Class

    ''' <summary>Text/image values shown by a Krypton control; Text is handed on to the owning control, ExtraText (a header's
    ''' Description) to the control that shows it, where there is one.</summary>
    Partial Public Class LabelValues
        Private ReadOnly _Owner As Control
        Private ReadOnly _ExtraOwner As Control
        Private _Text As String = ""
        Private _ExtraText As String = ""
        Public Sub New(owner As Control, Optional extraOwner As Control = Nothing)
            _Owner = owner : _ExtraOwner = extraOwner
        End Sub
        Public Property Text As String
            Get
                If _Owner IsNot Nothing Then Return _Owner.Text
                Return _Text
            End Get
            Set(value As String)
                If _Owner IsNot Nothing Then _Owner.Text = value Else _Text = value
            End Set
        End Property
        Public Property ExtraText As String
            Get
                If _ExtraOwner IsNot Nothing Then Return _ExtraOwner.Text
                Return _ExtraText
            End Get
            Set(value As String)
                If _ExtraOwner IsNot Nothing Then _ExtraOwner.Text = value Else _ExtraText = value
            End Set
        End Property
        Public Property Image As Image
        Public Property Heading As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property
        Public Property Description As String
            Get
                Return ExtraText
            End Get
            Set(value As String)
                ExtraText = value
            End Set
        End Property
    End Class

    Partial Public Class KryptonManager
        Inherits Component
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Property GlobalPaletteMode As PaletteModeManager = PaletteModeManager.Office2007Blue
        Public Property GlobalAllowFormChrome As Boolean = True
    End Class

    Partial Public Class KryptonPanel
        Inherits Panel
        Public Property PanelBackStyle As PaletteBackStyle = PaletteBackStyle.PanelClient
        Public ReadOnly Property StateNormal As New PaletteTripleValues
        Public ReadOnly Property StateDisabled As New PaletteTripleValues
        Public ReadOnly Property StateCommon As New PaletteTripleValues
    End Class

    Partial Public Class KryptonLabel
        Inherits Label
        Private _Values As LabelValues
        Public Sub New()
            _Values = New LabelValues(Me)
            AutoSize = True
        End Sub
        Public ReadOnly Property Values As LabelValues
            Get
                Return _Values
            End Get
        End Property
        Public Property LabelStyle As LabelStyle = LabelStyle.NormalControl
        Public ReadOnly Property StateNormal As New PaletteTripleValues
        Public ReadOnly Property StateCommon As New PaletteTripleValues
    End Class

    Partial Public Class KryptonWrapLabel
        Inherits Label
        Public Property LabelStyle As LabelStyle = LabelStyle.NormalControl
    End Class

    Partial Public Class KryptonLinkLabel
        Inherits LinkLabel
        Private _Values As LabelValues
        Public Sub New()
            _Values = New LabelValues(Me)
        End Sub
        Public ReadOnly Property Values As LabelValues
            Get
                Return _Values
            End Get
        End Property
    End Class

    Partial Public Class KryptonButton
        Inherits Button
        Private _Values As LabelValues
        Public Sub New()
            _Values = New LabelValues(Me)
        End Sub
        Public ReadOnly Property Values As LabelValues
            Get
                Return _Values
            End Get
        End Property
        Public Property ButtonStyle As ButtonStyle = ButtonStyle.Standalone
        Public ReadOnly Property StateCommon As New PaletteTripleValues
        Public ReadOnly Property StateNormal As New PaletteTripleValues
        Public ReadOnly Property StatePressed As New PaletteTripleValues
        Public ReadOnly Property StateTracking As New PaletteTripleValues
    End Class

    Partial Public Class KryptonCheckButton
        Inherits CheckBox
        Private _Values As LabelValues
        Public Sub New()
            _Values = New LabelValues(Me)
            Appearance = System.Windows.Forms.Appearance.Button
        End Sub
        Public Property AutoSizeMode As AutoSizeMode = AutoSizeMode.GrowOnly
        Public ReadOnly Property Values As LabelValues
            Get
                Return _Values
            End Get
        End Property
        Public Property ButtonStyle As ButtonStyle = ButtonStyle.Standalone
        Public ReadOnly Property StateCommon As New PaletteTripleValues
        Public ReadOnly Property StateNormal As New PaletteTripleValues
        Public ReadOnly Property StatePressed As New PaletteTripleValues
        Public ReadOnly Property StateTracking As New PaletteTripleValues
        Public ReadOnly Property StateDisabled As New PaletteTripleValues
        Public ReadOnly Property StateCheckedNormal As New PaletteTripleValues
        Public ReadOnly Property StateCheckedPressed As New PaletteTripleValues
        Public ReadOnly Property StateCheckedTracking As New PaletteTripleValues
    End Class

    Partial Public Class KryptonCheckBox
        Inherits CheckBox
        Private _Values As LabelValues
        Public Sub New()
            _Values = New LabelValues(Me)
        End Sub
        Public ReadOnly Property Values As LabelValues
            Get
                Return _Values
            End Get
        End Property
        Public Property LabelStyle As LabelStyle = LabelStyle.NormalControl
    End Class

    Partial Public Class KryptonRadioButton
        Inherits RadioButton
        Private _Values As LabelValues
        Public Sub New()
            _Values = New LabelValues(Me)
        End Sub
        Public ReadOnly Property Values As LabelValues
            Get
                Return _Values
            End Get
        End Property
    End Class

    Partial Public Class KryptonTextBox
        Inherits TextBox
        Public ReadOnly Property StateCommon As New PaletteTripleValues
        Public ReadOnly Property StateNormal As New PaletteTripleValues
        Public ReadOnly Property StateActive As New PaletteTripleValues
        Public ReadOnly Property StateDisabled As New PaletteTripleValues
        ''' <summary>
        ''' Returns the stub control itself, because it already is a TextBox; Krypton's
        ''' KryptonTextBox hosts a separate inner TextBox and returns that one.
        ''' </summary>
        Public ReadOnly Property TextBox As TextBox
            Get
                Return Me
            End Get
        End Property
    End Class

    Partial Public Class KryptonComboBox
        Inherits ComboBox
        Public ReadOnly Property StateCommon As New PaletteTripleValues
        Public ReadOnly Property StateNormal As New PaletteTripleValues
        Public ReadOnly Property StateActive As New PaletteTripleValues
        Public ReadOnly Property StateDisabled As New PaletteTripleValues
        Public ReadOnly Property StateTracking As New PaletteTripleValues
        ''' <summary>
        ''' Returns the stub control itself; Krypton's KryptonComboBox wraps an inner ComboBox and
        ''' returns it here.
        ''' </summary>
        Public ReadOnly Property ComboBox As ComboBox
            Get
                Return Me
            End Get
        End Property
        ' A picked entry changes the text: TextChanged, as the Windows combo raises it (Mono's list-only combo raises none).
        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If DropDownStyle = ComboBoxStyle.DropDownList Then OnTextChanged(EventArgs.Empty)
        End Sub
    End Class

    Partial Public Class KryptonListBox
        Inherits ListBox
        Public ReadOnly Property StateCommon As New PaletteTripleValues
        ''' <summary>
        ''' Returns the stub control itself; Krypton's KryptonListBox returns a hosted inner
        ''' ListBox.
        ''' </summary>
        Public ReadOnly Property ListBox As ListBox
            Get
                Return Me
            End Get
        End Property
    End Class

    Partial Public Class KryptonListItem
        Public Sub New()
        End Sub
        Public Sub New(shortText As String)
            Me.ShortText = shortText
        End Sub
        Public Property ShortText As String = ""
        Public Property LongText As String = ""
        Public Property Image As Image
        Public Property Tag As Object
        Public Overrides Function ToString() As String
            Return ShortText
        End Function
    End Class

    Partial Public Class KryptonHeader
        Inherits Label
        Private _Values As LabelValues
        Private ReadOnly _ButtonSpecs As New ButtonSpecCollection
        Public Sub New()
            _Values = New LabelValues(Me)
        End Sub
        Public ReadOnly Property Values As LabelValues
            Get
                Return _Values
            End Get
        End Property
        Public ReadOnly Property ButtonSpecs As ButtonSpecCollection
            Get
                Return _ButtonSpecs
            End Get
        End Property
        Public Property HeaderStyle As HeaderStyle = HeaderStyle.Primary
        Public Property AllowButtonSpecToolTips As Boolean
        Public ReadOnly Property StateCommon As New PaletteTripleValues
        Public ReadOnly Property StateNormal As New PaletteTripleValues
    End Class

    ''' <summary>A button placed on a header; raises Click when the code (or a user) performs it.</summary>
    Partial Public Class ButtonSpecAny
        Inherits Component
        Public Property Text As String = ""
        Public Property ExtraText As String = ""
        Public Property ToolTipTitle As String = ""
        Public Property ToolTipBody As String = ""
        Public Property Image As Image
        Private _Visible As Boolean = True
        Private _Enabled As ButtonEnabled = ButtonEnabled.True
        ''' <summary>Raised when Visible or Enabled changes, so that a drawn header button follows.</summary>
        Friend Event StateChanged As EventHandler
        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                _Visible = value
                RaiseEvent StateChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property Enabled As ButtonEnabled
            Get
                Return _Enabled
            End Get
            Set(value As ButtonEnabled)
                _Enabled = value
                RaiseEvent StateChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property Checked As ButtonEnabled = ButtonEnabled.False
        Public Property Style As PaletteButtonSpecStyle
        Public Property Type As PaletteButtonSpecStyle = PaletteButtonSpecStyle.Generic
        Public Property UniqueName As String = ""
        Public Property Tag As Object
        Public Property KryptonContextMenu As KryptonContextMenu
        Public Event Click As EventHandler
        Public Sub PerformClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    Partial Public Class ButtonSpecCollection
        Inherits List(Of ButtonSpecAny)
    End Class

    ''' <summary>One side of a KryptonSplitContainer: hands on to the SplitterPanel it wraps.</summary>
    Partial Public Class KryptonSplitterPanel
        ''' <summary>
        ''' Krypton's KryptonSplitterPanel is itself a control. This one is a plain wrapper, so any
        ''' member a caller uses has to be forwarded to this SplitterPanel.
        ''' </summary>
        Private ReadOnly _Panel As SplitterPanel
        Public Sub New(panel As SplitterPanel)
            _Panel = panel
        End Sub
        Public Property PanelBackStyle As PaletteBackStyle = PaletteBackStyle.PanelClient
        Public ReadOnly Property Controls As Control.ControlCollection
            Get
                Return _Panel.Controls
            End Get
        End Property
        Public Sub SuspendLayout()
            _Panel.SuspendLayout()
        End Sub
        Public Sub ResumeLayout(performLayout As Boolean)
            _Panel.ResumeLayout(performLayout)
        End Sub
        Public Sub PerformLayout()
            _Panel.PerformLayout()
        End Sub
        ''' <summary>
        ''' Lets callers pass a side wherever a SplitterPanel or Control is expected. They receive
        ''' the wrapped WinForms panel, not this wrapper.
        ''' </summary>
        Public Shared Widening Operator CType(p As KryptonSplitterPanel) As SplitterPanel
            Return p._Panel
        End Operator
    End Class

    Partial Public Class KryptonSplitContainer
        Inherits SplitContainer
        Private _Panel1 As KryptonSplitterPanel
        Private _Panel2 As KryptonSplitterPanel
        Public Shadows ReadOnly Property Panel1 As KryptonSplitterPanel
            Get
                If _Panel1 Is Nothing Then _Panel1 = New KryptonSplitterPanel(MyBase.Panel1)
                Return _Panel1
            End Get
        End Property
        Public Shadows ReadOnly Property Panel2 As KryptonSplitterPanel
            Get
                If _Panel2 Is Nothing Then _Panel2 = New KryptonSplitterPanel(MyBase.Panel2)
                Return _Panel2
            End Get
        End Property
        Public Property ContainerBackStyle As PaletteBackStyle = PaletteBackStyle.PanelClient
        Public Property SeparatorStyle As SeparatorStyle = SeparatorStyle.LowProfile
    End Class

    Partial Public Class KryptonForm
        Inherits Form
        Public Property AllowFormChrome As Boolean = True
    End Class

    Partial Public Class KryptonDataGridView
        Inherits DataGridView
        Public Property HideOuterBorders As Boolean
        Public ReadOnly Property StateNormal As New PaletteTripleValues
        Public ReadOnly Property StateSelected As New PaletteTripleValues
        Public Property GridStyles As New DataGridViewStyles
        Public ReadOnly Property StateCommon As New PaletteTripleValues
    End Class

    Partial Public Class DataGridViewStyles
        Public Property Style As DataGridViewStyle = DataGridViewStyle.List
        Public Property StyleBackground As PaletteBackStyle = PaletteBackStyle.GridBackgroundList
        Public Property StyleColumn As Integer
        Public Property StyleRow As Integer
        Public Property StyleDataCells As Integer
    End Class

    Partial Public MustInherit Class KryptonContextMenuItemBase
        Inherits Component
        Public Property Visible As Boolean = True
        Public Property Tag As Object
    End Class

    Partial Public Class KryptonContextMenuItems
        Inherits KryptonContextMenuItemBase
        Private ReadOnly _Items As New List(Of KryptonContextMenuItemBase)
        Public ReadOnly Property Items As List(Of KryptonContextMenuItemBase)
            Get
                Return _Items
            End Get
        End Property
    End Class

    Partial Public Class KryptonContextMenuItem
        Inherits KryptonContextMenuItemBase
        Public Property Text As String = ""
        Public Property Image As Image
        Public Property Checked As Boolean
        Public Property CheckOnClick As Boolean
        Public Property Enabled As Boolean = True
        Public Event Click As EventHandler
        Public Sub PerformClick()
            If CheckOnClick Then Checked = Not Checked
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    Partial Public Class KryptonContextMenuCheckButton
        Inherits KryptonContextMenuItemBase
        Public Property Text As String = ""
        Public Property Checked As Boolean
        Public Property Enabled As Boolean = True
        Public Event Click As EventHandler
        Public Sub PerformClick()
            Checked = Not Checked
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    Partial Public Class KryptonContextMenu
        Inherits Component
        Private ReadOnly _Items As New List(Of KryptonContextMenuItemBase)
        Public ReadOnly Property Items As List(Of KryptonContextMenuItemBase)
            Get
                Return _Items
            End Get
        End Property
    End Class

End Namespace
