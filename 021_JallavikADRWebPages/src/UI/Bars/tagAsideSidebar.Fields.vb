' The fields of tagAsideSidebar, which its properties, menu builders and constructor use.
Namespace UI.Bars

	Partial Public Class tagAsideSidebar

		Private lisMenuLinkArguments As List(Of String)
		Private cUser As Global.Jallavik.Framework.Users.clUtente
		''' <summary>The page server, which builds the menu's links.</summary>
		Private cEngine As Global.Jallavik.Framework.UI.Navajo.clNavajoFakeWebServer
		''' <summary>The menu rows (the locale data set's "MenuLayout" table).</summary>
		Private tableMenuLayout As DataTable

	End Class

End Namespace
