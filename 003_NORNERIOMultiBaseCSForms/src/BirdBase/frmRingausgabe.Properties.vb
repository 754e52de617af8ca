' Partial form code that stores display toggles as per-form registry settings under the
' application title and cRegistryName, and exposes cached helper objects for the form's ring data.
' Each toggle setter saves "1" or "0", redraws the design and refills only the grid that the
' toggle affects. The ring series, ring usage and central ring list objects are created on first
' read and kept in fields. The selected central rings are gathered as GUID strings, taken directly
' from the grid when it lists single rings, or looked up in tblRinge for each selected number
' range.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports Syncfusion.Grouping

Namespace BirdBase
Partial Public Class frmRingausgabe
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Felder"

#Region "Konstanten"
#End Region

#Region "private Member"

    ''' <summary>
    ''' Declared WithEvents so handlers elsewhere in the class can bind to their events with Handles
    ''' clauses.
    ''' </summary>
    Private WithEvents _ContextMenuLeft As ContextMenuStrip
    Private WithEvents _ContextMenuRight As ContextMenuStrip

#End Region

#End Region

#Region "Eigenschaften"


#Region "Anzeige"

    ''' <summary>
    ''' Ring-Bereiche in der Zentrale mit anzeigen
    ''' </summary>
    Public Property IsShowRingbereicheZentrale As Boolean
        Get
            If _App Is Nothing Then Return False
            ' The default "0" keeps this toggle off until the setter has stored a value.
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowRingbereicheZentrale", "0")
        End Get
        Set(value As Boolean)
            ' Comparing with the stored value means an unchanged assignment skips the registry
            ' write, the redraw and the grid refill.
            If value = Me.IsShowRingbereicheZentrale Then Exit Property
            If _App Is Nothing Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowRingbereicheZentrale", IIf(value, "1", "0"))
            RefreshDesign()
            ' Only the central grid is refilled, and the False argument is passed through
            ' unchanged.
            FillGridZentrale(False)
        End Set
    End Property

    ''' <summary>
    ''' Ring-Bereiche beim Beringer mit anzeigen
    ''' </summary>
    Public Property IsShowRingbereicheBeringer As Boolean
        Get
            If _App Is Nothing Then Return False
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowRingbereicheBeringer", "0")
        End Get
        Set(value As Boolean)
            ' Same guard as the central toggle, so assigning the current value causes no write or
            ' refill.
            If value = Me.IsShowRingbereicheBeringer Then Exit Property
            If _App Is Nothing Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowRingbereicheBeringer", IIf(value, "1", "0"))
            RefreshDesign()
            ' Only the ringer grid is refilled here.
            FillGridBeringer(False)
        End Set
    End Property

    ''' <summary>
    ''' Mit verlorene Ringe in der Zentrale anzeigen ?
    ''' </summary>
    Public Property IsShowVerlorenZentrale As Boolean
        Get
            If _App Is Nothing Then Return False
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowVerlorenZentrale", "0")
        End Get
        Set(value As Boolean)
            If value = Me.IsShowVerlorenZentrale Then Exit Property
            If _App Is Nothing Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowVerlorenZentrale", IIf(value, "1", "0"))
            RefreshDesign()
            FillGridZentrale(False)
        End Set
    End Property
    ''' <summary>
    ''' Follows the same pattern as IsShowVerlorenZentrale under its own registry key, but refills
    ''' the ringer grid instead.
    ''' </summary>
    Public Property IsShowVerlorenBeringer As Boolean
        Get
            If _App Is Nothing Then Return False
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowVerlorenBeringer", "0")
        End Get
        Set(value As Boolean)
            If value = Me.IsShowVerlorenBeringer Then Exit Property
            If _App Is Nothing Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowVerlorenBeringer", IIf(value, "1", "0"))
            RefreshDesign()
            FillGridBeringer(False)
        End Set
    End Property

#End Region

    Private ReadOnly Property HasAusgabe As Boolean
        Get
            ' True as soon as at least one observer GUID is in the output list; an empty list
            ' gives False.
            If _GUIDs_Beobachter_Ausgabe.Count > 0 Then Return True
            Return False
        End Get
    End Property


    Private ReadOnly Property Ringserie As clsRingserie
        Get
            ' A blank GUID or the empty GUID yields Nothing, so callers must handle the case where
            ' no series is set.
            If GUID_Ringserie.Trim = "" Then Return Nothing
            Dim tGUID As Guid = Guid.Empty
            If GUID_Equal(tGUID.ToString, GUID_Ringserie) Then Return Nothing

            ' The cached object is rebuilt only when the series GUID changes: switching from
            ' series A to B creates a new instance, and a later read while B is still set reuses
            ' it.
            If _Ringserie Is Nothing Then
                _Ringserie = New clsRingserie(_App, GUID_Ringserie)
            Else
                If Not GUID_Equal(_Ringserie.GUID_Ringserie, GUID_Ringserie) Then
                    _Ringserie = New clsRingserie(_App, GUID_Ringserie)
                End If
            End If
            Return _Ringserie
        End Get
    End Property

    Private ReadOnly Property Ringverwendung As clsRingverwendung
        Get
            If _Ringverwendung Is Nothing Then _Ringverwendung = New clsRingverwendung(_App)
            Return _Ringverwendung
        End Get
    End Property

    Private ReadOnly Property RingeZentrale As clsRinge
        Get
            ' The instance is created once, but the With block below runs on every read, so its
            ' GUID_Ringserie always follows the form's current series and MaxRows is set back to 0
            ' each time.
            If _RingeZentrale Is Nothing Then _RingeZentrale = New clsRinge(_App)

            With _RingeZentrale
                .ID_AddIn = eAddInType.Birdbase
                .Modus = clsRinge.eModus.ZentraleRingserie
                .GUID_Ringserie = Me.GUID_Ringserie
                .MaxRows = 0
            End With

            Return _RingeZentrale
        End Get
    End Property


    Public ReadOnly Property GUIDRingeSelectedZentrale As System.Collections.Generic.List(Of String)
        Get
            Dim tList As New System.Collections.Generic.List(Of String)
            Dim tDataSet As DataSet

            ' When the grid has a GUID_Ring column, its rows are single rings and the selected
            ' values are returned directly; otherwise each selected row is a number range that
            ' must be expanded.
            If GridGroupingZentrale.TableDescriptor.Columns.Contains("GUID_Ring") Then
                Return GridGroupingZentrale.SelectedValuesList("GUID_Ring")
            Else
                Dim tBereichEnum As IEnumerator = GridGroupingZentrale.Table.SelectedRecords.GetEnumerator()
                Dim tStart, tEnde As Integer

                While tBereichEnum.MoveNext()
                    Dim tRecord As SelectedRecord = tBereichEnum.Current
                    tStart = NZ(tRecord.Record.GetData("RingnummerStart"), 0)
                    tEnde = NZ(tRecord.Record.GetData("RingnummerEnde"), 0)

                    ' Null bounds become 0 and are skipped, as are reversed ranges; for example, a
                    ' range from 120 to 100 is ignored, while 100 to 120 queries ring numbers 100
                    ' through 120 inclusive.
                    If tStart = 0 Then Continue While
                    If tEnde = 0 Then Continue While
                    If tStart > tEnde Then Continue While

                    ' One query runs per valid range within the current series, and the results of
                    ' all ranges are appended to the same list without removing duplicates.
                    tDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ring AS GUID_Ring FROM tblRinge WHERE GUID_Ringserie=" & FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",", True) & " AND RingnummerZahl >= " & tStart & " AND RingnummerZahl <= " & tEnde,
                                                                                    _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                    ' A missing data set or an empty result simply moves on to the next selected
                    ' range.
                    If tDataSet Is Nothing Then Continue While
                    If tDataSet.Tables(0).Rows.Count = 0 Then Continue While

                    For Each tRow As DataRow In tDataSet.Tables(0).Rows
                        Dim tID As String = NZ(tRow!GUID_Ring, "").ToString
                        ' Each GUID is passed through FormatGUID_Std before it is added, and a
                        ' null value is passed as an empty string.
                        tList.Add(FormatGUID_Std(tID))
                    Next

                End While
            End If

            ' The list is empty when no range is selected or none of the selected ranges is valid
            ' or matches any rings.
            Return tList
        End Get
    End Property

#End Region

End Class
End Namespace
