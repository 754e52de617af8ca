' Checks whether an observation record may be saved and collects German reasons for refusal in a
' list exposed through LastCanStoreErrors. Each read of CanStore clears and refills that list, so
' LastCanStoreErrors reflects only the most recent check.
Partial Public Class clsBeobachtung

#Region "Speicherkontrolle"
    Public ReadOnly Property LastCanStoreErrors As List(Of String)
        Get
            Return _CanStoreErrors
        End Get
    End Property
    Public ReadOnly Property CanStore As Boolean
        Get
            Dim result As Boolean = True
            _CanStoreErrors.Clear()
            'Änderungsschutz
            If IsLocked Then
                result = False
                _CanStoreErrors.Add("Die Beobachtung befindet sich im Änderungsschutz.")
            End If
            'Art
            If _ID_Art = 0 Then
                ' A missing species is tolerated only if _ID_AddIn is 14 and _ID_FundTyp is not
                ' 540, or if _Flag_Trash is set; for example, AddIn 14 with FundTyp 540 still
                ' fails.
                Dim CanStoreWithoutArt As Boolean = False
                If _ID_AddIn = 14 Then
                    If Not _ID_FundTyp = 540 Then
                        CanStoreWithoutArt = True
                    End If
                End If
                If _Flag_Trash Then
                    CanStoreWithoutArt = True
                End If

                If Not CanStoreWithoutArt Then
                    result = False
                    _CanStoreErrors.Add("Es wurde keine Art angegeben.")
                End If

            End If

            ' No check returns early, so several reasons can accumulate in one pass.
            If IsDeleted Then
                result = False
                _CanStoreErrors.Add("Dieser Datensatz wurde bereits gelöscht.")
            End If

            Return result
        End Get
    End Property

#End Region

    Public ReadOnly Property IsDeleted As Boolean
        Get
            Return clsGlobalFunctions.IsDeleted(_GUID_Daten, _App)
        End Get
    End Property

    Private Function IsValid_IDArt() As Boolean
        If _ID_Art = 0 Then Return False
        ' Accepts any nonzero value up to 9999990, negatives included.
        If _ID_Art > 9999990 Then Return False
        Return True
    End Function

End Class
