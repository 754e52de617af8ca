' Provides a single-line count input made of a minimum field and an optional maximum field, laid
' out side by side. The setters for precision mode, border colour, button state and read-only all
' go through RefreshDesign, which pushes that state onto both inner fields and then recomputes
' their widths with FelderGleichBreit. The same width routine also runs whenever the layout
' control is resized. Changes in either field are re-raised as one ValueChanged event. The
' quick-entry request ShowInputAnzahl comes from the minimum field's button or its Enter key.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.Utils
Imports System.Reflection
Imports System.Linq
Imports DevExpress.XtraLayout

Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsXMLNodeFiller
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Public Class Anzahl : Inherits Standard.Controls.DevEx.ctlBase
    Implements Standard.Controls.DevEx.IEinzeiligesFeld

#Region "Properties"

    Public Event ValueChanged(ByVal Sender As Object)
    Public Event ShowInputAnzahl()

    ''' <summary>
    ''' Starts as Keine_Angaben, so the maximum field stays hidden until the mode is set to Bereich.
    ''' </summary>
    Dim _ID_GenauigkeitAnzahl As eGenauigkeit_Anzahl = eGenauigkeit_Anzahl.Keine_Angaben
    Public Property ID_GenauigkeitAnzahl() As eGenauigkeit_Anzahl
        Get
            Return _ID_GenauigkeitAnzahl
        End Get
        Set(ByVal value As eGenauigkeit_Anzahl)
            _ID_GenauigkeitAnzahl = value

            RefreshDesign()
        End Set
    End Property

    Dim _TextBorderColor As Color? = Nothing
    Public Property TextBorderColor() As Color?
        Get
            Return _TextBorderColor
        End Get
        Set(ByVal value As Color?)
            _TextBorderColor = value
            RefreshDesign()
        End Set
    End Property

    Dim _IsButtonEnabled As Boolean = True
    Public Property IsButtonEnabled() As Boolean
        Get
            Return _IsButtonEnabled
        End Get
        Set(value As Boolean)
            _IsButtonEnabled = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Overloads hides the base property, so the value is copied to both inner fields only when set
    ''' through this type. The null checks cover a call made before the fields exist.
    ''' </summary>
    Public Overloads Property AccessibleDescription As String
        Get
            Return MyBase.AccessibleDescription
        End Get
        Set(value As String)
            MyBase.AccessibleDescription = value
            If Not txtAnzahlMin Is Nothing Then
                txtAnzahlMin.AccessibleDescription = value
            End If
            If Not txtAnzahlMax Is Nothing Then
                txtAnzahlMax.AccessibleDescription = value
            End If
        End Set
    End Property

    Dim _IsReadOnly As Boolean = False
    Public Property IsReadOnly() As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(value As Boolean)
            _IsReadOnly = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Any field content that the helper does not accept as a number, such as an empty field, comes
    ''' back as Nothing rather than raising an error.
    ''' </summary>
    Public Property AnzahlMin As Integer?
        Get
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlMin.Value) Then
                Return CInt(txtAnzahlMin.Value)
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            ' Nothing clears the field with an empty string, which the getter maps back to
            ' Nothing, so the round trip keeps the value.
            If value Is Nothing Then
                txtAnzahlMin.Value = ""
            Else
                txtAnzahlMin.Value = value
            End If
        End Set
    End Property
    Public Property AnzahlMax As Integer?
        Get
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlMax.Value) Then
                Return CInt(txtAnzahlMax.Value)
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            If value Is Nothing Then
                txtAnzahlMax.Value = ""
            Else
                txtAnzahlMax.Value = value
            End If
        End Set
    End Property
#End Region
#Region "Public Functions"

    Public Sub New()
        InitializeComponent()
        AutoLayoutZeilen = False
        LayoutMain.AutoScroll = False
    End Sub

    Private Sub RefreshDesign()
        With Me
            ' Only Bereich shows the maximum field and hides the quick-entry button. Every other
            ' mode shows a single field that has the button.
            Select Case _ID_GenauigkeitAnzahl
                Case eGenauigkeit_Anzahl.Bereich
                    txtAnzahlMin.IsButtonVisible = False
                    itemAnzahlMax.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                Case Else
                    txtAnzahlMin.IsButtonVisible = True
                    txtAnzahlMin.ButtonToolTip = "Schnelleingabe für die Anzahl öffnen"
                    itemAnzahlMax.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End Select
            txtAnzahlMin.TextBorderColor = _TextBorderColor
            txtAnzahlMax.TextBorderColor = _TextBorderColor

            txtAnzahlMin.IsReadOnly = _IsReadOnly
            txtAnzahlMax.IsReadOnly = _IsReadOnly
            ' Read-only wins over IsButtonEnabled: both buttons are disabled while _IsReadOnly is
            ' set, and the stored flag stays unchanged so it applies again afterwards.
            If _IsReadOnly Then
                txtAnzahlMax.IsButtonEnabled = False
                txtAnzahlMin.IsButtonEnabled = False
            Else
                txtAnzahlMax.IsButtonEnabled = _IsButtonEnabled
                txtAnzahlMin.IsButtonEnabled = _IsButtonEnabled
            End If

            ' Widths are set at once and again through BeginInvoke after pending messages, when
            ' the layout reflects the new item visibility. The deferred call is only queued once a
            ' window handle exists.
            FelderGleichBreit()
            If Me.IsHandleCreated Then
                Me.BeginInvoke(New MethodInvoker(AddressOf FelderGleichBreit))
            End If

        End With
    End Sub

    ''' <summary>
    ''' Re-entrancy guard. Changing size constraints or calling EndUpdate can resize LayoutMain,
    ''' whose SizeChanged handler would otherwise call FelderGleichBreit again while it is still
    ''' running.
    ''' </summary>
    Private _SetztBreite As Boolean = False

    Private Sub FelderGleichBreit()
        If _SetztBreite Then Exit Sub
        Try
            _SetztBreite = True
            LayoutMain.BeginUpdate()

            ' In single-field mode the minimum item takes the full client width, clamped to at
            ' least 1 pixel.
            If itemAnzahlMax.Visibility <> DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then
                Dim TotalWidth As Integer = Math.Max(1, LayoutMain.ClientSize.Width)
                itemAnzahlMin.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
                itemAnzahlMin.MinSize = New Size(TotalWidth, 0)
                itemAnzahlMin.MaxSize = New Size(TotalWidth, 0)
            Else
                Dim captionFont As Font = itemAnzahlMax.AppearanceItemCaption.GetFont()
                Dim measuredWidth As Integer = TextRenderer.MeasureText(itemAnzahlMax.Text, captionFont, Size.Empty, TextFormatFlags.NoPadding).Width
                ' The caption width gets 6 logical units of padding on each side, scaled to the
                ' current DPI. For example, a 20-pixel caption at 96 DPI gives 32.
                Dim requiredWidth As Integer = measuredWidth + 2 * LogicalToDeviceUnits(6)
                itemAnzahlMax.TextSize = New Size(requiredWidth, Math.Max(itemAnzahlMax.TextSize.Height, captionFont.Height))

                ' With a client width of 200 and a required width of 32, 168 remains, and the
                ' minimum item is fixed to 84 pixels. A negative remainder still yields at least 1
                ' pixel.
                Dim remainingWidth As Integer = LayoutMain.ClientSize.Width - requiredWidth
                Dim inputWidth As Integer = Math.Max(1, remainingWidth \ 2)
                itemAnzahlMin.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
                itemAnzahlMin.MinSize = New Size(inputWidth, 0)
                itemAnzahlMin.MaxSize = New Size(inputWidth, 0)
            End If
        Finally
            LayoutMain.EndUpdate()
            _SetztBreite = False
        End Try
    End Sub

    ''' <summary>
    ''' Adopts the inner field's height once it is positive, so the control does not keep a designer
    ''' height that differs from its editor.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        If txtAnzahlMin Is Nothing Then
            Exit Sub
        End If
        ' Höhe, die das Control wünscht, übernehmen, sobald die Eingabehöhe verfügbar wird.
        If txtAnzahlMin.Height > 0 AndAlso Me.Height <> txtAnzahlMin.Height Then
            Me.Height = txtAnzahlMin.Height
        End If
    End Sub

    Private Sub LayoutMain_SizeChanged(sender As Object, e As EventArgs) Handles LayoutMain.SizeChanged
        FelderGleichBreit()
    End Sub

    ''' <summary>
    ''' Both fields feed one event, and the sender is this control rather than the field that
    ''' changed.
    ''' </summary>
    Private Sub txtAnzahl_ValueChanged(ByVal Sender As Object) Handles txtAnzahlMax.ValueChanged, txtAnzahlMin.ValueChanged
        RaiseEvent ValueChanged(Me)

    End Sub

    Private Sub txtAnzahlMin_ButtonClick(ByVal Sender As Object) Handles txtAnzahlMin.ButtonClick
        If Not IsButtonEnabled Then Exit Sub
        ' Quick entry re-enters the count, so it is refused with an information message when the
        ' minimum field already holds text, and no event is raised.
        If txtAnzahlMin.Value.ToString.Trim <> "" Then
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Schnelleingabe nicht möglich", "Die Schnelleingabe erfasst die Anzahl neu und öffnet deshalb nur bei leerem Feld Anzahl.", "Neue Anzahl erfassen", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        RaiseEvent ShowInputAnzahl()
    End Sub

    ''' <summary>
    ''' Enter raises the quick-entry request without the empty-field check used by the button. It is
    ''' blocked only when the button is disabled or the control is read-only.
    ''' </summary>
    Private Sub txtAnzahlMin_ControlKeyDown(Sender As Object, e As KeyEventArgs) Handles txtAnzahlMin.ControlKeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If Not IsButtonEnabled Then Exit Sub
                If _IsReadOnly Then Exit Sub
                RaiseEvent ShowInputAnzahl()
        End Select
    End Sub

#End Region
End Class
End Namespace
