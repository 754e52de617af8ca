''' <summary>
''' A dialog for choosing a category from a fixed list of seven numbered entries, which it closes
''' with OK or Cancel. Setting Application fills the combo box once. ID_Kategorie then reads and
''' writes the combo's string key as the enum's number. Assign Application before ID_Kategorie, or
''' filling the list resets the selection to "1".
''' </summary>
Public Class frmChangeKategorie

#Region "Variablen"
  Private _IsInit As Boolean = False
  Private _App As New MultiBaseCS.BaseClasses.clsApplication
  Private _ID_Kategorie As MultiBaseCS.BaseClasses.clsEnums.eKategorie
#End Region

#Region "Properties"
  Public Property ID_Kategorie As MultiBaseCS.BaseClasses.clsEnums.eKategorie
    Get
      ' The combo's string key becomes the enum by its number, so "4" (Vögel) yields the enum
      ' value 4.
      Return CType(CInt(cboNewKategorie.Value), MultiBaseCS.BaseClasses.clsEnums.eKategorie)
    End Get
    Set(value As MultiBaseCS.BaseClasses.clsEnums.eKategorie)
      _ID_Kategorie = value
      cboNewKategorie.Value = CInt(_ID_Kategorie).ToString
    End Set
  End Property

  Public Property Application As MultiBaseCS.BaseClasses.clsApplication
    Get
      Return _App
    End Get
    Set(value As MultiBaseCS.BaseClasses.clsApplication)
      _App = value
      InitForm()
    End Set
  End Property
#End Region

#Region "Formular"
  Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
    Me.DialogResult = Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

  Private Sub InitForm()
    ' Later Application assignments skip this, so they neither clear the list nor reset the
    ' selection.
    If _IsInit Then Exit Sub

    With cboNewKategorie
      .Clear()
      .IsSorted = False
      .AddItem("1", "Amphibien/Reptilien", "", Nothing)
      .AddItem("2", "Fische", "", Nothing)
      .AddItem("3", "Säugetiere", "", Nothing)
      .AddItem("4", "Vögel", "", Nothing)
      .AddItem("5", "Wirbellose", "", Nothing)
      .AddItem("6", "Pflanzen", "", Nothing)
      .AddItem("7", "Pilze", "", Nothing)
      .Value = "1"
    End With
    _IsInit = True
  End Sub

#End Region

End Class
