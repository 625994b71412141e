' Does the engine's part for the tests, and answers the module's dialogs in-process.
Imports ElnetoInterfaceEngine
Imports Microsoft.Office.Interop.Outlook

' The settings are shared by all tests.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Host

	Friend ReadOnly AppTitle As String = ElnetoShared.CYSUtil.YSUtil_GetAppTitle()
	Friend Const Section As String = "AttachForgetMeNot"
	Friend ReadOnly LogFile As String = Path.Combine(Path.GetTempPath(), AppTitle & ".log")

	''' <summary>
	''' Leaves the module's section with only the settings given, each as "name=value", and
	''' starts a new log.
	''' </summary>
	Friend Sub ResetSettings(ByVal ParamArray settings() As String)
		Dim setting As String

		Try
			DeleteSetting(AppTitle, Section)
		Catch
		End Try
		For Each setting In settings
			SaveSetting(AppTitle, Section, Split(setting, "=")(0), Split(setting, "=")(1))
		Next setting
		File.Delete(LogFile)
	End Sub

	''' <summary>
	''' The module made by its ProgId and opened by the engine, with one mail in an inspector.
	''' </summary>
	Friend Class Run

		Public ReadOnly Mail As MailItem
		''' <summary>
		''' The titles of the dialogs and message boxes that opened, in order.
		''' </summary>
		Public ReadOnly Dialogs As New List(Of String)
		Private ReadOnly m_engine As CInterfaceEngine

		Public Sub New(ByVal subject As String, ByVal body As String)
			Dim olApp As New Application
			Dim addIn As IModuleAPI = CreateObject("CAttachForgetMeNot_NET.CAttachForgetMeNot")

			m_engine = New CInterfaceEngine(olApp)
			addIn.YSStartup(m_engine)
			addIn.YSExplorerOpen(New Explorer)
			addIn.YSInspectorOpen(New Inspector)
			Mail = olApp.CreateItem(0)
			Mail.Subject = subject
			Mail.Body = body
			Mail.HTMLBody = body
		End Sub

		''' <summary>
		''' Fires PreSave as the client does when the mail (or item) is sent, and returns Cancel.
		''' Each question is answered with the button named answer; each message box is closed.
		''' </summary>
		Public Function Send(Optional ByVal answer As String = "cmdNo", Optional ByVal item As Object = Nothing) As Boolean
			Using timer As New System.Windows.Forms.Timer With {.Interval = 100}
				AddHandler timer.Tick, Sub() AnswerTopDialog(answer)
				timer.Start()
				Return m_engine.YSFireItemEvent(EventSelectors.EventSelectorType.SES_PreSave, If(item, Mail))
			End Using
		End Function

		Private Sub AnswerTopDialog(ByVal buttonName As String)
			Dim forms As System.Windows.Forms.FormCollection = System.Windows.Forms.Application.OpenForms
			Dim dialog As System.Windows.Forms.Form
			Dim buttons() As System.Windows.Forms.Control

			If forms.Count = 0 Then Exit Sub
			dialog = forms(forms.Count - 1)
			If Not dialog.Visible Then Exit Sub
			Dialogs.Add(dialog.Text)
			buttons = dialog.Controls.Find(buttonName, False)
			If buttons.Length > 0 Then
				CType(buttons(0), System.Windows.Forms.Button).PerformClick()
			Else
				dialog.Close()
			End If
		End Sub
	End Class
End Module
