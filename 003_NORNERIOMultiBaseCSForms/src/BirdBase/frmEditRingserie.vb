' A Windows Forms dialog that creates or edits one ring series record. When it is shown, an empty
' GUID starts a new record with the home ringing centre prefilled. Otherwise the record for that
' GUID is loaded and its series and centre fields are locked. CanEdit then decides which fields
' and footer buttons can be used. OK copies the trimmed inputs back into the shared _Ringserie
' object, checks that a new series names a known centre, and stores it; on success the stored GUID
' and OpenRinge are left for the caller to read.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Assistents

Namespace BirdBase
Public Class frmEditRingserie


#Region " Properties "

    Private _GUID_Ringserie As String = ""
    Private _Ringserie As BaseClasses.clsRingserie
    ''' <summary>
    ''' Reset to False on each Shown; set to True during OK only when the record has no GUID yet,
    ''' that is, for a series being newly stored.
    ''' </summary>
    Private _OpenRinge As Boolean = False

    Public ReadOnly Property OpenRinge() As Boolean
        Get
            Return _OpenRinge
        End Get
    End Property

    ''' <summary>
    ''' True, wenn des Rechts zum bearbeiten für diese Ringserie besetzt ist.
    ''' </summary>
    Public ReadOnly Property CanEdit() As Boolean
        Get
            ' BatBase and BirdBase each need both the matching application type and their own edit
            ' right; any other add-in value returns True without checking rights.
            Select Case ID_AddIn
                Case eAddInType.BatBase
                    If Not Application.Version.AppType = eAppType.BatBaseCS_DB Then Return False
                    If Not Application.UserRights.AllowEditBatBaseOrte Then Return False
                    Return True
                Case eAddInType.BirdBase
                    If Not Application.Version.AppType = eAppType.BirdData Then Return False
                    If Not Application.UserRights.AllowEditBirdBaseOrte Then Return False

                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Initialising an enum with Nothing gives its zero value; for loaded records Shown overwrites
    ''' this with the record's add-in.
    ''' </summary>
    Public Property ID_AddIn As BaseClasses.clsEnums.eAddInType = Nothing

    Public Property Application() As BaseClasses.clsApplication

    Property GUID_Ringserie() As String
        Get
            ' The getter returns the formatted GUID, while Shown and OK work with the raw field.
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ringserie)
        End Get
        Set(ByVal Value As String)
            _GUID_Ringserie = Value
        End Set
    End Property

#End Region ' Properties

#Region " Formhandling "

    Private Sub frmEditRingserie_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        _OpenRinge = False

        ' An empty or whitespace-only GUID means a new entry.
        If _GUID_Ringserie.Trim = "" Then
            ' Das klassische Einfügen eines neuen Eintrags (kein GUID als Übergabe):
            _Ringserie = New BaseClasses.clsRingserie(Application)
            ClearData()
            Header.Values.Heading = "Ringserie hinzufügen"
            txtGUIDRingserie.Value = "Neuer Eintrag"
            txtZentrale.IsReadOnly = False
            txtRingserie.IsReadOnly = False
            txtZentrale.Value = Application.NetObjects.BirdBaseZentralen.HomeZentrale
        Else
            ' Bei der Übergabe der Ringserie immer eine neue Instanz zuweisen
            _Ringserie = New BaseClasses.clsRingserie(Application, _GUID_Ringserie)

            ' Adopting the record's add-in makes the CanEdit checks below use the record's own
            ' rights rather than the caller's setting.
            ID_AddIn = _Ringserie.ID_AddIn

            ' Die Aufgerufene Serie bearbeiten (GUID als Übergabe)
            ClearData()
            Header.Values.Heading = "Ringserie bearbeiten"
            txtGUIDRingserie.Value = _Ringserie.GUID_Ringserie
            With _Ringserie
                txtBemerkung.Value = .Bemerkung
                txtRingserie.Value = .Ringserie
                txtZentrale.Value = .Zentrale
                ' NZ with fallback "" lets a missing numeric value appear as an empty text box.
                txtMinDigits.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.MinDigits, "")
                txtMaxDigits.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.MaxDigits, "")
                txtDurchmesser.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Durchmesser, "")
                txtHoehe.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Hoehe, "")
            End With

            ' Series and centre stay fixed for a stored record; only the remarks and numeric
            ' fields may change.
            txtZentrale.IsReadOnly = True
            txtRingserie.IsReadOnly = True
        End If

        ' Locked fields keep black text so their values stay readable.
        txtGUIDRingserie.TextReadOnlyColor = Color.Black
        txtRingserie.TextReadOnlyColor = Color.Black
        txtZentrale.TextReadOnlyColor = Color.Black
        txtMinDigits.TextReadOnlyColor = Color.Black
        txtMaxDigits.TextReadOnlyColor = Color.Black
        txtDurchmesser.TextReadOnlyColor = Color.Black
        txtHoehe.TextReadOnlyColor = Color.Black
        txtBemerkung.TextReadOnlyColor = Color.Black

        ' CanEdit is re-evaluated on every access, so it reflects the ID_AddIn set above.
        txtBemerkung.IsReadOnly = Not Me.CanEdit
        txtMinDigits.IsReadOnly = Not Me.CanEdit
        txtMaxDigits.IsReadOnly = Not Me.CanEdit
        txtDurchmesser.IsReadOnly = Not Me.CanEdit
        txtHoehe.IsReadOnly = Not Me.CanEdit

        ' Without rights, OK and Apply are disabled and the footer label explains why.
        With FormFooter
            .OKButtonEnabled = Me.CanEdit
            .ApplyButtonEnabled = Me.CanEdit
            .LabelVisible = Not Me.CanEdit
            .LabelText = "Sie besitzen keine Berechtigung für diese Aktion."
        End With

        txtRingserie.Focus()
    End Sub

    Private Sub ClearData()
        txtBemerkung.Value = ""
        txtRingserie.Value = ""
        txtZentrale.Value = ""
        txtMinDigits.Value = ""
        txtMaxDigits.Value = ""
        txtDurchmesser.Value = ""
        txtHoehe.Value = ""
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Dim ErrStatus As List(Of String)

        ' Without rights, OK closes the dialog with OK but stores nothing.
        If Not Me.CanEdit Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
            Exit Sub
        End If

        With _Ringserie
            .ID_AddIn = Me.ID_AddIn
            .Bemerkung = txtBemerkung.Value.Trim
            ' Series and centre are stored uppercased, so " ab " becomes "AB".
            .Ringserie = txtRingserie.Value.Trim.ToUpper
            .Zentrale = txtZentrale.Value.Trim.ToUpper

            ' Input that IsNumber rejects, such as "" or "abc", clears the value to Nothing
            ' instead of failing; "5" is assigned as given.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtMinDigits.Value) Then
                .MinDigits = txtMinDigits.Value
            Else
                .MinDigits = Nothing
            End If

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtMaxDigits.Value) Then
                .MaxDigits = txtMaxDigits.Value
            Else
                .MaxDigits = Nothing
            End If

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtDurchmesser.Value) Then
                .Durchmesser = txtDurchmesser.Value
            Else
                .Durchmesser = Nothing
            End If

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtHoehe.Value) Then
                .Hoehe = txtHoehe.Value
            Else
                .Hoehe = Nothing
            End If

            ' Only for a new series is the centre code looked up; an empty GUID on the found
            ' centre means the code is unknown, and the dialog stays open for correction.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(.GUID_Ringserie) AndAlso
               NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Application.NetObjects.BirdBaseZentralen.ZentraleByCode(txtZentrale.Value.Trim).GUID_Zentrale) Then
                MessageBox.Show("Die angegebene Zentrale ist nicht vorhanden." & vbNewLine & vbNewLine &
                                "Bitte prüfen Sie Ihre Angabe.", Application.Version.AppTitle,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The OpenRinge flag is set before Store, while the missing GUID still identifies a
            ' new series.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(.GUID_Ringserie) Then
                _OpenRinge = True
            End If

            ' After a successful store, the raw field holds the new GUID, so GUID_Ringserie
            ' reports it to the caller.
            If .Store() Then
                _GUID_Ringserie = .GUID_Ringserie
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                ' On failure, the collected store errors are joined by line breaks under one
                ' heading; if the list is empty, no message appears and the dialog stays open.
                ErrStatus = .LastCanStoreErrors
                If ErrStatus.Count > 0 Then
                    MessageBox.Show(NORNERIO.Standard.Components.clsGlobalFunctions.StringListToString(ErrStatus, "Die Daten konnten nicht gespeichert werden:", "", True, "", vbNewLine),
                                    Application.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                End If
            End If
        End With
    End Sub

#End Region ' Formhandling

End Class
End Namespace
