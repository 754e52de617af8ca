' A user control that shows five flags of a clsFFHSettings object as check boxes and writes edits
' back to it. Setting Application creates the settings object, LoadData fills the boxes once, each
' box change copies all boxes into the settings and marks the control changed, and Store saves
' only after such a change.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class ctlFFHMonitoring
  Private _Options As clsFFHSettings = Nothing
  Private _App As clsApplication = Nothing

  Private _HasChanged As Boolean = False
  Private _NoToDo As Boolean = False
  Private _ReadSettings As Boolean = False
  Public ReadOnly Property HasChanged As Boolean
    Get
      HasChanged = _HasChanged
    End Get
  End Property

  Public Property Application As clsApplication
    Get
      Application = _App
    End Get
    Set(value As clsApplication)
      _App = value
      ' The constructor's assignment creates the settings; later assignments only rebind the
      ' existing object.
      If _Options Is Nothing Then
        _Options = New clsFFHSettings(_App)
      Else
        _Options.Application = _App
      End If
    End Set
  End Property


  Public Sub New(Application As clsApplication)
    MyBase.New()
    InitializeComponent()
    Me.Application = Application
  End Sub

#Region "Zugriffs-Funktionen"

  Public Function LoadData() As Boolean
    Try

      ' After one successful read, later calls return True without refreshing the boxes.
      If _ReadSettings Then
        LoadData = True
        Exit Function
      End If

      LoadData = ReadSettings()
    Catch e1 As Exception
      LoadData = False
    End Try
  End Function

  Public Function Store() As Boolean
    Try
      If _HasChanged Then
        Store = _Options.Store()
      Else
        ' No edits means nothing to write, which counts as success.
        Store = True
      End If
    Catch e1 As Exception
      Store = False
    End Try
  End Function

  Private Function ReadSettings() As Boolean
    Dim save As Boolean = False
    Try
      ' Setting Checked raises CheckedChanged, so this flag keeps ControlChanged from counting the
      ' load as an edit, and save restores _HasChanged afterwards.
      _NoToDo = True
      save = _HasChanged

      chkAuswahllisten.Checked = _Options.IsAuswahllisten
      chkBewertungFarbig.Checked = _Options.IsBewertungFarbig
      chkButtonBar.Checked = _Options.IsShowButtonBar
      chkGebieteEinschraenken.Checked = _Options.IsGebieteEinschraenken
      chkShowInfoBar.Checked = _Options.IsShowInfoBar

      _HasChanged = save
      _NoToDo = False
      _ReadSettings = True
      ReadSettings = True
    Catch e1 As Exception
      ' _ReadSettings stays False here, so the next LoadData reads again.
      _NoToDo = False
      ReadSettings = False
    End Try
  End Function

#End Region


#Region "Control-Funktionen"

  Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkShowInfoBar.CheckedChanged, chkBewertungFarbig.CheckedChanged, chkButtonBar.CheckedChanged, chkGebieteEinschraenken.CheckedChanged, chkAuswahllisten.CheckedChanged
    If _NoToDo Then Exit Sub
    _HasChanged = True

    ' All five flags are copied whichever box fired.
    _Options.IsAuswahllisten = chkAuswahllisten.Checked
    _Options.IsBewertungFarbig = chkBewertungFarbig.Checked
    _Options.IsShowButtonBar = chkButtonBar.Checked
    _Options.IsGebieteEinschraenken = chkGebieteEinschraenken.Checked
    _Options.IsShowInfoBar = chkShowInfoBar.Checked
  End Sub


#End Region

End Class
