' A dialog where the user picks a location type and three search rules for finding a target
' location: a folder-path restriction, a node-type restriction and a selection rule. Assigning
' Application fills the four combo boxes in InitForm and restores the last saved choices from the
' registry. OK writes the current choices back and closes with DialogResult OK. Cancel closes
' without saving. Callers read the four read-only properties after the dialog closes.
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class frmSearchSpatialParent
    ''' <summary>
    ''' Registry section name shared by InitForm, which reads the settings, and the OK handler,
    ''' which writes them.
    ''' </summary>
    Private Const cRegistryName = "Forms.frmSearchSpatialParent"

    Private _App As clsApplication

    ''' <summary>
    ''' Hidden from the designer so it neither shows nor serializes the application object.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
   Public Property Application() As clsApplication
        Get
            Application = _App
        End Get
        Set(ByVal Value As clsApplication)
            ' Nothing is ignored, so the current application stays and InitForm does not run. Each
            ' non-null assignment runs InitForm again.
            If Value Is Nothing Then Exit Property
            _App = Value
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' These numeric values are both the combo item values and the values stored in the registry.
    ''' </summary>
    Public Enum eModusKnotentyp
        Everywhere = 0
        Folder = 1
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

    Public ReadOnly Property ID_Ortstyp As Integer
        Get
            ' A non-numeric value, such as no selection, gives 0, which is also the default used
            ' when no "Ortstyp" setting is stored.
            If BaseClasses.clsGlobalFunctions.IsNumber(cboOrtstyp.Value) = False Then
                Return 0
            Else
                Return cboOrtstyp.Value
            End If
        End Get
    End Property

    Public ReadOnly Property Modus_Knotentyp As eModusKnotentyp
        Get
            ' The combo value is converted to the enum; its items come from AddItem calls that use
            ' members of this enum.
            Return cboKnotenTyp.Value
        End Get
    End Property

    Public ReadOnly Property Modus_Pfad As eModusPfad
        Get
            Return cboPfad.Value
        End Get
    End Property

    Public ReadOnly Property Modus_Select As eModusSelect
        Get
            Return cboSelectModus.Value
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent must run first, because assigning Application runs InitForm, which fills
    ''' the combos created there.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        InitializeComponent()
        Me.Application = Application
    End Sub

    Private Sub InitForm()
        If Application Is Nothing Then Exit Sub

        cboOrtstyp.SetDataSource(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen, True),
                                Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen),
                                Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen))

        ' Clear comes before adding so that a repeated InitForm does not duplicate the entries.
        With cboPfad
            .Clear()
            .AddItem(eModusPfad.Everywhere, "Keine Einschränkung bei der Suche des Zielortes")
            .AddItem(eModusPfad.SameFolder, "Zielort liegt im gleichen Ordner")
            .AddItem(eModusPfad.SameFolderOrChild, "Zielort liegt im gleichen Ordner oder darunter")
            .AddItem(eModusPfad.ParentFolder, "Zielort liegt im übergeordneten Ordner")
            .AddItem(eModusPfad.ParentFolderOrChild, "Zielort liegt im übergeordneten Ordner oder darunter")
        End With

        With cboKnotenTyp
            .Clear()
            .AddItem(eModusKnotentyp.Everywhere, "Keine Einschränkung bei der Suche des Zielortes")
            .AddItem(eModusKnotentyp.Folder, "Zielort ist selbst ein Ordner")
        End With

        With cboSelectModus
            .Clear()
            .AddItem(eModusSelect.SmallestGeometrie, "Zielort ist der Ort mit der kleinesten Geometrie")
            .AddItem(eModusSelect.DeepestChild, "Zielort ist der Ort, der am weitesten verschachtelt ist")
        End With

        'zuletzt gemachte einstellungen einstellen
        cboOrtstyp.Value = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Ortstyp", "0")
        ' Saved values are restored only after the lists are filled, so that they can match
        ' existing items. Missing settings fall back to the first mode of each enum.
        cboPfad.Value = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ModusPfad", eModusPfad.Everywhere)
        cboKnotenTyp.Value = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ModusKnotentyp", eModusKnotentyp.Everywhere)
        cboSelectModus.Value = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ModusSelect", eModusSelect.SmallestGeometrie)


    End Sub

    ''' <summary>
    ''' Cancel leaves the stored settings unchanged.
    ''' </summary>
    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick

        ' Settings are saved before closing. The location type is stored as 0 when no numeric
        ' value is chosen.
        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Ortstyp", ID_Ortstyp)
        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "ModusPfad", Modus_Pfad)
        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "ModusKnotentyp", Modus_Knotentyp)
        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "ModusSelect", Modus_Select)

        ' Callers should check for OK before using the properties.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    
End Class
