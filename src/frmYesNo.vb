''' <summary>
''' A Yes/No prompt about sending with attachments, whose label and button texts come from a shared
''' language-string lookup and whose answer is exposed through result. Load sets the default answer,
''' fills the texts, then raises the window; each button records its answer and closes the form.
''' </summary>
Friend Class frmYesNo
	Inherits System.Windows.Forms.Form

	Private Const m_section As String = "AttachForgetMeNot"

	''' <summary>
	''' Stays No unless cmdYes is clicked, so closing the window any other way reads as No.
	''' </summary>
	Private m_result As MsgBoxResult
	Private m_langStrings As Collection

    Private Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As Integer) As Integer
    Private Declare Function GetForegroundWindow Lib "user32" () As IntPtr
    Private Declare Function GetActiveWindow Lib "user32" () As IntPtr
    Private Declare Function SetParent Lib "user32" (ByVal childHwnd As IntPtr, ByVal newParentHwnd As IntPtr) As IntPtr

	Private Sub cmdNo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNo.Click
		m_result = MsgBoxResult.No
		Me.Close()
	End Sub

	Private Sub cmdYes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdYes.Click
		m_result = MsgBoxResult.Yes
		Me.Close()
	End Sub

	Private Sub frmYesNo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo ErrorHandler
		' Set before anything that can fail, so an error later in Load still leaves the answer as
		' No.
		m_result = MsgBoxResult.No

		' Must run before SetControlsWithLocalStrings, which reads the texts from m_langStrings by
		' key.
		ElnetoShared.CYSUtil.YSUtil_LoadLanguageStrings(m_langStrings, m_section)
		SetControlsWithLocalStrings()

		' Handle.ToInt32 fits the Integer parameter of this declaration; the return value is
		' ignored.
		SetForegroundWindow(Me.Handle.ToInt32)
		Exit Sub
' A failure in Load reports its description and lets the form keep loading with the No default.
ErrorHandler:
		ElnetoShared.CYSUtil.YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "AttachForgetMeNot.frmYesNo")
	End Sub

	Public ReadOnly Property result() As MsgBoxResult
		Get
			result = m_result
		End Get
	End Property

	Private Sub SetControlsWithLocalStrings()
		' Keys are strings looked up in the loaded section; keys 9 and 10 are the same ones
		' frmYesNoBlankSubject uses for its buttons.
		lblAttachmentWarning.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "7")
		lblSendAnyway.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "8")
		cmdYes.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "9")
		cmdNo.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, "10")
	End Sub
End Class
