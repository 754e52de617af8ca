' Dialog for editing a vector given as a direction and a distance. The caller sets Vector_Meter
' and Vector_Grad before showing it, and reads them back after an OK result. The distance box
' shows kilometres or metres, depending on the application's BirdBase settings. The
' _LoadInProgress flag stops the box's change handler from writing back into Vector_Meter while
' the code fills the box itself. OK checks both fields before closing.
Namespace BirdBase
Public Class frmEditVector
#Region "Constants"
    Private Const cAppTitle As String = "MultiBaseCS"
#End Region
#Region "Private Attributes"
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Starts True, so distance edits are ignored until the form's Shown handler has filled the
    ''' box.
    ''' </summary>
    Private _LoadInProgress As Boolean = True
#End Region
#Region "Private Properties"
    ''' <summary>
    ''' Vector in Meter
    ''' </summary>
    Property Vector_Meter As Integer = 0

    Private ReadOnly Property IsVectorGradValid As Boolean
        Get
            ' -999 is the marker the Vector_Grad getter returns when the text matches neither a
            ' number nor an eRichtung name.
            If Me.Vector_Grad = -999 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

#End Region
#Region "Public Properties"
    Property Vector_Grad As Integer
        Get
            ' Text that is not a number is compared case-insensitively with each eRichtung name,
            ' and the matching member's integer value is returned.
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtVectorGrad.Value) Then
                For Each It As NORNERIO.Standard.GIS.clsFunctions.eRichtung In System.Enum.GetValues(GetType(NORNERIO.Standard.GIS.clsFunctions.eRichtung))
                    If Me.txtVectorGrad.Value.Trim.ToLower = It.ToString.Trim.ToLower Then
                        Return It
                    End If
                Next
                Return -999
            Else
                Dim i As Integer = Me.txtVectorGrad.Value
                ' Values above 180 wrap into the negative range, so 270 becomes -180 + 90 = -90.
                ' Values below -180 are not changed here, and the OK handler rejects them.
                If i > 180 Then i = -180 + (i - 180)
                Return i
            End If
        End Get
        Set(ByVal Value As Integer)
            Me.txtVectorGrad.Value = Value
        End Set
    End Property
#End Region
#Region "Initialization / Termination"
    Public Sub New(ByVal Application As BaseClasses.clsApplication)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        _App = Application

        ' Each eRichtung member is added as a choice, with its integer value as the item value and
        ' its name as the display text.
        With Me.txtVectorGrad
            .Clear()
            For Each It As NORNERIO.Standard.GIS.clsFunctions.eRichtung In System.Enum.GetValues(GetType(NORNERIO.Standard.GIS.clsFunctions.eRichtung))
                .AddItem(CInt(It), It.ToString, "", Nothing)
            Next
        End With
    End Sub
#End Region
#Region "Private Methods"
    Private Sub RefreshVectorMeter()
        ' Raising the flag keeps the Value assignments below from triggering
        ' txtVectorMeter_ValueChanged, which would convert the shown text back into Vector_Meter.
        _LoadInProgress = True
        If Not _App.Optionen.BirdBaseSettings.IsShowVectorAsMeter Then
            Me.txtVectorMeter.Label = "Entfernung (km)"
            Me.txtVectorMeter.AllowedChars = "0123456789,"
            ' Kilometre mode uses a comma as the decimal separator, so 1500 m is shown as "1,5".
            Me.txtVectorMeter.Value = ((Me.Vector_Meter / 1000)).ToString.Replace(".", ",")
        Else
            Me.txtVectorMeter.Label = "Entfernung (m)"
            Me.txtVectorMeter.AllowedChars = "0123456789"
            Me.txtVectorMeter.Value = Me.Vector_Meter
        End If
        _LoadInProgress = False
    End Sub
#End Region

#Region "Event Procedures"
#Region "Form"
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Checks run in order: distance first, then the direction text, then the direction range.
        ' Only the first failure is reported.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtVectorMeter.Value) Then
            MessageBox.Show("Das Feld für die Entfernung enthält keine gültige Angabe.", cAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf Not IsVectorGradValid Then
            MessageBox.Show("Das Feld für die Richtung enthält keine gültige Angabe.", cAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Dim i As Integer = Me.Vector_Grad
            If i < -180 Or i > 180 Then
                MessageBox.Show("Das Feld für die Richtung enthält keine gültige Angabe.", cAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtVectorMeter_ValueChanged(ByVal Sender As Object) Handles txtVectorMeter.ValueChanged
        If _LoadInProgress Then Exit Sub
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtVectorMeter.Value) Then
            If Not _App.Optionen.BirdBaseSettings.IsShowVectorAsMeter Then
                ' In kilometre mode the text is parsed with CDbl_DE and multiplied by 1000, so an
                ' entry read as 2.5 stores 2500.
                Me.Vector_Meter = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Me.txtVectorMeter.Value) * 1000
            Else
                Me.Vector_Meter = Me.txtVectorMeter.Value
            End If
        Else
            ' Text that is not a number, including an emptied box, resets the distance to 0.
            Me.Vector_Meter = 0
        End If
    End Sub

    Private Sub frmEditVector_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' This runs on Shown rather than in the constructor, so values the caller set after
        ' construction are displayed.
        RefreshVectorMeter()
        Me.txtVectorGrad.SelectText(0, 0)
        Me.txtVectorGrad.Refresh()
        Me.txtVectorMeter.Focus()
        Me.txtVectorMeter.SelectAll()
        Me.txtVectorMeter.Focus()
    End Sub

#End Region
#End Region

End Class
End Namespace
