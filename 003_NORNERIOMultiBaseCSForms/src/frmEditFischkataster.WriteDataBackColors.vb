' Moves the values entered on this form into two observation records, Beobachtung for adults and
' Beobachtung_Juvenil for juveniles, and sets how the input fields are highlighted. Both records
' take their group, observer, date, place and coordinates from Aufnahme, and their counts from
' _Anzahl_Adult and _Anzahl_Juvenil. Whenever a count field changes or the length list is cleared,
' the handlers recompute those totals and then redraw the chart. Closing saves the form status
' under cRegistryName and closes the open popups. The OK button stores data only when
' CanEditBeobachtung is set and leaves the form open if StoreData reports False.
Option Explicit On
Imports NORNERIO.Standard.Forms
Imports NORNERIO.Standard.Constants
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls

Imports NORNERIO.MultiBaseCS.UserControls

Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Controls
Imports NORNERIO.MultiBaseCS.Classes
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.XtraCharts

Imports System.Drawing


Partial Public Class frmEditFischkataster
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Key under which FormClosing saves and restores the window status, together with the
    ''' application title.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditFischkataster"

    ''' <summary>
    ''' Fills the adult and the juvenile record from the form fields and Aufnahme; nothing is saved
    ''' here. RefreshAnzahlGesamt runs first, before _Anzahl_Adult and _Anzahl_Juvenil are read
    ''' below.
    ''' </summary>
    Private Function WriteDataToBeobachtung() As Boolean
        RefreshAnzahlGesamt()

        ' The adult record is also written when its count is 0 but GUID_Daten is not empty.
        ' Example: _Anzahl_Adult = 0 with a filled GUID_Daten still enters this block and writes
        ' AnzahlMin = 0. With a count of 0 and an empty GUID_Daten, the adult record is left
        ' untouched.
        If _Anzahl_Adult > 0 OrElse Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
            With Beobachtung
                .ID_AddIn = 24
                .GUID_Group = Aufnahme.GUID_Aufnahme
                .GUID_Beobachter = Aufnahme.GUID_Beobachter
                .Datum = Aufnahme.Datum
                .Set_GUID_Ort(Aufnahme.GUID_Ort, True)
                .Ortsbezeichnung = Aufnahme.Ort.Ortsbezeichnung
                ' The find point always uses the coordinates of Aufnahme with the fixed tolerance
                ' genau_bis_100_m, so a position set earlier on the record is replaced.
                .SetNewFundpunkt(Aufnahme.xWGS84, Aufnahme.yWGS84, BaseClasses.clsEnums.eToleranz.genau_bis_100_m)
                .Bemerkung = txtBemerkung.Value
                .GenauigkeitAnzahl = BaseClasses.clsEnums.eGenauigkeit_Anzahl.Genau
            End With
            Beobachtung.ID_Art = ID_Art
            ' The unit is set only when none is set yet, so a unit already on the record is kept.
            ' The juvenile record, by contrast, always gets 9.
            If Beobachtung.ID_Einheit = 0 Then Beobachtung.ID_Einheit = 8
            Beobachtung.AnzahlMin = _Anzahl_Adult
            ' Non-numeric or empty mass text clears the stored mass to Nothing rather than keeping
            ' an old value.
            If clsGlobalFunctions.IsNumber(txtMasseKgGesamt.Value) Then
                Beobachtung.Masse_kg_gesamt = clsGlobalFunctions.CDbl_DE(txtMasseKgGesamt.Value)
            Else
                Beobachtung.Masse_kg_gesamt = Nothing
            End If
            ' These three codes are assigned only when the field holds a number. Empty input keeps
            ' whatever value the record already had, unlike the male and female counts below,
            ' which are reset to Nothing.
            If clsGlobalFunctions.IsNumber(txtVerhalten.Value) Then Beobachtung.ID_Verhalten = CInt(txtVerhalten.Value)
            If clsGlobalFunctions.IsNumber(txtQualitaet.Value) Then Beobachtung.ID_Qualitaet = CInt(txtQualitaet.Value)
            If clsGlobalFunctions.IsNumber(txtReproduktion.Value) Then Beobachtung.ID_Reproduktion = CInt(txtReproduktion.Value)
            ' The split into male and female counts is written only to the adult record. The
            ' juvenile record never receives it.
            If clsGlobalFunctions.IsNumber(txtAnzahlMaennlich.Value) Then
                Beobachtung.AnzahlMaennlich = CInt(txtAnzahlMaennlich.Value)
            Else
                Beobachtung.AnzahlMaennlich = Nothing
            End If
            If clsGlobalFunctions.IsNumber(txtAnzahlWeiblich.Value) Then
                Beobachtung.AnzahlWeiblich = CInt(txtAnzahlWeiblich.Value)
            Else
                Beobachtung.AnzahlWeiblich = Nothing
            End If
        End If


        ' The juvenile record is filled only when its count is positive and has no GUID check. If
        ' the count drops to 0, this method leaves Beobachtung_Juvenil unchanged.
        If _Anzahl_Juvenil > 0 Then
            With Beobachtung_Juvenil
                .ID_AddIn = 24
                .GUID_Group = Aufnahme.GUID_Aufnahme
                .GUID_Beobachter = Aufnahme.GUID_Beobachter
                .Datum = Aufnahme.Datum
                .Set_GUID_Ort(Aufnahme.GUID_Ort, True)
                .Ortsbezeichnung = Aufnahme.Ort.Ortsbezeichnung
                .SetNewFundpunkt(Aufnahme.xWGS84, Aufnahme.yWGS84, BaseClasses.clsEnums.eToleranz.genau_bis_100_m)
                .ID_Art = ID_Art
                .ID_Einheit = 9
                .GenauigkeitAnzahl = BaseClasses.clsEnums.eGenauigkeit_Anzahl.Genau
                .AnzahlMin = _Anzahl_Juvenil
                .Bemerkung = txtBemerkung.Value
            End With
            ' The same code fields feed both records, so adults and juveniles of one entry share
            ' behaviour, quality and reproduction values.
            If clsGlobalFunctions.IsNumber(txtVerhalten.Value) Then Beobachtung_Juvenil.ID_Verhalten = CInt(txtVerhalten.Value)
            If clsGlobalFunctions.IsNumber(txtQualitaet.Value) Then Beobachtung_Juvenil.ID_Qualitaet = CInt(txtQualitaet.Value)
            If clsGlobalFunctions.IsNumber(txtReproduktion.Value) Then Beobachtung_Juvenil.ID_Reproduktion = CInt(txtReproduktion.Value)
            ' The total mass is copied to the juvenile record as well, so both records carry the
            ' same figure.
            If clsGlobalFunctions.IsNumber(txtMasseKgGesamt.Value) Then
                Beobachtung_Juvenil.Masse_kg_gesamt = clsGlobalFunctions.CDbl_DE(txtMasseKgGesamt.Value)
            Else
                Beobachtung_Juvenil.Masse_kg_gesamt = Nothing
            End If
        End If

        ' The result is True on every path through the method.
        Return True
    End Function
    ''' <summary>
    ''' Applies the view options to the input fields. Required fields are tinted with
    ''' EingabeRequiredFieldColor, and the focused field shows EingabeActiveFieldColor. Both option
    ''' flags are read once at the start and used for every field.
    ''' </summary>
    Private Sub RefreshBackColors()
        Dim mIsMarkRequiredControls As Boolean = Application.Optionen.ViewSettings.IsMarkRequiredControls
        Dim mIsMarkActiveControl As Boolean = Application.Optionen.ViewSettings.IsMarkActiveControl

        ' A field gets the required color only when marking is enabled globally and the field's
        ' own required flag is set. Otherwise it reverts to white. IsShowReadOnlyBackColor is
        ' switched off while the required color is applied and back on otherwise.
        If mIsMarkRequiredControls AndAlso Application.Optionen.RequiredFields.Qualitaet Then
            txtQualitaet.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtQualitaet.IsShowReadOnlyBackColor = False
        Else
            txtQualitaet.TextBackColor = Color.White
            txtQualitaet.IsShowReadOnlyBackColor = True
        End If
        If mIsMarkRequiredControls AndAlso Application.Optionen.RequiredFields.Verhalten Then
            txtVerhalten.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtVerhalten.IsShowReadOnlyBackColor = False
        Else
            txtVerhalten.TextBackColor = Color.White
            txtVerhalten.IsShowReadOnlyBackColor = True
        End If
        If mIsMarkRequiredControls AndAlso Application.Optionen.RequiredFields.Reproduktion Then
            txtReproduktion.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtReproduktion.IsShowReadOnlyBackColor = False
        Else
            txtReproduktion.TextBackColor = Color.White
            txtReproduktion.IsShowReadOnlyBackColor = True
        End If
        ' The Anzahl flag tints both total fields together. Their read-only back color setting is
        ' not changed here.
        If mIsMarkRequiredControls AndAlso Application.Optionen.RequiredFields.Anzahl Then
            txtAnzahlGesamt.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtAnzahlGesamtAdultJuvenil.TextBackColor = _App.System.EingabeRequiredFieldColor
        Else
            txtAnzahlGesamt.TextBackColor = Color.White
            txtAnzahlGesamtAdultJuvenil.TextBackColor = Color.White
        End If

        ' The active highlight color is assigned even when IsShowActiveBackColor is off, so
        ' changing the option and calling this method again is enough to switch the highlight on.
        txtVerhalten.IsShowActiveBackColor = mIsMarkActiveControl
        txtVerhalten.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtQualitaet.IsShowActiveBackColor = mIsMarkActiveControl
        txtQualitaet.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtReproduktion.IsShowActiveBackColor = mIsMarkActiveControl
        txtReproduktion.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtMasseKgGesamt.IsShowActiveBackColor = mIsMarkActiveControl
        txtMasseKgGesamt.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtGrenzlaenge.IsShowActiveBackColor = mIsMarkActiveControl
        txtGrenzlaenge.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAnzahlGesamt.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahlGesamt.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAnzahlGesamtAdultJuvenil.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahlGesamtAdultJuvenil.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAnzahlMaennlich.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahlMaennlich.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahlWeiblich.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahlWeiblich.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtBemerkung.IsShowActiveBackColor = mIsMarkActiveControl
        txtBemerkung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        ' The per-length count fields from _01 to _40 and the class fields from _40_45 to _100
        ' match the controls in the Handles list of txtAnzahl_ValueChanged. A new count field must
        ' be added in both places.
        txtAnzahl_01.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_01.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_02.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_02.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_03.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_03.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_04.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_04.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_05.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_05.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_06.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_06.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_07.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_07.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_08.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_08.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_09.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_09.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAnzahl_10.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_10.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_11.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_11.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_12.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_12.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_13.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_13.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_14.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_14.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_15.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_15.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_16.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_16.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_17.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_17.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_18.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_18.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_19.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_19.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAnzahl_20.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_20.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_21.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_21.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_22.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_22.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_23.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_23.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_24.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_24.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_25.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_25.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_26.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_26.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_27.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_27.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_28.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_28.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_29.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_29.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_30.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_30.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAnzahl_31.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_31.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_32.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_32.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_33.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_33.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_34.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_34.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_35.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_35.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_36.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_36.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_37.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_37.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_38.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_38.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_39.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_39.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_40.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_40.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_40_45.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_40_45.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_45_50.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_45_50.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_50_55.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_50_55.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_55_60.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_55_60.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_60_70.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_60_70.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_70_80.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_70_80.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_80_90.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_80_90.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAnzahl_90_100.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_90_100.TextActiveBackColor = _App.System.EingabeActiveFieldColor
        txtAnzahl_100.IsShowActiveBackColor = mIsMarkActiveControl
        txtAnzahl_100.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    End Sub

    ''' <summary>
    ''' Closes the popups of the three code fields. It is public so callers outside the form can use
    ''' it, and FormClosing calls it after saving the window status.
    ''' </summary>
    Public Sub CloseCombos()


        txtQualitaet.ClosePopup(False)
        txtVerhalten.ClosePopup(False)
        txtReproduktion.ClosePopup(False)


    End Sub
    ''' <summary>
    ''' The window status is saved before the popups are closed, under the application title and
    ''' cRegistryName.
    ''' </summary>
    Private Sub frmEditFischkataster_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)


        CloseCombos()

    End Sub

    ''' <summary>
    ''' Cancel closes the form without writing to either record.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' When CanEditBeobachtung is False, the form closes with OK and nothing is stored. When
    ''' StoreData returns False, the method exits before DialogResult is set, so the form stays open
    ''' for correction.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If CanEditBeobachtung Then
            If StoreData() = False Then Exit Sub
        End If

        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' One handler serves every length count field and txtGrenzlaenge. While _LoadingInProgress is
    ''' set, it returns at once, so filling the fields during loading does not trigger a recount and
    ''' a chart redraw for each field.
    ''' </summary>
    Private Sub txtAnzahl_ValueChanged(ByVal Sender As Object) _
        Handles txtAnzahl_05.ValueChanged, txtAnzahl_06.ValueChanged, _
                txtAnzahl_09.ValueChanged, txtAnzahl_08.ValueChanged, txtAnzahl_07.ValueChanged, txtAnzahl_04.ValueChanged, txtAnzahl_03.ValueChanged, txtAnzahl_02.ValueChanged, txtAnzahl_01.ValueChanged, _
            txtAnzahl_100.ValueChanged, txtAnzahl_70_80.ValueChanged, txtAnzahl_60_70.ValueChanged, txtAnzahl_90_100.ValueChanged, txtAnzahl_80_90.ValueChanged, txtAnzahl_45_50.ValueChanged, txtAnzahl_40_45.ValueChanged, txtAnzahl_55_60.ValueChanged, txtAnzahl_50_55.ValueChanged, txtAnzahl_37.ValueChanged, txtAnzahl_36.ValueChanged, txtAnzahl_40.ValueChanged, txtAnzahl_38.ValueChanged, txtAnzahl_39.ValueChanged, txtAnzahl_34.ValueChanged, txtAnzahl_35.ValueChanged, txtAnzahl_31.ValueChanged, txtAnzahl_33.ValueChanged, txtAnzahl_32.ValueChanged, txtAnzahl_19.ValueChanged, txtAnzahl_20.ValueChanged, txtAnzahl_15.ValueChanged, txtAnzahl_16.ValueChanged, txtAnzahl_18.ValueChanged, txtAnzahl_17.ValueChanged, txtAnzahl_13.ValueChanged, txtAnzahl_11.ValueChanged, txtAnzahl_12.ValueChanged, txtAnzahl_14.ValueChanged, txtGrenzlaenge.ValueChanged, _
            txtAnzahl_10.ValueChanged, txtAnzahl_29.ValueChanged, txtAnzahl_30.ValueChanged, txtAnzahl_26.ValueChanged, txtAnzahl_27.ValueChanged, txtAnzahl_25.ValueChanged, txtAnzahl_28.ValueChanged, txtAnzahl_21.ValueChanged, txtAnzahl_24.ValueChanged, txtAnzahl_23.ValueChanged, txtAnzahl_22.ValueChanged
        If _LoadingInProgress Then Exit Sub
        ' The totals are refreshed first and the chart after them, the same order used by
        ' cmdFanglisteClear_Click.
        RefreshAnzahlGesamt()
        RefreshChart()
    End Sub

    ''' <summary>
    ''' Clearing the length list asks for confirmation first. Only a Yes answer clears the lengths
    ''' and then repeats the refresh of totals and chart. Any other answer changes nothing.
    ''' </summary>
    Private Sub cmdFanglisteClear_Click(sender As Object, e As EventArgs) Handles cmdFanglisteClear.Click
        If MessageBox.Show("Möchten Sie die enthaltenen Daten für die einzelnen Fischlänge wirklich entfernen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ClearFischlaengen()
            RefreshAnzahlGesamt()
            RefreshChart()
        End If
    End Sub

    ''' <summary>
    ''' When the form opens, focus goes to the mass field if OK is enabled. Otherwise it goes to the
    ''' footer, so no input field is focused first.
    ''' </summary>
    Private Sub frmEditFischkataster_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If FormFooter.OKButtonEnabled Then
            txtMasseKgGesamt.Focus()
        Else
            FormFooter.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The lock button only re-runs RefreshEnabled. What changes is decided there.
    ''' </summary>
    Private Sub cmdLock_Click(sender As Object, e As EventArgs) Handles cmdLock.Click
        RefreshEnabled()
    End Sub
End Class
