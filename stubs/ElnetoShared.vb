' Stand-in for ElnetoShared, the maker's shared library: the members that the module calls.
Namespace Global.ElnetoShared

	Public Class CYSUtil

		Private Const m_languageFile As String = "Language.ini"

		''' <summary>
		''' The host program's title: the registry root of GetSetting and SaveSetting.
		''' </summary>
		Public Shared Function YSUtil_GetAppTitle() As String
			Return "ElnetoInterfaceEngine"
		End Function

		''' <summary>
		''' Reads one section of the language file beside this library, where it was loaded from
		''' before any shadow copy, into a new Collection keyed by number. Lines are "number=text".
		''' </summary>
		Public Shared Sub YSUtil_LoadLanguageStrings(ByRef langStrings As Collection, ByVal section As String)
			Dim line As String
			Dim inSection As Boolean
			Dim equals As Integer

			langStrings = New Collection
			For Each line In File.ReadAllLines(Path.Combine(Path.GetDirectoryName(New Uri(GetType(CYSUtil).Assembly.CodeBase).LocalPath), m_languageFile))
				equals = InStr(line, "=")
				If line.StartsWith("[") Then
					inSection = (line = "[" & section & "]")
				ElseIf inSection And equals > 1 Then
					langStrings.Add(Mid(line, equals + 1), Left(line, equals - 1))
				End If
			Next line
		End Sub

		''' <summary>
		''' The key is a String, so that 11 finds key "11", not the 11th item.
		''' </summary>
		Public Shared Function YSUtil_GetHelpForControl(ByVal langStrings As Collection, ByVal key As String) As String
			Return langStrings(key)
		End Function

		Public Shared Function YSUtil_MsgBox(ByVal prompt As String, ByVal buttons As MsgBoxStyle, ByVal title As String) As MsgBoxResult
			Return MsgBox(prompt, buttons, title)
		End Function

		''' <summary>
		''' How many times phrase stands in text, case ignored.
		''' </summary>
		Public Shared Function YSUtil_Compare(ByVal text As String, ByVal phrase As String) As Integer
			Dim count As Integer
			Dim position As Integer

			If phrase <> "" Then
				position = InStr(1, text, phrase, CompareMethod.Text)
			End If
			Do While position <> 0
				count = count + 1
				position = InStr(position + Len(phrase), text, phrase, CompareMethod.Text)
			Loop
			Return count
		End Function

		''' <summary>
		''' The object's type name: MailItem, RDOMail, ...
		''' </summary>
		Public Shared Function OutlookTypeName(ByVal obj As Object) As String
			Return TypeName(obj)
		End Function

		Public Shared Sub YSUtil_DestroyComObject(ByVal obj As Object)
			If System.Runtime.InteropServices.Marshal.IsComObject(obj) Then
				System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
			End If
		End Sub
	End Class

	''' <summary>
	''' Appends lines to a log file in the temporary folder while the setting LogFileWanted of
	''' section ElnetoSoftware is 1.
	''' </summary>
	Public Class CLog

		Public Sub SaveMessage(ByVal section As String, ByVal functionName As String, ByVal message As String, ByVal isError As Boolean)
			If GetSetting(CYSUtil.YSUtil_GetAppTitle(), "ElnetoSoftware", "LogFileWanted", "0") = "1" Then
				File.AppendAllText(Path.Combine(Path.GetTempPath(), CYSUtil.YSUtil_GetAppTitle() & ".log"), _
					Now & vbTab & section & vbTab & functionName & vbTab & IIf(isError, "Error", "Info") & vbTab & message & vbCrLf)
			End If
		End Sub
	End Class
End Namespace
