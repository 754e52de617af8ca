' A wizard dialog that gathers duplicate-search settings: which fields to compare (checkboxes in a
' layout control), an optional SQL filter and a coordinate rounding precision. The constructor
' restores each setting from the application's registry store under one form key, and Finish
' writes them back before closing with OK, while Cancel closes without saving. Callers read
' SearchFields, SQLFilter and RoundCoords once the dialog has closed. The Help button and the
' form's help request open the same help context.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eHelpContext

Namespace DevEx

Public Class frmAssiSearchDuplicate

    Private Const cRegistryName As String = "Assistents.frmAssiSearchDuplicate"
    Private Const cAppTitle As String = "MultiBaseCS"
    Private _App As BaseClasses.clsApplication

    ''' <summary>
    ''' Each checked box adds its Tag as a field name, but the "Koordinaten" box adds two entries,
    ''' xWGS84 and yWGS84; so checking it plus one other box yields three fields.
    ''' </summary>
    Public ReadOnly Property SearchFields As Collection
        Get
            Dim Fields As Collection = New Collection
            For Each chk As DevExpress.XtraEditors.CheckEdit In Feldauswahl()
                If chk.Checked = False Then Continue For
                If CStr(chk.Tag) = "Koordinaten" Then
                    Fields.Add("xWGS84")
                    Fields.Add("yWGS84")
                Else
                    Fields.Add(chk.Tag.ToString)
                End If
            Next
            Return Fields
        End Get
    End Property

    Public ReadOnly Property SQLFilter As String
        Get
            Dim tmp As String = txtSQL.Value.ToString.Trim
            ' A bare WHERE, which is the constructor's default, is treated as no filter.
            If tmp.ToUpper = "WHERE".ToUpper Then tmp = ""
            ' Example: "Ort = 'X'" becomes "WHERE Ort = 'X'"; text already starting with WHERE in
            ' any letter case is kept unchanged.
            If tmp <> "" AndAlso Not tmp.ToUpper.StartsWith("WHERE") Then tmp = "WHERE " & tmp
            Return tmp
        End Get
    End Property

    Public ReadOnly Property RoundCoords As Integer
        Get
            ' Non-numeric input returns -1, the same value as the no-rounding list item.
            If Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboRoundCoords.Value.Trim()) = False Then
                Return -1
            End If
            Return CInt(cboRoundCoords.Value.Trim)
        End Get
    End Property

    Public Sub New(ByVal Application As BaseClasses.clsApplication)
        ' Dieser Aufruf ist für Windows Form-Designer erforderlich.
        InitializeComponent()

        _App = Application

        WizardControl.ZurueckSichtbar = False
        WizardControl.HilfeSichtbar = True
        Me.AutoAcceptButton = False

        For Each chk As DevExpress.XtraEditors.CheckEdit In Feldauswahl()
            ' Missing settings default to "1", so every box starts checked on first use.
            chk.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(cAppTitle, cRegistryName, CStr(chk.Tag), "1"))
        Next
        txtSQL.Value = _App.NetObjects.Registry.Get34uFormSetting(cAppTitle, cRegistryName, "SQL", "WHERE ")

        cboRoundCoords.Clear()
        cboRoundCoords.AddItem(2, "2 Nachkommastellen", "", Nothing)
        cboRoundCoords.AddItem(3, "3 Nachkommastellen", "", Nothing)
        cboRoundCoords.AddItem(4, "4 Nachkommastellen", "", Nothing)
        cboRoundCoords.AddItem(5, "5 Nachkommastellen", "", Nothing)
        cboRoundCoords.AddItem(6, "6 Nachkommastellen", "", Nothing)
        cboRoundCoords.AddItem(-1, "Koordinaten nicht runden", "", Nothing)
        cboRoundCoords.Value = _App.NetObjects.Registry.Get34uFormSetting(cAppTitle, cRegistryName, "RoundCoords", CStr(-1))
    End Sub

    ''' <summary>
    ''' Only direct children of lcDuplikatsuche are collected; loading, saving and SearchFields all
    ''' use this list, so each Tag serves as both the registry key and the field name.
    ''' </summary>
    Private Function Feldauswahl() As List(Of DevExpress.XtraEditors.CheckEdit)
        Dim Rueckgabe As New List(Of DevExpress.XtraEditors.CheckEdit)
        For Each ctl As Control In lcDuplikatsuche.Controls
            If TypeOf ctl Is DevExpress.XtraEditors.CheckEdit Then
                Rueckgabe.Add(DirectCast(ctl, DevExpress.XtraEditors.CheckEdit))
            End If
        Next
        Return Rueckgabe
    End Function

    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Finish
        For Each chk As DevExpress.XtraEditors.CheckEdit In Feldauswahl()
            ' Stored as "1" or "0", the same form the constructor reads back with CBool.
            _App.NetObjects.Registry.Save34uFormSetting(cAppTitle, cRegistryName, CStr(chk.Tag), CStr(IIf(chk.Checked, "1", "0")))
        Next
        _App.NetObjects.Registry.Save34uFormSetting(cAppTitle, cRegistryName, "SQL", txtSQL.Value)
        _App.NetObjects.Registry.Save34uFormSetting(cAppTitle, cRegistryName, "RoundCoords", cboRoundCoords.Value)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub WizardControl_Help(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WizardControl.Help
        _App.System.ShowHelp(eHelpContext.Liste_Duplikatsuche, "")
    End Sub

    Private Sub frmAssiSearchDuplicate_HelpRequested(sender As System.Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        _App.System.ShowHelp(eHelpContext.Liste_Duplikatsuche, "")
    End Sub

End Class

End Namespace
