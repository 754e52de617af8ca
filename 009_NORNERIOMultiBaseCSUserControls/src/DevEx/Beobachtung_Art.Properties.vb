' Exposes the state of a partial user control that edits the species part of an observation. The
' host sets the application, the observation, edit flags and group IDs. Read-only properties hand
' back the current values of the control's input fields. Setting Application builds the header
' buttons. Option lookups go through that application object, so it must be assigned before any
' member that reads Optionen.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses

Namespace DevEx
Partial Public Class Beobachtung_Art
	Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

	<ComponentModel.Browsable(False)>
	Public Property Application As clsApplication
		Get
			Return _App
		End Get
		Set(value As clsApplication)
			_App = value
			' Only a non-Nothing assignment builds the header buttons, and each such assignment
			' calls CreateHeaderButtons again. Assigning Nothing just clears the field.
			If _App IsNot Nothing Then Call CreateHeaderButtons()
		End Set
	End Property

	<ComponentModel.Browsable(False)>
	Public Property Beobachtung As clsBeobachtung
		Get
			Return _Beobachtung
		End Get
		Set(value As clsBeobachtung)
			_Beobachtung = value
		End Set
	End Property

	<ComponentModel.Browsable(False)>
	Public Property CanEditBeobachtung As Boolean
		Get
			Return _CanEditBeobachtung
		End Get
		Set(value As Boolean)
			_CanEditBeobachtung = value
		End Set
	End Property

	<ComponentModel.Browsable(False)>
	Public Property IsNeueBeobachtung As Boolean
		Get
			Return _IsNeueBeobachtung
		End Get
		Set(value As Boolean)
			_IsNeueBeobachtung = value
		End Set
	End Property

	<ComponentModel.Browsable(False)>
	Public Property New_ID_Gruppe As Integer
		Get
			Return _New_ID_Gruppe
		End Get
		Set(value As Integer)
			_New_ID_Gruppe = value
		End Set
	End Property

	<ComponentModel.Browsable(False)>
	Public Property New_ID_SpezielleGruppe As Integer
		Get
			Return _New_ID_SpezielleGruppe
		End Get
		Set(value As Integer)
			_New_ID_SpezielleGruppe = value
		End Set
	End Property

	<ComponentModel.Browsable(False)>
	Public ReadOnly Property ID_Art As Integer
		Get
			' A value that IsNumber rejects yields 0 here instead of reaching CInt, so callers
			' treat 0 as "no species chosen".
			If clsGlobalFunctions.IsNumber(Me.txtArt.Value) Then
				Return CInt(Me.txtArt.Value)
			Else
				Return 0
			End If
		End Get
	End Property

	<ComponentModel.Browsable(False)>
	Public ReadOnly Property ArtExtended As String
		Get
			Return CStr(Me.txtArtExtended.Value)
		End Get
	End Property

	<ComponentModel.Browsable(False)>
	Public ReadOnly Property Nachweistyp As String
		Get
			Return CStr(Me.txtNachweistyp.Value)
		End Get
	End Property

	<ComponentModel.Browsable(False)>
	Public ReadOnly Property Verhalten As String
		Get
			Return CStr(Me.txtVerhalten.Value)
		End Get
	End Property

	<ComponentModel.Browsable(False)>
	Public ReadOnly Property Reproduktion As String
		Get
			Return CStr(Me.txtReproduktion.Value)
		End Get
	End Property

	<ComponentModel.Browsable(False)>
	Public ReadOnly Property Einheit As String
		Get
			Return CStr(Me.txtEinheit.Value)
		End Get
	End Property

	<ComponentModel.Browsable(False)>
	Public ReadOnly Property FeldArt As Standard.Controls.DevEx.FilterTextBox
		Get
			Return Me.txtArt
		End Get
	End Property

	<ComponentModel.Browsable(False)>
	Public ReadOnly Property FeldAnzahl As Anzahl
		Get
			Return Me.Anzahl
		End Get
	End Property

	Private ReadOnly Property Zeilenlayout As clsZeilenlayout
		Get
			' The layout helper is created on first access, bound to Me.Root, and reused
			' afterwards.
			If _Zeilenlayout Is Nothing Then _Zeilenlayout = New clsZeilenlayout(Me.Root)
			Return _Zeilenlayout
		End Get
	End Property

	Private ReadOnly Property Optionen As clsOptionen
		Get
			' _App is dereferenced without a check, so reading this before Application is set
			' fails.
			Return _App.Optionen
		End Get
	End Property

	Private ReadOnly Property ID_Kategorie As eKategorie
		Get
			If _Beobachtung IsNot Nothing Then
				Return _Beobachtung.ID_Kategorie
			Else
				' Returning Nothing from an enum-typed property gives the enum's default zero
				' value.
				Return Nothing
			End If
		End Get
	End Property

	Private ReadOnly Property IsShowNachweissicherheit As Boolean
		Get
			' Only ID_Art values 146, 159 and 160 consult the option. Any other value, including 0
			' from a non-numeric field, returns False without touching Optionen.
			Select Case Me.ID_Art
				Case 146
					Return Me.Optionen.ViewControlSettings.IsNachweissicherheit
				Case 159
					Return Me.Optionen.ViewControlSettings.IsNachweissicherheit
				Case 160
					Return Me.Optionen.ViewControlSettings.IsNachweissicherheit
				Case Else
					Return False
			End Select
		End Get
	End Property

End Class
End Namespace
