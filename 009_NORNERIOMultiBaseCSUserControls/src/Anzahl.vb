' Lets the user enter a count either as a range between two fields or, for any other precision
' setting, as a single field with a quick-entry button. Every design property setter stores its
' value and then calls RefreshDesign, which rearranges the table layout for the current precision
' value and pushes colors, read-only state and button state down to both inner fields. Edits in
' either field are forwarded as one ValueChanged event. The min field's button or Enter key raises
' ShowInputAnzahl, which is left for the host to handle.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses

Public Class Anzahl
    ''' <summary>
    ''' Raised for edits in either the min or the max field, and the sender is always this control
    ''' rather than the inner field.
    ''' </summary>
    Public Event ValueChanged(Sender As Object)
    Public Delegate Sub ShowInputAnzahlEventHandler()
    ''' <summary>
    ''' Carries no arguments, so a handler has to read or set AnzahlMin and AnzahlMax itself.
    ''' </summary>
    Public Event ShowInputAnzahl As ShowInputAnzahlEventHandler


#Region "Property"
    ''' <summary>
    ''' Any value other than Genau, including this default, selects the single-field layout in
    ''' RefreshDesign.
    ''' </summary>
    Private _ID_GenauigkeitAnzahl As clsEnums.eGenauigkeit_Anzahl = clsEnums.eGenauigkeit_Anzahl.Keine_Angaben
    Private _TextBackColor As System.Drawing.Color
    Private _TextActiveBackColor As System.Drawing.Color
    ''' <summary>
    ''' Nullable, and Nothing is handed unchanged to both inner fields.
    ''' </summary>
    Private _TextBorderColor As System.Drawing.Color? = Nothing
    Private _IsShowActiveField As Boolean
    Private _IsButtonEnabled As Boolean = True
    Private _IsReadOnly As Boolean = False

    ''' <summary>
    ''' Read-only takes precedence over this flag in RefreshDesign and in the Enter key handler.
    ''' </summary>
    Public Property IsButtonEnabled() As Boolean
        Get
            Return _IsButtonEnabled
        End Get
        Set(value As Boolean)
            _IsButtonEnabled = value
            RefreshDesign()
        End Set
    End Property

    Public Property IsShowActiveField() As Boolean
        Get
            Return _IsShowActiveField
        End Get
        Set(ByVal value As Boolean)
            _IsShowActiveField = value
            RefreshDesign()
        End Set
    End Property

    Public Property TextActiveBackColor() As System.Drawing.Color
        Get
            Return _TextActiveBackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _TextActiveBackColor = value
            RefreshDesign()
        End Set
    End Property

    Public Property TextBorderColor() As System.Drawing.Color?
        Get
            Return _TextBorderColor
        End Get
        Set(ByVal value As System.Drawing.Color?)
            _TextBorderColor = value
            RefreshDesign()
        End Set
    End Property

    Public Property TextBackColor() As System.Drawing.Color
        Get
            Return _TextBackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _TextBackColor = value
            RefreshDesign()
        End Set
    End Property

    Public Property IsReadOnly As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(value As Boolean)
            _IsReadOnly = value
            RefreshDesign()
        End Set
    End Property

    Public Property ID_GenauigkeitAnzahl As clsEnums.eGenauigkeit_Anzahl
        Get
            Return _ID_GenauigkeitAnzahl
        End Get
        Set(value As clsEnums.eGenauigkeit_Anzahl)
            _ID_GenauigkeitAnzahl = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Non-numeric text in the min field yields Nothing, and setting Nothing clears the field, so
    ''' Nothing round-trips as an empty field.
    ''' </summary>
    Public Property AnzahlMin As Integer?
        Get
            If BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlMin.Value) Then
                Return CInt(txtAnzahlMin.Value)
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            If Not value.HasValue Then
                txtAnzahlMin.Value = ""
            Else
                txtAnzahlMin.Value = CStr(value.Value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Outside Genau mode the max field is hidden but keeps its text, so this can still return a
    ''' value the user cannot see.
    ''' </summary>
    Public Property AnzahlMax As Integer?
        Get
            If BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahlMax.Value) Then
                Return CInt(txtAnzahlMax.Value)
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            If Not value.HasValue Then
                txtAnzahlMax.Value = ""
            Else
                txtAnzahlMax.Value = CStr(value.Value)
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' One handler serves both fields, so a caller cannot tell which bound changed.
    ''' </summary>
    Private Sub txtAnzahlMax_ValueChanged(Sender As Object) Handles txtAnzahlMax.ValueChanged, txtAnzahlMin.ValueChanged
        RaiseEvent ValueChanged(Me)
    End Sub

    ''' <summary>
    ''' Must run after every design property change, because the inner fields keep only what was
    ''' last pushed to them here.
    ''' </summary>
    Private Sub RefreshDesign()
        Select Case _ID_GenauigkeitAnzahl
            Case clsEnums.eGenauigkeit_Anzahl.Genau
                txtAnzahlMin.IsButtonVisible = False
                txtAnzahlMax.Visible = True
                lblBis.Visible = True
                ' Genau mode puts min, the label and max in cells 0, 1 and 2 of row 0 and resets
                ' the min span to one column, undoing the span of three from the other mode.
                TableLayoutPanel.SetCellPosition(txtAnzahlMin, New TableLayoutPanelCellPosition(0, 0))
                TableLayoutPanel.SetCellPosition(lblBis, New TableLayoutPanelCellPosition(1, 0))
                TableLayoutPanel.SetCellPosition(txtAnzahlMax, New TableLayoutPanelCellPosition(2, 0))
                TableLayoutPanel.SetColumnSpan(txtAnzahlMin, 1)

            Case Else
                'Durch klick auf den Button, kann die ungenaue Anzahl eingegeben werden
                txtAnzahlMin.IsButtonVisible = True
                txtAnzahlMin.ButtonToolTip = "Schnelleingabe für die Anzahl öffnen"
                txtAnzahlMax.Visible = False
                lblBis.Visible = False
                TableLayoutPanel.SetCellPosition(txtAnzahlMin, New TableLayoutPanelCellPosition(0, 0))
                ' Spanning three columns lets the min field fill the cells left empty by the
                ' hidden label and max field.
                TableLayoutPanel.SetColumnSpan(txtAnzahlMin, 3)
        End Select


        txtAnzahlMin.TextBackColor = _TextBackColor
        txtAnzahlMin.IsShowActiveBackColor = _IsShowActiveField
        txtAnzahlMin.TextActiveBackColor = _TextActiveBackColor
        txtAnzahlMin.TextBorderColor = _TextBorderColor

        txtAnzahlMax.TextBackColor = _TextBackColor
        txtAnzahlMax.IsShowActiveBackColor = _IsShowActiveField
        txtAnzahlMax.TextActiveBackColor = _TextActiveBackColor
        txtAnzahlMax.TextBorderColor = _TextBorderColor


        ' This is overwritten by the If below, which sets the button state of both fields.
        txtAnzahlMin.IsButtonEnabled = _IsButtonEnabled

        txtAnzahlMin.IsReadOnly = _IsReadOnly
        txtAnzahlMax.IsReadOnly = _IsReadOnly

        ' Read-only wins: with IsButtonEnabled True and IsReadOnly True, both buttons end up
        ' disabled.
        If _IsReadOnly = True Then
            txtAnzahlMax.IsButtonEnabled = False
            txtAnzahlMin.IsButtonEnabled = False
        Else
            txtAnzahlMax.IsButtonEnabled = _IsButtonEnabled
            txtAnzahlMin.IsButtonEnabled = _IsButtonEnabled
        End If
    End Sub

    Private Sub txtAnzahlMin_ButtonClick(Sender As Object) Handles txtAnzahlMin.ButtonClick
        ' Only IsButtonEnabled is checked here, while in read-only mode RefreshDesign has already
        ' disabled the field's button.
        If Not IsButtonEnabled = True Then Exit Sub
        RaiseEvent ShowInputAnzahl()
    End Sub

    ''' <summary>
    ''' Enter raises the same quick-entry request as the button and is gated by
    ''' IsButtonEnabled and IsReadOnly.
    ''' </summary>
    Private Sub txtAnzahlMin_ControlKeyDown(Sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtAnzahlMin.ControlKeyDown
        ' All keys other than Enter are ignored.
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                If Not IsButtonEnabled = True Then Exit Sub
                If _IsReadOnly = True Then Exit Sub
                RaiseEvent ShowInputAnzahl()
        End Select
    End Sub

End Class
