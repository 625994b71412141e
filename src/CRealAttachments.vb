Imports Microsoft.Office.Interop.Outlook

''' <summary>
''' Counts an item's real attachments. A picture inside the body, whose content id the HTMLBody
''' references as "cid:id", does not count.
''' </summary>
Public Class CRealAttachments

	Private Const PR_ATTACH_CONTENT_ID As String = "http://schemas.microsoft.com/mapi/proptag/0x3712001F"

	Public Property olApp As Application
	Public Property Section As String

	Public Function Count(ByVal item As Object) As Integer
		Dim index As Integer
		Dim htmlBody As String

		Count = 0
		htmlBody = item.HTMLBody
		For index = 1 To item.Attachments.Count
			If Not IsInBody(item.Attachments.Item(index), htmlBody) Then
				Count = Count + 1
			End If
		Next index
	End Function

	''' <summary>
	''' An attachment without a content id raises an error on GetProperty, and counts.
	''' </summary>
	Private Function IsInBody(ByVal attachment As Object, ByVal htmlBody As String) As Boolean
		On Error GoTo notInBody
		Dim contentId As String

		contentId = attachment.PropertyAccessor.GetProperty(PR_ATTACH_CONTENT_ID)
		Return contentId <> "" And InStr(1, htmlBody, "cid:" & contentId, CompareMethod.Text) <> 0

notInBody:
		Return False
	End Function
End Class
