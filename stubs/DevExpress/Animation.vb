' Stand-in for DevExpress.Utils.Animation (the wait indicator 009 frmMap shows while a map loads), written
' from that form's calls: the indicator is the control's wait cursor plus its caption.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevExpress.Utils.Animation

    Public Enum WaitingAnimatorType
        [Default] = 0
        Ring = 1
        Line = 2
        Dot = 3
        Bar = 4
    End Enum

    Public Class WaitingIndicatorProperties
        Public Property Caption As String = ""
        Public Property Description As String = ""
        Public Property ShowCaption As Boolean = True
        Public Property ShowDescription As Boolean = True
        Public Property AnimationElementCount As Integer
        Public Property ContentAlignment As ContentAlignment = ContentAlignment.MiddleCenter
    End Class

    Public Class LineWaitingIndicatorProperties
        Inherits WaitingIndicatorProperties
    End Class

    Public Class RingWaitingIndicatorProperties
        Inherits WaitingIndicatorProperties
    End Class

    Public Class Transition
        Public Property Control As Control
        Public ReadOnly Property WaitingIndicatorProperties As New WaitingIndicatorProperties
        Public ReadOnly Property LineWaitingIndicatorProperties As New LineWaitingIndicatorProperties
        Public ReadOnly Property RingWaitingIndicatorProperties As New RingWaitingIndicatorProperties
    End Class

    Public Class TransitionCollection
        Inherits System.Collections.ObjectModel.Collection(Of Transition)
        Default Public Overloads ReadOnly Property Item(control As Control) As Transition
            Get
                Return Me.FirstOrDefault(Function(t) t.Control Is control)
            End Get
        End Property
    End Class

    Public Class TransitionManager
        Inherits Component
        Private _Control As Control

        Public ReadOnly Property Transitions As New TransitionCollection
        ''' <summary>The caption of the indicator that is shown, or Nothing.</summary>
        Public ReadOnly Property WaitingIndicatorCaption As String

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Sub StartWaitingIndicator(control As Control, properties As WaitingIndicatorProperties)
            StopWaitingIndicator()
            _Control = control
            _WaitingIndicatorCaption = properties.Caption
            ' Unlike DevExpress, which draws an animated waiting indicator over the control, this
            ' only turns on the control's wait cursor and keeps the caption; the other indicator
            ' properties have no effect.
            control.UseWaitCursor = True
        End Sub

        Public Sub StopWaitingIndicator()
            If _Control IsNot Nothing Then _Control.UseWaitCursor = False
            _Control = Nothing
            _WaitingIndicatorCaption = Nothing
        End Sub
    End Class

End Namespace
