' Lets the user edit a rectangular extent given by four WGS84 coordinate text fields. The fields
' are prefilled from form settings keyed by the application title and cRegistryName, and OK writes
' them back under the same keys. Callers read the result through the four Double properties. The
' constructor needs a clsApplication, because loading and saving both go through it.
Option Strict Off
Option Explicit On

Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Public Class frmGetExtent

    Private Const cRegistryName As String = "BaseClasses.frmGetExtent"
    Private _App As clsApplication

    Sub New(ByVal Application As clsApplication)
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' _App must be assigned before InitForm, which reads the stored settings through it.
        _App = Application

        InitForm()

    End Sub

    ''' <summary>
    ''' The dot is turned into a comma before both the check and the conversion, so "7.5" and "7,5"
    ''' are handled alike. Empty or non-numeric input yields 0 rather than an error; the other three
    ''' properties follow the same rule.
    ''' </summary>
    Public ReadOnly Property xMinWGS84() As Double
        Get
            If Not IsNumber(txtxMinWGS84.Value.Trim.Replace(".", ",")) Then
                Return 0
            Else
                Return CDbl_DE(txtxMinWGS84.Value.Trim.Replace(".", ","))
            End If
        End Get
    End Property

    Public ReadOnly Property yMinWGS84() As Double
        Get
            If Not IsNumber(txtyMinWGS84.Value.Trim.Replace(".", ",")) Then
                Return 0
            Else
                Return CDbl_DE(txtyMinWGS84.Value.Trim.Replace(".", ","))
            End If
        End Get
    End Property

    Public ReadOnly Property xMaxWGS84() As Double
        Get
            If Not IsNumber(txtxMaxWGS84.Value.Trim.Replace(".", ",")) Then
                Return 0
            Else
                Return CDbl_DE(txtxMaxWGS84.Value.Trim.Replace(".", ","))
            End If
        End Get
    End Property

    Public ReadOnly Property yMaxWGS84() As Double
        Get
            If Not IsNumber(txtyMaxWGS84.Value.Trim.Replace(".", ",")) Then
                Return 0
            Else
                Return CDbl_DE(txtyMaxWGS84.Value.Trim.Replace(".", ","))
            End If
        End Get
    End Property

    Private Sub InitForm()

        Dim strExtent As String = ""

        ' An empty default leaves a field blank when nothing has been stored yet.
        txtxMinWGS84.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "xMinWGS84", "")
        txtyMinWGS84.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "yMinWGS84", "")
        txtxMaxWGS84.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "xMaxWGS84", "")
        txtyMaxWGS84.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "yMaxWGS84", "")

    End Sub


    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' The parsed value is saved, not the raw text, so a field holding "abc" is stored as "0".
        ' Any dot from ToString becomes a comma to match the form that InitForm reloads.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "xMinWGS84", xMinWGS84.ToString.Replace(".", ","))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "yMinWGS84", yMinWGS84.ToString.Replace(".", ","))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "xMaxWGS84", xMaxWGS84.ToString.Replace(".", ","))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "yMaxWGS84", yMaxWGS84.ToString.Replace(".", ","))

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Cancel leaves the stored settings unchanged.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
