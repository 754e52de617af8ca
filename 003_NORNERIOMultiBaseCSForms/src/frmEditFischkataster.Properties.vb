' Holds the state of an edit form for a pair of observation records, one adult and one juvenile,
' along with whether the current user may edit them and the form's one-time setup. Both records
' are built lazily from the stored GUID fields and reused while those GUIDs still match. Setting
' Aufnahme or Application discards both records, so the next read rebuilds them.
' CanEditBeobachtung combines database, write-protect, lock and user-rights checks, and IsLocked
' calls FillDataLocked on every read. Application must be set before any member that uses _App,
' and setting it also runs InitForm.
Imports DevExpress.Utils.MVVM.Services
Imports System.Data.SqlClient
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.BaseClasses
Imports System.ComponentModel
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports System.Security.Permissions
Imports Syncfusion.Windows.Forms.Chart
Imports ComponentFactory.Krypton.Toolkit
Imports DotSpatial.Data
Partial Public Class frmEditFischkataster
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    Public WithEvents ChartControl As Syncfusion.Windows.Forms.Chart.ChartControl

    Private WithEvents _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication

    ''' <summary>
    ''' The checks run in order and the first one that fails decides the result. A new record needs
    ''' only add-new rights. An existing record must be neither write-protected nor locked, and then
    ''' needs edit rights checked against its GUID_User and GUID_Herkunft.
    ''' </summary>
    Public ReadOnly Property CanEditBeobachtung As Boolean

        Get
            If Not _App.CanEditFileDataBase Then Return False
            If Beobachtung Is Nothing Then Return False


            If Beobachtung_IsNew = True Then
                Return _App.User.HasRights(eUserRights.eAddNew, "", "", "")
            Else
                If IsWriteProtected = True Then Return False
                ' IsLocked is not cached here, so each call runs FillDataLocked again.
                If IsLocked = True Then Return False

                Return _App.User.HasRights(eUserRights.eEdit, Beobachtung.GUID_User, "", Beobachtung.GUID_Herkunft)
            End If
        End Get
    End Property

    Public ReadOnly Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
    End Property

    Public ReadOnly Property GUID_Daten As String
        Get
            ' Callers receive the GUID after FormatGUID_Std has been applied, not the raw stored
            ' string.
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
        End Get
    End Property

    Public ReadOnly Property GUID_Daten_Juvenil As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten_Juvenil)
        End Get
    End Property

    Public ReadOnly Property IsLocked As Boolean
        Get
            ' When both GUIDs are empty, nothing has been stored, so the lock lookup is skipped
            ' and the record counts as unlocked.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) AndAlso NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten_Juvenil) Then Return False

            FillDataLocked()
            Return _IsLocked
        End Get
    End Property

    Public ReadOnly Property Beobachtung_IsNew As Boolean

        Get
            ' A record counts as new only when both the adult and the juvenile GUIDs are empty. If
            ' either one is set, the pair is treated as existing.
            If Beobachtung Is Nothing Then Return False
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Beobachtung.GUID_Daten) Then Return False
            ' Reading Beobachtung_Juvenil here creates the juvenile object if it does not exist
            ' yet.
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Beobachtung_Juvenil.GUID_Daten) Then Return False

            Return True
        End Get
    End Property

    Private ReadOnly Property Beobachtung As clsBeobachtung
        Get
            ' Loaded becomes True only when this read creates the object or points it at a changed
            ' _GUID_Daten.
            Dim Loaded As Boolean = False
            If _Beobachtung Is Nothing Then
                _Beobachtung = New clsBeobachtung(_App, _GUID_Daten)
                Loaded = True
            ElseIf Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Daten, _Beobachtung.GUID_Daten) Then
                _Beobachtung.GUID_Daten = _GUID_Daten
                Loaded = True
            End If
            ' Defaults apply only while the adult record has no GUID, which means it has not been
            ' saved yet. The registry defaults are set only when the record is loaded, so later
            ' reads keep the values chosen since.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_Beobachtung.GUID_Daten) Then
                ' Unlike the registry defaults, the category is forced to Fische on every read
                ' while the GUID is empty.
                _Beobachtung.ID_Kategorie = eKategorie.Fische
                ' Each setting is read once for the IsNumber test and again for CInt. A
                ' non-numeric value leaves the field as it was, and a missing setting falls back
                ' to "0", which passes the test and sets 0.
                If Loaded AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Herausgabe", "0")) Then _
                    _Beobachtung.ID_Herausgabegenauigkeit = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Herausgabe", "0"))
                If Loaded AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Verwendung", "0")) Then _
                    _Beobachtung.ID_Verwendung = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Verwendung", "0"))
                If Loaded AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Qualitaet", "0")) Then _
                    _Beobachtung.ID_Qualitaet = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Fischkataster", "Default_Qualitaet", "0"))
            End If
            Return _Beobachtung
        End Get
    End Property

    ''' <summary>
    ''' The caching works the same way as for the adult record, but no defaults are applied.
    ''' </summary>
    Private ReadOnly Property Beobachtung_Juvenil As clsBeobachtung
        Get
            If _Beobachtung_Juvenil Is Nothing Then
                _Beobachtung_Juvenil = New clsBeobachtung(_App, _GUID_Daten_Juvenil)
            ElseIf Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Daten_Juvenil, _Beobachtung_Juvenil.GUID_Daten) Then
                _Beobachtung_Juvenil.GUID_Daten = _GUID_Daten_Juvenil
            End If

            Return _Beobachtung_Juvenil
        End Get
    End Property

    Public Property Aufnahme As NORNERIO.MultiBaseCS.BaseClasses.clsAufnahme
        Get
            Return _Aufnahme
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsAufnahme)
            _Aufnahme = value

            ' Clearing both records makes the next read rebuild them from the current GUID fields.
            _Beobachtung = Nothing
            _Beobachtung_Juvenil = Nothing
        End Set
    End Property


    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            _App = value

            ' The records are cleared before InitForm runs, so they are rebuilt against the new
            ' application object.
            _Beobachtung = Nothing
            _Beobachtung_Juvenil = Nothing
            InitForm()
        End Set
    End Property

    Public Property IsWriteProtected As Boolean
        Get
            Return _IsWriteProtected
        End Get
        Set(value As Boolean)
            _IsWriteProtected = value
        End Set
    End Property

    Private Sub InitForm()
        ' Because of this guard, setting Application again does not restore the window or reload
        ' the icons a second time.
        If _IsInit = True Then Exit Sub


        ' The saved window state is restored under cRegistryName, with 800 by 600, a centre-screen
        ' start and the normal window state passed as arguments.
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 800, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)



        ' Application returns _App, which was assigned just before InitForm was called.
        cmdFanglisteClear.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Database_Delete)
        cmdLock.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Database_Lock)


        _IsInit = True
    End Sub

End Class
