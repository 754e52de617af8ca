' Edits one observer licence object in a dialog. The caller must set Application first, because
' that setter fills the federal-state combo and every error handler logs through it, and must set
' Lizenz before the form is shown. On Shown the fields are cleared, the header title is set for a
' new or an existing record, and the licence values are copied in. OK validates the dates, writes
' the values back into the same licence instance and closes with DialogResult.OK. Cancel closes
' without touching the licence, and exceptions in each step are logged instead of raised.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components
Imports System.ComponentModel

Namespace DevEx
Public Class frmEditLizenz

    '******************************************************
    '*** Konstanten
    '******************************************************

    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditLizenz"

    '******************************************************
    '*** Membervariablen
    '******************************************************

    Private _App As clsApplication
    Private _Lizenz As clsBeobachterLizenz

    '******************************************************
    '*** Properties
    '******************************************************

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            ' Assigning the application immediately loads the combo data, so each new assignment
            ' reloads it.
            InitForm()
        End Set
    End Property

    Public Property Lizenz() As clsBeobachterLizenz
        Get
            Return _Lizenz
        End Get
        Set(ByVal Value As clsBeobachterLizenz)
            ' Only the reference is kept; the OK handler writes its changes straight into this
            ' object, so the caller sees them on the instance it passed in.
            _Lizenz = Value
        End Set
    End Property

    '*** Ist ein Start der Lizenz eingetragen? Ohne geht es nicht.

    Private ReadOnly Property HatDatumStart As Boolean
        Get
            ' An empty editor and one whose DateTime equals DateTime.MinValue both count as "no
            ' date".
            Return txtDatumStart.EditValue IsNot Nothing AndAlso txtDatumStart.DateTime <> System.DateTime.MinValue
        End Get
    End Property

    '*** Ist ein Ende der Lizenz eingetragen?

    Private ReadOnly Property HatDatumEnde As Boolean
        Get
            Return txtDatumEnde.EditValue IsNot Nothing AndAlso txtDatumEnde.DateTime <> System.DateTime.MinValue
        End Get
    End Property

    '*******************************************************************************
    '*** Kopfdaten aufbereiten
    '*******************************************************************************

    Private Sub InitForm()

        Try

            '*** Bundesland (in BL-Abhängigkeit, deshalb Eigenkreation)

            With txtBundesland
                ' The data table, the value member and the display member all come from the same
                ' Bundesland dataset type, so values and captions stay aligned.
                .SetDataSource(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Bundesland),
                               _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Bundesland),
                               _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Bundesland))
            End With

        Catch ex As Exception
            ' The error is only logged, so the form stays usable with a possibly empty combo.
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "InitForm", 0, 0, "", False)
        End Try

    End Sub

    '******************************************************
    '*** Datenaufbereitung
    '******************************************************

    Private Sub frmEditLizenz_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Try

            '*** Wenn GUID leer -> neue Lizenz

            If _Lizenz.GUID_BeobachterLizenz.Trim = "" Then
                ' Cleared in both branches so nothing from a previous display remains before the
                ' fields are filled.
                ClearData()
                BearbeitungTitelSetzen(Root, "Lizenz", "Neue Lizenz", True, "")
                txtGUIDLizenz.Value = "Neuer Eintrag"
            Else
                ClearData()
                BearbeitungTitelSetzen(Root, "Lizenz", "Neue Lizenz", False, NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(_Lizenz.ID_Bundesland))
                txtGUIDLizenz.Value = _Lizenz.GUID_BeobachterLizenz
            End If

            '*** Gemeinsame Datenaufbereitung

            With _Lizenz

                txtBemerkung.Value = .Bemerkung

                ' A missing date becomes a Nothing EditValue, so HatDatumStart and HatDatumEnde
                ' later report False for it.
                If .DatumStart.HasValue Then
                    txtDatumStart.EditValue = .DatumStart.Value
                Else
                    txtDatumStart.EditValue = Nothing
                End If

                If .DatumEnde.HasValue Then
                    txtDatumEnde.EditValue = .DatumEnde.Value
                Else
                    txtDatumEnde.EditValue = Nothing
                End If

                ' The enum is stored as the string of its integer value, the form that the OK
                ' handler parses back.
                txtBundesland.Value = CStr(CInt(.ID_Bundesland))

            End With

            txtDatumStart.Focus()

        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "frmEditLizenz_Shown", 0, 0, "", False)
        End Try

    End Sub

    '*** Alle Felder leeren

    Private Sub ClearData()
        Try
            txtBemerkung.Value = ""
            txtDatumStart.EditValue = Nothing
            txtGUIDLizenz.Value = ""
            txtDatumEnde.EditValue = Nothing
            ' Default state ID for the empty form; Shown overwrites it with the licence's value
            ' right after clearing.
            txtBundesland.Value = CStr(20016)
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "ClearData", 0, 0, "", False)
        End Try
    End Sub

    '******************************************************
    '*** Steuerungselemente im Formularfuß
    '******************************************************

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        Try

            ' DialogResult is set before Close so the caller's ShowDialog returns Cancel, and the
            ' licence stays unchanged.
            DialogResult = DialogResult.Cancel
            Close()

        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "FormFooter_CancelButtonClick", 0, 0, "", False)
        End Try

    End Sub

    '*** Dialog beenden

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        '*** Werte zurückgeben

        Try

            If Not HatDatumStart Then

                clsTaskDialog.ZeigeMeldung(Nothing, "Kein Startdatum angegeben",
                                  "Bitte geben Sie ein Startdatum für die Gültigkeit der Lizenz an.",
                                  _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                ' Returning here keeps the dialog open and writes nothing.
                Exit Sub

            End If

            ' Only the date parts are compared, so a start of 14:00 and an end of 08:00 on the
            ' same day are accepted.
            If HatDatumEnde AndAlso txtDatumEnde.DateTime.Date < txtDatumStart.DateTime.Date Then

                clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Gültigkeitszeitraum",
                                  "Das Ende der Gültigkeit liegt vor dem Start.",
                                  _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                Exit Sub

            End If

            '*** Bundesland mappen

            Dim lBundesland As Integer = 0
            ' A Nothing value becomes "", TryParse fails and lBundesland stays 0. A value of
            ' "20016" yields 20016.
            Integer.TryParse(If(txtBundesland.Value?.ToString(), "").Trim(), lBundesland)

            With _Lizenz

                ' CType does not check that the number is a defined enum member, so 0 is stored as
                ' is.
                .ID_Bundesland = CType(lBundesland, eBundeslaender)

                If HatDatumStart Then
                    ' The full DateTime, including any time part, is stored.
                    .DatumStart = txtDatumStart.DateTime
                Else
                    .DatumStart = Nothing
                End If

                If HatDatumEnde Then
                    .DatumEnde = txtDatumEnde.DateTime
                Else
                    .DatumEnde = Nothing
                End If

                .Bemerkung = txtBemerkung.Value

            End With

            '*** Werte zurückgeben

            DialogResult = DialogResult.OK
            ' Runs only after all fields are written. An exception above is logged and leaves the
            ' dialog open, with the fields written up to that point already changed.
            Close()

        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "FormFooter_OKButtonClick", 0, 0, "", False)
        End Try

    End Sub

End Class
End Namespace
