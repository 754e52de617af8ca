' Stand-in for DevExpress WinForms (header buttons of a group control, as 009 DevEx.FFH_Beobachtungen uses them), written from this repository's callers; not the vendor's code.
Namespace DevExpress.XtraEditors

    Partial Public Class GroupControl
        Public ReadOnly Property CustomHeaderButtons As New DevExpress.XtraLayout.HeaderButtonCollection
        Public Property CustomHeaderButtonsLocation As DevExpress.Utils.GroupElementLocation = DevExpress.Utils.GroupElementLocation.Default

        Public Event CustomButtonClick As DevExpress.XtraBars.Docking2010.BaseButtonEventHandler

        ''' <summary>Clicks a header button as the user does: CustomButtonClick is raised for an enabled, visible button.</summary>
        Public Sub PerformButtonClick(button As DevExpress.XtraEditors.ButtonPanel.IBaseButton)
            If button Is Nothing OrElse Not button.Enabled OrElse Not button.Visible Then Return
            RaiseEvent CustomButtonClick(Me, New DevExpress.XtraBars.Docking2010.BaseButtonEventArgs(button))
        End Sub
    End Class

End Namespace
