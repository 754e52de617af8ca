Partial Class FormFooter

    ''' <summary>
    ''' Dash style of the separator line along the top edge; read on each paint like LineColor.
    ''' </summary>
    Public Property LineStyle As System.Drawing.Drawing2D.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

End Class
