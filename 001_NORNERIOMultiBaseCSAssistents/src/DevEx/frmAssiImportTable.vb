' Runs a wizard dialog that imports a table from an online table storage. The user enters an
' access code, and leaving that page checks that the code exists in the storage and matches the
' dialog's table type. Only then is a property grid filled with the entry's code, creation date,
' description and record count. The storage client is created on first use and takes its proxy
' from Application, so Application must be set before any storage call. Setting Application or
' Type refreshes the page texts and the window title.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Namespace DevEx
Public Class frmAssiImportTable

#Region "Declarations"

    Private Const cRegistryName As String = "Assistents.frmAssiImportTable"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Stays Nothing until the Storage property is first read.
    ''' </summary>
    Private _Storage As clsTableStorage = Nothing

    ''' <summary>
    ''' Decides which storage entries BeforeNext accepts and which records RefreshImportDBData
    ''' counts.
    ''' </summary>
    Private _Type As eInterfaceTableType = eInterfaceTableType.KorrekturElemente
#End Region

#Region "PublicProperties"
    ''' <summary>
    ''' Creates the client lazily; reading it while _App is Nothing raises a NullReferenceException
    ''' at Application.Proxy.
    ''' </summary>
    Private ReadOnly Property Storage() As clsTableStorage
        Get
            If _Storage Is Nothing Then
                _Storage = New clsTableStorage
                ' Assigned only when the client is created; setting Application later does not
                ' reassign the proxy.
                _Storage.Proxy = Application.Proxy.Proxy
            End If
            Return _Storage
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value

            RefreshDesign()
        End Set
    End Property

    Public Property Type() As eInterfaceTableType
        Get
            Return _Type
        End Get
        Set(ByVal value As eInterfaceTableType)
            _Type = value

            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Already trimmed, so the further Trim calls on this value change nothing.
    ''' </summary>
    Public ReadOnly Property ID_Storage() As String
        Get
            Return txtID_Storage.Value.Trim
        End Get
    End Property
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Assigns the field directly rather than through the property, so RefreshDesign runs once
    ''' here.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)


        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        _App = Application
        RefreshDesign()

    End Sub
#End Region

#Region "WizardControl"
    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the access-code page is validated; leaving any other page passes unchecked.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        Select Case WizardControl.SelectedPage.Name

            Case Page_Zugriffscode.Name
                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor

                ' Each failing check resets the cursor before showing its message, then sets
                ' e.Cancel so the wizard stays on this page.
                If ID_Storage.Trim = "" Then
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default

                    Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kein Zugangscode angegeben", "Bitte geben Sie einen Zugangscode für den MultiBaseCS Tabellenspeicher an.", _App.Version.AppTitle, , MessageBoxIcon.Warning)

                    e.Cancel = True

                    Return
                Else
                    If Not Storage.ExistStorage(ID_Storage.Trim) Then
                        Me.UseWaitCursor = False
                        Me.Cursor = Cursors.Default

                        Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Zugangscode ungültig", "Der eingegebene Zugangscode ist ungültig." & vbNewLine & vbNewLine & "Bitte geben Sie einen gültigen Zugangscode für den MultiBaseCS Tabellenspeicher an.", _App.Version.AppTitle, , MessageBoxIcon.Warning)

                        e.Cancel = True

                        Return
                    Else
                        ' A code that exists but belongs to another table type gets the same
                        ' message as an unknown code.
                        If Not Storage.GetIDTableType(ID_Storage.Trim) = _Type Then
                            Me.UseWaitCursor = False
                            Me.Cursor = Cursors.Default

                            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Zugangscode ungültig", "Der eingegebene Zugangscode ist ungültig." & vbNewLine & vbNewLine & "Bitte geben Sie einen gültigen Zugangscode für den MultiBaseCS Tabellenspeicher an.", _App.Version.AppTitle, , MessageBoxIcon.Warning)

                            e.Cancel = True

                            Return
                        End If
                    End If
                End If

                ' Runs only after all three checks pass, so the next page always shows a validated
                ' entry.
                RefreshImportDBData()

        End Select
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Only KorrekturElemente sets texts; any other type keeps the designer's texts and title.
    ''' </summary>
    Private Sub RefreshDesign()

        Select Case Type
            Case eInterfaceTableType.KorrekturElemente

                Page_Zugriffscode.DescriptionText = "Geben Sie den Zugangscode für den Import an."
                Page_Properties.DescriptionText = "Prüfen Sie die Importeigenschaften."

                Me.Text = "Korrekturliste importieren"

        End Select
    End Sub

    ''' <summary>
    ''' Returns an empty string when the code exists, otherwise a message; a storage exception
    ''' becomes its message text instead of propagating.
    ''' </summary>
    Private Function CheckOnlineStorage() As String
        Dim result As String = ""
        Try
            If Not Storage.ExistStorage(ID_Storage.Trim) Then
                result = "Der eingegebene Zugangscode ist nicht gültig."
            Else
                result = ""
            End If
        Catch ex As Exception
            result = ex.Message
        End Try

        Return result
    End Function

    Private Sub RefreshImportDBData()
        ' Holds one row per property, four in all.
        Dim dt As New Standard.Components.clsPropertiesDataTable

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' Lets the wait cursor appear before the storage calls block the UI thread.
        Windows.Forms.Application.DoEvents()

        GridGrouping.DataSource = Nothing

        With dt
            .AddItem("Zugangscode", ID_Storage)
            ' Formats as two-digit day, two-digit month and four-digit year, separated by dots.
            .AddItem("Erstellungsdatum", Storage.GetCreateDate(ID_Storage).ToString("dd.MM.yyyy"))
            .AddItem("Beschreibung", Storage.GetDescription(ID_Storage))

            ' Counts only records of this dialog's Type, shown with thousands separators.
            .AddItem("Anzahl Datensätze", Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountDataForTableType(ID_Storage, Type)))
        End With

        With GridGrouping
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .SetDataSource(dt.DataTable, True, True)

            ' The name column gets 200 pixels and the value column 323, 523 in total.
            .SpalteBreite(.SpaltenNamenAlle(0)) = 200
            .SpalteBreite(.SpaltenNamenAlle(1)) = 323

            .BildlaufWaagerecht = Standard.Controls.DevEx.GridEx.eBildlauf.BeiBedarf
            .BildlaufSenkrecht = Standard.Controls.DevEx.GridEx.eBildlauf.Immer

        End With

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

        ' Lets the default cursor repaint before control returns to the wizard.
        Windows.Forms.Application.DoEvents()
    End Sub
#End Region

End Class
End Namespace
