' Lists and selects Windows printers through the WMI Win32_Printer class, and prints files through
' the shell's print and PrintTo verbs. The two-argument PrintFile combines these: it makes the
' requested printer the system default with ChangePrinter, prints with the default-printer verb
' and waits. It then restores the previous default in a Finally block, even if printing throws.
Imports Microsoft.VisualBasic
Imports System.Management
Imports System.Drawing.Printing
Imports System.Diagnostics
Imports System.Threading

Namespace Components
Public Class clsPrinter

    ''' <summary>
    ''' Returns Nothing rather than an empty collection when IsWindowsXPOrHigher is False, so
    ''' callers must test for Nothing.
    ''' </summary>
    Public Shared Function GetPrinters() As System.Collections.Specialized.StringCollection
	'  Return All Printers On System
		If clsGlobalFunctions.IsWindowsXPOrHigher() = False Then
			Return Nothing
		End If
		Dim returnCollection As New System.Collections.Specialized.StringCollection
		Const WmiNamespace As String = "ROOT\CIMV2"
		Const WmiQuery As String = "Select * from Win32_Printer"
		' Create Selection Query
		Using printerQuery As New ManagementObjectSearcher(WmiNamespace, WmiQuery)
		' Execute Query
		Using results = printerQuery.Get()
		Using pQuery = results.GetEnumerator()
		  While pQuery.MoveNext()
				Dim mObj As ManagementObject = CType(pQuery.Current, ManagementObject)
				Dim name As String = CType(mObj.GetPropertyValue("Name"), String)
				returnCollection.Add(name)
		  End While
		End Using
		End Using
		End Using
		Return returnCollection
	End Function
	Public Shared Function ChangePrinter(PrinterName As String) As Boolean
		If clsGlobalFunctions.IsWindowsXPOrHigher() = False Then
			Return False
		End If
		Dim WmiNamespace As String = "ROOT\CIMV2"
		Dim WMIQuery As String = "Select * from Win32_Printer"

		Try
			'from win32_printer get printer 
			Using SearchQuery As New ManagementObjectSearcher(WmiNamespace, WMIQuery)
			Using results = SearchQuery.Get()
			Using SearchPrinters = results.GetEnumerator()
				While SearchPrinters.MoveNext()
					Dim Printers As ManagementObject = CType(SearchPrinters.Current, ManagementObject)
					'if given printer is there then put it to default
					Dim name As String = CStr(Printers.GetPropertyValue("Name"))
					' Names match case-insensitively. The first match whose SetDefaultPrinter call
					' returns 0 yields True; a nonzero result keeps scanning, and no match or any
					' WMI exception yields False.
					Dim sp As Integer = String.Compare(name, PrinterName, True)
					If sp = 0 Then
						'invoke method setdefaultprinter
						Dim obj As ManagementBaseObject = Printers.InvokeMethod("SetDefaultPrinter", Nothing, Nothing)
						If CInt(obj.Properties("ReturnValue").Value) = 0 Then
							Return True
						End If
					End If
				End While
			End Using
			End Using
			End Using
		Catch exp As Exception

		End Try
		Return False
	End Function

	Public Shared Function DefaultPrinterName() As String
		' A new PrinterSettings refers to the current default printer; any failure reading its
		' name is reported as an empty string.
		Dim settings As New PrinterSettings
		Try
			Return settings.PrinterName
		Catch ex As Exception
			Return ""
		Finally
			settings = Nothing
		End Try
	End Function


	''' <summary>
	''' Auf die mit App verbundenen Drucker senden
	''' </summary>
	''' <param name="FileName"></param>
	''' <param name="PrinterName"></param>
	''' <remarks></remarks>
	Public Shared Sub PrintFileTo(FileName As String, PrinterName As String)
		Try
			Dim pri As ProcessStartInfo = New ProcessStartInfo()
			pri.UseShellExecute = True
			pri.Verb = "PrintTo"
			pri.WindowStyle = ProcessWindowStyle.Hidden
			pri.FileName = FileName
			pri.CreateNoWindow = True
			' Quoting keeps a printer name with spaces as one argument. The file's registered
			' application must support PrintTo, or Process.Start throws and the exception is
			' rethrown.
			pri.Arguments = """" & PrinterName & """"
			' The process object is disposed at once without waiting, so the call returns while
			' printing may still be under way.
			Using proc As Process = Process.Start(pri)
			End Using
		Catch
			Throw
		End Try
	End Sub

	''' <summary>
	''' Auf den Standarddrucker senden
	''' </summary>
	''' <param name="FileName"></param>
	''' <remarks></remarks>
	Public Shared Sub PrintFile(FileName As String)
		Try
			Dim pri As ProcessStartInfo = New ProcessStartInfo()
			pri.UseShellExecute = True
			pri.Verb = "print"
			pri.WindowStyle = ProcessWindowStyle.Hidden
			pri.FileName = FileName
			Using proc As Process = Process.Start(pri)
			End Using
		Catch
			Throw
		End Try
	End Sub

	''' <summary>
	''' Auf den angegebenen Drucker senden (Standarddrucker wird vorübergehend umgestellt)
	''' </summary>
	''' <param name="FileName"></param>
	''' <param name="PrinterName"></param>
	''' <remarks></remarks>
	Public Shared Sub PrintFile(FileName As String, PrinterName As String)
		Try
			Dim TempPrinterName As String = ""
			TempPrinterName = DefaultPrinterName()
			' Names are compared trimmed and lower-cased. When the printer is already the default,
			' clearing the saved name tells the Finally block not to switch anything back.
			If TempPrinterName.ToLower.Trim <> PrinterName.ToLower.Trim Then
				ChangePrinter(PrinterName)
			Else
				TempPrinterName = ""
			End If
			Try
				PrintFile(FileName)
				' PrintFile returns as soon as the printing application starts. The three-second
				' pause gives it time to use the temporarily changed default before the Finally
				' block restores the old one.
				Thread.Sleep(3000)
			Finally
				If TempPrinterName <> "" Then
					ChangePrinter(TempPrinterName)
				End If
			End Try
		Catch ex As Exception
			Throw
		End Try
	End Sub
End Class
End Namespace
