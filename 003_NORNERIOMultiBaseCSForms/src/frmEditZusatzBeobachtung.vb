' Backs a dialog for editing one Beobachtung record and decides whether that record may be
' changed. The designer part lays out a header strip with two button specs, a scrolling content
' panel and a footer showing OK and Cancel, while the fields hold what the caller sets: record and
' related GUIDs, species filter, category, add-in type and visible fields. The record object is
' built lazily from the application and the record GUID, and assigning either of them discards it.
' Edit permission combines the record's category, the database edit flag, user rights, write
' protection and a lock lookup cached per record GUID.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.Controls
Imports ComponentFactory.Krypton.Toolkit
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditZusatzBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws; the container is released only on an explicit Dispose call (disposing True), not
        ' from the finalizer.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PanelControls = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PanelHeader = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderAllgemein = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdLock = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdAllgemeinMenu = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        CType(Me.PanelControls, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.PanelControls)
        Me.PanelMain.Controls.Add(Me.PanelHeader)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelMain.Size = New System.Drawing.Size(783, 574)
        Me.PanelMain.TabIndex = 1
        '
        'PanelControls
        '
        Me.PanelControls.AutoScroll = True
        Me.PanelControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControls.Location = New System.Drawing.Point(0, 30)
        Me.PanelControls.Margin = New System.Windows.Forms.Padding(3, 3, 3, 6)
        Me.PanelControls.Name = "PanelControls"
        Me.PanelControls.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.PanelControls.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelControls.Size = New System.Drawing.Size(783, 541)
        Me.PanelControls.TabIndex = 25
        '
        'PanelHeader
        '
        Me.PanelHeader.Controls.Add(Me.HeaderAllgemein)
        Me.PanelHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeader.Location = New System.Drawing.Point(0, 0)
        Me.PanelHeader.Name = "PanelHeader"
        Me.PanelHeader.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelHeader.Size = New System.Drawing.Size(783, 30)
        Me.PanelHeader.TabIndex = 24
        '
        'HeaderAllgemein
        '
        Me.HeaderAllgemein.AllowButtonSpecToolTips = True
        Me.HeaderAllgemein.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdLock, Me.cmdAllgemeinMenu})
        Me.HeaderAllgemein.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderAllgemein.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderAllgemein.Location = New System.Drawing.Point(0, 0)
        Me.HeaderAllgemein.Name = "HeaderAllgemein"
        Me.HeaderAllgemein.Size = New System.Drawing.Size(783, 26)
        Me.HeaderAllgemein.TabIndex = 22
        Me.HeaderAllgemein.Values.Description = ""
        Me.HeaderAllgemein.Values.Heading = "Angaben zur Beobachtung"
        Me.HeaderAllgemein.Values.Image = Nothing
        '
        'cmdLock
        '
        Me.cmdLock.UniqueName = "37ADFFF526524CF074BB6443F508F953"
        '
        'cmdAllgemeinMenu
        '
        Me.cmdAllgemeinMenu.UniqueName = "55F9BBAD88AF4D7E3FA6EF3C256768C7"
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 574)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(783, 38)
        Me.FormFooter.TabIndex = 2
        '
        'frmEditZusatzBeobachtung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(783, 612)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditZusatzBeobachtung"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Beobachtung bearbeiten"
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        CType(Me.PanelControls, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelHeader.ResumeLayout(False)
        Me.PanelHeader.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' FormFooter is added to the form after PanelMain, and PanelHeader to PanelMain after
    ''' PanelControls, so WinForms docks the footer to the bottom and the header to the top first
    ''' and the Fill panels take what remains; swapping those Add calls changes the layout.
    ''' </summary>
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelHeader As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderAllgemein As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdLock As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents PanelControls As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdAllgemeinMenu As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

    ''' <summary>
    ''' RegistryName builds its key at runtime from the same prefix plus the add-in type number.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditZusatzBeobachtung"
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditZusatzBeobachtung"
    Private Const cLabelWidth As Integer = 210

    Private _IsInit As Boolean
    Private _App As clsApplication
    Private _Controls As List(Of Control)
    Private _Filter_ID_Art As List(Of Integer)
    Private _Filter_ID_Gruppe As Integer
    Private _Init_Data_String As String
    Private _ArtComboQuery As String
    Private _ID_Kategorie As clsEnums.eKategorie
    Private _ID_AddIn As clsEnums.eAddInType
    Private _VisibleFields As List(Of String)
    Private _GUID_Daten As String
    Private _CopyData As Boolean
    Private _GUID_Ort As String
    Private _GUID_Herkunft As String
    Private _GUID_Sammlung As String
    Private _GUID_Bestimmer As String
    Private _GUID_Group As String
    Private _Beobachtung As clsBeobachtung
    Private _ControlsCheckSum As String
    Private _CanEditBeobachtung As Boolean
    ''' <summary>
    ''' _IsLocked is valid only for the GUID held in _GUID_Daten_Ext; read it through IsLocked,
    ''' which refreshes it through FillDataExt when the record GUID has changed.
    ''' </summary>
    Private _IsLocked As Boolean
    Private _IsWriteProtected As Boolean
    Private _GUID_Daten_Ext As String
    Private _IsNegativNachweis As Boolean
    Private _IsNichtKartiert As Boolean

#Region "Steuerelemente (Designer)"

    Private WithEvents _ContextMenu_Allgemein As ContextMenuStrip
    Private WithEvents _ContextMenu_Datum As ContextMenuStrip

#End Region

    Private Const cMenu_Datum_Heute As Integer = 100001
    Private Const cMenu_Datum_Calender As Integer = 100002
    Private Const cMenu_Datum_Delete As Integer = 100003
    Private Const cMenu_Allgemein_Lock_Splitter As Integer = 200005

    Private Const cMenu_Allgemein_Lock_Enable As Integer = 200006
    Private Const cMenu_Allgemein_Lock_Disable As Integer = 200007
    Private Const cMenu_Art_SearchArt As Integer = 400001

    ''' <summary>
    ''' Returns False only when the filter holds exactly one species, for example {42}; a null
    ''' filter, an empty one or one with several entries all allow a choice.
    ''' </summary>
    Private ReadOnly Property CanSelectArt As Boolean
        Get
            If Filter_ID_Art IsNot Nothing Then
                If Filter_ID_Art.Count = 1 Then
                    Return False
                End If
            End If
            Return True
        End Get
    End Property
    ''' <summary>
    ''' With no filter, or a filter of zero or several species, the value comes from the Art field if it
    ''' is numeric, otherwise 0. A filter of exactly one species always returns that entry.
    ''' </summary>
    Private ReadOnly Property ID_Art As Integer
        Get
            If Filter_ID_Art Is Nothing Then
                Dim xField_Val As String = GetFieldValue(eFields.Art)
                ' The numeric string is converted implicitly to the Integer return type; a
                ' non-numeric field value falls through to 0.
                If IsNumber(xField_Val) Then Return xField_Val
            Else
                If Filter_ID_Art.Count <> 1 Then
                    Dim xField_Val As String = GetFieldValue(eFields.Art)
                    If IsNumber(xField_Val) Then Return xField_Val
                Else
                    Return Filter_ID_Art(0)
                End If
            End If
            Return 0
        End Get
    End Property

    Public Property IsNegativNachweis As Boolean
        Get
            Return _IsNegativNachweis
        End Get
        Set(value As Boolean)
            _IsNegativNachweis = value
        End Set
    End Property
    Public Property IsNichtKartiert As Boolean
        Get
            Return _IsNichtKartiert
        End Get
        Set(value As Boolean)
            _IsNichtKartiert = value
        End Set
    End Property

#Region "Properties"
    ''' <summary>
    ''' Each add-in type gets its own key, for example an AddInType with value 3 gives
    ''' "Forms.frmEditZusatzBeobachtung_3".
    ''' </summary>
    Private ReadOnly Property RegistryName() As String
        Get
            Return "Forms.frmEditZusatzBeobachtung_" & CInt(AddInType)
        End Get
    End Property
    Private ReadOnly Property Beobachtung() As clsBeobachtung
        Get
            ' Created on first access from the current application and record GUID; the GUID_Daten
            ' and Application setters clear it so it is rebuilt for the new values.
            If _Beobachtung Is Nothing Then _Beobachtung = New clsBeobachtung(_App, _GUID_Daten)
            Return _Beobachtung
        End Get
    End Property
    Public Property GUID_Daten() As String
        Get
            ' Getters return the GUID normalised by FormatGUID_Std while setters store the value
            ' unchanged, so the field and the property can differ in format; FillDataExt compares
            ' them with GUID_Equal rather than plain string equality.
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
        End Get
        Set(ByVal Value As String)
            _GUID_Daten = Value
            ' A new record GUID makes both the cached record and the cached lock state stale, so
            ' the record is dropped and the lock key is cleared before the next IsLocked check.
            _Beobachtung = Nothing
            _GUID_Daten_Ext = ""
        End Set
    End Property
    Public Property CopyData() As Boolean
        Get
            Return _CopyData
        End Get
        Set(ByVal Value As Boolean)
            _CopyData = Value
        End Set
    End Property
    Public Property GUID_Group() As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Group)
        End Get
        Set(ByVal Value As String)
            _GUID_Group = Value
        End Set
    End Property
    Public Property GUID_Herkunft() As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Herkunft)
        End Get
        Set(ByVal Value As String)
            _GUID_Herkunft = Value
        End Set
    End Property
    Public Property GUID_Bestimmer() As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Bestimmer)
        End Get
        Set(ByVal Value As String)
            _GUID_Bestimmer = Value
        End Set
    End Property
    Public Property GUID_Sammlung() As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Sammlung)
        End Get
        Set(ByVal Value As String)
            _GUID_Sammlung = Value
        End Set
    End Property
    Public Property GUID_Ort() As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(ByVal Value As String)
            _GUID_Ort = Value
        End Set
    End Property
    Public Property Init_Data_String() As String
        Get
            Return _Init_Data_String
        End Get
        Set(ByVal value As String)
            _Init_Data_String = value
        End Set
    End Property
    Public Property VisibleFields() As List(Of String)
        Get
            Return _VisibleFields
        End Get
        Set(ByVal value As List(Of String))
            _VisibleFields = value
        End Set
    End Property
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            ' Assigning the application discards the cached record and runs InitControl at once,
            ' so any settings InitControl reads must already be assigned before Application is
            ' set.
            _App = Value
            _Beobachtung = Nothing
            InitControl()
        End Set
    End Property
    Public Property Filter_ID_Art() As List(Of Integer)
        Get
            Return _Filter_ID_Art
        End Get
        Set(ByVal Value As List(Of Integer))
            _Filter_ID_Art = Value
        End Set
    End Property
    Public Property Filter_ID_Gruppe() As Integer
        Get
            Return _Filter_ID_Gruppe
        End Get
        Set(ByVal Value As Integer)
            _Filter_ID_Gruppe = Value
        End Set
    End Property
    Public Property ID_Kategorie() As clsEnums.eKategorie
        Get
            Return _ID_Kategorie
        End Get
        Set(ByVal Value As clsEnums.eKategorie)
            _ID_Kategorie = Value
        End Set
    End Property
    Public ReadOnly Property ID_Kategorie_ComboBoxen() As clsEnums.eKategorie
        Get
            Select Case AddInType
                ' set aside: eAddInType has no Erfassung (the branch below with it): Case clsEnums.eAddInType.Erfassung
                    ' Return _ID_Kategorie
            End Select

            ' Any positive add-in type widens the combo boxes to eKategorie.Alle; with a zero or
            ' negative add-in type the category set by the caller is used.
            If _ID_AddIn > 0 Then Return clsEnums.eKategorie.Alle Else Return _ID_Kategorie
        End Get
    End Property

    Public Property AddInType() As clsEnums.eAddInType
        Get
            Return _ID_AddIn
        End Get
        Set(ByVal value As clsEnums.eAddInType)
            _ID_AddIn = value
        End Set
    End Property
    Public Property IsWriteProtected() As Boolean
        Get
            Return _IsWriteProtected
        End Get
        Set(value As Boolean)
            _IsWriteProtected = value
        End Set
    End Property

    Public ReadOnly Property IsLocked() As Boolean
        Get
            ' A blank record GUID means no stored record exists, so no lock lookup is made and the
            ' result is False.
            If GUID_Daten.Trim = "" Then
                Return False
            Else
                FillDataExt()
                Return _IsLocked
            End If
        End Get
    End Property
    Public ReadOnly Property CanEditBeobachtung As Boolean
        Get
            Select Case _ID_AddIn
                ' set aside: eAddInType has no Kartierungsgebiete (the branch below with it): Case clsEnums.eAddInType.Kartierungsgebiete
                    ' Return False
            End Select

            ' Reads the field, not the lazy Beobachtung property, so the result stays False until
            ' something has already loaded the record.
            If _Beobachtung Is Nothing Then Return False
            ' A record whose category is Alle is never editable, whether new or existing.
            If _Beobachtung.ID_Kategorie = clsEnums.eKategorie.Alle Then Return False

            If _App.CanEditFileDataBase = False Then Return False

            ' New records need only the add-new right; existing records go through write
            ' protection, the lock and the edit right in that order, so the lock lookup runs only
            ' when the record is not write-protected.
            If Beobachtung_IsNew Then
                Return _App.User.HasRights(clsEnums.eUserRights.eAddNew, "", "", "")
            Else
                If IsWriteProtected Then Return False
                If IsLocked Then Return False
                ' The edit right is checked against the record's own user GUID and Herkunft GUID,
                ' so whether editing is allowed can depend on who created the record and where it
                ' came from.
                Return _App.User.HasRights(clsEnums.eUserRights.eEdit,
                                            _Beobachtung.GUID_User,
                                            "",
                                            _Beobachtung.GUID_Herkunft)
            End If
        End Get
    End Property
    Public ReadOnly Property Beobachtung_IsNew As Boolean
        Get
            If _Beobachtung Is Nothing Then Return False
            If _Beobachtung.ID_Kategorie = clsEnums.eKategorie.Alle Then Return False
            ' A record counts as new only when it has been loaded, its category is not Alle and
            ' the record GUID is blank.
            If GUID_Daten.Trim = "" Then Return True
            Return False
        End Get
    End Property
#End Region
    Private Sub FillDataExt()
        ' The lock lookup is skipped when it has already been made for the current GUID; repeated
        ' IsLocked reads for the same record reuse _IsLocked.
        If GUID_Equal(_GUID_Daten_Ext, GUID_Daten) Then Exit Sub

        ' Reset first so a lock state left over from the previous record never carries over to the
        ' new one.
        _IsLocked = False
        If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) Then _IsLocked = True

        ' Storing the GUID last means a failing lock lookup leaves the key unchanged, and the next
        ' IsLocked call repeats the lookup.
        _GUID_Daten_Ext = GUID_Daten
    End Sub
End Class
