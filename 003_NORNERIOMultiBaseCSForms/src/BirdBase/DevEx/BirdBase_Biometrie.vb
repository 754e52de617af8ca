' A user control for entering and showing a bird observation's biometrics: wing length, partial
' feather length, weight, fat and muscle. RefreshData copies the assigned Beobachtung into the
' five inputs, and SaveData writes the edited inputs back to that same object, so callers set
' Beobachtung before either call. CanEdit switches all inputs between editable and read-only. When
' an input gets focus, a help text is built from the ringing record and the species' biometric
' ranges and passed out through the FeldFokussiert event.
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace BirdBase.DevEx
    Public Class BirdBase_Biometrie
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

        Public Sub New()
            MyBase.New()
            InitializeComponent()
        End Sub

#Region "Felder"
        Private _App As clsApplication = Nothing
        Private _Beobachtung As clsBirdBaseBeobachtung = Nothing
        ''' <summary>
        ''' Same type as the observation, but only read to show ringing-time values in the help
        ''' text; SaveData never writes to it.
        ''' </summary>
        Private _Beringung As clsBirdBaseBeobachtung = Nothing
        Private _CanEdit As Boolean = False
        ''' <summary>
        ''' Species key for the range lookup; a value of 0 or below turns the range part of the help
        ''' text off.
        ''' </summary>
        Private _ID_Art As Integer = 0
#End Region

#Region "öffentliche Eigenschaften"
        Public Property Application As clsApplication
            Get
                Return _App
            End Get
            Set(ByVal value As clsApplication)
                _App = value
            End Set
        End Property

        Public Property Beobachtung As clsBirdBaseBeobachtung
            Get
                Return _Beobachtung
            End Get
            Set(ByVal value As clsBirdBaseBeobachtung)
                _Beobachtung = value
            End Set
        End Property

        Public Property Beringung() As clsBirdBaseBeobachtung
            Get
                Return _Beringung
            End Get
            Set(ByVal value As clsBirdBaseBeobachtung)
                _Beringung = value
            End Set
        End Property

        Public Property ID_Art() As Integer
            Get
                Return _ID_Art
            End Get
            Set(ByVal value As Integer)
                _ID_Art = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only state is derived from this flag, so the setter re-applies it at once rather
        ''' than waiting for the next refresh.
        ''' </summary>
        Public Property CanEdit() As Boolean
            Get
                Return _CanEdit
            End Get
            Set(ByVal value As Boolean)
                _CanEdit = value
                RefreshEnabled()
            End Set
        End Property
#End Region

#Region "öffentliche Methoden"
        ''' <summary>
        ''' Resets all five inputs; RefreshData relies on this so that values from a previous
        ''' observation never remain visible.
        ''' </summary>
        Public Sub Clear()
            txtFluegellaenge.Value = ""
            txtTeilfederlaenge.Value = ""
            txtGewicht.Value = ""
            txtFett.Value = ""
            txtMuskel.Value = ""
        End Sub

        Public Sub RefreshData()
            Clear()

            ' Without an observation the inputs stay blank after Clear.
            If _Beobachtung Is Nothing Then Return

            With _Beobachtung
                txtGewicht.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Gewicht, "")
                txtFett.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Fett, "")
                txtMuskel.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Muskel, "")
                txtFluegellaenge.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Fluegellaenge, "")
                txtTeilfederlaenge.Value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Teilfederlaenge, "")
            End With
        End Sub

        ''' <summary>
        ''' Writes back only to Beobachtung; with none assigned the edits are discarded. Each input
        ''' is checked with IsNumber, and anything it rejects is stored as Nothing.
        ''' </summary>
        Public Sub SaveData()
            If _Beobachtung Is Nothing Then Return

            With _Beobachtung
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtGewicht.Value) Then
                    ' Dots are turned into commas before CDbl_DE, so an entry such as "72.5" is
                    ' passed on as "72,5" and both decimal separators are accepted.
                    .Gewicht = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtGewicht.Value.Trim.Replace(".", ","))
                Else
                    .Gewicht = Nothing
                End If

                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtTeilfederlaenge.Value) Then
                    .Teilfederlaenge = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtTeilfederlaenge.Value.Trim.Replace(".", ","))
                Else
                    .Teilfederlaenge = Nothing
                End If

                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtFluegellaenge.Value) Then
                    .Fluegellaenge = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtFluegellaenge.Value.Trim.Replace(".", ","))
                Else
                    .Fluegellaenge = Nothing
                End If

                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtFett.Value) Then
                    ' Fat and muscle pass the same numeric check but are stored as the trimmed
                    ' text, not converted to a number.
                    .Fett = txtFett.Value.Trim
                Else
                    .Fett = Nothing
                End If

                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtMuskel.Value) Then
                    .Muskel = txtMuskel.Value.Trim
                Else
                    .Muskel = Nothing
                End If
            End With
        End Sub

        ''' <summary>
        ''' Applies the same read-only state to every input; called from the CanEdit setter and
        ''' public for callers that need to re-apply it.
        ''' </summary>
        Public Sub RefreshEnabled()
            txtFluegellaenge.IsReadOnly = Not _CanEdit
            txtTeilfederlaenge.IsReadOnly = Not _CanEdit
            txtGewicht.IsReadOnly = Not _CanEdit
            txtFett.IsReadOnly = Not _CanEdit
            txtMuskel.IsReadOnly = Not _CanEdit
        End Sub
#End Region

#Region "Event-Handler"
        Public Event FeldFokussiert(ByVal Sender As Object, ByVal Hilfetext As String)


        ''' <summary>
        ''' One handler serves all five inputs and picks the field by comparing Sender with each
        ''' control.
        ''' </summary>
        Private Sub Eingabe_GotFocusEx(ByVal Sender As Object) _
        Handles txtFluegellaenge.GotFocusEx, txtTeilfederlaenge.GotFocusEx, txtGewicht.GotFocusEx, txtFett.GotFocusEx, txtMuskel.GotFocusEx
            Dim Hilfetext As New System.Text.StringBuilder
            Dim Temp As String = ""

            ' The ringing value is only looked up for the two find types; other observation types
            ' get no ringing part.
            If _Beobachtung Is Nothing = False Then
                Select Case _Beobachtung.ID_FundTyp
                    Case clsEnums.eFundTyp.Fund_Totfund, clsEnums.eFundTyp.Fund_lebend
                        ' For a find without a ringing record the ringing value is skipped, and
                        ' only the species range is reported.
                        If _Beringung Is Nothing = False Then

                        If Sender Is txtTeilfederlaenge Then
                            Temp = _Beringung.TeilfederlaengeText(clsEnums.eSprache.Deutsch)
                        End If
                        If Sender Is txtFluegellaenge Then
                            Temp = _Beringung.FluegellaengeText(clsEnums.eSprache.Deutsch)
                        End If
                        If Sender Is txtGewicht Then
                            Temp = _Beringung.GewichtText(clsEnums.eSprache.Deutsch)
                        End If
                        If Sender Is txtFett Then
                            Temp = _Beringung.FettText(clsEnums.eSprache.Deutsch)
                        End If
                        If Sender Is txtMuskel Then
                            Temp = _Beringung.MuskelText(clsEnums.eSprache.Deutsch)
                        End If

                        ' An empty ringing value adds nothing, so the range text below may end up
                        ' as the only part.
                        If Temp.Trim <> "" Then
                            Hilfetext.Append("Wert bei Beringung: ")
                            Hilfetext.Append(Temp)
                        End If
                        End If
                End Select
            End If


            ' Ranges exist only for partial feather length, wing length and weight; fat and muscle
            ' never get a range part. Both the application object and a positive species key are
            ' required.
            If _App Is Nothing = False AndAlso _ID_Art > 0 Then
                If Sender Is txtTeilfederlaenge Then
                    If Hilfetext.Length > 0 Then
                        Hilfetext.Append("; ")
                    End If
                    ' Parts are joined with "; ", e.g. a ringing value followed by "gültiger
                    ' Bereich: " plus the species minimum and maximum and "mm", giving one
                    ' combined line.
                    Hilfetext.Append("gültiger Bereich: " & _App.NetObjects.ArtData.ArtDataBiometric(_ID_Art).Teilfederlaenge_Min & " - " & _App.NetObjects.ArtData.ArtDataBiometric(_ID_Art).Teilfederlaenge_Max & " mm")
                End If
                If Sender Is txtFluegellaenge Then
                    If Hilfetext.Length > 0 Then
                        Hilfetext.Append("; ")
                    End If
                    Hilfetext.Append("gültiger Bereich: " & _App.NetObjects.ArtData.ArtDataBiometric(_ID_Art).Fluegellaenge_Min & " - " & _App.NetObjects.ArtData.ArtDataBiometric(_ID_Art).Fluegellaenge_Max & " mm")
                End If
                If Sender Is txtGewicht Then
                    If Hilfetext.Length > 0 Then
                        Hilfetext.Append("; ")
                    End If
                    ' Weight uses the species' Masse limits and the unit g instead of mm.
                    Hilfetext.Append("gültiger Bereich: " & _App.NetObjects.ArtData.ArtDataBiometric(_ID_Art).Masse_Min & " - " & _App.NetObjects.ArtData.ArtDataBiometric(_ID_Art).Masse_Max & " g")
                End If
            End If

            ' Raised on every focus, even when the help text is empty, so listeners can clear an
            ' earlier hint.
            RaiseEvent FeldFokussiert(Sender, Hilfetext.ToString)
        End Sub
#End Region

    End Class
End Namespace
