Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx

Namespace BirdBase.DevEx

Partial Public Class frmEditRingserie

    '===========================================================================
    '
    ' Öffentliche Eigenschaften und Methoden dieses Formulars:
    '
    ' GUID_Ringserie
    ' Property, gibt die Kennung der Ringserie zurück, deren Eigenschaften in
    ' diesem Formular bearbeitet und gespeichert werden.
    '
    ' OpenRinge
    ' Property, wenn die Werte True hat, werden die Ringe dieser Ringserie nach 
    ' dem Schließen des Formulars geöffnet.
    '
    ' ID_AddIn
    ' Property, muß auf den Wert aus clsEnums.eAddInType festgelegt sein, um dem
    ' System mitzuteilen, ob die Ringserie als BatBase- oder BirdBase-
    ' Ringserie bearbeitet wird.
    '
    '===========================================================================

#Region "Membervariable, Properties und Methoden dieses Formulars."

    ' Name des Registry-Keys zum Speichern der Position und Größe dieses Formulars.
    Private Const cRegistryName As String = "Forms.frmEditRingserie"

    ' Die Kennung der Ringserie, deren Eigenschaften im Formular bearbeitet und
    ' gespeichert werden.
    Private _GUID_Ringserie As String = ""
    ' Die Ringserie, wie sie in der Datenbeank gespeichert wird.
    Private _Ringserie As clsRingserie

    ' Wenn die Werte True hat, werden die Ringe dieser Ringserie nach 
    ' dem Schließen des Formulars geöffnet.
    Private _OpenRinge As Boolean = False

    ' Die Anwendung, für die die Daten angezeigt werden.
    Public Property ID_AddIn As clsEnums.eAddInType = Nothing

    ' Objektvariable der MultiBaseCS-Anwendung.
    Public Property Application As clsApplication


    ''' <summary>
    ''' Gibt die Kennung der Ringserie, deren Eigenschaften im Formular bearbeitet 
    ''' und gespeichert werden, als formatierte GUID zurück oder bestimmt sie.
    ''' </summary>
    Public Property GUID_Ringserie As String
        Get
            ' The getter returns the key in standard GUID format, while the setter stores the
            ' value exactly as given.
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Ringserie)
        End Get
        Set(value As String)
            _GUID_Ringserie = value
        End Set
    End Property


    ''' <summary>
    ''' Gibt True zurück, wenn die Ringe dieser Ringserie nach dem Schließen
    ''' des Formulars geöffnet werden sollen.
    ''' </summary>
    Public ReadOnly Property OpenRinge As Boolean
        Get
            Return _OpenRinge
        End Get
    End Property


    ''' <summary>
    ''' Gibt zurück, ob der Benutzer die Ringserie bearbeiten darf.
    ''' </summary>
    Public ReadOnly Property CanEdit As Boolean
        Get
            ' The rights are evaluated again on every read, not cached.
            Return (KeinRechtGrund() = "")
        End Get
    End Property


    ''' <summary>
    ''' Gibt bei Vorliegen der Berechtigung eine leere Zeichenfolge zurück, sonst
    ''' den Grund, warum die Bearbeitung nicht erlaubt ist.
    ''' </summary>
    Private Function KeinRechtGrund() As String

        ' Guests are refused before the edition and add-in rights are looked at.
        If Application.User.UserGroup = clsEnums.eUserGroup.Gast Then
            Return "Sie besitzen keine Berechtigung, Ringserien zu bearbeiten."
        End If

        ' An ID_AddIn other than BatBase or BirdBase gets only the guest check above.
        Select Case ID_AddIn
            Case clsEnums.eAddInType.BatBase
                ' Ringserien werden nur in der Server-Ausgabe bearbeitet.
                If Application.Version.AppType <> clsEnums.eInterfaceType.SERVER Then
                    Return "Ringserien werden nur in der Server-Ausgabe bearbeitet."
                End If

                ' Versuchen, BatBase-Daten zu bearbeiten, ist nicht gestattet.
                If Not Application.UserRights.AllowEditBatBaseOrte Then
                    Return "Sie besitzen kein Recht, BatBase-Daten zu bearbeiten."
                End If

            Case clsEnums.eAddInType.BirdBase
                ' Ringserien werden nur in der Server-Ausgabe bearbeitet.
                If Application.Version.AppType <> clsEnums.eInterfaceType.SERVER Then
                    Return "Ringserien werden nur in der Server-Ausgabe bearbeitet."
                End If

                ' Versuchen, BirdBase-Daten zu bearbeiten, ist nicht gestattet.
                If Not Application.UserRights.AllowEditBirdBaseOrte Then
                    Return "Sie besitzen kein Recht, BirdBase-Daten zu bearbeiten."
                End If

        End Select

        Return ""
    End Function


#End Region

#Region "Ereignisbehandlung dieses Formulars."

    Private Sub frmEditRingserie_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' This is reset on every showing and set again only when a new series is saved.
        _OpenRinge = False

        ' An empty or blank key means a new series is being created.
        If _GUID_Ringserie.Trim = "" Then
            ' Von einer neuen Ringserie ausgehen.
            _Ringserie = New clsRingserie(Application)
            Me.ClearData()

            Me.BearbeitungTitelSetzen(Root, "Ringserie", "Neue Ringserie", True, "")

            ' This is display text only; saving uses the GUID held by _Ringserie, not this field.
            Me.txtGUIDRingserie.Value = "Neuer Eintrag"

            Me.txtZentrale.IsReadOnly = Not Me.CanEdit
            Me.txtRingserie.IsReadOnly = Not Me.CanEdit

            ' A new series starts with the home centre, which the user may overwrite.
            Me.txtZentrale.Value = Application.NetObjects.BirdBaseZentralen.HomeZentrale

        Else
            ' Eine vorhandene Ringserie bearbeiten.
            _Ringserie = New clsRingserie(Application, _GUID_Ringserie)

            ' For an existing series, the stored add-in replaces whatever the caller set. It must
            ' be assigned before CanEdit is read below, because the rights check depends on it.
            ID_AddIn = _Ringserie.ID_AddIn

            Me.ClearData()

            Me.BearbeitungTitelSetzen(
                Root,
                "Ringserie",
                "Neue Ringserie",
                False,
                _Ringserie.Ringserie)

            Me.txtGUIDRingserie.Value = _Ringserie.GUID_Ringserie

            With _Ringserie
                Me.txtBemerkung.Value = .Bemerkung
                Me.txtRingserie.Value = .Ringserie
                Me.txtZentrale.Value = .Zentrale
                Me.txtMinDigits.Value = NZ(.MinDigits, "")
                Me.txtMaxDigits.Value = NZ(.MaxDigits, "")
                Me.txtDurchmesser.Value = NZ(.Durchmesser, "")
                Me.txtHoehe.Value = NZ(.Hoehe, "")
            End With

            ' The code and centre of an existing series are never editable here; only the
            ' remaining fields follow the user's rights.
            Me.txtZentrale.IsReadOnly = True
            Me.txtRingserie.IsReadOnly = True
        End If

        Me.txtBemerkung.IsReadOnly = Not Me.CanEdit

        Me.txtMinDigits.IsReadOnly = Not Me.CanEdit
        Me.txtMaxDigits.IsReadOnly = Not Me.CanEdit
        Me.txtDurchmesser.IsReadOnly = Not Me.CanEdit
        Me.txtHoehe.IsReadOnly = Not Me.CanEdit

        With Me.FormFooter
            .OKButtonEnabled = Me.CanEdit
            .ApplyButtonEnabled = Me.CanEdit
        End With

        Me.KeinRechtAnzeigen(Me.CanEdit, KeinRechtGrund(), "Sie besitzen keine Berechtigung, diese Ringserie zu bearbeiten.", False)

        Me.txtRingserie.FocusEditor()
    End Sub


    Private Sub frmEditRingserie_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Without an application object, the saved window position and size are not restored.
        If Application Is Nothing Then Exit Sub

        Application.NetObjects.Controls.RestoreFormStatus(Me, Application.Version.AppTitle, cRegistryName, Me.Width, Me.Height)
    End Sub


    Private Sub frmEditRingserie_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Without an application object, the window position and size are not saved.
        If Application Is Nothing Then Exit Sub

        Application.NetObjects.Controls.SaveFormStatus(Me, Application.Version.AppTitle, cRegistryName)
    End Sub


    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        ' The rights are checked again here, so OK only closes without saving even if the button
        ' was enabled.
        If Not Me.CanEdit Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Else
            With _Ringserie
                .ID_AddIn = ID_AddIn
                .Bemerkung = txtBemerkung.Value.Trim
                ' Code and centre are saved trimmed and in upper case.
                .Ringserie = txtRingserie.Value.Trim.ToUpper
                .Zentrale = txtZentrale.Value.Trim.ToUpper
                ' An empty or non-numeric field sets the value to Nothing, so clearing a field
                ' clears the stored value.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtMinDigits.Value) Then .MinDigits = CInt(txtMinDigits.Value) Else .MinDigits = Nothing
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtMaxDigits.Value) Then .MaxDigits = CInt(txtMaxDigits.Value) Else .MaxDigits = Nothing
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtDurchmesser.Value) Then .Durchmesser = CInt(txtDurchmesser.Value) Else .Durchmesser = Nothing
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtHoehe.Value) Then .Hoehe = CInt(txtHoehe.Value) Else .Hoehe = Nothing


                ' Only a new series is checked against the known centres, because an existing
                ' series opens with its centre read-only. An unknown code is recognised by the
                ' empty GUID of the centre that ZentraleByCode returns.
                If GUID_Empty(.GUID_Ringserie) Then
                    ' Es ist eine neue Ringserie abzuspeichern.
                    ' Kontrollieren der Daten - Versuch, eine nicht existente
                    ' Zentrale einzugeben.
                    If GUID_Empty(Application.NetObjects.BirdBaseZentralen.ZentraleByCode(txtZentrale.Value.Trim).GUID_Zentrale) Then
                        ' Meldung anzeigen, die Zentrale ist nicht vorhanden.
                        clsTaskDialog.ZeigeMeldung(
                            Nothing,
                            "Zentrale nicht vorhanden",
                            $"Die angegebene Zentrale ist nicht vorhanden.{vbCrLf}{vbCrLf}Bitte prüfen Sie Ihre Angabe.",
                            Me.Application.Version.AppTitle,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)

                        ' Verlassen
                        Exit Sub
                    End If

                    ' Nach dem Schließen des Dialoges sind die Ringe dieser Serie
                    ' zu öffnen.
                    _OpenRinge = True
                End If


                ' On success the stored key is copied back, so the caller reads a new series' GUID
                ' through GUID_Ringserie. On failure the dialog stays open for corrections.
                If .Store Then
                    ' Speichern klappte
                    _GUID_Ringserie = .GUID_Ringserie
                    Me.DialogResult = DialogResult.OK
                    Me.Close()

                Else
                    ' Speichern hat nicht geklappt, die Daten sind zwar gültig in bezug
                    ' auf die Daten in der Tabelle, nicht jedoch in bezug auf bereits
                    ' gespeicherte Daten.
                    Dim tmpListe As List(Of String) = .LastCanStoreErrors
                    ' If Store fails without listing any reasons, no message is shown and the
                    ' dialog simply stays open.
                    If tmpListe.Count > 0 Then
                        clsTaskDialog.ZeigeMeldung(
                            Nothing,
                            "Daten nicht gespeichert",
                            StringListToString(tmpListe, "Die Daten konnten nicht gespeichert werden:", , True),
                            Me.Application.Version.AppTitle,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
                    End If
                End If

            End With

        End If

    End Sub


#End Region

#Region "Datenverarbeitung dieses Formulars."

    ''' <summary>
    ''' Leert die Eingabefelder dieses Formulars
    ''' </summary>
    Private Sub ClearData()

        Me.txtBemerkung.Value = ""
        Me.txtRingserie.Value = ""
        Me.txtZentrale.Value = ""
        Me.txtMinDigits.Value = ""
        Me.txtMaxDigits.Value = ""
        Me.txtDurchmesser.Value = ""
        Me.txtHoehe.Value = ""

    End Sub

#End Region

End Class
End Namespace
