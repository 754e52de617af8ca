' A modal dialog for entering an X/Y coordinate pair, either typed in or taken from the
' frmKoordinaten assistant. Assigning Application resets the inputs and sets the assistant
' button's tooltip. OK closes the dialog only when both fields parse as numbers. The caller then
' reads the values through X and Y.
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmKoordinate

#Region "Eigenschaften"
    Private _App As MultiBaseCS.BaseClasses.clsApplication

    ''' <summary>
    ''' The setter calls InitForm. Assigning Nothing leaves the fields and tooltip as they were.
    ''' </summary>
    Public Property Application() As MultiBaseCS.BaseClasses.clsApplication
        Get
            Return Me._App
        End Get
        Set(value As MultiBaseCS.BaseClasses.clsApplication)
            Me._App = value

            Me.InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Points are turned into commas before conversion, so "7.5" and "7,5" are read alike.
    ''' </summary>
    Public ReadOnly Property X() As Double
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.StringToDouble(Me.txtX.Value.Replace(".", ","), "")
        End Get
    End Property

    Public ReadOnly Property Y() As Double
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.StringToDouble(Me.txtY.Value.Replace(".", ","), "")
        End Get
    End Property
#End Region

#Region "Methoden"

    ''' <summary>
    ''' Sizes the assistant button's layout item to a square of one row height. When the computed
    ''' height is below 1, the item is left unsized.
    ''' </summary>
    Protected Overrides Sub ApplyLayoutZeilen()
        MyBase.ApplyLayoutZeilen()

        Me.SymbolSetzen()

        Dim ZeileHoehe As Integer = clsLayoutZeilen.Zeilenhoehe(Me.Font)

        If (ZeileHoehe >= 1) Then
            clsLayoutZeilen.SetItemHeight(Me.itemRasterAssistent, ZeileHoehe)
            Me.itemRasterAssistent.MinSize = New System.Drawing.Size(ZeileHoehe, ZeileHoehe)
            Me.itemRasterAssistent.MaxSize = New System.Drawing.Size(ZeileHoehe, ZeileHoehe)
        End If
    End Sub

    Private Sub InitForm()
        If (Me._App Is Nothing) Then Return

        Me.txtX.Value = ""
        Me.txtY.Value = ""

        Me.cmdRasterAssistent.SuperTip = CreateSuperTip("Koordinaten- und Rasterassistent", "Öffnet den Assistenten und übernimmt die dort ermittelte Koordinate.")
    End Sub

    Private Sub SymbolSetzen()
        Dim Res As New NORNERIO.Standard.RessourcenFiles.clsRessourcen

        Me.cmdRasterAssistent.ImageOptions.Image = Res.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Raster)
    End Sub

    Private Shared Function CreateSuperTip(Title As String, Text As String) As DevExpress.Utils.SuperToolTip
        Dim SuperTip As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()

        SuperTip.Items.AddTitle(Title)
        SuperTip.Items.Add(Text)

        Return SuperTip
    End Function

    ''' <summary>
    ''' Uses the German culture with NumberStyles.Float, so after dots become commas "12.5" parses
    ''' as 12.5. "1.234,5" becomes "1,234,5" and fails, because Float allows no group separators.
    ''' </summary>
    Private Shared Function IstZahl(Text As String) As Boolean
        Dim Wert As Double
        Return Double.TryParse((If(Text, "")).Trim().Replace(".", ","), Globalization.NumberStyles.Float, Globalization.CultureInfo.GetCultureInfo("de-DE"), Wert)
    End Function

    Public Sub ShowRasterAssistent()
        ' Using disposes the assistant when it closes, whatever its result.
        Using ras As New frmKoordinaten
            With ras
                .Application = Me._App

                ' Only an OK result overwrites the fields. Cancelling keeps what the user typed.
                If .ShowDialog(Me) = DialogResult.OK Then
                    Me.txtX.Value = CStr(.xWGS84)
                    Me.txtY.Value = CStr(.yWGS84)
                End If
            End With
        End Using
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel

        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        ' X is checked before Y, so only the first invalid field is reported and focused. The
        ' dialog stays open until both fields pass.
        If Not IstZahl(Me.txtX.Value) Then
            ' The caption falls back to an empty string when no application is set.
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein X-Wert angegeben", "Bitte geben Sie für X einen Rechtswert oder eine geographische Länge an.", If(Me._App Is Nothing, "", Me._App.Version.AppTitle), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1)

            Me.txtX.Focus()

            Return
        End If

        If Not IstZahl(Me.txtY.Value) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Y-Wert angegeben", "Bitte geben Sie für Y einen Hochwert oder eine geographische Breite an.", If(Me._App Is Nothing, "", Me._App.Version.AppTitle), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1)

            Me.txtY.Focus()

            Return
        End If

        Me.DialogResult = DialogResult.OK

        Me.Close()
    End Sub

    Private Sub frmKoordinate_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Puts the cursor in X once the dialog is visible.
        Me.txtX.Focus()
    End Sub

    Private Sub cmdRasterAssistent_Click(sender As Object, e As EventArgs) Handles cmdRasterAssistent.Click
        Me.ShowRasterAssistent()
    End Sub

#End Region

End Class
End Namespace
