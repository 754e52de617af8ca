Namespace Controls.DevEx

    ''' <summary>Die Auswahl des Referenzsystems unter dem Namen, mit dem die DevEx-Formulare sie einsetzen.</summary>
    Public Class Combo_EPSG
        Inherits Global.NORNERIO.Standard.GIS.Combo_EPSG
    End Class

    ''' <summary>Die Auswahl des Bundeslandes unter dem Namen, mit dem die DevEx-Formulare sie einsetzen.</summary>
    Public Class Combo_Bundesland
        Inherits Global.NORNERIO.Standard.GIS.Combo_Bundesland
    End Class

End Namespace
