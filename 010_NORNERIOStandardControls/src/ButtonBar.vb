' A navigation bar user control built from Krypton buttons (first, previous, next, last, an
' optional new button, four link buttons, a test button) plus a debug control. Clicks from all of
' them go to one handler, which reads the clicked control's Tag as an eButtonEnum number and
' raises ButtonClick with it. Size and spacing are held in m_ButtonWidth, m_ButtonHeight and
' m_ButtonSpace. Their setters store the value, then call ButtonResize to size and vertically
' centre every button, then ButtonBar_Resize to place them horizontally.
Imports ComponentFactory.Krypton.Toolkit

<System.Drawing.ToolboxBitmap("E:\Aktenschrank\VBEntwicklung\.Net-Entwicklung\u34Controls\u34Controls\My Project\ButtonBar16.bmp")> _
Public Class ButtonBar

    ' Preset Members:
    Private m_ButtonWidth As Integer = 100
    Private m_ButtonHeight As Integer = 25
    Private m_ButtonSpace As Integer = 5

    ''' <summary>
    ''' The argument is the enum value parsed from the clicked control's Tag.
    ''' </summary>
    Public Delegate Sub ButtonClickEventHandler(ByVal nButton As eButtonEnum)

    Public Event ButtonClick As ButtonClickEventHandler

    Public Enum eStyle
        KontaktManager = 1
        MultiBaseCS = 2
    End Enum
    Private m_Style As eStyle = eStyle.KontaktManager
    Public Property Style() As eStyle
        Set(ByVal Value As eStyle)
            m_Style = Value
            ' Assigning Style reapplies the images at once; nothing else calls RefreshButtons, so
            ' the designer images stay until Style is set.
            Call RefreshButtons()
        End Set
        Get
            Style = m_Style
        End Get
    End Property

    ''' <summary>
    ''' These numbers must equal the Tag text of the matching controls, because both ButtonEnabled
    ''' and Controls_Click match on the Tag and not on the control name.
    ''' </summary>
    Public Enum eButtonEnum
        eLinkFirst = 5
        eLinkPrevius = 6
        eLinkNext = 7
        eLinkLast = 8
        eFirst = 0
        ePrevius = 1
        eNext = 2
        eLast = 3
        eNew = 4
        eTest = 9
        eDebugModus = 10
    End Enum

    Public WriteOnly Property ButtonEnabled(Optional ByVal nButton As eButtonEnum = eButtonEnum.eFirst) As Boolean
        Set(ByVal Value As Boolean)
            Dim c As Control
            For Each c In KryptonPanel.Controls
                If TypeOf c Is KryptonButton Then
                    ' CStr of an enum value gives its number, so eNext is compared as "2"; only
                    ' the first KryptonButton in KryptonPanel with that Tag is changed.
                    If c.Tag.ToString = CStr(nButton) Then
                        c.Enabled = Value
                        Exit For
                    End If
                End If
            Next c
            c = Nothing
        End Set
    End Property

    Public Property ButtonLinkVisible() As Boolean
        Get
            ' Reports only cmdLinkFirst, on the assumption that the four link buttons are always
            ' shown or hidden together.
            ButtonLinkVisible = cmdLinkFirst.Visible
        End Get
        Set(ByVal Value As Boolean)
            cmdLinkFirst.Visible = Value
            cmdLinkPrevius.Visible = Value
            cmdLinkNext.Visible = Value
            cmdLinkLast.Visible = Value
        End Set
    End Property

    Public Property ButtonNewVisible() As Boolean
        Get
            ButtonNewVisible = cmdNew.Visible
        End Get
        Set(ByVal Value As Boolean)
            cmdNew.Visible = Value
        End Set
    End Property

    Public Property ButtonTestVisible() As Boolean
        Get
            ButtonTestVisible = cmdTest.Visible
        End Get
        Set(ByVal Value As Boolean)
            cmdTest.Visible = Value
        End Set
    End Property

    Public Property ButtonSpace() As Integer
        Get
            ButtonSpace = m_ButtonSpace
        End Get
        Set(ByVal Value As Integer)
            m_ButtonSpace = Value
            ButtonResize()
            ButtonBar_Resize(Nothing, Nothing)
        End Set
    End Property

    Public Property DebugModusValue() As Boolean
        Get
            DebugModusValue = chkDebug.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkDebug.Checked = Value
        End Set
    End Property

    Public Property DebugModusVisible() As Boolean
        Get
            DebugModusVisible = chkDebug.Visible
        End Get
        Set(ByVal Value As Boolean)
            chkDebug.Visible = Value
        End Set
    End Property

    Public Property DebugModusText() As String
        Get
            DebugModusText = chkDebug.Text
        End Get
        Set(ByVal Value As String)
            chkDebug.Text = Value
        End Set
    End Property

    Public Property ButtonHeight() As Integer
        Get
            ButtonHeight = cmdTest.Height
        End Get
        Set(ByVal Value As Integer)
            ' Heights below 10 are raised to 10 before storing.
            If Value < 10 Then Value = 10
            m_ButtonHeight = Value
            ButtonResize()
            ButtonBar_Resize(Nothing, Nothing)
        End Set
    End Property

    Public Property ButtonWidth() As Integer
        Get
            ButtonWidth = cmdTest.Width
        End Get
        Set(ByVal Value As Integer)
            ' Widths below 20 are raised to 20.
            If Value < 20 Then Value = 20
            m_ButtonWidth = Value
            ButtonResize()
            ButtonBar_Resize(Nothing, Nothing)
        End Set
    End Property

    Private m_Height As Integer
    Private Sub ButtonBar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next
        Dim TotalLenThree As Integer
        ' m_Height caches the last height seen, so the vertical re-sizing in ButtonResize runs
        ' only when the height has changed; it starts at 0, so the first call with a nonzero
        ' height always resizes.
        If m_Height = Me.Height Then
            Else
            Call ButtonResize()
            m_Height = Me.Height
        End If

        cmdNew.Left = m_ButtonSpace
        ' Right-aligns the debug control, leaving one spacing gap at the edge.
        chkDebug.Left = Me.Width - chkDebug.Width - m_ButtonSpace


        If ButtonNewVisible Then
            ' Width of the main group: four navigation buttons, or five when New is visible, each
            ' counted with one spacing gap.
            TotalLenThree = m_ButtonWidth * 5 + 5 * m_ButtonSpace
        Else
            TotalLenThree = m_ButtonWidth * 4 + 4 * m_ButtonSpace
        End If

        If ButtonNewVisible Then
            ' Link buttons sit outside the main group: two slots to its left and, on the right,
            ' directly after the last visible slot (slot 5 with New, slot 4 without).
            cmdLinkFirst.Left = ((Me.Width - TotalLenThree) / 2) - ((2 * m_ButtonWidth + 2 * m_ButtonSpace)) + m_ButtonSpace / 2
            cmdLinkPrevius.Left = ((Me.Width - TotalLenThree) / 2) - ((1 * m_ButtonWidth + 1 * m_ButtonSpace)) + m_ButtonSpace / 2
            cmdLinkNext.Left = ((Me.Width - TotalLenThree) / 2) + ((5 * m_ButtonWidth + 5 * m_ButtonSpace)) + m_ButtonSpace / 2
            cmdLinkLast.Left = ((Me.Width - TotalLenThree) / 2) + ((6 * m_ButtonWidth + 6 * m_ButtonSpace)) + m_ButtonSpace / 2
        Else
            cmdLinkFirst.Left = ((Me.Width - TotalLenThree) / 2) - ((2 * m_ButtonWidth + 2 * m_ButtonSpace)) + m_ButtonSpace / 2
            cmdLinkPrevius.Left = ((Me.Width - TotalLenThree) / 2) - ((1 * m_ButtonWidth + 1 * m_ButtonSpace)) + m_ButtonSpace / 2
            cmdLinkNext.Left = ((Me.Width - TotalLenThree) / 2) + ((4 * m_ButtonWidth + 4 * m_ButtonSpace)) + m_ButtonSpace / 2
            cmdLinkLast.Left = ((Me.Width - TotalLenThree) / 2) + ((5 * m_ButtonWidth + 5 * m_ButtonSpace)) + m_ButtonSpace / 2
        End If


        ' Slot n starts at (Width - TotalLenThree) / 2 + n * (width + space) + space / 2; with
        ' Width 600, width 100, space 5 and New hidden, this gives 90 + 0 + 2.5 for cmdFirst. The
        ' "/" makes a Double, and assigning it to Left rounds half to even, so 92.5 becomes 92.
        cmdFirst.Left = ((Me.Width - TotalLenThree) / 2) + ((0 * m_ButtonWidth + 0 * m_ButtonSpace)) + m_ButtonSpace / 2
        cmdPrevius.Left = ((Me.Width - TotalLenThree) / 2) + ((1 * m_ButtonWidth + 1 * m_ButtonSpace)) + m_ButtonSpace / 2
        cmdNext.Left = ((Me.Width - TotalLenThree) / 2) + ((2 * m_ButtonWidth + 2 * m_ButtonSpace)) + m_ButtonSpace / 2
        cmdLast.Left = ((Me.Width - TotalLenThree) / 2) + ((3 * m_ButtonWidth + 3 * m_ButtonSpace)) + m_ButtonSpace / 2
        cmdNew.Left = ((Me.Width - TotalLenThree) / 2) + ((4 * m_ButtonWidth + 4 * m_ButtonSpace)) + m_ButtonSpace / 2

    End Sub

    Private Sub Controls_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFirst.Click, cmdLast.Click, cmdPrevius.Click, cmdNext.Click, cmdNew.Click, cmdLinkFirst.Click, cmdLinkPrevius.Click, cmdLinkNext.Click, cmdLinkLast.Click, cmdTest.Click, chkDebug.Click

        Dim c As System.Windows.Forms.Control
        Dim sTemp As String
        Dim nButton As eButtonEnum

        c = CType(sender, System.Windows.Forms.Control)
        sTemp = c.Tag
        ' A Tag that is not numeric leaves nButton at its default 0, so the event then reports
        ' eFirst.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTemp) Then
            nButton = CType(CLng(sTemp), eButtonEnum)
        End If
        RaiseEvent ButtonClick(nButton)
        c = Nothing
    End Sub

    Public Sub New()
        InitializeComponent()
        ButtonNewVisible = False
        ButtonTestVisible = False
        ButtonLinkVisible = False
        DebugModusVisible = False
        ' Sets a starting width and lays out once, because the optional controls have just been
        ' hidden and the main group must be centred for four buttons.
        Me.Width = 600
        ButtonBar_Resize(Nothing, Nothing)
    End Sub

    Private Sub RefreshButtons()
        Select Case m_Style
            Case eStyle.KontaktManager
                cmdFirst.Values.Image = My.Resources.Resources.navigate_beginning
                cmdLast.Values.Image = My.Resources.Resources.navigate_end
                cmdNext.Values.Image = My.Resources.Resources.navigate_right
                cmdPrevius.Values.Image = My.Resources.Resources.navigate_left
                cmdNew.Values.Image = My.Resources.Resources.navigate_plus
            ' MultiBaseCS gives cmdNew no image, so it keeps whatever image it had before.
            Case eStyle.MultiBaseCS
                cmdFirst.Values.Image = My.Resources.Resources.GoToFirstRecord
                cmdPrevius.Values.Image = My.Resources.Resources.GoToPreviousRecord
                cmdNext.Values.Image = My.Resources.Resources.GoToNextRecord
                cmdLast.Values.Image = My.Resources.Resources.GoToLastRecord
        End Select
    End Sub

    Private Sub ButtonResize()
        On Error Resume Next
        Dim c As Control
        For Each c In KryptonPanel.Controls
            If TypeOf c Is KryptonButton Then
                c.Width = m_ButtonWidth
                c.Height = m_ButtonHeight
                ' Centres each button vertically; a height of 35 with buttons 25 high gives a Top
                ' of 5.
                c.Top = (Me.Height - m_ButtonHeight) / 2
            End If
        Next
        ' The debug control is centred using the button height, so its top lines up with the
        ' buttons.
        chkDebug.Top = (Me.Height - m_ButtonHeight) / 2
        c = Nothing
    End Sub

End Class
