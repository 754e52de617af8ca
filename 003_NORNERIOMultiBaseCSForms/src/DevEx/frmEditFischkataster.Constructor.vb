' Declares the constructor, disposal and private state fields of a partial form derived from
' frmBase; the constructor builds the designer controls before anything else runs.
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Partial Public Class frmEditFischkataster
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Wird vom Windows Form-Designer benötigt.

    Private _SetzeKopfknoepfe As Boolean = False

    Private _IsInit As Boolean = False
    Private _LoadingInProgress As Boolean = False

    Private _IsWriteProtected As Boolean = False
    Private _IsLocked As Boolean = False

    Private _GUID_Daten As String = ""
    Private _GUID_Daten_Juvenil As String = ""
    Private _GUID_Daten_Locked As String = ""

    Private _ID_Art As Integer = 0

    Private _Anzahl_Juvenil As Integer = 0
    Private _Anzahl_Adult As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on explicit disposal, not from a finalizer, and only
            ' when the components container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base cleanup still runs even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
