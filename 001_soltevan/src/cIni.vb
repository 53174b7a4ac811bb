' Reads and writes one INI file, whose path is fixed at construction, through the kernel32 profile
' functions. Each call names its section, or uses the one stored through the Section property when
' the overload without a section is called. GetKeys returns the raw "key=value" lines of a
' section. No file handle is kept between calls, because each API call opens and closes the file
' itself.
Imports System.Runtime.InteropServices

Public Class cIni

	'iniファイルの位置
	Private mSection As String '追加
	'バッファの長さ
	Const BUFF_LEN As Int32 = 256
	''' <summary>
	''' iniファイルの名前
	''' </summary>
	''' <remarks></remarks>
	Private m_strIniFileName As String

#Region "Win32API"

	Private Declare Auto Function GetPrivateProfileString Lib "kernel32.dll" _
	  Alias "GetPrivateProfileString" (<MarshalAs(UnmanagedType.LPTStr)> ByVal lpApplicationName As String, _
	  <MarshalAs(UnmanagedType.LPTStr)> ByVal lpKeyName As String, _
	  <MarshalAs(UnmanagedType.LPTStr)> ByVal lpDefault As String, _
	  <MarshalAs(UnmanagedType.LPTStr)> ByVal lpReturnedString As System.Text.StringBuilder, _
	  ByVal nSize As UInt32, _
	  <MarshalAs(UnmanagedType.LPTStr)> ByVal lpFileName As String) As UInt32

	<DllImportAttribute("kernel32.dll", EntryPoint:="GetPrivateProfileSection", CharSet:=CharSet.Auto)>
	Private Shared Function GetPrivateProfileSection(
	 ByVal appName As String,
	 returnedString As Byte(),
	 ByVal bufferSize As UInt32,
	 ByVal fileName As String) As UInt32
	End Function


	''' <summary>
	''' No CharSet is given, so strings are marshalled as ANSI. Passing Nothing as the key deletes
	''' the whole section, and passing Nothing as the value deletes the key.
	''' </summary>
	<DllImportAttribute("kernel32.dll", EntryPoint:="WritePrivateProfileString")>
	Private Shared Function WritePrivateProfileString(
	 ByVal lpApplicationName As String,
	 ByVal lpKeyName As String,
	 ByVal lpString As String,
	 ByVal lpFileName As String) As Boolean
	End Function


#End Region

	Public Sub New(strIniFileName As String)
		'iniファイルの設定
		m_strIniFileName = strIniFileName
	End Sub

	Public Sub Close()
		' Only invokes Finalize. The object holds no handle, so there is nothing to release.
		Finalize()
	End Sub

	''' <summary>
	''' iniファイルから文字列を読み込む(Section指定)
	''' </summary>
	''' <param name="lpszEntry">相対パス</param>
	''' <returns>文字列</returns>
	''' <remarks></remarks>
	Public Function GetIniString(lpszEntry As String) As String
		' mSection is Nothing until Section is set. With a Nothing section the API lists section
		' names instead of reading a key.
		Return GetIniString(mSection, lpszEntry)
	End Function

	Public Function GetIniString(lpszSection As String, lpszEntry As String, Optional lpszDefault As String = Nothing) As String
		Dim stringBuff As New System.Text.StringBuilder(BUFF_LEN)
		' The returned length is ignored. The buffer holds the value, or lpszDefault when the key
		' is missing, and a Nothing default yields an empty string.
		Dim result As UInt32 = GetPrivateProfileString(lpszSection, _
			   lpszEntry, lpszDefault, _
			   stringBuff, Convert.ToUInt32(stringBuff.Capacity), _
			   m_strIniFileName)
		Return stringBuff.ToString()
	End Function

	''' <summary>
	''' iniファイルに文字列を書き込む
	''' </summary>
	''' <param name="lpszEntry">相対パス</param>
	''' <param name="lpszString">文字列</param>
	''' <returns>成否</returns>
	''' <remarks></remarks>
	Public Function SetIniString(lpszEntry As String, _
									ByVal lpszString As String) As Boolean
		Return SetIniString(mSection, lpszEntry, lpszString)
	End Function

	Public Function SetIniString(lpszSection As String, lpszEntry As String, _
									ByVal lpszString As String) As Boolean
		Return WritePrivateProfileString(lpszSection, _
		  lpszEntry, lpszString, m_strIniFileName)
	End Function

	Public Property Section() As String
		Get
			Return mSection
		End Get
		Set(ByVal Value As String)
			mSection = Value
		End Set
	End Property

	' All Entry 取得 追加
	Public Function GetKeys() As String()
		Return GetKeys(mSection)
	End Function

	' All Entry 取得 追加
	Public Function GetKeys(lpszSection As String) As String()
		Dim retcode As UInt32
		Dim SettingsBuff As Byte() = New Byte(32767) {}
		Dim ByteArray() As Byte
		Dim getString As String
		Dim i As Integer, z As Integer
		Dim sp As String()
		' The result holds "key=value" entries, each ending in a null, as UTF-16 (2 bytes per
		' character). The buffer size and retcode are counts of characters.
		retcode = GetPrivateProfileSection(lpszSection, SettingsBuff, Convert.ToUInt32(SettingsBuff.Length / 2), m_strIniFileName)
		' Walks retcode UTF-16 characters. Each null character becomes a tab character (low byte
		' 9, high byte left 0 by ReDim). For example, "a=1\0b=2\0" becomes "a=1\tb=2\t".
		For i = 0 To CInt(retcode) * 2 - 1 Step 2
			ReDim Preserve ByteArray(z + 1)
			If SettingsBuff(i) = 0 And SettingsBuff(i + 1) = 0 Then
				ByteArray(z) = 9
			Else
				ByteArray(z) = SettingsBuff(i)
				ByteArray(z + 1) = SettingsBuff(i + 1)
			End If
			z = z + 2
		Next

		' An empty or missing section makes retcode 0, so the loop never runs and Nothing is
		' returned.
		If ByteArray Is Nothing Then Return Nothing

		getString = System.Text.Encoding.Unicode.GetString(ByteArray)
		sp = getString.Split(New Char() {ControlChars.Tab})
		' The text ends with a tab, so Split leaves an empty last element. For example,
		' ["a=1","b=2",""] is trimmed to two entries.
		ReDim Preserve sp(UBound(sp) - 1)
		Return sp
	End Function

End Class
