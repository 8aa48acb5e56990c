' Registers the manager machineries home page with Italian and English titles and takes all of its
' content and behaviour from pageHomeEmpty.
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Macchine.Web.Core
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.UI

Namespace Home.Manager

	<NAVPageAttribute("/home/man/machineries.html", "Home | Macchine", "it")>
	<NAVPageAttribute("/home/man/machineries.html", "Home | Machineries", "en")>
	Public Class pageHomeManMachineries
		Inherits pageHomeEmpty

		Public Sub New()

		End Sub

	End Class
End Namespace
