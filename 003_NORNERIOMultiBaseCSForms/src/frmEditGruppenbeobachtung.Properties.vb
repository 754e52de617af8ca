' Properties and one-time setup for a Krypton form that edits a group observation. Assigning
' Application stores the shared application object and immediately runs InitControl, which sets
' button icons, restores the saved window layout, builds the context menu, reloads the combos and
' applies taxa styles. Edit permission is derived from the current observation, its add-in link
' and the write-protection and lock flags. Changing write protection refreshes the enabled state
' at once.
Partial Class frmEditGruppenbeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    Public WithEvents Anzahl As NORNERIO.MultiBaseCS.UserControls.Anzahl

    ''' <summary>
    ''' Reads through _App, so it works only after Application has been assigned.
    ''' </summary>
    Private ReadOnly Property Optionen As NORNERIO.MultiBaseCS.BaseClasses.clsOptionen
        Get
            Return _App.Optionen
        End Get
    End Property

    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            _App = value
            ' InitControl returns early once _IsInit is set, so assigning Application again keeps
            ' the icons and combos from the first setup.
            InitControl()
        End Set
    End Property

    Public Property BeobachtungGroupBasis As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung

    Public ReadOnly Property Beobachtung As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung
        Get
            Return _Beobachtung
        End Get
    End Property

    Public Property GUID_Daten As String = ""

    Public Property New_ID_Gruppe As Integer

    Public Property New_ID_SpezielleGruppe As Integer

    Public Property New_ID_Kategorie As Integer

    Public Property New_ID_Art As Integer

    Public ReadOnly Property Beobachtung_IsNew As Boolean
        Get
            ' Returns True only when an observation with a nonzero category exists and GUID_Daten
            ' is blank. For example, ID_Kategorie 5 with GUID_Daten "  " trims to "" and yields
            ' True.
            If _Beobachtung Is Nothing Then
                Return False
            ElseIf _Beobachtung.ID_Kategorie = 0 Then
                Return False
            ElseIf GUID_Daten.Trim() = "" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Property IsWriteProtected As Boolean
        Get
            Return _IsWriteProtected
        End Get
        Set(value As Boolean)
            _IsWriteProtected = value
            RefreshEnabled()
        End Set
    End Property

    Public ReadOnly Property IsLocked As Boolean
        Get
            Return _IsLocked
        End Get
    End Property

    Public ReadOnly Property CanEditBeobachtung As Boolean
        Get
            ' Checks run in order, and any failing one returns False before the stored
            ' _CanEditBeobachtung flag is consulted. For example, an observation with ID_AddIn 3
            ' is never editable, whatever that flag holds.
            If _Beobachtung Is Nothing Then
                Return False
            ElseIf _Beobachtung.ID_Kategorie = 0 Then
                Return False
            ElseIf _Beobachtung.ID_AddIn > 0 Then
                Return False
            ElseIf IsWriteProtected Then
                Return False
            ElseIf IsLocked Then
                Return False
            Else
                Return _CanEditBeobachtung
            End If
        End Get
    End Property

    Public Sub InitControl()
        ' Guard against repeated setup, since the Application setter calls this on every
        ' assignment.
        If _IsInit Then Return
        cmdArtSearch.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Search)
        cmdAllgemeinMenu.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Menu)
        cmdGotoAddIn.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.AddIn)
        cmdLock.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Lock)
        lblStatus.Text = ""
        ' Falls back to a 700 by 620 window, centered and in normal state, when no saved layout is
        ' found under cRegistryName.
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 700, 620, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
        CreateContextMenu()
        ReLoadCombos()
        RefreshDesign()
        ' Items whose ID_TaxaStatus is 1 are struck out and those with 2 are italic. Styles are
        ' cleared first so the rules are never added twice.
        If _App.Optionen.Options.IsUseListItemStyles Then
            With txtArt
                .ClearStyles()
                .AddStyle("ID_TaxaStatus", CStr(1), Nothing, FontStyle.Strikeout)
                .AddStyle("ID_TaxaStatus", CStr(2), Nothing, FontStyle.Italic)
            End With
            With txtArtExtended
                .ClearStyles()
                .AddStyle("ID_TaxaStatus", CStr(1), Nothing, FontStyle.Strikeout)
                .AddStyle("ID_TaxaStatus", CStr(2), Nothing, FontStyle.Italic)
            End With
        End If
        ' Set only at the end, so an exception partway through leaves the flag False and the next
        ' call repeats the full setup.
        _IsInit = True
    End Sub

    Public Sub CloseCombos()
        txtArt.ClosePopup(False)
        txtArtExtended.ClosePopup(False)
        txtBestimmer.ClosePopup(False)
        txtEinheit.ClosePopup(False)
        txtNachweistyp.ClosePopup(False)
        txtQualitaet.ClosePopup(False)
        txtQuartier.ClosePopup(False)
        txtReproduktion.ClosePopup(False)
        txtVerhalten.ClosePopup(False)
        txtSammlung.ClosePopup(False)
        txtNachweissicherheit.ClosePopup(False)
        txtAnzahlGenauigkeit.ClosePopup(False)
        txtAlter.ClosePopup(False)
        txtSubstrat.ClosePopup(False)
        txtSubstratzustand.ClosePopup(False)
        txtTraegerbaum.ClosePopup(False)
        txtDeckungsgrad.ClosePopup(False)
    End Sub
End Class
