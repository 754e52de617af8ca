' A dialog that lets the user restrict the search for a target place by place type, folder
' relation and node type, and choose which place wins when several match. Setting Application
' fills the four combo boxes and restores the last choices from per-form registry settings. The
' read-only properties expose the current combo values as an id or enum members. OK saves those
' values under the same keys and closes with DialogResult.OK, while Cancel closes without saving.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors

Namespace DevEx
Public Class frmSearchSpatialParent
    ''' <summary>
    ''' Section name under which all four settings are read and written; changing it drops
    ''' previously saved choices.
    ''' </summary>
    Private Const cRegistryName = "Forms.frmSearchSpatialParent"

    ''' <summary>Referenz auf die Hauptanwendung</summary>
    Private _App As clsApplication
    <System.ComponentModel.Browsable(False),
    System.ComponentModel.DesignerSerializationVisibility(
      System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Application As clsApplication
        Get
            Return Me._App
        End Get
        Set(value As clsApplication)
            ' A Nothing value is ignored and InitForm does not run, while each non-null assignment
            ' reruns InitForm and reloads the saved settings.
            If value Is Nothing Then Exit Property
            _App = value
            ' Aufruf der privaten Methode zur Initialisierung des Formulars
            Me.InitForm()
        End Set
    End Property

    Public ReadOnly Property ID_Ortstyp As Integer
        Get
            ' Falls back to 0 when the combo holds no numeric value, the same value used as the
            ' default when the setting is restored.
            If clsGlobalFunctions.IsNumber(cboOrtstyp.Value) Then
                Return CInt(cboOrtstyp.Value)
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property Modus_Knotentyp As eModusKnotentyp
        Get
            Return CInt(cboKnotenTyp.Value)
        End Get
    End Property

    Public ReadOnly Property Modus_Pfad As eModusPfad
        Get
            Return CInt(cboPfad.Value)
        End Get
    End Property

    Public ReadOnly Property Modus_Select As eModusSelect
        Get
            Return CInt(cboSelectModus.Value)
        End Get
    End Property

    ''' <summary>
    ''' Member values must equal the item values added in InitForm, because the Modus properties
    ''' cast the combo value straight to these enums.
    ''' </summary>
    Public Enum eModusKnotentyp
        [Everywhere] = 0
        [Folder] = 1
    End Enum

    Public Enum eModusPfad
        Everywhere = 0
        SameFolder = 1
        SameFolderOrChild = 2
        ParentFolder = 3
        ParentFolderOrChild = 4
    End Enum

    Public Enum eModusSelect
        SmallestGeometrie = 0
        DeepestChild = 1
    End Enum

    ''' <summary>
    ''' Assigning through the property instead of the field runs InitForm, which needs the controls
    ''' created by InitializeComponent first.
    ''' </summary>
    Public Sub New(Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application
    End Sub

    Private Sub InitForm()
        If Application Is Nothing Then
            Exit Sub
        End If

        Me.cboOrtstyp.IsSorted = False
        ' Value and display columns come from the same dataset type, so the selected value is the
        ' place type id that ID_Ortstyp reads back.
        Me.cboOrtstyp.SetDataSource(
            Application.NetObjects.ComboBoxDatasets.StdDataTable(
                clsComboBoxDatasets.eComboDatasetTyp.Ortstypen, True, 0, clsEnums.eAddInType.Unbekannt, Nothing, "Keine Einschränkung bei der Suche des Zielortes"),
            _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen),
            _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen))


        With Me.cboPfad
            .Clear()

            ' Item values match eModusPfad; for example, 2 becomes SameFolderOrChild in
            ' Modus_Pfad.
            .AddItem(0, "Keine Einschränkung bei der Suche des Zielortes")
            .AddItem(1, "Zielort liegt im gleichen Ordner")
            .AddItem(2, "Zielort liegt im gleichen Ordner oder darunter")
            .AddItem(3, "Zielort liegt im übergeordneten Ordner")
            .AddItem(4, "Zielort liegt im übergeordneten Ordner oder darunter")
        End With

        With Me.cboKnotenTyp
            .Clear()

            .AddItem(0, "Keine Einschränkung bei der Suche des Zielortes")
            .AddItem(1, "Zielort ist selbst ein Ordner")
        End With

        With Me.cboSelectModus
            .Clear()

            .AddItem(0, "Zielort ist der Ort mit der kleinsten Geometrie")
            .AddItem(1, "Zielort ist der Ort, der am weitesten verschachtelt ist")
        End With

        ' Saved values are applied only after all lists are filled, so they can select an existing
        ' item; on first use the defaults pick value 0 in each list.
        Me.cboOrtstyp.Value = Me.Application.NetObjects.Registry.
            Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Ortstyp", 0)
        Me.cboPfad.Value = Me.Application.NetObjects.Registry.
            Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "ModusPfad", eModusPfad.Everywhere)
        Me.cboKnotenTyp.Value = Me.Application.NetObjects.Registry.
            Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "ModusKnotentyp", eModusKnotentyp.Everywhere)
        Me.cboSelectModus.Value = Me.Application.NetObjects.Registry.
            Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "ModusSelect", eModusSelect.SmallestGeometrie)
    End Sub

#Region "Button-Events FormFooter"
    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick

        ' Saves through the same properties callers read, so the stored values equal what the
        ' dialog returns, such as 0 for a non-numeric place type.
        Me.Application.NetObjects.Registry _
            .Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Ortstyp", Me.ID_Ortstyp)
        Me.Application.NetObjects.Registry _
            .Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "ModusPfad", Me.Modus_Pfad)
        Me.Application.NetObjects.Registry _
            .Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "ModusKnotentyp", Me.Modus_Knotentyp)
        Me.Application.NetObjects.Registry _
            .Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "ModusSelect", Me.Modus_Select)

        ' Set after saving, so a caller that sees OK finds the choices already stored for the next
        ' time the form opens.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
#End Region

End Class
End Namespace
