''' <summary>
''' The checks that the module makes when PreSave is fired for a mail.
''' </summary>
Public Class ItemEventTests

	''' <summary>
	''' Content id property that CRealAttachments reads: an attachment carrying it, when HTMLBody
	''' references it as "cid:logo", counts as no real attachment.
	''' </summary>
	Private Const PR_ATTACH_CONTENT_ID As String = "http://schemas.microsoft.com/mapi/proptag/0x3712001F"
	Private Const SecurityFlags As String = "http://schemas.microsoft.com/mapi/proptag/0x6E010003"

	<Theory>
	<InlineData("cmdNo", True)>
	<InlineData("cmdYes", False)>
	Public Sub KeywordWithoutAttachmentAsksAndNoCancels(ByVal answer As String, ByVal cancel As Boolean)
		' With no arguments, the section is emptied so the module's defaults apply; "attached"
		' holds the default keyword "attach".
		ResetSettings()
		Dim run As New Run("Report", "Please see the attached report")

		' Send clicks the named button on each question: cmdNo cancels the send, cmdYes lets it
		' go.
		Assert.Equal(cancel, run.Send(answer))
		Assert.Contains("Missing Attachment?", run.Dialogs)
	End Sub

	<Fact>
	Public Sub RealAttachmentBeyondNormalCountMeansNoQuestion()
		ResetSettings()
		Dim run As New Run("Report", "Please see the attached report")
		' This attachment has no content id, so GetProperty raises, IsInBody gives False and Count
		' gives 1, enough to pass unasked.
		run.Mail.Attachments.Add("report.pdf")

		Assert.False(run.Send())
		Assert.Empty(run.Dialogs)
	End Sub

	<Fact>
	Public Sub PictureInsideBodyIsNoAttachment()
		ResetSettings()
		Dim run As New Run("Report", "Please see the attached report")
		run.Mail.Attachments.Add("logo.png").PropertyAccessor.SetProperty(PR_ATTACH_CONTENT_ID, "logo")
		run.Mail.HTMLBody = run.Mail.HTMLBody & "<img src=""cid:logo"">"

		' The picture leaves 0 real attachments, so the question still opens and the default
		' answer cmdNo cancels.
		Assert.True(run.Send())
		Assert.Contains("Missing Attachment?", run.Dialogs)
	End Sub

	<Fact>
	Public Sub OneAttachmentIsStillScannedWithNormalCountOne()
		' One real attachment is not beyond a normal count of 1, so the keyword scan still runs.
		ResetSettings("NormalAttachmentCount=1")
		Dim run As New Run("Report", "Please see the attached report")
		run.Mail.Attachments.Add("signature.txt")

		Assert.True(run.Send())
		Assert.Contains("Missing Attachment?", run.Dialogs)
	End Sub

	<Theory>
	<InlineData("-----Original Message-----")>
	<InlineData("From: Bob")>
	Public Sub QuotedTextIsNotScanned(ByVal marker As String)
		ResetSettings()
		' Text below the marker line is quoted and skipped; only "Thanks." is scanned, and it has
		' no keyword.
		Dim run As New Run("Re: Report", "Thanks." & vbCrLf & marker & vbCrLf & "Please see the attached report")

		Assert.False(run.Send())
		Assert.Empty(run.Dialogs)
	End Sub

	<Theory>
	<InlineData("attached report", "Please see the attached report", False)>
	<InlineData("attached list", "The attached report covers May. See the attached list of names as well.", True)>
	Public Sub ExceptionPhraseTakesAwayItsHits(ByVal exception As String, ByVal body As String, ByVal asks As Boolean)
		' Phrases are split on ";". Row two: "attach" hits twice and "attached list" takes one
		' away, leaving 1, so it asks; row one: 1 - 1 = 0.
		ResetSettings("ExceptionsList=regards;" & exception)
		Dim run As New Run("Report", body)

		Assert.Equal(asks, run.Send())
		Assert.Equal(asks, run.Dialogs.Contains("Missing Attachment?"))
	End Sub

	<Fact>
	Public Sub InvalidKeywordIsCountedAfterTwoMessageBoxes()
		' "attach(" is not a valid regular expression; two message boxes are expected before the
		' keyword still counts as a hit.
		ResetSettings("Keywords=attach(")
		Dim run As New Run("Report", "Please see attach(ed report")

		Assert.True(run.Send())
		Assert.Equal({"AttachForgetMeNot.FindRegularExpressionMatch", "AttachForgetMeNot.FindRegularExpressionMatch"}, run.Dialogs.Take(2))
		Assert.Contains("Missing Attachment?", run.Dialogs)
	End Sub

	<Fact>
	Public Sub AlwaysPromptAsksWithoutKeyword()
		ResetSettings("AlwaysPrompt=1")
		' Neither subject nor body holds a keyword; AlwaysPrompt=1 alone brings the question.
		Dim run As New Run("Lunch", "Noon at the usual place?")

		Assert.True(run.Send())
		Assert.Contains("Missing Attachment?", run.Dialogs)
	End Sub

	<Fact>
	Public Sub BlankSubjectAsksAndNoSkipsTheAttachmentCheck()
		ResetSettings("BlankSubjectWarningWanted=1")
		' A subject of one space counts as blank; cmdNo on that question cancels before the
		' attachment question opens.
		Dim run As New Run(" ", "Please see the attached report")

		Assert.True(run.Send())
		Assert.Contains("Missing Subject?", run.Dialogs)
		Assert.DoesNotContain("Missing Attachment?", run.Dialogs)
	End Sub

	<Theory>
	<InlineData("IPM.Note.SMIME.MultipartSigned", 0)>
	<InlineData("IPM.Note", 2)>
	Public Sub SignedMailIsScannedThroughItsDecryptedCopy(ByVal messageClass As String, ByVal flags As Integer)
		' Row one marks signing by message class with flags 0, row two by flags 2 with a plain
		' class; the log line needs LogFileWanted=1, which YSStartup sets.
		ResetSettings()
		Dim run As New Run("Report", "Please see the attached report")
		run.Mail.MessageClass = messageClass
		run.Mail.PropertyAccessor.SetProperty(SecurityFlags, flags)

		Assert.True(run.Send())
		Assert.Contains("Missing Attachment?", run.Dialogs)
		Assert.Contains("Signed: True", File.ReadAllText(LogFile))
	End Sub

	<Fact>
	Public Sub SubmittedItemPassesWithoutQuestion()
		ResetSettings()
		Dim run As New Run("Report", "Please see the attached report")
		' A submitted item is already on its way and passes unasked.
		run.Mail.Submitted = True

		Assert.False(run.Send())
		Assert.Empty(run.Dialogs)
	End Sub

	''' <summary>
	''' A saved item without a Submitted member, as a contact is.
	''' </summary>
	Public Class ContactItem
	End Class

	<Fact>
	Public Sub ContactSavesWithoutErrorBox()
		ResetSettings()
		Dim run As New Run("Report", "Please see the attached report")

		' ContactItem has no Submitted, Subject or Body; no cancel and no dialog, not even an
		' error box.
		Assert.False(run.Send(item:=New ContactItem))
		Assert.Empty(run.Dialogs)
	End Sub
End Class
