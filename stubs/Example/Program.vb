' The start: does the engine's part for one mail composed from the command line, so that the
' module runs without its host.
' Usage: Example SUBJECT BODY [ATTACHMENT | cid:NAME | --class MESSAGECLASS] ...
Imports ElnetoInterfaceEngine
Imports Microsoft.Office.Interop.Outlook

Module Program

	Private Const PR_ATTACH_CONTENT_ID As String = "http://schemas.microsoft.com/mapi/proptag/0x3712001F"

	Sub Main(ByVal args() As String)
		Dim olApp As New Application
		Dim engine As New CInterfaceEngine(olApp)
		Dim addIn As IModuleAPI = CreateObject("CAttachForgetMeNot_NET.CAttachForgetMeNot")
		Dim mail As MailItem = olApp.CreateItem(0)
		Dim index As Integer

		Console.WriteLine(addIn.FriendlyName & " " & addIn.Version & ", Key " & addIn.Key & ", RegistryName " & addIn.RegistryName)
		addIn.YSStartup(engine)
		addIn.YSExplorerOpen(New Explorer)

		mail.Subject = args(0)
		mail.Body = args(1)
		mail.HTMLBody = args(1)
		For index = 2 To args.Length - 1
			If args(index) = "--class" Then
				index = index + 1
				mail.MessageClass = args(index)
			ElseIf args(index).StartsWith("cid:") Then
				' A picture inside the body: its content id, which HTMLBody references.
				mail.Attachments.Add(Mid(args(index), 5)).PropertyAccessor.SetProperty(PR_ATTACH_CONTENT_ID, Mid(args(index), 5))
				mail.HTMLBody = mail.HTMLBody & "<img src=""" & args(index) & """>"
			Else
				mail.Attachments.Add(args(index))
			End If
		Next index

		addIn.YSInspectorOpen(New Inspector)
		If engine.YSFireItemEvent(EventSelectors.EventSelectorType.SES_PreSave, mail) Then
			Console.WriteLine("The send is cancelled.")
		Else
			Console.WriteLine("The send goes ahead.")
		End If
		addIn.YSShutdown()
	End Sub
End Module
