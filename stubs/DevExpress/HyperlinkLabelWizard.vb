' Stand-in for DevExpress (types and members the 001 wizards use), written from this repository's callers.
Namespace DevExpress.XtraEditors
    ''' <summary>A label that looks like a link and raises Click (HyperlinkClick) when clicked.</summary>
    Public Class HyperlinkLabelControl
        Inherits LabelControl
        Public Event HyperlinkClick As EventHandler
        Public Sub New()
            ForeColor = SystemColors.HotTrack
            Cursor = Cursors.Hand
        End Sub
        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            ' This stub raises HyperlinkClick after every click on the label and passes plain
            ' EventArgs. In DevExpress, the event passes HyperlinkClickEventArgs, which describe
            ' the clicked link.
            RaiseEvent HyperlinkClick(Me, e)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraWizard
    Public Class WizardImageOptions
        Public Property Image As Image
        Public Property ImageWidth As Integer
        Public Property Layout As ImageLayout = ImageLayout.None
    End Class

    Partial Public Class WizardControl
        Public ReadOnly Property ImageOptions As New WizardImageOptions
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Partial Public Class CheckedListBoxItem
        Public Sub New(Value As Object)
            Me.New(Value, Nothing, System.Windows.Forms.CheckState.Unchecked)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    Partial Public Class CheckedListBoxControl
        ''' <summary>True: a click anywhere on an item toggles its check box.</summary>
        Public Property CheckOnClick As Boolean
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum CheckStyles
        Standard
        Radio
        [Default] = Standard
    End Enum
End Namespace

Namespace DevExpress.XtraEditors.Repository
    Partial Public Class RepositoryItemCheckEdit
        Public Property CheckStyle As DevExpress.XtraEditors.Controls.CheckStyles = DevExpress.XtraEditors.Controls.CheckStyles.Standard
    End Class
End Namespace

Namespace DevExpress.XtraLayout
    Public Class LayoutItemToolTipOptions
        Public Property ToolTip As String = ""
        Public Property ToolTipTitle As String = ""
    End Class

    Partial Public Class LayoutControlItem
        Public ReadOnly Property OptionsToolTip As New LayoutItemToolTipOptions
    End Class
End Namespace

Namespace DevExpress.XtraWizard
    Partial Public Class WizardControl
        Implements System.ComponentModel.ISupportInitialize
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.ButtonsPanelControl
    Partial Public Class ButtonImageOptions
        Public Property ImageList As Object
    End Class
End Namespace
