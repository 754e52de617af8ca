' Holds the observation being edited and its juvenile counterpart, and decides whether the user
' may edit it from database access, user rights, write protection and lock state. Both observation
' objects are cached and built lazily from the stored GUIDs; changing Aufnahme or Application
' drops the caches so the next read rebuilds them. Setting Application also runs the one-time form
' setup, which creates the header buttons, restores the window layout and assigns icons.
' Application must be set before the edit-check and lock properties are read, since they use the
' application object directly.
#Region "Imports"
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
#End Region

Namespace DevEx
Partial Public Class frmEditFischkataster
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Properties"

#Region "Read/Write"
    ''' <summary>
    ''' Clearing both cached observations here makes the next read of Beobachtung or
    ''' Beobachtung_Juvenil create fresh objects.
    ''' </summary>
    Public Property Aufnahme As clsAufnahme
        Get
            Return _Aufnahme
        End Get
        Set(ByVal Value As clsAufnahme)
            _Aufnahme = Value
            _Beobachtung = Nothing
            _Beobachtung_Juvenil = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Besides clearing the caches, this calls InitForm, which does its work only on the first
    ''' call.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            _Beobachtung = Nothing
            _Beobachtung_Juvenil = Nothing
            InitForm()
        End Set
    End Property

    Public Property IsWriteProtected As Boolean
        Get
            Return _IsWriteProtected
        End Get
        Set(ByVal Value As Boolean)
            _IsWriteProtected = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Checks run in order: the database must be editable and an observation must exist. A new
    ''' record needs only the Anlegen right and ignores write protection and lock. An existing
    ''' record is refused when write protected or locked, and otherwise needs the Editieren right
    ''' for the record's user and origin.
    ''' </summary>
    Public ReadOnly Property CanEditBeobachtung As Boolean
        Get
            If Not _App.CanEditFileDataBase Then Return False

            If Beobachtung Is Nothing Then Return False

            If Beobachtung_IsNew Then
                Return _App.User.HasRights(clsEnums.eUserRights.Anlegen, "", "", "")
            Else
                If IsWriteProtected Then Return False
                If IsLocked Then Return False

                Return _App.User.HasRights(clsEnums.eUserRights.Editieren, Beobachtung.GUID_User, "", Beobachtung.GUID_Herkunft)
            End If
        End Get
    End Property

    Public ReadOnly Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored GUID in the standard format produced by FormatGUID_Std.
    ''' </summary>
    Public ReadOnly Property GUID_Daten As String
        Get
            Return FormatGUID_Std(_GUID_Daten)
        End Get
    End Property

    Public ReadOnly Property GUID_Daten_Juvenil As String
        Get
            Return FormatGUID_Std(_GUID_Daten_Juvenil)
        End Get
    End Property

    ''' <summary>
    ''' When both GUIDs are empty there is no stored record, so the lock query is skipped. Otherwise
    ''' FillDataLocked refreshes _IsLocked on every read.
    ''' </summary>
    Public ReadOnly Property IsLocked As Boolean
        Get
            If GUID_Empty(GUID_Daten) AndAlso GUID_Empty(GUID_Daten_Juvenil) Then Return False

            FillDataLocked()

            Return _IsLocked
        End Get
    End Property

    ''' <summary>
    ''' A record counts as new only when both the main and the juvenile observation have an empty
    ''' GUID_Daten. Reading this creates the cached objects if they are missing.
    ''' </summary>
    Public ReadOnly Property Beobachtung_IsNew As Boolean
        Get
            If Beobachtung Is Nothing Then Return False
            If Not GUID_Empty(Beobachtung.GUID_Daten) Then Return False
            If Not GUID_Empty(Beobachtung_Juvenil.GUID_Daten) Then Return False

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Geladen is true only when the object was just created or pointed at a different GUID, so
    ''' registry defaults are applied once per load.
    ''' </summary>
    Private ReadOnly Property Beobachtung As clsBeobachtung
        Get
            Dim Geladen As Boolean = False

            If _Beobachtung Is Nothing Then
                _Beobachtung = New clsBeobachtung(_App, _GUID_Daten)
                Geladen = True
            ElseIf Not GUID_Equal(_GUID_Daten, _Beobachtung.GUID_Daten) Then
                _Beobachtung.GUID_Daten = _GUID_Daten
                Geladen = True
            End If

            ' Registry defaults are used only while the record is unsaved, and only when it is
            ' loaded, so later reads keep the values chosen since. Each value is taken
            ' only if it is numeric, so a non-numeric entry keeps the current ID.
            If GUID_Empty(_Beobachtung.GUID_Daten) Then
                ' The category is forced on every read while the record is unsaved, not only on
                ' load.
                _Beobachtung.ID_Kategorie = clsEnums.eKategorie.Fischkataster

                ' Example: a stored Default_Herausgabe of "3" sets ID_Herausgabegenauigkeit to 3.
                ' The setting is read once for the test and again for the value.
                If Geladen AndAlso IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Herausgabe", "0")) Then
                    _Beobachtung.ID_Herausgabegenauigkeit = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Herausgabe", "0"))
                End If

                If Geladen AndAlso IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Verwendung", "0")) Then
                    _Beobachtung.ID_Verwendung = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Verwendung", "0"))
                End If

                If Geladen AndAlso IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Qualitaet", "0")) Then
                    _Beobachtung.ID_Qualitaet = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Qualitaet", "0"))
                End If
            End If

            Return _Beobachtung
        End Get
    End Property

    ''' <summary>
    ''' Uses the same create-or-retarget caching as Beobachtung, but sets no category or defaults.
    ''' </summary>
    Private ReadOnly Property Beobachtung_Juvenil As clsBeobachtung
        Get
            If _Beobachtung_Juvenil Is Nothing Then
                _Beobachtung_Juvenil = New clsBeobachtung(_App, _GUID_Daten_Juvenil)
            ElseIf Not GUID_Equal(_GUID_Daten_Juvenil, _Beobachtung_Juvenil.GUID_Daten) Then
                _Beobachtung_Juvenil.GUID_Daten = _GUID_Daten_Juvenil
            End If

            Return _Beobachtung_Juvenil
        End Get
    End Property
#End Region

    ''' <summary>
    ''' An existing lock button means setup already ran, so repeat calls add no duplicate buttons or
    ''' handlers.
    ''' </summary>
    Private Sub Kopfschaltflaechen_Init()
        If _cmdLock IsNot Nothing Then Exit Sub

        _cmdLock = NeuerKopfknopf("Änderungsschutz", True)
        _cmdFanglisteClear = NeuerKopfknopf("Fangliste leeren", False)

        Root.CustomHeaderButtons.Add(_cmdLock)
        grpFangliste.CustomHeaderButtons.Add(_cmdFanglisteClear)

        AddHandler Root.CustomButtonChecked, AddressOf Kopfschaltflaeche_Umschalten
        AddHandler Root.CustomButtonUnchecked, AddressOf Kopfschaltflaeche_Umschalten

        AddHandler grpFangliste.CustomButtonClick, AddressOf Fanglistenschaltflaeche_Click
    End Sub

    ''' <summary>
    ''' Buttons show only an image, with the text as tooltip, and start hidden. Umschalter makes the
    ''' button a check button.
    ''' </summary>
    Private Function NeuerKopfknopf(Hinweis As String, Umschalter As Boolean) As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
        Dim KopfKnopf As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton

        With KopfKnopf
            .Caption = Hinweis
            .ToolTip = Hinweis
            .UseCaption = False
            .UseImage = True
            .Visible = False

            If Umschalter Then .Style = DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton
        End With

        Return KopfKnopf
    End Function

    ''' <summary>
    ''' _SetzeKopfknoepfe is raised around the change so that a toggle event caused by setting
    ''' Checked here is ignored by Kopfschaltflaeche_Umschalten.
    ''' </summary>
    Private Sub KopfknopfSetzen(Knopf As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton, Sichtbar As Boolean, Gedrueckt As Boolean)
        If Knopf Is Nothing Then Exit Sub

        _SetzeKopfknoepfe = True

        Knopf.Visible = Sichtbar
        Knopf.Checked = Gedrueckt

        _SetzeKopfknoepfe = False
    End Sub

    ''' <summary>
    ''' Handles both the checked and unchecked events. Only the lock button leads to RefreshEnabled.
    ''' </summary>
    Private Sub Kopfschaltflaeche_Umschalten(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
        If _SetzeKopfknoepfe Then Exit Sub
        If e Is Nothing Then Exit Sub
        If e.Button Is Nothing Then Exit Sub

        If e.Button Is _cmdLock Then
            RefreshEnabled()
        End If
    End Sub

    Private Sub Fanglistenschaltflaeche_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
        If e Is Nothing Then Exit Sub
        If e.Button Is Nothing Then Exit Sub

        If e.Button Is _cmdFanglisteClear Then
            FanglisteLeeren()
        End If
    End Sub

    ''' <summary>
    ''' A Nothing value yields an empty string through the concatenation with "".
    ''' </summary>
    Private Shared Function Werttext(Feld As FilterTextBox) As String
        Return Feld.Value?.ToString() & ""
    End Function

    Private Shared Function Sichtbarkeit(Sichtbar As Boolean) As DevExpress.XtraLayout.Utils.LayoutVisibility
        If Sichtbar Then Return DevExpress.XtraLayout.Utils.LayoutVisibility.Always

        Return DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    End Function

    ''' <summary>
    ''' The header buttons must exist before their images are set, so Kopfschaltflaechen_Init runs
    ''' first.
    ''' </summary>
    Private Sub InitForm()
        If _IsInit Then Exit Sub

        Kopfschaltflaechen_Init()
        ' Restores the saved window state under cRegistryName. The arguments give 800 by 600,
        ' centered and in normal state, as defaults.
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 800, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

        _cmdFanglisteClear.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Trash)
        _cmdFanglisteClear.Visible = True

        ' The lock button gets its image but stays hidden until KopfknopfSetzen shows it.
        _cmdLock.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Lock)

        ' The flag is set only at the end, so the setup counts as done only after every step has
        ' run.
        _IsInit = True
    End Sub

End Class
End Namespace
