' Dialog for choosing a new category. Setting Application fills the combo box once via InitForm,
' and setting ID_Kategorie afterwards preselects the current category and shows it in the Root
' caption. Reading ID_Kategorie returns the user's pick. The OK and Cancel footer buttons set
' DialogResult and close, so callers check that result before reading the property.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmChangeKategorie
    ''' <summary>
    ''' Guard so InitForm fills the combo only on the first Application assignment.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _App As New BaseClasses.clsApplication
    Private _ID_Kategorie As eKategorie

#Region "Objectereignisse"
#End Region


#Region "Eigenschaften"
    ''' <summary>
    ''' ermittelt oder setzt die ID der neuen Kategorie
    ''' </summary>
    Public Property ID_Kategorie() As eKategorie
        Get
            ' Reads the combo rather than _ID_Kategorie, so after the user changes the selection
            ' this yields the new choice.
            Return CType(CInt(cboNewKategorie.Value), eKategorie)
        End Get
        Set(ByVal value As eKategorie)
            _ID_Kategorie = value
            cboNewKategorie.Value = CInt(_ID_Kategorie).ToString
            ' Appending "" turns a Nothing Text into an empty string before Trim. If Text is
            ' empty, the caption leaves out the category name.
            Dim sText As String = (cboNewKategorie.Text & "").Trim
            Me.Root.Text = If(sText = "", "Bisherige Kategorie", "Bisherige Kategorie: " & Beschriftung.Wortgetreu(sText))
        End Set
    End Property

    ''' <summary>
    ''' ermittelt oder setzt die Application
    ''' </summary>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _App = value
            ' InitForm runs here, so assign Application before ID_Kategorie, or the items may not
            ' exist yet.
            InitForm()
        End Set
    End Property
#End Region

#Region "private Eigenschaften"
#End Region


#Region "öffentliche und friend Methoden"
#End Region


#Region "private Methoden"
    Private Sub InitForm()
        If _IsInit Then Exit Sub

        With Me.cboNewKategorie
            .Clear()
            .AddItem(CInt(eKategorie.Amphibien_Reptilien).ToString, "Amphibien/Reptilien")
            .AddItem(CInt(eKategorie.Fische).ToString, "Fische")
            .AddItem(CInt(eKategorie.Saeugetiere).ToString, "Säugetiere")
            .AddItem(CInt(eKategorie.Voegel).ToString, "Vögel")
            .AddItem(CInt(eKategorie.Wirbellose).ToString, "Wirbellose")
            .AddItem(CInt(eKategorie.Pflanzen).ToString, "Pflanzen")
            .AddItem(CInt(eKategorie.Pilze).ToString, "Pilze")
            ' Default selection until ID_Kategorie is set.
            .Value = CInt(eKategorie.Amphibien_Reptilien).ToString
        End With

        _IsInit = True
    End Sub
#End Region

#Region "Methodenereignisse"
    'Abbruch
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    'Ok
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
End Namespace
