' Stand-in for ElnetoInterfaceEngine, the mail engine that hosts modules inside the mail client.
' A plain stand-in: it keeps the client's Application, records item event subscriptions, fires an
' item event to the modules subscribed to it, and writes their log lines.
Imports Microsoft.Office.Interop.Outlook

Namespace Global.ElnetoInterfaceEngine

	Public Interface IModuleAPI
		ReadOnly Property Key As String
		ReadOnly Property RegistryName As String
		ReadOnly Property FriendlyName As String
		ReadOnly Property User As String
		ReadOnly Property Version As String
		Function YSStartup(ByRef Engine As Object) As Integer
		Function YSShutdown() As Integer
		Function YSSendMessage(ByRef theMessage As String) As String
		Function YSExplorerOpen(ByVal Explorer As Explorer) As Integer
		Function YSExplorerClose(ByVal Explorer As Explorer) As Integer
		Function YSExplorerActivate(ByVal Explorer As Explorer) As Integer
		Function YSExplorerDeactivate(ByVal Explorer As Explorer) As Integer
		Function YSInspectorOpen(ByVal Inspector As Inspector) As Integer
		Function YSInspectorClose(ByVal Inspector As Inspector) As Integer
		Function YSInspectorActivate(ByVal Inspector As Inspector) As Integer
		Function YSInspectorDeactivate(ByVal Inspector As Inspector) As Integer
		Function YSButtonAction(ByRef buttonId As Integer, ByRef CancelDefault As Boolean) As Integer
		Function YSMenuAction(ByRef menuId As Integer, ByRef CancelDefault As Boolean) As Integer
		Function YSHotkeyAction(ByRef theHotkey As HookLibrary.KeyStroke) As Integer
		Function YSItemEvent(ByRef eventSelector As EventSelectors.EventSelectorType, ByRef item As Object, ByRef Cancel As Boolean, ByRef itemParentEntryId As String, ByRef itemParentFolderId As String) As Integer
	End Interface

	Public Class EventSelectors
		Public Enum EventSelectorType
			SES_PreSave
		End Enum
	End Class

	Public Class CInterfaceEngine

		Private ReadOnly m_subscriptions As New List(Of KeyValuePair(Of IModuleAPI, EventSelectors.EventSelectorType))

		Public Sub New(ByVal application As Application)
			olApp = application
		End Sub

		''' <summary>
		''' The client's Application.
		''' </summary>
		Public ReadOnly Property olApp As Application

		Public Sub YSSubscribeToItemEvent(ByVal addIn As IModuleAPI, ByVal selector As EventSelectors.EventSelectorType, ByVal parentEntryId As String, ByVal parentFolderId As String)
			m_subscriptions.Add(New KeyValuePair(Of IModuleAPI, EventSelectors.EventSelectorType)(addIn, selector))
		End Sub

		''' <summary>
		''' Fires an item event to each module subscribed to selector, as the client does, and
		''' returns Cancel: True as soon as one module cancels.
		''' </summary>
		Public Function YSFireItemEvent(ByVal selector As EventSelectors.EventSelectorType, ByVal item As Object) As Boolean
			Dim subscription As KeyValuePair(Of IModuleAPI, EventSelectors.EventSelectorType)
			Dim cancel As Boolean

			For Each subscription In m_subscriptions
				If subscription.Value = selector Then
					subscription.Key.YSItemEvent(selector, item, cancel, "", "")
					If cancel Then Return True
				End If
			Next subscription
			Return False
		End Function

		Public Sub WriteToLog(ByVal addIn As IModuleAPI, ByVal functionName As String, ByVal msg As String)
			Dim aLog As New ElnetoShared.CLog

			aLog.SaveMessage(addIn.RegistryName, functionName, msg, False)
		End Sub
	End Class
End Namespace
