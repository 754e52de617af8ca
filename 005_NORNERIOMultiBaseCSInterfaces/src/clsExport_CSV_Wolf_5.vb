' Asks the user to confirm cancelling the export; on yes, it sets the export state to
' cancel-questioned and closes the progress display.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Partial Public Class clsExport_CSV_Wolf

	Public Delegate Sub WorkDoneEventHandler()
	Public Delegate Sub WorkCanceledEventHandler()

	Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
		Try
			If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
				_WorkState = clsEnums.eExportState.CancelQuestioned
				_Progress.CloseProgress()
				' DoEvents processes pending window messages, such as the progress display
				' closing, before the handler returns.
				System.Windows.Forms.Application.DoEvents()
			End If
		Catch ex As Exception

		End Try
	End Sub

End Class
