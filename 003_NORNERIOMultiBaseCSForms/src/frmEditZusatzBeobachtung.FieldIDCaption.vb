' Maps field names to eFields values and eFields values to German captions, finds the input
' control tagged with a field, and handles the form's context-menu actions for date entry and
' edit-lock status. Menu_Clicked is the entry point for menu actions: it reads a numeric code from
' the clicked item's Tag or from sTag, then writes Jahr and Datum through SetFieldValue, opens the
' date picker, or stores the record before changing its lock. Lock changes go through
' SetNewLockStatus, which checks rights, asks for confirmation or shows a lock dialog, then
' reloads through RefreshData and RefreshEnabled. InitControl does its work once per form, guarded
' by _IsInit.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components.Forms

Partial Public Class frmEditZusatzBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Attribute"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Matching ignores case and surrounding blanks because the input is trimmed and lowercased and
    ''' every label is lowercased too. Several names share one field: both species-name columns give
    ''' Art, Jahr and Monat give Jahr, Anzahl and Anzahl_Min give Anzahl_Min, and GenauigkeitAnzahl
    ''' matches with or without the ID_ prefix. For example, " Art_Wissenschaftlich " becomes
    ''' "art_wissenschaftlich" and returns eFields.Art.
    ''' </summary>
    Private Function GetFieldID(FieldName As String) As eFields

        ' FieldName must not be Nothing, since Trim is called on it directly.
        Select Case FieldName.Trim.ToLower

            Case "Art_Deutsch".ToLower, "Art_Wissenschaftlich".ToLower
                Return eFields.Art

            Case "Jahr".ToLower, "Monat".ToLower
                Return eFields.Jahr

            Case "Datum".ToLower
                Return eFields.Datum

            Case "Beobachter".ToLower
                Return eFields.Beobachter

            Case "Bestimmer".ToLower
                Return eFields.Bestimmer

            Case "WeitereBeobachter".ToLower
                Return eFields.WeitereBeobachter

            Case "Nachweistyp".ToLower
                Return eFields.Nachweistyp

            Case "Herkunft".ToLower
                Return eFields.Herkunft

            Case "Reproduktion".ToLower
                Return eFields.Reproduktion

            Case "Verhalten".ToLower
                Return eFields.Verhalten

            Case "Einheit".ToLower
                Return eFields.Einheit

            Case "Anzahl_Min".ToLower, "Anzahl".ToLower
                Return eFields.Anzahl_Min

            Case "Anzahl_Max".ToLower
                Return eFields.Anzahl_Max

            Case "GenauigkeitAnzahl".ToLower, "ID_GenauigkeitAnzahl".ToLower
                Return eFields.GenauigkeitAnzahl

            Case "Quelle".ToLower
                Return eFields.Quelle

            Case "AnzahlAdult".ToLower
                Return eFields.Anzahl_Adult

            Case "AnzahlJuvenil".ToLower
                Return eFields.Anzahl_Juvenil

            Case "Details".ToLower
                Return eFields.Details

            Case "Bemerkung".ToLower
                Return eFields.Bemerkung

            Case "Revierstatus".ToLower
                Return eFields.Revierstatus

            Case "Besatz".ToLower
                Return eFields.Besatz

            Case "AnzahlTFAdult".ToLower
                Return eFields.Anzahl_Totfunde_Adult

            Case "AnzahlTFJuvenil".ToLower
                Return eFields.Anzahl_Totfunde_Juvenil


            Case "AnzahlGeschAdult".ToLower
                Return eFields.Anzahl_Geschaetzt_Adult

            Case "AnzahlGeschJuvenil".ToLower
                Return eFields.Anzahl_Geschaetzt_Juvenil

            Case "AnzahlGeschGesamt".ToLower
                Return eFields.Anzahl_Geschaetzt_Gesamt

            Case "Flag_Aggregiert".ToLower
                Return eFields.Flag_Aggregiert

            Case "Quartiertyp".ToLower
                Return eFields.Quartiertyp

            Case "Habitat".ToLower
                Return eFields.Habitat

            Case "Material".ToLower
                Return eFields.Material

            Case "AnzahlMaennl".ToLower
                Return eFields.Anzahl_Maennlich

            Case "AnzahlWeibl".ToLower
                Return eFields.Anzahl_Weiblich

            Case "AnzahlWFMaennl".ToLower
                Return eFields.Anzahl_Wiederfunde_Maennlich

            Case "AnzahlWFWeibl".ToLower
                Return eFields.Anzahl_Wiederfunde_Weiblich

            Case "Ringnummer".ToLower
                Return eFields.Ringnummer

            Case "LenUnterarm".ToLower
                Return eFields.Unterarmlaenge

            Case "Len5Finger".ToLower
                Return eFields.Laenge_5_Finger

            Case "LenDaumen".ToLower
                Return eFields.Daumenlaenge

            Case "Masse".ToLower
                Return eFields.Masse

            Case "Qualitaet".ToLower
                Return eFields.Qualitaet

            Case "FundTyp".ToLower
                Return eFields.FundTyp

            'Std.-User-Fields
            Case "UserField_55".ToLower
                Return eFields.UF_55

            Case "UserField_56".ToLower
                Return eFields.UF_56

            Case "UserField_57".ToLower
                Return eFields.UF_57

            Case "UserField_58".ToLower
                Return eFields.UF_58

            Case "UserField_59".ToLower
                Return eFields.UF_59

            Case "UserField_60".ToLower
                Return eFields.UF_60

            Case "UserField_61".ToLower
                Return eFields.UF_61

            Case "UserField_62".ToLower
                Return eFields.UF_62

            Case "UserField_63".ToLower
                Return eFields.UF_63

            ' Returning Nothing from a function typed as an enum yields that enum's zero value, so
            ' an unmatched name comes back as zero rather than as a separate not-found marker.
            Case Else
                Return Nothing

        End Select

    End Function

    ''' <summary>
    ''' Sets the images of the general-menu and lock buttons and builds the context menu; DoEvents
    ''' lets pending window messages run before the form counts as initialised.
    ''' </summary>
    Private Sub InitControl()

        ' Repeated calls are no-ops once the first call has finished.
        If _IsInit Then Return

        Me.cmdAllgemeinMenu.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Kompass_Menu_32_2_Ani_20)
        Me.cmdLock.Image = Me.Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.LockItemUser_16)
        Me.CreateContextMenu()
        System.Windows.Forms.Application.DoEvents()

        _IsInit = True

    End Sub

    ''' <summary>
    ''' Linear search over _Controls that compares each control's Tag with the field. The first
    ''' match wins, so if two controls carry the same field only the earlier one is found; with no
    ''' match the result is Nothing, which callers such as ShowDatePicker test for.
    ''' </summary>
    Private Function GetControl(Field As eFields) As Object

        For Each ThisC As Control In _Controls


            If ThisC.Tag = Field Then
                Return ThisC
            End If

        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Returns the German label shown for a field; fields without a case here get an empty string.
    ''' </summary>
    Private Function GetCaption(Field As eFields) As String

        Select Case Field

            Case eFields.Art
                ' The negative-record check comes first, so a record that is both negative and not
                ' mapped is labelled "Kein Nachweis".
                If Me.IsNegativNachweis Then
                    Return "Kein Nachweis"
                ElseIf Me.IsNichtKartiert Then
                    Return "Nicht Kartiert"
                Else
                    Return "Art"
                End If

            Case eFields.Datum
                Return "Datum"

            Case eFields.Jahr
                Return "Monat/Jahr"

            Case eFields.Beobachter
                Return "Beobachter"

            Case eFields.Bestimmer
                Return "Bestimmer"

            Case eFields.WeitereBeobachter
                Return "Weitere Beobachter"

            Case eFields.Nachweistyp
                Return "Nachweistyp"

            Case eFields.Herkunft
                Return "Herkunft"

            Case eFields.Reproduktion
                Return "Reproduktion"

            Case eFields.Verhalten
                Return "Verhalten"

            Case eFields.Einheit
                Return "Einheit"

            ' Anzahl_Min carries the plain "Anzahl" label, matching GetFieldID, which maps both
            ' "Anzahl" and "Anzahl_Min" to this field.
            Case eFields.Anzahl_Min
                Return "Anzahl"

            Case eFields.Anzahl_Max
                Return "Anzahl (bis)"

            Case eFields.GenauigkeitAnzahl
                Return "Genauigkeit (Anzahl)"


            Case eFields.Anzahl_Adult
                Return "Anzahl adult"

            Case eFields.Anzahl_Juvenil
                Return "Anzahl juvenil"

            Case eFields.Details
                Return "Details zur Anzahl"

            Case eFields.Bemerkung
                Return "Bemerkung"

            Case eFields.Quelle
                Return "Quelle"

            Case eFields.Revierstatus
                Return "Revierstatus"

            Case eFields.Besatz
                Return "Besatz"

            Case eFields.Anzahl_Totfunde_Adult
                Return "Anzahl Totfunde adult"

            Case eFields.Anzahl_Totfunde_Juvenil
                Return "Anzahl Totfunde juvenil"

            Case eFields.Anzahl_Geschaetzt_Adult
                Return "Anzahl geschätzt adult"

            Case eFields.Anzahl_Geschaetzt_Juvenil
                Return "Anzahl geschätzt juvenil"

            Case eFields.Anzahl_Geschaetzt_Gesamt
                Return "Anzahl geschätzt gesamt"

            Case eFields.Flag_Aggregiert
                Return "Aggregierte Daten"

            Case eFields.Quartiertyp
                Return "Quartiertyp"

            Case eFields.Habitat
                Return "Habitat"

            Case eFields.Material
                Return "Material"

            Case eFields.Anzahl_Maennlich
                Return "Anzahl männlich"

            Case eFields.Anzahl_Weiblich
                Return "Anzahl weiblich"

            Case eFields.Anzahl_Wiederfunde_Maennlich
                Return "Anzahl Wiederfunde männlich"

            Case eFields.Anzahl_Wiederfunde_Weiblich
                Return "Anzahl Wiederfunde weiblich"

            Case eFields.Ringnummer
                Return "Ringnummer"

            Case eFields.Unterarmlaenge
                Return "Unterarmlänge"

            Case eFields.Laenge_5_Finger
                Return "Länge 5. Finger"

            Case eFields.Daumenlaenge
                Return "Daumenlänge"

            Case eFields.Masse
                Return "Masse"

            Case eFields.FundTyp
                Return "FundTyp"

            Case eFields.Qualitaet
                Return "Qualität"

                'Std.-User-Fields
            Case eFields.UF_55
                ' The standard user fields UF_55 to UF_63 get fixed captions here rather than
                ' captions from any other source.
                Return "teilweise vereist (in %)"

            Case eFields.UF_56
                Return "Bedingungen ungünstig"

            Case eFields.UF_57
                Return "sonstige ungünstige Bedingungen"

            Case eFields.UF_58
                Return "Uhrzeit von/bis"

            Case eFields.UF_59
                Return "Vorkommen natürlicher Feinde"

            Case eFields.UF_60
                Return "Anzahl Nester"

            Case eFields.UF_61
                Return "Anzahl fast flügger Jungen"

            Case eFields.UF_62
                Return "Anzahl flügge/Nestjung (geschätzt)"

            Case eFields.UF_63
                Return "Weitere Arten in der Kolonie"

            Case Else
                Return ""

        End Select


    End Function

    ''' <summary>
    ''' With True it opens frmEditLockStatus for this record's GUID; with False it asks for
    ''' confirmation and deletes the record's lock item. It returns without any change when the
    ''' record has no GUID, when the application disallows locking, or when the user lacks the
    ''' eEditLockStatus right.
    ''' </summary>
    Private Sub SetNewLockStatus(NewStatus As Boolean)

        Dim newForm As frmEditLockStatus = Nothing

        With Me.Beobachtung

            ' An empty GUID_Daten means there is no stored record to lock. GUID_Daten must not be
            ' Nothing, since Trim is called on it.
            If .GUID_Daten.Trim = "" Then Exit Sub

        End With

        If Not Me._App.UserRights.AllowLockItems Then Exit Sub
        If Not Me._App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "") Then Exit Sub


        If NewStatus Then

            newForm = New frmEditLockStatus()

            With newForm
                .Application = Me._App
                .ID_Entity = clsEnums.eLockEntity.Beobachtungen
                .GUIDs_Clear()
                .GUID_Add(Me.Beobachtung.GUID_Daten)
                ' Any result other than OK leaves the lock unchanged and skips the reload below.
                If Not .ShowDialog() = DialogResult.OK Then Exit Sub
            End With

        Else

            If Not MessageBox.Show("Möchten Sie den Änderungsschutz für diesen Datensatz wirklich ausschalten?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then Exit Sub

            Me._App.NetObjects.LockItems.Item_Delete(Beobachtung.GUID_Daten)

        End If

        ' This step and the reload are reached only after a lock change went through; every early
        ' exit above skips them.
        Me._GUID_Daten_Ext = ""

        Me.RefreshData(False)
        Me.RefreshEnabled()


    End Sub

    ''' <summary>
    ''' Places the picker under the date control, pre-fills it from the control's text when that
    ''' parses as a date, and on OK writes both Jahr and Datum. Day 5 of month 3 gives Jahr
    ''' "3/&lt;year&gt;" with no padded month and Datum "05.03.&lt;year&gt;".
    ''' </summary>
    Private Sub ShowDatePicker()

        Dim datePickerFrm As New frmDatePicker()
        Dim PickerPoint As Point
        Dim ctrlDistance As Eingabe
        Dim ctrlDatum As Object

        '1. Abfragen, ob das Steuerelement vorhanden ist
        ctrlDatum = GetControl(eFields.Datum)

        If IsNothing(ctrlDatum) Then Exit Sub
        ' The control must be an Eingabe because its LabelWidth is needed to place the picker.
        If Not TypeOf ctrlDatum Is Eingabe Then Exit Sub

        ctrlDistance = DirectCast(ctrlDatum, Eingabe)

        '2. Form auf Bildschirm verorten
        PickerPoint = Me.PointToScreen(ctrlDistance.Location)

        With PickerPoint
            ' Moves the point right by the label width minus 4 and down by the control height plus
            ' 42; a LabelWidth of 100 and a Height of 20 give an offset of (96, 62).
            .Offset(ctrlDistance.LabelWidth - 4, ctrlDistance.Height + 42)
        End With

        With datePickerFrm

            .Location = PickerPoint

            '3. Ggf. vorhandenes Datum vorbelegen
            If IsDate(ctrlDistance.Text) Then .Datum = CDate(ctrlDistance.Text)

            ' Passing Me makes this form the dialog's owner.
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Me.SetFieldValue(eFields.Jahr, datePickerFrm.Datum.Month & "/" & datePickerFrm.Datum.Year)
                Me.SetFieldValue(eFields.Datum, datePickerFrm.Datum.ToString("dd.MM.yyyy"))
            End If

        End With


    End Sub

    ''' <summary>
    ''' The code comes from sTag when that is non-blank, otherwise from the Tag of the sender as a
    ''' ToolStripMenuItem. A sender of any other type, or a code that fails IsNumber, ends the
    ''' handler without action. Open combo lists are closed first, and DoEvents lets that take
    ''' effect before any field changes.
    ''' </summary>
    Private Overloads Sub Menu_Clicked(sender As System.Object, e As System.EventArgs, Optional ByVal sTag As String = "")

        'SubMenuItems
        Dim ti As ToolStripMenuItem
        ' Stays Nothing when the sender is not a ToolStripMenuItem, and then fails the number
        ' check below.
        Dim tag As Object = Nothing


        Me.CloseCombos()
        System.Windows.Forms.Application.DoEvents()

        If sTag.Trim = "" Then

            ti = TryCast(sender, ToolStripMenuItem)

            If Not IsNothing(ti) Then
                tag = ti.Tag
            End If

            If Not clsGlobalFunctions.IsNumber(tag) Then Exit Sub

        Else

            If Not clsGlobalFunctions.IsNumber(sTag) Then Exit Sub
            ' A non-blank sTag takes precedence over the sender; "5" passes the check and CInt
            ' turns it into 5.
            tag = sTag

        End If

        ' The date and lock menu codes share this one Select, so they must not overlap;
        ' on a clash the earlier Case wins.
        Select Case CInt(tag)

            ' Today's date fills both fields so that Jahr and Datum agree; editing rights are
            ' checked first.
            Case cMenu_Datum_Heute
                If Not Me.CanEditBeobachtung Then Exit Sub
                Me.SetFieldValue(eFields.Jahr, Now.Month & "/" & Now.Year)
                Me.SetFieldValue(eFields.Datum, Now.Date.ToString("dd.MM.yyyy"))

            Case cMenu_Datum_Calender
                If Not Me.CanEditBeobachtung Then Exit Sub
                Me.ShowDatePicker()

            ' Only Datum is cleared here; Jahr keeps its current value.
            Case cMenu_Datum_Delete
                Me.SetFieldValue(eFields.Datum, "")

                'Kontextmenü-Punkte zum Schützen eines Eintrags
            Case cMenu_Allgemein_Lock_Disable
                If Me._App.UserRights.AllowLockItems And Me._App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "") Then
                    ' The record is saved first, and the lock changes only when StoreData reports
                    ' success; RefreshEnabled runs in either case.
                    If Me.StoreData() Then Me.SetNewLockStatus(False)
                    Me.RefreshEnabled()
                End If

            Case cMenu_Allgemein_Lock_Enable
                If Me._App.UserRights.AllowLockItems And Me._App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "") Then
                    ' Same order as above: save, then lock only if the save succeeded, then
                    ' refresh the enabled state.
                    If Me.StoreData() Then Me.SetNewLockStatus(True)
                    Me.RefreshEnabled()
                End If

        End Select


    End Sub

#End Region


End Class
