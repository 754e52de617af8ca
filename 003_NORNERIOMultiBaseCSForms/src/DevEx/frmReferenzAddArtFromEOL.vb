' Dialog that collects a category from the eKategorie values, an Artentyp ID and a scientific
' name, which callers read through the read-only properties after it closes. The two-argument
' constructor stores the application and reference editor and then calls FillCombos, which needs
' both. The last category chosen is restored from the registry on open and saved back only when OK
' is pressed.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Namespace DevEx
Public Class frmReferenzAddArtFromEOL

    Const cRegistryName As String = "Forms.frmReferenzAddArtFromEOL" 'Damit koennen die Formulareinstellungen abgelegt werden.
    Dim _App As BaseClasses.clsApplication = Nothing
    Dim _RefEditor As BaseClasses.clsReferenzEditor = Nothing

#Region "Eigenschaften"

    ''' <summary>
    ''' CInt on the picker's Value means an empty or non-numeric value throws instead of yielding a
    ''' default.
    ''' </summary>
    Public ReadOnly Property ID_Kategorie As eKategorie
        Get
            Return CType(CInt(txtKategorie.Value), eKategorie)
        End Get
    End Property

    Public ReadOnly Property ID_Artentyp As Integer
        Get
            Return CInt(txtArtentyp.Value)
        End Get
    End Property

    Public ReadOnly Property Art_Wissenschaftlich As String
        Get
            Return txtArtWissenschaftlich.Value
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property ReferenzEditor As BaseClasses.clsReferenzEditor
        Get
            Return _RefEditor
        End Get
    End Property

#End Region

#Region "Konstruktoren"

    Public Sub New(Application As BaseClasses.clsApplication, ReferenzEditor As BaseClasses.clsReferenzEditor)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application
        _RefEditor = ReferenzEditor
        FillCombos()

    End Sub

    ''' <summary>
    ''' FillCombos is not called here, so both pickers start empty.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

#End Region

#Region "Methoden"

    Public Sub FillCombos()
        Dim enumType = GetType(eKategorie)
        For Each item As Integer In [Enum].GetValues(enumType)
            Dim enumItem As eKategorie = CType(item, eKategorie)
            ' Literatur is deliberately kept out of the choices.
            If enumItem = eKategorie.Literatur Then Continue For
            txtKategorie.AddItem(CInt(enumItem), BaseClasses.clsEnums.GetEnumDescription(enumItem))
        Next
        ' Uses the category saved by the OK handler, or "1" if none is stored yet.
        txtKategorie.Value = CStr(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastKategorie", "1")))

        ' Art-Typ:
        Dim tbl As DataTable = ReferenzEditor.Arten_GetArtenTypData()
        For Each rZeile As DataRow In tbl.Rows
            ' NZ turns a null ID or name into 0.
            txtArtentyp.AddItem(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(rZeile("ID_ArtenTyp"), 0), CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(rZeile("Artentyp"), 0)))
        Next

        ' Always preselects ID 140, whatever was chosen last time.
        txtArtentyp.Value = CStr(140)

    End Sub

#End Region

#Region "Events"

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Saving before closing lets the next FillCombos restore this category; Cancel leaves the
        ' stored value unchanged.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastKategorie", txtKategorie.Value.ToString)
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
End Namespace
