' Stand-in for HookLibrary's KeyStroke: the type alone, which IModuleAPI.YSHotkeyAction names.
Namespace Global.HookLibrary
	Public Class KeyStroke
	End Class
End Namespace
