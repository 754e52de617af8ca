Namespace DevEx
    Partial Public Class ProxySettings

        Private _KeineAuswahlAnbieten As Boolean

        ''' <summary>
        ''' Bietet zusätzlich "Keine Auswahl" (Modus 0) an: dann gilt die Proxy-Einstellung des Anwenders.
        ''' </summary>
        Public Property KeineAuswahlAnbieten As Boolean
            Get
                Return _KeineAuswahlAnbieten
            End Get
            Set(value As Boolean)
                _KeineAuswahlAnbieten = value
                FillCombo()
                If value Then
                    cboModus.AddItem(0, "Keine Auswahl")
                    cboModus.Value = 0
                    cboModus_ValueChanged()
                End If
            End Set
        End Property

    End Class
End Namespace
