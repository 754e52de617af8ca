Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' Sets the count (Anzahl) of the observations marked in the list (ctlListe, Edit_Ortanzahl).
''' Written from its callers: Application, GUID_Daten, Clear_GUID_Daten, RefreshForm, BeobachtungenEdited.
''' </summary>
Public Class frmEditAnzahl
    Inherits Form

    Public Event BeobachtungenEdited()

    Public Property Application As clsApplication
    Public Property GUID_Daten As New List(Of String)

    Private ReadOnly txtAnzahl As New TextBox With {.Dock = DockStyle.Top}
    Private ReadOnly lblInfo As New Label With {.Dock = DockStyle.Top, .AutoSize = False, .Height = 36}
    Private WithEvents cmdOK As New Button With {.Text = "OK", .Dock = DockStyle.Bottom}

    Public Sub New()
        Text = "Anzahl bearbeiten"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(300, 100)
        Controls.Add(cmdOK)
        Controls.Add(txtAnzahl)
        Controls.Add(lblInfo)
        AcceptButton = cmdOK
    End Sub

    Public Sub Clear_GUID_Daten()
        GUID_Daten.Clear()
    End Sub

    Public Sub RefreshForm()
        lblInfo.Text = "Neue Anzahl für " & GUID_Daten.Count & " markierte Beobachtung(en):"
        txtAnzahl.Text = ""
    End Sub

    ''' <summary>Saves the count for all GUID_Daten; False (with a message) when the value is no number or saving fails.</summary>
    Public Function SaveAnzahl() As Boolean
        If Not IsNumeric(txtAnzahl.Text.Trim) Then
            MessageBox.Show("Bitte eine Zahl eingeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Dim BeobEdit As New clsBeobachtungenEdit(Application) With {.GUID_Daten = GUID_Daten}
        If Not BeobEdit.SaveData(clsEnums.eEditDataField.Anzahl, txtAnzahl.Text.Trim) Then
            MessageBox.Show("Die Bearbeitung war nicht erfolgreich.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        RaiseEvent BeobachtungenEdited()
        Return True
    End Function

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If SaveAnzahl() Then DialogResult = DialogResult.OK
    End Sub

End Class
