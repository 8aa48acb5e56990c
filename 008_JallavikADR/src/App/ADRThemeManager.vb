' Gives the framework this application's look by overriding ThemeManager lookups keyed by
' ApplicationUIElement: icon size, colours, images, the window icon and the date format. Colours
' come from a fixed palette of blue shades held in fields, with a system colour and a grey used
' for a few elements. Images fall back to the base class except for the logos handled here. The
' icon and the date format ignore the element they are given.
Imports System.Drawing
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.Icons

Namespace App
	Public Class ADRThemeManager
		Inherits ThemeManager

		Private colShade0 As Color = Color.FromArgb(185, 201, 237)
		Private colShade1 As Color = Color.FromArgb(229, 236, 251)
		Private colShade2 As Color = Color.FromArgb(208, 219, 245)
		Private colShade3 As Color = Color.FromArgb(161, 181, 226)
		Private colShade4 As Color = Color.FromArgb(138, 160, 213)
		Private colShade5 As Color = Color.FromArgb(192, 206, 239)

		''' <summary>
		''' Only the explorer tab strip gets 32x32 icons; every other element, including unknown
		''' ones, gets 16x16.
		''' </summary>
		Default Public Overrides ReadOnly Property PreferredImageSize(ByVal byStyle As ApplicationUIElement) As enIconSize
			Get
				If (byStyle = ApplicationUIElement.ExplorerTabStrip) Then Return enIconSize.Size32x32

				Return enIconSize.Size16x16
			End Get
		End Property

		Public Overrides ReadOnly Property ApplicationColor(ByVal byStyle As ApplicationUIElement) As Color
			Get
				' Fallback for any element without a case below, so unlisted elements get the
				' palest shade.
				Dim colRes As Color = [colShade1]
				Select Case byStyle
					' Window returns at once, while BarColor1 yields the same grey through colRes.
					Case ApplicationUIElement.Window
						Return Color.FromArgb(192, 192, 192)
					Case ApplicationUIElement.BackColor3
						' Follows the Windows system colour instead of the fixed palette.
						colRes = System.Drawing.SystemColors.ControlDark
					Case ApplicationUIElement.BarColor1
						colRes = Color.FromArgb(192, 192, 192)
					Case ApplicationUIElement.BackColor4
						colRes = [colShade0]
					Case ApplicationUIElement.BackColor1
						colRes = [colShade1]
					Case ApplicationUIElement.BackColor2
						colRes = [colShade4]
					Case ApplicationUIElement.HeaderPanel, ApplicationUIElement.ExplorerHeaderStrip, ApplicationUIElement.ExplorerHeaderStripHot, ApplicationUIElement.ExplorerHeaderStripPressed
						colRes = [colShade5]
				End Select

				Return colRes
			End Get
		End Property

		Public Overrides ReadOnly Property ApplicationImage(ByVal byStyle As ApplicationUIElement) As Image
			Get
				Select Case byStyle

					Case ApplicationUIElement.MainLogo
						Return My.Resources.loader03
					' Both of these logos give no image instead of the base class image.
					Case ApplicationUIElement.AppLogoWait
						Return Nothing
					Case ApplicationUIElement.AppLogoFull
						Return Nothing
					Case Else
						Return MyBase.ApplicationImage(byStyle)
				End Select
			End Get
		End Property

		Public Overrides ReadOnly Property ApplicationIcon(ByVal byStyle As ApplicationUIElement) As Icon
			Get
				Return My.Resources.frmADRICO
			End Get
		End Property

		Public Overrides ReadOnly Property ApplicationDateFormat(ByVal byStyle As ApplicationUIElement) As String
			Get
				' In a .NET custom pattern the dots are literal, so they stay whatever the culture
				' is; day and month are zero-padded to two digits.
				Return "dd.MM.yyyy"
			End Get
		End Property
	End Class
End Namespace
