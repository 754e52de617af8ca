' Stand-in for Syncfusion grid options used by the search dialogs of part 009; not the vendor's code.

Namespace Syncfusion.Windows.Forms.Grid.Grouping

    Partial Public Class GridTableOptionsStyleInfo
        ''' <summary>False: a click on a column header does not sort the records.</summary>
        Public Property AllowSortColumns As Boolean = True
    End Class

End Namespace

Namespace Syncfusion.Grouping

    Partial Public Class Table
        ''' <summary>The row index shown first: setting it scrolls that row to the top of the grid.</summary>
        Public Property StartIndex As Integer
            Get
                Return _Grid.TableControl.TopRowIndex
            End Get
            Set(value As Integer)
                _Grid.TableControl.TopRowIndex = value
            End Set
        End Property
    End Class

End Namespace
