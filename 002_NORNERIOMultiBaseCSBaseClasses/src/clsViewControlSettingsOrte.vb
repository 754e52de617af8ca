' Keeps fifteen show/hide switches for the extra location fields in a view and keeps them in the
' application's registry section "ViewControlSettingsOrte" under "MultiBaseCS". The flags start as
' True. LoadData replaces them with stored values when an application is given, either through the
' constructor or the Application setter. In the BirdBase edition all flags are then forced to
' False. Store writes them back as "1"/"0", except in BirdBase. IsShowAdditionalFields reduces the
' set to one answer.
Option Explicit On
Option Strict Off

Imports NORNERIO.Standard.BaseClasses

Public Class clsViewControlSettingsOrte

    ''' <summary>
    ''' All keys of this class are read and written under these two names, so renaming either one
    ''' leaves earlier stored settings unreachable.
    ''' </summary>
    Const cAppTitle = "MultiBaseCS"
    Const cSection = "ViewControlSettingsOrte"

    Private _App As clsApplication

    ''' <summary>
    ''' The initial True values stay in effect when no application is set, and they are what
    ''' LoadData passes as the current value to each registry read.
    ''' </summary>
    Public Property IsBetreuer As Boolean = True
    Public Property IsEigentuemer As Boolean = True
    Public Property IsPaechter As Boolean = True
    Public Property IsLandschaftstyp As Boolean = True
    Public Property IsNaturraum As Boolean = True
    Public Property IsGewaesser As Boolean = True
    Public Property IsGewaessertyp As Boolean = True
    Public Property IsEinzugsgebiet As Boolean = True
    Public Property IsKastentyp As Boolean = True
    Public Property IsKastennummer As Boolean = True
    Public Property IsOrtsstatus As Boolean = True
    Public Property IsGueltigkeit As Boolean = True
    Public Property IsBiberrevierdetail As Boolean = True
    Public Property IsSynchronisation As Boolean = True
    Public Property IsSchutzwuerdigkeit As Boolean = True

    ''' <summary>
    ''' Any single True flag is enough to return True. For example, only IsPaechter set still
    ''' returns True at its check. When all fifteen are False, the getter reaches End Get without a
    ''' Return, so VB yields the Boolean default False. A new flag needs its own check here to
    ''' count.
    ''' </summary>
    Public ReadOnly Property IsShowAdditionalFields As Boolean
        Get

            If IsBetreuer Then Return True
            If IsBiberrevierdetail Then Return True
            If IsEigentuemer Then Return True
            If IsEinzugsgebiet Then Return True
            If IsGewaesser Then Return True
            If IsGewaessertyp Then Return True
            If IsGueltigkeit Then Return True
            If IsKastennummer Then Return True
            If IsKastentyp Then Return True
            If IsLandschaftstyp Then Return True
            If IsNaturraum Then Return True
            If IsOrtsstatus Then Return True
            If IsPaechter Then Return True
            If IsSynchronisation Then Return True
            If IsSchutzwuerdigkeit Then Return True


        End Get
    End Property


    ''' <summary>
    ''' Setting a new application reloads every flag at once, so in-memory changes not yet passed to
    ''' Store are replaced. Assigning Nothing leaves the flags as they are.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Application = _App
        End Get
        Set(value As clsApplication)
            _App = value
            Call LoadData()
        End Set
    End Property

    ''' <summary>
    ''' Runs from both the constructor and the Application setter. Without an application it keeps
    ''' the current flag values untouched.
    ''' </summary>
    Private Sub LoadData()

        If _App Is Nothing Then Exit Sub

        With _App.NetObjects.Registry

            ' Each read receives the flag's present value as its last argument. With Option Strict
            ' Off, the returned value is converted implicitly to Boolean on assignment.
            Me.IsBetreuer = .Get34uAppSetting(cAppTitle, cSection, "IsBetreuer", Me.IsBetreuer)
            Me.IsBiberrevierdetail = .Get34uAppSetting(cAppTitle, cSection, "IsBiberrevierdetail", Me.IsBiberrevierdetail)
            Me.IsEigentuemer = .Get34uAppSetting(cAppTitle, cSection, "IsEigentuemer", Me.IsEigentuemer)
            Me.IsEinzugsgebiet = .Get34uAppSetting(cAppTitle, cSection, "IsEinzugsgebiet", Me.IsEinzugsgebiet)
            Me.IsGewaesser = .Get34uAppSetting(cAppTitle, cSection, "IsGewaesser", Me.IsGewaesser)
            Me.IsGewaessertyp = .Get34uAppSetting(cAppTitle, cSection, "IsGewaessertyp", Me.IsGewaessertyp)
            Me.IsGueltigkeit = .Get34uAppSetting(cAppTitle, cSection, "IsGueltigkeit", Me.IsGueltigkeit)
            Me.IsKastennummer = .Get34uAppSetting(cAppTitle, cSection, "IsKastennummer", Me.IsKastennummer)
            Me.IsKastentyp = .Get34uAppSetting(cAppTitle, cSection, "IsKastentyp", Me.IsKastentyp)
            Me.IsLandschaftstyp = .Get34uAppSetting(cAppTitle, cSection, "IsLandschaftstyp", Me.IsLandschaftstyp)
            Me.IsNaturraum = .Get34uAppSetting(cAppTitle, cSection, "IsNaturraum", Me.IsNaturraum)
            Me.IsOrtsstatus = .Get34uAppSetting(cAppTitle, cSection, "IsOrtsstatus", Me.IsOrtsstatus)
            Me.IsPaechter = .Get34uAppSetting(cAppTitle, cSection, "IsPaechter", Me.IsPaechter)
            Me.IsSynchronisation = .Get34uAppSetting(cAppTitle, cSection, "IsSynchronisation", Me.IsSynchronisation)
            Me.IsSchutzwuerdigkeit = .Get34uAppSetting(cAppTitle, cSection, "IsSchutzwuerdigkeit", Me.IsSchutzwuerdigkeit)

        End With

        ' The edition check comes after the registry reads, so in BirdBase stored values are read
        ' and then overridden. The object ends with every additional field hidden, and
        ' IsShowAdditionalFields returns False.
        Select Case Application.Version.AppEdition

            Case clsEnums.eAppEdition.BirdBase

                IsBetreuer = False
                IsBiberrevierdetail = False
                IsEigentuemer = False
                IsEinzugsgebiet = False
                IsGewaesser = False
                IsGewaessertyp = False
                IsGueltigkeit = False
                IsKastennummer = False
                IsKastentyp = False
                IsLandschaftstyp = False
                IsNaturraum = False
                IsOrtsstatus = False
                IsPaechter = False
                IsSynchronisation = False
                IsSchutzwuerdigkeit = False

        End Select


    End Sub

    ''' <summary>
    ''' Writes every flag under the same key names LoadData reads, so a later load restores the same
    ''' selection.
    ''' </summary>
    Public Sub Store()

        If _App Is Nothing Then Exit Sub

        ' Skipping BirdBase keeps the forced False values from LoadData out of the registry, so
        ' settings saved by other editions are preserved.
        Select Case Application.Version.AppEdition
            Case clsEnums.eAppEdition.BirdBase
                Exit Sub
        End Select

        With _App.NetObjects.Registry

            ' True is stored as "1" and False as "0".
            Call .Save34uAppSetting(cAppTitle, cSection, "IsBetreuer", IIf(IsBetreuer, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsBiberrevierdetail", IIf(IsBiberrevierdetail, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsEigentuemer", IIf(IsEigentuemer, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsEinzugsgebiet", IIf(IsEinzugsgebiet, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsGewaesser", IIf(IsGewaesser, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsGewaessertyp", IIf(IsGewaessertyp, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsGueltigkeit", IIf(IsGueltigkeit, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsKastennummer", IIf(IsKastennummer, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsKastentyp", IIf(IsKastentyp, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsLandschaftstyp", IIf(IsLandschaftstyp, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsNaturraum", IIf(IsNaturraum, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsOrtsstatus", IIf(IsOrtsstatus, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsPaechter", IIf(IsPaechter, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsSynchronisation", IIf(IsSynchronisation, "1", "0"))
            Call .Save34uAppSetting(cAppTitle, cSection, "IsSchutzwuerdigkeit", IIf(IsSchutzwuerdigkeit, "1", "0"))

        End With
    End Sub

    ''' <summary>
    ''' Loads the stored flags at once. A Nothing application keeps the declared defaults until the
    ''' Application property is set.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        _App = Application

        Call LoadData()
    End Sub

End Class
