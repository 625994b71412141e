' Stand-in for Redemption, a MAPI library that no package serves here: a session bound to the mail
' client's mailbox, and the messages that the module reads through it.
Imports Microsoft.Office.Interop.Outlook

Namespace Global.Redemption

	<System.Runtime.InteropServices.ProgId("SSOutlook.SSRDOSession")>
	Public Class RDOSession

		''' <summary>
		''' The client's NameSpace.MAPIOBJECT: the mailbox's Drafts folder.
		''' </summary>
		Public Property MAPIOBJECT As Object

		''' <summary>
		''' An RDOMail over the item. When asEncrypted, an RDOEncryptedMessage whose own body stays
		''' wrapped and which holds the clear text.
		''' </summary>
		Public Function GetRDOObjectFromOutlookObject(ByVal item As Object, ByVal asEncrypted As Boolean) As RDOMail
			Dim mail As New RDOMail With {.Subject = item.Subject, .Body = item.Body}

			If asEncrypted Then
				Return New RDOEncryptedMessage With {.Subject = item.Subject, .ClearText = mail}
			End If
			Return mail
		End Function

		Public Function GetMessageFromID(ByVal EntryID As String) As RDOMail
			Dim item As MailItem

			For Each item In MAPIOBJECT
				If item.EntryID = EntryID Then
					Return GetRDOObjectFromOutlookObject(item, False)
				End If
			Next item
			Throw New System.Runtime.InteropServices.COMException("MAPI_E_NOT_FOUND")
		End Function

		''' <summary>
		''' The Drafts folder (olFolderDrafts = 16), the only folder of the mailbox here.
		''' </summary>
		Public Function GetDefaultFolder(ByVal FolderType As Integer) As RDOFolder
			Dim drafts As New RDOFolder
			Dim item As MailItem

			For Each item In MAPIOBJECT
				drafts.Items.Add(GetRDOObjectFromOutlookObject(item, False))
			Next item
			Return drafts
		End Function
	End Class

	Public Class RDOMail
		Public Property Subject As String
		Public Property Body As String
	End Class

	Public Class RDOEncryptedMessage
		Inherits RDOMail

		Friend Property ClearText As RDOMail

		Public Function GetDecryptedMessage() As RDOMail
			Return ClearText
		End Function
	End Class

	Public Class RDOFolder
		Public ReadOnly Property Items As New List(Of RDOMail)
	End Class
End Namespace
