Partial Public Class clsOptions

    ''' <summary>Tab moves through every column of a table, locked ones included (stored straight in the registry).</summary>
    Public Property IsTabulatorAlleSpalten As Boolean
        Get
            If _App Is Nothing Then Return Not NORNERIO.Standard.Controls.DevEx.GridEx.TabUeberspringtSpalten
            Return CBool(_App.NetObjects.Registry.Get34uAppSetting(cAppTitle, cSection, "TabulatorAlleSpalten", "0"))
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            _App.NetObjects.Registry.Save34uAppSetting(cAppTitle, cSection, "TabulatorAlleSpalten", IIf(value, "1", "0"))
        End Set
    End Property

    ''' <summary>Hands the Tab setting on to every table of the program.</summary>
    Public Sub UebernehmeTabulatorEinstellung()
        NORNERIO.Standard.Controls.DevEx.GridEx.TabUeberspringtSpalten = Not IsTabulatorAlleSpalten
    End Sub

End Class
