' Two div controls build dashboard markup from framework tags. The first receives company, project
' and machine counts and renders one call-to-action block for the first entity type with none
' stored, whose button runs WinManager_OpenPro with that entity's name. The second shows a user's
' avatar and display name with an optional greeting and subtitle. Its constructor fills the
' backing fields directly and then calls proInit once to build the child tags; later property
' setters update, insert or remove those tags in place and create the picture and info containers
' only when first needed.
Imports System.Drawing
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Core.Styling
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Uri
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Macchine.Core.Misc
Imports Jallavik.Framework.UI.Navajo.Reflection

Namespace UI.Controls
	<NAVPageAttribute("/home/dashboard/*.*:EmptyJumbotron", "Visualizza le attività in caso di database vuoto", "it")>
	Partial Public Class tagDivHomeEmptyJumbotron
		Inherits tagDiv

		''' <summary>Numero totale di aziende trovate nel database</summary>
		Public Property CountAzienda As Integer
			Get
				Return Me.iCountAzienda
			End Get
			Protected Set(value As Integer)
				' The setter only stores the number; the content was already built in the
				' constructor and is not rebuilt when a count changes later.
				Me.iCountAzienda = value
			End Set
		End Property

		''' <summary>Numero totale di progetti trovati nel database</summary>
		Public Property CountProgetto As Integer
			Get
				Return Me.iCountProgetto
			End Get
			Protected Set(value As Integer)
				Me.iCountProgetto = value
			End Set
		End Property

		''' <summary>Numero totale di macchine trovate nel database</summary>
		Public Property CountMacchina As Integer
			Get
				Return Me.iCountMacchina
			End Get
			Protected Set(value As Integer)
				Me.iCountMacchina = value
			End Set
		End Property

		''' <summary>
		''' Checks the counts in a fixed order: company, then project, then machine. For example,
		''' counts (3, 0, 0) show the project block and not the machine block. If all three are
		''' non-zero, nothing is appended and False is returned. Each block method returns True, so
		''' the result is True exactly when a block was added. The constructor ignores this result.
		''' </summary>
		Protected Overridable Function proAppendJumbotronContent() As Boolean

			Dim e As Boolean = False

			''Se il database è vuoto carica l'azienda
			If Me.CountAzienda = 0 Then
				e = Me.proAppendJumbotronContentAziende()
			ElseIf Me.CountProgetto = 0 Then
				e = Me.proAppendJumbotronContentProgetti()
			ElseIf Me.CountMacchina = 0 Then
				e = Me.proAppendJumbotronContentMacchine()
			End If

			Return e

		End Function

		Protected Overridable Function proAppendJumbotronContentAziende() As Boolean

			' Each child tag gets its parent in its constructor, so the order of these Using
			' blocks sets the order of the output: heading, then paragraph.
			Using oH As New tagH(1, Me)
				oH.Tags.Append(BaseApp.GetString("Database vuoto!"))
			End Using

			Using oP As New tagP(Me)
				' Only the user's "CI" value is appended Dirty, so any markup characters in it
				' are escaped. The surrounding text comes from BaseApp.GetStringFormat.
				oP.Tags.Append(BaseApp.GetStringFormat("Ciao {0}! Per poter lavorare col software occorre inserire almeno un'azienda, un progetto e una macchina.", clUtente.CurrentUser.Campi("CI")), enStringContent.Dirty)
				oP.Tags.AppendLine()
				oP.Tags.Append(BaseApp.GetString("Fai click sul pulsante seguente per iniziare con la tua prima azienda."))

				' Puts a row break between the explanatory text and the button.
				oP.Tags.AppendRow()
				' apro "nuova azienda"
				Dim oUriOpenPro = Me.cEngine.CreateDelegateURL(New Navajo.Core.Events.NavigatingDelegateEventHandler(Of Object)(AddressOf Macchine.Core.Bridge.WinManager_OpenPro), BaseApp.GetString("Aggiungi nuova azienda"), New clDictionaryResolver From {
									{"sObject", "Azienda"}
								})

				' The onclick attribute comes from the delegate URL built just above, which binds
				' WinManager_OpenPro with sObject "Azienda". That entity name is a fixed literal,
				' while the button text goes through GetString.
				Using oButton As New tagBsButton(enButtonType.submit, enBsButtonOptions.btn_primary, enBsButtonSizes.lg_large, Me,
			                        New clNavajoTagAttribute("onclick", tagButton.OnClickNavigateNavajo(oUriOpenPro)))
					' The icon is created with the button as parent before the label is appended,
					' so it appears to the left of the text. The Using body is left empty on
					' purpose.
					Using oIcon As New Gentelella.Base.tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_plus, oButton)
					End Using
					oButton.Tags.Append(BaseApp.GetString("Aggiungi nuova azienda"))
				End Using

			End Using

			' Always True, which tells proAppendJumbotronContent that a block was rendered.
			Return True

		End Function


		''' <summary>
		''' Reached only when at least one company exists. It follows the same layout as the company
		''' block, with sObject "Progetto".
		''' </summary>
		Protected Overridable Function proAppendJumbotronContentProgetti() As Boolean

			Using oH As New tagH(1, Me)
				oH.Tags.Append(BaseApp.GetString("Nessun progetto presente!"))
			End Using

			Using oP As New tagP(Me)
				oP.Tags.Append(BaseApp.GetString("Per poter lavorare col software occorre inserire almeno un progetto e una macchina."))
				oP.Tags.AppendLine()
				oP.Tags.Append(BaseApp.GetString("Fai click sul pulsante seguente per iniziare con il tuo primo progetto."))

				oP.Tags.AppendRow()
				' apro "nuovo progetto"
				Dim oUriOpenPro = Me.cEngine.CreateDelegateURL(New Navajo.Core.Events.NavigatingDelegateEventHandler(Of Object)(AddressOf Macchine.Core.Bridge.WinManager_OpenPro), BaseApp.GetString("Aggiungi nuovo progetto"), New clDictionaryResolver From {
									{"sObject", "Progetto"}
								})

				' Same button construction as in the company block; only the URL's sObject value
				' and the label differ.
				Using oButton As New tagBsButton(enButtonType.submit, enBsButtonOptions.btn_primary, enBsButtonSizes.lg_large, Me,
			                        New clNavajoTagAttribute("onclick", tagButton.OnClickNavigateNavajo(oUriOpenPro)))
					Using oIcon As New Gentelella.Base.tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_plus, oButton)
					End Using
					oButton.Tags.Append(BaseApp.GetString("Aggiungi nuovo progetto"))
				End Using

			End Using

			Return True

		End Function


		''' <summary>
		''' Reached only when both companies and projects exist. It uses sObject "Macchina".
		''' </summary>
		Protected Overridable Function proAppendJumbotronContentMacchine() As Boolean

			Using oH As New tagH(1, Me)
				oH.Tags.Append(BaseApp.GetString("Nessuna macchina presente!"))
			End Using

			Using oP As New tagP(Me)
				oP.Tags.Append(BaseApp.GetString("Per poter lavorare col software occorre inserire almeno una macchina."))
				oP.Tags.AppendLine()
				oP.Tags.Append(BaseApp.GetString("Fai click sul pulsante seguente per iniziare con la tua prima macchina."))

				oP.Tags.AppendRow()
				' apro "nuova macchina"
				Dim oUriOpenPro = Me.cEngine.CreateDelegateURL(New Navajo.Core.Events.NavigatingDelegateEventHandler(Of Object)(AddressOf Macchine.Core.Bridge.WinManager_OpenPro), BaseApp.GetString("Aggiungi nuova macchina"), New clDictionaryResolver From {
									{"sObject", "Macchina"}
								})

				Using oButton As New tagBsButton(enButtonType.submit, enBsButtonOptions.btn_primary, enBsButtonSizes.lg_large, Me,
			                        New clNavajoTagAttribute("onclick", tagButton.OnClickNavigateNavajo(oUriOpenPro)))
					Using oIcon As New Gentelella.Base.tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_plus, oButton)
					End Using
					oButton.Tags.Append(BaseApp.GetString("Aggiungi nuova macchina"))
				End Using

			End Using

			Return True

		End Function

		''' <summary>
		''' The counts and cEngine must be assigned before proAppendJumbotronContent runs. The
		''' choice of block reads the counts, and CreateDelegateURL is called on cEngine.
		''' </summary>
		Public Sub New(iCountAziendaNEW As Integer, iCountProgettoNEW As Integer, iCountMacchinaNEW As Integer, ByRef cEngineNEW As clNavajoFakeWebServer, ByRef cParentTagNEW As INavajoTag)
			MyBase.New(cParentTagNEW, "jumbotron")

			Me.iCountAzienda = iCountAziendaNEW
			Me.iCountProgetto = iCountProgettoNEW
			Me.iCountMacchina = iCountMacchinaNEW
			Me.cEngine = cEngineNEW

			Me.proAppendJumbotronContent()

		End Sub


	End Class

	<NAVPageAttribute("/*/*.*:MenuProfileQuickInfo", "MenuProfileQuickInfo")>
	Partial Public Class tagDivMenuProfileQuickInfo
		Inherits tagDiv

		''' <summary>L'utente da cui prendere i profili rapidi</summary>
		Public Property User As clUtente
			Get
				Return Me.cUser
			End Get
			Set(value As clUtente)
				Me.cUser = value

				' Setting the user goes through the Header and ImageSrc setters, so existing tags
				' are updated in place. cEngine must already be set, because WriteImage is called
				' on it.
				Dim imgAvatar = CType(Me.cUser.Campi("AVATAR.48", Nothing), Image)
				Me.Header = CStr(Me.cUser.Campi("CI", String.Empty))
				' WriteImage turns the avatar into the string used as the img src. With no avatar,
				' the empty string makes ImageSrc remove any existing img tag.
				Me.ImageSrc = If(imgAvatar Is Nothing, String.Empty, Me.cEngine.Resources.WriteImage(imgAvatar))
			End Set
		End Property

		''' <summary>Saluto opzionale</summary>
		Public Property Greetings As String
			Get
				Return Me.sGreetings
			End Get
			Set(value As String)
				' VB string equality treats Nothing and "" as equal, so switching between them is
				' a no-op here.
				If Me.sGreetings = value Then Return

				Me.sGreetings = value
				If Not String.IsNullOrEmpty(Me.sGreetings) Then

					If Me.tagSpanGreetings Is Nothing Then
						Me.tagSpanGreetings = New tagSpan
						' The greeting is appended without the Dirty flag, unlike Header and
						' Small. Insert(0) keeps it first inside profile_info.
						Me.tagSpanGreetings.Tags.Append(Me.sGreetings)
						Me.ProfileInfo.Tags.Insert(0, Me.tagSpanGreetings)
					Else
						' RemoveAt(0) relies on the span holding exactly one text item. Replacing
						' that item keeps the span at its current position.
						Me.tagSpanGreetings.Tags.RemoveAt(0)
						Me.tagSpanGreetings.Tags.Append(Me.sGreetings)
					End If

				Else
					' The container check comes first because reading ProfileInfo would otherwise
					' create an empty profile_info div just to remove something from it.
					If Me.tagSpanGreetings IsNot Nothing AndAlso Me.tagDivProfileInfo IsNot Nothing Then Me.ProfileInfo.Tags.Remove(Me.tagSpanGreetings)
					Me.tagSpanGreetings = Nothing
				End If
			End Set
		End Property

		Public Property Header As String
			Get
				Return Me.sHeader
			End Get
			Set(value As String)
				If Me.sHeader = value Then Return

				Me.sHeader = value
				If Not String.IsNullOrEmpty(Me.sHeader) Then

					If Me.tagHHeader Is Nothing Then
						Me.tagHHeader = New tagH(2)
						Me.tagHHeader.Tags.Append(Me.sHeader, enStringContent.Dirty)
						' Add places the header at the end of profile_info. If a Small span
						' already exists, the header ends up after it, not in the order proInit
						' uses.
						Me.ProfileInfo.Tags.Add(Me.tagHHeader)
					Else
						Me.tagHHeader.Tags.RemoveAt(0)
						Me.tagHHeader.Tags.Append(Me.sHeader, enStringContent.Dirty)
					End If

				Else
					If Me.tagHHeader IsNot Nothing AndAlso Me.tagDivProfileInfo IsNot Nothing Then Me.ProfileInfo.Tags.Remove(Me.tagHHeader)
					Me.tagHHeader = Nothing
				End If
			End Set
		End Property

		Public Property Small As String
			Get
				Return Me.sSmall
			End Get
			Set(value As String)
				If Me.sSmall = value Then Return

				Me.sSmall = value
				If Not String.IsNullOrEmpty(Me.sSmall) Then

					If Me.tagSpanSmall Is Nothing Then
						Me.tagSpanSmall = New tagSpan
						Me.tagSpanSmall.Tags.Append(Me.sSmall, enStringContent.Dirty)
						' The subtitle is appended Dirty, like the header, and goes to the end of
						' profile_info.
						Me.ProfileInfo.Tags.Add(Me.tagSpanSmall)
					Else
						Me.tagSpanSmall.Tags.RemoveAt(0)
						Me.tagSpanSmall.Tags.Append(Me.sSmall, enStringContent.Dirty)
					End If

				Else
					If Me.tagSpanSmall IsNot Nothing AndAlso Me.tagDivProfileInfo IsNot Nothing Then Me.ProfileInfo.Tags.Remove(Me.tagSpanSmall)
					Me.tagSpanSmall = Nothing
				End If
			End Set
		End Property

		Public Property ImageSrc As String
			Get
				Return Me.sImageSrc
			End Get
			Set(value As String)
				If Me.sImageSrc = value Then Return

				Me.sImageSrc = value
				If Not String.IsNullOrEmpty(Me.sImageSrc) Then

					If Me.tagImgIcon Is Nothing Then
						' A new img gets the circle shape and the profile_img value. It is added
						' through ProfilePic, which creates the picture container if needed.
						Me.tagImgIcon = New tagBsImg(enBsImgShapes.img_circle, Me.sImageSrc, "User Icon", "profile_img")
						Me.ProfilePic.Tags.Add(Me.tagImgIcon)
					Else
						' After Clear, only src and alt are set again on the existing img.
						Me.tagImgIcon.Attributes.Clear()
						Me.tagImgIcon.Attributes.Add(New clNavajoTagAttribute("src", Me.sImageSrc))
						Me.tagImgIcon.Attributes.Add(New clNavajoTagAttribute("alt", "User Icon"))
					End If

				Else
					If Me.tagImgIcon IsNot Nothing AndAlso Me.tagDivProfilePic IsNot Nothing Then Me.ProfilePic.Tags.Remove(Me.tagImgIcon)
					Me.tagImgIcon = Nothing
				End If
			End Set
		End Property

		''' <summary>
		''' Creates the picture container lazily and inserts it at index 0, so the avatar comes
		''' before the info block even when it is added later.
		''' </summary>
		Protected Overridable ReadOnly Property ProfilePic As tagDiv
			Get
				If Me.tagDivProfilePic Is Nothing Then
					Me.tagDivProfilePic = New tagDiv("profile_pic")
					Me.Tags.Insert(0, Me.tagDivProfilePic)
				End If

				Return Me.tagDivProfilePic
			End Get
		End Property

		''' <summary>
		''' Creates the info container lazily and appends it after any existing children.
		''' </summary>
		Protected Overridable ReadOnly Property ProfileInfo As tagDiv
			Get
				If Me.tagDivProfileInfo Is Nothing Then
					Me.tagDivProfileInfo = New tagDiv("profile_info")
					Me.Tags.Add(Me.tagDivProfileInfo)
				End If

				Return Me.tagDivProfileInfo
			End Get
		End Property

		''' <summary>
		''' Builds the tags straight from the backing fields instead of going through the setters.
		''' It must run only while every tag field is Nothing, otherwise duplicate containers would
		''' be added. The constructor ensures this by clearing them first.
		''' </summary>
		Protected Sub proInit()

			If Not String.IsNullOrEmpty(Me.ImageSrc) Then
				Me.tagDivProfilePic = New tagDiv("profile_pic")
				Me.tagImgIcon = New tagBsImg(enBsImgShapes.img_circle, Me.ImageSrc, "User Icon", "profile_img")
				Me.tagDivProfilePic.Tags.Add(Me.tagImgIcon)
				Me.Tags.Add(Me.tagDivProfilePic)
			End If

			' Or evaluates all three tests, unlike OrElse; the profile_info div is created only if
			' at least one of the texts is non-empty.
			If Not String.IsNullOrEmpty(Me.Greetings) Or Not String.IsNullOrEmpty(Me.Header) Or Not String.IsNullOrEmpty(Me.Small) Then
				Me.tagDivProfileInfo = New tagDiv("profile_info")
				If Not String.IsNullOrEmpty(Me.Greetings) Then
					Me.tagSpanGreetings = New tagSpan
					Me.tagSpanGreetings.Tags.Append(Me.Greetings)
					Me.tagDivProfileInfo.Tags.Add(Me.tagSpanGreetings)
				End If

				If Not String.IsNullOrEmpty(Me.Header) Then
					Me.tagHHeader = New tagH(2)
					' Header and Small are appended Dirty, while the greeting above is appended
					' without it.
					Me.tagHHeader.Tags.Append(Me.sHeader, enStringContent.Dirty)
					Me.tagDivProfileInfo.Tags.Add(Me.tagHHeader)
				End If

				If Not String.IsNullOrEmpty(Me.Small) Then
					Me.tagSpanSmall = New tagSpan
					Me.tagSpanSmall.Tags.Append(Me.sSmall, enStringContent.Dirty)
					Me.tagDivProfileInfo.Tags.Add(Me.tagSpanSmall)
				End If

				Me.Tags.Add(Me.tagDivProfileInfo)
			End If

		End Sub

		''' <summary>
		''' The fields are assigned directly rather than through the property setters, so no tags
		''' exist until proInit runs. cEngine is set before the avatar is written, and Small starts
		''' empty, so no subtitle span is built at construction.
		''' </summary>
		Public Sub New(ByRef cUserNEW As clUtente, ByRef cEngineNEW As clNavajoFakeWebServer, sGreetingsNEW As String, <NAVParent> ByRef cParentTagNEW As INavajoTag)
			MyBase.New(cParentTagNEW, "profile clearfix")

			Me.cUser = cUserNEW

			Dim imgAvatar = CType(Me.cUser.Campi("AVATAR.48", Nothing), Image)

			Me.cEngine = cEngineNEW

			Me.tagDivProfilePic = Nothing
			Me.tagDivProfileInfo = Nothing
			Me.tagSpanGreetings = Nothing
			Me.tagHHeader = Nothing
			Me.tagSpanSmall = Nothing

			Me.sImageSrc = If(imgAvatar Is Nothing, String.Empty, Me.cEngine.Resources.WriteImage(imgAvatar))
			Me.sGreetings = sGreetingsNEW
			' User returns the cUser assigned above; "CI" with an empty default becomes the
			' heading text.
			Me.sHeader = CStr(Me.User.Campi("CI", String.Empty))
			Me.sSmall = String.Empty

			Me.proInit()

		End Sub


	End Class

End Namespace
