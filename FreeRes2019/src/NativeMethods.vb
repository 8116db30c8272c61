' Converts a window's DPI, read through a Win32 call, into a scale factor relative to 96 DPI,
' falling back to 1 when the call throws.
Imports System.Runtime.InteropServices
Public Class NativeMethods
	<DllImport("user32.dll", EntryPoint:="GetDpiForWindow", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
	Private Shared Function GetDpiForWindow(hWnd As IntPtr) As Integer
	End Function

	Shared Function GetDisplayScaleFactor(windowHandle As IntPtr) As Single

		Dim displayScaleFactor As Single
		Try
			' For example, a window at 144 DPI gives 144 / 96 = 1.5.
			displayScaleFactor = GetDpiForWindow(windowHandle) / 96.0F
		Catch ex As Exception
			displayScaleFactor = 1
		End Try
		Return displayScaleFactor
	End Function
End Class
