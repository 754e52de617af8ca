Namespace Controls.DevEx

    ''' <summary>Die Auswahl des Referenzsystems unter dem Namen, mit dem die DevEx-Formulare sie einsetzen.</summary>
    Public Class Combo_EPSG
        Inherits Global.NORNERIO.Standard.GIS.Combo_EPSG
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>Die DevEx-Designer rahmen das Feld mit BeginInit/EndInit ein.</summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Die Auswahl des Bundeslandes unter dem Namen, mit dem die DevEx-Formulare sie einsetzen.</summary>
    Public Class Combo_Bundesland
        Inherits Global.NORNERIO.Standard.GIS.Combo_Bundesland
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>Die DevEx-Designer rahmen das Feld mit BeginInit/EndInit ein.</summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
