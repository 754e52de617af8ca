' Stand-in for DevExpress (accordion update/expand notifications, check context buttons, vertical grid focus change), written from the callers in 009 DevEx/Daten_Details.

Namespace DevExpress.XtraBars.Navigation

    Partial Public Class AccordionControl
        Public Event ExpandStateChanged As EventHandler

        ''' <summary>
        ''' Only WinForms layout is suspended, so each Expanded change still rebuilds the panel at
        ''' once, whereas DevExpress holds back its updates until EndUpdate.
        ''' </summary>
        Public Sub BeginUpdate()
            SuspendLayout()
        End Sub

        Public Sub EndUpdate()
            ResumeLayout()
        End Sub

        Friend Sub MeldeExpandStateChanged()
            RaiseEvent ExpandStateChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    Partial Public Class AccordionContentContainer
        Public Property EnableIXtraResizeableControlInterfaceProxy As Boolean = True
    End Class

    ''' <summary>A context button that toggles its Checked state on each click before the click handlers run.</summary>
    Public Class AccordionCheckContextButton
        Inherits AccordionContextButton
        Public Property Checked As Boolean

        Public Sub New()
            AddHandler Click, Sub(sender, e) Checked = Not Checked
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraVerticalGrid.Events
    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public Sub New(row As DevExpress.XtraVerticalGrid.Rows.BaseRow, oldRow As DevExpress.XtraVerticalGrid.Rows.BaseRow)
            Me.Row = row
            Me.OldRow = oldRow
        End Sub
        Public ReadOnly Property Row As DevExpress.XtraVerticalGrid.Rows.BaseRow
        Public ReadOnly Property OldRow As DevExpress.XtraVerticalGrid.Rows.BaseRow
    End Class
End Namespace

Namespace DevExpress.XtraVerticalGrid
    Partial Public Class VGridControl
        Private _LetzteFokusZeile As DevExpress.XtraVerticalGrid.Rows.BaseRow

        Public Event FocusedRowChanged(sender As Object, e As DevExpress.XtraVerticalGrid.Events.FocusedRowChangedEventArgs)

        Protected Overrides Sub OnCurrentCellChanged(e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            Dim neu = FocusedRow
            If neu Is _LetzteFokusZeile Then Return
            Dim alt = _LetzteFokusZeile
            _LetzteFokusZeile = neu
            RaiseEvent FocusedRowChanged(Me, New DevExpress.XtraVerticalGrid.Events.FocusedRowChangedEventArgs(neu, alt))
        End Sub
    End Class
End Namespace
