Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Namespace DevEx

    ''' <summary>
    ''' Einrichten und Verwalten einer Fußzeile
    ''' </summary>
    Public NotInheritable Class Fusszeile

        ''' <summary>
        ''' Vorgabehöhe einer Fußzeile in Pixeln
        ''' </summary>
        Public Const cHoehe As Integer = 17

        Private Sub New()
        End Sub

#Region "Initialisierung"

        ''' <summary>
        ''' Bereitet die angegebene Beschriftung als Bestandteil der Fußzeile vor
        ''' </summary>
        ''' <param name="Beschriftung">Anzeige der Fußzeile</param>
        Public Shared Sub Einrichten(ByVal Beschriftung As LabelControl)

            ' Nothing is ignored.
            If Beschriftung Is Nothing Then Exit Sub

            With Beschriftung
                ' Auto size is off, so the label keeps the size given by the layout instead of
                ' growing with its text.
                .AutoSizeMode = LabelAutoSizeMode.None
                ' The 4 px right padding keeps the right-aligned text off the edge.
                .Padding = New Padding(0, 0, 4, 0)
                .LineVisible = False
                With .Appearance
                    .TextOptions.HAlignment = HorzAlignment.Far
                    .TextOptions.VAlignment = VertAlignment.Center
                End With
            End With

        End Sub

#End Region

    End Class

End Namespace
