' Adds an Outlook safety check to a host engine through IModuleAPI: before an unsent item is
' saved, it can warn about a blank subject and ask the user to confirm when keywords suggest a
' missing attachment. YSStartup stores the engine and loads language strings, YSExplorerOpen
' builds a Redemption session on Outlook's own MAPI logon and seeds default settings, and
' YSInspectorOpen subscribes this module to PreSave item events. These calls must run in that
' order, because YSItemEvent uses m_engine, m_RDOSession and the seeded keyword list. Preferences
' are read from the registry under m_section on every event, so edited settings take effect
' without a restart.
Imports ElnetoShared
Imports ElnetoInterfaceEngine
Imports Redemption
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.VisualBasic.MsgBoxResult


<System.Runtime.InteropServices.ProgId("CAttachForgetMeNot_NET.CAttachForgetMeNot")>
Partial Public Class CAttachForgetMeNot
	Implements IModuleAPI

	''' <summary>
	''' Returned as the module Key through implicit conversion to String, and also written under
	''' "AddInId" at startup.
	''' </summary>
	Private Const m_addInId As Integer = 4
	''' <summary>
	''' Registry section for every preference read here; it is also the name passed when loading
	''' language strings and logging.
	''' </summary>
	Private Const m_section = "AttachForgetMeNot"
	Private Const m_friendlyName = "Attachment Forget-Me-Not"

	' The engine that YSStartup receives, late bound.
	Private m_engine As Object
	''' <summary>
	''' Created only in YSExplorerOpen and replaced on each later call; YSItemEvent depends on it
	''' being set first.
	''' </summary>
	Private m_RDOSession As RDOSession
	''' <summary>
	''' Preference value names under m_section. AlwaysPrompt and BlankSubjectWarningWanted are read
	''' as Integers where nonzero means on. Keywords holds regular-expression phrases and
	''' ExceptionsList holds ";"-separated plain text.
	''' </summary>
	Private Const m_prefAlwaysPrompt = "AlwaysPrompt"
	Private Const m_prefKeywords = "Keywords"
	Private Const m_prefExceptionsList = "ExceptionsList"
	Private Const m_prefBlankSubjectWarningWanted = "BlankSubjectWarningWanted"
	Private Const m_prefNormalAttachmentCount = "NormalAttachmentCount"
	''' <summary>
	''' Filled by YSStartup; EnsureSettings takes entries 11 to 20 from it for the default keyword
	''' list, so startup must come before the first explorer opens.
	''' </summary>
	Private m_langStrings As Collection

	Private Const GW_HWNDNEXT As Short = 2
	Private Const SW_SHOW As Short = 5
	Private Declare Function IsWindowVisible Lib "user32" (ByVal hWnd As Integer) As Integer
	Private Declare Function ShowWindow Lib "user32" (ByVal hWnd As Integer, ByVal nCmdShow As Integer) As Integer
	Private Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As Integer) As Integer
	Private Declare Function GetForegroundWindow Lib "user32" () As Integer
	Private Declare Function GetWindow Lib "user32" (ByVal hWnd As Integer, ByVal wCmd As Integer) As Integer

	Private Sub Class_Terminate()
		m_RDOSession = Nothing
		m_engine = Nothing
	End Sub

	Private ReadOnly Property IModuleAPI_Key As String Implements IModuleAPI.Key
		Get
			Return m_addInId
		End Get
	End Property
	Private ReadOnly Property IModuleAPI_RegistryName As String Implements IModuleAPI.RegistryName
		Get
			Return m_section
		End Get
	End Property
	Private ReadOnly Property IModuleAPI_FriendlyName As String Implements IModuleAPI.FriendlyName
		Get
			Return m_friendlyName
		End Get
	End Property
	Private ReadOnly Property IModuleAPI_User As String Implements IModuleAPI.User
		Get
			' Falls back to an empty string when no "UserName" value is stored.
			Return GetSetting(CYSUtil.YSUtil_GetAppTitle(), m_section, "UserName", "")
		End Get
	End Property
	Private ReadOnly Property IModuleAPI_Version As String Implements IModuleAPI.Version
		Get
			Return My.Application.Info.Version.ToString()
		End Get
	End Property

#Disable Warning IDE0060 ' Remove unused parameter
	''' <summary>
	''' Both the normal path and the error path return 0. On the error path the default Integer
	''' result is returned after the message is shown.
	''' </summary>
	Private Function IModuleAPI_YSStartup(ByRef Engine As Object) As Integer Implements IModuleAPI.YSStartup
		On Error GoTo localError
		Dim reason As String

		' Written to a shared section rather than m_section, so it switches logging on for the
		' whole application title.
		SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "ElnetoSoftware", "LogFileWanted", 1)

		CYSUtil.YSUtil_LoadLanguageStrings(m_langStrings, m_section)

		' Keeps the first engine it is given, so later startups with another engine object do not
		' replace it.
		If m_engine Is Nothing Then

			m_engine = Engine

		End If

		SaveSetting(CYSUtil.YSUtil_GetAppTitle(), m_section, "AddInId", m_addInId)
		Return 0

localError:
		reason = "Error occurred.  Reason: " & Err.Description
		CYSUtil.YSUtil_MsgBox(reason, 0, "AttachForgetMeNot.Startup")
		Err.Clear()
	End Function
#Enable Warning IDE0060 ' Remove unused parameter

	''' <summary>
	''' Clears the engine and language strings but leaves m_RDOSession alive. If the shutdown log
	''' write fails, the engine is not cleared.
	''' </summary>
	Private Function IModuleAPI_YSShutdown() As Integer Implements IModuleAPI.YSShutdown
		On Error GoTo localError
		Dim aLog As CLog

		aLog = New CLog
		aLog.SaveMessage(m_section, "Shutdown", "AttachForgetMeNot is stopping", False)
		aLog = Nothing

		m_engine = Nothing
		m_langStrings = Nothing
		Exit Function

localError:
		Dim reason As String
		reason = "Error ocurred during shutdown.  Reason: " & Err.Description
		CYSUtil.YSUtil_MsgBox(reason, vbOK, "AttachForgetMeNot.YSShutdown")

	End Function

	''' <summary>
	''' Ignores the message and always answers "noerror".
	''' </summary>
	Private Function IModuleAPI_YSSendMessage(ByRef theMessage As String) As String Implements IModuleAPI.YSSendMessage
		On Error GoTo localError

		Return "noerror"

localError:
		Dim reason As String
		reason = "Error occurred.  Reason: " & Err.Description
		CYSUtil.YSUtil_MsgBox(reason, vbOK, "AttachForgetMeNot.SendMessage")
	End Function

#Disable Warning IDE0060 ' Remove unused parameter
	''' <summary>
	''' Has no error handler, so a failure here, such as the engine lacking olApp, reaches the
	''' caller. EnsureSettings only runs after the session setup succeeds.
	''' </summary>
	Private Function IModuleAPI_YSExplorerOpen(ByVal Explorer As Explorer) As Integer Implements IModuleAPI.YSExplorerOpen
		Dim olApp As Application
		Dim olNs As [NameSpace]

		olApp = m_engine.olApp
		olNs = olApp.GetNamespace("MAPI")
		m_RDOSession = CreateObject("SSOutlook.SSRDOSession")
		' Assigning Outlook's MAPIOBJECT makes the RDO session share Outlook's existing logon
		' instead of opening a new profile.
		m_RDOSession.MAPIOBJECT = olNs.MAPIOBJECT

		olNs = Nothing
		olApp = Nothing
		EnsureSettings()

	End Function
#Enable Warning IDE0060 ' Remove unused parameter

#Disable Warning IDE0060 ' Remove unused parameter
	Private Function IModuleAPI_YSExplorerClose(ByVal Explorer As Explorer) As Integer Implements IModuleAPI.YSExplorerClose

	End Function
#Enable Warning IDE0060 ' Remove unused parameter

#Disable Warning IDE0060 ' Remove unused parameter
	Private Function IModuleAPI_YSExplorerActivate(ByVal Explorer As Explorer) As Integer Implements IModuleAPI.YSExplorerActivate

	End Function
#Enable Warning IDE0060 ' Remove unused parameter

#Disable Warning IDE0060 ' Remove unused parameter
	Private Function IModuleAPI_YSExplorerDeactivate(ByVal Explorer As Explorer) As Integer Implements IModuleAPI.YSExplorerDeactivate

	End Function
#Enable Warning IDE0060 ' Remove unused parameter

#Disable Warning IDE0060 ' Remove unused parameter
	Private Function YSInspectorDeactivate(ByVal Inspector As Inspector) As Integer

	End Function
#Enable Warning IDE0060 ' Remove unused parameter

#Disable Warning IDE0060 ' Remove unused parameter
	''' <summary>
	''' Each inspector open subscribes again for PreSave with empty filter strings, which is how
	''' YSItemEvent gets called for items being saved.
	''' </summary>
	Private Function IModuleAPI_YSInspectorOpen(ByVal Inspector As Inspector) As Integer Implements IModuleAPI.YSInspectorOpen
		On Error GoTo localError

		m_engine.YSSubscribeToItemEvent(Me, _
			EventSelectors.EventSelectorType.SES_PreSave, _
			"", _
			"")

		Exit Function

localError:
		Dim reason As String
		reason = "Error occurred.  Reason: " & Err.Description
		CYSUtil.YSUtil_MsgBox(reason, 0, "AttachForgetMeNot.YSInspectorOpen")

	End Function
#Enable Warning IDE0060 ' Remove unused parameter

#Disable Warning IDE0060 ' Remove unused parameter
	Private Function IModuleAPI_YSInspectorClose(ByVal Inspector As Inspector) As Integer Implements IModuleAPI.YSInspectorClose

	End Function
#Enable Warning IDE0060 ' Remove unused parameter

#Disable Warning IDE0060 ' Remove unused parameter
	Private Function IModuleAPI_YSInspectorActivate(ByVal Inspector As Inspector) As Integer Implements IModuleAPI.YSInspectorActivate

	End Function
#Enable Warning IDE0060 ' Remove unused parameter

#Disable Warning IDE0060 ' Remove unused parameter
	Private Function IModuleAPI_YSInspectorDeactivate(ByVal Inspector As Inspector) As Integer Implements IModuleAPI.YSInspectorDeactivate

	End Function
#Enable Warning IDE0060 ' Remove unused parameter

#Disable Warning IDE0060 ' Remove unused parameter
	Private Function IModuleAPI_YSButtonAction(ByRef buttonId As Integer, ByRef CancelDefault As Boolean) As Integer Implements IModuleAPI.YSButtonAction

	End Function
#Enable Warning IDE0060 ' Remove unused parameter

#Disable Warning IDE0060 ' Remove unused parameter
	Private Function IModuleAPI_YSMenuAction(ByRef menuId As Integer, ByRef CancelDefault As Boolean) As Integer Implements IModuleAPI.YSMenuAction

	End Function
#Enable Warning IDE0060 ' Remove unused parameter

#Disable Warning IDE0060 ' Remove unused parameter
	Private Function IModuleAPI_YSHotkeyAction(ByRef theHotkey As HookLibrary.KeyStroke) As Integer Implements IModuleAPI.YSHotkeyAction

	End Function
#Enable Warning IDE0060 ' Remove unused parameter

#Disable Warning IDE0060 ' Remove unused parameter
	''' <summary>
	''' Handles only PreSave; any other selector returns with Cancel False. Setting Cancel True
	''' makes the host stop the save, and this happens only when the user answers No.
	''' </summary>
	Private Function IModuleAPI_YSItemEvent(ByRef eventSelector As EventSelectors.EventSelectorType, ByRef item As Object, ByRef Cancel As Boolean, ByRef itemParentEntryId As String, ByRef itemParentFolderId As String) As Integer Implements IModuleAPI.YSItemEvent
		Dim olEmail As RDOMail
		Dim myKeywords As CKeywords
		Dim msg As String
		Dim underTest As String
		Dim result As MsgBoxResult
		Dim keyword As String
		Dim keywordCount As Integer
		Dim alwaysPrompt As Integer
		Dim keywordList As String
		Dim attachmentCount As Integer
		Dim acceptableAttachments As Integer
		Dim realAttachments As CRealAttachments
		Dim olApp As Application
		Dim thisPhraseHits As Integer
		Dim totalHits As Integer
		Dim encryptedOrSigned As Boolean
		Dim olDecryptedEmail As RDOEncryptedMessage
		Dim theEntryId As String
		Dim formBlankSubject As frmYesNoBlankSubject
		Dim reason As String
		Dim exceptionsList As String


		On Error GoTo localError

		Cancel = False

		If eventSelector = EventSelectors.EventSelectorType.SES_PreSave Then

			Dim wantBlankSubjectWarning As Integer

			' The string default "0" converts to Integer 0, so the blank-subject warning is off
			' until the value is set nonzero.
			wantBlankSubjectWarning = GetSetting(CYSUtil.YSUtil_GetAppTitle(), m_section, m_prefBlankSubjectWarningWanted, "0")
			If wantBlankSubjectWarning Then

				Dim strSubject As String
				Dim tryAgain As MsgBoxResult

				Err.Clear()
				' Subject is read under Resume Next so that an item without a Subject does not
				' jump to localError.
				On Error Resume Next
				strSubject = item.Subject
				On Error GoTo localError

				If Err.Number = 0 Then
					' Trim makes a whitespace-only subject, such as "   ", count as blank.
					If Trim(strSubject) = "" Then

						formBlankSubject = New frmYesNoBlankSubject

						formBlankSubject.ShowDialog()
						tryAgain = formBlankSubject.result

						' Only an explicit No cancels; any other dialog result lets the save go
						' on.
						If tryAgain = vbNo Then
							Cancel = True
						Else
							Cancel = False
						End If

						formBlankSubject = Nothing

					End If
				End If

			End If

			' Once the blank-subject prompt has cancelled, no attachment check runs.
			If (Not (Cancel)) Then
				If (CYSUtil.OutlookTypeName(item) = "TaskRequestAcceptItem" Or _
				   CYSUtil.OutlookTypeName(item) = "TaskRequestDeclineItem" Or _
				   CYSUtil.OutlookTypeName(item) = "TaskRequestItem" Or _
				   CYSUtil.OutlookTypeName(item) = "TaskRequestUpdateItem") Then
					Exit Function
				End If

				' Submitted is read under Resume Next, as contacts, appointments and tasks have
				' none; such an item counts as not submitted.
				Dim itemSubmitted As Boolean
				On Error Resume Next
				itemSubmitted = item.Submitted
				On Error GoTo localError
				' Items already submitted for sending are left alone.
				If itemSubmitted = True Then
					Exit Function
				End If

				If (CYSUtil.OutlookTypeName(item) = "MailItem" Or CYSUtil.OutlookTypeName(item) = "PostItem" Or _
					   CYSUtil.OutlookTypeName(item) = "MeetingItem" Or _
					   CYSUtil.OutlookTypeName(item) = "ReportItem" Or _
					   CYSUtil.OutlookTypeName(item) = "TaskRequestAcceptItem" Or _
					   CYSUtil.OutlookTypeName(item) = "TaskRequestDeclineItem" Or _
					   CYSUtil.OutlookTypeName(item) = "TaskRequestItem" Or _
					   CYSUtil.OutlookTypeName(item) = "TaskRequestUpdateItem") Then

					Dim itemWasFresh As Boolean

					itemWasFresh = True

					' Ensure item has not been saved
					Dim osApp As Microsoft.Office.Interop.Outlook.Application

					osApp = m_engine.olApp
					' When Outlook's version string starts with "15", meeting items are never
					' saved here; the decision is only logged.
					If (osApp.Version.StartsWith("15")) Then
						If CYSUtil.OutlookTypeName(item) = "MeetingItem" Then
							itemWasFresh = False
							msg = "Save declined for " & CYSUtil.OutlookTypeName(item) & " with subject '" & item.Subject & "'"
							WriteToLog("ProcessItem", msg)
						End If
					End If

					' Save is called only on items that Outlook reports as not yet saved.
					If item.Saved Then
						itemWasFresh = False
					End If

					' From here to the fallback lookup, failures do not raise, leaving olEmail
					' Nothing so that the fallback chain below decides.
					On Error Resume Next

					If itemWasFresh Then

						item.Save

						msg = "Calling Save on " & CYSUtil.OutlookTypeName(item) & " with subject '" & item.Subject & "'"
						WriteToLog("ProcessItem", msg)
					End If

					' The flag chooses how the Outlook item is wrapped; when it is True, the
					' decrypted message is used for reading Subject and Body.
					encryptedOrSigned = IsItSignedOrEncrypted(item)

					' Redemption rdoMail
					olEmail = m_RDOSession.GetRDOObjectFromOutlookObject(item, encryptedOrSigned)
					If (encryptedOrSigned = True) Then
						' This function says that this item needs decrypting
						' So, use the decrypted item from here on
						olDecryptedEmail = olEmail
						olEmail = Nothing
						olEmail = olDecryptedEmail.GetDecryptedMessage()
					End If
					' Fallback order: first by EntryID, then the first Drafts message with the
					' same subject. If both fail, the user is told and the save proceeds
					' uncancelled.
					If (olEmail Is Nothing) Then

						' Attempt to retrieve the item from RDO
						theEntryId = item.EntryID
						olEmail = m_RDOSession.GetMessageFromID(theEntryId)

						If olEmail Is Nothing Then
							olEmail = FindInDrafts(m_RDOSession, item.Subject)
						End If
						' Discards errors from the lookups so they do not linger in Err.
						Err.Clear()

						If olEmail Is Nothing Then
							msg = "Error occurred: Failed to obtain item."
							CYSUtil.YSUtil_MsgBox(msg, 0, "")
							Exit Function
						End If
					End If

					On Error GoTo localError

					' Load init settings
					alwaysPrompt = GetSetting(CYSUtil.YSUtil_GetAppTitle(), m_section, m_prefAlwaysPrompt, "0")

					' Always-prompt mode asks on every qualifying save and skips the attachment
					' count and keyword scan entirely.
					If alwaysPrompt Then

						Dim formAlways As frmYesNo

						formAlways = New frmYesNo()
						formAlways.ShowDialog()
						result = formAlways.result
						formAlways = Nothing

						If result = vbNo Then
							Cancel = True
						Else
							Cancel = False
						End If
					Else

						' The keyword scan runs only when counted attachments are at or below this
						' number. With the default 0, only items with no counted attachments are
						' scanned. With a setting of 1, an item with one attachment is still
						' scanned and an item with two is not.
						acceptableAttachments = GetSetting(CYSUtil.YSUtil_GetAppTitle(), m_section, m_prefNormalAttachmentCount, "0")

						' Examine for existence of normal type of attachment
						realAttachments = New CRealAttachments
						' Which attachments count is decided by CRealAttachments, using the
						' Outlook application and this section.
						realAttachments.olApp = m_engine.olApp
						realAttachments.Section = m_section

						attachmentCount = realAttachments.Count(item)

						If attachmentCount <= acceptableAttachments Then

							keywordList = GetSetting(CYSUtil.YSUtil_GetAppTitle(), m_section, m_prefKeywords, "Not Found")

							' "Not Found" means no keyword list exists, and then no prompt is
							' shown. EnsureSettings normally writes a default list.
							If keywordList <> "Not Found" Then

								myKeywords = New CKeywords
								myKeywords.KeywordList = keywordList
								' The text is lowercased so the binary InStr searches for the
								' lowercase markers below still match text in any case.
								underTest = LCase(olEmail.Subject) & " " & LCase(olEmail.Body)

								' Quoted reply history is cut off so keywords in earlier messages
								' do not count. The "-----original message" cut keeps one
								' character of the marker: a marker at position 10 keeps 10
								' characters. The "from:" cut stops just before the marker, and it
								' is tried only when the first marker is absent.
								keywordCount = InStr(1, underTest, "-----original message", CompareMethod.Binary)
								If keywordCount <> 0 Then
									underTest = Left(underTest, keywordCount)
								Else
									keywordCount = InStr(1, underTest, "from:", CompareMethod.Binary)
									If keywordCount <> 0 Then
										underTest = Left(underTest, keywordCount - 1)
									End If
								End If

								totalHits = 0
								' Each phrase is applied as a case-insensitive regular expression
								' and its match counts are summed. For example, phrases "attach"
								' and "enclosed" on "attached ... attachment" give 2 + 0 = 2.
								For keywordCount = 1 To myKeywords.PhraseCount
									keyword = myKeywords.PhraseItem(keywordCount)
									thisPhraseHits = FindRegularExpressionMatch(underTest, keyword)
									If thisPhraseHits <> 0 Then
										totalHits = totalHits + thisPhraseHits
									End If
								Next keywordCount
								myKeywords = Nothing

								' Process exceptions if any
								exceptionsList = GetSetting(CYSUtil.YSUtil_GetAppTitle(), m_section, m_prefExceptionsList, "")
								If exceptionsList <> "" Then

									myKeywords = New CKeywords
									myKeywords.KeywordListDelimiter = ";"
									myKeywords.KeywordList = exceptionsList

									' Exceptions are plain text split on ";", not regular
									' expressions. Each is counted case-insensitively by Split, else
									' by YSUtil_Compare, and its count of matches is taken off
									' totalHits.
									For keywordCount = 1 To myKeywords.PhraseCount
										keyword = myKeywords.PhraseItem(keywordCount)
										' The number of pieces from a case-insensitive Split,
										' minus one, is the occurrence count. Splitting "see
										' attached, attached" on "attached" gives 3 pieces, so
										' UBound is 2 and totalHits drops by 2.
										thisPhraseHits = UBound(Split(underTest, keyword, , CompareMethod.Text))
										If thisPhraseHits = 0 Then
											thisPhraseHits = CYSUtil.YSUtil_Compare(underTest, keyword)
										End If

										If thisPhraseHits <> 0 Then
											totalHits = totalHits - thisPhraseHits
										End If

									Next keywordCount

								End If

								' The prompt appears only if keyword hits outnumber exception
								' hits. For example, 2 keyword hits and 2 exception hits give 0,
								' so there is no prompt.
								If totalHits > 0 Then

									Dim formYes As frmYesNo

									formYes = New frmYesNo
									formYes.ShowDialog()
									result = formYes.result
									formYes = Nothing


									If result = vbNo Then
										Cancel = True
									Else
										Cancel = False
									End If
								End If

							End If

						End If

					End If

					olEmail = Nothing
					realAttachments = Nothing
					olApp = Nothing

				End If

			End If

		End If

		Exit Function

' Any error shows a message and returns. Cancel keeps whatever value it had at that point, which
' is False unless a prompt has already set it.
localError:
		reason = "Error occurred.  Reason: " & Err.Description
		CYSUtil.YSUtil_MsgBox(reason, 0, "AttachForgetMeNot.YSItemEvent")

	End Function
#Enable Warning IDE0060 ' Remove unused parameter

	''' <summary>
	''' Returns True when the lowercased message class is one of four secure classes. Otherwise, for
	''' mail and post items, and for RDO objects, the result follows bit one of the flag property: a
	''' value of 3 logs encrypted and returns True, while 1 logs encrypted but returns False. On
	''' error the default False is returned.
	''' </summary>
	Private Function IsItSignedOrEncrypted(ByVal olEmail As Object) As Boolean

		On Error GoTo localError

		Dim messageClass As String
		Dim msg As String
		Dim isSigned As Boolean

		messageClass = olEmail.MessageClass
		messageClass = messageClass.ToLower

		If messageClass = "ipm.note.smime.multipartsigned" Then
			isSigned = True
		Else
			If messageClass = "ipm.note.secure.sign" Then
				isSigned = True
			Else
				If messageClass = "ipm.note.secure" Then
					isSigned = True
				Else
					If messageClass = "ipm.note.smime" Then
						isSigned = True
					Else
						isSigned = False
					End If
				End If
			End If
		End If

		msg = "MessageClass: " & messageClass & "; Signed: " & isSigned
		WriteToLog("SignedOrEncrypted", msg)

		' Mail and post items already marked by message class skip the property read.
		If (CYSUtil.OutlookTypeName(olEmail) = "MailItem" Or CYSUtil.OutlookTypeName(olEmail) = "PostItem") Then

			If isSigned = False Then

				Dim olProperty As PropertyAccessor
				Dim propertyVal As Long

				olProperty = olEmail.PropertyAccessor
				propertyVal = olProperty.GetProperty("http://schemas.microsoft.com/mapi/proptag/0x6E010003")

				msg = "Original flag value is: " & propertyVal
				WriteToLog("IsItSigned", msg)
				' bit zero is encrypted
				' bit one is signed

				If propertyVal And 1 Then
					msg = "Encrypted: True"
					WriteToLog("IsItSigned", msg)
				Else
					' Not encrypted;
				End If

				If propertyVal And 2 Then
					msg = "Signed: True"
					WriteToLog("IsItSigned", msg)
					isSigned = True
				Else
					msg = "Signed: False"
					WriteToLog("IsItSigned", msg)
					isSigned = False
				End If

				' Releases the PropertyAccessor COM object right away rather than waiting for
				' garbage collection.
				CYSUtil.YSUtil_DestroyComObject(olProperty)
				olProperty = Nothing

			End If
		Else
			' Redemption objects are recognised by a type name starting with "RDO" and read the
			' same property through Fields.
			If CYSUtil.OutlookTypeName(olEmail).StartsWith("RDO") Then

				Dim propertyVal As Long

				propertyVal = olEmail.Fields("http://schemas.microsoft.com/mapi/proptag/0x6E010003")
				msg = "Original flag value is: " & propertyVal
				WriteToLog("IsItSignedRDO", msg)
				' bit zero is encrypted
				' bit one is signed

				If propertyVal And 1 Then
					msg = "Encrypted: True"
					WriteToLog("IsItSignedRDO", msg)
				Else
					' Not encrypted;
				End If

				If propertyVal And 2 Then
					msg = "Signed: True"
					WriteToLog("IsItSignedRDO", msg)
					isSigned = True
				Else
					msg = "Signed: False"
					WriteToLog("IsItSignedRDO", msg)
					isSigned = False
				End If

			End If
		End If

		Return (isSigned)
localError:

		msg = "Error occurred.  Reason: " & Err.Description
		CYSUtil.YSUtil_MsgBox(msg, vbOK, "AttachForgetMeNot.IsItSignedOrEncrypted")

	End Function

	''' <summary>
	''' Returns the number of case-insensitive matches of pattern in findIn, or 0 when findIn is
	''' empty or nothing matches. For example, "attach(ment)?" on "attachment attached" gives 2. An
	''' empty pattern shows a message and returns 0. A pattern the Regex constructor rejects goes to
	''' localError, which shows two messages and falls back to YSUtil_Compare.
	''' </summary>
	Private Function FindRegularExpressionMatch(ByRef findIn As String, ByRef pattern As String) As Integer

		On Error GoTo localError

		FindRegularExpressionMatch = 0
		' If possible, validate the reg expression pattern
		Dim myRegExp As Regex
		Dim collection As MatchCollection
		Dim reason As String
		Dim compareCount As Integer

		If findIn <> "" Then
			If pattern <> "" Then

				myRegExp = New Regex(pattern, RegexOptions.IgnoreCase)

				If myRegExp.IsMatch(findIn) Then

					collection = Regex.Matches(findIn, pattern, RegexOptions.IgnoreCase)
					Return (collection.Count)

				End If
			Else

				reason = "Error occurred.  Reason: " & "No pattern specified."
				CYSUtil.YSUtil_MsgBox(reason, vbOK, "AttachForgetMeNot.FindRegularExpressionMatch")
			End If
		End If

		' Returns the 0 set at the top, since the match path has already returned when there were
		' matches.
		Return (FindRegularExpressionMatch)
localError:

		reason = "Error occurred.  Reason: " & Err.Description
		CYSUtil.YSUtil_MsgBox(reason, vbOK, "AttachForgetMeNot.FindRegularExpressionMatch")
		Err.Clear()
		reason = "Continuing..."
		CYSUtil.YSUtil_MsgBox(reason, vbOK, "AttachForgetMeNot.FindRegularExpressionMatch")

		compareCount = CYSUtil.YSUtil_Compare(findIn, pattern)
		Return compareCount

	End Function

	''' <summary>
	''' Seeds AlwaysPrompt as "0" and Keywords from language entries 11 to 20 only when they are
	''' absent, so existing user values are never overwritten. The other preferences are not seeded
	''' and rely on their read-time defaults.
	''' </summary>
	Private Sub EnsureSettings()

		' It may not be the desired arrangement, but in case
		' something goes wrong, the user at least has
		' a setting to fix it
		On Error GoTo localError
		Dim setting As String

		setting = GetSetting(CYSUtil.YSUtil_GetAppTitle(), m_section, m_prefAlwaysPrompt, "Not Found")

		If setting = "Not Found" Then
			SaveSetting(CYSUtil.YSUtil_GetAppTitle(), m_section, m_prefAlwaysPrompt, "0")
		End If

		setting = GetSetting(CYSUtil.YSUtil_GetAppTitle(), m_section, m_prefKeywords, "Not Found")

		If setting = "Not Found" Then
			' The ten default phrases are stored joined by CRLF for CKeywords to split.
			SaveSetting(CYSUtil.YSUtil_GetAppTitle(), m_section, m_prefKeywords, _
			CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 11) & _
			vbCrLf & CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 12) & _
			vbCrLf & CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 13) & _
			vbCrLf & CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 14) & _
			vbCrLf & CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 15) & _
			vbCrLf & CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 16) & _
			vbCrLf & CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 17) & _
			vbCrLf & CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 18) & _
			vbCrLf & CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 19) & _
			vbCrLf & CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 20))

		End If
		Return


localError:
		Dim reason As String
		reason = "Error occurred in EnsureSettings " & " Reason: " & Err.Description
		CYSUtil.YSUtil_MsgBox(reason, 0, "AttachForgetMeNot.EnsureSettings")
	End Sub

	''' <summary>
	''' Returns the first message of the Drafts folder whose Subject equals subject, else Nothing.
	''' </summary>
	Private Function FindInDrafts(ByVal session As RDOSession, ByVal subject As String) As RDOMail
		Const olFolderDrafts As Integer = 16
		Dim draft As RDOMail

		' Scans Drafts in enumeration order and stops at the first subject match, so among several
		' drafts with the same subject the earliest enumerated one wins.
		For Each draft In session.GetDefaultFolder(olFolderDrafts).Items
			If draft.Subject = subject Then
				Return draft
			End If
		Next draft
		Return Nothing
	End Function

	Private Sub WriteToLog(ByRef functionName As String, ByRef msg As String)
		' Logging goes through the engine with this module as the source, so it needs m_engine to
		' be set.
		m_engine.WriteToLog(Me, functionName, msg)
	End Sub
End Class
