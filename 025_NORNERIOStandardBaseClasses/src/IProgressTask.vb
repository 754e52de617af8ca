' Declares what a running job can set and call on one progress task: a main range and an optional
' master range, display texts and flags, log output, cancel polling and Finish. System.Drawing
' supplies the Image type for StatusImage.
Imports System.Drawing

''' <summary>
''' Sicht des Arbeitslaufs auf einen Vorgang
''' </summary>
Public Interface IProgressTask
    Inherits IDisposable

   Property Value                   As Integer
   Property ValueMaster             As Integer

   Property MinValue                As Integer
   Property MinValueMaster          As Integer
   ''' <summary>
   ''' clsProgressInfo defaults both ranges to 0 to 100 with step 1, and IsWithMaster to False.
   ''' </summary>
   Property IsWithMaster            As Boolean

   Property MaxValue                As Integer
   Property MaxValueMaster          As Integer

   Property Increment               As Integer
   Property IncrementMaster         As Integer

   Property Title                   As String
   Property InfoText                As String

   Property FooterText              As String
   Property IsShowPercent             As Boolean
   Property IsShowFooterText        As Boolean
   Property IsShowMarquee             As Boolean
   Property IsShowStatusImage        As Boolean
   Property StatusImage             As Image

   Property AllowCancel             As Boolean
   ''' <summary>Ist sichtbar</summary>
   Property IsVisible               As Boolean

   ReadOnly Property Percent        As Single
   ReadOnly Property PercentMaster  As Single

   ''' <summary>
   ''' clsProgressSinkCheck reports a task as ÜBERZÄHLT once Value passes MaxValue, but only while
   ''' MaxValue is greater than MinValue.
   ''' </summary>
   Sub PerformStep()
   Sub PerformStepMaster()

   Sub AddLogText(ByVal LogText As String,
                  ByVal Type    As eProgressLogType)

   ReadOnly Property IsCancelRequested As Boolean

   Sub Refresh()
   Sub Finish()

End Interface
