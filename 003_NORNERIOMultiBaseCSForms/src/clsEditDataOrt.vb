Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
''' <summary>
''' Klasse zur Bearbeitung von Ortdaten.
''' </summary>
Public Class clsEditDataOrt


    Private _App As clsApplication = Nothing
    Private _EditDataFieldLocked As Boolean = False
    Private _HasSaved As Boolean = False
    ''' <summary>
    ''' Tritt auf, wenn die Daten gespeichert worden sind.
    ''' </summary>
    Public Event DataSaved()

    Private WithEvents _frmEditData As frmEditDataOrt = Nothing

    Public Property NewValue As String = ""
    ''' <summary>
    ''' Gibt an, mit welchem Feld die Bearbeitung starten soll
    ''' Bei "Init_EditDataField = eEditDataFieldOrt.NONE" wird das erste sichtbare Feld aktiviert.
    ''' Dieser Eigenschaft muss eine Ganzzahl angegeben werden, die in der Enumeration eEditDataFieldOrt definiert wird.
    ''' </summary>
    Public Property Init_EditDataField As clsEnums.eEditDataFieldOrte = clsEnums.eEditDataFieldOrte.NONE
    Public Property EditMode As clsEnums.eEditDataModeOrte = clsEnums.eEditDataModeOrte.Daten
    ''' <summary>
    ''' Interne Eigenschaft
    ''' Enthält die GUIDs von dem Ort.
    ''' </summary>
    Public Property GUIDs_Ort As New List(Of String)

    ''' <summary>
    ''' Gibt an, ob die Datenbearbeitung gesichert worden sind.
    ''' </summary>
    Public ReadOnly Property HasSaved As Boolean
        Get
            Return _HasSaved
        End Get
    End Property

    ''' <summary>
    ''' Eigenschaft für die Datenform 
    ''' </summary>
    Private ReadOnly Property frmEditData As Forms.frmEditDataOrt
        Get
            ' The form is created once and reused across calls. Application is reapplied on every
            ' access.
            If _frmEditData Is Nothing Then _frmEditData = New Forms.frmEditDataOrt()
            With _frmEditData
                .Application = _App
            End With
            Return _frmEditData
        End Get
    End Property

    ''' <summary>
    ''' Gibt an, ob die Datenbearbeitung gesperrt worden sind.
    ''' Wenn die Eigenschaft auf True gesetzt worden ist, wird die Bearbeitung der Daten verhindert.
    ''' </summary>
    Public Property EditDataFieldLocked As Boolean
        Get
            Return _EditDataFieldLocked
        End Get
        Set(ByVal value As Boolean)
            _EditDataFieldLocked = value

            If Not _frmEditData Is Nothing Then
                ' Only an existing form is updated here. A form created later gets the lock from
                ' EditData.
                _frmEditData.EditFieldsLocked = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Eigenschaft für das aktuelle Projekt
    ''' </summary>
    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            _App = value
            ' This disposes and drops the cached form, so the next access creates a new one for
            ' the new application.
            If Not _frmEditData Is Nothing Then _frmEditData.Dispose()
            _frmEditData = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Fügt den Orte-Datensatzes der Liste GUIDs_Ort hinzu.
    ''' </summary>
    ''' <param name="GUID_Ort">
    ''' GUID der Orte-Datensatz.
    ''' </param>
    Public Sub Add_GUID_Ort(ByVal GUID_Ort As String)
        ' GUIDs are stored in the FormatGUID_Std form, so two spellings of the same GUID are kept
        ' only once. Removal normalizes the same way.
        If GUIDs_Ort.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort)) Then Exit Sub
        GUIDs_Ort.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort))
    End Sub

    ''' <summary>
    ''' Löscht eine GUID der Orte-Datensatz aus der Liste GUIDs_Ort.
    ''' </summary>
    ''' <param name="GUID_Ort">
    ''' GUID der Orte-Datensatz
    ''' </param>
    Public Sub Remove_GUID_Daten(ByVal GUID_Ort As String)
        If Not GUIDs_Ort.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort)) Then Exit Sub
        GUIDs_Ort.Remove(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort))
    End Sub

    ''' <summary>
    ''' Löscht alle Einträge der Liste GUIDs_Ort.
    ''' </summary>
    Public Sub Clear_GUID_Ort()
        GUIDs_Ort.Clear()
    End Sub

    ''' <summary>
    ''' Öffnet die Datenbearbeitung
    ''' </summary>
    ''' <returns>
    ''' Gibt True zurück, wenn die Daten gespeichert worden sind.
    ''' Ansonsten wird False zurückgegeben.
    ''' </returns>
    Public Function EditData() As Boolean

        ' With no locations chosen, nothing is opened or saved, and HasSaved keeps its previous
        ' value.
        If GUIDs_Ort.Count = 0 Then Return False

        ' This is reset on every call, so HasSaved reflects only the latest EditData run.
        _HasSaved = False

        Select Case EditMode

            Case clsEnums.eEditDataModeOrte.Daten

                With frmEditData
                    .MemoModus = False
                    .Clear_GUID_Ort()
                    .GUID_Ort = GUIDs_Ort
                    .Init_EditDataField = Init_EditDataField
                    .EditFieldsLocked = _EditDataFieldLocked
                    ' A non-blank NewValue is saved directly into Init_EditDataField without
                    ' showing the dialog. A value of only spaces counts as blank and opens the
                    ' dialog.
                    If Me.NewValue.Trim() <> "" Then
                        Return .SaveData(Me.Init_EditDataField, NewValue, False)
                    Else
                        .ShowDialog()
                    End If
                End With

            Case clsEnums.eEditDataModeOrte.SynchronisationOn
                With frmEditData
                    .MemoModus = False
                    .Clear_GUID_Ort()
                    .GUID_Ort = GUIDs_Ort
                    ' The _Ja mode writes 1 and the _Nein mode writes 0. These modes always save
                    ' directly and never show the dialog.
                    Return .SaveData(clsEnums.eEditDataFieldOrte.Synchronisation, 1, False)
                End With

            Case clsEnums.eEditDataModeOrte.SynchronisationOff
                With frmEditData
                    .MemoModus = False
                    .Clear_GUID_Ort()
                    .GUID_Ort = GUIDs_Ort
                    Return .SaveData(clsEnums.eEditDataFieldOrte.Synchronisation, 0, False)
                End With
            Case clsEnums.eEditDataModeOrte.FilterOn
                With frmEditData
                    .MemoModus = False
                    .Clear_GUID_Ort()
                    .GUID_Ort = GUIDs_Ort
                    Return .SaveData(clsEnums.eEditDataFieldOrte.Filter, 1, False)
                End With
            Case clsEnums.eEditDataModeOrte.FilterOff
                With frmEditData
                    .MemoModus = False
                    .Clear_GUID_Ort()
                    .GUID_Ort = GUIDs_Ort
                    Return .SaveData(clsEnums.eEditDataFieldOrte.Filter, 0, False)
                End With

            Case Else
                ' An unhandled mode saves nothing and returns False.
                Return False

        End Select

        ' In field mode with the dialog, True only means the dialog was closed. HasSaved tells
        ' whether anything was actually saved.
        Return True

    End Function


    ''' <summary>
    ''' _HasSaved is set only here, when the form reports a save. Because _frmEditData is
    ''' WithEvents, a newly created form is wired to this handler automatically.
    ''' </summary>
    Private Sub _EditData_DataSaved() Handles _frmEditData.DataSaved
        _HasSaved = True
        RaiseEvent DataSaved()
    End Sub
End Class
