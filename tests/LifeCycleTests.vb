Imports ElnetoInterfaceEngine
Imports Microsoft.Office.Interop.Outlook

''' <summary>
''' The module's life cycle as the engine drives it.
''' </summary>
Public Class LifeCycleTests

	<Fact>
	Public Sub EngineDrivesTheModuleFromStartupToShutdown()
		ResetSettings()
		' Set to 0 first, so the next check proves that YSStartup writes 1.
		SaveSetting(AppTitle, "ElnetoSoftware", "LogFileWanted", "0")
		Dim addIn As IModuleAPI = CreateObject("CAttachForgetMeNot_NET.CAttachForgetMeNot")
		Assert.Equal("4", addIn.Key)
		Assert.Equal("AttachForgetMeNot", addIn.RegistryName)
		Assert.Equal("Attachment Forget-Me-Not", addIn.FriendlyName)

		addIn.YSStartup(New CInterfaceEngine(New Application))
		Assert.Equal("4", GetSetting(AppTitle, Section, "AddInId"))
		Assert.Equal("1", GetSetting(AppTitle, "ElnetoSoftware", "LogFileWanted"))

		addIn.YSExplorerOpen(New Explorer)
		Assert.Equal("0", GetSetting(AppTitle, Section, "AlwaysPrompt"))
		' Defaults are joined with vbCrLf, the delimiter CKeywords uses unless set; "\bpfa\b"
		' shows entries are regular expressions.
		Assert.Equal(Join({"attach", "enclos", "herewith", "see the file", "find the file", "included the file", _
			"\bpfa\b", "the document is", "sending you the", "here is the file"}, vbCrLf), GetSetting(AppTitle, Section, "Keywords"))
		Assert.Equal("noerror", addIn.YSSendMessage("hello"))

		addIn.YSShutdown()
		' The log exists only because startup turned LogFileWanted on.
		Assert.Contains("AttachForgetMeNot is stopping", File.ReadAllText(LogFile))
	End Sub

	<Fact>
	Public Sub ExplorerOpenLeavesKeywordsThatAreThere()
		ResetSettings("Keywords=report")
		Dim addIn As IModuleAPI = CreateObject("CAttachForgetMeNot_NET.CAttachForgetMeNot")

		addIn.YSStartup(New CInterfaceEngine(New Application))
		addIn.YSExplorerOpen(New Explorer)
		' Keywords that are already there are not replaced by the defaults.
		Assert.Equal("report", GetSetting(AppTitle, Section, "Keywords"))
	End Sub
End Class
