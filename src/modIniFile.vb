Public Module modIniFile

	''' <summary>
	''' ANSI entry points convert strings through the system code page, so text that page cannot
	''' hold does not survive. lpString goes in only: Mono's copy back of a Declare's String fails
	''' on multibyte text such as a Japanese measurer's name.
	''' </summary>
	Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpString As String, ByVal lpFileName As String) As Integer
	Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefValue As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

	Public Function IniFileRead(ByVal SecName As String, ByVal KeyName As String, ByVal DefValue As String, ByVal Filename As String) As String
		Dim ReadValue As String
		' The API truncates values longer than this buffer and ends the text with a null, which
		' the next line cuts at.
		ReadValue = Space(255)
		Call GetPrivateProfileString(SecName, KeyName, DefValue, ReadValue, Len(ReadValue), Filename)
		IniFileRead = Left(ReadValue, InStr(ReadValue, Chr(0)) - 1)
	End Function

	Public Sub IniFileWrite(ByVal SecName As String, ByVal KeyName As String, ByVal Param As String, ByVal Filename As String)
		Call WritePrivateProfileString(SecName, KeyName, Param, Filename)
	End Sub

End Module
