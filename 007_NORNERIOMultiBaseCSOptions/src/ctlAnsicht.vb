' A settings page that copies the values of a clsViewSettings object into check boxes, a theme
' combo and an EPSG picker, and writes user edits back into that object. Setting Application
' creates the settings object or points the existing one at the new application. LoadData fills
' the controls once, with _NoToDo set so the page's own assignments are not taken as user edits.
' The change handlers copy control values into the settings and set _HasChanged, and Store
' persists the settings only when that flag is set.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class ctlAnsicht
    Public Event ChangeArtSettings()
    ''' <summary>
    ''' Created by the Application setter, so it exists once the constructor has run.
    ''' </summary>
    Private _ViewSettings As clsViewSettings = Nothing
    Private _App As clsApplication

    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' While True, both change handlers return at once, so values assigned by code are neither
    ''' copied into the settings nor counted as changes.
    ''' </summary>
    Private _NoToDo As Boolean = False
    ''' <summary>
    ''' Once True, ReadSettings returns without reading again, so the controls are filled only on
    ''' the first successful load.
    ''' </summary>
    Private _ReadSettings As Boolean = False

    Public Sub New(ByVal Application As BaseClasses.clsApplication)
        InitializeComponent()
        Me.Application = Application
        ' Filling the theme combo and setting its value raises ValueChanged; without the flag,
        ' that handler would write Ribbon2007 into the settings and mark the page as changed
        ' before anything was loaded.
        _NoToDo = True
        With Me.cboVisualTheme
            .Clear()
            .IsSorted = False
            .AddItem(eKrytonTheme.Standard, "Standard")
            .AddItem(eKrytonTheme.Ribbon2007, "Ribbon 2007")
            .Value = eKrytonTheme.Ribbon2007
        End With
        _NoToDo = False

    End Sub

    Public Function LoadData() As Boolean
        Return ReadSettings()
    End Function

    Public Function Store() As Boolean
        Try
            ' With no recorded change it reports success without touching storage; any exception
            ' while storing returns False.
            If _HasChanged Then
                Return _ViewSettings.Store
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function


    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As BaseClasses.clsApplication)
            _App = Value
            If _ViewSettings Is Nothing Then
                _ViewSettings = New clsViewSettings(_App)
            Else
                _ViewSettings.Application = _App
            End If
        End Set
    End Property

    Public ReadOnly Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

    Private Function ReadSettings() As Boolean
        Dim blnHasChanged As Boolean = False
        Try
            If _ReadSettings Then
                Return True
            End If

            If _App Is Nothing Then Return False
            'Disable change info
            _NoToDo = True

            ' The dirty flag is saved here and restored after loading, so reading values into the
            ' controls keeps whatever change state existed before.
            blnHasChanged = _HasChanged

            'Set general settings
            Me.chkExcludeAddInData.Checked = Me._ViewSettings.IsExcludeAddInData
            Me.chkMarkActiveControl.Checked = Me._ViewSettings.IsMarkActiveControl
            Me.chkPflichtfelderHervorheben.Checked = Me._ViewSettings.IsMarkRequiredControls
            Me.chkAutor.Checked = Me._ViewSettings.IsShowAutor
            Me.chkMindestbreiteSpalten.Checked = Me._ViewSettings.IsColumnsMinWidth
            Me.chkAntwortzeit.Checked = Me._ViewSettings.IsShowServerResponseTime
            Me.chkTrefferanzahl.Checked = Me._ViewSettings.IsShowFilterCount
            Me.chkDisplayDisabledOrteTree.Checked = Me._ViewSettings.IsDisplayDisabledOrte_Tree
            Me.chkDisplayDisabledOrteTreeList.Checked = Me._ViewSettings.IsDisplayDisabledOrte_TreeList

            Me.cboVisualTheme.Value = _ViewSettings.VisualTheme
            Me.cboEPSG.EPSG = _ViewSettings.EPSG

            _HasChanged = blnHasChanged
            'enable change info
            _NoToDo = False

            'Set Global flag
            _ReadSettings = True

            'Disable/Enable Toolkit switch for appearance
            If Not _App.Version.IsNetVersion Then
                Me.cboVisualTheme.Enabled = True
                Me.chkMindestbreiteSpalten.Enabled = True
            Else
                Me.cboVisualTheme.Enabled = False
                Me.chkMindestbreiteSpalten.Enabled = False
            End If

            Return True

        Catch ex As Exception
            ' _ReadSettings stays False, so a later LoadData tries again; clearing _NoToDo lets
            ' later edits still register.
            _NoToDo = False
            Return False
        End Try
    End Function

    Private Sub ControlChangedEx(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ChangeArtSettings()
    End Sub

    Private Sub ControlChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles chkDisplayDisabledOrteTree.CheckedChanged, chkDisplayDisabledOrteTreeList.CheckedChanged, _
                chkTrefferanzahl.CheckedChanged, chkAntwortzeit.CheckedChanged, chkAutor.CheckedChanged, _
                chkExcludeAddInData.CheckedChanged, chkPflichtfelderHervorheben.CheckedChanged, _
                chkMarkActiveControl.CheckedChanged, chkMindestbreiteSpalten.CheckedChanged
        Try
            'Don´t do anything while initialising or disabled
            If _NoToDo Then Return

            ' Each check box event copies all nine check box values, not only the sender's, so the
            ' settings always match the whole current state of the boxes.
            _HasChanged = True
            Me._ViewSettings.IsExcludeAddInData = Me.chkExcludeAddInData.Checked
            Me._ViewSettings.IsMarkActiveControl = Me.chkMarkActiveControl.Checked
            Me._ViewSettings.IsMarkRequiredControls = Me.chkPflichtfelderHervorheben.Checked
            Me._ViewSettings.IsShowAutor = Me.chkAutor.Checked
            Me._ViewSettings.IsColumnsMinWidth = Me.chkMindestbreiteSpalten.Checked
            Me._ViewSettings.IsShowServerResponseTime = Me.chkAntwortzeit.Checked
            Me._ViewSettings.IsShowFilterCount = Me.chkTrefferanzahl.Checked
            Me._ViewSettings.IsDisplayDisabledOrte_Tree = Me.chkDisplayDisabledOrteTree.Checked
            Me._ViewSettings.IsDisplayDisabledOrte_TreeList = Me.chkDisplayDisabledOrteTreeList.Checked
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ValueChanged() Handles cboVisualTheme.ValueChanged, cboEPSG.EPSGChanged
        Try
            'Don´t do anything while initialising or disabled
            If _NoToDo Then Return
            ' This handler checks for a missing settings object, while ControlChanged relies on
            ' its catch block instead.
            If _ViewSettings Is Nothing Then Return
            _HasChanged = True
            ' A non-numeric or empty theme value is skipped and leaves the stored theme unchanged.
            If IsNumeric(Me.cboVisualTheme.Value) Then _ViewSettings.VisualTheme = CInt(Me.cboVisualTheme.Value)
            If IsNumeric(Me.cboEPSG.EPSG) Then _ViewSettings.EPSG = Me.cboEPSG.EPSG
        Catch ex As Exception
        End Try
    End Sub
End Class
