' Stand-in for Microsoft.Office.Interop.Outlook, the mail client (a host program that no package
' serves here). A plain stand-in: mail items with their attachments and MAPI properties, and a
' mailbox whose Drafts folder takes the items that are saved.
Namespace Global.Microsoft.Office.Interop.Outlook

	Public Class Application

		Private ReadOnly m_namespace As New [NameSpace]

		Public ReadOnly Property Version As String = "16.0.0.0"

		Public Function GetNamespace(ByVal Type As String) As [NameSpace]
			Return m_namespace
		End Function

		''' <summary>
		''' Makes a new mail item (olMailItem = 0), the only kind of item here.
		''' </summary>
		Public Function CreateItem(ByVal ItemType As Integer) As Object
			Return New MailItem(m_namespace.MAPIOBJECT)
		End Function
	End Class

	Public Class [NameSpace]

		''' <summary>
		''' The mailbox that a Redemption session binds to: its Drafts folder, which holds the
		''' saved items.
		''' </summary>
		Public ReadOnly Property MAPIOBJECT As New List(Of MailItem)
	End Class

	Public Class Explorer
	End Class

	Public Class Inspector
	End Class

	Public Class MailItem

		Private ReadOnly m_drafts As List(Of MailItem)

		Friend Sub New(ByVal drafts As List(Of MailItem))
			m_drafts = drafts
			' The security flags: bit zero is encrypted, bit one is signed.
			PropertyAccessor.SetProperty("http://schemas.microsoft.com/mapi/proptag/0x6E010003", 0)
		End Sub

		Public Property Subject As String = ""
		Public Property Body As String = ""
		Public Property HTMLBody As String = ""
		Public Property MessageClass As String = "IPM.Note"
		Public Property Submitted As Boolean
		Public ReadOnly Property Saved As Boolean
		Public ReadOnly Property EntryID As String = ""
		Public ReadOnly Property Attachments As New Attachments
		Public ReadOnly Property PropertyAccessor As New PropertyAccessor

		''' <summary>
		''' Gives the item an EntryID, marks it Saved and puts it in the Drafts.
		''' </summary>
		Public Sub Save()
			If _EntryID = "" Then
				_EntryID = Guid.NewGuid().ToString("N").ToUpper()
				m_drafts.Add(Me)
			End If
			_Saved = True
		End Sub
	End Class

	Public Class Attachments

		Private ReadOnly m_attachments As New List(Of Attachment)

		Public ReadOnly Property Count As Integer
			Get
				Return m_attachments.Count
			End Get
		End Property

		''' <summary>
		''' Counted from 1.
		''' </summary>
		Public Function Item(ByVal Index As Integer) As Attachment
			Return m_attachments(Index - 1)
		End Function

		Public Function Add(ByVal Source As Object) As Attachment
			Add = New Attachment
			m_attachments.Add(Add)
		End Function
	End Class

	Public Class Attachment
		Public ReadOnly Property PropertyAccessor As New PropertyAccessor
	End Class

	Public Class PropertyAccessor

		Private ReadOnly m_values As New Dictionary(Of String, Object)

		''' <summary>
		''' Raises an error for a property that the object lacks, as the client does.
		''' </summary>
		Public Function GetProperty(ByVal SchemaName As String) As Object
			Return m_values(SchemaName)
		End Function

		Public Sub SetProperty(ByVal SchemaName As String, ByVal Value As Object)
			m_values(SchemaName) = Value
		End Sub
	End Class
End Namespace
