' Designer-side part of a partial Krypton form class. It holds the component container, the
' WithEvents checkbox and input controls, a fixed registry name, and private fields for
' application, database, dataset and storage objects.
Imports DevExpress.XtraEditors.Mask
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Common
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard
Imports ComponentFactory.Krypton.Toolkit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAssiCheckMBCS
    Inherits KryptonForm

    'Das Formular überschreibt den Löschvorgang und bereinigt die Komponentenliste.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs the base form's cleanup even if disposing the components throws.
        Try
            ' When disposing is false, as on the finalizer path, managed components are left
            ' alone, and a container that was never created is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these controls are declared WithEvents, handlers that use Handles in other parts of
    ''' this class can bind to their events.
    ''' </summary>
    Friend WithEvents chkCheckFiles As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkCheckCompareDBBeobachtungen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtFilesFolder As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkCheckCompareDBBeobachter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkCheckCompareDBArten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtCheckCompareDBExtern As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkCheckCompareDBExtern As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

#Region "Membervariables und Properties"
    Private Const cRegistryName As String = "Assistents.frmAssiCheckMBCS"

    Private _App As clsApplication
    Private _DataBase As clsApplication_Database
    Private _Dataset As clsDataBaseDataset

    Private _Storage As clsStorage

#End Region 'Membervariables und Properties

End Class
